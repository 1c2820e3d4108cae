Imports System.IO

''' <summary>
''' The left side is a folder tree and the right side lists groups and contacts. Selecting a node
''' sets m_CurrentFolderId and refills the list through fillLstContact, and nearly every action
''' reads that id or the selected rows' Tag and icon. frmMain must be assigned before the form
''' loads, because the Load handler builds the tree from frmMain.dbConn and child dialogs receive
''' the same frmMain. Any folder change rebuilds the whole tree with InitTreeView, which also moves
''' the selection back to Main Contacts.
''' </summary>
Public Class frmPhoneBookMain


    ''' <summary>
    ''' Column positions in lstContact. Code elsewhere reads SubItems(1) as the mobile number and
    ''' SubItems(0) as the name, so these must stay in this order.
    ''' </summary>
    Private Const COL_NAME As Integer = 0
    Private Const COL_MOBILE_NUMBER As Integer = 1
    ''' <summary>
    ''' Column 2 holds the personal phone, or the work phone when that is empty. Column 3 holds the
    ''' state and column 4 the points. The fill, search, filter and edit code all write these same
    ''' positions.
    ''' </summary>
    Private Const COL_PERSONAL_PHONE As Integer = 2
    Private Const COL_STATE As Integer = 3
    Private Const COL_POINTS As Integer = 4

    ''' <summary>
    ''' This is set as tvFolder.PathSeparator, so a node's FullPath joins its ancestors' names with
    ''' it, e.g. "Main Contacts/Friends" for a folder named Friends.
    ''' </summary>
    Private Const TREEVIEW_NODE_SEPERATOR As String = "/"
    ''' <summary>
    ''' Holds the id of the folder whose rows the list shows. tvFolder_AfterSelect sets it from the
    ''' selected node's Tag, with 0 for either root. New contacts, groups and imports go into this
    ''' folder, rename and remove act on it, the fill loops stop when it no longer matches, and
    ''' DragOver refuses drops onto it.
    ''' </summary>
    Private m_CurrentFolderId As Long
    ''' <summary>
    ''' The owner form supplies the database connection (dbConn) and the send and refresh calls. It
    ''' must be set before Load, because InitTreeView reads frmMain.dbConn, and the Closed handler
    ''' clears frmMain.m_PhoneFrm through it.
    ''' </summary>
    Public frmMain As frmSMSExpress
    ''' <summary>
    ''' Passed only to showIcon, which turns it into an image index. No row keeps the enum value
    ''' itself.
    ''' </summary>
    Public Enum enum_ItemType
        Contact
        Group
    End Enum

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Called from InitControls at load and from the Resize handler, so the first status panel
    ''' follows the form width.
    ''' </summary>
    Private Sub resizeStatusBar()
        Try
            ' Status2 is 200 wide, so the first panel takes the rest of the form width. Any
            ' failure while resizing is ignored.
            Status.Width = Me.Width - 200
        Catch ex As Exception
            '
        End Try
    End Sub
    ''' <summary>
    ''' The status bar is sized before the tree is built. Building the tree selects Main Contacts,
    ''' which fills the list and writes the item count into that status panel.
    ''' </summary>
    Private Sub InitControls()
        resizeStatusBar()
        InitTreeView()
    End Sub
    ''' <summary>
    ''' Rebuilds the folder tree from the database: two fixed roots, then each folder record as a
    ''' child of the root that matches its type. Every folder add, rename or remove calls this, so
    ''' after any of them the selection returns to Main Contacts and the list is refilled for folder
    ''' 0.
    ''' </summary>
    Private Sub InitTreeView()
        tvFolder.BeginUpdate()
        ' Clearing first means a rebuild never leaves duplicate or stale nodes, such as a removed
        ' folder or a folder's old name.
        tvFolder.Nodes.Clear()
        Dim node As TreeNode = New TreeNode("Main Contacts")
        Dim ruleWorkingNode As TreeNode = New TreeNode("Rule working folder")
        tvFolder.Nodes.Add(node)
        tvFolder.Nodes.Add(ruleWorkingNode)
        Dim n As TreeNode
        With New tablePhonebook_folder(frmMain.dbConn)
            ' Folders of type 0 go under "Main Contacts" and type 1 under "Rule working folder".
            ' The Id stored in Tag is what every folder action reads.
            If .SelectAll("WHERE type = 0") = True And .MoveFirst Then
                ' The body runs before MoveNext is tested, so the row that MoveFirst positioned is
                ' added before the cursor moves on. The loop ends when MoveNext returns False
                ' after the last row.
                Do
                    n = New TreeNode(.folderName)
                    n.Tag = .Id
                    node.Nodes.Add(n)
                Loop While .MoveNext() = True
            End If
            If .SelectAll("WHERE type = 1") = True And .MoveFirst Then
                Do
                    n = New TreeNode(.folderName)
                    n.Tag = .Id
                    ruleWorkingNode.Nodes.Add(n)
                Loop While .MoveNext() = True
            End If
            ' Disposing inside the With block releases the table object once both folder queries
            ' have been read.
            .Dispose()
        End With
        ' Both roots are expanded so every subfolder is visible without the user opening them.
        node.ExpandAll()
        ruleWorkingNode.ExpandAll()
        tvFolder.EndUpdate()
        tvFolder.PathSeparator = TREEVIEW_NODE_SEPERATOR
        ' The tree is sorted, and "Main Contacts" sorts before "Rule working folder", so Nodes(0)
        ' is Main Contacts. Selecting it raises AfterSelect, which loads folder 0.
        tvFolder.SelectedNode = tvFolder.Nodes(0)
    End Sub
    ''' <summary>
    ''' Sets the row icon, which also marks the row's kind (18 contact, 16 group). Other code tests
    ''' these numbers instead of keeping a separate type field.
    ''' </summary>
    Private Sub showIcon(ByVal lstItem As ListViewItem, ByVal itemType As enum_ItemType)
        Select Case itemType
            Case enum_ItemType.Contact
                lstItem.ImageIndex = 18
            Case enum_ItemType.Group
                lstItem.ImageIndex = 16
        End Select
    End Sub
    ''' <summary>
    ''' Clears the list, then loads every group and every contact stored with the given folder id.
    ''' Each row is tagged with its record Id and marked by its icon. Callers pass
    ''' m_CurrentFolderId, so 0 lists the records kept at root level. Afterwards no row is selected,
    ''' which is why Delete and Edit are switched off and the count is refreshed.
    ''' </summary>
    Private Sub fillLstContact(ByVal folder As Long)
        lstContact.BeginUpdate()
        lstContact.Items.Clear()
        ' Six slots for five columns. The same array is reused for every row, so any slot a row
        ' does not set keeps the value from the row before.
        Dim arInfo(5) As String
        Dim ItemView As ListViewItem
        ' Groups are read before contacts while arInfo(1) to arInfo(5) are still empty. Group rows
        ' only set arInfo(0), so if they came after contacts they would show the last contact's
        ' phone, state and credits.
        With New tablePhonebook_group(frmMain.dbConn)
            ' This uses the same search-then-MoveFirst test as InitTreeView. When the folder holds
            ' no group, MoveFirst fails and no group row is added.
            If .searchByphonebook_folder(folder, "=") = True And .MoveFirst() Then
                Do
                    ' Stops filling as soon as the selected folder is no longer the one being
                    ' listed, so rows from a folder the user has left are not added.
                    If Not m_CurrentFolderId = folder Then
                        Exit Do
                    End If
                    arInfo(0) = .Name
                    ' The constructor copies the six strings into the item's subitems, so later
                    ' writes to arInfo do not change rows already added. The sixth slot is never
                    ' assigned and stays empty in every row.
                    ItemView = New ListViewItem(arInfo)
                    ' The record Id kept in Tag is the key that deleting, editing, moving, sending
                    ' and exporting use to reach the database record behind the row.
                    ItemView.Tag = .Id
                    showIcon(ItemView, enum_ItemType.Group)
                    lstContact.Items.Add(ItemView)
                Loop While .MoveNext = True
            End If
            .Dispose()
        End With
        With New tablePhoneBook(frmMain.dbConn)
            If .searchByphonebook_folder(folder, "=") = True And .MoveFirst() Then
                Dim strPhone As String
                Do
                    If Not m_CurrentFolderId = folder Then
                        Exit Do
                    End If
                    ' The display name is the quick name, else the last name, else the first name.
                    If .QuickName.Trim = "" Then
                        If .LastName.Trim = "" Then
                            arInfo(0) = .FirstName
                        Else
                            arInfo(0) = .LastName
                        End If
                    Else
                        arInfo(0) = .QuickName
                    End If
                    ' Columns 1 to 4 are written for every contact, so no contact row inherits
                    ' values from the row before it.
                    arInfo(1) = .PhoneMobile
                    strPhone = .PhonePersonal
                    ' The fixed line column falls back to the work phone when there is no personal
                    ' phone.
                    If strPhone.Trim = "" Then
                        strPhone = .PhoneWork
                    End If
                    arInfo(2) = strPhone
                    arInfo(3) = .State
                    ' points is converted to text as it is stored in the String array.
                    arInfo(4) = .points
                    ItemView = New ListViewItem(arInfo)
                    ItemView.Tag = .Id
                    showIcon(ItemView, enum_ItemType.Contact)
                    lstContact.Items.Add(ItemView)
                Loop While .MoveNext = True
            End If
            .Dispose()
        End With
        lstContact.ReSort()
        lstContact.EndUpdate()
        ' Items.Clear dropped the selection, and these buttons act on selected rows. They stay
        ' disabled until SelectedIndexChanged turns them on.
        tbDelete.Enabled = False
        tbEdit.Enabled = False
        refreshItemCount()
    End Sub
