Partial Class frmRulesMain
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
    'It can be modifed using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents Status As System.Windows.Forms.StatusBarPanel
    Friend WithEvents Status2 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tvFolder As System.Windows.Forms.TreeView
    Friend WithEvents txtSearch As System.Windows.Forms.TextBox
    Friend WithEvents tbNewContact As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbDelete As System.Windows.Forms.ToolBarButton
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRenameFolder As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRemoveFolder As System.Windows.Forms.MenuItem
    Friend WithEvents tbEdit As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbSep1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbSep2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuEdit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents ofd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents btnReload As System.Windows.Forms.Button
    Friend WithEvents tmRockey As System.Windows.Forms.Timer
    Friend WithEvents mnuHelpSep1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpContents As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpSearch As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpIndex As System.Windows.Forms.MenuItem
    Friend WithEvents chkSearchAllFolder As System.Windows.Forms.CheckBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lstRules As myListView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents mnuNewFolder As System.Windows.Forms.MenuItem
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmnuRules As System.Windows.Forms.ContextMenu
    Friend WithEvents cmnuNewRules As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuRulesSep1 As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuNewFolder As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEditSep1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNewRules As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEditRules As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRemoveRules As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuRightClick As System.Windows.Forms.ContextMenu
    Friend WithEvents cmnuSetActive As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuSetInactive As System.Windows.Forms.MenuItem
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmRulesMain))
        Me.ToolBar1 = New System.Windows.Forms.ToolBar
        Me.tbNewContact = New System.Windows.Forms.ToolBarButton
        Me.cmnuRules = New System.Windows.Forms.ContextMenu
        Me.cmnuNewRules = New System.Windows.Forms.MenuItem
        Me.cmnuRulesSep1 = New System.Windows.Forms.MenuItem
        Me.cmnuNewFolder = New System.Windows.Forms.MenuItem
        Me.tbSep1 = New System.Windows.Forms.ToolBarButton
        Me.tbEdit = New System.Windows.Forms.ToolBarButton
        Me.tbDelete = New System.Windows.Forms.ToolBarButton
        Me.tbSep2 = New System.Windows.Forms.ToolBarButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me.Status = New System.Windows.Forms.StatusBarPanel
        Me.Status2 = New System.Windows.Forms.StatusBarPanel
        Me.tvFolder = New System.Windows.Forms.TreeView
        Me.lstRules = New SMS_Express.myListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.cmnuRightClick = New System.Windows.Forms.ContextMenu
        Me.cmnuSetActive = New System.Windows.Forms.MenuItem
        Me.cmnuSetInactive = New System.Windows.Forms.MenuItem
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnReload = New System.Windows.Forms.Button
        Me.chkSearchAllFolder = New System.Windows.Forms.CheckBox
        Me.btnSearch = New System.Windows.Forms.Button
        Me.txtSearch = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.mnuFile = New System.Windows.Forms.MenuItem
        Me.mnuExit = New System.Windows.Forms.MenuItem
        Me.mnuEdit = New System.Windows.Forms.MenuItem
        Me.mnuNewRules = New System.Windows.Forms.MenuItem
        Me.mnuEditRules = New System.Windows.Forms.MenuItem
        Me.mnuRemoveRules = New System.Windows.Forms.MenuItem
        Me.mnuEditSep1 = New System.Windows.Forms.MenuItem
        Me.mnuNewFolder = New System.Windows.Forms.MenuItem
        Me.mnuRenameFolder = New System.Windows.Forms.MenuItem
        Me.mnuRemoveFolder = New System.Windows.Forms.MenuItem
        Me.mnuHelp = New System.Windows.Forms.MenuItem
        Me.mnuHelpIndex = New System.Windows.Forms.MenuItem
        Me.mnuHelpSearch = New System.Windows.Forms.MenuItem
        Me.mnuHelpContents = New System.Windows.Forms.MenuItem
        Me.mnuHelpSep1 = New System.Windows.Forms.MenuItem
        Me.mnuAbout = New System.Windows.Forms.MenuItem
        Me.ofd = New System.Windows.Forms.OpenFileDialog
        Me.tmRockey = New System.Windows.Forms.Timer(Me.components)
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
        Me.tbNewContact.DropDownMenu = Me.cmnuRules
        Me.tbNewContact.ImageIndex = 13
        Me.tbNewContact.Style = System.Windows.Forms.ToolBarButtonStyle.DropDownButton
        Me.tbNewContact.Text = "New"
        Me.tbNewContact.ToolTipText = "New contact"
        '
        'cmnuRules
        '
        Me.cmnuRules.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cmnuNewRules, Me.cmnuRulesSep1, Me.cmnuNewFolder})
        '
        'cmnuNewRules
        '
        Me.cmnuNewRules.Index = 0
        Me.cmnuNewRules.OwnerDraw = True
        Me.cmnuNewRules.Text = "New &Rules"
        '
        'cmnuRulesSep1
        '
        Me.cmnuRulesSep1.Index = 1
        Me.cmnuRulesSep1.OwnerDraw = True
        Me.cmnuRulesSep1.Text = "-"
        '
        'cmnuNewFolder
        '
        Me.cmnuNewFolder.Index = 2
        Me.cmnuNewFolder.OwnerDraw = True
        Me.cmnuNewFolder.Text = "New &folder"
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
        Me.tvFolder.Dock = System.Windows.Forms.DockStyle.Left
        Me.tvFolder.HotTracking = True
        Me.tvFolder.ImageIndex = 9
        Me.tvFolder.ImageList = Me.ImageList1
        Me.tvFolder.Location = New System.Drawing.Point(0, 42)
        Me.tvFolder.Name = "tvFolder"
        Me.tvFolder.SelectedImageIndex = 8
        Me.tvFolder.Size = New System.Drawing.Size(206, 447)
        Me.tvFolder.Sorted = True
        Me.tvFolder.TabIndex = 1
        '
        'lstRules
        '
        Me.lstRules.AllowDrop = True
        Me.lstRules.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstRules.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6})
        Me.lstRules.ContextMenu = Me.cmnuRightClick
        Me.lstRules.DataSource = Nothing
        Me.lstRules.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstRules.FullRowSelect = True
        Me.lstRules.HideSelection = False
        Me.lstRules.ItemDragDropEffect = System.Windows.Forms.DragDropEffects.Move
        Me.lstRules.Location = New System.Drawing.Point(210, 71)
        Me.lstRules.Name = "lstRules"
        Me.lstRules.Size = New System.Drawing.Size(666, 418)
        Me.lstRules.TabIndex = 2
        Me.lstRules.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Sender"
        Me.ColumnHeader1.Width = 100
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Containing"
        Me.ColumnHeader2.Width = 100
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Reply Message"
        Me.ColumnHeader3.Width = 180
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "S"
        Me.ColumnHeader4.Width = 20
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Other Receivers"
        Me.ColumnHeader5.Width = 90
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Status"
        Me.ColumnHeader6.Width = 70
        '
        'cmnuRightClick
        '
        Me.cmnuRightClick.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cmnuSetActive, Me.cmnuSetInactive})
        '
        'cmnuSetActive
        '
        Me.cmnuSetActive.Index = 0
        Me.cmnuSetActive.Text = "Set &Active"
        '
        'cmnuSetInactive
        '
        Me.cmnuSetInactive.Index = 1
        Me.cmnuSetInactive.Text = "Set &Inactive"
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(206, 42)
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
        Me.Panel1.Location = New System.Drawing.Point(210, 42)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(666, 29)
        Me.Panel1.TabIndex = 3
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btnReload)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel2.Location = New System.Drawing.Point(584, 0)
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
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuExit})
        Me.mnuFile.OwnerDraw = True
        Me.mnuFile.Text = "&File"
        '
        'mnuExit
        '
        Me.mnuExit.Index = 0
        Me.mnuExit.OwnerDraw = True
        Me.mnuExit.Shortcut = System.Windows.Forms.Shortcut.F10
        Me.mnuExit.Text = "&Exit"
        '
        'mnuEdit
        '
        Me.mnuEdit.Index = 1
        Me.mnuEdit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNewRules, Me.mnuEditRules, Me.mnuRemoveRules, Me.mnuEditSep1, Me.mnuNewFolder, Me.mnuRenameFolder, Me.mnuRemoveFolder})
        Me.mnuEdit.OwnerDraw = True
        Me.mnuEdit.Text = "&Edit"
        '
        'mnuNewRules
        '
        Me.mnuNewRules.Index = 0
        Me.mnuNewRules.OwnerDraw = True
        Me.mnuNewRules.Text = "New R&ules"
        '
        'mnuEditRules
        '
        Me.mnuEditRules.Index = 1
        Me.mnuEditRules.OwnerDraw = True
        Me.mnuEditRules.Text = "&Edit Rules"
        '
        'mnuRemoveRules
        '
        Me.mnuRemoveRules.Index = 2
        Me.mnuRemoveRules.OwnerDraw = True
        Me.mnuRemoveRules.Text = "Re&move Rules"
        '
        'mnuEditSep1
        '
        Me.mnuEditSep1.Index = 3
        Me.mnuEditSep1.OwnerDraw = True
        Me.mnuEditSep1.Text = "-"
        '
        'mnuNewFolder
        '
        Me.mnuNewFolder.Index = 4
        Me.mnuNewFolder.OwnerDraw = True
        Me.mnuNewFolder.Text = "&New folder"
        '
        'mnuRenameFolder
        '
        Me.mnuRenameFolder.Index = 5
        Me.mnuRenameFolder.OwnerDraw = True
        Me.mnuRenameFolder.Text = "&Rename folder"
        '
        'mnuRemoveFolder
        '
        Me.mnuRemoveFolder.Index = 6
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
        'frmRulesMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(876, 511)
        Me.Controls.Add(Me.lstRules)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.tvFolder)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.ToolBar1)
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu1
        Me.Name = "frmRulesMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SMS Express - Rules"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.Status, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Status2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
