' Accumulates an append-only byte buffer for building and parsing messages: each add overload
' copies the old contents into a freshly sized array and writes the new bytes after them. Numbers
' go in as zero-padded ASCII digits, strings as ASCII with an optional trailing zero, and raw
' bytes as given. The get members read back by position.
Option Explicit On 
Option Strict On

Imports System.Text

Public Class myBytes
    ''' <summary>
    ''' Holds at least one element even when empty, so the array length can exceed m_Size by one;
    ''' Length, not getBytes.Length, gives the count of bytes added.
    ''' </summary>
    Private m_Bytes() As Byte
    Private m_Size As Long

    Public Sub add(ByVal lValue As Long, ByVal iByteLength As Integer)
        ' Example: 42 with iByteLength 5 gives "00042"; a value with more digits than iByteLength
        ' is written in full, not cut.
        Dim str As String = lValue.ToString().PadLeft(iByteLength, "0"c)
        add(str)
    End Sub
    Public Sub add(ByVal str As String, Optional ByVal endWithNull As Boolean = False)
        Dim pos As Long = m_Size
        m_Size += Encoding.ASCII.GetByteCount(str)
        Dim bb() As Byte = CType(m_Bytes.Clone(), Byte())

        ReDim m_Bytes(CInt(Math.Max(m_Size, 1L) - 1))
        bb.CopyTo(m_Bytes, 0)
        Dim byteString() As Byte
        ' ASCII encoding turns characters above 127 into "?"; m_Size grows by the encoded byte
        ' count to stay in step.
        byteString = Encoding.ASCII.GetBytes(str)
        Dim i As Integer
        For i = 0 To byteString.Length - 1
            ' Writing starts at the old m_Size, so the placeholder byte of an empty buffer is
            ' overwritten by the first byte added.
            m_Bytes(CInt(pos)) = byteString(i)
            pos += 1
        Next


        If endWithNull Then addNull()
    End Sub
    Public Sub add(ByVal b As Byte)
        Dim pos As Long = m_Size
        m_Size += 1
        Dim bb() As Byte = CType(m_Bytes.Clone(), Byte())
        ReDim m_Bytes(CInt(m_Size - 1))
        bb.CopyTo(m_Bytes, 0)

        m_Bytes(CInt(pos)) = b
        pos += 1
        
    End Sub
    Public Sub add(ByVal bb() As Byte, ByVal iLength As Integer)
        If iLength = 0 Then Exit Sub
        Dim pos As Long = m_Size
        m_Size += iLength
        Dim bb_() As Byte = CType(m_Bytes.Clone(), Byte())
        ReDim m_Bytes(CInt(m_Size - 1))
        bb_.CopyTo(m_Bytes, 0)
        
        Dim i As Integer
        ' Only the first iLength bytes of bb are copied; bb must hold at least that many.
        For i = 0 To iLength - 1
            m_Bytes(CInt(pos)) = bb(i)
            pos += 1
        Next
    End Sub
    Public Sub add(ByVal bb() As Byte)
        If bb.Length = 0 Then Exit Sub
        Dim pos As Long = m_Size
        m_Size += bb.Length
        Dim bb_() As Byte = CType(m_Bytes.Clone(), Byte())

        ReDim m_Bytes(CInt(m_Size - 1))
        bb_.CopyTo(m_Bytes, 0)
        
        Dim i As Integer
        For i = 0 To bb.Length - 1
            m_Bytes(CInt(pos)) = bb(i)
            pos += 1
        Next
    End Sub
    Public Sub addNull()
        Dim b As Byte = CByte(&H0)
        add(b)
    End Sub
    Public Function getString(ByVal index As Integer, Optional ByVal EndWithNull As Boolean = True, Optional ByVal length As Integer = 0) As String
        If EndWithNull = True Then
            Dim i As Integer
            Dim i2, i3 As Integer
            For i = index To m_Bytes.Length - 1
                If m_Bytes(i) = &H0 Then
                    Exit For
                End If
            Next
            ' When a zero byte is found at i, bytes index through i are decoded, so the string
            ' keeps that zero as its last character: "AB" followed by a zero, read from index 0,
            ' gives three characters.
            Dim bb(i - index) As Byte
            i2 = 0
            For i3 = index To i
                bb(i2) = m_Bytes(i3)
                i2 += 1
            Next
            Return Encoding.ASCII.GetString(bb)
        Else
            Dim bb(length - 1) As Byte
            Dim i As Integer
            Dim i2 As Integer = 0
            For i = index To index + length - 1
                bb(i2) = m_Bytes(i)
                i2 += 1
            Next
            Return Encoding.ASCII.GetString(bb)
        End If

    End Function
    Public Function getValue(ByVal index As Integer, ByVal iByteLength As Integer) As Long
        Dim i As Integer
        ' Reads iByteLength bytes big-endian: bytes 01 02 with iByteLength 2 give 1 * 256 + 2 =
        ' 258.
        Dim value_ As Long = CInt(m_Bytes(index))
        index += 1
        For i = 1 To iByteLength - 1
            value_ *= 256
            value_ += CInt(m_Bytes(index))
            index += 1
        Next

        Return value_

    End Function
    Public Function getHexString() As String
        Dim sHex As String
        Dim bb As Byte
        For Each bb In m_Bytes
            ' Each byte becomes two uppercase hex digits, for example 10 gives "0A".
            sHex += Hex(bb).PadLeft(2, "0"c)
        Next
        Return sHex
    End Function
    Public Property getBytes() As Byte()
        Get
            Return m_Bytes
        End Get
        Set(ByVal Value() As Byte)
            ' Replacing the array does not change m_Size, so Length keeps the previous count.
            m_Bytes = Value
        End Set
    End Property
    Public ReadOnly Property Length() As Long
        Get
            Return m_Size
        End Get
    End Property
    Public Sub Clear()
        ReDim m_Bytes(0)
        m_Size = 0
    End Sub
    Public Sub New()
        ReDim m_Bytes(0)
    End Sub

End Class
