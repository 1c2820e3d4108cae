Option Explicit On 

Imports System
Imports System.IO
Imports System.Net

''' <summary>
''' Runs a first-start activation dialog that asks for an email address twice and, on a button
''' click, opens frmPassword with that address. frmPassword's dialog result becomes this form's own
''' result before the form closes. Two helpers make HTTP GET requests: one fetches a server address,
''' and one asks that server to send a password. Each helper reports success as a Boolean and passes
''' error text back through a ByRef string.
''' </summary>
Public Class frmOnlineActivate

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Public Const FORMTITLE As String = ""

    ''' <summary>
    ''' Called from the Load handler so the instructions are in place before the user sees the form.
    ''' </summary>
    Private Sub InitControl()
        Me.lblInfo.Text = "Hi, thank you for using our SMS Software Product." & ControlChars.CrLf & _
            "This process is to activate the application for first time startup." & ControlChars.CrLf & _
            "Please enter your registered email address and press [Get Password]" & ControlChars.CrLf & _
            "A valid password will send to your email account."
    End Sub

    Private Function IsValidInput() As Boolean
        If Me.txtEmail1.Text.ToLower.Trim <> Me.txtEmail2.Text.ToLower.Trim Then
            MessageBox.Show("Email not match.", FORMTITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        Return True
    End Function

    Private Function getRandomNumber(ByVal min As Integer, ByVal max As Integer) As Integer
        Dim o As New Random
        ' Random.Next excludes its upper bound, so the result runs from min to max - 1.
        Return o.Next(min, max)
    End Function

    Private Function getServerIp(ByRef serverIp As String, ByRef strErrMessage As String) As Boolean
        Try
            Dim strUrl As String = "http://db.vendor.example/ringdb.asp?showIp=1"
            Dim pReq As HttpWebRequest = WebRequest.Create(strUrl)
            Dim pRes As HttpWebResponse = pReq.GetResponse
            Dim pStream As Stream = pRes.GetResponseStream
            Dim pReader As New StreamReader(pStream)
            ' The whole response body becomes the address; on an exception, serverIp is left as it
            ' was.
            serverIp = pReader.ReadToEnd
            pReader.Close()
            pStream.Close()
            pRes.Close()
            getServerIp = True
        Catch ex As Exception
            strErrMessage = "Error 10001: " & ex.Message
            getServerIp = False
        End Try
    End Function

    Private Function getPassword(ByVal serverIp As String, ByVal email As String, ByRef rand As Integer, ByRef strErrMessage As String) As Boolean
        Try
            ' Returned ByRef so the caller knows which number went to the server, a value from
            ' 3333 to 8887.
            rand = getRandomNumber(3333, 8888)
            Dim url As String = "http://" & serverIp & "/wm/getPass.aspx?em=" & email & "&r=" & rand & "&item=2"
            Dim pReq As HttpWebRequest = WebRequest.Create(url)
            Dim pRes As HttpWebResponse = pReq.GetResponse
            Dim pStream As Stream = pRes.GetResponseStream
            Dim pReader As New StreamReader(pStream)
            Dim strData As String = pReader.ReadToEnd
            ' Set from the response header even when the request succeeds.
            strErrMessage = "Error 10002: " & pRes.Headers.Item("ErrMessage")
            pReader.Close()
            pStream.Close()
            pRes.Close()
            ' Success only when the body is exactly "1".
            If strData = "1" Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            strErrMessage = "Error 10003: " & ex.Message
            getPassword = False
        End Try
    End Function

    Private Sub frmActivate1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitControl()
    End Sub

    Private Sub btnGetPassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetPassword.Click
        If IsValidInput() = False Then Exit Sub

        Me.btnGetPassword.Enabled = False
        ' Lets the disabled button repaint before the modal dialog blocks the form.
        Application.DoEvents()
        With New frmPassword(Me.txtEmail1.Text, 1111)
            Me.DialogResult = .ShowDialog(Me)
            Me.Close()
        End With

        ' Reset once the dialog returns.
        Me.Status.Text = ""
        Me.btnGetPassword.Enabled = True
        Application.DoEvents()
    End Sub

End Class
