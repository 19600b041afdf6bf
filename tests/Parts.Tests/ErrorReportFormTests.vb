Imports System.Net
Imports System.IO
Imports ErrorReporting

<TestFixture>
Public Class ErrorReportFormTests

    <Test>
    Public Sub PHP_PostsItsFormDataAndReturnsTheReply()
        Dim port As Integer = FreePort()
        Dim received As String = Nothing
        Using listener As New HttpListener()
            listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
            listener.Start()
            Dim serve = Task.Run(Sub()
                                     Dim ctx = listener.GetContext()
                                     received = ctx.Request.HttpMethod & " " & New StreamReader(ctx.Request.InputStream).ReadToEnd()
                                     Dim reply = Text.Encoding.UTF8.GetBytes("stored")
                                     ctx.Response.OutputStream.Write(reply, 0, reply.Length)
                                     ctx.Response.Close()
                                 End Sub)
            Using form As New ErrorReportForm()
                Dim reply As String = form.PHP("http://127.0.0.1:" & port & "/SELDALIA.php", "POST", "a=1&b=two")
                Assert.That(reply, [Is].EqualTo("stored"))
            End Using
            serve.Wait(5000)
        End Using
        Assert.That(received, [Is].EqualTo("POST a=1&b=two"))
    End Sub

    <Test>
    Public Sub PHP_ShowsTheErrorAndAnswersERRORWhenNothingListens()
        Using watcher As New DialogWatcher(), form As New ErrorReportForm()
            Assert.That(form.PHP("http://127.0.0.1:" & FreePort() & "/SELDALIA.php", "POST", "a=1"), [Is].EqualTo("ERROR"))
            Assert.That(watcher.Seen, Has.Count.EqualTo(1))
        End Using
    End Sub

    Public Shared Function FreePort() As Integer
        Dim l As New Sockets.TcpListener(IPAddress.Loopback, 0)
        l.Start()
        FreePort = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
    End Function
End Class
