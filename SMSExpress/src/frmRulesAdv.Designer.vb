<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRulesAdv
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cboPhoneBookFolder As System.Windows.Forms.ComboBox
    Friend WithEvents txtIncrease As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtDecrease As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents grpPointSystem As System.Windows.Forms.GroupBox
    Friend WithEvents chkPointSystem As System.Windows.Forms.CheckBox
    Friend WithEvents chkIncrease As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkDecrease As System.Windows.Forms.CheckBox
    Friend WithEvents lblSaveRemoveSender As System.Windows.Forms.Label
    Friend WithEvents chkCommand As System.Windows.Forms.CheckBox
    Friend WithEvents txtCommand As System.Windows.Forms.TextBox
    Friend WithEvents grpCommand As System.Windows.Forms.GroupBox
    Friend WithEvents cboWindowStyle As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmRulesAdv))
        Me.cboPhoneBookFolder = New System.Windows.Forms.ComboBox
        Me.grpPointSystem = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblSaveRemoveSender = New System.Windows.Forms.Label
        Me.txtIncrease = New System.Windows.Forms.NumericUpDown
        Me.txtDecrease = New System.Windows.Forms.NumericUpDown
        Me.chkIncrease = New System.Windows.Forms.CheckBox
        Me.chkDecrease = New System.Windows.Forms.CheckBox
        Me.chkPointSystem = New System.Windows.Forms.CheckBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.chkCommand = New System.Windows.Forms.CheckBox
        Me.grpCommand = New System.Windows.Forms.GroupBox
        Me.txtCommand = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboWindowStyle = New System.Windows.Forms.ComboBox
        Me.grpPointSystem.SuspendLayout()
        CType(Me.txtIncrease, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDecrease, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCommand.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboPhoneBookFolder
        '
        Me.cboPhoneBookFolder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPhoneBookFolder.Location = New System.Drawing.Point(118, 20)
        Me.cboPhoneBookFolder.Name = "cboPhoneBookFolder"
        Me.cboPhoneBookFolder.Size = New System.Drawing.Size(158, 22)
        Me.cboPhoneBookFolder.TabIndex = 1
        '
        'grpPointSystem
        '
        Me.grpPointSystem.Controls.Add(Me.Label2)
        Me.grpPointSystem.Controls.Add(Me.lblSaveRemoveSender)
        Me.grpPointSystem.Controls.Add(Me.txtIncrease)
        Me.grpPointSystem.Controls.Add(Me.txtDecrease)
        Me.grpPointSystem.Controls.Add(Me.cboPhoneBookFolder)
        Me.grpPointSystem.Controls.Add(Me.chkIncrease)
        Me.grpPointSystem.Controls.Add(Me.chkDecrease)
        Me.grpPointSystem.Enabled = False
        Me.grpPointSystem.Location = New System.Drawing.Point(10, 24)
        Me.grpPointSystem.Name = "grpPointSystem"
        Me.grpPointSystem.Size = New System.Drawing.Size(295, 136)
        Me.grpPointSystem.TabIndex = 2
        Me.grpPointSystem.TabStop = False
        Me.grpPointSystem.Text = " Point System "
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 100)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(264, 28)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Tips: Set Decrease point > Increase point for only one match per customer"
        '
        'lblSaveRemoveSender
        '
        Me.lblSaveRemoveSender.Location = New System.Drawing.Point(18, 24)
        Me.lblSaveRemoveSender.Name = "lblSaveRemoveSender"
        Me.lblSaveRemoveSender.Size = New System.Drawing.Size(96, 16)
        Me.lblSaveRemoveSender.TabIndex = 2
        Me.lblSaveRemoveSender.Text = "Save sender to "
        '
        'txtIncrease
        '
        Me.txtIncrease.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtIncrease.Enabled = False
        Me.txtIncrease.Location = New System.Drawing.Point(132, 48)
        Me.txtIncrease.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.txtIncrease.Name = "txtIncrease"
        Me.txtIncrease.Size = New System.Drawing.Size(60, 20)
        Me.txtIncrease.TabIndex = 1
        '
        'txtDecrease
        '
        Me.txtDecrease.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDecrease.Enabled = False
        Me.txtDecrease.Location = New System.Drawing.Point(132, 72)
        Me.txtDecrease.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.txtDecrease.Name = "txtDecrease"
        Me.txtDecrease.Size = New System.Drawing.Size(60, 20)
        Me.txtDecrease.TabIndex = 1
        '
        'chkIncrease
        '
        Me.chkIncrease.Location = New System.Drawing.Point(18, 50)
        Me.chkIncrease.Name = "chkIncrease"
        Me.chkIncrease.Size = New System.Drawing.Size(110, 16)
        Me.chkIncrease.TabIndex = 3
        Me.chkIncrease.Text = "Increase Point(s)"
        '
        'chkDecrease
        '
        Me.chkDecrease.Location = New System.Drawing.Point(18, 74)
        Me.chkDecrease.Name = "chkDecrease"
        Me.chkDecrease.Size = New System.Drawing.Size(114, 16)
        Me.chkDecrease.TabIndex = 3
        Me.chkDecrease.Text = "Decrease Point(s)"
        '
        'chkPointSystem
        '
        Me.chkPointSystem.Location = New System.Drawing.Point(10, 6)
        Me.chkPointSystem.Name = "chkPointSystem"
        Me.chkPointSystem.Size = New System.Drawing.Size(142, 16)
        Me.chkPointSystem.TabIndex = 2
        Me.chkPointSystem.Text = "Enable Point System"
        '
        'btnOK
        '
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnOK.Location = New System.Drawing.Point(76, 312)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "&OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCancel.Location = New System.Drawing.Point(164, 312)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "&Cancel"
        '
        'chkCommand
        '
        Me.chkCommand.Location = New System.Drawing.Point(10, 166)
        Me.chkCommand.Name = "chkCommand"
        Me.chkCommand.Size = New System.Drawing.Size(160, 18)
        Me.chkCommand.TabIndex = 4
        Me.chkCommand.Text = "Execute Command"
        '
        'grpCommand
        '
        Me.grpCommand.Controls.Add(Me.cboWindowStyle)
        Me.grpCommand.Controls.Add(Me.Label1)
        Me.grpCommand.Controls.Add(Me.txtCommand)
        Me.grpCommand.Enabled = False
        Me.grpCommand.Location = New System.Drawing.Point(10, 186)
        Me.grpCommand.Name = "grpCommand"
        Me.grpCommand.Size = New System.Drawing.Size(295, 118)
        Me.grpCommand.TabIndex = 5
        Me.grpCommand.TabStop = False
        Me.grpCommand.Text = " Command "
        '
        'txtCommand
        '
        Me.txtCommand.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCommand.Location = New System.Drawing.Point(10, 18)
        Me.txtCommand.Multiline = True
        Me.txtCommand.Name = "txtCommand"
        Me.txtCommand.Size = New System.Drawing.Size(276, 62)
        Me.txtCommand.TabIndex = 0
        Me.txtCommand.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 90)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Window Style"
        '
        'cboWindowStyle
        '
        Me.cboWindowStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWindowStyle.Items.AddRange(New Object() {"Hide", "Normal Focus", "Minimized Focus", "Maximized Focus", "Normal No Focus", "Minimized No Focus"})
        Me.cboWindowStyle.Location = New System.Drawing.Point(92, 86)
        Me.cboWindowStyle.Name = "cboWindowStyle"
        Me.cboWindowStyle.Size = New System.Drawing.Size(194, 22)
        Me.cboWindowStyle.TabIndex = 2
        '
        'frmRulesAdv
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(314, 343)
        Me.Controls.Add(Me.grpCommand)
        Me.Controls.Add(Me.chkCommand)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.grpPointSystem)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.chkPointSystem)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRulesAdv"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Rules (Advance)"
        Me.grpPointSystem.ResumeLayout(False)
        CType(Me.txtIncrease, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDecrease, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCommand.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
