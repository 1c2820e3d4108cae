''' <summary>
''' Lets the user write one message with [column] and [date:format] placeholders, fill it in for
''' each contact row in lstPreview, and queue the results in the GSM outbox. Each lstPreview row
''' keeps its contact id in Tag, its part count in SubItems(1), the filled text in SubItems(2) and
''' the receiver number in SubItems(3). btnPreview writes the count and text columns, and the send
''' routines read the text and number columns. Both send routines write every row inside one
''' transaction and then call frmMain.StartSendSMS. frmMain must be assigned before the form loads,
''' because loading, previewing and sending all go through frmMain.dbConn. As the message is typed,
''' the part counters are recalculated and, if the setting allows, abbreviations are expanded.
''' </summary>
Public Class frmNewCustSMS
    Inherits System.Windows.Forms.Form

#Region " Variables "
    ''' <summary>
    ''' Read from the "Field_Abbreviation" setting in InitControls, with "1" as the default.
    ''' txtMessage_KeyDown only calls execAbbreviation while this is set.
    ''' </summary>
    Private m_EnableAbbreviation As Boolean = False
    Public frmMain As frmSMSExpress
#End Region

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region


#Region " Functions "

    ''' <summary>
    ''' Returns how many times chr occurs in inputString, ignoring case. Each search starts one
    ''' character after the last hit, and the loop ends when InStr returns 0. For example, "a" &amp;
    ''' vbNewLine &amp; "b" &amp; vbNewLine gives 2.
    ''' </summary>
    Private Function getCharCount(ByVal inputString As String, ByVal chr As String) As Integer
        Dim itmp As Integer
        Dim i As Integer
        Do
            i = InStr(i + 1, inputString, chr, CompareMethod.Text)
            If i > 0 Then itmp += 1
        Loop While i <> 0
        Return itmp
    End Function

    ''' <summary>
    ''' Index 1 (Unicode) allows 26 characters per part. Every other index allows 116, and vbNewLine
    ''' counts as one character because its pair is later sent as a single vbLf. The loop only
    ''' subtracts while the length is above the limit, so the last part holds 1 to the limit. For
    ''' example, 117 characters give 2 parts with 115 left, and empty text gives 1 part with 116
    ''' left.
    ''' </summary>
    Private Sub refreshSMSCount()

        If Me.cboContentType.SelectedIndex = 1 Then
            '-- Unicode message
            Dim smsCount As Integer = 1
            Dim inputStringLen As Integer = txtMessage.Text.Length
            Do While inputStringLen > 26
                inputStringLen -= 26
                smsCount += 1
            Loop

            ' The Integer is converted to text on assignment, so IsValidInput can parse it back.
            txtCharLeft.Text = 26 - inputStringLen
            txtSMSs.Text = smsCount
        Else
            '-- English message
            Dim smsCount As Integer = 1
            Dim inputStringLen As Integer = txtMessage.Text.Length - getCharCount(txtMessage.Text, vbNewLine)
            Do While inputStringLen > 116
                inputStringLen -= 116
                smsCount += 1
            Loop

            txtCharLeft.Text = 116 - inputStringLen
            txtSMSs.Text = smsCount
        End If

    End Sub

    ''' <summary>
    ''' Fills the sender list with SimCardNo from active COM port rows, setting the counters and the
    ''' placeholder list. It is run once from the Load handler.
    ''' </summary>
    Private Sub InitControls()
        '=====================================================
        '://:: Loading setting routine
        '=====================================================
        '://:: Create Table Object
        With New tableCOMPort(frmMain.dbConn)
            If .SelectTopOne("WHERE Active = 1") And .MoveFirst Then
                Me.cboFrom.BeginUpdate()
                Me.cboFrom.Items.Clear()
                ' The row at the cursor is added before MoveNext is tested, so the first row is
                ' included.
                Do
                    Me.cboFrom.Items.Add(.SimCardNo)
                Loop While .MoveNext

                If Me.cboFrom.Items.Count > 0 Then Me.cboFrom.SelectedIndex = 0
                Me.cboFrom.EndUpdate()
            End If
            .Dispose()
        End With
        ' Gives txtCharLeft and txtSMSs their starting values for whichever content type is
        ' selected.
        refreshSMSCount()

        m_EnableAbbreviation = globGetSetting("Field_Abbreviation", "1")

        '--- Get column name from PhoneBook Table
        Dim sSQL As String = "SELECT TOP 1 * FROM PhoneBook"
        Dim dt As New DataTable("tmp")
        Dim strErr As String
        If getDataTableBySQL(sSQL, "tmp", dt, frmMain.dbConn, strErr) Then
            Dim dc As DataColumn
            Dim strTmp As String
            With dt
                lstVariables.BeginUpdate()
                For Each dc In .Columns
                    strTmp = LCase(dc.ColumnName)
                    If strTmp <> "note" _
                        AndAlso strTmp <> "phonebook_folder" _
                        AndAlso strTmp <> "timestamp" _
                        AndAlso strTmp <> "id" Then
                        lstVariables.Items.Add("[" & dc.ColumnName & "]")
                    End If
                Next
                lstVariables.EndUpdate()
            End With
        End If

    End Sub

    ''' <summary>
    ''' Checks run in order: sender, non-blank message, content type, then length. The first failure
    ''' shows a warning, moves focus where it can and returns False, so the later checks do not run.
    ''' </summary>
    Private Function IsValidInput() As Boolean
        With Me
            If .cboFrom.SelectedIndex = -1 Then
                MessageBox.Show("Please select mobile number.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                .cboFrom.Focus()
                Return False
            End If
            If .txtMessage.Text.Trim = "" Then
                MessageBox.Show("Please enter message to send.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                .txtMessage.Select()
                Return False
            End If
            If .cboContentType.SelectedIndex = -1 Then
                MessageBox.Show("Please select content type.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                .cboContentType.Select()
                Return False
            End If
            ' Relies on txtCharLeft holding a number, which refreshSMSCount sets during
            ' load.
            If Decimal.Parse(.txtCharLeft.Text) < 0 Then
                MessageBox.Show("Message too long.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
        End With

        Return True
    End Function

    ''' <summary>
    ''' Shows myInputBox with the given title, question and default answer, and returns its
    ''' DialogResult. inputString receives the box's text whichever button closed it.
    ''' </summary>
    Private Function getInputString(ByRef inputString As String, ByVal strTitle As String, ByVal strQuestion As String, Optional ByVal strDefault As String = "") As DialogResult
        Dim frm As New myInputBox
        With frm
            .Text = strTitle
            .txtAnswer.Text = strDefault
            .lblQuestion.Text = strQuestion
            getInputString = .ShowDialog(Me)
            inputString = .txtAnswer.Text
        End With
    End Function

    ''' <summary>
    ''' A non-empty entry for the lowercased word replaces it. Otherwise the word comes back
    ''' unchanged, which execAbbreviation treats as "no match".
    ''' </summary>
    Private Function getAbbreviation(ByVal inputString As String) As String
        If m_Abbreviation.Item(inputString) <> "" Then
            Return m_Abbreviation.Item(inputString)
        Else
            Return inputString
        End If
    End Function

    ''' <summary>
    ''' Runs on KeyDown, before the pressed key reaches the text, so it sees the text typed so far.
    ''' It first tries the word after the last space, then the word after the space before it.
    ''' Only the text before the caret is searched, and the text after the caret is kept. With no
    ''' space at all, iPos is 0 and the whole text before the caret is replaced.
    ''' </summary>
    Private Sub execAbbreviation()
        Try
            Dim strALL As String = Microsoft.VisualBasic.Left(txtMessage.Text, txtMessage.SelectionStart)
            Dim iPos As Integer
            iPos = InStrRev(strALL, " ", , CompareMethod.Text)
            Dim strFor, result As String
            If iPos = 0 Then
                strFor = strALL
            Else
                ' Mid starts at the space itself, so Trim is needed to drop it from the lookup
                ' key.
                strFor = Trim(Mid(strALL, iPos))
            End If
            result = getAbbreviation(LCase(strFor))
            If LCase(strFor) <> result Then
                ' Left(text, iPos) keeps everything up to and including the space, and the text
                ' after the caret is appended unchanged. For example, with "see u" and the caret
                ' at the end, iPos is 4; if "u" maps to "you", the text becomes "see you" and the
                ' caret moves to 4 + 3 = 7.
                txtMessage.Text = Microsoft.VisualBasic.Left(txtMessage.Text, iPos) & result & Mid(txtMessage.Text, strALL.Length + 1)
                Me.txtMessage.SelectionStart = iPos + result.Length
                refreshSMSCount()
            Else
                ' Searches for the space before the one found above. The key then runs from that
                ' space to the caret, so it holds the last two words with their space, such as "c
                ' u". If the first search found no space, this one finds none either and the
                ' method returns.
                iPos = InStrRev(strALL, " ", iPos - 1, CompareMethod.Text)
                If iPos = 0 Then Exit Sub

                strFor = Trim(Mid(strALL, iPos))
                result = getAbbreviation(LCase(strFor))
                If LCase(strFor) <> result Then
                    txtMessage.Text = Microsoft.VisualBasic.Left(txtMessage.Text, iPos) & result & Mid(txtMessage.Text, strALL.Length + 1)
                    Me.txtMessage.SelectionStart = iPos + result.Length
                    refreshSMSCount()
                End If
            End If

        Catch ex As Exception
            WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' iStart is passed by reference and left on the "[" just found, so repeated calls walk through
    ''' the string. For example, with "Hi [Name] [Phone]" and iStart 0, the first call sets iStart
    ''' to 4 and returns "Name", and the next call searches from 5. It returns "" when there is no
    ''' further "[" or no "]" after it, and also for "[]". Any of these ends the caller's loop.
    ''' </summary>
    Private Function getNextField(ByRef iStart As Integer, ByVal inputString As String) As String
        'Set iStart to zero when first call
        iStart = InStr(iStart + 1, inputString, "[", CompareMethod.Text)
        If iStart = 0 Then Return ""

        Dim i As Integer = InStr(iStart + 1, inputString, "]", CompareMethod.Text)
        If i = 0 Then Return ""

        Return Mid(inputString, iStart + 1, i - iStart - 1)

    End Function

    ''' <summary>
    ''' Builds the text for one contact. The [date:...] tag is handled first, then each [field] from
    ''' that contact's PhoneBook row. If the contact is not found, only the date is filled.
    ''' </summary>
    Private Function getCustomiseSMS(ByVal contactId As Long) As String
        Dim strMessage As String = Me.txtMessage.Text

        Dim i As Integer = InStr(strMessage, "[date:", CompareMethod.Text)
        If i > 0 Then
            Dim j As Integer = InStr(i + 1, strMessage, "]", CompareMethod.Text)
            If j > 0 Then
                ' Adding 6 skips "[date:", so the format is the text between it and the next "]".
                ' For example, "[date:dd/MM]" gives "dd/MM", and every copy of that exact tag
                ' becomes the current date in that format.
                i += 6
                Dim strFormat As String = Mid(strMessage, i, j - i)
                strMessage = Replace(strMessage, "[date:" & strFormat & "]", Format(Now, strFormat), 1, -1, CompareMethod.Text)
            End If
        End If

        With New tablePhoneBook(frmMain.dbConn)
            If .searchById(contactId, "=") And .MoveFirst Then
                i = 0
                Dim sField As String = getNextField(i, strMessage)
                Do Until sField = ""
                    Try
                        ' Placeholders are matched without case. A name that is not a column of
                        ' the row throws, and the empty Catch leaves that tag in the text.
                        strMessage = Replace(strMessage, "[" & sField & "]", .ds.Tables(0).Rows(0).Item(sField), 1, -1, CompareMethod.Text)
                    Catch ex As Exception
                    End Try
                    sField = getNextField(i, strMessage)
                Loop
            End If
            .Dispose()
        End With

        Return strMessage
    End Function

#End Region

#Region " Controls event handler "

    ''' <summary>
    ''' Queues only the preview rows the user selected, sending the filled text that btnPreview left
    ''' in SubItems(2). The content type, sender, status, time and folder are set once and reused
    ''' for every AddNew.
    ''' </summary>
    Private Sub sendSelectedSMS()
        Try
            If Not Me.IsValidInput() Then Exit Sub
            With New tableGSMOutbox(frmMain.dbConn)
                .SqlTrn = beginTrans(frmMain.dbConn)

                'add into queue
                If Me.cboContentType.SelectedIndex = 1 Then
                    ' unicode
                    If Me.chkDirectDisplay.Checked Then
                        .content_id = tableGSMOutbox.enum_content_type._Unicode_Flash
                    Else
                        .content_id = tableGSMOutbox.enum_content_type._Unicode
                    End If
                Else
                    ' text
                    .userdata = Replace(Me.txtMessage.Text.Trim, vbNewLine, vbLf)
                    If Me.chkDirectDisplay.Checked Then
                        .content_id = tableGSMOutbox.enum_content_type._7Bit_Flash
                    Else
                        .content_id = tableGSMOutbox.enum_content_type._7Bit
                    End If
                End If
                .sender = Me.cboFrom.Text.Trim
                .Status_id = tableGSMOutbox.enum_status.Pending_Unread
                .sentTime = Now
                .folder = tableGSMOutbox.enum_Folder.Outbox


                ' Unicode rows are stored as the hex code text returned by UnicodeToHexcode. Other
                ' rows have vbNewLine replaced by vbLf.
                Dim u As New clsUnicodeConvert
                Dim i As ListViewItem
                For Each i In Me.lstPreview.SelectedItems
                    ' add into smsoutbox table
                    If Me.cboContentType.SelectedIndex = 1 Then
                        ' unicode
                        .userdata = u.UnicodeToHexcode(i.SubItems(2).Text)
                    Else
                        .userdata = Replace(i.SubItems(2).Text, vbNewLine, vbLf)
                    End If
                    .receiverno = i.SubItems(3).Text
                    ' The first failing row ends the transaction with True and shows the table's
                    ' error, so no success path runs. After the loop, the transaction is ended
                    ' with False.
                    If Not .AddNew Then
                        endTrans(.SqlTrn, True)
                        MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        .Dispose()
                        Exit Sub
                    End If
                Next
                endTrans(.SqlTrn, False)
                .Dispose()
            End With
            ' Sending starts only after the rows are written. Setting DialogResult closes the form
            ' when it is shown as a dialog.
            frmMain.StartSendSMS()
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            WriteAppErrLog(ex.Message, ex)
            MessageBox.Show(ex.Message, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Works like sendSelectedSMS but queues every preview row, whether or not it is selected.
    ''' Unicode text is put into .userdata through cvUnicode2Hexcode.
    ''' </summary>
    Private Sub sendAllSMS()
        Try
            If Not Me.IsValidInput() Then Exit Sub
            With New tableGSMOutbox(frmMain.dbConn)
                .SqlTrn = beginTrans(frmMain.dbConn)

                'add into queue
                If Me.cboContentType.SelectedIndex = 1 Then
                    ' unicode
                    If Me.chkDirectDisplay.Checked Then
                        .content_id = tableGSMOutbox.enum_content_type._Unicode_Flash
                    Else
                        .content_id = tableGSMOutbox.enum_content_type._Unicode
                    End If
                Else
                    ' text
                    .userdata = Replace(Me.txtMessage.Text.Trim, vbNewLine, vbLf)
                    If Me.chkDirectDisplay.Checked Then
                        .content_id = tableGSMOutbox.enum_content_type._7Bit_Flash
                    Else
                        .content_id = tableGSMOutbox.enum_content_type._7Bit
                    End If
                End If
                .sender = Me.cboFrom.Text.Trim
                .Status_id = tableGSMOutbox.enum_status.Pending_Unread
                .sentTime = Now
                .folder = tableGSMOutbox.enum_Folder.Outbox

                Dim i As ListViewItem
                For Each i In Me.lstPreview.Items
                    ' add into smsoutbox table
                    If Me.cboContentType.SelectedIndex = 1 Then
                        ' unicode
                        cvUnicode2Hexcode(i.SubItems(2).Text, .userdata)
                    Else
                        .userdata = Replace(i.SubItems(2).Text, vbNewLine, vbLf)
                    End If
                    .receiverno = i.SubItems(3).Text
                    If Not .AddNew Then
                        endTrans(.SqlTrn, True)
                        MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        .Dispose()
                        Exit Sub
                    End If
                Next
                endTrans(.SqlTrn, False)
                .Dispose()
            End With
            frmMain.StartSendSMS()
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            WriteAppErrLog(ex.Message, ex)
            MessageBox.Show(ex.Message, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub frmNewSMS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            '-- Load setting routine
            Call InitControls()
        Catch ex As Exception
            WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The send-selected item is shown only while at least one preview row is selected.
    ''' </summary>
    Private Sub ContextMenu1_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenu1.Popup
        Me.cmnuSendSMS.Visible = False
        If Me.lstPreview.SelectedItems.Count > 0 Then Me.cmnuSendSMS.Visible = True
    End Sub

    Private Sub cmnuSendSMS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuSendSMS.Click
        Me.sendSelectedSMS()
    End Sub

    Private Sub btnInsertBlinking_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInsertBlinking.Click
        Try
            ' Inserts Chr(1) at the caret, replacing any selected text. The button is only enabled
            ' for content type index 1.
            Me.txtMessage.SelectedText = Chr(1)
        Catch ex As Exception
            WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Refills every row from the current message and recounts its parts. This must run before
    ''' sending, because the send routines queue SubItems(2) as it stands.
    ''' </summary>
    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click

        Dim l As ListViewItem
        Dim smsCount As Integer
        Dim strTmp As String
        For Each l In Me.lstPreview.Items

            ' Each row's Tag holds the contact id. The part count below uses the same rules as
            ' refreshSMSCount, applied to the filled message.
            l.SubItems(2).Text = getCustomiseSMS(l.Tag)

            smsCount = 1
            strTmp = l.SubItems(2).Text
            If Me.cboContentType.SelectedIndex = 1 Then
                'unicode, 26 characters per sms
                Dim inputStringLen As Integer = strTmp.Length
                Do While inputStringLen > 26
                    inputStringLen -= 26   '''' 26 character each sms
                    smsCount += 1
                Loop
            Else
                'text
                Dim inputStringLen As Integer = strTmp.Length - getCharCount(strTmp, vbNewLine)
                Do While inputStringLen > 116
                    inputStringLen -= 116   '''' 116 character each sms
                    smsCount += 1
                Loop

            End If
            ' This is the per-row part count, computed the same way refreshSMSCount computes it
            ' for the typed message.
            l.SubItems(1).Text = smsCount
        Next
    End Sub

    Private Sub btnSendAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendAll.Click
        Me.sendAllSMS()
    End Sub

    ''' <summary>
    ''' The timer turns itself off first, so the check runs once. The form closes when
    ''' IsRockeyExists returns False.
    ''' </summary>
    Private Sub tmRockey_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmRockey.Tick
        Try
            Me.tmRockey.Enabled = False
            If Not IsRockeyExists() Then Me.Close()
        Catch ex As Exception
            WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' KeyUp runs after the key has changed the text, so the counters include it. KeyDown, in
    ''' contrast, sees the text before the key.
    ''' </summary>
    Private Sub txtMessage_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMessage.KeyUp
        Try
            Me.refreshSMSCount()
        Catch ex As Exception
            WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Discards typed characters, so the box only ever holds the number refreshSMSCount writes.
    ''' </summary>
    Private Sub txtCharLeft_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCharLeft.KeyPress
        e.Handled = True
    End Sub

    Private Sub txtReceivers_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Index 2 only changes which controls are enabled and the caption. Counting and sending check
    ''' only for index 1, so index 2 is handled like index 0.
    ''' </summary>
    Private Sub cboContentType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboContentType.SelectedIndexChanged
        Try
            Select Case Me.cboContentType.SelectedIndex
                Case 2
                    Me.chkDirectDisplay.Enabled = False
                    Me.btnInsertBlinking.Enabled = False
                    Me.Text = "New Customise SMS (8 bits data)"
                Case 1
                    Me.chkDirectDisplay.Enabled = True
                    Me.btnInsertBlinking.Enabled = True
                    Me.Text = "New Customise SMS (Unicode)"
                Case 0
                    Me.chkDirectDisplay.Enabled = True
                    Me.btnInsertBlinking.Enabled = False
                    Me.Text = "New Customise SMS (Normal text message)"
            End Select
            refreshSMSCount()
        Catch ex As Exception
            WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub chkDirectDisplay_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDirectDisplay.CheckedChanged
        Try
            refreshSMSCount()

        Catch ex As Exception
            WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub lstTemplates_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstTemplates.DoubleClick
        Try
            If Me.lstTemplates.SelectedItems.Count <= 0 Then Exit Sub
            ' The selected template replaces the whole message, including any placeholders already
            ' typed.
            Me.txtMessage.Text = Me.lstTemplates.SelectedItem.ToString
        Catch ex As Exception
            WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub txtMessage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMessage.KeyDown
        Try
            If m_EnableAbbreviation Then
                Select Case e.KeyCode
                    ' Letters, digits, modifier and navigation keys never trigger expansion; any other
                    ' key, or Shift with a digit, expands the word just finished.
                    Case Keys.A To Keys.Z
                    Case Keys.D0 To Keys.D9
                        If e.Shift Then execAbbreviation()
                    Case Keys.Delete, Keys.Back, Keys.End, Keys.Home, Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.ShiftKey, Keys.ControlKey
                    Case Else
                        execAbbreviation()
                End Select
            End If
        Catch ex As Exception
            WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts the selected "[Column]" placeholder at the caret and returns focus to the message,
    ''' so typing can continue.
    ''' </summary>
    Private Sub lstVariables_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstVariables.DoubleClick
        If Me.lstVariables.SelectedItems.Count > 0 Then
            Dim l As ListViewItem = Me.lstVariables.SelectedItems(0)
            Me.txtMessage.SelectedText = l.Text
            Me.txtMessage.Focus()
        End If
    End Sub

#End Region

End Class
