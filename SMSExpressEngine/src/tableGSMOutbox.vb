''' <summary>
''' Wraps one database table: search methods fill a DataSet with matching rows and reset a
''' zero-based cursor, and the Move methods copy the cursor's row into private fields exposed as
''' properties, also loading the linked content type row through LinkToContentType on the same
''' transaction. Callers must search (or call SelectAll) and then MoveFirst before reading fields,
''' because a search alone does not load any values. Update, AddNew and Delete build SQL from the
''' current field values and pass it to ExecSQL with the shared connection and the optional
''' transaction. The KeepLog variants only append the same SQL text to a file and leave the database
''' untouched.
''' </summary>
Public Class tableGSMOutbox
    Implements IDisposable
    Implements IDBClass
    ''' <summary>
    ''' Used both as the table name inside every SQL statement and as the DataTable name inside
    ''' m_ds, so changing it retargets searches, writes and cursor lookups together.
    ''' </summary>
    Public strTableName As String = "GSMOutbox"
    Public LinkToContentType As tableContentType

    ''' <summary>
    ''' Starts as Nothing; the parameterless KeepLog overloads hand it to StreamWriter, so
    ''' ErrorLogFile must be set before calling them or the writer constructor throws.
    ''' </summary>
    Private m_ErrorLogFile As String

    ''' <summary>
    ''' The DataSet starts empty; the named table appears only when a search first fills it. The
    ''' same connection is shared with the content type helper.
    ''' </summary>
    Public Sub New(ByRef dbConn As System.Data.OleDb.OleDbConnection)
        m_ds = New DataSet(strTableName)
        m_dbConn = dbConn
        LinkToContentType = New tableContentType(m_dbConn)
    End Sub

#Region "IDispose Implementation"
    ''' <summary>
    ''' Releases the DataSet and the linked helper only; the connection came from the caller and is
    ''' not closed here.
    ''' </summary>
    Public Sub Dispose() Implements System.IDisposable.Dispose
        m_ds.Dispose()
        m_ds = Nothing

        LinkToContentType.Dispose()
    End Sub
#End Region

