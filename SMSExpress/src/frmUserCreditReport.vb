' Builds a user credit report as a text file and opens it in Notepad. The user picks a day range
' from a calendar or a whole month, plus a sender filter: every sender, the mobile numbers of one
' phonebook folder, or one typed number. On load the sender list is filled with "[All]" and each
' folder name in brackets, and the radio buttons set m_ReportType and enable the matching group.
' The Show Report click validates the input and turns the selection into start and end date
' strings plus the end day, month and year. It passes them to ShowDailyReport, which queries
' pointsLog through dbConn, writes fixed-width rows with totals and launches Notepad on the file.
Imports System.IO

Public Class frmUserCreditReport
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Stays Not_Selected until a radio button changes or ReportType is set, and IsValidInput
    ''' refuses to run a report while it does.
    ''' </summary>
    Dim m_ReportType As enum_ReportType = enum_ReportType.Not_Selected
    ''' <summary>
    ''' InitControl reads this during Load and each query uses it, so it is expected to be assigned
    ''' before the form is shown.
    ''' </summary>
    Public dbConn As System.Data.OleDb.OleDbConnection


    Enum enum_ReportType
        Daily_Report = 0
        Monthly_Report = 1
        Not_Selected = 2
    End Enum


    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Checks run in this order: report type, then month and year for a monthly report, then
    ''' sender. The first failure shows a warning, focuses the offending combo box and returns
    ''' False. The daily range is read straight from the calendar selection, so it needs no check
    ''' here.
    ''' </summary>
    Private Function IsValidInput() As Boolean
        If m_ReportType = enum_ReportType.Not_Selected Then
            MessageBox.Show("Please select a report type.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If

        If m_ReportType = enum_ReportType.Monthly_Report Then
            If cboMonth.SelectedIndex = -1 Then
                MessageBox.Show("Please select month.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                cboMonth.Select()
                Return False
            ElseIf cboYear.SelectedIndex = -1 Then
                MessageBox.Show("Please select year.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                cboYear.Select()
                Return False
            End If
        End If

        If cboSender.Text.Trim = "" Then
            MessageBox.Show("Please select user or keyin user mobile phone number.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            cboSender.Select()
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Returns the Id of the first matching folder, or 0, the Long default, when the search or
    ''' MoveFirst fails.
    ''' </summary>
    Private Function getPhoneBookFolderId(ByVal folderName As String, ByVal sqlTrn As OleDb.OleDbTransaction) As Long
        Dim tableFolder As New tablePhonebook_folder(dbConn)
        With tableFolder
            .SqlTrn = sqlTrn
            If .searchByfolderName(folderName, True) And .MoveFirst Then
                getPhoneBookFolderId = .Id
            End If
            .Dispose()
        End With
        tableFolder = Nothing

    End Function

    ''' <summary>
    ''' Each of the three queries keeps rows whose timestamp is inside the range or falls anywhere
    ''' on the day given by day, month and year. The # literals compare against midnight, so for a
    ''' range ending on the 5th, an entry at 14:00 on the 5th is past the upper bound. The
    ''' Day/Month/Year test, which the caller feeds with the end date, still picks it up.
    ''' </summary>
    Private Sub ShowDailyReport(ByVal dateStart As String, ByVal dateEnd As String, ByVal day As Integer, ByVal month As Integer, ByVal year As Integer)
        Dim sSql As String
        Dim strErr As String
        ' A leading "[" marks an entry added by InitControl, so the text is a folder name or
        ' "[All]" rather than a typed phone number.
        If Microsoft.VisualBasic.Left(cboSender.Text, 1) = "[" Then

            If cboSender.Text = "[All]" Then
                sSql = "SELECT * FROM pointsLog WHERE (Day(timestamp) = " & day & " AND Month(timestamp) = " & month & " AND Year(timestamp) = " & year & ") OR (timestamp >= #" & dateStart & "# AND timestamp <= #" & dateEnd & "#)"
            Else

                ' Strips the brackets InitControl added, so "[Friends]" becomes "Friends" for the
                ' folder lookup.
                Dim sFolderName As String = Replace(Replace(cboSender.Text, "[", ""), "]", "")
                Dim lFolderId As Long = getPhoneBookFolderId(sFolderName, Nothing)

                sSql = "SELECT * FROM pointsLog WHERE sender in (SELECT phoneMobile FROM phoneBook WHERE phonebook_folder = " & lFolderId & ") AND ((Day(timestamp) = " & day & " AND Month(timestamp) = " & month & " AND Year(timestamp) = " & year & ") OR (timestamp >= #" & dateStart & "# AND timestamp <= #" & dateEnd & "#))"
            End If
        Else
            ' Single quotes are doubled so that a typed number containing ' stays inside the SQL
            ' string literal.
            sSql = "SELECT * FROM pointsLog WHERE sender in ('" & Replace(cboSender.Text, "'", "''") & "') AND ((Day(timestamp) = " & day & " AND Month(timestamp) = " & month & " AND Year(timestamp) = " & year & ") OR (timestamp >= #" & dateStart & "# AND timestamp <= #" & dateEnd & "#))"
        End If

        ' The report always goes to the same file in the startup folder, and any existing copy is
        ' deleted first, so each run replaces the previous report.
        Dim strfilePath As String = Application.StartupPath & "\Daily Report"
        If Dir(strfilePath) <> "" Then Kill(strfilePath)

        Dim fsReport As New FileStream(strfilePath, FileMode.Create)
        Dim sw As New StreamWriter(fsReport)
        ' The Finally closes the writer and stream even when a row throws, releasing the file.
        ' After the success path has already closed them, the repeated Close calls have no further
        ' effect.
        Try

            Dim dsData As New DataTable("DailyReport")
            Dim totalMsg As Integer = 0
            Dim totalPoints As Long = 0

            If getDataTableBySQL(sSql, "DailyReport", dsData, dbConn, strErr) Then
                sw.WriteLine("DAILY REPORT OF USER CREDIT FROM " & dateStart & " to " & dateEnd & vbCrLf)
                sw.WriteLine("REF    Date        Message                            Points  Sender number")
                sw.WriteLine("===    ====        =======                            ======  =============")

                For Each drow As DataRow In dsData.Rows
                    totalMsg += 1
                    Dim msg As String = drow("message")
                    ' Messages over 33 characters are cut to 30 plus "...", so a 40-character
                    ' message prints as 33 characters and fits the 35-wide column. The paddings 7,
                    ' 12, 35 and 8 line up with the header underlines.
                    If msg.Length > 33 Then
                        msg = Microsoft.VisualBasic.Left(msg, 30) & "..."
                    End If

                    Dim strDate As String = Format(drow("timestamp"), "MM/dd/yyyy")
                    Dim strSender As String = drow("sender")
                    Dim strPoints As String = drow("points")
                    ' totalMsg doubles as the REF number, and points are summed as Long from their
                    ' string form.
                    totalPoints += Long.Parse(strPoints)
                    sw.WriteLine(totalMsg.ToString.PadRight(7) & strDate.PadRight(12) & msg.PadRight(35) & strPoints.PadRight(8) & strSender)
                Next

                sw.WriteLine(vbCrLf & vbCrLf)
                sw.WriteLine("Total Message  : " & totalMsg)
                sw.WriteLine("Total Point(s) : " & totalPoints)
                ' The file is closed before Shell so that Notepad opens the complete contents.
                sw.Close()
                fsReport.Close()
                Shell("Notepad """ & strfilePath & """", AppWinStyle.MaximizedFocus)
            Else
                MessageBox.Show(strErr, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            dsData.Dispose()
        Finally
            sw.Close()
            fsReport.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Summarises smslog per day of the given month. The grouping key is the "month/day/year" text,
    ''' and each group yields a row count and the sum of TotalSms. The key is parsed back with CDate
    ''' so it prints as MM/dd/yyyy. The file name carries the month and year, so reports for
    ''' different months do not overwrite each other.
    ''' </summary>
    Private Sub ShowMonthlyReport(ByVal month As Integer, ByVal year As Integer)
        Dim sSql As String = "SELECT month & '/' & day & '/' & year as [Date], COUNT(*) as [Total Message], SUM(TotalSms) as [Total SMS] FROM smslog WHERE month = " & month & " AND year = " & year & " GROUP BY month & '/' & day & '/' & year"

        Dim strErr As String
        Dim strfilePath As String = Application.StartupPath & "\Monthly Report  " & month & "-" & year
        If Dir(strfilePath) <> "" Then Kill(strfilePath)

        Dim fsReport As New FileStream(strfilePath, FileMode.Create)
        Dim sw As New StreamWriter(fsReport)

        Dim dsData As New DataTable("MonthlyReport")
        Dim RefNo As Integer = 0
        Dim TotalMsg As Long = 0
        Dim TotalSms As Long = 0

        If getDataTableBySQL(sSql, "DailyReport", dsData, dbConn, strErr) Then
            sw.WriteLine("MONTHLY REPORT FOR " & month & "/" & year & vbCrLf)
            sw.WriteLine("REF     Date        Total Message    Total SMS(s)")
            sw.WriteLine("===     ====        =============    ============")

            For Each drow As DataRow In dsData.Rows
                RefNo += 1
                Dim SmsDate As String = Format(CDate(drow("Date")), "MM/dd/yyyy")
                Dim strTotalMessage As String = drow("Total Message")
                Dim strTotalSMS As String = drow("Total SMS")
                TotalMsg += Long.Parse(strTotalMessage)
                TotalSms += Long.Parse(strTotalSMS)
                sw.WriteLine(RefNo.ToString.PadRight(8) & SmsDate.PadRight(12) & strTotalMessage.PadRight(17) & strTotalSMS)
            Next

            sw.WriteLine(vbCrLf & vbCrLf)
            sw.WriteLine("Total Message: " & TotalMsg)
            sw.WriteLine("Total SMS(s) : " & TotalSms)
            sw.Close()
            fsReport.Close()
            Shell("Notepad """ & strfilePath & """", AppWinStyle.MaximizedFocus)
        Else
            MessageBox.Show(strErr, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        dsData.Dispose()
    End Sub

    ''' <summary>
    ''' Fills cboSender between BeginUpdate and EndUpdate so the list redraws once. "[All]" is
    ''' always first and selected, followed by each folder name in the bracket form ShowDailyReport
    ''' expects. Errors are only logged.
    ''' </summary>
    Private Sub InitControl()
        Try
            Dim tableFolder As New tablePhonebook_folder(dbConn)
            With tableFolder
                cboSender.BeginUpdate()
                cboSender.Items.Clear()
                cboSender.Items.Add("[All]")
                If .SelectAll("") And .MoveFirst Then
                    ' The loop body runs before MoveNext is tested, so the record MoveFirst
                    ' reached is added first.
                    Do
                        cboSender.Items.Add("[" & .folderName & "]")
                    Loop While .MoveNext
                End If
                cboSender.SelectedIndex = 0
                cboSender.EndUpdate()
                .Dispose()
            End With
            tableFolder = Nothing
        Catch ex As Exception
            Call clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub frmUserCreditReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitControl()
    End Sub


    Private Sub btnShowReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowReport.Click
        Try
            Dim sDateStart As String
            Dim sDateEnd As String
            Dim day As Integer
            Dim month As Integer
            Dim year As Integer

            If Me.IsValidInput = False Then
                Exit Sub
            End If

            Select Case m_ReportType
                Case enum_ReportType.Daily_Report
                    ' The start string uses the selection start. Day, month and year are then
                    ' overwritten with the selection end, so ShowDailyReport receives the end date
                    ' for its whole-day test.
                    day = mcDaily.SelectionStart.Day
                    month = mcDaily.SelectionStart.Month
                    year = mcDaily.SelectionStart.Year
                    sDateStart = month & "/" & day & "/" & year
                    day = mcDaily.SelectionEnd.Day
                    month = mcDaily.SelectionEnd.Month
                    year = mcDaily.SelectionEnd.Year
                    sDateEnd = month & "/" & day & "/" & year
                    ShowDailyReport(sDateStart, sDateEnd, day, month, year)

                Case enum_ReportType.Monthly_Report
                    ' SelectedIndex is zero-based, so index 0 gives month 1. year is converted
                    ' from the combo text, and text that is not a number raises an exception that
                    ' the Catch logs.
                    month = cboMonth.SelectedIndex + 1
                    year = cboYear.Text
                    ' The month becomes a range from the 1st to its last day, and it is listed
                    ' through ShowDailyReport like a day range.
                    sDateStart = month & "/1/" & year
                    sDateEnd = month & "/" & DateTime.DaysInMonth(year, month) & "/" & year

                    ' Passing DaysInMonth as the day makes the whole last day count; for month 2
                    ' that is 28 or 29 depending on the year.
                    ShowDailyReport(sDateStart, sDateEnd, DateTime.DaysInMonth(year, month), month, year)

            End Select
        Catch ex As Exception
            Call clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Setting Daily_Report or Monthly_Report checks the matching radio button. That button's
    ''' CheckedChanged handler then enables the groups and sets m_ReportType and the caption.
    ''' Setting Not_Selected changes only the field.
    ''' </summary>
    Public Property ReportType() As enum_ReportType
        Get
            ReportType = m_ReportType
        End Get
        Set(ByVal Value As enum_ReportType)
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
    ''' Handles both radio buttons, so it runs for the one being unchecked as well as the one being
    ''' checked. The outcome depends only on rdBtnDailyReport.Checked, so both calls leave the same
    ''' state, and anything other than Daily checked is treated as Monthly.
    ''' </summary>
    Private Sub rdBtnDailyReport_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdBtnDailyReport.CheckedChanged, rdBtnMonthReport.CheckedChanged
        Try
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
        Catch ex As Exception
            Call clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try

    End Sub

End Class
