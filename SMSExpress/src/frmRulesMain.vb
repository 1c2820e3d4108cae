' Manages rules, each pairing a sender and contained text with a reply message, grouped into
' folders: a tree on the left lists the folders from tableRulesFolder, and a list on the right
' shows the rules of the selected folder from tableRules. Selecting a tree node stores its Tag in
' m_CurrentFolderId and reloads the list. Deletes, status changes, drags to another folder and the
' edit dialog all write through frmMain.dbConn and then reload the list for m_CurrentFolderId. The
' caller must set frmMain before the form loads, because Load builds the tree from its connection.
' A search either filters the rows already shown or runs a WHERE clause across all folders.
Imports System.Data.OleDb

Public Class frmRulesMain

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' Folder whose rules fill lstRules. The root node has no Tag, so selecting it converts Nothing
    ''' to 0, and rename and remove refuse folder 0.
    ''' </summary>
    Dim m_CurrentFolderId As Long
    ''' <summary>
    ''' Supplies dbConn for every table object here and holds m_RuleFrm, which is cleared on close.
    ''' It must be assigned before Load runs.
    ''' </summary>
    Public frmMain As frmSMSExpress

    ''' <summary>
    ''' Column positions in each row's string array. Columns 3 (replyToSender) and 4 (receiverno)
    ''' are written with literal indexes in fillLstView.
    ''' </summary>
    Const COL_SENDER = 0
    Const COL_CONTAIN = 1
    Const COL_REPLY_MESSAGE = 2
    Const COL_STATUS = 5

