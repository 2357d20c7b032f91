' Test helper: an HTTP listener on this machine that answers every POST with the text in Reply.
Public Class FixedReplyListener
    Implements IDisposable

    ''' <summary>
    ''' Read afresh for each request, so a test can change the answer between requests without
    ''' restarting the listener.
    ''' </summary>
    Public Reply As String
    Private ReadOnly Listener As New HttpListener

    Public Sub New(ByVal Port As Integer, ByVal Reply As String)
        Me.Reply = Reply
        Listener.Prefixes.Add("http://localhost:" & Port & "/")
        Listener.Start()
        ' GetContext blocks until a request comes, and the request body is never read. After
        ' Dispose closes the listener, GetContext throws and the catch ends the thread.
        Dim Worker As New Threading.Thread(
            Sub()
                Try
                    Do
                        Dim Context = Listener.GetContext()
                        Dim Bytes = Text.Encoding.UTF8.GetBytes(Me.Reply)
                        Context.Response.OutputStream.Write(Bytes, 0, Bytes.Length)
                        Context.Response.Close()
                    Loop
                Catch ex As Exception
                    ' The listener was closed.
                End Try
            End Sub)
        Worker.IsBackground = True
        Worker.Start()
    End Sub

    ''' <summary>
    ''' Port 0 makes the system pick an unused loopback port. Its number is read, then the probe
    ''' releases it.
    ''' </summary>
    Public Shared Function FreePort() As Integer
        Dim Probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        Probe.Start()
        FreePort = CType(Probe.LocalEndpoint, IPEndPoint).Port
        Probe.Stop()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Listener.Close()
    End Sub
End Class
