''' <summary>
''' Edits one record of tableRules: a sender condition, a text condition (contains, is, or is not),
''' a reply message with its content type, reply targets, a SIM card and several flags. For a new
''' rule the constructor takes the target folder id, frmMain must be set, and Mode stays Add, so
''' Load fills the lists. For an existing rule LoadRules fills the lists and copies the record into
''' the controls and into private fields that only the advanced dialog edits. btnSave_Click
''' validates, writes every field back through tableRules and closes with DialogResult.OK, while
''' KeyDown may expand abbreviations and KeyUp refreshes the character and SMS counts.
''' </summary>
Public Class frmRules
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Supplies dbConn for every table object opened here, so it must be set before Load or
    ''' LoadRules runs.
    ''' </summary>
    Public frmMain As frmSMSExpress
    ''' <summary>
    ''' Add is the enum's first value, so a form whose Mode is never set behaves as Add.
    ''' </summary>
    Public Mode As enum_Mode

    ''' <summary>
    ''' Set by LoadRules; in Edit mode btnSave_Click reloads the record by this id so that Update
    ''' writes to the same row.
    ''' </summary>
    Private m_RuleId As Long
    Private m_AutoSaveFolder As String
    ''' <summary>
    ''' These advanced settings have no controls on this form; they are kept in fields so that a
    ''' save writes them back unchanged unless btnAdvance_Click edited them.
    ''' </summary>
    Private m_IncreasePoint As Long
    Private m_DecreasePoint As Long
    ''' <summary>
    ''' Holds 1 when the point system is on, otherwise 0, as written to the record.
    ''' </summary>
    Private m_EnablePointSystem As Integer
    ''' <summary>
    ''' Only used when a rule is added; it becomes the new record's folder_Id.
    ''' </summary>
    Private m_CurrentFolderId As Long
    Private m_Comm As String
    ''' <summary>
    ''' Index into the advanced dialog's window style list; reset to 0 when no command is set.
    ''' </summary>
    Private m_AppStyle As Integer
    ''' <summary>
    ''' Read from the "Field_Abbreviation" setting in InitControl; until then KeyDown does no
    ''' expansion.
    ''' </summary>
    Private m_EnableAbbreviation As Boolean = False

    Public Enum enum_Mode
        Add
        Edit
    End Enum

    ''' <summary>
    ''' The folder id is stored before InitializeComponent, so it is in place before any control
    ''' event can fire.
    ''' </summary>
    Sub New(ByVal FolderId As Long)
        m_CurrentFolderId = FolderId

        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Counts occurrences of chr using a case-insensitive search, restarting one character after
    ''' each match start; the loop ends when InStr returns 0.
    ''' </summary>
    Private Function getCharCount(ByVal inputString As String, ByVal chr As String) As Integer
        Dim charCount As Integer
        Dim pos As Integer
        Do
            ' pos starts at 0, so the first search begins at character 1.
            pos = InStr(pos + 1, inputString, chr, CompareMethod.Text)
            If pos > 0 Then charCount += 1
        Loop Until pos = 0

        Return charCount
    End Function

    ''' <summary>
    ''' Checks run in a fixed order; the first failure shows a warning, moves focus to the offending
    ''' control and returns False, so btnSave_Click saves nothing.
    ''' </summary>
    Private Function IsValidInput() As Boolean
        'sender
        If cboSender.Text.Trim = "" Then
            MessageBox.Show("Please provide condition information.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            cboSender.Select()
            Return False
        End If

        'InStr
        If rdBtnInStr.Checked And cboInStr.Text.Trim = "" Then
            MessageBox.Show("Please provide condition information.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            cboInStr.Select()
            Return False
        End If

        'contentType
        If txtMessage.Text.Trim <> "" And cboContentType.SelectedIndex = -1 Then
            MessageBox.Show("Please select content type.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            cboContentType.Select()
            Return False
        End If

        'IsStr
        If rdBtnIsStr.Checked And cboIsStr.Text.Trim = "" Then
            MessageBox.Show("Please provide condition information.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            cboIsStr.Select()
            Return False
        End If

        'receiverno
        If chkReplyToOthers.Checked And txtReceivers.Text.Trim = "" Then
            MessageBox.Show("Please enter receiver number.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtReceivers.Select()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Resets the visible fields for the next rule after a successful add; the advanced-settings
    ''' fields and the condition radio buttons are not touched.
    ''' </summary>
    Private Sub ClearForm()
        cboSender.Text = ""
        cboInStr.Text = ""
        txtMessage.Text = ""
        ' Setting the index raises cboContentType_SelectedIndexChanged, which re-enables direct
        ' display and refreshes the counts for the now empty message.
        cboContentType.SelectedIndex = 0
        chkDirectDisplay.Checked = False
        chkReplyToSender.Checked = False
        ' Unchecking raises chkReplyToOthers_CheckedChanged, which disables the receivers box and
        ' the contact button.
        chkReplyToOthers.Checked = False
        txtReceivers.Text = ""
    End Sub

    ''' <summary>
    ''' Fills the sender and SIM card lists from the database and reads the abbreviation setting;
    ''' LoadRules calls it before copying a record so that the SIM card can be found in the list.
    ''' </summary>
    Private Sub InitControl()
        With frmMain

            With New tablePhonebook_folder(.dbConn)
                ' Only phonebook folders of type 1 are offered; the sender list becomes "[All]"
                ' followed by each folder name in square brackets.
                If .SelectAll("WHERE type = 1") And .MoveFirst Then
                    cboSender.BeginUpdate()
                    cboSender.Items.Clear()
                    cboSender.Items.Add("[All]")
                    ' Do…Loop Until runs the body once before testing, which is valid only because
                    ' MoveFirst has already put the cursor on a row.
                    Do
                        cboSender.Items.Add("[" & .folderName & "]")
                    Loop Until .MoveNext = False
                    cboSender.EndUpdate()
                End If
                .Dispose()
            End With

        End With

        With frmMain

            ' Every row of tableCOMPort adds its SimCardNo; LoadRules and btnSave_Click match the
            ' rule's SimCard against these strings.
            With New tableCOMPort(.dbConn)
                If .SelectAll("") And .MoveFirst Then
                    cboComPort.BeginUpdate()
                    Do
                        cboComPort.Items.Add(.SimCardNo)
                    Loop Until .MoveNext = False
                    cboComPort.EndUpdate()
                End If
                .Dispose()
            End With

        End With

        ' The default "1" is used when the setting is absent.
        m_EnableAbbreviation = CBool(globGetSetting("Field_Abbreviation", "1"))
    End Sub

    ''' <summary>
    ''' Updates txtCharLeft and txtSMSs from the message length and the content type index: 1 uses
    ''' 26-character parts, 2 sets only the characters left to 0, and every other index uses
    ''' 116-character parts.
    ''' </summary>
    Private Sub refreshSMSCount()
        If cboContentType.SelectedIndex = 1 Then
            'unicode
            Dim length As Integer
            Dim smsCount As Integer = 1

            length = txtMessage.Text.Length

            ' Each full part beyond the first adds one SMS; for example 60 characters gives 34
            ' after one pass and 8 after two, so 3 SMS with 18 left, while exactly 52 stops at 26
            ' with 2 SMS and 0 left.
            Do While length > 26
                length -= 26
                smsCount += 1
            Loop

            txtCharLeft.Text = 26 - length
            txtSMSs.Text = smsCount

        ElseIf cboContentType.SelectedIndex = 2 Then
            ' txtSMSs keeps whatever value it had before.
            txtCharLeft.Text = "0"

        Else
            Dim length As Integer
            Dim smsCount As Integer = 1

            ' Each vbCrLf pair counts as one character; for example 120 characters containing 2
            ' line breaks count as 118, which gives 2 SMS with 114 left.
            length = txtMessage.Text.Length - getCharCount(txtMessage.Text, vbCrLf)

            Do While length > 116
                length -= 116
                smsCount += 1
            Loop

            txtCharLeft.Text = 116 - length
            txtSMSs.Text = smsCount

        End If
    End Sub

    ''' <summary>
    ''' Looks the word up in m_Abbreviation and returns the mapped text, or the word itself when the
    ''' lookup yields an empty string.
    ''' </summary>
    Private Function getAbbreviation(ByVal inputString As String) As String
        If m_Abbreviation(inputString) <> "" Then
            Return m_Abbreviation(inputString)
        Else
            Return inputString
        End If
    End Function

    ''' <summary>
    ''' Works on the text before the caret. It first tries the last word there, then the last two
    ''' words together, and replaces the first one that has an abbreviation.
    ''' </summary>
    Private Sub execAbbreviation()
        Try
            Dim lPos As Integer
            Dim newWord As String
            Dim originalWord As String
            ' Only the text before the caret is examined, so text after the caret is kept as it
            ' is.
            Dim currentMessage As String = Strings.Left(txtMessage.Text, txtMessage.SelectionStart)

            ' A start of -1 searches from the end; lPos is the 1-based position of the last space,
            ' or 0 when there is none, in which case the whole prefix is the candidate word.
            lPos = InStrRev(currentMessage, " ", -1, CompareMethod.Text)
            If lPos = 0 Then
                originalWord = currentMessage
            Else
                ' Mid from lPos includes the space itself, which Trim removes.
                originalWord = Trim(Mid$(currentMessage, lPos))
            End If

            ' Lookup and comparison both use the lowercase form, so a word with no abbreviation,
            ' whatever its case, leaves the text unchanged.
            newWord = getAbbreviation(LCase$(originalWord))

            If LCase$(originalWord) <> newWord Then
                ' Left keeps everything up to and including the space, so only the matched word is
                ' replaced. The caret moves after the new word so the key still being pressed lands
                ' there.
                txtMessage.Text = Strings.Left(txtMessage.Text, lPos) & newWord & Mid(txtMessage.Text, currentMessage.Length + 1)
                txtMessage.SelectionStart = lPos + newWord.Length
                refreshSMSCount()
                Exit Sub
            End If

            ' Searching back from just before the last space finds the space ahead of the
            ' second-to-last word; for "see you l8r" the first lookup tries "l8r" at lPos 8, then
            ' this finds 4 and the candidate becomes "you l8r".
            lPos = InStrRev(currentMessage, " ", lPos - 1, CompareMethod.Text)
            ' With no earlier space there is no two-word candidate; when lPos was already 0 the
            ' prefix has no spaces, so this also exits.
            If lPos = 0 Then Exit Sub

            originalWord = Trim(Mid$(currentMessage, lPos))
            newWord = getAbbreviation(LCase$(originalWord))

            If LCase$(originalWord) <> newWord Then
                ' Replaces both words with the single mapped text, keeping everything up to and
                ' including the earlier space.
                txtMessage.Text = Strings.Left(txtMessage.Text, lPos) & newWord & Mid(txtMessage.Text, currentMessage.Length + 1)
                txtMessage.SelectionStart = lPos + newWord.Length
                refreshSMSCount()
                Exit Sub
            End If

        Catch ex As Exception
            ' Errors are logged and swallowed, so a failed expansion never blocks typing.
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

