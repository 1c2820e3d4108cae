' Provides a dialog for creating or editing a phonebook group. Picking a folder in the combo box
' fills the left list with that folder's contacts, and the user moves entries into the right list,
' whose item Tags hold the IDs that are saved as one comma-separated string. frmMain must be set
' before the form loads, because the image lists and every database object use it. For editing,
' the caller sets mode to Edit and calls LoadGroup, which records the group id that saving later
' looks up. Saving sets DialogResult to OK only when the database write succeeds.
Option Explicit On 

Public Class frmNewGroup
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Set only by a successful LoadGroup. Edit-mode saving searches for this id, so it stays at
    ''' its default of zero if LoadGroup was never called or failed.
    ''' </summary>
    Private m_GroupId As Long

    Public Enum enum_View
        Add
        Edit
    End Enum

    ''' <summary>
    ''' Defaults to Add, and the caller switches it to Edit before showing the form. It decides
    ''' whether saving inserts a new record or updates an existing one.
    ''' </summary>
    Public mode As enum_View = enum_View.Add
    ''' <summary>
    ''' Read only in Add mode, where it is written to the new group's phonebook_folder.
    ''' </summary>
    Public FolderId As Long
    Public frmMain As frmSMSExpress

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    ''' <summary>
    ''' Both lists share the main form's image list, so image indexes 16 and 18 resolve to its
    ''' images. Selecting index 0 raises SelectedIndexChanged, which fills lstContact with the first
    ''' folder's contacts.
    ''' </summary>
    Private Sub InitForm()
        lstContact.SmallImageList = frmMain.ImageList1
        lstContact2.SmallImageList = frmMain.ImageList1

        Dim objFolder As New tablePhonebook_folder(frmMain.dbConn)
        'populate the contact folder listbox
        With cboContactFolder
            ' VB's And does not short-circuit, so MoveFirst runs even if SelectAll fails, but the
            ' block runs only when both return True. The Do...Loop While adds the current row
            ' before MoveNext, so the first row is not skipped.
            If objFolder.SelectAll("ORDER BY type") And objFolder.MoveFirst Then
                .BeginUpdate()
                .Items.Clear()
                Do
                    .Items.Add(objFolder.folderName)
                Loop While objFolder.MoveNext()
                .SelectedIndex = 0
                .EndUpdate()
            End If
            objFolder.Dispose()
            objFolder = Nothing
        End With
    End Sub

    ''' <summary>
    ''' Matches on Tag (the record id) rather than on the display text, so two contacts with the
    ''' same name stay distinct. It scans the whole list, so each added item costs one pass over
    ''' lstContact2.
    ''' </summary>
    Private Function IsExistsInListView(ByVal lst As ListView, ByVal lstItem As ListViewItem) As Boolean
        Dim lst_CurrentItem As ListViewItem
        For Each lst_CurrentItem In lst.Items
            If lst_CurrentItem.Tag = lstItem.Tag Then
                Return True
            End If
        Next
        Return False
    End Function

    Private Function IsValidInput() As Boolean
        'validates the user's input

        If txtGroupName.Text.Trim() = "" Then
            MessageBox.Show("Please enter group name.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtGroupName.Select()
            Return False
        End If

        ' A group must contain at least one entry from the right-hand list.
        If lstContact2.Items.Count <= 0 Then
            MessageBox.Show("Please select a contact.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' If no contact matches, the result is never assigned, so the function returns Nothing for the
    ''' mobile number column.
    ''' </summary>
    Private Function getMobileNumber(ByVal contactId As Long) As String
        Dim objPhonebook As New tablePhoneBook(frmMain.dbConn)
        With objPhonebook
            If .searchById(contactId, "=") And .MoveFirst() Then
                getMobileNumber = .PhoneMobile
            End If
            .Dispose()
        End With
        objPhonebook = Nothing
    End Function

    ''' <summary>
    ''' Returns False when the group id is not found, and also when an exception is logged, because
    ''' the Catch never assigns the result. The name box is disabled because Edit-mode saving never
    ''' writes Name.
    ''' </summary>
    Public Function LoadGroup(ByVal groupId As Long) As Boolean
        Dim objGroup As tablePhonebook_group
        Dim objPhonebook As tablePhoneBook
        Dim s As String
        Dim contactIds As String()
        Dim cols As String()
        Dim lstItem As ListViewItem
        Try
            'searches the tablePhonebook_group by the given group id
            objGroup = New tablePhonebook_group(frmMain.dbConn)
            objPhonebook = New tablePhoneBook(frmMain.dbConn)
            With objGroup
                If .searchById(groupId, "=") And .MoveFirst() Then
                    m_GroupId = groupId
                    txtGroupName.Text = .Name
                    txtGroupName.Enabled = False
                    'retrieves all the contact in groups and add them to lstContact2 listview
                    contactIds = .group_contact.Split(","c)
                    lstContact2.BeginUpdate()

                    For Each s In contactIds
                        With objPhonebook
                            If .searchById(CType(s, Long), "=") And .MoveFirst() Then
                                ' ReDim gives a fresh three-element array for each item, with only
                                ' the first two filled.
                                ReDim cols(2)
                                cols(0) = .QuickName
                                cols(1) = .PhoneMobile
                                lstItem = New ListViewItem(cols)
                                lstItem.Tag = .Id
                                ' Index 18 marks a contact entry, the same marker btnAdd_Click
                                ' checks.
                                lstItem.ImageIndex = 18
                                lstContact2.Items.Add(lstItem)
                            End If
                        End With
                    Next
                    lstContact2.EndUpdate()
                    LoadGroup = True
                Else
                    LoadGroup = False
                End If
                .Dispose()
            End With
            objGroup = Nothing
            objPhonebook.Dispose()
            objPhonebook = Nothing
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Function

    Private Sub frmNewGroup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            InitForm()
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies selected left-hand items into the right list, skipping any whose Tag is already
    ''' there. Contacts (image 18) get their mobile number fetched by id. Any other item is copied
    ''' with a blank number and image 16.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Try
            Dim cols(2) As String
            Dim lstItem2 As ListViewItem, lItem As ListViewItem

            lstContact2.BeginUpdate()

            'show only those selected in the lstContact

            For Each lItem In lstContact.SelectedItems
                If Not IsExistsInListView(lstContact2, lItem) Then
                    If lItem.ImageIndex = 18 Then
                        'if lItem is a contact
                        cols(0) = lItem.Text
                        cols(1) = getMobileNumber(CType(lItem.Tag, Long))
                        lstItem2 = New ListViewItem(cols)
                        lstItem2.Tag = lItem.Tag
                        lstItem2.ImageIndex = 18
                    Else
                        'if litem.ImageIndex is not contact. i.e. already added in a group
                        cols(0) = lItem.Text
                        cols(1) = ""
                        lstItem2 = New ListViewItem(cols)
                        lstItem2.Tag = lItem.Tag
                        lstItem2.ImageIndex = 16
                    End If
                    lstContact2.Items.Add(lstItem2)
                End If
            Next

            lstContact2.EndUpdate()
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Removes only from the right list; the left list is untouched, so removed entries can be
    ''' added again.
    ''' </summary>
    Private Sub btnRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Try
            Dim lstItem As ListViewItem

            lstContact2.BeginUpdate()

            For Each lstItem In lstContact2.SelectedItems
                lstItem.Remove()
            Next

            lstContact2.EndUpdate()
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            If Not IsValidInput() Then
                Exit Sub
            End If


            Dim objGroup As New tablePhonebook_group(frmMain.dbConn)
            Dim _contactId As String
            Dim hasError As Boolean = False
            Dim lstItem As ListViewItem
            ' Joins the Tags of all right-hand items; for example, items tagged 3, 7 and 12 give
            ' "3,7,12".
            For Each lstItem In lstContact2.Items
                ' _contactId starts as Nothing, which compares equal to "", so the first id gets
                ' no leading comma.
                If _contactId = "" Then
                    _contactId = CType(lstItem.Tag, String)
                Else
                    _contactId &= "," & lstItem.Tag
                End If
            Next


            With objGroup

                ' AndAlso limits the lookup to Edit mode. If the stored group cannot be found, the
                ' error is shown and the dialog stays open.
                If mode = enum_View.Edit AndAlso Not (.searchById(m_GroupId, "=") And .MoveFirst()) Then
                    MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    .Dispose()
                    objGroup = Nothing
                    Exit Sub
                End If

                ' In Edit mode the existing record keeps its name and folder; only the contact
                ' list is replaced.
                If mode = enum_View.Add Then
                    .Name = txtGroupName.Text.Trim()
                    .phonebook_folder = FolderId
                    'key field
                End If
                .group_contact = _contactId

                If mode = enum_View.Add Then
                    If Not .AddNew() Then
                        hasError = True
                        MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                Else  'edit mode
                    If Not .Update() Then
                        hasError = True
                        MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
                .Dispose()
            End With
            objGroup = Nothing

            ' With ShowDialog, setting DialogResult closes the form. On a failed write it stays
            ' open so the user can retry.
            If Not hasError Then Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Resolves the selected folder name back to an id, then lists that folder's contacts on the
    ''' left. If the name is not found, it exits and leaves the previous list in place.
    ''' </summary>
    Private Sub cboContactFolder_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboContactFolder.SelectedIndexChanged
        Dim Folder_id As Long
        Dim objFolder As tablePhonebook_folder
        Dim objPhonebook As tablePhoneBook
        Dim cols As String
        Dim lstItem As ListViewItem
        Try
            objFolder = New tablePhonebook_folder(frmMain.dbConn)
            With objFolder
                '---populate the contacts in lstContact(listview)
                'get the folder id of the selected folder name
                If .searchByfolderName(cboContactFolder.Text, True) And .MoveFirst() Then
                    Folder_id = .Id
                Else
                    .Dispose()
                    objFolder = Nothing
                    Exit Sub
                End If
                .Dispose()
            End With
            objFolder = Nothing


            objPhonebook = New tablePhoneBook(frmMain.dbConn)
            '---populate the contacts under the selected folder in lstContact(listview)
            With objPhonebook
                lstContact.BeginUpdate()
                ' The list is cleared before the search, so a folder with no contacts shows an
                ' empty list.
                lstContact.Items.Clear()
                If .searchByphonebook_folder(Folder_id, "=") And .MoveFirst() Then
                    Do
                        ' The display text falls back from QuickName to LastName to FirstName; for
                        ' example, a blank QuickName and LastName "Lee" shows "Lee".
                        If .QuickName = "" Then
                            If .LastName = "" Then
                                cols = .FirstName
                            Else
                                cols = .LastName
                            End If
                        Else
                            cols = .QuickName
                        End If
                        lstItem = New ListViewItem(cols)
                        ' The Tag holds the contact id, which btnAdd_Click uses for the duplicate
                        ' check and the mobile number lookup.
                        lstItem.Tag = .Id
                        lstItem.ImageIndex = 18

                        lstContact.Items.Add(lstItem)
                    Loop While .MoveNext()
                End If

                lstContact.SortColumn(0)
                lstContact.EndUpdate()
                .Dispose()
            End With
            objPhonebook = Nothing
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking a left-hand entry acts as pressing Add for the current selection.
    ''' </summary>
    Private Sub lstContact_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstContact.DoubleClick
        btnAdd_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Double-clicking a right-hand entry acts as pressing Remove for the current selection.
    ''' </summary>
    Private Sub lstContact2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstContact2.DoubleClick
        btnRemove_Click(sender, e)
    End Sub

End Class
