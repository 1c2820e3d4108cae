''' <summary>
''' A tabbed dialog for adding or editing one phone-book contact, stored through tablePhoneBook on
''' the connection of the frmMain the caller supplies. It starts in Add mode. For editing, the
''' caller sets mode to Edit and calls LoadRecord, which fills the controls and remembers the record
''' Id. The Next buttons and Enter in text boxes check the current tab before moving on. Enter on
''' the fifth tab, or the Save button, copies every field back and then adds or updates the record.
''' Changing tabs moves focus to that tab's first field.
''' </summary>
Public Class frmNewContact
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

#End Region

    Public Enum enum_View
        Add = 0
        Edit = 1
    End Enum

    ''' <summary>
    ''' Id of the record being edited. It is set only by LoadRecord, and btnSave_Click uses it in
    ''' Edit mode to find the row again, so Edit mode needs LoadRecord called first.
    ''' </summary>
    Private m_Id As Long
    ''' <summary>
    ''' Decides whether btnSave_Click calls AddNew or looks up m_Id and calls Update.
    ''' </summary>
    Public mode As enum_View = enum_View.Add
    ''' <summary>
    ''' Written to phonebook_folder on every save, in both Add and Edit mode.
    ''' </summary>
    Public FolderId As Long
    ''' <summary>
    ''' Must be set before LoadRecord or a save, because its dbConn opens every tablePhoneBook used
    ''' here.
    ''' </summary>
    Public frmMain As frmSMSExpress

#Region "Methods"

    Private Sub InitControls()
        Dim ctrl
        ' All five navigation buttons are moved to the same point, 100 pixels from the right edge
        ' and 84 from the bottom, so they overlap.
        Dim intx As Integer = Me.Width - 100
        Dim inty As Integer = Me.Height - 84

        btnNext1.Left = intx : btnNext1.Top = inty
        btnNext2.Left = intx : btnNext2.Top = inty
        btnNext3.Left = intx : btnNext3.Top = inty
        btnNext4.Left = intx : btnNext4.Top = inty
        btnSave.Left = intx : btnSave.Top = inty

        txtPersonalP.InputType = myTextBox.enum_InputType.IsNumber
        txtMobileP.InputType = myTextBox.enum_InputType.IsNumber
        txtWorkP.InputType = myTextBox.enum_InputType.IsNumber
        txtPagerP.InputType = myTextBox.enum_InputType.IsNumber
        txtFaxP.InputType = myTextBox.enum_InputType.IsNumber
        txtOtherP.InputType = myTextBox.enum_InputType.IsNumber
        txtZipCode.InputType = myTextBox.enum_InputType.IsNumeric
        txtDOBYear.InputType = myTextBox.enum_InputType.IsNumeric

        'loop through each tab
        Dim x As TabPage

        For Each x In TabControl1.TabPages
            'loop through items in tabpage
            For Each ctrl In x.Controls
                ' Only direct children of each tab page whose names start with "txt" are wired to
                ' txtKeyDown. If the cast to myTextBox fails, the empty Catch skips that control.
                ' Combo boxes are never wired.
                If Microsoft.VisualBasic.Left(ctrl.Name, 3) = "txt" Then
                    Try
                        AddHandler CType(ctrl, myTextBox).KeyDown, AddressOf txtKeyDown
                    Catch ex As Exception
                    End Try
                End If
            Next
        Next

        txtFirstName.Select()
    End Sub

