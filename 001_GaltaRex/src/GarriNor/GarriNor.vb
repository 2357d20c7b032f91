' Defines a family of XML messages exchanged as request/response pairs (echo, tag read and write,
' inventory start, poll and stop) plus an error response, all rooted in XmlMessage. Each concrete
' class serializes itself through Helper.XmlSerialize. That method runs XmlSerializer on the
' object's runtime type, drops the xsi/xsd namespace declarations and writes into a
' StringWriterWithEncoding, so the XML declaration reports UTF-8. Incoming text becomes an object
' in one of two ways. A caller that knows the expected type uses a typed Deserialize. Otherwise
' XmlMessage.XmlDeserialize tries each type in ConcreteMessageTypes until one accepts the root
' element. Responses carry Success and ErrMsg, and reader messages add ReaderName.
Imports System.IO
Imports System.Text
Imports System.Xml
Imports System.Xml.Schema
Imports System.Xml.Serialization
Imports System.ComponentModel
Imports System.Diagnostics

Namespace GarriNor


#Region "XmlMessage"
    ''' <summary>
    ''' The debugger shows the ToString result without quotes, so each subclass's ToString override
    ''' decides what appears there.
    ''' </summary>
    <DebuggerDisplay("{ToString(),nq}")> _
    Public MustInherit Class XmlMessage

        ''' <summary>
        ''' Returns the short runtime class name, such as "PollInventoryResponse". The Static local
        ''' belongs to the instance, so GetClassName runs at most once per object.
        ''' </summary>
        Public ReadOnly Property MessageName() As String
            Get
                Static MyName As String = Nothing
                If MyName Is Nothing Then
                    MyName = Helper.GetClassName(Me)
                End If
                Return (MyName)
            End Get
        End Property
        ''' <summary>
        ''' Strips a trailing "Request" or "Response" so both halves of a pair share one type.
        ''' "ReadTagRequest" and "ReadTagResponse" both give "ReadTag", and "ErrorResponse" gives
        ''' "Error". A name with neither suffix is returned unchanged, and the result is cached per
        ''' instance like MessageName.
        ''' </summary>
        Public ReadOnly Property MessageType() As String
            Get
                Static MyType As String = Nothing
                If MyType Is Nothing Then
                    MyType = Helper.GetClassName(Me)
                    If (MyType.EndsWith("Request")) Then
                        ' Cuts by the suffix length: "EchoRequest" has 11 characters, and dropping
                        ' the 7 of "Request" keeps "Echo".
                        MyType = MyType.Substring(0, MyType.Length - "Request".Length)
                    ElseIf (MyType.EndsWith("Response")) Then
                        MyType = MyType.Substring(0, MyType.Length - "Response".Length)
                    End If
                End If
                Return (MyType)
            End Get
        End Property
        Public Overrides Function ToString() As String
            Return (MessageName)
        End Function


        ''' <summary>
        ''' Each concrete class implements this by passing itself to Helper.XmlSerialize, so the XML
        ''' root element is named after the runtime class.
        ''' </summary>
        Public MustOverride Function XmlSerialize() As String
        ''' <summary>
        ''' Typed parse for callers that already know which message to expect. Malformed XML, or a
        ''' root element belonging to another type, throws from XmlSerializer.
        ''' </summary>
        Public Shared Function XmlDeserialize(Of TObj As {XmlMessage, New})(ByVal XmlString As String) As TObj
            Return (Helper.XmlDeserialize(Of TObj)(New System.IO.StringReader(XmlString)))
        End Function

        ''' <summary>
        ''' Same as the typed XmlDeserialize, but any exception turns into a Nothing result, so
        ''' callers check for Nothing instead of catching.
        ''' </summary>
        Public Shared Function TryXmlDeserialize(Of TObj As {XmlMessage, New})(ByVal XmlString As String) As TObj
            Dim XmlObj As TObj

            Try
                XmlObj = XmlDeserialize(Of TObj)(XmlString)
            Catch ex As Exception
                XmlObj = Nothing
            End Try
            Return (XmlObj)
        End Function

        ''' <summary>
        ''' Candidate types for untyped parsing, tried in this order: six request/response pairs
        ''' plus ErrorResponse, 13 types in all. A new message class needs an entry here, or
        ''' XmlDeserialize(String) will never recognise it.
        ''' </summary>
        Protected Shared ReadOnly ConcreteMessageTypes() As Type = New Type() { _
                        GetType(EchoRequest), GetType(EchoResponse), _
                        GetType(ReadTagRequest), GetType(ReadTagResponse), _
                        GetType(WriteTagRequest), GetType(WriteTagResponse), _
                        GetType(StartInventoryRequest), GetType(StartInventoryResponse), _
                        GetType(PollInventoryRequest), GetType(PollInventoryResponse), _
                        GetType(StopInventoryRequest), GetType(StopInventoryResponse), _
                        GetType(ErrorResponse)}
        ''' <summary>
        ''' Tries each candidate with a fresh XmlSerializer, which throws when the root element does
        ''' not match the type, so the first type that parses wins. For example,
        ''' "&lt;EchoResponse&gt;..." fails as EchoRequest and succeeds on the second try. Returns
        ''' Nothing when no type accepts the text, including empty or malformed input.
        ''' </summary>
        Public Shared Function XmlDeserialize(ByVal XmlText As String) As XmlMessage
            Dim MsgType As Type
            Dim MsgObj As XmlMessage

            For Each MsgType In ConcreteMessageTypes
                Try
                    MsgObj = CType(Helper.XmlDeserialize(XmlText, MsgType), XmlMessage)
                    Return (MsgObj)
                Catch
                    Continue For
                End Try
            Next

            Return (Nothing)
        End Function

        ''' <summary>
        ''' Wraps the untyped parse so that any exception, not only a failed match, also yields
        ''' Nothing.
        ''' </summary>
        Public Shared Function TryXmlDeserialize(ByVal XmlText As String) As XmlMessage
            Dim DeserializedMessage As XmlMessage = Nothing

            Try
                DeserializedMessage = XmlDeserialize(XmlText)
            Catch ex As Exception
                DeserializedMessage = Nothing
            End Try
            Return (DeserializedMessage)
        End Function

    End Class

#End Region

#Region "XmlRequest"
    ''' <summary>
    ''' Base for all requests. It adds nothing to XmlMessage except a ToString that shows only the
    ''' message name.
    ''' </summary>
    Public MustInherit Class XmlRequest
        Inherits XmlMessage

        Public Overrides Function ToString() As String
            Return (String.Format("{0}", MyBase.MessageName))
        End Function

    End Class
#End Region

#Region "XmlResponse"
    ''' <summary>
    ''' Base for all responses. Success and ErrMsg are public fields, so XmlSerializer writes them
    ''' as child elements of every response.
    ''' </summary>
    Public MustInherit Class XmlResponse
        Inherits XmlMessage


        Public Success As Boolean
        Public ErrMsg As String

        ''' <summary>
        ''' XmlSerializer needs this parameterless constructor to create the object while reading.
        ''' It leaves Success False and ErrMsg Nothing.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Sub New(ByVal Success As Boolean, ByVal ErrMsg As String)
            Me.Success = Success
            Me.ErrMsg = ErrMsg
        End Sub

        Public Overrides Function ToString() As String
            ' Example: an ErrorResponse built with "bad input" shows as "ErrorResponse: False,
            ' 'bad input'".
            Return (String.Format("{0}: {1}, '{2}'", MyBase.MessageName, Me.Success, Me.ErrMsg))
        End Function

    End Class
    <Serializable, XmlInclude(GetType(EchoRequest))> _
    Public Class ErrorResponse
        Inherits XmlResponse

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' An ErrorResponse built this way is always a failure: Success is fixed to False and only
        ''' the message is supplied.
        ''' </summary>
        Public Sub New(ByVal ErrMsg As String)
            MyBase.New(False, ErrMsg)
        End Sub

        Public Overrides Function XmlSerialize() As String
            Return (Helper.XmlSerialize(Me))
        End Function

    End Class

