Imports System.Data
Imports System.Data.OleDb
Imports System.IO

''' <summary>
''' Wraps the phonebook_folder table. Searches fill m_ds, the Move methods copy one row into the
''' field members, and Update, AddNew and Delete build SQL from those members. They run it through
''' ExecSQL on the shared connection and transaction.
''' </summary>
Public Class tablePhonebook_folder
    Implements IDisposable
    Implements IDBClass

    ''' <summary>
    ''' This is used as the DataSet name, as the table name inside m_ds and in every SQL statement,
    ''' so changing it retargets all of them at once.
    ''' </summary>
    Public strTableName As String = "phonebook_folder"
    Private m_ds As DataSet
    ''' <summary>
    ''' Zero-based cursor into the current result rows; dsIndex reports it one-based.
    ''' </summary>
    Private m_dsIndex As Integer = 0

    Private m_ErrorLogFile As String
    Private m_dbConn As OleDbConnection
    ''' <summary>
    ''' When set, it is passed to every SQL helper so statements join the caller's transaction;
    ''' Nothing runs them without one.
    ''' </summary>
    Private m_SqlTrn As OleDbTransaction = Nothing
    ''' <summary>
    ''' Holds the last error text, written here by LoadSearchedResult and handed ByRef to the SQL
    ''' helpers.
    ''' </summary>
    Private m_ErrMessage As String

    Private m_timestamp As Date
    Private m_Id As Long
    Private m_folderName As String
    Private m_type As enum_type
    ''' <summary>
    ''' Stored in the type column as its integer value, 0 or 1, both when written as SQL text and
    ''' when read back.
    ''' </summary>
    Public Enum enum_type
        PhoneBookFolder = 0
        RuleWorkingFolder = 1
    End Enum

    ''' <summary>
    ''' The DataSet starts with no tables; the table named strTableName appears only after a search
    ''' fills it, which is why each search wraps Clear in an empty Catch.
    ''' </summary>
    Public Sub New(ByRef dbConn As OleDbConnection)
        m_ds = New DataSet(strTableName)
        m_dbConn = dbConn
    End Sub

    ''' <summary>
    ''' Only the DataSet is disposed; the connection came from the caller and is left open for it.
    ''' </summary>
    Public Sub Dispose() Implements System.IDisposable.Dispose
        m_ds.Dispose()
        m_ds = Nothing
    End Sub

    ''' <summary>
    ''' Copies row Index of the current result into the field members and returns True. It returns
    ''' False with the members unchanged when Index is outside 0 to Count-1. Only an empty result
    ''' read at index 0 sets "0 Record found."; a missing table throws, and that exception text is
    ''' kept instead.
    ''' </summary>
    Private Function LoadSearchedResult(ByVal Index As Integer) As Boolean
        Try
            If m_ds.Tables(strTableName).Rows.Count <= 0 And Index = 0 Then
                m_ErrMessage = "0 Record found."
                Return False
            ElseIf (m_ds.Tables(strTableName).Rows.Count <= Index Or Index < 0) Then
                Return False
            End If
        Catch ex As Exception
            m_ErrMessage = ex.Message
            Return False
        End Try

        Dim row As DataRow = m_ds.Tables(strTableName).Rows(Index)

        ' Each column is read in its own Try, so a null or unconvertible value falls back to a
        ' default without stopping the other columns. The defaults are Nothing, 0, an empty string
        ' and PhoneBookFolder.
        Try
            m_timestamp = CDate(row("timestamp"))
        Catch ex As Exception
            m_timestamp = Nothing
        End Try
        Try
            m_Id = CLng(row("Id"))
        Catch ex As Exception
            m_Id = 0
        End Try
        Try
            m_folderName = CStr(row("folderName"))
        Catch ex As Exception
            m_folderName = ""
        End Try
        Try
            m_type = CType(CInt(row("type")), enum_type)
        Catch ex As Exception
            m_type = enum_type.PhoneBookFolder
        End Try

        Return True
    End Function

    Public Function MoveFirst() As Boolean Implements IDBClass.MoveFirst
        m_dsIndex = 0
        Return LoadSearchedResult(m_dsIndex)
    End Function

    ''' <summary>
    ''' On success the cursor advances with the loaded row. On failure it still steps once past the
    ''' last row: with 3 rows at index 2, loading 3 fails and the index becomes 3, so IsEndOfRecord
    ''' turns True. Later calls stay at 3.
    ''' </summary>
    Public Function MoveNext() As Boolean Implements IDBClass.MoveNext
        If LoadSearchedResult(m_dsIndex + 1) = True Then
            m_dsIndex = m_dsIndex + 1
            Return True
        End If
        If m_dsIndex < m_ds.Tables(strTableName).Rows.Count Then m_dsIndex = m_dsIndex + 1
        Return False
    End Function

    ''' <summary>
    ''' Moves back only when the previous row exists; at index 0 it returns False and the index
    ''' stays 0.
    ''' </summary>
    Public Function MovePrevious() As Boolean Implements IDBClass.MovePrevious
        If LoadSearchedResult(m_dsIndex - 1) = True Then
            m_dsIndex = m_dsIndex - 1
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' The index is stored even when out of range, so a failed MoveTo(10) on a 3-row result leaves
    ''' IsEndOfRecord True.
    ''' </summary>
    Public Function MoveTo(ByVal vRow As Integer) As Boolean Implements IDBClass.MoveTo
        m_dsIndex = vRow
        Return LoadSearchedResult(m_dsIndex)
    End Function

    ''' <summary>
    ''' True once the cursor reaches Count, which MoveNext produces after the last row and which an
    ''' empty result gives at once.
    ''' </summary>
    Public Function IsEndOfRecord() As Boolean Implements IDBClass.IsEndOfRecord
        If m_ds.Tables(strTableName).Rows.Count <= m_dsIndex Then Return True Else Return False
    End Function

    Public Function getTotalRecordsFound() As Integer Implements IDBClass.getTotalRecordsFound
        Return m_ds.Tables(strTableName).Rows.Count
    End Function

    ''' <summary>
    ''' The date is compared as the text CStr produces, so its format follows the current culture;
    ''' the default form wraps it in LIKE '%...%'.
    ''' </summary>
    Public Function searchBytimestamp(ByVal timestamp As Date, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String

        If matchWholeWord = True Then
            ' Single quotes are doubled so the value stays inside the SQL string literal.
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [timestamp] = '" & Replace(CStr(timestamp), "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [timestamp] LIKE '%" & Replace(CStr(timestamp), "'", "''") & "%'"
        End If

        ' Each search resets the cursor and clears old rows before refilling, so results never
        ' accumulate; call MoveFirst afterwards to load row 0 into the members.
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Public Function searchById(ByVal Id As Long, Optional ByVal strLogic As String = "=") As Boolean
        Dim strSQL As String

        ' strLogic is placed verbatim as the comparison operator, e.g. searchById(5, ">") gives
        ' WHERE [Id] > 5.
        strSQL = "SELECT * FROM [" & strTableName & "] WHERE [Id] " & strLogic & " " & CStr(Id)

        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Public Function searchByfolderName(ByVal folderName As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String

        If matchWholeWord = True Then
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [folderName] = '" & Replace(folderName, "'", "''") & "'"
        Else
            ' Matches the text anywhere in the name, e.g. "work" also finds "Homework".
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [folderName] LIKE '%" & Replace(folderName, "'", "''") & "%'"
        End If

        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Public Function searchBytype(ByVal type As enum_type, Optional ByVal strLogic As String = "=") As Boolean
        Dim strSQL As String

        ' CStr of the enum yields its number, e.g. RuleWorkingFolder gives WHERE [type] = 1.
        strSQL = "SELECT * FROM [" & strTableName & "] WHERE [type] " & strLogic & " " & CStr(type)

        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Public Function SelectAll(Optional ByVal WhereExpression As String = "") As Boolean Implements IDBClass.SelectAll
        Dim strSQL As String

        ' WhereExpression is appended unchanged, so it must carry its own WHERE keyword; an empty
        ' string returns every row.
        strSQL = "SELECT * FROM [" & strTableName & "] " & WhereExpression

        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    ''' <summary>
    ''' Writes the members to the row whose Id is m_Id. It then mirrors timestamp, folderName and
    ''' type into the cached row at the cursor, so the DataSet agrees without a re-query. If ExecSQL
    ''' fails, Exit Function returns the default False and the reason is in ErrMessage.
    ''' </summary>
    Public Function Update() As Boolean Implements IDBClass.Update
        Dim SQLStatement As String = getUpdateStatement()
        Dim row As DataRow

        If ExecSQL(SQLStatement, m_dbConn, m_ErrMessage, m_SqlTrn) = False Then Exit Function

        ' With no cached row at the cursor, such as after MoveNext ran past the end, the database
        ' change still counts as success.
        If Not m_ds.Tables.Contains(strTableName) OrElse m_dsIndex < 0 OrElse m_dsIndex >= m_ds.Tables(strTableName).Rows.Count Then Return True
        row = m_ds.Tables(strTableName).Rows(m_dsIndex)
        row("timestamp") = m_timestamp
        row("folderName") = m_folderName
        row("type") = m_type
        Return True
    End Function

    ''' <summary>
    ''' Only logs the statement, to ErrorLogFile, which needs a path set before this call.
    ''' </summary>
    Public Function UpdateKeepLog() As Boolean
        Return UpdateKeepLog(m_ErrorLogFile)
    End Function

    ''' <summary>
    ''' Sets every column except Id and picks the row by m_Id, so Id must come from a Move or be set
    ''' before Update or its log variant.
    ''' </summary>
    Public Function getUpdateStatement() As String
        Dim SQLStatement As String

        SQLStatement = "UPDATE [" & strTableName & "]" & " SET [timestamp] = '" & _
            Replace(CStr(m_timestamp), "'", "''") & "',[folderName] = '" & _
            Replace(m_folderName, "'", "''") & "',[type] = " & _
            CStr(m_type) & _
            " WHERE [Id] = " & _
            CStr(m_Id)

        Return SQLStatement
    End Function

    ''' <summary>
    ''' Appends one line per call and never touches the database, so it returns True whenever the
    ''' write itself does not throw.
    ''' </summary>
    Public Function UpdateKeepLog(ByVal LogFile As String) As Boolean
        Dim sw As StreamWriter
        Dim SQLStatement As String

        sw = New StreamWriter(LogFile, True)
        SQLStatement = getUpdateStatement()
        sw.WriteLine(SQLStatement)
        sw.Close()

        Return True
    End Function

    ''' <summary>
    ''' Inserts folderName and type only, then reads the largest Id into m_Id so a following Update
    ''' or Delete targets the new row. The read runs on the same connection and transaction.
    ''' </summary>
    Public Function AddNew() As Boolean Implements IDBClass.AddNew
        Dim SQLStatement As String = getAddNewStatement()

        If ExecSQL(SQLStatement, m_dbConn, m_ErrMessage, m_SqlTrn) = False Then Exit Function

        Dim getIdSQLStatement As String

        ' The new key is taken as MAX(Id), so this relies on no other insert landing between the
        ' two statements.
        getIdSQLStatement = "SELECT MAX(Id) as MaxId FROM " & strTableName

        Return getSingleValueBySQL(getIdSQLStatement, strTableName, "MaxId", m_Id, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Public Function getAddNewStatement() As String
        Dim SQLStatement As String

        SQLStatement = "INSERT INTO [" & strTableName & "]([folderName],[type])" & _
            " VALUES(" & _
            "'" & Replace(m_folderName, "'", "''") & "'," & _
            CStr(m_type) & ")"

        Return SQLStatement
    End Function

    Public Function AddNewKeepLog() As Boolean
        Return AddNewKeepLog(m_ErrorLogFile)
    End Function

    Public Function AddNewKeepLog(ByVal LogFile As String) As Boolean
        Dim sw As StreamWriter
        Dim SQLStatement As String

        sw = New StreamWriter(LogFile, True)
        SQLStatement = getAddNewStatement()
        sw.WriteLine(SQLStatement)
        sw.Close()
        Return True
    End Function

    ''' <summary>
    ''' Removes the database row by m_Id only; the cached DataSet row and the cursor are untouched
    ''' until the next search.
    ''' </summary>
    Public Function Delete() As Boolean Implements IDBClass.Delete
        Dim SQLStatement As String = getDeleteStatement()

        Return ExecSQL(SQLStatement, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Public Function getDeleteStatement() As String
        Dim SQLStatement As String

        SQLStatement = "DELETE FROM [" & strTableName & "] WHERE Id = " & CStr(m_Id)

        Return SQLStatement
    End Function

    Public Function DeleteKeepLog() As Boolean
        Return DeleteKeepLog(m_ErrorLogFile)
    End Function

    ''' <summary>
    ''' Same append-only logging as the other KeepLog methods, recording the DELETE without running
    ''' it.
    ''' </summary>
    Public Function DeleteKeepLog(ByVal LogFile As String) As Boolean
        Dim sw As StreamWriter
        Dim SQLStatement As String

        sw = New StreamWriter(LogFile, True)
        SQLStatement = getDeleteStatement()
        sw.WriteLine(SQLStatement)
        sw.Close()

        Return True
    End Function

    ''' <summary>
    ''' Swapping the DataSet changes what the Move methods read; it needs a table named
    ''' strTableName.
    ''' </summary>
    Public Property ds() As DataSet Implements IDBClass.ds
        Get
            Return m_ds
        End Get
        Set(ByVal Value As DataSet)
            m_ds = Value
        End Set
    End Property

    Public Property ErrorLogFile() As String Implements IDBClass.ErrorLogFile
        Get
            If m_ErrorLogFile Is Nothing Then Return ""
            Return m_ErrorLogFile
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

    Public Property SqlTrn() As System.Data.OleDb.OleDbTransaction Implements IDBClass.SqlTrn
        Get
            Return m_SqlTrn
        End Get
        Set(ByVal Value As System.Data.OleDb.OleDbTransaction)
            m_SqlTrn = Value
        End Set
    End Property

    Public Property ErrMessage() As String Implements IDBClass.ErrMessage
        Get
            If m_ErrMessage Is Nothing Then Return ""
            Return m_ErrMessage
        End Get
        Set(ByVal Value As String)
            m_ErrMessage = Value
        End Set
    End Property

    Public Property timestamp() As Date
        Get
            Return m_timestamp
        End Get
        Set(ByVal Value As Date)
            m_timestamp = Value
        End Set
    End Property

    Public Property Id() As Long
        Get
            Return m_Id
        End Get
        Set(ByVal Value As Long)
            m_Id = Value
        End Set
    End Property

    Public Property folderName() As String
        Get
            If m_folderName Is Nothing Then Return ""
            Return m_folderName
        End Get
        Set(ByVal Value As String)
            m_folderName = Value
        End Set
    End Property

    Public Property type() As enum_type
        Get
            Return m_type
        End Get
        Set(ByVal Value As enum_type)
            m_type = Value
        End Set
    End Property

    ''' <summary>
    ''' One-based: 1 for the first row, and Count+1 once MoveNext has passed the end.
    ''' </summary>
    Public ReadOnly Property dsIndex() As Integer Implements IDBClass.dsIndex
        Get
            Return m_dsIndex + 1
        End Get
    End Property
End Class