#Region "Data Access"
    Private m_ds As DataSet
    ''' <summary>
    ''' Zero-based cursor into the cached rows; it may equal the row count (end of records after
    ''' MoveNext fails) or hold any value set by MoveTo.
    ''' </summary>
    Private m_dsIndex As Integer = 0
    Private m_dbConn As System.Data.OleDb.OleDbConnection
    Private m_ErrMessage As String
    Private m_SqlTrn As System.Data.OleDb.OleDbTransaction = Nothing
    ''' <summary>
    ''' Copies row Index into the m_ fields and returns True, or returns False without touching them
    ''' when Index is outside 0 to Count-1. With 3 rows, Index 3 or -1 gives False; an empty table
    ''' with Index 0 also sets "0 Record found.".
    ''' </summary>
    Private Function LoadSearchedResult(ByVal Index As Integer) As Boolean
        Dim objException As Exception
        ' TO CHECK WHETHER it is a VALID INDEX TO LOOKUP INTO THE RECORDSET
        Try
            ' If no search has created the table yet, Tables(strTableName) is Nothing, and the
            ' resulting exception is caught below so its message is stored.
            If m_ds.Tables(strTableName).Rows.Count <= 0 And Index = 0 Then
                m_ErrMessage = "0 Record found."
                Return False
            End If
            If m_ds.Tables(strTableName).Rows.Count <= Index Or Index < 0 Then
                Return False
            End If
        Catch ex As Exception
            m_ErrMessage = ex.Message
            Return False
        End Try

        With m_ds.Tables(strTableName).Rows(Index)
            'Load the Values into the variable
            Try
                ' Each column has its own Try so a missing column, or a DBNull going into a Date,
                ' Long or enum field, leaves that field at its previous value instead of stopping
                ' the load.
                m_timestamp = .Item("timestamp")
            Catch objException
            End Try

            Try
                m_Id = .Item("Id")
            Catch objException
            End Try

            Try
                m_msgIdx = .Item("msgIdx")
            Catch objException
            End Try

            Try
                m_content_id = .Item("content_id")
            Catch objException
            End Try

            Try
                m_receiverno = .Item("receiverno")
            Catch objException
            End Try

            Try
                m_userdata = .Item("userdata")
            Catch objException
            End Try

            Try
                m_Status_id = .Item("Status_id")
            Catch objException
            End Try

            Try
                ' ToString turns a DBNull into an empty string, so these string columns never keep
                ' a stale value because of a null.
                m_errmsg = .Item("errmsg").ToString()
            Catch objException
            End Try

            Try
                m_sender = .Item("sender").ToString()
            Catch objException
            End Try

            Try
                m_folder = .Item("folder")
            Catch objException
            End Try

            Try
                m_smsTime = .Item("smsTime").ToString()
            Catch objException
            End Try

            Try
                m_sentTime = .Item("sentTime").ToString()
            Catch objException
            End Try

            Try
                m_deleted = .Item("deleted")
            Catch objException
            End Try


            ' The helper gets the current transaction before its own query. Because And does not
            ' short-circuit, MoveFirst runs even if the search fails. A failed lookup only records
            ' its message; the row load still returns True.
            With LinkToContentType
                .sqlTrn = m_SqlTrn

                ' Link to Table ContentType
                If Not (.searchByid(m_content_id, "=") And .MoveFirst()) Then
                    m_ErrMessage = .ErrMessage
                End If
            End With
            ' END: Operation for Table ContentType
        End With

        Return True
    End Function

    ''' <summary>
    ''' Resets the cursor to 0 even when loading fails, for example on an empty result.
    ''' </summary>
    Public Function MoveFirst() As Boolean Implements IDBClass.MoveFirst
        m_dsIndex = 0
        Return LoadSearchedResult(m_dsIndex)
    End Function

    ''' <summary>
    ''' On failure the cursor is parked at the row count, so IsEndOfRecord turns True. With 3 rows
    ''' and the cursor at 2, LoadSearchedResult(3) fails and m_dsIndex becomes 3.
    ''' </summary>
    Public Function MoveNext() As Boolean Implements IDBClass.MoveNext
        If LoadSearchedResult(m_dsIndex + 1) Then
            m_dsIndex = m_dsIndex + 1
            Return True
        Else
            If m_ds.Tables.Contains(strTableName) Then m_dsIndex = m_ds.Tables(strTableName).Rows.Count
            Return False
        End If
    End Function

    Public Function MovePrevious() As Boolean Implements IDBClass.MovePrevious
        ' On failure the cursor stays where it was, so a failed step back from row 0 leaves it at
        ' 0.
        If LoadSearchedResult(m_dsIndex - 1) Then
            m_dsIndex = m_dsIndex - 1
            Return True
        Else
            Return False
        End If
    End Function

    Public Function MoveTo(ByVal vRow As Integer) As Boolean Implements IDBClass.MoveTo
        ' The index is stored even when out of range, while the fields keep the last row loaded
        ' successfully.
        m_dsIndex = vRow
        Return LoadSearchedResult(m_dsIndex)
    End Function

    ''' <summary>
    ''' True when the cursor is at or past the last row, so it is True immediately for an empty
    ''' result. A negative index from MoveTo gives False.
    ''' </summary>
    Public Function IsEndOfRecord() As Boolean Implements IDBClass.IsEndOfRecord
        If m_ds.Tables(strTableName).Rows.Count <= m_dsIndex Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function getTotalRecordsFound() As Integer Implements IDBClass.getTotalRecordsFound
        Return m_ds.Tables(strTableName).Rows.Count
    End Function

    Public Function searchBytimestamp(ByVal timestamp As Date, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord = True Then
            ' The Date is turned into text by the implicit conversion Replace needs, so the
            ' compared text follows the current culture's date format.
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [timestamp] = '" & Replace(timestamp, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [timestamp] LIKE '%" & Replace(timestamp, "'", "''") & "%'"
        End If
        ' Every search rewinds the cursor and empties the cached rows before refilling them. The
        ' Try covers the first search, when the table does not exist yet.
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch objException As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Public Function searchById(ByVal Id As Long, Optional ByVal strLogic As String = "=") As Boolean
        Dim strSQL As String
        ' strLogic goes in verbatim between column and value: searchById(5, ">") gives WHERE [Id]
        ' > 5.
        strSQL = "SELECT * FROM [" & strTableName & "] WHERE [Id] " & strLogic & " " & Id
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch objException As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Public Function searchBymsgIdx(ByVal msgIdx As Long, Optional ByVal strLogic As String = "=") As Boolean
        Dim strSQL As String
        strSQL = "SELECT * FROM [" & strTableName & "] WHERE [msgIdx] " & strLogic & " " & msgIdx
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch objException As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Public Function searchBycontent_id(ByVal content_id As enum_content_type, Optional ByVal strLogic As String = "=") As Boolean
        Dim strSQL As String
        ' The enum is concatenated as its numeric value: _Unicode gives WHERE [content_id] = 5.
        strSQL = "SELECT * FROM [" & strTableName & "] WHERE [content_id] " & strLogic & " " & content_id
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch objException As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Public Function searchByreceiverno(ByVal receiverno As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord = True Then
            ' With matchWholeWord the value must match exactly. Otherwise it is wrapped in %, so
            ' "123" matches any receiverno containing 123. Single quotes are doubled in both forms
            ' so they stay inside the literal.
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [receiverno] = '" & Replace(receiverno, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [receiverno] LIKE '%" & Replace(receiverno, "'", "''") & "%'"
        End If
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch objException As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Public Function searchByuserdata(ByVal userdata As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord = True Then
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [userdata] = '" & Replace(userdata, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [userdata] LIKE '%" & Replace(userdata, "'", "''") & "%'"
        End If
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch objException As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Public Function searchByStatus_id(ByVal Status_id As enum_status, Optional ByVal strLogic As String = "=") As Boolean
        Dim strSQL As String
        ' searchByStatus_id(enum_status.Read) gives WHERE [Status_id] = 2.
        strSQL = "SELECT * FROM [" & strTableName & "] WHERE [Status_id] " & strLogic & " " & Status_id
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch objException As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Public Function searchByerrmsg(ByVal errmsg As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord = True Then
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [errmsg] = '" & Replace(errmsg, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [errmsg] LIKE '%" & Replace(errmsg, "'", "''") & "%'"
        End If
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch objException As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Public Function searchBysender(ByVal sender As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord = True Then
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [sender] = '" & Replace(sender, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [sender] LIKE '%" & Replace(sender, "'", "''") & "%'"
        End If
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch objException As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Public Function searchByfolder(ByVal folder As enum_Folder, Optional ByVal strLogic As String = "=") As Boolean
        Dim strSQL As String
        strSQL = "SELECT * FROM [" & strTableName & "] WHERE [folder] " & strLogic & " " & folder
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch objException As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Public Function searchBysmsTime(ByVal smsTime As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord = True Then
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [smsTime] = '" & Replace(smsTime, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [smsTime] LIKE '%" & Replace(smsTime, "'", "''") & "%'"
        End If
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch objException As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Public Function searchBysentTime(ByVal sentTime As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord = True Then
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [sentTime] = '" & Replace(sentTime, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [sentTime] LIKE '%" & Replace(sentTime, "'", "''") & "%'"
        End If
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch objException As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Public Function searchBydeleted(ByVal deleted As Integer, Optional ByVal strLogic As String = "=") As Boolean
        Dim strSQL As String
        strSQL = "SELECT * FROM [" & strTableName & "] WHERE [deleted] " & strLogic & " " & deleted
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch objException As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Public Function SelectAll(Optional ByVal WhereExpression As String = "") As Boolean Implements IDBClass.SelectAll
        Dim strSQL As String
        ' WhereExpression is appended after the table name as given, so it must carry its own
        ' WHERE keyword. An empty string selects every row.
        strSQL = "SELECT * FROM [" & strTableName & "] " & WhereExpression
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch objException As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    ''' <summary>
    ''' Writes the fields to the database row keyed by Id. On success it mirrors them into the
    ''' cached row so a later MoveTo reads the new values. If ExecSQL fails, control falls off the
    ''' end and the function returns its default, False.
    ''' </summary>
    Public Function Update() As Boolean Implements IDBClass.Update
        Dim strSQL As String
        strSQL = getUpdateStatement()

        If (ExecSQL(strSQL, m_dbConn, m_ErrMessage, m_SqlTrn)) = True Then
            'update the cuttent record set
            If Not m_ds.Tables.Contains(strTableName) OrElse m_dsIndex < 0 OrElse m_dsIndex >= m_ds.Tables(strTableName).Rows.Count Then Return True
            With m_ds.Tables(strTableName).Rows(m_dsIndex)
                .Item("timestamp") = m_timestamp
                .Item("msgIdx") = m_msgIdx
                .Item("content_id") = m_content_id
                .Item("receiverno") = m_receiverno
                .Item("userdata") = m_userdata
                .Item("Status_id") = m_Status_id
                .Item("errmsg") = m_errmsg
                .Item("sender") = m_sender
                .Item("folder") = m_folder
                .Item("smsTime") = m_smsTime
                .Item("sentTime") = m_sentTime
                .Item("deleted") = m_deleted

            End With
            Return True
        End If

    End Function

    Public Function UpdateKeepLog() As Boolean
        ' Uses the ErrorLogFile property as the target file.
        Return UpdateKeepLog(m_ErrorLogFile)
    End Function
    Public Function getUpdateStatement() As String
        Dim strSQL As String
        ' Every column except Id is set, with Id as the key. Text values have their quotes
        ' doubled, enums go in as numbers, and the timestamp goes in as culture-formatted text.
        strSQL = "UPDATE [" & strTableName & "] SET [timestamp] = '" & Replace(m_timestamp, "'", "''") & "',[msgIdx] = " & m_msgIdx & ",[content_id] = " & m_content_id & ",[receiverno] = '" & Replace(m_receiverno, "'", "''") & "',[userdata] = '" & Replace(m_userdata, "'", "''") & "',[Status_id] = " & m_Status_id & ",[errmsg] = '" & Replace(m_errmsg, "'", "''") & "',[sender] = '" & Replace(m_sender, "'", "''") & "',[folder] = " & m_folder & ",[smsTime] = '" & Replace(m_smsTime, "'", "''") & "',[sentTime] = '" & Replace(m_sentTime, "'", "''") & "',[deleted] = " & m_deleted & " WHERE [Id] = " & m_Id
        Return strSQL
    End Function
    ''' <summary>
    ''' Only appends the UPDATE text to LogFile (append mode, so a missing file is created). The
    ''' database is not changed. It returns True unless the writer throws.
    ''' </summary>
    Public Function UpdateKeepLog(ByVal LogFile As String) As Boolean
        Dim strSQL As String
        Dim sw As New System.IO.StreamWriter(LogFile, True)

        strSQL = getUpdateStatement()
        sw.WriteLine(strSQL)
        sw.Close()

        Return True
    End Function

    Public Function AddNew() As Boolean Implements IDBClass.AddNew
        Dim strSQL As String
        strSQL = getAddNewStatement()
        If (ExecSQL(strSQL, m_dbConn, m_ErrMessage, m_SqlTrn)) = True Then
            'get new ID for auto-increment Field
            strSQL = "SELECT @@IDENTITY as MaxId"
            Return getSingleValueBySQL(strSQL, strTableName, "MaxId", m_Id, m_dbConn, m_ErrMessage, m_SqlTrn)
        Else
            Return False
        End If
    End Function


    Public Function getAddNewStatement() As String
        Dim strSQL As String

        ' Id is left out because the database assigns it, and timestamp is also left out. The
        ' column order here must match the VALUES order.
        strSQL = "INSERT INTO [" & strTableName & "]([msgIdx],[content_id],[receiverno],[userdata],[Status_id],[errmsg],[sender],[folder],[smsTime],[sentTime],[deleted]) VALUES(" & m_msgIdx & "," & m_content_id & ",'" & Replace(m_receiverno, "'", "''") & "','" & Replace(m_userdata, "'", "''") & "'," & m_Status_id & ",'" & Replace(m_errmsg, "'", "''") & "','" & Replace(m_sender, "'", "''") & "'," & m_folder & ",'" & Replace(m_smsTime, "'", "''") & "','" & Replace(m_sentTime, "'", "''") & "'," & m_deleted & ")"
        Return strSQL
    End Function

    Public Function AddNewKeepLog() As Boolean
        Return AddNewKeepLog(m_ErrorLogFile)
    End Function

    Public Function AddNewKeepLog(ByVal LogFile As String) As Boolean
        Dim strSQL As String
        Dim sw As New System.IO.StreamWriter(LogFile, True)

        strSQL = getAddNewStatement()
        sw.WriteLine(strSQL)
        sw.Close()

        Return True
    End Function

    ''' <summary>
    ''' Removes only the database row keyed by m_Id. The cached row stays, so getTotalRecordsFound
    ''' and the Move methods still see it until the next search.
    ''' </summary>
    Public Function Delete() As Boolean Implements IDBClass.Delete
        Dim strSQL As String
        strSQL = getDeleteStatement()
        Return ExecSQL(strSQL, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function
    Public Function getDeleteStatement() As String
        Dim strSQL As String
        strSQL = "DELETE FROM [" & strTableName & "] WHERE Id = " & m_Id
        Return strSQL
    End Function
    Public Function DeleteKeepLog() As Boolean
        Return DeleteKeepLog(m_ErrorLogFile)
    End Function

    Public Function DeleteKeepLog(ByVal LogFile As String) As Boolean
        Dim strSQL As String
        Dim sw As New System.IO.StreamWriter(LogFile, True)

        strSQL = getDeleteStatement()
        sw.WriteLine(strSQL)
        sw.Close()

        Return True
    End Function

    ''' <summary>
    ''' strTelcoPrefix is pasted into IN (...) verbatim, so the caller supplies quoted,
    ''' comma-separated four-character values such as '0012','0013', compared against the first four
    ''' characters of receiverno. It returns at most one row with Status_id 2 (Read), ordered by the
    ''' priority column. Nothing is passed instead of m_SqlTrn, so it ignores any transaction set on
    ''' this object.
    ''' </summary>
    Public Function SelectTopOne(ByVal strTelcoPrefix As String) As Boolean
        Dim strSQL As String
        strSQL = "SELECT TOP 1 * FROM [" & strTableName & "] WHERE Left(receiverno,4) IN (" & strTelcoPrefix & ") AND Status_id = 2 ORDER BY priority DESC"
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch objException As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, Nothing)
    End Function

    Public Property ErrorLogFile() As String Implements IDBClass.ErrorLogFile
        Get
            Return m_ErrorLogFile
        End Get
        Set(ByVal Value As String)
            m_ErrorLogFile = Value
        End Set
    End Property
    Public Property ds() As DataSet Implements IDBClass.ds
        Get
            Return m_ds
        End Get
        Set(ByVal Value As DataSet)
            ' Replaces the cache the cursor reads from; Dispose later disposes whatever DataSet is
            ' held here.
            m_ds = Value
        End Set
    End Property
    Public Property dbConn() As System.Data.OleDb.OleDbConnection Implements IDBClass.dbConn
        Get
            Return m_dbConn
        End Get
        Set(ByVal Value As System.Data.OleDb.OleDbConnection)
            m_dbConn = Value
        End Set
    End Property
    Public Property ErrMessage() As String Implements IDBClass.ErrMessage
        Get
            Return m_ErrMessage
        End Get
        Set(ByVal Value As String)
            m_ErrMessage = Value
        End Set
    End Property
    ''' <summary>
    ''' Passed to every search and write except SelectTopOne, and copied into LinkToContentType each
    ''' time a row loads. Set it before those calls for them to run inside the transaction.
    ''' </summary>
    Public Property SqlTrn() As System.Data.OleDb.OleDbTransaction Implements IDBClass.SqlTrn
        Get
            Return m_SqlTrn
        End Get
        Set(ByVal Value As System.Data.OleDb.OleDbTransaction)
            m_SqlTrn = Value
        End Set
    End Property
#End Region

#Region "Table Field"

    ''' <summary>
    ''' Read from each row and written by Update, but never sent by AddNew.
    ''' </summary>
    Private m_timestamp As Date
    Public Property timestamp() As Date
        Get
            Return m_timestamp
        End Get
        Set(ByVal Value As Date)
            m_timestamp = Value
        End Set

    End Property

    Private m_Id As Long
    Public Property Id() As Long
        Get
            Return m_Id
        End Get
        Set(ByVal Value As Long)
            m_Id = Value
        End Set

    End Property

    Private m_msgIdx As Long
    Public Property msgIdx() As Long
        Get
            Return m_msgIdx
        End Get
        Set(ByVal Value As Long)
            m_msgIdx = Value
        End Set

    End Property

    Private m_content_id As enum_content_type
    ''' <summary>
    ''' The numeric values are what content_id stores in the table and what searchBycontent_id puts
    ''' into SQL.
    ''' </summary>
    Public Enum enum_content_type
        _7Bit = 1
        _7Bit_Flash = 2
        _8Bit_UDH = 3
        _8Bit = 4
        _Unicode = 5
        _Unicode_Flash = 6
        _7Bit_Flash_Report = 7
        _7Bit_Report = 8
        _Unicode_Report = 9
        _Unicode_Flash_Report = 10
    End Enum

    Public Property content_id() As enum_content_type
        Get
            Return m_content_id
        End Get
        Set(ByVal Value As enum_content_type)
            m_content_id = Value
        End Set

    End Property

    Private m_receiverno As String
    Public Property receiverno() As String
        Get
            Return m_receiverno
        End Get
        Set(ByVal Value As String)
            m_receiverno = Value
        End Set

    End Property

    Private m_userdata As String
    Public Property userdata() As String
        Get
            Return m_userdata
        End Get
        Set(ByVal Value As String)
            m_userdata = Value
        End Set

    End Property

    Private m_Status_id As enum_status
    ''' <summary>
    ''' Stored as its number. SelectTopOne's hard-coded Status_id = 2 corresponds to Read.
    ''' </summary>
    Public Enum enum_status
        Unread = 1
        Read = 2
        Pending_Unread = 3
        Pending_Read = 4
        Sending_Unread = 5
        Sending_Read = 6
        Failed_Unread = 7
        Failed_Read = 8
    End Enum

    Public Property Status_id() As enum_status
        Get
            Return m_Status_id
        End Get
        Set(ByVal Value As enum_status)
            m_Status_id = Value
        End Set

    End Property

    Private m_errmsg As String
    Public Property errmsg() As String
        Get
            Return m_errmsg
        End Get
        Set(ByVal Value As String)
            m_errmsg = Value
        End Set

    End Property

    Private m_sender As String
    Public Property sender() As String
        Get
            Return m_sender
        End Get
        Set(ByVal Value As String)
            m_sender = Value
        End Set

    End Property

    Private m_folder As enum_Folder
    Public Enum enum_Folder
        Inbox = 1
        Outbox = 2
        SentItems = 3
    End Enum

    Public Property folder() As enum_Folder
        Get
            Return m_folder
        End Get
        Set(ByVal Value As enum_Folder)
            m_folder = Value
        End Set

    End Property

    ''' <summary>
    ''' Kept as text, so searchBysmsTime and searchBysentTime compare strings, unlike the Date-typed
    ''' timestamp.
    ''' </summary>
    Private m_smsTime As String
    Public Property smsTime() As String
        Get
            Return m_smsTime
        End Get
        Set(ByVal Value As String)
            m_smsTime = Value
        End Set

    End Property

    Private m_sentTime As String
    Public Property sentTime() As String
        Get
            Return m_sentTime
        End Get
        Set(ByVal Value As String)
            m_sentTime = Value
        End Set

    End Property

    Public Enum enum_flag
        No = 0
    End Enum

    Private m_deleted As Integer
    Public Property deleted() As Integer
        Get
            Return m_deleted
        End Get
        Set(ByVal Value As Integer)
            m_deleted = Value
        End Set

    End Property

#End Region

#Region "Application Functions"
    ''' <summary>
    ''' One-based view of the cursor: cursor 0 reads 1, and after MoveNext runs past 3 rows it reads
    ''' 4.
    ''' </summary>
    Public ReadOnly Property dsIndex() As Integer Implements IDBClass.dsIndex
        Get
            Return m_dsIndex + 1
        End Get
    End Property

#End Region

End Class
