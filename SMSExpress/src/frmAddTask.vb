Imports System.Data.OleDb

''' <summary>
''' A form that both adds and edits one scheduled SMS task. The caller sets Mode and frmMain, and
''' for an edit calls LoadTasks before showing the form; btnSave_Click then writes the inputs
''' through tableTasks on frmMain.dbConn.
''' </summary>
Public Class frmAddTask
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub
#End Region

#Region " Private Members "
    ''' <summary>
    ''' The id given to LoadTasks. btnSave_Click reads it only in Edit mode, to find the row to
    ''' update.
    ''' </summary>
    Private m_TaskId As Long
    ''' <summary>
    ''' Read once in InitControl. It gates the word replacement done in txtMessage_KeyDown.
    ''' </summary>
    Private m_EnableAbbreviation As Boolean
#End Region

#Region " Public Member "
    ''' <summary>
    ''' The Add and Edit values decide whether saving calls AddNew or Update, and whether
    ''' InitControl sets a default content type.
    ''' </summary>
    Enum enum_Mode
        Add = 0
        Edit = 1
    End Enum
    ''' <summary>
    ''' Must be set before the form is used, because LoadTasks, btnSave_Click and btnTo_Click all
    ''' reach frmMain.dbConn or pass frmMain on.
    ''' </summary>
    Public frmMain As frmSMSExpress
    Public UserId As Integer
    Public Mode As enum_Mode = enum_Mode.Add
#End Region

