<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNewContact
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

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents btnNext1 As System.Windows.Forms.Button
    Friend WithEvents btnNext2 As System.Windows.Forms.Button
    Friend WithEvents btnNext3 As System.Windows.Forms.Button
    Friend WithEvents btnNext4 As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtFirstName As SMS_Express.myTextBox
    Friend WithEvents txtLastName As SMS_Express.myTextBox
    Friend WithEvents txtQuickName As SMS_Express.myTextBox
    Friend WithEvents txtCompanyName As SMS_Express.myTextBox
    Friend WithEvents txtPersonalP As SMS_Express.myTextBox
    Friend WithEvents txtWorkP As SMS_Express.myTextBox
    Friend WithEvents txtMobileP As SMS_Express.myTextBox
    Friend WithEvents txtPagerP As SMS_Express.myTextBox
    Friend WithEvents txtFaxP As SMS_Express.myTextBox
    Friend WithEvents txtOtherP As SMS_Express.myTextBox
    Friend WithEvents txtPersonalEmail As SMS_Express.myTextBox
    Friend WithEvents txtWorkEmail As SMS_Express.myTextBox
    Friend WithEvents txtOtherEmail As SMS_Express.myTextBox
    Friend WithEvents txtWebsite As SMS_Express.myTextBox
    Friend WithEvents txtStreet As SMS_Express.myTextBox
    Friend WithEvents txtCity As SMS_Express.myTextBox
    Friend WithEvents txtState As SMS_Express.myTextBox
    Friend WithEvents txtZipCode As SMS_Express.myTextBox
    Friend WithEvents txtCountry As SMS_Express.myTextBox
    Friend WithEvents txtDOBYear As SMS_Express.myTextBox
    Friend WithEvents cboDOBMonth As System.Windows.Forms.ComboBox
    Friend WithEvents txtNote As SMS_Express.myTextBox
    Friend WithEvents cboDOBDay As System.Windows.Forms.ComboBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txtPoints As System.Windows.Forms.NumericUpDown

    'This call is required by the Windows Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmNewContact))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtFirstName = New SMS_Express.myTextBox
        Me.txtLastName = New SMS_Express.myTextBox
        Me.txtQuickName = New SMS_Express.myTextBox
        Me.txtCompanyName = New SMS_Express.myTextBox
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.btnNext1 = New System.Windows.Forms.Button
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Label23 = New System.Windows.Forms.Label
        Me.btnNext3 = New System.Windows.Forms.Button
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtPersonalEmail = New SMS_Express.myTextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtWorkEmail = New SMS_Express.myTextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtOtherEmail = New SMS_Express.myTextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtWebsite = New SMS_Express.myTextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.btnNext4 = New System.Windows.Forms.Button
        Me.Label15 = New System.Windows.Forms.Label
        Me.txtStreet = New SMS_Express.myTextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.txtCity = New SMS_Express.myTextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.txtState = New SMS_Express.myTextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.txtZipCode = New SMS_Express.myTextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.txtCountry = New SMS_Express.myTextBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Label25 = New System.Windows.Forms.Label
        Me.btnNext2 = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtPersonalP = New SMS_Express.myTextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtWorkP = New SMS_Express.myTextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtMobileP = New SMS_Express.myTextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtPagerP = New SMS_Express.myTextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtFaxP = New SMS_Express.myTextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtOtherP = New SMS_Express.myTextBox
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.txtDOBYear = New SMS_Express.myTextBox
        Me.cboDOBMonth = New System.Windows.Forms.ComboBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.txtNote = New SMS_Express.myTextBox
        Me.btnSave = New System.Windows.Forms.Button
        Me.cboDOBDay = New System.Windows.Forms.ComboBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.txtPoints = New System.Windows.Forms.NumericUpDown
        Me.TabControl1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        CType(Me.txtPoints, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(35, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(94, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "First Name :"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(37, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(94, 18)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Last Name :"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(35, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(94, 18)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Quick Name :"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(37, 90)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(94, 18)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Company Name :"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFirstName
        '
        Me.txtFirstName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFirstName.InputType = SMS_Express.myTextBox.enum_InputType.IsString
        Me.txtFirstName.Location = New System.Drawing.Point(133, 12)
        Me.txtFirstName.MaxLength = 30
        Me.txtFirstName.Name = "txtFirstName"
        Me.txtFirstName.Size = New System.Drawing.Size(198, 20)
        Me.txtFirstName.TabIndex = 1
        Me.txtFirstName.Text = ""
        '
        'txtLastName
        '
        Me.txtLastName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLastName.InputType = SMS_Express.myTextBox.enum_InputType.IsString
        Me.txtLastName.Location = New System.Drawing.Point(133, 38)
        Me.txtLastName.MaxLength = 50
        Me.txtLastName.Name = "txtLastName"
        Me.txtLastName.Size = New System.Drawing.Size(198, 20)
        Me.txtLastName.TabIndex = 3
        Me.txtLastName.Text = ""
        '
        'txtQuickName
        '
        Me.txtQuickName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtQuickName.InputType = SMS_Express.myTextBox.enum_InputType.IsString
        Me.txtQuickName.Location = New System.Drawing.Point(133, 64)
        Me.txtQuickName.MaxLength = 30
        Me.txtQuickName.Name = "txtQuickName"
        Me.txtQuickName.Size = New System.Drawing.Size(198, 20)
        Me.txtQuickName.TabIndex = 5
        Me.txtQuickName.Text = ""
        '
        'txtCompanyName
        '
        Me.txtCompanyName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCompanyName.InputType = SMS_Express.myTextBox.enum_InputType.IsString
        Me.txtCompanyName.Location = New System.Drawing.Point(133, 90)
        Me.txtCompanyName.MaxLength = 50
        Me.txtCompanyName.Name = "txtCompanyName"
        Me.txtCompanyName.Size = New System.Drawing.Size(198, 20)
        Me.txtCompanyName.TabIndex = 7
        Me.txtCompanyName.Text = ""
        '
        'TabControl1
        '
        Me.TabControl1.Controls.AddRange(New System.Windows.Forms.Control() {Me.TabPage3, Me.TabPage1, Me.TabPage4, Me.TabPage2, Me.TabPage5})
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(374, 235)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage3
        '
        Me.TabPage3.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnNext1, Me.txtLastName, Me.txtCompanyName, Me.Label1, Me.txtQuickName, Me.Label2, Me.Label3, Me.Label4, Me.txtFirstName})
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(366, 209)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "General"
        '
        'btnNext1
        '
        Me.btnNext1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnNext1.Location = New System.Drawing.Point(282, 178)
        Me.btnNext1.Name = "btnNext1"
        Me.btnNext1.TabIndex = 8
        Me.btnNext1.Text = "Next  >"
        '
        'TabPage1
        '
        Me.TabPage1.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label23, Me.btnNext3, Me.Label11, Me.txtPersonalEmail, Me.Label12, Me.txtWorkEmail, Me.Label13, Me.txtOtherEmail, Me.Label14, Me.txtWebsite, Me.Label24})
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(366, 209)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Online Adresses"
        '
        'Label23
        '
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(40, 14)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(44, 16)
        Me.Label23.TabIndex = 0
        Me.Label23.Text = "Email"
        '
        'btnNext3
        '
        Me.btnNext3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnNext3.Location = New System.Drawing.Point(274, 178)
        Me.btnNext3.Name = "btnNext3"
        Me.btnNext3.TabIndex = 10
        Me.btnNext3.Text = "Next  >"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(40, 34)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(66, 18)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "Personal :"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPersonalEmail
        '
        Me.txtPersonalEmail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPersonalEmail.InputType = SMS_Express.myTextBox.enum_InputType.IsString
        Me.txtPersonalEmail.Location = New System.Drawing.Point(110, 34)
        Me.txtPersonalEmail.MaxLength = 80
        Me.txtPersonalEmail.Name = "txtPersonalEmail"
        Me.txtPersonalEmail.Size = New System.Drawing.Size(212, 20)
        Me.txtPersonalEmail.TabIndex = 2
        Me.txtPersonalEmail.Text = ""
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(40, 60)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(66, 18)
        Me.Label12.TabIndex = 3
        Me.Label12.Text = "Work :"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtWorkEmail
        '
        Me.txtWorkEmail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtWorkEmail.InputType = SMS_Express.myTextBox.enum_InputType.IsString
        Me.txtWorkEmail.Location = New System.Drawing.Point(110, 60)
        Me.txtWorkEmail.MaxLength = 80
        Me.txtWorkEmail.Name = "txtWorkEmail"
        Me.txtWorkEmail.Size = New System.Drawing.Size(212, 20)
        Me.txtWorkEmail.TabIndex = 4
        Me.txtWorkEmail.Text = ""
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(40, 86)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(66, 18)
        Me.Label13.TabIndex = 5
        Me.Label13.Text = "Other :"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtOtherEmail
        '
        Me.txtOtherEmail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtOtherEmail.InputType = SMS_Express.myTextBox.enum_InputType.IsString
        Me.txtOtherEmail.Location = New System.Drawing.Point(110, 86)
        Me.txtOtherEmail.MaxLength = 80
        Me.txtOtherEmail.Name = "txtOtherEmail"
        Me.txtOtherEmail.Size = New System.Drawing.Size(212, 20)
        Me.txtOtherEmail.TabIndex = 6
        Me.txtOtherEmail.Text = ""
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(40, 144)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(66, 18)
        Me.Label14.TabIndex = 8
        Me.Label14.Text = "Website :"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtWebsite
        '
        Me.txtWebsite.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtWebsite.InputType = SMS_Express.myTextBox.enum_InputType.IsString
        Me.txtWebsite.Location = New System.Drawing.Point(110, 144)
        Me.txtWebsite.MaxLength = 256
        Me.txtWebsite.Name = "txtWebsite"
        Me.txtWebsite.Size = New System.Drawing.Size(212, 20)
        Me.txtWebsite.TabIndex = 9
        Me.txtWebsite.Text = ""
        '
        'Label24
        '
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(40, 124)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(44, 16)
        Me.Label24.TabIndex = 7
        Me.Label24.Text = "Other"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnNext4, Me.Label15, Me.txtStreet, Me.Label16, Me.txtCity, Me.Label17, Me.txtState, Me.Label18, Me.txtZipCode, Me.Label19, Me.txtCountry})
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(366, 209)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Street Addresses"
        '
        'btnNext4
        '
        Me.btnNext4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnNext4.Location = New System.Drawing.Point(278, 178)
        Me.btnNext4.Name = "btnNext4"
        Me.btnNext4.TabIndex = 10
        Me.btnNext4.Text = "Next  >"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(12, 10)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(56, 18)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Street :"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtStreet
        '
        Me.txtStreet.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtStreet.InputType = SMS_Express.myTextBox.enum_InputType.IsString
        Me.txtStreet.Location = New System.Drawing.Point(72, 10)
        Me.txtStreet.MaxLength = 256
        Me.txtStreet.Name = "txtStreet"
        Me.txtStreet.Size = New System.Drawing.Size(282, 20)
        Me.txtStreet.TabIndex = 1
        Me.txtStreet.Text = ""
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(12, 36)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(56, 18)
        Me.Label16.TabIndex = 2
        Me.Label16.Text = "City :"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCity
        '
        Me.txtCity.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCity.InputType = SMS_Express.myTextBox.enum_InputType.IsString
        Me.txtCity.Location = New System.Drawing.Point(72, 36)
        Me.txtCity.MaxLength = 80
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Size = New System.Drawing.Size(110, 20)
        Me.txtCity.TabIndex = 3
        Me.txtCity.Text = ""
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(190, 38)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(56, 18)
        Me.Label17.TabIndex = 4
        Me.Label17.Text = "State :"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtState
        '
        Me.txtState.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtState.InputType = SMS_Express.myTextBox.enum_InputType.IsString
        Me.txtState.Location = New System.Drawing.Point(248, 36)
        Me.txtState.MaxLength = 80
        Me.txtState.Name = "txtState"
        Me.txtState.Size = New System.Drawing.Size(106, 20)
        Me.txtState.TabIndex = 5
        Me.txtState.Text = ""
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(12, 62)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(56, 18)
        Me.Label18.TabIndex = 6
        Me.Label18.Text = "ZipCode :"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtZipCode
        '
        Me.txtZipCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtZipCode.InputType = SMS_Express.myTextBox.enum_InputType.IsNumeric
        Me.txtZipCode.Location = New System.Drawing.Point(72, 62)
        Me.txtZipCode.MaxLength = 10
        Me.txtZipCode.Name = "txtZipCode"
        Me.txtZipCode.Size = New System.Drawing.Size(110, 20)
        Me.txtZipCode.TabIndex = 7
        Me.txtZipCode.Text = ""
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(190, 64)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(56, 18)
        Me.Label19.TabIndex = 8
        Me.Label19.Text = "Country :"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCountry
        '
        Me.txtCountry.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCountry.InputType = SMS_Express.myTextBox.enum_InputType.IsString
        Me.txtCountry.Location = New System.Drawing.Point(248, 62)
        Me.txtCountry.MaxLength = 80
        Me.txtCountry.Name = "txtCountry"
        Me.txtCountry.Size = New System.Drawing.Size(106, 20)
        Me.txtCountry.TabIndex = 9
        Me.txtCountry.Text = ""
        '
        'TabPage2
        '
        Me.TabPage2.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label25, Me.btnNext2, Me.Label5, Me.txtPersonalP, Me.Label6, Me.txtWorkP, Me.Label7, Me.txtMobileP, Me.Label8, Me.txtPagerP, Me.Label9, Me.txtFaxP, Me.Label10, Me.txtOtherP})
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(366, 209)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Contact Numbers"
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(96, 102)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(175, 46)
        Me.Label25.TabIndex = 13
        Me.Label25.Text = "*Please provide Mobile number in Country code + Phone number E.g. 60127654321"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnNext2
        '
        Me.btnNext2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnNext2.Location = New System.Drawing.Point(276, 176)
        Me.btnNext2.Name = "btnNext2"
        Me.btnNext2.TabIndex = 12
        Me.btnNext2.Text = "Next  >"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(14, 12)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(58, 18)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Personal :"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPersonalP
        '
        Me.txtPersonalP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPersonalP.InputType = SMS_Express.myTextBox.enum_InputType.IsNumber
        Me.txtPersonalP.Location = New System.Drawing.Point(74, 12)
        Me.txtPersonalP.MaxLength = 20
        Me.txtPersonalP.Name = "txtPersonalP"
        Me.txtPersonalP.Size = New System.Drawing.Size(106, 20)
        Me.txtPersonalP.TabIndex = 1
        Me.txtPersonalP.Text = ""
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(14, 38)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(58, 18)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Work :"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtWorkP
        '
        Me.txtWorkP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtWorkP.InputType = SMS_Express.myTextBox.enum_InputType.IsNumber
        Me.txtWorkP.Location = New System.Drawing.Point(74, 38)
        Me.txtWorkP.MaxLength = 20
        Me.txtWorkP.Name = "txtWorkP"
        Me.txtWorkP.Size = New System.Drawing.Size(106, 20)
        Me.txtWorkP.TabIndex = 5
        Me.txtWorkP.Text = ""
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(186, 12)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(58, 18)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Mobile :"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMobileP
        '
        Me.txtMobileP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMobileP.InputType = SMS_Express.myTextBox.enum_InputType.IsNumber
        Me.txtMobileP.Location = New System.Drawing.Point(246, 12)
        Me.txtMobileP.MaxLength = 20
        Me.txtMobileP.Name = "txtMobileP"
        Me.txtMobileP.Size = New System.Drawing.Size(106, 20)
        Me.txtMobileP.TabIndex = 3
        Me.txtMobileP.Text = ""
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(186, 38)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(58, 18)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "Pager :"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPagerP
        '
        Me.txtPagerP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPagerP.InputType = SMS_Express.myTextBox.enum_InputType.IsNumber
        Me.txtPagerP.Location = New System.Drawing.Point(246, 38)
        Me.txtPagerP.MaxLength = 20
        Me.txtPagerP.Name = "txtPagerP"
        Me.txtPagerP.Size = New System.Drawing.Size(106, 20)
        Me.txtPagerP.TabIndex = 7
        Me.txtPagerP.Text = ""
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(14, 64)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(58, 18)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "Fax :"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFaxP
        '
        Me.txtFaxP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFaxP.InputType = SMS_Express.myTextBox.enum_InputType.IsNumber
        Me.txtFaxP.Location = New System.Drawing.Point(74, 64)
        Me.txtFaxP.MaxLength = 20
        Me.txtFaxP.Name = "txtFaxP"
        Me.txtFaxP.Size = New System.Drawing.Size(106, 20)
        Me.txtFaxP.TabIndex = 9
        Me.txtFaxP.Text = ""
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(186, 64)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(58, 18)
        Me.Label10.TabIndex = 10
        Me.Label10.Text = "Other :"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtOtherP
        '
        Me.txtOtherP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtOtherP.InputType = SMS_Express.myTextBox.enum_InputType.IsNumber
        Me.txtOtherP.Location = New System.Drawing.Point(246, 64)
        Me.txtOtherP.MaxLength = 20
        Me.txtOtherP.Name = "txtOtherP"
        Me.txtOtherP.Size = New System.Drawing.Size(106, 20)
        Me.txtOtherP.TabIndex = 11
        Me.txtOtherP.Text = ""
        '
        'TabPage5
        '
        Me.TabPage5.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtPoints, Me.txtDOBYear, Me.cboDOBMonth, Me.Label20, Me.Label21, Me.txtNote, Me.btnSave, Me.cboDOBDay, Me.Label22, Me.Label26})
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(366, 209)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Others"
        '
        'txtDOBYear
        '
        Me.txtDOBYear.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDOBYear.InputType = SMS_Express.myTextBox.enum_InputType.IsString
        Me.txtDOBYear.Location = New System.Drawing.Point(236, 8)
        Me.txtDOBYear.MaxLength = 4
        Me.txtDOBYear.Name = "txtDOBYear"
        Me.txtDOBYear.Size = New System.Drawing.Size(48, 20)
        Me.txtDOBYear.TabIndex = 3
        Me.txtDOBYear.Text = ""
        '
        'cboDOBMonth
        '
        Me.cboDOBMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDOBMonth.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
        Me.cboDOBMonth.Location = New System.Drawing.Point(76, 8)
        Me.cboDOBMonth.Name = "cboDOBMonth"
        Me.cboDOBMonth.Size = New System.Drawing.Size(86, 21)
        Me.cboDOBMonth.TabIndex = 1
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(8, 8)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(66, 18)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "Birthday :"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(8, 36)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(66, 18)
        Me.Label21.TabIndex = 5
        Me.Label21.Text = "Note :"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNote
        '
        Me.txtNote.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNote.InputType = SMS_Express.myTextBox.enum_InputType.IsString
        Me.txtNote.Location = New System.Drawing.Point(76, 36)
        Me.txtNote.Multiline = True
        Me.txtNote.Name = "txtNote"
        Me.txtNote.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNote.Size = New System.Drawing.Size(208, 72)
        Me.txtNote.TabIndex = 6
        Me.txtNote.Text = ""
        '
        'btnSave
        '
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSave.Location = New System.Drawing.Point(274, 172)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.TabIndex = 7
        Me.btnSave.Text = "&Save"
        '
        'cboDOBDay
        '
        Me.cboDOBDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDOBDay.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.cboDOBDay.Location = New System.Drawing.Point(168, 8)
        Me.cboDOBDay.Name = "cboDOBDay"
        Me.cboDOBDay.Size = New System.Drawing.Size(60, 21)
        Me.cboDOBDay.TabIndex = 2
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(288, 12)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(66, 18)
        Me.Label22.TabIndex = 4
        Me.Label22.Text = "(e.g. 1978)"
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(10, 114)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(64, 18)
        Me.Label26.TabIndex = 5
        Me.Label26.Text = "Points :"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPoints
        '
        Me.txtPoints.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPoints.Location = New System.Drawing.Point(76, 114)
        Me.txtPoints.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.txtPoints.Minimum = New Decimal(New Integer() {999999, 0, 0, -2147483648})
        Me.txtPoints.Name = "txtPoints"
        Me.txtPoints.Size = New System.Drawing.Size(80, 20)
        Me.txtPoints.TabIndex = 8
        '
        'frmNewContact
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(374, 235)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.TabControl1})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNewContact"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "New Contact"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        CType(Me.txtPoints, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
