Imports SMS_Express

''' <summary>Reminders (frmScheduler closes itself 10 s after opening: the dongle check is in force).</summary>
Public Class ReminderTests
    ' A day's Add Task on the calendar saves a task that shows on that day and in the day view;
    ' the task list finds it, edits it and deletes it.
    <Fact>
    Public Sub Reminders()
        ' TestApp.Main gives back the main form, and each window opened from its menus is then
        ' picked up by type through WaitForm.
        Dim main As frmSMSExpress = TestApp.Main()
        TestApp.Run(Sub() main.mnuScheduler.PerformClick())
        Dim sch As frmScheduler = TestApp.WaitForm(Of frmScheduler)()
        ' The cell is looked up again on every call because the month panel's controls can be
        ' rebuilt. It is the day control whose Day text is "17", or Nothing while no cell is
        ' numbered 17.
        Dim cell As Func(Of CelenderDay) = Function() sch.Celender.pnlMonth.Controls.Cast(Of CelenderDay)().FirstOrDefault(Function(c) c.Day = "17")
        ' The context-menu click opens a further window, so it is started and the add form is
        ' waited for, not run to completion.
        TestApp.Start(Sub() cell().cmnuAddTask.PerformClick())
        Dim add As frmAddTask = TestApp.WaitForm(Of frmAddTask)()
        TestApp.Start(Sub()
                          add.txtNote.Text = "J16 rent"
                          add.txtMessage.Text = "Rent due"
                          add.txtReceivers.Text = "60111600001"
                          ' Only the time part of this value reaches the stored row (hour 15,
                          ' minute 5); the year 2000 date is not part of what is asserted.
                          add.dtpTime.Value = New Date(2000, 1, 1, 15, 5, 0)
                          add.btnSave.PerformClick()
                      End Sub)
        ' Saving shows a message holding "successfully", which is answered No before the table is
        ' checked.
        Assert.Contains("successfully", TestApp.AnswerMessageBox(DialogResult.No))
        ' The expected row is note, category 0, day 17, hour 15, minute 5, the current month,
        ' message and receiver. A task added from the day-17 cell is therefore stored for this
        ' month.
        Assert.Equal({"J16 rent|0|17|15|5|" & Now.Month & "|Rent due|60111600001"}, TestApp.Query("SELECT Note, taskCategory, myDay, myHour, myMinute, myMonth, message, receiverno FROM Tasks WHERE Note LIKE 'J16 rent%'"))
        ' Mono may run the check while the calendar is being redrawn, before the days are numbered again.
        TestApp.WaitUntil(Function() cell() IsNot Nothing AndAlso cell().txtNote.Controls.Cast(Of Label).Any(Function(l) l.Text = "J16 rent" AndAlso l.Width > 10))

        ' The day's double-click handler is private, so reflection calls it with a Nothing sender;
        ' it opens the day view for that cell.
        TestApp.Start(Sub() GetType(CelenderDay).GetMethod("CelenderDay_DoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(cell(), {Nothing, EventArgs.Empty}))
        Dim view As frmScheduleViewer = TestApp.WaitForm(Of frmScheduleViewer)()
        ' The first row of the day view holds the note and the stored 15:05 shown as "3:05 PM".
        Assert.Equal("J16 rent|3:05 PM", TestApp.Run(Function() String.Join("|", view.lstView.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))))
        TestApp.Run(Sub() view.Close())

        TestApp.Start(Sub() sch.mnuEditTask.PerformClick())
        Dim list As frmTasksList = TestApp.WaitForm(Of frmTasksList)()
        TestApp.Run(Sub()
                        list.txtFilter.Text = "J16"
                        list.btnFilter.PerformClick()
                        ' Filtering on "J16" must leave exactly this one task in the list.
                        Assert.Equal({"J16 rent"}, list.lstTasks.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
                        list.lstTasks.Items(0).Selected = True
                    End Sub)
        TestApp.Start(Sub() list.btnEdit.PerformClick())
        add = TestApp.WaitForm(Of frmAddTask)()
        TestApp.Run(Sub()
                        Assert.Equal("Rent due", add.txtMessage.Text)
                        add.txtNote.Text = "J16 rent paid"
                        add.btnSave.PerformClick()
                    End Sub)
        ' The list is refreshed after the edit form saves, so the test waits for the new note
        ' before reading the table.
        TestApp.WaitUntil(Function() list.lstTasks.Items.Cast(Of ListViewItem).Any(Function(i) i.Text = "J16 rent paid"))
        ' Editing renames the row in place: one row with the new note, not a second task.
        Assert.Equal({"J16 rent paid"}, TestApp.Query("SELECT Note FROM Tasks WHERE Note LIKE 'J16 rent%'"))
        TestApp.Run(Sub() list.lstTasks.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "J16 rent paid").Selected = True)
        TestApp.Start(Sub() list.btnDelete.PerformClick())
        TestApp.AnswerMessageBox(DialogResult.Yes)
        ' Deletion is confirmed with Yes, and the row disappears asynchronously, so the test waits
        ' on the table.
        TestApp.WaitUntil(Function() TestApp.Query("SELECT Id FROM Tasks WHERE Note LIKE 'J16 rent%'").Count = 0)
        TestApp.Run(Sub()
                        list.Close()
                        sch.Close()
                    End Sub)
    End Sub

    ' The scheduler thread queues a due task to each receiver once, with the sender "SMS Reminder".
    <Fact>
    Public Sub ReminderThreadQueuesOnce()
        TestApp.Main()
        ' Past second 30, the test sleeps until just after the next minute starts, e.g. at second
        ' 40 it sleeps (61 - 40) = 21 s and wakes at second 1. The inserted hour and minute then
        ' stay current for most of a minute.
        If Now.Second > 30 Then Threading.Thread.Sleep((61 - Now.Second) * 1000)
        ' The hour and minute come from Now through %H and %m, raiseDate is set to year 1, and the
        ' two receivers are given as one comma-separated string.
        TestApp.Exec(String.Format("INSERT INTO Tasks (Note, taskCategory, myHour, myMinute, raiseDate, message, receiverno) VALUES ('J16 daily', 1, {0:%H}, {0:%m}, '0001-01-01 00:00:00', 'J16 due', '60111600002, 60111600003')", Now))
        Dim rows As Func(Of List(Of String)) = Function() TestApp.Query("SELECT receiverno, userdata, sender FROM GSMOutbox WHERE receiverno LIKE '6011160000%' ORDER BY receiverno")
        ' Each receiver in the list must get its own outbox row; the wait uses the longer limit of
        ' 30.
        TestApp.WaitUntil(Function() rows().Count = 2, 30)
        ' Another 21 s passes while the task is still due. Finding exactly the same two rows
        ' afterwards shows the task was not queued again.
        Threading.Thread.Sleep(21000)
        Assert.Equal({"60111600002|J16 due|SMS Reminder", "60111600003|J16 due|SMS Reminder"}, rows())
        TestApp.Exec("DELETE FROM GSMOutbox WHERE receiverno LIKE '6011160000%'; DELETE FROM Tasks WHERE Note = 'J16 daily'")
    End Sub
End Class
