Imports System.Net
Imports Microsoft.Win32
Imports System.threading

Public Class frmUpdate
    ''' <summary>
    ''' Matched against DisplayName in the uninstall registry entries. It also builds the Start-menu
    ''' paths, shortcut and icon file names, the form caption and the tray-icon text.
    ''' </summary>
    Public ProgramName As String = "magicJack Blocker"
    ''' <summary>
    ''' Only the HTTP status description of this address is checked, as a reachability probe before
    ''' the version file is fetched.
    ''' </summary>
    Public SiteCheckAddress As String = "http://www.updates-site.example"
    Public AltSite As String = "http://mirror.updates-site.example/self.aspx/magicJackBlocker/MagicJackBlocker.zip"
    Public UpdateFileName As String = "http://www.updates-site.example/update/update.txt"
    Public UpdateZipFile As String = "http://www.updates-site.example/update/update.zip"
    Public UpdateInstall As String = "http://www.updates-site.example/update/Install.exe"
    ''' <summary>
    ''' Ends with a backslash, so the paths below and later paths are built by plain concatenation.
    ''' frmUpdate_Load creates the folder if it is missing.
    ''' </summary>
    Public WorkingFolder As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\magicJackBlocker\"
    Public SaveFileName As String = WorkingFolder & "update.txt"
    Public DownLoadFileName As String = WorkingFolder & "update.zip"
    Public InstallFileName As String = WorkingFolder & "Install.exe"
    Public UpdateHelp As String = "http://www.updates-site.example/update/update.htm"
    ''' <summary>
    ''' Version of the running assembly, compared in CheckForUpdate with the number read from the
    ''' downloaded version file.
    ''' </summary>
    Public ProgramVersion As String = My.Application.Info.Version.ToString
    ''' <summary>
    ''' Stays Nothing until DownloadUpdateInfo finds a version line. No routine clears it, so a
    ''' later failed download keeps the earlier value.
    ''' </summary>
    Public UpdateVersionNumber As String
    Public FileDownloadName As String
    Public msg As String
    ''' <summary>
    ''' Set only when the installer download fails after a balloon click. Button2_Click then
    ''' disposes the form without ending the application.
    ''' </summary>
    Public ErrorInstall As Boolean = False


    Public Sub UpdateLink(ByVal Changeto As String)
        Select Case Changeto
            Case "Installing"
                Dim MyShell
                Dim UninstallLink As String
                Dim SourceFile As String
                ' Late-bound shell object. SpecialFolders("Programs") gives the current user's
                ' Start-menu programs folder, which holds a subfolder named after ProgramName.
                MyShell = CreateObject("WScript.Shell")
                UninstallLink = MyShell.SpecialFolders("Programs")
                SourceFile = UninstallLink & "\" & ProgramName & "\" & ProgramName & ".appref-ms"
                ' The .appref-ms reference is copied into the working folder before it is deleted,
                ' so the menu entry is moved rather than lost.
                My.Computer.FileSystem.CopyFile(SourceFile, WorkingFolder & ProgramName & ".appref-ms")
                My.Computer.FileSystem.DeleteFile(SourceFile, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.DeletePermanently)
                Dim shortcut
                Dim shortcutTo As String
                shortcutTo = UninstallLink & "\" & ProgramName & "\" & "install.lnk"
                ' CreateShortCut only builds the object in memory. Nothing is written until Save,
                ' so every property must be set first.
                shortcut = MyShell.CreateShortCut(shortcutTo)
                shortcut.TargetPath = InstallFileName
                ' A value of 1 asks the shortcut to open its target in a normal window.
                shortcut.WindowStyle = 1
                shortcut.WorkingDirectory = My.Application.Info.DirectoryPath
                shortcut.Description = ProgramName
                shortcut.IconLocation = WorkingFolder & ProgramName & ".ico"
                shortcut.Save()
            Case "Complete"
        End Select

    End Sub

    ''' <summary>
    ''' Downloads the remote version file and leaves the parsed number in UpdateVersionNumber. It
    ''' returns at once when no network is reported. Any runtime error jumps to the handler at the
    ''' end.
    ''' </summary>
    Public Sub DownloadUpdateInfo()
        On Error GoTo Err
        If My.Computer.Network.IsAvailable = False Then Exit Sub

        Dim objHttpRequest As HttpWebRequest
        Dim objHttpResponse As HttpWebResponse
        Dim siteStatus As String
        Dim versionAt As Integer

        'GET THE WEBPAGE
        objHttpRequest = HttpWebRequest.Create(SiteCheckAddress)
        objHttpResponse = objHttpRequest.GetResponse


        'GET THE STATUS
        siteStatus = objHttpResponse.StatusDescription

        ' The Then branch is empty, so only a description other than "OK" is acted on: the user is
        ' told, the mirror address opens in the browser, and no version is read.
        If siteStatus = "OK" Then
        Else
            msg = MsgBox("Site is currently down! Heading to alt site. Please make sure to read How to upgrade before installing new version.", MsgBoxStyle.Information, "Heading to Alt Site")
            Process.Start("IEXPLORE.EXE", AltSite)
            objHttpResponse.Close()
            Exit Sub
        End If

        objHttpResponse.Close()
        ' The old copy is removed first so the download writes a fresh file.
        If My.Computer.FileSystem.FileExists(SaveFileName) Then
            FileIO.FileSystem.DeleteFile(SaveFileName, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.DeletePermanently)
        End If
        My.Computer.Network.DownloadFile(UpdateFileName, _
                           SaveFileName)
        versionAt = 0
        Dim OneLine As String = ""
        ' File number 1 is fixed, so FileClose(1) below must run before another routine opens the
        ' same number.
        FileOpen(1, SaveFileName, OpenMode.Input)
        While Not EOF(1)
            OneLine = LineInput(1)
            If OneLine = "" Then
            Else
                versionAt = InStr(1, UCase(OneLine), "ERSION")
                If versionAt > 0 Then
                    OneLine = Replace(Trim(OneLine), "Version", "")
                    OneLine = Replace(Trim(OneLine), "=", "")
                    UpdateVersionNumber = Trim(OneLine)
                End If
            End If
        End While
        FileClose(1)

        Exit Sub
' Every branch falls through to End Sub, so each trapped error, including error 5, ends the
' routine without a message.
Err:
        If Err.Number = 0 Then
            Exit Sub
        ElseIf Err.Number = 5 Then
        Else

        End If
    End Sub

    ''' <summary>
    ''' Refreshes the version info, then scans the current user's uninstall entries. While an entry
    ''' for the program exists, it starts that entry's uninstaller instead of setup. Otherwise it
    ''' runs the setup that BackgroundWorker1 extracted into the update subfolder.
    ''' </summary>
    Public Sub CheckInstall()
        DownloadUpdateInfo()
        Dim UninstallKey As String = "Software\Microsoft\Windows\CurrentVersion\Uninstall\", sName As String, sKey As String
        Using oReg As RegistryKey = Registry.CurrentUser.OpenSubKey(UninstallKey)
            For Each sName In oReg.GetSubKeyNames()
                Dim displayName As Object, displayVersion As Object, uninstallString As Object
                sKey = "HKEY_CURRENT_USER\" & UninstallKey & sName
                ' Entries lacking a value yield "NA", so subkeys without a DisplayName never match
                ' ProgramName.
                displayName = My.Computer.Registry.GetValue(sKey, "DisplayName", "NA")
                displayVersion = My.Computer.Registry.GetValue(sKey, "DisplayVersion", "NA")
                uninstallString = My.Computer.Registry.GetValue(sKey, "UninstallString", "NA")
                If displayName.ToString = ProgramName Then
                    msg = MsgBox("You must first uninstall the old Version.", MsgBoxStyle.Information, "Please uninstall old version")
                    ' Shell starts the uninstaller without waiting, and the routine stops there,
                    ' so setup is reached only on a later Install click.
                    Shell(uninstallString)
                    Exit Sub
                End If
            Next
        End Using


        Dim strFileName As String = WorkingFolder & "update\setup.exe"
        Dim bExists As Boolean = My.Computer.FileSystem.FileExists(strFileName)
        If bExists Then
            ' Shell starts setup without waiting for it to finish.
            Shell(strFileName)
            Button2.Enabled = True
            Button1.Enabled = False
        Else
            msg = MsgBox("Setup.exe was not found. Please try update again.", MsgBoxStyle.Critical, "Setup.exe not Found")
            Button1.Text = "Start"
            Exit Sub

        End If
    End Sub

    ''' <summary>
    ''' If the remote version is newer, starts Timer1, whose ticks show the balloon tip, and makes
    ''' the tray icon visible. It does nothing when no network is reported.
    ''' </summary>
    Public Sub CheckForUpdate()
        If My.Computer.Network.IsAvailable = False Then Exit Sub

        DownloadUpdateInfo()
        ' For strings, = Nothing is also true for "", so an empty version line counts as no
        ' update.
        If UpdateVersionNumber = Nothing Then
            Exit Sub
        ElseIf New Version(UpdateVersionNumber) > New Version(ProgramVersion) Then
            Timer1.Enabled = True
            UpdateIcon.Visible = True
        Else
        End If
    End Sub

    ''' <summary>
    ''' Blocks the caller until the zip download ends. DoEvents keeps pumping messages, so the UI
    ''' repaints and the worker's Invoke calls, which wait on the UI thread, can run.
    ''' </summary>
    Public Sub StartUpdate()
        BackgroundWorker2.RunWorkerAsync()
        While BackgroundWorker2.IsBusy
            System.Windows.Forms.Application.DoEvents()
        End While
    End Sub

    ''' <summary>
    ''' Signature used with Invoke, so the worker threads run ChangeTexts on the UI thread that owns
    ''' the controls.
    ''' </summary>
    Delegate Sub ChangeTextsSafe(ByVal length As Long, ByVal position As Integer, ByVal percent As Integer, ByVal speed As Double)
    ''' <summary>
    ''' Example: length 10000, position 4096, percent 41 and speed 40960 give "Downloaded 4 KB of
    ''' 9.77KB (41%) at: 40 KB/s".
    ''' </summary>
    Sub ChangeTexts(ByVal length As Long, ByVal position As Integer, ByVal percent As Integer, ByVal speed As Double)
        labDownloading.Text = "Downloading: " & FileDownloadName
        Dim strSpeed As String
        ' Calculate the download speed. (not exact)
        If speed = -1 Then
            ' -1 is the starting speed in both download loops, kept until the first five blocks
            ' have been timed.
            strSpeed = "Calculating..." 'speed is not calculated yet
        Else
            strSpeed = "at: " & Math.Round(speed / 1024, 2) & " KB/s"
        End If

        labDownloaded.Text = "Downloaded " & Math.Round(position / 1024, 2) & " KB of " & Math.Round(length / 1024, 2) _
        & "KB (" & percent & "%) " & strSpeed
        ' Setting Value throws if percent lies outside the bar's Minimum–Maximum range.
        ProgressBar1.Value = percent

    End Sub

    ''' <summary>
    ''' Invoke passes one Boolean. VB's relaxed delegate conversion lets the parameterless
    ''' DownloadComplete bind to this delegate, and the argument is dropped.
    ''' </summary>
    Delegate Sub DownloadCompleteSafe(ByVal cancelled As Boolean)
    Sub DownloadComplete()
    End Sub

    ''' <summary>
    ''' The caption doubles as state. "Download" fetches and extracts the zip, "Stop" requests
    ''' cancellation of both workers, and "Install" hands over to CheckInstall.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Select Case Button1.Text
            Case "Download" 'DOWNLOAD
                If My.Computer.FileSystem.FileExists(DownLoadFileName) Then
                    FileIO.FileSystem.DeleteFile(DownLoadFileName, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.DeletePermanently)
                End If
                Button1.Text = "Stop"
                Button2.Enabled = False
                Button1.Enabled = False
                ProgressBar1.Value = 0
                Cursor = Cursors.WaitCursor
                ' The leading space keeps "Downloading:" and the file name apart in
                ' labDownloading.
                FileDownloadName = " update.zip"
                StartUpdate()
                Cursor = Cursors.Default

                ' Extraction starts only after StartUpdate returns, that is, after the download
                ' loop has closed the zip file.
                BackgroundWorker1.RunWorkerAsync()
                While BackgroundWorker1.IsBusy
                    System.Windows.Forms.Application.DoEvents()
                End While

                Button1.Text = "Install"
                Button1.Enabled = True

            Case "Stop" 'STOP
                BackgroundWorker2.CancelAsync()
                BackgroundWorker1.CancelAsync()
                Cursor = Cursors.Default
                Button1.Text = "Download"
                Button1.Enabled = True
                Button2.Enabled = True
            Case "Install" 'INSTALL
                Button1.Enabled = False
                CheckInstall()
                Button1.Enabled = True
        End Select
    End Sub

    ''' <summary>
    ''' Hides and disposes the tray icon before disposing the form, so no icon lingers in the
    ''' notification area. End then terminates the whole application, unless the installer download
    ''' failed.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        UpdateIcon.Visible = False
        UpdateIcon.Dispose()
        Dispose()

        If ErrorInstall = True Then Exit Sub
        End

    End Sub

    ''' <summary>
    ''' Only a user-initiated close is cancelled, which keeps the form alive behind the tray icon.
    ''' Closes for other reasons, such as Windows shutdown, proceed.
    ''' </summary>
    Private Sub frmUpdate_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Exit Sub
        End If

    End Sub

    Private Sub frmUpdate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Text = ProgramName
        UpdateIcon.Text = ProgramName
        Dim folderExists As Boolean
        folderExists = My.Computer.FileSystem.DirectoryExists(WorkingFolder)
        ' The folder must exist before any download or extraction writes into it.
        If folderExists = False Then My.Computer.FileSystem.CreateDirectory(WorkingFolder)
        Dim myScreens As Screen() = Screen.AllScreens
        ' Places the form 5 pixels inside the bottom-right corner of the first screen's working
        ' area. For example, a working height of 1040 and a form height of 300 give Top = 735.
        Top = myScreens(0).WorkingArea.Height - Height - 5
        Left = myScreens(0).WorkingArea.Width - Width - 5
        Button2.Enabled = False
    End Sub

    ''' <summary>
    ''' Streams the update zip to DownLoadFileName in reads of up to 4096 bytes and reports progress
    ''' through Invoke. A failure creating the request or getting the response ends the work before
    ''' the local file is created.
    ''' </summary>
    Private Sub BackgroundWorker2_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork
        Dim objHttpRequest As HttpWebRequest
        Dim objHttpResponse As HttpWebResponse
        Try
            ' Create a HTTP WebRequest to the specified URL   
            objHttpRequest = HttpWebRequest.Create(UpdateZipFile)
            ' Retrive a HTTP WebResponse from the specified HTTP WebRequest resource  
            objHttpResponse = objHttpRequest.GetResponse
        Catch ex As Exception
            Exit Sub
        End Try

        ' Get the resource length of WebResponse object. 
        ' This is equal to the file length that is to Download.  


        Dim fileLength As Long = objHttpResponse.ContentLength

        Dim showProgress As frmUpdate.ChangeTextsSafe
        showProgress = AddressOf Me.ChangeTexts
        ' The first report shows the total size with zero progress.
        Invoke(showProgress, fileLength, 0, 0, 0)

        Dim localBuffer As Byte()
        Dim bytesReceived As Integer = 0
        Dim actualReceived As Integer
        Dim percentDone As Short


        ' Opens a write stream to the local destination.  
        Dim LocalStream As New System.IO.FileStream(DownLoadFileName, System.IO.FileMode.Create)

        ' Declares a Stopwatch and use for download speed calculation.  
        Dim sw As System.Diagnostics.Stopwatch
        sw = New System.Diagnostics.Stopwatch
        Dim speed As Double = -1

        ' Declares a contstant size buffer to store the downloading data. 
        ' This is the chuck data that is downloaded for each time.  
        Const BLOCK_SIZE As Integer = 4096

        Dim cycleCount As Integer = 0
        ' Loops the Download process.  
        While (True)
            ' Start the Stopwatch.  
            sw.Start()
            ' Initializes the byte array to the store file data.  
            localBuffer = New [Byte](BLOCK_SIZE - 1) {}
            ' Reads data from the BUFFER.  
            actualReceived = objHttpResponse.GetResponseStream().Read(localBuffer, 0, BLOCK_SIZE)
            bytesReceived += actualReceived
            ' Multiplying by 100L keeps the product in Long, and CShort rounds. For example, 4096
            ' bytes of a 10000-byte file gives 40.96, shown as 41.
            percentDone = CShort((bytesReceived * 100L) / fileLength)
            ' Progress is reported before the zero-length check, so the last pass shows the full
            ' total.
            Invoke(showProgress, fileLength, bytesReceived, percentDone, speed)
            ' Determines the end of data and jumps out of the loop.  

            If actualReceived = 0 Then
                ' Read returns 0 only at end of stream.
                Exit While
            End If
            ' Write data to the local file.  

            LocalStream.Write(localBuffer, 0, actualReceived)

            ' Stops the Stopwatch.  
            sw.[Stop]()


            cycleCount += 1
            ' Every fifth block, the speed is recomputed as 5 × 4096 = 20480 bytes over the
            ' elapsed seconds. If those blocks took 500 ms, speed is 40960 bytes/s, shown as 40
            ' KB/s. The stopwatch accumulates across Start/Stop pairs until Reset.
            If cycleCount >= 5 Then
                ' Calculate the download speed.  
                speed = (BLOCK_SIZE * 5) / (sw.ElapsedMilliseconds / 1000)

                ' Resets the Stopwatch.  
                sw.Reset()
                cycleCount = 0
            End If
        End While

        ' Close the WebResponse.  
        objHttpResponse.GetResponseStream().Close()
        ' Close the file stream.  
        LocalStream.Close()

        ' The Download has completed.  
        Dim showComplete As frmUpdate.DownloadCompleteSafe
        showComplete = AddressOf Me.DownloadComplete
        Invoke(showComplete, False)

    End Sub

    ''' <summary>
    ''' Fires repeatedly while Timer1 is enabled, re-showing the balloon until
    ''' UpdateIcon_BalloonTipClicked disables the timer.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        UpdateIcon.BalloonTipTitle = "An Update was found and ready to install.."
        UpdateIcon.BalloonTipText = "Click to start update."

        UpdateIcon.ShowBalloonTip(1000)
    End Sub

    ''' <summary>
    ''' Extracts the zip into the update subfolder with the external 7za command, whose -aoa switch
    ''' overwrites existing files without prompting. Shell's Wait argument of True keeps the worker
    ''' busy until extraction finishes, so the DoEvents loop in Button1_Click waits for it.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim update
        update = WorkingFolder & "update"
        Dim cmdPathCommand As String
        cmdPathCommand = "7za x " & """" & DownLoadFileName & """" & " " & """" & "-o" & update & """" & " -aoa"
        Shell(cmdPathCommand, AppWinStyle.MinimizedFocus, True)
    End Sub

    Private Sub UpdateIcon_BalloonTipClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles UpdateIcon.BalloonTipClicked
        Timer1.Enabled = False
        ' Deleting and recreating the update folder clears files left by an earlier extraction.
        Dim tempfolderOK As Boolean = My.Computer.FileSystem.DirectoryExists(WorkingFolder & "update")
        If tempfolderOK = True Then My.Computer.FileSystem.DeleteDirectory(WorkingFolder & "update", FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.DeletePermanently)
        My.Computer.FileSystem.CreateDirectory(WorkingFolder & "update")
        Dim installOK As Boolean = My.Computer.FileSystem.FileExists(InstallFileName)
        If installOK = True Then FileIO.FileSystem.DeleteFile(InstallFileName, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.DeletePermanently)
        Button1.Enabled = False
        Button2.Enabled = False
        FileDownloadName = "Install Program"
        ' The form is shown so the progress labels of the installer download are visible.
        Show()

        BackgroundWorker3.RunWorkerAsync()
        While BackgroundWorker3.IsBusy
            System.Windows.Forms.Application.DoEvents()
        End While

        installOK = My.Computer.FileSystem.FileExists(InstallFileName)
        If installOK = True Then
            ' After starting the installer, End terminates this application at once.
            Shell(InstallFileName)
            End
        Else
            msg = MsgBox("The install program was not downloaded. Please try again later.", MsgBoxStyle.Information, "Install not found!")
            ErrorInstall = True
            Button2.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Toggles the form between its on-screen corner and a spot 20 pixels beyond the working area's
    ''' bottom-right, which moves it out of view. For example, with a working height of 1040, the
    ''' hidden Top is 1060.
    ''' </summary>
    Private Sub UpdateIcon_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles UpdateIcon.MouseDoubleClick
        Dim myScreens As Screen() = Screen.AllScreens
        Dim Topx = myScreens(0).WorkingArea.Height + 20
        Dim Leftx = myScreens(0).WorkingArea.Width + 20
        If Top = Topx Then
            Top = myScreens(0).WorkingArea.Height - Height - 5
            Left = myScreens(0).WorkingArea.Width - Width - 5
        Else
            Top = Topx
            Left = Leftx
        End If

    End Sub

    ''' <summary>
    ''' Uses the same download loop as BackgroundWorker2_DoWork, but fetches the installer into
    ''' InstallFileName, which UpdateIcon_BalloonTipClicked checks and runs afterwards.
    ''' </summary>
    Private Sub BackgroundWorker3_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker3.DoWork
        Dim objHttpRequest As HttpWebRequest
        Dim objHttpResponse As HttpWebResponse
        Try
            ' Create a HTTP WebRequest to the specified URL   
            objHttpRequest = HttpWebRequest.Create(UpdateInstall)
            ' Retrive a HTTP WebResponse from the specified HTTP WebRequest resource  
            objHttpResponse = objHttpRequest.GetResponse
        Catch ex As Exception
            Exit Sub
        End Try

        ' Get the resource length of WebResponse object. 
        ' This is equal to the file length that is to Download.  


        Dim fileLength As Long = objHttpResponse.ContentLength

        Dim showProgress As frmUpdate.ChangeTextsSafe
        showProgress = AddressOf Me.ChangeTexts
        Invoke(showProgress, fileLength, 0, 0, 0)

        Dim localBuffer As Byte()
        Dim bytesReceived As Integer = 0
        Dim actualReceived As Integer
        Dim percentDone As Short


        ' Opens a write stream to the local destination.  
        Dim LocalStream As New System.IO.FileStream(InstallFileName, System.IO.FileMode.Create)

        ' Declares a Stopwatch and use for download speed calculation.  
        Dim sw As System.Diagnostics.Stopwatch
        sw = New System.Diagnostics.Stopwatch
        Dim speed As Double = -1

        ' Declares a contstant size buffer to store the downloading data. 
        ' This is the chuck data that is downloaded for each time.  
        Const BLOCK_SIZE As Integer = 4096

        Dim cycleCount As Integer = 0
        ' Loops the Download process.  
        While (True)
            ' Start the Stopwatch.  
            sw.Start()
            ' Initializes the byte array to the store file data.  
            localBuffer = New [Byte](BLOCK_SIZE - 1) {}
            ' Reads data from the BUFFER.  
            actualReceived = objHttpResponse.GetResponseStream().Read(localBuffer, 0, BLOCK_SIZE)
            bytesReceived += actualReceived
            percentDone = CShort((bytesReceived * 100L) / fileLength)
            Invoke(showProgress, fileLength, bytesReceived, percentDone, speed)
            ' Determines the end of data and jumps out of the loop.  

            If actualReceived = 0 Then
                Exit While
            End If
            ' Write data to the local file.  

            LocalStream.Write(localBuffer, 0, actualReceived)

            ' Stops the Stopwatch.  
            sw.[Stop]()


            cycleCount += 1
            If cycleCount >= 5 Then
                ' Calculate the download speed.  
                speed = (BLOCK_SIZE * 5) / (sw.ElapsedMilliseconds / 1000)

                ' Resets the Stopwatch.  
                sw.Reset()
                cycleCount = 0
            End If
        End While

        ' Close the WebResponse.  
        objHttpResponse.GetResponseStream().Close()
        ' Close the file stream.  
        LocalStream.Close()

        ' The Download has completed.  
        Dim showComplete As frmUpdate.DownloadCompleteSafe
        showComplete = AddressOf Me.DownloadComplete
        Invoke(showComplete, False)

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
    End Sub

    ''' <summary>
    ''' Opens the update help page in the browser executable named in the call.
    ''' </summary>
    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        Process.Start("IEXPLORE.EXE", UpdateHelp)
    End Sub
End Class
