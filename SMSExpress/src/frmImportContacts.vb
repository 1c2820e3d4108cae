''' <summary>
''' Reads the phone book of the first connected GSM device (AT+CPBR) into the contacts folder
''' CurrentFolder. Starts by itself two seconds after opening, as frmExportContacts does.
''' </summary>
Public Class frmImportContacts

    ''' <summary>
    ''' Supplies dbConn for tablePhoneBook. It must be set before Timer1 fires.
    ''' </summary>
    Public frmMain As frmSMSExpress
    ''' <summary>
    ''' Folder id written into phonebook_folder of every imported contact.
    ''' </summary>
    Public CurrentFolder As Long

    Private Sub showStatus(ByVal msg As String)
        lblStatus.Text = msg
        ' DoEvents lets the label and progress bar repaint between the slow device reads, which
        ' run on the calling thread.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Each valid entry becomes a contact with its name as FirstName and its number as
    ''' PhoneMobile. Returns OK when at least one contact was added.
    ''' </summary>
    Private Sub importContact()
        Dim count As Integer = 0
        Try
            ' Only the first device in the list is read, even when several are connected.
            Dim arrDevice As ArrayList = modSMSExpress.getGSMDevices
            Try
                If arrDevice.Count <= 0 Then
                    MessageBox.Show("No GSM Device is connected. Please start the engine first.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    Dim gsmDevice As clsNokia7110 = arrDevice(0)
                    ' Only Bluetooth and DLR3 read entries, and IrDA and FBUS get a message. Any
                    ' other type matches no case, so count stays 0 and the form closes.
                    Select Case gsmDevice.ConnectionType
                        Case tableCOMPort.enum_ConnectionType.Bluetooth, tableCOMPort.enum_ConnectionType.DLR3
                            Dim idxFrom, idxTo As Integer
                            showStatus("Reading phone book size ...")
                            ' The range the device reports sets both the progress-bar bounds and
                            ' the loop. For example, 1 to 250 gives 250 reads with one status
                            ' update each. If the call fails, nothing is read.
                            If gsmDevice.getPhoneBookRange(idxFrom, idxTo) Then
                                pgBar.Minimum = idxFrom
                                pgBar.Maximum = idxTo
                                pgBar.Value = idxFrom
                                ' One table object serves every entry. Its three fields are
                                ' assigned again before each AddNew.
                                Dim tbl As New tablePhoneBook(frmMain.dbConn)
                                For i As Integer = idxFrom To idxTo
                                    showStatus("Reading phone book entry " & i & " of " & idxTo & " ...")
                                    Dim entry As clsNokia7110.clsPhoneBookEntry = gsmDevice.getPhoneBookEntry(i)
                                    ' A Nothing entry ends the whole read early. An invalid entry
                                    ' is only skipped and still advances the bar.
                                    If entry Is Nothing Then Exit For
                                    If entry.IsValidEntry Then
                                        tbl.FirstName = entry.Name
                                        tbl.PhoneMobile = entry.Number
                                        tbl.phonebook_folder = CurrentFolder
                                        ' The first failed insert stops the import. Contacts
                                        ' already added stay in the table and are counted.
                                        If Not tbl.AddNew Then
                                            MessageBox.Show(tbl.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            Exit For
                                        End If
                                        count += 1
                                    End If
                                    pgBar.Value = i
                                Next
                                tbl.Dispose()
                            End If
                        Case tableCOMPort.enum_ConnectionType.IrDA, tableCOMPort.enum_ConnectionType.FBUS
                            MessageBox.Show("Sorry, read phone book entry is not available for " & gsmDevice.ConnectionType.ToString & " connection type.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Select
                End If
            Finally
                ' Finally releases the device even when a read throws, before the outer Catch logs
                ' and reports the error.
                releaseGSMDevice()
            End Try

            ' With no contacts added the form closes, so ShowDialog returns Cancel instead of OK.
            If count > 0 Then
                MessageBox.Show(count & " contact(s) imported from GSM Device.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                Me.Close()
            End If
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
            MessageBox.Show("Unable to import contacts from GSM Device." & vbCrLf & ex.Message, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Timer1_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer1.Elapsed
        ' Disabled first so the timer starts the import once and does not fire again while the
        ' slow read runs.
        Me.Timer1.Enabled = False
        importContact()
    End Sub
End Class
