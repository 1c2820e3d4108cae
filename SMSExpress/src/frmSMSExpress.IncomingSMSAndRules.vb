Imports System.IO
Imports System.Data.OleDb
Partial Public Class frmSMSExpress
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Counts the outbox rows flagged as deleted and sets the recycle node's icon to index 23 when
    ''' the count is "0", otherwise to index 24; if the query fails, the icon is left as it was.
    ''' </summary>
    Private Sub refreshRecycleBinImage()
        Dim totalItems As String
        If getSingleValueBySQL("SELECT COUNT(Id) as Total FROM GSMOutbox WHERE deleted = 1", "GSMOutbox", "Total", totalItems, dbConn, Nothing, Nothing) = True Then
            If totalItems = "0" Then
                m_RecycleNode.ImageIndex = 23
            Else
                m_RecycleNode.ImageIndex = 24
            End If
            ' The selected image is copied from the normal image, so the icon stays the same when
            ' the node is clicked.
            m_RecycleNode.SelectedImageIndex = m_RecycleNode.ImageIndex
        End If
    End Sub

    ''' <summary>
    ''' Sets the secondary status label. DoEvents lets the label repaint at once, even when this is
    ''' called from a long synchronous loop on the UI thread.
    ''' </summary>
    Private Sub showStatus2(ByVal msg As String)
        Status2.Text = msg
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Same as showStatus2 but for the main status label; the leading space keeps the text off the
    ''' label's edge.
    ''' </summary>
    Private Sub showStatus(ByVal msg As String)
        Status.Text = " " & msg

        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Sets a list item's icon from its folder and status. In the Outbox the unread and read
    ''' variants of Sending share index 30, and those of Failed share index 2, so only Pending shows
    ''' the read state. A status not listed leaves the icon unchanged.
    ''' </summary>
    Private Sub showFontIcon(ByRef lstItem As ListViewItem, ByVal folder As tableGSMOutbox.enum_Folder, ByVal itemStatus As tableGSMOutbox.enum_status)
        Select Case folder
            Case tableGSMOutbox.enum_Folder.Outbox
                Select Case itemStatus
                    Case tableGSMOutbox.enum_status.Pending_Unread
                        lstItem.ImageIndex = 0
                    Case tableGSMOutbox.enum_status.Pending_Read
                        lstItem.ImageIndex = 1
                    Case tableGSMOutbox.enum_status.Sending_Unread
                        lstItem.ImageIndex = 30
                    Case tableGSMOutbox.enum_status.Sending_Read
                        lstItem.ImageIndex = 30
                    Case tableGSMOutbox.enum_status.Failed_Unread
                        lstItem.ImageIndex = 2
                    Case tableGSMOutbox.enum_status.Failed_Read
                        lstItem.ImageIndex = 2
                End Select
            ' Folders other than the Outbox only know Unread (index 0) and Read (index 1).
            Case Else
                Select Case itemStatus
                    Case tableGSMOutbox.enum_status.Unread
                        lstItem.ImageIndex = 0
                    Case tableGSMOutbox.enum_status.Read
                        lstItem.ImageIndex = 1
                End Select
        End Select
    End Sub


    ''' <summary>
    ''' Adds one inbox row to lstInbox with the columns sender, content, time and receiver, and
    ''' keeps the record Id in Tag. Unicode content is stored as hex and is decoded here for
    ''' display.
    ''' </summary>
    Private Sub NewItemToListInbox(ByVal Id As String, ByVal sender As String, ByVal message As String, ByVal smsTime As String, ByVal receiver As String, ByVal itemFolder As tableGSMOutbox.enum_Folder, ByVal status As tableGSMOutbox.enum_status, Optional ByVal contentType As tableGSMOutbox.enum_content_type = tableGSMOutbox.enum_content_type._7Bit)
        Select Case contentType
            Case tableGSMOutbox.enum_content_type._Unicode, tableGSMOutbox.enum_content_type._Unicode_Flash
                ' If the hex cannot be converted, the exception is swallowed and the raw hex text
                ' is shown instead.
                Try
                    Dim clsUniConv As New clsUnicodeConvert()
                    message = clsUniConv.HexcodeToUnicode(message)
                Catch ex As Exception
                End Try
        End Select

        Dim objArray(3) As String

        objArray(0) = getPhoneNumber(sender, True) '0-Sender
        objArray(1) = message    '1-Content
        objArray(2) = smsTime    '2-Time
        objArray(3) = getPhoneNumber(receiver, True)
        Dim lstItem As New ListViewItem(objArray)
        lstItem.Tag = Id '3-Initialize Tag

        ' Only Unread and Read set an icon here; any other status keeps the item's default image.
        Select Case status
            Case tableGSMOutbox.enum_status.Unread
                lstItem.ImageIndex = 0
            Case tableGSMOutbox.enum_status.Read
                lstItem.ImageIndex = 1
        End Select

        lstInbox.Items.Add(lstItem)
    End Sub


    ''' <summary>
    ''' Adds one row to lstOutbox with the columns recipient, content, time and sender, and keeps
    ''' the record Id in Tag. Unicode content is decoded from hex the same way as in
    ''' NewItemToListInbox.
    ''' </summary>
    Private Sub NewItemToListOutbox(ByVal Id As String, ByVal receiverno As String, ByVal userdata As String, ByVal sender As String, ByVal timestamp As String, ByVal status As tableGSMOutbox.enum_status, ByVal contentType As tableGSMOutbox.enum_content_type)
        Select Case contentType
            Case tableGSMOutbox.enum_content_type._Unicode_Flash, tableGSMOutbox.enum_content_type._Unicode
                Try
                    Dim clsUniConv As New clsUnicodeConvert()
                    userdata = clsUniConv.HexcodeToUnicode(userdata)
                Catch ex As Exception
                End Try

        End Select


        Dim objArray(4) As String
        objArray(0) = getPhoneNumber(receiverno, True) '0-recipient
        objArray(1) = userdata    '1-Content
        objArray(2) = timestamp    '2-Time
        objArray(3) = getPhoneNumber(sender, True)  '3-Sender
        Dim lstItem As New ListViewItem(objArray)
        lstItem.Tag = Id '3-Initialize Tag

        lstOutbox.Items.Add(lstItem)

        ' The icon is picked from the folder currently shown (m_CurrentFolder), not from a folder
        ' stored on the row.
        showFontIcon(lstItem, m_CurrentFolder, status)
    End Sub


    ''' <summary>
    ''' Looks up a phonebook folder by name inside the caller's transaction. When no folder matches,
    ''' the function result is never assigned, so it returns the Long default of 0.
    ''' </summary>
    Private Function getPhoneBookFolderId(ByVal folderName As String, ByVal sqlTrn As OleDbTransaction) As Long
        Dim tablePhoneBookFolder As tablePhonebook_folder

        tablePhoneBookFolder = New tablePhonebook_folder(dbConn)
        tablePhoneBookFolder.SqlTrn = sqlTrn
        If tablePhoneBookFolder.searchByfolderName(folderName, True) And tablePhoneBookFolder.MoveFirst Then
            getPhoneBookFolderId = tablePhoneBookFolder.Id
        End If

        tablePhoneBookFolder.Dispose()
        tablePhoneBookFolder = Nothing

    End Function


    ''' <summary>
    ''' Queues the automatic reply of one rule as Pending_Unread rows in the outbox. It returns True
    ''' without writing anything when there is no text to send or no one to send it to, and False
    ''' once any insert fails.
    ''' </summary>
    Private Function sendRules(ByRef rulesTable As tableRules, ByVal userData As String, ByVal sender As String, ByVal receiver As String) As Boolean
        ' A blank reply is only acceptable when the incoming message itself is echoed
        ' (useIncomingMsg = 1).
        If rulesTable.reply.Trim = "" And rulesTable.useIncomingMsg <> 1 Then Return True
        If rulesTable.replyToSender = 0 And rulesTable.receiverno.Trim = "" Then Return True

        Dim tableGSMOutbox As tableGSMOutbox
        tableGSMOutbox = New tableGSMOutbox(dbConn)

        Dim blnError As Boolean = False

        With tableGSMOutbox
            ' The outbox inserts share the rule's transaction, so they are committed or rolled
            ' back together with the rest of that rule's work in applyRules.
            .SqlTrn = rulesTable.SqlTrn

            ' The rule's content type and its direct-display flag choose the stored encoding; the
            ' flag selects the Flash variant for both text and Unicode.
            Select Case rulesTable.contentType
                Case tableRules.enum_ContentType.NormalTextMessage
                    If rulesTable.directdisplay = 1 Then
                        .content_id = tableGSMOutbox.enum_content_type._7Bit_Flash
                    Else
                        .content_id = tableGSMOutbox.enum_content_type._7Bit
                    End If
                Case tableRules.enum_ContentType.PDU8BitsData
                    .content_id = tableGSMOutbox.enum_content_type._8Bit_UDH
                Case tableRules.enum_ContentType.Unicode
                    If rulesTable.directdisplay = 1 Then
                        .content_id = tableGSMOutbox.enum_content_type._Unicode_Flash
                    Else
                        .content_id = tableGSMOutbox.enum_content_type._Unicode
                    End If
            End Select

            .folder = tableGSMOutbox.enum_Folder.Outbox
            ' The SIM number that received the message becomes the sender of the reply.
            .sender = receiver
            .sentTime = Now
            .Status_id = tableGSMOutbox.enum_status.Pending_Unread

            ' Echoing the incoming text forces 7Bit, which overrides the choice made above.
            If rulesTable.useIncomingMsg = 1 Then
                .content_id = tableGSMOutbox.enum_content_type._7Bit
                .userdata = userData
            Else
                .userdata = rulesTable.reply
            End If

            ' The reply to the original sender is inserted first. Its row is reused afterwards,
            ' with only receiverno changed, for the fixed recipients.
            If rulesTable.replyToSender = 1 Then
                .receiverno = sender
                Dim tempUserData As String
                tempUserData = .userdata
                If .AddNew = False Then
                    MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    blnError = True
                End If
            End If
            ' Each comma-separated receiver gets its own outbox row. For example, "0123, ,0456"
            ' produces two rows: the blank entry is skipped after trimming. The loop stops at the
            ' first failed insert.
            If blnError = False Then
                Dim strRecName As String
                For Each strRecName In rulesTable.receiverno.Split(",")
                    If Trim(strRecName) <> "" Then
                        .receiverno = Trim(strRecName)
                        If .AddNew = False Then
                            MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            blnError = True
                            Exit For
                        End If
                    End If

                Next
            End If


            .Dispose()
        End With
        tableGSMOutbox = Nothing


        If blnError Then Return False Else Return True

    End Function

    ''' <summary>
    ''' Makes sure the sender exists in the auto-save phonebook folder. If the rule's sender is a
    ''' bracketed folder such as "[Members]", an existing entry in that folder is moved into the
    ''' auto-save folder. Otherwise a new entry is created. Returns False if any query or write
    ''' fails.
    ''' </summary>
    Private Function saveSender(ByVal AutoSaveFolder As String, ByVal senderRuleFolder As String, ByVal sender As String, ByVal sqlTrn As OleDbTransaction) As Boolean
        Dim autoSaveFolderId As Long = getPhoneBookFolderId(AutoSaveFolder, sqlTrn)
        Dim ruleFolderId As Long
        Dim tablePhonebook As tablePhonebook
        tablePhonebook = New tablePhonebook(dbConn)
        Dim blnError As Boolean = False
        ' Double quotes are doubled because senderSql is placed inside double-quoted SQL literals.
        Dim senderSql As String = Replace(sender, """", """""")

        With tablePhonebook
            .SqlTrn = sqlTrn
            ' A contact matches if its mobile contains the sender, equals it, or is contained in
            ' it. For example, a stored "0123456" matches the sender "60123456".
            If .SelectAll("WHERE phonebook_folder = " & autoSaveFolderId & " AND (phoneMobile LIKE ""%" & senderSql & "%"" OR phoneMobile = """ & senderSql & """ OR '" & sender & "' LIKE ""%"" + phoneMobile + ""%"")") = True Then
                ' Nothing is written when the sender is already in the auto-save folder.
                If .MoveFirst() = False Then

                    ' "[all]" is a bracketed value too, but it names no folder, so it falls
                    ' through to a plain insert.
                    If Strings.Left(senderRuleFolder, 1) = "[" And LCase(Trim(senderRuleFolder)) <> "[all]" Then
                        senderRuleFolder = Replace(senderRuleFolder, "[", "")
                        senderRuleFolder = Replace(senderRuleFolder, "]", "")

                        ruleFolderId = getPhoneBookFolderId(senderRuleFolder, sqlTrn)
                        If .SelectAll("WHERE phonebook_folder = " & ruleFolderId & " AND (phoneMobile LIKE ""%" & senderSql & "%"" OR phoneMobile = """ & senderSql & """ OR '" & sender & "' LIKE ""%"" + phoneMobile + ""%"")") = True And .MoveFirst Then
                            ' The found contact is moved rather than copied, so it leaves the
                            ' rule's folder.
                            .phonebook_folder = autoSaveFolderId
                            If .Update() = False Then
                                MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                blnError = True
                            End If
                        Else
                            ' The new contact's QuickName is the sender formatted through
                            ' getPhoneNumber with False.
                            .PhoneMobile = sender
                            .phonebook_folder = autoSaveFolderId
                            .QuickName = getPhoneNumber(sender, False)
                            If .AddNew() = False Then
                                MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                blnError = True
                            End If
                        End If
                    Else
                        .PhoneMobile = sender
                        .phonebook_folder = autoSaveFolderId
                        .QuickName = getPhoneNumber(sender, False)
                        If .AddNew() = False Then
                            MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            blnError = True
                        End If

                    End If
                End If
            Else
                ' The lookup query itself failed; its error message is shown to the user.
                MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                blnError = True
            End If
            .Dispose()
        End With
        tablePhonebook = Nothing

        If blnError = True Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Adjusts the points of the sender's contact in the auto-save folder. The increase is applied
    ''' first. If the result is 0 or less, nothing is saved and False is returned. Otherwise the
    ''' decrease is subtracted and the row is updated. Example: 5 points, +2 and -3, gives 7 and
    ''' then 4, which is saved.
    ''' </summary>
    Private Function doPointCalculation(ByVal IncreasePoint As Long, ByVal DecreasePoint As Long, ByVal sender As String, ByVal AutoSaveFolder As String, ByVal sqlTrn As OleDbTransaction) As Boolean
        Dim autoSaveFolderId As Long = getPhoneBookFolderId(AutoSaveFolder, sqlTrn)
        Dim tablePhoneBook As tablePhonebook
        tablePhoneBook = New tablePhonebook(dbConn)
        Dim blnError As Boolean = False
        Dim senderSql As String = Replace(sender, """", """""")

        With tablePhoneBook
            .SqlTrn = sqlTrn
            ' saveSender runs first in applyRules, so the contact should normally exist here; a
            ' missing row is still treated as an error.
            If .SelectAll("WHERE phonebook_folder = " & autoSaveFolderId & " AND (phoneMobile LIKE ""%" & senderSql & "%"" OR phoneMobile = """ & senderSql & """ OR '" & sender & "' LIKE ""%"" + phoneMobile + ""%"")") = True And .MoveFirst() Then
                .points = .points + IncreasePoint
                ' The check happens before the decrease, so a decrease can still bring the stored
                ' points to zero or below. Example: 1 point, +0 and -3, saves -2.
                If .points <= 0 Then
                    blnError = True
                Else
                    .points = .points - DecreasePoint

                    If .Update() = False Then

                        MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        blnError = True
                    End If
                End If
            Else
                MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                blnError = True
            End If
            .Dispose()
        End With
        tablePhoneBook = Nothing

        If blnError = True Then
            Return False
        Else
            Return True
        End If

    End Function


    ''' <summary>
    ''' Runs every active rule that applies to an incoming message. A rule can launch a command,
    ''' queue replies and update the point system, and can then suspend itself. Each rule is handled
    ''' in its own transaction.
    ''' </summary>
    Private Sub applyRules(ByVal sender As String, ByVal userdata As String, ByVal receiver As String)
        'validate the string
        sender = Replace(Trim(sender), "'", "''")
        userdata = Trim(userdata)
        receiver = Replace(Trim(receiver), "'", "''")

        Dim tableRules As tableRules
        tableRules = New tableRules(dbConn)
        Dim blnError As Boolean = False
        Dim blnFoundMatch As Boolean
        Dim blnMatchSender As Boolean
        Dim lngfolder As Long
        With tableRules
            ' In SQL, MatchWholeString 2 keeps rules whose text differs from the message, 1 keeps
            ' exact matches and 0 keeps every rule, which is filtered by containment further down;
            ' a rule text of "[All]" always passes. The rule must be active (Status = 1) and its
            ' SimCard must overlap the receiver or be "[All]". Rules are ordered by replyToSender.
            If .SelectAll("WHERE (((InStr <> '" & Replace(userdata, "'", "''") & "' AND MatchWholeString = 2) OR (Instr = '" & Replace(userdata, "'", "''") & "' AND MatchWholeString = 1) OR (MatchWholeString = 0)) OR Instr = '[All]') AND Status = 1 AND (SimCard LIKE '%" & receiver & "%' OR '" & receiver & "' LIKE '%' + SimCard + '%' OR SimCard = '[All]') ORDER BY replyToSender") = True And .MoveFirst() = True Then
                Do While True
                    ' A new transaction is opened for every rule and is closed by endTrans with
                    ' that rule's blnError, so one failing rule does not undo the others.
                    .SqlTrn = beginTrans(dbConn)
                    blnError = False

                    blnFoundMatch = False
                    blnMatchSender = False

                    ' The rule's sender field can be "[all]", a bracketed phonebook folder name,
                    ' or a number pattern.
                    If LCase(.sender) = "[all]" Then
                        blnMatchSender = True

                    ElseIf Strings.Left(.sender, 1) = "[" Then

                        ' Strips the first and last characters, so "[Friends]" becomes "Friends".
                        lngfolder = getPhoneBookFolderId(.sender.Substring(1, .sender.Length - 2), tableRules.SqlTrn)

                        Dim tablePhoneBook As tablePhonebook

                        tablePhoneBook = New tablePhonebook(dbConn)

                        With tablePhoneBook
                            .SqlTrn = tableRules.SqlTrn
                            ' The sender counts as a match if the chosen folder holds a contact
                            ' whose mobile equals, contains or is contained in the sender.
                            If .SelectAll("WHERE phonebook_folder = " & lngfolder & " AND (PhoneMobile = '" & sender & "' OR PhoneMobile LIKE '%" & sender & "%' OR '" & sender & "' LIKE '%' + PhoneMobile + '%')") = True And .MoveFirst() Then
                                blnMatchSender = True
                            End If
                            .Dispose()
                        End With
                        tablePhoneBook = Nothing

                    ElseIf InStr(sender, .sender, CompareMethod.Text) > 0 Or InStr(.sender, sender, CompareMethod.Text) > 0 Then
                        blnMatchSender = True
                    End If

                    If blnMatchSender = True Then
                        ' For MatchWholeString 0, the SQL kept every rule, so the message must
                        ' contain the rule text here; "[all]" skips this check.
                        If .MatchWholeString = 0 And LCase(.InStr) <> "[all]" Then
                            If InStr(userdata, .InStr, CompareMethod.Text) <= 0 Then
                                blnMatchSender = False
                            End If
                        End If
                    End If

                    If blnMatchSender = True Then
                        ' The configured command is started without waiting for it to finish. A
                        ' launch failure is only logged and does not stop the rule from sending.
                        If Trim(tableRules.comm) <> "" Then
                            Dim strstyle As AppWinStyle
                            Select Case tableRules.appStyle
                                Case tableRules.enum_appStyle.Hide
                                    strstyle = AppWinStyle.Hide
                                Case tableRules.enum_appStyle.NormalFocus
                                    strstyle = AppWinStyle.NormalFocus
                                Case tableRules.enum_appStyle.MinimizedFocus
                                    strstyle = AppWinStyle.MinimizedFocus
                                Case tableRules.enum_appStyle.MaximizedFocus
                                    strstyle = AppWinStyle.MaximizedFocus
                                Case tableRules.enum_appStyle.NormalNoFocus
                                    strstyle = AppWinStyle.NormalNoFocus
                                Case tableRules.enum_appStyle.MinimizedNoFocus
                                    strstyle = AppWinStyle.MinimizedNoFocus
                            End Select

                            Try
                                Shell(tableRules.comm, strstyle, False, -1)
                            Catch ex As Exception
                                Call clsEventLogger.WriteAppErrLog(ex.Message, ex)
                            End Try
                        End If


                        ' Points and suspension are only processed after the replies have been
                        ' queued successfully.
                        If sendRules(tableRules, userdata, sender, receiver) = True Then
                            If .EnablePointSystem = 1 Then
                                If saveSender(.AutoSaveFolder, .sender, sender, tableRules.SqlTrn) = False Then
                                    blnError = True

                                Else
                                    If doPointCalculation(.IncreasePoint, .DecreasePoint, sender, .AutoSaveFolder, tableRules.SqlTrn) = False Then
                                        blnError = True

                                    Else
                                        Dim tablePointsLog As tablePointsLog

                                        tablePointsLog = New tablePointsLog(dbConn)
                                        With tablePointsLog
                                            .message = userdata
                                            ' The log records the net change. For example, +2 and
                                            ' -3 is logged as -1.
                                            .points = tableRules.IncreasePoint - tableRules.DecreasePoint
                                            .sender = sender
                                            .SqlTrn = tableRules.SqlTrn
                                            If .AddNew() = False Then
                                                blnError = True
                                            End If
                                            .Dispose()
                                        End With
                                        tablePointsLog = Nothing

                                    End If
                                End If
                            End If
                            ' A one-shot rule is suspended only when everything before it
                            ' succeeded, so a failed run leaves it active.
                            If blnError = False And .SetInactive = 1 Then
                                .status = tableRules.enum_Status.Suspend
                                If .Update() = False Then
                                    blnError = True
                                End If
                            End If
                        Else
                            'abort the rule. Impossible to send the message, user probability mis-configurate the rule.
                            blnError = True
                        End If
                    End If
                    endTrans(tableRules.SqlTrn, blnError)

                    ' Because the rows are sorted by replyToSender, once a matching rule that
                    ' replies to the sender has run, the remaining rules are skipped.
                    If .replyToSender = 1 And blnMatchSender = True Then
                        Exit Do
                    End If

                    If .MoveNext() = False Then
                        Exit Do
                    End If

                Loop

            End If
            .Dispose()
        End With
        tableRules = Nothing


    End Sub

    ''' <summary>
    ''' Forwards an incoming message over HTTP to the first client whose name begins the message.
    ''' The message fields and the client's credentials are sent as request headers. Failures are
    ''' written to the application error log rather than shown to the user.
    ''' </summary>
    Private Sub redirectSMS(ByVal sender As String, ByVal userdata As String, ByVal content_Id As tableGSMOutbox.enum_content_type, ByVal smsTime As String, ByVal receiver As String)

        Dim blnError As Boolean = False
        Dim tableClientMap As tableClientMap
        Dim clientPort As Integer
        Try
            ' A missing or non-numeric ClientPort setting gives port 0.
            clientPort = CInt(System.Configuration.ConfigurationSettings.AppSettings("ClientPort"))
        Catch ex As Exception
            clientPort = 0
        End Try
        Dim msgRedError As String
        tableClientMap = New tableClientMap(dbConn)
        With tableClientMap
            If .SelectAll("") = True And .MoveFirst() = True Then
                Do While True
                    Dim strClientName As String = LCase(.ClientName)
                    ' The comparison ignores case. For example, the client "Shop" matches the
                    ' message "SHOP order 5", because its first 4 characters lower-case to "shop".
                    Dim strUserDataLeft As String = LCase(Strings.Left(userdata, strClientName.Length))

                    If strClientName = strUserDataLeft Then
                        Dim objRequest As System.Net.HttpWebRequest
                        objRequest = System.Net.HttpWebRequest.Create("http://" & tableClientMap.ClientIP & ":" & clientPort)

                        With objRequest
                            .Headers.Add("sender", sender)
                            .Headers.Add("userdata", userdata)
                            .Headers.Add("contentid", CStr(content_Id))
                            .Headers.Add("smstime", smsTime)
                            .Headers.Add("receiver", receiver)
                            .Headers.Add("clientname", tableClientMap.ClientName)
                            .Headers.Add("password", tableClientMap.Password)
                        End With
                        Try
                            Dim objResponse As System.Net.HttpWebResponse = objRequest.GetResponse
                            Dim responseStatus As String = objResponse.Headers("status")

                            ' The client signals success with a "status" response header of "1";
                            ' any other value, including a missing header, is treated as an error.
                            If responseStatus <> "1" Then
                                'error
                                msgRedError = "Client return error number " & objResponse.StatusCode & vbCrLf & "ErrMessage: " & objResponse.Headers("ErrMessage")
                                blnError = True
                            End If
                            objResponse.Close()
                        Catch ex As Exception
                            msgRedError = ex.Message
                            blnError = True
                        End Try
                        ' Only the first matching client is contacted, whether or not the request
                        ' succeeds.
                        Exit Do
                    End If
                    If .MoveNext = False Then
                        Exit Do
                    End If
                Loop
            End If
            .Dispose()
        End With
        tableClientMap = Nothing

        If blnError = True Then
            Dim objEventLogger As New clsEventLogger
            Call clsEventLogger.WriteAppErrLog("redirect SMS failed." & vbCrLf & "Sender: " & sender & vbCrLf & "Receiver: " & receiver & vbCrLf & "SMS: " & userdata & vbCrLf & "ErrMessage: " & msgRedError, Nothing)
            Exit Sub
        End If
    End Sub


    ''' <summary>
    ''' Stores a message sent from the phone in the Sent Items folder (the default) as Unread, and
    ''' adds it to lstOutbox when m_CurrentFolder is 3. Returns False if the insert fails.
    ''' </summary>
    Private Function phoneSMSSent(ByVal message As String, ByVal DataCodingScheme As Byte, ByVal receiver As String, ByVal sender As String, ByVal smsTime As String, Optional ByVal folder As tableGSMOutbox.enum_Folder = tableGSMOutbox.enum_Folder.SentItems) As Boolean
        Dim tableGSMOutbox As tableGSMOutbox
        tableGSMOutbox = New tableGSMOutbox(dbConn)

        With tableGSMOutbox
            ' Plus signs are removed so the stored numbers match the format used for incoming
            ' messages.
            receiver = Replace(receiver, "+", "")
            sender = Replace(sender, "+", "")

            .userdata = message
            ' Data coding scheme 8 or 24 is stored as Unicode and 245 as 8Bit; every other value
            ' is stored as 7Bit.
            If DataCodingScheme = 8 Or DataCodingScheme = 24 Then
                .content_id = tableGSMOutbox.enum_content_type._Unicode

            ElseIf DataCodingScheme = 245 Then
                .content_id = tableGSMOutbox.enum_content_type._8Bit
            Else
                .content_id = tableGSMOutbox.enum_content_type._7Bit
            End If
            .receiverno = receiver
            .sender = sender
            .smsTime = smsTime
            ' The phone's timestamp is used as both the message time and the sent time.
            .sentTime = smsTime
            .Status_id = tableGSMOutbox.enum_status.Unread
            .folder = folder
            If .AddNew() = False Then
                .Dispose()
                tableGSMOutbox = Nothing
                Return False
            End If
            If m_CurrentFolder = 3 Then
                NewItemToListOutbox(.Id, receiver, .userdata, sender, .smsTime, tableGSMOutbox.enum_status.Unread, .content_id)
            End If



            .Dispose()
        End With
        tableGSMOutbox = Nothing

        Return True
    End Function

    ''' <summary>
    ''' Handles one received message. It stores the message in the Inbox as Unread and shows it if
    ''' m_CurrentFolder is 1. It then runs the rules, starts forwarding through myThread, and writes
    ''' the optional inbox file. Returns False, and does nothing else, if the insert fails.
    ''' </summary>
    Private Function IncomingSMS(ByVal message As String, ByVal DataCodingScheme As Byte, ByVal receiver As String, ByVal sender As String, ByVal smsTime As String, Optional ByVal folder As tableGSMOutbox.enum_Folder = tableGSMOutbox.enum_Folder.Inbox) As Boolean
        Dim tableGSMOutbox As tableGSMOutbox
        tableGSMOutbox = New tableGSMOutbox(dbConn)

        With tableGSMOutbox
            receiver = Replace(receiver, "+", "")
            sender = Replace(sender, "+", "")

            .userdata = message
            If DataCodingScheme = 8 Or DataCodingScheme = 24 Then
                .content_id = tableGSMOutbox.enum_content_type._Unicode
            ElseIf DataCodingScheme = 245 Then
                .content_id = tableGSMOutbox.enum_content_type._8Bit
            Else
                .content_id = tableGSMOutbox.enum_content_type._7Bit
            End If
            .receiverno = receiver
            .sender = sender
            .smsTime = smsTime
            .Status_id = tableGSMOutbox.enum_status.Unread
            .folder = folder
            If .AddNew() = False Then
                .Dispose()
                tableGSMOutbox = Nothing
                Return False
            End If

            If m_CurrentFolder = 1 Then
                NewItemToListInbox(.Id, sender, .userdata, .smsTime, receiver, .folder, tableGSMOutbox.enum_status.Unread, .content_id)
            End If

            ' Rules run after the insert, on the sender number with the plus sign already removed.
            applyRules(sender, .userdata, receiver)

            Dim myThread As myThread
            ' Forwarding is handed to myThread through its redirectSMS event, so the HTTP call is
            ' not made inline here.
            myThread = New myThread(sender, .userdata, .content_id, .smsTime, receiver)
            AddHandler myThread.redirectSMS, AddressOf redirectSMS
            myThread.startThread1()


            ' The original smsTime string is passed, which getInboxFilename parses to build the
            ' file name.
            createInboxFile(sender, .userdata, smsTime, receiver, .content_id)


            .Dispose()
        End With
        tableGSMOutbox = Nothing
        Return True
    End Function

    ''' <summary>
    ''' Builds a unique file path in the configured output folder (by default Inbox under the
    ''' startup path), creating the folder if needed. The name is the sender plus the message time
    ''' formatted as ddMMyyyyHHmmss.
    ''' </summary>
    Private Function getInboxFilename(ByVal sender As String, ByVal timeString As String) As String
        Dim inboxPath As String = globGetSetting("Field_Output_SMS_Path", Application.StartupPath & "\Inbox")
        Dim retText As String
        ' Dir of the folder path returns an empty string when it finds nothing, which leads to
        ' CreateDirectory.
        If Dir(inboxPath) = "" Then
            System.IO.Directory.CreateDirectory(inboxPath)
        End If
        Dim dtimeObj As Date


        ' A time string that cannot be parsed falls back to the current time.
        Try
            dtimeObj = DateTime.Parse(timeString)
        Catch ex As Exception
            dtimeObj = Now
        End Try
        Dim i As Integer = 1

        retText = sender & "_" & Format(dtimeObj, "ddMMyyyyHHmmss")
        ' A numeric suffix is added until the name is free. If "60123_<time>" exists,
        ' "60123_<time>_1" is tried next, then "_2", and so on.
        Do While Dir(inboxPath & "\" & retText) <> ""
            retText = sender & "_" & Format(dtimeObj, "ddMMyyyyHHmmss") & "_" & i
            i = i + 1
        Loop

        Return inboxPath & "\" & retText
    End Function

    ''' <summary>
    ''' Writes the message text to its own file when m_Output_SMS is enabled. Any failure is shown
    ''' in a message box rather than thrown.
    ''' </summary>
    Private Sub createInboxFile(ByVal sender As String, ByVal userData As String, ByVal smsTime As String, ByVal receiver As String, ByVal contentType As tableGSMOutbox.enum_content_type)
        If m_Output_SMS = False Then
            Exit Sub
        End If
        Try
            Try
                ' Only _Unicode content is decoded from hex; other types, _Unicode_Flash included,
                ' are written as stored.
                If contentType = tableGSMOutbox.enum_content_type._Unicode Then
                    Try
                        Dim objUniConvert As New clsUnicodeConvert
                        userData = objUniConvert.HexcodeToUnicode(userData)
                    Catch ex As Exception
                    End Try
                End If
            Catch ex As Exception
            End Try
            ' CreateNew throws if the file already exists; getInboxFilename has already chosen a
            ' name that was free when it checked.
            Dim s As New FileStream(getInboxFilename(sender, smsTime), FileMode.CreateNew)
            Dim sw As New StreamWriter(s)

            sw.Write(userData)
            sw.Close()
            s.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


End Class
