Imports SMS_Express

''' <summary>Reports (opened in the Notepad stand-in) and help (opened in the MONO_HELP_VIEWER program).</summary>
Public Class ReportTests
    ' Waits for the program whose command line holds part, stops it and gives back that command line.
    Private Shared Function StopProgram(ByVal part As String) As String
        ' The search gives up after 20 s.
        Dim limit As Date = Now.AddSeconds(20)
        Do
            ' Every entry under /proc is tried. Entries that are not processes have no cmdline
            ' file, so the read fails and cmd stays empty.
            For Each dir As String In IO.Directory.GetDirectories("/proc")
                Dim cmd As String = ""
                Try
                    ' cmdline ends each argument with a NUL. Turning them into spaces gives one
                    ' line that also ends in a space after the last argument.
                    cmd = IO.File.ReadAllText(dir & "/cmdline").Replace(vbNullChar, " ")
                Catch ex As Exception
                End Try
                If cmd.Contains(part) Then
                    ' The /proc directory name is the process id. Killing the process both ends
                    ' the viewer and confirms it was started.
                    Process.GetProcessById(CInt(IO.Path.GetFileName(dir))).Kill()
                    Return cmd
                End If
            Next
            Threading.Thread.Sleep(200)
        Loop While Now < limit
        ' An empty result means no process matched within the limit; callers assert it is not
        ' empty.
        Return ""
    End Function

    Private Shared Function Report(ByVal name As String) As String()
        ' The path is joined with a backslash, as it appears on the viewer's command line. To read
        ' the file, the backslash is turned into a slash.
        Dim file As String = Application.StartupPath & "\" & name
        Assert.NotEqual("", StopProgram("Notepad " & file))
        Return IO.File.ReadAllLines(file.Replace("\", "/"))
    End Function

    ' The daily and monthly SMS reports and the user credit report list their rows with totals and open in Notepad.
    <Fact>
    Public Sub Reports()
        Dim main As frmSMSExpress = TestApp.Main()
        ' The timestamps give the daily report its date (7 March 2030). The day, month and year
        ' columns (7 and 8 March 2019) are what the monthly report lists.
        TestApp.Exec("INSERT INTO smslog (timestamp, receiverno, userdata, Totalsms, day, month, year) VALUES " &
                     "('2030-03-07 10:00:00', '60111700001', 'J17 first', 1, 7, 3, 2019), ('2030-03-07 11:00:00', '60111700002', 'J17 second, longer than thirty-three', 2, 8, 3, 2019)")
        TestApp.Exec("INSERT INTO pointsLog (timestamp, sender, message, points) VALUES ('2030-03-07 10:00:00', '60111700003', 'J17 win', 5), ('2030-03-07 12:00:00', '60111700004', 'J17 win', 3)")
        TestApp.Start(Sub() main.cmnuDailyReport.PerformClick())
        Dim frm As frmReport = TestApp.WaitForm(Of frmReport)()
        TestApp.Run(Sub()
                        frm.mcDaily.SetDate(New Date(2030, 3, 7))
                        frm.btnShowReport.PerformClick()
                    End Sub)
        Dim lines As String() = Report("Daily Report")
        ' Blank lines, "REF" lines and "=" rules are dropped. The second message is cut to 30
        ' characters plus "...", keeping the column layout. The totals are 2 messages and 1 + 2 =
        ' 3 SMS.
        Assert.Equal({"DAILY REPORT FROM 3/7/2030 to 3/7/2030", "1      03/07/2030  J17 first                          1          60111700001",
                      "2      03/07/2030  J17 second, longer than thirty...  2          60111700002", "Total Message: 2", "Total SMS(s) : 3"}, lines.Where(Function(l) l.Trim <> "" AndAlso Not l.StartsWith("REF") AndAlso Not l.StartsWith("=")))
        TestApp.Run(Sub()
                        frm.rdBtnMonthReport.Checked = True
                        ' Index 2 is the third month, matching the "3-2019" file name read below.
                        frm.cboMonth.SelectedIndex = 2
                        frm.cboYear.SelectedItem = "2019"
                        frm.btnShowReport.PerformClick()
                        frm.Close()
                    End Sub)
        lines = Report("Monthly Report  3-2019")
        ' Only numbered rows and totals are kept: one row per day, each counted as 1 message with
        ' 1 and 2 SMS.
        Assert.Equal({"1       03/07/2019  1                1", "2       03/08/2019  1                2", "Total Message: 2", "Total SMS(s) : 3"}, lines.Where(Function(l) l.StartsWith("1 ") OrElse l.StartsWith("2 ") OrElse l.StartsWith("Total")))

        TestApp.Start(Sub() main.mnuUserCreditReport.PerformClick())
        Dim credit As frmUserCreditReport = TestApp.WaitForm(Of frmUserCreditReport)()
        TestApp.Run(Sub()
                        credit.rdBtnDailyReport.Checked = True
                        credit.mcDaily.SetDate(New Date(2030, 3, 7))
                        credit.btnShowReport.PerformClick()
                        credit.Close()
                    End Sub)
        ' The credit report is written to the same "Daily Report" file, so it is read only after
        ' the SMS report was checked.
        lines = Report("Daily Report")
        ' The two pointsLog rows give 5 + 3 = 8 points.
        Assert.Equal({"1      03/07/2030  J17 win                            5       60111700003", "2      03/07/2030  J17 win                            3       60111700004",
                      "Total Message  : 2", "Total Point(s) : 8"}, lines.Where(Function(l) l.StartsWith("1 ") OrElse l.StartsWith("2 ") OrElse l.StartsWith("Total")))
    End Sub

    ' Help index, search and contents open the program's help file in the help viewer.
    <Fact>
    Public Sub Help()
        Dim main As frmSMSExpress = TestApp.Main()
        ' A viewer is set only when none is chosen already, so an existing setting is kept.
        If Environment.GetEnvironmentVariable("MONO_HELP_VIEWER") Is Nothing Then Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", "xchm")
        Assert.True(IO.File.Exists(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SMS Express 2004.chm")))
        ' The viewer's command line is expected to hold this path with forward slashes.
        Dim file As String = Help_Url_File.Replace("\", "/")
        For Each item As MenuItem In {main.mnuIndex, main.mnuHelpSearch, main.mnuHelpContents}
            TestApp.Run(Sub() item.PerformClick())
            ' The trailing space comes from the NUL after the last argument, so the help file must
            ' be the viewer's last argument for each of the three menu items.
            Assert.EndsWith(" " & file & " ", StopProgram(file))
        Next
    End Sub
End Class
