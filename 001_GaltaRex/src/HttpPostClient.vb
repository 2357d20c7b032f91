' Sends a text body by HTTP POST to a URI made from host name, port and path, and returns the
' response body as text. ExecuteRequest performs the whole exchange and records its status,
' message and elapsed time in fields that the LastExecute properties expose, so those properties
' describe only the most recent call. Content type, Accept and the keep-alive timeout are read
' from their fields on every call, so they can change between requests. The URI is rebuilt from
' the current fields each time it is needed.
Imports System
Imports System.Net
Imports System.Text

Partial Public Class HttpPostClient
    Public Const SERVER_DEFAULT_HOSTNAME As String = "localhost"
    Public Const SERVER_DEFAULT_PORT_NUMBER As Integer = 14220
    Public Const SERVER_URI_PATH As String = "/"
    '-------------------------------------------------------------------------------
    ' Fields
    '-------------------------------------------------------------------------------
    Protected mHostName As String
    Protected mPortNumber As Integer
    Protected mUriPath As String
    Protected mContentType As String
    Protected mAccept As String
    Protected mKeepAlive As Boolean
    Protected mKeepAliveTimeout As Integer
    Protected mForceClose As Boolean

    Protected mLastExecuteStatus As Boolean
    Protected mLastExecuteStatusMessage As String
    Protected mLastExecuteElapsedTime As TimeSpan
    '-------------------------------------------------------------------------------
    ' Constructor
    '-------------------------------------------------------------------------------
    Public Sub New()
        Me.New(SERVER_DEFAULT_HOSTNAME, SERVER_DEFAULT_PORT_NUMBER, SERVER_URI_PATH)
    End Sub
    Public Sub New(ByVal HostName As String, ByVal PortNumber As Integer, ByVal UriPath As String)
        mHostName = HostName
        mPortNumber = PortNumber
        mUriPath = UriPath
    End Sub
    '-------------------------------------------------------------------------------
    ' Properties
    '-------------------------------------------------------------------------------
    Public Property HostName() As String
        Get
            Return (mHostName)
        End Get
        Set(ByVal MyValue As String)
            ' Surrounding spaces are dropped before the host name is stored, and assigning Nothing
            ' throws on Trim.
            mHostName = MyValue.Trim
            ' The built URI is discarded here, but a value that UriBuilder rejects throws at
            ' assignment rather than at send time.
            BuildUri()
        End Set
    End Property
    Public Property PortNumber() As Integer
        Get
            Return (mPortNumber)
        End Get
        Set(ByVal MyValue As Integer)
            mPortNumber = MyValue
            BuildUri()
        End Set
    End Property

    Public Property UriPath() As String
        Get
            Return (mUriPath)
        End Get
        Set(ByVal MyValue As String)
            mUriPath = MyValue
            BuildUri()
        End Set
    End Property


    ''' <summary>
    ''' Built fresh from the current host, port and path on every read.
    ''' </summary>
    Public ReadOnly Property Uri() As Uri
        Get
            Return (BuildUri())
        End Get
    End Property

    Public Property HttpContentType() As String
        Get
            Return (mContentType)
        End Get
        Set(ByVal MyValue As String)
            mContentType = MyValue
        End Set
    End Property

    Public Property HttpAccept() As String
        Get
            Return (mAccept)
        End Get
        Set(ByVal MyValue As String)
            mAccept = MyValue
        End Set
    End Property

    Public Property HttpKeepAlive() As Boolean
        Get
            Return (mKeepAlive)
        End Get
        Set(ByVal MyValue As Boolean)
            mKeepAlive = MyValue
        End Set
    End Property

    ''' <summary>
    ''' Read by ExecuteRequest: a value above zero turns keep-alive on and sends "Keep-Alive:
    ''' timeout=N", while zero or below sends the request with keep-alive off.
    ''' </summary>
    Public Property HttpKeepAliveTimeout() As Integer
        Get
            Return (mKeepAliveTimeout)
        End Get
        Set(ByVal MyValue As Integer)
            mKeepAliveTimeout = MyValue
        End Set
    End Property

    Public Property ForceClose() As Boolean
        Get
            Return (mForceClose)
        End Get
        Set(ByVal MyValue As Boolean)
            mForceClose = MyValue
        End Set
    End Property
    ''' <summary>
    ''' Status of the latest ExecuteRequest, the same value that call returned.
    ''' </summary>
    Public ReadOnly Property LastExecuteStatus() As Boolean
        Get
            Return (mLastExecuteStatus)
        End Get
    End Property

    Public ReadOnly Property LastExecuteStatusMessage() As String
        Get
            Return (mLastExecuteStatusMessage)
        End Get
    End Property

    Public ReadOnly Property LastExecuteElapsedTime() As TimeSpan
        Get
            Return (mLastExecuteElapsedTime)
        End Get
    End Property


    '-------------------------------------------------------------------------------
    ' Methods
    '-------------------------------------------------------------------------------
    Public Function ExecuteRequest(ByVal ReqText As String, ByRef RspText As String, Optional ByVal Timeout As Integer = 30000) As Boolean
        ' Returns True only when a response body was read, and RspText stays Nothing otherwise.
        ' Timeout, in milliseconds, applies to waiting for the response, while sending the body
        ' uses a fixed 20 seconds.
        Dim StartTime As Date
        Dim ByteRequest() As Byte
        Dim ReqStream As IO.Stream
        Dim Request As HttpWebRequest
        Dim Response As HttpWebResponse
        Dim RspStream As IO.Stream
        Dim RspStreamReader As IO.StreamReader

        RspText = Nothing
        ' Starts from failure, so an exception before any other status is set still leaves a False
        ' status with a message.
        SetLastExecuteStatus(False, "Internal Error")
        StartTime = Date.Now
        Try
            Request = HttpWebRequest.Create(BuildUri())
            Request.Proxy.Credentials = CredentialCache.DefaultCredentials

            Request.Method = "POST"
            Request.ContentType = mContentType
            Request.Accept = mAccept
            If mKeepAliveTimeout > 0 Then
                Request.KeepAlive = True
                Request.Headers.Add(HttpRequestHeader.KeepAlive, String.Format("timeout={0}", mKeepAliveTimeout))
            Else
                Request.KeepAlive = False
            End If


            ' The body is sent as UTF-8 bytes, so ContentLength is the byte count, not the
            ' character count. For example, "é" is one character but two bytes.
            ByteRequest = System.Text.Encoding.UTF8.GetBytes(ReqText)
            Request.ContentLength = ByteRequest.Length
            Request.Timeout = 20000 'milliseconds

            ReqStream = Request.GetRequestStream
            Try
                ReqStream.Write(ByteRequest, 0, ByteRequest.Length)
            Finally
                ReqStream.Close()
            End Try

            Response = Nothing
            Try
                ' The caller's timeout replaces the 20-second value only after the body has been
                ' written.
                Request.Timeout = Timeout
                Response = Request.GetResponse
            Catch ex As System.Net.WebException
                SetLastExecuteStatus(False, ex.Message)
                ' An error status such as 404 comes with a response that holds the connection.
                If ex.Response IsNot Nothing Then ex.Response.Close()
                Response = Nothing
            Catch ex As Exception
                SetLastExecuteStatus(False, ex.Message)
                Response = Nothing
            End Try

            ' With no response, the failure message set in the catch above is left as the final
            ' status.
            If Response IsNot Nothing Then
                RspStream = Response.GetResponseStream
                ' Passing True lets the reader pick the encoding from a byte order mark, falling
                ' back to UTF-8 when there is none.
                RspStreamReader = New IO.StreamReader(RspStream, True)

                Try
                    RspText = RspStreamReader.ReadToEnd
                Finally
                    RspStreamReader.Close()
                    RspStream.Close()

                    Response.Close()
                End Try

                ' Success is set only after the body has been read. An exception while reading
                ' falls through to the outer handlers instead.
                SetLastExecuteStatus(True, "Success")
            End If

            If mForceClose Then
                ' When ForceClose is set, the request is aborted after the exchange, whether or
                ' not a response arrived.
                Request.Abort()
            End If

        Catch ex As System.Net.WebException
            SetLastExecuteStatus(False, ex.Message)
        Catch ex As Exception
            SetLastExecuteStatus(False, ex.Message)
        Finally
            ' Placed in Finally so the elapsed time is recorded for failed calls too.
            mLastExecuteElapsedTime = Date.Now.Subtract(StartTime)
        End Try

        Return (mLastExecuteStatus)
    End Function


    Protected Function BuildUri() As Uri
        Dim RequestUriBuilder As UriBuilder

        RequestUriBuilder = New UriBuilder("http", mHostName, mPortNumber, mUriPath)
        Return (RequestUriBuilder.Uri)
    End Function

    Protected Sub SetLastExecuteStatus(ByVal Status As Boolean, ByVal Message As String)
        mLastExecuteStatus = Status
        mLastExecuteStatusMessage = Message
    End Sub

End Class
