' Stand-in for the Windows Script Host's WScript.Shell object, which this machine lacks.
' CreateObject("WScript.Shell") finds it by its ProgId beside the program. It holds what the
' program calls: SpecialFolders, CreateShortCut and the shortcut's properties and Save.
Imports System.Runtime.InteropServices

<ProgId("WScript.Shell")>
Public Class WshShell

    ''' <summary>
    ''' The folder that Windows knows by this name, as this machine's Environment gives it; an
    ''' unknown name gives "".
    ''' </summary>
    Public Function SpecialFolders(ByVal name As String) As String
        Dim folder As Environment.SpecialFolder
        If Not [Enum].TryParse(name, True, folder) Then Return ""
        Return Environment.GetFolderPath(folder)
    End Function

    Public Function CreateShortCut(ByVal path As String) As WshShortcut
        Return New WshShortcut With {.FullName = path}
    End Function
End Class

''' <summary>
''' A shortcut that Save writes to FullName as a desktop entry, the launcher file of this
''' machine's desktops.
''' </summary>
Public Class WshShortcut
    Public FullName As String
    Public TargetPath As String = ""
    Public WindowStyle As Integer = 1
    Public WorkingDirectory As String = ""
    Public Description As String = ""
    Public IconLocation As String = ""

    Public Sub Save()
        IO.File.WriteAllLines(FullName, {"[Desktop Entry]", "Type=Application",
            "Name=" & IO.Path.GetFileNameWithoutExtension(FullName), "Comment=" & Description,
            "Exec=""" & TargetPath & """", "Path=" & WorkingDirectory, "Icon=" & IconLocation,
            "X-WindowStyle=" & WindowStyle})
    End Sub
End Class
