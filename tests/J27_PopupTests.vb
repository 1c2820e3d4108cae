Imports System.Drawing

Public Class J27_PopupTests
    ' J27: the popup program's own form is shown, slides in to the bottom right corner and closes by itself.
    <Fact>
    Public Sub J27_Popup()
        Dim frm As New showIndication.frmIncomingSMSIndication()
        Dim area As Rectangle = Screen.PrimaryScreen.WorkingArea
        frm.tmClose.Interval = 300
        frm.Show()
        Assert.Equal(area.Height - frm.Height, frm.Top)
        Dim limit As Date = Now.AddSeconds(10)
        Do While frm.Left > area.Width - frm.Width AndAlso Now < limit
            Application.DoEvents()
        Loop
        Assert.Equal(area.Width - frm.Width, frm.Left)
        Do While frm.Visible AndAlso Now < limit
            Application.DoEvents()
        Loop
        Assert.False(frm.Visible)
        Assert.True(frm.IsDisposed)
    End Sub

    <Fact>
    Public Sub J27_ClickCloses()
        Dim frm As New showIndication.frmIncomingSMSIndication()
        frm.Show()
        frm.lblClose.GetType().GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm.lblClose, {EventArgs.Empty})
        Assert.True(frm.IsDisposed)
    End Sub
End Class
