' At startup, replaces any existing shortcut of this name in the user's Startup folder with a new
' one that launches this executable, then hides the main form. Any runtime error jumps to
' LoadError, which builds a text report from the OS bitness, the OS version and the Err details,
' and shows it in a modal error dialog before resuming.
Namespace My
    Partial Friend Class MyApplication

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            ' Every failure in the shortcut steps below goes to LoadError with Err filled in.
            On Error GoTo LoadError
            Dim objShell As Object
            Dim objShortCut As Object
            Dim linkFile As String
            Dim strStartMenu As String
            Dim strStartAll As String
            strStartMenu = Environment.GetFolderPath(Environment.SpecialFolder.Startup)
            strStartAll = strStartMenu & "\magicJack Blocker.lnk"
            ' An existing shortcut is deleted first, so the link saved below is always built fresh
            ' at the same path.
            If IO.File.Exists(strStartAll) Then
                IO.File.Delete(strStartAll)
            End If
            'create a shortcut
            objShell = CreateObject("WScript.Shell")
            strStartMenu = objShell.SpecialFolders("Startup")
            linkFile = strStartAll
            With objShell
                objShortCut = .CreateShortCut(linkFile)
            End With
            'edit the properties of the shortcut to point to our application
            With objShortCut
                ' The target and icon are taken from the install directory plus the assembly name,
                ' for example "C:\App" and "Blocker" give "C:\App\Blocker.exe" and
                ' "C:\App\Blocker.ico".
                .TargetPath = My.Application.Info.DirectoryPath & "\" & My.Application.Info.AssemblyName & ".exe"
                ' A WScript shortcut window style of 1 opens a normal window.
                .WindowStyle = 1
                .WorkingDirectory = My.Application.Info.DirectoryPath
                .Description = My.Application.Info.AssemblyName
                .IconLocation = My.Application.Info.DirectoryPath & "\" & My.Application.Info.AssemblyName & ".ico"
                .Save()
            End With
            'Hide the application window
            'Report Error if need be
            My.Forms.frmMain.Hide()
LoadError:
            ' A normal run also falls through into this label, so a zero error number means
            ' success and the sub exits here.
            If Err.Number = 0 Then Exit Sub
            Dim windowsFolder, systemFolder64 As String
            Dim s As String
            Dim errorTime As String
            Dim errorEnvironment As String
            Dim OSVer As String
            Dim systemFolder As String
            Dim is64Bit As Boolean

            systemFolder = System.Environment.GetFolderPath(System.Environment.SpecialFolder.System)
            ' For "C:\Windows\System32", this gives "C:\WINDOWS", and SysWoW64 is appended to it
            ' next.
            windowsFolder = Replace(UCase(systemFolder), "\SYSTEM32", "")
            systemFolder64 = windowsFolder & "\SysWoW64"
            OSVer = System.Environment.OSVersion.VersionString
            errorEnvironment = Nothing
            ' The OS counts as 64-bit only when the SysWoW64 folder exists.
            is64Bit = My.Computer.FileSystem.DirectoryExists(systemFolder64)
            If is64Bit = True Then
                errorEnvironment = "64"
            Else
                errorEnvironment = "32"
            End If
            errorTime = CStr(System.DateTime.Now)
            s = "There was an error starting program" & vbCrLf & vbCrLf
            s = s & "Date Time = " & errorTime & vbCrLf
            s = s & "OS Bit = " & errorEnvironment & vbCrLf
            s = s & "OS Version = " & OSVer & vbCrLf
            s = s & "Error Number = " & Err.Number & vbCrLf & vbCrLf
            s = s & "Error Description = " & Err.Description & vbCrLf & vbCrLf
            s = s & "Error Line = " & Err.Erl & vbCrLf
            s = s & "Error Source = " & Err.Source & vbCrLf
            s = s & "Error Dll = " & Err.LastDllError & vbCrLf
            My.Forms.frmErrorBox.Label2.Text = "Applocation Error - Loading " & My.Application.Info.AssemblyName
            My.Forms.frmErrorBox.TextBox1.Text = s
            My.Forms.frmErrorBox.ShowDialog()
            ' After the dialog closes, execution continues with the statement after the failing
            ' one, so the remaining shortcut steps and Hide still run.
            Resume Next
        End Sub

        Private Sub MyApplication_UnhandledException(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException

        End Sub
    End Class
End Namespace
