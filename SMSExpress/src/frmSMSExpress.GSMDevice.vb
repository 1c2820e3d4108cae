' Converts between the form's outgoing and incoming SMS records and a connected phone, using one
' of two routes chosen by the device's ConnectionType. Bluetooth and DLR3 devices are driven
' through clsNokia7110 with AT commands in PDU mode. IrDA and FBUS devices go through the MFB
' component. InitGSMDevice must open a device before sendSMS or readAllGSMMessage use it. The MFB
' send helpers share the m_SMSAck field, which they reset and then poll until it is set elsewhere.
' sendSMS and the receive path coordinate through the m_IsSendingSMS, m_IsReceivingSMS and
' m_IsIncomingSMS flags.
Option Strict Off
Option Explicit On
Imports System.Text
Imports Microsoft.Win32
Imports System.Collections
Partial Public Class frmSMSExpress
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Swaps the first two characters, so "51" becomes "15". This undoes the swapped-digit order of
	''' the timestamp octets. The input needs at least two characters, or Substring throws.
	''' </summary>
	Private Function reverseChar(ByVal inputString As String) As String
		reverseChar = inputString.Substring(1, 1) & inputString.Substring(0, 1)
	End Function
	
	''' <summary>
	''' Reads six two-digit fields from a swapped-digit timestamp: year, month, day, hour, minute
	''' and second. It returns them as M/D/YYYY h:mm:ss AM/PM, and only minutes and seconds are
	''' zero-padded. For example, hour digits "51" give hour 15, which prints as 3 PM, and "00"
	''' prints as 12 AM.
	''' </summary>
	Private Function getSMSTime(ByVal strDateTime As String) As String
		Dim Hour, Minute, Second As Integer
		Dim AMPM, sTime As String
		Dim iYear, iMonth, iDay As Integer
		
		On Error GoTo ErrHandler
		
		' The two-digit year gets the prefix "20", so this format only covers years 2000 to 2099.
		iYear = Integer.Parse("20" & reverseChar(strDateTime.Substring(0, 2)))
		iMonth = Integer.Parse(reverseChar(strDateTime.Substring(2, 2)))
		iDay = Integer.Parse(reverseChar(strDateTime.Substring(4, 2)))
		
		Hour = Integer.Parse(reverseChar(strDateTime.Substring(6, 2)))
		Minute = Integer.Parse(reverseChar(strDateTime.Substring(8, 2)))
		Second = Integer.Parse(reverseChar(strDateTime.Substring(10, 2)))
		
		If Hour >= 12 Then
			If Hour > 12 Then Hour = Hour - 12
			AMPM = "PM"
		Else
			If Hour = 0 Then Hour = 12
			AMPM = "AM"
		End If
		sTime = iMonth & "/" & iDay & "/" & iYear & " " & Hour & ":" & Minute.ToString.PadLeft(2, "0") & ":" & Second.ToString.PadLeft(2, "0") & " " & AMPM
		getSMSTime = sTime
		Exit Function
' Any parse or Substring failure, such as an input shorter than 12 characters, lands here. The
' current local time is then formatted the same way, so the caller always gets a timestamp.
ErrHandler: 
		iYear = Now.Year
		iMonth = Now.Month
		iDay = Now.Day
		Hour = Now.Hour
		Minute = Now.Minute
		Second = Now.Second
		
		If Hour >= 12 Then
			If Hour > 12 Then Hour = Hour - 12
			AMPM = "PM"
		Else
			If Hour = 0 Then Hour = 12
			AMPM = "AM"
		End If
		sTime = iMonth & "/" & iDay & "/" & iYear & " " & Hour & ":" & Minute.ToString.PadLeft(2, "0") & ":" & Second.ToString.PadLeft(2, "0") & " " & AMPM
		getSMSTime = sTime
	End Function
	
	''' <summary>
	''' Starts showIndication.exe from the application folder, minimized. Any failure is ignored
	''' because execution falls through to the empty handler.
	''' </summary>
	Private Sub showIncomingSMSIndication()
		On Error GoTo ErrHandler
		
		Shell(System.IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "showIndication.exe"), AppWinStyle.MinimizedFocus)
