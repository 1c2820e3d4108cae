' Runs the form's background work and its folder views. One thread counts down the receive-check
' interval, refreshes the form through Invoke, and may start a receive thread. A second thread
' calls sendSMS every two seconds, and a third checks the tasks table every 20 seconds and turns
' due tasks into GSMOutbox rows. Folder views go through showFolder: it sets m_CurrentFolder,
' fillLstbox loads rows into one of two lists, and resetFolderText writes unread counts into the
' tree. Threads and views share m_CurrentFolder, m_SilentMode, m_ShowNtfFailedIcon and dbConn.
Imports System.Data.OleDb
Imports System.Threading

Partial Public Class frmSMSExpress
    Inherits System.Windows.Forms.Form

    Private Sub OnlineLicenceCheck()

    End Sub


    ''' <summary>
    ''' Only sets the tooltip and the flag; the tray icon becomes visible when TimerThread next
    ''' calls refreshFailedNtfIcon on the form's thread.
    ''' </summary>
    Private Sub showFailedNotifyIcon(ByVal receiverno As String)
        ntfFail.Text = "Fail to send SMS to " & getPhoneNumber(receiverno, True)
        m_ShowNtfFailedIcon = True
    End Sub

    ''' <summary>
    ''' Clears the flag only; the icon is hidden on the next refreshFailedNtfIcon call.
    ''' </summary>
    Private Sub hideFailedNotifyIcon()
        m_ShowNtfFailedIcon = False
    End Sub

    ''' <summary>
    ''' Splits a name like "Msg-2.txt" into base and content type: everything from the first dot is
    ''' dropped ("Msg-2"), the dash is found at 4, the single character after it ("2") is numeric,
    ''' so contentId becomes enum value 2 and "Msg" is returned. With no dash, contentId is _7Bit
    ''' and the whole dot-stripped name is returned. With a non-digit after the dash, contentId
    ''' keeps the caller's value. Only one digit is read, so "Msg-12" gives 1.
    ''' </summary>
    Private Function findFilename(ByVal inputString As String, ByRef contentId As tableGSMOutbox.enum_content_type) As String
        Dim iPos, ibar As Integer
        Dim strTmp As String

        ' The cut is at the first dot, so "a.b.txt" becomes "a".
        iPos = InStr(inputString, ".", CompareMethod.Text)
        If iPos > 0 Then
            inputString = Microsoft.VisualBasic.Left(inputString, iPos - 1)
        End If

        ibar = InStr(inputString, "-", CompareMethod.Text)
        If ibar = 0 Then
            contentId = tableGSMOutbox.enum_content_type._7Bit
            Return inputString
        End If
        strTmp = Mid(inputString, ibar + 1, 1)
        If IsNumeric(strTmp) Then
            contentId = CType(Integer.Parse(strTmp), tableGSMOutbox.enum_content_type)
        End If

        Return Microsoft.VisualBasic.Left(inputString, ibar - 1)
    End Function

    ''' <summary>
    ''' Reads the whole file as text; any exception, such as a missing or locked file, makes the
    ''' result an empty string.
    ''' </summary>
    Private Function getFileContent(ByVal filename As String) As String
        Dim fs As IO.FileStream
        Dim fr As IO.StreamReader

        Try
            fs = New IO.FileStream(filename, IO.FileMode.Open)
            fr = New IO.StreamReader(fs)
            getFileContent = fr.ReadToEnd
            fr.Close()
            fs.Close()
        Catch ex As Exception
            getFileContent = ""
        End Try
    End Function

    ''' <summary>
    ''' strFilename is written only when the user confirms with OK; on cancel it keeps its value and
    ''' False is returned.
    ''' </summary>
    Private Function getSaveFilename(ByRef strFilename As String, ByVal filter As String) As Boolean
        With sfd
            .Filter = filter
            If .ShowDialog(Me) = DialogResult.OK Then
                strFilename = .FileName
                Return True
            End If
            Return False
        End With
    End Function

    ''' <summary>
    ''' Same pattern as getSaveFilename: strFilename changes only on OK.
    ''' </summary>
    Private Function getOpenFilename(ByRef strFilename As String, ByVal filter As String) As Boolean
        With ofd
            .Filter = filter
            If .ShowDialog(Me) = DialogResult.OK Then
                strFilename = .FileName
                Return True
            End If
            Return False
        End With
    End Function

    Private Sub showConverter()
        MessageBox.Show("Sorry, Converter is not available in demo version of SMS Express.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub


    ''' <summary>
    ''' Soft-deletes every selected message in the list for the current folder (1 or 4 and unknown
    ''' folders use lstInbox; 2 or 3 use lstOutbox). Each row gets deleted = 1 and Hide = 1. Hide =
    ''' 1 keeps it out of the Deleted Items view and count, because both fillLstbox and
    ''' resetFolderText require Hide = 0. All updates share one transaction.
    ''' </summary>
    Private Sub DirectDeleteItems()
        Dim lvItem As ListViewItem
        Dim lvView As ListView
        Dim dbTrn As OleDbTransaction
        Dim tbOutbox As tableGSMOutbox
        Dim isError As Boolean

        Select Case m_CurrentFolder
            Case 1, 4
                lvView = lstInbox
            Case 2, 3
                lvView = lstOutbox
            Case Else
                lvView = lstInbox
        End Select

        isError = False

        ' The table object is bound to the transaction, so every Update in the loop goes through
        ' dbTrn.
        dbTrn = beginTrans(dbConn)
        tbOutbox = New tableGSMOutbox(dbConn)
        tbOutbox.SqlTrn = dbTrn

        lvView.BeginUpdate()
        For Each lvItem In lvView.SelectedItems
            ' VB's And evaluates both calls, so MoveFirst runs even when the search fails; the row
            ' is changed only when both return True.
            If tbOutbox.searchById(CLng(lvItem.Tag), "=") And tbOutbox.MoveFirst Then
                tbOutbox.deleted = 1
                tbOutbox.Hide = 1
                If Not tbOutbox.Update() Then
                    MessageBox.Show(tbOutbox.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    isError = True
                    Exit For
                Else
                    ' A list item is removed only after its row updated, so the list never loses
                    ' an item whose row was not changed.
                    lvItem.Remove()
                End If
            Else
                MessageBox.Show(tbOutbox.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                isError = True
                ' The first failure stops the loop; endTrans then receives isError = True and
                ' later selected items are left untouched.
                Exit For
            End If
        Next
        lvView.EndUpdate()
        endTrans(dbTrn, isError)

        tbOutbox.Dispose()
        tbOutbox = Nothing

        ' Recounts unread messages so the tree labels reflect the removals.
        resetFolderText()
    End Sub

    ''' <summary>
    ''' Aborts the worker threads, re-initialises the device and starts new timer, scheduler and
    ''' outbox threads. Each Abort has its own Try, so a thread that is Nothing or already stopped
    ''' does not stop the rest. The receive thread is not restarted here; TimerThread creates one
    ''' after its next countdown when auto-receive is on.
    ''' </summary>
    Private Sub ResetGSMDevice()
        Try
            m_TimerThread.Abort()
        Catch ex As Exception
        End Try
        Try
            m_RulesScheduler.Abort()
        Catch ex As Exception
        End Try
        Try
            m_OutboxThread.Abort()
        Catch ex As Exception
        End Try
        Try
            m_GSMEngineReceiveSMSThread.Abort()
        Catch ex As Exception
        End Try
        Try
            m_GSMEngineSendSMSThread.Abort()
        Catch ex As Exception
        End Try

        InitGSMDevice(False, False)

        m_TimerThread = New Thread(AddressOf TimerThread)
        m_OutboxThread = New Thread(AddressOf OutboxThread)
        m_RulesScheduler = New Thread(AddressOf execScheduleService)

        m_TimerThread.Start()
        m_RulesScheduler.Start()
        m_OutboxThread.Start()
    End Sub

    ''' <summary>
    ''' Turns one due task into outbox rows, one per receiver. For receiverno "123, 456,,789", the
    ''' split gives four parts; after trimming, the empty one is skipped and three rows are added
    ''' with the same text, sender, time and status. It runs on the task's transaction, so the rows
    ''' and the raiseDate change commit or fail together in the caller's endTrans.
    ''' </summary>
    Private Function sendScheduleRecord(ByVal tasksTable As tableTasks) As Boolean
        Dim tableOutbox As tableGSMOutbox
        Dim aryReceiver() As String
        Dim isError As Boolean
        Dim receiverno As String

        tableOutbox = New tableGSMOutbox(dbConn)
        aryReceiver = tasksTable.receiverno.Split(",".ToCharArray)
        isError = False

        With tableOutbox
            .SqlTrn = tasksTable.SqlTrn
            ' A task with a blank message sends its Note instead, always as plain 7-bit text.
            If tasksTable.message.Trim <> "" Then
                .userdata = tasksTable.message
                Select Case tasksTable.contentType
                    Case tableTasks.enum_ContentType.NormalTextMessage
                        ' Each CR+LF pair becomes a single LF, so a line break is one character of
                        ' the message.
                        .userdata = Replace(.userdata, vbNewLine, vbLf)
                        If tasksTable.directdisplay = 1 Then
                            .content_id = tableGSMOutbox.enum_content_type._7Bit_Flash
                        Else
                            .content_id = tableGSMOutbox.enum_content_type._7Bit
                        End If
                    Case tableTasks.enum_ContentType.Unicode
                        If tasksTable.directdisplay = 1 Then
                            .content_id = tableGSMOutbox.enum_content_type._Unicode_Flash
                        Else
                            .content_id = tableGSMOutbox.enum_content_type._Unicode
                        End If
                    Case tableTasks.enum_ContentType.PDU8BitsData
                        .content_id = tableGSMOutbox.enum_content_type._8Bit_UDH
                    ' For any other content type, content_id is left as the table object already
                    ' holds it.
                    Case Else
                        ' do nothing
                End Select
            Else
                .userdata = tasksTable.Note
                .content_id = tableGSMOutbox.enum_content_type._7Bit
            End If
            .sender = "SMS Reminder"
            .sentTime = Now
            .folder = tableGSMOutbox.enum_Folder.Outbox
            .Status_id = tableGSMOutbox.enum_status.Pending_Unread

            ' A failed AddNew does not stop the loop; later receivers still get rows, but the
            ' function then returns False and raiseDate is not updated.
            For Each receiverno In aryReceiver
                receiverno = Trim(receiverno)
                If receiverno <> "" Then
                    .receiverno = receiverno
                    If Not .AddNew Then
                        isError = True
                        MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
            Next

            .Dispose()
        End With
        tableOutbox = Nothing

        If Not isError Then
            ' Stamping raiseDate with today is what keeps execScheduleService's filter from
            ' selecting this task again the same day.
            tasksTable.raiseDate = Now
            If Not tasksTable.Update() Then
                isError = True
                MessageBox.Show(tasksTable.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If

        Return Not isError
    End Function

    ''' <summary>
    ''' Runs forever, one pass about every 20 seconds plus query time. Each pass loads only tasks
    ''' whose raiseDate is not today, then fires those whose schedule matches the current minute.
    ''' Example: a Daily task set for 08:30 matches on a pass at 08:30:05, is sent, and gets
    ''' raiseDate = today. The pass at 08:30:25 no longer selects it. A task fires only if a pass
    ''' happens during its minute, and at most once per day.
    ''' </summary>
    Private Sub execScheduleService()
        Dim tableTasks As tableTasks
        Dim isError, isRunTask As Boolean
        Dim dbTrn As OleDbTransaction
        Dim tmNow As DateTime
        Dim strWhere As String

        tableTasks = New tableTasks(dbConn)
        With tableTasks
            Do
                tmNow = DateTime.Now

                ' Compares day, month and year separately, so any time earlier on the same date
                ' counts as already raised today.
                strWhere = "WHERE Not (day(raiseDate) = " & tmNow.Day & " AND month(raiseDate) = " & tmNow.Month & " AND " & _
                    "year(raiseDate) = " & tmNow.Year & ")"

                isError = False
                ' A transaction is opened on every pass, even when no task is selected, and is
                ' always handed to endTrans.
                dbTrn = beginTrans(dbConn)
                .SqlTrn = dbTrn

                If .SelectAll(strWhere) And .MoveFirst Then
                    Do
                        isRunTask = False
                        Select Case .taskCategory
                            Case tableTasks.enum_TaskCategory.RunOnce
                                If .myDay = tmNow.Day And .myMonth = tmNow.Month And .myYear = tmNow.Year And _
                                    .myHour = tmNow.Hour And .myMinute = tmNow.Minute Then

                                    isRunTask = True
                                End If
                            Case tableTasks.enum_TaskCategory.Daily
                                If tmNow.Hour = .myHour And tmNow.Minute = .myMinute Then

                                    isRunTask = True
                                End If
                            Case tableTasks.enum_TaskCategory.Weekly
                                ' DayOfWeek runs from Sunday = 0 to Saturday = 6, so myWeekDay
                                ' must use the same numbering.
                                If tmNow.DayOfWeek = .myWeekDay And .myHour = tmNow.Hour And _
                                    .myMinute = tmNow.Minute Then

                                    isRunTask = True
                                End If
                            Case tableTasks.enum_TaskCategory.Monthly
                                ' A Monthly task with myDay 31 only fires in months that have a
                                ' 31st.
                                If tmNow.Day = .myDay And .myHour = tmNow.Hour And .myMinute = tmNow.Minute Then
                                    isRunTask = True
                                End If
                            Case tableTasks.enum_TaskCategory.Yearly
                                If tmNow.Day = .myDay And tmNow.Month = .myMonth And .myHour = tmNow.Hour And _
                                    .myMinute = tmNow.Minute Then

                                    isRunTask = True
                                End If
                        End Select

                        If isRunTask Then
                            If Not sendScheduleRecord(tableTasks) Then
                                isError = True
                                ' Stops the pass at the first failed task; endTrans gets isError,
                                ' and the remaining tasks can still match on the next pass if it
                                ' falls in the same minute.
                                Exit Do
                            End If
                        End If
                    Loop While .MoveNext
                End If
                endTrans(dbTrn, isError)
                Thread.Sleep(20000)
            Loop
        End With
    End Sub

    ''' <summary>
    ''' Counts non-deleted rows in folder 2 and shows, for example, "4 pending message" in red, or
    ''' "0 pending message" in the normal text colour. If the query fails, the label keeps its
    ''' previous text.
    ''' </summary>
    Private Sub showOutboxStatus()
        Dim strTotal, strSQL As String
        strSQL = "SELECT COUNT(Id) as [Total] FROM GSMOutbox WHERE folder = " & 2 & _
            " AND deleted = 0"
        If getSingleValueBySQL(strSQL, "GSMOutbox", "Total", strTotal, dbConn, Nothing, Nothing) Then
            If Integer.Parse(strTotal) > 0 Then
                lblOutboxStatus.ForeColor = Color.Red
            Else
                lblOutboxStatus.ForeColor = SystemColors.ControlText
            End If
            lblOutboxStatus.Text = strTotal & " pending message"
        End If
    End Sub

    ''' <summary>
    ''' Called every second by TimerThread through Invoke. The delete button follows whether
    ''' anything is selected. Outside folders 2 and 3, a single selection fills the preview label.
    ''' The message is marked Read and the tree counts are refreshed, so a message stays unread only
    ''' until the next tick after it is selected.
    ''' </summary>
    Private Sub refreshMessageView()
        Dim lstV As ListView
        Dim strLabel As String
        Dim lstItem As ListViewItem

        Try
            Select Case m_CurrentFolder
                Case 1, 4
                    lstV = lstInbox
                Case 2, 3
                    lstV = lstOutbox
                Case Else
                    lstV = lstInbox
            End Select

            If lstV.SelectedItems.Count > 0 Then
                ' The Enabled value is written only when it changes, avoiding a needless control
                ' update every second.
                If Not tbDelete.Enabled Then
                    tbDelete.Enabled = True
                End If
            Else
                If tbDelete.Enabled Then
                    tbDelete.Enabled = False
                End If
            End If

            Select Case m_CurrentFolder
                Case 2, 3
                Case Else
                    If lstV.SelectedItems.Count = 1 Then
                        lstItem = lstV.SelectedItems.Item(0)
                        strLabel = vbNewLine & "From  : " & lstItem.SubItems(0).Text & vbNewLine & "To      : " & getPhoneNumber(lstItem.SubItems(3).Text, True) & _
                            vbNewLine & "Date   : " & lstItem.SubItems(2).Text & vbNewLine & vbNewLine & lstItem.SubItems(1).Text
                        ' The label treats a single & as a mnemonic marker, so each one is doubled
                        ' to display literally.
                        lblInboxViewer.Text = Replace(strLabel, "&", "&&")
                        If lstV.SelectedItems.Item(0).ImageIndex <> 1 Then
                            setStatus(lstV.SelectedItems.Item(0), tableGSMOutbox.enum_status.Read)
                            resetFolderText()
                        End If
                    Else
                        lblInboxViewer.Text = ""
                    End If
            End Select
            refreshLstItemCount()
            ' Any exception is swallowed so one failed refresh does not break TimerThread's loop.
            Application.DoEvents()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Applies the flag set by showFailedNotifyIcon or hideFailedNotifyIcon; it runs on the form's
    ''' thread through Invoke.
    ''' </summary>
    Private Sub refreshFailedNtfIcon()
        If m_ShowNtfFailedIcon Then
            ntfFail.Visible = True
        Else
            ntfFail.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Each outer cycle counts m_SecondsToNextCheck down from m_CheckSMSInterval, one second per
    ''' step. The message view and failure icon are refreshed every step, and the outbox status and
    ''' recycle bin on values divisible by 5. For an interval of 12, the count runs 12 to 0: 13
    ''' per-second refreshes, the 5-second refreshes at 10, 5 and 0, and 12 sleeps.
    ''' </summary>
    Private Sub TimerThread()
        ' In this function, you will update your component
        ' every Interval.
        Do
            Try
                m_SecondsToNextCheck = m_CheckSMSInterval

                Do
                    ' The refreshes change the form's controls, so they run on the form's thread.
                    If (m_SecondsToNextCheck Mod 5) = 0 Then
                        Me.Invoke(New MethodInvoker(AddressOf showOutboxStatus))
                        Me.Invoke(New MethodInvoker(AddressOf refreshRecycleBinImage))
                        Application.DoEvents()
                    End If

                    Me.Invoke(New MethodInvoker(AddressOf refreshMessageView))
                    Me.Invoke(New MethodInvoker(AddressOf refreshFailedNtfIcon))


                    ' The test comes after the refreshes, so the refreshes also run for the value
                    ' 0 before the wait ends.
                    If m_SecondsToNextCheck <= 0 Then Exit Do
                    Thread.Sleep(1000)
                    m_SecondsToNextCheck -= 1
                Loop

                ' When auto-receive is on, silent mode is set and receiveSMS starts on a new
                ' thread. The countdown restarts at once, without waiting for that thread.
                If m_AutoRecvSMS Then
                    m_SilentMode = True
                    m_GSMEngineReceiveSMSThread = New Thread(AddressOf receiveSMS)
                    m_GSMEngineReceiveSMSThread.Start()

                End If
            Catch ex As Exception
            End Try
        Loop
    End Sub

    ''' <summary>
    ''' Calls sendSMS about every two seconds with m_SilentMode True around the call. TimerThread
    ''' also writes this flag before starting a receive.
    ''' </summary>
    Private Sub OutboxThread()
        Do
            Thread.Sleep(2000)
            m_SilentMode = True
            sendSMS()
            m_SilentMode = False
        Loop
    End Sub

    ''' <summary>
    ''' Uses the same folder-to-list mapping as DirectDeleteItems and shows, for example, "12
    ''' message(s), 1 message(s) selected."
    ''' </summary>
    Private Sub refreshLstItemCount()
        Dim lstV As ListView
        Select Case m_CurrentFolder
            Case 1, 4
                lstV = lstInbox
            Case 2, 3
                lstV = lstOutbox
            Case Else
                lstV = lstInbox
        End Select
        showStatus(lstV.Items.Count & " message(s), " & lstV.SelectedItems.Count & " message(s) selected.")
    End Sub

    ''' <summary>
    ''' Strips the count that resetFolderText appends: "Inbox (3)" becomes "Inbox". Everything from
    ''' the first "(" is removed, then the result is trimmed.
    ''' </summary>
    Private Function getActualNodeName(ByVal inputString As String) As String
        Dim iPos As Integer
        Dim strName As String

        iPos = InStr(inputString, "(", CompareMethod.Text)
        If iPos = 0 Then
            strName = inputString
        Else
            strName = Microsoft.VisualBasic.Left(inputString, iPos - 1)
        End If

        Return Trim(strName)
    End Function

    ''' <summary>
    ''' Searches only the direct children of the first root node and compares names
    ''' case-insensitively and trimmed. When nothing matches, the loop ends and the function returns
    ''' Nothing, VB's default.
    ''' </summary>
    Private Function getNodeByName(ByVal nodeName As String) As TreeNode
        Dim nodefolder As TreeNode

        For Each nodefolder In tvFolder.Nodes(0).Nodes
            If LCase(Trim(getActualNodeName(nodefolder.Text))) = LCase(Trim(nodeName)) Then
                Return nodefolder
            End If
        Next
    End Function

    ''' <summary>
    ''' For each folder row in Id order, counts GSMOutbox rows with Status_Id = 1. The "deleted
    ''' items" folder counts deleted rows that are not hidden; every other folder counts its
    ''' non-deleted rows by folder Id. A count of 3 gives the node text "Inbox (3)" and a count of 0
    ''' the bare name. The Inbox count also switches the tray icon. Any exception ends the refresh
    ''' silently, leaving later folders unchanged.
    ''' </summary>
    Private Sub resetFolderText()
        Dim NewCount As Integer
        Dim tableFolder As tablesmsFolder
        Dim strSQL, dummyString As String
        Try
            tableFolder = New tablesmsFolder(dbConn)
            With tableFolder
                If .SelectAll("ORDER BY Id") And .MoveFirst Then
                    Do
                        Select Case .FolderName.ToLower
                            Case "deleted items"
                                strSQL = "SELECT COUNT(Id) as Total FROM GSMOutbox WHERE hide = 0 AND deleted = 1 AND Status_Id = 1"
                            Case Else
                                strSQL = "SELECT COUNT(Id) as Total FROM GSMOutbox WHERE folder = " & .Id & " AND deleted = 0 AND Status_Id = 1"
                        End Select

                        If getSingleValueBySQL(strSQL, "GSMOutbox", "Total", NewCount, dbConn, dummyString, Nothing) Then
                            If NewCount > 0 Then
                                getNodeByName(.FolderName).Text = .FolderName & " (" & NewCount & ")"
                                If .FolderName.ToLower = "inbox" Then
                                    ntfIcon.Icon = m_IncomingSMSIcon
                                End If
                            Else
                                getNodeByName(.FolderName).Text = .FolderName
                                If .FolderName.ToLower = "inbox" Then
                                    ntfIcon.Icon = m_MainIcon
                                End If
                            End If
                        End If
                    Loop While .MoveNext
                End If
                .Dispose()
            End With
            tableFolder = Nothing

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' m_CurrentFolder is set before fillLstbox runs, and fillLstbox stops loading as soon as the
    ''' two differ. A folder switch made during its DoEvents therefore ends the older load. Inbox,
    ''' Deleted Items and custom folders use the inbox panel with read/unread menus enabled; Outbox
    ''' and Sent Items use the outbox panel with them disabled.
    ''' </summary>
    Private Sub showFolder(ByVal folder As enum_FormView)

        If pnlInbox.Visible Then pnlInbox.Visible = False
        If pnlOutbox.Visible Then pnlOutbox.Visible = False
        m_CurrentFolder = folder
        fillLstbox(folder)
        Select Case folder
            Case enum_FormView.Inbox
                lblHeader.Text = "Inbox"
                pnlInbox.Visible = True
                mnuSetRead.Enabled = True
                mnuSetUnread.Enabled = True
            Case enum_FormView.Outbox
                lblHeader.Text = "Outbox"
                pnlOutbox.Visible = True
                mnuSetRead.Enabled = False
                mnuSetUnread.Enabled = False
            Case enum_FormView.SentItems
                lblHeader.Text = "Sent Items"
                pnlOutbox.Visible = True
                mnuSetRead.Enabled = False
                mnuSetUnread.Enabled = False
            Case enum_FormView.DeletedItems
                lblHeader.Text = "Deleted Items"
                pnlInbox.Visible = True
                mnuSetRead.Enabled = True
                mnuSetUnread.Enabled = True
            Case Else
                ' Custom folders take their header from the selected tree node, with any count
                ' suffix removed.
                lblHeader.Text = getActualNodeName(tvFolder.SelectedNode.Text)
                pnlInbox.Visible = True
                mnuSetRead.Enabled = True
                mnuSetUnread.Enabled = True
        End Select
        lblInboxViewer.Text = ""
        refreshLstItemCount()
        resetFolderText()
    End Sub

    ''' <summary>
    ''' Loads the folder's rows and rebuilds one list. Outbox and Sent Items rows are built here,
    ''' with receiver, text, sent time and sender as columns. All other folders, including Deleted
    ''' Items, go through NewItemToListInbox. If SelectAll fails, the error is shown and the list is
    ''' still cleared.
    ''' </summary>
    Private Sub fillLstbox(ByVal folder As enum_FormView)
        Dim lngX As Long
        Dim strItemText(3) As String
        Dim lstView As ListViewItem
        Dim userData As String
        Dim tmpObject As Object
        Dim tableOutbox As tableGSMOutbox
        Dim lstV As myListView

        tableOutbox = New tableGSMOutbox(dbConn)
        Select Case folder
            Case enum_FormView.Outbox, enum_FormView.SentItems
                lstV = lstOutbox
                If Not tableOutbox.SelectAll("WHERE folder = " & folder & " AND deleted = 0") Then
                    MessageBox.Show(tableOutbox.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Case enum_FormView.DeletedItems
                lstV = lstInbox
                If Not tableOutbox.SelectAll("WHERE Deleted = 1 AND Hide = 0") Then
                    MessageBox.Show(tableOutbox.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Case Else
                lstV = lstInbox
                If Not tableOutbox.SelectAll("WHERE folder = " & folder & " AND deleted = 0") Then
                    MessageBox.Show(tableOutbox.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
        End Select

        lstV.BeginUpdate()
        lstV.Items.Clear()

        With tableOutbox
            If .MoveFirst Then
                Select Case folder
                    Case enum_FormView.Outbox, enum_FormView.SentItems
                        ' Rows 0, 1000, 2000 and so on trigger a collection and DoEvents so the
                        ' form stays responsive on large folders.
                        For lngX = 0 To .ds.Tables(0).Rows.Count - 1
                            If folder <> m_CurrentFolder Then
                                Exit For
                            End If
                            userData = .ds.Tables(0).Rows(lngX).Item("userdata")
                            tmpObject = .ds.Tables(0).Rows(lngX).Item("content_id")
                            ' Unicode rows hold hex text; if decoding throws, the raw hex is shown
                            ' instead.
                            If tmpObject = tableGSMOutbox.enum_content_type._Unicode OrElse tmpObject = tableGSMOutbox.enum_content_type._Unicode_Flash Then
                                Try
                                    With New clsUnicodeConvert
                                        userData = .HexcodeToUnicode(userData)
                                    End With
                                Catch ex As Exception
                                End Try
                            End If

                            strItemText(0) = getPhoneNumber(.ds.Tables(0).Rows(lngX).Item("receiverno"), True)
                            strItemText(1) = userData
                            strItemText(2) = .ds.Tables(0).Rows(lngX).Item("sentTime")
                            strItemText(3) = getPhoneNumber(.ds.Tables(0).Rows(lngX).Item("sender"), True)
                            lstView = New ListViewItem(strItemText)
                            ' The row Id in Tag is what DirectDeleteItems later uses to find the
                            ' row.
                            lstView.Tag = .ds.Tables(0).Rows(lngX).Item("Id")
                            lstOutbox.Items.Add(lstView)
                            showFontIcon(lstView, m_CurrentFolder, .ds.Tables(0).Rows(lngX).Item("Status_id"))
                            If lngX Mod 1000 = 0 Then
                                GC.Collect()
                                Application.DoEvents()
                            End If
                        Next
                    Case Else
                        For lngX = 0 To .ds.Tables(0).Rows.Count - 1
                            If folder <> m_CurrentFolder Then
                                Exit For
                            End If
                            NewItemToListInbox(.ds.Tables(0).Rows(lngX).Item("Id"), .ds.Tables(0).Rows(lngX).Item("sender"), _
                                .ds.Tables(0).Rows(lngX).Item("userdata"), .ds.Tables(0).Rows(lngX).Item("smsTime"), _
                                .ds.Tables(0).Rows(lngX).Item("receiverno"), .ds.Tables(0).Rows(lngX).Item("folder"), .ds.Tables(0).Rows(lngX).Item("Status_id"), _
                                .ds.Tables(0).Rows(lngX).Item("content_id"))
                            If lngX Mod 1000 = 0 Then
                                GC.Collect()
                                Application.DoEvents()
                            End If
                        Next
                End Select
            End If
            .Dispose()
        End With
        tableOutbox = Nothing

        ' Resorting happens once, after all items are added and before EndUpdate repaints the
        ' list.
        lstV.ReSort()
        lstV.EndUpdate()
    End Sub
End Class
