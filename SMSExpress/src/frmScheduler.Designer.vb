Partial Class frmScheduler
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not (components Is Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Celender As SMS_Express.CelenderMonth
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTask As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents Status As System.Windows.Forms.StatusBarPanel
    Friend WithEvents Status2 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents mnuNewTask As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEditTask As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDeleteTask As System.Windows.Forms.MenuItem
    Friend WithEvents dtp As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblToday As System.Windows.Forms.Label
    Friend WithEvents tmRockey As System.Windows.Forms.Timer
    Friend WithEvents mnuHelpSep1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpContents As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpSearch As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpIndex As System.Windows.Forms.MenuItem
    Friend WithEvents btnClose As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmScheduler))
        Me.Celender = New SMS_Express.CelenderMonth
        Me.MainMenu1 = New System.Windows.Forms.MainMenu()
        Me.mnuFile = New System.Windows.Forms.MenuItem()
        Me.mnuExit = New System.Windows.Forms.MenuItem()
        Me.mnuTask = New System.Windows.Forms.MenuItem()
        Me.mnuNewTask = New System.Windows.Forms.MenuItem()
        Me.mnuEditTask = New System.Windows.Forms.MenuItem()
        Me.mnuDeleteTask = New System.Windows.Forms.MenuItem()
        Me.mnuHelp = New System.Windows.Forms.MenuItem()
        Me.mnuHelpIndex = New System.Windows.Forms.MenuItem()
        Me.mnuHelpSearch = New System.Windows.Forms.MenuItem()
        Me.mnuHelpContents = New System.Windows.Forms.MenuItem()
        Me.mnuHelpSep1 = New System.Windows.Forms.MenuItem()
        Me.mnuAbout = New System.Windows.Forms.MenuItem()
        Me.StatusBar1 = New System.Windows.Forms.StatusBar()
        Me.Status = New System.Windows.Forms.StatusBarPanel()
        Me.Status2 = New System.Windows.Forms.StatusBarPanel()
        Me.dtp = New System.Windows.Forms.DateTimePicker()
        Me.lblToday = New System.Windows.Forms.Label()
        Me.tmRockey = New System.Windows.Forms.Timer(Me.components)
        Me.btnClose = New System.Windows.Forms.Button()
        CType(Me.Status, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Status2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Celender
        '
        Me.Celender.Location = New System.Drawing.Point(6, 32)
        Me.Celender.Name = "Celender"
        Me.Celender.Size = New System.Drawing.Size(938, 560)
        Me.Celender.TabIndex = 0
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuTask, Me.mnuHelp})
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
        'mnuTask
        '
        Me.mnuTask.Index = 1
        Me.mnuTask.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNewTask, Me.mnuEditTask, Me.mnuDeleteTask})
        Me.mnuTask.OwnerDraw = True
        Me.mnuTask.Text = "&Task"
        '
        'mnuNewTask
        '
        Me.mnuNewTask.Index = 0
        Me.mnuNewTask.OwnerDraw = True
        Me.mnuNewTask.Text = "&New Tasks"
        '
        'mnuEditTask
        '
        Me.mnuEditTask.Index = 1
        Me.mnuEditTask.OwnerDraw = True
        Me.mnuEditTask.Text = "&Edit Tasks"
        '
        'mnuDeleteTask
        '
        Me.mnuDeleteTask.Index = 2
        Me.mnuDeleteTask.OwnerDraw = True
        Me.mnuDeleteTask.Text = "&Delete Tasks"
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
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 599)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.Status, Me.Status2})
        Me.StatusBar1.ShowPanels = True
        Me.StatusBar1.Size = New System.Drawing.Size(950, 22)
        Me.StatusBar1.TabIndex = 3
        Me.StatusBar1.Text = "StatusBar1"
        '
        'Status2
        '
        Me.Status2.Width = 200
        '
        'dtp
        '
        Me.dtp.CustomFormat = "MMMM, yyyy"
        Me.dtp.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtp.Location = New System.Drawing.Point(6, 6)
        Me.dtp.Name = "dtp"
        Me.dtp.ShowUpDown = True
        Me.dtp.Size = New System.Drawing.Size(140, 20)
        Me.dtp.TabIndex = 4
        '
        'lblToday
        '
        Me.lblToday.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblToday.Location = New System.Drawing.Point(678, 6)
        Me.lblToday.Name = "lblToday"
        Me.lblToday.Size = New System.Drawing.Size(266, 20)
        Me.lblToday.TabIndex = 5
        Me.lblToday.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tmRockey
        '
        Me.tmRockey.Enabled = True
        Me.tmRockey.Interval = 10000
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(338, -44)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 34)
        Me.btnClose.TabIndex = 6
        Me.btnClose.Text = "&Close"
        '
        'frmScheduler
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(950, 621)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.lblToday)
        Me.Controls.Add(Me.dtp)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.Celender)
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.Name = "frmScheduler"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Reminder"
        CType(Me.Status, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Status2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
