' Builds a help window whose topic menu comes from a text file of Title=Address lines downloaded
' when the form loads. On load it renders a small image and writes two local HTML pages beside the
' executable: a welcome page and an "unavailable" page. When the network is up it fetches the
' topic list on a background worker, then fills the menu from that file. Picking a topic reads the
' file again to find the matching address and sends the embedded browser there, or to the
' unavailable page if that fails. The file routines share VB file number 1, so each closes it
' before returning.
Imports System.Drawing.Imaging
Imports System.Drawing
Imports System.net

Public Class frmHelp
    Private ProgramName As String = "magicJack Blocker"
    Private SiteCheckAddress As String = "http://www.blocker-help.example"
    Private DownloadHelp As String = "http://www.blocker-help.example/help/help.txt"
    ''' <summary>
    ''' Local copy of the topic list. Each non-empty line is a title, an equals sign and an address.
    ''' Both the menu builder and the click handler read it.
    ''' </summary>
    Private HelpInfo As String = My.Application.Info.DirectoryPath & "\help.txt"
    Private HelpImageFile As String = My.Application.Info.DirectoryPath & "\help.jpg"
    Private NoHelpPageFile As String = My.Application.Info.DirectoryPath & "\nohelp.htm"
    Private HelpPageFile As String = My.Application.Info.DirectoryPath & "\help.htm"
    Private msg As String
    Private HttpWReq As HttpWebRequest
    Private HttpWResp As HttpWebResponse

    ''' <summary>
    ''' Draws the control at its current pixel size into a bitmap and saves it as JPEG. The
    ''' generated pages show it scaled to 32 by 32.
    ''' </summary>
    Private Sub CreateImage(ByVal control As Control, ByVal fileName As String)
        Dim b As New Bitmap(control.Width, control.Height)
        control.DrawToBitmap(b, New Rectangle(0, 0, control.Width, control.Height))
        b.Save(fileName, ImageFormat.Jpeg)
        b.Dispose()
    End Sub

    Private Sub CreateHelpPage()
        ' OpenMode.Output creates or truncates the file, so each load rewrites the page from
        ' scratch.
        FileOpen(1, HelpPageFile, OpenMode.Output)
        PrintLine(1, "<html>")
        PrintLine(1, "<head>")
        PrintLine(1, "<meta http-equiv=""Content-Language"" content=""en-us"">")
        PrintLine(1, "<meta http-equiv=""Content-Type"" content=""text/html; charset=windows-1252"">")
        PrintLine(1, "<title>Online Help System</title>")
        PrintLine(1, "</head>")
        PrintLine(1, "<body>")
        PrintLine(1, "<p align=""center""><u><b><font face=""Arial"" size=""5"" color=""#0066FF"">Online Help ")
        PrintLine(1, "System</font></b></u></p>")
        PrintLine(1, "<p align=""center""><font face=""Arial"" size=""5"">")
        ' The relative src only resolves because the image is saved to the same folder under
        ' exactly this name.
        PrintLine(1, "<img border=""0"" src=""help.jpg"" width=""32"" height=""32""></font></p>")
        PrintLine(1, "<p align=""center""><font face=""Arial"" size=""5"" color=""#808080"">Please select a ")
        PrintLine(1, "help topic from the help menu.</font></p>")
        PrintLine(1, "</body>")
        PrintLine(1, "</html>")
        FileClose(1)
    End Sub

    Private Sub CreateNoHelpPage()
        FileOpen(1, NoHelpPageFile, OpenMode.Output)
        PrintLine(1, "<html>")
        PrintLine(1, "<head>")
        PrintLine(1, "<meta http-equiv=""Content-Language"" content=""en-us"">")
        PrintLine(1, "<meta http-equiv=""Content-Type"" content=""text/html; charset=windows-1252"">")
        PrintLine(1, "<title>Online Help System</title>")
        PrintLine(1, "</head>")
        PrintLine(1, "<body>")
        PrintLine(1, "<p align=""center""><u><b><font face=""Arial"" size=""5"" color=""#0066FF"">Online Help ")
        PrintLine(1, "System</font></b></u></p>")
        PrintLine(1, "<p align=""center""><font face=""Arial"" size=""5"">")
        PrintLine(1, "<img border=""0"" src=""help.jpg"" width=""32"" height=""32""></font></p>")
        PrintLine(1, "<p align=""center""><font face=""Arial"" size=""5"" color=""#808080"">Online help is ")
        PrintLine(1, "unavailable at this time.<br>")
        PrintLine(1, "Please try again later.</font></p>")
        PrintLine(1, "<p align=""center"">&nbsp;</p>")
        PrintLine(1, "</body>")
        PrintLine(1, "</html>")
        FileClose(1)
    End Sub

    Private Sub DeleteHelp()
        ' A file that is already gone raises an error that is skipped here. This lets both Close
        ' and FormClosing call this routine in turn.
        On Error Resume Next
        FileIO.FileSystem.DeleteFile(HelpImageFile, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, _
                                          Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently)
        FileIO.FileSystem.DeleteFile(NoHelpPageFile, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, _
                                          Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently)
        FileIO.FileSystem.DeleteFile(HelpPageFile, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, _
                                           Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently)
        FileIO.FileSystem.DeleteFile(HelpInfo, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, _
                                           Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently)

    End Sub

    Private Sub LoadHelpMenu()
        Dim Str As String
        Dim StringArray As Array

        ' Clearing first means a second call rebuilds the menu instead of appending duplicate
        ' entries.
        Me.HelpMenuToolStripMenuItem.DropDownItems.Clear()

        If (My.Computer.FileSystem.FileExists(HelpInfo) = True) Then

            Str = My.Computer.FileSystem.ReadAllText(HelpInfo)
            ' An existing but empty file is treated the same as a missing one.
            If Str = "" Then
                Me.HelpMenuToolStripMenuItem.DropDownItems.Add("Online Help Unavailable")
                Me.WebBrowser1.Navigate(NoHelpPageFile)
            Else

                FileOpen(1, HelpInfo, OpenMode.Input)
                While Not EOF(1)
                    Str = LineInput(1)
                    If Str = "" Then
                        Continue While
                    End If
                    ' Only the text before the first equals sign becomes the menu caption. The
                    ' click handler matches on this caption.
                    StringArray = Split(Str, "=")
                    Me.HelpMenuToolStripMenuItem.DropDownItems.Add(StringArray(0))
                End While
                FileClose(1)

            End If
        Else
            Me.HelpMenuToolStripMenuItem.DropDownItems.Add("Online Help Unavailable")
            Me.WebBrowser1.Navigate(NoHelpPageFile)
        End If


        Me.HelpMenuToolStripMenuItem.DropDownItems.Add("-")
        ' Close is always present, even when no topics loaded, so the user can still dismiss the
        ' form.
        Me.HelpMenuToolStripMenuItem.DropDownItems.Add("Close")

    End Sub

    Private Sub frmHelp_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) _
            Handles Me.FormClosing
        ' Removes the image, both pages and the topic list whenever the form closes.
        DeleteHelp()
    End Sub

    Private Sub frmHelp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim networkUp As Boolean

        Me.Text = ProgramName & " " & "Online Help"

        '==============================================================
        'Create the required help pages
        '==============================================================
        CreateImage(Me.PictureBox1, HelpImageFile)
        ' Both pages must exist before any navigation below, since the offline path and the
        ' fallbacks point at them.
        CreateHelpPage()
        CreateNoHelpPage()

        '==============================================================
        'Is the network connection up?
        '==============================================================
        networkUp = My.Computer.Network.IsAvailable


        ' When offline, the menu is built from whatever topic file is already on disk. Exit Sub
        ' skips the download path.
        If networkUp = False Then
            'We are not connected to the intetnet so build the Menu
            'based upon the last known help.
            LoadHelpMenu()
            Exit Sub
        Else
            'We have network connection so check to see if we have an
            'online connection and try to download the current help
            'details.
            If My.Computer.FileSystem.FileExists(HelpInfo) = True Then
                ' The old list is deleted before downloading, so the menu is built only from a
                ' fresh copy. If the download fails, no file exists and the menu shows the
                ' unavailable entry.
                FileIO.FileSystem.DeleteFile(HelpInfo, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, _
                                          Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently)
            End If

            Try
                ' The download runs on the worker, but this loop pumps messages until it finishes.
                ' Load therefore does not continue until the file is written or the attempt has
                ' ended.
                Me.BackgroundWorker1.RunWorkerAsync()
                While (Me.BackgroundWorker1.IsBusy)
                    Application.DoEvents()

                End While

                'If all goes well, navigate to the help page.
                Me.WebBrowser1.Navigate(Me.HelpPageFile)


            Catch ex As ApplicationException
                Me.WebBrowser1.Navigate(Me.NoHelpPageFile)

            End Try
        End If


        '==============================================================
        'Use the current help information to create the menu
        '==============================================================
        LoadHelpMenu()



    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' Writes the remote topic list straight to the local path that LoadHelpMenu reads.
        My.Computer.Network.DownloadFile(DownloadHelp, HelpInfo)
    End Sub

    Private Sub HelpMenuToolStripMenuItem_DropDownItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles HelpMenuToolStripMenuItem.DropDownItemClicked
        Dim Str As String
        Dim MenuSelection As String
        Dim MenuSelectionArray As Array
        Dim TopicUri As Uri = Nothing


        ' Any runtime error, such as a line with no equals sign when index 1 is read, jumps to
        ' Err_Handler. There the open file is closed and the unavailable page is shown.
        On Error GoTo Err_Handler
        MenuSelection = e.ClickedItem.ToString

        ' Close disposes the form directly after deleting the generated files.
        If (MenuSelection = "Close") Then
            DeleteHelp()
            Me.HelpMenuToolStripMenuItem.Dispose()
            Me.Dispose(True)

        ElseIf (MenuSelection = "Online Help Unavailable") Then
            'Do Nothing
            Exit Sub
        Else

            If My.Computer.FileSystem.FileExists(HelpInfo) = True Then

                FileOpen(1, HelpInfo, OpenMode.Input)
                While Not EOF(1)
                    Str = LineInput(1)
                    If Str = "" Then
                        Continue While
                    End If

                    ' Split has no limit, so a line such as Topic=a=b gives the caption Topic and
                    ' the candidate address a. Anything after a second equals sign is lost.
                    MenuSelectionArray = Split(Str, "=")

                    If e.ClickedItem.ToString = MenuSelectionArray(0) Then
                        ' Only absolute http or https addresses are followed. Anything else shows
                        ' the unavailable page.
                        If Uri.TryCreate(CStr(MenuSelectionArray(1)), UriKind.Absolute, TopicUri) AndAlso _
                           (TopicUri.Scheme = Uri.UriSchemeHttp OrElse TopicUri.Scheme = Uri.UriSchemeHttps) Then
                            Me.WebBrowser1.Navigate(TopicUri)
                        Else
                            Me.WebBrowser1.Navigate(Me.NoHelpPageFile)
                        End If
                        ' The file is closed before the early exit so file number 1 is free for
                        ' the next click or reload.
                        FileClose(1)
                        Exit Sub
                    End If

                End While
                FileClose(1)
            End If

        End If

