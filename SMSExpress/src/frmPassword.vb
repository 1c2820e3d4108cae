''' <summary>
''' Shows the e-mail address and request number of an online activation request. It takes no
''' password and activates nothing: Close always returns Cancel.
''' </summary>
Public Class frmPassword

    Public Sub New(ByVal email As String, ByVal r As Integer)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        lblEmail.Text = email
        lblRequest.Text = CStr(r)
    End Sub
End Class