#End Region

    ''' <summary>
    ''' Returns True when the record was found and copied. If no row matches, it shows the table's
    ''' error and returns False. After a logged exception it returns the default False. m_Id is set
    ''' even when the lookup fails.
    ''' </summary>
    Public Function LoadRecord(ByVal Id As Long) As Boolean
        Try
            m_Id = Id
            With New tablePhoneBook(frmMain.dbConn)
                ' And (not AndAlso) means MoveFirst runs even when searchById has already failed.
                If Not (.searchById(Id, "=") And .MoveFirst) Then
                    MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    .Dispose()
                    Return False
                End If

                txtCity.Text = .City
                txtCompanyName.Text = .CompanyName
                txtCountry.Text = .Country

                ' 1 January 1900 means no birth date, so the date controls stay blank. A stored 7
                ' March 1985 instead fills the month with "3", the day with "7" and the year with
                ' "1985".
                If (.DOB.Month = 1 And .DOB.Day = 1 And .DOB.Year = 1900) = False Then
                    cboDOBMonth.Text = .DOB.Month
                    cboDOBDay.Text = .DOB.Day
                    txtDOBYear.Text = .DOB.Year
                End If

                txtOtherEmail.Text = .EmailOther
                txtPersonalEmail.Text = .EmailPersonal
                txtWorkEmail.Text = .EmailWork
                txtFirstName.Text = .FirstName
                txtLastName.Text = .LastName
                txtNote.Text = .Note
                txtFaxP.Text = .PhoneFax
                txtMobileP.Text = .PhoneMobile
                txtOtherP.Text = .PhoneOther
                txtPagerP.Text = .PhonePager
                txtPersonalP.Text = .PhonePersonal
                txtWorkP.Text = .PhoneWork
                txtQuickName.Text = .QuickName
                txtState.Text = .State
                txtStreet.Text = .Street
                txtWebsite.Text = .Website
                txtZipCode.Text = .ZipCode
                txtPoints.Text = .points
                .Dispose()
            End With
            Return True
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Function

    Private Sub frmNewContact_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            InitControls()
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves all four Next buttons, and txtKeyDown also calls it. Only the General tab
    ''' and the phone tab are validated. Other tabs simply advance.
    ''' </summary>
    Private Sub btnNext1_Click(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) Handles btnNext2.Click, _
                                                                    btnNext3.Click, _
                                                                    btnNext4.Click, _
                                                                    btnNext1.Click
        Try

            'Validate required fields
            Select Case TabControl1.SelectedIndex

                Case 0  'General
                    ' The tab is blocked only when all three name fields are blank; any one of
                    ' them is enough.
                    If txtFirstName.Text.Trim = "" And txtLastName.Text.Trim = "" And txtQuickName.Text.Trim = "" Then
                        MessageBox.Show("Please enter name.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        txtQuickName.Select()
                        Exit Sub
                    End If

                Case 3  'phone number
                    If txtMobileP.Text.Trim = "" Then
                        ' A blank mobile number is only a warning. Answering Yes continues to the
                        ' next tab.
                        If MessageBox.Show("Mobile phone number not enter. Do you want to continue?", "SMS Express", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                            txtMobileP.Select()
                            Exit Sub
                        End If
                    End If

            End Select

            ' Moving to the next tab raises SelectedIndexChanged, which sets focus on that tab's
            ' first field.
            TabControl1.SelectedIndex += 1
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        'save all record
        Try
            Dim bError As Boolean = False

            With New tablePhoneBook(frmMain.dbConn)
                If Me.mode = enum_View.Edit Then
                    'Abort no record? Yes..no add mode only
                    If Not (.searchById(m_Id, "=") And .MoveFirst) Then
                        MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        .Dispose()
                        Exit Sub
                    End If
                End If

                .City = txtCity.Text.Trim
                .CompanyName = txtCompanyName.Text.Trim
                .Country = txtCountry.Text.Trim

                ' A date is built only when a month or a day is chosen. It uses M/D/Y text with
                ' the invariant culture, so month index 2, day index 6 and year "1985" give
                ' "3/7/1985", which is 7 March 1985. A blank year, an unchosen day ("3/0/1985") or
                ' 30 February fails to parse. The empty Catch then leaves DOB at whatever the
                ' table object already held.
                If (cboDOBMonth.SelectedIndex = -1) = False Or (cboDOBDay.SelectedIndex = -1) = False Then
                    Try
                        .DOB = Date.Parse((cboDOBMonth.SelectedIndex + 1) & "/" & (cboDOBDay.SelectedIndex + 1) & "/" & txtDOBYear.Text, System.Globalization.CultureInfo.InvariantCulture)
                    Catch ex As Exception
                        'nothing
                    End Try
                End If

                .EmailOther = txtOtherEmail.Text.Trim
                .EmailPersonal = txtPersonalEmail.Text.Trim
                .EmailWork = txtWorkEmail.Text.Trim
                .FirstName = txtFirstName.Text.Trim
                .LastName = txtLastName.Text.Trim
                .Note = txtNote.Text.Trim
                .phonebook_folder = FolderId
                .PhoneFax = txtFaxP.Text.Trim
                .PhoneMobile = txtMobileP.Text.Trim
                .PhoneOther = txtOtherP.Text.Trim
                .PhonePager = txtPagerP.Text.Trim
                .PhonePersonal = txtPersonalP.Text.Trim
                .PhoneWork = txtWorkP.Text.Trim
                .QuickName = txtQuickName.Text.Trim
                .State = txtState.Text.Trim
                .Street = txtStreet.Text.Trim
                .Website = txtWebsite.Text.Trim
                .ZipCode = txtZipCode.Text.Trim
                .points = txtPoints.Text.Trim

                ' Either failure shows the table's error and sets bError, which keeps the form
                ' open for correction.
                If Me.mode = enum_View.Add Then
                    If .AddNew() = False Then
                        bError = True
                        MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                Else
                    If .Update() = False Then
                        bError = True
                        MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If

                .Dispose()
            End With

            If bError = False Then
                ' Setting DialogResult on a form shown modally closes it, so the dialog closes
                ' only after a successful write.
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If

        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Enter on the fifth tab (index 4) saves, and on any other tab behaves like Next, validation
    ''' included. Escape closes the form without saving. The key arguments are passed on as plain
    ''' EventArgs.
    ''' </summary>
    Private Sub txtKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Try
            If e.KeyCode = Keys.Enter Then
                Select Case TabControl1.SelectedIndex
                    Case 4 'Others save
                        Me.btnSave_Click(sender, e)
                    Case Else
                        Me.btnNext1_Click(sender, e)
                End Select

            ElseIf e.KeyCode = Keys.Escape Then
                Me.Close()
            End If
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Each case focuses the first field of a tab, so users can type at once after Next or after
    ''' clicking a tab.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Try
            Select Case TabControl1.SelectedIndex
                Case 0  'General
                    txtFirstName.Select()
                Case 1  'Online addresses
                    txtPersonalEmail.Select()
                Case 2  'Street addresses
                    txtStreet.Select()
                Case 3  'phone number
                    txtPersonalP.Select()
                Case 4  'Others
                    cboDOBDay.Select()
            End Select
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

End Class
