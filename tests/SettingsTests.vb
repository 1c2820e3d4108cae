Imports SMS_Express

''' <summary>GSM Settings (services, devices, init lines) and Options.</summary>
Public Class SettingsTests
    ''' <summary>
    ''' Started rather than run, since the menu opens a window that WaitForm then returns as T.
    ''' </summary>
    Private Shared Function Open(Of T As Form)(ByVal item As MenuItem) As T
        TestApp.Start(Sub() item.PerformClick())
        Return TestApp.WaitForm(Of T)()
    End Function

    ''' <summary>
    ''' First throws when no row has the text, which fails the test at that point.
    ''' </summary>
    Private Shared Function Row(ByVal lst As ListView, ByVal text As String) As ListViewItem
        Return lst.Items.Cast(Of ListViewItem).First(Function(i) i.Text = text)
    End Function

    ' Runs a click that asks "Yes/No" first and answers Yes.
    Private Shared Function Confirm(ByVal button As Button) As String
        TestApp.Start(Sub() button.PerformClick())
        ' The text of the confirmation is returned so callers can check it names the item.
        Return TestApp.AnswerMessageBox(DialogResult.Yes)
    End Function

    ' An operator picked from the SMSC list fills the service, which is added, changed and deleted.
    <Fact>
    Public Sub Services()
        Dim frm As frmGSMSetting = Open(Of frmGSMSetting)(TestApp.Main().mnuServices)
        TestApp.Start(Sub() frm.btnBrowseSMSC.PerformClick())
        Dim smsc As frmSMSC = TestApp.WaitForm(Of frmSMSC)()
        TestApp.Run(Sub()
                        ' Choosing the country fills the operator list that the row is picked
                        ' from.
                        smsc.cboCountry.SelectedItem = "Malaysia"
                        Row(smsc.lstSMSC, "DiGi").Selected = True
                        smsc.btnOK.PerformClick()
                    End Sub)
        ' The SMSC window only hides after OK, so the wait is on Visible rather than disposal.
        TestApp.WaitUntil(Function() Not smsc.Visible)
        TestApp.Run(Sub()
                        ' The picked operator fills both the service name and the SMSC number.
                        Assert.Equal({"DiGi", "+60162999980"}, {frm.txtServiceName.Text, frm.txtSMSCNumber.Text})
                        frm.txtServiceName.Text = "J02 DiGi"
                        frm.btnServiceAdd.PerformClick()
                        Row(frm.lstServices, "J02 DiGi").Selected = True
                        frm.txtSMSCNumber.Text = "+60162999981"
                        ' With the row selected, the second Add changes that service instead of
                        ' adding one, as the single table row confirms.
                        frm.btnServiceAdd.PerformClick()
                    End Sub)
        ' TelcoPrefix is not set by the form here and reads "[All]".
        Assert.Equal({"J02 DiGi|+60162999981|[All]"}, TestApp.Query("SELECT name, SMSC, TelcoPrefix FROM Services WHERE name LIKE 'J02%'"))
        TestApp.Run(Sub() Row(frm.lstServices, "J02 DiGi").Selected = True)
        ' The delete confirmation names the service.
        Assert.Contains("J02 DiGi", Confirm(frm.btnServiceDelete))
        TestApp.WaitUntil(Function() TestApp.Query("SELECT Id FROM Services WHERE name LIKE 'J02%'").Count = 0)
        TestApp.Run(Sub() frm.Close())
    End Sub

    ' Devices are added, changed and deleted; ticking one makes it the only active device.
    <Fact>
    Public Sub Devices()
        Dim main As frmSMSExpress = TestApp.Main()
        ' The Ids of devices active before the test, with "0" appended so the IN list put back at
        ' the end is never empty.
        Dim active As String = String.Join(",", TestApp.Query("SELECT Id FROM COMPort WHERE Active = 1").Concat({"0"}))
        TestApp.Exec("INSERT INTO Services (name, SMSC) VALUES ('J03 Net', '+60120000003')")
        Dim frm As frmGSMSetting = Open(Of frmGSMSetting)(main.mnuCOMPort)
        ' Each device is name, connection type index and COM list index: the modem is type 0 on
        ' index 2, the phone type 3 on index 1.
        For Each dev As String() In {New String() {"J03 Modem", "0", "2"}, New String() {"J03 Phone", "3", "1"}}
            TestApp.Run(Sub()
                            frm.txtName.Text = dev(0)
                            frm.cboConnType.SelectedIndex = CInt(dev(1))
                            frm.cboCOMPort.SelectedIndex = CInt(dev(2))
                            frm.cboServices.SelectedItem = "J03 Net"
                            frm.cboBaudRate.SelectedItem = "9600"
                            frm.cboDataBits.SelectedItem = "8"
                            frm.txtSimCardNo.Text = "60111000003"
                            frm.btnCOMAdd.PerformClick()
                        End Sub)
        Next
        Dim activeNow As Func(Of String) = Function() String.Join(",", TestApp.Query("SELECT name FROM COMPort WHERE Active = 1"))
        TestApp.Run(Sub() Row(frm.lstComPort, "J03 Modem").Checked = True)
        ' Ticking one device clears Active on every other, so exactly one name comes back.
        Assert.Equal("J03 Modem", activeNow())
        TestApp.Run(Sub() Row(frm.lstComPort, "J03 Phone").Checked = True)
        Assert.Equal("J03 Phone", activeNow())
        TestApp.Run(Sub()
                        Row(frm.lstComPort, "J03 Modem").Selected = True
                        frm.txtName.Text = "J03 Modem 2"
                        ' With the modem row selected, Add changes that row: a new name and COM
                        ' list index 4.
                        frm.cboCOMPort.SelectedIndex = 4
                        frm.btnCOMAdd.PerformClick()
                    End Sub)
        ' COM is the list index plus one (index 4 gives 5, index 1 gives 2). Type equals the
        ' connection type index, and only the last-ticked phone stays active.
        Assert.Equal({"J03 Modem 2|5|9600|8|0|0", "J03 Phone|2|9600|8|3|1"}, TestApp.Query("SELECT c.name, COM, BaudRate, DataBits, Type, Active FROM COMPort c JOIN Services s ON s.Id = c.Service_Id WHERE s.name = 'J03 Net' ORDER BY c.name"))
        For Each name As String In {"J03 Modem 2", "J03 Phone"}
            TestApp.Run(Sub() Row(frm.lstComPort, name).Selected = True)
            ' Each delete is confirmed, and the confirmation names the device.
            Assert.Contains(name, Confirm(frm.btnCOMDelete))
        Next
        TestApp.WaitUntil(Function() TestApp.Query("SELECT Id FROM COMPort WHERE name LIKE 'J03%'").Count = 0)
        TestApp.Run(Sub() frm.Close())
        ' Ticking devices switched off the ones active before, so those Ids are set active again.
        TestApp.Exec("UPDATE COMPort SET Active = 1 WHERE Id IN (" & active & ")")
    End Sub

    ' An AT device's init lines load and save (one command a CRLF line); FBUS devices take none.
    <Fact>
    Public Sub InitString()
        Dim main As frmSMSExpress = TestApp.Main()
        TestApp.Exec("INSERT INTO Services (name, SMSC) VALUES ('J04 Net', '+60120000004')")
        ' Type 0 is an AT device with one init command. Type 3 takes none.
        TestApp.Exec("INSERT INTO COMPort (name, COM, Type, InitString) VALUES ('J04 Modem', 1, 0, 'AT+CSMS=0'), ('J04 Phone', 2, 3, '')")
        Dim frm As frmGSMSetting = Open(Of frmGSMSetting)(main.mnuInitString)
        TestApp.Run(Sub()
                        frm.cboCOMPortInit.SelectedItem = "J04 Modem"
                        Assert.Equal("AT+CSMS=0", frm.txtInitString.Text)
                        ' Several commands are kept as one string, one command per CRLF-separated
                        ' line.
                        frm.txtInitString.Text = "AT+CSMS=0" & vbCrLf & "AT+CNMI=2,2"
                    End Sub)
        TestApp.Start(Sub() frm.btnCOMPortInitSave.PerformClick())
        ' The save reports its result in a message box, answered with the default answer.
        Assert.Equal("Record updated.", TestApp.AnswerMessageBox())
        Assert.Equal({"AT+CSMS=0" & vbCrLf & "AT+CNMI=2,2"}, TestApp.Query("SELECT InitString FROM COMPort WHERE name = 'J04 Modem'"))
        ' Selecting the type-3 device raises a message box at once, so the selection is started
        ' and the box answered.
        TestApp.Start(Sub() frm.cboCOMPortInit.SelectedItem = "J04 Phone")
        Assert.Contains("No need any Device Init String", TestApp.AnswerMessageBox())
        ' For such a device the save button is disabled.
        Assert.False(TestApp.Run(Function() frm.btnCOMPortInitSave.Enabled))
        TestApp.Run(Sub() frm.Close())
        TestApp.Exec("DELETE FROM COMPort WHERE name LIKE 'J04%'; DELETE FROM Services WHERE name = 'J04 Net'")
    End Sub

    ' Options save every setting and take effect after OK (InitGlobSetting): failure notice, outbox folder,
    ' the Run key; abbreviations are added, edited and deleted; client matching is added, edited and removed.
    <Fact>
    Public Sub Options()
        Dim main As frmSMSExpress = TestApp.Main()
        Dim keys As String() = {"Field_Failed_SMS_MET", "Field_Failed_Receiver", "Field_Enable_Outbox", "Field_Outbox_Path", "Field_Startup"}
        ' The current values are kept for the finally block. An empty one is treated as unset and
        ' deleted there.
        Dim old As String() = keys.Select(Function(k) GetSetting("SMS Express", "Settings", k, "")).ToArray()
        Dim outbox As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "J05Outbox")
        Try
            Dim frm As frmOption = Open(Of frmOption)(main.mnuOptions)
            ' The abbreviation list is on the second tab, whose context menu adds, edits and
            ' deletes.
            TestApp.Run(Sub() frm.TabControl1.SelectedIndex = 1)
            TestApp.Start(Sub() frm.cmnuAdd.PerformClick())
            Dim abbr As frmAddEditAbbreviation = TestApp.WaitForm(Of frmAddEditAbbreviation)()
            TestApp.Run(Sub()
                            abbr.txtOriginal.Text = "J05Tomorrow"
                            abbr.txtAbbreviated.Text = "j5tmr"
                            abbr.btnOK.PerformClick()
                        End Sub)
            ' The in-memory abbreviation table is looked up by the lower-case original, while the
            ' table row keeps "J05Tomorrow" as typed.
            TestApp.WaitUntil(Function() CStr(m_Abbreviation("j05tomorrow")) = "j5tmr")
            TestApp.Run(Sub() Row(frm.lstAbbreviation, "J05Tomorrow").Selected = True)
            TestApp.Start(Sub() frm.cmnuEdit.PerformClick())
            abbr = TestApp.WaitForm(Of frmAddEditAbbreviation)()
            TestApp.Run(Sub()
                            abbr.txtAbbreviated.Text = "j5-2moro"
                            abbr.btnOK.PerformClick()
                        End Sub)
            ' The edit replaces the in-memory entry under the same key rather than adding one.
            TestApp.WaitUntil(Function() CStr(m_Abbreviation("j05tomorrow")) = "j5-2moro")
            Assert.Equal({"J05Tomorrow|j5-2moro"}, TestApp.Query("SELECT Original, Abbreviated FROM Abbreviation WHERE Original = 'J05Tomorrow'"))
            TestApp.Run(Sub() Row(frm.lstAbbreviation, "J05Tomorrow").Selected = True)
            TestApp.Start(Sub() frm.cmnuDelete.PerformClick())
            TestApp.AnswerMessageBox(DialogResult.Yes)
            TestApp.WaitUntil(Function() Not m_Abbreviation.ContainsKey("j05tomorrow"))

            ' Client matching is on the fourth tab.
            TestApp.Run(Sub() frm.TabControl1.SelectedIndex = 3)
            TestApp.Start(Sub() frm.btnNewClient.PerformClick())
            Dim client As frmNewClientMp = TestApp.WaitForm(Of frmNewClientMp)()
            TestApp.Run(Sub()
                            client.txtClientName.Text = "J05Shop"
                            client.txtClientIP.Text = "127.0.0.5"
                            client.txtPassword.Text = "pw5"
                            client.btnSave.PerformClick()
                        End Sub)
            ' The client form hides after saving, so the wait is on Visible.
            TestApp.WaitUntil(Function() Not client.Visible)
            TestApp.Start(Sub() frm.btnEditClient.PerformClick())
            client = TestApp.WaitForm(Of frmNewClientMp)()
            TestApp.Run(Sub()
                            ' Edit opens on the last added client and loads its stored password.
                            Assert.Equal("pw5", client.txtPassword.Text)
                            client.txtClientIP.Text = "127.0.0.6"
                            client.btnSave.PerformClick()
                        End Sub)
            TestApp.WaitUntil(Function() Not client.Visible)
            Assert.Equal({"J05Shop|127.0.0.6|pw5"}, TestApp.Query("SELECT ClientName, ClientIP, Password FROM ClientMap WHERE ClientName = 'J05Shop'"))
            ' The list's second column shows the client IP, updated after the edit.
            Assert.Equal("127.0.0.6", TestApp.Run(Function() Row(frm.lstClient, "J05Shop").SubItems(1).Text))
            Confirm(frm.btnRemoveClient)
            TestApp.WaitUntil(Function() TestApp.Query("SELECT Id FROM ClientMap WHERE ClientName = 'J05Shop'").Count = 0)

            TestApp.Run(Sub()
                            frm.txtFailSMSMet.Value = 7
                            frm.chkFailReceiver.Checked = True
                            ' The receiver is typed with spaces around it. FailReceiver gets it
                            ' trimmed, as checked below.
                            frm.txtFailReceiver.Text = " 60111500005 "
                            frm.chkEnableOutbox.Checked = True
                            frm.txtOutbox.Text = outbox
                            frm.chkStartUp.Checked = True
                            ' Saving closes the form and applies the settings (the wait below is
                            ' on disposal).
                            frm.btnSave.PerformClick()
                        End Sub)
            TestApp.WaitUntil(Function() frm.IsDisposed)
            ' The failure count and the outbox flag are read back as 7 and 1.
            Assert.Equal({7, 1}, {FailSMSMet, CInt(globGetSetting("Field_Enable_Outbox", ""))})
            Assert.Equal("60111500005", FailReceiver)
            ' The file watcher is enabled on the new outbox folder.
            Assert.True(TestApp.Run(Function() main.fsw.EnableRaisingEvents AndAlso main.fsw.Path = outbox))
            ' The startup option stores the executable path under "SMS Express" in the machine Run
            ' key.
            Assert.Equal(Application.ExecutablePath, Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run").GetValue("SMS Express"))
        Finally
            For i As Integer = 0 To keys.Length - 1
                ' Settings that had no value before are deleted; the others get their old value
                ' back.
                If old(i) = "" Then DeleteSetting("SMS Express", "Settings", keys(i)) Else SaveSetting("SMS Express", "Settings", keys(i), old(i))
            Next
            ' InitGlobSetting is run again so the program's globals match the restored settings.
            TestApp.Run(Sub() main.InitGlobSetting())
        End Try
    End Sub
End Class
