' Stands in for HcConv.CNokiaSMS (smart-messaging converter): the hex payload of a business-card SMS.
Namespace HcConv
    Public Class CNokiaSMS
        ' UDH 06 05 04 23F4 0000 (16-bit ports, destination 9204 = vCard, source 0), then the card as vCard text
        Public Function businessCard(ByVal name As String, ByVal number As String, ByVal text As String) As String
            Dim card As String = "BEGIN:VCARD" & vbCrLf & "VERSION:2.1" & vbCrLf & "N:" & name & vbCrLf & "TEL:" & number & vbCrLf & "NOTE:" & text & vbCrLf & "END:VCARD" & vbCrLf
            Return "06050423F40000" & BitConverter.ToString(System.Text.Encoding.UTF8.GetBytes(card)).Replace("-", "")
        End Function
    End Class
End Namespace
