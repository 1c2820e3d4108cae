' Lists up to 20 distinct receiver numbers from the SMS log, newest first, in a checklist. When OK
' is clicked, it appends the checked numbers to a caller-supplied text box as a comma-separated
' list. The caller must set frmMain, which supplies the database connection and image list, and
' txt before the form is used. Two numbers count as the same when they match on their last nine
' characters.
Option Explicit On 
Option Strict On

Imports System.Data.OleDb
Public Class frmRecentContact

    Public frmMain As frmSMSExpress
    Public txt As TextBox

    ''' <summary>
    ''' Returns True when any listed number contains the last nine characters of sContact, ignoring
    ''' case; for example, "+60123456789" and "0123456789" both end in "123456789", so they match.
    ''' </summary>
    Private Function IsExists(ByVal sContact As String) As Boolean
        Dim objItems As ListViewItem
        Dim sTempContact As String
        For Each objItems In Me.lstContact2.Items
            sTempContact = Microsoft.VisualBasic.Right(sContact, 9)
            'string matching
            If InStr(objItems.SubItems(1).Text, sTempContact, CompareMethod.Text) <> 0 Then
                Return True
            End If
        Next objItems
        Return False
    End Function

    Private Sub InitForm()
        ' Only newly added numbers decrement this counter, which caps the list at 20 distinct
        ' rows.
        Dim i As Integer = 20
        With Me.lstContact2
            .SmallImageList = Me.frmMain.ImageList1
        End With

        Dim tSMSLog As tableSMSLog = New tableSMSLog(Me.frmMain.dbConn)
        If tSMSLog.SelectTop("ORDER BY timestamp DESC") And tSMSLog.MoveFirst Then
            Me.lstContact2.BeginUpdate()
            Do
                If Not Me.IsExists(tSMSLog.receiverno) Then
                    Dim strItem(1) As String, objItem As ListViewItem
                    strItem(0) = getPhoneNumber(tSMSLog.receiverno, False)
                    strItem(1) = tSMSLog.receiverno
                    objItem = New ListViewItem(strItem)
                    objItem.ImageIndex = 18
                    Me.lstContact2.Items.Add(objItem)
                    i -= 1
                End If
                ' The loop ends when the log runs out of records or all 20 slots are filled.
                If Not tSMSLog.MoveNext Or i <= 0 Then
                    Exit Do
                End If
            Loop
            Me.lstContact2.EndUpdate()
        End If

        tSMSLog.Dispose()
        tSMSLog = Nothing

    End Sub
    Private Sub frmRecentContact_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.InitForm()
        Catch objException As Exception
            ' Load errors are only logged, so the form still opens with any rows that were already
            ' added.
            clsEventLogger.WriteAppErrLog(objException.Message, objException)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim objItemC As ListViewItem, sTempContact As String
        Try
            For Each objItemC In Me.lstContact2.CheckedItems
                sTempContact = Microsoft.VisualBasic.Right(objItemC.SubItems(1).Text, 9)
                ' Skips a number whose last nine characters already appear in the text box.
                If InStr(Me.txt.Text, sTempContact, CompareMethod.Text) <= 0 Then
                    If Trim(Me.txt.Text) = "" Then
                        Me.txt.Text = objItemC.SubItems(1).Text
                    Else
                        Me.txt.Text = Trim(Me.txt.Text) & "," & objItemC.SubItems(1).Text
                    End If
                End If
            Next objItemC
            ' Because Close sits inside the Try, an exception in the loop leaves the form open
            ' after the error is logged.
            Me.Close()
        Catch objException As Exception
            clsEventLogger.WriteAppErrLog(objException.Message, objException)
        End Try
    End Sub

End Class
