Public Class StartTests
    Private Const ShortcutFile As String = "\magicJack Blocker.lnk"

    <Fact>
    Public Sub StartWritesShortcutAndOpensMainWindow()
        If File.Exists(ShortcutFile) Then File.Delete(ShortcutFile)
        Using program As Process = Process.Start(New ProcessStartInfo("mono", "MagicJackBlocker.exe") With {.UseShellExecute = False, .WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory})
            Try
                Assert.True(WindowShown("^magicJack Blocker$"))
                Assert.Contains("MagicJackBlocker.exe", File.ReadAllText(ShortcutFile))
            Finally
                program.Kill()
            End Try
        End Using
    End Sub
End Class
