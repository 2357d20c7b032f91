Public Class frmMain

#Region " Private/Protected Variables "
    
    ''' <summary>
    ''' Created in OnLoad; Nothing until the form has loaded.
    ''' </summary>
    Protected mClient As HttpPostClient  ' HTTP S/R Client

#End Region

#Region " Initialization "

    '/// <summary>
    '/// Loading the form
    '/// </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)

        ' Upgrade must run before RestoreWindowState so that settings from an earlier install are
        ' copied before Bounds and WindowState are read.
        UpgradeMySettings()
        RestoreWindowState()

        ' These reader ids are set on every load and are not kept in settings.
        txtM5eReaderId.Text = "DemoRG900"
        txtRevReaderId.Text = "DemoRevolution"

        ' Initialize HTTP POST Client
        mClient = New HttpPostClient("localhost", HttpPostClient.SERVER_DEFAULT_PORT_NUMBER, "/")

    End Sub

    '/// <summary>
    '/// Closing the form
    '/// </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnClosing(e)
    End Sub

    '/// <summary>
    '/// Form has closed
    '/// </summary>
    Protected Overrides Sub OnClosed(ByVal e As EventArgs)
        ' Saving here captures the final size and state, after closing can no longer be cancelled.
        MyBase.OnClosed(e)

        ' Save Window State
        SaveWindowState()

    End Sub

#End Region

#Region " GUI Event Handlers "

    Private Sub btnEcho_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEcho.Click
        ' build request
        Dim EchoReq As New GarriNor.EchoRequest("Hello, Server!")

        ' send request and wait for response
        Dim ErrRsp As GarriNor.ErrorResponse = Nothing
        Dim EchoRsp As GarriNor.EchoResponse = Nothing

        ' The echo reply is not used; this only exercises the round trip and the XML tab.
        TransactWithServer(EchoReq, EchoRsp, ErrRsp)
    End Sub

    Private Sub btnReadTag_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnReadTag.Click
        ' clear the results textbox
        txtReadTagResult.Text = Nothing

        ' build read tag request
        Dim ReadTagReq As New GarriNor.ReadTagRequest(txtM5eReaderId.Text)

        ' send read tag request and wait for response
        Dim ReadTagRsp As GarriNor.ReadTagResponse = Nothing

        ' ReadTagRsp is only safe to read after True; on False it can be Nothing.
        If TransactWithServer(ReadTagReq, ReadTagRsp) Then
            If (ReadTagRsp.Success = True) Then
                ' Was able to successfully read a tag
                txtReadTagResult.Text = ReadTagRsp.EPCData
            End If
        End If
    End Sub

    ''' <summary>
    ''' The text in txtWriteTagResult is the data sent for writing.
    ''' </summary>
    Private Sub btnWriteTag_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnWriteTag.Click
        ' build write tag request
        Dim WriteTagReq As New GarriNor.WriteTagRequest(txtM5eReaderId.Text, txtWriteTagResult.Text)

        ' send write tag request and wait for response
        Dim WriteTagRsp As GarriNor.WriteTagResponse = Nothing

        If TransactWithServer(WriteTagReq, WriteTagRsp) Then
            If (WriteTagRsp.Success = True) Then

            Else
                ' Failed to write tag, report error

            End If
        End If
    End Sub

    Private Sub btnStartInventory_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnStartInventory.Click
        ' clear the inventory list
        lstEPCDataList.Items.Clear()

        ' build start inventory request
        Dim StartInventoryReq As New GarriNor.StartInventoryRequest(txtRevReaderId.Text)

        ' send start inventory request and wait for response
        Dim StartInventoryRsp As GarriNor.StartInventoryResponse = Nothing

        If TransactWithServer(StartInventoryReq, StartInventoryRsp) Then
            If (StartInventoryRsp.Success = True) Then

            Else
                ' Failed to start inventory, report error

            End If
        End If

    End Sub

    Private Sub btnPollInventory_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPollInventory.Click
        ' build poll inventory request
        Dim PollInventoryReq As New GarriNor.PollInventoryRequest(txtRevReaderId.Text, 10)

        ' send poll inventory request and wait for response
        Dim PollInventoryRsp As GarriNor.PollInventoryResponse = Nothing

        If TransactWithServer(PollInventoryReq, PollInventoryRsp) Then
            If (PollInventoryRsp.Success = True) Then
                ' Results are appended, so repeated polls add up until Start Inventory clears the
                ' list.
                For Each EPCData As String In PollInventoryRsp.EPCDataList
                    lstEPCDataList.Items.Add(EPCData)
                Next
            End If
        End If

    End Sub

    Private Sub btnStopInventory_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnStopInventory.Click
        ' build stop inventory request
        Dim StopInventoryReq As New GarriNor.StopInventoryRequest(txtRevReaderId.Text)

        ' send stop inventory request and wait for response
        Dim StopInventoryRsp As GarriNor.StopInventoryResponse = Nothing

        If TransactWithServer(StopInventoryReq, StopInventoryRsp) Then
            If (StopInventoryRsp.Success = True) Then

            Else
                ' Failed to stop inventory, report error

            End If
        End If

    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        ' Closing runs OnClosed, which saves the window state.
        Me.Close()
    End Sub

#End Region

