Imports System.Reflection

<Collection("Forms")>
Public Class StartTests
    ' Mono has no Startup folder, so the program's "\magicJack Blocker.lnk" lands at the root.
    Private Const ShortcutFile As String = "/magicJack Blocker.lnk"

    <Fact>
    Public Sub StartWritesShortcutAndOpensMainWindowBehindRefusedLicenceWhereBuyNowOpensBrowser()
        If File.Exists(ShortcutFile) Then File.Delete(ShortcutFile)
        Dim mainWindows As String() = Windows("^magicJack Blocker$")
        Dim activationWindows As String() = Windows("^Software Key -?[0-9]+$")
        Dim buyNowLinks As String() = Windows("^Buy Now$")
        Using program As Process = Process.Start(New ProcessStartInfo("mono", "MagicJackBlocker.exe") With {.UseShellExecute = False, .RedirectStandardOutput = True, .WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory})
            Try
                Assert.True(WindowShown("^magicJack Blocker$", mainWindows))
                ' Only a refused licence check shows the activation window, titled with the drive serial.
                Assert.True(WindowShown("^Software Key -?[0-9]+$", activationWindows))
                Assert.Contains("MagicJackBlocker.exe", File.ReadAllText(ShortcutFile))
                ' Buy Now hands the payment address to the browser stand-in; the program goes on.
                Dim printed As Task(Of String) = program.StandardOutput.ReadLineAsync()
                Xdotool("mousemove --window " & Windows("^Buy Now$").Except(buyNowLinks).Single() & " 5 5 click 1")
                Assert.True(printed.Wait(20000))
                Assert.Equal("Browser stand-in opens: https://www.paypal.com/cgi-bin/webscr?cmd=_s-xclick&hosted_button_id=YOUR_BUTTON_ID", printed.Result)
                Assert.False(program.WaitForExit(1000))
            Finally
                If Not program.HasExited Then program.Kill()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub FailedStartupShowsErrorReport()
        ' A folder in the shortcut's place makes its Save fail.
        If File.Exists(ShortcutFile) Then File.Delete(ShortcutFile)
        Directory.CreateDirectory(ShortcutFile)
        Try
            Answering(DialogResult.OK, Sub() GetType(Global.MagicJackBlocker.My.MyApplication).GetMethod("MyApplication_Startup", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(New Global.MagicJackBlocker.My.MyApplication(), {Nothing, Nothing}))
            Run(Sub()
                    Assert.StartsWith("Applocation Error - Loading", App.Forms.frmErrorBox.Label2.Text)
                    Assert.StartsWith("There was an error starting program", App.Forms.frmErrorBox.TextBox1.Text)
                    Assert.Contains("Error Number = 5", App.Forms.frmErrorBox.TextBox1.Text)
                End Sub)
        Finally
            Directory.Delete(ShortcutFile)
        End Try
    End Sub
End Class
