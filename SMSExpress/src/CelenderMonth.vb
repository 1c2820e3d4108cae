Partial Public Class CelenderMonth

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' Public field, not set anywhere in this class.
    ''' </summary>
    Public frmMain As frmSMSExpress

#Region "member variable"
    Private m_Month As Integer
    Private m_Year As Integer
#End Region

#Region "Public event"

    'Event fires when user add new task
    Public Event AddTask(ByVal Year As Integer, ByVal Month As Integer, ByVal Day As Integer)

    'Event fires when user edit the task
    Public Event EditTask(ByVal ID As Long)

    'Event fires when user delete the task
    Public Event DeleteTask(ByVal ID As Long)

#End Region

#Region "private method"
    'Help to re-throw the AddTaskEvent
    Private Sub Celender_AddTask(ByVal iYear As Integer, ByVal iMonth As Integer, ByVal iDay As Integer)
        RaiseEvent AddTask(iYear, iMonth, iDay)
    End Sub

    'Help to re-throw the EditTaskEvent
    Private Sub Celender_EditTask(ByVal ID As Long)
        RaiseEvent EditTask(ID)
    End Sub

    'Help to re-throw the DeleteTaskEvent
    Private Sub Celender_DeleteTask(ByVal ID As Long)
        RaiseEvent DeleteTask(ID)
    End Sub
#End Region

#Region "public method"

    ' Set the view to certain month
    Public Sub SetView(ByVal month As Integer, ByVal year As Integer)
        Dim dt As DateTime, dtNext As DateTime
        Dim i, n As Integer

        'Save the setting (month and year)
        m_Month = month
        m_Year = year

        dt = New DateTime(year, month, 1)

        'The the starting point of the for each day 
        '(the first day in this month start from the first column)
        n = CType(dt.DayOfWeek, Integer)

        'Get the movement of 1 month, then subtract one day
        'ex. 1 January + 1 Month = 1 Feb, then -1 = 31 Jan
        'So we can the total day of this month
        dtNext = dt.AddMonths(1).AddDays(-1)

        'Loop through day in a month
        For i = 1 To dtNext.Day

            'Reset the position each week
            If n > pnlMonth.Controls.Count - 1 Then n = 0

            'Set the font style
            If Now.Day = i And Now.Month = month And Now.Year = year Then
                CType(pnlMonth.Controls(n), CelenderDay).lblDay.BackColor = Color.Blue
                CType(pnlMonth.Controls(n), CelenderDay).lblDay.ForeColor = Color.White
            Else
                CType(pnlMonth.Controls(n), CelenderDay).lblDay.BackColor = SystemColors.Control
                CType(pnlMonth.Controls(n), CelenderDay).lblDay.ForeColor = SystemColors.ControlText
            End If

            'Set the day
            CType(pnlMonth.Controls(n), CelenderDay).Day = i

            'Set the month & year (Used for adding task)
            CType(pnlMonth.Controls(n), CelenderDay).Month = m_Month
            CType(pnlMonth.Controls(n), CelenderDay).Year = m_Year

            'Set the weekend color
            Select Case n
                Case 6, 13, 20, 27, 34
                    CType(pnlMonth.Controls(n), CelenderDay).lblDay.Font = New Font("Arial", 10, FontStyle.Bold)
                Case 0, 7, 14, 21, 28
                    CType(pnlMonth.Controls(n), CelenderDay).lblDay.ForeColor = Color.Red
                    CType(pnlMonth.Controls(n), CelenderDay).lblDay.Font = New Font("Arial", 10, FontStyle.Bold)
                Case Else
                    CType(pnlMonth.Controls(n), CelenderDay).lblDay.Font = New Font("Arial", 10, FontStyle.Regular)
            End Select

            'Go to next day
            n += 1
        Next
    End Sub

    'Remove all Tasks in the controls
    Public Sub ReSet()
        Dim ctl As CelenderDay
        For Each ctl In pnlMonth.Controls
            ctl.Day = ""
            ctl.ResetNote()
        Next

        m_Month = Nothing
        m_Year = Nothing

    End Sub

    'Show the task in the controls
    Public Sub ShowWeeklyTask(ByVal ID As Long, ByVal weekDay As DayOfWeek, ByVal Note As String, ByVal hour As Integer, ByVal minute As Integer)
        Dim ctl As CelenderDay
        Dim iPos, i As Integer
        iPos = CInt(weekDay)
        ' Visits the weekday's column in each of the five rows: for Tuesday (2), cells 2, 9, 16,
        ' 23 and 30.
        For i = iPos To 34 Step 7
            ctl = pnlMonth.Controls(i)
            If ctl.Enabled = True Then ctl.AddNote(ID, Note, hour, minute)
        Next
    End Sub

    'Show the task in the controls
    Public Sub ShowDailyTask(ByVal ID As Long, ByVal Note As String, ByVal hour As Integer, ByVal minute As Integer)
        Dim ctl As CelenderDay
        For Each ctl In pnlMonth.Controls
            If ctl.Enabled = True Then ctl.AddNote(ID, Note, hour, minute)
        Next
    End Sub

    'Show the task in the controls
    Public Sub ShowTask(ByVal ID As Long, ByVal day As Integer, ByVal Note As String, ByVal hour As Integer, ByVal minute As Integer)
        Dim ctl As CelenderDay
        For Each ctl In pnlMonth.Controls
            ' Only the first enabled cell with that day gets the note.
            If ctl.Enabled AndAlso Decimal.Parse(ctl.Day) = day Then
                ctl.AddNote(ID, Note, hour, minute)
                Exit For
            End If
        Next
    End Sub

#End Region

#Region "Override method"
    ''' <summary>
    ''' Rebuilds the grid from the stored month and year.
    ''' </summary>
    Public Overrides Sub Refresh()
        SetView(m_Month, m_Year)
    End Sub
