Imports System.ComponentModel

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Fields "

    Protected mClient As HttpPostClient

#End Region

#Region " Form Events "

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        UpgradeMySettings()
        RestoreWindowState()

        txtM5eReaderId.Text = "DemoRG900"
        txtRevReaderId.Text = "DemoRevolution"

        mClient = New HttpPostClient("localhost", 14220, "/")
    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnClosing(e)
    End Sub

    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        MyBase.OnClosed(e)

        SaveWindowState()
    End Sub

#End Region

#Region " Button Click Handlers "

    Private Sub btnEcho_Click(sender As System.Object, e As System.EventArgs) Handles btnEcho.Click
        Dim EchoReq As New GarriNor.EchoRequest("Hello, Server!")
        Dim EchoRsp As GarriNor.EchoResponse = Nothing
        Dim ErrRsp As GarriNor.ErrorResponse = Nothing

        TransactWithServer(EchoReq, EchoRsp, ErrRsp)
    End Sub

    Private Sub btnReadTag_Click(sender As System.Object, e As System.EventArgs) Handles btnReadTag.Click
        ' Cleared first so a failed read leaves the box empty rather than showing the last tag.
        txtReadTagResult.Text = Nothing

        Dim ReadTagReq As New GarriNor.ReadTagRequest(txtM5eReaderId.Text)
        Dim ReadTagRsp As GarriNor.ReadTagResponse = Nothing

        If TransactWithServer(ReadTagReq, ReadTagRsp) Then
            If ReadTagRsp.Success Then
                txtReadTagResult.Text = ReadTagRsp.EPCData
            End If
        End If
    End Sub

    Private Sub btnWriteTag_Click(sender As System.Object, e As System.EventArgs) Handles btnWriteTag.Click
        Dim WriteTagReq As New GarriNor.WriteTagRequest(txtM5eReaderId.Text, txtWriteTagResult.Text)
        Dim WriteTagRsp As GarriNor.WriteTagResponse = Nothing

        Dim ErrRsp As GarriNor.ErrorResponse = Nothing

        If TransactWithServer(WriteTagReq, WriteTagRsp) Then
            If WriteTagRsp.Success Then
            End If
        End If
    End Sub

    Private Sub btnStartInventory_Click(sender As System.Object, e As System.EventArgs) Handles btnStartInventory.Click
        ' Only Start clears the list. Each Poll appends, so results build up across polls until
        ' the next Start.
        lstEPCDataList.Items.Clear()

        Dim StartInventoryReq As New GarriNor.StartInventoryRequest(txtRevReaderId.Text)
        Dim StartInventoryRsp As GarriNor.StartInventoryResponse = Nothing

        If TransactWithServer(StartInventoryReq, StartInventoryRsp) Then
            If StartInventoryRsp.Success Then
            End If
        End If
    End Sub

    Private Sub btnPollInventory_Click(sender As System.Object, e As System.EventArgs) Handles btnPollInventory.Click
        Dim PollInventoryReq As New GarriNor.PollInventoryRequest(txtRevReaderId.Text, 10)
        Dim PollInventoryRsp As GarriNor.PollInventoryResponse = Nothing

        If TransactWithServer(PollInventoryReq, PollInventoryRsp) Then
            If PollInventoryRsp.Success Then
                For Each EPCData As String In PollInventoryRsp.EPCDataList
                    lstEPCDataList.Items.Add(EPCData)
                Next
            End If
        End If
    End Sub

    Private Sub btnStopInventory_Click(sender As System.Object, e As System.EventArgs) Handles btnStopInventory.Click
        Dim StopInventoryReq As New GarriNor.StopInventoryRequest(txtRevReaderId.Text)
        Dim StopInventoryRsp As GarriNor.StopInventoryResponse = Nothing

        If TransactWithServer(StopInventoryReq, StopInventoryRsp) Then
            If StopInventoryRsp.Success Then
            End If
        End If
    End Sub

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Close()
    End Sub

#End Region

