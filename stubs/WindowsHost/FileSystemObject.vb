' Stand-in for the Scripting.FileSystemObject of Windows, which this machine lacks.
' CreateObject("Scripting.FileSystemObject") finds it by its ProgId beside the program. It holds
' what the program calls: Drives, and each drive's DriveType and SerialNumber.
Imports System.Runtime.InteropServices

<ProgId("Scripting.FileSystemObject")>
Public Class FileSystemObject

    ''' <summary>
    ''' The disks that this machine has mounted.
    ''' </summary>
    Public ReadOnly Property Drives As List(Of Drive)
        Get
            Dim found As New List(Of Drive)
            For Each disk As IO.DriveInfo In IO.DriveInfo.GetDrives()
                found.Add(New Drive(disk))
            Next
            Return found
        End Get
    End Property
End Class

Public Class Drive
    Private Disk As IO.DriveInfo

    Public Sub New(ByVal disk As IO.DriveInfo)
        Me.Disk = disk
    End Sub

    ''' <summary>
    ''' The script host's numbering: 0 unknown, 1 removable, 2 fixed, 3 network, 4 CD-ROM, 5 RAM
    ''' disk. IO.DriveType runs one higher from Removable on, with Unknown and NoRootDirectory below.
    ''' </summary>
    Public ReadOnly Property DriveType As Integer
        Get
            Return Math.Max(0, CInt(Disk.DriveType) - 1)
        End Get
    End Property

    ''' <summary>
    ''' A volume serial has no counterpart here, so it is derived from this machine's id and the
    ''' drive's mount point: the same drive on the same machine always gives the same number.
    ''' </summary>
    Public ReadOnly Property SerialNumber As Integer
        Get
            Dim machine As String = Environment.MachineName
            If IO.File.Exists("/etc/machine-id") Then machine = IO.File.ReadAllText("/etc/machine-id").Trim()
            Using md5 As Security.Cryptography.MD5 = Security.Cryptography.MD5.Create()
                Return BitConverter.ToInt32(md5.ComputeHash(Text.Encoding.UTF8.GetBytes(machine & Disk.Name)), 0)
            End Using
        End Get
    End Property
End Class
