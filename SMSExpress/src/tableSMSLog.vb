Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.IO

''' <summary>
''' Wraps the smslog table around one cached DataSet. A search or Select method fills the cache, and
''' the move methods walk a cursor over its rows. Each move copies the current row into private
''' fields, which the properties expose. Update, AddNew and Delete build SQL from those fields.
''' Callers should run a search and then MoveFirst before reading or changing the properties.
''' </summary>
Public Class tableSMSLog
    Implements System.IDisposable, IDBClass
    ''' <summary>
    ''' Used as the DataSet name, the cached DataTable's name and the SQL table name, so changing it
    ''' after construction splits the DataSet name from the table the cache and the queries use.
    ''' </summary>
    Public strTableName As String = "smslog"
    Private m_ds As DataSet
    ''' <summary>
    ''' Zero-based cursor into the cached rows; dsIndex reports it one-based.
    ''' </summary>
    Private m_dsIndex As Integer = 0
    ''' <summary>
    ''' Log path used by the parameterless KeepLog overloads; it stays Nothing until ErrorLogFile is
    ''' set.
    ''' </summary>
    Private m_ErrorLogFile As String
    Private m_dbConn As OleDbConnection
    ''' <summary>
    ''' Passed with every query and statement; it stays Nothing unless SqlTrn is set.
    ''' </summary>
    Private m_SqlTrn As OleDbTransaction = Nothing
    ''' <summary>
    ''' Filled through the helpers' error argument and by LoadSearchedResult; success does not clear
    ''' it, so read it after a False result.
    ''' </summary>
    Private m_ErrMessage As String
    ''' <summary>
    ''' These fields mirror the current row's columns. LoadSearchedResult or the setters fill them,
    ''' and the statement builders read them directly.
    ''' </summary>
    Private m_timestamp As String
    Private m_Id As Long
    Private m_receiverno As String
    Private m_userdata As String
    Private m_Totalsms As Integer
    Private m_status As Integer
    Private m_day As Integer
    Private m_month As Integer
    Private m_year As Integer
    Private m_tag As String

    ''' <summary>
    ''' The connection is only stored, not opened. The DataSet starts with no table, so the cached
    ''' table exists only after the first fill.
    ''' </summary>
    Public Sub New(ByRef dbConn As OleDbConnection)
        MyBase.New()
        m_ds = New DataSet(strTableName)
        m_dbConn = dbConn
    End Sub

    ''' <summary>
    ''' Disposes only the DataSet; the connection and transaction stay with the caller. After this,
    ''' m_ds is Nothing and any search or move call throws.
    ''' </summary>
    Public Sub Dispose() Implements System.IDisposable.Dispose
        m_ds.Dispose()
        m_ds = Nothing
    End Sub

    ''' <summary>
    ''' Loads at most 50 rows and only the receiverno column. WhereExpression is appended raw after
    ''' the table name, so it must include its own keyword, e.g. "WHERE status = 0". Because the
    ''' other columns are absent, a later move sets Id, counts and dates to 0 and the other strings
    ''' to "".
    ''' </summary>
    Public Function SelectTop(Optional ByVal WhereExpression As String = "") As Boolean
        Dim strSQL As String
        strSQL = "SELECT TOP 50 receiverno FROM [" & strTableName & "] " & WhereExpression
        ' The cursor resets and old rows are cleared first. On the first call the table does not
        ' exist yet, so Clear fails and the empty Catch swallows it.
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function
    
    ''' <summary>
    ''' Same as SelectTop but with a limit of 121 rows.
    ''' </summary>
    Public Function SelectTop2(Optional ByVal WhereExpression As String = "") As Boolean
        Dim strSQL As String
        strSQL = "SELECT TOP 121 receiverno FROM [" & strTableName & "] " & WhereExpression
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    ''' <summary>
    ''' Copies row Index into the fields and returns False without touching them when the index is
    ''' unusable. With an empty table and Index 0, it sets "0 Record found." With 3 rows and Index 3
    ''' or -1, it returns False with no message. If the table was never filled, the check throws and
    ''' the exception text becomes ErrMessage.
    ''' </summary>
    Private Function LoadSearchedResult(ByVal Index As Integer) As Boolean
        Try
            If m_ds.Tables(strTableName).Rows.Count <= 0 And Index = 0 Then
                m_ErrMessage = "0 Record found."
                LoadSearchedResult = False
                Exit Function
            ElseIf m_ds.Tables(strTableName).Rows.Count <= Index Or Index < 0 Then
                LoadSearchedResult = False
                Exit Function
            End If
        Catch exp As Exception
            m_ErrMessage = exp.Message
            LoadSearchedResult = False
            Exit Function
        End Try
        ' Each column is read in its own Try, so a missing column or a DBNull value only resets
        ' that field to 0 or "" and does not abort the row.
        With m_ds.Tables(strTableName).Rows(Index)
            Try
                m_timestamp = CStr(.Item("timestamp"))
            Catch ex As Exception
                m_timestamp = ""
            End Try
            Try
                m_Id = CLng(.Item("Id"))
            Catch ex As Exception
                m_Id = 0
            End Try
            Try
                m_receiverno = CStr(.Item("receiverno"))
            Catch ex As Exception
                m_receiverno = ""
            End Try
            Try
                m_userdata = CStr(.Item("userdata"))
            Catch ex As Exception
                m_userdata = ""
            End Try
            Try
                m_Totalsms = CInt(.Item("Totalsms"))
            Catch ex As Exception
                m_Totalsms = 0
            End Try
            Try
                m_status = CInt(.Item("status"))
            Catch ex As Exception
                m_status = 0
            End Try
            Try
                m_day = CInt(.Item("day"))
            Catch ex As Exception
                m_day = 0
            End Try
            Try
                m_month = CInt(.Item("month"))
            Catch ex As Exception
                m_month = 0
            End Try
            Try
                m_year = CInt(.Item("year"))
            Catch ex As Exception
                m_year = 0
            End Try
            Try
                m_tag = CStr(.Item("tag"))
            Catch ex As Exception
                m_tag = ""
            End Try
        End With
        ' Returns True even when every column fell back to its default.
        Return True
    End Function

    ''' <summary>
    ''' Resets the cursor to the first row. On an empty result, it returns False with "0 Record
    ''' found."
    ''' </summary>
    Public Function MoveFirst() As Boolean Implements IDBClass.MoveFirst
        m_dsIndex = 0
        Return LoadSearchedResult(m_dsIndex)
    End Function

    ''' <summary>
    ''' Loads the next row before advancing, so the cursor only moves on success. On failure it
    ''' parks at Rows.Count: with 3 rows and the cursor at 2, index 3 fails, m_dsIndex becomes 3,
    ''' IsEndOfRecord turns True, and the fields keep row 2.
    ''' </summary>
    Public Function MoveNext() As Boolean Implements IDBClass.MoveNext
        If LoadSearchedResult(m_dsIndex + 1) = True Then
            m_dsIndex += 1
            Return True
        End If
        ' Parking past the last row is what lets IsEndOfRecord end a MoveNext loop.
        If m_ds.Tables.Contains(strTableName) Then m_dsIndex = m_ds.Tables(strTableName).Rows.Count
        Return False
    End Function

    ''' <summary>
    ''' At row 0 it tries index -1, which fails and leaves the cursor in place. After MoveNext has
    ''' parked at Rows.Count, it loads the last row.
    ''' </summary>
    Public Function MovePrevious() As Boolean Implements IDBClass.MovePrevious
        If LoadSearchedResult(m_dsIndex - 1) = True Then
            m_dsIndex -= 1
            Return True
        End If
        Return False
    End Function
    
    ''' <summary>
    ''' The cursor is set before loading, so it moves even on failure. With 3 rows, MoveTo(10)
    ''' leaves index 10, IsEndOfRecord turns True, and the fields still hold the previous row.
    ''' </summary>
    Public Function MoveTo(ByVal vRow As Integer) As Boolean Implements IDBClass.MoveTo
        m_dsIndex = vRow
        Return LoadSearchedResult(m_dsIndex)
    End Function

    ''' <summary>
    ''' Requires an earlier search or SelectAll; before the first fill the table lookup gives
    ''' Nothing and reading Rows throws.
    ''' </summary>
    Public Function IsEndOfRecord() As Boolean Implements IDBClass.IsEndOfRecord
        If m_ds.Tables(strTableName).Rows.Count <= m_dsIndex Then
            Return True
        End If
        Return False
    End Function
    
    ''' <summary>
    ''' Same precondition as IsEndOfRecord.
    ''' </summary>
    Public Function getTotalRecordsFound() As Integer Implements IDBClass.getTotalRecordsFound
        Return m_ds.Tables(strTableName).Rows.Count
    End Function

    ''' <summary>
    ''' With matchWholeWord, it matches the value exactly; otherwise it uses LIKE '%value%'. Single
    ''' quotes are doubled, so O'Neil stays inside the literal. Percent and underscore in the value
    ''' still act as LIKE wildcards.
    ''' </summary>
    Public Function searchBytimestamp(ByVal timestamp As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
		If matchWholeWord = True Then
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [timestamp] = '" & Replace(timestamp, "'", "''") & "'"
		Else
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [timestamp] LIKE '%" & Replace(timestamp, "'", "''") & "%'"
		End If
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    ''' <summary>
    ''' strLogic is placed between column and value, e.g. searchById(5, "&gt;=") yields "WHERE [Id]
    ''' &gt;= 5". The number is written unquoted through CStr.
    ''' </summary>
    Public Function searchById(ByVal Id As Long, Optional ByVal strLogic As String = "=") As Boolean
        Dim strSQL As String
        strSQL = "SELECT * FROM [" & strTableName & "] WHERE [Id] " & strLogic & " " & CStr(Id)
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    ''' <summary>
    ''' Exact or substring match, built the same way as searchBytimestamp.
    ''' </summary>
    Public Function searchByreceiverno(ByVal receiverno As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
		If matchWholeWord = True Then
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [receiverno] = '" & Replace(receiverno, "'", "''") & "'"
		Else
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [receiverno] LIKE '%" & Replace(receiverno, "'", "''") & "%'"
		End If
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    ''' <summary>
    ''' Exact or substring match, built the same way as searchBytimestamp.
    ''' </summary>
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
        Catch ex As Exception

        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    ''' <summary>
    ''' Numeric comparison using strLogic, as in searchById.
    ''' </summary>
    Public Function searchByTotalsms(ByVal Totalsms As Integer, Optional ByVal strLogic As String = "=") As Boolean
        Dim strSQL As String
        strSQL = "SELECT * FROM [" & strTableName & "] WHERE [Totalsms] " & strLogic & " " & CStr(Totalsms)
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    ''' <summary>
    ''' Numeric comparison using strLogic, as in searchById.
    ''' </summary>
    Public Function searchBystatus(ByVal status As Integer, Optional ByVal strLogic As String = "=") As Boolean
        Dim strSQL As String
        strSQL = "SELECT * FROM [" & strTableName & "] WHERE [status] " & strLogic & " " & CStr(status)
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    ''' <summary>
    ''' Numeric comparison, e.g. searchByday(15, "&lt;") gives "WHERE [day] &lt; 15".
    ''' </summary>
    Public Function searchByday(ByVal day As Integer, Optional ByVal strLogic As String = "=") As Boolean
        Dim strSQL As String
        strSQL = "SELECT * FROM [" & strTableName & "] WHERE [day] " & strLogic & " " & CStr(day)
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    ''' <summary>
    ''' Numeric comparison using strLogic, as in searchById.
    ''' </summary>
    Public Function searchBymonth(ByVal month As Integer, Optional ByVal strLogic As String = "=") As Boolean
        Dim strSQL As String
        strSQL = "SELECT * FROM [" & strTableName & "] WHERE [month] " & strLogic & " " & CStr(month)
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    ''' <summary>
    ''' Numeric comparison using strLogic, as in searchById.
    ''' </summary>
    Public Function searchByyear(ByVal year As Integer, Optional ByVal strLogic As String = "=") As Boolean
        Dim strSQL As String
        strSQL = "SELECT * FROM [" & strTableName & "] WHERE [year] " & strLogic & " " & CStr(year)
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    ''' <summary>
    ''' Exact or substring match, built the same way as searchBytimestamp.
    ''' </summary>
    Public Function searchBytag(ByVal tag As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
		If matchWholeWord = True Then
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [tag] = '" & Replace(tag, "'", "''") & "'"
		Else
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [tag] LIKE '%" & Replace(tag, "'", "''") & "%'"
		End If
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    ''' <summary>
    ''' Loads every column. The raw WhereExpression can also carry an ORDER BY clause, since nothing
    ''' follows it.
    ''' </summary>
    Public Function SelectAll(Optional ByVal WhereExpression As String = "") As Boolean Implements IDBClass.SelectAll
        Dim strSQL As String
        strSQL = "SELECT * FROM [" & strTableName & "] " & WhereExpression
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    ''' <summary>
    ''' Writes all fields except Id to the database row whose Id equals m_Id. On success it mirrors
    ''' the values into the cached row at the cursor, so moving back later shows them.
    ''' </summary>
    Public Function Update() As Boolean Implements IDBClass.Update
        Dim strSQL As String
        strSQL = getUpdateStatement()
        If ExecSQL(strSQL, m_dbConn, m_ErrMessage, m_SqlTrn) = True Then
            ' If the cursor is off the cache or no table exists, the database change still stands
            ' and True is returned without touching the cache.
            If Not m_ds.Tables.Contains(strTableName) OrElse m_dsIndex < 0 OrElse m_dsIndex >= m_ds.Tables(strTableName).Rows.Count Then Return True
            With m_ds.Tables(strTableName).Rows(m_dsIndex)
                .Item("timestamp") = m_timestamp
                .Item("receiverno") = m_receiverno
                .Item("userdata") = m_userdata
                .Item("Totalsms") = m_Totalsms
                .Item("status") = m_status
                .Item("day") = m_day
                .Item("month") = m_month
                .Item("year") = m_year
                .Item("tag") = m_tag
            End With
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Reads the field directly, not the ErrorLogFile property, so an unset path reaches
    ''' StreamWriter as Nothing.
    ''' </summary>
    Public Function UpdateKeepLog() As Boolean
        Return UpdateKeepLog(m_ErrorLogFile)
    End Function

    ''' <summary>
    ''' String columns are quoted with doubled single quotes. Numbers go in unquoted through CStr.
    ''' The row is chosen only by m_Id, so an Id of 0 from a partial load targets Id 0.
    ''' </summary>
    Public Function getUpdateStatement() As String
        Dim strSQL As String
        strSQL = "UPDATE [" & strTableName & "] SET " _
             & "[timestamp] = '" & Replace(m_timestamp, "'", "''") & "'," _
             & "[receiverno] = '" & Replace(m_receiverno, "'", "''") & "'," _
             & "[userdata] = '" & Replace(m_userdata, "'", "''") & "'," _
             & "[Totalsms] = " & CStr(m_Totalsms) & "," _
             & "[status] = " & CStr(m_status) & "," _
             & "[day] = " & CStr(m_day) & "," _
             & "[month] = " & CStr(m_month) & "," _
             & "[year] = " & CStr(m_year) & "," _
             & "[tag] = '" & Replace(m_tag, "'", "''") & "'" _
             & " WHERE [Id] = " & CStr(m_Id)
        Return strSQL
    End Function
    
    ''' <summary>
    ''' Only appends the UPDATE text as one line to LogFile and leaves the database untouched. It
    ''' returns True whenever the write does not throw.
    ''' </summary>
    Public Function UpdateKeepLog(ByVal LogFile As String) As Boolean
        Dim strSQL As String
        Dim oWrite As New StreamWriter(LogFile, True)
        strSQL = getUpdateStatement()
        oWrite.WriteLine(strSQL)
        oWrite.Close()
        Return True
    End Function

    ''' <summary>
    ''' Inserts the current fields, then queries MAX(Id) under the name MaxId. m_Id is handed to
    ''' getSingleValueBySQL with that column name, and its result becomes AddNew's result. The cache
    ''' is not given the new row.
    ''' </summary>
    Public Function AddNew() As Boolean Implements IDBClass.AddNew
        Dim strSQL As String
        strSQL = getAddNewStatement()
        If ExecSQL(strSQL, m_dbConn, m_ErrMessage, m_SqlTrn) = True Then
            strSQL = "SELECT MAX(Id) as MaxId FROM " & strTableName
			Return getSingleValueBySQL(strSQL, strTableName, "MaxId", m_Id, m_dbConn, m_ErrMessage, m_SqlTrn)
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' The column list and the VALUES list must stay in the same order. Id and timestamp are not
    ''' inserted, so the table supplies them.
    ''' </summary>
    Public Function getAddNewStatement() As String
        Dim strSQL As String
        strSQL = "INSERT INTO [" & strTableName & "](" _
             & "[receiverno],[userdata],[Totalsms],[status],[day],[month],[year],[tag]) VALUES(" _
             & "'" & Replace(m_receiverno, "'", "''") & "'," _
             & "'" & Replace(m_userdata, "'", "''") & "'," _
             & "" & CStr(m_Totalsms) & "," _
             & "" & CStr(m_status) & "," _
             & "" & CStr(m_day) & "," _
             & "" & CStr(m_month) & "," _
             & "" & CStr(m_year) & "," _
             & "'" & Replace(m_tag, "'", "''") & "')"
        Return strSQL
    End Function

    ''' <summary>
    ''' Uses the raw log field, like UpdateKeepLog.
    ''' </summary>
    Public Function AddNewKeepLog() As Boolean
        Return AddNewKeepLog(m_ErrorLogFile)
    End Function
    
    ''' <summary>
    ''' Appends the INSERT text to LogFile instead of running it.
    ''' </summary>
    Public Function AddNewKeepLog(ByVal LogFile As String) As Boolean
        Dim strSQL As String
        Dim oWrite As New StreamWriter(LogFile, True)
        strSQL = getAddNewStatement()
        oWrite.WriteLine(strSQL)
        oWrite.Close()
        Return True
    End Function

    ''' <summary>
    ''' Deletes by m_Id alone. The cached row stays in the DataSet, so navigation still returns it.
    ''' </summary>
    Public Function Delete() As Boolean Implements IDBClass.Delete
        Dim strSQL As String
        strSQL = getDeleteStatement()
        Return ExecSQL(strSQL, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Public Function getDeleteStatement() As String
        Dim strSQL As String
        strSQL = "DELETE FROM [" & strTableName & "] WHERE Id = " & CStr(m_Id)
        Return strSQL
    End Function

    ''' <summary>
    ''' Uses the raw log field, like UpdateKeepLog.
    ''' </summary>
    Public Function DeleteKeepLog() As Boolean
        Return DeleteKeepLog(m_ErrorLogFile)
    End Function

    ''' <summary>
    ''' Appends the DELETE text to LogFile instead of running it.
    ''' </summary>
    Public Function DeleteKeepLog(ByVal LogFile As String) As Boolean
        Dim strSQL As String
        Dim oWrite As New StreamWriter(LogFile, True)
        strSQL = getDeleteStatement()
        oWrite.WriteLine(strSQL)
        oWrite.Close()
        Return True
    End Function

    ''' <summary>
    ''' A replacement DataSet must hold a table named strTableName for navigation and counts to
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

    ''' <summary>
    ''' The getter turns Nothing into "", but the KeepLog overloads bypass it.
    ''' </summary>
    Public Property ErrorLogFile() As String Implements IDBClass.ErrorLogFile
        Get
            If m_ErrorLogFile Is Nothing Then
                Return ""
            Else
                Return m_ErrorLogFile
            End If
        End Get
        Set(ByVal Value As String)
            m_ErrorLogFile = Value
        End Set
    End Property

    Public Property dbConn() As OleDbConnection Implements IDBClass.dbConn
        Get
            Return m_dbConn
        End Get
        Set(ByVal Value As OleDbConnection)
            m_dbConn = Value
        End Set
    End Property

	''' <summary>
	''' Whatever is set here goes with every later query and statement from this instance.
	''' </summary>
	Public Property SqlTrn() As OleDbTransaction Implements IDBClass.SqlTrn
        Get
            Return m_SqlTrn
        End Get
        Set(ByVal Value As OleDbTransaction)
            m_SqlTrn = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns "" when no message has been stored.
    ''' </summary>
    Public Property ErrMessage() As String Implements IDBClass.ErrMessage
        Get
            If m_ErrMessage Is Nothing Then
                Return ""
            Else
                Return m_ErrMessage
            End If
        End Get
        Set(ByVal Value As String)
            m_ErrMessage = Value
        End Set
    End Property

    ''' <summary>
    ''' String getters return "" for Nothing. Setters store Nothing as given, and the statement
    ''' builders read the fields, not these getters.
    ''' </summary>
    Public Property timestamp() As String
        Get
            If m_timestamp Is Nothing Then
                Return ""
            Else
                Return m_timestamp
            End If
        End Get
        Set(ByVal Value As String)
            m_timestamp = Value
        End Set
    End Property
    
    ''' <summary>
    ''' Key used by Update and Delete; it is set by moving onto a row, by AddNew, or directly.
    ''' </summary>
    Public Property Id() As Long
        Get
            Return m_Id
        End Get
        Set(ByVal Value As Long)
            m_Id = Value
        End Set
    End Property
    
    Public Property receiverno() As String
        Get
            If m_receiverno Is Nothing Then
                Return ""
            Else
                Return m_receiverno
            End If
        End Get
        Set(ByVal Value As String)
            m_receiverno = Value
        End Set
    End Property
    
    Public Property userdata() As String
        Get
            If m_userdata Is Nothing Then
                Return ""
            Else
                Return m_userdata
            End If
        End Get
        Set(ByVal Value As String)
            m_userdata = Value
        End Set
    End Property
    
    Public Property Totalsms() As Integer
        Get
            Return m_Totalsms
        End Get
        Set(ByVal Value As Integer)
            m_Totalsms = Value
        End Set
    End Property
    
    Public Property status() As Integer
        Get
            Return m_status
        End Get
        Set(ByVal Value As Integer)
            m_status = Value
        End Set
    End Property
    
    Public Property day() As Integer
        Get
            Return m_day
        End Get
        Set(ByVal Value As Integer)
            m_day = Value
        End Set
    End Property
    
    Public Property month() As Integer
        Get
            Return m_month
        End Get
        Set(ByVal Value As Integer)
            m_month = Value
        End Set
    End Property
    
    Public Property year() As Integer
        Get
            Return m_year
        End Get
        Set(ByVal Value As Integer)
            m_year = Value
        End Set
    End Property
    
    Public Property tag() As String
        Get
            If m_tag Is Nothing Then
                Return ""
            Else
                Return m_tag
            End If
        End Get
        Set(ByVal Value As String)
            m_tag = Value
        End Set
    End Property

    ''' <summary>
    ''' Reports the cursor one-based: after MoveFirst it is 1, and after MoveNext runs past 3 rows
    ''' it is 4.
    ''' </summary>
    Public ReadOnly Property dsIndex() As Integer Implements IDBClass.dsIndex
        Get
            Return m_dsIndex + 1
        End Get
    End Property

End Class
