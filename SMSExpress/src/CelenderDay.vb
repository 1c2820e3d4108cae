' A calendar day cell that shows its day number and places one small label per task in the note
' area, while keeping a hidden list of note and time rows for a detail dialog. Callers set Year,
' Month and Day, then call AddNote for each task, and ResetNote empties both the labels and the
' list before a refill. Clicking a label stores its ID in m_SelectedID, which the edit and delete
' handlers pass out as events. The add handler passes out the cell's own date instead. An empty
' Day blanks and disables the cell.
Partial Public Class CelenderDay
    Inherits System.Windows.Forms.UserControl

    Public Event DeleteTask(ByVal ID As Long)
    Public Event AddTask(ByVal Year As Integer, ByVal Month As Integer, ByVal Day As Integer)
    Public Event EditTask(ByVal ID As Long)

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        m_PlaceLocater = New clsPlaceLocater(txtNote, 0, 0)
        'Add any initialization after the InitializeComponent() call

    End Sub

    Private m_PlaceLocater As clsPlaceLocater
    ''' <summary>
    ''' Holds one row per AddNote, with the note and its formatted time, and the task ID in Tag. It
    ''' is never shown itself and only feeds the viewer dialog.
    ''' </summary>
    Private m_LstView As New ListView
    Private m_Day As Integer
    ''' <summary>
    ''' Exposed as a String but stored as an Integer. An empty string means a blank cell: day 0,
    ''' disabled and greyed. Any other value must parse with CInt, or the setter throws.
    ''' </summary>
    Property Day() As String
        Get
            Return m_Day
        End Get
        Set(ByVal Value As String)
            If Value = "" Then
                m_Day = 0
                Me.Enabled = False
                txtNote.BackColor = SystemColors.Control
                lblDay.BackColor = SystemColors.Control
            Else
                m_Day = CInt(Value)
                Me.Enabled = True
                txtNote.BackColor = SystemColors.Window
            End If
            lblDay.Text = Value
        End Set
    End Property
    Private m_Month As Integer
    Property Month() As Integer
        Get
            Return m_Month
        End Get
        Set(ByVal Value As Integer)
            m_Month = Value
        End Set
    End Property
    Private m_Year As Integer
    Property Year() As Integer
        Get
            Return m_Year
        End Get
        Set(ByVal Value As Integer)
            m_Year = Value
        End Set
    End Property
    ''' <summary>
    ''' Set only by Label_Click, so edit and delete act on the last label clicked. It is 0 until any
    ''' label is clicked.
    ''' </summary>
    Private m_SelectedID As Long
    ReadOnly Property Note() As String
        Get
            Return txtNote.Text
        End Get
    End Property
    Public Sub AddNote(ByVal ID As Long, ByVal Note As String, ByVal hour As Integer, ByVal minute As Integer)
        Dim lbl As New Label
        lbl.AutoSize = True
        lbl.Font = New Font("Arial", 7)
        lbl.Text = Note
        ' The width that fits the text is kept when AutoSize is turned off to fix the height at 12
        ' (PreferredWidth: Mono sizes an AutoSize label only once it is shown).
        Dim width As Integer = lbl.PreferredWidth
        lbl.AutoSize = False
        lbl.Height = 12
        lbl.Width = width
        lbl.ContextMenu = ContextMenu2
        lbl.Tag = ID
        Dim str As String
        ' Converts to 12-hour time. For example, 13 gives 1 PM, 12 gives 12 PM, 0 gives 12 AM and
        ' 9 gives 9 AM. The minute is padded, so 5 shows as "05".
        If hour >= 12 Then
            str = "PM"
            If hour > 12 Then hour -= 12
        Else
            If hour = 0 Then hour = 12
            str = "AM"
        End If
        myToolTip.SetToolTip(lbl, Note & " - " & hour & ":" & minute.ToString.PadLeft(2, "0"c) & " " & str)
        Dim a(1) As String
        a(0) = Note
        a(1) = hour & ":" & minute.ToString.PadLeft(2, "0"c) & " " & str
        Dim i As New ListViewItem(a)
        i.Tag = ID
        m_LstView.Items.Add(i)
        ' A double-click reuses the edit handler. The label's Click, raised before DoubleClick,
        ' has already stored its ID.
        AddHandler lbl.DoubleClick, AddressOf cmnuItemEditTask_Click
        AddHandler lbl.Click, AddressOf Label_Click
        AddHandler lbl.MouseEnter, AddressOf lblMouseEnter
        AddHandler lbl.MouseLeave, AddressOf lblMouseLeave
        m_PlaceLocater.place(lbl)
    End Sub
    ''' <summary>
    ''' Clears labels and list together so the dialog and the cell stay in step.
    ''' </summary>
    Public Sub ResetNote()
        m_PlaceLocater.CleanPlace()
        m_LstView.Items.Clear()
    End Sub
    Private Sub Label_Click(ByVal sender As Object, ByVal e As EventArgs)
        m_SelectedID = CLng(CType(sender, Label).Tag)
    End Sub
    Private Sub CelenderDay_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lblDay.DoubleClick, txtNote.DoubleClick, Me.DoubleClick
        Dim frm As New frmScheduleViewer
        With frm
            .Text = .Text & " (" & DayToString(CInt(Day)) & " " & MonthToString(m_Month) & " " & m_Year & ")"
            .lstView.BeginUpdate()
            Dim itm As ListViewItem, newItm As ListViewItem
            For Each itm In m_LstView.Items
                ' A ListViewItem can belong to only one ListView, so each item is copied before it
                ' is added to the viewer's list (Mono paints no sub-items of a Clone).
                newItm = New ListViewItem({itm.Text, itm.SubItems(1).Text})

                .lstView.Items.Add(newItm)
            Next
            .lstView.EndUpdate()
            ' The dialog is modal, so it is disposed only after the user closes it.
            .ShowDialog(Me)
            .Dispose()
        End With
        frm = Nothing
    End Sub
    Private Sub cmnuAddTask_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuAddTask.Click, cmnuItemAddTask.Click
        RaiseEvent AddTask(m_Year, m_Month, CInt(Day))
    End Sub
    Private Sub cmnuItemEditTask_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuItemEditTask.Click
        RaiseEvent EditTask(m_SelectedID)
    End Sub
    Private Sub cmnuDeleteTask_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuDeleteTask.Click
        ' Only raises the event, so the label stays until a ResetNote and refill.
        RaiseEvent DeleteTask(m_SelectedID)
    End Sub
    Private Sub lblMouseEnter(ByVal sender As Object, ByVal e As EventArgs)
        Dim it As Label = CType(sender, Label)
        ' Hover highlight, undone in lblMouseLeave.
        it.ForeColor = Color.Blue
    End Sub
    Private Sub lblMouseLeave(ByVal sender As Object, ByVal e As EventArgs)
        Dim it As Label = CType(sender, Label)
        it.ForeColor = Color.Black
    End Sub
End Class
