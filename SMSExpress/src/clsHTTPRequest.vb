''' <summary>
''' Holds one plain HTTP request as its parts: method, URL path, HTTP version, a header block and a
''' body. importMessage fills these parts from raw request text, and Message builds raw text back
''' from them, so one object can parse an incoming request or compose an outgoing one. The headers
''' live in a single string of name:value lines, each ending in CR LF, which addProperty,
''' removeProperty and getProperty edit and search. Clear resets most of the parts before reuse but
''' leaves the body as it was.
''' </summary>
Public Class clsHTTPRequest

#Region "Constant"
    Private Const NEWLINE As String = vbCr & vbLf
    Private Const FIELD_VALUE_SEP As String = ":"
    Private Const PRTY_CONTENT_LENGTH As String = "Content-Length"
#End Region

#Region "Enumeration"
    Enum enum_WebMethod
        WebGet
        WebPost
    End Enum
#End Region

#Region "Private variable"
    Private m_Method As enum_WebMethod
    Private m_URLFile As String
    Private m_HTTPVersion As String
    Private m_Fields As String
    Private m_Content As String
    Private m_ErrMessage As String
#End Region

#Region "Constructor"
    Public Sub New()
        m_Method = enum_WebMethod.WebGet
        m_HTTPVersion = "HTTP/1.0"
    End Sub
#End Region

    Public Function addProperty(ByRef strFieldName As String, ByVal strValue As String) As Boolean
        ' Removing first keeps at most one line per name, and an embedded CR LF in the value is
        ' replaced so that it cannot start a new header line.
        removeProperty(strFieldName)
        strValue = strValue.Replace(NEWLINE, "%10%13")
        m_Fields &= strFieldName & ":" & strValue & NEWLINE
        Return True
    End Function

    Public Function removeProperty(ByRef strFieldName As String) As Boolean
        Dim Row() As String
        Dim Col() As String
        Dim NewFields As String
        Dim i As Integer
        Dim ret As Boolean
        If m_Fields <> "" Then
            Row = m_Fields.Split(New String() {NEWLINE}, StringSplitOptions.RemoveEmptyEntries)
            For i = 0 To Row.Length - 1
                Col = Row(i).Split(FIELD_VALUE_SEP)
                ' This is an exact, case-sensitive match on the text before the first colon,
                ' unlike getProperty, which trims and ignores case; when every line is removed,
                ' m_Fields becomes Nothing.
                If strFieldName <> Col(0) Then
                    NewFields &= Row(i) & NEWLINE
                End If
            Next
            m_Fields = NewFields
        End If
        Return ret
    End Function

    Public Function getProperty(ByRef strFieldName As String, Optional ByVal strDefaultValue As String = "") As String
        Dim i As Integer
        Dim Rows() As String
        Dim FieldPosition As Integer       'Position of the FIELD_VALUE_SEP string in the field string
        Dim FieldName As String
        Dim FieldValue As String
        ' A Nothing header string, as after every line was removed, throws here; the default is
        ' then returned and the error text is kept in ErrMessage.
        Try
            Rows = m_Fields.Split(NEWLINE)
        Catch ex As Exception
            m_ErrMessage = ex.Message
            Return strDefaultValue
        End Try
        For i = 0 To Rows.Length - 1
            'Find the real position of the FIELD_VALUE_SEP string
            FieldPosition = InStr(Rows(i), FIELD_VALUE_SEP, CompareMethod.Text)
            If FieldPosition <> 0 Then
                FieldName = Left(Rows(i), FieldPosition - 1)
                FieldValue = Mid(Rows(i), FieldPosition + Len(FIELD_VALUE_SEP))
                If FieldName.Trim.ToLower = strFieldName.Trim.ToLower Then Return Trim(FieldValue)
            End If
        Next
        Return strDefaultValue
    End Function

    Public Sub Clear()
        Me.m_Method = enum_WebMethod.WebGet
        Me.m_URLFile = ""
        Me.m_HTTPVersion = ""
        Me.m_Fields = ""
        Me.m_ErrMessage = ""
    End Sub

    Public Function importMessage(ByRef strMessage As String) As Boolean
        Dim position As Integer
        Dim FirstLine As String
        Dim FirstLineCol() As String
        FirstLine = strMessage.Split(NEWLINE).GetValue(0)


        ' Only the leading word of the first line decides the method, without regard to case;
        ' anything other than GET or POST rejects the whole message.
        If LCase(Trim(Left(FirstLine, 3))) = "get" Then
            m_Method = enum_WebMethod.WebGet
        ElseIf LCase(Trim(Left(FirstLine, 4))) = "post" Then
            m_Method = enum_WebMethod.WebPost
        Else
            'HTTP Method Invalid
            Return False
        End If

        FirstLineCol = FirstLine.Split(" ")
        ' The URL and version are read only when the first line has at least three space-separated
        ' parts; otherwise the earlier values stay.
        If FirstLineCol.Length > 2 Then
            m_URLFile = FirstLineCol(1)
            m_HTTPVersion = FirstLineCol(2)
        End If

        ' Headers sit between the end of the first line and the first blank line; with no blank
        ' line EOHlen is -1, the difference is not positive, and m_Fields keeps its old value.
        position = strMessage.IndexOf(NEWLINE) + 2
        Dim EOHlen As Integer = strMessage.IndexOf(vbCr & vbLf & vbCr & vbLf)
        Try
            If EOHlen - position > 0 Then
                m_Fields = strMessage.Substring(position, EOHlen - position)
            End If
        Catch ex As Exception
            m_ErrMessage = ex.Message
            Return False
        End Try

        Select Case m_Method
            Case enum_WebMethod.WebPost
                m_Content = strMessage.Substring(EOHlen + 4)
                ' A body whose length differs from the Content-Length header, which counts as 0
                ' when absent, fails the import even though the method, headers and body are
                ' already stored; e.g. the body abc needs Content-Length: 3.
                If m_Content.Length <> getProperty(PRTY_CONTENT_LENGTH, "0") Then Return False
                'Content not match
            Case enum_WebMethod.WebGet
        End Select

        Return True
    End Function

