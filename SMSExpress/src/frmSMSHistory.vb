Imports System.Data.OleDb

''' <summary>
''' Lists the messages to and from one number: time, folder and text.
''' </summary>
Public Class frmSMSHistory

    ''' <summary>
    ''' The main form whose shared dbConn connection this form reads from.
    ''' </summary>
    Private m_frmMain As frmSMSExpress
    Private m_Number As String

    ''' <summary>
    ''' Only stores the form and number; call loadHistory afterwards to fill the list.
    ''' </summary>
    Public Sub New(ByVal frmMain As frmSMSExpress, ByVal number As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        m_frmMain = frmMain
        m_Number = number
    End Sub

    ''' <summary>
    ''' Matches on the last 10 digits, as frmReadSMS does, so numbers with and without a country
    ''' prefix meet. Outbox and Sent Items show sentTime, the other folders smsTime.
    ''' </summary>
    Public Sub loadHistory()
        ' Any code using the same mutex name waits its turn for the shared connection; it is
        ' created unowned and taken later.
        Dim mtx As New System.Threading.Mutex(False, "SMSExpress_dbConn")
        Try
            lstHistory.Items.Clear()
            Dim number As String = Trim(m_Number)
            ' A blank number leaves the list empty and runs no query.
            If number = "" Then Exit Sub
            ' For example "+441234567890" (13 characters) becomes "1234567890", which then matches
            ' inside either stored form.
            If number.Length > 10 Then number = Strings.Right(number, 10)

            Dim cmd As New OleDbCommand
            cmd.CommandText = "SELECT GSMOutbox.Id, GSMOutbox.content_id, GSMOutbox.folder, GSMOutbox.deleted, GSMOutbox.userdata," & _
                " GSMOutbox.smsTime, GSMOutbox.sentTime, smsFolder.FolderName" & _
                " FROM GSMOutbox LEFT JOIN smsFolder ON GSMOutbox.folder = smsFolder.Id" & _
                " WHERE (GSMOutbox.sender LIKE ? OR GSMOutbox.receiverno LIKE ?) AND GSMOutbox.Hide = 0 ORDER BY GSMOutbox.Id"
            ' OleDb parameters bind by position, so these two must stay in the order of the ?
            ' placeholders; their names are not used.
            cmd.Parameters.AddWithValue("sender", "%" & number & "%")
            cmd.Parameters.AddWithValue("receiverno", "%" & number & "%")
            Dim dt As New DataTable("GSMOutbox")
            Dim adp As New OleDbDataAdapter
            adp.SelectCommand = cmd
            ' The mutex is held only while the connection is opened and the table filled, not
            ' while the list is built.
            mtx.WaitOne()
            Try
                cmd.Connection = m_frmMain.dbConn
                ' An open connection is reused, and one opened here is left open.
                If m_frmMain.dbConn.State = ConnectionState.Closed Then m_frmMain.dbConn.Open()
                adp.Fill(dt)
            Finally
                mtx.ReleaseMutex()
            End Try
            adp.Dispose()
            cmd.Dispose()

            ' Three columns in order: time, folder name, message text.
            Dim values(2) As String
            lstHistory.BeginUpdate()
            For Each row As DataRow In dt.Rows
                Select Case CInt(row("folder"))
                    Case tableGSMOutbox.enum_Folder.Outbox, tableGSMOutbox.enum_Folder.SentItems
                        values(0) = CStr(row("sentTime"))
                    Case Else
                        values(0) = CStr(row("smsTime"))
                End Select
                ' A deleted message shows "Deleted Items" whatever folder it is in.
                If CInt(row("deleted")) = 1 Then
                    values(1) = "Deleted Items"
                Else
                    ' The LEFT JOIN yields a null FolderName when the folder id has no smsFolder
                    ' row, shown as blank.
                    values(1) = IIf(IsDBNull(row("FolderName")), "", row("FolderName"))
                End If
                values(2) = CStr(row("userdata"))
                ' Unicode messages are stored as hex text and are turned back into readable text.
                Select Case CInt(row("content_id"))
                    Case tableGSMOutbox.enum_content_type._Unicode, tableGSMOutbox.enum_content_type._Unicode_Flash, _
                         tableGSMOutbox.enum_content_type._Unicode_Report, tableGSMOutbox.enum_content_type._Unicode_Flash_Report
                        values(2) = New clsUnicodeConvert().HexcodeToUnicode(values(2))
                End Select
                Dim item As New ListViewItem(values)
                ' The row Id identifies the message behind each list item.
                item.Tag = row("Id")
                lstHistory.Items.Add(item)
            Next
            lstHistory.EndUpdate()
            dt.Dispose()
        Catch ex As Exception
            ' Any failure is logged and shown, and the list keeps the rows already added.
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
            MessageBox.Show(ex.Message, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
