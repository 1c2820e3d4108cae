' Parses and builds the text of an HTTP response. importMessage splits a raw message into the
' status fields and a block of header lines kept as one CRLF-separated string in m_Fields.
' getProperty, addProperty and removeProperty then search or rewrite that string, and Message
' joins the status line, the headers and a closing blank line. Content-Length is read only during
' import, so later header edits leave ContentLength unchanged.
Imports Microsoft.VisualBasic
Public Class clsHTTPResponse

    Private Const NEWLINE As String = vbCrLf
    Private Const FIELD_VALUE_SEP As String = ":"

    Private Const PRTY_CONTENT_LENGTH As String = "Content-Length"

    ''' <summary>
    ''' These defaults give a "HTTP/1.0 200 OK" status line for a response that is built up without
    ''' importMessage.
    ''' </summary>
    Private m_HTTPVersion As String = "HTTP/1.0"
    Private m_ErrorNumber As String = "200"
    Private m_ErrorDesc As String = "OK"
    ''' <summary>
    ''' Header text without the status line; it stays Nothing until importMessage or addProperty
    ''' assigns it.
    ''' </summary>
    Private m_Fields As String
    Private m_ErrMessage As String
    Private m_ContentLength As Long

    Public Sub New()

    End Sub
    Public Sub New(ByRef strMessage As String)
        importMessage(strMessage)
    End Sub

#Region "Methods"
    Public Function importMessage(ByRef strMessage As String) As Boolean
        Dim laText() As String
        Dim lnIdx As Integer

        ' Tokens are split on single spaces and line breaks, so ErrorDesc gets only the third
        ' token: "404 Not Found" yields "Not".
        laText = strMessage.Split(New Char() {" "c, ControlChars.Cr, ControlChars.Lf})
        ' With fewer than three tokens, every field keeps its previous value and the call returns
        ' False.
        If laText.Length >= 3 Then
            m_HTTPVersion = laText(0)
            m_ErrorNumber = laText(1)
            m_ErrorDesc = laText(2)
            ' The headers end at the blank line (CRLF CRLF), or at the end of a message that has none.
            lnIdx = InStr(1, strMessage, NEWLINE & NEWLINE, CompareMethod.Text)
            ' m_Fields keeps only the header lines after the status line.
            m_Fields = If(lnIdx = 0, strMessage, strMessage.Substring(0, lnIdx - 1))
            lnIdx = m_Fields.IndexOf(NEWLINE)
            If lnIdx < 0 Then m_Fields = "" Else m_Fields = m_Fields.Substring(lnIdx + NEWLINE.Length)

            ' The returned string is converted to Long, so an absent header gives the default "0"
            ' and a ContentLength of 0.
            m_ContentLength = Me.getProperty(PRTY_CONTENT_LENGTH, "0")

            Return True
        Else
            Return False
        End If
    End Function

    Public Function getProperty(ByRef strFieldName As String, Optional ByVal strDefaultValue As String = "") As String
        Dim lnCtr, lnIdx As Integer
        Dim laText() As String
        Dim lsFieldName, lsValue As String

        ' Before any import or addProperty, m_Fields is Nothing and Split throws, so the default
        ' is returned and the exception text is kept in ErrMessage.
        Try
            laText = m_Fields.Split(New Char() {ControlChars.Cr})
        Catch ex As Exception
            m_ErrMessage = ex.Message
            Return strDefaultValue
        End Try


        ' Lines are split on CR only, so each line after the first starts with LF, which the
        ' name's Trim removes; for "A: 1\r\nContent-Length: 42\r\n" the second line gives name
        ' "Content-Length" and value "42".
        For lnCtr = 0 To laText.Length - 1
            lnIdx = InStr(laText(lnCtr), FIELD_VALUE_SEP, CompareMethod.Text)
            If lnIdx Then
                lsFieldName = Left(laText(lnCtr), lnIdx - 1)
                ' Only the first colon separates name from value, so "Host: a:80" returns "a:80".
                lsValue = Mid(laText(lnCtr), lnIdx + Len(FIELD_VALUE_SEP))
                If lsFieldName.Trim.ToLower = strFieldName.Trim.ToLower Then
                    Return Trim(lsValue)
                End If
            End If
        Next
        Return strDefaultValue
    End Function

    Public Function addProperty(ByRef strFieldName As String, ByVal strValue As String) As Boolean
        ' The old header is removed first so the name appears only once, and the new line goes to
        ' the end; removeProperty matches the name exactly, while getProperty ignores case and
        ' surrounding spaces.
        removeProperty(strFieldName)
        ' Line breaks inside the value are replaced so that the value cannot become a second
        ' header line.
        strValue = strValue.Replace(NEWLINE, "%10%13")
        m_Fields &= strFieldName & FIELD_VALUE_SEP & strValue & NEWLINE
        Return True
    End Function

    Public Function removeProperty(ByRef strFieldName As String) As Boolean
        Dim lnCtr As Integer

        If m_Fields <> "" Then
            Dim laFields() As String
            Dim laItems() As String
            Dim strTmp As String

            ' The block is rebuilt from the lines whose text before their first colon differs from
            ' the name; empty lines are dropped along the way.
            laFields = m_Fields.Split(New String() {NEWLINE}, StringSplitOptions.RemoveEmptyEntries)
            For lnCtr = 0 To laFields.Length - 1
                laItems = laFields(lnCtr).Split(New Char() {FIELD_VALUE_SEP})
                If strFieldName <> laItems(0) Then
                    strTmp &= laFields(lnCtr) & NEWLINE
                End If
            Next
            m_Fields = strTmp
        End If
    End Function

#End Region

#Region "Properties"
    Public Property HTTPVersion() As String
        Get
            Return m_HTTPVersion
        End Get
        Set(ByVal Value As String)
            m_HTTPVersion = Value
        End Set
    End Property

    Public Property ErrorNumber() As String
        Get
            Return m_ErrorNumber
        End Get
        Set(ByVal Value As String)
            m_ErrorNumber = Value
        End Set
    End Property

    Public Property ErrorDesc() As String
        Get
            Return m_ErrorDesc
        End Get
        Set(ByVal Value As String)
            m_ErrorDesc = Value
        End Set
    End Property

    Public ReadOnly Property Message() As String
        Get
            Return m_HTTPVersion & " " & m_ErrorNumber & " " & m_ErrorDesc & NEWLINE & m_Fields & NEWLINE & NEWLINE
        End Get
    End Property

    Public ReadOnly Property ErrMessage() As String
        Get
            Return m_ErrMessage
        End Get
    End Property

    Public ReadOnly Property ContentLength() As Long
        Get
            Return m_ContentLength
        End Get
    End Property

    Public ReadOnly Property Fields() As String
        Get
            Return m_Fields
        End Get
    End Property
#End Region

End Class
