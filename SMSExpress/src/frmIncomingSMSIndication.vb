''' <summary>
''' A popup that starts just beyond the right edge of the primary screen's working area, at its
''' bottom, and is slid leftwards by Timer1 until its right edge meets that edge; tmClose is then
''' enabled to close it. Clicking any top-level control or its direct child closes it early.
''' </summary>
Public Class frmIncomingSMSIndication

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub frmIncomingSMSIndication_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Screen.PrimaryScreen.WorkingArea
            ' Setting Left to the working area's right edge keeps the form fully off screen until
            ' the slide starts.
            Me.Left = .Right
            Me.Top = .Bottom - Me.Height
        End With

        Dim ctl As Control
        Dim childctl As Control
        ' Only two levels get the handler; controls nested deeper do not close the form.
        For Each ctl In Me.Controls
            AddHandler ctl.Click, AddressOf my_OnClick
            For Each childctl In ctl.Controls
                AddHandler childctl.Click, AddressOf my_OnClick
            Next
        Next
    End Sub
    Private Sub my_OnClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            Dim S As Screen
            Dim i As Integer
            Me.Timer1.Enabled = False
            Application.DoEvents()
            S = Screen.PrimaryScreen
            With Me
                i = S.WorkingArea.Right - .Width
                Do While i < .Left
                    ' The form moves 5 pixels per step and snaps to the target on the last one,
                    ' e.g. from 1920 to a target of 1620 takes 60 steps with a 10 ms sleep each.
                    If i > .Left - 5 Then
                        .Left = i
                    Else
                        .Left -= 5
                    End If
                    Application.DoEvents()
                    System.Threading.Thread.Sleep(10)
                Loop
            End With
            ' The close countdown starts only once the slide has finished.
            tmClose.Enabled = True
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub tmClose_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmClose.Tick
        Me.Close()
    End Sub
End Class
