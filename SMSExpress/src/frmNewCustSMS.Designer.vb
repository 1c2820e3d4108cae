<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNewCustSMS
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim ListViewItem6 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("[Date:MM/dd/yyyy hh:mm:ss]")
        Me.txtMessage = New SMS_Express.myTextBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.cboFrom = New System.Windows.Forms.ComboBox
        Me.txtCharLeft = New SMS_Express.myTextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnInsertBlinking = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.chkDirectDisplay = New System.Windows.Forms.CheckBox
        Me.cboContentType = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtSMSs = New SMS_Express.myTextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.tmRockey = New System.Windows.Forms.Timer(Me.components)
        Me.btnPreview = New System.Windows.Forms.Button
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.lstVariables = New SMS_Express.myListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.lstPreview = New SMS_Express.myListView
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.cmnuSendSMS = New System.Windows.Forms.MenuItem
        Me.btnSendAll = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtMessage
        '
        Me.txtMessage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMessage.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMessage.InputType = SMS_Express.myTextBox.enum_InputType.IsString
        Me.txtMessage.Location = New System.Drawing.Point(12, 46)
        Me.txtMessage.Multiline = True
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMessage.Size = New System.Drawing.Size(386, 84)
        Me.txtMessage.TabIndex = 5
        Me.txtMessage.Text = ""
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCancel.Location = New System.Drawing.Point(396, 246)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(152, 23)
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
        Me.txtCharLeft.InputType = SMS_Express.myTextBox.enum_InputType.IsString
        Me.txtCharLeft.Location = New System.Drawing.Point(14, 22)
        Me.txtCharLeft.Name = "txtCharLeft"
        Me.txtCharLeft.Size = New System.Drawing.Size(36, 20)
        Me.txtCharLeft.TabIndex = 0
        Me.txtCharLeft.Text = ""
        Me.txtCharLeft.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(52, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(82, 15)
        Me.Label3.TabIndex = 1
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
        Me.GroupBox1.Location = New System.Drawing.Point(8, 60)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(410, 198)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = " Message "
        '
        'btnInsertBlinking
        '
        Me.btnInsertBlinking.Enabled = False
        Me.btnInsertBlinking.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnInsertBlinking.Location = New System.Drawing.Point(248, 22)
        Me.btnInsertBlinking.Name = "btnInsertBlinking"
        Me.btnInsertBlinking.Size = New System.Drawing.Size(150, 20)
        Me.btnInsertBlinking.TabIndex = 4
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
        Me.GroupBox3.TabIndex = 6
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
        Me.ToolTip1.SetToolTip(Me.chkDirectDisplay, "Direct display on mobile phone instead of showing 1 message received")
        '
        'cboContentType
        '
        Me.cboContentType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboContentType.Items.AddRange(New Object() {"Normal text message", "Unicode (Chinese text)"})
        Me.cboContentType.Location = New System.Drawing.Point(44, 22)
        Me.cboContentType.Name = "cboContentType"
        Me.cboContentType.Size = New System.Drawing.Size(170, 22)
        Me.cboContentType.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.cboContentType, "SMS Content Type")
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
        Me.txtSMSs.InputType = SMS_Express.myTextBox.enum_InputType.IsString
        Me.txtSMSs.Location = New System.Drawing.Point(140, 22)
        Me.txtSMSs.Name = "txtSMSs"
        Me.txtSMSs.Size = New System.Drawing.Size(30, 20)
        Me.txtSMSs.TabIndex = 2
        Me.txtSMSs.Text = ""
        Me.txtSMSs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(170, 26)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(44, 15)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "SMS(s)"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.cboFrom)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(410, 50)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = " Sender "
        '
        'tmRockey
        '
        Me.tmRockey.Enabled = True
        Me.tmRockey.Interval = 10000
        '
        'btnPreview
        '
        Me.btnPreview.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnPreview.Location = New System.Drawing.Point(66, 246)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(152, 23)
        Me.btnPreview.TabIndex = 1
        Me.btnPreview.Text = "&Load Customise SMS"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.lstVariables)
        Me.GroupBox5.Location = New System.Drawing.Point(426, 4)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(196, 254)
        Me.GroupBox5.TabIndex = 2
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = " Variables "
        '
        'lstVariables
        '
        Me.lstVariables.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstVariables.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lstVariables.DataSource = Nothing
        Me.lstVariables.FullRowSelect = True
        Me.lstVariables.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstVariables.ItemDragDropEffect = System.Windows.Forms.DragDropEffects.Move
        Me.lstVariables.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem6})
        Me.lstVariables.Location = New System.Drawing.Point(10, 18)
        Me.lstVariables.Name = "lstVariables"
        Me.lstVariables.Size = New System.Drawing.Size(178, 226)
        Me.lstVariables.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.lstVariables, "Double click me to add variable into your SMS")
        Me.lstVariables.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Variables"
        Me.ColumnHeader1.Width = 157
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.lstPreview)
        Me.GroupBox6.Controls.Add(Me.btnPreview)
        Me.GroupBox6.Controls.Add(Me.btnCancel)
        Me.GroupBox6.Controls.Add(Me.btnSendAll)
        Me.GroupBox6.Location = New System.Drawing.Point(8, 264)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(614, 278)
        Me.GroupBox6.TabIndex = 3
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = " Preview SMS Message "
        '
        'lstPreview
        '
        Me.lstPreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstPreview.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2, Me.ColumnHeader4, Me.ColumnHeader3})
        Me.lstPreview.ContextMenu = Me.ContextMenu1
        Me.lstPreview.DataSource = Nothing
        Me.lstPreview.FullRowSelect = True
        Me.lstPreview.ItemDragDropEffect = System.Windows.Forms.DragDropEffects.Move
        Me.lstPreview.Location = New System.Drawing.Point(10, 18)
        Me.lstPreview.Name = "lstPreview"
        Me.lstPreview.Size = New System.Drawing.Size(596, 221)
        Me.lstPreview.TabIndex = 0
        Me.lstPreview.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Receiver"
        Me.ColumnHeader2.Width = 116
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "SMS"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader4.Width = 35
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Message"
        Me.ColumnHeader3.Width = 425
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cmnuSendSMS})
        '
        'cmnuSendSMS
        '
        Me.cmnuSendSMS.Index = 0
        Me.cmnuSendSMS.Text = "Send Selected SMS"
        '
        'btnSendAll
        '
        Me.btnSendAll.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSendAll.Location = New System.Drawing.Point(231, 246)
        Me.btnSendAll.Name = "btnSendAll"
        Me.btnSendAll.Size = New System.Drawing.Size(152, 23)
        Me.btnSendAll.TabIndex = 2
        Me.btnSendAll.Text = "Send &All above SMS"
        '
        'frmNewCustSMS
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(630, 549)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNewCustSMS"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "New Customise SMS"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

    Friend WithEvents txtMessage As SMS_Express.myTextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboFrom As System.Windows.Forms.ComboBox
    Friend WithEvents txtCharLeft As SMS_Express.myTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents chkDirectDisplay As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboContentType As System.Windows.Forms.ComboBox
    Friend WithEvents txtSMSs As SMS_Express.myTextBox
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnInsertBlinking As System.Windows.Forms.Button
    Friend WithEvents lstPreview As SMS_Express.myListView
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lstVariables As SMS_Express.myListView
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents lstTemplates As System.Windows.Forms.ListBox
    Friend WithEvents cmnuSendSMS As System.Windows.Forms.MenuItem
    Friend WithEvents btnSendAll As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents tmRockey As System.Windows.Forms.Timer
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Private components As System.ComponentModel.IContainer
End Class