#End Region

#Region "Public Property"
    Public ReadOnly Property Month() As Integer
        Get
            Return m_Month
        End Get
    End Property

    Public ReadOnly Property Year() As Integer
        Get
            Return m_Year
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Builds a 5 x 7 grid of day cells and passes each cell's task events on through this control.
    ''' It then adds a 20 px row of day-name labels above the grid.
    ''' </summary>
    Private Sub CelenderMonth_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim iRow, iCol As Integer
        Dim ctl As CelenderDay
        Dim lblDayName As Label

        For iRow = 0 To 4
            For iCol = 0 To 6
                ctl = New CelenderDay

                ctl.Left = iCol * ctl.Width
                ctl.Top = iRow * ctl.Height

                AddHandler ctl.AddTask, AddressOf Celender_AddTask
                AddHandler ctl.EditTask, AddressOf Celender_EditTask
                AddHandler ctl.DeleteTask, AddressOf Celender_DeleteTask

                pnlMonth.Controls.Add(ctl)
            Next
        Next

        For iCol = 0 To 6
            lblDayName = New Label
            With lblDayName
                .BorderStyle = BorderStyle.FixedSingle
                .Font = New Font("Microsoft Sans Serif", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
                ' ctl is the last cell created. All cells are taken to have its size.
                .Size = New System.Drawing.Size(ctl.Width, 20)
                .TextAlign = System.Drawing.ContentAlignment.MiddleCenter
                .Location = New Point(iCol * .Width, 0)
                ' Labels read Sunday to Saturday, left to right, so they match the DayOfWeek
                ' columns used in SetView.
                .Text = CType(iCol, DayOfWeek).ToString
            End With
            Me.Controls.Add(lblDayName)
        Next

        'Set the size of the control as appropriate
        pnlMonth.Width = ctl.Width * 7
        pnlMonth.Height = ctl.Height * 5

        pnlMonth.Left = 0
        pnlMonth.Top = 20


        Me.Width = pnlMonth.Width
        ' Five rows of cells plus the 20 px header.
        Me.Height = ctl.Height * 5 + 20

    End Sub
End Class
