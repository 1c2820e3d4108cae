''' <summary>
''' Dialog for advanced rule options. InitControl fills the phone book folder list through the
''' database connection held by frmMain, so frmMain must be set before it is called. The checkbox
''' handlers enable or disable the point-system and command groups and their text boxes. OK sets
''' DialogResult.OK only after IsValidInput passes; otherwise the form stays open.
''' </summary>
Public Class frmRulesAdv
    Inherits System.Windows.Forms.Form

    Public frmMain As frmSMSExpress

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Function IsValidInput() As Boolean
        ' A folder is required only while the point system is checked; SelectedIndex -1 means
        ' nothing is chosen.
        If chkPointSystem.Checked AndAlso cboPhoneBookFolder.SelectedIndex = -1 Then
            MessageBox.Show("Please select a phone book folder.", "SMS Express", _
                System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            cboPhoneBookFolder.Select()
            Return False
        End If

        ' Unlike the folder check, this one does not move focus to the combo box.
        If chkCommand.Checked AndAlso cboWindowStyle.SelectedIndex = -1 Then
            MessageBox.Show("Please select window style for the executed command.", "SMS Express", _
                System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        Return True
    End Function

    Public Sub InitControl()
        Dim oPhoneBookFolder As tablePhonebook_folder
        Try
            oPhoneBookFolder = New tablePhonebook_folder(frmMain.dbConn)

            With oPhoneBookFolder
                ' And (not AndAlso) evaluates both calls, so MoveFirst runs even if SelectAll
                ' returns False. The list is rebuilt only when both return True; otherwise the
                ' existing items stay. Only folders with type 1 are listed.
                If .SelectAll("WHERE type = 1") And .MoveFirst() Then
                    cboPhoneBookFolder.BeginUpdate()
                    cboPhoneBookFolder.Items.Clear()
                    ' Do...Loop While adds the current row before advancing, so the row reached by
                    ' MoveFirst is included, and the loop ends when MoveNext returns False.
                    Do
                        cboPhoneBookFolder.Items.Add(.folderName)
                    Loop While .MoveNext()
                    cboPhoneBookFolder.EndUpdate()
                End If
                .Dispose()
            End With
            oPhoneBookFolder = Nothing
        Catch ex As Exception
            ' Errors are logged rather than shown, so a failed load leaves the combo box as it
            ' was.
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            If Not IsValidInput() Then Exit Sub
            ' A failed validation exits before this line, so DialogResult keeps its previous
            ' value.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub chkPointSystem_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPointSystem.CheckedChanged
        If chkPointSystem.Checked Then
            grpPointSystem.Enabled = True
            ' Re-running the child handlers makes each text box's enabled state match its own
            ' checkbox again when the group is re-enabled.
            chkIncrease_CheckedChanged(sender, e)
            chkDecrease_CheckedChanged(sender, e)
        Else
            grpPointSystem.Enabled = False
        End If
    End Sub

    Private Sub chkIncrease_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIncrease.CheckedChanged
        If chkIncrease.Checked = True Then
            txtIncrease.Enabled = True
        Else
            txtIncrease.Enabled = False
        End If
    End Sub

    Private Sub chkDecrease_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDecrease.CheckedChanged
        If chkDecrease.Checked Then
            txtDecrease.Enabled = True
        Else
            txtDecrease.Enabled = False
        End If
    End Sub

    Private Sub chkCommand_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCommand.CheckedChanged
        ' The whole command group follows this checkbox directly, with no inner checkboxes to
        ' resync.
        grpCommand.Enabled = chkCommand.Checked
    End Sub
End Class
