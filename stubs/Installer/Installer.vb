' Stand-in for the installers that the update site serves (Install.exe and update\setup.exe):
' it installs nothing; it prints that it ran and from where, and appends the same line to
' installer.log in the working folder.
Module Installer
    Sub Main()
        Dim line As String = Now.ToString("s") & " installer stand-in ran: " & Reflection.Assembly.GetExecutingAssembly().Location
        Console.WriteLine(line)
        IO.File.AppendAllText("installer.log", line & vbLf)
    End Sub
End Module
