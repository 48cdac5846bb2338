' Stand-in for the vendor's web sites, which this machine cannot reach: the activation server,
' the help site and the update site. The program reaches it as its HTTP proxy (http_proxy); it
' listens on 127.0.0.1 at the port its first argument gives and answers each request by the
' request's host:
' - www.activation-vendor.example, a licence server, always refuses: Activation/activate.aspx
'   answers with txtUse=Show that the free runs are used up, with txtUse=Activate that the email
'   address is not found, and "NOT ACTIVATED" to everything else.
' - any other host answers from the folder of its name beside this program: a file as it is, a
'   .zip zipped from the folder of the same name, a folder "OK"; anything else is not found.
Imports System.IO
Imports System.IO.Compression
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Module Sites
    Private Const ActivationHost As String = "www.activation-vendor.example"
    Private ReadOnly Root As String = AppDomain.CurrentDomain.BaseDirectory

    Sub Main(ByVal args() As String)
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        listener.Start()
        Console.WriteLine("Web sites stand-in listening on 127.0.0.1:" & args(0))
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            ThreadPool.QueueUserWorkItem(Sub() Answer(client))
        Loop
    End Sub

    Private Sub Answer(ByVal client As TcpClient)
        Using stream As NetworkStream = client.GetStream()
            Dim reader As New StreamReader(stream, Encoding.ASCII)
            Dim request() As String = reader.ReadLine().Split(" "c)
            Dim host As String = ""
            Dim header As String = reader.ReadLine()
            Do While header <> ""
                If header.StartsWith("Host:", StringComparison.OrdinalIgnoreCase) Then host = header.Substring(5).Trim()
                header = reader.ReadLine()
            Loop
            ' A proxy is asked for the whole address; the Host header serves a direct request.
            Dim address As New Uri(If(request(1).StartsWith("/"), "http://" & host & request(1), request(1)))
            Dim status As String = "200 OK"
            Dim body() As Byte
            If address.Host = ActivationHost Then
                body = Encoding.ASCII.GetBytes(Activation(address))
            Else
                body = Content(address)
                If body Is Nothing Then
                    status = "404 Not Found"
                    body = Encoding.ASCII.GetBytes("Not found")
                End If
            End If
            Console.WriteLine(request(0) & " " & address.ToString() & " " & status)
            Dim head As String = "HTTP/1.1 " & status & vbCrLf & "Content-Length: " & body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf
            stream.Write(Encoding.ASCII.GetBytes(head), 0, head.Length)
            stream.Write(body, 0, body.Length)
        End Using
        client.Close()
    End Sub

    ''' <summary>
    ''' The licence server's answer, which never grants a licence.
    ''' </summary>
    Private Function Activation(ByVal address As Uri) As String
        If Not address.AbsolutePath.EndsWith("/Activation/activate.aspx") Then
            Return If(address.AbsolutePath = "/", "OK", "NOT ACTIVATED")
        End If
        Select Case Query(address, "txtUse")
            Case "Show"
                Return "Free runs used]11"
            Case "Activate"
                Return "Email address not found!"
            Case Else
                Return "NOT ACTIVATED"
        End Select
    End Function

    Private Function Query(ByVal address As Uri, ByVal name As String) As String
        For Each pair As String In address.Query.TrimStart("?"c).Split("&"c)
            Dim parts() As String = pair.Split("="c)
            If parts(0) = name AndAlso parts.Length > 1 Then Return Uri.UnescapeDataString(parts(1))
        Next
        Return ""
    End Function

    ''' <summary>
    ''' The file the address names in its host's folder, Nothing when there is none.
    ''' </summary>
    Private Function Content(ByVal address As Uri) As Byte()
        Dim local As String = Path.Combine(Root, address.Host & Uri.UnescapeDataString(address.AbsolutePath))
        If File.Exists(local) Then Return File.ReadAllBytes(local)
        If Directory.Exists(local) Then Return Encoding.ASCII.GetBytes("OK")
        Dim folder As String = Path.ChangeExtension(local, Nothing)
        If Path.GetExtension(local) = ".zip" AndAlso Directory.Exists(folder) Then
            Using zipped As New MemoryStream()
                Using archive As New ZipArchive(zipped, ZipArchiveMode.Create)
                    For Each name As String In Directory.GetFiles(folder)
                        archive.CreateEntryFromFile(name, Path.GetFileName(name))
                    Next
                End Using
                Return zipped.ToArray()
            End Using
        End If
        Return Nothing
    End Function
End Module
