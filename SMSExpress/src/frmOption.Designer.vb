<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOption
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkDelAfterRead As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutoRecvSMSEnable As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtFailReceiver As myTextBox
    Friend WithEvents chkFailReceiver As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtFailSMSMet As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkStartUp As System.Windows.Forms.CheckBox
    Friend WithEvents chkRestartPC As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents rdBtnShiftToSent1 As System.Windows.Forms.RadioButton
    Friend WithEvents rdBtnShiftToSent2 As System.Windows.Forms.RadioButton
    Friend WithEvents txtResendAttempt As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtInterval As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkIncomingSMSNotify As System.Windows.Forms.CheckBox
    Friend WithEvents chkInboxFolder As System.Windows.Forms.CheckBox
    Friend WithEvents txtInbox As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents btnBrowse2 As System.Windows.Forms.Button
    Friend WithEvents txtOutbox As System.Windows.Forms.TextBox
    Friend WithEvents chkEnableOutbox As System.Windows.Forms.CheckBox
    Friend WithEvents txtSoundFile As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowseSoundFile As System.Windows.Forms.Button
    Friend WithEvents chkPlaySound As System.Windows.Forms.CheckBox
    Friend WithEvents ofd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnNewClient As System.Windows.Forms.Button
    Friend WithEvents btnRemoveClient As System.Windows.Forms.Button
    Friend WithEvents btnEditClient As System.Windows.Forms.Button
    Friend WithEvents lstClient As SMS_Express.myListView
    Friend WithEvents grpAbbreviation As System.Windows.Forms.GroupBox
    Friend WithEvents chkAbbreviation As System.Windows.Forms.CheckBox
    Friend WithEvents lstAbbreviation As SMS_Express.myListView
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents cmnuAdd As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuEdit As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuDelete As System.Windows.Forms.MenuItem
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmOption))
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.chkStartUp = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtFailReceiver = New SMS_Express.myTextBox
        Me.chkRestartPC = New System.Windows.Forms.CheckBox
        Me.txtFailSMSMet = New System.Windows.Forms.NumericUpDown
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.chkFailReceiver = New System.Windows.Forms.CheckBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.chkAbbreviation = New System.Windows.Forms.CheckBox
        Me.grpAbbreviation = New System.Windows.Forms.GroupBox
        Me.lstAbbreviation = New SMS_Express.myListView
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.cmnuAdd = New System.Windows.Forms.MenuItem
        Me.cmnuEdit = New System.Windows.Forms.MenuItem
        Me.cmnuDelete = New System.Windows.Forms.MenuItem
        Me.btnBrowse2 = New System.Windows.Forms.Button
        Me.txtOutbox = New System.Windows.Forms.TextBox
        Me.chkEnableOutbox = New System.Windows.Forms.CheckBox
        Me.txtResendAttempt = New System.Windows.Forms.NumericUpDown
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.rdBtnShiftToSent2 = New System.Windows.Forms.RadioButton
        Me.rdBtnShiftToSent1 = New System.Windows.Forms.RadioButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.btnBrowse = New System.Windows.Forms.Button
        Me.txtInbox = New System.Windows.Forms.TextBox
        Me.txtInterval = New System.Windows.Forms.NumericUpDown
        Me.chkDelAfterRead = New System.Windows.Forms.CheckBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.chkAutoRecvSMSEnable = New System.Windows.Forms.CheckBox
        Me.chkIncomingSMSNotify = New System.Windows.Forms.CheckBox
        Me.chkInboxFolder = New System.Windows.Forms.CheckBox
        Me.chkPlaySound = New System.Windows.Forms.CheckBox
        Me.txtSoundFile = New System.Windows.Forms.TextBox
        Me.btnBrowseSoundFile = New System.Windows.Forms.Button
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.btnNewClient = New System.Windows.Forms.Button
        Me.lstClient = New SMS_Express.myListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.btnRemoveClient = New System.Windows.Forms.Button
        Me.btnEditClient = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.ofd = New System.Windows.Forms.OpenFileDialog
        Me.TabControl1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.txtFailSMSMet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.grpAbbreviation.SuspendLayout()
        CType(Me.txtResendAttempt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.txtInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(386, 332)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.GroupBox2)
        Me.TabPage3.Controls.Add(Me.GroupBox1)
        Me.TabPage3.Location = New System.Drawing.Point(4, 23)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(378, 305)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "General"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkStartUp)
        Me.GroupBox2.Location = New System.Drawing.Point(9, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(360, 54)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = " Startup "
        '
        'chkStartUp
        '
        Me.chkStartUp.Location = New System.Drawing.Point(20, 24)
        Me.chkStartUp.Name = "chkStartUp"
        Me.chkStartUp.Size = New System.Drawing.Size(238, 18)
        Me.chkStartUp.TabIndex = 0
        Me.chkStartUp.Text = "Start SMS Gateway when window startup"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtFailReceiver)
        Me.GroupBox1.Controls.Add(Me.chkRestartPC)
        Me.GroupBox1.Controls.Add(Me.txtFailSMSMet)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.chkFailReceiver)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 68)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(360, 102)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = " Failure Notification "
        '
        'txtFailReceiver
        '
        Me.txtFailReceiver.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFailReceiver.InputType = SMS_Express.myTextBox.enum_InputType.IsNumber
        Me.txtFailReceiver.Location = New System.Drawing.Point(142, 68)
        Me.txtFailReceiver.MaxLength = 20
        Me.txtFailReceiver.Name = "txtFailReceiver"
        Me.txtFailReceiver.Size = New System.Drawing.Size(106, 20)
        Me.txtFailReceiver.TabIndex = 5
        Me.txtFailReceiver.Text = ""
        '
        'chkRestartPC
        '
        Me.chkRestartPC.Location = New System.Drawing.Point(18, 48)
        Me.chkRestartPC.Name = "chkRestartPC"
        Me.chkRestartPC.Size = New System.Drawing.Size(140, 16)
        Me.chkRestartPC.TabIndex = 3
        Me.chkRestartPC.Text = "Restart SMS Gateway"
        '
        'txtFailSMSMet
        '
        Me.txtFailSMSMet.Location = New System.Drawing.Point(144, 24)
        Me.txtFailSMSMet.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.txtFailSMSMet.Name = "txtFailSMSMet"
        Me.txtFailSMSMet.Size = New System.Drawing.Size(54, 20)
        Me.txtFailSMSMet.TabIndex = 1
        Me.txtFailSMSMet.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(18, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(126, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "When sending SMS met "
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(200, 26)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(142, 16)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "times of continous failures:"
        '
        'chkFailReceiver
        '
        Me.chkFailReceiver.Location = New System.Drawing.Point(18, 70)
        Me.chkFailReceiver.Name = "chkFailReceiver"
        Me.chkFailReceiver.Size = New System.Drawing.Size(122, 16)
        Me.chkFailReceiver.TabIndex = 4
        Me.chkFailReceiver.Text = "send a message to"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.chkAbbreviation)
        Me.TabPage2.Controls.Add(Me.grpAbbreviation)
        Me.TabPage2.Controls.Add(Me.btnBrowse2)
        Me.TabPage2.Controls.Add(Me.txtOutbox)
        Me.TabPage2.Controls.Add(Me.chkEnableOutbox)
        Me.TabPage2.Controls.Add(Me.txtResendAttempt)
        Me.TabPage2.Controls.Add(Me.GroupBox3)
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Location = New System.Drawing.Point(4, 23)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(378, 305)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "SMS Send"
        '
        'chkAbbreviation
        '
        Me.chkAbbreviation.Location = New System.Drawing.Point(10, 148)
        Me.chkAbbreviation.Name = "chkAbbreviation"
        Me.chkAbbreviation.Size = New System.Drawing.Size(14, 14)
        Me.chkAbbreviation.TabIndex = 7
        '
        'grpAbbreviation
        '
        Me.grpAbbreviation.Controls.Add(Me.lstAbbreviation)
        Me.grpAbbreviation.Enabled = False
        Me.grpAbbreviation.Location = New System.Drawing.Point(11, 148)
        Me.grpAbbreviation.Name = "grpAbbreviation"
        Me.grpAbbreviation.Size = New System.Drawing.Size(356, 148)
        Me.grpAbbreviation.TabIndex = 6
        Me.grpAbbreviation.TabStop = False
        Me.grpAbbreviation.Text = "  Enable Abbreviation "
        '
        'lstAbbreviation
        '
        Me.lstAbbreviation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstAbbreviation.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3, Me.ColumnHeader4})
        Me.lstAbbreviation.ContextMenu = Me.ContextMenu1
        Me.lstAbbreviation.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstAbbreviation.FullRowSelect = True
        Me.lstAbbreviation.Location = New System.Drawing.Point(8, 18)
        Me.lstAbbreviation.Name = "lstAbbreviation"
        Me.lstAbbreviation.Size = New System.Drawing.Size(340, 122)
        Me.lstAbbreviation.TabIndex = 0
        Me.lstAbbreviation.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Original"
        Me.ColumnHeader3.Width = 166
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Abbreviated"
        Me.ColumnHeader4.Width = 93
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cmnuAdd, Me.cmnuEdit, Me.cmnuDelete})
        '
        'cmnuAdd
        '
        Me.cmnuAdd.Index = 0
        Me.cmnuAdd.Text = "Add"
        '
        'cmnuEdit
        '
        Me.cmnuEdit.Index = 1
        Me.cmnuEdit.Text = "Edit"
        '
        'cmnuDelete
        '
        Me.cmnuDelete.Index = 2
        Me.cmnuDelete.Text = "Delete"
        '
        'btnBrowse2
        '
        Me.btnBrowse2.Enabled = False
        Me.btnBrowse2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnBrowse2.Location = New System.Drawing.Point(338, 124)
        Me.btnBrowse2.Name = "btnBrowse2"
        Me.btnBrowse2.Size = New System.Drawing.Size(26, 20)
        Me.btnBrowse2.TabIndex = 5
        Me.btnBrowse2.Text = "..."
        '
        'txtOutbox
        '
        Me.txtOutbox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtOutbox.Enabled = False
        Me.txtOutbox.Location = New System.Drawing.Point(14, 124)
        Me.txtOutbox.Name = "txtOutbox"
        Me.txtOutbox.Size = New System.Drawing.Size(320, 20)
        Me.txtOutbox.TabIndex = 4
        Me.txtOutbox.Text = ""
        '
        'chkEnableOutbox
        '
        Me.chkEnableOutbox.Location = New System.Drawing.Point(14, 106)
        Me.chkEnableOutbox.Name = "chkEnableOutbox"
        Me.chkEnableOutbox.Size = New System.Drawing.Size(348, 16)
        Me.chkEnableOutbox.TabIndex = 3
        Me.chkEnableOutbox.Text = "Get pending SMS Message from outbox folder"
        '
        'txtResendAttempt
        '
        Me.txtResendAttempt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtResendAttempt.Location = New System.Drawing.Point(100, 6)
        Me.txtResendAttempt.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.txtResendAttempt.Name = "txtResendAttempt"
        Me.txtResendAttempt.Size = New System.Drawing.Size(62, 20)
        Me.txtResendAttempt.TabIndex = 1
        Me.txtResendAttempt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.rdBtnShiftToSent2)
        Me.GroupBox3.Controls.Add(Me.rdBtnShiftToSent1)
        Me.GroupBox3.Location = New System.Drawing.Point(11, 28)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(356, 72)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = " After sent successfully "
        '
        'rdBtnShiftToSent2
        '
        Me.rdBtnShiftToSent2.Location = New System.Drawing.Point(14, 44)
        Me.rdBtnShiftToSent2.Name = "rdBtnShiftToSent2"
        Me.rdBtnShiftToSent2.Size = New System.Drawing.Size(148, 16)
        Me.rdBtnShiftToSent2.TabIndex = 1
        Me.rdBtnShiftToSent2.Text = "Remove the message."
        '
        'rdBtnShiftToSent1
        '
        Me.rdBtnShiftToSent1.Location = New System.Drawing.Point(14, 24)
        Me.rdBtnShiftToSent1.Name = "rdBtnShiftToSent1"
        Me.rdBtnShiftToSent1.Size = New System.Drawing.Size(148, 14)
        Me.rdBtnShiftToSent1.TabIndex = 0
        Me.rdBtnShiftToSent1.Text = "Shift to sent folder."
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 16)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Resend attempt :"
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.btnBrowse)
        Me.TabPage1.Controls.Add(Me.txtInbox)
        Me.TabPage1.Controls.Add(Me.txtInterval)
        Me.TabPage1.Controls.Add(Me.chkDelAfterRead)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.chkAutoRecvSMSEnable)
        Me.TabPage1.Controls.Add(Me.chkIncomingSMSNotify)
        Me.TabPage1.Controls.Add(Me.chkInboxFolder)
        Me.TabPage1.Controls.Add(Me.chkPlaySound)
        Me.TabPage1.Controls.Add(Me.txtSoundFile)
        Me.TabPage1.Controls.Add(Me.btnBrowseSoundFile)
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(378, 305)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "SMS Receive"
        '
        'btnBrowse
        '
        Me.btnBrowse.Enabled = False
        Me.btnBrowse.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnBrowse.Location = New System.Drawing.Point(338, 148)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(26, 20)
        Me.btnBrowse.TabIndex = 10
        Me.btnBrowse.Text = "..."
        '
        'txtInbox
        '
        Me.txtInbox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtInbox.Enabled = False
        Me.txtInbox.Location = New System.Drawing.Point(14, 148)
        Me.txtInbox.Name = "txtInbox"
        Me.txtInbox.Size = New System.Drawing.Size(320, 20)
        Me.txtInbox.TabIndex = 9
        Me.txtInbox.Text = ""
        '
        'txtInterval
        '
        Me.txtInterval.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtInterval.Location = New System.Drawing.Point(188, 10)
        Me.txtInterval.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.txtInterval.Name = "txtInterval"
        Me.txtInterval.Size = New System.Drawing.Size(50, 20)
        Me.txtInterval.TabIndex = 1
        Me.txtInterval.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chkDelAfterRead
        '
        Me.chkDelAfterRead.Location = New System.Drawing.Point(14, 36)
        Me.chkDelAfterRead.Name = "chkDelAfterRead"
        Me.chkDelAfterRead.Size = New System.Drawing.Size(250, 16)
        Me.chkDelAfterRead.TabIndex = 3
        Me.chkDelAfterRead.Text = "Delete message after read from GSM device"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(240, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "second(s)."
        '
        'chkAutoRecvSMSEnable
        '
        Me.chkAutoRecvSMSEnable.Location = New System.Drawing.Point(14, 12)
        Me.chkAutoRecvSMSEnable.Name = "chkAutoRecvSMSEnable"
        Me.chkAutoRecvSMSEnable.Size = New System.Drawing.Size(178, 16)
        Me.chkAutoRecvSMSEnable.TabIndex = 0
        Me.chkAutoRecvSMSEnable.Text = "Check for incoming SMS every"
        '
        'chkIncomingSMSNotify
        '
        Me.chkIncomingSMSNotify.Location = New System.Drawing.Point(14, 60)
        Me.chkIncomingSMSNotify.Name = "chkIncomingSMSNotify"
        Me.chkIncomingSMSNotify.Size = New System.Drawing.Size(250, 16)
        Me.chkIncomingSMSNotify.TabIndex = 4
        Me.chkIncomingSMSNotify.Text = "Notify me when the application is minimized"
        '
        'chkInboxFolder
        '
        Me.chkInboxFolder.Location = New System.Drawing.Point(14, 130)
        Me.chkInboxFolder.Name = "chkInboxFolder"
        Me.chkInboxFolder.Size = New System.Drawing.Size(348, 16)
        Me.chkInboxFolder.TabIndex = 8
        Me.chkInboxFolder.Text = "Create text file for every incoming SMS and save under folder..."
        '
        'chkPlaySound
        '
        Me.chkPlaySound.Location = New System.Drawing.Point(14, 84)
        Me.chkPlaySound.Name = "chkPlaySound"
        Me.chkPlaySound.Size = New System.Drawing.Size(250, 16)
        Me.chkPlaySound.TabIndex = 5
        Me.chkPlaySound.Text = "Play sound for any incoming SMS"
        '
        'txtSoundFile
        '
        Me.txtSoundFile.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSoundFile.Enabled = False
        Me.txtSoundFile.Location = New System.Drawing.Point(14, 102)
        Me.txtSoundFile.Name = "txtSoundFile"
        Me.txtSoundFile.Size = New System.Drawing.Size(320, 20)
        Me.txtSoundFile.TabIndex = 6
        Me.txtSoundFile.Text = ""
        '
        'btnBrowseSoundFile
        '
        Me.btnBrowseSoundFile.Enabled = False
        Me.btnBrowseSoundFile.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnBrowseSoundFile.Location = New System.Drawing.Point(338, 102)
        Me.btnBrowseSoundFile.Name = "btnBrowseSoundFile"
        Me.btnBrowseSoundFile.Size = New System.Drawing.Size(26, 20)
        Me.btnBrowseSoundFile.TabIndex = 7
        Me.btnBrowseSoundFile.Text = "..."
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.btnNewClient)
        Me.TabPage4.Controls.Add(Me.lstClient)
        Me.TabPage4.Controls.Add(Me.btnRemoveClient)
        Me.TabPage4.Controls.Add(Me.btnEditClient)
        Me.TabPage4.Location = New System.Drawing.Point(4, 23)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(378, 305)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Client Matching"
        '
        'btnNewClient
        '
        Me.btnNewClient.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnNewClient.Location = New System.Drawing.Point(66, 273)
        Me.btnNewClient.Name = "btnNewClient"
        Me.btnNewClient.TabIndex = 1
        Me.btnNewClient.Text = "&New"
        '
        'lstClient
        '
        Me.lstClient.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstClient.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.lstClient.FullRowSelect = True
        Me.lstClient.Location = New System.Drawing.Point(8, 8)
        Me.lstClient.Name = "lstClient"
        Me.lstClient.Size = New System.Drawing.Size(362, 258)
        Me.lstClient.TabIndex = 0
        Me.lstClient.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Client Name"
        Me.ColumnHeader1.Width = 188
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Client IP"
        Me.ColumnHeader2.Width = 142
        '
        'btnRemoveClient
        '
        Me.btnRemoveClient.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnRemoveClient.Location = New System.Drawing.Point(238, 273)
        Me.btnRemoveClient.Name = "btnRemoveClient"
        Me.btnRemoveClient.TabIndex = 3
        Me.btnRemoveClient.Text = "&Remove"
        '
        'btnEditClient
        '
        Me.btnEditClient.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnEditClient.Location = New System.Drawing.Point(152, 273)
        Me.btnEditClient.Name = "btnEditClient"
        Me.btnEditClient.TabIndex = 2
        Me.btnEditClient.Text = "&Edit"
        '
        'btnSave
        '
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSave.Location = New System.Drawing.Point(113, 340)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.TabIndex = 0
        Me.btnSave.Text = "&Save"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCancel.Location = New System.Drawing.Point(199, 340)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "&Cancel"
        '
        'frmOption
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(386, 371)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnCancel)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOption"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.txtFailSMSMet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.grpAbbreviation.ResumeLayout(False)
        CType(Me.txtResendAttempt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.txtInterval, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
