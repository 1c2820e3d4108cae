Imports SMS_Express

''' <summary>The modem stand-in on COM7 (socat + GsmModem.exe, in tests/bin) and an active device row "W7 Modem" for it.</summary>
Public Class ModemCOM7
    Implements IDisposable
    Public Const Folder As String = "ModemCOM7"
    Private m_Socat As Process

    Public Sub New()
        TestApp.Main()
        If IO.Directory.Exists(Folder) Then IO.Directory.Delete(Folder, True)
        IO.File.Delete("COM7")
        m_Socat = Process.Start(New ProcessStartInfo("socat", "PTY,link=COM7,raw,echo=0 EXEC:""mono GsmModem.exe " & Folder & """") With {.UseShellExecute = False})
        TestApp.WaitUntil(Function() IO.Directory.Exists(Folder & "/in") And IO.File.Exists("COM7"))
        TestApp.Exec("UPDATE COMPort SET Active = 0; INSERT INTO Services (name, SMSC, TelcoPrefix) VALUES ('W7 Service', '+60120000015', '[all]');" &
                     "INSERT INTO COMPort (name, COM, Service_Id, SimCardNo, BaudRate, DataBits, InitString, Active, Type) VALUES ('W7 Modem', 7, last_insert_rowid(), '60129990007', 19200, 8, 'AT+CPBS=""SM""', 1, 0)")
    End Sub

    Public Shared Function Log() As String()
        Return IO.File.ReadAllLines(Folder & "/at.log")
    End Function

    ''' <summary>Starts or stops the engine with the toolbar button, as a user would.</summary>
    Public Shared Sub Engine(ByVal running As Boolean)
        Dim frm As frmSMSExpress = TestApp.Main()
        Dim caption As String = If(running, "Stop Engine", "Start Engine")
        If TestApp.Run(Function() frm.tbStartStopSMSEngine.Text) <> caption Then TestApp.ClickToolBar(If(running, "Start Engine", "Stop Engine"))
        TestApp.WaitUntil(Function() frm.tbStartStopSMSEngine.Text = caption)
    End Sub

    ''' <summary>Starts the engine and waits until it has sent what other tests left queued (a +CMT: that comes in while
    ''' the program waits for a reply is lost, as with a real modem).</summary>
    Public Shared Sub EngineIdle()
        Engine(True)
        TestApp.WaitUntil(Function() TestApp.Query("SELECT Id FROM GSMOutbox WHERE Status_id IN (3, 4, 5) AND deleted = 0").Count = 0, 180)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Engine(False)
        m_Socat.Kill()
        IO.File.Delete("COM7")
    End Sub
End Class

