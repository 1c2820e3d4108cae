Partial Class frmPhoneBookMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colMobileNumber As System.Windows.Forms.ColumnHeader
    Friend WithEvents colHomePhone As System.Windows.Forms.ColumnHeader
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents Status As System.Windows.Forms.StatusBarPanel
    Friend WithEvents Status2 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents colState As System.Windows.Forms.ColumnHeader
    Friend WithEvents tvFolder As System.Windows.Forms.TreeView
    Friend WithEvents lstContact As SMS_Express.myListView
    Friend WithEvents txtSearch As System.Windows.Forms.TextBox
    Friend WithEvents tbNewContact As System.Windows.Forms.ToolBarButton
    Friend WithEvents cmnuNewDropDown As System.Windows.Forms.ContextMenu
    Friend WithEvents cmnuNewContact As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuNewGroup As System.Windows.Forms.MenuItem
    Friend WithEvents tbDelete As System.Windows.Forms.ToolBarButton
    Friend WithEvents cmnuFolderRightClick As System.Windows.Forms.ContextMenu
    Friend WithEvents cmnuNewContact2 As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuNewGroup2 As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuSep1 As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuNewFolder As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuRename As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuRemove As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNewContact As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNewGroup As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSep1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNewFolder As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRenameFolder As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRemoveFolder As System.Windows.Forms.MenuItem
    Friend WithEvents tbEdit As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbSep1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbSep2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents mnuEdit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileSep2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuImportContact As System.Windows.Forms.MenuItem
    Friend WithEvents colPoints As System.Windows.Forms.ColumnHeader
    Friend WithEvents mnuImportGSMDevice As System.Windows.Forms.MenuItem
    Friend WithEvents mnuImportCSVFile As System.Windows.Forms.MenuItem
    Friend WithEvents ofd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents btnReload As System.Windows.Forms.Button
    Friend WithEvents cmnuNewDropDownSep1 As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuNewFolder2 As System.Windows.Forms.MenuItem
    Friend WithEvents tmRockey As System.Windows.Forms.Timer
    Friend WithEvents mnuHelpSep1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpContents As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpSearch As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpIndex As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRuleWorkingFolder As System.Windows.Forms.MenuItem
    Friend WithEvents chkSearchAllFolder As System.Windows.Forms.CheckBox

    Friend WithEvents cmnuItemRightClick As System.Windows.Forms.ContextMenu
    Friend WithEvents cmnuSendMessage As System.Windows.Forms.MenuItem
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmnuViewHistory As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuSep2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExportContact As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExportCSVFile As System.Windows.Forms.MenuItem
    Friend WithEvents sfd As System.Windows.Forms.SaveFileDialog
    Friend WithEvents mnuExportGSMDevice As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuChangeMobileNo As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExportSIMMemory As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExportPhoneMemory As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuSendBusinessCard As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuSep3 As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuExportContact As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuExportSIM As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuExportPhone As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuExportCSVFile As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuSendCustomise As System.Windows.Forms.MenuItem
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmPhoneBookMain))
        Me.ToolBar1 = New System.Windows.Forms.ToolBar()
        Me.tbNewContact = New System.Windows.Forms.ToolBarButton()
        Me.cmnuNewDropDown = New System.Windows.Forms.ContextMenu()
        Me.cmnuNewFolder2 = New System.Windows.Forms.MenuItem()
        Me.cmnuNewDropDownSep1 = New System.Windows.Forms.MenuItem()
        Me.cmnuNewContact = New System.Windows.Forms.MenuItem()
        Me.cmnuNewGroup = New System.Windows.Forms.MenuItem()
        Me.tbSep1 = New System.Windows.Forms.ToolBarButton()
        Me.tbEdit = New System.Windows.Forms.ToolBarButton()
        Me.tbDelete = New System.Windows.Forms.ToolBarButton()
        Me.tbSep2 = New System.Windows.Forms.ToolBarButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.StatusBar1 = New System.Windows.Forms.StatusBar()
        Me.Status = New System.Windows.Forms.StatusBarPanel()
        Me.Status2 = New System.Windows.Forms.StatusBarPanel()
        Me.tvFolder = New System.Windows.Forms.TreeView()
        Me.cmnuFolderRightClick = New System.Windows.Forms.ContextMenu()
        Me.cmnuNewContact2 = New System.Windows.Forms.MenuItem()
        Me.cmnuNewGroup2 = New System.Windows.Forms.MenuItem()
        Me.cmnuSep1 = New System.Windows.Forms.MenuItem()
        Me.cmnuNewFolder = New System.Windows.Forms.MenuItem()
        Me.cmnuRename = New System.Windows.Forms.MenuItem()
        Me.cmnuRemove = New System.Windows.Forms.MenuItem()
        Me.lstContact = New SMS_Express.myListView()
        Me.colName = New System.Windows.Forms.ColumnHeader()
        Me.colMobileNumber = New System.Windows.Forms.ColumnHeader()
        Me.colHomePhone = New System.Windows.Forms.ColumnHeader()
        Me.colState = New System.Windows.Forms.ColumnHeader()
        Me.colPoints = New System.Windows.Forms.ColumnHeader()
        Me.cmnuItemRightClick = New System.Windows.Forms.ContextMenu()
        Me.cmnuSendMessage = New System.Windows.Forms.MenuItem()
        Me.cmnuSendBusinessCard = New System.Windows.Forms.MenuItem()
        Me.cmnuSendCustomise = New System.Windows.Forms.MenuItem()
        Me.cmnuSep3 = New System.Windows.Forms.MenuItem()
        Me.cmnuExportContact = New System.Windows.Forms.MenuItem()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.cmnuExportSIM = New System.Windows.Forms.MenuItem()
        Me.cmnuExportPhone = New System.Windows.Forms.MenuItem()
        Me.cmnuExportCSVFile = New System.Windows.Forms.MenuItem()
        Me.cmnuSep2 = New System.Windows.Forms.MenuItem()
        Me.cmnuViewHistory = New System.Windows.Forms.MenuItem()
        Me.cmnuChangeMobileNo = New System.Windows.Forms.MenuItem()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnReload = New System.Windows.Forms.Button()
        Me.chkSearchAllFolder = New System.Windows.Forms.CheckBox()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.txtSearch = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu()
        Me.mnuFile = New System.Windows.Forms.MenuItem()
        Me.mnuNewContact = New System.Windows.Forms.MenuItem()
        Me.mnuNewGroup = New System.Windows.Forms.MenuItem()
        Me.mnuFileSep2 = New System.Windows.Forms.MenuItem()
        Me.mnuImportContact = New System.Windows.Forms.MenuItem()
        Me.mnuImportGSMDevice = New System.Windows.Forms.MenuItem()
        Me.mnuImportCSVFile = New System.Windows.Forms.MenuItem()
        Me.mnuExportContact = New System.Windows.Forms.MenuItem()
        Me.mnuExportGSMDevice = New System.Windows.Forms.MenuItem()
        Me.mnuExportSIMMemory = New System.Windows.Forms.MenuItem()
        Me.mnuExportPhoneMemory = New System.Windows.Forms.MenuItem()
        Me.mnuExportCSVFile = New System.Windows.Forms.MenuItem()
        Me.mnuSep1 = New System.Windows.Forms.MenuItem()
        Me.mnuExit = New System.Windows.Forms.MenuItem()
        Me.mnuEdit = New System.Windows.Forms.MenuItem()
        Me.mnuNewFolder = New System.Windows.Forms.MenuItem()
        Me.mnuRuleWorkingFolder = New System.Windows.Forms.MenuItem()
        Me.mnuRenameFolder = New System.Windows.Forms.MenuItem()
        Me.mnuRemoveFolder = New System.Windows.Forms.MenuItem()
        Me.mnuHelp = New System.Windows.Forms.MenuItem()
        Me.mnuHelpIndex = New System.Windows.Forms.MenuItem()
        Me.mnuHelpSearch = New System.Windows.Forms.MenuItem()
        Me.mnuHelpContents = New System.Windows.Forms.MenuItem()
        Me.mnuHelpSep1 = New System.Windows.Forms.MenuItem()
        Me.mnuAbout = New System.Windows.Forms.MenuItem()
        Me.ofd = New System.Windows.Forms.OpenFileDialog()
        Me.tmRockey = New System.Windows.Forms.Timer(Me.components)
        Me.sfd = New System.Windows.Forms.SaveFileDialog()
        CType(Me.Status, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Status2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolBar1
        '
        Me.ToolBar1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbNewContact, Me.tbSep1, Me.tbEdit, Me.tbDelete, Me.tbSep2})
        Me.ToolBar1.ButtonSize = New System.Drawing.Size(38, 36)
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.ImageList = Me.ImageList1
        Me.ToolBar1.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(876, 42)
        Me.ToolBar1.TabIndex = 0
        '
        'tbNewContact
        '
        Me.tbNewContact.DropDownMenu = Me.cmnuNewDropDown
        Me.tbNewContact.ImageIndex = 18
        Me.tbNewContact.Style = System.Windows.Forms.ToolBarButtonStyle.DropDownButton
        Me.tbNewContact.Text = "New"
        Me.tbNewContact.ToolTipText = "New contact"
        '
        'cmnuNewDropDown
        '
        Me.cmnuNewDropDown.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cmnuNewFolder2, Me.cmnuNewDropDownSep1, Me.cmnuNewContact, Me.cmnuNewGroup})
        '
        'cmnuNewFolder2
        '
        Me.cmnuNewFolder2.Index = 0
        Me.cmnuNewFolder2.OwnerDraw = True
        Me.cmnuNewFolder2.Text = "New &Folder"
        '
        'cmnuNewDropDownSep1
        '
        Me.cmnuNewDropDownSep1.Index = 1
        Me.cmnuNewDropDownSep1.OwnerDraw = True
        Me.cmnuNewDropDownSep1.Text = "-"
        '
        'cmnuNewContact
        '
        Me.cmnuNewContact.Index = 2
        Me.cmnuNewContact.OwnerDraw = True
        Me.cmnuNewContact.Text = "New &Contact"
        '
        'cmnuNewGroup
        '
        Me.cmnuNewGroup.Index = 3
        Me.cmnuNewGroup.OwnerDraw = True
        Me.cmnuNewGroup.Text = "New &Group"
        '
        'tbSep1
        '
        Me.tbSep1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbEdit
        '
        Me.tbEdit.Enabled = False
        Me.tbEdit.ImageIndex = 22
        Me.tbEdit.Text = "  Edit  "
        Me.tbEdit.ToolTipText = "Edit Contact / Group"
        '
        'tbDelete
        '
        Me.tbDelete.Enabled = False
        Me.tbDelete.ImageIndex = 2
        Me.tbDelete.Text = "Delete"
        Me.tbDelete.ToolTipText = "Delete"
        '
        'tbSep2
        '
        Me.tbSep2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 489)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.Status, Me.Status2})
        Me.StatusBar1.ShowPanels = True
        Me.StatusBar1.Size = New System.Drawing.Size(876, 22)
        Me.StatusBar1.TabIndex = 1
        Me.StatusBar1.Text = "StatusBar1"
        '
        'Status2
        '
        Me.Status2.Width = 200
        '
        'tvFolder
        '
        Me.tvFolder.AllowDrop = True
        Me.tvFolder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tvFolder.ContextMenu = Me.cmnuFolderRightClick
        Me.tvFolder.Dock = System.Windows.Forms.DockStyle.Left
        Me.tvFolder.HotTracking = True
        Me.tvFolder.ImageIndex = 9
        Me.tvFolder.ImageList = Me.ImageList1
        Me.tvFolder.Location = New System.Drawing.Point(0, 42)
        Me.tvFolder.Name = "tvFolder"
        Me.tvFolder.SelectedImageIndex = 8
        Me.tvFolder.Size = New System.Drawing.Size(228, 447)
        Me.tvFolder.Sorted = True
        Me.tvFolder.TabIndex = 1
        '
        'cmnuFolderRightClick
        '
        Me.cmnuFolderRightClick.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cmnuNewContact2, Me.cmnuNewGroup2, Me.cmnuSep1, Me.cmnuNewFolder, Me.cmnuRename, Me.cmnuRemove})
        '
        'cmnuNewContact2
        '
        Me.cmnuNewContact2.Index = 0
        Me.cmnuNewContact2.Text = "New &Contact"
        '
        'cmnuNewGroup2
        '
        Me.cmnuNewGroup2.Index = 1
        Me.cmnuNewGroup2.Text = "New &Group"
        '
        'cmnuSep1
        '
        Me.cmnuSep1.Index = 2
        Me.cmnuSep1.Text = "-"
        '
        'cmnuNewFolder
        '
        Me.cmnuNewFolder.Index = 3
        Me.cmnuNewFolder.Text = "New &Folder"
        '
        'cmnuRename
        '
        Me.cmnuRename.Index = 4
        Me.cmnuRename.Text = "Re&name"
        '
        'cmnuRemove
        '
        Me.cmnuRemove.Index = 5
        Me.cmnuRemove.Text = "&Remove"
        '
        'lstContact
        '
        Me.lstContact.AllowDrop = True
        Me.lstContact.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstContact.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colName, Me.colMobileNumber, Me.colHomePhone, Me.colState, Me.colPoints})
        Me.lstContact.ContextMenu = Me.cmnuItemRightClick
        Me.lstContact.DataSource = Nothing
        Me.lstContact.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstContact.FullRowSelect = True
        Me.lstContact.HideSelection = False
        Me.lstContact.ItemDragDropEffect = System.Windows.Forms.DragDropEffects.Move
        Me.lstContact.LargeImageList = Me.ImageList1
        Me.lstContact.Location = New System.Drawing.Point(232, 71)
        Me.lstContact.Name = "lstContact"
        Me.lstContact.Size = New System.Drawing.Size(644, 418)
        Me.lstContact.SmallImageList = Me.ImageList1
        Me.lstContact.TabIndex = 2
        Me.lstContact.View = System.Windows.Forms.View.Details
        '
        'colName
        '
        Me.colName.Text = "Name"
        Me.colName.Width = 200
        '
        'colMobileNumber
        '
        Me.colMobileNumber.Text = "Mobile number"
        Me.colMobileNumber.Width = 120
        '
        'colHomePhone
        '
        Me.colHomePhone.Text = "Fixed line number"
        Me.colHomePhone.Width = 120
        '
        'colState
        '
        Me.colState.Text = "State"
        Me.colState.Width = 100
        '
        'colPoints
        '
        Me.colPoints.Text = "Credits"
        Me.colPoints.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colPoints.Width = 80
        '
        'cmnuItemRightClick
        '
        Me.cmnuItemRightClick.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cmnuSendMessage, Me.cmnuSendBusinessCard, Me.cmnuSendCustomise, Me.cmnuSep3, Me.cmnuExportContact, Me.cmnuSep2, Me.cmnuViewHistory, Me.cmnuChangeMobileNo})
        '
        'cmnuSendMessage
        '
        Me.cmnuSendMessage.Index = 0
        Me.cmnuSendMessage.Text = "&Send Message"
        Me.cmnuSendMessage.Visible = False
        '
        'cmnuSendBusinessCard
        '
        Me.cmnuSendBusinessCard.Index = 1
        Me.cmnuSendBusinessCard.Text = "Send Business Card"
        Me.cmnuSendBusinessCard.Visible = False
        '
        'cmnuSendCustomise
        '
        Me.cmnuSendCustomise.Index = 2
        Me.cmnuSendCustomise.Text = "Send Customise Message"
        Me.cmnuSendCustomise.Visible = False
        '
        'cmnuSep3
        '
        Me.cmnuSep3.Index = 3
        Me.cmnuSep3.Text = "-"
        Me.cmnuSep3.Visible = False
        '
        'cmnuExportContact
        '
        Me.cmnuExportContact.Index = 4
        Me.cmnuExportContact.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.cmnuExportCSVFile})
        Me.cmnuExportContact.Text = "Export Contacts"
        Me.cmnuExportContact.Visible = False
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cmnuExportSIM, Me.cmnuExportPhone})
        Me.MenuItem1.Text = "To GSM Device"
        '
        'cmnuExportSIM
        '
        Me.cmnuExportSIM.Index = 0
        Me.cmnuExportSIM.Text = "SIM Memory"
        '
        'cmnuExportPhone
        '
        Me.cmnuExportPhone.Index = 1
        Me.cmnuExportPhone.Text = "Phone Memory"
        '
        'cmnuExportCSVFile
        '
        Me.cmnuExportCSVFile.Index = 1
        Me.cmnuExportCSVFile.Text = "To CSV File ..."
        '
        'cmnuSep2
        '
        Me.cmnuSep2.Index = 5
        Me.cmnuSep2.Text = "-"
        Me.cmnuSep2.Visible = False
        '
        'cmnuViewHistory
        '
        Me.cmnuViewHistory.Index = 6
        Me.cmnuViewHistory.Text = "&View SMS History"
        Me.cmnuViewHistory.Visible = False
        '
        'cmnuChangeMobileNo
        '
        Me.cmnuChangeMobileNo.Index = 7
        Me.cmnuChangeMobileNo.Text = "Change mobile number"
        Me.cmnuChangeMobileNo.Visible = False
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(228, 42)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(4, 447)
        Me.Splitter1.TabIndex = 4
        Me.Splitter1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.chkSearchAllFolder)
        Me.Panel1.Controls.Add(Me.btnSearch)
        Me.Panel1.Controls.Add(Me.txtSearch)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(232, 42)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(644, 29)
        Me.Panel1.TabIndex = 3
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btnReload)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel2.Location = New System.Drawing.Point(562, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(82, 29)
        Me.Panel2.TabIndex = 4
        '
        'btnReload
        '
        Me.btnReload.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnReload.Location = New System.Drawing.Point(14, 4)
        Me.btnReload.Name = "btnReload"
        Me.btnReload.Size = New System.Drawing.Size(62, 20)
        Me.btnReload.TabIndex = 2
        Me.btnReload.Text = "&Reload"
        '
        'chkSearchAllFolder
        '
        Me.chkSearchAllFolder.Checked = True
        Me.chkSearchAllFolder.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSearchAllFolder.Location = New System.Drawing.Point(334, 6)
        Me.chkSearchAllFolder.Name = "chkSearchAllFolder"
        Me.chkSearchAllFolder.Size = New System.Drawing.Size(110, 16)
        Me.chkSearchAllFolder.TabIndex = 3
        Me.chkSearchAllFolder.Text = "Search All folder"
        '
        'btnSearch
        '
        Me.btnSearch.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSearch.Location = New System.Drawing.Point(268, 4)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(58, 20)
        Me.btnSearch.TabIndex = 1
        Me.btnSearch.Text = "&Search"
        '
        'txtSearch
        '
        Me.txtSearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSearch.Location = New System.Drawing.Point(50, 4)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(212, 20)
        Me.txtSearch.TabIndex = 0
        Me.txtSearch.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(4, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Search :"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuEdit, Me.mnuHelp})
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNewContact, Me.mnuNewGroup, Me.mnuFileSep2, Me.mnuImportContact, Me.mnuExportContact, Me.mnuSep1, Me.mnuExit})
        Me.mnuFile.OwnerDraw = True
        Me.mnuFile.Text = "&File"
        '
        'mnuNewContact
        '
        Me.mnuNewContact.Index = 0
        Me.mnuNewContact.OwnerDraw = True
        Me.mnuNewContact.Text = "New &Contact"
        '
        'mnuNewGroup
        '
        Me.mnuNewGroup.Index = 1
        Me.mnuNewGroup.OwnerDraw = True
        Me.mnuNewGroup.Text = "New &Group"
        '
        'mnuFileSep2
        '
        Me.mnuFileSep2.Index = 2
        Me.mnuFileSep2.OwnerDraw = True
        Me.mnuFileSep2.Text = "-"
        '
        'mnuImportContact
        '
        Me.mnuImportContact.Index = 3
        Me.mnuImportContact.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuImportGSMDevice, Me.mnuImportCSVFile})
        Me.mnuImportContact.OwnerDraw = True
        Me.mnuImportContact.Text = "Import Contacts"
        '
        'mnuImportGSMDevice
        '
        Me.mnuImportGSMDevice.Index = 0
        Me.mnuImportGSMDevice.OwnerDraw = True
        Me.mnuImportGSMDevice.Text = "From GSM device..."
        '
        'mnuImportCSVFile
        '
        Me.mnuImportCSVFile.Index = 1
        Me.mnuImportCSVFile.OwnerDraw = True
        Me.mnuImportCSVFile.Text = "From CSV file..."
        '
        'mnuExportContact
        '
        Me.mnuExportContact.Index = 4
        Me.mnuExportContact.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuExportGSMDevice, Me.mnuExportCSVFile})
        Me.mnuExportContact.OwnerDraw = True
        Me.mnuExportContact.Text = "Export Contacts"
        '
        'mnuExportGSMDevice
        '
        Me.mnuExportGSMDevice.Index = 0
        Me.mnuExportGSMDevice.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuExportSIMMemory, Me.mnuExportPhoneMemory})
        Me.mnuExportGSMDevice.OwnerDraw = True
        Me.mnuExportGSMDevice.Text = "To GSM Device"
        '
        'mnuExportSIMMemory
        '
        Me.mnuExportSIMMemory.Index = 0
        Me.mnuExportSIMMemory.OwnerDraw = True
        Me.mnuExportSIMMemory.Text = "SIM Memory"
        '
        'mnuExportPhoneMemory
        '
        Me.mnuExportPhoneMemory.Index = 1
        Me.mnuExportPhoneMemory.OwnerDraw = True
        Me.mnuExportPhoneMemory.Text = "Phone Memory"
        '
        'mnuExportCSVFile
        '
        Me.mnuExportCSVFile.Index = 1
        Me.mnuExportCSVFile.OwnerDraw = True
        Me.mnuExportCSVFile.Text = "To CSV File ..."
        '
        'mnuSep1
        '
        Me.mnuSep1.Index = 5
        Me.mnuSep1.OwnerDraw = True
        Me.mnuSep1.Text = "-"
        '
        'mnuExit
        '
        Me.mnuExit.Index = 6
        Me.mnuExit.OwnerDraw = True
        Me.mnuExit.Shortcut = System.Windows.Forms.Shortcut.F10
        Me.mnuExit.Text = "&Exit"
        '
        'mnuEdit
        '
        Me.mnuEdit.Index = 1
        Me.mnuEdit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNewFolder, Me.mnuRuleWorkingFolder, Me.mnuRenameFolder, Me.mnuRemoveFolder})
        Me.mnuEdit.OwnerDraw = True
        Me.mnuEdit.Text = "&Edit"
        '
        'mnuNewFolder
        '
        Me.mnuNewFolder.Index = 0
        Me.mnuNewFolder.OwnerDraw = True
        Me.mnuNewFolder.Text = "&New phone book folder"
        '
        'mnuRuleWorkingFolder
        '
        Me.mnuRuleWorkingFolder.Index = 1
        Me.mnuRuleWorkingFolder.OwnerDraw = True
        Me.mnuRuleWorkingFolder.Text = "New Rule Working folder"
        '
        'mnuRenameFolder
        '
        Me.mnuRenameFolder.Index = 2
        Me.mnuRenameFolder.OwnerDraw = True
        Me.mnuRenameFolder.Text = "&Rename folder"
        '
        'mnuRemoveFolder
        '
        Me.mnuRemoveFolder.Index = 3
        Me.mnuRemoveFolder.OwnerDraw = True
        Me.mnuRemoveFolder.Text = "Remo&ve folder"
        '
        'mnuHelp
        '
        Me.mnuHelp.Index = 2
        Me.mnuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuHelpIndex, Me.mnuHelpSearch, Me.mnuHelpContents, Me.mnuHelpSep1, Me.mnuAbout})
        Me.mnuHelp.OwnerDraw = True
        Me.mnuHelp.Text = "&Help"
        '
        'mnuHelpIndex
        '
        Me.mnuHelpIndex.Index = 0
        Me.mnuHelpIndex.OwnerDraw = True
        Me.mnuHelpIndex.Text = "&Index"
        '
        'mnuHelpSearch
        '
        Me.mnuHelpSearch.Index = 1
        Me.mnuHelpSearch.OwnerDraw = True
        Me.mnuHelpSearch.Text = "&Search"
        '
        'mnuHelpContents
        '
        Me.mnuHelpContents.Index = 2
        Me.mnuHelpContents.OwnerDraw = True
        Me.mnuHelpContents.Text = "&Contents"
        '
        'mnuHelpSep1
        '
        Me.mnuHelpSep1.Index = 3
        Me.mnuHelpSep1.OwnerDraw = True
        Me.mnuHelpSep1.Text = "-"
        '
        'mnuAbout
        '
        Me.mnuAbout.Index = 4
        Me.mnuAbout.OwnerDraw = True
        Me.mnuAbout.Shortcut = System.Windows.Forms.Shortcut.F12
        Me.mnuAbout.Text = "&About"
        '
        'tmRockey
        '
        Me.tmRockey.Enabled = True
        Me.tmRockey.Interval = 10000
        '
        'sfd
        '
        Me.sfd.Filter = "CSV File (*.csv)|*.csv"
        Me.sfd.Title = "Export CSV File"
        '
        'frmPhoneBookMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(876, 511)
        Me.Controls.Add(Me.lstContact)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.tvFolder)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.ToolBar1)
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu1
        Me.Name = "frmPhoneBookMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SMS Express - Phone book"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.Status, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Status2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
