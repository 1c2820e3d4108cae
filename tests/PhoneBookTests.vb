Imports SMS_Express

''' <summary>The phone book window (frmPhoneBookMain), each step well within the 10 s its dongle check leaves it open.</summary>
Public Class PhoneBookTests
    ' A fresh phone book window from the main window's Phone button.
    Friend Shared Function OpenBook() As frmPhoneBookMain
        ' Closes any phone book window the main form still holds before clicking Phone, so the
        ' window awaited next is a fresh one. The wait for a selected folder node means the tree
        ' is filled before callers look folders up in it.
        Dim main As frmSMSExpress = TestApp.Main()
        TestApp.Run(Sub()
                        If main.m_PhoneFrm IsNot Nothing Then main.m_PhoneFrm.Close()
                        main.mnuPhone.PerformClick()
                    End Sub)
        Dim book As frmPhoneBookMain = TestApp.WaitForm(Of frmPhoneBookMain)()
        TestApp.WaitUntil(Function() book.tvFolder.SelectedNode IsNot Nothing)
        Return book
    End Function

    ' Calls one of the window's own (private) event handlers.
    Private Shared Sub Handle(ByVal frm As Form, ByVal name As String, ByVal e As EventArgs)
        ' Uses reflection to find a non-public instance method by name and invoke it with the form
        ' as sender. If the name is misspelled, GetMethod returns Nothing and the call fails at
        ' Invoke.
        frm.GetType().GetMethod(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm, {frm, e})
    End Sub

    ' Answers the folder name box the menu item opens and waits for the rebuilt folder tree.
    Private Shared Sub NameFolder(ByVal book As frmPhoneBookMain, ByVal item As MenuItem, ByVal name As String)
        ' Uses Start rather than Run because the click does not return until the modal input box
        ' is answered. The wait then confirms that a folder with the new name appears in the
        ' rebuilt tree.
        TestApp.Start(Sub() item.PerformClick())
        TestApp.AnswerInputBox(name)
        TestApp.WaitUntil(Function() Folder(book, name) IsNot Nothing)
    End Sub

    Private Shared Function Folder(ByVal book As frmPhoneBookMain, ByVal name As String) As TreeNode
        ' Searches only the second level of the tree, meaning the children of each root node. It
        ' returns the first node whose text matches, or Nothing, so folders are expected to sit
        ' directly under a root.
        Return book.tvFolder.Nodes.Cast(Of TreeNode).SelectMany(Function(r) r.Nodes.Cast(Of TreeNode)).FirstOrDefault(Function(n) n.Text = name)
    End Function

    Friend Shared Sub SelectFolder(ByVal book As frmPhoneBookMain, ByVal name As String)
        ' If no folder has that name, the selection is set to Nothing instead of failing.
        TestApp.Run(Sub() book.tvFolder.SelectedNode = Folder(book, name))
    End Sub

    ' Names the file in the open Save dialog (Mono's own: a file name box and a Save button) and saves.
    Private Shared Sub SaveAs(ByVal file As String)
        ' Finds the save dialog by form name, puts the path in the first drop-down-style combo box
        ' (the file name box) and clicks the button labelled Save.
        Dim dlg As Form = TestApp.WaitForm(Of Form)("DialogForm")
        TestApp.Run(Sub()
                        dlg.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                        dlg.Controls.OfType(Of Button).First(Function(b) b.Text = "Save").PerformClick()
                    End Sub)
    End Sub

    ' Folders (phone book and rule working), a contact added and edited, a group of it, both dragged to the rule
    ' working folder, searches, rename, remove (refused while a contact is in it), delete.
    <Fact>
    Public Sub PhoneBook()
        ' Creates an ordinary phone book folder and a rule working folder through their menu
        ' items. The rule working folder is the one expected later with type 1.
        Dim book As frmPhoneBookMain = OpenBook()
        NameFolder(book, book.mnuNewFolder, "J15 Friends")
        NameFolder(book, book.mnuRuleWorkingFolder, "J15 Rule")
        SelectFolder(book, "J15 Friends")
        TestApp.Start(Sub() book.mnuNewContact.PerformClick())
        Dim c As frmNewContact = TestApp.WaitForm(Of frmNewContact)()
        TestApp.Run(Sub()
                        c.txtFirstName.Text = "Ann"
                        c.txtMobileP.Text = "60151500001"
                        c.TabControl1.SelectedIndex = 4
                        c.btnSave.PerformClick()
                    End Sub)
        TestApp.WaitUntil(Function() c.IsDisposed)
        ' Reopens the first contact for editing by calling the list's double-click handler
        ' directly.
        TestApp.Run(Sub() book.lstContact.Items(0).Selected = True)
        TestApp.Start(Sub() Handle(book, "lstContact_DoubleClick", EventArgs.Empty))
        c = TestApp.WaitForm(Of frmNewContact)()
        TestApp.Run(Sub()
                        c.txtLastName.Text = "J15Lee"
                        c.TabControl1.SelectedIndex = 4
                        c.btnSave.PerformClick()
                    End Sub)
        TestApp.WaitUntil(Function() c.IsDisposed)
        ' After the edit, the list's first column shows the last name, so "J15Lee" is expected as
        ' the item text.
        Assert.Equal("J15Lee", TestApp.Run(Function() book.lstContact.Items(0).Text))
        TestApp.Start(Sub() book.mnuNewGroup.PerformClick())
        Dim g As frmNewGroup = TestApp.WaitForm(Of frmNewGroup)()
        ' The group form fills its folder box after it opens, so the test waits for "J15 Friends"
        ' to appear before selecting it.
        TestApp.WaitUntil(Function() g.cboContactFolder.Items.Contains("J15 Friends"))
        TestApp.Run(Sub()
                        g.cboContactFolder.SelectedItem = "J15 Friends"
                        g.lstContact.Items(0).Selected = True
                        g.btnAdd.PerformClick()
                        g.txtGroupName.Text = "J15 Group"
                        g.btnSave.PerformClick()
                    End Sub)
        TestApp.WaitUntil(Function() g.IsDisposed)
        ' Selects every item in the list, which holds the contact and the new group. It then calls
        ' the drop handler with a point 2 pixels inside the "J15 Rule" node, converted to screen
        ' coordinates. The drag data is Nothing, so the move depends only on the current
        ' selection.
        TestApp.Run(Sub()
                        For Each itm As ListViewItem In book.lstContact.Items
                            itm.Selected = True
                        Next
                        Dim p As Drawing.Point = book.tvFolder.PointToScreen(Folder(book, "J15 Rule").Bounds.Location + New Drawing.Size(2, 2))
                        Handle(book, "tvFolder_DragDrop", New DragEventArgs(Nothing, 0, p.X, p.Y, DragDropEffects.Move, DragDropEffects.Move))
                    End Sub)
        Dim id As String = TestApp.Query("SELECT Id FROM PhoneBook WHERE PhoneMobile = '60151500001'")(0)
        ' The date of birth is never entered by the test, yet 1899-12-30 is expected back. The
        ' contact's folder must now be "J15 Rule".
        Assert.Equal({"Ann|J15Lee|1899-12-30|J15 Rule"}, TestApp.Query("SELECT p.FirstName, p.LastName, date(p.DOB), f.folderName FROM PhoneBook p JOIN phonebook_folder f ON f.Id = p.phonebook_folder WHERE p.Id = " & id))
        ' The group stores the contact's Id in group_contact and has been moved to the rule folder
        ' along with it.
        Assert.Equal({id & "|J15 Rule"}, TestApp.Query("SELECT g.group_contact, f.folderName FROM phonebook_group g JOIN phonebook_folder f ON f.Id = g.phonebook_folder WHERE g.Name = 'J15 Group'"))
        book = OpenBook()
        TestApp.Run(Sub()
                        ' The search text is part of the mobile number, without its leading 6.
                        ' With all folders searched, the contact is found even though no folder is
                        ' picked in the new window.
                        book.txtSearch.Text = "0151500001"
                        book.chkSearchAllFolder.Checked = True
                        book.btnSearch.PerformClick()
                    End Sub)
        Assert.Equal({"J15Lee"}, TestApp.Run(Function() book.lstContact.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray()))
        SelectFolder(book, "J15 Rule")
        TestApp.Run(Sub()
                        ' Searching "group" within "J15 Rule" alone is expected to list only the
                        ' group, not the contact.
                        book.txtSearch.Text = "group"
                        book.chkSearchAllFolder.Checked = False
                        book.btnSearch.PerformClick()
                    End Sub)
        Assert.Equal({"J15 Group"}, TestApp.Run(Function() book.lstContact.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray()))
        ' Removing a folder that still holds items is refused, and the message box must contain
        ' "remove the item first".
        TestApp.Start(Sub() book.mnuRemoveFolder.PerformClick())
        Assert.Contains("remove the item first", TestApp.AnswerMessageBox())
        SelectFolder(book, "J15 Friends")
        ' Renames "J15 Friends" to "J15 Old" and removes it. By now it is empty because both items
        ' were dragged out, so no message box is answered.
        NameFolder(book, book.mnuRenameFolder, "J15 Old")
        SelectFolder(book, "J15 Old")
        TestApp.Run(Sub() book.mnuRemoveFolder.PerformClick())
        SelectFolder(book, "J15 Rule")
        ' Reloads the list, selects the contact by its text and sends a Delete key to the list
        ' handler. The confirmation is answered Yes, and the test waits until the row leaves the
        ' database.
        TestApp.Run(Sub() book.btnReload.PerformClick())
        TestApp.Run(Sub() book.lstContact.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "J15Lee").Selected = True)
        TestApp.Start(Sub() Handle(book, "lstContact_KeyDown", New KeyEventArgs(Keys.Delete)))
        TestApp.AnswerMessageBox(DialogResult.Yes)
        TestApp.WaitUntil(Function() TestApp.Query("SELECT Id FROM PhoneBook WHERE PhoneMobile = '60151500001'").Count = 0)
        ' Of the three folder names, only the rule working folder remains, and its type is 1.
        Assert.Equal({"J15 Rule|1"}, TestApp.Query("SELECT folderName, type FROM phonebook_folder WHERE folderName IN ('J15 Friends', 'J15 Old', 'J15 Rule')"))
        TestApp.Run(Sub() book.Close())
    End Sub

    ' An SMS to the selected contact, its SMS history, export to a CSV file, and a CSV file imported into the
    ' current folder with its fields matched (the file's first line names the columns and is not a contact).
    <Fact>
    Public Sub SendHistoryAndCSV()
        TestApp.Main()
        ' Seeds a folder and a contact, plus an earlier GSMOutbox row whose sender is the
        ' contact's number. That row is what the history must show before the new message.
        TestApp.Exec("INSERT INTO phonebook_folder (folderName, type) VALUES ('J15 CSV', 0)")
        TestApp.Exec("INSERT INTO PhoneBook (FirstName, LastName, PhoneMobile, phonebook_folder) SELECT 'Bob', 'J15Tan', '60151500002', Id FROM phonebook_folder WHERE folderName = 'J15 CSV'")
        TestApp.Exec("INSERT INTO GSMOutbox (content_id, receiverno, userdata, Status_id, sender, folder, smsTime) VALUES (1, '', 'J15 earlier', 1, '60151500002', 1, '12/1/2026 10:00:00')")
        Dim book As frmPhoneBookMain = OpenBook()
        SelectFolder(book, "J15 CSV")
        TestApp.Run(Sub() book.lstContact.Items(0).Selected = True)
        TestApp.Start(Sub() book.cmnuSendMessage.PerformClick())
        Dim sms As frmNewSMS = TestApp.WaitForm(Of frmNewSMS)()
        TestApp.Run(Sub()
                        Assert.Equal("60151500002", sms.txtReceivers.Text)
                        ' Items.Add returns the new item's index, so the added sender number is
                        ' both added and selected in one step.
                        sms.cboFrom.SelectedIndex = sms.cboFrom.Items.Add("60150000000")
                        sms.txtMessage.Text = "J15 hi"
                        sms.btnSend.PerformClick()
                    End Sub)
        TestApp.Start(Sub() book.cmnuViewHistory.PerformClick())
        Dim h As frmSMSHistory = TestApp.WaitForm(Of frmSMSHistory)()
        ' The history's third column holds the message text, listed oldest first: the seeded row,
        ' then the message just sent.
        Assert.Equal({"J15 earlier", "J15 hi"}, TestApp.Run(Function() h.lstHistory.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(2).Text).ToArray()))
        TestApp.Run(Sub() h.Close())
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "J15_" & Guid.NewGuid().ToString("N") & ".csv")
        TestApp.Start(Sub() book.cmnuExportCSVFile.PerformClick())
        SaveAs(file)
        Assert.Contains("successfully", TestApp.AnswerMessageBox())
        ' Checks the second line of the export, below what is presumably a header line. It must
        ' start with the quoted first name, last name and an empty quoted field.
        Assert.StartsWith("""Bob"",""J15Tan"",""""", IO.File.ReadAllLines(file)(1))

        ' Reuses the same temp file as an import source. The file has a header line and one row
        ' whose first field holds a comma inside quotes.
        IO.File.WriteAllText(file, "Name,City,Mobile" & vbCrLf & """Cy, J15"",Ipoh,60151500003" & vbCrLf)
        book = OpenBook()
        SelectFolder(book, "J15 CSV")
        TestApp.Start(Sub() book.mnuImportCSVFile.PerformClick())
        Dim imp As frmImportOutlookPhonebook = TestApp.WaitForm(Of frmImportOutlookPhonebook)()
        TestApp.Run(Sub() imp.txtFile.Text = file)
        TestApp.Start(Sub() imp.btnImport.PerformClick())
        Dim fm As frmFieldsMatching = TestApp.WaitForm(Of frmFieldsMatching)()
        TestApp.Run(Sub()
                        ' Unchecking this makes the header line not count as a contact.
                        fm.chkIncludeFirstRow.Checked = False
                        ' Each pair selects one row of lstFields by index and assigns it a field
                        ' name from cboFields. Rows 1 and 2 are set to None, row 10 to Mobile and
                        ' row 15 to City.
                        For Each m As String() In {({"1", "None"}), ({"2", "None"}), ({"10", "Mobile"}), ({"15", "City"})}
                            fm.lstFields.SelectedItems.Clear()
                            fm.lstFields.Items(CInt(m(0))).Selected = True
                            fm.cboFields.SelectedItem = m(1)
                        Next
                        fm.btnOK.PerformClick()
                    End Sub)
        Assert.Equal("1 contact(s) imported.", TestApp.AnswerMessageBox())
        ' The quoted "Cy, J15" is kept whole as the first name. The last name stays empty, and the
        ' mobile and city come from the mapped columns.
        Assert.Equal({"Cy, J15||60151500003|Ipoh"}, TestApp.Query("SELECT p.FirstName, p.LastName, p.PhoneMobile, p.City FROM PhoneBook p JOIN phonebook_folder f ON f.Id = p.phonebook_folder WHERE f.folderName = 'J15 CSV' AND p.FirstName <> 'Bob'"))
        TestApp.Run(Sub() book.Close())
        IO.File.Delete(file)
    End Sub
End Class

''' <summary>
''' Shares one ModemCOM7 fixture instance across the tests of this class.
''' </summary>
Public Class PhoneMemoryTests
    Implements IClassFixture(Of ModemCOM7)

    ' Contacts exported to the SIM memory of the modem (AT+CPBS, AT+CPBW) come back into another folder with the
    ' import from the phone (AT+CPBR); the engine holds the device.
    <Fact>
    Public Sub ExportImportPhone()
        ModemCOM7.Engine(True)
        TestApp.Exec("INSERT INTO phonebook_folder (folderName, type) VALUES ('J15 Out', 0), ('J15 In', 0)")
        TestApp.Exec("INSERT INTO PhoneBook (FirstName, PhoneMobile, phonebook_folder) SELECT 'Dan', '60151500004', Id FROM phonebook_folder WHERE folderName = 'J15 Out'")
        ' Eve has only a quick name and a work number. The later assertions expect the SIM write
        ' to carry those values and the import to store them as first name and mobile.
        TestApp.Exec("INSERT INTO PhoneBook (QuickName, PhoneWork, phonebook_folder) SELECT 'Eve', '6031500005', Id FROM phonebook_folder WHERE folderName = 'J15 Out'")
        Dim book As frmPhoneBookMain = PhoneBookTests.OpenBook()
        PhoneBookTests.SelectFolder(book, "J15 Out")
        TestApp.Run(Sub()
                        For Each itm As ListViewItem In book.lstContact.Items
                            itm.Selected = True
                        Next
                    End Sub)
        ' Every contact in "J15 Out" is selected, so both are exported.
        TestApp.Start(Sub() book.cmnuExportSIM.PerformClick())
        Assert.Equal("Export contact to GSM Device successfully.", TestApp.AnswerMessageBox())
        PhoneBookTests.SelectFolder(book, "J15 In")
        TestApp.Start(Sub() book.mnuImportGSMDevice.PerformClick())
        ' Waits until both contacts land in "J15 In", passing 60 as the wait limit for the device
        ' round trip.
        TestApp.WaitUntil(Function() TestApp.Query("SELECT p.Id FROM PhoneBook p JOIN phonebook_folder f ON f.Id = p.phonebook_folder WHERE f.folderName = 'J15 In'").Count = 2, 60)
        Assert.Equal("2 contact(s) imported from GSM Device.", TestApp.AnswerMessageBox())
        Assert.Equal({"Dan|60151500004", "Eve|6031500005"}, TestApp.Query("SELECT p.FirstName, p.PhoneMobile FROM PhoneBook p JOIN phonebook_folder f ON f.Id = p.phonebook_folder WHERE f.folderName = 'J15 In' ORDER BY p.FirstName"))
        ' Keeps only phonebook commands from the modem log and skips to the storage selection
        ' ending in ,"SM". It then expects five commands in order: select storage, write Dan,
        ' write Eve, query the read range, and read entry 1.
        Assert.Equal({"AT+CPBS=""SM"",""SM""", "AT+CPBW=,""60151500004"",,""Dan""", "AT+CPBW=,""6031500005"",,""Eve""", "AT+CPBR=?", "AT+CPBR=1"}, ModemCOM7.Log().Where(Function(l) l.Contains("+CPB")).SkipWhile(Function(l) Not l.EndsWith(",""SM""")).Take(5))
        TestApp.Run(Sub() book.Close())
    End Sub
End Class
