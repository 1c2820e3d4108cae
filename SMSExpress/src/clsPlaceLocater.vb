''' <summary>
''' Stacks controls vertically inside a container through late binding. place puts each one at Left
''' 0 and the running top, then advances by its height plus the top padding; with padding 5 and
''' heights 20 and 30 the tops are 5 and 30, and the next is 60. replace re-stacks the remaining
''' controls in collection order, and CleanPlace disposes them and resets the running top.
''' </summary>
Public Class clsPlaceLocater
    Dim m_EmptyPlace As Object
    Dim m_TopPadding As Integer
    Dim m_LeftPadding As Integer

    Dim m_Top As Long
    Dim m_Left As Long

    Sub New(ByVal emptyPlace As Object, ByVal topPadding As Integer, ByVal leftPadding As Integer)
        m_EmptyPlace = emptyPlace
        m_TopPadding = topPadding
        m_LeftPadding = leftPadding

        m_Top = topPadding
        m_Left = leftPadding
    End Sub

    Sub place(ByVal thing As Object)
        Dim lnTop As Integer

        lnTop = m_Top
        thing.Left = 0
        thing.Top = lnTop
        m_EmptyPlace.Controls.Add(thing)

        m_Top = m_Top + (thing.Height + m_TopPadding)
    End Sub

    ''' <summary>
    ''' This method replaces items in its proper places after its removal.
    ''' Used for late rearrangement of items.
    ''' </summary>
    Sub replace()
        Dim lnTop As Long
        Dim thing As Object

        lnTop = m_TopPadding
        For Each thing In m_EmptyPlace.Controls
            thing.Left = 0
            thing.Top = lnTop
            lnTop = lnTop + (thing.Height + m_TopPadding)
        Next
        m_Top = lnTop
    End Sub


    Sub CleanPlace()
        Dim thing As Object

        ' A copy is iterated because disposing a control removes it from its parent's Controls,
        ' which would change the collection during the loop.
        For Each thing In New System.Collections.ArrayList(CType(m_EmptyPlace.Controls, System.Collections.ICollection))
            If thing IsNot Nothing Then
                thing.Dispose()
            End If
        Next
        m_EmptyPlace.Controls.Clear()

        Application.DoEvents()
        m_Top = m_TopPadding
    End Sub
End Class
