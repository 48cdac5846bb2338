#!/usr/bin/env bash
# ./run.sh start: builds the program and its stand-ins, then starts the program.
# ./run.sh test:  builds them and the tests, then runs the tests.
# Both run under Xvfb when there is no display.
set -euo pipefail
root=$(cd "$(dirname "$0")" && pwd)
out=$root/out
dotnet build "$root/src/MagicJackBlocker.vbproj" -o "$out/app" -nologo -v q
dotnet build "$root/stubs/WindowsHost/WindowsHost.vbproj" -o "$out/app" -nologo -v q
dotnet build "$root/stubs/mono-webkit/mono-webkit.vbproj" -o "$out/app" -nologo -v q
dotnet build "$root/stubs/Sites/Sites.vbproj" -o "$out/sites" -nologo -v q
dotnet build "$root/stubs/Installer/Installer.vbproj" -o "$out/installer" -nologo -v q
update=$out/sites/www.updates-site.example/update
mkdir -p "$update/update"
cp "$out/installer/Installer.exe" "$update/Install.exe"
cp "$out/installer/Installer.exe" "$update/update/setup.exe"
# The tests keep a home of their own. Windows always has the Uninstall key, which
# frmUpdate.CheckInstall reads; Mono's registry lacks it.
rm -rf "$out/home"
# Mono's DownloadFile does not create the folder the update check saves update.txt into.
for home in ~ "$out/home"; do
  mkdir -p "$home/magicJackBlocker"
  mkdir -p "$home/.mono/registry/CurrentUser/software/microsoft/windows/currentversion/uninstall"
done

export MONO_IOMAP=all MONO_BROWSER_ENGINE=webkit PATH="$root/stubs:$PATH"
[ -e /proc/asound/card0 ] || export ALSA_CONFIG_PATH="/usr/share/alsa/alsa.conf:$root/stubs/asound.conf"
if [ -z "${DISPLAY:-}" ]; then
  Xvfb :77 -screen 0 1024x768x24 >/dev/null 2>&1 &
  xvfb=$!
  export DISPLAY=:77
fi

# The web sites' stand-in, reached by the program alone through http_proxy.
mono "$out/sites/Sites.exe" 8931 > "$out/sites.log" &
sites=$!
trap "kill $sites ${xvfb:-} 2>/dev/null" EXIT
proxy=http://127.0.0.1:8931/
# The licence check takes a site it cannot reach as offline, so the sites answer first.
for _ in $(seq 50); do grep -q listening "$out/sites.log" && break; sleep 0.2; done

case "${1:-start}" in
  start)
    cd "$out/app"
    http_proxy=$proxy mono MagicJackBlocker.exe ;;
  test)
    dotnet build "$root/tests/Tests.vbproj" -o "$out/tests" -nologo -v q
    runner=$(find "$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')/xunit.runner.console/2.9.3/tools/net48" -name xunit.console.exe)
    cd "$out/tests"
    HOME=$out/home http_proxy=$proxy mono "$runner" MagicJackBlocker.Tests.dll -noshadow "${@:2}" ;;
esac
