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

export MONO_IOMAP=all MONO_BROWSER_ENGINE=webkit PATH="$root/stubs:$PATH"
if [ -z "${DISPLAY:-}" ]; then
  Xvfb :77 -screen 0 1024x768x24 >/dev/null 2>&1 &
  trap "kill $! 2>/dev/null" EXIT
  export DISPLAY=:77
fi

case "${1:-start}" in
  start)
    cd "$out/app"
    mono MagicJackBlocker.exe ;;
  test)
    dotnet build "$root/tests/Tests.vbproj" -o "$out/tests" -nologo -v q
    runner=$(find "$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')/xunit.runner.console/2.9.3/tools/net48" -name xunit.console.exe)
    cd "$out/tests"
    mono "$runner" MagicJackBlocker.Tests.dll -noshadow "${@:2}" ;;
esac
