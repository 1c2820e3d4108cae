' Implements a contact picker dialog that writes mobile numbers into a caller-supplied text box.
' Load runs InitForm, which fills the folder combo box and selects the first entry. That selection
' raises SelectedIndexChanged, which fills lstContact with the folder's groups and contacts. The
' user copies entries to lstContact2, and OK expands them into numbers appended to txt. Image
' index 16 marks a group whose Tag is its id, and 18 marks a contact whose Tag is its mobile
' number; adding, OK and the folder handler all rely on that convention.
Imports System.Data.OleDb

Public Class frmSearchContact

    ''' <summary>
    ''' When True, groups are left out of lstContact and each add replaces the contents of
    ''' lstContact2.
    ''' </summary>
    Private m_SelectOnlyOne As Boolean = False
    ''' <summary>
    ''' Starts at 0, so the first fill of folder 0 takes the SortColumn branch rather than ReSort.
    ''' </summary>
    Private m_PreviousSelectedIndex As Long

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Needs frmMain assigned before Load, because it supplies both the image list and the database
    ''' connection. If the query fails or returns no rows, the combo box stays empty and no contacts
    ''' are loaded.
    ''' </summary>
    Private Sub InitForm()
        Dim objContact_Folder As tablePhonebook_folder
        Dim ex As Exception

        Try
            lstContact.SmallImageList = frmMain.ImageList1
            lstContact2.SmallImageList = frmMain.ImageList1
            objContact_Folder = New tablePhonebook_folder(frmMain.dbConn)
            With cboContactFolder
                ' Folders come back ordered by type and then by name. Both calls are evaluated
                ' because And does not short-circuit.
                If objContact_Folder.SelectAll("ORDER BY type, folderName") And objContact_Folder.MoveFirst() Then
                    .BeginUpdate()
                    .Items.Clear()

                    Do While True
                        .Items.Add(objContact_Folder.folderName)

                        If objContact_Folder.MoveNext() = False Then
                            Exit Do
                        End If
                    Loop

                    ' Changing the index from -1 to 0 raises SelectedIndexChanged, which loads the
                    ' first folder into lstContact.
                    .SelectedIndex = 0
                    .EndUpdate()
                End If
                objContact_Folder.Dispose()
                objContact_Folder = Nothing
            End With
        Catch ex
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rows count as duplicates when their Tags are equal. Rows without a Tag are compared by text.
    ''' </summary>
    Private Function IsExistsInListView(ByVal lst As ListView, ByVal lstItem As ListViewItem) As Boolean
        Dim i As ListViewItem
        For Each i In lst.Items
            ' Grey entries have no Tag, so they can only match other untagged rows with the same
            ' text.
            If lstItem.Tag Is Nothing Then
                If i.Tag Is Nothing AndAlso i.Text = lstItem.Text Then Return True
            ElseIf i.Tag = lstItem.Tag Then
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Builds a comma-separated list case-insensitively. str2 is skipped whenever it occurs
    ''' anywhere inside str1, so "123" is not appended to "91234". When called with txt.Text, VB
    ''' copies the property in and assigns the result back.
    ''' </summary>
    Private Sub CombineString(ByRef str1 As String, ByVal str2 As String)
        If str1 = "" Then
            str1 = str2
        Else
            If InStr(str1, str2, CompareMethod.Text) <= 0 Then
                str1 &= "," & str2
            End If
        End If
    End Sub

    Private Sub frmSearchContact_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitForm()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies the selected left-hand rows into the two-column chosen list. Contacts show their
    ''' number in the second column, while groups (any image other than 18) get an empty one.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim i As ListViewItem
        Dim lstItem As ListViewItem
        Dim lstItems(2) As String
        Dim ex As Exception

        Try
            With lstContact2
                .BeginUpdate()
                For Each i In lstContact.SelectedItems
                    ' Rows already chosen, whether matched by Tag or by text, are skipped, so
                    ' adding twice has no effect.
                    If IsExistsInListView(lstContact2, i) = False Then
                        If i.ImageIndex = 18 Then
                            lstItems(0) = i.Text
                            lstItems(1) = i.Tag
                            lstItem = New ListViewItem(lstItems)
                            lstItem.Tag = i.Tag
                            lstItem.ImageIndex = 18
                        Else
                            lstItems(0) = i.Text
                            lstItems(1) = ""
                            lstItem = New ListViewItem(lstItems)
                            lstItem.Tag = i.Tag
                            lstItem.ImageIndex = 16
                        End If

                        ' In single-select mode the list is cleared before each add, so it never
                        ' holds more than one row.
                        If m_SelectOnlyOne = True Then
                            .Items.Clear()
                        End If
                        .Items.Add(lstItem)
                    End If
                Next
                .EndUpdate()
            End With
        Catch ex
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Dim i As ListViewItem
        Dim ex As Exception

        Try
            lstContact2.BeginUpdate()
            ' Removes every selected row from the chosen list; double-clicking lstContact2 also
            ' lands here.
            For Each i In lstContact2.SelectedItems
                i.Remove()
            Next
            lstContact2.EndUpdate()
        Catch ex
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Appends numbers to whatever txt already contains. Groups are expanded into their members'
    ''' mobile numbers, and contacts add their Tag directly.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim lstTemp As ListViewItem
        Dim strContactId As String
        Dim arContactId() As String
        Dim blError As Boolean
        Dim objGroup As tablePhonebook_group
        Dim objContact As tablePhoneBook
        Dim ex As Exception

        Try
            blError = False

            objGroup = New tablePhonebook_group(frmMain.dbConn)
            objContact = New tablePhoneBook(frmMain.dbConn)

            For Each lstTemp In lstContact2.Items
                If lstTemp.ImageIndex = 16 Then
                    'Group
                    With objGroup
                        If .searchById(lstTemp.Tag, "=") And .MoveFirst() Then
                            ' group_contact holds contact ids separated by commas; each id is
                            ' looked up on its own, and ids that fail the lookup are skipped
                            ' silently.
                            arContactId = .group_contact.Split(",")
                            For Each strContactId In arContactId
                                With objContact
                                    If .searchById(strContactId, "=") And .MoveFirst() Then
                                        CombineString(txt.Text, .PhoneMobile)
                                    End If
                                End With
                            Next
                        Else
                            ' A group lookup failure stops the loop. Numbers appended before that
                            ' point stay in txt, and DialogResult is not set.
                            blError = True
                            MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit For
                        End If
                    End With
                Else
                    ' For contacts, the Tag already holds the mobile number.
                    CombineString(txt.Text, lstTemp.Tag)
                End If
            Next
            objGroup.Dispose()
            objGroup = Nothing
            objContact.Dispose()
            objContact = Nothing

            'If blError = False, everything is ok.
            'Otherwise an error has already been shown and the dialog stays open.
            If blError = False Then
                ' Setting DialogResult on a modal form closes it and returns OK to the caller.
                Me.DialogResult = DialogResult.OK
            End If

        Catch ex
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the advanced search, which is handed lstContact2 itself so it can fill the chosen list
    ''' directly. Its own dialog result is not acted on.
    ''' </summary>
    Private Sub btnAdvSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdvSearch.Click
        Dim frmASearch As frmAdvSearch
        Dim ex As Exception

        Try
            frmASearch = New frmAdvSearch
            With frmASearch
                .frmMain = frmMain

                'Set the control which store the result.
                .lstResult = lstContact2

                If .ShowDialog(Me) = DialogResult.OK Then
                End If

                .Dispose()
            End With
            frmASearch = Nothing
        Catch ex
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds lstContact from the folder named in the combo box. If the folder lookup fails, the
    ''' method exits and leaves the previous list untouched.
    ''' </summary>
    Private Sub cboContactFolder_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboContactFolder.SelectedIndexChanged
        Dim lngContactFolderId As Long
        Dim lstTemp As ListViewItem
        Dim objPhonebook_folder As tablePhonebook_folder
        Dim objPhoneBook As tablePhoneBook
        Dim objGroup As tablePhonebook_group
        Dim strName As String
        Dim ex As Exception

        Try

            objPhonebook_folder = New tablePhonebook_folder(frmMain.dbConn)

            With objPhonebook_folder
                If .searchByfolderName(cboContactFolder.Text, True) And .MoveFirst Then
                    lngContactFolderId = .Id
                Else
                    .Dispose()
                    objPhonebook_folder = Nothing
                    Exit Sub
                End If
            End With
            objPhonebook_folder.Dispose()
            objPhonebook_folder = Nothing


            With lstContact
                .BeginUpdate()
                .Items.Clear()

                ' Groups are listed only in multi-select mode.
                If m_SelectOnlyOne = False Then
                    objGroup = New tablePhonebook_group(frmMain.dbConn)
                    With objGroup
                        If .searchByphonebook_folder(lngContactFolderId, "=") And .MoveFirst Then
                            Do While True
                                lstTemp = New ListViewItem(.Name)
                                lstTemp.ImageIndex = 16

                                ' A group with no members is greyed and left untagged.
                                If Trim(.group_contact) = "" Then
                                    lstTemp.ForeColor = Color.Gray
                                Else
                                    lstTemp.Tag = .Id
                                End If
                                lstContact.Items.Add(lstTemp)

                                If .MoveNext = False Then Exit Do
                            Loop
                        End If
                    End With
                    objGroup.Dispose()
                    objGroup = Nothing
                End If

                objPhoneBook = New tablePhoneBook(frmMain.dbConn)
                With objPhoneBook
                    If .searchByphonebook_folder(lngContactFolderId, "=") And .MoveFirst Then
                        Do While True
                            ' The display name falls back from QuickName to LastName to FirstName;
                            ' for example, an empty QuickName with LastName "Lee" shows "Lee".
                            If .QuickName <> "" Then
                                strName = .QuickName
                            ElseIf .LastName <> "" Then
                                strName = .LastName
                            Else
                                strName = .FirstName
                            End If

                            lstTemp = New ListViewItem(strName)
                            lstTemp.ImageIndex = 18

                            ' A contact without a mobile number is greyed and given no Tag.
                            If Trim(.PhoneMobile) = "" Then
                                lstTemp.ForeColor = Color.Gray
                            Else
                                lstTemp.Tag = .PhoneMobile
                            End If
                            lstContact.Items.Add(lstTemp)

                            If .MoveNext = False Then Exit Do
                        Loop
                    End If
                End With
                objPhoneBook.Dispose()
                objPhoneBook = Nothing

                ' Reloading the same folder index calls SortColumn(0). A different index is first
                ' recorded and then goes through ReSort.
                If cboContactFolder.SelectedIndex = m_PreviousSelectedIndex Then
                    .SortColumn(0)
                Else
                    m_PreviousSelectedIndex = cboContactFolder.SelectedIndex
                    .ReSort()
                End If
                .EndUpdate()
            End With

        Catch ex
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking a row adds it, just as pressing Add does.
    ''' </summary>
    Private Sub lstContact_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstContact.DoubleClick
        btnAdd_Click(sender, e)
    End Sub

    Private Sub lstContact2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstContact2.DoubleClick
        btnRemove_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Must be assigned by the caller before the form loads; it supplies dbConn and ImageList1.
    ''' </summary>
    Public frmMain As frmSMSExpress
    ''' <summary>
    ''' Receives the comma-separated numbers when OK is pressed.
    ''' </summary>
    Public txt As TextBox

    'Property SelectOnlyOne is used to decide whether user able to select only one
    'item from control or not.
    Public Property SelectOnlyOne() As Boolean
        Get
            Return m_SelectOnlyOne
        End Get

        Set(ByVal Value As Boolean)
            m_SelectOnlyOne = Value

            ' The group filter takes effect only on the next folder fill, so setting this before
            ' Load keeps groups out from the start.
            If m_SelectOnlyOne = True Then
                'Disallow multi-select
                lstContact.MultiSelect = False
            Else
                'Allow multi-select
                lstContact.MultiSelect = True
            End If
        End Set
    End Property

End Class
