''' <summary>
''' Checks HttpPostClient against FixedReplyListener: a reply comes back through the ByRef argument
''' with True, while a port with nothing listening gives False, sets the reply to Nothing and leaves
''' a status message other than "Internal Error".
''' </summary>
Public Class HttpPostClientTests

    <Fact>
    Public Sub ExecuteRequestReturnsTheServersReply()
        Dim Port As Integer = FixedReplyListener.FreePort()
        Dim RspText As String = Nothing

        Using Server As New FixedReplyListener(Port, "<EchoResponse/>")
            Dim Client As New HttpPostClient("localhost", Port, "/")
            Assert.True(Client.ExecuteRequest("<EchoRequest/>", RspText))
        End Using
        Assert.Equal("<EchoResponse/>", RspText)
    End Sub

    <Fact>
    Public Sub ExecuteRequestWithNothingListeningReportsTheFailure()
        ' FreePort releases its port, so nothing listens there.
        Dim Client As New HttpPostClient("localhost", FixedReplyListener.FreePort(), "/")
        Dim RspText As String = "earlier reply"

        Assert.False(Client.ExecuteRequest("<EchoRequest/>", RspText))
        Assert.Null(RspText)
        Assert.False(Client.LastExecuteStatus)
        Assert.NotEqual("Internal Error", Client.LastExecuteStatusMessage)
        Assert.NotEmpty(Client.LastExecuteStatusMessage)
    End Sub

End Class
