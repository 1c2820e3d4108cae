Partial Class frmNewGroup
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmNewGroup))
        Me.btnAdd = New System.Windows.Forms.Button
        Me.btnRemove = New System.Windows.Forms.Button
        Me.txtGroupName = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.lstContact = New SMS_Express.myListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.lstContact2 = New SMS_Express.myListView
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.cboContactFolder = New System.Windows.Forms.ListBox
        Me.SuspendLayout()
        '
        'btnAdd
        '
        Me.btnAdd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAdd.Location = New System.Drawing.Point(186, 84)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(40, 23)
        Me.btnAdd.TabIndex = 5
        Me.btnAdd.Text = ">>"
        '
        'btnRemove
        '
        Me.btnRemove.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnRemove.Location = New System.Drawing.Point(186, 118)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(40, 23)
        Me.btnRemove.TabIndex = 6
        Me.btnRemove.Text = "<<"
        '
        'txtGroupName
        '
        Me.txtGroupName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtGroupName.Location = New System.Drawing.Point(232, 22)
        Me.txtGroupName.Name = "txtGroupName"
        Me.txtGroupName.Size = New System.Drawing.Size(282, 20)
        Me.txtGroupName.TabIndex = 1
        Me.txtGroupName.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(232, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 14)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Group Name"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(438, 324)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "&Cancel"
        '
        'btnSave
        '
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSave.Location = New System.Drawing.Point(354, 324)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.TabIndex = 8
        Me.btnSave.Text = "&Save"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(6, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 14)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Contacts"
        '
        'lstContact
        '
        Me.lstContact.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstContact.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lstContact.DataSource = Nothing
        Me.lstContact.FullRowSelect = True
        Me.lstContact.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstContact.HideSelection = False
        Me.lstContact.ItemDragDropEffect = System.Windows.Forms.DragDropEffects.Move
        Me.lstContact.Location = New System.Drawing.Point(6, 78)
        Me.lstContact.Name = "lstContact"
        Me.lstContact.Size = New System.Drawing.Size(174, 236)
        Me.lstContact.TabIndex = 4
        Me.lstContact.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Contacts"
        Me.ColumnHeader1.Width = 170
        '
        'lstContact2
        '
        Me.lstContact2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstContact2.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lstContact2.DataSource = Nothing
        Me.lstContact2.FullRowSelect = True
        Me.lstContact2.HideSelection = False
        Me.lstContact2.ItemDragDropEffect = System.Windows.Forms.DragDropEffects.Move
        Me.lstContact2.Location = New System.Drawing.Point(232, 46)
        Me.lstContact2.Name = "lstContact2"
        Me.lstContact2.Size = New System.Drawing.Size(282, 268)
        Me.lstContact2.TabIndex = 7
        Me.lstContact2.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Contacts"
        Me.ColumnHeader2.Width = 160
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Mobile number"
        Me.ColumnHeader3.Width = 120
        '
        'cboContactFolder
        '
        Me.cboContactFolder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.cboContactFolder.ItemHeight = 14
        Me.cboContactFolder.Location = New System.Drawing.Point(6, 20)
        Me.cboContactFolder.Name = "cboContactFolder"
        Me.cboContactFolder.ScrollAlwaysVisible = True
        Me.cboContactFolder.Size = New System.Drawing.Size(174, 44)
        Me.cboContactFolder.TabIndex = 3
        '
        'frmNewGroup
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(520, 355)
        Me.Controls.Add(Me.cboContactFolder)
        Me.Controls.Add(Me.lstContact)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtGroupName)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lstContact2)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNewGroup"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "New Group"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents txtGroupName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lstContact As SMS_Express.myListView
    Friend WithEvents lstContact2 As SMS_Express.myListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cboContactFolder As System.Windows.Forms.ListBox
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader

End Class
