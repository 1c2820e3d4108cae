Imports System.Text

''' <summary>
''' Converts between strings and hex text of UTF-16 code units with the high byte first, as used for
''' Unicode messages on the modem.
''' </summary>
Public Class clsUnicodeConvert
    Function make2Digit(ByVal inputString As String) As String
        If inputString Is Nothing Then
            Return ""
        End If
        If inputString.Length = 1 Then
            Return "0" & inputString
        End If
        Return inputString
    End Function

    ' Chuyen doi xau ky tu de bieu dien gia tri hexa (VD: E3) thanh
    ' 1 byte nhi phan (VD: 11100011)
    ' VD: hexToByte(3F) --> 00111111
    Function hexToByte(ByVal strHex As String) As Byte
        If strHex Is Nothing Then
            Return 0
        End If
        strHex = strHex.ToUpper
        Dim i As Integer
        Dim value As Byte = 0
        Dim temp As Byte
        Dim sample As String = "0123456789ABCDEF"
        Dim times As Integer = 1
        For i = strHex.Length - 1 To 0 Step -1
            temp = sample.IndexOf(strHex.Chars(i))
            value = value + temp * times
            times = times * 16
        Next
        Return value
    End Function

    ' m(5) m(4) m(3) m(2) m(1) m(0)
    ' m(4) m(5) m(2) m(3) m(0) m(1) 
    ' VD: ReverseBytes(00000101 00001001) --> 00001001 00000101
    Function ReverseBytes(ByVal bytes As Byte()) As Byte()
        Dim temp As Byte
        For i As Integer = 0 To bytes.Length - 1 Step 2
            If i + 1 <= bytes.Length - 1 Then
                temp = bytes(i)
                bytes(i) = bytes(i + 1)
                bytes(i + 1) = temp
            End If
        Next
        Return bytes
    End Function

    ' Chuyen doi xau ky tu (Unicode String) thanh chuoi byte (Byte Array)
    Function UnicodeToBytes(ByVal strUnicode As String) As Byte()
        Return System.Text.Encoding.Unicode.GetBytes(strUnicode)
    End Function

    ' Chuyen doi mang byte thanh xau ky tu ma hexa, moi gia tri byte bieu dien bang 2 ky tu
    Function BytesToHexcode(ByVal bytes As Byte()) As String
        ' Odd-length input gives "", the same result as empty input.
        If bytes.Length Mod 2 <> 0 Then
            Return ""
        End If
        bytes = ReverseBytes(bytes)
        Dim value As String = ""
        For Each b As Byte In bytes
            value = value & make2Digit(Hex(b))
        Next
        Return value.ToUpper
    End Function

    ' Chuyen 1 xau ky tu (binh thuong) thanh xau ky tu mang ma hexa (moi gia
    ' tri byte ma hexa bieu dien bang 2 ky tu) dung de gui tin nhan Unicode.
    Function UnicodeToHexcode(ByVal strUnicode As String) As String
        ' Xau byte trung gian
        Dim bytes As Byte() = UnicodeToBytes(strUnicode)
        ' "AB" gives "00410042".
        Return BytesToHexcode(bytes)
    End Function

    ' Chuyen 1 chuoi byte (doc duoc tu tin nhan Unicode trong Modem) thanh
    ' xau ky tu Unicode (de doc va hien thi)
    Function BytesToUnicode(ByVal bytes As Byte()) As String
        Return System.Text.Encoding.Unicode.GetString(bytes)
    End Function

    ' Chuyen 1 xau ky tu (Cac cap ky tu bieu dien ma hexa) thanh
    ' mang byte nhi phan co cung gia tri
    ' VD: HexcodeToBytes("0608") --> [00000110 00001000]
    Function HexcodeToBytes(ByVal strHexcode As String) As Byte()
        ' Odd-length text is padded at the end, so "ABC" is read as AB C0. An empty string gives
        ' an empty array.
        If strHexcode.Length Mod 2 <> 0 Then strHexcode += "0"
        Dim index As Integer = 0
        Dim counter As Integer = strHexcode.Length / 2 - 1
        Dim bytes(counter) As Byte
        For i As Integer = 0 To strHexcode.Length - 1 Step 2
            bytes(index) = hexToByte(strHexcode.Substring(i, 2))
            index = index + 1
        Next
        Return bytes
    End Function

    ' Chuyen 1 xau ky tu Unicode de bieu dien duoi dang Hexcode thanh
    ' xau ky tu Unicode net, tra ve khi gui tin Unicode len Modem
    Function HexcodeToUnicode(ByVal strHexcode As String) As String
        ' Xau byte trung gian
        Dim bytes As Byte() = HexcodeToBytes(strHexcode)
        ' Byte can phai duoc dao truoc khi tra ve
        bytes = ReverseBytes(bytes)
        Return BytesToUnicode(bytes)
    End Function
End Class