#End Region

#Region "EchoRequest and Response"
    ''' <summary>
    ''' The echo pair carries a single Text field in each direction and involves no reader.
    ''' </summary>
    <Serializable(), XmlInclude(GetType(EchoRequest))> _
    Public Class EchoRequest
        Inherits XmlRequest

        Public Text As String

        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal Text As String)
            MyBase.New()
            Me.Text = Text
        End Sub

        Public Overrides Function ToString() As String
            Return (String.Format("{0}: '{1}'", MyBase.MessageName, Me.Text))
        End Function

        Public Overrides Function XmlSerialize() As String
            Return (Helper.XmlSerialize(Me))
        End Function
        Public Shared Function Deserialize(ByVal XmlText As String) As EchoRequest
            Return (Helper.XmlDeserialize(Of EchoRequest)(XmlText))
        End Function
    End Class

    <Serializable(), XmlInclude(GetType(EchoRequest))> _
    Public Class EchoResponse
        Inherits XmlResponse

        Public Text As String

        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal Text As String)
            ' An EchoResponse built from text always reports success with no error message.
            MyBase.New(True, Nothing)
            Me.Text = Text
        End Sub
        Public Overrides Function ToString() As String
            Return (String.Format("{0}: '{1}'", MyBase.MessageName, Me.Text))
        End Function

        Public Overrides Function XmlSerialize() As String
            Return (Helper.XmlSerialize(Me))
        End Function

        Public Shared Function Deserialize(ByVal XmlText As String) As EchoResponse
            Return (Helper.XmlDeserialize(Of EchoResponse)(XmlText))
        End Function
    End Class

#End Region

#Region "ReaderRequest"
    ''' <summary>
    ''' Base for requests aimed at one named reader. ReaderName is serialized with every subclass.
    ''' </summary>
    Public MustInherit Class ReaderRequest
        Inherits XmlRequest

        Public ReaderName As String

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal ReaderName As String)
            MyBase.New()
            Me.ReaderName = ReaderName
        End Sub

        Public Overrides Function ToString() As String
            Return (String.Format("{0}: '{1}'", MyBase.MessageName, Me.ReaderName))
        End Function

    End Class

    ''' <summary>
    ''' Base for per-reader responses, combining ReaderName with the Success and ErrMsg inherited
    ''' from XmlResponse.
    ''' </summary>
    Public MustInherit Class ReaderResponse
        Inherits XmlResponse

        Public ReaderName As String

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal ReaderName As String, ByVal Success As Boolean, ByVal ErrMsg As String)
            MyBase.New(Success, ErrMsg)
            Me.ReaderName = ReaderName
        End Sub

        Public Overrides Function ToString() As String
            ' Example: "StartInventoryResponse: 'R1', True, ''" for a success with no message,
            ' since Nothing formats as empty. WriteTagResponse, StartInventoryResponse and
            ' StopInventoryResponse all display through this format.
            Return (String.Format("{0}: '{1}', {2}, '{3}'", _
                                  MyBase.MessageName, Me.ReaderName, Me.Success, Me.ErrMsg))
        End Function

    End Class

