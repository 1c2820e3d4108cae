''' <summary>
''' Adds a row to table Abbreviation, or in Edit mode changes the abbreviation of the row whose
''' Original is in txtOriginal. Returns OK once the table is written.
''' </summary>
Public Class frmAddEditAbbreviation

    Public Enum enum_mode
        Add = 0
        Edit = 1
    End Enum

    ''' <summary>
    ''' Set by the caller before ShowDialog. If left unset it is Add, the enum's zero value, so OK
    ''' inserts a new row.
    ''' </summary>
    Public Mode As enum_mode
    ''' <summary>
    ''' Supplies the dbConn the table works on. It must be set before OK is clicked; otherwise
    ''' btnOK_Click throws, and the exception is only logged.
    ''' </summary>
    Public m_ParentFrm As frmSMSExpress

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Dim original As String = txtOriginal.Text.Trim
            Dim abbreviated As String = txtAbbreviated.Text.Trim
            ' Both texts are trimmed first, so input made only of spaces counts as empty and
            ' nothing is written.
            If original = "" Or abbreviated = "" Then
                MessageBox.Show("Please enter both the original word and its abbreviation.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            Dim blnErr As Boolean = False
            Dim tbl As New tableAbbreviation(m_ParentFrm.dbConn)
            With tbl
                ' The in-memory map is keyed by the lower-cased original, so one row per word.
                Dim found As Boolean = .searchByOriginal(original, True) And .MoveFirst
                If Mode = enum_mode.Add Then
                    If found Then
                        MessageBox.Show("""" & original & """ already exists.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        blnErr = True
                    Else
                        .Original = original
                        .Abbreviated = abbreviated
                        If Not .AddNew Then
                            MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            blnErr = True
                        End If
                    End If
                Else
                    ' Edit changes only Abbreviated. The Original text is the lookup key and is
                    ' never rewritten.
                    If found Then
                        .Abbreviated = abbreviated
                        If Not .Update Then
                            MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            blnErr = True
                        End If
                    Else
                        ' In Edit mode no row matched, for example because the original word was
                        ' retyped. The table's ErrMessage is shown as it is.
                        MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        blnErr = True
                    End If
                End If
                .Dispose()
            End With

            ' Any failure leaves DialogResult unset, so the dialog stays open for the user to
            ' correct the text. Setting it closes the modal form with OK.
            If Not blnErr Then Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closing a modal form this way makes ShowDialog return Cancel.
        Me.Close()
    End Sub

    Private Sub frmAddEditAbbreviation_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only the caption changes here. btnOK_Click itself dispatches on Mode.
        If Mode = enum_mode.Edit Then Me.Text = "Edit Abbreviation"
    End Sub
End Class
