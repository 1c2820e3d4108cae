Partial Class frmGSMSetting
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtServiceName As myTextBox
    Friend WithEvents txtSMSCNumber As myTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lstServices As myListView
    Friend WithEvents colServiceName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSMSCNumber As System.Windows.Forms.ColumnHeader
    Friend WithEvents colTelcoPrefix As System.Windows.Forms.ColumnHeader
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lstComPort As myListView
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colCOMPort As System.Windows.Forms.ColumnHeader
    Friend WithEvents colService As System.Windows.Forms.ColumnHeader
    Friend WithEvents cboCOMPort As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cboServices As System.Windows.Forms.ComboBox
    Friend WithEvents txtName As myTextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents colSimCardNo As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnServiceAdd As System.Windows.Forms.Button
    Friend WithEvents btnServiceDelete As System.Windows.Forms.Button
    Friend WithEvents btnCOMAdd As System.Windows.Forms.Button
    Friend WithEvents btnCOMDelete As System.Windows.Forms.Button
    Friend WithEvents btnServiceNew As System.Windows.Forms.Button
    Friend WithEvents btnCOMNew As System.Windows.Forms.Button
    Friend WithEvents txtSimCardNo As myTextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cboBaudRate As System.Windows.Forms.ComboBox
    Friend WithEvents cboDataBits As System.Windows.Forms.ComboBox
    Friend WithEvents cboTelcoPrefix As System.Windows.Forms.ComboBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnCOMPortInitSave As System.Windows.Forms.Button
    Friend WithEvents cboCOMPortInit As System.Windows.Forms.ComboBox
    Friend WithEvents txtInitString As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cboConnType As System.Windows.Forms.ComboBox
    Friend WithEvents btnBrowseSMSC As System.Windows.Forms.Button
    Friend WithEvents btnTestConnection As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmGSMSetting))
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnBrowseSMSC = New System.Windows.Forms.Button
        Me.cboTelcoPrefix = New System.Windows.Forms.ComboBox
        Me.btnServiceAdd = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtSMSCNumber = New SMS_Express.myTextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtServiceName = New SMS_Express.myTextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.btnServiceDelete = New System.Windows.Forms.Button
        Me.btnServiceNew = New System.Windows.Forms.Button
        Me.lstServices = New SMS_Express.myListView
        Me.colServiceName = New System.Windows.Forms.ColumnHeader
        Me.colSMSCNumber = New System.Windows.Forms.ColumnHeader
        Me.colTelcoPrefix = New System.Windows.Forms.ColumnHeader
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.btnTestConnection = New System.Windows.Forms.Button
        Me.txtName = New SMS_Express.myTextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.cboCOMPort = New System.Windows.Forms.ComboBox
        Me.btnCOMAdd = New System.Windows.Forms.Button
        Me.txtSimCardNo = New SMS_Express.myTextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.btnCOMDelete = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.cboServices = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.btnCOMNew = New System.Windows.Forms.Button
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.cboBaudRate = New System.Windows.Forms.ComboBox
        Me.cboDataBits = New System.Windows.Forms.ComboBox
        Me.cboConnType = New System.Windows.Forms.ComboBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.lstComPort = New SMS_Express.myListView
        Me.colName = New System.Windows.Forms.ColumnHeader
        Me.colCOMPort = New System.Windows.Forms.ColumnHeader
        Me.colService = New System.Windows.Forms.ColumnHeader
        Me.colSimCardNo = New System.Windows.Forms.ColumnHeader
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.cboCOMPortInit = New System.Windows.Forms.ComboBox
        Me.btnCOMPortInitSave = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.txtInitString = New System.Windows.Forms.TextBox
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(392, 365)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.lstServices)
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(384, 338)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Services"
        Me.TabPage1.ToolTipText = "Telco services setting"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnBrowseSMSC)
        Me.GroupBox1.Controls.Add(Me.cboTelcoPrefix)
        Me.GroupBox1.Controls.Add(Me.btnServiceAdd)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtSMSCNumber)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txtServiceName)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.btnServiceDelete)
        Me.GroupBox1.Controls.Add(Me.btnServiceNew)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(366, 194)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = " Services settings "
        '
        'btnBrowseSMSC
        '
        Me.btnBrowseSMSC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBrowseSMSC.Location = New System.Drawing.Point(318, 68)
        Me.btnBrowseSMSC.Name = "btnBrowseSMSC"
        Me.btnBrowseSMSC.Size = New System.Drawing.Size(26, 20)
        Me.btnBrowseSMSC.TabIndex = 12
        Me.btnBrowseSMSC.Text = "..."
        '
        'cboTelcoPrefix
        '
        Me.cboTelcoPrefix.Items.AddRange(New Object() {"[All]"})
        Me.cboTelcoPrefix.Location = New System.Drawing.Point(126, 112)
        Me.cboTelcoPrefix.Name = "cboTelcoPrefix"
        Me.cboTelcoPrefix.Size = New System.Drawing.Size(186, 22)
        Me.cboTelcoPrefix.TabIndex = 7
        '
        'btnServiceAdd
        '
        Me.btnServiceAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnServiceAdd.Location = New System.Drawing.Point(149, 162)
        Me.btnServiceAdd.Name = "btnServiceAdd"
        Me.btnServiceAdd.Size = New System.Drawing.Size(68, 22)
        Me.btnServiceAdd.TabIndex = 10
        Me.btnServiceAdd.Text = "&Add"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(54, 114)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 16)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Telco Prefix :"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(40, 70)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(86, 16)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "SMSC Number :"
        '
        'txtSMSCNumber
        '
        Me.txtSMSCNumber.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSMSCNumber.InputType = SMS_Express.myTextBox.enum_InputType.IsString
        Me.txtSMSCNumber.Location = New System.Drawing.Point(126, 68)
        Me.txtSMSCNumber.Name = "txtSMSCNumber"
        Me.txtSMSCNumber.Size = New System.Drawing.Size(186, 20)
        Me.txtSMSCNumber.TabIndex = 4
        Me.txtSMSCNumber.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(46, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Service name :"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(126, 132)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(142, 14)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "eg: 6012,6013,6016,6017,6019"
        '
        'txtServiceName
        '
        Me.txtServiceName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtServiceName.InputType = SMS_Express.myTextBox.enum_InputType.IsString
        Me.txtServiceName.Location = New System.Drawing.Point(126, 26)
        Me.txtServiceName.Name = "txtServiceName"
        Me.txtServiceName.Size = New System.Drawing.Size(186, 20)
        Me.txtServiceName.TabIndex = 1
        Me.txtServiceName.Text = ""
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(126, 88)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 14)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "eg: +60120000015"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(126, 44)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(136, 14)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "eg: My Mobile Operator"
        '
        'btnServiceDelete
        '
        Me.btnServiceDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnServiceDelete.Location = New System.Drawing.Point(227, 162)
        Me.btnServiceDelete.Name = "btnServiceDelete"
        Me.btnServiceDelete.Size = New System.Drawing.Size(68, 22)
        Me.btnServiceDelete.TabIndex = 11
        Me.btnServiceDelete.Text = "&Delete"
        '
        'btnServiceNew
        '
        Me.btnServiceNew.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnServiceNew.Location = New System.Drawing.Point(71, 162)
        Me.btnServiceNew.Name = "btnServiceNew"
        Me.btnServiceNew.Size = New System.Drawing.Size(68, 22)
        Me.btnServiceNew.TabIndex = 9
        Me.btnServiceNew.Text = "&New"
        '
        'lstServices
        '
        Me.lstServices.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstServices.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colServiceName, Me.colSMSCNumber, Me.colTelcoPrefix})
        Me.lstServices.DataSource = Nothing
        Me.lstServices.FullRowSelect = True
        Me.lstServices.HideSelection = False
        Me.lstServices.ItemDragDropEffect = System.Windows.Forms.DragDropEffects.Move
        Me.lstServices.Location = New System.Drawing.Point(9, 208)
        Me.lstServices.MultiSelect = False
        Me.lstServices.Name = "lstServices"
        Me.lstServices.Size = New System.Drawing.Size(367, 122)
        Me.lstServices.TabIndex = 1
        Me.lstServices.View = System.Windows.Forms.View.Details
        '
        'colServiceName
        '
        Me.colServiceName.Text = "Service Name"
        Me.colServiceName.Width = 100
        '
        'colSMSCNumber
        '
        Me.colSMSCNumber.Text = "SMSC"
        Me.colSMSCNumber.Width = 100
        '
        'colTelcoPrefix
        '
        Me.colTelcoPrefix.Text = "Telco Prefix"
        Me.colTelcoPrefix.Width = 100
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Controls.Add(Me.lstComPort)
        Me.TabPage2.Location = New System.Drawing.Point(4, 23)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(384, 338)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "COM Port"
        Me.TabPage2.ToolTipText = "GSM Device COM Port setting"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnTestConnection)
        Me.GroupBox2.Controls.Add(Me.txtName)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.cboCOMPort)
        Me.GroupBox2.Controls.Add(Me.btnCOMAdd)
        Me.GroupBox2.Controls.Add(Me.txtSimCardNo)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.btnCOMDelete)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.cboServices)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.btnCOMNew)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.cboBaudRate)
        Me.GroupBox2.Controls.Add(Me.cboDataBits)
        Me.GroupBox2.Controls.Add(Me.cboConnType)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Location = New System.Drawing.Point(10, 8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(366, 194)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = " COM Port settings "
        '
        'btnTestConnection
        '
        Me.btnTestConnection.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTestConnection.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTestConnection.Location = New System.Drawing.Point(268, 158)
        Me.btnTestConnection.Name = "btnTestConnection"
        Me.btnTestConnection.Size = New System.Drawing.Size(82, 22)
        Me.btnTestConnection.TabIndex = 21
        Me.btnTestConnection.Text = "Test Device"
        '
        'txtName
        '
        Me.txtName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtName.InputType = SMS_Express.myTextBox.enum_InputType.IsString
        Me.txtName.Location = New System.Drawing.Point(76, 20)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(186, 20)
        Me.txtName.TabIndex = 1
        Me.txtName.Text = ""
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(34, 22)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(42, 16)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Name :"
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(76, 40)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(142, 14)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "eg: Ericsson T68"
        '
        'cboCOMPort
        '
        Me.cboCOMPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCOMPort.Font = New System.Drawing.Font("Arial", 7.0!)
        Me.cboCOMPort.Items.AddRange(New Object() {"COM 1", "COM 2", "COM 3", "COM 4", "COM 5", "COM 6", "COM 7", "COM 8", "COM 9", "COM 10", "COM 11", "COM 12"})
        Me.cboCOMPort.Location = New System.Drawing.Point(76, 86)
        Me.cboCOMPort.Name = "cboCOMPort"
        Me.cboCOMPort.Size = New System.Drawing.Size(104, 20)
        Me.cboCOMPort.TabIndex = 8
        '
        'btnCOMAdd
        '
        Me.btnCOMAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCOMAdd.Location = New System.Drawing.Point(95, 158)
        Me.btnCOMAdd.Name = "btnCOMAdd"
        Me.btnCOMAdd.Size = New System.Drawing.Size(68, 22)
        Me.btnCOMAdd.TabIndex = 17
        Me.btnCOMAdd.Text = "&Add"
        '
        'txtSimCardNo
        '
        Me.txtSimCardNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSimCardNo.InputType = SMS_Express.myTextBox.enum_InputType.IsString
        Me.txtSimCardNo.Location = New System.Drawing.Point(246, 112)
        Me.txtSimCardNo.Name = "txtSimCardNo"
        Me.txtSimCardNo.Size = New System.Drawing.Size(104, 20)
        Me.txtSimCardNo.TabIndex = 14
        Me.txtSimCardNo.Text = ""
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(246, 132)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(96, 14)
        Me.Label11.TabIndex = 15
        Me.Label11.Text = "eg: 60121234567"
        '
        'btnCOMDelete
        '
        Me.btnCOMDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCOMDelete.Location = New System.Drawing.Point(173, 158)
        Me.btnCOMDelete.Name = "btnCOMDelete"
        Me.btnCOMDelete.Size = New System.Drawing.Size(68, 22)
        Me.btnCOMDelete.TabIndex = 18
        Me.btnCOMDelete.Text = "&Delete"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(14, 88)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(62, 16)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "COM Port :"
        '
        'cboServices
        '
        Me.cboServices.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboServices.Font = New System.Drawing.Font("Arial", 7.0!)
        Me.cboServices.Location = New System.Drawing.Point(246, 60)
        Me.cboServices.Name = "cboServices"
        Me.cboServices.Size = New System.Drawing.Size(104, 20)
        Me.cboServices.TabIndex = 6
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(196, 62)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(48, 16)
        Me.Label12.TabIndex = 5
        Me.Label12.Text = "Service :"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(190, 114)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(58, 16)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Phone No:"
        '
        'btnCOMNew
        '
        Me.btnCOMNew.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCOMNew.Location = New System.Drawing.Point(17, 158)
        Me.btnCOMNew.Name = "btnCOMNew"
        Me.btnCOMNew.Size = New System.Drawing.Size(68, 22)
        Me.btnCOMNew.TabIndex = 16
        Me.btnCOMNew.Text = "&New"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(190, 88)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(56, 16)
        Me.Label13.TabIndex = 9
        Me.Label13.Text = "Baud rate:"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(22, 114)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(54, 16)
        Me.Label14.TabIndex = 11
        Me.Label14.Text = "Data bits:"
        '
        'cboBaudRate
        '
        Me.cboBaudRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaudRate.Font = New System.Drawing.Font("Arial", 7.0!)
        Me.cboBaudRate.Items.AddRange(New Object() {"75", "110", "134", "150", "300", "600", "1200", "1800", "2400", "4800", "7200", "9600", "14400", "19200", "38400", "57600", "115200", "128000"})
        Me.cboBaudRate.Location = New System.Drawing.Point(246, 86)
        Me.cboBaudRate.Name = "cboBaudRate"
        Me.cboBaudRate.Size = New System.Drawing.Size(104, 20)
        Me.cboBaudRate.TabIndex = 10
        '
        'cboDataBits
        '
        Me.cboDataBits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDataBits.Font = New System.Drawing.Font("Arial", 7.0!)
        Me.cboDataBits.Items.AddRange(New Object() {"4", "5", "6", "7", "8"})
        Me.cboDataBits.Location = New System.Drawing.Point(76, 112)
        Me.cboDataBits.Name = "cboDataBits"
        Me.cboDataBits.Size = New System.Drawing.Size(104, 20)
        Me.cboDataBits.TabIndex = 12
        '
        'cboConnType
        '
        Me.cboConnType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboConnType.Font = New System.Drawing.Font("Arial", 7.0!)
        Me.cboConnType.Items.AddRange(New Object() {"Normal", "IrDA", "DLR3", "FBUS"})
        Me.cboConnType.Location = New System.Drawing.Point(76, 60)
        Me.cboConnType.Name = "cboConnType"
        Me.cboConnType.Size = New System.Drawing.Size(104, 20)
        Me.cboConnType.TabIndex = 4
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(14, 62)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(66, 16)
        Me.Label15.TabIndex = 3
        Me.Label15.Text = "Conn Type:"
        '
        'lstComPort
        '
        Me.lstComPort.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstComPort.CheckBoxes = True
        Me.lstComPort.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colName, Me.colCOMPort, Me.colService, Me.colSimCardNo})
        Me.lstComPort.DataSource = Nothing
        Me.lstComPort.FullRowSelect = True
        Me.lstComPort.HideSelection = False
        Me.lstComPort.ItemDragDropEffect = System.Windows.Forms.DragDropEffects.Move
        Me.lstComPort.Location = New System.Drawing.Point(9, 208)
        Me.lstComPort.MultiSelect = False
        Me.lstComPort.Name = "lstComPort"
        Me.lstComPort.Size = New System.Drawing.Size(367, 122)
        Me.lstComPort.TabIndex = 1
        Me.lstComPort.View = System.Windows.Forms.View.Details
        '
        'colName
        '
        Me.colName.Text = "Name"
        Me.colName.Width = 113
        '
        'colCOMPort
        '
        Me.colCOMPort.Text = "COM Port"
        '
        'colService
        '
        Me.colService.Text = "Services"
        Me.colService.Width = 77
        '
        'colSimCardNo
        '
        Me.colSimCardNo.Text = "SimCard No"
        Me.colSimCardNo.Width = 90
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.GroupBox4)
        Me.TabPage3.Controls.Add(Me.btnCOMPortInitSave)
        Me.TabPage3.Controls.Add(Me.GroupBox3)
        Me.TabPage3.Location = New System.Drawing.Point(4, 23)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(384, 338)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Device Init String"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.cboCOMPortInit)
        Me.GroupBox4.Location = New System.Drawing.Point(10, 160)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(366, 56)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = " COM Port "
        '
        'cboCOMPortInit
        '
        Me.cboCOMPortInit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCOMPortInit.Location = New System.Drawing.Point(10, 22)
        Me.cboCOMPortInit.Name = "cboCOMPortInit"
        Me.cboCOMPortInit.Size = New System.Drawing.Size(348, 22)
        Me.cboCOMPortInit.TabIndex = 0
        '
        'btnCOMPortInitSave
        '
        Me.btnCOMPortInitSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCOMPortInitSave.Location = New System.Drawing.Point(155, 226)
        Me.btnCOMPortInitSave.Name = "btnCOMPortInitSave"
        Me.btnCOMPortInitSave.TabIndex = 2
        Me.btnCOMPortInitSave.Text = "&Save"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtInitString)
        Me.GroupBox3.Location = New System.Drawing.Point(10, 8)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(366, 144)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = " Device Init String "
        '
        'txtInitString
        '
        Me.txtInitString.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtInitString.Location = New System.Drawing.Point(10, 16)
        Me.txtInitString.Multiline = True
        Me.txtInitString.Name = "txtInitString"
        Me.txtInitString.Size = New System.Drawing.Size(348, 120)
        Me.txtInitString.TabIndex = 0
        Me.txtInitString.Text = ""
        '
        'frmGSMSetting
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(392, 365)
        Me.Controls.Add(Me.TabControl1)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGSMSetting"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "GSM Device setting"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