#End Region

#Region "ReadTagRequest and Response"
    <Serializable(), XmlInclude(GetType(ReadTagRequest))> _
    Public Class ReadTagRequest
        Inherits ReaderRequest

        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal ReaderName As String)
            MyBase.New(ReaderName)
        End Sub

        Public Overrides Function ToString() As String
            Return (String.Format("{0}: '{1}'", MyBase.MessageName, Me.ReaderName))
        End Function

        Public Overrides Function XmlSerialize() As String
            Return (Helper.XmlSerialize(Me))
        End Function

        Public Shared Function Deserialize(ByVal XmlText As String) As ReadTagRequest
            Return (Helper.XmlDeserialize(Of ReadTagRequest)(XmlText))
        End Function
    End Class

    <Serializable(), XmlInclude(GetType(ReadTagResponse))> _
    Public Class ReadTagResponse
        Inherits ReaderResponse

        Public EPCData As String

        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' ErrMsg is optional, so a successful read can be built from the reader name, True and the
        ''' data alone.
        ''' </summary>
        Public Sub New(ByVal ReaderName As String,
                       ByVal Success As Boolean, ByVal EPCData As String, Optional ByVal ErrMsg As String = Nothing)
            MyBase.New(ReaderName, Success, ErrMsg)
            Me.EPCData = EPCData
        End Sub

        Public Overrides Function ToString() As String
            Return (String.Format("{0}: '{1}', {2}, '{3}', '{4}'", _
                                  MyBase.MessageName, Me.ReaderName, Me.Success, Me.EPCData, Me.ErrMsg))
        End Function


        Public Overrides Function XmlSerialize() As String
            Return (Helper.XmlSerialize(Me))
        End Function

        Public Shared Function Deserialize(ByVal XmlText As String) As ReadTagResponse
            Return (Helper.XmlDeserialize(Of ReadTagResponse)(XmlText))
        End Function
    End Class

