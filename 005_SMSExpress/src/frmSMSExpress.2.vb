Option Strict On
Option Explicit On 

Imports System.Data.OleDb
Imports System.ComponentModel
Partial Public Class frmSMSExpress
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

#End Region

End Class