#Region " Form Layout Persistence "

    ''' <summary>
    ''' Upgrade copies user settings from the previous application version. The SettingsUpdated flag
    ''' starts False in each new version, so this runs once per version. It must run before
    ''' RestoreWindowState so the migrated bounds are used.
    ''' </summary>
    Protected Sub UpgradeMySettings()
        With My.Settings
            If Not .SettingsUpdated Then
                .Upgrade()
                .SettingsUpdated = True
                .Save()
            End If
        End With
    End Sub

    ''' <summary>
    ''' When the form is maximized or minimized, Bounds holds that state's rectangle. RestoreBounds
    ''' keeps the normal size, so reopening and un-maximizing returns to the size the user set.
    ''' </summary>
    Protected Sub SaveWindowState()
        With My.Settings
            If Me.WindowState = FormWindowState.Normal Then
                .Bounds = Me.Bounds
            Else
                .Bounds = Me.RestoreBounds
            End If
            .WindowState = Me.WindowState
            .Save()
        End With
    End Sub

    Protected Sub RestoreWindowState()
        With My.Settings
            ' On first run the saved Bounds is empty, so the designer size and position are kept.
            If Not .Bounds.IsEmpty Then
                Me.Bounds = .Bounds
            End If
            Me.WindowState = .WindowState
        End With
    End Sub

#End Region

#Region " Communication Code "

    ''' <summary>
    ''' Returns True only when the reply parses as TRsp and reports Success. Every other outcome,
    ''' including a thrown exception, has already been shown to the user in a message box, so
    ''' callers only handle the success case.
    ''' </summary>
    Protected Function TransactWithServer(Of TRsp As {New, GarriNor.XmlResponse})(Req As GarriNor.XmlRequest, ByRef Rsp As TRsp, Optional ByRef ErrRsp As GarriNor.ErrorResponse = Nothing, Optional ByRef HttpError As String = Nothing) As Boolean
        Rsp = Nothing
        ErrRsp = Nothing
        HttpError = Nothing

        ' The tabs are disabled for the whole exchange so no second request can start while this
        ' one is running. The Finally block always re-enables them, even after an exception.
        Me.tabOperations.Enabled = False

        Try
            Dim OperationError As String = Nothing
            Dim XmlRequest As String = Req.XmlSerialize()
            Me.txtLastXmlRequest.Text = XMLPrettyPrint(XmlRequest)

            Dim XmlResponse As String = Nothing
            ' Clears the previous response first, so a failed POST never leaves an earlier reply
            ' on screen beside the new request.
            Me.txtLastXmlResponse.Text = XmlResponse

            If mClient.ExecuteRequest(XmlRequest, XmlResponse, 10000) Then
                Me.txtLastXmlResponse.Text = XMLPrettyPrint(XmlResponse)

                ' Replies are parsed from most to least specific: the expected type first, then
                ' ErrorResponse, then any XmlMessage just to read its name, and finally the raw
                ' text.
                Rsp = GarriNor.XmlMessage.TryXmlDeserialize(Of TRsp)(XmlResponse)
                If Not Rsp Is Nothing Then
                    Me.txtLastXmlResponse.Text = XmlResponse

                    If Rsp.Success Then
                        OperationError = Nothing
                    Else
                        OperationError = Rsp.ErrMsg
                    End If
                Else
                    ErrRsp = GarriNor.XmlMessage.TryXmlDeserialize(Of GarriNor.ErrorResponse)(XmlResponse)
                    If Not ErrRsp Is Nothing Then
                        OperationError = "Request Failed: " & ErrRsp.ErrMsg
                    Else
                        Dim UnknownXml As GarriNor.XmlMessage = GarriNor.XmlMessage.TryXmlDeserialize(XmlResponse)
                        If Not UnknownXml Is Nothing Then
                            OperationError = "Request Failed: Unexpected Xml Response: " & UnknownXml.MessageName
                        Else
                            OperationError = "Request Failed: Invalid Response" & vbCrLf & vbCrLf & XmlResponse
                        End If
                    End If
                End If
            Else
                OperationError = "HTTP POST Failed: " & mClient.LastExecuteStatusMessage
            End If

            If Not OperationError Is Nothing Then
                MessageBox.Show(OperationError, "Transaction Failed", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Exception", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.tabOperations.Enabled = True
        End Try

        Return (Not Rsp Is Nothing AndAlso Rsp.Success)
    End Function

#End Region

#Region " Utility Code "

    Private Function XMLPrettyPrint(XmlText As String) As String
        Return XmlText
    End Function

#End Region

End Class