#End Region

#Region "WriteTagRequest and Response"
    <Serializable(), XmlInclude(GetType(WriteTagRequest))> _
    Public Class WriteTagRequest
        Inherits ReaderRequest

        ''' <summary>
        ''' The EPC data to write, sent together with the name of the reader that should write it.
        ''' </summary>
        Public EPCData As String

        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal ReaderName As String, ByVal EPCData As String)
            MyBase.New(ReaderName)
            Me.EPCData = EPCData
        End Sub

        Public Overrides Function ToString() As String
            Return (String.Format("{0}: '{1}', '{2}'", MyBase.MessageName, Me.ReaderName, Me.EPCData))
        End Function

        Public Overrides Function XmlSerialize() As String
            Return (Helper.XmlSerialize(Me))
        End Function

        Public Shared Function Deserialize(ByVal XmlText As String) As WriteTagRequest
            Return (Helper.XmlDeserialize(Of WriteTagRequest)(XmlText))
        End Function
    End Class
    <Serializable(), XmlInclude(GetType(WriteTagResponse))> _
    Public Class WriteTagResponse
        Inherits ReaderResponse
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal ReaderName As String,
                       ByVal Success As Boolean, Optional ByVal ErrMsg As String = Nothing)
            MyBase.New(ReaderName, Success, ErrMsg)
        End Sub

        Public Overrides Function XmlSerialize() As String
            Return (Helper.XmlSerialize(Me))
        End Function

        Public Shared Function Deserialize(ByVal XmlText As String) As WriteTagResponse
            Return (Helper.XmlDeserialize(Of WriteTagResponse)(XmlText))
        End Function
    End Class
#End Region

#Region "StartInventoryRequest and Response"
    <Serializable(), XmlInclude(GetType(StartInventoryRequest))> _
    Public Class StartInventoryRequest
        Inherits ReaderRequest

        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal ReaderName As String)
            MyBase.New(ReaderName)
        End Sub

        Public Overrides Function XmlSerialize() As String
            Return (Helper.XmlSerialize(Me))
        End Function

        Public Shared Function Deserialize(ByVal XmlText As String) As StartInventoryRequest
            Return (Helper.XmlDeserialize(Of StartInventoryRequest)(XmlText))
        End Function
    End Class

    <Serializable(), XmlInclude(GetType(StartInventoryResponse))> _
    Public Class StartInventoryResponse
        Inherits ReaderResponse
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal ReaderName As String,
                       ByVal Success As Boolean, Optional ByVal ErrMsg As String = Nothing)
            MyBase.New(ReaderName, Success, ErrMsg)
        End Sub

        Public Overrides Function XmlSerialize() As String
            Return (Helper.XmlSerialize(Me))
        End Function

        Public Shared Function Deserialize(ByVal XmlText As String) As StartInventoryResponse
            Return (Helper.XmlDeserialize(Of StartInventoryResponse)(XmlText))
        End Function
    End Class

#End Region

#Region "PollInventoryRequest and Response"
    <Serializable(), XmlInclude(GetType(PollInventoryRequest))> _
    Public Class PollInventoryRequest
        Inherits ReaderRequest

        ''' <summary>
        ''' The number the caller asks for in one poll. This class only carries the value and does
        ''' not check it.
        ''' </summary>
        Public MaxTags As Integer

        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal ReaderName As String, ByVal MaxTags As Integer)
            MyBase.New(ReaderName)
            Me.MaxTags = MaxTags
        End Sub

        Public Overrides Function XmlSerialize() As String
            Return (Helper.XmlSerialize(Me))
        End Function

        Public Shared Function Deserialize(ByVal XmlText As String) As PollInventoryRequest
            Return (Helper.XmlDeserialize(Of PollInventoryRequest)(XmlText))
        End Function
    End Class

    <Serializable(), XmlInclude(GetType(PollInventoryResponse))> _
    Public Class PollInventoryResponse
        Inherits ReaderResponse

        ''' <summary>
        ''' Serialized as an EPCDataList element that wraps one EPCData element per string, instead
        ''' of XmlSerializer's default item element names.
        ''' </summary>
        <XmlArray("EPCDataList"), XmlArrayItem("EPCData")> _
        Public EPCDataList As New List(Of String)
        Public RemainingCount As Integer


        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal ReaderName As String,
                       ByVal Success As Boolean, ByVal EPCDataList As List(Of String),
                       ByVal RemainingCount As Integer, Optional ByVal ErrMsg As String = Nothing)
            MyBase.New(ReaderName, Success, ErrMsg)
            ' The caller's list is stored, not copied, so later changes to it show in this
            ' response. Passing Nothing leaves no list, and ToString then throws when it reads
            ' Count.
            Me.EPCDataList = EPCDataList
            Me.RemainingCount = RemainingCount
        End Sub

        Public Overrides Function ToString() As String
            ' Shows the number of EPC entries rather than their values, for example
            ' "PollInventoryResponse: 'R1', True, 3, 0, ''".
            Return (String.Format("{0}: '{1}', {2}, {3}, {4}, '{5}'", _
                                  MyBase.MessageName, Me.ReaderName, Me.Success, Me.EPCDataList.Count, Me.RemainingCount, Me.ErrMsg))
        End Function

        Public Overrides Function XmlSerialize() As String
            Return (Helper.XmlSerialize(Me))
        End Function

        Public Shared Function Deserialize(ByVal XmlText As String) As PollInventoryResponse
            Return (Helper.XmlDeserialize(Of PollInventoryResponse)(XmlText))
        End Function
    End Class
#End Region

#Region "StopInventoryRequest and Response"
    <Serializable(), XmlInclude(GetType(StopInventoryRequest))> _
    Public Class StopInventoryRequest
        Inherits ReaderRequest
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal ReaderName As String)
            MyBase.New(ReaderName)
        End Sub

        Public Overrides Function XmlSerialize() As String
            Return (Helper.XmlSerialize(Me))
        End Function

        Public Shared Function Deserialize(ByVal XmlText As String) As StopInventoryRequest
            Return (Helper.XmlDeserialize(Of StopInventoryRequest)(XmlText))
        End Function
    End Class

    <Serializable(), XmlInclude(GetType(StopInventoryResponse))> _
    Public Class StopInventoryResponse
        Inherits ReaderResponse

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal ReaderName As String, ByVal Success As Boolean, Optional ByVal ErrMsg As String = Nothing)
            MyBase.New(ReaderName, Success, ErrMsg)
        End Sub

        Public Overrides Function ToString() As String
            ' Defers to ReaderResponse, giving "StopInventoryResponse: 'name', Success, 'ErrMsg'".
            Return (MyBase.ToString)
        End Function

        Public Overrides Function XmlSerialize() As String
            Return (Helper.XmlSerialize(Me))
        End Function
        Public Shared Function Deserialize(ByVal XmlText As String) As StopInventoryResponse
            Return (Helper.XmlDeserialize(Of StopInventoryResponse)(XmlText))
        End Function
    End Class

#End Region

#Region "StringWriterWithEncoding"
    ''' <summary>
    ''' A StringWriter whose Encoding property reports a chosen encoding, UTF-8 unless another is
    ''' given. XmlSerializer writes that encoding's name into the XML declaration, so messages
    ''' declare utf-8 rather than the utf-16 a plain StringWriter reports. The text itself is still
    ''' a .NET string.
    ''' </summary>
    Public Class StringWriterWithEncoding
        Inherits System.IO.StringWriter

        ''' <summary>
        ''' The same builder that was handed to the base StringWriter, so StringBuilder and Text see
        ''' everything written so far.
        ''' </summary>
        Protected mStringBuilder As StringBuilder
        Protected mEncoding As Encoding

        Public Sub New()
            Me.New(New System.Text.StringBuilder, System.Text.Encoding.UTF8)
        End Sub
        Public Sub New(ByVal sb As StringBuilder)
            Me.New(sb, System.Text.Encoding.UTF8)
        End Sub
        Public Sub New(ByVal Encoding As Encoding)
            Me.New(New System.Text.StringBuilder, Encoding)
        End Sub
        Public Sub New(ByVal StringBuilder As StringBuilder, ByVal Encoding As Encoding)
            MyBase.New(StringBuilder)
            mStringBuilder = StringBuilder
            mEncoding = Encoding
        End Sub


        Public ReadOnly Property StringBuilder() As StringBuilder
            Get
                Return (mStringBuilder)
            End Get
        End Property


        Public ReadOnly Property Text() As String
            Get
                Return (mStringBuilder.ToString())
            End Get
        End Property


        ''' <summary>
        ''' The XML writer reads this value when it writes the declaration.
        ''' </summary>
        Public Overrides ReadOnly Property Encoding() As Encoding
            Get
                Return (mEncoding)
            End Get
        End Property

    End Class

