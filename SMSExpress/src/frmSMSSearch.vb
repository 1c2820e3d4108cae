''' <summary>
''' Finds the next item of the given list whose text, in any column, contains the typed text.
''' </summary>
Public Class frmSMSSearch

    Private m_List As ListView

    Public Sub New(ByVal lst As ListView)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        m_List = lst
    End Sub

    ''' <summary>
    ''' Searches from the item after the selected one and wraps round to the top.
    ''' </summary>
    Private Sub btnFindNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindNext.Click
        Try
            If txtFind.Text = "" Or m_List.Items.Count = 0 Then Exit Sub
            Dim start As Integer = 0
            If m_List.SelectedItems.Count > 0 Then start = m_List.SelectedItems(0).Index + 1
            For i As Integer = 0 To m_List.Items.Count - 1
                Dim item As ListViewItem = m_List.Items((start + i) Mod m_List.Items.Count)
                For Each subItem As ListViewItem.ListViewSubItem In item.SubItems
                    If InStr(subItem.Text, txtFind.Text, CompareMethod.Text) > 0 Then
                        m_List.SelectedItems.Clear()
                        item.Selected = True
                        item.Focused = True
                        item.EnsureVisible()
                        Exit Sub
                    End If
                Next
            Next
            MessageBox.Show("Cannot find """ & txtFind.Text & """.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
