<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmReport
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub
	Friend WithEvents rdBtnDailyReport As System.Windows.Forms.RadioButton
	Friend WithEvents rdBtnMonthReport As System.Windows.Forms.RadioButton
	Friend WithEvents btnShowReport As System.Windows.Forms.Button
	Friend WithEvents Label1 As System.Windows.Forms.Label
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents grpDailyReport As System.Windows.Forms.GroupBox
	Friend WithEvents grpMonthReport As System.Windows.Forms.GroupBox
	Friend WithEvents cboMonth As System.Windows.Forms.ComboBox
	Friend WithEvents cboYear As System.Windows.Forms.ComboBox
	Friend WithEvents mcDaily As System.Windows.Forms.MonthCalendar
	Friend WithEvents btnClose As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.grpDailyReport = New System.Windows.Forms.GroupBox
        Me.mcDaily = New System.Windows.Forms.MonthCalendar
        Me.grpMonthReport = New System.Windows.Forms.GroupBox
        Me.cboMonth = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cboYear = New System.Windows.Forms.ComboBox
        Me.rdBtnDailyReport = New System.Windows.Forms.RadioButton
        Me.rdBtnMonthReport = New System.Windows.Forms.RadioButton
        Me.btnShowReport = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.grpDailyReport.SuspendLayout()
        Me.grpMonthReport.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpDailyReport
        '
        Me.grpDailyReport.Controls.AddRange(New System.Windows.Forms.Control() {Me.mcDaily})
        Me.grpDailyReport.Location = New System.Drawing.Point(8, 16)
        Me.grpDailyReport.Name = "grpDailyReport"
        Me.grpDailyReport.Size = New System.Drawing.Size(210, 180)
        Me.grpDailyReport.TabIndex = 0
        Me.grpDailyReport.TabStop = False
        '
        'mcDaily
        '
        Me.mcDaily.Location = New System.Drawing.Point(10, 14)
        Me.mcDaily.Name = "mcDaily"
        Me.mcDaily.TabIndex = 0
        '
        'grpMonthReport
        '
        Me.grpMonthReport.Controls.AddRange(New System.Windows.Forms.Control() {Me.cboMonth, Me.Label1, Me.Label2, Me.cboYear})
        Me.grpMonthReport.Location = New System.Drawing.Point(226, 16)
        Me.grpMonthReport.Name = "grpMonthReport"
        Me.grpMonthReport.Size = New System.Drawing.Size(210, 180)
        Me.grpMonthReport.TabIndex = 1
        Me.grpMonthReport.TabStop = False
        '
        'cboMonth
        '
        Me.cboMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMonth.Items.AddRange(New Object() {"January", "February", "March", "April", "May", "June", "July", "August", "September", "October", "November", "December"})
        Me.cboMonth.Location = New System.Drawing.Point(51, 20)
        Me.cboMonth.Name = "cboMonth"
        Me.cboMonth.Size = New System.Drawing.Size(146, 21)
        Me.cboMonth.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(13, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 14)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Month:"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(19, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 14)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Year:"
        '
        'cboYear
        '
        Me.cboYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboYear.Items.AddRange(New Object() {"2004", "2005", "2006", "2007", "2008", "2009", "2010", "2011", "2012", "2013", "2014", "2015", "2016", "2017", "2018", "2019", "2020"})
        Me.cboYear.Location = New System.Drawing.Point(51, 48)
        Me.cboYear.Name = "cboYear"
        Me.cboYear.Size = New System.Drawing.Size(146, 21)
        Me.cboYear.TabIndex = 1
        '
        'rdBtnDailyReport
        '
        Me.rdBtnDailyReport.Location = New System.Drawing.Point(8, 4)
        Me.rdBtnDailyReport.Name = "rdBtnDailyReport"
        Me.rdBtnDailyReport.Size = New System.Drawing.Size(104, 16)
        Me.rdBtnDailyReport.TabIndex = 2
        Me.rdBtnDailyReport.Text = "Daily report"
        '
        'rdBtnMonthReport
        '
        Me.rdBtnMonthReport.Location = New System.Drawing.Point(226, 4)
        Me.rdBtnMonthReport.Name = "rdBtnMonthReport"
        Me.rdBtnMonthReport.Size = New System.Drawing.Size(104, 16)
        Me.rdBtnMonthReport.TabIndex = 2
        Me.rdBtnMonthReport.Text = "Monthly report"
        '
        'btnShowReport
        '
        Me.btnShowReport.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnShowReport.Location = New System.Drawing.Point(160, 208)
        Me.btnShowReport.Name = "btnShowReport"
        Me.btnShowReport.Size = New System.Drawing.Size(124, 23)
        Me.btnShowReport.TabIndex = 3
        Me.btnShowReport.Text = "&Show report"
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(386, 272)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.TabIndex = 4
        Me.btnClose.Text = "&Close"
        '
        'frmReport
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(444, 243)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnClose, Me.btnShowReport, Me.rdBtnMonthReport, Me.rdBtnDailyReport, Me.grpMonthReport, Me.grpDailyReport})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReport"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Report"
        Me.grpDailyReport.ResumeLayout(False)
        Me.grpMonthReport.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
