Imports System.Net
Imports System.Net.Sockets

Public Class WebFileUtilTests

    ''' <summary>
    ''' Binding port 0 lets the system choose a free port. Stopping the probe frees that port for
    ''' the HttpListener, or leaves it closed for ClosedPortGivesNothing.
    ''' </summary>
    Private Shared Function FreePort() As Integer
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Return port
    End Function

    <Fact>
    Public Sub DownloadsTextBothWaysAndDeletesTheTemporaryFile()
        Const body As String = "ツール一覧 v2"
        Dim url As String = "http://127.0.0.1:" & FreePort() & "/"
        Dim listener As New HttpListener()
        listener.Prefixes.Add(url)
        listener.Start()
        ' The background loop answers every request with the UTF-8 body. listener.Close makes
        ' GetContext throw, which is caught and ends the task.
        Task.Run(Sub()
                     Try
                         Do
                             Dim context As HttpListenerContext = listener.GetContext()
                             Dim bytes As Byte() = Text.Encoding.UTF8.GetBytes(body)
                             context.Response.OutputStream.Write(bytes, 0, bytes.Length)
                             context.Response.Close()
                         Loop
                     Catch ex As Exception
                         ' The listener was closed.
                     End Try
                 End Sub)
        Try
            Assert.Equal(body, WebFileUtil.GetDownloadFileText(url & "list.txt", False))
            ' The same Japanese body comes back whether the second argument is False or True.
            Assert.Equal(body, WebFileUtil.GetDownloadFileText(url & "list.txt", True))
            ' No prirorel.txt remains beside the program after either call.
            Assert.False(IO.File.Exists(IO.Path.Combine(Application.StartupPath, "prirorel.txt")))
        Finally
            listener.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ClosedPortGivesNothing()
        ' Nothing listens on the freed port, so the connection fails and the method returns
        ' Nothing instead of throwing.
        Assert.Null(WebFileUtil.GetDownloadFileText("http://127.0.0.1:" & FreePort() & "/list.txt", False))
    End Sub

End Class
