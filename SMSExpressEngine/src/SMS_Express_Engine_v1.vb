''' <summary>
''' Wraps the contentType table as a movable cursor over a DataSet, and queues outgoing messages
''' through a COM-visible class. tableContentType fills its DataSet with a search method or
''' SelectAll, and the Move methods then copy the row at m_dsIndex into the private fields that the
''' properties expose. Update, AddNew and Delete build SQL from those same fields and run it on the
''' connection and transaction handed in, while the KeepLog variants only append that SQL to a file.
''' SMS_Express_Engine_v1 opens its connection for each send, adds one outbox row through
''' tableGSMOutbox, then closes the connection, keeping any failure text for ErrMessage.
''' </summary>
Public Class tableContentType
    Implements IDisposable
    Implements IDBClass
    ''' <summary>
    ''' Serves both as the table name in every SQL statement and as the DataTable name inside m_ds,
    ''' so renaming it changes both at once.
    ''' </summary>
    Public strTableName As String = "contentType"

    Private m_ErrorLogFile As String
    Private m_ds As DataSet
    ''' <summary>
    ''' Zero-based cursor into the loaded rows; MoveNext can park it at Rows.Count, which is what
    ''' IsEndOfRecord tests, and dsIndex reports it one-based.
    ''' </summary>
    Private m_dsIndex As Integer = 0
    Private m_dbConn As OleDb.OleDbConnection
    ''' <summary>
    ''' Passed to the search, update, insert and delete helpers so they can join a caller's
    ''' transaction; SelectAll passes Nothing instead.
    ''' </summary>
    Private m_sqlTrn As OleDb.OleDbTransaction = Nothing
    Private m_ErrMessage As String
    Private m_timestamp As DateTime
    Private m_id As Int64
    Private m_octet1 As Integer
    Private m_octet12 As Integer
    Private m_description As String
    ''' <summary>
    ''' The connection is only stored here, never opened or closed by this class, so the caller
    ''' keeps it open for as long as queries run.
    ''' </summary>
    Sub New(ByRef dbConn As OleDb.OleDbConnection)
        m_ds = New DataSet(strTableName)
        m_dbConn = dbConn
    End Sub
    ''' <summary>
    ''' Releases only the DataSet, not the connection; after this m_ds is Nothing, so no search,
    ''' Move or count method may be called again.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        m_ds.Dispose()
        m_ds = Nothing
    End Sub

    ''' <summary>
    ''' Returns False with "0 Record found." only for an empty result at index 0; any other
    ''' out-of-range index returns False without touching ErrMessage. With 3 rows, Index 2 loads the
    ''' third row and Index 3 returns False.
    ''' </summary>
    Private Function LoadSearchedResult(ByVal Index As Integer) As Boolean
        Try 'Read in all entries of that Index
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

        Dim dr As DataRow = m_ds.Tables(strTableName).Rows(Index)

        ' Each column is read in its own Try so a null or missing value resets just that field to
        ' its default instead of abandoning the row.
        Try
            m_timestamp = dr.Item("timestamp")
        Catch ex As Exception
            m_timestamp = Nothing
        End Try

        ' On failure m_id keeps whatever it held before, i.e. the id of the previously loaded row
        ' or one set through the property.
        Try
            m_id = dr.Item("id")
        Catch ex As Exception

        End Try

        Try
            m_octet1 = dr.Item("octet1")
        Catch ex As Exception
            m_octet1 = 0
        End Try

        Try
            m_octet12 = dr.Item("octet12")
        Catch ex As Exception
            m_octet12 = 0
        End Try

        Try
            m_description = dr.Item("description")
        Catch ex As Exception
            m_description = Nothing
        End Try

        Return True

    End Function

    ''' <summary>
    ''' On an empty result this returns False and leaves the fields holding earlier values.
    ''' </summary>
    Public Function MoveFirst() As Boolean Implements IDBClass.MoveFirst
        m_dsIndex = 0
        Return LoadSearchedResult(m_dsIndex)
    End Function

    ''' <summary>
    ''' The cursor advances only when the next row loads; otherwise it is parked at Rows.Count. With
    ''' 2 rows and the cursor at 1, the call fails and m_dsIndex becomes 2, so IsEndOfRecord turns
    ''' True.
    ''' </summary>
    Public Function MoveNext() As Boolean Implements IDBClass.MoveNext
        If LoadSearchedResult(m_dsIndex + 1) Then
            m_dsIndex = m_dsIndex + 1

            Return True
        End If
        If m_ds.Tables.Contains(strTableName) Then m_dsIndex = m_ds.Tables(strTableName).Rows.Count
        Return False
    End Function

    ''' <summary>
    ''' At index 0 the load of -1 fails and the cursor stays put; from the parked position
    ''' Rows.Count it loads the last row.
    ''' </summary>
    Public Function MovePrevious() As Boolean Implements IDBClass.MovePrevious

        If LoadSearchedResult(m_dsIndex - 1) Then
            m_dsIndex = m_dsIndex - 1
            Return True
        End If

        Return False

    End Function

    ''' <summary>
    ''' The index is stored before the load is tried, so an out-of-range vRow moves the cursor there
    ''' while the fields keep the last loaded row.
    ''' </summary>
    Public Function MoveTo(ByVal vRow As Integer) As Boolean Implements IDBClass.MoveTo
        m_dsIndex = vRow
        Return LoadSearchedResult(m_dsIndex)

    End Function

    ''' <summary>
    ''' True whenever the cursor is at or beyond the row count, so an empty result reports end of
    ''' record straight away.
    ''' </summary>
    Public Function IsEndOfRecord() As Boolean Implements IDBClass.IsEndOfRecord
        If m_ds.Tables(strTableName).Rows.Count <= m_dsIndex Then
            Return True
        Else
            Return False
        End If


    End Function

    ''' <summary>
    ''' Counts rows currently held in the DataSet from the last search, not rows in the database
    ''' table.
    ''' </summary>
    Public Function getTotalRecordsFound() As Integer Implements IDBClass.getTotalRecordsFound
        Return m_ds.Tables(strTableName).Rows.Count
    End Function


    ''' <summary>
    ''' The DateTime is turned into text by an implicit conversion, so the literal follows the
    ''' current culture's date format; without matchWholeWord the text is wrapped in asterisks for a
    ''' LIKE match.
    ''' </summary>
    Public Function searchBytimestamp(ByVal timestamp As DateTime, Optional ByVal matchWholeWord As Boolean = False) As Boolean

        Dim strSql As String
        If matchWholeWord = True Then
            strSql = "SELECT * FROM [" & strTableName & "] WHERE [timestamp] = '" & Replace(timestamp, "'", "''") & "'"
        Else
            strSql = "SELECT * FROM [" & strTableName & "] WHERE [timestamp] LIKE '*" & Replace(timestamp, "'", "''") & "*'"
        End If

        ' Resetting the cursor and clearing old rows keeps results of an earlier search from
        ' mixing with new ones; Clear sits in a Try because the table does not exist before the
        ' first fill.
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try

        Return getDataSetBySQL(strSql, strTableName, m_ds, m_dbConn, m_ErrMessage, m_sqlTrn)

    End Function
    ''' <summary>
    ''' strLogic is placed verbatim between column and value, so searchByid(5, "&gt;") produces
    ''' WHERE [id] &gt; 5 and the default gives WHERE [id] = 5.
    ''' </summary>
    Public Function searchByid(ByVal id As Int64, Optional ByVal strLogic As String = "=") As Boolean

        Dim strSql As String

        strSql = "SELECT * FROM [" & strTableName & "] WHERE [id] " & strLogic & " " & id

        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()

        Catch ex As Exception

        End Try

        Return getDataSetBySQL(strSql, strTableName, m_ds, m_dbConn, m_ErrMessage, m_sqlTrn)

    End Function
    ''' <summary>
    ''' Same pattern as searchByid, comparing octet1 with the operator given in strLogic.
    ''' </summary>
    Public Function searchByoctet1(ByVal octet1 As Integer, Optional ByVal strLogic As String = "=") As Boolean

        Dim strSql As String

        strSql = "SELECT * FROM [" & strTableName & "] WHERE [octet1] " & strLogic & " " & octet1

        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()

        Catch ex As Exception

        End Try

        Return getDataSetBySQL(strSql, strTableName, m_ds, m_dbConn, m_ErrMessage, m_sqlTrn)

    End Function
    ''' <summary>
    ''' Same pattern as searchByid, comparing octet12 with the operator given in strLogic.
    ''' </summary>
    Public Function searchByoctet12(ByVal octet12 As Integer, Optional ByVal strLogic As String = "=") As Boolean

        Dim strSql As String

        strSql = "SELECT * FROM [" & strTableName & "] WHERE [octet12] " & strLogic & " " & octet12

        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()

        Catch ex As Exception

        End Try

        Return getDataSetBySQL(strSql, strTableName, m_ds, m_dbConn, m_ErrMessage, m_sqlTrn)

    End Function
    ''' <summary>
    ''' Single quotes are doubled so the value stays inside the SQL literal, for example it's
    ''' becomes it''s.
    ''' </summary>
    Public Function searchBydescription(ByVal description As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean

        Dim strSql As String
        If matchWholeWord = True Then
            strSql = "SELECT * FROM [" & strTableName & "] WHERE [description] = '" & Replace(description, "'", "''") & "'"
        Else
            strSql = "SELECT * FROM [" & strTableName & "] WHERE [description] LIKE '*" & Replace(description, "'", "''") & "*'"
        End If

        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try

        Return getDataSetBySQL(strSql, strTableName, m_ds, m_dbConn, m_ErrMessage, m_sqlTrn)

    End Function
    ''' <summary>
    ''' WhereExpression follows the table name as written, so it must carry its own WHERE or ORDER
    ''' BY keyword; an empty string loads every row.
    ''' </summary>
    Public Function SelectAll(Optional ByVal WhereExpression As String = "") As Boolean Implements IDBClass.SelectAll
        Dim strSql As String = "SELECT * FROM [" & strTableName & "] " & WhereExpression
        m_dsIndex = 0

        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try

        Return getDataSetBySQL(strSql, strTableName, m_ds, m_dbConn, m_ErrMessage, Nothing)
    End Function
    ''' <summary>
    ''' Writes every non-key field to the row whose id equals m_id, then mirrors the same values
    ''' into the cached row at the cursor so moving back to it shows them without a new search.
    ''' </summary>
    Public Function Update() As Boolean Implements IDBClass.Update
        Dim strSql As String = getUpdateStatement()

        If ExecSQL(strSql, m_dbConn, m_ErrMessage, m_sqlTrn) = True Then
            ' The range check skips the cached copy when the cursor is parked past the end or
            ' nothing has been loaded.
            If m_ds.Tables.Contains(strTableName) AndAlso m_dsIndex >= 0 AndAlso m_dsIndex < m_ds.Tables(strTableName).Rows.Count Then
                Dim drEdit As DataRow
                drEdit = m_ds.Tables(strTableName).Rows(m_dsIndex)
                drEdit.Item("timestamp") = m_timestamp
                drEdit.Item("octet1") = m_octet1
                drEdit.Item("octet12") = m_octet12
                drEdit.Item("description") = m_description
            End If
            Return True
        End If

    End Function

    ''' <summary>
    ''' Uses the path held in ErrorLogFile.
    ''' </summary>
    Public Function UpdateKeepLog() As Boolean
        Return UpdateKeepLog(m_ErrorLogFile)
    End Function

    ''' <summary>
    ''' timestamp goes in as quoted text built by implicit conversion, the two integers go in
    ''' unquoted, and only m_id selects the row.
    ''' </summary>
    Public Function getUpdateStatement() As String

        Dim strSQL As String = "UPDATE [" & strTableName & "] SET [timestamp] = '" & _
                            Replace(m_timestamp, "'", "''") & "'," _
                            & "[octet1] = " & m_octet1 & "," _
                            & "[octet12] = " & m_octet12 & "," _
                            & "[description] = '" & _
                            Replace(m_description, "'", "''") & "' WHERE [id] = " & m_id
        getUpdateStatement = strSQL
    End Function
    ''' <summary>
    ''' Appends the UPDATE text as one line, creating the file if needed; nothing is sent to the
    ''' database and the result is True once the write completes.
    ''' </summary>
    Public Function UpdateKeepLog(ByVal LogFile As String) As Boolean
        Dim sw As New IO.StreamWriter(LogFile, True)
        Dim strSql As String = getUpdateStatement()
        sw.WriteLine(strSql)
        sw.Close()
        Return True
    End Function
    ''' <summary>
    ''' The INSERT names no id or timestamp column, so both come from the table; the largest id is
    ''' then looked up under the alias MaxId with m_id handed to the helper.
    ''' </summary>
    Public Function AddNew() As Boolean Implements IDBClass.AddNew
        Dim strSql As String = getAddNewStatement()
        If ExecSQL(strSql, m_dbConn, m_ErrMessage, m_sqlTrn) = True Then
            Return getSingleValueBySQL("SELECT MAX(id) as MaxId FROM " & strTableName, strTableName, "MaxId", m_id, m_dbConn, m_ErrMessage, m_sqlTrn)
        End If
        Return False
    End Function

    ''' <summary>
    ''' Column order here must match the VALUES order: octet1, octet12, description.
    ''' </summary>
    Public Function getAddNewStatement() As String

        Dim strSql As String = "INSERT INTO [" & strTableName & "]([octet1],[octet12],[description]) VALUES(" _
        & m_octet1 & "," _
        & m_octet12 & "," _
        & "'" & Replace(m_description, "'", "''") & "'" _
        & ")"

        Return strSql
    End Function
    ''' <summary>
    ''' Uses the path held in ErrorLogFile.
    ''' </summary>
    Public Function AddNewKeepLog() As Boolean
        Return AddNewKeepLog(m_ErrorLogFile)
    End Function
    ''' <summary>
    ''' Only logs the INSERT text; no row is added and m_id is not changed.
    ''' </summary>
    Public Function AddNewKeepLog(ByVal LogFile As String) As Boolean
        Dim sw As New IO.StreamWriter(LogFile, True)
        Dim strSql As String = getAddNewStatement()
        sw.WriteLine(strSql)
        sw.Close()

        Return True
    End Function
    ''' <summary>
    ''' Removes by m_id alone; the cached row stays in the DataSet, so getTotalRecordsFound is
    ''' unchanged until the next search.
    ''' </summary>
    Public Function Delete() As Boolean Implements IDBClass.Delete
        Dim strSql As String = getDeleteStatement()
        Return ExecSQL(strSql, m_dbConn, m_ErrMessage, m_sqlTrn)
    End Function
    Public Function getDeleteStatement() As String
        Dim strSql As String = "DELETE FROM [" & strTableName & "] WHERE id = " & m_id
        Return strSql
    End Function
    Public Function DeleteKeepLog() As Boolean
        Return DeleteKeepLog(m_ErrorLogFile)
    End Function
    ''' <summary>
    ''' Only logs the DELETE text; the database row is untouched.
    ''' </summary>
    Public Function DeleteKeepLog(ByVal LogFile As String) As Boolean
        Dim sw As New IO.StreamWriter(LogFile, True)
        Dim strSql As String = getDeleteStatement()
        sw.WriteLine(strSql)
        sw.Close()
        Return True
    End Function
    Public Property ErrorLogFile() As String Implements IDBClass.ErrorLogFile
        Get
            Return m_ErrorLogFile
        End Get
        Set(ByVal Value As String)
            m_ErrorLogFile = Value
        End Set
    End Property
    ''' <summary>
    ''' A replacement DataSet must hold a table named strTableName for the Move and count methods to
    ''' work.
    ''' </summary>
    Public Property ds() As DataSet Implements IDBClass.ds
        Get
            Return m_ds
        End Get
        Set(ByVal Value As DataSet)
            m_ds = Value

        End Set
    End Property
    Public Property dbConn() As OleDb.OleDbConnection Implements IDBClass.dbConn
        Get
            Return m_dbConn
        End Get
        Set(ByVal Value As OleDb.OleDbConnection)
            m_dbConn = Value

        End Set
    End Property
    ''' <summary>
    ''' Setting this makes the search, Update, AddNew and Delete calls run inside that transaction.
    ''' </summary>
    Public Property sqlTrn() As OleDb.OleDbTransaction Implements IDBClass.SqlTrn
        Get
            Return m_sqlTrn
        End Get
        Set(ByVal Value As OleDb.OleDbTransaction)
            m_sqlTrn = Value

        End Set
    End Property
    ''' <summary>
    ''' Filled by LoadSearchedResult and by the SQL helpers when a call fails.
    ''' </summary>
    Public Property ErrMessage() As String Implements IDBClass.ErrMessage
        Get
            Return m_ErrMessage
        End Get
        Set(ByVal Value As String)
            m_ErrMessage = Value

        End Set
    End Property
    Public Property timestamp() As DateTime
        Get
            Return m_timestamp
        End Get
        Set(ByVal Value As DateTime)
            m_timestamp = Value

        End Set
    End Property
    Public Property id() As Int64
        Get
            Return m_id
        End Get
        Set(ByVal Value As Int64)
            m_id = Value

        End Set
    End Property
    Public Property octet1() As Integer
        Get
            Return m_octet1
        End Get
        Set(ByVal Value As Integer)
            m_octet1 = Value

        End Set
    End Property
    Public Property octet12() As Integer
        Get
            Return m_octet12
        End Get
        Set(ByVal Value As Integer)
            m_octet12 = Value

        End Set
    End Property
    Public Property description() As String
        Get
            Return m_description
        End Get
        Set(ByVal Value As String)
            m_description = Value

        End Set
    End Property
    ''' <summary>
    ''' One-based view of the cursor: 1 after MoveFirst, and Rows.Count + 1 when parked past the
    ''' end.
    ''' </summary>
    Public ReadOnly Property dsIndex() As Integer Implements IDBClass.dsIndex
        Get
            Return m_dsIndex + 1
        End Get
    End Property

End Class

''' <summary>
''' The three constant ids below identify the class, its interface and its events to COM clients, so
''' they must stay fixed once clients are registered.
''' </summary>
<ComClass(SMS_Express_Engine_v1.ClassId, SMS_Express_Engine_v1.InterfaceId, SMS_Express_Engine_v1.EventsId)> _
Public Class SMS_Express_Engine_v1
    ' Class ID for this class
    Public Const ClassId As String = "C7B7EBDC-C67C-44DD-B609-50420E41B993"

    ' Interface ID for events
    Public Const EventsId As String = "FB5F9749-7916-49CA-B432-BCA14D8D1EBF"

    ' Interface ID for interface
    Public Const InterfaceId As String = "5963FD3A-1CC2-4238-8F91-1003397488A4"

    Private strConn As String = ""
    ''' <summary>
    ''' One connection object shared by openDatabase, send and CloseDatabase.
    ''' </summary>
    Private m_dbConn As New OleDb.OleDbConnection

    ''' <summary>
    ''' Holds the last failure text; a later success does not clear it.
    ''' </summary>
    Private strErrMessage As String
    ''' <summary>
    ''' COM creation needs a public constructor without parameters; no connection is opened here.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Points the data source at smsExpress.dat inside the directory read from the registry, and
    ''' opens only when the connection is not already open.
    ''' </summary>
    Private Sub openDatabase()
        strConn = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                   "Password=" & Chr(34) & Chr(34) & ";" & _
                   "User ID=Admin;" & _
                   "Data Source=" & getStartupPath() & "\smsExpress.dat;" & _
                   "Mode=Share Deny None;" & _
                   "Extended Properties=" & Chr(34) & Chr(34) & ";" & _
                   "Jet OLEDB:System database=" & Chr(34) & Chr(34) & ";" & _
                   "Jet OLEDB:Registry Path=" & Chr(34) & Chr(34) & ";" & _
                   "Jet OLEDB:Database Password=" & Chr(34) & "DATABASE_PASSWORD_PLACEHOLDER" & Chr(34) & ";" & _
                   "Jet OLEDB:Engine Type=5;" & _
                   "Jet OLEDB:Database Locking Mode=1;" & _
                   "Jet OLEDB:Global Partial Bulk Ops=2;" & _
                   "Jet OLEDB:Global Bulk Transactions=1;" & _
                   "Jet OLEDB:New Database Password=" & Chr(34) & Chr(34) & ";" & _
                   "Jet OLEDB:Create System Database=False;" & _
                   "Jet OLEDB:Encrypt Database=False;" & _
                   "Jet OLEDB:Don't Copy Locale on Compact=False;" & _
                   "Jet OLEDB:Compact Without Replica Repair=False;" & _
                   "Jet OLEDB:SFP=False"
        With m_dbConn
            .ConnectionString = strConn
            If .State <> ConnectionState.Open Then
                .Open()
            End If
        End With
    End Sub
    ''' <summary>
    ''' Closes only if still open, then disposes the connection object.
    ''' </summary>
    Private Sub CloseDatabase()
        With m_dbConn
            If .State <> ConnectionState.Closed Then
                .Close()
            End If
            .Dispose()
        End With

    End Sub

    ''' <summary>
    ''' Reads StartupPath under the current user's key, giving an empty string when the value is
    ''' absent; if the key itself is missing the exception is swallowed and the function returns
    ''' Nothing.
    ''' </summary>
    Private Function getStartupPath() As String
        Try

            Dim rsKey As Microsoft.Win32.RegistryKey
            rsKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\SMS Express")
            Dim strStartupPath As String

            strStartupPath = rsKey.GetValue("StartupPath", "")
            Return strStartupPath
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Each call opens the database, adds a single outbox row marked not deleted, placed in the
    ''' Outbox folder with pending status, then disposes the table object and closes the connection
    ''' on both the success and failure paths.
    ''' </summary>
    Private Function send(ByVal UserData As String, ByVal Receiver As String, ByVal Sender As String, ByVal ContentType As tableGSMOutbox.enum_content_type) As Boolean
        Try
            openDatabase()
        Catch ex As Exception
            strErrMessage = ex.Message
            Return False
        End Try
        Dim tblGSMOutbox As New tableGSMOutbox(m_dbConn)
        With tblGSMOutbox
            .content_id = ContentType
            .deleted = tableGSMOutbox.enum_flag.No
            .folder = tableGSMOutbox.enum_Folder.Outbox
            .receiverno = Receiver
            .sender = Sender
            .Status_id = tableGSMOutbox.enum_status.Pending_Unread
            .userdata = UserData
            If .AddNew() = False Then
                strErrMessage = .ErrMessage
                .Dispose()
                tblGSMOutbox = Nothing
                CloseDatabase()
                Return False
            Else
                .Dispose()
                tblGSMOutbox = Nothing
                CloseDatabase()
                Return True
            End If
        End With
    End Function
    ''' <summary>
    ''' WithFlash picks the flash variant of the 7-bit content type.
    ''' </summary>
    Public Function sendMessage(ByVal strMessage As String, ByVal strReceiver As String, ByVal strSender As String, ByVal WithFlash As Boolean) As Boolean

        If WithFlash = True Then
            Return send(strMessage, strReceiver, strSender, tableGSMOutbox.enum_content_type._7Bit_Flash)
        Else
            Return send(strMessage, strReceiver, strSender, tableGSMOutbox.enum_content_type._7Bit)
        End If

    End Function
    ''' <summary>
    ''' WithFlash picks the flash variant of the Unicode content type.
    ''' </summary>
    Public Function SendUnicode(ByVal strMessage As String, ByVal strReceiver As String, ByVal strSender As String, ByVal WithFlash As Boolean) As Boolean

        If WithFlash = True Then
            Return send(strMessage, strReceiver, strSender, tableGSMOutbox.enum_content_type._Unicode_Flash)
        Else
            Return send(strMessage, strReceiver, strSender, tableGSMOutbox.enum_content_type._Unicode)
        End If

    End Function

    ''' <summary>
    ''' WithUDH picks the 8-bit content type that carries a user data header.
    ''' </summary>
    Public Function Send8BitsData(ByVal strMessage As String, ByVal strReceiver As String, ByVal strSender As String, ByVal WithUDH As Boolean) As Boolean

        If WithUDH = True Then
            Return send(strMessage, strReceiver, strSender, tableGSMOutbox.enum_content_type._8Bit_UDH)
        Else
            Return send(strMessage, strReceiver, strSender, tableGSMOutbox.enum_content_type._8Bit)
        End If
    End Function

    ''' <summary>
    ''' Reports the message from the most recent failed open or insert.
    ''' </summary>
    Public ReadOnly Property ErrMessage() As String
        Get
            Return strErrMessage
        End Get
    End Property

End Class