#Region " Public methods "
    ''' <summary>
    ''' Fills the lists, then copies the rule with this id into the controls and fields; if the
    ''' search finds nothing the controls keep their defaults.
    ''' </summary>
    Public Sub LoadRules(ByVal ruleId As Long)
        Try
            m_RuleId = ruleId
            Call InitControl()

            With New tableRules(frmMain.dbConn)
                If .searchById(ruleId, "=") And .MoveFirst Then
                    cboSender.Text = .sender

                    ' MatchWholeString 1 means "is", 0 means "contains", and any other value is
                    ' treated as "is not"; btnSave_Click writes 0, 1 or 2 from the matching radio
                    ' button.
                    If .MatchWholeString = 1 Then
                        cboIsStr.Text = .InStr
                        rdBtnIsStr.Checked = True
                    ElseIf .MatchWholeString = 0 Then
                        cboInStr.Text = .InStr
                        rdBtnInStr.Checked = True
                    Else
                        txtIsNot.Text = .InStr
                        rdBtnIsNot.Checked = True
                    End If

                    If .useIncomingMsg = 1 Then
                        chkUseIncomingMsg.Checked = True
                    Else
                        chkUseIncomingMsg.Checked = False
                    End If

                    m_AutoSaveFolder = .AutoSaveFolder
                    m_IncreasePoint = .IncreasePoint
                    m_DecreasePoint = .DecreasePoint
                    m_EnablePointSystem = .EnablePointSystem
                    m_Comm = .comm
                    m_AppStyle = .appStyle

                    ' IndexOf returns -1 when the stored SIM card is no longer listed, which
                    ' leaves no selection.
                    cboComPort.SelectedIndex = cboComPort.Items.IndexOf(.SimCard)

                    ' The stored content type is used directly as the combo index, matching the
                    ' index btnSave_Click stores.
                    cboContentType.SelectedIndex = CInt(.contentType)
                    Select Case cboContentType.SelectedIndex
                        Case 0
                            txtMessage.Text = .reply

                        Case 1
                            Dim Unicode As New clsUnicodeConvert
                            ' Type 1 replies are stored as hex codes; btnSave_Click converts them
                            ' back with cvUnicode2Hexcode.
                            txtMessage.Text = Unicode.HexcodeToUnicode(.reply)

                        Case 2
                            txtMessage.Text = .reply

                    End Select
                    chkDirectDisplay.Checked = (.directdisplay <> 0)
                    chkReplyToSender.Checked = (.replyToSender <> 0)
                    chkSetInactive.Checked = (.SetInactive <> 0)

                    ' A non-empty receiver list is what marks the rule as replying to others;
                    ' there is no separate stored flag.
                    If .receiverno.Trim <> "" Then
                        txtReceivers.Text = .receiverno.Trim
                        chkReplyToOthers.Checked = True
                    End If
                End If
                .Dispose()
            End With
            ' Called once at the end because the counts depend on both the message text and the
            ' content type set above.
            refreshSMSCount()

        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub
