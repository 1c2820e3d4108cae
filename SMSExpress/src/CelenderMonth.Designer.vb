Partial Public Class CelenderMonth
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    Friend WithEvents pnlMonth As System.Windows.Forms.Panel
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.pnlMonth = New System.Windows.Forms.Panel
        Me.SuspendLayout()
        '
        'pnlMonth
        '
        Me.pnlMonth.Location = New System.Drawing.Point(88, 78)
        Me.pnlMonth.Name = "pnlMonth"
        Me.pnlMonth.TabIndex = 0
        '
        'CelenderMonth
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.pnlMonth})
        Me.Name = "CelenderMonth"
        Me.Size = New System.Drawing.Size(606, 462)
        Me.ResumeLayout(False)

    End Sub

End Class