#Region "Getter setter"
    Public Property Method() As enum_WebMethod
        Get
            Return m_Method
        End Get
        Set(ByVal Value As enum_WebMethod)
            m_Method = Value
        End Set
    End Property

    Public Property URLFile() As String
        Get
            Return m_URLFile
        End Get
        Set(ByVal Value As String)
            m_URLFile = Value
        End Set
    End Property

    Public Property HTTPVersion() As String
        Get
            Return m_HTTPVersion
        End Get
        Set(ByVal Value As String)
            m_HTTPVersion = Value
        End Set
    End Property

    Public Property Fields() As String
        Get
            Return m_Fields
        End Get
        Set(ByVal Value As String)
            m_Fields = Value
        End Set
    End Property

    Public Property Content() As String
        Get
            Return m_Content
        End Get
        Set(ByVal Value As String)
            m_Content = Value
        End Set
    End Property

    Public Property ErrMessage() As String
        Get
            Return m_ErrMessage
        End Get
        Set(ByVal Value As String)
            m_ErrMessage = Value
        End Set
    End Property

    Public ReadOnly Property Message() As String
        Get
            Select Case m_Method
                Case enum_WebMethod.WebGet
                    ' The CR LF added after the fields is the blank line that ends the header
                    ' block.
                    Return "GET " & m_URLFile & " " & m_HTTPVersion & NEWLINE & m_Fields & NEWLINE

                Case enum_WebMethod.WebPost
                    ' Reading Message for a POST rewrites the Content-Length header to the current
                    ' body length, so it changes Fields; Content must be set before this is read.
                    addProperty(PRTY_CONTENT_LENGTH, m_Content.Length)
                    Return "POST " & m_URLFile & " " & m_HTTPVersion & NEWLINE & m_Fields & NEWLINE & m_Content
            End Select
        End Get
    End Property
#End Region

End Class
