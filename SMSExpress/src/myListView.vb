' Extends the WinForms ListView with click-to-sort columns, DataTable binding, striped row colors,
' drag start and Ctrl+A selection. A column click infers the column's type once from the item
' texts (date, number or string) and caches it in m_ColType. It then hands column, type and
' direction to the shared clsColumnSorter installed as the item sorter, toggling direction on
' repeated clicks. DataBind rebuilds columns and rows from DataSource and raises
' DataBind_Completed when done.
Option Compare Text
Option Explicit On
Option Strict On

Imports System.Windows.Forms

''' <summary>
''' SortEnabled is used by clsColumnSorter; set it to 1 around Me.Sort() and back to 0 after, as
''' SortColumn and ReSort do.
''' </summary>
Public Class myListView
    Inherits ListView
    ''' <summary>
    ''' -1 means no column has been sorted yet, which makes ReSort do nothing.
    ''' </summary>
    Private m_LastSortingCol As Integer = -1
    ''' <summary>
    ''' Starts at DESC so the first sort of any column is ascending.
    ''' </summary>
    Private m_LastSortingMethod As clsColumnSorter.enum_SortingMethod = clsColumnSorter.enum_SortingMethod.DESC
    ''' <summary>
    ''' Maps a column index to its inferred enum_ColType; entries are kept until the table is
    ''' replaced through mColType, even across DataBind.
    ''' </summary>
    Private m_ColType As Hashtable
    Private m_ColSorter As clsColumnSorter
    Private m_DataSource As DataTable = Nothing
    Public Event DataBind_Completed(ByVal sender As Object)

    Private m_SourceDragItem As ListViewItem = Nothing
    Private m_ItemDragDropEffect As DragDropEffects = DragDropEffects.Move
    Sub New()
        m_ColType = New Hashtable
        m_ColSorter = New clsColumnSorter
        ' Every Sort call on this view goes through m_ColSorter.
        MyBase.ListViewItemSorter = m_ColSorter

    End Sub
    ''' <summary>
    ''' Accepts text made only of digits and the symbols - + , . / with at least one digit, so
    ''' "1,234.5" and "1/2" pass while "12a", "" and "--" fail; it does not check where the symbols
    ''' sit.
    ''' </summary>
    Private Function myIsNumeric(ByVal inputString As String) As Boolean
        Dim iCount As Integer
        Dim iDotCount As Integer = 0
        Dim strDigits As String = "0123456789"
        Dim strNumberSymbols As String = "-+,./"
        Dim bHasDigit As Boolean = False

        For iCount = 0 To inputString.Length - 1
            If (InStr(strDigits, inputString.Chars(iCount)) > 0) Then
                If Not bHasDigit Then
                    bHasDigit = True
                End If
            ElseIf InStr(strNumberSymbols, inputString.Chars(iCount)) > 0 Then

            Else
                myIsNumeric = False
                Exit Function
            End If
        Next

        If bHasDigit Then
            myIsNumeric = True
        Else
            myIsNumeric = False
        End If
    End Function
    Private Function myIsDateTime(ByVal inputString As String) As Boolean
        Dim result As DateTime

        Try
            result = DateTime.Parse(inputString)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Dates take priority over numbers: a column is TYPE_DATETIME only if every item's text parses
    ''' as a date. Otherwise it is TYPE_INTEGER only if every text passes myIsNumeric, and
    ''' TYPE_STRING in all other cases. An empty list gives TYPE_STRING, and each column index must
    ''' exist in every item's SubItems.
    ''' </summary>
    Private Function getColType(ByVal iCol As Integer) As clsColumnSorter.enum_ColType
        Dim i As Integer
        If Me.Items.Count > 0 Then
            Dim allDateTime As Boolean = True
            For i = 0 To Me.Items.Count - 1
                If Not myIsDateTime(Me.Items.Item(i).SubItems.Item(iCol).Text) Then
                    allDateTime = False
                    Exit For
                End If
            Next


            If allDateTime Then
                Return clsColumnSorter.enum_ColType.TYPE_DATETIME
            End If


            For i = 0 To Me.Items.Count - 1
                If Not myIsNumeric(Me.Items.Item(i).SubItems.Item(iCol).Text) Then
                    Return clsColumnSorter.enum_ColType.TYPE_STRING
                End If
            Next
            Return clsColumnSorter.enum_ColType.TYPE_INTEGER ' mean all sub items are integer
        Else
            Return clsColumnSorter.enum_ColType.TYPE_STRING
        End If
    End Function
    Sub SortColumn(ByVal iCol As Integer, ByVal ColType As clsColumnSorter.enum_ColType)
        m_ColSorter.CurrentColumn = iCol
        m_ColSorter.ColType = ColType

        ' Toggle rule: a different column, or the same column last sorted DESC, gives ASE; the
        ' same column last sorted ASE gives DESC. Clicking column 2 three times gives ASE, DESC,
        ' ASE, and then column 3 gives ASE.
        If m_LastSortingCol <> iCol Or _
          m_LastSortingMethod = clsColumnSorter.enum_SortingMethod.DESC Then
            m_ColSorter.SortingMethod = clsColumnSorter.enum_SortingMethod.ASE
            m_LastSortingMethod = clsColumnSorter.enum_SortingMethod.ASE
        Else
            m_ColSorter.SortingMethod = clsColumnSorter.enum_SortingMethod.DESC
            m_LastSortingMethod = clsColumnSorter.enum_SortingMethod.DESC
        End If
        m_LastSortingCol = iCol
        ' SortEnabled is 1 only for the length of this Sort call and is set back to 0 after it.
        m_ColSorter.SortEnabled = 1
        Me.Sort()
        m_ColSorter.SortEnabled = 0
    End Sub
    Public Sub ReSort()
        If m_LastSortingCol = -1 Then Exit Sub
        ' Reapplies the last column, type and direction still held by m_ColSorter.
        m_ColSorter.SortEnabled = 1
        Me.Sort()
        m_ColSorter.SortEnabled = 0
    End Sub

    Sub SortColumn(ByVal iCol As Integer)
        ' Type inference runs only on the first sort of a column; later sorts reuse the cached
        ' type even if the items have changed.
        If m_ColType.Item(iCol) Is Nothing Then
            m_ColType.Item(iCol) = getColType(iCol)
        End If
        SortColumn(iCol, CType(CInt(m_ColType.Item(iCol)), clsColumnSorter.enum_ColType))
    End Sub
    Sub showColor()
        Me.BeginUpdate()
        Dim iCount As Integer = 0
        Dim lvItem As ListViewItem
        Dim cellColor As Color = Color.Black
        For Each lvItem In Me.Items
            ' Colors alternate by position in Items, Silver first then Gainsboro, regardless of
            ' item content.
            If iCount = 0 Then
                cellColor = Color.Silver
                iCount += 1
            Else
                cellColor = Color.Gainsboro
                iCount = 0
            End If
            If Not lvItem.BackColor.Equals(cellColor) Then
                lvItem.BackColor = cellColor
            End If
        Next lvItem
        Me.EndUpdate()
    End Sub
    Sub DataBind()
        With Me
            Dim i As Integer
            Dim j As Integer

            .BeginUpdate()

            ' DataSource must be set before calling; columns take their headers from each
            ' DataColumn's Caption.
            .Items.Clear()
            .Columns.Clear()

            Dim col As DataColumn
            For Each col In m_DataSource.Columns
                Dim ch As New ColumnHeader
                ch.Text = col.Caption
                .Columns.Add(ch)

            Next

            Dim array(m_DataSource.Columns.Count - 1) As String


            For i = 0 To m_DataSource.Rows.Count - 1
                For j = 0 To m_DataSource.Columns.Count - 1

                    ' Each cell is converted with CStr, so every row value becomes display text in
                    ' column order.
                    array(j) = CStr(m_DataSource.Rows.Item(i).Item(j))

                Next


                Dim lvi As New ListViewItem(array)

                .Items.Add(lvi)

            Next

            .EndUpdate()

            RaiseEvent DataBind_Completed(Me)

        End With
    End Sub
    Sub SelectAllItems()
        Me.BeginUpdate()
        Dim lvItem As ListViewItem
        For Each lvItem In Me.Items
            lvItem.Selected = True
        Next lvItem
        Me.EndUpdate()
    End Sub
    Public Property DataSource() As DataTable
        Get
            Return m_DataSource
        End Get
        Set(ByVal Value As DataTable)
            m_DataSource = Value
        End Set
    End Property
    Public ReadOnly Property SourceDragItem() As ListViewItem
        Get
            Return m_SourceDragItem
        End Get
    End Property
    Public Property ItemDragDropEffect() As DragDropEffects
        Get
            Return m_ItemDragDropEffect
        End Get
        Set(ByVal Value As DragDropEffects)
            m_ItemDragDropEffect = Value
        End Set
    End Property
    Public ReadOnly Property ColSorter() As clsColumnSorter
        Get
            Return m_ColSorter
        End Get
    End Property
    Public Property mColType() As Hashtable
        Get
            Return m_ColType

        End Get
        Set(ByVal Value As Hashtable)
            m_ColType = Value
        End Set
    End Property
    Private Sub myListView_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles Me.ColumnClick
        SortColumn(e.Column)
    End Sub


    Private Sub myListView_ItemDrag(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles Me.ItemDrag
        If Me.AllowDrop Then
            ' The dragged item is recorded before DoDragDrop so drop handlers, which run while
            ' DoDragDrop waits, can read it through SourceDragItem.
            m_SourceDragItem = CType(e.Item, ListViewItem)
            Me.DoDragDrop(e.Item, m_ItemDragDropEffect)
        End If
    End Sub


    Private Sub myListView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Handles Ctrl+A; = binds tighter than And, so this tests Control and the A key together.
        If e.Control And e.KeyCode = Keys.A Then
            SelectAllItems()
        End If
    End Sub


End Class
