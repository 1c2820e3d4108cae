Imports System.Drawing

Public Class PopupTests
    ' The popup program's own form is shown, slides in to the bottom right corner and closes by itself.
    <Fact>
    Public Sub Popup()
        OnOwnThread(Sub()
                        Dim frm As New showIndication.frmIncomingSMSIndication()
                        Dim area As Rectangle = Screen.PrimaryScreen.WorkingArea
                        frm.tmClose.Interval = 300
                        frm.Show()
                        ' Mono may report the place the window was made at until the X server answers the move.
                        Dim corner As New Point(area.Width - frm.Width, area.Height - frm.Height)
                        Dim limit As Date = Now.AddSeconds(10)
                        Do While frm.Location <> corner AndAlso Now < limit
                            Application.DoEvents()
                        Loop
                        Assert.Equal(corner, frm.Location)
                        Do While frm.Visible AndAlso Now < limit
                            Application.DoEvents()
                        Loop
                        Assert.False(frm.Visible)
                        Assert.True(frm.IsDisposed)
                    End Sub)
    End Sub

    <Fact>
    Public Sub ClickCloses()
        OnOwnThread(Sub()
                        Dim frm As New showIndication.frmIncomingSMSIndication()
                        frm.Show()
                        frm.lblClose.GetType().GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm.lblClose, {EventArgs.Empty})
                        Assert.True(frm.IsDisposed)
                    End Sub)
    End Sub

    ' The popup is a program of its own: its form runs on a new thread that has its message queue before the form
    ' starts its timers, as the program's main thread has (Mono starts no timer for a thread without one).
    Private Sub OnOwnThread(ByVal test As Action)
        Dim failure As Exception = Nothing
        Dim ui As New Threading.Thread(Sub()
                                           Try
                                               Application.DoEvents()
                                               test()
                                           Catch ex As Exception
                                               failure = ex
                                           End Try
                                       End Sub)
        ui.SetApartmentState(Threading.ApartmentState.STA)
        ui.Start()
        ui.Join()
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub
End Class
