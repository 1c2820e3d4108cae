Imports SMS_Express

''' <summary>Composing, reading and the message lists, driven through the main window.</summary>
Public Class MessageTests
    Implements IDisposable

    ' Rows these tests queue are not left for a later test that runs the engine.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' xUnit creates a new instance for each test, so this runs after every test in the class.
        ' It removes only rows still in status 3 or 4 for the test receivers. A message that
        ' ListActions resends (0170001403, back to status 3) is cleaned up here as well.
        TestApp.Exec("DELETE FROM GSMOutbox WHERE receiverno LIKE '01700%' AND Status_id IN (3, 4)")
    End Sub

    ' Calls a form's or control's own (non-public) handler or On... method, as a click or key press would.
    Private Shared Sub Fire(ByVal target As Object, ByVal method As String, ParamArray ByVal args() As Object)
        ' The method is looked up by name among public and non-public instance methods of the
        ' runtime type. An overloaded name is ambiguous, and a missing one leaves Nothing to
        ' invoke. The args must match the method's parameters in number and type.
        target.GetType().GetMethod(method, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).Invoke(target, args)
    End Sub

    ' Opens a window from a menu item and picks a sender SIM (the dongle check closes frmNewSMS 10 s later: all happens before).
    Private Shared Function Open(Of T As Form)(ByVal item As MenuItem) As T
        TestApp.Start(Sub() item.PerformClick())
        Dim frm As T = TestApp.WaitForm(Of T)()
        TestApp.Run(Sub()
                        ' The search covers nested controls. FirstOrDefault leaves Nothing for a
                        ' window with no cboFrom, and the SIM step is then skipped.
                        Dim from As ComboBox = frm.Controls.Find("cboFrom", True).OfType(Of ComboBox)().FirstOrDefault()
                        ' Both statements after Then belong to the If. The fixed number 0120000000
                        ' is also the receiver or sender of the rows other tests insert.
                        If from IsNot Nothing Then from.Items.Add("0120000000") : from.SelectedIndex = 0
                    End Sub)
        Return frm
    End Function

    Private Shared Function Outbox(ByVal receiverLike As String) As List(Of String)
        ' Each row reads content_id|receiverno|userdata|folder|Status_id in insert order.
        ' receiverLike may hold % wildcards or be an exact number.
        Return TestApp.Query("SELECT content_id, receiverno, userdata, folder, Status_id FROM GSMOutbox WHERE receiverno LIKE '" & receiverLike & "' ORDER BY Id")
    End Function

    ' Normal (with an abbreviation typed and the counters), flash, Unicode and 8-bit messages to several receivers land in the Outbox.
    <Fact>
    Public Sub ComposeAndQueue()
        Dim main As frmSMSExpress = TestApp.Main()
        ' The abbreviation only takes effect once the saved setting has been reloaded through
        ' InitGlobSetting.
        TestApp.Exec("INSERT INTO Abbreviation (Original, Abbreviated) VALUES ('tq7', 'thank you')")
        TestApp.Run(Sub()
                        globSaveSetting("Field_Abbreviation", "1")
                        main.InitGlobSetting()
                    End Sub)

        Dim frm As frmNewSMS = Open(Of frmNewSMS)(main.mnuNewSMS)
        TestApp.Run(Sub()
                        frm.txtReceivers.Text = "0170000701,0170000702"
                        frm.txtMessage.Text = "tq7 later"
                        ' The caret is placed just after "tq7" (position 3). The Space key then
                        ' expands it to "thank you", which leaves the caret at 9, the length of
                        ' the expansion.
                        frm.txtMessage.SelectionStart = 3
                        Fire(frm.txtMessage, "OnKeyDown", New KeyEventArgs(Keys.Space))
                        Assert.Equal({"thank you later", "9"}, {frm.txtMessage.Text, CStr(frm.txtMessage.SelectionStart)})
                        ' With 120 characters the counters must read 112 left and 2 messages.
                        frm.txtMessage.Text = New String("x"c, 120)
                        Fire(frm.txtMessage, "OnKeyUp", New KeyEventArgs(Keys.X))
                        Assert.Equal({"112", "2"}, {frm.txtCharLeft.Text, frm.txtSMSs.Text})
                        ' The message sent is "thank you". Two comma-separated receivers give two
                        ' Outbox rows, both in folder 2 with status 3.
                        frm.txtMessage.Text = "thank you"
                        frm.btnSend.PerformClick()
                    End Sub)
        TestApp.WaitUntil(Function() Not frm.Visible)
        Assert.Equal({"1|0170000701|thank you|2|3", "1|0170000702|thank you|2|3"}, Outbox("01700007%"))

        frm = Open(Of frmNewSMS)(main.mnuChineseTextSMS)
        TestApp.Run(Sub()
                        frm.txtReceivers.Text = "0170000703"
                        ' With Direct Display checked, "你好" is expected as a content-6 row with
                        ' the text 4F60597D. ReadMessage shows that same hex as 你好.
                        frm.txtMessage.Text = "你好"
                        frm.chkDirectDisplay.Checked = True
                        Fire(frm.txtMessage, "OnKeyUp", New KeyEventArgs(Keys.X))
                        ' Two Chinese characters leave 24 characters and take 1 message.
                        Assert.Equal({"24", "1"}, {frm.txtCharLeft.Text, frm.txtSMSs.Text})
                        frm.btnSend.PerformClick()
                    End Sub)
        TestApp.WaitUntil(Function() Not frm.Visible)

        frm = Open(Of frmNewSMS)(main.mnu8BitsData)
        TestApp.Run(Sub()
                        frm.txtReceivers.Text = "0170000704"
                        ' The 8-bit data text is stored exactly as typed, with content 3.
                        frm.txtMessage.Text = "0605040B8423F0"
                        frm.btnSend.PerformClick()
                    End Sub)
        TestApp.WaitUntil(Function() Not frm.Visible)
        ' Skip(2) passes over the two rows of the first message. These rows are ordered by Id, so
        ' the Chinese message comes before the 8-bit one.
        Assert.Equal({"6|0170000703|4F60597D|2|3", "3|0170000704|0605040B8423F0|2|3"}, Outbox("01700007%").Skip(2))
    End Sub

    ' Opens the phone book and selects the contacts whose name starts with prefix.
    Private Shared Function PhoneBook(ByVal prefix As String) As frmPhoneBookMain
        Dim main As frmSMSExpress = TestApp.Main()
        TestApp.Run(Sub() main.mnuPhone.PerformClick())
        Dim book As frmPhoneBookMain = TestApp.WaitForm(Of frmPhoneBookMain)()
        TestApp.Run(Sub()
                        ' Reload lists contacts inserted just before. Every item's selection is
                        ' then set, which also clears earlier selections.
                        book.btnReload.PerformClick()
                        For Each item As ListViewItem In book.lstContact.Items
                            item.Selected = item.Text.StartsWith(prefix)
                        Next
                    End Sub)
        Return book
    End Function

    ' A business card (content 3, the card payload) per receiver, from the main menu, the tray and the phone book.
    <Fact>
    Public Sub BusinessCard()
        Dim main As frmSMSExpress = TestApp.Main()
        ' The main menu and the tray menu each queue a card to both receivers. That gives two
        ' identical rows per number; the space after the comma does not stop the split.
        For Each item As MenuItem In {main.mnuBusinessCard1, main.cmnuTrayBusinessCard}
            Dim frm As frmNewBusinessCard = Open(Of frmNewBusinessCard)(item)
            TestApp.Run(Sub()
                            frm.txtReceivers.Text = "0170000801, 0170000802"
                            frm.txtContactName.Text = "Ann"
                            frm.txtContactNumber.Text = "0123"
                            frm.btnSend.PerformClick()
                        End Sub)
            TestApp.WaitUntil(Function() Not frm.Visible)
        Next
        ' The expected payload is built by the same library call, using the contact and a fixed
        ' signature line.
        Dim card As String = New HcConv.CNokiaSMS().businessCard("Ann", "0123", "SMS Express by Example Company Ltd")
        Assert.Equal(Enumerable.Repeat("3|0170000801|" & card & "|2|3", 2), Outbox("0170000801"))
        Assert.Equal(2, Outbox("0170000802").Count)

        TestApp.Exec("INSERT INTO PhoneBook (QuickName, PhoneMobile) VALUES ('J08Bob', '0170000803')")
        ' The phone-book data is refreshed on the window's thread so that the new contact appears
        ' when the book reloads.
        TestApp.Run(Sub() refreshPhoneBookDT(main.dbConn))
        Dim book As frmPhoneBookMain = PhoneBook("J08Bob")
        Dim frm2 As frmNewBusinessCard = Open(Of frmNewBusinessCard)(book.cmnuSendBusinessCard)
        TestApp.Run(Sub()
                        ' Opening from the phone book fills the card with the selected contact's
                        ' QuickName and mobile number.
                        Assert.Equal({"J08Bob", "0170000803"}, {frm2.txtContactName.Text, frm2.txtContactNumber.Text})
                        frm2.txtReceivers.Text = "0170000804"
                        frm2.btnSend.PerformClick()
                    End Sub)
        TestApp.WaitUntil(Function() Not frm2.Visible)
        TestApp.Run(Sub() book.Close())
        Assert.Equal("3", Outbox("0170000804").Single().Split("|"c)(0))
    End Sub

    ' From the phone book, [Field] and [Date:fmt] filled per contact, previewed, then Send Selected and Send All.
    <Fact>
    Public Sub CustomisedSMS()
        TestApp.Main()
        TestApp.Exec("INSERT INTO PhoneBook (QuickName, FirstName, PhoneMobile) VALUES ('J09Cat', 'Cathy', '0170000901'), ('J09Dan', 'Daniel', '0170000902')")
        Dim book As frmPhoneBookMain = PhoneBook("J09")
        ' The first pass sends only Daniel's row through the context menu. The second sends both.
        ' In Id order the Outbox therefore holds Daniel, Cathy, Daniel.
        For Each all As Boolean In {False, True}
            Dim frm As frmNewCustSMS = Open(Of frmNewCustSMS)(book.cmnuSendCustomise)
            TestApp.Run(Sub()
                            frm.txtMessage.Text = "Hi [FirstName], [Date:yyyy]"
                            frm.btnPreview.PerformClick()
                            ' Column 2 of the preview holds the filled text, with [Date:yyyy]
                            ' replaced by the current year. The list is sorted because its order
                            ' is not part of the check.
                            Assert.Equal({"Hi Cathy, " & Now.Year, "Hi Daniel, " & Now.Year}, frm.lstPreview.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(2).Text).OrderBy(Function(t) t))
                            If all Then
                                frm.btnSendAll.PerformClick()
                            Else
                                ' Column 3 holds the receiver number.
                                frm.lstPreview.Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(3).Text = "0170000902").Selected = True
                                frm.cmnuSendSMS.PerformClick()
                            End If
                        End Sub)
            TestApp.WaitUntil(Function() Not frm.Visible)
        Next
        TestApp.Run(Sub() book.Close())
        Assert.Equal({"1|0170000902|Hi Daniel, " & Now.Year & "|2|3", "1|0170000901|Hi Cathy, " & Now.Year & "|2|3", "1|0170000902|Hi Daniel, " & Now.Year & "|2|3"},
                     Outbox("01700009%"))
    End Sub

    ' Shows a folder of the main window (index under the root: 0 Inbox .. 3 Deleted Items) and selects the items whose message is in texts.
    Private Shared Sub Show(ByVal index As Integer, ParamArray ByVal texts() As String)
        Dim main As frmSMSExpress = TestApp.Main()
        TestApp.Run(Sub()
                        ' The root is selected first so that selecting the folder is always a
                        ' change and its list is reloaded.
                        main.tvFolder.SelectedNode = main.tvFolder.Nodes(0)
                        main.tvFolder.SelectedNode = main.tvFolder.Nodes(0).Nodes(index)
                        ' The Inbox and Deleted Items views use lstInbox, and the other folders
                        ' use lstOutbox. Items whose text is not in texts are deselected.
                        For Each item As ListViewItem In If(main.lstInbox.Visible, main.lstInbox, main.lstOutbox).Items
                            item.Selected = texts.Contains(item.SubItems(1).Text)
                        Next
                    End Sub)
    End Sub

    Private Shared Sub Tool(ByVal frm As frmReadSMS, ByVal button As ToolBarButton)
        ' The event arguments carry the button, so the reader's handler acts as if that button was
        ' pressed.
        Fire(frm.ToolBar1, "OnButtonClick", New ToolBarButtonClickEventArgs(button))
    End Sub

    ' A 7-bit and a Unicode message read decoded with their history; next, previous, search, delete, reply and forward
    ' (as the message shown: plain text after stepping back from a Unicode one).
    <Fact>
    Public Sub ReadMessage()
        Dim main As frmSMSExpress = TestApp.Main()
        ' Two received rows (folder 1) and one sent row (folder 3) for the same contact make up
        ' the reader's history.
        TestApp.Exec("INSERT INTO GSMOutbox (content_id, receiverno, userdata, Status_id, sender, folder, smsTime) VALUES (1, '0120000000', 'J13 hello', 1, '0170001301', 1, '1/1/2030 10:00:00'), " &
                     "(5, '0120000000', '4F60597D', 1, '0170001301', 1, '1/1/2030 10:01:00'), (1, '0170001301', 'J13 sent', 2, '0120000000', 3, '')")
        Dim read As Func(Of String, frmReadSMS) = Function(text)
                                                      Show(0, text)
                                                      ' Double-clicking the list opens the reader on the
                                                      ' selected row.
                                                      TestApp.Start(Sub() Fire(main.lstInbox, "OnDoubleClick", EventArgs.Empty))
                                                      Return TestApp.WaitForm(Of frmReadSMS)()
                                                  End Function
        ' Forward from the reader: the new message's text and content type; the reader closes.
        Dim forward As Func(Of frmReadSMS, String()) = Function(reader)
                                                           TestApp.Start(Sub() Tool(reader, reader.tbForward))
                                                           Dim fwd As frmNewSMS = TestApp.WaitForm(Of frmNewSMS)()
                                                           Dim shown() As String = TestApp.Run(Function() {fwd.txtMessage.Text, CStr(fwd.cboContentType.SelectedIndex)})
                                                           TestApp.Run(Sub() fwd.Close())
                                                           ' Forwarding closes the reader. The next step waits
                                                           ' for that before another reader is opened.
                                                           TestApp.WaitUntil(Function() Not reader.Visible)
                                                           Return shown
                                                       End Function
        Dim frm As frmReadSMS = read("J13 hello")
        TestApp.Run(Sub()
                        Assert.Equal({"0170001301", "J13 hello"}, {frm.txtFrom.Text, frm.txtMessage.Text})
                        ' Each history item starts with In or Out, and the Unicode row is shown
                        ' decoded.
                        Assert.Equal({"In J13 hello", "In 你好", "Out J13 sent"}, frm.lstHistory.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & " " & i.SubItems(1).Text).OrderBy(Function(t) t))
                        Tool(frm, frm.tbNext)
                        Assert.Equal("你好", frm.txtMessage.Text)
                        Tool(frm, frm.tbPrevious)
                        Assert.Equal("J13 hello", frm.txtMessage.Text)
                    End Sub)
        Assert.Equal({"J13 hello", "0"}, forward(frm))
        frm = read("J13 hello")
        TestApp.Start(Sub() Tool(frm, frm.ToolBarButton2))
        Dim search As frmSMSSearch = TestApp.WaitForm(Of frmSMSSearch)()
        TestApp.Run(Sub()
                        search.txtFind.Text = "sent"
                        search.btnFindNext.PerformClick()
                        search.Close()
                        ' The search selects the match in the history and shows its text.
                        Assert.Equal("J13 sent", frm.lstHistory.SelectedItems(0).SubItems(1).Text)
                        Assert.Equal("J13 sent", frm.txtSMSMessage.Text)
                        ' Delete marks the shown row deleted without removing it, and the reader
                        ' moves on to 你好.
                        Tool(frm, frm.tbDelete)
                        Assert.Equal("你好", frm.txtMessage.Text)
                    End Sub)
        Assert.Equal({"J13 hello|1", "4F60597D|0"}, TestApp.Query("SELECT userdata, deleted FROM GSMOutbox WHERE sender = '0170001301'"))

        ' After the delete, forwarding carries the Unicode message with content type index 1.
        Assert.Equal({"你好", "1"}, forward(frm))
        frm = read("你好")
        TestApp.Start(Sub() Tool(frm, frm.tbReply))
        Dim reply As frmNewSMS = TestApp.WaitForm(Of frmNewSMS)()
        TestApp.Run(Sub()
                        ' Reply addresses the new message to the sender of the message being read.
                        Assert.Equal("0170001301", reply.txtReceivers.Text)
                        reply.Close()
                    End Sub)
        TestApp.WaitUntil(Function() Not frm.Visible)

        ' In the Outbox, next, previous and delete mark the message moved to by its own status: a pending one stays pending.
        TestApp.Exec("INSERT INTO GSMOutbox (content_id, receiverno, userdata, Status_id, sender, folder) VALUES (1, '0170001302', 'J13 failed', 7, '0120000000', 2), " &
                     "(1, '0170001303', 'J13 pending', 3, '0120000000', 2), (1, '0170001304', 'J13 later', 3, '0120000000', 2)")
        Show(1, "J13 failed")
        TestApp.Start(Sub() Fire(main.lstOutbox, "OnDoubleClick", EventArgs.Empty))
        frm = TestApp.WaitForm(Of frmReadSMS)()
        TestApp.Run(Sub()
                        Tool(frm, frm.tbNext)
                        Tool(frm, frm.tbPrevious)
                        Tool(frm, frm.tbDelete)
                        ' Next reaches the pending row and Previous returns to the failed one,
                        ' which is then deleted. The failed row ends with Status 1 and deleted,
                        ' the pending row ends at 4, and the row never shown stays at 3.
                        frm.Close()
                    End Sub)
        Assert.Equal({"J13 failed|1|1", "J13 pending|4|0", "J13 later|3|0"}, TestApp.Query("SELECT userdata, Status_id, deleted FROM GSMOutbox WHERE folder = 2 AND userdata LIKE 'J13 %' ORDER BY Id"))
    End Sub

    Private Shared Function Node(ByVal name As String) As TreeNode
        ' Single fails unless exactly one folder starts with name, so "J14 Box" and "J14 Archive"
        ' must not share a prefix with any other folder.
        Return TestApp.Main().tvFolder.Nodes(0).Nodes.Cast(Of TreeNode).Single(Function(n) n.Text.StartsWith(name))
    End Function

    ' Folders new, rename and delete (refused while it holds messages); a message dragged into it and deleted there.
    <Fact>
    Public Sub Folders()
        Dim main As frmSMSExpress = TestApp.Main()
        TestApp.Exec("INSERT INTO GSMOutbox (content_id, receiverno, userdata, Status_id, sender, folder, smsTime) VALUES (1, '0120000000', 'J14 move me', 2, '0170001401', 1, '1/1/2030 10:00:00')")
        ' The root is selected so that the new folder is created directly under it.
        TestApp.Run(Sub() main.tvFolder.SelectedNode = main.tvFolder.Nodes(0))
        TestApp.Start(Sub() main.cmnuTvNewFolder.PerformClick())
        TestApp.AnswerInputBox("J14 Box")
        TestApp.Run(Sub() main.tvFolder.SelectedNode = Node("J14 Box"))
        TestApp.Start(Sub() main.cmnuTvRenameFolder.PerformClick())
        TestApp.AnswerInputBox("J14 Archive")
        ' The rename must leave exactly one folder row with the new name. Its Id becomes the
        ' folder value of the moved message.
        Dim id As String = TestApp.Query("SELECT Id FROM smsFolder WHERE FolderName = 'J14 Archive'").Single()

        Show(0, "J14 move me")
        TestApp.Run(Sub()
                        Dim target As TreeNode = Node("J14 Archive")
                        ' DragEventArgs takes screen coordinates, so a point 5 px inside the
                        ' target node is converted. The drop carries no data; the message moved is
                        ' the one selected in lstInbox.
                        Dim p As Drawing.Point = main.tvFolder.PointToScreen(New Drawing.Point(target.Bounds.X + 5, target.Bounds.Y + 5))
                        Fire(main.tvFolder, "OnDragDrop", New DragEventArgs(Nothing, 0, p.X, p.Y, DragDropEffects.Move, DragDropEffects.Move))
                        main.tvFolder.SelectedNode = target
                    End Sub)
        Assert.Equal(id & "|0", TestApp.Query("SELECT folder, deleted FROM GSMOutbox WHERE userdata = 'J14 move me'").Single())
        TestApp.Start(Sub() main.cmnuTvDeleteFolder.PerformClick())
        ' The folder still holds the moved message, so the delete is refused.
        Assert.Contains("There is SMS in the folder", TestApp.AnswerMessageBox())
        TestApp.Run(Sub()
                        main.lstInbox.Items(0).Selected = True
                        main.cmnuDelete.PerformClick()
                        ' After the message is deleted it keeps the folder Id with deleted = 1.
                        ' That no longer blocks deleting the folder.
                        main.cmnuTvDeleteFolder.PerformClick()
                        Assert.DoesNotContain(main.tvFolder.Nodes(0).Nodes.Cast(Of TreeNode), Function(n) n.Text.StartsWith("J14"))
                    End Sub)
        Assert.Equal({id & "|1"}, TestApp.Query("SELECT folder, deleted FROM GSMOutbox WHERE userdata = 'J14 move me'"))
        Assert.Empty(TestApp.Query("SELECT Id FROM smsFolder WHERE FolderName LIKE 'J14%'"))
    End Sub

    ' Mark read/unread, Ctrl+F search, reply, forward and reassign sender from the Inbox; delete, then Shift+Del for good; resend from
    ' Sent Items; the fail icon's double-click shows the Outbox.
    <Fact>
    Public Sub ListActions()
        Dim main As frmSMSExpress = TestApp.Main()
        TestApp.Exec("INSERT INTO phonebook_folder (folderName, type) VALUES ('J14 Friends', 0)")
        TestApp.Exec("INSERT INTO PhoneBook (FirstName, PhoneMobile, phonebook_folder) SELECT 'J14Eve', '0170001409', MAX(Id) FROM phonebook_folder")
        TestApp.Exec("INSERT INTO GSMOutbox (content_id, receiverno, userdata, Status_id, sender, folder, smsTime, sentTime) VALUES (1, '0120000000', 'J14 one', 1, '0170001402', 1, '1/1/2030 10:00:00', ''), " &
                     "(1, '0120000000', 'J14 two', 1, '0170001402', 1, '1/1/2030 10:01:00', ''), (1, '0170001403', 'J14 sent', 2, '0120000000', 3, '', '1/1/2030 10:02:00')")
        Show(0, "J14 one")
        TestApp.Run(Sub() main.mnuSetRead.PerformClick())
        ' Mark as read turns status 1 into 2, and mark as unread turns it back to 1.
        Assert.Equal("2", TestApp.Query("SELECT Status_id FROM GSMOutbox WHERE userdata = 'J14 one'").Single())
        TestApp.Run(Sub() main.mnuSetUnread.PerformClick())
        Assert.Equal("1", TestApp.Query("SELECT Status_id FROM GSMOutbox WHERE userdata = 'J14 one'").Single())

        Assert.Equal(Shortcut.CtrlF, main.mnuEditSearch.Shortcut)
        TestApp.Start(Sub() main.mnuEditSearch.PerformClick())
        Dim search As frmSMSSearch = TestApp.WaitForm(Of frmSMSSearch)()
        TestApp.Run(Sub()
                        search.txtFind.Text = "J14 two"
                        search.btnFindNext.PerformClick()
                        search.Close()
                        ' Find Next selects the matching row in the main window's Inbox list.
                        Assert.Equal("J14 two", main.lstInbox.SelectedItems.Cast(Of ListViewItem).Single().SubItems(1).Text)
                    End Sub)

        ' Reply and forward act on the selected row, J14 two.
        Dim newSMS As frmNewSMS = Open(Of frmNewSMS)(main.cmnuReply)
        Assert.Equal("0170001402", TestApp.Run(Function() newSMS.txtReceivers.Text))
        TestApp.Run(Sub() newSMS.Close())
        newSMS = Open(Of frmNewSMS)(main.cmnuForward)
        Assert.Equal("J14 two", TestApp.Run(Function() newSMS.txtMessage.Text))
        TestApp.Run(Sub() newSMS.Close())

        TestApp.Start(Sub() main.cmnuInboxAssignSender.PerformClick())
        Dim pick As frmSearchContact = TestApp.WaitForm(Of frmSearchContact)()
        TestApp.Run(Sub()
                        pick.cboContactFolder.SelectedItem = "J14 Friends"
                        pick.lstContact.Items(0).Selected = True
                        pick.btnAdd.PerformClick()
                        pick.btnOK.PerformClick()
                    End Sub)
        TestApp.WaitUntil(Function() Not pick.Visible)
        ' The sender is replaced by the picked contact's mobile number.
        Assert.Equal("0170001409", TestApp.Query("SELECT sender FROM GSMOutbox WHERE userdata = 'J14 two'").Single())

        TestApp.Run(Sub() main.cmnuDelete.PerformClick())
        Show(3, "J14 two")
        ' Delete and Shift are combined into one key value. After the Yes, the row stays deleted =
        ' 1 and gains Hide = 1.
        TestApp.Start(Sub() Fire(main.lstInbox, "OnKeyDown", New KeyEventArgs(Keys.Delete Or Keys.Shift)))
        TestApp.AnswerMessageBox(DialogResult.Yes)
        TestApp.WaitUntil(Function() TestApp.Query("SELECT Hide FROM GSMOutbox WHERE userdata = 'J14 two' AND deleted = 1").SequenceEqual({"1"}))

        Show(2, "J14 sent")
        TestApp.Run(Sub() main.cmnuResend.PerformClick())
        ' Resend returns the sent row to folder 2 with status 3.
        Assert.Equal("2|3", TestApp.Query("SELECT folder, Status_id FROM GSMOutbox WHERE userdata = 'J14 sent'").Single())
        TestApp.Run(Sub()
                        ' The handler is called with the main window as sender. It must select
                        ' node 1, the Outbox.
                        Fire(main, "ntfFail_DoubleClick", main, EventArgs.Empty)
                        Assert.Same(main.tvFolder.Nodes(0).Nodes(1), main.tvFolder.SelectedNode)
                    End Sub)
    End Sub

    ' Types a file name into the open Save/Open file dialog and confirms it.
    Private Shared Sub AnswerFile(ByVal file As String)
        Dim dlg As Form = TestApp.WaitForm(Of Form)("DialogForm")
        TestApp.Run(Sub()
                        ' The file name box is taken as the first ComboBox with empty text. Either
                        ' a Save or an Open button confirms, so one helper serves both dialogs.
                        dlg.Controls.OfType(Of ComboBox)().First(Function(c) c.Text = "").Text = file
                        dlg.Controls.OfType(Of Button)().First(Function(b) b.Text = "Save" OrElse b.Text = "Open").PerformClick()
                    End Sub)
    End Sub

    ' Selected messages exported to XML and imported back with frmImportXML.
    <Fact>
    Public Sub ExportImportXML()
        Dim main As frmSMSExpress = TestApp.Main()
        ' A GUID in the name keeps runs from sharing a file.
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "J18_" & Guid.NewGuid().ToString("N") & ".xml")
        TestApp.Exec("INSERT INTO GSMOutbox (content_id, receiverno, userdata, Status_id, sender, folder, smsTime) VALUES (1, '0120000000', 'J18 a', 1, '0170001801', 1, '1/1/2030 10:00:00'), " &
                     "(5, '0120000000', '4F60', 2, '0170001801', 1, '1/1/2030 10:01:00')")
        ' The Unicode row 4F60 is listed as 你, so that text selects it.
        Show(0, "J18 a", "你")
        TestApp.Start(Sub() main.mnuExportXML.PerformClick())
        AnswerFile(file)
        Assert.Contains("exported successfully", TestApp.AnswerMessageBox())
        TestApp.Start(Sub() main.mnuImportXML.PerformClick())
        AnswerFile(file)
        Assert.Contains("completed successfully", TestApp.AnswerMessageBox())
        Dim rows As List(Of String) = TestApp.Query("SELECT content_id, userdata, Status_id, folder, smsTime FROM GSMOutbox WHERE sender = '0170001801' ORDER BY Id")
        ' The import adds copies after the originals. Their content, text, status, folder and time
        ' must equal the exported rows.
        Assert.Equal(rows.Take(2), rows.Skip(2))
        IO.File.Delete(file)
    End Sub

    ' Templates new, edit, remove and use; receivers from a contact folder, the advanced search and recent numbers.
    <Fact>
    Public Sub TemplatesAndReceivers()
        Dim main As frmSMSExpress = TestApp.Main()
        TestApp.Exec("INSERT INTO phonebook_folder (folderName, type) VALUES ('J07 Friends', 0)")
        ' This contact lives in a phone-book folder and is picked from it. J07Zed has no folder
        ' and is found by name through the advanced search.
        TestApp.Exec("INSERT INTO PhoneBook (FirstName, PhoneMobile, phonebook_folder) SELECT 'J07Amy', '0170000711', MAX(Id) FROM phonebook_folder")
        TestApp.Exec("INSERT INTO PhoneBook (LastName, PhoneMobile) VALUES ('J07Zed', '0170000712')")
        ' The far-future timestamp is relied on to make this number Items(0) in the recent-contact
        ' list.
        TestApp.Exec("INSERT INTO smslog (timestamp, receiverno) VALUES ('2999-01-01 00:00:00', '0170000713')")
        Dim frm As frmNewSMS = Open(Of frmNewSMS)(main.mnuNewSMS)

        TestApp.Start(Sub() frm.cmnuNewTemplate.PerformClick())
        TestApp.AnswerInputBox("J07 see you")
        TestApp.Run(Sub() frm.lstTemplates.SelectedItem = "J07 see you")
        TestApp.Start(Sub() frm.cmnuEditTemplate.PerformClick())
        ' Editing changes the selected template's text. Double-clicking the edited template copies
        ' it into the message.
        TestApp.AnswerInputBox("J07 see you soon")
        TestApp.Run(Sub() frm.lstTemplates.SelectedItem = "J07 see you soon")
        TestApp.Run(Sub() Fire(frm.lstTemplates, "OnDoubleClick", EventArgs.Empty))
        Assert.Equal("J07 see you soon", TestApp.Run(Function() frm.txtMessage.Text))
        TestApp.Start(Sub() frm.cmnuRemoveTemplate.PerformClick())
        TestApp.AnswerMessageBox(DialogResult.Yes)
        TestApp.WaitUntil(Function() Not frm.lstTemplates.Items.Contains("J07 see you soon"))
        ' Removing the template after the Yes deletes its row from smsTemplates.
        Assert.Empty(TestApp.Query("SELECT Id FROM smsTemplates WHERE SMS LIKE 'J07%'"))

        TestApp.Start(Sub() frm.btnTo.PerformClick())
        Dim pick As frmSearchContact = TestApp.WaitForm(Of frmSearchContact)()
        TestApp.Run(Sub()
                        pick.cboContactFolder.SelectedItem = "J07 Friends"
                        pick.lstContact.Items(0).Selected = True
                        pick.btnAdd.PerformClick()
                    End Sub)
        ' The advanced search runs while the contact picker stays open. Its result is added to the
        ' picker before the picker's OK.
        TestApp.Start(Sub() pick.btnAdvSearch.PerformClick())
        Dim adv As frmAdvSearch = TestApp.WaitForm(Of frmAdvSearch)()
        TestApp.Run(Sub()
                        adv.rdBtnName.Checked = True
                        adv.txtName.Text = "J07Zed"
                        adv.btnSearch.PerformClick()
                        adv.btnOK.PerformClick()
                    End Sub)
        TestApp.WaitUntil(Function() Not adv.Visible)
        TestApp.Run(Sub() pick.btnOK.PerformClick())
        TestApp.WaitUntil(Function() Not pick.Visible)

        TestApp.Start(Sub() frm.btnRecentlyContact.PerformClick())
        Dim recent As frmRecentContact = TestApp.WaitForm(Of frmRecentContact)()
        TestApp.Run(Sub()
                        recent.lstContact2.Items(0).Checked = True
                        recent.btnOK.PerformClick()
                    End Sub)
        TestApp.WaitUntil(Function() Not recent.Visible)
        ' Receivers are joined by commas without spaces, in the order they were added: folder
        ' contact, name search, then recent number.
        Assert.Equal("0170000711,0170000712,0170000713", TestApp.Run(Function() frm.txtReceivers.Text))
        TestApp.Run(Sub() frm.Close())
    End Sub
End Class
