' Shows stored reply-rule rows in a checkable list view and lets the user add, edit, delete,
' filter and switch them on or off. fillLstTask reads every row through tableRules over
' frmMain.dbConn, so frmMain must be set before the form loads. Each list item's Tag holds the row
' Id, which the edit, delete and check handlers use to find the row again. Filtering only removes
' items from the list already shown, so Reload is what brings hidden rows back.
Imports System.Data.OleDb

Public Class frmRulesList
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

    ''' <summary>
    ''' Owner form that supplies the shared database connection; it is dereferenced by every
    ''' database call here.
    ''' </summary>
    Public frmMain As frmSMSExpress

    ''' <summary>
    ''' Column positions in each list item; columns 3 and 4 (reply-to-sender and receiver number)
    ''' are indexed by literals instead.
    ''' </summary>
    Private Const COL_SENDER = 0
    Private Const COL_CONTAIN = 1
    Private Const COL_REPLY_MESSAGE = 2
    Private Const COL_STATUS = 5

    ''' <summary>
    ''' Rebuilds the whole list from the table and ends by updating the status bar; any exception
    ''' goes to the error log and leaves the list as far as it got.
    ''' </summary>
    Private Sub fillLstTask()
        Try
            Dim tRules As tableRules
            tRules = New tableRules(frmMain.dbConn)
            ' One array is reused for every row, because each new ListViewItem builds its own
            ' subitems from it; slot 6 is never filled.
            Dim arrSub(6) As String
            Dim lstItems As ListViewItem
            With tRules
                Me.lstTasks.BeginUpdate()
                Me.lstTasks.Items.Clear()
                ' The loop runs only when the query succeeds and a first row exists, so an empty
                ' table leaves a cleared list.
                If .SelectAll("") And .MoveFirst Then
                    Do
                        arrSub(COL_SENDER) = .sender
                        arrSub(COL_CONTAIN) = .InStr
                        arrSub(COL_REPLY_MESSAGE) = .reply
                        arrSub(3) = .replyToSender
                        arrSub(4) = .receiverno
                        If .status = tableRules.enum_Status.Running Then
                            arrSub(COL_STATUS) = "Active"
                        Else
                            arrSub(COL_STATUS) = "Inactive"
                        End If
                        lstItems = New ListViewItem(arrSub)
                        ' The row Id kept on the item is how later handlers find this record.
                        lstItems.Tag = .Id
                        ' Only Running rows start checked; every other status shows unchecked and
                        ' "Inactive".
                        If .status = tableRules.enum_Status.Running Then lstItems.Checked = True
                        Me.lstTasks.Items.Add(lstItems)
                    Loop While .MoveNext
                End If
                Me.lstTasks.EndUpdate()
                .Dispose()
                tRules = Nothing
            End With
            refreshStatus()
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Narrows the current list in place, keeping items whose sender or contained-text column holds
    ''' strFilter anywhere, ignoring case. For example, filter "abc" keeps an item whose sender is
    ''' "xABCy".
    ''' </summary>
    Private Sub loadFiltered(ByVal strFilter As String)
        Try
            Dim lstItems As ListViewItem
            With lstTasks
                .BeginUpdate()
                For Each lstItems In .Items
                    If Not ((InStr(lstItems.SubItems(0).Text, strFilter, CompareMethod.Text) > 0) Or (InStr(lstItems.SubItems(1).Text, strFilter, CompareMethod.Text) > 0)) Then
                        lstItems.Remove()
                    End If
                Next
                .EndUpdate()
            End With
            refreshStatus()
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub refreshStatus()
        ' DoEvents lets the label repaint at once, even while a longer operation is still running.
        Status.Text = " " & lstTasks.Items.Count & " item(s), " & lstTasks.SelectedItems.Count & " items(s) selected."
        Application.DoEvents()
    End Sub


    Private Sub frmRulesList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        fillLstTask()

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Edits only the first selected item, and reloads the list only when the dialog returns OK.
    ''' </summary>
    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        Try
            If lstTasks.SelectedItems.Count <= 0 Then Exit Sub
            Dim lstItems As ListViewItem
            lstItems = Me.lstTasks.SelectedItems.Item(0)

            Dim frm As frmRules
            frm = New frmRules(0)
            With frm
                .frmMain = frmMain
                .Mode = frmRules.enum_Mode.Edit
                .LoadRules(CLng(lstItems.Tag))
                If .ShowDialog(Me) = DialogResult.OK Then
                    fillLstTask()
                End If
                .Dispose()
                frm = Nothing
            End With
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes all selected rows inside one transaction. The first row that cannot be found or
    ''' deleted shows the table's error message and stops the loop.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Try
            If lstTasks.SelectedItems.Count <= 0 Then Exit Sub
            If MessageBox.Show("Confirm to delete the selected items?", "SMS Express", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                Exit Sub
            End If

            Dim bError As Boolean
            bError = False

            Dim tRules As tableRules
            tRules = New tableRules(frmMain.dbConn)
            Dim sqlTran As OleDbTransaction
            sqlTran = beginTrans(frmMain.dbConn)
            With tRules
                .SqlTrn = sqlTran
                Dim lstItems As ListViewItem
                For Each lstItems In lstTasks.SelectedItems
                    If .searchById(CLng(lstItems.Tag), "=") And .MoveFirst Then
                        If Not .Delete Then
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
                tRules = Nothing
            End With

            ' The error flag goes to endTrans together with the transaction, and the list is
            ' reloaded only when every delete succeeded.
            endTrans(sqlTran, bError)
            If Not bError Then fillLstTask()
            sqlTran = Nothing

        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The list is reloaded whatever the dialog returns, because the result of ShowDialog is not
    ''' checked.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Try
            Dim frm As frmRules
            frm = New frmRules(0)
            With frm
                .frmMain = frmMain
                .ShowDialog(Me)
                fillLstTask()
                .Dispose()
                frm = Nothing
            End With
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub btnReload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReload.Click
        fillLstTask()
    End Sub

    ''' <summary>
    ''' Edit and Delete work on the selection, so they are enabled only while at least one item is
    ''' selected.
    ''' </summary>
    Private Sub lstTasks_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstTasks.SelectedIndexChanged
        Try
            If lstTasks.SelectedItems.Count > 0 Then
                btnDelete.Enabled = True
                btnEdit.Enabled = True
            Else
                btnDelete.Enabled = False
                btnEdit.Enabled = False
            End If
            refreshStatus()
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the new state to the database right away. During ItemCheck the item's Checked value
    ''' is still the old one, so e.NewValue decides between Running and Suspend.
    ''' </summary>
    Private Sub lstTasks_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lstTasks.ItemCheck
        Try
            Dim lstItems As ListViewItem
            lstItems = Me.lstTasks.Items(e.Index)

            Dim tRules As tableRules
            tRules = New tableRules(Me.frmMain.dbConn)
            With tRules
                ' When the row is not found, neither the database nor the status text changes,
                ' though the checkbox itself still toggles.
                If .searchById(CLng(lstItems.Tag), "=") And .MoveFirst Then
                    If e.NewValue = CheckState.Checked Then
                        .status = tableRules.enum_Status.Running
                        lstItems.SubItems.Item(COL_STATUS).Text = "Active"
                    Else
                        .status = tableRules.enum_Status.Suspend
                        lstItems.SubItems.Item(COL_STATUS).Text = "Inactive"
                    End If
                    ' A failed update only shows the message; the status text set above is not
                    ' reverted.
                    If Not .Update() Then MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                .Dispose()
                tRules = Nothing

            End With

        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Enter in the filter box runs the same trimmed filter as the Filter button.
    ''' </summary>
    Private Sub txtFilter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFilter.KeyDown
        If e.KeyCode = Keys.Enter Then
            loadFiltered(txtFilter.Text.Trim)
        End If
    End Sub

    Private Sub btnFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFilter.Click
        loadFiltered(txtFilter.Text.Trim)
    End Sub
End Class
