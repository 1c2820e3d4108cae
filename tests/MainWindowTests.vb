Imports SMS_Express

''' <summary>The program's start and its main window: About, the converter, restore and exit.</summary>
Public Class MainWindowTests
    ' The start opens the database and builds the folder tree from it, with the tray icon and no device.
    <Fact>
    Public Sub StartBuildsFolderTree()
        Dim frm As frmSMSExpress = TestApp.Main()
        TestApp.Run(Sub()
                        Dim root As TreeNode = frm.tvFolder.Nodes(0)
                        For Each name As String In {"Inbox", "Outbox", "Sent Items", "Deleted Items"}
                            Assert.Contains(root.Nodes.Cast(Of TreeNode)(), Function(n) n.Text.StartsWith(name))
                        Next
                        Assert.True(frm.ntfIcon.Visible)
                        Assert.Equal("Disconnected.", frm.m_lblConnectedGSM.Text)
                    End Sub)
        Assert.Equal(Application.StartupPath, CStr(Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\SMS Express").GetValue("StartupPath")))

        ' The timer's refresh shows a newly queued message in the pending count, changing the label on the window's own thread.
        Dim offThread As New List(Of Boolean)
        Dim changed As EventHandler = Sub() offThread.Add(frm.InvokeRequired)
        AddHandler frm.lblOutboxStatus.TextChanged, changed
        Dim pending As Integer = CInt(TestApp.Query("SELECT COUNT(Id) FROM GSMOutbox WHERE folder = 2 AND deleted = 0")(0))
        TestApp.Exec("INSERT INTO GSMOutbox (content_id, receiverno, userdata, Status_id, folder, sender) VALUES (1, '0170000101', 'J01 pending', 3, 2, 'J01')")
        Try
            TestApp.WaitUntil(Function() frm.lblOutboxStatus.Text = (pending + 1) & " pending message")
            Assert.DoesNotContain(True, offThread)
        Finally
            RemoveHandler frm.lblOutboxStatus.TextChanged, changed
            TestApp.Exec("DELETE FROM GSMOutbox WHERE sender = 'J01'")
        End Try
    End Sub

    ' The splash paints each progress line while the start goes on (its label is a window of its own).
    <Fact>
    Public Sub SplashShowsProgress()
        Dim showProgress As Reflection.MethodInfo = GetType(modSMSExpress).GetMethod("showProgress", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic)
        TestApp.Run(Sub()
                        Dim painted As New List(Of String)
                        Using splash As New frmStartUpScreen
                            AddHandler splash.lblProgress.Paint, Sub() painted.Add(splash.lblProgress.Text)
                            splash.Show()
                            showProgress.Invoke(Nothing, {splash, "Loading settings ..."})
                            Assert.Contains("Loading settings ...", painted)
                        End Using
                    End Sub)
    End Sub

    ' The program started as a user starts it, with an active AT device (the modem stand-in on COM 8), connects the
    ' device behind its splash: each init command waits short while the device's timer reads the reply.
    <Fact>
    Public Sub StartConnectsDevice()
        TestApp.Main()
        Const folder As String = "ModemCOM8"
        If IO.Directory.Exists(folder) Then IO.Directory.Delete(folder, True)
        IO.File.Delete("COM8")
        TestApp.NewDatabase("smsExpress.dat")
        TestApp.Exec("INSERT INTO Services (name, SMSC, TelcoPrefix) VALUES ('W8 Service', '+60120000015', '[all]');" &
                     "INSERT INTO COMPort (name, COM, Service_Id, SimCardNo, BaudRate, DataBits, InitString, Active, Type) VALUES ('W8 Modem', 8, last_insert_rowid(), '60129990008', 19200, 8, '', 1, 0)", "smsExpress.dat")
        Dim modem As Process = Process.Start(New ProcessStartInfo("socat", "PTY,link=COM8,raw,echo=0 EXEC:""mono GsmModem.exe " & folder & """") With {.UseShellExecute = False})
        Dim program As Process = Nothing
        Dim log As String() = {}
        Try
            TestApp.WaitUntil(Function() IO.Directory.Exists(folder & "/in") And IO.File.Exists("COM8"))
            program = Process.Start(New ProcessStartInfo("mono", """SMS Express.exe""") With {.UseShellExecute = False})
            Dim limit As Date = Now.AddSeconds(30)
            Do While log.Length < 3 And Now < limit
                Threading.Thread.Sleep(200)
                If IO.File.Exists(folder & "/at.log") Then log = IO.File.ReadAllLines(folder & "/at.log")
            Loop
        Finally
            If program IsNot Nothing Then program.Kill()
            modem.Kill()
        End Try
        Assert.Equal({"ATE0", "AT+CSCA=""+60120000015""", "AT+CMGF=0"}, log)
    End Sub

    ' A key typed in the main window (here on its toolbar) leaves the program running, though Mono looks for
    ' a mnemonic in every control of the form, the FBUS/IrDA control among them.
    <Fact>
    Public Sub KeyInMainWindow()
        Dim frm As frmSMSExpress = TestApp.Main()
        TestApp.Run(Sub()
                        Dim msg As Message = Message.Create(frm.ToolBar1.Handle, &H102, New IntPtr(AscW("h"c)), IntPtr.Zero)
                        frm.ToolBar1.PreProcessMessage(msg)
                    End Sub)
    End Sub

    ' Help > About opens frmAbout.
    <Fact>
    Public Sub About()
        TestApp.Start(Sub() TestApp.Main().mnuAbout.PerformClick())
        Dim frm As frmAbout = TestApp.WaitForm(Of frmAbout)()
        Dim version As String = TestApp.Run(Function() frm.lblVersion.Text)
        TestApp.Run(Sub() frm.Close())
        Assert.Matches("^Version \d+(\.\d+)+$", version)
    End Sub

    ' The converter is not in the demo and says so.
    <Fact>
    Public Sub Converter()
        TestApp.Start(Sub() TestApp.Main().mnuConvertor.PerformClick())
        Assert.Contains("not available in demo", TestApp.AnswerMessageBox())
    End Sub

    ' A window hidden to the tray (as minimising does) comes back with the tray's Restore; closing it only minimises.
    <Fact>
    Public Sub MinimiseAndRestore()
        Dim frm As frmSMSExpress = TestApp.Main()
        TestApp.Run(Sub() frm.Hide())
        TestApp.Run(Sub() frm.cmnuRestore.PerformClick())
        TestApp.WaitUntil(Function() frm.Visible)
        TestApp.Run(Sub() frm.Close())
        Assert.False(frm.IsDisposed)
    End Sub
End Class

Public Class ExitTests
    ' File > Exit ends the program (this class runs last: see ExitLast).
    <Fact>
    Public Sub ExitEndsProgram()
        Dim frm As frmSMSExpress = TestApp.Main()
        TestApp.Start(Sub() frm.mnuExit.PerformClick())
        Dim limit As Date = Now.AddSeconds(20)
        Do Until frm.IsDisposed OrElse Now > limit
            Threading.Thread.Sleep(100)
        Loop
        Assert.True(frm.IsDisposed)
        ' The tray icons go with it: Mono's finalizer would otherwise remove them after the display is gone.
        Assert.Null(frm.ntfIcon.Icon)
        Assert.Null(frm.ntfFail.Icon)
    End Sub
End Class
