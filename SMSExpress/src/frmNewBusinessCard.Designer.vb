Option Strict Off
Option Explicit On
Partial Public Class frmNewBusinessCard
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents txtReceivers As SMS_Express.myTextBox
    Friend WithEvents btnTo As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtContactName As SMS_Express.myTextBox
    Friend WithEvents txtContactNumber As SMS_Express.myTextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboFrom As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnRecentlyContact As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btnSend = New System.Windows.Forms.Button
        Me.txtReceivers = New SMS_Express.myTextBox
        Me.btnTo = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtContactName = New SMS_Express.myTextBox
        Me.txtContactNumber = New SMS_Express.myTextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cboFrom = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.btnRecentlyContact = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnSend
        '
        Me.btnSend.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSend.Location = New System.Drawing.Point(114, 278)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.TabIndex = 2
        Me.btnSend.Text = "&Send"
        '
        'txtReceivers
        '
        Me.txtReceivers.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtReceivers.InputType = SMS_Express.myTextBox.enum_InputType.IsNumber
        Me.txtReceivers.Location = New System.Drawing.Point(64, 50)
        Me.txtReceivers.MaxLength = 65534
        Me.txtReceivers.Multiline = True
        Me.txtReceivers.Name = "txtReceivers"
        Me.txtReceivers.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtReceivers.Size = New System.Drawing.Size(286, 86)
        Me.txtReceivers.TabIndex = 3
        Me.txtReceivers.Text = ""
        '
        'btnTo
        '
        Me.btnTo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnTo.Location = New System.Drawing.Point(16, 52)
        Me.btnTo.Name = "btnTo"
        Me.btnTo.Size = New System.Drawing.Size(44, 20)
        Me.btnTo.TabIndex = 2
        Me.btnTo.Text = "&To :"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCancel.Location = New System.Drawing.Point(198, 278)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "&Cancel"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(48, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Contact name :"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(42, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(94, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Contact number :"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtContactName
        '
        Me.txtContactName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtContactName.InputType = SMS_Express.myTextBox.enum_InputType.IsString
        Me.txtContactName.Location = New System.Drawing.Point(138, 28)
        Me.txtContactName.MaxLength = 16
        Me.txtContactName.Name = "txtContactName"
        Me.txtContactName.Size = New System.Drawing.Size(186, 20)
        Me.txtContactName.TabIndex = 1
        Me.txtContactName.Text = ""
        '
        'txtContactNumber
        '
        Me.txtContactNumber.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtContactNumber.InputType = SMS_Express.myTextBox.enum_InputType.IsString
        Me.txtContactNumber.Location = New System.Drawing.Point(138, 56)
        Me.txtContactNumber.MaxLength = 20
        Me.txtContactNumber.Name = "txtContactNumber"
        Me.txtContactNumber.Size = New System.Drawing.Size(186, 20)
        Me.txtContactNumber.TabIndex = 3
        Me.txtContactNumber.Text = ""
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtContactName)
        Me.GroupBox1.Controls.Add(Me.txtContactNumber)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 176)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(366, 92)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = " Name Card "
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(64, 134)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(284, 14)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "*Not all mobile phone support Business card message."
        '
        'cboFrom
        '
        Me.cboFrom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFrom.Location = New System.Drawing.Point(64, 22)
        Me.cboFrom.Name = "cboFrom"
        Me.cboFrom.Size = New System.Drawing.Size(285, 21)
        Me.cboFrom.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(18, 26)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(38, 16)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "From :"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnRecentlyContact)
        Me.GroupBox2.Controls.Add(Me.btnTo)
        Me.GroupBox2.Controls.Add(Me.cboFrom)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.txtReceivers)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Location = New System.Drawing.Point(10, 8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(366, 160)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = " Sender / Receivers "
        '
        'btnRecentlyContact
        '
        Me.btnRecentlyContact.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnRecentlyContact.Location = New System.Drawing.Point(16, 78)
        Me.btnRecentlyContact.Name = "btnRecentlyContact"
        Me.btnRecentlyContact.Size = New System.Drawing.Size(44, 20)
        Me.btnRecentlyContact.TabIndex = 5
        Me.btnRecentlyContact.Text = "&Rec :"
        '
        'frmNewBusinessCard
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(386, 311)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnSend)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNewBusinessCard"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Send Business Card"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
