' Shows stored tasks in a ListView with three columns: the note, a category name, and readable
' schedule text built from the task's date and time fields. fillLstTask reads every row through
' tableTasks on frmMain's connection and rebuilds the list. Load, Reload, Add, a successful Edit
' and an error-free Delete all rebuild it this way. searchList only removes items already shown,
' so the full list returns only after a reload. Each item's Tag holds the task Id, which Edit and
' Delete use to find the row, and frmMain must be set before the form loads.
Option Explicit On 
Partial Public Class frmTasksList
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Column indexes into itemStr; the schedule text goes to COL_TASK_CATEGORY + 1, the third
    ''' column.
    ''' </summary>
    Private Const COL_NOTE As Integer = 0
    Private Const COL_TASK_CATEGORY As Integer = 1
    ''' <summary>
    ''' Set by the caller before showing the form; its dbConn is used for reading and deleting, and
    ''' it is handed on to frmAddTask.
    ''' </summary>
    Public frmMain As frmSMSExpress
    '========================================================================
    Private Sub fillLstTask()
        ' itemStr(3) allows indexes 0 to 3, and only 0 to 2 are filled below.
        Dim lstItem As ListViewItem, objTask As tableTasks, itemStr(3) As String
        Dim strAMPM As String, myHour As Integer, strSuffix As String
        Try
            lstTasks.BeginUpdate()
            objTask = New tableTasks(frmMain.dbConn)

            lstTasks.Items.Clear()
            ' Rows are read only when the select succeeds and a first row exists; otherwise the
            ' list stays empty after the Clear.
            If objTask.SelectAll("") = True And objTask.MoveFirst = True Then
                Do
                    itemStr(COL_NOTE) = objTask.Note
                    ' Ordinal text used only by the Monthly and Yearly descriptions, e.g. day 2
                    ' gives "2nd" and day 5 gives "5th".
                    Select Case objTask.myDay
                        Case 1
                            strSuffix = objTask.myDay.ToString & "st"
                        Case 2
                            strSuffix = objTask.myDay.ToString & "nd"
                        Case 3
                            strSuffix = objTask.myDay.ToString & "rd"
                        Case Else
                            strSuffix = objTask.myDay.ToString & "th"
                    End Select

                    ' Converts the 24-hour value to 12-hour form: 0 becomes 12 AM, 9 stays 9 AM,
                    ' 12 stays 12 PM, and 15 becomes 3 PM, so hour 15 with minute 5 shows as
                    ' "03:05 PM".
                    myHour = objTask.myHour
                    If myHour >= 12 Then
                        strAMPM = "PM"
                        If myHour > 12 Then myHour -= 12
                    Else
                        If myHour = 0 Then myHour = 12
                        strAMPM = "AM"
                    End If

                    ' The category decides the wording. For example, a Daily task at 18:30 gives
                    ' "Everyday at 06:30 PM", and a Monthly task on day 3 at 9:00 gives "3rd every
                    ' month at 09:00 AM".
                    Select Case objTask.taskCategory
                        Case tableTasks.enum_TaskCategory.RunOnce
                            itemStr(COL_TASK_CATEGORY) = "Run Once"
                            itemStr(COL_TASK_CATEGORY + 1) = objTask.myDay.ToString + " - " + MonthToString(objTask.myMonth) + " - " + objTask.myYear.ToString + " " + myHour.ToString.PadLeft(2, "0"c) + ":" + objTask.myMinute.ToString.PadLeft(2, "0"c) + " " + strAMPM
                        Case tableTasks.enum_TaskCategory.Daily
                            itemStr(COL_TASK_CATEGORY) = "Daily Task"
                            itemStr(COL_TASK_CATEGORY + 1) = "Everyday at " + myHour.ToString.PadLeft(2, "0"c) + ":" + objTask.myMinute.ToString.PadLeft(2, "0"c) + " " + strAMPM
                        Case tableTasks.enum_TaskCategory.Weekly
                            itemStr(COL_TASK_CATEGORY) = "Weekly Task"
                            itemStr(COL_TASK_CATEGORY + 1) = "Every " + objTask.myWeekDay.ToString + " at " + myHour.ToString.PadLeft(2, "0"c) + ":" + objTask.myMinute.ToString.PadLeft(2, "0"c) + " " + strAMPM
                        Case tableTasks.enum_TaskCategory.Monthly
                            itemStr(COL_TASK_CATEGORY) = "Monthly Task"
                            itemStr(COL_TASK_CATEGORY + 1) = strSuffix + " every month at " + myHour.ToString.PadLeft(2, "0"c) + ":" + objTask.myMinute.ToString.PadLeft(2, "0"c) + " " + strAMPM
                        Case tableTasks.enum_TaskCategory.Yearly
                            itemStr(COL_TASK_CATEGORY) = "Yearly Task"
                            itemStr(COL_TASK_CATEGORY + 1) = strSuffix + " " + MonthToString(objTask.myMonth) + " every year at " + myHour.ToString.PadLeft(2, "0"c) + ":" + objTask.myMinute.ToString.PadLeft(2, "0"c) + " " + strAMPM
                    End Select
                    lstItem = New ListViewItem(itemStr)
                    ' The Id stored here is read back with CLng by the Edit and Delete handlers.
                    lstItem.Tag = objTask.Id
                    lstTasks.Items.Add(lstItem)
                Loop Until objTask.MoveNext = False
            End If

            ' Updates the count shown in the status text after the rebuild.
            refreshStatus()
        Catch ex As Exception
            ' Failures are only logged, so the list may stay partly filled.
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        Finally
            ' Runs whether or not reading failed, so the ListView leaves update mode and the table
            ' object is disposed.
            lstTasks.EndUpdate()

            If objTask IsNot Nothing Then objTask.Dispose()
            objTask = Nothing
        End Try
    End Sub
    '================================================================
    Private Sub searchList(ByVal strSearch As String)
        Dim lstItem As ListViewItem
        Try
            lstTasks.BeginUpdate()
            With lstTasks
                For Each lstItem In .Items
                    ' An item is kept when the text appears in the note or category column; the
                    ' schedule column is not searched. An empty search string makes InStr return
                    ' 1, so nothing is removed.
                    If Not (InStr(lstItem.SubItems(COL_NOTE).Text, strSearch) > 0 Or InStr(lstItem.SubItems(COL_TASK_CATEGORY).Text, strSearch) > 0) Then
                        lstItem.Remove()
                    End If
                Next
            End With
            lstTasks.EndUpdate()
            refreshStatus()
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub
    '=============================================================
    Private Sub refreshStatus()
        ' Needs to run after every list change or selection change to keep both counts current.
        Status.Text = lstTasks.Items.Count.ToString + " item(s), " + lstTasks.SelectedItems.Count.ToString + " item(s) selected."
    End Sub
    '=====================================================================
    Private Sub frmTasksList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call fillLstTask()

    End Sub
    '=====================================================================
    Private Sub btnFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFilter.Click

        ' The filter text is trimmed before matching, so leading and trailing spaces never affect
        ' the search.
        Call searchList(txtFilter.Text.Trim)

    End Sub
    '=====================================================================
    Private Sub btnReload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReload.Click

        Call fillLstTask()

    End Sub
    '=====================================================================
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        Me.Close()

    End Sub

    '======================================================================
    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        Dim objFrmAddTasks As frmAddTask, objTask As ListViewItem
        Try
            ' Only the first selected item is edited, even when several are selected.
            If lstTasks.SelectedItems.Count <= 0 Then Exit Sub

            objTask = lstTasks.SelectedItems(0)

            objFrmAddTasks = New frmAddTask
            With objFrmAddTasks
                .frmMain = frmMain
                .Mode = frmAddTask.enum_Mode.Edit
                .LoadTasks(CLng(objTask.Tag))
                ' The list is reloaded only when the dialog returns OK.
                If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    Call fillLstTask()
                End If
                .Dispose()
            End With
            objFrmAddTasks = Nothing

        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub
    '=============================================================================
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim objTask As ListViewItem, objTrn As OleDb.OleDbTransaction
        Dim objData As tableTasks, bErr As Boolean
        Try
            If lstTasks.SelectedItems.Count <= 0 Then Exit Sub
            ' Choosing No leaves the data unchanged.
            If MessageBox.Show("Confirm to delete the selected items?", "SMS Express", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub

            bErr = False
            objData = New tableTasks(frmMain.dbConn)
            ' All deletions share one transaction. The first failure sets bErr and stops the loop,
            ' and endTrans receives bErr so the batch is finished as a whole.
            objTrn = beginTrans(frmMain.dbConn)
            With objData
                .SqlTrn = objTrn
                For Each objTask In lstTasks.SelectedItems
                    ' Finds the row by its Id using the "=" comparison. A missing row is treated
                    ' as an error, just like a failed Delete.
                    If .searchById(CLng(objTask.Tag), "=") = True And .MoveFirst = True Then
                        If Not .Delete Then
                            bErr = True
                            MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit For
                        End If
                    Else
                        bErr = True
                        MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit For
                    End If
                Next
                .Dispose()
            End With
            objData = Nothing
            Call endTrans(objTrn, bErr)
            ' The list is rebuilt only after an error-free batch. After a failure, the old items
            ' stay on screen.
            If bErr = False Then Call fillLstTask()
            objTrn = Nothing
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
            ' endTrans is called here with the error flag only if objData was created.
            If objData IsNot Nothing Then
                objData.Dispose()
                If objTrn IsNot Nothing Then Call endTrans(objTrn, True)
            End If
        End Try
    End Sub
    '========================================================================
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim objfrmAdd As frmAddTask
        objfrmAdd = New frmAddTask
        With objfrmAdd
            .frmMain = frmMain
            ' Unlike Edit, the list is reloaded whatever the dialog result is.
            .ShowDialog(Me)
            Call fillLstTask()
            .Dispose()
        End With
        objfrmAdd = Nothing
    End Sub
    '===========================================================================
    Private Sub lstTasks_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstTasks.SelectedIndexChanged

        ' Edit and Delete are enabled only while something is selected.
        If lstTasks.SelectedItems.Count > 0 Then
            btnDelete.Enabled = True
            btnEdit.Enabled = True
        Else
            btnDelete.Enabled = False
            btnEdit.Enabled = False
        End If
        refreshStatus()

    End Sub
    '=================================================================================
    Private Sub lstTasks_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstTasks.DoubleClick
        If lstTasks.SelectedItems.Count > 0 Then
            ' A double-click behaves exactly like the Edit button.
            btnEdit_Click(sender, e)
        End If
    End Sub
    '===================================================================================
    Private Sub txtFilter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFilter.KeyDown
        ' Pressing Enter applies the same trimmed filter as the Filter button.
        If e.KeyCode = Keys.Enter Then
            searchList(txtFilter.Text.Trim)
        End If
    End Sub
    '=================================================================================================
End Class
