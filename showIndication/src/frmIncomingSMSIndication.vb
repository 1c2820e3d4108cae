''' <summary>
''' Shows a pop-up form that starts just past the right edge of the primary screen's working area,
''' aligned with its bottom. When Timer1 ticks, the form slides left until it is fully visible, and
''' only then is tmClose started so that it closes the form later. Clicking the form's child
''' controls closes it at once.
''' </summary>
Public Class frmIncomingSMSIndication
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Shared Sub Main()
        System.Windows.Forms.Application.Run(New frmIncomingSMSIndication())
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    Private Sub frmIncomingSMSIndication_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ctl, ctl1 As Control
        Dim Screen1 As Screen
        Dim myrect As System.Drawing.Rectangle

        Screen1 = Screen.PrimaryScreen
        myrect = Screen1.WorkingArea
        ' Setting Left to the working area's right edge puts the whole form off-screen, so the
        ' slide starts from hidden.
        Me.Left = myrect.Right
        Me.Top = myrect.Bottom - Me.Height
        For Each ctl In Me.Controls
            ' Only direct children and their own children get the close handler. Deeper nested
            ' controls and the form itself do not.
            AddHandler ctl.Click, New System.EventHandler(AddressOf my_OnClick)
            For Each ctl1 In ctl.Controls
                AddHandler ctl1.Click, New System.EventHandler(AddressOf my_OnClick)
            Next
        Next
    End Sub

    Private Sub my_OnClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim Screen1 As Screen
        Dim myrect As System.Drawing.Rectangle
        Dim ToLeft As Integer

        ' Disabling the timer first makes the slide run once and stops a new tick from re-entering
        ' while DoEvents pumps messages in the loop.
        Timer1.Enabled = False
        Application.DoEvents()

        Screen1 = Screen.PrimaryScreen
        myrect = Screen1.WorkingArea
        ToLeft = myrect.Right - Me.Width

        With Me
            Do While ToLeft < .Left
                ' The form moves 5 pixels per step and snaps to the target on the last step. For
                ' example, with a 1920 right edge and a width of 300, the target is 1620, which
                ' takes 60 steps of about 10 ms each.
                If ToLeft > .Left - 5 Then
                    .Left = ToLeft
                Else
                    .Left -= 5
                End If
                Application.DoEvents()
                System.Threading.Thread.Sleep(10)
            Loop
        End With

        tmClose.Enabled = True
    End Sub

    Private Sub tmClose_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmClose.Tick
        Me.Close()
    End Sub
End Class
