' Queues a business-card SMS to one or more receivers. On load, the sender list is filled with SIM
' numbers of active COM ports, read through the main form's database connection. Send validates
' the fields, builds one payload with CNokiaSMS.businessCard and writes one outbox row per
' receiver inside a single transaction. It then asks the main form to start sending. frmMain must
' be assigned before the form loads, because loading, sending and both picker buttons use it.
Option Strict Off
Option Explicit On
Partial Public Class frmNewBusinessCard
    Public Sub New()
        MyBase.New()

        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Set by the caller before showing the form; its dbConn and StartSendSMS are used here.
    ''' </summary>
    Public frmMain As frmSMSExpress

    ''' <summary>
    ''' Checks the fields in order and focuses the first empty one. Exit Function returns the
    ''' default False, so True comes only when all four pass. Whitespace-only text counts as empty.
    ''' </summary>
    Private Function IsValidInput() As Boolean
        If (cboFrom.SelectedIndex = -1) Then
            MessageBox.Show("Please select sender number.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            cboFrom.Select()
            Exit Function
        End If
        If (txtReceivers.Text.Trim() = "") Then
            MessageBox.Show("Please enter receiver number.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtReceivers.Select()
            Exit Function
        End If
        If (txtContactName.Text.Trim() = "") Then
            MessageBox.Show("Please enter Contact name.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtContactName.Select()
            Exit Function
        End If
        If (txtContactNumber.Text.Trim() = "") Then
            MessageBox.Show("Please enter Contact number.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtContactNumber.Select()
            Exit Function
        End If
        Return True
    End Function
    Private Sub InitControls()
        With New tableCOMPort(frmMain.dbConn)
            ' And evaluates both calls. The combo is refilled only when both succeed, otherwise it
            ' keeps its designer items.
            If (.SelectTopOne("WHERE Active = 1") And .MoveFirst) Then
                cboFrom.BeginUpdate()
                cboFrom.Items.Clear()
                ' Do...Loop While adds the current row before MoveNext, so the first row is not
                ' skipped.
                Do
                    cboFrom.Items.Add(.SimCardNo)
                Loop While .MoveNext
                If (cboFrom.Items.Count > 0) Then
                    cboFrom.SelectedIndex = 0
                End If
                cboFrom.EndUpdate()
            End If
            .Dispose()
        End With
    End Sub
    Private Sub frmNewBusinessCard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Failures are only logged, so the form still opens with whatever the combo holds.
            InitControls()

        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub


    Private Sub btnRecentlyContact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRecentlyContact.Click
        Try
            ' Opens to the right of this form and gets txtReceivers so it can write picked numbers
            ' straight into it.
            With New frmRecentContact()
                .frmMain = frmMain
                .txt = txtReceivers
                .Left = Me.Left + Me.Width
                .Top = Me.Top
                .ShowDialog(Me)
                .Dispose()
            End With
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        Try
            If Not (IsValidInput()) Then Exit Sub

            With New HcConv.CNokiaSMS
                ' Built once and shared by every receiver row.
                Dim bin As String = .businessCard(txtContactName.Text.Trim, txtContactNumber.Text.Trim, "SMS Express by Example Company Ltd")
                ' For example, "111, ,222," gives four pieces. Only "111" and "222" become rows
                ' after trimming and skipping blanks.
                Dim sr() As String = Split(txtReceivers.Text.Trim, ",", -1, CompareMethod.Text)

                Dim outbox As New tableGSMOutbox(frmMain.dbConn)
                ' One transaction for all rows, so a failing receiver ends it with the failure
                ' flag and the form stays open.
                Dim trn As OleDb.OleDbTransaction = beginTrans(frmMain.dbConn)
                With outbox
                    .SqlTrn = trn
                    .content_id = tableGSMOutbox.enum_content_type._8Bit_UDH
                    .folder = tableGSMOutbox.enum_Folder.Outbox
                    .sender = cboFrom.Text
                    .sentTime = Now
                    .Status_id = tableGSMOutbox.enum_status.Pending_Unread
                    .userdata = bin
                    ' The same object is reused, so only receiverno changes between AddNew calls.
                    For Each receiver As String In sr
                        If Trim(receiver) = "" Then Continue For
                        .receiverno = Trim(receiver)
                        If Not (.AddNew) Then
                            Call endTrans(trn, True)
                            MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            .Dispose()
                            Exit Sub
                        End If
                    Next
                    Call endTrans(trn, False)
                    .Dispose()
                End With
                outbox = Nothing
                ' Reached only after every row was added and the transaction was ended with False.
                frmMain.StartSendSMS()
                Me.DialogResult = DialogResult.OK
            End With
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try

    End Sub

    Private Sub btnTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTo.Click
        Try
            With New frmSearchContact()
                ' Same as the recent-contacts picker: results are written into txtReceivers.
                .txt = txtReceivers
                .frmMain = frmMain
                .ShowDialog(Me)
                .Dispose()
            End With
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub
End Class
