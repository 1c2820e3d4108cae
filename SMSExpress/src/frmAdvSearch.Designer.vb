Partial Public Class frmAdvSearch
    Inherits System.Windows.Forms.Form

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents Status As System.Windows.Forms.StatusBarPanel
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents txtCompanyName As System.Windows.Forms.TextBox
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents txtPhoneNumber As System.Windows.Forms.TextBox
    Friend WithEvents txtCity As System.Windows.Forms.TextBox
    Friend WithEvents txtState As System.Windows.Forms.TextBox
    Friend WithEvents txtCountry As System.Windows.Forms.TextBox
    Friend WithEvents txtWebsite As System.Windows.Forms.TextBox
    Friend WithEvents rdBtnName As System.Windows.Forms.RadioButton
    Friend WithEvents rdBtnCompanyName As System.Windows.Forms.RadioButton
    Friend WithEvents rdBtnEmail As System.Windows.Forms.RadioButton
    Friend WithEvents rdBtnPhoneNumber As System.Windows.Forms.RadioButton
    Friend WithEvents rdBtnCity As System.Windows.Forms.RadioButton
    Friend WithEvents rdBtnState As System.Windows.Forms.RadioButton
    Friend WithEvents rdBtnCountry As System.Windows.Forms.RadioButton
    Friend WithEvents rdBtnWebsite As System.Windows.Forms.RadioButton
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents lstContact As myListView
    Friend WithEvents btnClearAll As System.Windows.Forms.Button

    Private components As System.ComponentModel.IContainer

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not (components Is Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAdvSearch))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtWebsite = New System.Windows.Forms.TextBox
        Me.txtCountry = New System.Windows.Forms.TextBox
        Me.txtState = New System.Windows.Forms.TextBox
        Me.txtCity = New System.Windows.Forms.TextBox
        Me.txtPhoneNumber = New System.Windows.Forms.TextBox
        Me.txtEmail = New System.Windows.Forms.TextBox
        Me.txtCompanyName = New System.Windows.Forms.TextBox
        Me.txtName = New System.Windows.Forms.TextBox
        Me.rdBtnName = New System.Windows.Forms.RadioButton
        Me.rdBtnCompanyName = New System.Windows.Forms.RadioButton
        Me.rdBtnEmail = New System.Windows.Forms.RadioButton
        Me.rdBtnPhoneNumber = New System.Windows.Forms.RadioButton
        Me.rdBtnCity = New System.Windows.Forms.RadioButton
        Me.rdBtnState = New System.Windows.Forms.RadioButton
        Me.rdBtnCountry = New System.Windows.Forms.RadioButton
        Me.rdBtnWebsite = New System.Windows.Forms.RadioButton
        Me.btnSearch = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.lstContact = New SMS_Express.myListView
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.btnClearAll = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me.Status = New System.Windows.Forms.StatusBarPanel
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.Status, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtWebsite)
        Me.GroupBox1.Controls.Add(Me.txtCountry)
        Me.GroupBox1.Controls.Add(Me.txtState)
        Me.GroupBox1.Controls.Add(Me.txtCity)
        Me.GroupBox1.Controls.Add(Me.txtPhoneNumber)
        Me.GroupBox1.Controls.Add(Me.txtEmail)
        Me.GroupBox1.Controls.Add(Me.txtCompanyName)
        Me.GroupBox1.Controls.Add(Me.txtName)
        Me.GroupBox1.Controls.Add(Me.rdBtnName)
        Me.GroupBox1.Controls.Add(Me.rdBtnCompanyName)
        Me.GroupBox1.Controls.Add(Me.rdBtnEmail)
        Me.GroupBox1.Controls.Add(Me.rdBtnPhoneNumber)
        Me.GroupBox1.Controls.Add(Me.rdBtnCity)
        Me.GroupBox1.Controls.Add(Me.rdBtnState)
        Me.GroupBox1.Controls.Add(Me.rdBtnCountry)
        Me.GroupBox1.Controls.Add(Me.rdBtnWebsite)
        Me.GroupBox1.Controls.Add(Me.btnSearch)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(312, 290)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = " Criteria "
        '
        'txtWebsite
        '
        Me.txtWebsite.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtWebsite.Enabled = False
        Me.txtWebsite.Location = New System.Drawing.Point(128, 222)
        Me.txtWebsite.Name = "txtWebsite"
        Me.txtWebsite.Size = New System.Drawing.Size(170, 20)
        Me.txtWebsite.TabIndex = 8
        Me.txtWebsite.Text = ""
        '
        'txtCountry
        '
        Me.txtCountry.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCountry.Enabled = False
        Me.txtCountry.Location = New System.Drawing.Point(128, 194)
        Me.txtCountry.Name = "txtCountry"
        Me.txtCountry.Size = New System.Drawing.Size(170, 20)
        Me.txtCountry.TabIndex = 7
        Me.txtCountry.Text = ""
        '
        'txtState
        '
        Me.txtState.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtState.Enabled = False
        Me.txtState.Location = New System.Drawing.Point(128, 166)
        Me.txtState.Name = "txtState"
        Me.txtState.Size = New System.Drawing.Size(170, 20)
        Me.txtState.TabIndex = 6
        Me.txtState.Text = ""
        '
        'txtCity
        '
        Me.txtCity.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCity.Enabled = False
        Me.txtCity.Location = New System.Drawing.Point(128, 138)
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Size = New System.Drawing.Size(170, 20)
        Me.txtCity.TabIndex = 5
        Me.txtCity.Text = ""
        '
        'txtPhoneNumber
        '
        Me.txtPhoneNumber.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPhoneNumber.Enabled = False
        Me.txtPhoneNumber.Location = New System.Drawing.Point(128, 110)
        Me.txtPhoneNumber.Name = "txtPhoneNumber"
        Me.txtPhoneNumber.Size = New System.Drawing.Size(170, 20)
        Me.txtPhoneNumber.TabIndex = 4
        Me.txtPhoneNumber.Text = ""
        '
        'txtEmail
        '
        Me.txtEmail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEmail.Enabled = False
        Me.txtEmail.Location = New System.Drawing.Point(128, 82)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(170, 20)
        Me.txtEmail.TabIndex = 3
        Me.txtEmail.Text = ""
        '
        'txtCompanyName
        '
        Me.txtCompanyName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCompanyName.Enabled = False
        Me.txtCompanyName.Location = New System.Drawing.Point(128, 54)
        Me.txtCompanyName.Name = "txtCompanyName"
        Me.txtCompanyName.Size = New System.Drawing.Size(170, 20)
        Me.txtCompanyName.TabIndex = 2
        Me.txtCompanyName.Text = ""
        '
        'txtName
        '
        Me.txtName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtName.Enabled = False
        Me.txtName.Location = New System.Drawing.Point(128, 26)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(170, 20)
        Me.txtName.TabIndex = 1
        Me.txtName.Text = ""
        '
        'rdBtnName
        '
        Me.rdBtnName.Location = New System.Drawing.Point(20, 30)
        Me.rdBtnName.Name = "rdBtnName"
        Me.rdBtnName.Size = New System.Drawing.Size(104, 16)
        Me.rdBtnName.TabIndex = 0
        Me.rdBtnName.Text = "Name"
        '
        'rdBtnCompanyName
        '
        Me.rdBtnCompanyName.Location = New System.Drawing.Point(20, 58)
        Me.rdBtnCompanyName.Name = "rdBtnCompanyName"
        Me.rdBtnCompanyName.Size = New System.Drawing.Size(104, 16)
        Me.rdBtnCompanyName.TabIndex = 0
        Me.rdBtnCompanyName.Text = "Company Name"
        '
        'rdBtnEmail
        '
        Me.rdBtnEmail.Location = New System.Drawing.Point(20, 86)
        Me.rdBtnEmail.Name = "rdBtnEmail"
        Me.rdBtnEmail.Size = New System.Drawing.Size(104, 16)
        Me.rdBtnEmail.TabIndex = 0
        Me.rdBtnEmail.Text = "Email"
        '
        'rdBtnPhoneNumber
        '
        Me.rdBtnPhoneNumber.Location = New System.Drawing.Point(20, 114)
        Me.rdBtnPhoneNumber.Name = "rdBtnPhoneNumber"
        Me.rdBtnPhoneNumber.Size = New System.Drawing.Size(104, 16)
        Me.rdBtnPhoneNumber.TabIndex = 0
        Me.rdBtnPhoneNumber.Text = "Phone number"
        '
        'rdBtnCity
        '
        Me.rdBtnCity.Location = New System.Drawing.Point(20, 142)
        Me.rdBtnCity.Name = "rdBtnCity"
        Me.rdBtnCity.Size = New System.Drawing.Size(104, 16)
        Me.rdBtnCity.TabIndex = 0
        Me.rdBtnCity.Text = "City"
        '
        'rdBtnState
        '
        Me.rdBtnState.Location = New System.Drawing.Point(20, 170)
        Me.rdBtnState.Name = "rdBtnState"
        Me.rdBtnState.Size = New System.Drawing.Size(104, 16)
        Me.rdBtnState.TabIndex = 0
        Me.rdBtnState.Text = "State"
        '
        'rdBtnCountry
        '
        Me.rdBtnCountry.Location = New System.Drawing.Point(20, 198)
        Me.rdBtnCountry.Name = "rdBtnCountry"
        Me.rdBtnCountry.Size = New System.Drawing.Size(104, 16)
        Me.rdBtnCountry.TabIndex = 0
        Me.rdBtnCountry.Text = "Country"
        '
        'rdBtnWebsite
        '
        Me.rdBtnWebsite.Location = New System.Drawing.Point(20, 226)
        Me.rdBtnWebsite.Name = "rdBtnWebsite"
        Me.rdBtnWebsite.Size = New System.Drawing.Size(104, 16)
        Me.rdBtnWebsite.TabIndex = 0
        Me.rdBtnWebsite.Text = "Website"
        '
        'btnSearch
        '
        Me.btnSearch.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSearch.Location = New System.Drawing.Point(222, 254)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.TabIndex = 2
        Me.btnSearch.Text = "&Search >"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lstContact)
        Me.GroupBox2.Controls.Add(Me.btnClearAll)
        Me.GroupBox2.Location = New System.Drawing.Point(332, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(304, 330)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = " Result "
        '
        'lstContact
        '
        Me.lstContact.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstContact.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lstContact.DataSource = Nothing
        Me.lstContact.FullRowSelect = True
        Me.lstContact.HideSelection = False
        Me.lstContact.ItemDragDropEffect = System.Windows.Forms.DragDropEffects.Link
        Me.lstContact.Location = New System.Drawing.Point(12, 22)
        Me.lstContact.Name = "lstContact"
        Me.lstContact.Size = New System.Drawing.Size(282, 270)
        Me.lstContact.TabIndex = 16
        Me.lstContact.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Contacts"
        Me.ColumnHeader2.Width = 160
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Mobile number"
        Me.ColumnHeader3.Width = 120
        '
        'btnClearAll
        '
        Me.btnClearAll.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnClearAll.Location = New System.Drawing.Point(115, 298)
        Me.btnClearAll.Name = "btnClearAll"
        Me.btnClearAll.TabIndex = 2
        Me.btnClearAll.Text = "Clear &All"
        '
        'btnOK
        '
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnOK.Location = New System.Drawing.Point(76, 308)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "&OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCancel.Location = New System.Drawing.Point(166, 308)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "&Cancel"
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 343)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.Status})
        Me.StatusBar1.ShowPanels = True
        Me.StatusBar1.Size = New System.Drawing.Size(644, 22)
        Me.StatusBar1.TabIndex = 4
        Me.StatusBar1.Text = "StatusBar1"
        '
        'Status
        '
        Me.Status.Width = 800
        '
        'frmAdvSearch
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(644, 365)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAdvSearch"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Advance Search"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.Status, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
