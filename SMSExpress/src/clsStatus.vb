''' <summary>
''' Writes timestamped lines into a ListView. ShowStatus, ShowSuccess and ShowError each add a new
''' row of time and message (with an [OK] or [FAILED] suffix), coloured white, light green or red.
''' ShowProgress and ShowComplete instead rewrite the newest row, so a task is started with a
''' row-adding call and then updated in place. Message, Minimum and Maximum are read by these calls
''' and must be set first.
''' </summary>
Public Class clsStatus
    Private m_Maximum As Integer
    Private m_Minimum As Integer
    Private m_Value As Integer
    Private m_Message As String
    Private m_StatusBox As ListView

    Public Sub New(ByVal lstView As ListView)
        m_StatusBox = lstView
    End Sub

    ''' <summary>
    ''' Returns Value's position in Minimum..Maximum as a whole percent. The / operator yields a
    ''' Double that is rounded when stored in tot, e.g. Minimum 0, Maximum 200, Value 50 gives 0.25
    ''' * 100 = 25, returned as "25". Maximum must differ from Minimum.
    ''' </summary>
    Private Function getPercentage() As String
        Dim result As String
        Dim tot As Integer = 0
        Dim temp As Integer
        temp = m_Maximum - m_Minimum
        Dim temp2 As Integer
        temp2 = m_Value - m_Minimum
        tot = (temp2 / temp) * 100
        result = tot
        getPercentage = result
    End Function

    Public Sub ShowError()
        With m_StatusBox
            Dim lstStatus As ListViewItem
            ' Three slots; only the first two are filled, with the time and the message.
            Dim strItems(2) As String
            strItems(0) = Format(Now, "dd/MM/yyyy HH:mm:ss")
            strItems(1) = m_Message & " [FAILED]"
            lstStatus = New ListViewItem(strItems)
            lstStatus.ForeColor = Color.Red
            .Items.Add(lstStatus)
            .EnsureVisible(lstStatus.Index)
        End With
    End Sub

    Public Sub ShowStatus()
        With m_StatusBox
            Dim lstStatus As ListViewItem
            Dim strItems(2) As String
            strItems(0) = Format(Now, "dd/MM/yyyy HH:mm:ss")
            strItems(1) = m_Message
            lstStatus = New ListViewItem(strItems)
            lstStatus.ForeColor = Color.White
            .Items.Add(lstStatus)
            .EnsureVisible(lstStatus.Index)
        End With
    End Sub

    Public Sub ShowSuccess()
        With m_StatusBox
            Dim lstStatus As ListViewItem
            Dim strItems(2) As String
            strItems(0) = Format(Now, "dd/MM/yyyy HH:mm:ss")
            strItems(1) = m_Message & " [OK]"
            lstStatus = New ListViewItem(strItems)
            lstStatus.ForeColor = Color.LightGreen
            .Items.Add(lstStatus)
            .EnsureVisible(lstStatus.Index)
        End With
    End Sub

    ''' <summary>
    ''' Rewrites the last row rather than adding one, so at least one row must exist. DoEvents lets
    ''' the list repaint while the caller keeps the UI thread busy in a loop.
    ''' </summary>
    Public Sub ShowProgress(ByVal value As Integer)
        m_Value = value
        With m_StatusBox
            Dim lstStatus As ListViewItem
            lstStatus = .Items(.Items.Count - 1)
            lstStatus.ForeColor = Color.White
            lstStatus.SubItems(1).Text = m_Message & " - " & getPercentage() & "%"
        End With
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Shows 100% whatever Value holds, and scrolls the row into view.
    ''' </summary>
    Public Sub ShowComplete()
        With m_StatusBox
            Dim lstStatus As ListViewItem
            lstStatus = .Items(.Items.Count - 1)
            lstStatus.ForeColor = Color.LightGreen
            lstStatus.SubItems(1).Text = m_Message & " - 100% [OK]"
            .EnsureVisible(lstStatus.Index)
        End With
    End Sub

    Public Property Maximum() As Integer
        Get
            Return m_Maximum
        End Get
        Set(ByVal Value As Integer)
            m_Maximum = Value
        End Set
    End Property

    Public Property Minimum() As Integer
        Get
            Return m_Minimum
        End Get
        Set(ByVal value As Integer)
            m_Minimum = value
        End Set
    End Property
    Public Property Value() As Integer
        Get
            Return m_Value
        End Get
        Set(ByVal value As Integer)
            m_Value = value
        End Set
    End Property
    Public Property Message() As String
        Get
            Return m_Message
        End Get
        Set(ByVal value As String)
            m_Message = value
        End Set
    End Property
    Public Property StatusBox() As ListView
        Get
            Return m_StatusBox
        End Get
        Set(ByVal value As ListView)
            m_StatusBox = value
        End Set
    End Property
End Class