Err_Handler:
        ' Normal completion also falls through to this label. The Err.Number check keeps that path
        ' from doing anything.
        If Err.Number <> 0 Then
            FileClose(1)
            If My.Computer.FileSystem.FileExists(Me.NoHelpPageFile) = True Then
                Me.WebBrowser1.Navigate(Me.NoHelpPageFile)
            Else
                Exit Sub
            End If
        End If

    End Sub

    Private Sub WebBrowser1_ProgressChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserProgressChangedEventArgs) Handles WebBrowser1.ProgressChanged
        Try

            ' Maximum is set before Value so the new value is checked against the new range.
            ' Values outside the range throw, and the catch leaves the bar unchanged.
            Me.ToolStripProgressBar1.Maximum = e.MaximumProgress
            Me.ToolStripProgressBar1.Value = e.CurrentProgress

        Catch ex As Exception
            'Do nothing
        End Try

    End Sub

    Private Sub DonateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Opens a fixed donation page in an external browser through WebPage.
        WebPage("https://www.paypal.com/cgi-bin/webscr?cmd=_xclick&business=donations%40blocker-help%2eexample&item_name=magicJackBlocker&amount=5%2e00&page_style=PayPal&no_shipping=1&return=http%3a%2f%2fwww%2edownload%2ecom&no_note=1&currency_code=USD&lc=US&bn=PP%2dBuyNowBF&charset=UTF%2d8")
    End Sub

    Private Sub WebPage(ByVal address As String)
        ' Starts a separate Internet Explorer process with the address as its argument, outside
        ' the embedded browser.
        Process.Start("IEXPLORE.EXE", address)
    End Sub

    Private Sub HelpMenuToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpMenuToolStripMenuItem.Click

    End Sub
End Class
