' Searches the phone book on one chosen field and gathers the matching contacts in lstContact,
' then copies them into a caller-supplied list view when OK is clicked. A radio button picks the
' criterion and enables only its text box. Search, or Enter in any criterion box, runs a query
' through tablePhoneBook on frmMain.dbConn and walks the rows with MoveFirst/MoveNext, adding each
' contact not already listed. Results build up across searches until Clear All or the Delete key
' removes them. The caller sets frmMain before the form loads, since it supplies the image list
' and the connection, and sets lstResult before OK.
Option Explicit On 

Imports System.Data.OleDb
Imports SMS_Express.data
Imports SMS_Express.common
Imports SMS_Express.logger

Partial Public Class frmAdvSearch
    ' required member
    Public frmMain As frmSMSExpress
    ''' <summary>
    ''' List view owned by the caller; btnOK_Click appends clones to it without clearing it or
    ''' checking it for duplicates.
    ''' </summary>
    Public lstResult As System.Windows.Forms.ListView

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Called after each search and on every selection change, so the counts follow the latest
    ''' state of lstContact.
    ''' </summary>
    Private Sub showStatus()
        With lstContact
            Status.Text = CStr(.Items.Count) & " item(s), " & CStr(.SelectedItems.Count) & " item(s) selected."
        End With
    End Sub

    Private Sub disableAllTextBox()
        txtCity.Enabled = False
        txtCompanyName.Enabled = False
        txtCountry.Enabled = False
        txtEmail.Enabled = False
        txtName.Enabled = False
        txtPhoneNumber.Enabled = False
        txtState.Enabled = False
        txtWebsite.Enabled = False
    End Sub

    ''' <summary>
    ''' Disabling every box first means only the box for the checked criterion accepts input.
    ''' </summary>
    Private Sub EnableTextbox(ByVal txt As TextBox)
        disableAllTextBox()
        txt.Enabled = True
    End Sub

    ''' <summary>
    ''' Linear scan of the whole list, run once for every row a search returns before that row is
    ''' added.
    ''' </summary>
    Private Function IsExistsInListView(ByVal lst As ListView, ByVal lstItem As ListViewItem) As Boolean
        For Each item As ListViewItem In lst.Items
            ' Duplicates are judged by Tag, which holds the mobile number, so two
            ' contacts sharing one mobile number are listed once. Items without a Tag
            ' are judged by their displayed name.
            If lstItem.Tag Is Nothing Then
                If item.Tag Is Nothing AndAlso item.Text = lstItem.Text Then Return True
            ElseIf item.Tag = lstItem.Tag Then
                Return True
            End If
        Next
        Return False
    End Function

    Private Function escapeQuote(ByVal s As String) As String
        ' Doubling single quotes keeps user text inside the SQL string literal, so O'Neil becomes
        ' O''Neil; % and _ typed by the user still act as LIKE wildcards.
        Return s.Replace("'", "''")
    End Function

    Private Sub removeSelectedItems()
        lstContact.BeginUpdate()
        Dim node As ListViewItem
        For Each node In lstContact.SelectedItems
            node.Remove()
        Next
        lstContact.EndUpdate()
    End Sub

    Private Sub frmAdvSearch_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' If frmMain has no image list, the error is logged and the form still opens, only
            ' without item icons.
            lstContact.SmallImageList = frmMain.ImageList1
            lstContact.LargeImageList = frmMain.ImageList1
        Catch ex As Exception
            ' assume do nothing.
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Try
            Dim bSearchFailed As Boolean
            Dim tel As tablePhoneBook
            tel = New tablePhoneBook(frmMain.dbConn)

            bSearchFailed = False

            With tel
                Dim item As ListViewItem
                Dim str() As String
                Dim tmp As String

                If rdBtnName.Checked Then
                    ' Name matches any of three name columns; an empty box gives LIKE '%%', which
                    ' matches every row whose name column is not null.
                    If Not .SelectAll("WHERE LastName LIKE '%" & escapeQuote(txtName.Text.Trim) & "%' OR QuickName LIKE '%" & escapeQuote(txtName.Text.Trim) & "%' OR FirstName LIKE '%" & escapeQuote(txtName.Text.Trim) & "%'") Then
                        bSearchFailed = True
                    End If
                ElseIf rdBtnCity.Checked Then
                    ' City, company, country, state and website use tablePhoneBook's own search
                    ' helpers instead of a WHERE clause built here.
                    If Not .searchByCity(txtCity.Text.Trim, False) Then
                        bSearchFailed = True
                    End If
                ElseIf rdBtnCompanyName.Checked Then
                    If Not .searchByCompanyName(txtCompanyName.Text.Trim, False) Then
                        bSearchFailed = True
                    End If
                ElseIf rdBtnCountry.Checked Then
                    If Not .searchByCountry(txtCountry.Text.Trim, False) Then
                        bSearchFailed = True
                    End If
                ElseIf rdBtnEmail.Checked Then
                    If Not .SelectAll("WHERE EmailPersonal LIKE '%" & escapeQuote(txtEmail.Text.Trim) & "%' OR EmailWork LIKE '%" & escapeQuote(txtEmail.Text.Trim) & "%' OR EmailOther LIKE '%" & escapeQuote(txtEmail.Text.Trim) & "%'") Then
                        bSearchFailed = True
                    End If
                ElseIf rdBtnPhoneNumber.Checked Then
                    ' A phone search matches a substring in any of six phone columns, so typing
                    ' 555 finds a contact whose fax number contains 555.
                    If Not .SelectAll("WHERE PhonePersonal LIKE '%" & escapeQuote(txtPhoneNumber.Text.Trim) & "%' OR PhoneWork LIKE '%" & escapeQuote(txtPhoneNumber.Text.Trim) & "%' OR PhoneMobile LIKE '%" & escapeQuote(txtPhoneNumber.Text.Trim) & "%' OR PhonePager LIKE '%" & escapeQuote(txtPhoneNumber.Text.Trim) & "%' OR PhoneFax LIKE '%" & escapeQuote(txtPhoneNumber.Text.Trim) & "%' OR PhoneOther LIKE '%" & escapeQuote(txtPhoneNumber.Text.Trim) & "%'") Then
                        bSearchFailed = True
                    End If
                ElseIf rdBtnState.Checked Then
                    If Not .searchByState(txtState.Text.Trim, False) Then
                        bSearchFailed = True
                    End If
                ElseIf rdBtnWebsite.Checked Then
                    If Not .searchByWebsite(txtWebsite.Text.Trim, False) Then
                        bSearchFailed = True
                    End If
                End If

                ' bSearchFailed is True only when the query call reports failure; its ErrMessage is
                ' shown and the result list is left unchanged.
                If bSearchFailed Then
                    ' On failure ErrMessage is shown and lstContact keeps its earlier results.
                    MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    ' MoveFirst returns False when no row matched, which leaves the list unchanged
                    ' with no message.
                    If .MoveFirst() Then
                        ' ReDim str(2) gives three slots, 0 to 2, but only the name column and the
                        ' mobile column are filled.
                        ReDim str(2)

                        lstContact.BeginUpdate()

                        Do
                            ' Display name order is QuickName, then LastName, then FirstName; a
                            ' row with no QuickName, LastName Smith and FirstName Ann shows as
                            ' Smith.
                            If .QuickName <> "" Then
                                tmp = .QuickName
                            ElseIf .LastName <> "" Then
                                tmp = .LastName
                            Else
                                tmp = .FirstName
                            End If
                            str(0) = tmp
                            str(1) = .PhoneMobile

                            item = New ListViewItem(str)
                            item.ImageIndex = 18
                            ' A contact with no mobile number is greyed and gets no Tag, so
                            ' IsExistsInListView matches it by display name instead.
                            If Trim(.PhoneMobile) = "" Then
                                item.ForeColor = Color.Gray
                            Else
                                item.Tag = .PhoneMobile
                            End If
                            If Not IsExistsInListView(lstContact, item) Then lstContact.Items.Add(item)
                        Loop While .MoveNext
                        lstContact.EndUpdate()
                    End If
                End If

                ' The table object is disposed on both the success and failure paths before the
                ' status is refreshed.
                .Dispose()
            End With
            tel = Nothing

            showStatus()
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Dim node, dup As ListViewItem

            lstResult.BeginUpdate()

            For Each node In lstContact.Items
                ' A ListViewItem can belong to only one ListView, so each item is cloned before it
                ' goes into lstResult; lstContact keeps its own copies.
                dup = node.Clone()

                lstResult.Items.Add(dup)
            Next

            lstResult.EndUpdate()

            ' Setting DialogResult closes the modal dialog; if an exception occurs first, it is
            ' logged and the dialog stays open.
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves all eight radio buttons and fires for both the button being unchecked and
    ''' the one being checked, so it reads the current Checked states rather than the sender.
    ''' </summary>
    Private Sub rdBtnName_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdBtnName.CheckedChanged, rdBtnCompanyName.CheckedChanged, rdBtnEmail.CheckedChanged, rdBtnPhoneNumber.CheckedChanged, rdBtnCity.CheckedChanged, rdBtnState.CheckedChanged, rdBtnCountry.CheckedChanged, rdBtnWebsite.CheckedChanged
        If rdBtnName.Checked Then
            EnableTextbox(txtName)
        ElseIf rdBtnCity.Checked Then
            EnableTextbox(txtCity)
        ElseIf rdBtnCompanyName.Checked Then
            EnableTextbox(txtCompanyName)
        ElseIf rdBtnCountry.Checked Then
            EnableTextbox(txtCountry)
        ElseIf rdBtnEmail.Checked Then
            EnableTextbox(txtEmail)
        ElseIf rdBtnPhoneNumber.Checked Then
            EnableTextbox(txtPhoneNumber)
        ElseIf rdBtnState.Checked Then
            EnableTextbox(txtState)
        ElseIf rdBtnWebsite.Checked Then
            EnableTextbox(txtWebsite)
        End If
    End Sub

    Private Sub lstContact_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstContact.KeyDown
        If e.KeyCode = Keys.Delete Then
            ' Delete removes only the selected rows, letting the user trim results before pressing
            ' OK.
            removeSelectedItems()
        End If
    End Sub

    Private Sub lstContact_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstContact.SelectedIndexChanged
        showStatus()
    End Sub

    Private Sub txtName_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtName.KeyUp, txtCompanyName.KeyUp, txtEmail.KeyUp, txtPhoneNumber.KeyUp, txtCity.KeyUp, txtState.KeyUp, txtCountry.KeyUp, txtWebsite.KeyUp
        If e.KeyCode = Keys.Enter Then
            ' Enter in any criterion box runs the same search as the button; the key event
            ' arguments pass through as plain EventArgs.
            Me.btnSearch_Click(sender, e)
        End If
    End Sub

    Private Sub btnClearAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClearAll.Click
        With lstContact
            .BeginUpdate()
            ' Clearing is the only way to empty the accumulated results short of deleting every
            ' row.
            .Items.Clear()
            .EndUpdate()
        End With
    End Sub
End Class