#Region " Settings and Window State Save/Restore "

    Protected Sub UpgradeMySettings()
        ' Upgrade runs once; the flag is saved as True so later launches keep the current
        ' settings.
        If (My.Settings.SettingsUpdated = False) Then
            ' Upgrade application settings
            My.Settings.Upgrade()
            My.Settings.SettingsUpdated = True
            My.Settings.Save()
        End If
    End Sub

    ''' <summary>
    ''' When minimized or maximized, Bounds is not the normal window size, so RestoreBounds is saved
    ''' instead. This lets the next launch restore to a usable normal size.
    ''' </summary>
    Protected Sub SaveWindowState()
        ' Save Window Size and State if Necessary
        If (Me.WindowState = FormWindowState.Normal) Then
            ' Window is Normal, use Bounds
            My.Settings.Bounds = Me.Bounds
        Else
            ' Window is something else, use RestoreBounds
            My.Settings.Bounds = Me.RestoreBounds
        End If

        ' Save Window State
        My.Settings.WindowState = Me.WindowState
        My.Settings.Save()
    End Sub

    Protected Sub RestoreWindowState()
        ' Restore Window Size and State if Necessary
        If (My.Settings.Bounds.IsEmpty = False) Then
            ' Empty bounds means nothing was saved yet, so the designer size is kept.
            Me.Bounds = My.Settings.Bounds
        End If

        ' Restore Window State
        Me.WindowState = My.Settings.WindowState
    End Sub

#End Region

#Region " RAIN RFID Utility Things "

    ''' <summary>
    ''' Sends one request and waits for the reply on the UI thread. It returns True only when a
    ''' response of type TRsp was parsed and its Success is True. Every failure is shown in a
    ''' message box here, so callers need not report errors.
    ''' </summary>
    Protected Function TransactWithServer(Of TRsp As {GarriNor.XmlResponse, New})(ByVal Req As GarriNor.XmlRequest, ByRef Rsp As TRsp, Optional ByRef ErrRsp As GarriNor.ErrorResponse = Nothing, Optional ByRef HttpError As String = Nothing) As Boolean
        Dim ErrMsg As String
        Dim XmlReqText As String
        Dim XmlRspText As String
        Dim ActualRspMsg As GarriNor.XmlMessage
        Dim Ex As Exception
        ' Outputs are reset first so a failed call never hands back values the caller passed in.
        Rsp = Nothing
        ErrRsp = Nothing
        HttpError = Nothing

        ' disable UI
        tabOperations.Enabled = False

        ' The Finally re-enables tabOperations even when serializing or sending throws. Exceptions
        ' are shown and swallowed, so the caller just sees False.
        Try
            ' clear error message
            ErrMsg = Nothing

            ' serialize the request into an Xml string
            XmlReqText = Req.XmlSerialize()

            ' display the Xml request
            txtLastXmlRequest.Text = XMLPrettyPrint(XmlReqText)

            ' display an empty Xml response while we wait
            XmlRspText = Nothing
            txtLastXmlResponse.Text = XmlRspText

            ' execute the HTTP request synchronously
            If mClient.ExecuteRequest(XmlReqText, XmlRspText, 10000) Then
                ' display the Xml response
                txtLastXmlResponse.Text = XMLPrettyPrint(XmlRspText)

                ' try to deserialize response from the Xml string
                Rsp = GarriNor.XmlMessage.TryXmlDeserialize(Of TRsp)(XmlRspText)
                ' If the reply does not parse as TRsp, it is tried as an ErrorResponse, then as
                ' any message, to name what actually came back.
                If (Rsp IsNot Nothing) Then
                    ' Set Xml response to original text
                    txtLastXmlResponse.Text = XmlRspText

                    ' A parsed response can still carry Success = False; its ErrMsg is shown, and
                    ' the function returns False.
                    If Rsp.Success Then
                        ' Successful, no error message
                        ErrMsg = Nothing
                    Else
                        ' XmlResponse reported error, got ErrorMessage
                        ErrMsg = Rsp.ErrMsg
                    End If
                Else
                    ' try to deserialize error from the Xml string
                    ErrRsp = GarriNor.XmlMessage.TryXmlDeserialize(Of GarriNor.ErrorResponse)(XmlRspText)

                    If (ErrRsp IsNot Nothing) Then
                        ' Got an ErrorResponse
                        ErrMsg = "Request Failed: " & ErrRsp.ErrMsg
                    Else
                        ' Unable to deserialize response or error
                        ' Determine Actual Msg Type
                        ActualRspMsg = GarriNor.XmlMessage.TryXmlDeserialize(XmlRspText)

                        If (ActualRspMsg IsNot Nothing) Then
                            ' Got Actual XmlResponse Message Type
                            ErrMsg = "Request Failed: " & "Unexpected Xml Response: " & ActualRspMsg.MessageName
                        Else
                            ' Response could not be deserialized at all
                            ErrMsg = "Request Failed: " & "Invalid Response" & vbCrLf & vbCrLf & XmlRspText
                        End If
                    End If
                End If
            Else
                ' HTTP POST returned false
                ErrMsg = "HTTP POST Failed: " & mClient.LastExecuteStatusMessage
            End If

            ' Display error message
            If (ErrMsg IsNot Nothing) Then
                MessageBox.Show(ErrMsg, "Transaction Failed", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch Ex
            ' caught exception
            MessageBox.Show(Ex.Message, "Exception", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' enable UI
            tabOperations.Enabled = True
        End Try

        ' return success or failure to caller
        If (Rsp Is Nothing) OrElse (Not Rsp.Success) Then
            ' Rsp is Nothing here if any step failed, so callers must check the return value
            ' before touching Rsp.
            Return False
        End If
        Return True
    End Function

    Private Function XMLPrettyPrint(ByVal XmlText As String) As String
        ' initialize return value to original text
        XMLPrettyPrint = XmlText
    End Function

#End Region

End Class
