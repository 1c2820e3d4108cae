Option Strict On
Option Explicit On 

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmScheduleViewer
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lstView As myListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents cmnuAddTask As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuEditTask As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuDeleteTask As System.Windows.Forms.MenuItem

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim ColumnType1 As System.Collections.Hashtable = New System.Collections.Hashtable
        ColumnType1(1) = clsColumnSorter.enum_ColType.TYPE_DATETIME
        Me.lstView = New myListView
        Me.lstView.mColType = ColumnType1
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.cmnuAddTask = New System.Windows.Forms.MenuItem
        Me.cmnuEditTask = New System.Windows.Forms.MenuItem
        Me.cmnuDeleteTask = New System.Windows.Forms.MenuItem
        Me.SuspendLayout()
        '
        'lstView
        '
        Me.lstView.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.lstView.DataSource = Nothing
        Me.lstView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstView.FullRowSelect = True
        Me.lstView.HideSelection = False
        Me.lstView.ItemDragDropEffect = System.Windows.Forms.DragDropEffects.Move
        Me.lstView.Location = New System.Drawing.Point(0, 0)
        Me.lstView.Name = "lstView"
        Me.lstView.Size = New System.Drawing.Size(362, 305)
        Me.lstView.TabIndex = 0
        Me.lstView.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Description"
        Me.ColumnHeader1.Width = 240
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Time"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader2.Width = 99
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cmnuAddTask, Me.cmnuEditTask, Me.cmnuDeleteTask})
        '
        'cmnuAddTask
        '
        Me.cmnuAddTask.Index = 0
        Me.cmnuAddTask.Text = "Add Task"
        '
        'cmnuEditTask
        '
        Me.cmnuEditTask.Index = 1
        Me.cmnuEditTask.Text = "Edit Task"
        '
        'cmnuDeleteTask
        '
        Me.cmnuDeleteTask.Index = 2
        Me.cmnuDeleteTask.Text = "Delete Task"
        '
        'frmScheduleViewer
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(362, 305)
        Me.Controls.Add(Me.lstView)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmScheduleViewer"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Reminder Details"
        Me.ResumeLayout(False)

    End Sub

End Class
