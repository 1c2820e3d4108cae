' Handles the main form's menu bar, tray menu and context menus: folder removal, message restore,
' delete, resend, reply, forward and read or unread marking, plus opening the report, settings,
' phone book, rules and import windows. Most message handlers open a tableGSMOutbox on the shared
' dbConn and look up each selected ListViewItem by the record id kept in its Tag. They then change
' a field, call Update and Dispose the table, and refresh the view through fillLstbox or
' setStatus. m_CurrentFolder picks the list: folders 2 and 3 use lstOutbox and every other value
' uses lstInbox. The Popup handlers recompute item visibility and enablement from that folder and
' the current selection just before each menu opens.
Option Strict Off
Option Explicit On
Imports System.Data.oledb
Imports System.xml
Partial Public Class frmSMSExpress
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Deletes a user-created folder from the tree and the folder table, but only when it holds no
    ''' undeleted messages. The node text is normalised through getActualNodeName, Trim and LCase
    ''' before any comparison.
    ''' </summary>
    Private Sub cmnuTvDeleteFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuTvDeleteFolder.Click
        If tvFolder.SelectedNode Is Nothing Then Exit Sub

        Dim s_name As String
        Dim tvnode As TreeNode
        tvnode = tvFolder.SelectedNode
        s_name = LCase(Trim(getActualNodeName(tvnode.Text)))

        Select Case s_name
            ' This case has no body, so the built-in folders cannot be deleted and the click does
            ' nothing. The comparison is on the lowercased name, so "Inbox" and "INBOX" both match
            ' here.
            Case "inbox", "outbox", "deleted items", "sent items", LCase("SMS Express")
            Case Else
                Dim o_OutboxTable As New tableGSMOutbox(dbConn)
                With o_OutboxTable
                    ' The node's Tag is the folder id and is concatenated into the filter.
                    ' Messages already flagged Deleted = 1 do not block removal. VB's And
                    ' evaluates both operands, so MoveFirst runs even when SelectAll returns
                    ' False; the branch needs both to be True.
                    If (.SelectAll("WHERE folder = " & tvnode.Tag & " AND Deleted = 0") And .MoveFirst) Then
                        '' There is sms in the folder
                        MessageBox.Show("There is SMS in the folder, please clear the folder and try again.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        Dim o_FolderTable As New tablesmsFolder(dbConn)
                        With o_FolderTable
                            ' The lookup uses the lowercased name, so it relies on
                            ' searchByFolderName matching names in that form.
                            If (.searchByFolderName(s_name, True) And .MoveFirst) Then
                                If Not .Delete Then
                                    MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Else
                                    ' The tree node is removed only after the database delete
                                    ' succeeds, which keeps the tree and the folder table in step.
                                    tvnode.Remove()
                                End If
                            Else
                                MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                            ' The inner folder table is disposed inside the outer With, before the
                            ' outbox table is released.
                            .Dispose()
                        End With
                        o_FolderTable = Nothing
                    End If
                    .Dispose()
                End With
                o_OutboxTable = Nothing
        End Select
    End Sub

    ''' <summary>
    ''' Replaces the stored sender of one selected message with a contact chosen in the search
    ''' dialog. It does nothing unless exactly one row is selected, matching when cmnuInbox_Popup
    ''' shows this item.
    ''' </summary>
    Private Sub cmnuInboxAssignSender_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuInboxAssignSender.Click
        If lstInbox.SelectedItems.Count <> 1 Then Exit Sub
        Dim frmContact As New frmSearchContact
        ' The search form writes its result into this TextBox, which is never shown on screen. It
        ' serves only as an out-parameter for the selected contact.
        Dim ctrl As New TextBox
        frmContact.frmMain = Me
        frmContact.SelectOnlyOne = True
        frmContact.txt = ctrl
        ' AndAlso means a cancelled dialog, or an OK with a blank choice, leaves the record
        ' untouched.
        If (frmContact.ShowDialog(Me) = DialogResult.OK AndAlso ctrl.Text.Trim <> "") Then
            Dim o_item As ListViewItem
            o_item = lstInbox.SelectedItems.Item(0)

            Dim o_table As New tableGSMOutbox(dbConn)
            With o_table
                If (.searchById(o_item.Tag, "=") And .MoveFirst) Then
                    .sender = ctrl.Text.Trim
                    If Not .Update Then
                        MessageBox.Show("Unable to reassign sender, update error.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        ' Column 0 is refreshed from getPhoneNumber only after Update succeeds, so
                        ' the display never shows a sender the database rejected.
                        o_item.SubItems.Item(0).Text = getPhoneNumber(ctrl.Text.Trim, True)
                    End If
                Else
                    MessageBox.Show("Unable to reassign sender, record not found.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                .Dispose()
            End With
            o_table = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Opens a new-message window prefilled with the selected message's text, so it can be sent on
    ''' to other receivers. The body is read from the stored record, not from the list, so Unicode
    ''' content can be decoded first.
    ''' </summary>
    Private Sub cmnuForward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuForward.Click
        If lstInbox.SelectedItems.Count <> 1 Then Exit Sub
        Dim o_Item As ListViewItem
        Dim id As Long
        Dim isUnicode As Boolean
        Dim u_data As String
        o_Item = lstInbox.SelectedItems.Item(0)
        ' The Tag holds the record id. Option Strict Off lets it convert implicitly to Long.
        id = o_Item.Tag

        Dim o_table As New tableGSMOutbox(dbConn)
        With o_table
            If (.searchById(id, "=") And .MoveFirst) Then
                u_data = .userdata
                ' For the four Unicode content types, userdata is stored as hex codes and is
                ' converted back to readable text before forwarding.
                Select Case .content_id
                    Case tableGSMOutbox.enum_content_type._Unicode,
                    tableGSMOutbox.enum_content_type._Unicode_Flash,
                    tableGSMOutbox.enum_content_type._Unicode_Report,
                    tableGSMOutbox.enum_content_type._Unicode_Flash_Report
                        ' A failed conversion is swallowed. u_data then keeps the raw hex string,
                        ' and isUnicode is still set to True.
                        Try
                            Dim objConv As New clsUnicodeConvert
                            u_data = objConv.HexcodeToUnicode(u_data)
                        Catch ex As Exception

                        End Try
                        isUnicode = True
                    Case Else
                        isUnicode = False
                End Select
            End If
        End With
        ' If no record was found, u_data stays Nothing and isUnicode stays False, so the form
        ' opens in the non-Unicode mode.
        o_table.Dispose()
        o_table = Nothing

        Dim o_frm As New frmNewSMS
        If isUnicode Then
            ' Index 1 is used for Unicode content and index 0 otherwise. mnu8BitsData_Click uses
            ' index 2 for binary data.
            o_frm.cboContentType.SelectedIndex = 1
        Else
            o_frm.cboContentType.SelectedIndex = 0
        End If
        o_frm.frmMain = Me
        ' In VB, Nothing = "" is True, so a missing record or an empty body both fall back to the
        ' text shown in column 0 of the list.
        If u_data = "" Then
            o_frm.txtMessage.Text = o_Item.SubItems(0).Text
        Else
            o_frm.txtMessage.Text = u_data
        End If
        ' The dialog result is ignored. Forwarding does not refresh any list here.
        o_frm.ShowDialog(Me)
        o_frm.Dispose()
    End Sub

    ''' <summary>
    ''' Clears the deleted flag on each selected message so it leaves Deleted Items. It stops at the
    ''' first lookup or update failure and reports .ErrMessage.
    ''' </summary>
    Private Sub cmnuInboxRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuInboxRestore.Click
        If lstInbox.SelectedItems.Count <= 0 Then Exit Sub
        '' assume have or more than 1
        Dim o_table As New tableGSMOutbox(dbConn)
        Dim o_item As ListViewItem
        Dim HasError As Boolean
        HasError = False
        With o_table
            ' No transaction is used here, unlike cmnuDelete_Click, so items restored before a
            ' failure stay restored.
            For Each o_item In lstInbox.SelectedItems
                If .searchById(o_item.Tag, "=") And .MoveFirst Then
                    .deleted = 0
                    If Not .Update Then
                        HasError = True
                        MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit For
                    End If
                Else
                    HasError = True
                    MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit For
                End If
            Next
            .Dispose()
        End With
        o_table = Nothing
        ' The current folder is reloaded whether or not an error occurred, so the list reflects
        ' exactly which updates went through.
        fillLstbox(m_CurrentFolder)
    End Sub

    Private Sub cmnuExportXML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuExportXML.Click
        ' The context-menu export shares the main menu's handler, so both routes end in
        ' exportSelectedItems.
        mnuExportXML_Click(sender, e)
    End Sub

    Private Sub mnuExportXML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExportXML.Click
        exportSelectedItems()
    End Sub

    Private Sub mnuImportXML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImportXML.Click
        Dim objFrm As New frmImportXML
        With objFrm
            .frmMain = Me
            If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ' The list is reloaded only when the import dialog returns OK. A cancelled import
                ' leaves the view as it was.
                fillLstbox(m_CurrentFolder)
            End If
            .Dispose()
        End With
        objFrm = Nothing
    End Sub

    Private Sub cmnuUserCreditReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuUserCreditReport.Click
        mnuUserCreditReport_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Enables Set Read and Set Unread only when the list for the current folder has a selection.
    ''' Folders 2 and 3 check lstOutbox; every other folder checks lstInbox, the same mapping used
    ''' by cmnuDelete_Click. Any exception is written to the application error log instead of being
    ''' raised.
    ''' </summary>
    Private Sub mnuEdit_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEdit.Popup
        Try
            Select Case m_CurrentFolder
                Case 1, 4
                    If lstInbox.SelectedItems.Count > 0 Then
                        mnuSetRead.Enabled = True
                        mnuSetUnread.Enabled = True
                    Else
                        mnuSetRead.Enabled = False
                        mnuSetUnread.Enabled = False
                    End If
                Case 2, 3
                    If lstOutbox.SelectedItems.Count > 0 Then
                        mnuSetRead.Enabled = True
                        mnuSetUnread.Enabled = True
                    Else
                        mnuSetRead.Enabled = False
                        mnuSetUnread.Enabled = False
                    End If
                Case Else
                    If lstInbox.SelectedItems.Count > 0 Then
                        mnuSetRead.Enabled = True
                        mnuSetUnread.Enabled = True
                    Else
                        mnuSetRead.Enabled = False
                        mnuSetUnread.Enabled = False
                    End If
            End Select
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub mnuUserCreditReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUserCreditReport.Click
        Dim frm As New frmUserCreditReport
        With frm
            ' The report form receives the main form's open connection instead of opening its own.
            .dbConn = dbConn
            .ShowDialog(Me)
            .Dispose()
        End With
        frm = Nothing
    End Sub

    Private Sub mnuConvertor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConvertor.Click
        showConverter()
    End Sub

    Private Sub cmnuTrayIcon_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuTrayIcon.Popup
        ' A hidden form is treated as minimized, so Restore is offered both when the window is
        ' minimized and when it has been hidden to the tray.
        Select Case If(Visible, WindowState, FormWindowState.Minimized)
            Case FormWindowState.Minimized
                cmnuRestore.Visible = True
            Case Else
                cmnuRestore.Visible = False
        End Select

        ' The caption tracks m_IsEngineRunning each time the tray menu opens, so the single item
        ' acts as a toggle.
        If m_IsEngineRunning Then
            cmnuStartStopEngine.Text = "Stop Engine"
        Else
            cmnuStartStopEngine.Text = "Start Engine"
        End If
    End Sub

    Private Sub cmnuRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuRestore.Click
        ' Restore from the tray menu runs the same code as double-clicking the tray icon.
        ntfIcon_DoubleClick(sender, e)
    End Sub

    ''' <summary>
    ''' Every optional item is hidden first, then only those that fit the current folder and
    ''' selection are shown. Without the reset, items from an earlier popup could stay visible.
    ''' </summary>
    Private Sub cmnuInbox_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuInbox.Popup
        cmnuReply.Visible = False
        cmnuForward.Visible = False
        cmnuResend.Visible = False
        cmnuDelete.Visible = False
        cmnuInboxSep1.Visible = False
        cmnuExportXML.Visible = False
        cmnuInboxSep2.Visible = False
        cmnuInboxSep3.Visible = False
        cmnuInboxAssignSender.Visible = False

        Select Case m_CurrentFolder
            ' Outbox and Sent Items offer Resend, not Reply, and never show Forward or Assign
            ' Sender.
            Case 2, 3
                ''outbox, sent items
                If lstOutbox.SelectedItems.Count > 0 Then
                    cmnuInboxSep1.Visible = True
                    cmnuResend.Visible = True
                    cmnuDelete.Visible = True
                    cmnuExportXML.Visible = True
                    cmnuInboxSep2.Visible = True
                End If
            Case Else
                If lstInbox.SelectedItems.Count > 0 Then
                    cmnuReply.Visible = True
                    cmnuDelete.Visible = True
                    cmnuInboxSep1.Visible = True
                    cmnuExportXML.Visible = True
                    cmnuInboxSep2.Visible = True
                    ' Forward and Assign Sender appear only for a single selection. Their handlers
                    ' exit on any other count.
                    If lstInbox.SelectedItems.Count = 1 Then
                        cmnuForward.Visible = True
                        cmnuInboxSep3.Visible = True
                        cmnuInboxAssignSender.Visible = True
                    End If
                End If
        End Select
    End Sub

    Private Sub cmnuShutdown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuShutdown.Click
        ' The flag is set before Close so it is already in place when the form's closing events
        ' run, as in mnuExit_Click.
        m_CanClosed = True
        Me.Close()
    End Sub


    Private Sub mnuHelpSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpSearch.Click
        ' Help Search, Index and Contents all open the same Help_Url_File with no topic or
        ' keyword.
        Call Help.ShowHelp(Me, Help_Url_File)
    End Sub

    Private Sub mnuIndex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIndex.Click
        Call Help.ShowHelp(Me, Help_Url_File)
    End Sub

    Private Sub mnuHelpContents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpContents.Click
        Call Help.ShowHelp(Me, Help_Url_File)
    End Sub

    ''' <summary>
    ''' Opens the new-message window in binary mode (content index 2). If the Outbox is the current
    ''' view, it reloads that view and calls StartSendSMS once the dialog returns OK.
    ''' </summary>
    Private Sub mnu8BitsData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu8BitsData.Click
        ''binary data
        Dim objFrm As New frmNewSMS
        With objFrm
            .frmMain = Me
            .cboContentType.SelectedIndex = 2
            If .ShowDialog(Me) = DialogResult.OK Then
                '' if current mailbox is outbox
                If m_CurrentFolder = 2 Then
                    fillLstbox(enum_FormView.Outbox)
                    StartSendSMS()
                End If
            End If
            .Dispose()
        End With
    End Sub

    Private Sub cmnu8BitsData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnu8BitsData.Click
        mnu8BitsData_Click(sender, e)
    End Sub

    Private Sub mnuFileDailyReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileDailyReport.Click
        ' The File menu report items reuse the context-menu handlers, so both routes build the
        ' same frmReport.
        cmnuDailyReport_Click(sender, e)
    End Sub

    Private Sub mnuFileMonthlyReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileMonthlyReport.Click
        cmnuMonthlyReport_Click(sender, e)
    End Sub

    Private Sub cmnuDailyReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuDailyReport.Click
        Dim frm As New frmReport
        With frm
            ' Only ReportType differs between the daily and monthly handlers. Both pass the shared
            ' dbConn.
            .ReportType = frmReport.enum_ReportType.Daily_Report
            .dbConn = dbConn
            .ShowDialog(Me)
            .Dispose()
        End With
        frm = Nothing
    End Sub

    Private Sub cmnuMonthlyReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuMonthlyReport.Click
        Dim frm As New frmReport
        With frm
            .ReportType = frmReport.enum_ReportType.Monthly_Report
            .dbConn = dbConn
            .ShowDialog(Me)
            .Dispose()
        End With
        frm = Nothing
    End Sub

    ''' <summary>
    ''' Builds a comma-separated receiver list from the selected rows and opens a new text message
    ''' addressed to them.
    ''' </summary>
    Private Sub cmnuReply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuReply.Click
        Dim objFrm As frmNewSMS
        Dim oitem As ListViewItem

        If lstInbox.SelectedItems.Count > 0 Then
            Dim str_Value As String
            For Each oitem In lstInbox.SelectedItems
                ' str_Value starts as Nothing, and VB's Trim returns "" for it, so the first
                ' number is assigned without a leading comma. For example, rows giving "111" and
                ' "222" produce "111,222". An empty result before any number is dropped, but an
                ' empty result later adds a bare comma. Duplicate numbers are kept.
                If Trim(str_Value) = "" Then
                    str_Value = getReplyMobileNumber2(oitem.SubItems(0).Text)
                Else
                    str_Value = str_Value & "," & getReplyMobileNumber2(oitem.SubItems(0).Text)
                End If
            Next
            objFrm = New frmNewSMS
            With objFrm
                .frmMain = Me
                .txtReceivers.Text = str_Value
                .cboContentType.SelectedIndex = 0
                .ShowDialog(Me)
                .Dispose()
            End With
            objFrm = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Puts each selected outbox or sent message back to Pending_Unread through setStatus so it
    ''' will be sent again. BeginUpdate and EndUpdate hold off redrawing until the loop ends.
    ''' </summary>
    Private Sub cmnuResend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuResend.Click
        Dim oitem As ListViewItem
        ''lstOutbox
        lstOutbox.BeginUpdate()
        For Each oitem In lstOutbox.SelectedItems
            setStatus(oitem, tableGSMOutbox.enum_status.Pending_Unread)
            ' In Sent Items the row is removed from the view once its status is reset, since the
            ' message is no longer in a sent state.
            If m_CurrentFolder = 3 Then
                ''if current mailbox is send items
                ''remove it
                oitem.Remove()
            End If
        Next
        lstOutbox.EndUpdate()
    End Sub

    ''' <summary>
    ''' Keeps a single modeless phone book window. The flag blocks a second entry while this handler
    ''' is still running, and an existing window is restored from minimized and brought to the front
    ''' instead of being recreated.
    ''' </summary>
    Private Sub mnuPhone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPhone.Click
        '' popup "Phone Book" form here...
        If m_IsPhoneBookOpening Then Exit Sub
        m_IsPhoneBookOpening = True

        If m_PhoneFrm Is Nothing Then
            m_PhoneFrm = New frmPhoneBookMain
            With m_PhoneFrm
                .frmMain = Me
                .Show()
            End With
        Else
            With m_PhoneFrm
                If .WindowState = FormWindowState.Minimized Then
                    .WindowState = FormWindowState.Normal
                End If

                .Activate()
            End With
        End If
        ' The flag is cleared on the normal path. Both branches end here, so later clicks are
        ' accepted again.
        m_IsPhoneBookOpening = False
    End Sub

    ''' <summary>
    ''' Same single-instance pattern as mnuPhone_Click, using m_RuleFrm and m_IsRuleOpening.
    ''' </summary>
    Private Sub mnuRules_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRules.Click
        If m_IsRuleOpening Then Exit Sub
        m_IsRuleOpening = True

        If m_RuleFrm Is Nothing Then
            m_RuleFrm = New frmRulesMain
            With m_RuleFrm
                .frmMain = Me
                .Show()
            End With
        Else
            With m_RuleFrm
                If .WindowState = FormWindowState.Minimized Then
                    .WindowState = FormWindowState.Normal
                End If

                .Activate()
            End With
        End If
        m_IsRuleOpening = False
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        '' popup about form
        Dim frm As New frmAbout
        With frm
            .ShowDialog(Me)
            .Dispose()
        End With
        frm = Nothing
    End Sub


    ''' <summary>
    ''' Deletion has two stages. A message not yet deleted gets deleted = 1 and moves to Deleted
    ''' Items; one already deleted gets Hide = 1 instead. Confirmation is asked only in Deleted
    ''' Items (folder 4), where this second stage applies.
    ''' </summary>
    Private Sub cmnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuDelete.Click
        Dim hasError As Boolean = False
        Dim o_item As ListViewItem
        Dim o_lstbox As ListView
        Select Case m_CurrentFolder
            Case 1, 4
                o_lstbox = lstInbox
            Case 2, 3
                o_lstbox = lstOutbox
            Case Else
                o_lstbox = lstInbox
        End Select

        '' it is from deleted items folder
        If m_CurrentFolder = 4 Then
            If MessageBox.Show("Confirm to delete the selected items?", "SMS Express", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.No Then
                Exit Sub
            End If
        End If

        o_lstbox.BeginUpdate()
        ''set deleted to true here..
        Dim oSqlTrn As OleDb.OleDbTransaction = beginTrans(dbConn)

        Dim o_table As New tableGSMOutbox(dbConn)
        ' Attaching the transaction to the table makes every Update below run inside it.
        o_table.SqlTrn = oSqlTrn
        With o_table
            For Each o_item In o_lstbox.SelectedItems
                If .searchById(o_item.Tag, "=") And .MoveFirst Then
                    If .deleted = 1 Then
                        '' set hide = 1
                        .Hide = 1
                        If Not .Update Then
                            MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            hasError = True
                            Exit For
                        End If
                    Else
                        .deleted = 1
                        If Not .Update Then
                            MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            hasError = True
                            Exit For
                        End If
                    End If
                    ' A row is removed from the view only after its own update succeeds. The loop
                    ' stops at the first failure.
                    o_item.Remove()
                Else
                    MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    hasError = True
                    Exit For
                End If
            Next
        End With
        o_lstbox.EndUpdate()
        endTrans(oSqlTrn, hasError)
        If hasError Then
            ' After a failure the folder is reloaded from the database, because rows removed
            ' earlier in the loop may no longer match the stored data once the transaction ends.
            fillLstbox(m_CurrentFolder)
        End If

        o_table.Dispose()
        o_table = Nothing

        '' force it to refresh
        Call refreshRecycleBinImage()
        resetFolderText()
    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        '' close current form
        m_CanClosed = True
        Me.Close()
    End Sub

    Private Sub mnuOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptions.Click
        '' "Options" form pop up here...
        Dim frm As New frmOption(Me)
        With frm
            If .ShowDialog(Me) = DialogResult.OK Then
                ' Global settings are reloaded only when the options dialog is confirmed.
                Call InitGlobSetting()
            End If
            .Dispose()
        End With
        frm = Nothing
    End Sub

    ''' <summary>
    ''' Device settings cannot be opened while the SMS engine is running. The warning returns before
    ''' the form is created.
    ''' </summary>
    Private Sub mnuServices_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuServices.Click
        '' "GSM Setting" form pop up here...
        If m_IsEngineRunning Then
            MessageBox.Show("Please stop SMS engine before make any changes to device settings.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Dim frm As New frmGSMSetting(Me, dbConn)
        With frm
            .ShowDialog(Me)
            .Dispose()
        End With
        frm = Nothing
    End Sub

    Private Sub mnuCOMPort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCOMPort.Click
        '' "GSM Setting" form pop up here...
        If m_IsEngineRunning Then
            MessageBox.Show("Please stop SMS engine before make any changes to device settings.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Dim frm As New frmGSMSetting(Me, dbConn)
        With frm
            ' Same settings form as mnuServices_Click, opened on its second tab (index 1).
            .TabControl1.SelectedIndex = 1
            .ShowDialog(Me)
            .Dispose()
        End With
        frm = Nothing
    End Sub

    ''' <summary>
    ''' Opens a plain text message (content index 0). On OK it reloads the Outbox only when that
    ''' folder is showing; unlike mnu8BitsData_Click, it does not call StartSendSMS.
    ''' </summary>
    Private Sub mnuNewSMS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewSMS.Click
        ''pop up "New SMS" form here...
        Dim frm As New frmNewSMS
        frm.frmMain = Me
        frm.cboContentType.SelectedIndex = 0
        If frm.ShowDialog(Me) = DialogResult.OK Then
            If m_CurrentFolder = 2 Then
                '' outbox
                fillLstbox(enum_FormView.Outbox)
            End If
        End If
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' In the Outbox each *_Read status is mapped to its *_Unread partner, so the sending phase is
    ''' kept. For example, Failed_Read becomes Failed_Unread, and statuses with no Read form are
    ''' left alone. Every other folder sets plain Unread. o_Item and o_item are the same variable,
    ''' because VB names are case-insensitive.
    ''' </summary>
    Private Sub mnuSetUnread_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSetUnread.Click
        Dim o_Item As ListViewItem
        Select Case m_CurrentFolder
            Case 1 ''inbox
                For Each o_item In lstInbox.SelectedItems
                    setStatus(o_item, tableGSMOutbox.enum_status.Unread)
                Next
            Case 2 ''outbox
                For Each o_item In lstOutbox.SelectedItems
                    Select Case getItemCurrentStatus(o_item)
                        Case tableGSMOutbox.enum_status.Failed_Read
                            setStatus(o_item, tableGSMOutbox.enum_status.Failed_Unread)
                        Case tableGSMOutbox.enum_status.Sending_Read
                            setStatus(o_item, tableGSMOutbox.enum_status.Sending_Unread)
                        Case tableGSMOutbox.enum_status.Pending_Read
                            setStatus(o_item, tableGSMOutbox.enum_status.Pending_Unread)
                    End Select
                Next
            Case 3 ''send items
                For Each o_item In lstOutbox.SelectedItems
                    setStatus(o_item, tableGSMOutbox.enum_status.Unread)
                Next
            Case 4
                For Each o_item In lstInbox.SelectedItems
                    setStatus(o_item, tableGSMOutbox.enum_status.Unread)
                Next
            Case Else
                For Each o_item In lstInbox.SelectedItems
                    setStatus(o_item, tableGSMOutbox.enum_status.Unread)
                Next
        End Select
        ' Folder captions are refreshed after the change, since read counts may have changed.
        resetFolderText()
    End Sub

    ''' <summary>
    ''' Mirror of mnuSetUnread_Click. In the Outbox, Pending_Unread becomes Pending_Read, and the
    ''' same pattern applies to Failed and Sending; other folders set plain Read.
    ''' </summary>
    Private Sub mnuSetRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSetRead.Click
        Dim o_Item As ListViewItem
        Select Case m_CurrentFolder
            Case 1 ''inbox
                For Each o_item In lstInbox.SelectedItems
                    setStatus(o_item, tableGSMOutbox.enum_status.Read)
                Next
            Case 2 ''outbox
                For Each o_item In lstOutbox.SelectedItems
                    Select Case getItemCurrentStatus(o_item)
                        Case tableGSMOutbox.enum_status.Failed_Unread
                            setStatus(o_item, tableGSMOutbox.enum_status.Failed_Read)
                        Case tableGSMOutbox.enum_status.Sending_Unread
                            setStatus(o_item, tableGSMOutbox.enum_status.Sending_Read)
                        Case tableGSMOutbox.enum_status.Pending_Unread
                            setStatus(o_item, tableGSMOutbox.enum_status.Pending_Read)
                    End Select
                Next
            Case 3 ''send items
                For Each o_item In lstOutbox.SelectedItems
                    setStatus(o_item, tableGSMOutbox.enum_status.Read)
                Next
            Case 4
                For Each o_item In lstInbox.SelectedItems
                    setStatus(o_item, tableGSMOutbox.enum_status.Read)
                Next
            Case Else
                For Each o_item In lstInbox.SelectedItems
                    setStatus(o_item, tableGSMOutbox.enum_status.Read)
                Next
        End Select
        resetFolderText()
    End Sub


#Region "Measure Item, draw icon, menu ownerdraw"
    ''' <summary>
    ''' One MeasureItem handler serves every owner-drawn menu item listed. It passes the event and
    ''' the item to IconsMenuMain.MeasureItems, which sets the item's size. An item left out of the
    ''' Handles list is not measured by this handler.
    ''' </summary>
    Private Sub mnu_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles mnuFile.MeasureItem, mnuHelp.MeasureItem, mnuView.MeasureItem, mnuNewSMS.MeasureItem, mnuFileSep1.MeasureItem, mnuExit.MeasureItem, mnuIndex.MeasureItem, mnuHelpSep1.MeasureItem, mnuAbout.MeasureItem, mnuGSMDevices.MeasureItem, mnuOptions.MeasureItem, mnuServices.MeasureItem, mnuCOMPort.MeasureItem, mnuEdit.MeasureItem, mnuSetUnread.MeasureItem, mnuSetRead.MeasureItem, mnuNormalTextSMS.MeasureItem, mnuChineseTextSMS.MeasureItem, mnuBusinessCard.MeasureItem, mnuNormalTextSMS1.MeasureItem, mnuChineseTextSMS1.MeasureItem, mnuBusinessCard1.MeasureItem, mnuViewSep1.MeasureItem, mnuScheduler.MeasureItem, mnuRules.MeasureItem, mnuPhone.MeasureItem, cmnuDailyReport.MeasureItem, cmnuMonthlyReport.MeasureItem, mnuPrint.MeasureItem, mnuFileSep2.MeasureItem, mnuFileDailyReport.MeasureItem, mnuFileMonthlyReport.MeasureItem, mnu8BitsData.MeasureItem, cmnu8BitsData.MeasureItem, mnuHelpContents.MeasureItem, mnuHelpSearch.MeasureItem, mnuFileImport.MeasureItem, mnuFileExport.MeasureItem, mnuFileSep3.MeasureItem, mnuConvertor.MeasureItem, mnuUserCreditReport.MeasureItem, cmnuUserCreditReport.MeasureItem, mnuImportXML.MeasureItem, mnuExportXML.MeasureItem, mnuInitString.MeasureItem, mnuEditSep.MeasureItem, mnuEditSearch.MeasureItem
        IconsMenuMain.MeasureItems(e, sender)
    End Sub
#End Region

End Class
