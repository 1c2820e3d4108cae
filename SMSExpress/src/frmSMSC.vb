' Lets the user pick an SMS service centre from a database table and writes the choice into two
' text boxes owned by the caller. On load, the country combo is filled with the distinct
' countries. Choosing a country reloads the list with that country's rows: operator name and
' centre number. OK or a double-click copies the first selected row into the caller's boxes.
Imports System.Data.OleDb

Public Class frmSMSC

    ''' <summary>
    ''' Supplied by the caller and only passed to getDataTableBySQL, which runs both queries on it.
    ''' </summary>
    Private m_DbConn As OleDbConnection = Nothing
    ''' <summary>
    ''' Caller-owned text boxes that btnOK_Click overwrites with the chosen centre number and
    ''' operator name.
    ''' </summary>
    Private m_txtSMSCNo As TextBox
    Private m_txtServiceName As TextBox

    Public Sub New(ByVal dbConn As OleDbConnection, _
                    ByVal txtSMSCNo As TextBox, _
                    ByVal txtServiceName As TextBox)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        m_DbConn = dbConn
        m_txtSMSCNo = txtSMSCNo
        m_txtServiceName = txtServiceName
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
    Private Sub InitCbo()
        Dim strSql As String = "SELECT DISTINCT([Country]) FROM [SMSC] ORDER BY [Country]"
        Dim strErr As String

        Dim oDt As New DataTable("SMSC")

        ' On failure the error is logged and shown, and the combo keeps whatever items it already
        ' had.
        If getDataTableBySQL(strSql, "SMSC", oDt, m_DbConn, strErr) = True Then
            Dim oDr As DataRow

            cboCountry.BeginUpdate()
            cboCountry.Items.Clear()
            For Each oDr In oDt.Rows
                cboCountry.Items.Add(oDr.Item("Country"))
            Next
            cboCountry.EndUpdate()
        Else
            clsEventLogger.WriteAppErrLog(strErr, Nothing)
            MessageBox.Show(strErr, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub
    Private Sub fillList(ByVal strCountry As String)
        ' Single quotes are doubled so a country such as Cote d'Ivoire becomes 'Cote d''Ivoire'
        ' inside the SQL literal.
        Dim strSQL As String = "SELECT * FROM SMSC WHERE [Country] = '" & Replace(strCountry, "'", "''") & "'"
        Dim strErr As String

        Dim oDt As New DataTable("SMSC")
        If getDataTableBySQL(strSQL, "SMSC", oDt, m_DbConn, strErr) = True Then
            Dim oDr As DataRow
            Dim oLVI As ListViewItem

            lstSMSC.BeginUpdate()
            lstSMSC.Items.Clear()
            For Each oDr In oDt.Rows
                ' Two elements: index 0 fills the first column and index 1 the second, the same
                ' order btnOK_Click reads back through SubItems.
                Dim strDetail(1) As String
                strDetail(0) = oDr.Item("TelcoName")
                strDetail(1) = oDr.Item("SMSCNo")

                oLVI = New ListViewItem(strDetail)
                lstSMSC.Items.Add(oLVI)
            Next
            lstSMSC.EndUpdate()
        Else
            clsEventLogger.WriteAppErrLog(strErr, Nothing)
            MessageBox.Show(strErr, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub
    Private Sub frmSMSC_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitCbo()
    End Sub
    Private Sub cboCountry_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCountry.SelectedIndexChanged
        fillList(cboCountry.Text)
    End Sub
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If lstSMSC.SelectedItems.Count > 0 Then

            Dim oLVI As ListViewItem = lstSMSC.SelectedItems(0)
            m_txtServiceName.Text = oLVI.SubItems(0).Text
            m_txtSMSCNo.Text = oLVI.SubItems(1).Text
            ' When the form is shown with ShowDialog, setting DialogResult closes it and returns
            ' OK to the caller.
            Me.DialogResult = DialogResult.OK
        Else
            MessageBox.Show("Please select Country and Mobile Operator", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub
    Private Sub lstSMSC_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSMSC.DoubleClick
        ' Reuses the OK path, so a double-click writes back the same way and shows the same
        ' warning when nothing is selected.
        btnOK_Click(sender, e)
    End Sub
End Class
