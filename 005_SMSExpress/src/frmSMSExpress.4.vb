Partial Public Class frmSMSExpress
    Inherits System.Windows.Forms.Form


End Class