#Region " Private Helper Functions "
    ''' <summary>
    ''' Counts non-overlapping, case-insensitive matches of chr by restarting InStr one past each
    ''' hit. InStr returns 0 when no match is left, which ends the loop. For "a" &amp; vbCrLf &amp;
    ''' "b" &amp; vbCrLf with chr = vbCrLf, the hits fall at 2 and 5, so the result is 2.
    ''' </summary>
    Private Function getCharCount(ByVal inputString As String, ByVal chr As String) As Integer
        Try
            Dim iCount As Integer
            Dim iLoc As Integer
            Do
                iLoc = InStr(iLoc + 1, inputString, chr, CompareMethod.Text)
                If iLoc > 0 Then
                    iCount += 1
                Else
                End If
            Loop Until iLoc = 0
            getCharCount = iCount
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Splits the message into parts of a fixed size and shows the part count and the characters
    ''' still free in the last part. The size depends on the content type index.
    ''' </summary>
    Private Sub refreshSMSCount()
        Try
            Dim iMultiSMSs As Integer
            Dim iCharLeft As Integer

            ' Unicode text uses parts of 26 characters. For 60 characters the count goes 60 → 34 →
            ' 8, which gives 3 SMSs and 18 left. An empty message gives 1 SMS and 26 left.
            If cboContentType.SelectedIndex = 1 Then
                iMultiSMSs = 1
                iCharLeft = txtMessage.Text.Length   'unicode string
                Do While iCharLeft > 26
                    iCharLeft -= 26
                    iMultiSMSs += 1
                Loop
                txtCharLeft.Text = 26 - iCharLeft
                txtSMSs.Text = iMultiSMSs
            ElseIf cboContentType.SelectedIndex = 2 Then 'ctBinaries
                txtCharLeft.Text = "0"
            Else
                iMultiSMSs = 1
                ' Each vbCrLf adds two to Length, and subtracting the count makes each line break
                ' cost one character. "ab" & vbCrLf & "c" counts as 4.
                iCharLeft = txtMessage.Text.Length - getCharCount(txtMessage.Text, vbCrLf)

                ' Plain text uses parts of 116 characters, and the loop uses a strict
                ' greater-than. Exactly 116 characters stays 1 SMS with 0 left, 117 gives 2 SMSs
                ' with 115 left, and 250 gives 3 SMSs with 98 left.
                Do While iCharLeft > 116
                    iCharLeft -= 116
                    iMultiSMSs += 1
                Loop
                txtCharLeft.Text = 116 - iCharLeft
                txtSMSs.Text = iMultiSMSs
            End If
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Stops at the first failing check, moves focus to the offending control and returns False. If
    ''' an exception is logged, the function falls through and returns the default, False, so the
    ''' save is aborted.
    ''' </summary>
    Private Function IsValidInput() As Boolean
        Try
            If cboTaskCategory.SelectedIndex = -1 Then
                MessageBox.Show("Please select Task Category.", _
                                "SMS Express", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
                cboTaskCategory.Select()
                Return False
            Else
            End If
            If txtNote.Text.Trim = "" Then
                MessageBox.Show("Please enter title.", _
                                "SMS Express", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)

                txtNote.Select()
                Return False
            Else
            End If
            Return True
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Runs on Load. The Edit path skips the content type default because LoadTasks is expected to
    ''' have already set it from the stored row.
    ''' </summary>
    Private Sub InitControl()
        Try
            If Mode = enum_Mode.Add Then
                ' Setting the index raises cboContentType_SelectedIndexChanged, which enables
                ' chkDirectDisplay and fills the SMS counters.
                cboContentType.SelectedIndex = 0 'ctNormalText
            Else
            End If
            ' The setting defaults to "1", so abbreviation is on unless the setting says
            ' otherwise. A value CBool cannot convert is logged and leaves the flag False.
            m_EnableAbbreviation = CBool(globGetSetting("Field_Abbreviation", "1"))
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Used after a successful add when the user wants another task. The message text and content
    ''' type are kept so they can be reused.
    ''' </summary>
    Private Sub ClearForm()
        Try
            ' Setting the index to -1 fires refreshEventDetails, which disables both pickers until
            ' a new category is chosen.
            cboTaskCategory.SelectedIndex = -1
            txtNote.Text = ""
            txtReceivers.Text = ""
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub
#End Region

#Region " Event Details Control "
    ''' <summary>
    ''' Resets the pickers to a common disabled state before one of the show routines enables what
    ''' its category needs.
    ''' </summary>
    Private Sub DisableAllEventDetailItems()
        ' Only the weekly view turns the spin style off, and this reset restores it for every
        ' other category.
        dtpDate.ShowUpDown = True
        dtpDate.Enabled = False
        dtpTime.Enabled = False
    End Sub
    Private Sub showRunOnceControl()
        Try
            With dtpDate
                .Enabled = True
                .Format = DateTimePickerFormat.Custom
                .CustomFormat = "dd / MMMM / yyyy"
            End With
            dtpTime.Enabled = True
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Daily tasks need only a time, so the date picker stays disabled from the reset.
    ''' </summary>
    Private Sub showDailyTaskControl()
        dtpTime.Enabled = True
    End Sub
    ''' <summary>
    ''' Shows the weekday name only. The save stores DayOfWeek from this picker together with its
    ''' day, month and year.
    ''' </summary>
    Private Sub showWeeklyTaskControl()
        With dtpDate
            .ShowUpDown = False
            .Enabled = True
            .Format = DateTimePickerFormat.Custom
            .CustomFormat = "dddd"
        End With
        dtpTime.Enabled = True
    End Sub
    Private Sub showMonthlyTaskControl()
        With dtpDate
            .Enabled = True
            .Format = DateTimePickerFormat.Custom
            .CustomFormat = "dd"
        End With
        dtpTime.Enabled = True
    End Sub
    Private Sub showYearlyTaskControl()
        With dtpDate
            .Enabled = True
            .Format = DateTimePickerFormat.Custom
            .CustomFormat = "dd / MMMM"
            dtpTime.Enabled = True
        End With
    End Sub
    ''' <summary>
    ''' Called whenever the category changes and after LoadTasks. The disable step must come first,
    ''' or settings left from the previous category would remain.
    ''' </summary>
    Private Sub refreshEventDetails()
        Try
            DisableAllEventDetailItems()
            ' Index -1, or any index outside 0–4, leaves both pickers disabled.
            Select Case cboTaskCategory.SelectedIndex
                Case 0 '"Run Once"
                    showRunOnceControl()
                Case 1 '"Daily Task"
                    showDailyTaskControl()
                Case 2 '"Weekly Task"
                    showWeeklyTaskControl()
                Case 3 '"Monthly Task"
                    showMonthlyTaskControl()
                Case 4 '"Yearly Task"
                    showYearlyTaskControl()
            End Select
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub
#End Region

#Region " Abbreviation Functions "
    ''' <summary>
    ''' Looks the lower-case word up in m_Abbreviation. An empty entry counts as no replacement, and
    ''' the word comes back unchanged.
    ''' </summary>
    Private Function getAbbreviation(ByVal inputString As String) As String
        If m_Abbreviation(inputString) <> "" Then
            Return m_Abbreviation(inputString)
        Else
            Return inputString
        End If
    End Function
    ''' <summary>
    ''' Replaces the word just before the caret with its abbreviation. KeyDown fires before the
    ''' key's own character is inserted, so the word examined is the one the key is finishing.
    ''' </summary>
    Private Sub execAbbreviation()
        Try
            Dim iCaret As Integer, sEncoded As String, sWord As String
            Dim sSentence As String

            ' Only the text left of the caret is searched, so the text after the caret is carried
            ' over untouched in the rebuilt string.
            sSentence = Microsoft.VisualBasic.Left(txtMessage.Text, txtMessage.SelectionStart)
            ' A start of -1 makes InStrRev search from the end. iCaret is the 1-based position of
            ' the last space, or 0 when there is none.
            iCaret = InStrRev(sSentence, " ", -1, CompareMethod.Text)
            If iCaret = 0 Then
                sWord = sSentence
            Else
                ' Mid from the space's position includes the space itself, and Trim removes it. In
                ' "see you" the space is at 4 and the word is "you".
                sWord = Trim(Mid(sSentence, iCaret))
            End If

            sEncoded = getAbbreviation(LCase(sWord))
            If LCase(sWord) <> sEncoded Then
                ' Left(text, iCaret) keeps everything up to and including the space, and the rest
                ' after the old caret is appended. If "you" maps to "u", "see you" becomes "see
                ' u". With no space, iCaret is 0 and the whole prefix is replaced.
                txtMessage.Text = Microsoft.VisualBasic.Left(txtMessage.Text, iCaret) & sEncoded & Mid(txtMessage.Text, sSentence.Length + 1)
                ' Puts the caret right after the inserted text. In the example that is 4 + 1 = 5.
                txtMessage.SelectionStart = iCaret + sEncoded.Length
                refreshSMSCount()
            Else ' sencoded = lcase(...
                ' If the last word has no entry, for example when the caret sits just after a
                ' space and the word is empty, the search steps back to the space before that one
                ' and tries the word between them.
                iCaret = InStrRev(sSentence, " ", iCaret - 1, CompareMethod.Text)
                If iCaret = 0 Then Exit Sub
                sWord = Trim(Mid(sSentence, iCaret))
                sEncoded = getAbbreviation(LCase(sWord))
                If LCase(sWord) <> sEncoded Then
                    txtMessage.Text = Microsoft.VisualBasic.Left(txtMessage.Text, iCaret) & sEncoded & Mid(txtMessage.Text, sSentence.Length + 1)
                    txtMessage.SelectionStart = iCaret + sEncoded.Length
                    refreshSMSCount()
                Else ' sencoded = lcase(...
                End If
            End If

        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub
#End Region

#Region " Public Functions "
    ''' <summary>
    ''' Fills the controls from the stored task and remembers taskId. If no row is found, the
    ''' controls keep their values, but the id is still stored.
    ''' </summary>
    Public Sub LoadTasks(ByVal taskId As Long)
        Try
            Dim myTasks As tableTasks
            myTasks = New tableTasks(frmMain.dbConn)
            With myTasks
                ' Both calls are evaluated because And does not short-circuit. The fields below
                ' are read only when both return True.
                If .searchById(taskId, "=") And _
                    .MoveFirst() Then

                    ' Setting these indices fires the category and content type change handlers,
                    ' so the pickers and the direct display checkbox follow the stored values.
                    cboTaskCategory.SelectedIndex = .taskCategory
                    txtNote.Text = .Note
                    cboContentType.SelectedIndex = .contentType
                    Select Case cboContentType.SelectedIndex
                        Case 0 'ctNormalText
                            txtMessage.Text = .message
                        Case 1 'ctUnicode
                            Dim obj As New clsUnicodeConvert
                            ' Unicode messages are stored as hex and turned back into text here.
                            ' This is the reverse of the conversion in btnSave_Click.
                            txtMessage.Text = obj.HexcodeToUnicode(.message)
                        Case 2 'ctBinaries
                            txtMessage.Text = .message
                        Case Else
                    End Select
                    chkDirectDisplay.Checked = .directdisplay
                    txtReceivers.Text = .receiverno
                    ' The date picker gets year, month and day only. The time picker reuses the
                    ' same date with the stored hour and minute, and seconds are set to 0.
                    dtpDate.Value = New Date(.myYear, .myMonth, .myDay)
                    dtpTime.Value = New Date(.myYear, .myMonth, .myDay, .myHour, .myMinute, 0)
                Else
                End If
                .Dispose()
            End With
            myTasks = Nothing
            m_TaskId = taskId

            ' Runs after the fields are filled so the pickers and counters match the loaded row.
            refreshEventDetails()
            refreshSMSCount()
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub
#End Region

#Region " Form Control Events "
    Private Sub frmAddTask_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitControl()
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Validates the input, then either positions tableTasks on the existing row (Edit) or starts
    ''' from a fresh object (Add), copies every control into its fields, and calls AddNew or Update.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            If Not IsValidInput() Then Exit Sub 'Handles invalid user input
            Dim myTasks As tableTasks
            myTasks = New tableTasks(frmMain.dbConn)
            Dim bError As Boolean = False
            ' Searching first makes Update act on the row loaded into m_TaskId. If the search
            ' fails, the object's error message is shown and nothing is written.
            If Mode = enum_Mode.Edit Then
                With myTasks
                    If Not (.searchById(m_TaskId, "=") And .MoveFirst) Then
                        '-------------------- SEARCH SUP FAILED --------------------
                        MessageBox.Show(.ErrMessage, _
                                        "SMS Express", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Error)
                        .Dispose() : myTasks = Nothing
                        Exit Sub
                    Else
                    End If
                End With
            Else
            End If

            With myTasks
                .myDay = dtpDate.Value.Day
                .myHour = dtpTime.Value.Hour
                .myMinute = dtpTime.Value.Minute
                .myMonth = dtpDate.Value.Month
                ' DayOfWeek comes from the date picker, which is what a weekly task shows. Day,
                ' month and year are also stored for every category.
                .myWeekDay = dtpDate.Value.DayOfWeek
                .myYear = dtpDate.Value.Year
                .Note = txtNote.Text.Trim
                If chkDirectDisplay.Checked = True Then .directdisplay = 1 Else .directdisplay = 0
                .contentType = cboContentType.SelectedIndex
                Select Case cboContentType.SelectedIndex
                    Case 0 '---- -> ctNormalText
                        .message = txtMessage.Text.Trim
                    Case 1 '---- -> ctUnicode
                        ' The Unicode text is converted to hex with .message as the second
                        ' argument. This matches the hex decoding in LoadTasks.
                        Call cvUnicode2Hexcode(txtMessage.Text.Trim, .message)
                    Case 2 '---- -> ctBinaries
                        .message = txtMessage.Text.Trim
                End Select
                .receiverno = txtReceivers.Text.Trim
                .taskCategory = cboTaskCategory.SelectedIndex
                If Mode = enum_Mode.Add Then
                    If Not .AddNew() Then
                        bError = True
                        MessageBox.Show(.ErrMessage, _
                                        "SMS Express", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Error)
                    Else
                    End If
                Else
                    If Not .Update() Then
                        bError = True
                        MessageBox.Show(.ErrMessage, _
                                        "SMS Express", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Error)
                    Else
                    End If
                End If
                .Dispose()
            End With
            myTasks = Nothing
            ' The form stays open on a failed write so the user can correct the input and retry.
            If Not bError Then
                If Mode = enum_Mode.Add Then
                    If MessageBox.Show("Task added into database successfully." & vbCrLf & _
                                       "Do you want to add another tasks?", _
                                       "SMS Express", _
                                       MessageBoxButtons.YesNo, _
                                       MessageBoxIcon.Question) = DialogResult.Yes Then
                        ' Answering Yes keeps the form open for another entry. Setting
                        ' DialogResult instead closes the form when it is shown modally and
                        ' reports OK to the caller.
                        ClearForm()
                    Else
                        Me.DialogResult = DialogResult.OK
                    End If
                Else
                    Me.DialogResult = DialogResult.OK
                End If
            Else
            End If
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the contact search modally and passes it the receivers textbox so it can write the
    ''' chosen numbers into it directly.
    ''' </summary>
    Private Sub btnTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTo.Click
        Try
            Dim mySearchContact As frmSearchContact
            mySearchContact = New frmSearchContact
            With mySearchContact
                .txt = txtReceivers
                .frmMain = frmMain
                .ShowDialog(Me)
                .Dispose()
            End With
            mySearchContact = Nothing
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub
    Private Sub cboEventCategory_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTaskCategory.SelectedIndexChanged
        refreshEventDetails()
    End Sub
    ''' <summary>
    ''' Binary content cannot use direct display, so the checkbox is disabled. It is not unchecked,
    ''' and its state is still saved.
    ''' </summary>
    Private Sub cboContentType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboContentType.SelectedIndexChanged
        If cboContentType.SelectedIndex = 2 Then 'ctBinaries
            chkDirectDisplay.Enabled = False
        Else
            chkDirectDisplay.Enabled = True
        End If
        refreshSMSCount()
    End Sub
    ''' <summary>
    ''' Recounts after the key's character has landed, which KeyDown cannot see.
    ''' </summary>
    Private Sub txtMessage_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMessage.KeyUp
        refreshSMSCount()
    End Sub
    ''' <summary>
    ''' Decides which keys trigger an abbreviation attempt. Letters never do, since the word is
    ''' still being typed.
    ''' </summary>
    Private Sub txtMessage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMessage.KeyDown
        Try
            If m_EnableAbbreviation Then
                Select Case e.KeyCode
                    Case Asc("A") To Asc("Z")
                        'do nothing when input is letter
                    Case Keys.D0 To Keys.D9
                        ' Digit keys trigger it only with Shift held. A plain digit is treated as
                        ' part of the word.
                        If e.Shift Then execAbbreviation()
                    ' Editing, navigation and modifier keys leave the text alone. Any other key,
                    ' such as space, Enter or punctuation, runs execAbbreviation.
                    Case Keys.Delete, Keys.Back, Keys.End, Keys.Home, Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.ShiftKey, Keys.ControlKey
                        'function key that no need to execute abbreviation
                    Case Else
                        execAbbreviation()
                End Select
            Else
            End If
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub
#End Region

End Class
