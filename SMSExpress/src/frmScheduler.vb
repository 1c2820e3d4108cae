''' <summary>
''' Shows a month calendar of scheduled tasks and lets the user add, edit and delete them through
''' modal dialogs. The dtp picker chooses the month. Each change of the picker, and each dialog that
''' returns OK, calls UpdateCelender, which clears the Celender control and fills it from tableTasks
''' over frmMain.dbConn. The task-list dialog refreshes the calendar whatever result it returns.
''' frmMain must be assigned before the form loads, because loading, querying, drawing menu icons
''' and closing all go through it. Most handlers catch exceptions and send them to clsEventLogger
''' instead of letting them propagate.
''' </summary>
Public Class frmScheduler

    Public frmMain As frmSMSExpress

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitControls()
        Try
            ' The picker starts at midnight on the 1st, so this value always differs from its
            ' default and raises dtp_ValueChanged. That runs UpdateCelender once before
            ' Celender.frmMain is set, and the explicit call below runs it again.
            dtp.Value = New Date(Now.Year, Now.Month, 1)
            Celender.frmMain = frmMain
            Status.Width = Me.Width - 200
            lblToday.Text = Format(Date.Today.Date, "dd - MMMM - yyyy")
            UpdateCelender()
        Catch ex As Exception
            Call clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Rebuilds the calendar from scratch. ReSet must come before SetView and the Show calls, or
    ''' tasks from the previously viewed month would stay on screen.
    ''' </summary>
    Private Sub UpdateCelender()
        Try
            With Celender
                .ReSet()
                .SetView(dtp.Value.Month, dtp.Value.Year)
            End With

            Dim tbt As tableTasks = New tableTasks(frmMain.dbConn)
            Dim dtToday As Date = Date.Today
            ' Categories 1 and 2 are fetched for every month. Any other task is fetched only when
            ' its myMonth equals the picker's month, in any year. Ordering by hour and then minute
            ' makes each day's tasks arrive in time order.
            Dim strSQL As String = "WHERE (taskCategory = " & 2 & " OR taskCategory = " & 1 & " OR myMonth = " & dtp.Value.Month & ") ORDER BY myHour, myMinute"
            With tbt
                ' VB's And evaluates both operands, so MoveFirst is called even when SelectAll
                ' fails. The Do body handles the first row before MoveNext is tested, which is why
                ' MoveFirst must succeed first.
                If .SelectAll(strSQL) And .MoveFirst Then
                    Do
                        Select Case .taskCategory
                            Case tableTasks.enum_TaskCategory.RunOnce
                                ' The query matches the month in any year, so one-off tasks also
                                ' need this year check. For example, a task for March 2023 is
                                ' skipped while March 2024 is shown.
                                If .myMonth = dtp.Value.Month And .myYear = dtp.Value.Year Then
                                    Celender.ShowTask(.Id, .myDay, .Note, .myHour, .myMinute)
                                End If
                            Case tableTasks.enum_TaskCategory.Daily
                                Celender.ShowDailyTask(.Id, .Note, .myHour, .myMinute)
                            Case tableTasks.enum_TaskCategory.Weekly
                                Celender.ShowWeeklyTask(.Id, .myWeekDay, .Note, .myHour, .myMinute)
                            ' Monthly and Yearly tasks are placed on myDay with no further check
                            ' here, so whether they appear depends only on the WHERE filter above.
                            Case tableTasks.enum_TaskCategory.Monthly
                                Celender.ShowTask(.Id, .myDay, .Note, .myHour, .myMinute)
                            Case tableTasks.enum_TaskCategory.Yearly
                                Celender.ShowTask(.Id, .myDay, .Note, .myHour, .myMinute)
                        End Select
                    Loop While .MoveNext()
                End If
                ' Reached whether or not any rows were found, so the table object is released on
                ' every path that does not throw.
                .Dispose()
            End With
            tbt = Nothing
        Catch ex As Exception
            Call clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub frmScheduler_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitControls()
    End Sub

    Private Sub frmScheduler_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Clears the main form's reference to this window when it closes.
        frmMain.m_SchedulerFrm = Nothing
    End Sub

    Private Sub mnuHelpIndex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpIndex.Click
        ' All three help menu items open the same help file.
        Help.ShowHelp(Me, Help_Url_File)
    End Sub

    Private Sub mnuHelpSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpSearch.Click
        Help.ShowHelp(Me, Help_Url_File)
    End Sub

    Private Sub mnuHelpContents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpContents.Click
        Help.ShowHelp(Me, Help_Url_File)
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        Dim dlg As frmAbout = New frmAbout
        With dlg
            .ShowDialog(Me)
            .Dispose()
        End With

        dlg = Nothing
    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The menus are owner-drawn, and sizing for every item is delegated to IconsMenuMain.
    ''' </summary>
    Private Sub mnu_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles mnuFile.MeasureItem, mnuExit.MeasureItem, mnuTask.MeasureItem, mnuHelp.MeasureItem, mnuAbout.MeasureItem, mnuNewTask.MeasureItem, mnuEditTask.MeasureItem, mnuDeleteTask.MeasureItem, mnuHelpSep1.MeasureItem, mnuHelpContents.MeasureItem, mnuHelpSearch.MeasureItem, mnuHelpIndex.MeasureItem
        IconsMenuMain.MeasureItems(e, CType(sender, System.Windows.Forms.MenuItem))
    End Sub

    Private Sub mnu_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles mnuFile.DrawItem, mnuExit.DrawItem, mnuTask.DrawItem, mnuHelp.DrawItem, mnuAbout.DrawItem, mnuNewTask.DrawItem, mnuEditTask.DrawItem, mnuDeleteTask.DrawItem, mnuHelpSep1.DrawItem, mnuHelpContents.DrawItem, mnuHelpSearch.DrawItem, mnuHelpIndex.DrawItem
        Dim iconIndex As Integer, pMI As System.Windows.Forms.MenuItem
        pMI = CType(sender, System.Windows.Forms.MenuItem)
        ' The match is on the lowercased caption, including the & mnemonic marker. If a caption is
        ' renamed, it falls to Case Else and is drawn without an icon.
        Select Case LCase(pMI.Text)
            Case "&exit" : iconIndex = 12
            Case "&about" : iconIndex = 11
            Case "&edit tasks" : iconIndex = 22
            Case "&delete tasks" : iconIndex = 2
            Case "&new tasks" : iconIndex = 13
            Case "&search" : iconIndex = 33
            Case "&index" : iconIndex = 34
            Case "&contents" : iconIndex = 20
            Case Else : iconIndex = -1
        End Select
        If iconIndex = -1 Then
            IconsMenuMain.DrawItems(e, pMI, Nothing)
        Else
            ' iconIndex selects an image from the main form's ImageList1, so that list must hold
            ' at least as many images as the highest index used.
            IconsMenuMain.DrawItems(e, pMI, frmMain.ImageList1.Images(iconIndex))
        End If
    End Sub

    Private Sub mnuNewTask_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewTask.Click
        Dim dlg As frmAddTask = New frmAddTask
        With dlg
            .frmMain = frmMain

            ' The calendar is reloaded only when the dialog reports OK; a cancelled add leaves the
            ' view unchanged.
            If .ShowDialog(Me) = DialogResult.OK Then
                UpdateCelender()
            End If

            .Dispose()
        End With

        dlg = Nothing
    End Sub

    Private Sub mnuEditTask_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditTask.Click
        Dim dlg As frmTasksList = New frmTasksList
        With dlg
            .frmMain = frmMain
            .ShowDialog(Me)
            ' The list dialog's result is not checked, so the calendar is reloaded every time the
            ' list closes.
            Call UpdateCelender()
            .Dispose()
        End With

        dlg = Nothing
    End Sub

    Private Sub mnuDeleteTask_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeleteTask.Click
        ' Delete opens the same task-list dialog as Edit.
        Call mnuEditTask_Click(sender, e)
    End Sub

    Private Sub tmRockey_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmRockey.Tick
        ' Disabling the timer first makes the check run once per enabling. If IsRockeyExists
        ' returns False, the scheduler closes.
        tmRockey.Enabled = False
        If Not IsRockeyExists() Then
            Me.Close()
        End If
    End Sub

    Private Sub dtp_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtp.ValueChanged

        UpdateCelender()
    End Sub

    Private Sub Celender_AddTask(ByVal Year As Integer, ByVal Month As Integer, ByVal Day As Integer) Handles Celender.AddTask
        Try

            Dim dlg As frmAddTask = New frmAddTask
            With dlg
                .frmMain = frmMain
                ' Preselects the first category and the day that was clicked on the calendar.
                .cboTaskCategory.SelectedIndex = 0
                ' New Date throws for an impossible day, such as day 31 in April. The Catch logs
                ' that error and no dialog appears.
                .dtpDate.Value = New Date(Year, Month, Day)

                If .ShowDialog(Me) = DialogResult.OK Then
                    Call UpdateCelender()
                End If

                .Dispose()
            End With

            dlg = Nothing
        Catch ex As Exception
            Call clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub Celender_EditTask(ByVal ID As Long) Handles Celender.EditTask
        Try
            Dim dlg As frmAddTask = New frmAddTask
            With dlg
                .frmMain = frmMain
                ' The dialog is switched to Edit and loaded with the task's row before it is
                ' shown, so it opens holding that task's values.
                .Mode = SMS_Express.frmAddTask.enum_Mode.Edit
                .LoadTasks(ID)
                If .ShowDialog(Me) = DialogResult.OK Then
                    Call UpdateCelender()
                End If

                .Dispose()
            End With

            dlg = Nothing
        Catch ex As Exception
            Call clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub Celender_DeleteTask(ByVal ID As Long) Handles Celender.DeleteTask
        Try
            ' Answering No returns before any database work is done.
            If MessageBox.Show("Confirm to delete the selected items?", "SMS Express", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub
            Dim tbt As tableTasks = New tableTasks(frmMain.dbConn)
            With tbt
                ' As above, both calls run. Either failing shows the table's ErrMessage, and the
                ' calendar is reloaded only after a successful Delete.
                If .searchById(ID, "=") And .MoveFirst Then
                    If Not .Delete() Then
                        MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        UpdateCelender()
                    End If
                Else
                    MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                ' Disposal is skipped only if an exception jumps to the Catch.
                .Dispose()
            End With
            tbt = Nothing
        Catch ex As Exception
            Call clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub
End Class
