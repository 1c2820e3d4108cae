Option Compare Text
Option Strict On
Option Explicit On 

Imports System.IO
Imports System.Text
Imports System.Net.Sockets


Public Class UserConnection
    Private Const READ_BUFFER_SIZE As Integer = 255
    Private client As TcpClient
    ''' <summary>
    ''' VB array bounds are inclusive, so this holds 256 bytes, while each read asks for at most
    ''' READ_BUFFER_SIZE (255) bytes.
    ''' </summary>
    Private readBuffer(READ_BUFFER_SIZE) As Byte
    Private strName As String
    Private m_ErrMessage As String
    Private m_Buffer As New myBytes

    ''' <summary>
    ''' The first read is started here; every later read is started from StreamReceiver, which runs
    ''' on a thread-pool thread.
    ''' </summary>
    Sub New(ByRef client As TcpClient, ByVal onReceived As cmdReceivedEventHandler)
        Me.client = client
        ' Joined before the first read, so a request that arrives at once is not answered unhandled.
        AddHandler cmdReceived, onReceived

        ' Start an asynchronous read invoking StreamReceiver to avoid lengthy operation on main thread.
        client.GetStream.BeginRead(readBuffer, 0, READ_BUFFER_SIZE, AddressOf Me.StreamReceiver, Nothing)
    End Sub


    ' Public variable..
    Public ReadOnly Property ErrMessage() As String
        Get
            Return m_ErrMessage
        End Get
    End Property

    Public Property Name() As String
        Get
            Return strName
        End Get
        Set(ByVal Value As String)
            strName = Value
        End Set
    End Property

    ' Public Methods..
    Public Sub Close()
        client.Close()
    End Sub

    Public Function SendData(ByVal Data As String) As Boolean
        Try
            ' The lock on the stream is the same one StreamReceiver takes around EndRead,
            ' BeginRead and Close, so a reply is never written while the stream is being re-armed
            ' or closed.
            SyncLock client.GetStream
                Dim sw As New StreamWriter(client.GetStream)
                sw.Write(Data)
                sw.Flush()
                Application.DoEvents()
            End SyncLock

            Return True
        Catch ex As Exception
            m_ErrMessage = ex.Message
            Return False
        End Try
    End Function

    ' The StreamReceiver:
    '  Executes on a ThreadPool thread.  Reads data from the stream until
    '  a complete message is available.  The data is placed into the buffer for    
    '  the UserConnection, other owners of the UserConnection's buffer are notified
    '  via the "cmdReceived" event.
    Private Sub StreamReceiver(ByVal ar As IAsyncResult)
        Try
            Dim iRx As Integer
            SyncLock client.GetStream
                iRx = client.GetStream.EndRead(ar)
            End SyncLock

            If iRx > 0 Then

                ' Note: since we've finished an async read, we need to start another one unless
                ' the message is complete.  Either way, you need to start a new async read here
                ' or you need to do it after a Send.

                ' Put the data we've just read into the UserConnection's buffer i.e. move it
                ' from a temporary buffer into a buffer of exact size.
                SyncLock m_Buffer
                    ' Only the iRx bytes received are appended; the rest of readBuffer is left
                    ' over from earlier reads.
                    m_Buffer.add(readBuffer, iRx)
                End SyncLock

                ' Check for the end of a (driver defined) message.
                ' Messages are delimited by two CRLF pairs. 

                Dim endReached As Boolean = False
                Dim strData As String

                ' The whole accumulated buffer is searched, not only this read, so a CRLF CRLF
                ' pair split across two reads is still found.
                strData = Encoding.ASCII.GetString(m_Buffer.getBytes)
                If InStr(strData, vbCrLf & vbCrLf) > 0 Then
                    endReached = True
                End If

                If endReached Then

                    Dim IsSuccess As Boolean
                    Dim strErrMessage As String

                    IsSuccess = True
                    strErrMessage = ""
                    ' Handlers may set IsSuccess to False and fill strErrMessage through ByRef.
                    ' With no handler attached, the client gets status 1.
                    RaiseEvent cmdReceived(Me, m_Buffer.getBytes, IsSuccess, strErrMessage)
                    Dim response As New clsHTTPResponse

                    If IsSuccess Then
                        response.addProperty("status", "1")
                        SendData(response.Message)
                    Else
                        response.addProperty("status", "0")
                        response.addProperty("ErrMessage", strErrMessage)
                        SendData(response.Message)
                    End If

                    ' After one reply the connection is closed and no new read is started, so each
                    ' connection carries a single request.
                    SyncLock client.GetStream
                        client.GetStream.Close()
                        client.Close()
                    End SyncLock

                    Application.DoEvents()
                Else
                    System.Threading.Thread.Sleep(50)
                    SyncLock client.GetStream
                        client.GetStream.BeginRead(readBuffer, 0, READ_BUFFER_SIZE, AddressOf Me.StreamReceiver, ar)
                    End SyncLock
                End If
            Else
                ' A zero-byte read means the peer has closed its side, so the connection is closed.
                SyncLock client.GetStream
                    client.GetStream.Close()
                    client.Close()
                End SyncLock
            End If

        Catch ex As Exception
            ' Oops, there was an error on the server or the client, 
            ' close the connection on the server.
            client.Close()
        End Try

    End Sub

    ' Public Events..
    Public Event cmdReceived(ByVal sender As UserConnection, ByVal Data As Byte(), ByRef IsSuccess As Boolean, ByRef strErrMessage As String)

End Class
