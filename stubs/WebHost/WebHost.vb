' Stand-in for the web hosts www.lanlevel.example, www.lanlevel.com, www.updates.example and downloads.example (hosts entries point
' them at 127.0.0.1): HTTP on port 80, HTTPS on port 443 with a self-signed certificate (made by start.sh).
' Every GET answers with the file <data folder>\<host>\<path>; every POST is stored as a file in the posts
' folder and then answered like a GET.
' Usage: WebHost.exe [data folder (www)] [posts folder (posts)] [certificate (%AppData%\webhost-stand-in\webhost.pfx)]
Imports System.IO
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Threading

''' <summary>
''' Main fixes the folders and loads the certificate before either listener starts, then runs the
''' HTTPS accept loop on its own thread and the HTTP loop on the main one. Each accepted connection
''' is handed to a pool thread and answers exactly one request before closing. The port is cut from
''' the Host header and the query from the path before both pick the file. A missing file gives an
''' empty 404, and HEAD gets headers only. Any error is printed and the connection dropped.
''' </summary>
Module WebHost
    Dim dataFolder As String
    Dim postsFolder As String
    Dim certificate As X509Certificate2

    Sub Main(args As String())
        Dim home As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..")
        dataFolder = Path.GetFullPath(If(args.Length > 0, args(0), Path.Combine(home, "www")))
        postsFolder = Path.GetFullPath(If(args.Length > 1, args(1), Path.Combine(home, "posts")))
        certificate = New X509Certificate2(If(args.Length > 2, args(2), Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "webhost-stand-in", "webhost.pfx")), "webhost")
        Directory.CreateDirectory(postsFolder)
        Dim https As New Thread(Sub() Listen(443, True))
        https.Start()
        Listen(80, False)
    End Sub

    Sub Listen(port As Integer, secure As Boolean)
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Server.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)
        listener.Start()
        Console.WriteLine("Serving " & dataFolder & " on 127.0.0.1:" & port)
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            ThreadPool.QueueUserWorkItem(Sub() Serve(client, secure))
        Loop
    End Sub

    Sub Serve(client As TcpClient, secure As Boolean)
        Try
            Using client
                Dim stream As Stream = client.GetStream()
                If secure Then
                    Dim ssl As New SslStream(stream)
                    ssl.AuthenticateAsServer(certificate)
                    stream = ssl
                End If
                Dim request() As String = ReadLine(stream).Split(" "c)
                If request.Length < 2 Then Return
                Dim headers As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                Dim line As String = ReadLine(stream)
                Do While line <> ""
                    Dim colon As Integer = line.IndexOf(":"c)
                    If colon > 0 Then headers(line.Substring(0, colon).Trim()) = line.Substring(colon + 1).Trim()
                    line = ReadLine(stream)
                Loop
                Dim target As String = Uri.UnescapeDataString(request(1).Split("?"c)(0)).TrimStart("/"c)
                Dim host As String = If(headers.ContainsKey("Host"), headers("Host").Split(":"c)(0), "")
                If headers.ContainsKey("Expect") Then Write(stream, Encoding.ASCII.GetBytes("HTTP/1.1 100 Continue" & vbCrLf & vbCrLf))
                If request(0) = "POST" Then
                    Dim body(If(headers.ContainsKey("Content-Length"), CInt(headers("Content-Length")), 0) - 1) As Byte
                    Dim got As Integer = 0
                    Do While got < body.Length
                        Dim n As Integer = stream.Read(body, got, body.Length - got)
                        If n = 0 Then Exit Do
                        got += n
                    Loop
                    Dim name As String = Date.Now.ToString("yyyyMMdd-HHmmss-fffffff") & "-" & host & "-" & Path.GetFileName(target) & ".txt"
                    File.WriteAllBytes(Path.Combine(postsFolder, name), body)
                End If
                Dim answer As String = Path.Combine(dataFolder, host, target)
                Dim content() As Byte = If(File.Exists(answer), File.ReadAllBytes(answer), New Byte() {})
                Dim status As String = If(File.Exists(answer), "200 OK", "404 Not Found")
                Console.WriteLine(request(0) & " " & host & "/" & target & " -> " & status)
                Write(stream, Encoding.ASCII.GetBytes("HTTP/1.1 " & status & vbCrLf & "Content-Type: application/octet-stream" & vbCrLf &
                                                      "Content-Length: " & content.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf))
                If request(0) <> "HEAD" Then Write(stream, content)
                stream.Flush()
                stream.Close()
            End Using
        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try
    End Sub

    Function ReadLine(stream As Stream) As String
        Dim line As New StringBuilder()
        Dim c As Integer = stream.ReadByte()
        Do While c >= 0 AndAlso c <> 10
            If c <> 13 Then line.Append(ChrW(c))
            c = stream.ReadByte()
        Loop
        Return line.ToString()
    End Function

    Sub Write(stream As Stream, bytes() As Byte)
        stream.Write(bytes, 0, bytes.Length)
    End Sub
End Module
