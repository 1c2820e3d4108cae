' Sends queued outbox records to a GSM handset and keeps the message folders, the database and the
' list views in step with the outcome. sendRecordToGSMDevice splits a record's text into parts,
' sends them over either a PDU path (Bluetooth/DLR3) or the MFB* calls (IrDA/FBUS), and retries
' each part. It then logs successes and counts consecutive failures. It also moves, fails or
' deletes the record and patches lstOutbox to match. The remaining routines run receiving, move,
' restore or delete selected rows with a single UPDATE, export them to XML, and prompt for input;
' all of them share dbConn and the m_ flags.
Imports System.Threading
Imports System.Data.OleDb
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Configuration

Partial Public Class frmSMSExpress
    Inherits System.Windows.Forms.Form

    ' Declare variables

    ' SMS will be send in ASCII or UNICODE depending on the requested content type
    Private Sub sendRecordToGSMDevice(ByRef MT As tableGSMOutbox, ByVal gsmDevice As clsNokia7110)
        ' Every branch below leaves g_GSMStatus holding the result of the last attempt on the last
        ' part it tried. Everything after the outer Select Case relies on that value: the log, the
        ' fail counter, the folder change and the list refresh.
        Dim g_GSMStatus As clsNokia7110.enum_GSMStatus
        Dim iTotalSMS As Integer
        ' Copied to MT.msgIdx on success. Only the Bluetooth/DLR3 path hands it to
        ' sendSMSInPDUMode, so on IrDA/FBUS it stays 0.
        Dim lSMSMessageIdx As Long
        ' Retry counter shared by every send loop in this method; it is reset before each part.
        Dim i As Integer

        Select Case gsmDevice.ConnectionType
            Case tableCOMPort.enum_ConnectionType.Bluetooth, tableCOMPort.enum_ConnectionType.DLR3
                Dim sms As New GSM.CSMSProtocol
                Dim SMSText As String
                Dim SMSMsg As String
                With sms
                    .SetMT(MT.receiverno) ' MT = mobile terminated, the mobile number that we want to send the SMS
                    ' The two protocol octets come from the record's content type row, so each
                    ' content type supplies its own PDU header values.
                    .Octet1 = CByte(MT.LinkToContentType.octet1)
                    .Octet12 = CByte(MT.LinkToContentType.octet12)

                    ' S = Service centre telephone number
                    .SetSMSC(gsmDevice.SMSC)

                    ' The four 7-bit variants are split into 108-character parts with the trailer
                    ' appended. Every other content id falls to the 8-bit branch.
                    Select Case MT.content_id
                        Case tableGSMOutbox.enum_content_type._7Bit, tableGSMOutbox.enum_content_type._7Bit_Flash, tableGSMOutbox.enum_content_type._7Bit_Flash_Report, tableGSMOutbox.enum_content_type._7Bit_Report
                            SMSText = MT.userdata
                            ' get total partial SMS
                            Dim SMSTextLen As Integer
                            Dim SMSPartialCnt As Integer
                            SMSTextLen = Len(SMSText)
                            ' Max SMS len = 160 septets - 52 (the demo trailer added to every part) = 108
                            If SMSTextLen Mod 108 = 0 Then
                                ' Example: 216 chars gives 216 Mod 108 = 0, so 2 parts. 250 chars
                                ' gives 250 \ 108 + 1 = 3 parts of 108, 108 and 34. Empty text
                                ' counts 0 here, yet the loop below still sends one part that
                                ' holds only the trailer.
                                SMSPartialCnt = SMSTextLen / 108
                            Else
                                SMSPartialCnt = SMSTextLen \ 108 + 1
                            End If

                            iTotalSMS = SMSPartialCnt
                            Dim cnt1 As Integer
                            cnt1 = 0
                            ' Consumes SMSText from the front, one part per pass. It stops after
                            ' the last piece, or after the first part whose retries all fail, so
                            ' later parts are then never sent.
                            Do
                                cnt1 = cnt1 + 1

                                ' Each part is at most 108 chars of user text, so with the demo
                                ' trailer it fits in one SMS of 160 septets.
                                If Len(SMSText) > 108 Then
                                    .SetTPUserData(SMSText.Substring(0, 108) & " - SMS Express v2.2 (Demo) by www.textvendor.example")
                                    SMSText = SMSText.Substring(108)
                                Else
                                    .SetTPUserData(SMSText & " - SMS Express v2.2 (Demo) by www.textvendor.example")
                                    SMSText = ""
                                End If
                                ' The PDU must be rebuilt after each SetTPUserData because the
                                ' user data has changed.
                                SMSMsg = .Get7BitSMSMessage
                                i = 0
                                ' With i starting at 0, a failing part is tried m_ResendAttempt
                                ' times. For example, 3 gives failures at i = 1, 2 and 3, then the
                                ' loop gives up. A value of 0 or less allows a single attempt.
                                Do
                                    ' Send
                                    g_GSMStatus = sendSMSInPDUMode(gsmDevice, SMSMsg, lSMSMessageIdx)

                                    If SMSText.Length > 0 Then
                                        ' Pauses only while more parts remain, using the SendDelay
                                        ' app setting converted implicitly to milliseconds. The
                                        ' pause follows every attempt, failed retries included, so
                                        ' a retried part waits once per try.
                                        Thread.Sleep(ConfigurationSettings.AppSettings("SendDelay"))
                                    End If

                                    If g_GSMStatus <> clsNokia7110.enum_GSMStatus.ERR_OK Then
                                        i += 1
                                    End If

                                    ' Resend attempt reached?
                                    If g_GSMStatus = clsNokia7110.enum_GSMStatus.ERR_OK Or i >= m_ResendAttempt Then
                                        Exit Do
                                    End If
                                Loop

                                ' Stops when all text is consumed; a part that still failed after
                                ' its retries also ends the loop.
                                If SMSText.Length = 0 Then
                                    Exit Do
                                ElseIf g_GSMStatus <> clsNokia7110.enum_GSMStatus.ERR_OK Then
                                    Exit Do
                                End If
                            Loop
                        ' The 8-bit branch cuts the text into 280-character chunks, adds no
                        ' trailer and builds each one with Get8BitSMSMessage.
                        Case Else
                            SMSText = MT.userdata
                            ' get total partial SMS
                            Dim SMSTextLen2 As Integer
                            Dim SMSPartialCnt2 As Integer
                            SMSTextLen2 = Len(SMSText)
                            ' Max SMS len (Exclude the UDH octets) = 280
                            If SMSTextLen2 Mod 280 = 0 Then
                                ' Example: 280 chars gives 1 part; 281 chars gives 281 \ 280 + 1 =
                                ' 2 parts, which is refused just below.
                                SMSPartialCnt2 = SMSTextLen2 / 280
                            Else
                                SMSPartialCnt2 = SMSTextLen2 \ 280 + 1
                            End If

                            iTotalSMS = SMSPartialCnt2
                            Dim cnt2 As Integer
                            cnt2 = 0

                            ' Note: For Demo version, must send within 1 SMS
                            If iTotalSMS >= 2 Then
                                ' A message needing two or more parts is rejected before anything
                                ' is sent. ERR_ERROR routes the record down the failure path. Exit
                                ' Select leaves only the content-type Select.
                                MessageBox.Show("Sorry, only one SMS is allow for sending 8 bits data/unicode in demo version.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                g_GSMStatus = clsNokia7110.enum_GSMStatus.ERR_ERROR

                                Exit Select
                            End If

                            ' Only single-part text reaches this loop, so it makes one pass.
                            Do
                                cnt2 = cnt2 + 1

                                If Len(SMSText) > 280 Then
                                    .SetTPUserData(SMSText.Substring(0, 280))
                                    SMSText = SMSText.Substring(280)
                                Else
                                    .SetTPUserData(SMSText)
                                    SMSText = ""
                                End If
                                SMSMsg = .Get8BitSMSMessage
                                i = 0
                                Do
                                    ' Send
                                    g_GSMStatus = sendSMSInPDUMode(gsmDevice, SMSMsg, lSMSMessageIdx)

                                    If SMSText.Length > 0 Then
                                        Thread.Sleep(ConfigurationSettings.AppSettings("SendDelay"))
                                    End If

                                    If g_GSMStatus <> clsNokia7110.enum_GSMStatus.ERR_OK Then
                                        i += 1
                                    End If

                                    ' Resend attempt reached?
                                    If g_GSMStatus = clsNokia7110.enum_GSMStatus.ERR_OK Or i >= m_ResendAttempt Then
                                        Exit Do
                                    End If
                                Loop

                                If SMSText.Length = 0 Then
                                    Exit Do
                                ElseIf g_GSMStatus <> clsNokia7110.enum_GSMStatus.ERR_OK Then
                                    Exit Do
                                End If
                            Loop
                    End Select
                End With
            ' The IrDA/FBUS calls take only the receiver, the text and, for the first two, the
            ' content id. gsmDevice is not passed to them.
            Case tableCOMPort.enum_ConnectionType.IrDA, tableCOMPort.enum_ConnectionType.FBUS
                Select Case MT.content_id
                    Case tableGSMOutbox.enum_content_type._7Bit, tableGSMOutbox.enum_content_type._7Bit_Flash, tableGSMOutbox.enum_content_type._7Bit_Flash_Report, tableGSMOutbox.enum_content_type._7Bit_Report
                        Dim message As String
                        Dim SMSText As String

                        SMSText = MT.userdata
                        ' get total partial SMS
                        Dim SMSTextLen As Integer
                        Dim SMSPartialCnt As Integer
                        SMSTextLen = Len(SMSText)
                        ' Max SMS len = 160 septets - 52 (the demo trailer added to every part) = 108
                        If SMSTextLen Mod 108 = 0 Then
                            SMSPartialCnt = SMSTextLen / 108
                        Else
                            SMSPartialCnt = SMSTextLen \ 108 + 1
                        End If

                        iTotalSMS = SMSPartialCnt
                        Dim cnt1 As Integer
                        cnt1 = 0
                        Do
                            cnt1 = cnt1 + 1

                            If Len(SMSText) > 108 Then
                                ' Same 108-character cut and trailer as the PDU path, but the
                                ' result is sent as plain text rather than a PDU.
                                message = SMSText.Substring(0, 108) & " - SMS Express v2.2 (Demo) by www.textvendor.example"
                                SMSText = SMSText.Substring(108)
                            Else
                                message = SMSText & " - SMS Express v2.2 (Demo) by www.textvendor.example"
                                SMSText = ""
                            End If

                            ' Starting at -1 gives one more attempt than the PDU path. With
                            ' m_ResendAttempt = 3, four failures (i = 0, 1, 2, 3) happen before it
                            ' gives up.
                            i = -1
                            Do
                                g_GSMStatus = MFBSendText(MT.receiverno, message, MT.content_id)

                                If SMSText.Length > 0 Then
                                    Thread.Sleep(ConfigurationSettings.AppSettings("SendDelay"))
                                End If

                                If g_GSMStatus <> clsNokia7110.enum_GSMStatus.ERR_OK Then
                                    i += 1
                                End If

                                ' Resend attempt reached?
                                If g_GSMStatus = clsNokia7110.enum_GSMStatus.ERR_OK Or i >= m_ResendAttempt Then
                                    Exit Do
                                End If
                            Loop

                            If SMSText.Length = 0 Then
                                Exit Do
                            ElseIf g_GSMStatus <> clsNokia7110.enum_GSMStatus.ERR_OK Then
                                Exit Do
                            End If
                        Loop
                    Case tableGSMOutbox.enum_content_type._Unicode, tableGSMOutbox.enum_content_type._Unicode_Flash, tableGSMOutbox.enum_content_type._Unicode_Report, tableGSMOutbox.enum_content_type._Unicode_Flash_Report
                        Dim message As String
                        Dim SMSText As String

                        SMSText = MT.userdata
                        ' get total partial SMS
                        Dim SMSTextLen2 As Integer
                        Dim SMSPartialCnt2 As Integer
                        SMSTextLen2 = Len(SMSText)
                        ' The part count uses a 280 limit, so text of up to 280 characters passes
                        ' the single-part check.
                        If SMSTextLen2 Mod 280 = 0 Then
                            SMSPartialCnt2 = SMSTextLen2 / 280
                        Else
                            SMSPartialCnt2 = SMSTextLen2 \ 280 + 1
                        End If

                        iTotalSMS = SMSPartialCnt2
                        Dim cnt2 As Integer
                        cnt2 = 0

                        ' Note: For Demo version, must send
                        If iTotalSMS >= 2 Then
                            MessageBox.Show("Sorry, only one SMS is allow for sending 8 bits data/unicode in demo version.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            g_GSMStatus = clsNokia7110.enum_GSMStatus.ERR_ERROR

                            Exit Select
                        End If

                        ' Each pass sends at most 104 characters. Example: 250 chars counts as 1
                        ' part above, then goes out here as 104, 104 and 42.
                        Do
                            cnt2 = cnt2 + 1

                            If Len(SMSText) > 104 Then
                                message = SMSText.Substring(0, 104)
                                SMSText = SMSText.Substring(104)
                            Else
                                message = SMSText
                                SMSText = ""
                            End If

                            ' Same extra attempt as the 7-bit IrDA/FBUS loop.
                            i = -1
                            Do
                                g_GSMStatus = MFBSendUnicode(MT.receiverno, message, MT.content_id)

                                If SMSText.Length > 0 Then
                                    Thread.Sleep(ConfigurationSettings.AppSettings("SendDelay"))
                                End If

                                If g_GSMStatus <> clsNokia7110.enum_GSMStatus.ERR_OK Then
                                    i += 1
                                End If

                                ' Resend attempt reached?
                                If g_GSMStatus = clsNokia7110.enum_GSMStatus.ERR_OK Or i >= m_ResendAttempt Then
                                    Exit Do
                                End If
                            Loop

                            If SMSText.Length = 0 Then
                                Exit Do
                            ElseIf g_GSMStatus <> clsNokia7110.enum_GSMStatus.ERR_OK Then
                                Exit Do
                            End If
                        Loop
                    ' Any other content id goes to MFBSendHex in 280-character chunks. No content
                    ' id is passed and there is no delay between parts.
                    Case Else
                        Dim message As String
                        Dim SMSText As String

                        SMSText = MT.userdata
                        ' get total partial SMS
                        Dim SMSTextLen2 As Integer
                        Dim SMSPartialCnt2 As Integer
                        SMSTextLen2 = Len(SMSText)
                        If SMSTextLen2 Mod 280 = 0 Then
                            SMSPartialCnt2 = SMSTextLen2 / 280
                        Else
                            SMSPartialCnt2 = SMSTextLen2 \ 280 + 1
                        End If

                        iTotalSMS = SMSPartialCnt2
                        Dim cnt2 As Integer
                        cnt2 = 0

                        ' Note: For Demo version, must send
                        If iTotalSMS >= 2 Then
                            MessageBox.Show("Sorry, only one SMS is allow for sending 8 bits data/unicode in demo version.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            g_GSMStatus = clsNokia7110.enum_GSMStatus.ERR_ERROR

                            Exit Select
                        End If

                        Do
                            cnt2 = cnt2 + 1

                            If Len(SMSText) > 280 Then
                                message = SMSText.Substring(0, 280)
                                SMSText = SMSText.Substring(280)
                            Else
                                message = SMSText
                                SMSText = ""
                            End If

                            ' Starts at 0, so this path allows the same number of attempts as the
                            ' PDU path.
                            i = 0
                            Do
                                g_GSMStatus = MFBSendHex(MT.receiverno, message)

                                If g_GSMStatus <> clsNokia7110.enum_GSMStatus.ERR_OK Then
                                    i += 1
                                End If

                                ' Resend attempt reached?
                                If g_GSMStatus = clsNokia7110.enum_GSMStatus.ERR_OK Or i >= m_ResendAttempt Then
                                    Exit Do
                                End If
                            Loop

                            If SMSText.Length = 0 Then
                                Exit Do
                            ElseIf g_GSMStatus <> clsNokia7110.enum_GSMStatus.ERR_OK Then
                                Exit Do
                            End If
                        Loop
                End Select
        End Select

        ' Only successes are logged. Today's date is stored as separate day, month and year
        ' fields. Totalsms is the computed part count, which is 0 for empty 7-bit text even though
        ' one part went out.
        If g_GSMStatus = clsNokia7110.enum_GSMStatus.ERR_OK Then
            ' Send success, add to SMS log table
            With New tableSMSLog(dbConn)
                .day = DateTime.Today.Day
                .month = DateTime.Today.Month
                .year = DateTime.Today.Year
                .receiverno = MT.receiverno
                .status = g_GSMStatus
                .Totalsms = iTotalSMS
                .userdata = MT.userdata
                .AddNew()
            End With
        End If

        If g_GSMStatus = clsNokia7110.enum_GSMStatus.ERR_OK Then ' Success
            ' A success clears the run of consecutive failures, so m_FailCount only counts
            ' failures in a row across records.
            m_FailCount = 0
            MT.msgIdx = lSMSMessageIdx ' Update message index id (for Nokia 2000i - call received)

            ' The record moves to SentItems with a sent time only when ShiftToSent is set.
            ' Otherwise the successful record is deleted further down.
            If ShiftToSent Then
                MT.Status_id = tableGSMOutbox.enum_status.Unread
                MT.folder = tableGSMOutbox.enum_Folder.SentItems
                MT.sentTime = Now
            End If
        Else ' Failed
            ' The failure balloon appears when folder 2 is not the current view or the window is
            ' minimized.
            If m_CurrentFolder <> 2L Or Me.WindowState = FormWindowState.Minimized Then
                showFailedNotifyIcon(MT.receiverno)
            End If

            ' Example: with FailSMSMet = 5, the fifth failure in a row triggers the reset and the
            ' alert. The counter restarts, so the next alert needs five more failures.
            m_FailCount = m_FailCount + 1
            ' Exceed maximum number to consider it as error?
            If m_FailCount >= FailSMSMet Then
                ' The count is copied before the reset so the alert text can report it.
                Dim failCount As Integer = m_FailCount
                m_FailCount = 0

                ' Try to reset GSM device
                If RestartPC Then
                    ResetGSMDevice()
                End If

                ' The alert is only queued as a pending outbox row through sendMessage, with the
                ' device's SIM number as sender. It is not sent from here.
                If FailReceiver.Trim <> "" Then
                    ' Get handset's mobile number
                    sendMessage(FailReceiver, "There are SMSs sending failed continuously for " & failCount & " times", gsmDevice.simCardNo)
                End If
            End If

            ' A failed record keeps its folder and is marked Failed_Unread.
            MT.Status_id = tableGSMOutbox.enum_status.Failed_Unread
        End If

        ' Update status into DB if needed
        If (ShiftToSent Or g_GSMStatus <> clsNokia7110.enum_GSMStatus.ERR_OK) Then
            ' The row is written back when it moved to Sent Items or failed. A success without
            ' ShiftToSent takes the Delete branch instead.
            If MT.Update Then
                ' Only the list currently showing the record is refreshed; folders 2 and 3 are
                ' drawn in lstOutbox.
                Select Case m_CurrentFolder
                    Case 2L
                        Dim l_item As ListViewItem

                        For Each l_item In lstOutbox.Items
                            ' Each item's Tag holds the record Id. On failure the item stays and
                            ' its icon is redrawn. After a move to Sent Items it is removed from
                            ' this list.
                            If l_item.Tag = MT.Id Then
                                ' Send success
                                If MT.Status_id = tableGSMOutbox.enum_status.Failed_Unread Then
                                    ' Change back current status image
                                    showFontIcon(l_item, tableGSMOutbox.enum_Folder.Outbox, tableGSMOutbox.enum_status.Failed_Unread)

                                    Exit Select
                                ElseIf MT.Status_id = tableGSMOutbox.enum_status.Unread And MT.folder = tableGSMOutbox.enum_Folder.SentItems Then
                                    l_item.Remove()

                                    Exit Select
                                Else
                                    Exit For
                                End If
                            End If
                        Next
                    Case 3L
                        ' Current folder = Sent Items
                        ' Add this new item to Sent Items folder if is successful
                        If MT.folder = tableGSMOutbox.enum_Folder.SentItems Then NewItemToListOutbox(CStr(MT.Id), MT.receiverno, MT.userdata, MT.sender, MT.sentTime, MT.Status_id, MT.content_id)
                End Select
            Else
                MessageBox.Show(MT.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Else
            ' With ShiftToSent off, a sent record is removed from the table. When folder 2 is
            ' shown, its list row goes too.
            If MT.Delete() Then
                If (m_CurrentFolder = 2L Or m_CurrentFolder = 3L) Then
                    Select Case m_CurrentFolder
                        Case 2L
                            Dim l_item As ListViewItem
                            For Each l_item In lstOutbox.Items
                                If l_item.Tag = MT.Id Then
                                    l_item.Remove()

                                    Exit For
                                End If
                            Next
                        Case 3L
                            ' Current folder = Sent Items
                            ' Only a record in Sent Items is listed, and this one has been deleted
                            If MT.folder = tableGSMOutbox.enum_Folder.SentItems Then NewItemToListOutbox(CStr(MT.Id), MT.receiverno, MT.userdata, MT.sender, MT.sentTime, MT.Status_id, MT.content_id)
                    End Select
                End If
            Else
                MessageBox.Show(MT.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
        ' The outbox status display is refreshed after every record, whatever the outcome.
        showOutboxStatus()
    End Sub

    ''' <summary>
    ''' Queues a 7-bit message as a Pending_Unread Outbox row stamped with the current time; nothing
    ''' is sent to a device here. An insert error is shown in a box, and the table object is
    ''' disposed either way.
    ''' </summary>
    Private Sub sendMessage(ByVal receiver As String, ByVal msg As String, ByVal sender As String)
        ' Send message
        With New tableGSMOutbox(dbConn)
            .content_id = tableGSMOutbox.enum_content_type._7Bit
            .folder = tableGSMOutbox.enum_Folder.Outbox
            .receiverno = receiver
            .sender = sender
            .sentTime = Now
            .Status_id = tableGSMOutbox.enum_status.Pending_Unread
            .userdata = msg
            If Not .AddNew() Then
                MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            .Dispose()
        End With
    End Sub

    Private Sub receiveSMS()
        ' The flags keep receiving from overlapping a send or another receive that is still
        ' running.
        If m_IsReceivingSMS Or m_IsSendingSMS Then
            Exit Sub
        End If

        m_IsReceivingSMS = True

        Dim arr As ArrayList = getGSMDevices()
        Dim tmpGSMDevice As clsNokia7110

        ' Each device is read only while the engine is running. Every read restarts the
        ' m_SecondsToNextCheck countdown from m_CheckSMSInterval. Devices are released after the
        ' loop whether or not any were read.
        For Each tmpGSMDevice In arr
            If m_IsEngineRunning Then
                showStatus2("Receiving SMS ...")
                readAllGSMMessage(tmpGSMDevice, tmpGSMDevice.simCardNo)
                m_SecondsToNextCheck = m_CheckSMSInterval

                showStatus2("")
            End If
        Next

        releaseGSMDevice()

        m_IsReceivingSMS = False

        ' reset folder text
        resetFolderText()
    End Sub

    ''' <summary>
    ''' DeletedItems sets the deleted flag and leaves the folder alone. Any other view value is
    ''' stored directly as the folder number. The function returns False only when Update fails, so
    ''' an Id that is not found still returns True.
    ''' </summary>
    Private Function setFolder(ByVal lstItem As ListViewItem, ByVal folder As enum_FormView) As Boolean
        With New tableGSMOutbox(dbConn)
            If .searchById(lstItem.Tag, "=") And .MoveFirst() Then
                Select Case folder
                    Case enum_FormView.DeletedItems
                        .deleted = 1
                    Case Else
                        .folder = folder
                End Select

                If Not .Update Then
                    .Dispose()

                    Return False
                End If
            End If
            .Dispose()
        End With

        Return True
    End Function

    Private Function getItemCurrentStatus(ByVal lstItem As ListViewItem) As tableGSMOutbox.enum_status
        ' Get current status of the list item
        With New tableGSMOutbox(dbConn)
            If .searchById(lstItem.Tag, "=") And .MoveFirst() Then
                getItemCurrentStatus = .Status_id
            Else
                ' A record that cannot be found is reported as Failed_Unread.
                getItemCurrentStatus = tableGSMOutbox.enum_status.Failed_Unread
            End If
            .Dispose()
        End With
    End Function

    ''' <summary>
    ''' Removes the selected items from the list and builds one UPDATE over their Tag Ids. Example:
    ''' Tags 7 and 9 moved to folder 3 give "UPDATE GSMOutbox set folder = 3 WHERE Id IN (7,9)".
    ''' fromFolder 1 and any unlisted value use lstInbox; 2 and 3 use lstOutbox.
    ''' </summary>
    Private Sub moveSelectedItems(ByVal fromFolder As Long, ByVal toFolder As Long)
        Dim SQL As String
        Dim strList As String
        Dim errMsg As String

        Dim lst As myListView

        Dim lstItem As ListViewItem

        Select Case fromFolder
            Case 1L
                lst = lstInbox
            Case 2L, 3L
                lst = lstOutbox
            Case 4L
                lst = lstInbox
                ' Restoring out of folder 4 sets the target folder and clears the deleted flag in
                ' the same statement, then returns early.
                SQL = "UPDATE GSMOutbox set folder = " & toFolder & ", deleted = 0 WHERE Id IN ("
                lst.BeginUpdate()
                For Each lstItem In lst.SelectedItems
                    If strList = "" Then
                        strList = lstItem.Tag
                    Else
                        strList &= "," & lstItem.Tag
                    End If
                    ' Items leave the list before the SQL runs, so a failed update shows an error
                    ' but does not put them back.
                    lstItem.Remove()
                Next
                lst.EndUpdate()
                SQL &= strList & ")"
                If Not modDBFunction.ExecSQL(SQL, dbConn, errMsg, Nothing) Then
                    MessageBox.Show(errMsg, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                Exit Sub
            Case Else
                lst = lstInbox
        End Select

        If toFolder = 4L Then
            ' Moving to folder 4 only sets the deleted flag and keeps the stored folder, so the
            ' case above can later give it a folder again.
            SQL = "UPDATE GSMOutbox set deleted = 1 WHERE Id IN ("
        Else
            SQL = "UPDATE GSMOutbox set folder = " & toFolder & " WHERE Id IN ("
        End If
        lst.BeginUpdate()
        For Each lstItem In lst.SelectedItems
            If strList = "" Then
                strList = lstItem.Tag
            Else
                strList &= "," & lstItem.Tag
            End If
            lstItem.Remove()
        Next
        lst.EndUpdate()
        SQL &= strList & ")"
        If Not modDBFunction.ExecSQL(SQL, dbConn, errMsg, Nothing) Then
            MessageBox.Show(errMsg, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Returns the sender of the record with this Id, or Nothing when no row matches.
    ''' </summary>
    Private Function getReplyMobileNumber(ByVal msgId As Long) As String
        ' get received mobile number
        With New tableGSMOutbox(dbConn)
            If .searchById(msgId, "=") And .MoveFirst() Then
                getReplyMobileNumber = .sender
            End If
            .Dispose()
        End With
    End Function

    ''' <summary>
    ''' Returns the text between the first "(" and the first ")". For example, "Ann (0123456)" gives
    ''' Mid from 6 for 13 - 5 - 1 = 7 characters, which is "0123456". Input with no "(" comes back
    ''' unchanged.
    ''' </summary>
    Private Function getReplyMobileNumber2(ByVal inputString As String) As String
        ' get replied mobile number
        Dim iOpenParen As Integer
        Dim iCloseParen As Integer

        iOpenParen = InStr(inputString, "(", CompareMethod.Text)
        If iOpenParen > 0 Then
            iCloseParen = InStr(inputString, ")", CompareMethod.Text)
            getReplyMobileNumber2 = Mid(inputString, iOpenParen + 1, iCloseParen - iOpenParen - 1)
        Else
            getReplyMobileNumber2 = inputString
        End If
    End Function

    Private Sub IncomingSMS(ByVal gsmDevice As clsNokia7110, ByVal ReceivedData As String, ByVal ReceiverNo As String)
        Dim incomingSMSCheckDelay As Long
        Dim strDelaySetting As String

        ' Waits IncomingSMSCheckDelay milliseconds before a receive. The wait falls back to 200
        ' when the setting is blank or not numeric, and it blocks the calling thread.
        strDelaySetting = ConfigurationSettings.AppSettings("IncomingSMSCheckDelay")

        If Trim(strDelaySetting) = "" Then
            incomingSMSCheckDelay = 200
        ElseIf IsNumeric(Trim(strDelaySetting)) Then
            incomingSMSCheckDelay = Long.Parse(strDelaySetting)
        Else
            incomingSMSCheckDelay = 200
        End If

        Thread.Sleep(incomingSMSCheckDelay)

        ' Start receiving SMS
        m_IsIncomingSMS = True
        ' m_IsIncomingSMS is set before StartReceiveSMS is called, so that routine sees the flag
        ' already raised.
        StartReceiveSMS()
    End Sub

    Private Sub exportSelectedItems()
        Dim exportFileName As String
        Dim lst As ListView
        Dim lstItem As ListViewItem
        Dim errFound As Boolean
        Dim idList As String
        Dim session As tableGSMOutbox
        Dim ex As Exception

        ' Folders 1 and 4 are shown in lstInbox and folders 2 and 3 in lstOutbox, matching
        ' moveSelectedItems.
        Select Case m_CurrentFolder
            Case 4L, 1L
                lst = lstInbox
            Case 2L, 3L
                lst = lstOutbox
            Case Else
                lst = lstInbox
        End Select

        If lst.SelectedItems.Count <= 0 Then
            MessageBox.Show("Please select items for export.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' Get export file name
        If getSaveFilename(exportFileName, "XML file|*.xml") Then
            For Each lstItem In lst.SelectedItems
                If idList = "" Then
                    idList = lstItem.Tag
                Else
                    idList &= "," & lstItem.Tag
                End If
            Next

            ' Export
            session = New tableGSMOutbox(dbConn)

            With session
                ' The selected Ids, joined as for example "3,8,12", filter SelectAll. The whole
                ' dataset it loaded is then written with WriteXml.
                If .SelectAll("WHERE Id in (" & idList & ")") And .MoveFirst() Then
                    Try
                        .ds.WriteXml(exportFileName)
                    Catch ex
                        errFound = True

                        MessageBox.Show(ex.Message, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                End If
                .Dispose()
            End With

            ' errFound is set only by an exception from WriteXml.
            If Not errFound Then
                MessageBox.Show("XML file exported successfully.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the modal input box and returns its DialogResult. The textbox text is copied to
    ''' inputString whichever button closed the box, then the form is disposed.
    ''' </summary>
    Private Function getInputString(ByRef inputString As String, ByVal strTitle As String, ByVal strQuestion As String, Optional ByVal strDefault As String = "") As DialogResult
        Dim frmDialog As myInputBox

        frmDialog = New myInputBox
        With frmDialog
            .Text = strTitle
            .txtAnswer.Text = strDefault
            .lblQuestion.Text = strQuestion
            getInputString = .ShowDialog(Me)
            inputString = .txtAnswer.Text
            .Dispose()
        End With
    End Function
End Class
