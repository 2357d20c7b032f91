' Stand-in for the GarriNor service and its RFID readers, which are not to be had here. It answers
' GaltaRex's XML messages over HTTP, working each reply out from the request and from the tags that
' Readers.txt puts in each reader's field.
Public Class ReaderService
    Public Const SERVICE_PREFIX As String = "http://localhost:14220/"

    Protected mListener As New HttpListener
    ' Reader name -> EPCs of the tags in its field.
    Protected mFields As New Dictionary(Of String, List(Of String))
    ' Reader name -> EPCs not yet reported in the inventory round running on it.
    Protected mRounds As New Dictionary(Of String, Queue(Of String))

    Public Sub New()
        Dim Words() As String

        For Each Line As String In File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Readers.txt"))
            Words = Line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            If Words.Length > 0 AndAlso Not Words(0).StartsWith("#") Then
                mFields(Words(0)) = New List(Of String)(Words.Skip(1))
            End If
        Next
        mListener.Prefixes.Add(SERVICE_PREFIX)
    End Sub

    Public Sub Start()
        mListener.Start()
        Dim Worker As New Thread(AddressOf Serve)
        Worker.IsBackground = True
        Worker.Start()
    End Sub

    Public Sub [Stop]()
        mListener.Close()
    End Sub

    Protected Sub Serve()
        Dim Context As HttpListenerContext
        Dim ReqText As String
        Dim RspBytes() As Byte

        Do
            Try
                Context = mListener.GetContext()
            Catch ex As Exception
                ' The listener was stopped.
                Return
            End Try
            Using Reader As New StreamReader(Context.Request.InputStream, Encoding.UTF8)
                ReqText = Reader.ReadToEnd()
            End Using
            RspBytes = Encoding.UTF8.GetBytes(Answer(XmlMessage.TryXmlDeserialize(ReqText)).XmlSerialize())
            Context.Response.ContentType = "text/xml; charset=utf-8"
            Context.Response.ContentLength64 = RspBytes.Length
            Context.Response.OutputStream.Write(RspBytes, 0, RspBytes.Length)
            Context.Response.Close()
        Loop
    End Sub

    Protected Function Answer(ByVal Req As XmlMessage) As XmlResponse
        Dim ReaderReq As ReaderRequest = TryCast(Req, ReaderRequest)
        Dim Name As String
        Dim Field As List(Of String) = Nothing
        Dim ErrMsg As String = Nothing
        Dim Found As New List(Of String)

        If TypeOf Req Is EchoRequest Then
            Return (New EchoResponse(CType(Req, EchoRequest).Text))
        End If
        If ReaderReq Is Nothing Then
            Return (New ErrorResponse("Not a GarriNor request"))
        End If

        Name = ReaderReq.ReaderName
        If Not mFields.TryGetValue(Name, Field) Then
            ErrMsg = "Unknown reader: " & Name
        ElseIf (TypeOf Req Is ReadTagRequest OrElse TypeOf Req Is WriteTagRequest) AndAlso Field.Count = 0 Then
            ErrMsg = "No tag in the field of " & Name
        ElseIf (TypeOf Req Is PollInventoryRequest OrElse TypeOf Req Is StopInventoryRequest) AndAlso Not mRounds.ContainsKey(Name) Then
            ErrMsg = "No inventory started on " & Name
        End If

        Select Case True
            Case TypeOf Req Is ReadTagRequest
                Return (New ReadTagResponse(Name, ErrMsg Is Nothing, If(ErrMsg Is Nothing, Field(0), Nothing), ErrMsg))
            Case TypeOf Req Is WriteTagRequest
                If ErrMsg Is Nothing Then Field(0) = CType(Req, WriteTagRequest).EPCData
                Return (New WriteTagResponse(Name, ErrMsg Is Nothing, ErrMsg))
            Case TypeOf Req Is StartInventoryRequest
                If ErrMsg Is Nothing Then mRounds(Name) = New Queue(Of String)(Field)
                Return (New StartInventoryResponse(Name, ErrMsg Is Nothing, ErrMsg))
            Case TypeOf Req Is PollInventoryRequest
                If ErrMsg IsNot Nothing Then Return (New PollInventoryResponse(Name, False, Found, 0, ErrMsg))
                While Found.Count < CType(Req, PollInventoryRequest).MaxTags AndAlso mRounds(Name).Count > 0
                    Found.Add(mRounds(Name).Dequeue())
                End While
                Return (New PollInventoryResponse(Name, True, Found, mRounds(Name).Count))
            Case Else ' StopInventoryRequest, the last reader request
                If ErrMsg Is Nothing Then mRounds.Remove(Name)
                Return (New StopInventoryResponse(Name, ErrMsg Is Nothing, ErrMsg))
        End Select
    End Function

End Class
