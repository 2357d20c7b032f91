<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.btnReadTag = New System.Windows.Forms.Button()
        Me.btnEcho = New System.Windows.Forms.Button()
        Me.btnStartInventory = New System.Windows.Forms.Button()
        Me.btnPollInventory = New System.Windows.Forms.Button()
        Me.btnStopInventory = New System.Windows.Forms.Button()
        Me.btnWriteTag = New System.Windows.Forms.Button()
        Me.txtReadTagResult = New System.Windows.Forms.TextBox()
        Me.txtWriteTagResult = New System.Windows.Forms.TextBox()
        Me.tabOperations = New System.Windows.Forms.TabControl()
        Me.tpgRG900 = New System.Windows.Forms.TabPage()
        Me.lblM5eReaderId = New System.Windows.Forms.Label()
        Me.txtM5eReaderId = New System.Windows.Forms.TextBox()
        Me.tpgRevolution = New System.Windows.Forms.TabPage()
        Me.lblRevReaderId = New System.Windows.Forms.Label()
        Me.txtRevReaderId = New System.Windows.Forms.TextBox()
        Me.lstEPCDataList = New System.Windows.Forms.ListBox()
        Me.tpbMisc = New System.Windows.Forms.TabPage()
        Me.tpgXmlData = New System.Windows.Forms.TabPage()
        Me.SplitContainer = New System.Windows.Forms.SplitContainer()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblLastXmlRequest = New System.Windows.Forms.Label()
        Me.txtLastXmlRequest = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblLastXmlResponse = New System.Windows.Forms.Label()
        Me.txtLastXmlResponse = New System.Windows.Forms.TextBox()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.tabOperations.SuspendLayout()
        Me.tpgRG900.SuspendLayout()
        Me.tpgRevolution.SuspendLayout()
        Me.tpbMisc.SuspendLayout()
        Me.tpgXmlData.SuspendLayout()
        Me.SplitContainer.Panel1.SuspendLayout()
        Me.SplitContainer.Panel2.SuspendLayout()
        Me.SplitContainer.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnReadTag
        '
        Me.btnReadTag.Location = New System.Drawing.Point(20, 52)
        Me.btnReadTag.Name = "btnReadTag"
        Me.btnReadTag.Size = New System.Drawing.Size(92, 23)
        Me.btnReadTag.TabIndex = 2
        Me.btnReadTag.Text = "&Read Tag"
        Me.btnReadTag.UseVisualStyleBackColor = True
        '
        'btnEcho
        '
        Me.btnEcho.Location = New System.Drawing.Point(20, 20)
        Me.btnEcho.Name = "btnEcho"
        Me.btnEcho.Size = New System.Drawing.Size(114, 23)
        Me.btnEcho.TabIndex = 0
        Me.btnEcho.Text = "&Echo"
        Me.btnEcho.UseVisualStyleBackColor = True
        '
        'btnStartInventory
        '
        Me.btnStartInventory.Location = New System.Drawing.Point(20, 52)
        Me.btnStartInventory.Name = "btnStartInventory"
        Me.btnStartInventory.Size = New System.Drawing.Size(114, 23)
        Me.btnStartInventory.TabIndex = 2
        Me.btnStartInventory.Text = "&Start Inventory"
        Me.btnStartInventory.UseVisualStyleBackColor = True
        '
        'btnPollInventory
        '
        Me.btnPollInventory.Location = New System.Drawing.Point(140, 52)
        Me.btnPollInventory.Name = "btnPollInventory"
        Me.btnPollInventory.Size = New System.Drawing.Size(114, 23)
        Me.btnPollInventory.TabIndex = 3
        Me.btnPollInventory.Text = "&Poll Inventory"
        Me.btnPollInventory.UseVisualStyleBackColor = True
        '
        'btnStopInventory
        '
        Me.btnStopInventory.Location = New System.Drawing.Point(260, 52)
        Me.btnStopInventory.Name = "btnStopInventory"
        Me.btnStopInventory.Size = New System.Drawing.Size(114, 23)
        Me.btnStopInventory.TabIndex = 4
        Me.btnStopInventory.Text = "S&top Inventory"
        Me.btnStopInventory.UseVisualStyleBackColor = True
        '
        'btnWriteTag
        '
        Me.btnWriteTag.Location = New System.Drawing.Point(20, 81)
        Me.btnWriteTag.Name = "btnWriteTag"
        Me.btnWriteTag.Size = New System.Drawing.Size(92, 23)
        Me.btnWriteTag.TabIndex = 4
        Me.btnWriteTag.Text = "&Write Tag"
        Me.btnWriteTag.UseVisualStyleBackColor = True
        '
        'txtReadTagResult
        '
        Me.txtReadTagResult.Location = New System.Drawing.Point(118, 54)
        Me.txtReadTagResult.Name = "txtReadTagResult"
        Me.txtReadTagResult.ReadOnly = True
        Me.txtReadTagResult.Size = New System.Drawing.Size(239, 20)
        Me.txtReadTagResult.TabIndex = 3
        '
        'txtWriteTagResult
        '
        Me.txtWriteTagResult.Location = New System.Drawing.Point(118, 83)
        Me.txtWriteTagResult.Name = "txtWriteTagResult"
        Me.txtWriteTagResult.Size = New System.Drawing.Size(239, 20)
        Me.txtWriteTagResult.TabIndex = 5
        '
        'tabOperations
        '
        Me.tabOperations.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabOperations.Controls.Add(Me.tpgRG900)
        Me.tabOperations.Controls.Add(Me.tpgRevolution)
        Me.tabOperations.Controls.Add(Me.tpbMisc)
        Me.tabOperations.Controls.Add(Me.tpgXmlData)
        Me.tabOperations.Location = New System.Drawing.Point(12, 12)
        Me.tabOperations.Name = "tabOperations"
        Me.tabOperations.SelectedIndex = 0
        Me.tabOperations.Size = New System.Drawing.Size(560, 413)
        Me.tabOperations.TabIndex = 0
        '
        'tpgRG900
        '
        Me.tpgRG900.Controls.Add(Me.lblM5eReaderId)
        Me.tpgRG900.Controls.Add(Me.txtM5eReaderId)
        Me.tpgRG900.Controls.Add(Me.btnReadTag)
        Me.tpgRG900.Controls.Add(Me.txtReadTagResult)
        Me.tpgRG900.Controls.Add(Me.btnWriteTag)
        Me.tpgRG900.Controls.Add(Me.txtWriteTagResult)
        Me.tpgRG900.Location = New System.Drawing.Point(4, 22)
        Me.tpgRG900.Name = "tpgRG900"
        Me.tpgRG900.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgRG900.Size = New System.Drawing.Size(552, 387)
        Me.tpgRG900.TabIndex = 0
        Me.tpgRG900.Text = "RG900"
        Me.tpgRG900.UseVisualStyleBackColor = True
        '
        'lblM5eReaderId
        '
        Me.lblM5eReaderId.AutoSize = True
        Me.lblM5eReaderId.Location = New System.Drawing.Point(22, 23)
        Me.lblM5eReaderId.Name = "lblM5eReaderId"
        Me.lblM5eReaderId.Size = New System.Drawing.Size(57, 13)
        Me.lblM5eReaderId.TabIndex = 0
        Me.lblM5eReaderId.Text = "Reader &Id:"
        '
        'txtM5eReaderId
        '
        Me.txtM5eReaderId.Location = New System.Drawing.Point(85, 20)
        Me.txtM5eReaderId.Name = "txtM5eReaderId"
        Me.txtM5eReaderId.Size = New System.Drawing.Size(125, 20)
        Me.txtM5eReaderId.TabIndex = 1
        '
        'tpgRevolution
        '
        Me.tpgRevolution.Controls.Add(Me.lblRevReaderId)
        Me.tpgRevolution.Controls.Add(Me.txtRevReaderId)
        Me.tpgRevolution.Controls.Add(Me.lstEPCDataList)
        Me.tpgRevolution.Controls.Add(Me.btnPollInventory)
        Me.tpgRevolution.Controls.Add(Me.btnStopInventory)
        Me.tpgRevolution.Controls.Add(Me.btnStartInventory)
        Me.tpgRevolution.Location = New System.Drawing.Point(4, 22)
        Me.tpgRevolution.Name = "tpgRevolution"
        Me.tpgRevolution.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgRevolution.Size = New System.Drawing.Size(552, 387)
        Me.tpgRevolution.TabIndex = 1
        Me.tpgRevolution.Text = "Revolution"
        Me.tpgRevolution.UseVisualStyleBackColor = True
        '
        'lblRevReaderId
        '
        Me.lblRevReaderId.AutoSize = True
        Me.lblRevReaderId.Location = New System.Drawing.Point(22, 23)
        Me.lblRevReaderId.Name = "lblRevReaderId"
        Me.lblRevReaderId.Size = New System.Drawing.Size(57, 13)
        Me.lblRevReaderId.TabIndex = 0
        Me.lblRevReaderId.Text = "Reader &Id:"
        '
        'txtRevReaderId
        '
        Me.txtRevReaderId.Location = New System.Drawing.Point(85, 20)
        Me.txtRevReaderId.Name = "txtRevReaderId"
        Me.txtRevReaderId.Size = New System.Drawing.Size(125, 20)
        Me.txtRevReaderId.TabIndex = 1
        '
        'lstEPCDataList
        '
        Me.lstEPCDataList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstEPCDataList.FormattingEnabled = True
        Me.lstEPCDataList.Location = New System.Drawing.Point(20, 81)
        Me.lstEPCDataList.Name = "lstEPCDataList"
        Me.lstEPCDataList.Size = New System.Drawing.Size(512, 290)
        Me.lstEPCDataList.TabIndex = 5
        '
        'tpbMisc
        '
        Me.tpbMisc.Controls.Add(Me.btnEcho)
        Me.tpbMisc.Location = New System.Drawing.Point(4, 22)
        Me.tpbMisc.Name = "tpbMisc"
        Me.tpbMisc.Padding = New System.Windows.Forms.Padding(3)
        Me.tpbMisc.Size = New System.Drawing.Size(552, 387)
        Me.tpbMisc.TabIndex = 2
        Me.tpbMisc.Text = "Misc"
        Me.tpbMisc.UseVisualStyleBackColor = True
        '
        'tpgXmlData
        '
        Me.tpgXmlData.Controls.Add(Me.SplitContainer)
        Me.tpgXmlData.Location = New System.Drawing.Point(4, 22)
        Me.tpgXmlData.Name = "tpgXmlData"
        Me.tpgXmlData.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgXmlData.Size = New System.Drawing.Size(552, 387)
        Me.tpgXmlData.TabIndex = 3
        Me.tpgXmlData.Text = "XML Data"
        Me.tpgXmlData.UseVisualStyleBackColor = True
        '
        'SplitContainer
        '
        Me.SplitContainer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer.IsSplitterFixed = True
        Me.SplitContainer.Location = New System.Drawing.Point(6, 6)
        Me.SplitContainer.Name = "SplitContainer"
        Me.SplitContainer.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer.Panel1
        '
        Me.SplitContainer.Panel1.Controls.Add(Me.Panel1)
        '
        'SplitContainer.Panel2
        '
        Me.SplitContainer.Panel2.Controls.Add(Me.Panel2)
        Me.SplitContainer.Size = New System.Drawing.Size(540, 375)
        Me.SplitContainer.SplitterDistance = 184
        Me.SplitContainer.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Window
        Me.Panel1.Controls.Add(Me.lblLastXmlRequest)
        Me.Panel1.Controls.Add(Me.txtLastXmlRequest)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(540, 184)
        Me.Panel1.TabIndex = 2
        '
        'lblLastXmlRequest
        '
        Me.lblLastXmlRequest.AutoSize = True
        Me.lblLastXmlRequest.Location = New System.Drawing.Point(3, 0)
        Me.lblLastXmlRequest.Name = "lblLastXmlRequest"
        Me.lblLastXmlRequest.Size = New System.Drawing.Size(95, 13)
        Me.lblLastXmlRequest.TabIndex = 0
        Me.lblLastXmlRequest.Text = "Last XML &Request"
        '
        'txtLastXmlRequest
        '
        Me.txtLastXmlRequest.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLastXmlRequest.Location = New System.Drawing.Point(3, 18)
        Me.txtLastXmlRequest.Multiline = True
        Me.txtLastXmlRequest.Name = "txtLastXmlRequest"
        Me.txtLastXmlRequest.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtLastXmlRequest.Size = New System.Drawing.Size(534, 163)
        Me.txtLastXmlRequest.TabIndex = 1
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.Window
        Me.Panel2.Controls.Add(Me.lblLastXmlResponse)
        Me.Panel2.Controls.Add(Me.txtLastXmlResponse)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(540, 187)
        Me.Panel2.TabIndex = 4
        '
        'lblLastXmlResponse
        '
        Me.lblLastXmlResponse.AutoSize = True
        Me.lblLastXmlResponse.Location = New System.Drawing.Point(3, 0)
        Me.lblLastXmlResponse.Name = "lblLastXmlResponse"
        Me.lblLastXmlResponse.Size = New System.Drawing.Size(103, 13)
        Me.lblLastXmlResponse.TabIndex = 2
        Me.lblLastXmlResponse.Text = "Last XML R&esponse"
        '
        'txtLastXmlResponse
        '
        Me.txtLastXmlResponse.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLastXmlResponse.Location = New System.Drawing.Point(3, 18)
        Me.txtLastXmlResponse.Multiline = True
        Me.txtLastXmlResponse.Name = "txtLastXmlResponse"
        Me.txtLastXmlResponse.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtLastXmlResponse.Size = New System.Drawing.Size(534, 166)
        Me.txtLastXmlResponse.TabIndex = 3
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(497, 431)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 464)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.tabOperations)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(440, 440)
        Me.Name = "frmMain"
        Me.Text = "GaltaRex"
        Me.tabOperations.ResumeLayout(False)
        Me.tpgRG900.ResumeLayout(False)
        Me.tpgRG900.PerformLayout()
        Me.tpgRevolution.ResumeLayout(False)
        Me.tpgRevolution.PerformLayout()
        Me.tpbMisc.ResumeLayout(False)
        Me.tpgXmlData.ResumeLayout(False)
        Me.SplitContainer.Panel1.ResumeLayout(False)
        Me.SplitContainer.Panel2.ResumeLayout(False)
        Me.SplitContainer.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