ErrHandler: 
	End Sub
	
	''' <summary>
	''' Plays the sound file named in the Field_Sound_File setting. readAllGSMMessage runs this on
	''' its own thread.
	''' </summary>
	Private Sub showIncomingAlertSound()
		Dim sFile As String
		sFile = globGetSetting("Field_Sound_File", "")
		PlaySound(sFile)
	End Sub
	
	
	''' <summary>
	''' Imports every message stored on the device into the application and counts how many were
	''' accepted. When m_Del_After_Read is set, accepted messages are deleted from the phone. If at
	''' least one message was accepted, it re-sorts the visible list and may start the indication
	''' and sound threads. Errors are logged, not thrown.
	''' </summary>
	Private Sub readAllGSMMessage(ByRef GSMDevice As clsNokia7110, ByVal receiver As String)
		Dim aryTmp(), aryTmp2(), aryTmp3() As String
		Dim strReceived As String
		Dim OBJ As GSM.CSMSProtocol
		Dim Index, i As Integer
		Dim Msg_Octet7 As String
		Dim Msg_Octet12 As Integer
		Dim objUnicodeConvert As clsUnicodeConvert
		Dim CreateClassThread, FlashScreenThread As System.Threading.Thread
		
		Try
			If Not m_IsEngineRunning Then Exit Sub
			
			Select Case GSMDevice.ConnectionType
				Case tableCOMPort.enum_ConnectionType.Bluetooth, tableCOMPort.enum_ConnectionType.DLR3
					With GSMDevice
						' In PDU mode, AT+CMGL=4 asks for all stored messages. Each message comes
						' back as a "+CMGL: index,stat,..." header line followed by a PDU line.
						If .sendATCommand("AT+CMGL=4", False, clsNokia7110.enum_EndChr.CR, clsNokia7110.enum_ResponseCode.ALL) And .IsOKReceived Then
							' Strips the final OK from the response. CompareMethod.Text makes the
							' match case-insensitive, so "OK" is removed too.
							strReceived = Replace(.getReceivedData(), vbCrLf & "ok" & vbCrLf, "", , , CompareMethod.Text)
							
							aryTmp3 = Split(strReceived, vbCrLf & "+CMGL:", , CompareMethod.Text)
							For i = 0 To UBound(aryTmp3)
								aryTmp3(i) = Trim(aryTmp3(i))
								' Entries of five characters or fewer cannot hold a header and a
								' PDU, so they are skipped.
								If Len(aryTmp3(i)) > 5 Then
									aryTmp2 = Split(aryTmp3(i), vbCrLf, , CompareMethod.Text)
									If UBound(aryTmp2) >= 1 Then
										' Quotes are removed and the header is split on commas.
										' Field 0 is the storage index used by AT+CMGD, and field
										' 1 is the status.
										aryTmp = Trim(aryTmp2(0)).Replace("""", "").Split(",")
										aryTmp(1) = Trim(aryTmp(1))
										' Status 2 (stored unsent) is never imported. Only
										' received messages (0 and 1) and sent messages (3) are.
										If StrComp(aryTmp(1), "1") = 0 Or StrComp(aryTmp(1), "0") = 0 Or StrComp(aryTmp(1), "3") = 0 Then
											
											OBJ = New GSM.CSMSProtocol
											Select Case aryTmp(1) '0=REC UNREAD 1=REC READ 2=STO UNSENT 3=STO SENT
												Case "0", "1" ' Incoming SMS
													OBJ.importIncomingSMS(aryTmp2(1))
													' A message is deleted only if IncomingSMS accepts
													' it. A rejected message stays on the phone and is
													' listed again on the next read.
													If IncomingSMS(OBJ.TPUserData, OBJ.Octet12, receiver, OBJ.MO, Me.getSMSTime(OBJ.SMSDateTime), tableGSMOutbox.enum_Folder.Inbox) Then
														Index = Index + 1
														If m_Del_After_Read Then
															.sendATCommand("AT+CMGD=" & aryTmp(0), False, clsNokia7110.enum_EndChr.CR, clsNokia7110.enum_ResponseCode.ALL)
														End If
													End If
												Case "3" 'Outgoing SMS
													OBJ.importSMSSent(aryTmp2(1))
													If phoneSMSSent(OBJ.TPUserData, OBJ.Octet12, OBJ.MO, receiver, Me.getSMSTime(OBJ.SMSDateTime), tableGSMOutbox.enum_Folder.SentItems) Then
														Index = Index + 1
														If m_Del_After_Read Then
															.sendATCommand("AT+CMGD=" & aryTmp(0), False, clsNokia7110.enum_EndChr.CR, clsNokia7110.enum_ResponseCode.ALL)
														End If
													End If
											End Select
											
										End If
									End If
								End If
							Next 
							
						End If
					End With
				' Unlike the AT route, this route reads only the inbox, so sent messages are not
				' imported here.
				Case tableCOMPort.enum_ConnectionType.IrDA, tableCOMPort.enum_ConnectionType.FBUS
					Msg_Octet12 = 0
					
					' Refreshes the inbox so the loop below counts and reads current contents.
					CType(Me.MFB.SMS, MFB181._FBSms).Refresh()
					
					i = 1
					Do While i <= CType(Me.MFB.SMS, MFB181._FBSms).Inbox.Count
						With CType(Me.MFB.SMS, MFB181._FBSms).Inbox(i)
							Msg_Octet7 = .Text
							Select Case .Encoding
								' Unicode text is turned into a hex string and tagged 8. Flash
								' messages are tagged 245 and all others 0. This value reaches
								' IncomingSMS as its second argument, the same place the AT route
								' passes Octet12.
								Case MFB181.fbSmsMessageEncoding.fbUnicode
									objUnicodeConvert = New clsUnicodeConvert
									Msg_Octet7 = objUnicodeConvert.UnicodeToHexcode(Msg_Octet7)
									Msg_Octet12 = 8
								Case MFB181.fbSmsMessageEncoding.fbFlash
									Msg_Octet12 = 245
								Case Else
									Msg_Octet12 = 0
							End Select
							' A message with empty text is never imported. With m_Del_After_Read
							' set it is simply removed.
							If StrComp(Msg_Octet7, "") = 0 Then
								If m_Del_After_Read Then
									.Delete()
								End If
							Else
								If IncomingSMS(Msg_Octet7, Msg_Octet12, receiver, .Sender, .DateTime, tableGSMOutbox.enum_Folder.Inbox) Then
									Index = Index + 1
									If m_Del_After_Read Then
										.Delete()
									End If
								End If
							End If
						End With
						i = i + 1
						' The inbox index is 1-based, and at most 20 messages are handled per
						' call.
						If i > 20 Then Exit Do
					Loop
			End Select
			
			' Only the list of the folder currently shown is re-sorted. Both notifications run on
			' separate threads so this method does not wait for the helper program or the sound.
			If Index > 0 Then
				Select Case m_CurrentFolder
					Case tableGSMOutbox.enum_Folder.Inbox
						Me.lstInbox.ReSort()
					Case tableGSMOutbox.enum_Folder.SentItems
						Me.lstOutbox.ReSort()
				End Select
				
				If Me.WindowState = System.Windows.Forms.FormWindowState.Minimized And m_IncomingSMSNotification Then
					CreateClassThread = New System.Threading.Thread(AddressOf Me.showIncomingSMSIndication)
					CreateClassThread.Start()
				End If
				
				If globGetSetting("Field_Play_Sound", "0") = "1" Then
					FlashScreenThread = New System.Threading.Thread(AddressOf Me.showIncomingAlertSound)
					FlashScreenThread.Start()
				End If
			End If
		Catch ex As Exception
			clsEventLogger.WriteAppErrLog(ex.Message, ex)
		End Try
	End Sub
	
	
    ''' <summary>
    ''' Opens the device and returns True only if it is ready. On the AT route, ATE0, AT+CSCA with
    ''' the given SMSC, and AT+CMGF=0 (PDU mode) must each return OK in that order. The first
    ''' failure keeps the device's ErrMessage and skips the rest. After that, each non-blank
    ''' CRLF-separated line of InitString is sent, and its result is ignored. On any failure the
    ''' port is closed and disposed, and a message box shows the error text, or a generic one if
    ''' there is none.
    ''' </summary>
    Private Function InitGSMDevice(ByRef GSMDevice As clsNokia7110, ByVal COM As Integer, ByVal BaudRate As Integer, ByVal DataBits As Integer, ByVal SMSC As String, ByVal IsStartUp As Boolean, ByVal InitString As String) As Boolean
        Dim aryData() As String
        Dim aryTmp As String
        Dim flgPortOpened As Boolean
        Dim sError As String

        Select Case GSMDevice.ConnectionType
            Case tableCOMPort.enum_ConnectionType.Bluetooth, tableCOMPort.enum_ConnectionType.DLR3
                With GSMDevice
                    If Not .OpenPort(COM, BaudRate, DataBits, Rs232.DataParity.Parity_None, Rs232.DataStopBit.StopBit_1, 4096) Then
                        sError = .ErrMessage
                    ElseIf Not (.sendATCommand("ATE0", IsStartUp, clsNokia7110.enum_EndChr.CR, clsNokia7110.enum_ResponseCode.ALL) And .IsOKReceived) Then
                        sError = .ErrMessage
                    ElseIf Not (.sendATCommand("AT+CSCA=""" & SMSC & """", IsStartUp, clsNokia7110.enum_EndChr.CR, clsNokia7110.enum_ResponseCode.ALL) And .IsOKReceived) Then 'Set SMSC
                        sError = .ErrMessage
                    ElseIf Not (.sendATCommand("AT+CMGF=0", IsStartUp, clsNokia7110.enum_EndChr.CR, clsNokia7110.enum_ResponseCode.ALL) And .IsOKReceived) Then
                        sError = .ErrMessage
                    Else
                        aryData = Split(InitString, vbCrLf, , CompareMethod.Binary)
                        For Each aryTmp In aryData
                            If StrComp(aryTmp.Trim, "") <> 0 Then
                                .sendATCommand(aryTmp, IsStartUp, clsNokia7110.enum_EndChr.CR, clsNokia7110.enum_ResponseCode.ALL)
                            End If
                        Next

                        flgPortOpened = True
                    End If

                    If Not flgPortOpened Then
                        .ClosePort()
                        .Dispose()
                    End If
                End With
            Case tableCOMPort.enum_ConnectionType.IrDA, tableCOMPort.enum_ConnectionType.FBUS


                With MFB
                    ' A failed SetLicense shows its own message box here. With flgPortOpened still
                    ' False, the generic box below is then shown as well.
                    If .SetLicense("Mobile FBUS 1.8", "YOUR-MFB-LICENSE-KEY") Then
                        Try
                            If GSMDevice.ConnectionType = tableCOMPort.enum_ConnectionType.FBUS Then
                                ' The port name is built as "COM" plus the number plus "F", for
                                ' example "COM3F" for port 3. Exceptions from Connect are treated
                                ' as a failed connection.
                                flgPortOpened = .Connect("COM" & COM & "F", MFB181.fbConnectionType.FBUS)
                            Else
                                flgPortOpened = .Connect("COM" & COM & "F", MFB181.fbConnectionType.IrDA)
                            End If
                        Catch ex As Exception
                            flgPortOpened = False
                        End Try
                    Else
                        MessageBox.Show("Connection failed. Please contact your software provider.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If


                End With
        End Select

        If Not flgPortOpened Then
            If sError Is Nothing Or StrComp(Trim(sError), "") = 0 Then
                MessageBox.Show("Error during communicate to GSM Device.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                MessageBox.Show(sError, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Else
            If Not flgPortOpened Then
                Me.showStatus(sError)
            End If
        End If

        InitGSMDevice = flgPortOpened
	End Function
	
	''' <summary>
	''' Turns a list of prefixes separated by commas or spaces into a quoted SQL IN list. Embedded
	''' single quotes are doubled. For example, "0812, 0813  0814" becomes "'0812','0813','0814'".
	''' </summary>
	Private Sub normalizeTelcoPrefix(ByRef inputString As String)
		inputString = Replace(inputString, ",", " ")
		While InStr(inputString, "  ", CompareMethod.Text) > 0
			inputString = Replace(inputString, "  ", " ")
		End While
		inputString = Trim(inputString)
		inputString = Replace(inputString, "'", "''")
		inputString = Replace(inputString, " ", "','")
		inputString = "'" & inputString & "'"
	End Sub
	
	''' <summary>
	''' Sends queued outbox records through every device from getGSMDevices. It returns at once if a
	''' send or receive is already running. If an incoming message is flagged, it starts the receive
	''' thread instead and does no sending on this call.
	''' </summary>
	Private Sub sendSMS()
		Dim objGSM As clsNokia7110
		Dim Outbox As tableGSMOutbox
		Dim moreCriteria As String
		Dim checkCriteria As String
		Dim item As System.Windows.Forms.ListViewItem
		Dim outboxColle As ArrayList
		
		If Me.m_IsSendingSMS Or Me.m_IsReceivingSMS Then
			Exit Sub
		End If
		
		If Me.m_IsIncomingSMS Then
			m_IsIncomingSMS = False
            m_GSMEngineReceiveSMSThread = New System.Threading.Thread(AddressOf receiveSMS)
			Me.m_GSMEngineReceiveSMSThread.Start()
			
			Exit Sub
		End If
		
		Me.m_IsSendingSMS = True
		
		outboxColle = getGSMDevices()
		
		For Each objGSM In outboxColle
			If Not m_IsEngineRunning Then GoTo FinishProc
			checkCriteria = objGSM.telcoPrefix
			
			' A device whose telcoPrefix is "[all]" (any letter case) takes every queued record.
			' Otherwise it takes only records whose receiver number starts with one of its
			' four-character prefixes.
			If StrComp(checkCriteria.ToLower, "[all]") <> 0 Then
				Call normalizeTelcoPrefix(checkCriteria)
				moreCriteria = "WHERE LEFT(receiverno,4) IN (" & checkCriteria & ") AND status_id in (3,4) AND deleted = 0"
			Else
				moreCriteria = "WHERE status_id in (3,4) AND deleted = 0"
			End If
			
			Outbox = New tableGSMOutbox(dbConn)
			
			
			With Outbox
				If .SelectTop5(moreCriteria) And .MoveFirst Then
					Do 
						If Not m_IsEngineRunning Then Exit Do
						showStatus2("Sending SMS to " & getPhoneNumber(.receiverno, True) & " ...")
						
						' The record is marked as sending and saved before the send is attempted.
						' Its list icon is updated only when the Outbox folder is displayed.
						.Status_id = tableGSMOutbox.enum_status.Sending_Unread
						.Update()
						
						If Me.m_CurrentFolder = tableGSMOutbox.enum_Folder.Outbox Then
							For	Each item In Me.lstOutbox.Items
								If item.Tag = .Id Then
									Call Me.showFontIcon(item, tableGSMOutbox.enum_Folder.Outbox, tableGSMOutbox.enum_status.Sending_Unread)
									Exit For
								End If
							Next 
						End If
						
						Try
							' When IsExpired is true the record is not sent. It keeps the
							' Sending_Unread status it was just given.
							If Not IsExpired(Me.dbConn) Then
								Call sendRecordToGSMDevice(Outbox, objGSM)
							End If
						Catch ex As Exception
							.Status_id = tableGSMOutbox.enum_status.Failed_Unread
							.errmsg = ex.Message
							.Update()
						End Try
					Loop While .MoveNext
				End If
				.Dispose()
			End With
			Outbox = Nothing
			showStatus2("")
		Next 
		
' Reached after all devices are done or when the engine stops. The devices are always released and
' the sending flag cleared here, so a later call can run.
FinishProc: 
		Call releaseGSMDevice()
		Me.m_IsSendingSMS = False
	End Sub
	''' <summary>
	''' Sends one PDU with AT+CMGS. The length given to AT+CMGS leaves out the service-centre part,
	''' whose octet count is in the first byte. For example, 60 hex characters starting with "07"
	''' give 30 - (7 + 1) = 22. The PDU is sent only after the "&gt;" prompt and is ended with
	''' Ctrl+Z. A missing prompt or a failed write throws, while the reply to the PDU maps to OK,
	''' ERROR or UNKNOWN.
	''' </summary>
	Private Function sendSMSInPDUMode(ByVal gsmDevice As clsNokia7110, ByVal GSMData As String, ByRef msgIdx As Long) As clsNokia7110.enum_GSMStatus
		Dim lenPDUMsg As Integer
		Dim smsLen As Byte
		
		Dim RetCode As clsNokia7110.enum_GSMStatus
		
		smsLen = hexToByte(Microsoft.VisualBasic.Left(GSMData, 2)) + 1
		lenPDUMsg = (GSMData.Length / 2) - smsLen
		
		With gsmDevice
			If .sendATCommand("AT+CMGS=" & lenPDUMsg, False, clsNokia7110.enum_EndChr.CR, clsNokia7110.enum_ResponseCode.ALL) And .IsGTReceived Then
				If Not (.sendATCommand(GSMData, False, clsNokia7110.enum_EndChr.CTRL_Z, clsNokia7110.enum_ResponseCode.ALL)) Then
					Throw New Exception("Error during sending GSMData")
				Else
					If .IsOKReceived Then
						RetCode = clsNokia7110.enum_GSMStatus.ERR_OK
					ElseIf .IsERRORReceived Then 
						RetCode = clsNokia7110.enum_GSMStatus.ERR_ERROR
					Else
						RetCode = clsNokia7110.enum_GSMStatus.ERR_UNKNOWN
					End If
				End If
			Else
				Throw New Exception("Error during sending AT+CMGS=" & lenPDUMsg)
			End If
		End With
		sendSMSInPDUMode = RetCode
	End Function
	''' <summary>
	''' Adds "+" to numbers of nine or more characters that do not start with "0". For example,
	''' "123456789" becomes "+123456789", while "0123456789" stays unchanged.
	''' </summary>
	Private Sub verifyMFBPhoneNo(ByRef strInputNumber As String)
		If strInputNumber.Length >= 9 And StrComp(Microsoft.VisualBasic.Left(strInputNumber, 1), "0") <> 0 Then
			strInputNumber = "+" & strInputNumber
		End If
	End Sub
	''' <summary>
	''' Reads a hex string from right to left, multiplying the place value by 16 at each digit. For
	''' example, "1A" gives 10 + 1*16 = 26. Letter case is ignored.
	''' </summary>
	Private Function hexToByte(ByVal strHex As String) As Byte
		Dim temp, i As Integer
		Dim Alphabets As String
		Dim Value, digit As Byte
		
		strHex = strHex.ToUpper
		Alphabets = "0123456789ABCDEF"
		temp = 1
		Value = 0
		For i = strHex.Length - 1 To 0 Step -1
			digit = Alphabets.IndexOf(strHex(i))
			Value = Value + (digit * temp)
			temp = temp * 16
		Next 
		hexToByte = Value
	End Function
	
	''' <summary>
	''' The first byte is read as a header length n, the first (n+1)*2 hex characters are taken as
	''' the header, and the rest as data. For example, "0500030A0201" plus data gives n = 5. Its
	''' last byte is 01 and the one before it is 02, so the last is not greater and 2 is at most 10,
	''' which counts as segmented. If the input is not segmented, the whole input is returned in
	''' sUDH and sHexData is empty.
	''' </summary>
	Private Sub verifyHexcode(ByVal inputString As String, ByRef sUDH As String, ByRef sHexData As String)
		Dim sFirstbytes, sUDHData, sPartialUDH As String
		Dim udhLen, temp1, temp2 As Byte
		Dim Segmented As Boolean
		sFirstbytes = Microsoft.VisualBasic.Left(inputString, 2)
		udhLen = hexToByte(sFirstbytes)
		sUDHData = Microsoft.VisualBasic.Left(inputString, (udhLen + 1) * 2)
		sHexData = Mid(inputString, ((udhLen + 1) * 2) + 1)
		
		If sUDHData.Length >= inputString.Length Or sHexData.Length = 0 Then
			Segmented = False
		Else
			
			sPartialUDH = Microsoft.VisualBasic.Right(sUDHData, 2)
			temp1 = hexToByte(sPartialUDH)
			sPartialUDH = Microsoft.VisualBasic.Left(Microsoft.VisualBasic.Right(sUDHData, 4), 2)
			temp2 = hexToByte(sPartialUDH)
			
			' If the last header byte is greater than the one before it, the header counts as
			' segmented only when it starts with "060504".
			If temp1 > temp2 Then
				sPartialUDH = UCase(Microsoft.VisualBasic.Left(sUDHData, 6))
				If StrComp(sPartialUDH, "060504") = 0 Then
					Segmented = True
				Else
					Segmented = False
				End If
			Else
				If temp2 > 10 Then
					Segmented = False
				Else
					Segmented = True
				End If
			End If
		End If
		
		If Segmented Then
			sUDH = sUDHData
		Else
			sHexData = ""
			sUDH = inputString
		End If
	End Sub
	
	''' <summary>
	''' Splits the hex payload into header and data with verifyHexcode and sends both through MFB as
	''' an unclassed message.
	''' </summary>
	Private Function MFBSendHex(ByVal receiver As String, ByVal SMS2Send As String) As clsNokia7110.enum_GSMStatus
		Dim strUDH, strSMSData As String
		
		
		Call verifyMFBPhoneNo(receiver)
		Call verifyHexcode(SMS2Send, strUDH, strSMSData)
		
		
		CType(Me.MFB.SMS, MFB181._FBSms).MustWait = False
		m_SMSAck = 0
		CType(Me.MFB.SMS, MFB181._FBSms).SendHex(receiver, strSMSData, strUDH, MFB181.fbSmsClass.fbNoClass, False)
		' Waits until m_SMSAck is set elsewhere to 1 (sent) or 2 (failed), or 40 seconds pass, which
		' counts as failed. DoEvents keeps messages flowing meanwhile. Any other nonzero value returns
		' the enum's zero value.
		Dim lnTimeOut As Integer = 200 '40 seconds
		While m_SMSAck = 0 And lnTimeOut > 0
			System.Windows.Forms.Application.DoEvents()
			System.Threading.Thread.Sleep(200)
			lnTimeOut = lnTimeOut - 1
		End While
		If m_SMSAck = 1 Then
			MFBSendHex = clsNokia7110.enum_GSMStatus.ERR_OK
		ElseIf m_SMSAck = 2 Or m_SMSAck = 0 Then
			MFBSendHex = clsNokia7110.enum_GSMStatus.ERR_ERROR
		End If
	End Function
	
	
	''' <summary>
	''' Sends plain text and waits on m_SMSAck in the same way as MFBSendHex. Both 7-bit flash
	''' content types are sent with the flash class, and every other type without a class.
	''' </summary>
	Private Function MFBSendText(ByVal receiver As String, ByVal SMS2Send As String, ByVal contentId As tableGSMOutbox.enum_content_type) As clsNokia7110.enum_GSMStatus
		Call verifyMFBPhoneNo(receiver)
		
		CType(Me.MFB.SMS, MFB181._FBSms).MustWait = False
		m_SMSAck = 0
		Select Case contentId
			Case tableGSMOutbox.enum_content_type._7Bit_Flash, tableGSMOutbox.enum_content_type._7Bit_Flash_Report
				CType(Me.MFB.SMS, MFB181._FBSms).SendMessage(receiver, SMS2Send, MFB181.fbSmsClass.fbClassFlash, False)
			Case Else
				CType(Me.MFB.SMS, MFB181._FBSms).SendMessage(receiver, SMS2Send, MFB181.fbSmsClass.fbNoClass, False)
				
		End Select
		Dim lnTimeOut As Integer = 200 '40 seconds
		While m_SMSAck = 0 And lnTimeOut > 0
			System.Windows.Forms.Application.DoEvents()
			System.Threading.Thread.Sleep(200)
			lnTimeOut = lnTimeOut - 1
		End While
		If m_SMSAck = 1 Then
			MFBSendText = clsNokia7110.enum_GSMStatus.ERR_OK
		ElseIf m_SMSAck = 2 Or m_SMSAck = 0 Then
			MFBSendText = clsNokia7110.enum_GSMStatus.ERR_ERROR
		End If
	End Function
	
	''' <summary>
	''' The hex payload is decoded into Unicode text first. If decoding throws, the error is
	''' swallowed and the original string is sent unchanged. As in MFBSendText, flash content types
	''' select the flash class and the reply is awaited through m_SMSAck.
	''' </summary>
	Private Function MFBSendUnicode(ByVal receiver As String, ByVal SMS2Send As String, ByVal contentId As tableGSMOutbox.enum_content_type) As clsNokia7110.enum_GSMStatus
		Dim objUnicodeConvert As clsUnicodeConvert
		
		Call verifyMFBPhoneNo(receiver)
		
		objUnicodeConvert = New clsUnicodeConvert
		Try
			SMS2Send = objUnicodeConvert.HexcodeToUnicode(SMS2Send)
		Catch ex As Exception
		End Try
		CType(Me.MFB.SMS, MFB181._FBSms).MustWait = False
		m_SMSAck = 0
		Select Case contentId
			Case tableGSMOutbox.enum_content_type._Unicode_Flash, tableGSMOutbox.enum_content_type._Unicode_Flash_Report
				CType(Me.MFB.SMS, MFB181._FBSms).SendUnicode(receiver, SMS2Send, MFB181.fbSmsClass.fbClassFlash, False)
			Case Else
				CType(Me.MFB.SMS, MFB181._FBSms).SendUnicode(receiver, SMS2Send, MFB181.fbSmsClass.fbNoClass, False)
		End Select
		
		Dim lnTimeOut As Integer = 200 '40 seconds
		While m_SMSAck = 0 And lnTimeOut > 0
			System.Windows.Forms.Application.DoEvents()
			System.Threading.Thread.Sleep(200)
			lnTimeOut = lnTimeOut - 1
		End While
		
		If m_SMSAck = 1 Then
			MFBSendUnicode = clsNokia7110.enum_GSMStatus.ERR_OK
		ElseIf m_SMSAck = 2 Or m_SMSAck = 0 Then
			MFBSendUnicode = clsNokia7110.enum_GSMStatus.ERR_ERROR
		End If
		
	End Function
End Class