#End Region
#Region "Helper"
    Public Module Helper

        ''' <summary>
        ''' This keeps the part after the last dot of the full type name:
        ''' "GaltaRex.GarriNor.EchoRequest" gives "EchoRequest". A Nothing Obj throws.
        ''' </summary>
        Public Function GetClassName(ByVal Obj As Object) As String
            Dim MyName As String
            Dim NamePieces() As String

            MyName = Obj.GetType.ToString
            NamePieces = MyName.Split(New Char() {"."})

            Return (NamePieces(NamePieces.Length - 1))
        End Function
        Public Function GetClassName(ByVal T As Type) As String
            Dim MyName As String
            Dim NamePieces() As String

            MyName = T.ToString
            NamePieces = MyName.Split(New Char() {"."})

            Return (NamePieces(NamePieces.Length - 1))
        End Function

        ''' <summary>
        ''' Builds the serializer from Obj.GetType() rather than TObj, so a subclass passed as its
        ''' base type still gets its own root element and fields. An Obj of Nothing throws here.
        ''' </summary>
        Public Sub XmlSerialize(Of TObj)(ByVal TextWriter As TextWriter, ByVal Obj As TObj)
            Dim Serializer As XmlSerializer
            Dim NamespacesToExclude As XmlSerializerNamespaces

            Serializer = New XmlSerializer(Obj.GetType())
            NamespacesToExclude = New XmlSerializerNamespaces
            ' Mapping an empty prefix to an empty namespace stops XmlSerializer from adding its
            ' default xmlns:xsi and xmlns:xsd declarations to the root element.
            NamespacesToExclude.Add("", "")
            Serializer.Serialize(TextWriter, Obj, NamespacesToExclude)
        End Sub

        Public Function XmlSerialize(Of TObj)(ByVal Obj As TObj) As String
            ' The writer reports UTF-8, so the returned text starts with an XML declaration naming
            ' utf-8.
            Dim StrWriter As New StringWriterWithEncoding()

            XmlSerialize(Of TObj)(StrWriter, Obj)
            Return (StrWriter.ToString)
        End Function

        ''' <summary>
        ''' Untyped form, reached from XmlMessage.XmlDeserialize(String). It throws when the text is
        ''' not valid XML for Type, including when the root element has another name.
        ''' </summary>
        Public Function XmlDeserialize(ByVal TextReader As TextReader, ByVal Type As Type) As Object
            Dim Serializer As XmlSerializer
            Dim Obj As Object

            Serializer = New XmlSerializer(Type)
            Obj = Serializer.Deserialize(TextReader)

            Return (Obj)
        End Function

        Public Function XmlDeserialize(ByVal XmlString As String, ByVal Type As Type) As Object
            Return (XmlDeserialize(New StringReader(XmlString), Type))
        End Function
        ''' <summary>
        ''' Typed form: the deserialized object is cast to TObj, and any XmlSerializer error passes
        ''' to the caller.
        ''' </summary>
        Public Function XmlDeserialize(Of TObj As {New})(ByVal TextReader As TextReader) As TObj
            Dim Serializer As XmlSerializer
            Dim Obj As TObj

            Serializer = New XmlSerializer(GetType(TObj))
            Obj = CType(Serializer.Deserialize(TextReader), TObj)

            Return (Obj)
        End Function

        Public Function XmlDeserialize(Of TObj As {New})(ByVal XmlString As String) As TObj
            Return (XmlDeserialize(Of TObj)(New StringReader(XmlString)))
        End Function

    End Module

#End Region

End Namespace
