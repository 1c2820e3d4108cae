' Drives a GSM phone over a serial port with AT commands. A 100 ms Windows Forms timer drains
' bytes into m_ReceivedData and sets the OK, ERROR and prompt flags. sendATCommand clears that
' state, writes the command, and waits with Sleep and DoEvents so the timer can fire on the same
' thread; it then copies the buffer to m_ReceivedDataFinal, which the phone-book parsers read.
' Between commands m_IsAppSendingCmd is False, so each tick discards what arrived and raises
' IncomingSMS when it saw a new-message indication. OpenPort must succeed before any command is
' sent, and ClosePort or Dispose stops the polling.
Option Compare Text
Option Explicit On

Imports System.Threading
Imports Microsoft.VisualBasic

Public Class clsNokia7110
    Implements IDisposable

    ''' <summary>
    ''' ReceivedData is raised as an empty string, so a handler gets only the device and simCardNo
    ''' and must fetch the message itself.
    ''' </summary>
    Event IncomingSMS(ByVal gsmDevice As clsNokia7110, ByVal ReceivedData As String, ByVal ReceiverNo As String)

    Dim m_IsResponseReceived As Boolean
    Dim m_IsOKReceived As Boolean
    Dim m_IsERRORReceived As Boolean
    Dim m_IsGTReceived As Boolean

    ''' <summary>
    ''' True while sendATCommand owns the buffer; it stops the tick from discarding data that
    ''' belongs to a command reply.
    ''' </summary>
    Dim m_IsAppSendingCmd As Boolean

    ''' <summary>
    ''' Snapshot of the buffer taken when the last waiting command finished; getReceivedData and the
    ''' phone-book methods parse this copy.
    ''' </summary>
    Dim m_ReceivedDataFinal As String
    Dim WithEvents m_tmRead As New System.Windows.Forms.Timer
    Dim m_ReceivedData As String

    Dim m_ErrMessage As String

    ''' <summary>
    ''' One shared instance that getPhoneBookEntry refills and returns on every call, so a caller
    ''' holding an earlier result sees it overwritten.
    ''' </summary>
    Private m_PhoneBookEntry As New clsPhoneBookEntry

    Dim m_Rs232 As New Rs232
    Public telcoPrefix, simCardNo As String
    Public SMSC As String
    Public InitString As String
    Public Maximum7BitMsgLength As Integer
    Public ConnectionType As tableCOMPort.enum_ConnectionType
    Public smsEngine As AxMFB181.AxMFB181Control

    Dim Read_Thread As Thread

    Enum enum_ResponseCode
        ALL
        OK
        [ERROR]
        GT
    End Enum
    Enum enum_EndChr
        None
        CR
        CTRL_Z
    End Enum
    Enum enum_GSMStatus
        ERR_OK
        ERR_ERROR
        ERR_UNKNOWN
    End Enum
    Sub New()
        m_tmRead.Enabled = False
        m_tmRead.Interval = 100
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        m_tmRead.Enabled = False
        m_tmRead.Dispose()
        If m_Rs232.IsOpen Then
            m_Rs232.Close()
            m_Rs232 = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Reads one byte per call until Read returns -1. Each check looks only at the tail of the
    ''' buffer: "OK" must end it as a whole line followed by CR LF, "ERROR" within the last 12, and
    ''' the "&gt;" text prompt within the last 3.
    ''' </summary>
    Private Sub m_tmRead_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_tmRead.Tick
        Try
            While m_Rs232.Read(1) <> -1
                m_ReceivedData = m_ReceivedData + Chr(m_Rs232.InputStream(0))
                If m_ReceivedData.Length >= 4 Then
                    If m_ReceivedData.EndsWith(vbLf & "OK" & vbCrLf, StringComparison.Ordinal) OrElse String.Equals(m_ReceivedData, "OK" & vbCrLf, StringComparison.Ordinal) Then
                        m_IsResponseReceived = True
                        m_IsOKReceived = True
                    End If
                End If
                If m_ReceivedData.Length >= 12 Then
                    If InStr(m_ReceivedData.Substring(m_ReceivedData.Length - 12), "ERROR", CompareMethod.Text) > 0 Then
                        m_IsResponseReceived = True
                        m_IsERRORReceived = True
                    End If
                End If
                If m_ReceivedData.Length >= 3 Then
                    If InStr(m_ReceivedData.Substring(m_ReceivedData.Length - 3), ">", CompareMethod.Text) > 0 Then
                        m_IsResponseReceived = True
                        m_IsGTReceived = True
                    End If
                End If
            End While
        Catch ex As Exception

        Finally
            ' This runs after every tick, so unsolicited data is cleared each time; "+cmt:" is
            ' matched without regard to case.
            If Not m_IsAppSendingCmd And m_ReceivedData <> "" Then
                Dim lnTmp As Integer

                lnTmp = InStr(m_ReceivedData, "+cmt:", CompareMethod.Text)
                m_ReceivedData = ""
                If lnTmp > 0 Then
                    RaiseEvent IncomingSMS(Me, "", Me.simCardNo)
                End If
            End If
        End Try
    End Sub

    Public Function OpenPort(ByVal ComPort As Integer, Optional ByVal BaudRate As Integer = 19200, _
    Optional ByVal DataBit As Integer = 8, Optional ByVal Parity As Rs232.DataParity = Rs232.DataParity.Parity_None, _
    Optional ByVal StopBit As Rs232.DataStopBit = Rs232.DataStopBit.StopBit_1, _
    Optional ByVal BufferSize As Integer = 4096) As Boolean
        Try
            m_Rs232.Open(ComPort, BaudRate, DataBit, Parity, StopBit, BufferSize)
            Thread.Sleep(200)
            ' Polling starts only after the port is open and a 200 ms pause has passed.
            m_tmRead.Enabled = True

            Return True
        Catch ex As Exception
            m_ErrMessage = ex.Message
            Return False
        End Try
    End Function
    Public Function ClosePort() As Boolean
        Try
            m_tmRead.Enabled = False
            m_Rs232.Close()
            Return True
        Catch ex As Exception
            m_ErrMessage = ex.Message
            Return False
        End Try
    End Function

    Public Function sendATCommand(ByVal ATCommand As String, Optional ByVal WaitShort As Boolean = False, _
    Optional ByVal EndChr As enum_EndChr = enum_EndChr.CR, Optional ByVal ResponseCode As enum_ResponseCode = enum_ResponseCode.ALL) As Boolean

        Try
            ' All flags and the buffer are reset before writing, so a flag seen afterwards comes
            ' only from this command's reply.
            m_ReceivedData = ""
            m_IsResponseReceived = False
            m_IsOKReceived = False
            m_IsERRORReceived = False
            m_IsGTReceived = False
            m_IsAppSendingCmd = True

            m_Rs232.Write(ATCommand)

            Select Case EndChr
                Case enum_EndChr.CR
                    m_Rs232.Write(Chr(13)) 'enter key
                Case enum_EndChr.CTRL_Z
                    m_Rs232.Write(Chr(26)) 'ctrl-z
                Case enum_EndChr.None

                    ' No terminator means no waiting and no snapshot; m_IsAppSendingCmd stays
                    ' True, so incoming text keeps collecting until a later call resets it.
                    Return True
            End Select

            ' A short wait is a fixed 500 ms that ignores the flags; otherwise the loop polls
            ' every 500 ms for at most 80 rounds, about 40 seconds.
            If WaitShort Then
                Thread.Sleep(500)
                Application.DoEvents()
            Else
                Dim lnTimeOut As Integer
                lnTimeOut = 80 '40 seconds

                Do Until m_IsResponseReceived
                    Thread.Sleep(500)
                    ' DoEvents lets the timer's Tick run on this thread; without it the flags
                    ' could never change while the loop sleeps.
                    Application.DoEvents()
                    lnTimeOut = lnTimeOut - 1
                    If lnTimeOut <= 0 Then Exit Do
                Loop
            End If
            ' A timeout still returns True, so callers check the IsOKReceived or IsERRORReceived
            ' flags to tell whether a reply arrived.
            m_ReceivedDataFinal = m_ReceivedData
            m_ReceivedData = ""
            m_IsAppSendingCmd = False
            Return True
        Catch ex As Exception
            m_ErrMessage = ex.Message
            m_IsAppSendingCmd = False
            Return False
        End Try
    End Function
    Public Function sendEOF() As Boolean
        ' The default CR terminator is also sent, so this writes Ctrl-Z followed by CR and waits
        ' for a full reply.
        Return sendATCommand(Chr(26))
    End Function

    Public Function getReceivedData() As String
        Return m_ReceivedDataFinal
    End Function
#Region "Commands"
    Public Function getPhoneBookEntry(ByVal Id As Long) As clsPhoneBookEntry
        Dim lsCmd, sTmp As String

        sTmp = "AT+CPBR="
        lsCmd = sTmp & Id

        ' sendATCommand runs first, and only then is the OK flag read; a missing OK counts as
        ' failure even when the write succeeded.
        If Not (sendATCommand(lsCmd) And m_IsOKReceived) Then
            MessageBox.Show(m_ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If
        m_PhoneBookEntry.ImportEntry(m_ReceivedDataFinal)
        Return m_PhoneBookEntry
    End Function

    ''' <summary>
    ''' Gets the value of the lowest (idxFrom) and highest (idxTo)
    ''' index of the PhoneBook.
    ''' </summary>
    ''' <returns>Returns true on success. Otherwise returns false.</returns>
    Public Function getPhoneBookRange(ByRef idxFrom As Integer, ByRef idxTo As Integer) As Boolean
        Dim lsCmd, sTmp As String
        Dim laText() As String
        Dim laRange() As String

        lsCmd = "AT+CPBR=?"

        If Not (sendATCommand(lsCmd) And m_IsOKReceived) Then
            MessageBox.Show(m_ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        ' For a reply such as "+CPBR: (1-250),40,14", only the first comma field is used: its
        ' parentheses are removed and "1-250" is split on the hyphen, giving idxFrom 1 and idxTo
        ' 250.
        sTmp = Replace(m_ReceivedDataFinal, "+CPBR:", "")
        laText = Split(sTmp, ",")

        If laText.Length <= 0 Then
            Return False
        End If

        laText(0) = Replace(laText(0), "(", "")
        laText(0) = Replace(laText(0), ")", "")

        laRange = Split(laText(0), "-")
        ' A range without exactly one hyphen, or with either side non-numeric, returns False and
        ' leaves the ByRef arguments unchanged.
        If laRange.Length <> 2 Then
            Return False
        End If
        If Not IsNumeric(laRange(0)) Then
            Return False
        End If
        If Not IsNumeric(laRange(1)) Then
            Return False
        End If
        idxFrom = CInt(laRange(0))
        idxTo = CInt(laRange(1))
        Return True
    End Function

#End Region

#Region "Properties"

    Public ReadOnly Property ErrMessage() As String
        Get
            Return m_ErrMessage
        End Get
    End Property
    Public ReadOnly Property IsOKReceived() As Boolean
        Get
            Return m_IsOKReceived
        End Get
    End Property
    Public ReadOnly Property IsERRORReceived() As Boolean
        Get
            Return m_IsERRORReceived
        End Get
    End Property
    Public ReadOnly Property IsGTReceived() As Boolean
        Get
            Return m_IsGTReceived
        End Get
    End Property
    Public ReadOnly Property IsPortOpened() As Boolean
        Get
            Return m_Rs232.IsOpen
        End Get
    End Property
#End Region

#Region "Subclasses"
    
    Public Class clsPhoneBookEntry
        Dim m_Number As String
        Dim m_Type As Integer
        Dim m_Name As String
        Dim m_Index As Integer

        Private m_IsValidEntry As Boolean = True

        Sub New()

        End Sub
        Sub New(ByVal inputString As String)
            ImportEntry(inputString)
        End Sub
        Sub ImportEntry(ByVal inputString As String)
            m_IsValidEntry = True
            Dim lnIdx As Integer
            Dim loc, lsTmp As String
            Dim lsTmp1 As String
            Dim laResult(3) As String
            Dim lnCtr As Integer

            lnCtr = 0  '0- Index, 1-Phone No, 2-type, 3-Name
            Dim laText() As String
            ' Only the first non-blank line is parsed, after its "+CPBR:" prefix is removed.
            laText = Split(inputString, vbCrLf)
            For Each lsTmp1 In laText
                If Trim(lsTmp1) <> "" Then
                    lsTmp = Replace(lsTmp1, "+CPBR:", "")
                    Exit For
                End If
            Next
            Do
                lnIdx = InStr(lsTmp, ",")
                ' After three commas the rest of the line becomes the name, so a name that
                ' contains commas stays whole: 5,"12345",129,"Home, Office" gives index 5, number
                ' 12345, type 129 and the name Home, Office.
                If lnCtr = 3 Then lnIdx = 0
                If lnIdx Then
                    loc = Mid(lsTmp, 1, lnIdx - 1)
                    laResult(lnCtr) = loc
                    lsTmp = Mid(lsTmp, lnIdx + 1)
                    lnCtr = lnCtr + 1
                Else
                    laResult(lnCtr) = lsTmp
                End If

            Loop Until lnIdx = 0

            ' A non-numeric index or type marks the entry invalid but parsing continues, and an
            ' entry with both the name and the number blank is also invalid.
            If IsNumeric(laResult(0)) Then
                m_Index = CInt(laResult(0))
            Else
                m_IsValidEntry = False
            End If

            m_Number = Replace(laResult(1), """", "")

            If IsNumeric(laResult(2)) Then
                m_Type = CInt(laResult(2))
            Else
                m_IsValidEntry = False
            End If
            m_Name = Replace(laResult(3), """", "")
            If Trim(m_Name) = "" And Trim(m_Number) = "" Then
                m_IsValidEntry = False
            End If
        End Sub
        ReadOnly Property Number() As String
            Get
                Return m_Number
            End Get
        End Property
        ReadOnly Property Type() As Integer
            Get
                Return m_Type
            End Get
        End Property
        ReadOnly Property Name() As String
            Get
                Return m_Name
            End Get
        End Property
        ReadOnly Property Index() As Integer
            Get
                Return m_Index
            End Get
        End Property

        ReadOnly Property IsValidEntry() As Boolean
            Get
                Return m_IsValidEntry
            End Get
        End Property
    End Class
#End Region

End Class
