Imports Microsoft.Win32

''' <summary>
''' Joining the Forms collection gives this class the shared FormsLeftOpen fixture, which closes
''' whatever forms remain once every test in the collection has run.
''' </summary>
<Collection("Forms")>
Public Class UpdateTests
    Implements IDisposable

    ''' <summary>
    ''' The test appends the program's display name to this path under CurrentUser and removes that
    ''' whole subtree again in its Finally block.
    ''' </summary>
    Private Const UninstallKey As String = "Software\Microsoft\Windows\CurrentVersion\Uninstall\"
    ''' <summary>
    ''' Downloads land here: the tests look for Install.exe and the extracted update/setup.exe under
    ''' this folder.
    ''' </summary>
    Private ReadOnly WorkingFolder As String = FileIO.SpecialDirectories.MyDocuments & "/magicJackBlocker/"

    ''' <summary>
    ''' Each test gets a fresh Update window. Its tray icon goes first, as Exit does it: Mono's
    ''' NotifyIcon does not join the form's components, and one left to be finalized with the
    ''' test domain fails once the display connection is gone.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Run(Sub()
                App.Forms.frmUpdate.UpdateIcon.Dispose()
                App.Forms.frmUpdate = Nothing
            End Sub)
    End Sub

    ''' <summary>
    ''' If the log does not exist, this returns an empty array, so a run count taken beforehand
    ''' starts at 0; each line stands for one run.
    ''' </summary>
    Private Function InstallerRuns() As String()
        Return If(File.Exists("installer.log"), File.ReadAllLines("installer.log"), {})
    End Function

    ''' <summary>
    ''' Waits until the installer stand-in has logged a run as the named program after the first
    ''' runs lines of its log.
    ''' </summary>
    Private Function InstallerRanAs(ByVal program As String, ByVal runs As Integer) As Boolean
        Return WaitFor(Function() InstallerRuns().Skip(runs).Any(Function(line) line.EndsWith(program)))
    End Function

    ''' <summary>
    ''' Finds the update, then clicks its balloon, a window titled with the balloon's text, while
    ''' the forms run, until the click has failed to install.
    ''' </summary>
    Private Sub ClickBalloon()
        Run(Sub() App.Forms.frmUpdate.CheckForUpdate())
        ' The process is started without waiting on it. Its --sync search blocks until the balloon
        ' window appears, then clicks 10,10 inside the first match, while WaitFor keeps the forms'
        ' messages pumping.
        Dim click As Process = Process.Start("xdotool", "search --sync --name ""Click to start update"" mousemove --window %1 10 10 click 1")
        WaitFor(Function() App.Forms.frmUpdate.ErrorInstall, 60)
        ' If the balloon never appeared, xdotool would still be blocked in its search, so it is
        ' killed after one second.
        If Not click.WaitForExit(1000) Then click.Kill()
    End Sub

    <Fact>
    Public Sub CheckForUpdateShowsTrayIconWhenNewer()
        Run(Sub()
                App.Forms.frmUpdate.CheckForUpdate()
                Assert.Equal("1.1.0.0", App.Forms.frmUpdate.UpdateVersionNumber)
                Assert.True(App.Forms.frmUpdate.UpdateIcon.Visible)
                Assert.True(App.Forms.frmUpdate.Timer1.Enabled)
            End Sub)
    End Sub

    <Fact>
    Public Sub CheckForUpdateIgnoresVersionNotNewer()
        Run(Sub()
                ' Setting the program version equal to the offered one checks that an equal
                ' version does not count as newer.
                App.Forms.frmUpdate.ProgramVersion = "1.1.0.0"
                App.Forms.frmUpdate.CheckForUpdate()
                Assert.False(App.Forms.frmUpdate.UpdateIcon.Visible)
                Assert.False(App.Forms.frmUpdate.Timer1.Enabled)
            End Sub)
    End Sub

    <Fact>
    Public Sub CheckForUpdateComparesVersionsPartByPart()
        Run(Sub()
                ' 1.1.0.0 is newer than 1.0.10.0, though "1100" is less than "10100".
                App.Forms.frmUpdate.ProgramVersion = "1.0.10.0"
                App.Forms.frmUpdate.CheckForUpdate()
                Assert.True(App.Forms.frmUpdate.UpdateIcon.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub BalloonClickDownloadsAndRunsInstaller()
        ' The test runs twice: the parent starts a child runner with BALLOON_CLICK=child, the
        ' child does the click, and the parent then checks the download and the installer log from
        ' outside.
        If Environment.GetEnvironmentVariable("BALLOON_CLICK") = "child" Then
            ' End ends this process once Install.exe runs.
            ClickBalloon()
            Return
        End If
        ' The count is taken before the child starts, so only runs logged by the child are matched
        ' later.
        Dim runs As Integer = InstallerRuns().Length
        Dim child As New ProcessStartInfo("mono", """" & Environment.GetCommandLineArgs()(0) & """ MagicJackBlocker.Tests.dll -noshadow -method " & GetType(UpdateTests).FullName & ".BalloonClickDownloadsAndRunsInstaller") With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        child.EnvironmentVariables("BALLOON_CLICK") = "child"
        Using runner As Process = Process.Start(child)
            ' Its runner never reports: End ends it, and its tray icon's late clean-up complains.
            runner.StandardError.ReadToEndAsync()
            runner.StandardOutput.ReadToEndAsync()
            ' After 60 seconds a child that is still running is killed and the test fails.
            Dim ended As Boolean = runner.WaitForExit(60000)
            If Not ended Then runner.Kill()
            Assert.True(ended)
        End Using
        Assert.True(File.Exists(WorkingFolder & "Install.exe"))
        Assert.True(InstallerRanAs("Install.exe", runs))
    End Sub

    <Fact>
    Public Sub BalloonClickWithoutInstallerSaysSoAndEnablesExit()
        Run(Sub() App.Forms.frmUpdate.UpdateInstall = "http://www.updates-site.example/update/Missing.exe")
        ' ClickBalloon makes its own Run calls and waits between them, so it runs on the test
        ' thread while the timer answers the error box with OK.
        Assert.Equal({"The install program was not downloaded. Please try again later."}, Answering(DialogResult.OK, AddressOf ClickBalloon, False))
        Run(Sub()
                Assert.True(App.Forms.frmUpdate.ErrorInstall)
                Assert.True(App.Forms.frmUpdate.Button2.Enabled)
            End Sub)
    End Sub

    <Fact>
    Public Sub DownloadExtractsUpdateAndInstallRunsSetup()
        Dim runs As Integer = InstallerRuns().Length
        ' Removing the old extraction means the later wait for setup.exe can only succeed through
        ' this run's download.
        If Directory.Exists(WorkingFolder & "update") Then Directory.Delete(WorkingFolder & "update", True)
        Run(Sub()
                App.Forms.frmUpdate.Show()
                App.Forms.frmUpdate.Button1.PerformClick()
                ' These asserts expect the download finished and the button relabelled Install by
                ' the time PerformClick returns.
                Assert.Equal(100, App.Forms.frmUpdate.ProgressBar1.Value)
                Assert.Equal("Install", App.Forms.frmUpdate.Button1.Text)
            End Sub)
        ' Extraction may finish after the click returns, so the test waits for the file.
        Assert.True(WaitFor(Function() File.Exists(WorkingFolder & "update/setup.exe")))
        ' The second click installs; no message box may open.
        Assert.Empty(Answering(DialogResult.OK, Sub() App.Forms.frmUpdate.Button1.PerformClick()))
        Assert.True(InstallerRanAs("setup.exe", runs))
        Run(Sub() Assert.True(App.Forms.frmUpdate.Button2.Enabled))
    End Sub

    <Fact>
    Public Sub InstallUninstallsRegisteredOldVersionFirst()
        Dim runs As Integer = InstallerRuns().Length
        Using old As RegistryKey = Registry.CurrentUser.CreateSubKey(UninstallKey & "magicJack Blocker")
            old.SetValue("DisplayName", "magicJack Blocker")
            old.SetValue("DisplayVersion", "0.9")
            ' The uninstall command points at Installer.exe in the test directory, so the
            ' uninstall shows up in the installer log.
            old.SetValue("UninstallString", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Installer.exe"))
        End Using
        Try
            Assert.Equal({"You must first uninstall the old Version."}, Answering(DialogResult.OK, Sub() App.Forms.frmUpdate.CheckInstall()))
            Assert.True(InstallerRanAs("Installer.exe", runs))
        Finally
            ' This runs even when an assert fails, so later tests never see a registered old
            ' version.
            Registry.CurrentUser.DeleteSubKeyTree(UninstallKey & "magicJack Blocker")
        End Try
    End Sub

    <Fact>
    Public Sub InstallWithoutSetupSaysSo()
        ' Without the update folder there is no setup.exe, so CheckInstall must report it and
        ' reset the button to Start.
        If Directory.Exists(WorkingFolder & "update") Then Directory.Delete(WorkingFolder & "update", True)
        Assert.Equal({"Setup.exe was not found. Please try update again."}, Answering(DialogResult.OK, Sub() App.Forms.frmUpdate.CheckInstall()))
        Run(Sub() Assert.Equal("Start", App.Forms.frmUpdate.Button1.Text))
    End Sub
End Class
