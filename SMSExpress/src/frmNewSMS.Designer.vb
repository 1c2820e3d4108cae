Partial Class frmNewSMS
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents txtMessage As myTextBox
    Friend WithEvents btnTo As System.Windows.Forms.Button
    Friend WithEvents txtReceivers As myTextBox
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboFrom As System.Windows.Forms.ComboBox
    Friend WithEvents txtCharLeft As myTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents chkDirectDisplay As System.Windows.Forms.CheckBox
    Friend WithEvents cboContentType As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnInsertBlinking As System.Windows.Forms.Button
    Friend WithEvents tmRockey As System.Windows.Forms.Timer
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents lstTemplates As System.Windows.Forms.ListBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtSMSs As myTextBox
    Friend WithEvents cmnuTemplate As System.Windows.Forms.ContextMenu
    Friend WithEvents cmnuNewTemplate As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuEditTemplate As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuRemoveTemplate As System.Windows.Forms.MenuItem
    Friend WithEvents btnRecentlyContact As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.txtMessage = New myTextBox
        Me.btnTo = New System.Windows.Forms.Button
        Me.txtReceivers = New myTextBox
        Me.btnSend = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.cboFrom = New System.Windows.Forms.ComboBox
        Me.txtCharLeft = New myTextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnInsertBlinking = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.chkDirectDisplay = New System.Windows.Forms.CheckBox
        Me.cboContentType = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtSMSs = New myTextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.btnRecentlyContact = New System.Windows.Forms.Button
        Me.tmRockey = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.lstTemplates = New System.Windows.Forms.ListBox
        Me.cmnuTemplate = New System.Windows.Forms.ContextMenu
        Me.cmnuNewTemplate = New System.Windows.Forms.MenuItem
        Me.cmnuEditTemplate = New System.Windows.Forms.MenuItem
        Me.cmnuRemoveTemplate = New System.Windows.Forms.MenuItem
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtMessage
        '
        Me.txtMessage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMessage.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMessage.InputType = myTextBox.enum_InputType.IsString
        Me.txtMessage.Location = New System.Drawing.Point(12, 46)
        Me.txtMessage.Multiline = True
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMessage.Size = New System.Drawing.Size(386, 84)
        Me.txtMessage.TabIndex = 2
        Me.txtMessage.Text = ""
        '
        'btnTo
        '
        Me.btnTo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTo.Location = New System.Drawing.Point(14, 46)
        Me.btnTo.Name = "btnTo"
        Me.btnTo.Size = New System.Drawing.Size(44, 20)
        Me.btnTo.TabIndex = 2
        Me.btnTo.Text = "&To :"
        '
        'txtReceivers
        '
        Me.txtReceivers.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtReceivers.InputType = myTextBox.enum_InputType.IsNumber
        Me.txtReceivers.Location = New System.Drawing.Point(62, 44)
        Me.txtReceivers.MaxLength = 65534
        Me.txtReceivers.Multiline = True
        Me.txtReceivers.Name = "txtReceivers"
        Me.txtReceivers.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtReceivers.Size = New System.Drawing.Size(336, 86)
        Me.txtReceivers.TabIndex = 3
        Me.txtReceivers.Text = ""
        '
        'btnSend
        '
        Me.btnSend.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSend.Location = New System.Drawing.Point(133, 466)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.TabIndex = 2
        Me.btnSend.Text = "&Send"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Location = New System.Drawing.Point(219, 466)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "&Cancel"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(20, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 16)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "From :"
        '
        'cboFrom
        '
        Me.cboFrom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFrom.Location = New System.Drawing.Point(62, 18)
        Me.cboFrom.Name = "cboFrom"
        Me.cboFrom.Size = New System.Drawing.Size(336, 22)
        Me.cboFrom.TabIndex = 1
        '
        'txtCharLeft
        '
        Me.txtCharLeft.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCharLeft.Enabled = False
        Me.txtCharLeft.InputType = myTextBox.enum_InputType.IsString
        Me.txtCharLeft.Location = New System.Drawing.Point(14, 22)
        Me.txtCharLeft.Name = "txtCharLeft"
        Me.txtCharLeft.Size = New System.Drawing.Size(36, 20)
        Me.txtCharLeft.TabIndex = 3
        Me.txtCharLeft.Text = ""
        Me.txtCharLeft.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(52, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(82, 15)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Characters left."
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnInsertBlinking)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtMessage)
        Me.GroupBox1.Controls.Add(Me.txtCharLeft)
        Me.GroupBox1.Controls.Add(Me.txtSMSs)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 260)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(410, 198)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = " Message "
        '
        'btnInsertBlinking
        '
        Me.btnInsertBlinking.Enabled = False
        Me.btnInsertBlinking.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnInsertBlinking.Location = New System.Drawing.Point(248, 22)
        Me.btnInsertBlinking.Name = "btnInsertBlinking"
        Me.btnInsertBlinking.Size = New System.Drawing.Size(150, 20)
        Me.btnInsertBlinking.TabIndex = 8
        Me.btnInsertBlinking.Text = "&Insert Blinking Start / End"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkDirectDisplay)
        Me.GroupBox3.Controls.Add(Me.cboContentType)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 136)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(386, 52)
        Me.GroupBox3.TabIndex = 7
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = " Message setting "
        '
        'chkDirectDisplay
        '
        Me.chkDirectDisplay.Location = New System.Drawing.Point(260, 24)
        Me.chkDirectDisplay.Name = "chkDirectDisplay"
        Me.chkDirectDisplay.Size = New System.Drawing.Size(104, 19)
        Me.chkDirectDisplay.TabIndex = 3
        Me.chkDirectDisplay.Text = "Direct display"
        '
        'cboContentType
        '
        Me.cboContentType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboContentType.Items.AddRange(New Object() {"Normal text message", "Unicode (Chinese text)", "8 Bits Data"})
        Me.cboContentType.Location = New System.Drawing.Point(44, 22)
        Me.cboContentType.Name = "cboContentType"
        Me.cboContentType.Size = New System.Drawing.Size(170, 22)
        Me.cboContentType.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(22, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(18, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "as"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(224, 26)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(26, 16)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "with"
        '
        'txtSMSs
        '
        Me.txtSMSs.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSMSs.Enabled = False
        Me.txtSMSs.InputType = myTextBox.enum_InputType.IsString
        Me.txtSMSs.Location = New System.Drawing.Point(140, 22)
        Me.txtSMSs.Name = "txtSMSs"
        Me.txtSMSs.Size = New System.Drawing.Size(30, 20)
        Me.txtSMSs.TabIndex = 3
        Me.txtSMSs.Text = ""
        Me.txtSMSs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(170, 26)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(44, 15)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "SMS(s)"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.btnTo)
        Me.GroupBox2.Controls.Add(Me.cboFrom)
        Me.GroupBox2.Controls.Add(Me.txtReceivers)
        Me.GroupBox2.Controls.Add(Me.btnRecentlyContact)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(410, 140)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = " Sender / Receivers "
        '
        'btnRecentlyContact
        '
        Me.btnRecentlyContact.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRecentlyContact.Location = New System.Drawing.Point(14, 72)
        Me.btnRecentlyContact.Name = "btnRecentlyContact"
        Me.btnRecentlyContact.Size = New System.Drawing.Size(44, 20)
        Me.btnRecentlyContact.TabIndex = 2
        Me.btnRecentlyContact.Text = "&Rec :"
        '
        'tmRockey
        '
        Me.tmRockey.Enabled = True
        Me.tmRockey.Interval = 10000
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.lstTemplates)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 148)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(410, 106)
        Me.GroupBox4.TabIndex = 4
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = " SMS Templates "
        '
        'lstTemplates
        '
        Me.lstTemplates.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstTemplates.ContextMenu = Me.cmnuTemplate
        Me.lstTemplates.ItemHeight = 14
        Me.lstTemplates.Location = New System.Drawing.Point(12, 18)
        Me.lstTemplates.Name = "lstTemplates"
        Me.lstTemplates.Size = New System.Drawing.Size(386, 72)
        Me.lstTemplates.TabIndex = 0
        '
        'cmnuTemplate
        '
        Me.cmnuTemplate.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cmnuNewTemplate, Me.cmnuEditTemplate, Me.cmnuRemoveTemplate})
        '
        'cmnuNewTemplate
        '
        Me.cmnuNewTemplate.Index = 0
        Me.cmnuNewTemplate.Text = "New Template"
        '
        'cmnuEditTemplate
        '
        Me.cmnuEditTemplate.Index = 1
        Me.cmnuEditTemplate.Text = "Edit Template"
        '
        'cmnuRemoveTemplate
        '
        Me.cmnuRemoveTemplate.Index = 2
        Me.cmnuRemoveTemplate.Text = "Remove Template"
        '
        'frmNewSMS
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(426, 497)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnSend)
        Me.Controls.Add(Me.btnCancel)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNewSMS"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "New SMS"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
