' Lets the user write an SMS, pick a sending SIM number and receivers, and queue one outbox row
' per receiver in the database, then asks the main form to start sending. The caller must set
' frmMain before the form loads, because loading reads the active SIM numbers and the template
' list through frmMain.dbConn. refreshSMSCount keeps the characters-left and message-count boxes
' in step with the text and the content type. IsValidInput reads those boxes, and btnSend_Click
' uses the content type to choose how the text is stored. While typing, the KeyDown handler can
' swap the word before the caret for an entry from m_Abbreviation when the setting allows it.
' Templates live in their own table, are edited through a small input dialog, and are copied into
' the message on double-click.
Imports System.Data.OleDb
Public Class frmNewSMS

    ''' <summary>
    ''' Owner form supplying dbConn and StartSendSMS; it must be assigned before Load runs, or
    ''' InitControls fails on the first database call.
    ''' </summary>
    Public frmMain As frmSMSExpress
    ''' <summary>
    ''' Loaded from the Field_Abbreviation setting in InitControls; while False, KeyDown never runs
    ''' execAbbreviation.
    ''' </summary>
    Dim m_EnableAbbreviation As Boolean = False

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region "Function"

    ''' <summary>
    ''' Counts the occurrences of chr in inputString. Each search resumes one position after the
    ''' previous match start, so "a\r\nb\r\n" with CrLf gives 2. An inputString with no match gives
    ''' 0.
    ''' </summary>
    Private Function getCharCount(ByVal inputString As String, ByVal chr As String) As Integer

        Dim startIdx As Integer
        Dim x As Integer

        Do
            ' CompareMethod.Text makes the match case-insensitive. startIdx starts at 0, so the
            ' first search begins at position 1.
            startIdx = InStr(startIdx + 1, inputString, chr, CompareMethod.Text)
            If startIdx > 0 Then x = x + 1
        Loop Until (startIdx = 0)

        Return x
    End Function

    ''' <summary>
    ''' Fills the characters-left and SMS-count boxes for the selected content type. Index 1 allows
    ''' 26 characters per message, index 2 shows only 0 left, and any other index, including -1, is
    ''' treated as normal text with 116 per message.
    ''' </summary>
    Private Sub refreshSMSCount()
        Dim totalCharacters As Integer
        Dim totalSMS As Integer

        If cboContentType.SelectedIndex = 1 Then
            '*****************************************************
            '********  Unicode   *********************************
            '*****************************************************
            totalSMS = 1
            ' Every character counts here, including each half of a CrLf and inserted ChrW(1)
            ' marks. For example, 60 characters become 34, then 8, giving 3 messages and 18 left.
            totalCharacters = txtMessage.Text.Length
            While totalCharacters > 26
                totalCharacters = totalCharacters - 26
                totalSMS = totalSMS + 1
            End While
            ' After the loop totalCharacters is at most 26, so this is never negative. Empty text
            ' leaves 26 left and 1 message.
            txtCharLeft.Text = 26 - totalCharacters
            txtSMSs.Text = totalSMS
        ElseIf cboContentType.SelectedIndex = 2 Then
            '*****************************************************
            '********  8 bits  ***********************************
            '*****************************************************
            txtCharLeft.Text = 0
        Else
            Dim charCount As Integer
            totalSMS = 1

            '*****************************************************
            '********  Normal text message  **********************
            '*****************************************************
            charCount = (txtMessage.Text.Length - getCharCount(txtMessage.Text, ControlChars.CrLf))
            ' For example, 250 characters become 134, then 18, giving 3 messages and 98 characters
            ' left.
            While charCount > 116
                charCount = charCount - 116
                totalSMS = totalSMS + 1
            End While
            txtCharLeft.Text = 116 - charCount
            txtSMSs.Text = totalSMS
        End If
    End Sub

    ''' <summary>
    ''' Run once from Load. It fills the sender list, then the template list, then the counters, and
    ''' finally reads the abbreviation setting.
    ''' </summary>
    Private Sub InitControls()
        Dim m_COMPort As tableCOMPort

        m_COMPort = New tableCOMPort((frmMain.dbConn))
        With m_COMPort
            ' And does not short-circuit, so MoveFirst is called even when SelectTopOne returns
            ' False. The list is rebuilt only when both succeed.
            If m_COMPort.SelectTopOne("WHERE Active = 1") And m_COMPort.MoveFirst Then
                cboFrom.BeginUpdate()
                cboFrom.Items.Clear()
                Do
                    cboFrom.Items.Add(m_COMPort.SimCardNo)
                Loop While m_COMPort.MoveNext

                ' Preselects the first SIM number so IsValidInput does not stop on an empty
                ' sender.
                If cboFrom.Items.Count > 0 Then cboFrom.SelectedIndex = 0
                cboFrom.EndUpdate()
            End If

            .Dispose()
        End With
        m_COMPort = Nothing

        '****  Initialize Orders list
        InitTemplateListBox()

        refreshSMSCount()

        ' CType accepts "1", "0", "True" or "False" here. Any other stored text throws, the
        ' exception is logged by the Load handler, and abbreviations stay off.
        m_EnableAbbreviation = CType(globGetSetting("Field_Abbreviation", "1"), Boolean)
    End Sub

    ''' <summary>
    ''' Reloads every template in Id order. Called after each add, edit or delete so the list
    ''' matches the table.
    ''' </summary>
    Private Sub InitTemplateListBox()
        Dim m_SMSTemplates As tableSMSTemplates

        m_SMSTemplates = New tableSMSTemplates(frmMain.dbConn)
        With m_SMSTemplates
            lstTemplates.BeginUpdate()
            lstTemplates.Items.Clear()
            ' The list is cleared before the query, so it stays empty when nothing is found.
            If m_SMSTemplates.SelectAll("ORDER BY Id") And m_SMSTemplates.MoveFirst Then
                Do
                    lstTemplates.Items.Add(m_SMSTemplates.SMS)
                Loop While m_SMSTemplates.MoveNext
            End If
            lstTemplates.EndUpdate()

            .Dispose()
        End With
        m_SMSTemplates = Nothing
    End Sub

    ''' <summary>
    ''' Checks the fields in on-screen order and focuses the first bad one, so the user sees one
    ''' warning at a time.
    ''' </summary>
    Private Function IsValidInput() As Boolean

        If cboFrom.SelectedIndex = -1 Then
            MessageBox.Show("Please select mobile number.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            cboFrom.Focus()
            Return False
        End If

        If txtReceivers.Text.Trim = "" Then
            MessageBox.Show("Please enter receiver mobile number.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtReceivers.Select()
            Return False
        End If

        If txtMessage.Text.Trim = "" Then
            MessageBox.Show("Please enter message to send.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtMessage.Select()
            Return False
        End If

        If cboContentType.SelectedIndex = -1 Then
            MessageBox.Show("Please select content type.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            cboContentType.Select()
            Return False
        End If

        ' txtCharLeft must hold a number here; refreshSMSCount fills it during load.
        If Decimal.Parse(txtCharLeft.Text) < 0 Then
            MessageBox.Show("Message too long.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Shows myInputBox modally with an optional preset answer and returns its DialogResult.
    ''' inputString receives the typed text whether the user confirmed or cancelled, so callers
    ''' check for OK first.
    ''' </summary>
    Private Function getInputString(ByRef inputString As String, ByVal strTitle As String, _
                                    ByVal strQuestion As String, Optional ByVal strDefault As String = "") As DialogResult

        With New myInputBox
            .Text = strTitle
            .txtAnswer.Text = strDefault
            .lblQuestion.Text = strQuestion
            getInputString = .ShowDialog(Me)
            inputString = .txtAnswer.Text
            .Dispose()
        End With
    End Function
#End Region

#Region "Button Event"

    ''' <summary>
    ''' An empty string from m_Abbreviation means no entry, and the word is returned unchanged.
    ''' Callers detect a replacement by comparing the result with the lowercased word.
    ''' </summary>
    Private Function getAbbreviation(ByVal inputString As String) As String
        If m_Abbreviation(inputString) <> "" Then
            Return CStr(m_Abbreviation(inputString))
        Else
            Return inputString
        End If
    End Function

    ''' <summary>
    ''' Runs from KeyDown, before the pressed key changes the text. It replaces the word just before
    ''' the caret with its abbreviation, and the pressed key's character then lands after the new
    ''' caret. Example: "see you" with the caret at 7 has its last space at 4 and the word "you"; if
    ''' the lookup gives "u", the text becomes "see u" and the caret moves to 5.
    ''' </summary>
    Private Sub execAbbreviation()
        Try
            Dim startIdx As Integer
            Dim strWholeWord, strWord, _
                strAbbre As String

            With Me.txtMessage

                ' Only the text left of the caret is searched, so text after the caret is kept by
                ' the Mid calls below.
                strWholeWord = Strings.Left(.Text, .SelectionStart)
                startIdx = InStrRev(strWholeWord, " ", , CompareMethod.Text)
                If startIdx = 0 Then
                    strWord = strWholeWord
                Else
                    ' Mid from startIdx begins with the space itself, and Trim removes it along
                    ' with any other surrounding blanks.
                    strWord = Trim(Mid(strWholeWord, startIdx))
                End If

                strAbbre = getAbbreviation(LCase(strWord))
                If LCase(strWord) <> strAbbre Then
                    ' Keeps everything up to and including the space, inserts the abbreviation,
                    ' then appends the text from the caret onward.
                    .Text = Strings.Left(.Text, startIdx) & strAbbre & Mid(.Text, strWholeWord.Length + 1)
                    .SelectionStart = startIdx + strAbbre.Length
                    refreshSMSCount()
                Else

                    ' When the text just before the caret gives no match, for instance an empty
                    ' word because the caret follows a space, this steps back to the previous
                    ' space. Everything from that space to the caret is then tried as the word.
                    startIdx = InStrRev(strWholeWord, " ", startIdx - 1, CompareMethod.Text)

                    If startIdx = 0 Then Exit Sub

                    strWord = Trim(Mid(strWholeWord, startIdx))

                    strAbbre = getAbbreviation(LCase(strWord))

                    If LCase(strWord) <> strAbbre Then
                        ' Replaces everything between that earlier space and the caret with the
                        ' abbreviation.
                        .Text = Strings.Left(.Text, startIdx) & strAbbre & Mid(.Text, strWholeWord.Length + 1)
                        .SelectionStart = startIdx + strAbbre.Length
                        refreshSMSCount()
                    End If

                End If

            End With

        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub


#End Region

#Region "  Form Event  "


    Private Sub frmNewSMS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            InitControls()
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Edit and Remove appear only when a template is selected. New is always offered.
    ''' </summary>
    Private Sub cmnuTemplate_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuTemplate.Popup
        Try
            cmnuEditTemplate.Visible = False
            cmnuRemoveTemplate.Visible = False
            If lstTemplates.SelectedItems.Count > 0 Then
                cmnuEditTemplate.Visible = True
                cmnuRemoveTemplate.Visible = True
            End If
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub
    Private Sub cmnuNewTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuNewTemplate.Click
        Try
            Dim strSMSText As String
            Dim m_SMSTemplates As tableSMSTemplates

            ' The row is added only when the dialog returns OK. An empty answer is passed to
            ' AddNew as it is.
            If getInputString(strSMSText, "New Template", "SMS Template:") = DialogResult.OK Then
                m_SMSTemplates = New tableSMSTemplates(frmMain.dbConn)
                With m_SMSTemplates
                    m_SMSTemplates.SMS = strSMSText
                    If Not m_SMSTemplates.AddNew Then
                        MessageBox.Show(m_SMSTemplates.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        InitTemplateListBox()
                    End If

                    .Dispose()
                End With
                m_SMSTemplates = Nothing
            End If

        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub cmnuEditTemplate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuEditTemplate.Click
        Try
            If lstTemplates.SelectedItems.Count <= 0 Then Exit Sub

            Dim strCurrentSMS As String
            Dim strSMSText As String
            Dim m_SMSTemplates As tableSMSTemplates

            ' The row is located by its text rather than an id, so with duplicate template texts,
            ' whichever row searchBySMS returns first is the one changed.
            strCurrentSMS = lstTemplates.SelectedItem.ToString
            If getInputString(strSMSText, "Edit Template", "SMS Template", strCurrentSMS) = DialogResult.OK Then
                m_SMSTemplates = New tableSMSTemplates(frmMain.dbConn)
                With m_SMSTemplates
                    If m_SMSTemplates.searchBySMS(strCurrentSMS, True) And m_SMSTemplates.MoveFirst Then
                        m_SMSTemplates.SMS = strSMSText
                        If Not m_SMSTemplates.Update Then
                            MessageBox.Show(m_SMSTemplates.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            InitTemplateListBox()
                        End If
                    Else
                        MessageBox.Show(m_SMSTemplates.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If

                    .Dispose()
                End With
                m_SMSTemplates = Nothing
            End If

        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub cmnuRemoveTemplate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuRemoveTemplate.Click
        Try
            If lstTemplates.SelectedItems.Count <= 0 Then Exit Sub

            ' Anything but an explicit No falls through to the delete.
            If MessageBox.Show("Confirm to remove the selected template?", "SMS Express", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No _
            Then Exit Sub

            Dim strSMSText As String
            Dim m_SMSTemplates As tableSMSTemplates

            strSMSText = lstTemplates.SelectedItem.ToString
            m_SMSTemplates = New tableSMSTemplates(frmMain.dbConn)
            With m_SMSTemplates
                ' Uses the same text lookup as editing. If no row matches, ErrMessage from the
                ' search is shown.
                If m_SMSTemplates.searchBySMS(strSMSText, True) And m_SMSTemplates.MoveFirst Then
                    If Not m_SMSTemplates.Delete Then
                        MessageBox.Show(m_SMSTemplates.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        InitTemplateListBox()
                    End If
                Else
                    MessageBox.Show(m_SMSTemplates.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

                .Dispose()
            End With
            m_SMSTemplates = Nothing

        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub btnRecentlyContact_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRecentlyContact.Click
        Try
            ' The dialog opens just to the right of this form and is given the receivers text box,
            ' so it can fill that box directly while shown modally.
            With New frmRecentContact
                .frmMain = frmMain
                .txt = Me.txtReceivers
                .Left = Me.Left + Me.Width
                .Top = Me.Top
                .ShowDialog(Me)
                .Dispose()
            End With
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub btnInsertBlinking_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnInsertBlinking.Click
        Try
            ' Replaces any selected text, or inserts at the caret. The button is enabled only for
            ' Unicode content.
            Me.txtMessage.SelectedText = ChrW(1)
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnTo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTo.Click
        Try
            ' Like the recent-contact dialog, this one receives the receivers text box to write
            ' into, but keeps its default position.
            With New frmSearchContact
                .txt = Me.txtReceivers
                .frmMain = frmMain
                .ShowDialog(Me)
                .Dispose()
            End With
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes one outbox row per receiver, all within one transaction. On the first failed AddNew,
    ''' it ends the transaction with True, reports the error and leaves the form open. After every
    ''' row succeeds, it ends the transaction with False, starts sending and closes the dialog with
    ''' OK.
    ''' </summary>
    Private Sub btnSend_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSend.Click
        Try
            If Not IsValidInput() Then Exit Sub

            Dim totalSMS As Integer
            Dim arrReceiverNo() As String
            Dim str_ReceiverNo As String
            Dim m_GSMOutbox As tableGSMOutbox

            m_GSMOutbox = New tableGSMOutbox(frmMain.dbConn)
            With m_GSMOutbox

                m_GSMOutbox.SqlTrn = beginTrans(frmMain.dbConn)
                ' Entries are trimmed and empty ones are skipped: "123, 456," gives "123" and
                ' "456". Each becomes its own outbox row.
                arrReceiverNo = Me.txtReceivers.Text.Split(","c)

                If cboContentType.SelectedIndex = 1 Then
                    '*****************************************************
                    '********  Unicode   *********************************
                    '*****************************************************
                    cvUnicode2Hexcode(Me.txtMessage.Text.Trim, m_GSMOutbox.userdata)
                    If Me.chkDirectDisplay.Checked Then
                        ' chkDirectDisplay picks the Flash variant for Unicode and normal text.
                        ' For 8-bit content it is disabled and ignored.
                        m_GSMOutbox.content_id = tableGSMOutbox.enum_content_type._Unicode_Flash
                    Else
                        m_GSMOutbox.content_id = tableGSMOutbox.enum_content_type._Unicode
                    End If
                ElseIf cboContentType.SelectedIndex = 2 Then
                    '*****************************************************
                    '********  8 bits  ***********************************
                    '*****************************************************
                    m_GSMOutbox.userdata = Me.txtMessage.Text.Trim
                    m_GSMOutbox.content_id = tableGSMOutbox.enum_content_type._8Bit_UDH
                Else
                    '*****************************************************
                    '********  Normal text message  **********************
                    '*****************************************************
                    m_GSMOutbox.userdata = Replace(txtMessage.Text.Trim, ControlChars.CrLf, ControlChars.Lf, 1)
                    If Me.chkDirectDisplay.Checked Then
                        m_GSMOutbox.content_id = tableGSMOutbox.enum_content_type._7Bit_Flash
                    Else
                        m_GSMOutbox.content_id = tableGSMOutbox.enum_content_type._7Bit
                    End If
                End If
                ' These fields are set once, and only receiverno changes inside the loop, so every
                ' row shares the same content, sender, status and time.
                m_GSMOutbox.sender = Me.cboFrom.Text.Trim
                m_GSMOutbox.Status_id = tableGSMOutbox.enum_status.Pending_Unread
                m_GSMOutbox.sentTime = Now
                m_GSMOutbox.folder = tableGSMOutbox.enum_Folder.Outbox

                totalSMS = Val(txtSMSs.Text)
                For Each str_ReceiverNo In arrReceiverNo
                    If str_ReceiverNo.Trim <> "" Then
                        m_GSMOutbox.receiverno = str_ReceiverNo.Trim
                        If Not m_GSMOutbox.AddNew Then
                            endTrans(m_GSMOutbox.SqlTrn, True)
                            MessageBox.Show(m_GSMOutbox.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            .Dispose()
                            Exit Sub
                        End If
                    End If
                Next

                endTrans(m_GSMOutbox.SqlTrn, False)

                .Dispose()
            End With
            m_GSMOutbox = Nothing

            frmMain.StartSendSMS()

            ' Setting DialogResult on a form shown modally closes it and returns OK to the caller.
            Me.DialogResult = DialogResult.OK

        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Disables itself first, so the check runs once per enabling. The form closes if
    ''' IsRockeyExists returns False.
    ''' </summary>
    Private Sub tmRockey_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmRockey.Tick
        Try
            tmRockey.Enabled = False
            If Not IsRockeyExists() Then
                Me.Close()
            End If
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' KeyUp comes after the character is inserted, so the counters see the new text; KeyDown would
    ''' see the text before the change.
    ''' </summary>
    Private Sub txtMessage_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMessage.KeyUp
        Try
            refreshSMSCount()


        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub txtCharLeft_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCharLeft.KeyPress
        ' Swallows every typed character, so the characters-left box cannot be typed into and
        ' keeps the number refreshSMSCount wrote.
        e.Handled = True
    End Sub

    Private Sub txtReceivers_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtReceivers.TextChanged
    End Sub
    ''' <summary>
    ''' Indexes are 0 for normal text, 1 for Unicode and 2 for 8-bit data, the same mapping used by
    ''' refreshSMSCount and btnSend_Click. At -1 no case matches and only the counters refresh.
    ''' </summary>
    Private Sub cboContentType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboContentType.SelectedIndexChanged
        Try
            Select Case Me.cboContentType.SelectedIndex
                Case 2
                    Me.chkDirectDisplay.Enabled = False
                    Me.btnInsertBlinking.Enabled = False
                    Me.Text = "New SMS (8 bits data)"
                Case 1
                    Me.chkDirectDisplay.Enabled = True
                    Me.btnInsertBlinking.Enabled = True
                    Me.Text = "New SMS (Unicode)"
                Case 0
                    Me.chkDirectDisplay.Enabled = True
                    Me.btnInsertBlinking.Enabled = False
                    Me.Text = "New SMS (Normal text message)"
            End Select
            refreshSMSCount()
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub chkDirectDisplay_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDirectDisplay.CheckedChanged
        Try
            ' The counting does not depend on this box, so this recalculation gives the same
            ' figures as before.
            refreshSMSCount()
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub lstTemplates_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstTemplates.DoubleClick
        Try
            If lstTemplates.SelectedItems.Count <= 0 Then Exit Sub

            ' Replaces the whole message with the template text.
            Me.txtMessage.Text = lstTemplates.SelectedItem.ToString
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub txtMessage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMessage.KeyDown
        Try
            If m_EnableAbbreviation Then
                ' Values are System.Windows.Forms.Keys codes. Letters, Shift and Ctrl do nothing.
                ' Digits trigger a replacement only while Shift is held. Delete, Backspace, Home,
                ' End and the arrows do nothing. Every other key, such as space, punctuation or
                ' Enter, runs execAbbreviation.
                Select Case e.KeyCode
                    ' Letters A to Z, digits and Shift or Ctrl alone are mid-word and never trigger a
                    ' replacement. Every key not listed, such as space, punctuation or Enter, does.
                    Case 65 To 90, 16, 17
                    Case 48 To 57
                        If e.Shift Then execAbbreviation()
                    Case 46, 8
                        ' Delete, Backspace, End, Home and the arrow keys:
                        ' ignore it
                    Case 35, 36, 38, 40, 37, 39
                    Case Else
                        execAbbreviation()
                End Select
            End If

        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try

    End Sub
End Class
