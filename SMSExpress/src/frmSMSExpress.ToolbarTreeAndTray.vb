' Connects the main form's menus, toolbar, folder tree, message lists, tray icons and a file
' watcher to the application's actions. Menu items are owner-drawn with an icon chosen from their
' caption, and toolbar buttons are routed by caption to the same handlers the menus use. The tree
' and both list views share the numeric m_CurrentFolder: selecting a node switches it through
' showFolder, and opening, drag-over and drop all decide which list, status change or target
' folder applies from that value. Files dropped into the watched directory become pending Outbox
' rows inside a transaction, after which sending is started. Many handlers log exceptions through
' clsEventLogger instead of letting them escape the UI event.
Imports System.Data.OleDb
Imports System.Threading


Partial Public Class frmSMSExpress
    Inherits System.Windows.Forms.Form

#Region "Declaration"

    ''' <summary>
    ''' Folder ids 1 to 4 match the numeric cases tested against m_CurrentFolder below, and tree
    ''' node Tags are cast to this enum when a node is selected; values above 4 fall into the Case
    ''' Else branches and are treated as other folders whose id is held in node.Tag.
    ''' </summary>
    Enum enum_FormView
        Inbox = 1
        Outbox = 2
        SentItems = 3
        DeletedItems = 4
    End Enum


#End Region

    ''' <summary>
    ''' One owner-draw handler serves every listed item and picks an icon by comparing the trimmed,
    ''' lowercased caption, including its &amp; accelerator marker, against fixed strings. For
    ''' example "&amp;Exit" becomes "&amp;exit" and draws image 12 of ImageList1. Separators and any
    ''' caption with no match get -1 and are drawn without an image, so renaming a caption or moving
    ''' its &amp; silently drops its icon.
    ''' </summary>
    Private Sub mnu_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles mnuFile.DrawItem _
        , mnuHelp.DrawItem, mnuView.DrawItem, mnuNewSMS.DrawItem, mnuFileSep1.DrawItem, mnuExit.DrawItem _
        , mnuIndex.DrawItem, mnuHelpSep1.DrawItem, mnuAbout.DrawItem, mnuGSMDevices.DrawItem, mnuOptions.DrawItem _
        , mnuServices.DrawItem, mnuCOMPort.DrawItem, mnuEdit.DrawItem, mnuSetUnread.DrawItem, mnuSetRead.DrawItem _
        , mnuNormalTextSMS.DrawItem, mnuChineseTextSMS.DrawItem, mnuBusinessCard.DrawItem, mnuNormalTextSMS1.DrawItem _
        , mnuChineseTextSMS1.DrawItem, mnuBusinessCard1.DrawItem, mnuViewSep1.DrawItem, mnuScheduler.DrawItem _
        , mnuRules.DrawItem, mnuPhone.DrawItem, cmnuDailyReport.DrawItem, cmnuMonthlyReport.DrawItem, mnuPrint.DrawItem _
        , mnuFileSep2.DrawItem, mnuFileDailyReport.DrawItem, mnuFileMonthlyReport.DrawItem, mnu8BitsData.DrawItem _
        , cmnu8BitsData.DrawItem, mnuHelpContents.DrawItem, mnuHelpSearch.DrawItem, mnuFileImport.DrawItem _
        , mnuFileExport.DrawItem, mnuFileSep3.DrawItem, mnuConvertor.DrawItem, mnuUserCreditReport.DrawItem _
        , cmnuUserCreditReport.DrawItem, mnuImportXML.DrawItem, mnuExportXML.DrawItem, mnuInitString.DrawItem _
        , mnuEditSep.DrawItem, mnuEditSearch.DrawItem
        Dim mnu As MenuItem
        Dim txt As String
        Dim imgIndex As Integer
        ' Relies on late binding: the sender must be a MenuItem or the assignment throws, and
        ' nothing here catches it.
        mnu = sender
        txt = LCase(mnu.Text.Trim)
        Select Case txt
            Case "&exit"
                imgIndex = 12
            Case "&about"
                imgIndex = 11
            Case "&gsm devices"
                imgIndex = 15
            Case "&options"
                imgIndex = 17
            Case "re&minder"
                imgIndex = 21
            Case "business card"
                imgIndex = 18
            Case "&new sms"
                imgIndex = 13
            Case "&contents"
                imgIndex = 20
            Case "chinese text sms"
                imgIndex = 25
            Case "&phone book"
                imgIndex = 14
            Case "&rules"
                imgIndex = 29
            Case "&search"
                imgIndex = 33
            Case "sms &search"
                imgIndex = 7
            Case "&index"
                imgIndex = 34
            Case "&convertor"
                imgIndex = 35

            Case Else
                imgIndex = -1
        End Select

        ' -1 is the marker for having no icon; any other value must be a valid index into
        ' ImageList1.
        If imgIndex = -1 Then
            IconsMenuMain.DrawItems(e, mnu, Nothing)
        Else
            IconsMenuMain.DrawItems(e, mnu, ImageList1.Images.Item(imgIndex))
        End If
    End Sub

    ''' <summary>
    ''' Plain text SMS goes through the same path as the New SMS menu item.
    ''' </summary>
    Private Sub mnuNormalTextSMS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNormalTextSMS.Click
        mnuNewSMS_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Second menu entry for plain text SMS, routed the same way.
    ''' </summary>
    Private Sub mnuNormalTextSMS1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNormalTextSMS1.Click
        mnuNewSMS_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Second menu entry for Chinese text SMS, delegating to the handler below.
    ''' </summary>
    Private Sub mnuChineseTextSMS1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuChineseTextSMS1.Click
        mnuChineseTextSMS_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Opens the new-message dialog with content type index 1 preselected. After OK, the Outbox
    ''' list is refilled only while folder 2 is being viewed; other views keep their current
    ''' contents. The modal form is disposed explicitly because closing a dialog shown with
    ''' ShowDialog hides it without disposing it.
    ''' </summary>
    Private Sub mnuChineseTextSMS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuChineseTextSMS.Click
        Dim frm As New frmNewSMS
        With frm
            .frmMain = Me
            .cboContentType.SelectedIndex = 1
            If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                If m_CurrentFolder = 2 Then
                    Call fillLstbox(enum_FormView.Outbox)
                End If
            End If
            .Dispose()
        End With
    End Sub

    Private Sub mnuBusinessCard1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBusinessCard1.Click
        mnuBusinessCard_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Same flow as the Chinese SMS dialog, but on OK while viewing folder 2 it also calls
    ''' StartSendSMS after refilling the Outbox list; from any other folder neither step runs.
    ''' </summary>
    Private Sub mnuBusinessCard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBusinessCard.Click
        Dim frm As New frmNewBusinessCard

        With frm
            .frmMain = Me
            If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                If m_CurrentFolder = 2 Then
                    Call fillLstbox(enum_FormView.Outbox)

                    Call StartSendSMS()
                End If
            End If
            .Dispose()
        End With
    End Sub

    ''' <summary>
    ''' Keeps a single scheduler window in m_SchedulerFrm: the first call creates and shows it
    ''' modeless, and later calls restore it from minimized and bring it forward.
    ''' m_IsSchedulerOpening makes a second call that arrives while this one is still running return
    ''' at once.
    ''' </summary>
    Private Sub mnuScheduler_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuScheduler.Click
        If m_IsSchedulerOpening Then Exit Sub

        m_IsSchedulerOpening = True

        If m_SchedulerFrm Is Nothing Then
            m_SchedulerFrm = New frmScheduler
            With m_SchedulerFrm
                .frmMain = Me
                .Show()
            End With
        Else
            With m_SchedulerFrm
                If .WindowState = FormWindowState.Minimized Then
                    .WindowState = FormWindowState.Normal
                End If
                .Activate()
            End With
        End If

        m_IsSchedulerOpening = False
    End Sub


    ''' <summary>
    ''' Fits the message panel beside the tree with a 10 pixel margin; for example a form 800 wide
    ''' with a tree 200 wide gives a panel 590 wide.
    ''' </summary>
    Private Sub tvFolder_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvFolder.Resize
        Try
            With tvFolder
                pnlInbox.Width = Me.Width - .Width - 10
            End With
        Catch ex As Exception
            Call clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Gives the viewer label the panel height left under the list minus 5; a 500 high panel with a
    ''' 300 high list leaves 195.
    ''' </summary>
    Private Sub lstInbox_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstInbox.Resize
        Try
            With lstInbox
                lblInboxViewer.Height = pnlInbox.Height - .Height - 5
            End With
        Catch ex As Exception
            Call clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' The selected node's Tag is cast to a folder id; a node whose Tag cannot be converted throws,
    ''' and the error is only logged.
    ''' </summary>
    Private Sub tvFolder_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvFolder.AfterSelect
        Try
            With tvFolder
                Call showFolder(CType(.SelectedNode.Tag, enum_FormView))
            End With
        Catch ex As Exception
            Call clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Routes each toolbar button by its caption to the matching action, and every match exits at
    ''' once, so only one action runs per click.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Try
            ' This first test does not trim the caption, unlike all the later ones, so only an
            ' exact "new sms" caption matches here.
            If e.Button.Text.ToLower = "new sms" Then
                Call mnuNewSMS_Click(sender, e)
                Exit Sub
            End If

            If e.Button.Text.Trim.ToLower = "recv" Then
                Call StartReceiveSMS()
                Exit Sub
            End If

            If e.Button.Text.Trim.ToLower = "report" Then
                Call cmnuDailyReport_Click(sender, e)
                Exit Sub
            End If

            If e.Button.Text.Trim.ToLower = "send" Then
                Call StartSendSMS()
                Exit Sub
            End If

            If e.Button.Text.Trim.ToLower = "delete" Then
                Call cmnuDelete_Click(sender, e)
                Exit Sub
            End If

            If e.Button.Text.Trim.ToLower = "reminder" Then
                Call mnuScheduler_Click(sender, e)
                Exit Sub
            End If

            If e.Button.Text.Trim.ToLower = "reset" Then
                Call ResetGSMDevice()
                Exit Sub
            End If

            ' Choosing another device is refused while the SMS engine runs, so the port can't be
            ' switched under an active engine.
            If e.Button.Text.Trim.ToLower = "devices" Then
                If m_IsEngineRunning Then
                    MessageBox.Show("Please stop SMS engine before do select other devices.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                Else
                    Call mnuCOMPort_Click(sender, e)
                    Exit Sub
                End If
            End If

            If e.Button.Text.Trim.ToLower = "phone" Then
                Call mnuPhone_Click(sender, e)
                Exit Sub
            End If

            If e.Button.Text.Trim.ToLower = "rules" Then
                Call mnuRules_Click(sender, e)
                Exit Sub
            End If

            If e.Button.Text.Trim.ToLower = "convertor" Then
                Call showConverter()
                Exit Sub
            End If

            If e.Button.Text.Trim.ToLower = "start engine" Then
                Call StartEngine()
                Exit Sub
            End If

            If e.Button.Text.Trim.ToLower = "stop engine" Then
                Call StopEngine()
                Exit Sub
            End If

            ' Test button: feeds the dialog's sender and message into IncomingSMS as an unread
            ' Inbox message stamped with the current time, with a fixed number literal as the
            ' third argument.
            If e.Button.Text.Trim.ToLower = "test" Then
                Dim frm As New frmTest
                With frm
                    If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                        IncomingSMS(.txtMessage.Text.Trim, tableGSMOutbox.enum_status.Unread, "60120000000", .txtSender.Text.Trim, Now, tableGSMOutbox.enum_Folder.Inbox)
                    End If
                    .Dispose()
                End With
            End If

        Catch ex As Exception
            Call clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the selected message and marks it read; it handles double-click on both lists and is
    ''' also called for the Enter key. Folders 1 and 4 and unknown folders read from lstInbox, while
    ''' 2 and 3 read from lstOutbox. The item's Tag holds the Int64 record id passed to frmReadSMS.
    ''' </summary>
    Private Sub lstInbox_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) _
       Handles lstInbox.DoubleClick, lstOutbox.DoubleClick
        Try
            Dim lvList As ListView

            Select Case m_CurrentFolder
                Case 1, 4
                    lvList = lstInbox
                Case 2, 3 'outbox, Sent items
                    lvList = lstOutbox
                Case Else
                    lvList = lstInbox
            End Select

            ' With nothing selected there is nothing to open; this check also keeps
            ' SelectedItems(0) below from throwing.
            If lvList.SelectedItems.Count <= 0 Then Exit Sub

            ' The status is updated before the read form opens, so the list already shows the item
            ' as read when the dialog closes.
            Select Case m_CurrentFolder
                Case 1, 4 ' inbox
                    Call setStatus(lstInbox.SelectedItems(0), tableGSMOutbox.enum_status.Read)

                    Dim frm As New frmReadSMS
                    With frm
                        .frmMain = Me
                        .Id = CType(lstInbox.SelectedItems(0).Tag, Int64)
                        .MainFormView = m_CurrentFolder
                        .ShowDialog(Me)
                        .Dispose()
                    End With

                Case 2 ' outbox
                    ' Outbox items keep their delivery state and only lose their unread flag, for
                    ' example Pending_Unread becomes Pending_Read; other statuses are left as they
                    ' are.
                    Select Case getItemCurrentStatus(lstOutbox.SelectedItems(0))
                        Case tableGSMOutbox.enum_status.Failed_Unread
                            Call setStatus(lstOutbox.SelectedItems(0), tableGSMOutbox.enum_status.Failed_Read)
                        Case tableGSMOutbox.enum_status.Sending_Unread
                            Call setStatus(lstOutbox.SelectedItems(0), tableGSMOutbox.enum_status.Sending_Read)
                        Case tableGSMOutbox.enum_status.Pending_Unread
                            Call setStatus(lstOutbox.SelectedItems(0), tableGSMOutbox.enum_status.Pending_Read)
                    End Select

                    Dim frm As New frmReadSMS
                    With frm
                        .Id = CType(lstOutbox.SelectedItems(0).Tag, Int64)
                        .MainFormView = m_CurrentFolder
                        .frmMain = Me
                        .ShowDialog(Me)
                        .Dispose()
                    End With
                ' Sent items are set to the plain Read status.
                Case 3 'sent items
                    Call setStatus(lstOutbox.SelectedItems(0), tableGSMOutbox.enum_status.Read)

                    Dim frm As New frmReadSMS
                    With frm
                        .Id = CType(lstOutbox.SelectedItems(0).Tag, Int64)
                        .MainFormView = m_CurrentFolder
                        .frmMain = Me
                        .ShowDialog(Me)
                        .Dispose()
                    End With
                ' Custom folders behave like the Inbox and read from lstInbox.
                Case Else
                    Call setStatus(lstInbox.SelectedItems(0), tableGSMOutbox.enum_status.Read)

                    Dim frm As New frmReadSMS
                    With frm
                        .frmMain = Me
                        .Id = CType(lstInbox.SelectedItems(0).Tag, Int64)
                        .MainFormView = m_CurrentFolder
                        .ShowDialog(Me)
                        .Dispose()
                    End With
            End Select

        Catch ex As Exception
            Call clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Decides whether dropping onto the node under the pointer is allowed, comparing the current
    ''' folder with the target node's position among its siblings. From folder 4, index 3 is
    ''' refused; from 1, indexes 0 and 1; from 2, indexes 0, 1 and 2; from 3, index 2. Any other
    ''' folder refuses a node whose Tag equals the current folder and the node at index 1. When the
    ''' pointer is over no node, node is Nothing and the exception is logged by the catch.
    ''' </summary>
    Private Sub tvFolder_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvFolder.DragOver
        Try
            With tvFolder
                ' DragEventArgs coordinates are in screen space, so they must be converted to the
                ' tree's client space before hit-testing.
                Dim p As Point = .PointToClient(New Point(e.X, e.Y))

                Dim node As TreeNode = tvFolder.GetNodeAt(p)

                Dim f As Int64

                f = m_CurrentFolder
                Select Case f
                    Case 1, 2, 3, 4
                        Select Case f
                            Case 4
                                If node.Index = 3 Then
                                    e.Effect = DragDropEffects.None
                                Else
                                    e.Effect = DragDropEffects.Move
                                End If

                            Case 1
                                If node.Index = 0 Or node.Index = 1 Then
                                    e.Effect = DragDropEffects.None
                                Else
                                    e.Effect = DragDropEffects.Move
                                End If

                            Case 2
                                If node.Index = 1 Or node.Index = 0 Or node.Index = 2 Then
                                    e.Effect = DragDropEffects.None
                                Else
                                    e.Effect = DragDropEffects.Move
                                End If

                            Case 3
                                If node.Index = 2 Then
                                    e.Effect = DragDropEffects.None
                                Else
                                    e.Effect = DragDropEffects.Move
                                End If
                        End Select
                    Case Else
                        If node.Tag = m_CurrentFolder Or node.Index = 1 Then ' disable drag drop to current folder again
                            e.Effect = DragDropEffects.None
                        Else
                            e.Effect = DragDropEffects.Move
                        End If
                End Select
            End With
        Catch ex As Exception
            Call clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected items by matching the target node's lowercased caption to the fixed ids
    ''' inbox 1, outbox 2, sent items 3 and deleted items 4; any other node uses its Tag as the
    ''' target id. Branches with no body make that drop do nothing. For example, dropping from Sent
    ''' Items (3) onto "Outbox" calls moveSelectedItems(3, 2), while dropping from Inbox onto
    ''' "Outbox" moves nothing.
    ''' </summary>
    Private Sub tvFolder_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvFolder.DragDrop
        Try
            With tvFolder
                Dim p As Point = .PointToClient(New Point(e.X, e.Y))

                Dim node As TreeNode = tvFolder.GetNodeAt(p)

                Dim f As Int64

                f = m_CurrentFolder
                Select Case f
                    Case 1, 2, 3, 4
                        Select Case f
                            Case 4
                                If node.Text.ToLower = "inbox" Then
                                    Call moveSelectedItems(4, 1)
                                ElseIf node.Text.ToLower = "sent items" Then
                                    Call moveSelectedItems(4, 3)
                                ElseIf node.Text.ToLower = "outbox" Then
                                    Call moveSelectedItems(4, 2)
                                ElseIf node.Text.ToLower = "deleted items" Then
                                Else
                                    Call moveSelectedItems(4, node.Tag)
                                End If
                            Case 1
                                If node.Text.ToLower = "deleted items" Then
                                    Call moveSelectedItems(1, 4)
                                ElseIf node.Text.ToLower = "sent items" Then
                                    Call moveSelectedItems(1, 3)
                                ElseIf node.Text.ToLower = "inbox" OrElse node.Text.ToLower = "outbox" Then
                                Else
                                    Call moveSelectedItems(1, node.Tag)
                                End If

                            Case 2
                                If node.Text.ToLower = "deleted items" Then
                                    Call moveSelectedItems(2, 4)
                                ElseIf node.Text.ToLower = "inbox" OrElse node.Text.ToLower = "outbox" OrElse node.Text.ToLower = "sent items" Then
                                Else
                                    Call moveSelectedItems(2, node.Tag)
                                End If

                            Case 3
                                If node.Text.ToLower = "deleted items" Then
                                    Call moveSelectedItems(3, 4)
                                ElseIf node.Text.ToLower = "outbox" Then
                                    Call moveSelectedItems(3, 2)
                                ElseIf node.Text.ToLower = "inbox" Then
                                    Call moveSelectedItems(3, 1)
                                ElseIf node.Text.ToLower = "sent items" Then
                                Else
                                    Call moveSelectedItems(3, node.Tag)
                                End If

                        End Select
                    Case Else
                        If node.Text.ToLower = "deleted items" Then
                            Call moveSelectedItems(m_CurrentFolder, 4)
                        ElseIf node.Text.ToLower = "sent items" Then
                            Call moveSelectedItems(m_CurrentFolder, 3)
                        ElseIf node.Text.ToLower = "inbox" Then
                            Call moveSelectedItems(m_CurrentFolder, 1)
                        ElseIf node.Text.ToLower = "outbox" Then
                        Else
                            Call moveSelectedItems(m_CurrentFolder, node.Tag)
                        End If
                End Select
            End With

            ' Folder captions and the recycle bin icon are refreshed after every drop, including
            ' drops that moved nothing.
            Call resetFolderText()
            Call refreshRecycleBinImage()
        Catch ex As Exception
            Call clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shift+Delete has to be tested before plain Delete, or the plain Delete branch would catch it
    ''' too. It asks for confirmation and calls DirectDeleteItems, while plain Delete goes through
    ''' the context-menu delete handler.
    ''' </summary>
    Private Sub lstInbox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstInbox.KeyDown, lstOutbox.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                Call lstInbox_DoubleClick(sender, e)
            ElseIf e.KeyCode = Keys.Delete And e.Shift Then
                If MessageBox.Show("Confirm to delete the selected item(s)?", "SMS Express", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    Call DirectDeleteItems()
                End If
            ElseIf e.KeyCode = Keys.Delete Then
                Call cmnuDelete_Click(sender, e)
            End If
        Catch ex As Exception
            Call clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' A hidden form counts as minimized, so double-clicking the tray icon shows it maximized; a
    ''' visible, non-minimized form is only brought to the front.
    ''' </summary>
    Private Sub ntfIcon_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ntfIcon.DoubleClick
        Try
            Select Case If(Me.Visible, Me.WindowState, FormWindowState.Minimized)
                Case FormWindowState.Minimized
                    Me.Show()
                    Me.WindowState = FormWindowState.Maximized
                    Me.Activate()
                Case Else
                    Me.Activate()
            End Select
        Catch ex As Exception
            Call clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Hides the failed-message tray icon, restores the window the same way as the main tray icon,
    ''' then selects the second child of the first root node, which raises AfterSelect and shows
    ''' that folder. Exceptions here are swallowed without logging.
    ''' </summary>
    Private Sub ntfFail_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ntfFail.DoubleClick
        Try
            Call hideFailedNotifyIcon()

            Select Case If(Me.Visible, Me.WindowState, FormWindowState.Minimized)
                Case FormWindowState.Minimized
                    Me.Show()
                    Me.WindowState = FormWindowState.Maximized
                    Me.Activate()
                Case Else
                    Me.Activate()
            End Select

            tvFolder.SelectedNode = tvFolder.Nodes(0).Nodes(1)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Turns each file created in the watched directory into a pending Outbox message and then
    ''' starts sending. The converted file name is the receiver number, and content_id starts as
    ''' _7Bit and is handed to findFilename along with the file name.
    ''' </summary>
    Private Sub fsw_Created(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles fsw.Created
        Try
            ' Waits half a second before reading, since Created fires as soon as the file appears
            ' and its writer may not have finished yet.
            Call Thread.Sleep(500)
            Dim con_id As tableGSMOutbox.enum_content_type = tableGSMOutbox.enum_content_type._7Bit
            Dim hasError As Boolean = False
            Dim filename As String = findFilename(e.Name, con_id)
            Dim content As String = getFileContent(e.FullPath)

            ' Files with empty content are ignored and left where they are.
            If content = "" Then
                Exit Sub
            End If

            ' The receiver number must be numeric; otherwise the file is ignored and left in
            ' place.
            If Not IsNumeric(filename) Then
                Exit Sub
            End If

            Dim tblOutbox As New tableGSMOutbox(dbConn)
            Dim SqlTrn As OleDbTransaction

            ' The insert and the file delete share one transaction, and hasError is passed to
            ' endTrans to decide how the transaction ends.
            SqlTrn = beginTrans(dbConn)
            With tblOutbox
                .SqlTrn = SqlTrn
                .content_id = con_id
                .deleted = 0
                .folder = tableGSMOutbox.enum_Folder.Outbox
                .receiverno = filename
                .sender = "Outbox folder"
                .Status_id = tableGSMOutbox.enum_status.Pending_Unread
                ' Surrounding whitespace is trimmed and CRLF line breaks become single LF
                ' characters before the text is stored.
                .userdata = Replace(Trim(content), vbCrLf, vbLf)
                .sentTime = Now
                ' The source file is removed only after the row is added, so a failed insert
                ' leaves the file in place; a failed delete shows an error and also sets hasError.
                If .AddNew Then
                    Try
                        Kill(e.FullPath) 'delete after done
                    Catch ex As Exception
                        hasError = True
                        MessageBox.Show(ex.Message, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                Else
                    hasError = True
                End If
                .Dispose()
            End With
            Call endTrans(SqlTrn, hasError)

            ' Sending is started after every processed file, whether or not the insert succeeded.
            Call StartSendSMS()
        Catch ex As Exception
            Call clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub


End Class
