' Stands in for the Rs232 serial-port class: opens "COM" & port (here a link to a pty made by socat) non-blocking through libc,
' so Read answers -1 at once when nothing waits and Close really ends the port (a FileStream read left blocked would keep it).
Public Class Rs232
    Public Enum DataParity
        Parity_None
    End Enum
    Public Enum DataStopBit
        StopBit_1
    End Enum

    Private m_fd As Integer = -1
    Private m_InputStream() As Byte

    <System.Runtime.InteropServices.DllImport("libc", EntryPoint:="open")> Private Shared Function c_open(ByVal path As String, ByVal flags As Integer) As Integer
    End Function
    <System.Runtime.InteropServices.DllImport("libc", EntryPoint:="read")> Private Shared Function c_read(ByVal fd As Integer, ByVal buf() As Byte, ByVal count As IntPtr) As IntPtr
    End Function
    <System.Runtime.InteropServices.DllImport("libc", EntryPoint:="write")> Private Shared Function c_write(ByVal fd As Integer, ByVal buf() As Byte, ByVal count As IntPtr) As IntPtr
    End Function
    <System.Runtime.InteropServices.DllImport("libc", EntryPoint:="close")> Private Shared Function c_close(ByVal fd As Integer) As Integer
    End Function

    ' Baud rate, data bits, parity, stop bit and buffer size are accepted and ignored (a pty has none)
    Public Sub Open(ByVal port As Integer, ByVal baudRate As Integer, ByVal dataBits As Integer, ByVal parity As DataParity, ByVal stopBit As DataStopBit, ByVal bufferSize As Integer)
        m_fd = c_open("COM" & port, &H902) ' O_RDWR Or O_NOCTTY Or O_NONBLOCK
        If m_fd < 0 Then Throw New System.IO.IOException("Cannot open COM" & port)
    End Sub

    ' Up to count bytes into InputStream; -1 when nothing is waiting
    Public Function Read(ByVal count As Integer) As Integer
        Dim b(count - 1) As Byte
        Dim n As Integer = c_read(m_fd, b, New IntPtr(count)).ToInt32
        If n <= 0 Then Return -1
        ReDim Preserve b(n - 1)
        m_InputStream = b
        Return n
    End Function

    Public ReadOnly Property InputStream() As Byte()
        Get
            Return m_InputStream
        End Get
    End Property

    Public Sub Write(ByVal data As String)
        Dim b() As Byte = System.Text.Encoding.GetEncoding(28591).GetBytes(data)
        If c_write(m_fd, b, New IntPtr(b.Length)).ToInt32 <> b.Length Then Throw New System.IO.IOException("Cannot write to the port")
    End Sub

    Public ReadOnly Property IsOpen() As Boolean
        Get
            Return m_fd >= 0
        End Get
    End Property

    Public Sub Close()
        If m_fd >= 0 Then c_close(m_fd)
        m_fd = -1
    End Sub
End Class
