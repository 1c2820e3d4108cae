Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports System.IO

''' <summary>
''' Wraps the smsTemplates table as a cursor over the rows it fetches. Any search or SelectAll
''' builds a SQL string, resets the cursor to row 0 and fills the shared DataSet through
''' getDataSetBySQL. The Move methods then copy one cached row into the timestamp, Id and SMS
''' fields. Update, AddNew and Delete build their SQL from those same fields and run it on the
''' shared connection and optional transaction. Each KeepLog variant only appends the statement it
''' would run to a file.
''' </summary>
Public Class tableSMSTemplates
    Implements IDisposable
    Implements IDBClass

    Public strTableName As String = "smsTemplates"

    ''' <summary>
    ''' The connection comes from the caller and is only referenced here; the DataSet is created
    ''' here and named after the table.
    ''' </summary>
    Public Sub New(ByRef dbConn As OleDbConnection)
        MyBase.new()
        m_ds = New DataSet(strTableName)
        m_dbConn = dbConn
    End Sub

    ''' <summary>
    ''' Only the DataSet is released; the connection handed to the constructor is left open for its
    ''' owner.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        m_ds.Dispose()
        m_ds = Nothing
    End Sub

    Dim m_ds As DataSet
    Public Property ds() As DataSet Implements IDBClass.ds
        Get
            ds = m_ds
        End Get
        Set(ByVal Value As DataSet)
            m_ds = Value
        End Set
    End Property
    ''' <summary>
    ''' Zero-based position of the current row in the cached table; dsIndex exposes it one-based.
    ''' </summary>
    Dim m_dsIndex As Integer = 0

    Dim m_ErrorLogFile As String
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

    Dim m_dbConn As OleDbConnection
    Public Property dbConn() As OleDbConnection Implements IDBClass.dbConn
        Get
            Return m_dbConn
        End Get
        Set(ByVal Value As OleDbConnection)
            m_dbConn = Value
        End Set
    End Property

    Dim m_SqlTrn As OleDbTransaction = Nothing
    Public Property SqlTrn() As OleDbTransaction Implements IDBClass.SqlTrn
        Get
            Return m_SqlTrn
        End Get
        Set(ByVal Value As OleDbTransaction)
            m_SqlTrn = Value
        End Set
    End Property

    Dim m_ErrMessage As String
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
    ''' Copies row Index into the field members and reports whether that row exists. An empty table
    ''' asked for row 0 sets "0 Record found."; any other out-of-range index just returns False. A
    ''' missing table lands in the Catch, which records the exception text. Each column is read in
    ''' its own Try, so a value that fails to convert, such as a DBNull SMS, resets only that field
    ''' to its default.
    ''' </summary>
    Private Function LoadSearchedResult(ByVal Index As Integer) As Boolean
        Try
            If m_ds.Tables(strTableName).Rows.Count <= 0 And Index = 0 Then
                m_ErrMessage = "0 Record found."
                Return False
            ElseIf m_ds.Tables(strTableName).Rows.Count <= Index Or Index < 0 Then
                Return False
            End If
        Catch ex As Exception
            m_ErrMessage = ex.Message
            Return False
        End Try

        With m_ds.Tables(strTableName).Rows(Index)
            Try
                m_timestamp = .Item("timestamp")
            Catch ex As Exception
                m_timestamp = Nothing
            End Try
            Try
                m_Id = .Item("Id")
            Catch ex As Exception
                m_Id = 0
            End Try
            Try
                m_SMS = .Item("SMS")
            Catch ex As Exception
                m_SMS = ""
            End Try
        End With
        Return True
    End Function

    Public Function MoveFirst() As Boolean Implements IDBClass.MoveFirst
        m_dsIndex = 0
        Return LoadSearchedResult(m_dsIndex)
    End Function

    ''' <summary>
    ''' With 3 cached rows and the cursor on index 2, index 3 fails to load, so the cursor is parked
    ''' at 3. At that point IsEndOfRecord returns True and a following MovePrevious reloads index 2.
    ''' </summary>
    Public Function MoveNext() As Boolean Implements IDBClass.MoveNext
        If LoadSearchedResult(m_dsIndex + 1) = True Then
            m_dsIndex = m_dsIndex + 1
            Return True
        Else
            If m_ds.Tables.Contains(strTableName) Then m_dsIndex = m_ds.Tables(strTableName).Rows.Count
            Return False
        End If
    End Function

    Public Function MovePrevious() As Boolean Implements IDBClass.MovePrevious
        If LoadSearchedResult(m_dsIndex - 1) Then
            m_dsIndex = m_dsIndex - 1
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' The index is stored even when the row does not exist, so a later MoveNext or MovePrevious
    ''' counts from vRow.
    ''' </summary>
    Public Function MoveTo(ByVal vRow As Integer) As Boolean Implements IDBClass.MoveTo
        m_dsIndex = vRow
        Return LoadSearchedResult(m_dsIndex)
    End Function

    ''' <summary>
    ''' True once the cursor is at or past the row count, which MoveNext sets on its last failed
    ''' step.
    ''' </summary>
    Public Function IsEndOfRecord() As Boolean Implements IDBClass.IsEndOfRecord
        If m_ds.Tables(strTableName).Rows.Count <= m_dsIndex Then Return True
        Return False
    End Function

    Public Function getTotalRecordsFound() As Integer Implements IDBClass.getTotalRecordsFound
        Return m_ds.Tables(strTableName).Rows.Count
    End Function

    Dim m_timestamp As Date
    Public Property timestamp() As Date
        Get
            timestamp = m_timestamp
        End Get
        Set(ByVal Value As Date)
            m_timestamp = Value
        End Set
    End Property

    ''' <summary>
    ''' The Date is turned into text by Option Strict Off conversion before quotes are doubled.
    ''' Without matchWholeWord the column is matched with LIKE and wildcards on both sides.
    ''' </summary>
    Public Function searchBytimestamp(ByVal timestamp As Date, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord Then
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [timestamp] = '" & Replace(timestamp, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [timestamp] LIKE '%" & Replace(timestamp, "'", "''") & "%'"
        End If
        m_dsIndex = 0
        Try
            ' Earlier results are emptied first. On the first search the table does not exist yet,
            ' and the error is swallowed.
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Dim m_Id As Long
    Public Property Id() As Long
        Get
            Id = m_Id
        End Get
        Set(ByVal Value As Long)
            m_Id = Value
        End Set
    End Property

    ''' <summary>
    ''' strLogic is placed between the column and the number as given, so "=", "&gt;" or "&lt;="
    ''' pick the comparison; the Id is appended as a bare number.
    ''' </summary>
    Public Function searchById(ByVal Id As Long, Optional ByVal strLogic As String = "=") As Boolean
        Dim strSQL As String
        strSQL = "SELECT * FROM [" & strTableName & "] WHERE [Id] " & strLogic & " " & Id
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Dim m_SMS As String
    Public Property SMS() As String
        Get
            If m_SMS Is Nothing Then
                Return ""
            Else
                Return m_SMS
            End If
        End Get
        Set(ByVal Value As String)
            m_SMS = Value
        End Set
    End Property

    Public Function searchBySMS(ByVal SMS As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord Then
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [SMS] = '" & Replace(SMS, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [SMS] LIKE '%" & Replace(SMS, "'", "''") & "%'"
        End If
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    ''' <summary>
    ''' WhereExpression is appended after the table name unchanged, so it must carry its own WHERE
    ''' keyword; an empty string selects every row.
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
    ''' If ExecSQL fails, nothing is returned explicitly, so the function yields the Boolean
    ''' default, False. On success the cached row at the cursor gets the new timestamp and SMS, so
    ''' navigating back shows the saved values. When the cursor is off the table, the database
    ''' update still counts as success.
    ''' </summary>
    Public Function Update() As Boolean Implements IDBClass.Update
        Dim strSQL As String = getUpdateStatement()
        If ExecSQL(strSQL, m_dbConn, m_ErrMessage, m_SqlTrn) Then
            If Not m_ds.Tables.Contains(strTableName) OrElse m_dsIndex < 0 OrElse m_dsIndex >= m_ds.Tables(strTableName).Rows.Count Then Return True
            With m_ds.Tables(strTableName).Rows(m_dsIndex)
                .Item("timestamp") = m_timestamp
                .Item("SMS") = m_SMS
            End With
            Return True
        End If
    End Function

    Public Function UpdateKeepLog() As Boolean
        Return UpdateKeepLog(m_ErrorLogFile)
    End Function

    ''' <summary>
    ''' Both columns are rewritten and the row is chosen by m_Id. That means Id must match a loaded
    ''' or assigned row before Update runs.
    ''' </summary>
    Public Function getUpdateStatement() As String
        Dim strSQL As String
        strSQL = "UPDATE [" & strTableName & "] SET " & _
                 "[timestamp] = '" & Replace(m_timestamp, "'", "''") & "'," & _
                 "[SMS] = '" & Replace(m_SMS, "'", "''") & "'" & _
                  " WHERE [Id] = " & m_Id
        Return strSQL
    End Function

    ''' <summary>
    ''' The file is opened in append mode and receives the UPDATE text only. Nothing is executed, so
    ''' the result is True unless opening or writing throws.
    ''' </summary>
    Public Function UpdateKeepLog(ByVal LogFile As String) As Boolean
        Dim fs As New StreamWriter(LogFile, True)
        Dim strSQL As String
        strSQL = getUpdateStatement()
        fs.WriteLine(strSQL)
        fs.Close()
        Return True
    End Function

    ''' <summary>
    ''' After the insert, the new key is read back as the largest Id in the table, with m_Id passed
    ''' as the target for that value.
    ''' </summary>
    Public Function AddNew() As Boolean Implements IDBClass.AddNew
        Dim strSQL As String = getAddNewStatement()
        If ExecSQL(strSQL, m_dbConn, m_ErrMessage, m_SqlTrn) Then
            Return getSingleValueBySQL("SELECT MAX(Id) as MaxId FROM " & strTableName, strTableName, "MaxId", m_Id, m_dbConn, m_ErrMessage, m_SqlTrn)
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Only SMS is listed, so timestamp and Id are left to the table's own defaults.
    ''' </summary>
    Public Function getAddNewStatement() As String
        Dim strSQL As String
        strSQL = "INSERT INTO [" & strTableName & "]([SMS]) VALUES('" & Replace(m_SMS, "'", "''") & "')"
        Return strSQL
    End Function

    Public Function AddNewKeepLog() As Boolean
        Return AddNewKeepLog(m_ErrorLogFile)
    End Function

    ''' <summary>
    ''' Appends the INSERT text to LogFile without running it; the parameterless overload uses
    ''' ErrorLogFile.
    ''' </summary>
    Public Function AddNewKeepLog(ByVal LogFile As String) As Boolean
        Dim fs As New StreamWriter(LogFile, True)
        Dim strSQL As String
        strSQL = getAddNewStatement()
        fs.WriteLine(strSQL)
        fs.Close()
        Return True
    End Function

    ''' <summary>
    ''' Removes the database row matching m_Id. The cached DataSet row and the cursor are left as
    ''' they were.
    ''' </summary>
    Public Function Delete() As Boolean Implements IDBClass.Delete
        Dim strSQL As String = getDeleteStatement()
        Return ExecSQL(strSQL, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Public Function getDeleteStatement() As String
        Dim strSQL As String = "DELETE FROM [" & strTableName & "] WHERE Id = " & m_Id
        Return strSQL
    End Function

    Public Function DeleteKeepLog() As Boolean
        Return DeleteKeepLog(m_ErrorLogFile)
    End Function

    ''' <summary>
    ''' Appends the DELETE text to LogFile without running it and returns True unless file access
    ''' throws.
    ''' </summary>
    Public Function DeleteKeepLog(ByVal LogFile As String) As Boolean
        Dim fs As New StreamWriter(LogFile, True)
        Dim strSQL As String
        strSQL = getDeleteStatement()
        fs.WriteLine(strSQL)
        fs.Close()
        Return True
    End Function

    ''' <summary>
    ''' One-based form of the cursor, for example 1 after MoveFirst.
    ''' </summary>
    Public ReadOnly Property dsIndex() As Integer Implements IDBClass.dsIndex
        Get
            Return m_dsIndex + 1
        End Get
    End Property

End Class
