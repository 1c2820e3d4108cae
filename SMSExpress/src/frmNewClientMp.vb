''' <summary>
''' Dialog for adding or editing one client-map record (client name, IP address and password)
''' through tableClientMap on the main form's database connection, and for reflecting the result in
''' the caller's ListView. Before showing it, the caller sets Mode and frmMain, plus lst for Add or
''' ClientRecordId and editItem for Edit. In Edit mode, Load fills the text boxes from the stored
''' record. Save validates the input, writes the record, updates the list row, and sets DialogResult
''' to OK only when no step reported an error, so a failed save leaves the dialog open.
''' </summary>
Public Class frmNewClientMp
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Chooses whether Load prefills the fields and whether Save inserts a new record or updates an
    ''' existing one.
    ''' </summary>
    Public Mode As enum_Mode
    ''' <summary>
    ''' Edit mode only: the record Id that Load and Save look up.
    ''' </summary>
    Public ClientRecordId As Long
    ''' <summary>
    ''' Edit mode only: the list row whose name and IP columns are overwritten after a successful
    ''' update.
    ''' </summary>
    Public editItem As System.Windows.Forms.ListViewItem
    ''' <summary>
    ''' Add mode only: the list that receives the new row.
    ''' </summary>
    Public lst As System.Windows.Forms.ListView
    Public frmMain As frmSMSExpress

    Public Enum enum_Mode
        Add = 0
        Edit = 1
    End Enum

    ''' <summary>
    ''' Return Nothing in a Boolean function yields False, so each empty required field fails
    ''' validation after its warning. The password may be left blank.
    ''' </summary>
    Private Function IsValidInput() As Boolean
        With txtClientName
            If .Text.Trim = "" Then
                MessageBox.Show("Please enter Client name.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return Nothing
            End If
        End With

        With txtClientIP
            If .Text.Trim = "" Then
                MessageBox.Show("Please enter client IP address.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return Nothing
            End If
        End With

        Return True
    End Function

    Private Sub frmNewClientMp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            If Mode = enum_Mode.Edit Then
                Dim tbl As tableClientMap = Nothing

                With frmMain
                    tbl = New tableClientMap(.dbConn)
                End With

                With tbl
                    ' And does not short-circuit, so MoveFirst runs even when searchById returns
                    ' False. The fields are filled only when both calls return True.
                    If .searchById(Me.ClientRecordId, "=") And .MoveFirst Then
                        txtClientName.Text = .ClientName
                        txtClientIP.Text = .ClientIP
                        txtPassword.Text = .Password
                    End If

                    .Dispose()
                End With
            End If
        Catch ex As Exception
            ' Errors are only logged; the form still opens, with empty fields.
            Call clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            If Not IsValidInput() Then Exit Sub

            Dim l_sClientIP, l_sClientName, l_sPassword As String

            l_sClientIP = txtClientIP.Text.Trim
            l_sClientName = txtClientName.Text.Trim
            l_sPassword = txtPassword.Text.Trim

            Dim tbl As tableClientMap
            Dim blnErr As Boolean = False


            With frmMain
                tbl = New tableClientMap(.dbConn)
            End With
            'Add
            With tbl
                If Mode = enum_Mode.Add Then
                    ' A record with the same trimmed name blocks the insert and keeps the dialog
                    ' open.
                    If .searchByClientName(l_sClientName, True) And .MoveFirst Then
                        MessageBox.Show("Client name already exist, please use another client name.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        blnErr = True
                    Else
                        .ClientIP = l_sClientIP
                        .ClientName = l_sClientName
                        .Password = l_sPassword
                        If Not .AddNew Then
                            MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            blnErr = True
                        Else
                            Dim newItem As ListViewItem
                            ' str(1) declares two elements, which become the name and IP columns.
                            Dim str(1) As String

                            str(0) = l_sClientName
                            str(1) = l_sClientIP

                            newItem = New ListViewItem(str)

                            lst.Items.Add(newItem)

                            ' The Tag takes the table object's Id, read after AddNew succeeds.
                            newItem.Tag = .Id
                            newItem.Selected = True
                            newItem.EnsureVisible()
                        End If
                    End If
                ElseIf Mode = enum_Mode.Edit Then
                    If .searchById(ClientRecordId, "=") And .MoveFirst Then
                        .ClientIP = l_sClientIP
                        .ClientName = l_sClientName
                        .Password = l_sPassword

                        If Not .Update Then
                            MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            blnErr = True
                        Else
                            ' SubItems(0) is the item's own text, so the name goes in the first
                            ' column and the IP in the second.
                            editItem.SubItems.Item(0).Text = l_sClientName
                            editItem.SubItems.Item(1).Text = l_sClientIP
                        End If
                    Else
                        ' Reached when the record is not found or MoveFirst fails; the table
                        ' object's ErrMessage is shown.
                        MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        blnErr = True
                    End If

                End If

                .Dispose()
            End With

            ' Setting DialogResult closes a modal dialog; errors leave it open so the user can
            ' correct the input.
            If Not blnErr Then Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            Call clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Closes without saving; any list changes already made by an earlier failed attempt do not
    ''' exist, since the list is only changed after a successful write.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
