' Compares two ListView rows by the text of one sub-item column, so it can serve as a ListView
' sorter. CurrentColumn picks the column, ColType chooses a text, numeric or date comparison, and
' SortingMethod flips the sign for descending order. Nothing is compared until SortEnabled is set
' to a nonzero value. Any failure inside the comparison makes the pair compare equal instead of
' throwing out of the sort.
Imports System.Collections

Public Class clsColumnSorter
    Implements IComparer

#Region "Private variable"
    ''' <summary>
    ''' Zero-based index into each row's SubItems; index 0 is the row's own text.
    ''' </summary>
    Private m_CurrentColumn As Integer = 0
    Private m_ColType As enum_ColType = enum_ColType.TYPE_STRING
    Private m_SortingMethod As enum_SortingMethod = enum_SortingMethod.ASE
    Private m_SortEnabled As Integer = 0
#End Region

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        ' While SortEnabled is 0, every pair compares equal, so sorting leaves the order as it was.
        If m_SortEnabled = 0 Then
            Return 0
        End If

        Dim item1, item2 As ListViewItem
        Dim text1, text2 As String
        Dim intResult As Integer

        Try
            item1 = CType(x, ListViewItem)
            item2 = CType(y, ListViewItem)

            text1 = item1.SubItems(m_CurrentColumn).Text
            text2 = item2.SubItems(m_CurrentColumn).Text

            Select Case m_ColType
                Case enum_ColType.TYPE_STRING
                    intResult = String.Compare(text1, text2)
                Case enum_ColType.TYPE_INTEGER
                    ' Both texts must parse as numbers; a text that does not throws to the outer
                    ' Catch, and the pair then counts as equal.
                    intResult = Decimal.Parse(text1).CompareTo(Decimal.Parse(text2))
                Case enum_ColType.TYPE_DATETIME
                    Try
                        intResult = DateTime.Parse(text1).CompareTo(DateTime.Parse(text2))
                    Catch ex As Exception
                        ' When either date fails to parse, an empty first text sorts before the
                        ' other one, e.g. "" versus "abc" gives -1; any other pair gives 1.
                        If text1 = "" Then
                            intResult = -1
                        Else
                            intResult = 1
                        End If
                    End Try
                Case Else
                    intResult = String.Compare(text1, text2)
            End Select

            ' DESC reverses the order by negating the result, so -1 becomes 1.
            If m_SortingMethod = enum_SortingMethod.ASE Then
                Return intResult
            Else
                Return intResult * -1
            End If
        Catch ex As Exception
            ' A row that is not a ListViewItem, or has fewer sub-items than CurrentColumn needs,
            ' ends here and compares as equal.
            Return 0
        End Try
    End Function

#Region "Getter Setter"
    Public Property CurrentColumn() As Integer
        Get
            Return m_CurrentColumn
        End Get
        Set(ByVal Value As Integer)
            m_CurrentColumn = Value
        End Set
    End Property

    Public Property ColType() As enum_ColType
        Get
            Return m_ColType
        End Get
        Set(ByVal Value As enum_ColType)
            m_ColType = Value
        End Set
    End Property

    Public Property SortingMethod() As enum_SortingMethod
        Get
            Return m_SortingMethod
        End Get
        Set(ByVal Value As enum_SortingMethod)
            m_SortingMethod = Value
        End Set
    End Property

    Public Property SortEnabled() As Integer
        Get
            Return m_SortEnabled
        End Get
        Set(ByVal Value As Integer)
            m_SortEnabled = Value
        End Set
    End Property

#End Region

#Region "Enumeration"
    Enum enum_ColType
        TYPE_STRING
        TYPE_INTEGER
        TYPE_DATETIME
    End Enum

    Enum enum_SortingMethod
        ASE
        DESC
    End Enum
#End Region

End Class
