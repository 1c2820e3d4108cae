''' <summary>
''' A Windows Forms window whose constructor only runs InitializeComponent to set up its controls.
''' </summary>
Public Class frmStartUpScreen
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
