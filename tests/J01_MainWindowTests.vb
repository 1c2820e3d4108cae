Imports SMS_Express

''' <summary>J01, J22 (About), J24 and J25: the program's start and its main window.</summary>
Public Class J01_MainWindowTests
    ' J01: the start opens the database and builds the folder tree from it, with the tray icon and no device.
    <Fact>
    Public Sub J01_Start()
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
    End Sub

    ' J22: Help > About opens frmAbout.
    <Fact>
    Public Sub J22_About()
        TestApp.Start(Sub() TestApp.Main().mnuAbout.PerformClick())
        Dim frm As frmAbout = TestApp.WaitForm(Of frmAbout)()
        TestApp.Run(Sub() frm.Close())
    End Sub

    ' J24: the converter is not in the demo and says so.
    <Fact>
    Public Sub J24_Converter()
        TestApp.Start(Sub() TestApp.Main().mnuConvertor.PerformClick())
        Assert.Contains("not available in demo", TestApp.AnswerMessageBox())
    End Sub

    ' J25: a window hidden to the tray (as minimising does) comes back with the tray's Restore; closing it only minimises.
    <Fact>
    Public Sub J25_MinimiseAndRestore()
        Dim frm As frmSMSExpress = TestApp.Main()
        TestApp.Run(Sub() frm.Hide())
        TestApp.Run(Sub() frm.cmnuRestore.PerformClick())
        TestApp.WaitUntil(Function() frm.Visible)
        TestApp.Run(Sub() frm.Close())
        Assert.False(frm.IsDisposed)
    End Sub
End Class

Public Class J25_ExitTests
    ' J25: File > Exit ends the program (this class runs last: see ExitLast).
    <Fact>
    Public Sub J25_Exit()
        Dim frm As frmSMSExpress = TestApp.Main()
        TestApp.Start(Sub() frm.mnuExit.PerformClick())
        Dim limit As Date = Now.AddSeconds(20)
        Do Until frm.IsDisposed OrElse Now > limit
            Threading.Thread.Sleep(100)
        Loop
        Assert.True(frm.IsDisposed)
    End Sub
End Class
