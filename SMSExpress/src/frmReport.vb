''' <summary>
''' Lets the user pick either a calendar range or a month and year, reads the matching rows from the
''' smsLog table through getDataTableBySQL on dbConn, writes a fixed-width text report into a file
''' in the application startup folder and opens it in Notepad. The radio-button handler and the
''' ReportType setter keep m_ReportType in step with the checked radio button and the enabled group
''' box. btnShowReport_Click checks the input with IsValidInput, then builds the period arguments
''' and calls ShowDailyReport or ShowMonthlyReport. dbConn must be assigned by the caller before a
''' report is requested.
''' </summary>
Public Class frmReport
    Inherits System.Windows.Forms.Form

#Region " Class Level Definitions "
    Public Enum enum_ReportType
        Daily_Report
        Monthly_Report
        Not_Selected
    End Enum

    ''' <summary>
    ''' Starts as Not_Selected, so IsValidInput rejects a Show click until a radio button or the
    ''' ReportType setter picks a type.
    ''' </summary>
    Private m_ReportType As enum_ReportType = enum_ReportType.Not_Selected 'indicates currently selected report type 
    Public dbConn As OleDb.OleDbConnection
#End Region

    ''' <summary>
    ''' Daily reports pass without further checks; monthly reports need an item selected in both
    ''' combo boxes, and focus moves to the first empty one.
    ''' </summary>
    Private Function IsValidInput() As Boolean
        If m_ReportType = enum_ReportType.Not_Selected Then
            MessageBox.Show("Please select a report type.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        ElseIf m_ReportType = enum_ReportType.Monthly_Report Then
            If cboMonth.SelectedIndex = -1 Then
                MessageBox.Show("Please select month.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                cboMonth.Select()
                Return False
            End If

            If cboYear.SelectedIndex = -1 Then
                MessageBox.Show("Please select year.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                cboYear.Select()
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' The query matches rows that fall on the given day, month and year or that lie between the
    ''' two # literals. The caller passes the day, month and year of the selection end. A bare date
    ''' literal means midnight, so rows later on the last day would miss the range clause and are
    ''' matched only by the first clause.
    ''' </summary>
    Private Sub ShowDailyReport(ByVal dateStart As String, ByVal dateEnd As String, ByVal day As Integer, ByVal month As Integer, ByVal year As Integer)
        ' print daily report
        Dim sSQL As String = "SELECT * FROM smsLog WHERE (Day(timestamp) = " & day & " AND Month(timestamp) = " & month & " AND Year(timestamp) = " & year & ") OR " & _
            "(timestamp >= #" & dateStart & "# AND timestamp <= #" & dateEnd & "#)"
        Dim sFile As String = Application.StartupPath & "\Daily Report"
        ' Any earlier report file is deleted before a new one is created under the same fixed
        ' name.
        If Dir(sFile) <> "" Then Kill(sFile)
        Dim fileStream As New System.IO.FileStream(sFile, IO.FileMode.Create)
        Dim writer As New System.IO.StreamWriter(fileStream)

        Dim oDT As New DataTable("DailyReport")
        Dim iCount As Integer = 0       ' total record
        Dim IsOK As Boolean
        Dim sErrMsg As String
        Dim lTotalSMS As Long

        Try
            ' When this returns False, the message left in sErrMsg is shown to the user and no
            ' report is opened.
            IsOK = getDataTableBySQL(sSQL, "DailyReport", oDT, dbConn, sErrMsg)
            If IsOK Then
                writer.WriteLine("DAILY REPORT FROM " & dateStart & " to " & dateEnd & vbNewLine)
                writer.WriteLine("REF    Date        Message                            Total SMS  Receiver")
                writer.WriteLine("===    ====        =======                            =========  ========")

                Dim oRow As DataRow
                Dim sDate, sReceiver, sTotalSMS, sMessage As String
                For Each oRow In oDT.Rows
                    iCount = iCount + 1
                    sMessage = oRow.Item("userdata")
                    ' Messages over 33 characters are cut to 30 plus "...", so a 40-character
                    ' message becomes 33 characters and fits the 35-wide column.
                    If sMessage.Length > 33 Then sMessage = Strings.Left(sMessage, 30) & "..."
                    sDate = Format$(oRow.Item("timestamp"), "MM/dd/yyyy")
                    sReceiver = oRow.Item("receiverno")

                    sTotalSMS = CStr(oRow.Item("totalsms"))
                    ' A totalsms value that is not numeric throws here; the Finally block releases
                    ' the file and the caller's Catch logs the error.
                    lTotalSMS = lTotalSMS + Long.Parse(sTotalSMS)

                    ' The pad widths 7, 12, 35 and 11 line the values up under the header columns
                    ' written above.
                    writer.WriteLine(iCount.ToString.PadRight(7) & sDate.PadRight(12) & sMessage.PadRight(35) & sTotalSMS.PadRight(11) & getPhoneNumber(sReceiver, True))
                Next

                writer.WriteLine(ControlChars.NewLine + ControlChars.NewLine)
                writer.WriteLine("Total Message: " & CStr(iCount))
                writer.WriteLine("Total SMS(s) : " & CStr(lTotalSMS))
                ' Closing the writer here flushes it so Notepad opens the complete file; the
                ' Finally block closes both streams a second time.
                writer.Close()
                fileStream.Close()
                ' The path is quoted because the file name, and possibly the startup path, contain
                ' spaces.
                Shell("Notepad """ & sFile & """", AppWinStyle.MaximizedFocus)
            Else
                MessageBox.Show(sErrMsg, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Finally
            ' Runs after a failed query or an exception as well, so the file handle is released in
            ' every case.
            writer.Close()
            fileStream.Close()
        End Try
        oDT.Dispose()
    End Sub

    ''' <summary>
    ''' Groups on a text key built from the separate month, day and year columns, so each result row
    ''' is one day with its message count and SMS sum. The key is not zero-padded, which is why rows
    ''' are parsed with "M/d/yyyy".
    ''' </summary>
    Private Sub ShowMonthlyReport(ByVal month As Integer, ByVal year As Integer)
        ' print monthly report
        Dim sSQL As String = "SELECT month & '/' & day & '/' & year as [Date], COUNT(*) as [Total Message], SUM(TotalSms) as [Total SMS] FROM smslog WHERE month = " & month & " AND year = " & year & " GROUP BY month & '/' & day & '/' & year"
        ' Month and year are part of the file name, so each period keeps its own file, and running
        ' the same period again replaces it.
        Dim sFile As String = Application.StartupPath & "\Monthly Report  " & month & "-" & year
        If Dir(sFile) <> "" Then Kill(sFile)
        Dim fileStream As New System.IO.FileStream(sFile, IO.FileMode.Create)
        Dim writer As New System.IO.StreamWriter(fileStream)

        Dim oDT As New DataTable("MonthlyReport")
        Dim iCount As Integer = 0       ' total record
        Dim lTotalMsg, lTotalSMS As Long
        Dim IsOK As Boolean
        Dim sErrMsg As String

        Try
            IsOK = getDataTableBySQL(sSQL, "DailyReport", oDT, dbConn, sErrMsg)
            If IsOK Then
                writer.WriteLine("MONTHLY REPORT FOR " & month & "/" & year & vbNewLine)
                writer.WriteLine("REF     Date        Total Message    Total SMS(s)")
                writer.WriteLine("===     ====        =============    ============")

                Dim oRow As DataRow
                Dim sDate, sTotalMsg, sTotalSMS As String
                For Each oRow In oDT.Rows
                    iCount = iCount + 1
                    ' An unpadded key such as 3/5/yyyy is reformatted as 03/05/yyyy to fit the
                    ' Date column.
                    sDate = Format$(DateTime.ParseExact(CStr(oRow.Item("Date")), "M/d/yyyy", System.Globalization.CultureInfo.InvariantCulture), "MM/dd/yyyy")
                    sTotalMsg = oRow.Item("Total Message")
                    sTotalSMS = oRow.Item("Total SMS")

                    lTotalMsg = lTotalMsg + Long.Parse(sTotalMsg)
                    lTotalSMS = lTotalSMS + Long.Parse(sTotalSMS)
                    ' The pad widths 8, 12 and 17 match the spacing of the header lines.
                    writer.WriteLine(iCount.ToString.PadRight(8) & sDate.PadRight(12) & sTotalMsg.PadRight(17) & sTotalSMS)
                Next
                writer.WriteLine(ControlChars.NewLine + ControlChars.NewLine)
                writer.WriteLine("Total Message: " & CStr(lTotalMsg))
                writer.WriteLine("Total SMS(s) : " & CStr(lTotalSMS))
                writer.Close()
                fileStream.Close()
                Shell("Notepad """ & sFile & """", AppWinStyle.MaximizedFocus)
            Else
                MessageBox.Show(sErrMsg, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Finally
            writer.Close()
            fileStream.Close()
        End Try
        oDT.Dispose()
    End Sub


    Private Sub frmReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub btnShowReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowReport.Click
        Try
            If IsValidInput() Then
                Select Case m_ReportType
                    Case enum_ReportType.Daily_Report
                        ' These variables are reused; after the second block they hold the
                        ' selection end, and that is what ShowDailyReport receives.
                        Dim day, year, month As Integer
                        day = mcDaily.SelectionStart.Day
                        month = mcDaily.SelectionStart.Month
                        year = mcDaily.SelectionStart.Year
                        ' Built month-first with no padding, the form in which the string is
                        ' placed inside the # date literals of the query.
                        Dim sPeriodStart = CStr(month) & "/" & CStr(day) & "/" & CStr(year)
                        day = mcDaily.SelectionEnd.Day
                        month = mcDaily.SelectionEnd.Month
                        year = mcDaily.SelectionEnd.Year
                        Dim sPeriodEnd = CStr(month) & "/" & CStr(day) & "/" & CStr(year)
                        ShowDailyReport(sPeriodStart, sPeriodEnd, day, month, year)
                    Case enum_ReportType.Monthly_Report
                        Dim month, year As Integer
                        ' Combo index 0 maps to month 1, so the month list must be in calendar
                        ' order.
                        month = cboMonth.SelectedIndex + 1
                        ' Text that is not a number throws here and is caught and logged below.
                        year = CInt(cboYear.Text)
                        ShowMonthlyReport(month, year)
                End Select
            End If
        Catch ex As System.Exception
            ' Errors are written to the application log only; the user sees no message.
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The setter checks the matching radio button, which raises CheckedChanged, and that handler
    ''' enables the group boxes and sets the caption. Setting Not_Selected leaves the radio buttons
    ''' as they are but resets the field.
    ''' </summary>
    Public Property ReportType() As enum_ReportType
        Get
            Return m_ReportType
        End Get
        Set(ByVal Value As enum_ReportType)
            ' selects what tab to display when form loads
            Select Case Value
                Case enum_ReportType.Daily_Report
                    rdBtnDailyReport.Checked = True
                Case enum_ReportType.Monthly_Report
                    rdBtnMonthReport.Checked = True
            End Select
            m_ReportType = Value
        End Set
    End Property

    ''' <summary>
    ''' Both radio buttons raise this handler, so it runs twice on each switch, and both runs reach
    ''' the same state. Any state other than the daily button being checked is treated as monthly.
    ''' </summary>
    Private Sub rdBtnDailyReport_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdBtnDailyReport.CheckedChanged, rdBtnMonthReport.CheckedChanged
        Try
            ' toggles between daily report and monthly report
            If rdBtnDailyReport.Checked Then
                grpDailyReport.Enabled = True
                grpMonthReport.Enabled = False
                m_ReportType = enum_ReportType.Daily_Report
                Me.Text = "Daily report"
            Else
                grpMonthReport.Enabled = True
                grpDailyReport.Enabled = False
                m_ReportType = enum_ReportType.Monthly_Report
                Me.Text = "Monthly report"
            End If
        Catch ex As System.Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub
End Class