#Region "user defined Sub & function"

    Private Sub InitControls()
        Try
            ' Leaves 200 pixels of the form width for the other status-bar content; an 800-pixel
            ' form gives a 600-pixel Status panel.
            Status.Width = Me.Width - 200
            InitTreeView()

        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub InitTreeView()
        ' BeginUpdate/EndUpdate suspends repainting while the tree is cleared and rebuilt.
        tvFolder.BeginUpdate()
        tvFolder.Nodes.Clear()
        Dim rootNode As TreeNode
        rootNode = New TreeNode("Rules Category")
        tvFolder.Nodes.Add(rootNode)
        With New tableRulesFolder(frmMain.dbConn)
            Dim tNode As TreeNode
            ' VB's And evaluates both sides, so MoveFirst runs even when SelectAll returns False.
            ' The loop runs only when both succeed, and it adds one child per folder row, with the
            ' row Id in Tag.
            If .SelectAll("") And .MoveFirst Then
                Do
                    tNode = New TreeNode(.foldername)
                    tNode.Tag = .Id
                    rootNode.Nodes.Add(tNode)
                Loop While .MoveNext
            End If
            .Dispose()
        End With
        rootNode.ExpandAll()
        tvFolder.EndUpdate()
        ' Selecting the root raises tvFolder_AfterSelect, which sets m_CurrentFolderId to 0 and
        ' reloads the list, so every rebuild of the tree also resets the list view.
        tvFolder.SelectedNode = tvFolder.Nodes(0)
    End Sub

    Private Sub refreshItemCount()
        Status.Text = lstRules.Items.Count & " item(s), " & lstRules.SelectedItems.Count & " item(s) selected."
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Returns the dialog result and hands back the typed text through inputString. The text is
    ''' copied even on Cancel, so callers must check for OK before using it.
    ''' </summary>
    Private Function getInputString(ByRef inputString As String, ByVal strTitle As String, _
                                    ByVal strQuestion As String, _
                                    Optional ByVal strDefault As String = "") As DialogResult
        Dim tForm As New myInputBox
        With tForm
            .Text = strTitle
            .txtAnswer.Text = strDefault
            .lblQuestion.Text = strQuestion
            getInputString = .ShowDialog(Me)
            ' The text is read before Dispose, while the textbox is still valid.
            inputString = .txtAnswer.Text
            .Dispose()
        End With

    End Function

    ''' <summary>
    ''' Loads the rules of one folder. Application.DoEvents inside the loop lets the user pick
    ''' another folder mid-load, which re-enters this method through tvFolder_AfterSelect, so the
    ''' loop checks m_CurrentFolderId to abandon a stale load.
    ''' </summary>
    Private Sub fillLstView(ByVal folderId As Long)
        Try
            With New tableRules(frmMain.dbConn)
                ' The array has seven slots, indexes 0 to 6; only 0 to 5 are filled.
                Dim strItem(6) As String
                Dim lstItem As ListViewItem
                lstRules.BeginUpdate()
                lstRules.Items.Clear()
                If .searchByfolder_Id(folderId, "=") And .MoveFirst Then
                    Do
                        ' Stops before building a row once the requested folder is no longer the
                        ' selected one, e.g. a load for folder 3 after the user has clicked folder
                        ' 5.
                        If m_CurrentFolderId <> folderId Then Exit Do
                        strItem(COL_SENDER) = .sender
                        strItem(COL_CONTAIN) = .InStr
                        strItem(COL_REPLY_MESSAGE) = .reply
                        strItem(3) = .replyToSender
                        strItem(4) = .receiverno
                        ' Running shows as "Active"; every other status value shows as "Inactive".
                        If .status = tableRules.enum_Status.Running Then
                            strItem(COL_STATUS) = "Active"
                        Else
                            strItem(COL_STATUS) = "Inactive"
                        End If
                        lstItem = New ListViewItem(strItem)
                        ' The rule Id in Tag is what the delete, status, edit and drag code later
                        ' joins into SQL id lists.
                        lstItem.Tag = .Id
                        ' This is checked again after the row is built, just after DoEvents and
                        ' before Add, so a row from the old folder is not added after the selection
                        ' has changed.
                        Application.DoEvents()
                        If .folder_Id <> m_CurrentFolderId Then Exit Do
                        lstRules.Items.Add(lstItem)
                    Loop While .MoveNext
                End If
                lstRules.EndUpdate()
                .Dispose()

            End With
            refreshItemCount()
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads rules matching a WHERE clause passed to SelectAll, without regard to folder; doSearch
    ''' uses this for all-folder searches.
    ''' </summary>
    Private Sub fillLstView(ByVal sqlStatement As String)
        Try
            With New tableRules(frmMain.dbConn)
                Dim strItem(6) As String
                Dim lstItem As ListViewItem
                lstRules.BeginUpdate()
                lstRules.Items.Clear()
                If .SelectAll(sqlStatement) And .MoveFirst Then
                    ' Captures the folder at the start, so that selecting another folder during
                    ' the DoEvents below ends this load.
                    Dim startFolderId As Long = m_CurrentFolderId
                    Do
                        strItem(COL_SENDER) = .sender
                        strItem(COL_CONTAIN) = .InStr
                        strItem(COL_REPLY_MESSAGE) = .reply
                        strItem(3) = .replyToSender
                        strItem(4) = .receiverno
                        If .status = tableRules.enum_Status.Running Then
                            strItem(COL_STATUS) = "Active"
                        Else
                            strItem(COL_STATUS) = "Inactive"
                        End If
                        lstItem = New ListViewItem(strItem)
                        lstItem.Tag = .Id
                        ' Unlike the folder overload, the row is added before DoEvents and the
                        ' check, so the row built last before a folder change is kept.
                        lstRules.Items.Add(lstItem)
                        Application.DoEvents()
                        If m_CurrentFolderId <> startFolderId Then Exit Do
                    Loop While .MoveNext
                End If
                lstRules.EndUpdate()
                .Dispose()

            End With
            refreshItemCount()
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes all selected rules with one statement through ExecSQL, e.g. Tags 3, 7 and 9 give
    ''' "DELETE FROM Rules WHERE Id in (3,7,9)". The toolbar uses this path, while the menu uses the
    ''' per-row transaction in mnuRemoveRules_Click.
    ''' </summary>
    Private Sub deleteSelectedItems()
        If lstRules.SelectedItems.Count <= 0 Then Exit Sub
        If MessageBox.Show("Confirm to delete the selected items?", "SMS Express", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub
        Dim selectedItem As ListViewItem
        Dim sqlStmt As String, errMesg As String, strIds As String = ""
        For Each selectedItem In lstRules.SelectedItems
            ' The first Id starts the list; each later one is prefixed with a comma.
            If strIds = "" Then
                strIds = selectedItem.Tag
            Else
                strIds = strIds & "," & selectedItem.Tag
            End If
        Next

        sqlStmt = "DELETE FROM Rules WHERE Id in (" & strIds & ")"
        If Not ExecSQL(sqlStmt, frmMain.dbConn, errMesg, Nothing) Then
            MessageBox.Show(errMesg, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            fillLstView(m_CurrentFolderId)
        End If
    End Sub

    ''' <summary>
    ''' Returns False for folder 0, for a folder that still holds rules, and when the rule lookup
    ''' fails. Otherwise it returns True, and the caller rebuilds the tree.
    ''' </summary>
    Private Function removeFolder(ByVal FolderId As Long) As Boolean
        ' Exit Function here returns the default False.
        If FolderId = 0 Then Exit Function
        With New tableRules(frmMain.dbConn)
            ' Any row found for this folder blocks removal, so the folder's rules must be deleted
            ' or moved first.
            If .searchByfolder_Id(FolderId, "=") Then
                If .MoveFirst() Then
                    MessageBox.Show("There is item in teh folder, please remove the item first.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    .Dispose()
                    Return False
                End If
            Else
                MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                .Dispose()
                Return False
            End If
            .Dispose()
        End With
        ' A failed lookup or Delete of the folder row only shows its message; the function still
        ' reaches Return True.
        With New tableRulesFolder(frmMain.dbConn)
            If .searchById(FolderId, "=") Then
                If .MoveFirst Then
                    If Not .Delete Then MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Else
                MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            .Dispose()
        End With
        Return True
    End Function

    ''' <summary>
    ''' Sets every selected rule to Running (Active = True) or Suspend in one UPDATE. The enum is
    ''' written as its integer value, and the list is reloaded so the Active/Inactive column
    ''' reflects the change.
    ''' </summary>
    Private Sub setItemStatus(ByVal Active As Boolean)
        If lstRules.SelectedItems.Count <= 0 Then Exit Sub
        Dim selectedItem As ListViewItem
        Dim tStatus As tableRules.enum_Status
        Dim itemids As String = ""
        For Each selectedItem In lstRules.SelectedItems
            If itemids = "" Then
                itemids = selectedItem.Tag
            Else
                itemids = itemids & "," & selectedItem.Tag
            End If
        Next
        If Active Then
            tStatus = tableRules.enum_Status.Running
        Else
            tStatus = tableRules.enum_Status.Suspend
        End If

        Dim sqlStmt As String = "UPDATE Rules SET Status = " & CInt(tStatus) & " WHERE Id in (" & itemids & ")"
        Dim errMesg As String
        If Not ExecSQL(sqlStmt, frmMain.dbConn, errMesg, Nothing) Then
            MessageBox.Show(errMesg, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            fillLstView(m_CurrentFolderId)
        End If
    End Sub

    Private Sub doSearch(ByVal AllFolder As Boolean)
        Try


            ' The text is trimmed before use in both search modes.
            Dim strSearch As String = txtSearch.Text.Trim
            Dim lstItem As ListViewItem
            If AllFolder Then
                ' Single quotes are doubled to keep the text inside the SQL literal, e.g. O'Neil
                ' becomes '%O''Neil%'. Both sender and InStr columns are matched.
                fillLstView("WHERE sender LIKE '%" & strSearch.Replace("'", "''") & "%' OR InStr LIKE '%" & strSearch.Replace("'", "''") & "%'")
            Else
                lstRules.BeginUpdate()
                For Each lstItem In lstRules.Items
                    ' Keeps a row when the search text occurs in its sender or contained-text
                    ' column. CompareMethod.Text makes the match case-insensitive, and InStr
                    ' returns 0 when there is no match.
                    If Not (InStr(lstItem.SubItems.Item(0).Text, strSearch, CompareMethod.Text) > 0 Or InStr(lstItem.SubItems.Item(1).Text, strSearch, CompareMethod.Text) > 0) Then
                        lstItem.Remove()
                    End If
                Next
                lstRules.EndUpdate()
                refreshItemCount()
            End If
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Menu Click  Event"

    Private Sub frmRulesMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitControls()
    End Sub

    Private Sub frmRulesMain_Closed(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Closed
        ' Clears the main form's reference to this window once it has closed.
        frmMain.m_RuleFrm = Nothing
    End Sub

    Private Sub mnuEdit_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEdit.Popup
        ' New is always enabled; Edit and Remove need at least one selected rule.
        If lstRules.SelectedItems.Count > 0 Then
            mnuNewRules.Enabled = True
            mnuEditRules.Enabled = True
            mnuRemoveRules.Enabled = True
        Else
            mnuNewRules.Enabled = True
            mnuEditRules.Enabled = False
            mnuRemoveRules.Enabled = False
        End If
    End Sub

    Private Sub cmnuSetActive_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuSetActive.Click
        setItemStatus(True)
    End Sub

    Private Sub cmnuSetInactive_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuSetInactive.Click
        setItemStatus(False)
    End Sub

    Private Sub cmnuRightClick_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuRightClick.Popup
        ' Both items are hidden first and shown again only when something is selected.
        cmnuSetActive.Visible = False
        cmnuSetInactive.Visible = False
        If lstRules.SelectedItems.Count > 0 Then
            cmnuSetActive.Visible = True
            cmnuSetInactive.Visible = True
        End If
    End Sub

    Private Sub mnuEditRules_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditRules.Click
        If lstRules.SelectedItems.Count <= 0 Then Exit Sub
        ' Only the first selected rule is edited; its Tag Id is loaded into the dialog, and the
        ' list reloads only when the dialog returns OK.
        With New frmRules(m_CurrentFolderId)
            .frmMain = frmMain
            .Mode = frmRules.enum_Mode.Edit
            .LoadRules(lstRules.SelectedItems.Item(0).Tag)
            If .ShowDialog(Me) = DialogResult.OK Then
                fillLstView(m_CurrentFolderId)
            End If
            .Dispose()
        End With
    End Sub

    ''' <summary>
    ''' Deletes the selected rules one at a time under a single transaction. The first lookup or
    ''' delete failure stops the loop, sets bError and shows the error.
    ''' </summary>
    Private Sub mnuRemoveRules_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRemoveRules.Click
        If lstRules.SelectedItems.Count <= 0 Then Exit Sub
        If MessageBox.Show("Confirm to delete the selected items?", "SMS Express", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub
        Dim selectedItem As ListViewItem
        Dim bError As Boolean = False
        With New tableRules(frmMain.dbConn)
            ' The transaction is attached to the table object through SqlTrn before any delete
            ' runs.
            Dim cTrans As OleDbTransaction = beginTrans(frmMain.dbConn)
            .SqlTrn = cTrans
            For Each selectedItem In lstRules.SelectedItems
                If .searchById(selectedItem.Tag, "=") And .MoveFirst Then
                    If Not .Delete() Then
                        bError = True
                        MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit For
                    End If
                Else
                    bError = True
                    MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit For
                End If

            Next
            .Dispose()

            ' endTrans receives bError to decide how the transaction ends; the list reloads only
            ' when no error occurred.
            endTrans(cTrans, bError)
            If Not bError Then
                fillLstView(m_CurrentFolderId)
            End If
            cTrans = Nothing

        End With

    End Sub

    Private Sub mnuRemoveFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRemoveFolder.Click
        If removeFolder(m_CurrentFolderId) Then
            InitTreeView()
        End If
    End Sub

    Private Sub mnuNewRules_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewRules.Click
        With New frmRules(m_CurrentFolderId)
            .frmMain = frmMain
            .ShowDialog(Me)
            ' The list reloads whatever the dialog returned, so a cancelled dialog still triggers
            ' a reload.
            fillLstView(m_CurrentFolderId)
            .Dispose()
        End With
    End Sub

    Private Sub cmnuNewRules_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuNewRules.Click
        mnuNewRules_Click(sender, e)
    End Sub

    Private Sub cmnuNewFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuNewFolder.Click
        mnuNewFolder_Click(sender, e)
    End Sub

    Private Sub cmnuSendMessage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim i As Integer
        Dim ReceiverStr As String
        With Me.lstRules
            ReceiverStr = .SelectedItems(0).SubItems(1).Text
            For i = 1 To .SelectedItems.Count - 1
                ReceiverStr = ReceiverStr & "," & .SelectedItems(i).SubItems(1).Text
            Next
        End With
        With New frmNewSMS()
            .frmMain = frmMain
            .txtReceivers.Text = ReceiverStr
            .cboContentType.SelectedIndex = 0
            .ShowDialog(Me)
        End With
    End Sub

    Private Sub mnuRuleWorkingFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim newFolder As String
        If getInputString(newFolder, "New folder", "Folder name :") = DialogResult.OK Then
            With New tablePhonebook_folder(frmMain.dbConn)
                .folderName = newFolder
                .type = tablePhonebook_folder.enum_type.RuleWorkingFolder
                If Not .AddNew() Then
                    MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    InitTreeView()
                End If
                .Dispose()
            End With
        End If
    End Sub

    Private Sub mnuHelpIndex_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHelpIndex.Click
        Help.ShowHelp(Me, modSMSExpress.Help_Url_File)
    End Sub


    Private Sub mnuHelpSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHelpSearch.Click
        Help.ShowHelp(Me, modSMSExpress.Help_Url_File)
    End Sub

    Private Sub mnuHelpContents_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHelpContents.Click
        Help.ShowHelp(Me, modSMSExpress.Help_Url_File)
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        With New frmAbout
            .ShowDialog(Me)
            .Dispose()
        End With
    End Sub

    Private Sub mnuImportContact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub

    Private Sub mnuNewFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewFolder.Click
        Dim newFolder As String
        If getInputString(newFolder, "New folder", "Folder name :") = DialogResult.OK Then
            With New tableRulesFolder(frmMain.dbConn)
                .foldername = newFolder
                If Not .AddNew() Then
                    MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    InitTreeView()
                End If
                .Dispose()
            End With
        End If
    End Sub

    Private Sub mnuRenameFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRenameFolder.Click
        ' The root node, folder 0, cannot be renamed.
        If m_CurrentFolderId = 0 Then Exit Sub
        Dim newFolder As String

        ' The current node text is used as the dialog default. getInputString overwrites newFolder
        ' with the edited text.
        newFolder = tvFolder.SelectedNode.Text
        If getInputString(newFolder, "Rename folder", "Folder name :", newFolder) = DialogResult.OK Then
            With New tableRulesFolder(frmMain.dbConn)
                ' The folder row is looked up by Id and updated in place; the tree is rebuilt only
                ' after a successful Update.
                If .searchById(m_CurrentFolderId, "=") And .MoveFirst() Then
                    .foldername = newFolder
                    If Not .Update Then
                        MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        InitTreeView()
                    End If
                Else
                    MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                .Dispose()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Owner-draws the menus. The lower-cased caption, including its &amp; accelerator, selects an
    ''' index into ImageList1, e.g. "&amp;Exit" becomes "&amp;exit" and uses image 12. Unlisted
    ''' captions get -1 and are drawn without an icon.
    ''' </summary>
    Private Sub mnu_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles mnuRenameFolder.DrawItem, _
        mnuRemoveFolder.DrawItem, mnuExit.DrawItem, mnuAbout.DrawItem, mnuNewFolder.DrawItem, mnuNewRules.DrawItem, cmnuNewRules.DrawItem, _
        cmnuNewFolder.DrawItem, cmnuNewFolder.DrawItem, cmnuRulesSep1.DrawItem, cmnuRulesSep1.DrawItem, mnuHelpSearch.DrawItem, mnuHelpIndex.DrawItem, mnuHelpSep1.DrawItem, _
        mnuHelpContents.DrawItem, mnuEditRules.DrawItem, mnuRemoveRules.DrawItem, mnuEditSep1.DrawItem, mnuFile.DrawItem, mnuEdit.DrawItem, mnuHelp.DrawItem

        Dim tMenu As MenuItem = sender
        Dim iconIndex As Integer
        Select Case LCase(tMenu.Text)
            Case "&exit"
                iconIndex = 12
            Case "remo&ve folder"
                iconIndex = 2
            Case "&edit rules"
                iconIndex = 22
            Case "&about"
                iconIndex = 11
            Case "&search"
                iconIndex = 33
            Case "&index"
                iconIndex = 34
            Case "&contents"
                iconIndex = 20
            Case Else
                iconIndex = -1
        End Select
        If iconIndex = -1 Then
            IconsMenuMain.DrawItems(e, tMenu, Nothing)
        Else
            IconsMenuMain.DrawItems(e, tMenu, Me.ImageList1.Images.Item(iconIndex))
        End If
    End Sub

    Private Sub mnu_MeasureItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles mnuRenameFolder.MeasureItem, _
        mnuRemoveFolder.MeasureItem, mnuExit.MeasureItem, mnuAbout.MeasureItem, mnuNewFolder.MeasureItem, mnuNewRules.MeasureItem, cmnuNewRules.MeasureItem, _
        cmnuNewFolder.MeasureItem, cmnuNewFolder.MeasureItem, cmnuRulesSep1.MeasureItem, cmnuRulesSep1.MeasureItem, mnuHelpSearch.MeasureItem, mnuHelpIndex.MeasureItem, mnuHelpSep1.MeasureItem, _
        mnuHelpContents.MeasureItem, mnuEditRules.MeasureItem, mnuRemoveRules.MeasureItem, mnuEditSep1.MeasureItem, mnuFile.MeasureItem, mnuEdit.MeasureItem, mnuHelp.MeasureItem

        ' Sizing goes to IconsMenuMain, the same helper that draws the items.
        IconsMenuMain.MeasureItems(e, sender)
    End Sub

#End Region

#Region "Button Click Event"

    Private Sub btnReload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReload.Click
        fillLstView(m_CurrentFolderId)
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        If chkSearchAllFolder.Checked Then
            doSearch(True)
        Else
            doSearch(False)
        End If

    End Sub
#End Region

#Region "Timer for Rockey Check "
    ''' <summary>
    ''' The timer disables itself before checking, so it will not tick again unless something
    ''' re-enables it. The form closes when IsRockeyExists returns False.
    ''' </summary>
    Private Sub tmRockey_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmRockey.Tick
        Try
            tmRockey.Enabled = False
            If Not IsRockeyExists() Then
                Me.Close()
            End If
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub
#End Region

    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Try
            ' Buttons are matched on trimmed, lower-cased text, so " Delete " and "delete" both
            ' select the delete path.
            If e.Button.Text.Trim.ToLower = "new" Then
                mnuNewRules_Click(sender, e)
            ElseIf e.Button.Text.Trim.ToLower = "delete" Then
                deleteSelectedItems()
            ElseIf e.Button.Text.Trim.ToLower = "edit" Then
                mnuEditRules_Click(sender, e)
            End If
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)

        End Try
    End Sub

    Private Sub tvFolder_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvFolder.AfterSelect
        Try
            ' The node Tag holds the folder Id; for the root it is Nothing, which becomes 0.
            m_CurrentFolderId = e.Node.Tag
            fillLstView(m_CurrentFolderId)
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub tvFolder_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvFolder.DragDrop
        Try
            Dim ptDrop As Point
            If lstRules.SelectedItems.Count <= 0 Then Exit Sub
            ' Drag coordinates arrive in screen space and are converted to tree client space
            ' before the node under the pointer is found.
            ptDrop = tvFolder.PointToClient(New Point(e.X, e.Y))
            Dim tNode As TreeNode = tvFolder.GetNodeAt(ptDrop)
            Dim selectedItem As ListViewItem
            Dim selectedIds As String = ""
            For Each selectedItem In lstRules.SelectedItems
                If selectedIds = "" Then
                    selectedIds = selectedItem.Tag
                Else
                    selectedIds = selectedIds & "," & selectedItem.Tag
                End If
            Next
            ' Moves every selected rule to the folder of the drop node. The list is then reloaded
            ' for the current folder, so the moved rules disappear from it.
            Dim sqlStmt As String = "UPDATE Rules SET folder_Id = " & CLng(tNode.Tag) & " WHERE Id in (" & selectedIds & ")"
            Dim errMesg As String
            If Not ExecSQL(sqlStmt, frmMain.dbConn, errMesg, Nothing) Then
                MessageBox.Show(errMesg, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                fillLstView(m_CurrentFolderId)
            End If
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub tvFolder_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvFolder.DragOver
        Try
            Dim ptDrop As Point
            ptDrop = tvFolder.PointToClient(New Point(e.X, e.Y))
            Dim tNode As TreeNode = tvFolder.GetNodeAt(ptDrop)

            ' Dropping is refused on a node titled "Main Contacts" and on the folder already
            ' shown; e.g. while viewing folder 4, a node with Tag 4 gets DragDropEffects.None.
            If tNode.Text.ToLower = LCase("Main Contacts") Or tNode.Tag = m_CurrentFolderId Then
                e.Effect = DragDropEffects.None
            Else
                e.Effect = DragDropEffects.Move
            End If

        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try

    End Sub

    Private Sub txtSearch_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSearch.KeyUp
        ' Enter in the search box runs the same search as the button, honouring the all-folders
        ' checkbox.
        If e.KeyCode = Keys.Enter Then
            btnSearch_Click(sender, e)
        End If
    End Sub

    Private Sub lstRules_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstRules.SelectedIndexChanged
        Try
            refreshItemCount()
            ' Delete and Edit toolbar buttons follow the selection: enabled when any rule is
            ' selected, disabled otherwise.
            If lstRules.SelectedItems.Count > 0 Then
                tbDelete.Enabled = True
                tbEdit.Enabled = True

            Else
                tbDelete.Enabled = False
                tbEdit.Enabled = False
            End If
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)

        End Try

    End Sub

    Private Sub lstRules_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstRules.DoubleClick
        mnuEditRules_Click(sender, e)
    End Sub
End Class
