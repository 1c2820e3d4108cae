' Stands in for the GSM PDU library (GSM.CSMSProtocol): builds SMS-SUBMIT PDUs, reads SMS-DELIVER and stored SMS-SUBMIT PDUs.
Namespace GSM
    Public Class CSMSProtocol
        Public Octet1 As Byte
        Public Octet12 As Byte
        Public TPUserData As String = ""
        Public MO As String = ""
        Public SMSDateTime As String = ""
        Private m_MT As String = ""
        Private m_SMSC As String = ""
        ' GSM 03.38 default alphabet (index = septet) and the characters of its escape (27) table with their codes
        Private Shared ReadOnly m_Gsm7 As String = "@£$¥èéùìòÇ" & vbLf & "Øø" & vbCr & "ÅåΔ_ΦΓΛΩΠΨΣΘΞ" & ChrW(27) & "ÆæßÉ !""#¤%&'()*+,-./0123456789:;<=>?¡ABCDEFGHIJKLMNOPQRSTUVWXYZÄÖÑÜ§¿abcdefghijklmnopqrstuvwxyzäöñüà"
        Private Shared ReadOnly m_Gsm7Ext As String = "^{}\[~]|€"
        Private Shared ReadOnly m_Gsm7ExtCode() As Byte = {&H14, &H28, &H29, &H2F, &H3C, &H3D, &H3E, &H40, &H65}

        Public Sub SetMT(ByVal number As String)
            m_MT = number
        End Sub

        Public Sub SetSMSC(ByVal number As String)
            m_SMSC = number
        End Sub

        Public Sub SetTPUserData(ByVal data As String)
            TPUserData = data
        End Sub

        ' TPUserData is text: packed as GSM 7-bit septets, UDL counts septets
        Public Function Get7BitSMSMessage() As String
            Dim s As New System.Collections.Generic.List(Of Byte)
            Dim i As Integer
            For Each c As Char In TPUserData
                i = m_Gsm7.IndexOf(c)
                If i >= 0 And i <> 27 Then
                    s.Add(i)
                ElseIf m_Gsm7Ext.IndexOf(c) >= 0 Then
                    s.Add(27)
                    s.Add(m_Gsm7ExtCode(m_Gsm7Ext.IndexOf(c)))
                Else
                    s.Add(63)
                End If
            Next
            Dim b((s.Count * 7 + 7) \ 8 - 1) As Byte
            For i = 0 To s.Count - 1
                b(i * 7 \ 8) = b(i * 7 \ 8) Or ((CInt(s(i)) << (i * 7 Mod 8)) And &HFF)
                If i * 7 Mod 8 > 1 Then b(i * 7 \ 8 + 1) = CInt(s(i)) >> (8 - i * 7 Mod 8)
            Next
            Return Header() & s.Count.ToString("X2") & ToHex(b, 0, b.Length)
        End Function

        ' TPUserData is hex (8-bit data with its UDH when Octet1 has &H40, or UCS2): sent as is, UDL counts octets
        Public Function Get8BitSMSMessage() As String
            Return Header() & (TPUserData.Length \ 2).ToString("X2") & TPUserData.ToUpper
        End Function

        Public Sub importIncomingSMS(ByVal pdu As String)
            Decode(pdu, True)
        End Sub

        Public Sub importSMSSent(ByVal pdu As String)
            Decode(pdu, False)
        End Sub

        ' SMSC field, first octet, TP-MR 00, DA, PID 00, DCS, relative VP when Octet1 asks for it
        Private Function Header() As String
            Dim s As String = "00"
            If m_SMSC <> "" Then s = (Address(m_SMSC).Length \ 2).ToString("X2") & Address(m_SMSC)
            s &= Octet1.ToString("X2") & "00" & m_MT.TrimStart("+"c).Length.ToString("X2") & Address(m_MT) & "00" & Octet12.ToString("X2")
            If (Octet1 And &H18) = &H10 Then s &= "AA"
            Return s
        End Function

        ' "+" gives type 91 (international), otherwise 81; digits as swapped semi-octets, F-padded
        Private Shared Function Address(ByVal number As String) As String
            Dim s As String = "81"
            If number.StartsWith("+") Then s = "91"
            number = number.TrimStart("+"c)
            If number.Length Mod 2 = 1 Then number &= "F"
            For i As Integer = 0 To number.Length - 1 Step 2
                s &= number(i + 1) & number(i)
            Next
            Return s
        End Function

        Private Sub Decode(ByVal pdu As String, ByVal deliver As Boolean)
            Dim b(pdu.Trim.Length \ 2 - 1) As Byte
            For i As Integer = 0 To b.Length - 1
                b(i) = Convert.ToByte(pdu.Trim.Substring(i * 2, 2), 16)
            Next
            Dim p As Integer = b(0) + 1
            Octet1 = b(p)
            p += 1
            If Not deliver Then p += 1
            MO = ReadAddress(b, p)
            Octet12 = b(p + 1)
            p += 2
            SMSDateTime = ""
            If deliver Then
                SMSDateTime = ToHex(b, p, 7)
                p += 7
            ElseIf (Octet1 And &H18) = &H10 Then
                p += 1
            ElseIf (Octet1 And &H18) <> 0 Then
                p += 7
            End If
            Dim udl As Integer = b(p)
            Dim hdr As Integer = 0
            p += 1
            If (Octet1 And &H40) <> 0 Then hdr = b(p) + 1
            Select Case Alphabet(Octet12)
                Case 0
                    TPUserData = Septets(b, p, udl, (hdr * 8 + 6) \ 7)
                Case 2
                    TPUserData = ToHex(b, p + hdr, udl - hdr)
                Case Else
                    TPUserData = ToHex(b, p, udl)
            End Select
        End Sub

        ' 0 = 7-bit, 1 = 8-bit, 2 = UCS2 (DCS coding groups 00xx/01xx, 1110, 1111)
        Private Shared Function Alphabet(ByVal dcs As Byte) As Integer
            If (dcs And &HF0) = &HF0 Then Return (dcs >> 2) And 1
            If (dcs And &HF0) = &HE0 Then Return 2
            If (dcs And &H80) = 0 Then Return (dcs >> 2) And 3
            Return 0
        End Function

        ' Address field at p (digit count, type, semi-octets); p moves past it. Type 91 gives a leading "+".
        Private Shared Function ReadAddress(ByVal b() As Byte, ByRef p As Integer) As String
            Dim n As Integer = b(p)
            Dim toa As Integer = b(p + 1)
            Dim s As String = ""
            If (toa And &H70) = &H50 Then
                s = Septets(b, p + 2, n * 4 \ 7, 0)
            Else
                For i As Integer = 0 To n - 1
                    s &= "0123456789*#abc"((b(p + 2 + i \ 2) >> (4 * (i Mod 2))) And 15)
                Next
                If (toa And &H70) = &H10 Then s = "+" & s
            End If
            p += 2 + (n + 1) \ 2
            Return s
        End Function

        ' count packed septets from b(p), text from septet skip on (skip covers a UDH and its fill bits)
        Private Shared Function Septets(ByVal b() As Byte, ByVal p As Integer, ByVal count As Integer, ByVal skip As Integer) As String
            Dim s As String = ""
            Dim v As Integer
            Dim esc As Boolean
            For i As Integer = 0 To count - 1
                v = b(p + i * 7 \ 8) >> (i * 7 Mod 8)
                If i * 7 Mod 8 > 1 Then v = v Or (CInt(b(p + i * 7 \ 8 + 1)) << (8 - i * 7 Mod 8))
                v = v And &H7F
                If i < skip Then
                ElseIf esc Then
                    If Array.IndexOf(m_Gsm7ExtCode, CByte(v)) >= 0 Then s &= m_Gsm7Ext(Array.IndexOf(m_Gsm7ExtCode, CByte(v)))
                    esc = False
                ElseIf v = 27 Then
                    esc = True
                Else
                    s &= m_Gsm7(v)
                End If
            Next
            Return s
        End Function

        Private Shared Function ToHex(ByVal b() As Byte, ByVal p As Integer, ByVal count As Integer) As String
            Dim s As New System.Text.StringBuilder
            For i As Integer = p To p + count - 1
                s.Append(b(i).ToString("X2"))
            Next
            Return s.ToString
        End Function
    End Class
End Namespace
