Partial Public Class CelenderDay
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    Friend WithEvents lblDay As System.Windows.Forms.Label
    Friend WithEvents cmnuDeleteTask As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuAddTask As System.Windows.Forms.MenuItem
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents myToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents txtNote As System.Windows.Forms.Panel
    Friend WithEvents cmnuItemEditTask As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuItemAddTask As System.Windows.Forms.MenuItem
    Friend WithEvents ContextMenu2 As System.Windows.Forms.ContextMenu
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.lblDay = New System.Windows.Forms.Label
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.cmnuAddTask = New System.Windows.Forms.MenuItem
        Me.txtNote = New System.Windows.Forms.Panel
        Me.myToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.ContextMenu2 = New System.Windows.Forms.ContextMenu
        Me.cmnuItemAddTask = New System.Windows.Forms.MenuItem
        Me.cmnuItemEditTask = New System.Windows.Forms.MenuItem
        Me.cmnuDeleteTask = New System.Windows.Forms.MenuItem
        Me.SuspendLayout()
        '
        'lblDay
        '
        Me.lblDay.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDay.ContextMenu = Me.ContextMenu1
        Me.lblDay.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblDay.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDay.Location = New System.Drawing.Point(0, 0)
        Me.lblDay.Name = "lblDay"
        Me.lblDay.Size = New System.Drawing.Size(134, 16)
        Me.lblDay.TabIndex = 0
        Me.lblDay.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cmnuAddTask})
        '
        'cmnuAddTask
        '
        Me.cmnuAddTask.Index = 0
        Me.cmnuAddTask.Text = "Add Task"
        '
        'txtNote
        '
        Me.txtNote.AutoScroll = True
        Me.txtNote.BackColor = System.Drawing.SystemColors.Window
        Me.txtNote.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNote.ContextMenu = Me.ContextMenu1
        Me.txtNote.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtNote.Location = New System.Drawing.Point(0, 16)
        Me.txtNote.Name = "txtNote"
        Me.txtNote.Size = New System.Drawing.Size(134, 92)
        Me.txtNote.TabIndex = 1
        '
        'myToolTip
        '
        Me.myToolTip.AutomaticDelay = 0
        Me.myToolTip.ShowAlways = True
        '
        'ContextMenu2
        '
        Me.ContextMenu2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cmnuItemAddTask, Me.cmnuItemEditTask, Me.cmnuDeleteTask})
        '
        'cmnuItemAddTask
        '
        Me.cmnuItemAddTask.Index = 0
        Me.cmnuItemAddTask.Text = "Add Task"
        '
        'cmnuItemEditTask
        '
        Me.cmnuItemEditTask.Index = 1
        Me.cmnuItemEditTask.Text = "Edit Task"
        '
        'cmnuDeleteTask
        '
        Me.cmnuDeleteTask.Index = 2
        Me.cmnuDeleteTask.Text = "Delete Task"
        '
        'CelenderDay
        '
        Me.Controls.Add(Me.txtNote)
        Me.Controls.Add(Me.lblDay)
        Me.Name = "CelenderDay"
        Me.Size = New System.Drawing.Size(134, 108)
        Me.ResumeLayout(False)

    End Sub

End Class