#End Region

#Region " Form events "
    '*******************************************************
    '* Form Events
    '*******************************************************
    Private Sub frmRules_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Only Add mode fills the lists here; for edits LoadRules calls InitControl itself.
            If Mode = enum_Mode.Add Then
                cboContentType.SelectedIndex = 0
                cboComPort.SelectedIndex = 0
                Call InitControl()
            End If

        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    '*******************************************************
    '*Control events
    '*******************************************************
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            ' Nothing is written when validation fails; the warning and focus change come from
            ' IsValidInput.
            If IsValidInput() = False Then Exit Sub

            With New tableRules(frmMain.dbConn)
                Dim IsError As Boolean = False
                ' Edit mode must load the existing row first so that Update has a current record;
                ' a missing row shows the table's error and aborts.
                If Mode = enum_Mode.Edit Then
                    If .searchById(m_RuleId, "=") = False Or _
                        .MoveFirst = False Then
                        MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        .Dispose()
                        Exit Sub
                    End If
                Else
                    ' New rules start in the Running status; edits keep whatever status the record
                    ' already has.
                    .status = tableRules.enum_Status.Running
                End If

                If rdBtnInStr.Checked Then
                    .InStr = cboInStr.Text.Trim
                    .MatchWholeString = 0
                ElseIf rdBtnIsStr.Checked Then
                    .InStr = cboIsStr.Text.Trim
                    .MatchWholeString = 1
                Else
                    .InStr = txtIsNot.Text.Trim
                    .MatchWholeString = 2
                End If


                If chkUseIncomingMsg.Checked Then
                    .useIncomingMsg = 1
                Else
                    .useIncomingMsg = 0
                End If

                ' The selected SIM card text is stored as is; with no selection this is an empty
                ' string.
                .SimCard = cboComPort.Text

                ' The advanced settings come from the fields rather than from controls, so they
                ' keep the values LoadRules read unless btnAdvance_Click changed them.
                .EnablePointSystem = m_EnablePointSystem
                .AutoSaveFolder = m_AutoSaveFolder
                .IncreasePoint = m_IncreasePoint
                .DecreasePoint = m_DecreasePoint
                If chkReplyToOthers.Checked Then
                    .receiverno = txtReceivers.Text.Trim
                Else
                    ' Clearing the receivers when the box is unchecked keeps LoadRules from
                    ' re-checking it on the next load.
                    .receiverno = ""
                End If
                .comm = m_Comm
                .appStyle = m_AppStyle

                .contentType = cboContentType.SelectedIndex
                Select Case cboContentType.SelectedIndex
                    Case 0
                        .reply = txtMessage.Text.Trim

                    Case 1
                        Dim str As String = txtMessage.Text.Trim
                        ' Unicode text is stored as hex codes, written into .reply by this helper,
                        ' which LoadRules reverses with HexcodeToUnicode.
                        cvUnicode2Hexcode(str, .reply)

                    Case 2
                        .reply = txtMessage.Text.Trim

                End Select

                If chkSetInactive.Checked Then
                    .SetInactive = 1
                Else
                    .SetInactive = 0
                End If

                If chkDirectDisplay.Checked Then
                    .directdisplay = 1
                Else
                    .directdisplay = 0
                End If

                If chkReplyToSender.Checked Then
                    .replyToSender = 1
                Else
                    .replyToSender = 0
                End If

                .sender = cboSender.Text.Trim

                If Mode = enum_Mode.Add Then
                    ' Only new records get a folder; an edited rule stays in its original folder.
                    .folder_Id = m_CurrentFolderId

                    If .AddNew() = False Then
                        IsError = True
                        MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                Else
                    If .Update() = False Then
                        IsError = True
                        MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If

                .Dispose()
                ' On failure the error has already been shown and the form stays open with the
                ' user's input intact.
                If IsError = False Then
                    If Mode = enum_Mode.Add Then
                        ' Answering Yes clears the form for another rule and keeps the dialog open
                        ' in Add mode; No closes it.
                        If MessageBox.Show("Record added into database successfully." & vbCrLf & _
                                            "Do you want to add another rule?", "SMS Express", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            Call ClearForm()
                        Else
                            ' Setting DialogResult on a form shown with ShowDialog closes it and
                            ' returns OK to the caller.
                            Me.DialogResult = DialogResult.OK
                        End If
                    Else
                        Me.DialogResult = DialogResult.OK
                    End If
                End If
            End With


        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the contact search modally and hands it the receivers text box, so that dialog can
    ''' fill it directly.
    ''' </summary>
    Private Sub btnTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTo.Click
        Try
            With New frmSearchContact
                .txt = txtReceivers
                .frmMain = frmMain
                .ShowDialog(Me)
                .Dispose()
            End With
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the advanced settings into frmRulesAdv, shows it modally and copies the values back
    ''' only when it returns OK; Cancel leaves the fields unchanged.
    ''' </summary>
    Private Sub btnAdvance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdvance.Click
        Try
            With New frmRulesAdv
                .frmMain = frmMain
                ' The dialog's lists are filled before its folder text and other values are set
                ' here.
                .InitControl()

                If m_EnablePointSystem = 1 Then
                    If m_AutoSaveFolder <> "" Then .cboPhoneBookFolder.Text = m_AutoSaveFolder
                    .chkPointSystem.Checked = True

                    ' A point value of 0 means the option is off, so only positive values check
                    ' the box and show the number.
                    If m_IncreasePoint > 0 Then
                        .chkIncrease.Checked = True
                        .txtIncrease.Text = m_IncreasePoint
                    Else
                        .chkIncrease.Checked = False
                    End If

                    If m_DecreasePoint > 0 Then
                        .chkDecrease.Checked = True
                        .txtDecrease.Text = m_DecreasePoint
                    Else
                        .chkDecrease.Checked = False
                    End If
                Else
                    .chkPointSystem.Checked = False
                    .grpPointSystem.Enabled = False
                End If

                If Trim(m_Comm) <> "" Then
                    .chkCommand.Checked = True
                    .txtCommand.Text = m_Comm
                    ' The stored style index selects the window style only when a command exists;
                    ' otherwise the selection is cleared.
                    .cboWindowStyle.SelectedIndex = m_AppStyle
                Else
                    .chkCommand.Checked = False
                    .txtCommand.Text = ""
                    .cboWindowStyle.SelectedIndex = -1
                End If

                If .ShowDialog(Me) = DialogResult.OK Then
                    m_AutoSaveFolder = .cboPhoneBookFolder.Text

                    If .chkIncrease.Checked Then
                        ' Decimal.Parse accepts a fractional entry and CLng rounds it to the
                        ' nearest integer, with halves going to the even number, so "2.5" becomes
                        ' 2 and "3.5" becomes 4.
                        m_IncreasePoint = CLng(Decimal.Parse(.txtIncrease.Text))
                    Else
                        m_IncreasePoint = 0
                    End If

                    If .chkDecrease.Checked Then
                        m_DecreasePoint = CLng(Decimal.Parse(.txtDecrease.Text))
                    Else
                        m_DecreasePoint = 0
                    End If

                    If .chkPointSystem.Checked Then
                        m_EnablePointSystem = 1
                    Else
                        m_EnablePointSystem = 0
                    End If

                    If .chkCommand.Checked Then
                        ' A command is kept only when its box is checked; otherwise both the
                        ' command and its style are reset so the record stores no command.
                        m_Comm = Trim(.txtCommand.Text)
                        m_AppStyle = .cboWindowStyle.SelectedIndex
                    Else
                        m_Comm = ""
                        m_AppStyle = 0
                    End If
                End If
                .Dispose()
            End With
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The timer is disabled first so that IsRockeyExists is checked only once per enable, and the
    ''' form closes when that check returns False.
    ''' </summary>
    Private Sub tmRockey_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmRockey.Tick
        Try
            tmRockey.Enabled = False
            If IsRockeyExists() = False Then
                Me.Close()
            End If
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The receivers box and the contact button are usable only while replying to others is
    ''' checked, which is also when IsValidInput requires a receiver.
    ''' </summary>
    Private Sub chkReplyToOthers_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkReplyToOthers.CheckedChanged
        Try
            If chkReplyToOthers.Checked Then
                btnTo.Enabled = True
                txtReceivers.Enabled = True
            Else
                btnTo.Enabled = False
                txtReceivers.Enabled = False
            End If
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub cboContentType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboContentType.SelectedIndexChanged
        Try
            ' Direct display is unavailable for content type 2, and the counts are recomputed
            ' because each type uses a different part size.
            If cboContentType.SelectedIndex = 2 Then
                chkDirectDisplay.Enabled = False
            Else
                chkDirectDisplay.Enabled = True
            End If

            Call refreshSMSCount()

        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves all three radio buttons; it reads which one is checked, so both the
    ''' unchecking and the checking event leave the same state with only that condition's input
    ''' enabled.
    ''' </summary>
    Private Sub rdBtnInStr_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdBtnInStr.CheckedChanged, _
                                                                                                             rdBtnIsStr.CheckedChanged, _
                                                                                                             rdBtnIsNot.CheckedChanged
        Try
            If rdBtnInStr.Checked Then
                cboInStr.Enabled = True
                cboIsStr.Enabled = False
                txtIsNot.Enabled = False
            ElseIf rdBtnIsStr.Checked Then
                cboInStr.Enabled = False
                cboIsStr.Enabled = True
                txtIsNot.Enabled = False
            Else
                cboInStr.Enabled = False
                cboIsStr.Enabled = False
                txtIsNot.Enabled = True
            End If
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub chkUseIncomingMsg_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseIncomingMsg.CheckedChanged
        Try
            ' Using the incoming message disables the reply text and its settings; btnSave_Click
            ' still stores whatever text the box holds.
            If chkUseIncomingMsg.Checked Then
                txtMessage.Enabled = False
                grpMessageSetting.Enabled = False
            Else
                txtMessage.Enabled = True
                grpMessageSetting.Enabled = True
            End If
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' KeyUp runs after the key's character is in the text box, so the counts include it.
    ''' </summary>
    Private Sub txtMessage_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMessage.KeyUp
        Try
            Call refreshSMSCount()
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub txtMessage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMessage.KeyDown
        Try
            ' KeyDown fires before the character is inserted, so an expansion happens before the
            ' space or punctuation that ended the word is added.
            If m_EnableAbbreviation Then
                Select Case e.KeyCode
                    ' Letters, digits, modifier keys and editing or navigation keys do not end a word. Any
                    ' other key, such as space, punctuation, Enter or Shift with a digit, triggers
                    ' abbreviation before that key's character is inserted.
                    Case Keys.A To Keys.Z
                        Exit Select
                    Case Keys.D0 To Keys.D9
                        If e.Shift Then Call execAbbreviation()
                    Case Keys.ShiftKey, Keys.ControlKey
                        Exit Select
                    Case Keys.Delete, Keys.Back, Keys.End, Keys.Home, Keys.Up, Keys.Down, Keys.Left, Keys.Right
                        Exit Select
                    Case Else
                        Call execAbbreviation()
                End Select
            End If
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub
#End Region

End Class
