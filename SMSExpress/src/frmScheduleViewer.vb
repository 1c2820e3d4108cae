Option Explicit On
Public Class frmScheduleViewer
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Controls exist only after InitializeComponent runs, so touch none before it.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

#End Region


End Class
