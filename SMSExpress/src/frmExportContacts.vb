' Exports the contacts selected in a list view to the first connected GSM device, writing each one
' as an AT phonebook entry. The constructor keeps the list view, the main form and the target
' memory, and the timer's Elapsed handler turns itself off and runs the export once. The export
' collects contact Ids from the selected items and loads the matching rows through the main form's
' database connection. It then selects phone or SIM storage with AT+CPBS and sends one AT+CPBW per
' row, updating the progress bar and status label as it goes.
Option Strict Off
Option Explicit On
Public Class frmExportContacts
    Inherits System.Windows.Forms.Form

	''' <summary>
	''' Only references are stored, so the list view's selection is read when the timer fires, not
	''' when the form is built.
	''' </summary>
	Public Sub New(ByVal frmMain As frmSMSExpress, ByVal lst As ListView, ByVal memory As enum_memory)
		MyBase.New()
		
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		
		lstContact = lst
		m_frmMain = frmMain
		m_Memory = memory
	End Sub

	Private lstContact As ListView
	Private m_frmMain As frmSMSExpress

    ''' <summary>
    ''' DoEvents lets the label repaint while the export runs on the UI thread. It also lets other
    ''' queued UI events run partway through the export.
    ''' </summary>
    Private Sub showStatus(ByVal msg As String)
        lblStatus.Text = msg
        System.Windows.Forms.Application.DoEvents()
    End Sub
	
    Public Enum enum_memory As Integer
        Phone_Memory = 0
        SIM_Memory = 1
    End Enum
	
	Private m_Memory As enum_memory

    ''' <summary>
    ''' Turns a list item's Tag into number text for the IN list. A tag that does not parse as Long
    ''' becomes NULL, which matches no row. For example, tag "42" gives "42", and Nothing gives ""
    ''' and then "NULL".
    ''' </summary>
    Private Function toSqlId(ByVal tag As Object) As String
        Dim id As Long
        If Long.TryParse(CStr(tag), id) Then Return id.ToString
        Return "NULL"
    End Function
	
    Private Sub exportContact(ByVal memory As enum_memory)
        Dim cancel As Boolean
        Dim exported As Boolean


        Try

            ' With nothing selected the form warns and closes, because there is nothing to export.
            If lstContact.SelectedItems.Count <= 0 Then
                MessageBox.Show("Please select contacts for export.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.Close()
                Exit Sub
            End If

            Dim x As ListViewItem
            Dim bGroupSelected As Boolean = False
            Dim contactID As String = ""
            For Each x In lstContact.SelectedItems
                ' Only items with image index 18 count as contacts, and any other item is treated
                ' as a group. Three selected contacts give a list such as "5,9,12".
                If x.ImageIndex = 18 Then
                    If contactID = "" Then
                        contactID = toSqlId(x.Tag)
                    Else
                        contactID &= "," & toSqlId(x.Tag)
                    End If
                Else
                    bGroupSelected = True
                End If
            Next

            If bGroupSelected Then
                If MessageBox.Show("Contact group will not export. Do you want to continue?", "SMS Express", Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub
            End If
            ' When only groups were selected, no Ids remain, so the form closes without touching
            ' the device.
            If contactID = "" Then Me.Close() : Exit Sub

            Dim rs As tablePhoneBook

            Dim strWhere As String = "WHERE Id IN (" & contactID & ")"

            rs = New tablePhoneBook(m_frmMain.dbConn)
            Try
                With rs

                    ' Rows are written only when the query succeeds and a first row exists. The
                    ' progress maximum equals the number of rows found.
                    If .SelectAll(strWhere) And .MoveFirst Then
                        With Me.pgBar
                            .Minimum = 0
                            .Maximum = rs.getTotalRecordsFound
                            .Value = .Minimum
                        End With

                        Dim arrDevice As ArrayList = modSMSExpress.getGSMDevices
                        Dim gsmDevice As clsNokia7110
                        Try
                            If arrDevice.Count > 0 Then


                                Dim CMDString As String
                                ' Only the first device in the list is used, even when several are
                                ' connected.
                                gsmDevice = arrDevice(0)
                                Select Case gsmDevice.ConnectionType

                                    Case tableCOMPort.enum_ConnectionType.Bluetooth, tableCOMPort.enum_ConnectionType.DLR3

                                        '- select memory first
                                        Select Case memory
                                            Case Is = frmExportContacts.enum_memory.Phone_Memory
                                                CMDString = "AT+CPBS=""ME"",""ME"""
                                                showStatus("Selecting device storing memory (Phone Memory) ...")
                                            Case Is = frmExportContacts.enum_memory.SIM_Memory
                                                CMDString = "AT+CPBS=""SM"",""SM"""
                                                showStatus("Selecting device storing memory (SIM Memory) ...")
                                        End Select


                                        ' Success needs both a sent command and an OK reply. On
                                        ' failure the user can carry on with whatever memory is
                                        ' already selected.
                                        If Not (gsmDevice.sendATCommand(CMDString, False, clsNokia7110.enum_EndChr.CR, clsNokia7110.enum_ResponseCode.ALL) And gsmDevice.IsOKReceived) Then
                                            If MessageBox.Show("Unable to select storing memory. Do you want to continue?", "SMS Express", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                                                cancel = True
                                            End If
                                        End If

                                        ' The jump lands after the inner Finally, so
                                        ' releaseGSMDevice still runs, and the record set is
                                        ' disposed further out.
                                        If cancel = True Then GoTo exitExportContact

                                        Dim strToWrite As String
                                        Dim name As String
                                        Dim phoneNo As String
                                        Do

                                            ' The name falls back from QuickName to FirstName to
                                            ' LastName. The number falls back from mobile to
                                            ' personal, work and then other, and stays blank if
                                            ' all four are empty.
                                            name = rs.QuickName
                                            If Trim(name) = "" Then
                                                name = rs.FirstName
                                                If Trim(name) = "" Then name = rs.LastName
                                            End If

                                            phoneNo = rs.PhoneMobile
                                            If Trim(phoneNo) = "" Then
                                                phoneNo = rs.PhonePersonal
                                                If Trim(phoneNo) = "" Then
                                                    phoneNo = rs.PhoneWork
                                                    If Trim(phoneNo) = "" Then
                                                        phoneNo = rs.PhoneOther
                                                    End If
                                                End If
                                            End If

                                            ' A phone "5551234" and name "Ann" give
                                            ' AT+CPBW=,"5551234",,"Ann". The empty index asks the
                                            ' device to use the first free location.
                                            strToWrite = "AT+CPBW=," & Chr(34) & phoneNo & Chr(34) & ",," & Chr(34) & name & Chr(34)

                                            showStatus("Transfering contacts (" & name & ") to your GSM Device ...")
                                            If Not (gsmDevice.sendATCommand(strToWrite, False, clsNokia7110.enum_EndChr.CR, clsNokia7110.enum_ResponseCode.ALL) And gsmDevice.IsOKReceived) Then
                                                If MessageBox.Show("Unable to write " & name & " - " & phoneNo & " into GSM Device." & vbCrLf & "Do you want to continue?", "SMS Express", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                                                    cancel = True
                                                End If
                                            End If
                                            ' Cancelling stops the loop. exported is still set
                                            ' afterwards, but the success message is suppressed
                                            ' because cancel is True.
                                            If cancel = True Then Exit Do

                                            With pgBar
                                                ' Since the maximum is the row count, the bar
                                                ' reaches its end after the last write.
                                                .Value += 1
                                                System.Windows.Forms.Application.DoEvents()
                                            End With
                                        Loop While rs.MoveNext = True
                                        exported = True


                                    ' For these connection types nothing is written and exported
                                    ' stays False, so the form stays open after the error.
                                    Case tableCOMPort.enum_ConnectionType.IrDA, tableCOMPort.enum_ConnectionType.FBUS

                                        'write phonebook entry not supported for IrDA and FBUS
                                        MessageBox.Show("Sorry, write phone book entry is not available for " & gsmDevice.ConnectionType.ToString & " connection type.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)

                                End Select
                            End If
                        Finally
                            releaseGSMDevice()
                        End Try
exitExportContact:
                    End If
                End With
            Finally
                rs.Dispose()
                rs = Nothing
            End Try
            ' The success message and close happen only when the loop ran without cancel. Without
            ' a device, or on an unsupported link, the form stays open with no message.
            If cancel = False AndAlso exported Then
                MessageBox.Show("Export contact to GSM Device successfully.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Close()
            End If
        Catch ex As Exception
            ' Any exception is logged and shown, and the form is left open.
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
            MessageBox.Show("Unable to export contacts to GSM Device." & vbCrLf & ex.Message, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
	
	
	
	Private Sub Timer1_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer1.Elapsed
        ' Disabling the timer first stops it firing again during the long export, which pumps
        ' events through DoEvents.
        Me.Timer1.Enabled = False
		
		exportContact(m_Memory)
		
	End Sub
End Class