#Region "Refresh Status"
    ''' <summary>
    ''' Writes text such as "12 item(s), 2 item(s) selected." into the first status panel. It runs
    ''' after each fill or database search and on every selection change.
    ''' </summary>
    Private Sub refreshItemCount()
        Status.Text = lstContact.Items.Count & " item(s), " & lstContact.SelectedItems.Count & " item(s) selected."
        ' DoEvents lets the status text paint at once. It can also run other queued events before
        ' the caller continues.
        Application.DoEvents()
    End Sub
#End Region
    ''' <summary>
    ''' Asks for confirmation, then deletes the database record behind each selected row. The row's
    ''' icon picks the group or contact table, and its Tag gives the Id. Each row is taken out of
    ''' the list as soon as its record is deleted. If any step fails, the list is refilled from the
    ''' database so it shows the stored state rather than the partial removals.
    ''' </summary>
    Private Sub deleteSelectedItems()
        ' With nothing selected, the method returns without asking.
        If lstContact.SelectedItems.Count > 0 Then
            If MessageBox.Show("Confirm to delete the selected items?", _
                            "SMS Express", MessageBoxButtons.YesNo, _
                            MessageBoxIcon.Question) = DialogResult.No Then Exit Sub
            Dim IsError As Boolean = False
            Dim g As tablePhonebook_group
            Dim m As tablePhoneBook
            Dim listItem As ListViewItem
            ' All deletes share one transaction. The first failure ends the loop, and IsError is
            ' passed to endTrans once the loop is done.
            Dim sqlTrn As OleDb.OleDbTransaction = beginTrans(frmMain.dbConn)
            ' Both table objects get the same transaction, so every delete, group or contact, runs
            ' inside it.
            m = New tablePhoneBook(frmMain.dbConn)
            m.SqlTrn = sqlTrn
            g = New tablePhonebook_group(frmMain.dbConn)
            g.SqlTrn = sqlTrn
            lstContact.BeginUpdate()
            For Each listItem In lstContact.SelectedItems
                ' ImageIndex is the only record of a row's kind: 16 marks a group and 18 a
                ' contact. Deleting, exporting, sending, dragging and editing all read it back, so
                ' changing the icons in showIcon changes how rows are handled.
                If listItem.ImageIndex = 16 Then
                    'group
                    With g
                        ' The record is looked up by the Id in Tag, and Delete is attempted only
                        ' once MoveFirst has found it.
                        If .searchById(CType(listItem.Tag, Long), "=") = True _
                                            And .MoveFirst Then
                            If Not .Delete Then
                                IsError = True
                                ' The loop stops at the first failure. Selected rows after it keep
                                ' their records and stay in the list until the reload below.
                                MessageBox.Show(.ErrMessage, _
                                                 "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Exit For
                            Else
                                listItem.Remove()
                            End If
                        Else
                            ' A lookup that finds no record also counts as a failure and stops the
                            ' loop, showing whatever ErrMessage holds.
                            IsError = True
                            MessageBox.Show(.ErrMessage, _
                                             "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit For
                        End If
                    End With
                Else
                    'contact
                    With m
                        If .searchById(CType(listItem.Tag, Long), "=") = True _
                                            And .MoveFirst Then
                            If Not .Delete Then
                                IsError = True
                                MessageBox.Show(.ErrMessage, _
                                                 "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Exit For
                            Else
                                listItem.Remove()
                            End If
                        Else
                            IsError = True
                            MessageBox.Show(.ErrMessage, _
                                             "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit For
                        End If
                    End With
                End If
            Next
            ' Painting resumes before the transaction ends, so the list already shows the rows
            ' removed so far.
            lstContact.EndUpdate()
            endTrans(sqlTrn, IsError)
            ' The list is reloaded only on error. After full success, each row was already removed
            ' as its record went, so no reload is needed.
            If IsError Then fillLstContact(m_CurrentFolderId)
            ' Both table objects are released after the transaction has been ended.
            m.Dispose()
            m = Nothing
            g.Dispose()
            g = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Removes a folder record only when no contact and no group is stored in it. Contacts are
    ''' checked first, then groups, and the first item found stops the removal with a warning. Any
    ''' search that fails shows the table's ErrMessage and returns False. Example: a folder with one
    ''' group and no contacts passes the contact check and is refused at the group check.
    ''' </summary>
    Private Function removeFolder(ByVal FolderId As Long) As Boolean
        ' Both root nodes have no Tag, which reads as 0, so 0 means a root and is never removed.
        If FolderId = 0 Then
            'Cannot remove folder
            Return False
        End If
        With New tablePhoneBook(frmMain.dbConn)
            ' Contacts and groups are counted here. Any item still in the folder blocks the removal.
            If .searchByphonebook_folder(FolderId, "=") = True Then
                ' MoveFirst succeeds only when the search returned at least one row, so True here
                ' means the folder is not empty.
                If .MoveFirst = True Then
                    MessageBox.Show("There is item in the folder, please remove the item first.", _
                                    "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    .Dispose()
                    Return False
                End If
            Else
                MessageBox.Show(.ErrMessage, _
                                "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                .Dispose()
                Return False
            End If
            .Dispose()
        End With
        With New tablePhonebook_group(frmMain.dbConn)
            If .searchByphonebook_folder(FolderId, "=") = True Then
                If .MoveFirst = True Then
                    MessageBox.Show("There is item in the folder, please remove the item first.", _
                                    "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    .Dispose()
                    Return False
                End If
            Else
                MessageBox.Show(.ErrMessage, _
                                "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                .Dispose()
                Return False
            End If
            .Dispose()
        End With
        With New tablePhonebook_folder(frmMain.dbConn)
            ' The folder record is looked up by Id and then deleted. A failed Delete is reported
            ' in a message box here.
            If .searchById(FolderId, "=") = True Then
                If .MoveFirst Then
                    If .Delete() = False Then
                        MessageBox.Show(.ErrMessage, _
                                        "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
            Else
                MessageBox.Show(.ErrMessage, _
                                "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            .Dispose()
        End With
        ' Callers rebuild the tree when this returns True. False is returned only for id 0, a
        ' folder that still holds contacts or groups, or a failed lookup.
        Return True
    End Function
    ''' <summary>
    ''' inputString receives the text even when the dialog is cancelled, so callers must check for
    ''' DialogResult.OK before using it.
    ''' </summary>
    Private Function getInputString(ByRef inputString As String, ByVal strTitle As String, ByVal strQuestion As String, Optional ByVal strDefault As String = "") As DialogResult
        ' Builds a myInputBox with the given title, question and default text and shows it as a
        ' modal dialog of this form. The DialogResult is returned through the function name, and
        ' the typed text is handed back by reference.
        Dim formInput As myInputBox
        formInput = New myInputBox
        With formInput
            .Text = strTitle
            .txtAnswer.Text = strDefault
            .lblQuestion.Text = strQuestion
            getInputString = .ShowDialog(Me)
            ' The text is copied out before Dispose, after which the dialog's controls are no
            ' longer used.
            inputString = .txtAnswer.Text
            .Dispose()
        End With
        formInput = Nothing
    End Function
    ''' <summary>
    ''' Rebuilds the list from database queries over every folder. It loads groups whose Name or
    ''' group_contact contains the text, then contacts whose first, last, quick or company name,
    ''' state or mobile contains it. LIKE with % on both sides matches anywhere in the field, e.g.
    ''' "ann" finds "Joanna". Because group_contact holds contact ids, a numeric search such as "7"
    ''' also matches a group whose list is "3,17".
    ''' </summary>
    Private Sub doSearch(ByVal strSearch As String)
        ' Single quotes are doubled so the text stays inside the SQL string literal. This search
        ' covers every folder.
        strSearch = Replace(strSearch, "'", "''")
        lstContact.BeginUpdate()
        lstContact.Items.Clear()
        ' Uses the same shared-array pattern as fillLstContact. Groups come first, so their rows
        ' show no leftover contact columns.
        Dim arInfo(5) As String
        Dim ItemView As ListViewItem
        With New tablePhonebook_group(frmMain.dbConn)
            If .SelectAll("WHERE Name LIKE '%" & strSearch & "%' OR group_contact LIKE '%" & _
                                strSearch & "%'") = True And .MoveFirst Then
                Do
                    arInfo(0) = .Name
                    ItemView = New ListViewItem(arInfo)
                    ItemView.Tag = .Id
                    showIcon(ItemView, enum_ItemType.Group)
                    lstContact.Items.Add(ItemView)
                Loop While .MoveNext = True
            End If
            .Dispose()
        End With
        With New tablePhoneBook(frmMain.dbConn)
            If .SelectAll("WHERE FirstName LIKE '%" & strSearch & "%' OR " & _
                                "LastName LIKE '%" & strSearch & "%' OR " & _
                                "QuickName LIKE '%" & strSearch & "%' OR " & _
                                "CompanyName LIKE '%" & strSearch & "%' OR " & _
                                "State LIKE '%" & strSearch & "%' OR " & _
                                "PhoneMobile LIKE '%" & strSearch & "%'") = True And .MoveFirst Then
                Do
                    If .QuickName.Trim = "" Then
                        If .LastName.Trim = "" Then
                            arInfo(0) = .FirstName
                        Else
                            arInfo(0) = .LastName
                        End If
                    Else
                        arInfo(0) = .QuickName
                    End If
                    arInfo(1) = .PhoneMobile
                    ' Unlike fillLstContact, column 2 here shows only the personal phone, with no
                    ' fallback to the work phone.
                    arInfo(2) = .PhonePersonal
                    arInfo(3) = .State
                    arInfo(4) = .points
                    ItemView = New ListViewItem(arInfo)
                    ItemView.Tag = .Id
                    showIcon(ItemView, enum_ItemType.Contact)
                    lstContact.Items.Add(ItemView)
                Loop While .MoveNext = True
            End If
            .Dispose()
        End With
        ' m_CurrentFolderId is left unchanged. New contact, import and Reload still target the
        ' folder selected in the tree, not the folders the results came from.
        lstContact.EndUpdate()
        tbDelete.Enabled = False
        tbEdit.Enabled = False
        refreshItemCount()
    End Sub
    ''' <summary>
    ''' Makes no database query and reads txtSearch.Text untrimmed, while the all-folder search
    ''' receives trimmed text. InStr returns the 1-based position of the match, or 0 when the text
    ''' is absent, so each test means "contains". An empty search text makes InStr return 1, so
    ''' every row is kept. Example: "smi" keeps a row named "Smith".
    ''' </summary>
    Private Sub doSearch()
        lstContact.BeginUpdate()
        Dim lstItem As ListViewItem
        For Each lstItem In lstContact.Items
            ' Filters the rows already in the list instead of querying again. Only name, mobile,
            ' fixed line and state are checked, case-insensitively. Repeated searches narrow the
            ' list further, and Reload restores it.
            If (InStr(lstItem.SubItems(1).Text, txtSearch.Text, _
                CompareMethod.Text) > 0) Or (InStr(lstItem.SubItems(0).Text, _
                txtSearch.Text, CompareMethod.Text) > 0) Or (InStr(lstItem.SubItems(2).Text, _
                txtSearch.Text, CompareMethod.Text) > 0) Or (InStr(lstItem.SubItems(3).Text, _
                txtSearch.Text, CompareMethod.Text) > 0) Then
            Else
                lstItem.Remove()
            End If
        Next
        lstContact.EndUpdate()
    End Sub
    ''' <summary>
    ''' Returns the mobile numbers of a group's members as one comma-separated string, looking up
    ''' each member id with a single reused phonebook table object. res starts as Nothing, and VB
    ''' treats Nothing = "" as True, so the first number is stored without a leading comma. When the
    ''' group is not found or no member matches, Nothing is returned, which concatenates as an empty
    ''' string.
    ''' </summary>
    Private Function getGroupContacts(ByVal groupId As Long) As String
        Dim res As String
        Dim g As tablePhonebook_group = New tablePhonebook_group(frmMain.dbConn)
        Dim c As tablePhoneBook = New tablePhoneBook(frmMain.dbConn)
        With g
            If .searchById(groupId, "=") = True And .MoveFirst = True Then
                Dim arContact() As String
                Dim contact As String
                ' group_contact is a comma-separated list of contact ids, and every entry must
                ' parse as a Long. Ids with no matching contact are skipped. Example: "3,7" gives
                ' the mobile numbers of contacts 3 and 7 joined as "m3,m7".
                arContact = Split(.group_contact, ",")
                For Each contact In arContact
                    ' Each entry is converted with CType before the lookup. A found contact adds
                    ' its PhoneMobile even when it is empty, which gives a pair of adjacent commas
                    ' in the result.
                    If c.searchById(CType(contact, Long), "=") And c.MoveFirst Then
                        If res = "" Then
                            res = c.PhoneMobile
                        Else
                            res = res & "," & c.PhoneMobile
                        End If
                    End If
                Next
            End If
            .Dispose()
        End With
        ' The contact table object is released after the group's With block has disposed the group
        ' table.
        c.Dispose()
        Return res
    End Function
#Region "Form events"
    ''' <summary>
    ''' An exception during setup is written to the application error log, and the form still opens,
    ''' possibly with an empty tree.
    ''' </summary>
    Private Sub frmPhoneBookMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            InitControls()
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub frmPhoneBookMain_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Clears the main form's reference to this window once it closes.
        frmMain.m_PhoneFrm = Nothing
    End Sub

    Private Sub frmPhoneBookMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        resizeStatusBar()
    End Sub
#End Region
#Region "Form event - Context menu item"
    ''' <summary>
    ''' Changes the mobile number of the first selected row. In the same ExecSQLs call, it rewrites
    ''' that number in the GSMOutbox sender and receiverno columns so stored messages follow the new
    ''' number. Example: old "+9876" and new "4321" set phoneMobile to "4321" for the row's Id and
    ''' change every outbox sender or receiver equal to "+9876" or "9876". The list cell changes
    ''' only when the statements succeed.
    ''' </summary>
    Private Sub cmnuChangeMobileNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuChangeMobileNo.Click
        If lstContact.SelectedItems.Count > 0 Then
            Dim itm As ListViewItem
            ' Only the first selected row is changed.
            itm = lstContact.SelectedItems(0)
            Dim oldnumber As String
            oldnumber = itm.SubItems(1).Text
            ' Group rows have an empty column 1, so this check also stops a mobile change on a
            ' group.
            If Trim(oldnumber) = "" Then
                MessageBox.Show("You cannot change the mobile number because it is empty.", _
                                "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            Dim frm As myInputBox
            frm = New myInputBox
            With frm
                .Text = "Change mobile number (Old: """ & itm.SubItems(1).Text & """)"
                .lblQuestion.Text = "New number"
                If .ShowDialog(Me) = DialogResult.OK Then
                    Dim oldnumber2 As String
                    ' The old number without its first character, e.g. "+1234" gives "1234".
                    ' Outbox rows are rewritten when they hold either form. A one-character number
                    ' gives "" here.
                    oldnumber2 = Strings.Right(oldnumber, oldnumber.Length - 1)
                    ' The new number is trimmed and has its single quotes doubled for the SQL
                    ' literals. The list cell later gets the trimmed text without that doubling.
                    Dim newnumber As String = Replace(Trim(.txtAnswer.Text), "'", "''")
                    Dim sqlOld As String = Replace(oldnumber, "'", "''")
                    Dim sqlOld2 As String = Replace(oldnumber2, "'", "''")
                    Dim errMsg As String
                    Dim sqls As ArrayList
                    sqls = New ArrayList
                    ' itm.Tag, the record Id, is appended directly as the numeric key of the
                    ' update.
                    sqls.Add("UPDATE phonebook SET phoneMobile = '" & newnumber & _
                                "' WHERE Id = " & itm.Tag)
                    sqls.Add("UPDATE GSMOutbox set sender = '" & newnumber & "' WHERE sender IN ('" & _
                                sqlOld & "','" & sqlOld2 & "')")
                    sqls.Add("UPDATE GSMOutbox set receiverno = '" & newnumber & "' WHERE receiverno IN ('" & _
                                sqlOld & "','" & sqlOld2 & "')")
                    ' All three statements go to ExecSQLs together. On failure errMsg is shown and
                    ' the list cell keeps the old number.
                    If ExecSQLs(sqls, frmMain.dbConn, errMsg) = True Then
                        itm.SubItems(1).Text = Trim(.txtAnswer.Text)
                        MessageBox.Show("Mobile number updated.", _
                                            "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show(errMsg, _
                                            "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
                .Dispose()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Opens the customised-message dialog with one preview row per selected row: the name, "0", an
    ''' empty field and the mobile number, with the record Id carried over in Tag. Group rows are
    ''' copied the same way, with the empty number their row holds. Nothing in the list is reloaded
    ''' after the dialog closes.
    ''' </summary>
    Private Sub cmnuSendCustomise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuSendCustomise.Click
        If lstContact.SelectedItems.Count > 0 Then
            Dim form As frmNewCustSMS
            form = New frmNewCustSMS
            Dim lstItem As ListViewItem
            Dim li As ListViewItem
            ' Four slots hold the preview's four fields. Each row overwrites all four, so nothing
            ' carries over between rows.
            Dim arInfo(3) As String
            With form
                .frmMain = Me.frmMain
                ' Preselects the first content type before the dialog is shown.
                .cboContentType.SelectedIndex = 0
                With .lstPreview
                    .BeginUpdate()
                    .Items.Clear()
                    For Each lstItem In lstContact.SelectedItems
                        arInfo(0) = lstItem.SubItems(0).Text
                        arInfo(1) = "0"
                        arInfo(2) = ""
                        arInfo(3) = lstItem.SubItems(1).Text
                        li = New ListViewItem(arInfo)
                        li.Tag = lstItem.Tag
                        .Items.Add(li)
                    Next
                    .EndUpdate()
                End With
                .ShowDialog(Me)
                .Dispose()
            End With
        End If
    End Sub
    Private Sub cmnuSendBusinessCard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuSendBusinessCard.Click
        If lstContact.SelectedItems.Count > 0 Then
            Dim itm As ListViewItem
            ' A business card is built from the first selected row only.
            itm = lstContact.SelectedItems(0)
            Dim f As frmNewBusinessCard
            f = New frmNewBusinessCard
            With f
                .frmMain = Me.frmMain
                .txtContactName.Text = itm.SubItems(0).Text
                .txtContactNumber.Text = itm.SubItems(1).Text
                ' Sending starts on the main form only when the dialog closes with OK.
                If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    'Send
                    frmMain.StartSendSMS()
                End If
                .Dispose()
            End With
            f = Nothing
        End If
    End Sub
    Private Sub mnuExportSIMMemory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExportSIMMemory.Click
        Dim fExportContacts As frmExportContacts
        ' The export dialog receives the list control itself and the chosen memory kind, SIM here
        ' and phone in the handler below.
        fExportContacts = New frmExportContacts(Me.frmMain, Me.lstContact, frmExportContacts.enum_memory.SIM_Memory)
        With fExportContacts
            .ShowDialog(Me)
            .Dispose()
        End With
        fExportContacts = Nothing
    End Sub

    Private Sub mnuExportPhoneMemory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExportPhoneMemory.Click
        Dim fExportcontacts As frmExportContacts
        fExportcontacts = New frmExportContacts(Me.frmMain, Me.lstContact, frmExportContacts.enum_memory.Phone_Memory)
        With fExportcontacts
            .ShowDialog(Me)
            .Dispose()
        End With
        fExportcontacts = Nothing
    End Sub
    ''' <summary>
    ''' Writes the selected contacts to a CSV file. Contact ids from the selected rows' Tag are
    ''' joined into one IN list, e.g. rows with Ids 3 and 7 give "WHERE Id IN (3,7)", and each
    ''' matching record becomes one line under a fixed header. Groups are left out once the user
    ''' agrees. Nothing is written if only groups were selected or the save dialog is cancelled.
    ''' </summary>
    Private Sub mnuExportCSVFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExportCSVFile.Click
        If lstContact.SelectedItems.Count <= 0 Then
            MessageBox.Show("Please select contacts for export.", _
                            "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        Dim bGroupSelected As Boolean = False
        Dim itm As ListViewItem
        ' sids starts as Nothing, which VB compares equal to "", so the first id is stored without
        ' a comma.
        Dim sids As String
        For Each itm In lstContact.SelectedItems
            ' Only contacts (icon 18) are exported. Groups just raise the confirmation below.
            If itm.ImageIndex = 18 Then
                If sids = "" Then
                    sids = CType(itm.Tag, String)
                Else
                    sids = sids & "," & itm.Tag
                End If
            Else
                bGroupSelected = True
            End If
        Next
        If bGroupSelected Then
            If MessageBox.Show("Contact group will not export. Do you want to continue?", _
                               "SMS Express", MessageBoxButtons.YesNo, _
                               MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
        End If
        ' This is reached when every selected row was a group and the user chose to continue.
        If sids = "" Then
            MessageBox.Show("Please select contacts for export.", _
                            "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        If sfd.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Dim strWhere As String
            strWhere = "WHERE Id IN (" & sids & ")"
            Dim fs As FileStream
            Dim sw As StreamWriter
            With New tablePhoneBook(frmMain.dbConn)
                ' The file is created only when records are found, so a failed or empty query
                ' leaves no file and shows ErrMessage instead.
                If .SelectAll(strWhere) And .MoveFirst Then
                    ' FileMode.Create replaces any existing file of that name.
                    fs = New FileStream(sfd.FileName, FileMode.Create)
                    sw = New StreamWriter(fs)
                    ' The header has no line break. Each record starts with WriteLine, so the file
                    ' does not end with a blank line, and the field order below must match this
                    ' header.
                    sw.Write("First Name,Last Name,Quick Name,Company Name,Email Personal,Email Work,Email Other,Website,Phone Personal,Phone work,Phone Mobile,Phone Pager,Phone Fax,Phone Other,Street,City,State,Zip Code,Country,Date Of Birth,Note,Points")
                    Do
                        sw.WriteLine()
                        ' Every text field is wrapped in double quotes, with inner quotes doubled,
                        ' e.g. a"b is written as "a""b". This keeps commas and quotes inside one
                        ' field.
                        sw.Write("""" & Replace(.FirstName, """", """""") & """,")
                        sw.Write("""" & Replace(.LastName, """", """""") & """,")
                        sw.Write("""" & Replace(.QuickName, """", """""") & """,")
                        sw.Write("""" & Replace(.CompanyName, """", """""") & """,")
                        sw.Write("""" & Replace(.EmailPersonal, """", """""") & """,")
                        sw.Write("""" & Replace(.EmailWork, """", """""") & """,")
                        sw.Write("""" & Replace(.EmailOther, """", """""") & """,")
                        sw.Write("""" & Replace(.Website, """", """""") & """,")
                        sw.Write("""" & Replace(.PhonePersonal, """", """""") & """,")
                        sw.Write("""" & Replace(.PhoneWork, """", """""") & """,")
                        sw.Write("""" & Replace(.PhoneMobile, """", """""") & """,")
                        sw.Write("""" & Replace(.PhonePager, """", """""") & """,")
                        sw.Write("""" & Replace(.PhoneFax, """", """""") & """,")
                        sw.Write("""" & Replace(.PhoneOther, """", """""") & """,")
                        sw.Write("""" & Replace(.Street, """", """""") & """,")
                        sw.Write("""" & Replace(.City, """", """""") & """,")
                        sw.Write("""" & Replace(.State, """", """""") & """,")
                        sw.Write("""" & Replace(.ZipCode, """", """""") & """,")
                        sw.Write("""" & Replace(.Country, """", """""") & """,")
                        ' Date of birth and credits are written without quotes.
                        sw.Write(CType(.DOB, String) & ",")
                        sw.Write("""" & Replace(.Note, """", """""") & """,")
                        ' The last field has no trailing comma, so each line carries 22 fields,
                        ' matching the 22 names in the header.
                        sw.Write(.points)
                    Loop While .MoveNext()
                    ' The writer is closed before the stream it wraps, which flushes its buffered
                    ' text to the file.
                    sw.Close()
                    fs.Close()
                    MessageBox.Show("CSV File export successfully.", "SMS Express", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show(.ErrMessage, _
                                    "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                .Dispose()
            End With
        End If
    End Sub

    ''' <summary>
    ''' The context-menu export items reuse the main-menu handlers, so both menus behave the same.
    ''' </summary>
    Private Sub cmnuExportSIM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuExportSIM.Click
        Call mnuExportSIMMemory_Click(sender, e)
    End Sub
    Private Sub cmnuExportPhone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuExportPhone.Click
        Call mnuExportPhoneMemory_Click(sender, e)
    End Sub
    Private Sub cmnuExportCSVFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuExportCSVFile.Click
        Call mnuExportCSVFile_Click(sender, e)
    End Sub
#End Region
#Region "Form event - Context menu item (treeview)"
    Private Sub cmnuFolderRightClick_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuFolderRightClick.Popup
        cmnuNewContact2.Visible = False
        cmnuNewGroup2.Visible = False
        cmnuSep1.Visible = False
        cmnuNewFolder.Visible = False
        cmnuRename.Visible = False
        cmnuRemove.Visible = False
        ' Every item is hidden first, so a node that fails the tests below shows an empty menu.
        If tvFolder.SelectedNode Is Nothing Then
            Return
        End If
        ' Root nodes get no menu items. Only subfolders of "Main Contacts" show them, so rule
        ' working subfolders get none. Roots are matched by their text, and every other node has a
        ' parent.
        Select Case tvFolder.SelectedNode.Text
            Case "Main Contacts", "Rule working folder"

            Case Else
                'do show menu, if it is in "Main folder"
                If tvFolder.SelectedNode.Parent.Text = "Main Contacts" Then
                    cmnuNewContact2.Visible = True
                    cmnuNewGroup2.Visible = True
                    cmnuSep1.Visible = True
                    cmnuNewFolder.Visible = True
                    cmnuRename.Visible = True
                    cmnuRemove.Visible = True
                End If
        End Select
    End Sub
    ''' <summary>
    ''' The context-menu folder commands go to the main-menu handlers, which act on
    ''' m_CurrentFolderId and the selected node.
    ''' </summary>
    Private Sub cmnuNewFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuNewFolder.Click
        Call mnuNewFolder_Click(sender, e)
    End Sub
    Private Sub cmnuRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuRename.Click
        Call mnuRenameFolder_Click(sender, e)
    End Sub
#End Region
#Region "Form event - Context menu"
    ''' <summary>
    ''' Opens the message history for the single selected row's mobile number. The popup offers this
    ''' item only for one row with a non-empty number. loadHistory runs before ShowDialog, so the
    ''' history is filled when the dialog appears.
    ''' </summary>
    Private Sub cmnuViewHistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuViewHistory.Click
        If lstContact.SelectedItems.Count = 1 Then
            Dim itm As ListViewItem
            itm = lstContact.SelectedItems(0)
            Dim number As String
            number = itm.SubItems(1).Text
            Dim frmSMSHistory As frmSMSHistory
            frmSMSHistory = New frmSMSHistory(Me.frmMain, number)
            With frmSMSHistory
                .Text = "SMS History of " & _
                        getPhoneNumber(number, True)
                .loadHistory()
                .ShowDialog(Me)
                .Dispose()
            End With
            frmSMSHistory = Nothing
        End If
    End Sub
    ''' <summary>
    ''' When anything is selected, every row command is shown and only the history item depends on
    ''' the selection. Otherwise every row command and both separators are hidden.
    ''' </summary>
    Private Sub cmnuItemRightClick_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuItemRightClick.Popup
        If Me.lstContact.SelectedItems.Count > 0 Then
            Me.cmnuSendMessage.Visible = True
            cmnuSendBusinessCard.Visible = True
            cmnuSep3.Visible = True
            cmnuExportContact.Visible = True
            cmnuSendCustomise.Visible = True
            cmnuChangeMobileNo.Visible = True
            ' History is offered only for exactly one selected row that has a mobile number.
            If Me.lstContact.SelectedItems.Count = 1 Then
                If Me.lstContact.SelectedItems(0) _
                        .SubItems(1).Text.Trim = "" Then
                    Me.cmnuSep2.Visible = False
                    Me.cmnuViewHistory.Visible = False
                Else
                    Me.cmnuSep2.Visible = True
                    Me.cmnuViewHistory.Visible = True
                End If
            Else
                Me.cmnuSep2.Visible = False
                Me.cmnuViewHistory.Visible = False
            End If
        Else
            Me.cmnuSendMessage.Visible = False
            cmnuSendBusinessCard.Visible = False
            Me.cmnuSep2.Visible = False
            Me.cmnuViewHistory.Visible = False
            cmnuSep3.Visible = False
            cmnuExportContact.Visible = False
            cmnuSendCustomise.Visible = False
            cmnuChangeMobileNo.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Builds the receiver list from the selected rows and opens a new-message dialog with it.
    ''' Contacts add their column 1 number, and rows with any other icon add nothing. Example: a
    ''' contact "0123" followed by a group of "0456,0789" gives "0123,0456,0789". receivers starts
    ''' as Nothing, which VB compares equal to "", so no leading comma is written.
    ''' </summary>
    Private Sub cmnuSendMessage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuSendMessage.Click
        If lstContact.SelectedItems.Count <= 0 Then
            'nothing selected
            Exit Sub
        End If
        Dim receivers As String
        Dim itm As ListViewItem
        With lstContact
            'get phone
            For Each itm In .SelectedItems
                ' Groups are expanded into their members' mobile numbers. A contact with no mobile
                ' adds an empty entry, e.g. "a,,b".
                If itm.ImageIndex = 18 Then
                    If receivers = "" Then
                        receivers = itm.SubItems(1).Text
                    Else
                        receivers = receivers & "," & itm.SubItems(1).Text
                    End If
                ElseIf itm.ImageIndex = 16 Then
                    If receivers = "" Then
                        receivers = getGroupContacts(CType(itm.Tag, Long))
                    Else
                        receivers = receivers & "," & getGroupContacts(CType(itm.Tag, Long))
                    End If
                End If
            Next
        End With
        'sending to phone
        Dim NewForm As frmNewSMS
        NewForm = New frmNewSMS
        With NewForm
            .frmMain = Me.frmMain
            .txtReceivers.Text = receivers
            ' Preselects the first content type, as the customised-message dialog does.
            .cboContentType.SelectedIndex = 0
            .ShowDialog(Me)
            .Dispose()
        End With
        NewForm = Nothing
    End Sub
#End Region
#Region "Form event - MainMenu - folder"
    ''' <summary>
    ''' Creates a rule-working folder with the typed name and rebuilds the tree so the new record
    ''' appears. Cancelling adds nothing, and the name is stored as typed, without trimming. A
    ''' failed AddNew shows ErrMessage and leaves the tree as it was.
    ''' </summary>
    Private Sub mnuRuleWorkingFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRuleWorkingFolder.Click
        Dim strFolder As String
        If getInputString(strFolder, "New folder", "Folder name :") = Windows.Forms.DialogResult.OK Then
            With New tablePhonebook_folder(frmMain.dbConn)
                .folderName = strFolder
                .type = tablePhonebook_folder.enum_type.RuleWorkingFolder
                If Not .AddNew() Then
                    MessageBox.Show(.ErrMessage, _
                                   "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    InitTreeView()
                End If
                .Dispose()
            End With
        End If
    End Sub
    ''' <summary>
    ''' The index, search and contents commands all open the same help file.
    ''' </summary>
    Private Sub mnuHelpIndex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpIndex.Click
        Call System.Windows.Forms.Help.ShowHelp(Me, Help_Url_File)
    End Sub

    Private Sub mnuHelpSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpSearch.Click
        Call System.Windows.Forms.Help.ShowHelp(Me, Help_Url_File)
    End Sub

    Private Sub mnuHelpContents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpContents.Click
        Call System.Windows.Forms.Help.ShowHelp(Me, Help_Url_File)
    End Sub
    ''' <summary>
    ''' A successful import reloads the current folder and calls InitPublicVariables on the main
    ''' form.
    ''' </summary>
    Private Sub mnuImportGSMDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImportGSMDevice.Click
        ' CurrentFolder passes the folder shown in the list to the import dialog. Nothing is
        ' reloaded when the dialog is cancelled.
        Dim form As frmImportContacts
        form = New frmImportContacts
        With form
            .frmMain = Me.frmMain
            .CurrentFolder = m_CurrentFolderId
            If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                'refresh
                Call Me.fillLstContact(m_CurrentFolderId)
                Call frmMain.InitPublicVariables()
            End If
            .Dispose()
        End With
        form = Nothing
    End Sub
    ''' <summary>
    ''' After a CSV import only the list is reloaded. InitPublicVariables is not called here, unlike
    ''' after a device import.
    ''' </summary>
    Private Sub mnuImportCSVFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImportCSVFile.Click
        Dim form As frmImportOutlookPhonebook
        form = New frmImportOutlookPhonebook
        With form
            .frmMain = Me.frmMain
            .m_CurrentFolderId = Me.m_CurrentFolderId
            If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                'refresh
                Call Me.fillLstContact(m_CurrentFolderId)
            End If
            .Dispose()
        End With
        form = Nothing
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        Dim form As frmAbout
        form = New frmAbout
        With form
            .ShowDialog(Me)
            .Dispose()
        End With
        form = Nothing
    End Sub

    Private Sub mnuImportContact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImportContact.Click

    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        MyBase.Close()
    End Sub
#End Region
#Region "contact"
    ''' <summary>
    ''' Opens the contact dialog in Add mode for the current folder. On OK the list is refilled and
    ''' the main form's InitPublicVariables is called.
    ''' </summary>
    Private Sub cmnuNewContact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuNewContact.Click
        Dim form As frmNewContact
        form = New frmNewContact
        With form
            .mode = frmNewContact.enum_View.Add
            .frmMain = Me.frmMain
            .FolderId = m_CurrentFolderId
            If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                fillLstContact(m_CurrentFolderId)
                frmMain.InitPublicVariables()
            End If
            .Dispose()
        End With
        form = Nothing
    End Sub

    ''' <summary>
    ''' Opens the group dialog in Add mode for the current folder. On OK only the list is refilled.
    ''' </summary>
    Private Sub cmnuNewGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuNewGroup.Click
        Dim form As frmNewGroup
        form = New frmNewGroup
        With form
            .mode = frmNewGroup.enum_View.Add
            .frmMain = Me.frmMain
            .FolderId = m_CurrentFolderId
            If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                fillLstContact(m_CurrentFolderId)
            End If
            .Dispose()
        End With
        form = Nothing
    End Sub
    ''' <summary>
    ''' The main-menu, toolbar and folder-menu new-item paths all end in these two handlers.
    ''' </summary>
    Private Sub mnuNewContact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewContact.Click
        Call cmnuNewContact_Click(sender, e)
    End Sub

    Private Sub mnuNewGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewGroup.Click
        Call cmnuNewGroup_Click(sender, e)
    End Sub
#End Region
#Region "Form Event - folder"
    Private Sub mnuRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        removeFolder(m_CurrentFolderId)
    End Sub
    Private Sub cmnuNewContact2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuNewContact2.Click
        Call cmnuNewContact_Click(sender, e)
    End Sub
    Private Sub cmnuNewGroup2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuNewGroup2.Click
        Call cmnuNewGroup_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Uses the selected node's Tag. The folder menu shows this item only on subfolders of Main
    ''' Contacts, which carry a folder Id, and removeFolder itself refuses 0. The tree is rebuilt
    ''' only when removeFolder returns True.
    ''' </summary>
    Private Sub cmnuRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuRemove.Click
        'remove folder
        Dim id As Long = CType(tvFolder.SelectedNode.Tag, Long)
        If removeFolder(id) Then
            'refresh folder
            InitTreeView()
        End If
    End Sub
    ''' <summary>
    ''' Creates a phonebook-type folder with the typed name. On success the tree is rebuilt, which
    ''' selects Main Contacts again. A failed AddNew shows ErrMessage and leaves the tree as it was.
    ''' </summary>
    Private Sub mnuNewFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewFolder.Click
        Dim strFolder As String
        If getInputString(strFolder, "New folder", "Folder name :") = Windows.Forms.DialogResult.OK Then
            With New tablePhonebook_folder(frmMain.dbConn)
                .folderName = strFolder
                .type = tablePhonebook_folder.enum_type.PhoneBookFolder
                If Not .AddNew() Then
                    MessageBox.Show(.ErrMessage, _
                                   "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    InitTreeView()
                End If
                .Dispose()
            End With
        End If
    End Sub
    Private Sub cmnuNewFolder2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuNewFolder2.Click
        Call mnuNewFolder_Click(sender, e)
    End Sub

    Private Sub mnuRenameFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRenameFolder.Click
        ' A root node has no folder record to rename.
        If m_CurrentFolderId = 0 Then
            Exit Sub
        End If
        Dim strFolder As String
        strFolder = tvFolder.SelectedNode.Text
        ' The current name is offered as the default text.
        If getInputString(strFolder, "Rename folder", "Folder name :", strFolder) = Windows.Forms.DialogResult.OK Then
            With New tablePhonebook_folder(frmMain.dbConn)
                ' The record for the current folder is loaded first, so Update writes the new name
                ' onto it. The tree is rebuilt only when Update succeeds, and a failed lookup or
                ' update shows ErrMessage.
                If .searchById(m_CurrentFolderId, "=") = True And .MoveFirst() Then
                    .folderName = strFolder
                    If Not .Update Then
                        MessageBox.Show(.ErrMessage, _
                                       "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        InitTreeView()
                    End If
                Else
                    MessageBox.Show(.ErrMessage, _
                                   "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                .Dispose()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Both this check and the one in removeFolder turn away 0, the root id. AfterSelect also hides
    ''' this menu item while a root is selected.
    ''' </summary>
    Private Sub mnuRemoveFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRemoveFolder.Click
        If m_CurrentFolderId = 0 Then
            Exit Sub
        End If
        'remove folder
        If removeFolder(m_CurrentFolderId) Then
            'refresh folder
            InitTreeView()
        End If
    End Sub
    Private Sub mnu_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles mnuFileSep2.DrawItem, mnuEdit.DrawItem, mnuImportContact.DrawItem, mnuRuleWorkingFolder.DrawItem, mnuImportGSMDevice.DrawItem, mnuImportCSVFile.DrawItem, mnuExportContact.DrawItem, mnuExportGSMDevice.DrawItem, mnuExportSIMMemory.DrawItem, mnuExportPhoneMemory.DrawItem, mnuExportCSVFile.DrawItem, mnuSep1.DrawItem, mnuHelp.DrawItem, mnuNewFolder.DrawItem, mnuRenameFolder.DrawItem, mnuRemoveFolder.DrawItem, cmnuNewDropDownSep1.DrawItem, mnuFile.DrawItem, mnuExit.DrawItem, mnuHelpIndex.DrawItem, mnuHelpSearch.DrawItem, mnuHelpContents.DrawItem, mnuHelpSep1.DrawItem, mnuAbout.DrawItem, mnuNewContact.DrawItem, mnuNewGroup.DrawItem, cmnuNewFolder2.DrawItem, cmnuNewContact.DrawItem, cmnuNewGroup.DrawItem
        ' Example: an item captioned "New &Contact" lowercases to "new &contact" and draws image
        ' 18, the same image showIcon gives contact rows. "New &Group" gets 16, as group rows do.
        Dim menuItem0 As MenuItem = CType(sender, MenuItem)
        Dim menuIndex As Integer
        ' The icon is chosen by the menu text in lower case with its & accelerator, so renaming an
        ' item changes or drops its icon. The numbers are ImageList1 indices, and -1 draws no
        ' icon.
        Select Case LCase(menuItem0.Text)
            Case "new &contact"
                menuIndex = 18
            Case "new &group"
                menuIndex = 16
            Case "&exit"
                menuIndex = 12
            Case "remo&ve folder"
                menuIndex = 2
            Case "&about"
                menuIndex = 11
            Case "&search"
                menuIndex = 33
            Case "&index"
                menuIndex = 34
            Case "&contents"
                menuIndex = 20
            Case Else
                menuIndex = -1
        End Select
        If menuIndex = -1 Then
            IconsMenuMain.DrawItems(e, menuItem0, Nothing)
        Else
            IconsMenuMain.DrawItems(e, menuItem0, Me.ImageList1.Images(menuIndex))
        End If
    End Sub
    ''' <summary>
    ''' Handles the same items as mnu_DrawItem, so each owner-drawn item is both measured and drawn
    ''' by IconsMenuMain.
    ''' </summary>
    Private Sub mnu_MeasureItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles mnuFileSep2.MeasureItem, mnuEdit.MeasureItem, mnuImportContact.MeasureItem, mnuRuleWorkingFolder.MeasureItem, mnuImportGSMDevice.MeasureItem, mnuImportCSVFile.MeasureItem, mnuExportContact.MeasureItem, mnuExportGSMDevice.MeasureItem, mnuExportSIMMemory.MeasureItem, mnuExportPhoneMemory.MeasureItem, mnuExportCSVFile.MeasureItem, mnuSep1.MeasureItem, mnuHelp.MeasureItem, mnuNewFolder.MeasureItem, mnuRenameFolder.MeasureItem, mnuRemoveFolder.MeasureItem, cmnuNewDropDownSep1.MeasureItem, mnuFile.MeasureItem, mnuExit.MeasureItem, mnuHelpIndex.MeasureItem, mnuHelpSearch.MeasureItem, mnuHelpContents.MeasureItem, mnuHelpSep1.MeasureItem, mnuAbout.MeasureItem, mnuNewContact.MeasureItem, mnuNewGroup.MeasureItem, cmnuNewFolder2.MeasureItem, cmnuNewContact.MeasureItem, cmnuNewGroup.MeasureItem
        IconsMenuMain.MeasureItems(e, CType(sender, MenuItem))
    End Sub
#End Region
#Region " Form events - Timer "
    ''' <summary>
    ''' Errors from either search are logged, not shown. The "No item found" message follows both
    ''' paths, so a filter that removes every row also shows it.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Try
            ' When checked, the database is searched across all folders. Otherwise only the rows
            ' of the current folder are filtered.
            If chkSearchAllFolder.Checked = True Then
                doSearch(txtSearch.Text.Trim)
            Else
                doSearch()
            End If
            If lstContact.Items.Count <= 0 Then
                MessageBox.Show("No item found.", _
                                "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub btnReload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReload.Click
        Try
            ' Rebuilds the list for the current folder, which undoes a filter or an all-folder
            ' search.
            fillLstContact(m_CurrentFolderId)
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub
    Private Sub tmRockey_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmRockey.Tick
        Try
            ' Disabled before the check, so it runs only once, on the first tick 10 seconds after
            ' the form is created (Interval 10000). If IsRockeyExists returns False, the phone
            ' book closes.
            tmRockey.Enabled = False
            If Not IsRockeyExists() Then
                MyBase.Close()
                Exit Sub
            End If
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

#End Region
#Region "Form event - ToolBar"
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Try
            ' Buttons are matched by caption. tbEdit's text is "  Edit  ", hence the Trim.
            ' Clicking the body of the "New" drop-down button creates a contact.
            If e.Button.Text.Trim.ToLower = "new" Then
                'add new item
                Call cmnuNewContact_Click(sender, e)
            ElseIf e.Button.Text.Trim.ToLower = "delete" Then
                'remove select item(s)
                Call deleteSelectedItems()
            ElseIf e.Button.Text.Trim.ToLower = "edit" Then
                Call lstContact_DoubleClick(sender, e)
            End If
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub
#End Region
#Region " Form events - List Control "

#Region "Key down"
    ''' <summary>
    ''' Keeps Delete and Edit enabled only while at least one row is selected, and updates the
    ''' counts in the status bar.
    ''' </summary>
    Private Sub lstContact_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstContact.SelectedIndexChanged
        Try
            If lstContact.SelectedItems.Count > 0 Then
                tbDelete.Enabled = True
                tbEdit.Enabled = True
            Else
                tbDelete.Enabled = False
                tbEdit.Enabled = False
            End If
            refreshItemCount()
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub
#End Region
#End Region
#Region " Form event - txtSearch "
    Private Sub txtSearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSearch.KeyDown
        Try
            ' Enter in the search box runs the same search as the button, including the "No item
            ' found" message.
            If e.KeyCode = Keys.Enter Then
                'enter
                Call btnSearch_Click(sender, e)
            End If
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub
#End Region
#Region " Form event - Treeview "
    Private Sub tvFolder_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvFolder.AfterSelect
        Try
            ' The root nodes have no Tag, which converts to 0.
            m_CurrentFolderId = CType(e.Node.Tag, Long)
            ' m_CurrentFolderId is set on the line above before filling, because the fill loops
            ' stop as soon as it differs from the folder passed in.
            fillLstContact(CType(e.Node.Tag, Long))
            ' A root node (Tag read as 0) cannot be renamed or removed from the Edit menu.
            If m_CurrentFolderId = 0 Then
                If mnuRemoveFolder.Visible = True Then
                    mnuRemoveFolder.Visible = False
                End If
                If mnuRenameFolder.Visible = True Then
                    mnuRenameFolder.Visible = False
                End If
            Else
                If mnuRemoveFolder.Visible = False Then
                    mnuRemoveFolder.Visible = True
                End If
                If mnuRenameFolder.Visible = False Then
                    mnuRenameFolder.Visible = True
                End If
            End If
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub
#End Region
#Region " Form event - List Control (Contact) "
    ''' <summary>
    ''' Opens the editor for the first selected row: the group dialog when its icon is 16, otherwise
    ''' the contact dialog, each loaded from the record Id in Tag. A group edit leaves the row
    ''' unchanged. An accepted contact edit rewrites the row in place from the dialog's fields,
    ''' without a reload, and refreshes the main form's variables.
    ''' </summary>
    Private Sub lstContact_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstContact.DoubleClick
        'load contact
        Try
            If lstContact.SelectedItems.Count > 0 Then
                Dim itm As ListViewItem
                itm = lstContact.SelectedItems(0)
                'showing edit form
                If itm.ImageIndex = 16 Then
                    'group
                    Dim form As frmNewGroup
                    form = New frmNewGroup
                    With form
                        .FolderId = m_CurrentFolderId
                        .mode = frmNewGroup.enum_View.Edit
                        .frmMain = Me.frmMain
                        ' LoadGroup runs after mode and frmMain are set and before the dialog is
                        ' shown.
                        .LoadGroup(CType(itm.Tag, Long))
                        If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                        End If
                        .Dispose()
                    End With
                    form = Nothing
                Else
                    Dim form As frmNewContact
                    form = New frmNewContact
                    With form
                        .frmMain = Me.frmMain
                        .mode = frmNewContact.enum_View.Edit
                        .FolderId = m_CurrentFolderId
                        .LoadRecord(CType(itm.Tag, Long))
                        If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                            ' Values are trimmed as they are read from the dialog, so the
                            ' refreshed row shows trimmed text.
                            Dim strMobile As String
                            Dim strPersonal As String
                            Dim sState As String
                            Dim sPoint As String
                            Dim cName As String
                            strMobile = .txtMobileP.Text.Trim
                            strPersonal = .txtPersonalP.Text.Trim

                            sState = .txtState.Text.Trim
                            sPoint = .txtPoints.Text.Trim
                            ' The row is refreshed from the dialog fields with the same rules
                            ' fillLstContact uses: quick name, else last name, else first name,
                            ' and personal phone, else work phone.
                            If .txtQuickName.Text.Trim = "" Then
                                If .txtLastName.Text.Trim = "" Then
                                    cName = .txtFirstName.Text.Trim
                                Else
                                    cName = .txtLastName.Text.Trim
                                End If
                            Else
                                cName = .txtQuickName.Text.Trim
                            End If
                            If strPersonal = "" Then
                                strPersonal = .txtWorkP.Text.Trim
                            End If
                            itm.SubItems(0).Text = cName
                            itm.SubItems(1).Text = strMobile
                            itm.SubItems(2).Text = strPersonal
                            itm.SubItems(3).Text = sState
                            itm.SubItems(4).Text = sPoint
                            'update info
                            frmMain.InitPublicVariables()
                        End If
                        .Dispose()
                    End With
                    form = Nothing
                End If
            End If
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected rows into the folder under the drop point. Ids are split by icon into a
    ''' group list and a contact list, e.g. groups 4 and 9 give "WHERE ID IN (4,9)". Each list
    ''' becomes one UPDATE that sets phonebook_folder to the destination node's Tag. Both updates
    ''' share one transaction, and the source folder is reloaded at the end.
    ''' </summary>
    Private Sub tvFolder_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvFolder.DragDrop
        'Move items to selected folder
        Try
            Dim contactIds As String
            Dim groupIds As String
            Dim ErrSql As Boolean
            ErrSql = False
            Dim itm As ListViewItem
            'find destination node
            Dim p As Point
            Dim sql As String
            Dim errMsg As String
            Dim trn As OleDb.OleDbTransaction
            ' e.X and e.Y are screen coordinates. PointToClient converts them so GetNodeAt can
            ' find the node under the pointer, and a drop on empty tree space gives Nothing and
            ' changes nothing.
            p = tvFolder.PointToClient(New Point(e.X, e.Y))
            Dim DestinationNode As TreeNode
            DestinationNode = tvFolder.GetNodeAt(p)
            If DestinationNode Is Nothing Then Exit Sub
            ' The transaction begins only once a destination node exists.
            trn = beginTrans(frmMain.dbConn)
            lstContact.BeginUpdate()
            'remove items
            For Each itm In lstContact.SelectedItems
                If itm.ImageIndex = 16 Then
                    'do group
                    If groupIds = "" Then
                        groupIds = CType(itm.Tag, String)
                    Else
                        groupIds = groupIds & "," & itm.Tag
                    End If
                Else
                    'do contact
                    If contactIds = "" Then
                        contactIds = CType(itm.Tag, String)
                    Else
                        contactIds = contactIds & "," & itm.Tag
                    End If
                End If
                ' Rows leave the list before the database is updated. The refill at the end
                ' rebuilds the list from the database whatever the outcome.
                itm.Remove()
            Next
            lstContact.EndUpdate()
            'move in database
            If Not groupIds = "" Then
                ' Groups are moved first. If that fails, ErrSql skips the contact update, and both
                ' statements share one transaction.
                sql = "UPDATE phonebook_group SET phonebook_folder = " & DestinationNode.Tag & " WHERE ID IN (" & groupIds & ")"
                If Not ExecSQL(sql, frmMain.dbConn, errMsg, trn) Then
                    ErrSql = True
                    MessageBox.Show(errMsg, _
                                     "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If

            If Not ErrSql Then
                'do contact
                If Not contactIds = "" Then
                    sql = "UPDATE PhoneBook SET phonebook_folder = " & DestinationNode.Tag & " WHERE ID IN (" & contactIds & ")"
                    If Not ExecSQL(sql, frmMain.dbConn, errMsg, trn) Then
                        ErrSql = True
                        MessageBox.Show(errMsg, _
                                         "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
            End If
            ' ErrSql tells endTrans whether either statement failed.
            endTrans(trn, ErrSql)
            ' Reloads the source folder so the list shows what is actually stored after the move.
            fillLstContact(m_CurrentFolderId)
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs repeatedly while items are dragged over the tree. The node under the pointer is found
    ''' the same way as in DragDrop, and Move is allowed only for a subfolder other than the current
    ''' one.
    ''' </summary>
    Private Sub tvFolder_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvFolder.DragOver
        Try
            Dim p As Point
            p = tvFolder.PointToClient(New Point(e.X, e.Y))
            Dim dest As TreeNode
            dest = tvFolder.GetNodeAt(p)
            ' A drop is refused on either root node and on the folder already shown. DragDrop does
            ' not fire when the effect stays None, so this is the only check that stops items
            ' being moved onto a root or back into their own folder.
            If dest.Text.ToLower = LCase("Main Contacts") _
                    Or dest.Text.ToLower = LCase("Rule working folder") _
                    Or dest.Tag = m_CurrentFolderId Then
                e.Effect = DragDropEffects.None
                Exit Sub
            End If
            e.Effect = DragDropEffects.Move
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub
#End Region
#Region " Form event - List Control (Contact) - Keydown"
    Private Sub lstContact_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstContact.KeyDown
        Try
            ' Delete only acts when something is selected. Enter opens the same editor as a
            ' double-click.
            If e.KeyCode = Keys.Delete And lstContact.SelectedItems.Count > 0 Then
                deleteSelectedItems()
            ElseIf e.KeyCode = Keys.Enter Then
                Call lstContact_DoubleClick(sender, e)
            End If
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub
#End Region

End Class
