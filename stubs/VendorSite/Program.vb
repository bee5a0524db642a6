' Stand-in for the vendor's web site, which these machines cannot reach. It listens on 127.0.0.1 at
' the port given as its argument and answers each GET with the file of its www/ folder named by the
' last part of the requested address, or 404. Started with http_proxy=http://127.0.0.1:PORT, the
' program's requests for the vendor's pages come here with the full address in the request line.
Module Program

    Sub Main(ByVal args As String())
        Dim www As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "www")
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, CInt(args(0)))
        listener.Start()
        Do
            Using client = listener.AcceptTcpClient(), stream = client.GetStream()
                Answer(stream, www)
            End Using
        Loop
    End Sub

    Private Sub Answer(ByVal stream As IO.Stream, ByVal www As String)
        Dim reader As New IO.StreamReader(stream, Text.Encoding.ASCII)
        Dim requestLine() As String = (reader.ReadLine() & "").Split(" "c)
        Do While reader.ReadLine() <> ""
        Loop
        Dim status As String = "404 Not Found"
        Dim body() As Byte = {}
        If requestLine(0) = "GET" And requestLine.Length > 1 Then
            Dim name As String = requestLine(1).Split("?"c)(0)
            name = name.Substring(name.LastIndexOf("/"c) + 1)
            Dim path As String = IO.Path.Combine(www, name)
            If name <> "" AndAlso IO.File.Exists(path) Then
                status = "200 OK"
                body = IO.File.ReadAllBytes(path)
            End If
        End If
        Dim head() As Byte = Text.Encoding.ASCII.GetBytes("HTTP/1.0 " & status & vbCrLf & "Content-Type: text/plain" & vbCrLf & "Content-Length: " & body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
        stream.Write(head, 0, head.Length)
        stream.Write(body, 0, body.Length)
    End Sub

End Module
