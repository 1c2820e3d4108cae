' Dialog that asks for one line of text. Cancel closes it, while OK accepts only a non-blank
' answer and sets DialogResult.OK for a caller using ShowDialog. A blank answer instead shows a
' warning and refocuses the box, and errors are logged.
Option Explicit On 
Option Strict On
Public Class myInputBox

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            If Trim(Me.txtAnswer.Text) = "" Then
                MessageBox.Show("Text box cannot be empty.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.txtAnswer.Select()
            Else
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If


        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message(), ex)
        End Try
    End Sub
End Class