''' <summary>The AT connection test, the engine, sending, receiving and the test message through the program with the modem stand-in.</summary>
Public Class GsmModemTests
    Implements IClassFixture(Of ModemCOM7)

    ' GSM Settings tests a new device on COM 7 (the modem answers AT with OK) and saves it.
    <Fact>
    Public Sub TestATConnection()
        ModemCOM7.Engine(False)
        TestApp.Start(Sub() TestApp.Main().mnuCOMPort.PerformClick())
        Dim frm As frmGSMSetting = TestApp.WaitForm(Of frmGSMSetting)()
        TestApp.Start(Sub()
                          frm.TabControl1.SelectedIndex = 0
                          frm.TabControl1.SelectedIndex = 1
                          frm.txtName.Text = "W7 Tested"
                          frm.cboConnType.SelectedIndex = 0
                          frm.cboCOMPort.SelectedIndex = 6
                          frm.cboServices.Text = "W7 Service"
                          frm.cboBaudRate.Text = "19200"
                          frm.cboDataBits.Text = "8"
                          frm.txtSimCardNo.Text = "60129990008"
                          frm.btnTestConnection.PerformClick()
                      End Sub)
        Assert.Contains("Test connection successfully", TestApp.AnswerMessageBox(DialogResult.Yes))
        TestApp.WaitUntil(Function() frm.lstComPort.Items.Cast(Of ListViewItem)().Any(Function(i) i.Text = "W7 Tested"))
        TestApp.Run(Sub() frm.Close())
        Assert.Equal({"7|19200|8|60129990008|0"}, TestApp.Query("SELECT COM, BaudRate, DataBits, SimCardNo, Active FROM COMPort WHERE name = 'W7 Tested'"))
        Assert.Equal("AT", ModemCOM7.Log().Last())
    End Sub

    ' Start Engine opens the active device and sends the init sequence with its init line; Stop Engine lets it go.
    <Fact>
    Public Sub EngineStartStop()
        Dim frm As frmSMSExpress = TestApp.Main()
        ModemCOM7.Engine(False)
        Dim before As Integer = If(IO.File.Exists(ModemCOM7.Folder & "/at.log"), ModemCOM7.Log().Length, 0)
        ModemCOM7.Engine(True)
        Assert.Equal("W7 Modem connected.", TestApp.Run(Function() frm.m_lblConnectedGSM.Text))
        Assert.Equal({"ATE0", "AT+CSCA=""+60120000015""", "AT+CMGF=0", "AT+CPBS=""SM"""}, ModemCOM7.Log().Skip(before).Take(4))
        ModemCOM7.Engine(False)
        Assert.Equal("Disconnected.", TestApp.Run(Function() frm.m_lblConnectedGSM.Text))
    End Sub

    ' The outbox thread sends 7-bit, UCS2 and 8-bit-with-UDH rows as PDUs (SMSC field, septets, demo trailer), logs them
    ' and moves them to Sent Items; a long text goes in parts that fit, each with the trailer; the row whose PDU the modem
    ' refuses (+CMS ERROR) becomes Failed with the fail tray icon. Sent Items, on screen, lists the sent rows only; without
    ' "shift to Sent Items" a sent row is deleted and not listed.
    <Fact>
    Public Sub Send()
        Dim frm As frmSMSExpress = TestApp.Main()
        ModemCOM7.EngineIdle()
        TestApp.Run(Sub() frm.tvFolder.SelectedNode = frm.tvFolder.Nodes(0).Nodes(2))
        Dim listed As Func(Of String()) = Function() TestApp.Run(Function() frm.lstOutbox.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text).ToArray())
        Dim longText As String = String.Concat(Enumerable.Repeat("w7 long text ", 20)).Substring(0, 250)
        TestApp.Exec("INSERT INTO GSMOutbox (content_id, receiverno, userdata, Status_id, folder, sender) VALUES (1, '+60123456789', 'hellohello w7 €', 3, 2, 'w7')," &
                     "(5, '+60123456780', '00480065006C006C006F0020004E00E5', 3, 2, 'w7'), (3, '+60123456781', '0605040B8423F0C0FFEE', 3, 2, 'w7'), (1, '6012x', 'w7 refused', 3, 2, 'w7'), (1, '+60123456782', '" & longText & "', 3, 2, 'w7')")
        TestApp.WaitUntil(Function() TestApp.Query("SELECT Id FROM GSMOutbox WHERE sender = 'w7' AND Status_id IN (3, 5)").Count = 0, 90)
        Assert.Equal({"+60123456789|1|3", "+60123456780|1|3", "+60123456781|1|3", "6012x|7|2", "+60123456782|1|3"}, TestApp.Query("SELECT receiverno, Status_id, folder FROM GSMOutbox WHERE sender = 'w7' ORDER BY Id"))
        Assert.Equal({"+60123456789|1", "+60123456780|1", "+60123456781|1", "+60123456782|3"}, TestApp.Query("SELECT receiverno, Totalsms FROM smslog WHERE userdata IN ('hellohello w7 €', '00480065006C006C006F0020004E00E5', '0605040B8423F0C0FFEE', '" & longText & "') ORDER BY Id"))
        Dim sent() As String = IO.File.ReadAllLines(ModemCOM7.Folder & "/sent.txt")
        Dim pdu As String = sent.First(Function(s) s.StartsWith("07910621000010F511000B910621436587F90000AA44E8329BFD4697D9"))
        Dim sms As New GSM.CSMSProtocol
        sms.importSMSSent(pdu)
        Assert.Equal("hellohello w7 € - SMS Express v2.2 (Demo) by www.textvendor.example", sms.TPUserData)
        Dim parts As New List(Of String)
        For Each line As String In sent.Where(Function(s) s.StartsWith("07910621000010F511000B910621436587F2"))
            sms.importSMSSent(line)
            parts.Add(sms.TPUserData)
        Next
        Assert.Equal({longText.Substring(0, 108), longText.Substring(108, 108), longText.Substring(216)}.Select(Function(t) t & " - SMS Express v2.2 (Demo) by www.textvendor.example"), parts)
        Assert.Contains("07910621000010F511000B910621436587F00008AA1000480065006C006C006F0020004E00E5", sent)
        Assert.Contains("07910621000010F551000B910621436587F100F5AA0A0605040B8423F0C0FFEE", sent)
        TestApp.WaitUntil(Function() frm.ntfFail.Visible)
        Assert.Contains("hellohello w7 €", listed())
        Assert.DoesNotContain("w7 refused", listed())

        modSMSExpress.globSaveSetting("Shift_To_Sent_Folder", "0")
        TestApp.Run(Sub() frm.InitGlobSetting())
        Try
            TestApp.Exec("INSERT INTO GSMOutbox (content_id, receiverno, userdata, Status_id, folder, sender) VALUES (1, '+60123456783', 'w7 not kept', 3, 2, 'w7')")
            TestApp.WaitUntil(Function() TestApp.Query("SELECT Id FROM GSMOutbox WHERE userdata = 'w7 not kept'").Count = 0, 60)
            Threading.Thread.Sleep(2000)
            Assert.DoesNotContain("w7 not kept", listed())
        Finally
            modSMSExpress.globSaveSetting("Shift_To_Sent_Folder", "1")
            TestApp.Run(Sub() frm.InitGlobSetting())
        End Try
    End Sub

    ' Messages given to the modem are announced (+CMT:), listed (AT+CMGL=4), stored with sender, time and text (7-bit in
    ' the Inbox, UCS2 as hex, the phone's sent copy in Sent Items) and deleted on the modem; the tray shows unread mail and
    ' the incoming-SMS file option writes each text to a file.
    <Fact>
    Public Sub Receive()
        Dim frm As frmSMSExpress = TestApp.Main()
        ModemCOM7.EngineIdle()
        Dim inbox As String = IO.Path.GetFullPath("InboxW7")
        If IO.Directory.Exists(inbox) Then IO.Directory.Delete(inbox, True)
        modSMSExpress.globSaveSetting("Field_Output_Incoming_SMS", "1")
        modSMSExpress.globSaveSetting("Field_Output_SMS_Path", inbox)
        TestApp.Run(Sub() frm.InitGlobSetting())
        Dim lastId As String = TestApp.Query("SELECT IFNULL(MAX(Id), 0) FROM GSMOutbox")(0)
        Dim pdus() As String = {"07910621000010F5040B910621436587F90000421051010203230AE8329BFD4697D9EC37",
            "07910621000010F5040B910621436587F90008421051010203231000480065006C006C006F0020004E00E5", "07910621000010F511000B910621436587F90000AA0AE8329BFD4697D9EC37"}
        For i As Integer = 0 To 2
            IO.File.WriteAllText(ModemCOM7.Folder & "/w7.tmp", pdus(i))
            IO.File.Move(ModemCOM7.Folder & "/w7.tmp", ModemCOM7.Folder & "/in/w7-" & i & ".pdu")
        Next
        Dim sql As String = "SELECT folder, content_id, sender, receiverno, Status_id, userdata, smsTime FROM GSMOutbox WHERE Id > " & lastId & " AND '60123456789' IN (sender, receiverno) ORDER BY folder, content_id"
        TestApp.WaitUntil(Function() TestApp.Query(sql).Count = 3 AndAlso IO.Directory.Exists(inbox) AndAlso IO.Directory.GetFiles(inbox).Length = 2, 60)
        modSMSExpress.globSaveSetting("Field_Output_Incoming_SMS", "0")
        TestApp.Run(Sub() frm.InitGlobSetting())
        Dim rows As List(Of String) = TestApp.Query(sql)
        Assert.Equal("1|1|60123456789|60129990007|1|hellohello|1/15/2024 10:20:30 AM", rows(0))
        Assert.Equal("1|5|60123456789|60129990007|1|00480065006C006C006F0020004E00E5|1/15/2024 10:20:30 AM", rows(1))
        Assert.StartsWith("3|1|60129990007|60123456789|1|hellohello|", rows(2))
        Dim listing As String = TestApp.Run(Function()
                                                Dim device As clsNokia7110 = CType(modSMSExpress.getGSMDevices()(0), clsNokia7110)
                                                device.sendATCommand("AT+CMGL=4")
                                                modSMSExpress.releaseGSMDevice()
                                                Return device.getReceivedData()
                                            End Function)
        Assert.Equal(vbCrLf & "OK" & vbCrLf, listing)
        Dim unread As Object = GetType(frmSMSExpress).GetField("m_IncomingSMSIcon", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(frm)
        TestApp.WaitUntil(Function() frm.ntfIcon.Icon Is unread)
        Assert.Equal({"Hello Nå", "hellohello"}, IO.Directory.GetFiles(inbox).Select(Function(f) IO.File.ReadAllText(f)).OrderBy(Function(t) t, StringComparer.Ordinal))
    End Sub

    ' The hidden toolbar button's frmTest injects a message, stored as received in the Inbox.
    <Fact>
    Public Sub TestMessage()
        TestApp.ClickToolBar("test")
        Dim frm As frmTest = TestApp.WaitForm(Of frmTest)()
        TestApp.Run(Sub()
                        frm.txtSender.Text = "60127770023"
                        frm.txtMessage.Text = "w7 injected"
                        frm.btnOK.PerformClick()
                    End Sub)
        TestApp.WaitUntil(Function() TestApp.Query("SELECT Id FROM GSMOutbox WHERE sender = '60127770023'").Count = 1)
        Assert.Equal({"1|1|1|60120000000|w7 injected"}, TestApp.Query("SELECT folder, content_id, Status_id, receiverno, userdata FROM GSMOutbox WHERE sender = '60127770023'"))
    End Sub
End Class
