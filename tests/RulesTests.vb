Imports SMS_Express

''' <summary>The rules windows, and the rules every incoming SMS goes through.</summary>
Public Class RulesTests
    ' An incoming SMS as the hidden "test" toolbar button injects it (frmTest).
    Friend Shared Sub Receive(ByVal sender As String, ByVal text As String)
        ' Main gives back the running main form, whose toolbar holds the injecting button.
        Dim main As frmSMSExpress = TestApp.Main()
        ' ToolBar raises button clicks from its protected OnButtonClick. Reflection calls it with
        ' ToolBarButton1, which opens frmTest.
        TestApp.Start(Sub() GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(main.ToolBar1, {New ToolBarButtonClickEventArgs(main.ToolBarButton1)}))
        Dim frm As frmTest = TestApp.WaitForm(Of frmTest)()
        TestApp.Run(Sub()
                        frm.txtSender.Text = sender
                        frm.txtMessage.Text = text
                        frm.btnOK.PerformClick()
                    End Sub)
        ' The form closes itself once OK has been handled, so the incoming SMS has been processed
        ' when this returns.
        TestApp.WaitUntil(Function() frm.IsDisposed)
    End Sub

    Private Shared Function OpenRules() As frmRulesMain
        ' Clicking the rules menu opens the rules window, which is then picked up by type.
        TestApp.Run(Sub() TestApp.Main().mnuRules.PerformClick())
        Return TestApp.WaitForm(Of frmRulesMain)()
    End Function

    ' A rule made in the rules window (folder, "contains", reply to the sender, point system, command) acts on an incoming SMS.
    <Fact>
    Public Sub RuleOnIncomingSMS()
        ' A unique temp path for each run. The rule's command creates it, so its existence proves
        ' the command ran.
        Dim flag As String = IO.Path.Combine(IO.Path.GetTempPath(), "J12_" & Guid.NewGuid().ToString("N"))
        Dim main As frmRulesMain = OpenRules()
        ' The contacts folder that receives points is inserted directly; it starts with no
        ' contacts.
        TestApp.Exec("INSERT INTO phonebook_folder (folderName, type) VALUES ('J12 Members', 1)")
        TestApp.Start(Sub() main.mnuNewFolder.PerformClick())
        ' The new rules folder's name is typed into the input box that the menu raises.
        TestApp.AnswerInputBox("J12 Folder")
        ' Rules folders sit under the first tree node. Selecting the new one puts the rule there
        ' before the drag moves it.
        TestApp.Run(Sub() main.tvFolder.SelectedNode = main.tvFolder.Nodes(0).Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "J12 Folder"))
        TestApp.Start(Sub() main.mnuNewRules.PerformClick())
        Dim rule As frmRules = TestApp.WaitForm(Of frmRules)()
        TestApp.Start(Sub()
                          rule.cboSender.Text = "[All]"
                          rule.rdBtnInStr.Checked = True
                          rule.cboInStr.Text = "J12JOIN"
                          rule.txtMessage.Text = "Welcome J12"
                          rule.chkReplyToSender.Checked = True
                          ' Others is ticked, filled and ticked off again. The receiver text stays
                          ' entered but unused, and only the sender gets the reply, as the outbox
                          ' check shows.
                          rule.chkReplyToOthers.Checked = True
                          rule.txtReceivers.Text = "60191299999"
                          rule.chkReplyToOthers.Checked = False
                          rule.btnAdvance.PerformClick()
                      End Sub)
        Dim adv As frmRulesAdv = TestApp.WaitForm(Of frmRulesAdv)()
        TestApp.Run(Sub()
                        adv.chkPointSystem.Checked = True
                        adv.cboPhoneBookFolder.SelectedItem = "J12 Members"
                        adv.chkIncrease.Checked = True
                        ' Each matching SMS adds 5 points to the sender's contact in "J12
                        ' Members".
                        adv.txtIncrease.Value = 5
                        adv.chkCommand.Checked = True
                        adv.txtCommand.Text = "touch " & flag
                        ' The command is "touch" on the flag path, so it needs no window.
                        adv.cboWindowStyle.SelectedIndex = 0
                        adv.btnOK.PerformClick()
                    End Sub)
        TestApp.WaitUntil(Function() adv.IsDisposed)
        TestApp.Start(Sub() rule.btnSave.PerformClick())
        ' Saving reports "added"; the No answer is given before the rules list is checked.
        Assert.Contains("added", TestApp.AnswerMessageBox(DialogResult.No))
        TestApp.WaitUntil(Function() rule.IsDisposed)
        Assert.Equal(1, TestApp.Run(Function() main.lstRules.Items.Count))
        ' Dropped on "Rules Category", the rule moves to the root folder (0).
        TestApp.Start(Sub()
                          main.lstRules.Items(0).Selected = True
                          Dim root As TreeNode = main.tvFolder.Nodes(0)
                          Dim p As Drawing.Point = main.tvFolder.PointToScreen(New Drawing.Point(root.Bounds.X + 5, root.Bounds.Y + 5))
                          ' The protected OnDragDrop is called with screen coordinates 5 px inside
                          ' the root node's bounds, so the drop lands on the root node.
                          GetType(Control).GetMethod("OnDragDrop", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(main.tvFolder, {New DragEventArgs(Nothing, 0, p.X, p.Y, DragDropEffects.Move, DragDropEffects.Move)})
                      End Sub)
        ' folder_Id 0 is the root; the move is written to the table asynchronously.
        TestApp.WaitUntil(Function() TestApp.Query("SELECT folder_Id FROM Rules WHERE InStr = 'J12JOIN'").SequenceEqual({"0"}))
        TestApp.Run(Sub() main.Close())

        ' The keyword sits in the middle of the text, which a "contains" rule still matches.
        Receive("60191200001", "please J12JOIN me")
        ' Exactly one reply with the rule's text goes to the sender.
        Assert.Equal({"60191200001|Welcome J12|1"}, TestApp.Query("SELECT receiverno, userdata, content_id FROM GSMOutbox WHERE folder = 2 AND userdata = 'Welcome J12'"))
        ' The folder was empty, so the sender is added to it with the 5 points.
        Assert.Equal({"60191200001|5"}, TestApp.Query("SELECT p.PhoneMobile, p.points FROM PhoneBook p JOIN phonebook_folder f ON p.phonebook_folder = f.Id WHERE f.folderName = 'J12 Members'"))
        Assert.Equal({"60191200001|5"}, TestApp.Query("SELECT sender, points FROM pointsLog WHERE message = 'please J12JOIN me'"))
        ' The command may run after Receive returns, so the test waits for the flag file before
        ' deleting it.
        TestApp.WaitUntil(Function() IO.File.Exists(flag))
        IO.File.Delete(flag)
    End Sub

    ' Rules set up as rows: "[All]" with "contains" takes every SMS, a set-inactive rule stops after its first match, the
    ' incoming text goes on as it came (Use Incoming Message leaves the reply empty), and the point system finds its contact stored as a local number.
    <Fact>
    Public Sub RuleKinds()
        TestApp.Main()
        TestApp.Exec("INSERT INTO phonebook_folder (folderName, type) VALUES ('J12 Club', 1)")
        ' The contact is stored in local form without the leading 6 and starts with 10 points,
        ' while the SMS comes from 60191200002.
        TestApp.Exec("INSERT INTO PhoneBook (PhoneMobile, phonebook_folder, points) SELECT '0191200002', Id, 10 FROM phonebook_folder WHERE folderName = 'J12 Club'")
        ' The three rules are: 701 replies to any text, 702 forwards the incoming text with an
        ' empty reply and goes inactive after a match, and 703 matches J12PTS, adds 3 points and
        ' replies.
        TestApp.Exec("INSERT INTO Rules (sender, InStr, reply, receiverno, status, SimCard, useIncomingMsg, SetInactive, EnablePointSystem, AutoSaveFolder, IncreasePoint) VALUES " &
                     "('[All]', '[All]', 'J12 any', '701', 1, '[All]', 0, 0, 0, '', 0), ('[All]', 'J12FWD', '', '702', 1, '[All]', 1, 1, 0, '', 0), " &
                     "('[All]', 'J12PTS', 'J12 pts', '703', 1, '[All]', 0, 0, 1, 'J12 Club', 3)")
        ' The first SMS matches all three rules: 701, 702 (forwarding this very text) and 703.
        Receive("60191200002", "J12FWD it's J12PTS")
        ' The second SMS matches only 701: rule 702 is inactive now, and the text lacks J12PTS.
        Receive("60191200002", "J12FWD again")
        ' The rules are removed before asserting, so a failed assert leaves no rule acting on
        ' later tests.
        TestApp.Exec("DELETE FROM Rules WHERE receiverno IN ('701', '702', '703')")
        ' Ordered by receiver then Id: two 701 replies, one forwarded text for 702 and one 703
        ' reply.
        Assert.Equal({"701|J12 any", "701|J12 any", "702|J12FWD it's J12PTS", "703|J12 pts"}, TestApp.Query("SELECT receiverno, userdata FROM GSMOutbox WHERE receiverno IN ('701', '702', '703') ORDER BY receiverno, Id"))
        ' The local-number contact is found, and its 10 points become 10 + 3 = 13.
        Assert.Equal({"0191200002|13"}, TestApp.Query("SELECT p.PhoneMobile, p.points FROM PhoneBook p JOIN phonebook_folder f ON p.phonebook_folder = f.Id WHERE f.folderName = 'J12 Club'"))
    End Sub
End Class
