' Stands in for a GSM modem on a serial port (AT commands, PDU mode), as clsNokia7110 drives it. It talks on stdin/stdout;
' socat links them to a pseudo-terminal: socat PTY,link=COM1,raw,echo=0 EXEC:"mono GsmModem.exe [folder]".
' In its folder (default "Modem"): in\*.pdu are messages given to it (an SMS-DELIVER is stored as received and announced
' with +CMT:, an SMS-SUBMIT is stored as sent), sent.txt gets each PDU AT+CMGS took (one it cannot take gets +CMS ERROR: 304),
' at.log each command line.
Module GsmModem
    Private Const BookSize As Integer = 20
    Private m_Folder As String
    Private m_Out As IO.Stream
    Private m_Lock As New Object
    Private m_Echo As Boolean = True
    Private m_Busy As Boolean
    Private m_Ref As Integer
    ' message storage: index -> {status (0 received unread, 1 received read, 3 stored sent), PDU}
    Private m_Sim As New SortedDictionary(Of Integer, String())
    ' phone books "SM" and "ME": index -> {number, type, name}
    Private m_Books As New Dictionary(Of String, SortedDictionary(Of Integer, String()))
    Private m_Book As String = "SM"

    Sub Main(ByVal args() As String)
        m_Folder = If(args.Length > 0, args(0), "Modem")
        IO.Directory.CreateDirectory(IO.Path.Combine(m_Folder, "in"))
        m_Books("SM") = New SortedDictionary(Of Integer, String())
        m_Books("ME") = New SortedDictionary(Of Integer, String())
        m_Out = Console.OpenStandardOutput()
        Dim watch As New Threading.Thread(AddressOf WatchIncoming)
        watch.IsBackground = True
        watch.Start()

        Dim input As IO.Stream = Console.OpenStandardInput()
        Dim line As New Text.StringBuilder
        Dim pduLen As Integer = -1
        Dim c As Integer = input.ReadByte()
        Do While c >= 0
            SyncLock m_Lock
                If m_Echo And c <> 26 Then Send(ChrW(c))
                If c = 26 And pduLen >= 0 Then
                    Submit(line.ToString.Trim, pduLen)
                    pduLen = -1
                    line.Length = 0
                ElseIf c = 13 And pduLen < 0 Then
                    pduLen = Command(line.ToString.Trim)
                    line.Length = 0
                ElseIf c <> 10 And c <> 13 And c <> 26 Then
                    line.Append(ChrW(c))
                End If
                m_Busy = line.Length > 0 Or pduLen >= 0
            End SyncLock
            c = input.ReadByte()
        Loop
    End Sub

    ' Runs one command line; gives the PDU length that AT+CMGS announced (the '>' prompt is out), else -1
    Private Function Command(ByVal cmd As String) As Integer
        If cmd = "" Then Return -1
        IO.File.AppendAllText(IO.Path.Combine(m_Folder, "at.log"), cmd & vbLf)
        Dim up As String = cmd.ToUpper
        Dim arg As String = Mid(cmd, InStr(cmd, "=") + 1)
        Dim ok As Boolean = True
        Dim failure As String = "ERROR"
        Dim info As New List(Of String)
        If up = "AT" Then
        ElseIf up = "ATE0" Or up = "ATE1" Then
            m_Echo = up = "ATE1"
        ElseIf up.StartsWith("AT+CSCA=") Or up = "AT+CMGF=0" Then
        ElseIf up.StartsWith("AT+CMGS=") And IsNumeric(arg) Then
            Send(vbCrLf & "> ")
            Return CInt(arg)
        ElseIf up.StartsWith("AT+CMGL=") And IsNumeric(arg) Then
            For Each m As KeyValuePair(Of Integer, String()) In m_Sim
                If arg = "4" Or arg = m.Value(0) Then
                    info.Add("+CMGL: " & m.Key & "," & m.Value(0) & ",," & (m.Value(1).Length \ 2 - CInt("&H" & m.Value(1).Substring(0, 2)) - 1))
                    info.Add(m.Value(1))
                    If m.Value(0) = "0" Then m.Value(0) = "1"
                End If
            Next
        ElseIf up.StartsWith("AT+CMGD=") And IsNumeric(arg) Then
            ok = m_Sim.Remove(CInt(arg))
            failure = "+CMS ERROR: 321"
        ElseIf up.StartsWith("AT+CPBS=") Then
            ok = m_Books.ContainsKey(Fields(arg)(0).ToUpper)
            If ok Then m_Book = Fields(arg)(0).ToUpper
        ElseIf up = "AT+CPBR=?" Then
            info.Add("+CPBR: (1-" & BookSize & "),40,14")
        ElseIf up.StartsWith("AT+CPBR=") Then
            Dim f As List(Of String) = Fields(arg)
            Dim last As Integer = Val(f(f.Count - 1))
            ok = Val(f(0)) >= 1 And last <= BookSize And Val(f(0)) <= last
            For Each e As KeyValuePair(Of Integer, String()) In m_Books(m_Book)
                If ok And e.Key >= Val(f(0)) And e.Key <= last Then info.Add("+CPBR: " & e.Key & ",""" & e.Value(0) & """," & e.Value(1) & ",""" & e.Value(2) & """")
            Next
        ElseIf up.StartsWith("AT+CPBW=") Then
            ok = PhoneBookWrite(Fields(arg))
        Else
            ok = False
        End If
        If info.Count > 0 Then Send(vbCrLf & String.Join(vbCrLf, info.ToArray) & vbCrLf)
        Send(vbCrLf & If(ok, "OK", failure) & vbCrLf)
        Return -1
    End Function

    ' index (empty: the first free one), "number", type (empty: from the number), "name"; a number left empty clears the entry
    Private Function PhoneBookWrite(ByVal f As List(Of String)) As Boolean
        Dim book As SortedDictionary(Of Integer, String()) = m_Books(m_Book)
        Dim i As Integer = Val(f(0))
        If f(0).Trim = "" Then
            i = 1
            Do While book.ContainsKey(i)
                i += 1
            Loop
        End If
        If i < 1 Or i > BookSize Then Return False
        If f.Count < 2 OrElse f(1) = "" Then Return book.Remove(i) Or f(0).Trim <> ""
        Dim type As String = If(f.Count > 2 AndAlso f(2).Trim <> "", f(2).Trim, If(f(1).StartsWith("+"), "145", "129"))
        book(i) = New String() {f(1), type, If(f.Count > 3, f(3), "")}
        Return True
    End Function

    ' Comma-separated fields; double quotes group and are dropped
    Private Function Fields(ByVal s As String) As List(Of String)
        Dim f As New List(Of String)
        Dim cur As New Text.StringBuilder
        Dim quoted As Boolean
        For Each c As Char In s
            If c = """"c Then
                quoted = Not quoted
            ElseIf c = ","c And Not quoted Then
                f.Add(cur.ToString)
                cur.Length = 0
            Else
                cur.Append(c)
            End If
        Next
        f.Add(cur.ToString)
        Return f
    End Function

    Private Sub Submit(ByVal pdu As String, ByVal length As Integer)
        Dim b() As Byte = Octets(pdu)
        Dim mti As Integer
        If b IsNot Nothing AndAlso Tpdu(b, mti) = length And mti = 1 Then
            IO.File.AppendAllText(IO.Path.Combine(m_Folder, "sent.txt"), pdu.ToUpper & vbLf)
            m_Ref = (m_Ref + 1) Mod 256
            Send(vbCrLf & "+CMGS: " & m_Ref & vbCrLf & vbCrLf & "OK" & vbCrLf)
        Else
            Send(vbCrLf & "+CMS ERROR: 304" & vbCrLf)
        End If
    End Sub

    ' The octets of a hex string, or Nothing
    Private Function Octets(ByVal hex As String) As Byte()
        If hex.Length Mod 2 = 1 Or hex = "" Then Return Nothing
        Dim b(hex.Length \ 2 - 1) As Byte
        For i As Integer = 0 To b.Length - 1
            If Not Uri.IsHexDigit(hex(i * 2)) Or Not Uri.IsHexDigit(hex(i * 2 + 1)) Then Return Nothing
            b(i) = Convert.ToByte(hex.Substring(i * 2, 2), 16)
        Next
        Return b
    End Function

    ' Length of the TPDU (the octets after the SMSC field) when b holds one whole SMS-DELIVER (mti 0) or SMS-SUBMIT (mti 1)
    ' whose user data fits one SMS (140 octets); -1 otherwise
    Private Function Tpdu(ByVal b() As Byte, ByRef mti As Integer) As Integer
        Try
            Dim p As Integer = b(0) + 1
            Dim fo As Integer = b(p)
            mti = fo And 3
            If mti > 1 Then Return -1
            p += 1 + mti
            p += 2 + (b(p) + 1) \ 2
            Dim dcs As Integer = b(p + 1)
            p += 2
            If mti = 0 Or (fo And &H18) = &H8 Or (fo And &H18) = &H18 Then
                p += 7
            ElseIf (fo And &H18) = &H10 Then
                p += 1
            End If
            Dim n As Integer = b(p)
            If (dcs And &H80) = 0 And (dcs And &HC) = 0 Or (dcs And &HF4) = &HF0 Or (dcs And &HE0) = &HC0 Then n = (n * 7 + 7) \ 8
            If n > 140 Or p + 1 + n <> b.Length Then Return -1
            Return b.Length - b(0) - 1
        Catch ex As IndexOutOfRangeException
            Return -1
        End Try
    End Function

    ' Takes the messages dropped in in\ (*.pdu, hex) into storage while no command is being typed
    Private Sub WatchIncoming()
        Dim files() As String
        Do
            Threading.Thread.Sleep(500)
            files = IO.Directory.GetFiles(IO.Path.Combine(m_Folder, "in"), "*.pdu")
            Array.Sort(files)
            For Each f As String In files
                If Now.Subtract(IO.File.GetLastWriteTime(f)).TotalMilliseconds < 300 Then Exit For
                SyncLock m_Lock
                    If m_Busy Then Exit For
                    Dim pdu As String = New String(IO.File.ReadAllText(f).Where(Function(ch) Not Char.IsWhiteSpace(ch)).ToArray).ToUpper
                    IO.File.Delete(f)
                    Dim b() As Byte = Octets(pdu)
                    Dim mti, n As Integer
                    n = -1
                    If b IsNot Nothing Then n = Tpdu(b, mti)
                    If n < 0 Then
                        Console.Error.WriteLine("GsmModem: " & f & " holds no SMS-DELIVER or SMS-SUBMIT PDU")
                    Else
                        Dim i As Integer = 1
                        Do While m_Sim.ContainsKey(i)
                            i += 1
                        Loop
                        m_Sim(i) = New String() {If(mti = 0, "0", "3"), pdu}
                        If mti = 0 Then Send(vbCrLf & "+CMT: ," & n & vbCrLf & pdu & vbCrLf)
                    End If
                End SyncLock
            Next
        Loop
    End Sub

    Private Sub Send(ByVal s As String)
        Dim b() As Byte = Text.Encoding.GetEncoding(28591).GetBytes(s)
        m_Out.Write(b, 0, b.Length)
        m_Out.Flush()
    End Sub
End Module
