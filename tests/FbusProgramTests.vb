Imports SMS_Express

''' <summary>FBUS/IrDA devices in the program, through the main window's MFB control.</summary>
Public Class FbusProgramTests
    ' With an FBUS device active, Start Engine and the FBUS and IrDA connection tests end at the licence check.
    <Fact>
    Public Sub FbusLicenceRefused()
        Dim frm As frmSMSExpress = TestApp.Main()
        ' The current active rows are set to 3 so that the new row is the only one with Active =
        ' 1. The Finally block turns those 3s back into 1s. The new row takes the newest Services
        ' Id through MAX(Id).
        TestApp.Exec("UPDATE COMPort SET Active = 3 WHERE Active = 1; INSERT INTO Services (name, TelcoPrefix) VALUES ('J26 Tel', '[all]');" &
                     "INSERT INTO COMPort (name, COM, Service_Id, SimCardNo, Active, Type) SELECT 'J26 Nokia', 1, MAX(Id), '0123456789', 1, 3 FROM Services")
        Try
            TestApp.Start(Sub() frm.cmnuStartStopEngine.PerformClick())
            ' The first message box must be the licence refusal.
            Assert.Equal("Connection failed. Please contact your software provider.", TestApp.AnswerMessageBox())
            ' A second message box follows. It is dismissed without its text being checked.
            TestApp.AnswerMessageBox()
            ' Waits until the toolbar caption, the status label and the control all show the
            ' stopped state.
            TestApp.WaitUntil(Function() frm.tbStartStopSMSEngine.Text = "Start Engine" AndAlso frm.m_lblConnectedGSM.Text = "Disconnected." AndAlso Not frm.MFB.Connected)

            TestApp.Start(Sub() frm.mnuCOMPort.PerformClick())
            Dim gsm As frmGSMSetting = TestApp.WaitForm(Of frmGSMSetting)()
            TestApp.Run(Sub()
                            ' Selecting tab 0 first makes the switch to tab 1 a real change, even
                            ' if tab 1 was already selected.
                            gsm.TabControl1.SelectedIndex = 0
                            gsm.TabControl1.SelectedIndex = 1
                            gsm.lstComPort.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = "J26 Nokia").Selected = True
                        End Sub)
            ' Indices 3 and 1 of the connection-type list each reach the same licence refusal.
            For Each type As Integer In {3, 1}
                TestApp.Run(Sub() gsm.cboConnType.SelectedIndex = type)
                TestApp.Start(Sub() gsm.btnTestConnection.PerformClick())
                Assert.Equal("Connection failed. Please contact your software provider.", TestApp.AnswerMessageBox())
            Next
            TestApp.Run(Sub() gsm.Close())
            ' Refused tests must not leave the control connected.
            Assert.False(TestApp.Run(Function() frm.MFB.Connected))
        Finally
            ' Runs even when an assertion fails, so the parked rows are always restored.
            TestApp.Exec("DELETE FROM COMPort WHERE name = 'J26 Nokia'; UPDATE COMPort SET Active = 1 WHERE Active = 3")
        End Try
    End Sub

    ' Behind the check, queued 7-bit, Unicode and 8-bit messages go out through MFB.SMS and end on SMSSendAck;
    ' a refused acknowledgement marks the message Failed.
    <Fact>
    Public Sub FbusSend()
        Dim unicode As String = Nothing
        ' The hex text is returned through the ByRef argument. The later assertions expect it as
        ' the stored userdata of a content-5 row.
        cvUnicode2Hexcode("J26 Привет", unicode)
        Connect()
        Try
            ' The content ids are 1, 5 and 3. Each receiver differs only in its last digit, so the
            ' LIKE pattern '011111110_' matches exactly these rows.
            Queue(1, "J26 seven bit", "0111111101")
            Queue(5, unicode, "0111111102")
            Queue(3, "0605040B8423F0DEADBEEF", "0111111103")
            ' All three rows must reach folder 3 with status 1. They only move there because
            ' Connect sets ShiftToSent.
            TestApp.WaitUntil(Function() TestApp.Query("SELECT Id FROM GSMOutbox WHERE receiverno LIKE '011111110_' AND folder = 3 AND Status_id = 1").Count = 3)
            Assert.Equal({"0111111101|J26 seven bit|1", "0111111102|" & unicode & "|1", "0111111103|0605040B8423F0DEADBEEF|1"},
                         TestApp.Query("SELECT receiverno, userdata, Totalsms FROM smslog WHERE receiverno LIKE '011111110_' ORDER BY receiverno"))

            ' The control under the engine is disconnected, so the next row gets no
            ' acknowledgement.
            TestApp.Run(Sub() TestApp.Main().MFB.Disconnect())
            Queue(1, "J26 no ack", "0111111104")
            ' The row stays in folder 2 with status 7.
            TestApp.WaitUntil(Function() TestApp.Query("SELECT Id FROM GSMOutbox WHERE receiverno = '0111111104' AND folder = 2 AND Status_id = 7").Count = 1)
            ' A message that failed is not written to smslog.
            Assert.Empty(TestApp.Query("SELECT Id FROM smslog WHERE receiverno = '0111111104'"))
        Finally
            Disconnect()
        End Try
    End Sub

    ' A message the phone delivers raises IncomingSMS; it is read from the phone's inbox, stored in the Inbox
    ' (Unicode as hex) and deleted from the phone.
    <Fact>
    Public Sub FbusReceive()
        Dim frm As frmSMSExpress = TestApp.Main(), unicode As String = Nothing
        cvUnicode2Hexcode("J26 Привет", unicode)
        Connect()
        Try
            TestApp.Run(Sub()
                            ' Turns on deletion after reading; the poll at the end checks this.
                            SetField("m_Del_After_Read", True)
                            ' Node 0 under the root is selected so that lstInbox lists the new
                            ' rows.
                            frm.tvFolder.SelectedNode = frm.tvFolder.Nodes(0).Nodes(0)
                            ' Deliver is not a member of the declared type, so the call is made
                            ' late-bound through Object.
                            CObj(frm.MFB.SMS).Deliver("+60122226001", "J26 hello")
                            CObj(frm.MFB.SMS).Deliver("+60122226002", "J26 Привет")
                        End Sub)
            ' The sender is stored without the leading "+". The receiver is the simCardNo that
            ' Connect gives the device.
            TestApp.WaitUntil(Function() TestApp.Query("SELECT Id FROM GSMOutbox WHERE sender LIKE '6012222600_' AND folder = 1").Count = 2)
            Assert.Equal({"60122226001|0123456789|J26 hello|1|1", "60122226002|0123456789|" & unicode & "|5|1"},
                         TestApp.Query("SELECT sender, receiverno, userdata, content_id, Status_id FROM GSMOutbox WHERE sender LIKE '6012222600_' ORDER BY sender"))
            Assert.True(TestApp.Run(Function() frm.lstInbox.Items.Cast(Of ListViewItem)().Any(Function(i) i.SubItems(1).Text = "J26 Привет")))
            ' The SMS object is fetched on the window's thread. The poll then calls Refresh on it
            ' before each check of the phone's inbox.
            Dim sms As MFB181._FBSms = TestApp.Run(Function() frm.MFB.SMS)
            TestApp.WaitUntil(Function()
                                  sms.Refresh()
                                  Return sms.Inbox.Count = 0
                              End Function)
        Finally
            Disconnect()
        End Try
    End Sub

    ' What InitGSMDevice does for an FBUS device once SetLicense has passed, with the engine running.
    Private Shared Sub Connect()
        TestApp.Run(Sub()
                        Dim frm As frmSMSExpress = TestApp.Main(), dev As New clsNokia7110
                        ' Clearing the list first makes this device the only one in it.
                        ClearAllGSMDevices()
                        Assert.True(frm.MFB.Connect("COM1F", MFB181.fbConnectionType.FBUS))
                        dev.ConnectionType = tableCOMPort.enum_ConnectionType.FBUS
                        dev.telcoPrefix = "[all]"
                        dev.simCardNo = "0123456789"
                        dev.smsEngine = frm.MFB
                        ' The Add is followed by releaseGSMDevice, the same pairing the tests use
                        ' wherever they take the device list.
                        getGSMDevices().Add(dev)
                        releaseGSMDevice()
                        ' The flag is set directly because Start Engine stops at the licence
                        ' check.
                        SetField("m_IsEngineRunning", True)
                        ' Sent rows then move to folder 3, which FbusSend waits for.
                        ShiftToSent = True
                    End Sub)
    End Sub

    Private Shared Sub SetField(ByVal name As String, ByVal value As Object)
        ' The field is private, so GetField needs the NonPublic and Instance flags. A misspelt
        ' name makes GetField return Nothing, and the SetValue call then fails.
        GetType(frmSMSExpress).GetField(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(TestApp.Main(), value)
    End Sub

    ' What Stop Engine does: the engine stops, the control disconnects and the device list empties.
    Private Shared Sub Disconnect()
        TestApp.Run(Sub()
                        SetField("m_IsEngineRunning", False)
                        ClearAllGSMDevices()
                    End Sub)
        ' The control must end up disconnected after the device list has been cleared.
        Assert.False(TestApp.Run(Function() TestApp.Main().MFB.Connected))
    End Sub

    Private Shared Sub Queue(ByVal content As Integer, ByVal userdata As String, ByVal receiver As String)
        ' Each row is a pending Outbox row (Status_id 3, folder 2) from sender 'J26', so the
        ' engine picks it up.
        TestApp.Exec(String.Format("INSERT INTO GSMOutbox (content_id, receiverno, userdata, Status_id, folder, sender) VALUES ({0}, '{1}', '{2}', 3, 2, 'J26')", content, receiver, userdata))
    End Sub
End Class
