Partial Class frmSearchContact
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

    Friend WithEvents lstContact As SMS_Express.myListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lstContact2 As SMS_Express.myListView
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cboContactFolder As System.Windows.Forms.ListBox
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnAdvSearch As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSearchContact))
        Me.lstContact = New SMS_Express.myListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnAdd = New System.Windows.Forms.Button
        Me.btnRemove = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.lstContact2 = New SMS_Express.myListView
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.cboContactFolder = New System.Windows.Forms.ListBox
        Me.btnAdvSearch = New System.Windows.Forms.Button
        Me.SuspendLayout()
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
        Me.lstContact.Location = New System.Drawing.Point(6, 104)
        Me.lstContact.Name = "lstContact"
        Me.lstContact.Size = New System.Drawing.Size(196, 210)
        Me.lstContact.TabIndex = 16
        Me.lstContact.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Contacts"
        Me.ColumnHeader1.Width = 170
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCancel.Location = New System.Drawing.Point(464, 324)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 14
        Me.btnCancel.Text = "&Cancel"
        '
        'btnAdd
        '
        Me.btnAdd.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnAdd.Location = New System.Drawing.Point(210, 84)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(40, 23)
        Me.btnAdd.TabIndex = 8
        Me.btnAdd.Text = ">>"
        '
        'btnRemove
        '
        Me.btnRemove.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnRemove.Location = New System.Drawing.Point(210, 118)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(40, 23)
        Me.btnRemove.TabIndex = 9
        Me.btnRemove.Text = "<<"
        '
        'btnOK
        '
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnOK.Location = New System.Drawing.Point(382, 324)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabIndex = 13
        Me.btnOK.Text = "&OK"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(6, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 14)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Contact folder"
        '
        'lstContact2
        '
        Me.lstContact2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstContact2.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lstContact2.DataSource = Nothing
        Me.lstContact2.FullRowSelect = True
        Me.lstContact2.HideSelection = False
        Me.lstContact2.ItemDragDropEffect = System.Windows.Forms.DragDropEffects.Move
        Me.lstContact2.Location = New System.Drawing.Point(258, 22)
        Me.lstContact2.Name = "lstContact2"
        Me.lstContact2.Size = New System.Drawing.Size(282, 292)
        Me.lstContact2.TabIndex = 15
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
        Me.cboContactFolder.Size = New System.Drawing.Size(196, 72)
        Me.cboContactFolder.TabIndex = 17
        '
        'btnAdvSearch
        '
        Me.btnAdvSearch.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnAdvSearch.Location = New System.Drawing.Point(6, 324)
        Me.btnAdvSearch.Name = "btnAdvSearch"
        Me.btnAdvSearch.Size = New System.Drawing.Size(102, 23)
        Me.btnAdvSearch.TabIndex = 18
        Me.btnAdvSearch.Text = "&Advance Search"
        '
        'frmSearchContact
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(548, 355)
        Me.Controls.Add(Me.btnAdvSearch)
        Me.Controls.Add(Me.cboContactFolder)
        Me.Controls.Add(Me.lstContact)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lstContact2)
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSearchContact"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Contact"
        Me.ResumeLayout(False)

    End Sub

End Class
