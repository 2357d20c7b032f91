Imports GaltaRex.GarriNor

' The rules of GarriNor.vb that every reply GaltaRex reads rests on.
Public Class MessageTests

    <Fact>
    Public Sub UntypedDeserializePicksTheClassFromTheRootElement()
        ' The untyped overload chooses the subclass from the root element, so the round trip gives
        ' back a WriteTagRequest with its EPC.
        Dim Msg As XmlMessage = XmlMessage.XmlDeserialize(New WriteTagRequest("DemoRG900", "3000AB").XmlSerialize())

        Assert.IsType(Of WriteTagRequest)(Msg)
        Assert.Equal("3000AB", CType(Msg, WriteTagRequest).EPCData)
        ' An unknown root, or text that is not XML, gives Nothing instead of an exception.
        Assert.Null(XmlMessage.XmlDeserialize("<UnknownRequest />"))
        Assert.Null(XmlMessage.XmlDeserialize("no xml at all"))
    End Sub

    <Fact>
    Public Sub TypedDeserializeRejectsAnotherRoot()
        Dim Xml As String = New EchoResponse("Hello").XmlSerialize()

        ' The typed overload throws when the root names another message, while its Try form
        ' returns Nothing for the same input.
        Assert.Throws(Of InvalidOperationException)(Function() XmlMessage.XmlDeserialize(Of ReadTagResponse)(Xml))
        Assert.Null(XmlMessage.TryXmlDeserialize(Of ReadTagResponse)(Xml))
    End Sub

    <Fact>
    Public Sub MessageTypeStripsRequestOrResponse()
        Assert.Equal("ReadTag", New ReadTagRequest("DemoRG900").MessageType)
        Assert.Equal("PollInventory", New PollInventoryResponse().MessageType)
        Assert.Equal("Error", New ErrorResponse("broken").MessageType)
    End Sub

    <Fact>
    Public Sub PollInventoryResponseKeepsItsEpcListThroughXml()
        Dim Sent As New PollInventoryResponse("DemoRevolution", True, New List(Of String) From {"3001", "3002"}, 5)
        Dim Got As PollInventoryResponse = XmlMessage.XmlDeserialize(Of PollInventoryResponse)(Sent.XmlSerialize())

        Assert.Equal(New String() {"3001", "3002"}, Got.EPCDataList)
        Assert.Equal(5, Got.RemainingCount)
    End Sub

End Class
