' Stand-in for the update server updates.example, which can't be had here. It listens on 127.0.0.1
' only and serves the files of a folder by the URL's path, to plain requests and to the requests an
' HTTP proxy receives (request line with the whole URL): with http_proxy=http://127.0.0.1:PORT the
' program's own URLs reach it unchanged.
' Usage: UpdateServer PORT FOLDER
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Module UpdateServer
    Private Root As String

    Sub Main(args As String())
        Root = Path.GetFullPath(args(1))
        Dim Listener As New TcpListener(IPAddress.Loopback, Integer.Parse(args(0)))
        Listener.Start()
        Do
            Dim Client As TcpClient = Listener.AcceptTcpClient()
            Call New Thread(Sub() Serve(Client)).Start()
        Loop
    End Sub

    Private Sub Serve(Client As TcpClient)
        Using Client
            Dim Stream As NetworkStream = Client.GetStream()
            Dim Reader As New StreamReader(Stream, Encoding.ASCII)
            Dim Target As String = Reader.ReadLine().Split(" "c)(1)
            Do While Reader.ReadLine() <> ""
            Loop
            ' A proxy request names the whole URL: keep only its path
            If Target.StartsWith("http://") Then Target = Target.Substring(Target.IndexOf("/", 7))
            Dim FilePath As String = Path.Combine(Root, Uri.UnescapeDataString(Target).TrimStart("/"c))
            Dim Body As Byte() = New Byte() {}
            Dim Status As String = "404 Not Found"
            If File.Exists(FilePath) Then
                Body = File.ReadAllBytes(FilePath)
                Status = "200 OK"
            End If
            Dim Header As Byte() = Encoding.ASCII.GetBytes(String.Format("HTTP/1.1 {0}" & vbCrLf & "Content-Length: {1}" & vbCrLf & "Connection: close" & vbCrLf & vbCrLf, Status, Body.Length))
            Stream.Write(Header, 0, Header.Length)
            Stream.Write(Body, 0, Body.Length)
        End Using
    End Sub
End Module
