' Stand-in for the maker's update server (efhamcomputer.example), which can't be had here. Block Bad reaches
' it as an HTTP proxy (http_proxy): each "GET http://efhamcomputer.example/<path> HTTP/1.x" is answered with
' the bytes of the file at <path> under the folder given, 404 where there is none.
' Each connection is closed after its answer (Mono keeps a proxy's connection unless Proxy-Connection says close).
' Usage: mono UpdateServer.exe <port> <folder>   (listens on 127.0.0.1 only)
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Module Program

    Sub Main(args As String())
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        listener.Start()
        Console.WriteLine("Listening on 127.0.0.1:" & args(0))
        Do
            Using client As TcpClient = listener.AcceptTcpClient()
                Dim stream As NetworkStream = client.GetStream()
                Dim reader As New StreamReader(stream, Encoding.ASCII)
                Dim requestLine As String = reader.ReadLine()
                Console.WriteLine(requestLine)
                Do While reader.ReadLine() <> ""
                Loop
                Dim served As String = Path.Combine(args(1), New Uri(requestLine.Split(" "c)(1)).LocalPath.TrimStart("/"c))
                Dim found As Boolean = File.Exists(served)
                Dim body As Byte() = If(found, File.ReadAllBytes(served), Encoding.ASCII.GetBytes("Not Found"))
                Dim head As Byte() = Encoding.ASCII.GetBytes(If(found, "HTTP/1.1 200 OK", "HTTP/1.1 404 Not Found") & vbCrLf &
                    "Content-Length: " & body.Length & vbCrLf & "Connection: close" & vbCrLf & "Proxy-Connection: close" & vbCrLf & vbCrLf)
                stream.Write(head, 0, head.Length)
                stream.Write(body, 0, body.Length)
            End Using
        Loop
    End Sub
End Module
