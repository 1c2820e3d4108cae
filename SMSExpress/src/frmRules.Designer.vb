<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRules
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtReceivers As System.Windows.Forms.TextBox
    Friend WithEvents btnTo As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents txtMessage As System.Windows.Forms.TextBox
    Friend WithEvents cboSender As System.Windows.Forms.ComboBox
    Friend WithEvents chkReplyToSender As System.Windows.Forms.CheckBox
    Friend WithEvents chkReplyToOthers As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboContentType As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chkDirectDisplay As System.Windows.Forms.CheckBox
    Friend WithEvents cboInStr As System.Windows.Forms.ComboBox
    Friend WithEvents cboIsStr As System.Windows.Forms.ComboBox
    Friend WithEvents rdBtnInStr As System.Windows.Forms.RadioButton
    Friend WithEvents rdBtnIsStr As System.Windows.Forms.RadioButton
    Friend WithEvents btnAdvance As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboComPort As System.Windows.Forms.ComboBox
    Friend WithEvents chkSetInactive As System.Windows.Forms.CheckBox
    Friend WithEvents chkUseIncomingMsg As System.Windows.Forms.CheckBox
    Friend WithEvents grpMessageSetting As System.Windows.Forms.GroupBox
    Friend WithEvents tmRockey As System.Windows.Forms.Timer
    Friend WithEvents rdBtnIsNot As System.Windows.Forms.RadioButton
    Friend WithEvents txtIsNot As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtCharLeft As myTextBox
    Friend WithEvents txtSMSs As myTextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmRules))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboInStr = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtIsNot = New System.Windows.Forms.TextBox()
        Me.rdBtnInStr = New System.Windows.Forms.RadioButton()
        Me.cboSender = New System.Windows.Forms.ComboBox()
        Me.cboIsStr = New System.Windows.Forms.ComboBox()
        Me.rdBtnIsStr = New System.Windows.Forms.RadioButton()
        Me.cboComPort = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.rdBtnIsNot = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtCharLeft = New myTextBox()
        Me.txtSMSs = New myTextBox()
        Me.chkUseIncomingMsg = New System.Windows.Forms.CheckBox()
        Me.chkSetInactive = New System.Windows.Forms.CheckBox()
        Me.btnAdvance = New System.Windows.Forms.Button()
        Me.grpMessageSetting = New System.Windows.Forms.GroupBox()
        Me.chkDirectDisplay = New System.Windows.Forms.CheckBox()
        Me.cboContentType = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkReplyToSender = New System.Windows.Forms.CheckBox()
        Me.txtReceivers = New System.Windows.Forms.TextBox()
        Me.btnTo = New System.Windows.Forms.Button()
        Me.txtMessage = New System.Windows.Forms.TextBox()
        Me.chkReplyToOthers = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.tmRockey = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.grpMessageSetting.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(20, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(170, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "When I received a message from"
        '
        'cboInStr
        '
        Me.cboInStr.Enabled = False
        Me.cboInStr.Items.AddRange(New Object() {"[All]"})
        Me.cboInStr.Location = New System.Drawing.Point(190, 88)
        Me.cboInStr.Name = "cboInStr"
        Me.cboInStr.Size = New System.Drawing.Size(152, 22)
        Me.cboInStr.TabIndex = 7
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtIsNot)
        Me.GroupBox1.Controls.Add(Me.rdBtnInStr)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.cboSender)
        Me.GroupBox1.Controls.Add(Me.cboInStr)
        Me.GroupBox1.Controls.Add(Me.cboIsStr)
        Me.GroupBox1.Controls.Add(Me.rdBtnIsStr)
        Me.GroupBox1.Controls.Add(Me.cboComPort)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.rdBtnIsNot)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(356, 142)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = " Conditions "
        '
        'txtIsNot
        '
        Me.txtIsNot.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtIsNot.Enabled = False
        Me.txtIsNot.Location = New System.Drawing.Point(190, 114)
        Me.txtIsNot.Name = "txtIsNot"
        Me.txtIsNot.Size = New System.Drawing.Size(152, 20)
        Me.txtIsNot.TabIndex = 8
        Me.txtIsNot.Text = ""
        '
        'rdBtnInStr
        '
        Me.rdBtnInStr.Location = New System.Drawing.Point(34, 90)
        Me.rdBtnInStr.Name = "rdBtnInStr"
        Me.rdBtnInStr.Size = New System.Drawing.Size(156, 18)
        Me.rdBtnInStr.TabIndex = 6
        Me.rdBtnInStr.Text = "and the message contains"
        Me.rdBtnInStr.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboSender
        '
        Me.cboSender.ItemHeight = 14
        Me.cboSender.Items.AddRange(New Object() {"[All]"})
        Me.cboSender.Location = New System.Drawing.Point(190, 40)
        Me.cboSender.Name = "cboSender"
        Me.cboSender.Size = New System.Drawing.Size(152, 22)
        Me.cboSender.TabIndex = 3
        '
        'cboIsStr
        '
        Me.cboIsStr.Items.AddRange(New Object() {"[All]"})
        Me.cboIsStr.Location = New System.Drawing.Point(190, 64)
        Me.cboIsStr.Name = "cboIsStr"
        Me.cboIsStr.Size = New System.Drawing.Size(152, 22)
        Me.cboIsStr.TabIndex = 5
        '
        'rdBtnIsStr
        '
        Me.rdBtnIsStr.Checked = True
        Me.rdBtnIsStr.Location = New System.Drawing.Point(34, 66)
        Me.rdBtnIsStr.Name = "rdBtnIsStr"
        Me.rdBtnIsStr.Size = New System.Drawing.Size(156, 18)
        Me.rdBtnIsStr.TabIndex = 4
        Me.rdBtnIsStr.TabStop = True
        Me.rdBtnIsStr.Text = "and the message is"
        Me.rdBtnIsStr.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboComPort
        '
        Me.cboComPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboComPort.ItemHeight = 14
        Me.cboComPort.Items.AddRange(New Object() {"[All]"})
        Me.cboComPort.Location = New System.Drawing.Point(190, 16)
        Me.cboComPort.Name = "cboComPort"
        Me.cboComPort.Size = New System.Drawing.Size(152, 22)
        Me.cboComPort.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(82, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(108, 16)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "COM Port / SimCard "
        '
        'rdBtnIsNot
        '
        Me.rdBtnIsNot.Location = New System.Drawing.Point(34, 114)
        Me.rdBtnIsNot.Name = "rdBtnIsNot"
        Me.rdBtnIsNot.Size = New System.Drawing.Size(156, 18)
        Me.rdBtnIsNot.TabIndex = 6
        Me.rdBtnIsNot.Text = "and the message is not"
        Me.rdBtnIsNot.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtCharLeft)
        Me.GroupBox2.Controls.Add(Me.txtSMSs)
        Me.GroupBox2.Controls.Add(Me.chkUseIncomingMsg)
        Me.GroupBox2.Controls.Add(Me.chkSetInactive)
        Me.GroupBox2.Controls.Add(Me.btnAdvance)
        Me.GroupBox2.Controls.Add(Me.grpMessageSetting)
        Me.GroupBox2.Controls.Add(Me.chkReplyToSender)
        Me.GroupBox2.Controls.Add(Me.txtReceivers)
        Me.GroupBox2.Controls.Add(Me.btnTo)
        Me.GroupBox2.Controls.Add(Me.txtMessage)
        Me.GroupBox2.Controls.Add(Me.chkReplyToOthers)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 150)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(356, 290)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = " Perform the following actions "
        '
        'txtCharLeft
        '
        Me.txtCharLeft.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCharLeft.Enabled = False
        Me.txtCharLeft.InputType = myTextBox.enum_InputType.IsString
        Me.txtCharLeft.Location = New System.Drawing.Point(14, 16)
        Me.txtCharLeft.Name = "txtCharLeft"
        Me.txtCharLeft.Size = New System.Drawing.Size(32, 20)
        Me.txtCharLeft.TabIndex = 11
        Me.txtCharLeft.Text = ""
        Me.txtCharLeft.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSMSs
        '
        Me.txtSMSs.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSMSs.Enabled = False
        Me.txtSMSs.InputType = myTextBox.enum_InputType.IsString
        Me.txtSMSs.Location = New System.Drawing.Point(130, 16)
        Me.txtSMSs.Name = "txtSMSs"
        Me.txtSMSs.Size = New System.Drawing.Size(26, 20)
        Me.txtSMSs.TabIndex = 10
        Me.txtSMSs.Text = ""
        Me.txtSMSs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chkUseIncomingMsg
        '
        Me.chkUseIncomingMsg.Location = New System.Drawing.Point(208, 20)
        Me.chkUseIncomingMsg.Name = "chkUseIncomingMsg"
        Me.chkUseIncomingMsg.Size = New System.Drawing.Size(142, 16)
        Me.chkUseIncomingMsg.TabIndex = 1
        Me.chkUseIncomingMsg.Text = "Use Incoming Message"
        '
        'chkSetInactive
        '
        Me.chkSetInactive.Location = New System.Drawing.Point(16, 264)
        Me.chkSetInactive.Name = "chkSetInactive"
        Me.chkSetInactive.Size = New System.Drawing.Size(198, 16)
        Me.chkSetInactive.TabIndex = 8
        Me.chkSetInactive.Text = "Set inactive once the rule is match."
        '
        'btnAdvance
        '
        Me.btnAdvance.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnAdvance.Location = New System.Drawing.Point(234, 262)
        Me.btnAdvance.Name = "btnAdvance"
        Me.btnAdvance.Size = New System.Drawing.Size(108, 20)
        Me.btnAdvance.TabIndex = 9
        Me.btnAdvance.Text = "&Advance settings"
        '
        'grpMessageSetting
        '
        Me.grpMessageSetting.Controls.Add(Me.chkDirectDisplay)
        Me.grpMessageSetting.Controls.Add(Me.cboContentType)
        Me.grpMessageSetting.Controls.Add(Me.Label4)
        Me.grpMessageSetting.Controls.Add(Me.Label5)
        Me.grpMessageSetting.Location = New System.Drawing.Point(14, 102)
        Me.grpMessageSetting.Name = "grpMessageSetting"
        Me.grpMessageSetting.Size = New System.Drawing.Size(326, 50)
        Me.grpMessageSetting.TabIndex = 3
        Me.grpMessageSetting.TabStop = False
        Me.grpMessageSetting.Text = " Message setting "
        '
        'chkDirectDisplay
        '
        Me.chkDirectDisplay.Location = New System.Drawing.Point(216, 24)
        Me.chkDirectDisplay.Name = "chkDirectDisplay"
        Me.chkDirectDisplay.Size = New System.Drawing.Size(94, 16)
        Me.chkDirectDisplay.TabIndex = 3
        Me.chkDirectDisplay.Text = "Direct display"
        '
        'cboContentType
        '
        Me.cboContentType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboContentType.Items.AddRange(New Object() {"Normal text message", "Unicode (Chinese text)", "8 Bits Data"})
        Me.cboContentType.Location = New System.Drawing.Point(38, 20)
        Me.cboContentType.Name = "cboContentType"
        Me.cboContentType.Size = New System.Drawing.Size(134, 22)
        Me.cboContentType.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(16, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(18, 16)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "as"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(180, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(26, 16)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "with"
        '
        'chkReplyToSender
        '
        Me.chkReplyToSender.Location = New System.Drawing.Point(16, 156)
        Me.chkReplyToSender.Name = "chkReplyToSender"
        Me.chkReplyToSender.Size = New System.Drawing.Size(92, 18)
        Me.chkReplyToSender.TabIndex = 4
        Me.chkReplyToSender.Text = "to the sender"
        '
        'txtReceivers
        '
        Me.txtReceivers.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtReceivers.Enabled = False
        Me.txtReceivers.Location = New System.Drawing.Point(14, 196)
        Me.txtReceivers.MaxLength = 65534
        Me.txtReceivers.Multiline = True
        Me.txtReceivers.Name = "txtReceivers"
        Me.txtReceivers.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtReceivers.Size = New System.Drawing.Size(328, 60)
        Me.txtReceivers.TabIndex = 7
        Me.txtReceivers.Text = ""
        '
        'btnTo
        '
        Me.btnTo.Enabled = False
        Me.btnTo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnTo.Location = New System.Drawing.Point(276, 174)
        Me.btnTo.Name = "btnTo"
        Me.btnTo.Size = New System.Drawing.Size(66, 20)
        Me.btnTo.TabIndex = 6
        Me.btnTo.Text = "&Browse..."
        '
        'txtMessage
        '
        Me.txtMessage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMessage.Location = New System.Drawing.Point(14, 38)
        Me.txtMessage.Multiline = True
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMessage.Size = New System.Drawing.Size(328, 62)
        Me.txtMessage.TabIndex = 2
        Me.txtMessage.Text = ""
        '
        'chkReplyToOthers
        '
        Me.chkReplyToOthers.Location = New System.Drawing.Point(16, 176)
        Me.chkReplyToOthers.Name = "chkReplyToOthers"
        Me.chkReplyToOthers.Size = New System.Drawing.Size(170, 18)
        Me.chkReplyToOthers.TabIndex = 5
        Me.chkReplyToOthers.Text = "to the receiver number below"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(46, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(82, 15)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Characters left."
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(156, 20)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(44, 15)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "SMS(s)"
        '
        'btnSave
        '
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSave.Location = New System.Drawing.Point(103, 448)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.TabIndex = 2
        Me.btnSave.Text = "&Save"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCancel.Location = New System.Drawing.Point(191, 448)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "&Cancel"
        '
        'tmRockey
        '
        Me.tmRockey.Enabled = True
        Me.tmRockey.Interval = 10000
        '
        'frmRules
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(368, 479)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnCancel)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRules"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Rules"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.grpMessageSetting.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
