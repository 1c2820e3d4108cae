Option Strict Off
Option Explicit On 
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.IO
''' <summary>
''' Holds one record of the Abbreviation table (Id, Original, Abbreviated) as the current record,
''' backed by a DataSet that the search methods fill. The Move methods copy a loaded row into the
''' field variables, and Update, AddNew and Delete build their SQL from those same fields.
''' </summary>
Public Class tableAbbreviation
    Implements IDisposable
    Implements IDBClass
    ''' <summary>
    ''' Used both as the SQL table name and as the name of the DataSet table that results land in,
    ''' so changing it changes both.
    ''' </summary>
    Public strTableName As String = "Abbreviation" 'database table name 
    Private m_ds As DataSet
    ''' <summary>
    ''' Zero-based row position. MoveNext sets it to Rows.Count when it runs past the end, which is
    ''' the state IsEndOfRecord reports; the dsIndex property exposes it one-based.
    ''' </summary>
    Private m_dsIndex As Integer = 0	'DataSet index of current record
    ''' <summary>
    ''' Read only by the parameterless KeepLog overloads; it stays Nothing until ErrorLogFile is
    ''' set.
    ''' </summary>
    Private m_ErrorLogFile As String 'update error log
    Private m_dbConn As OleDbConnection
    ''' <summary>
    ''' Passed to every SQL helper call; Nothing unless SqlTrn is assigned.
    ''' </summary>
    Private m_SqlTrn As OleDbTransaction = Nothing
    Private m_ErrMessage As String


    'table field variable
    'primary key is (Id)
    Private m_Id As Long ' -  field name: Id
    Private m_Original As String ' -  field name: Original
    Private m_Abbreviated As String ' -  field name: Abbreviated


    ''' <summary>
    ''' The connection is only stored here, not opened or closed. The DataSet is named after the
    ''' table.
    ''' </summary>
    Public Sub New(ByRef dbConn As OleDbConnection)
        m_dbConn = dbConn
        m_ds = New DataSet(strTableName)
    End Sub

    ''' <summary>
    ''' Only the DataSet is disposed; the connection and any transaction remain the caller's.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        m_ds.Dispose()
        m_ds = Nothing
    End Sub


    ''' <summary>
    ''' Copies row Index of the loaded table into the field variables and returns False, leaving the
    ''' fields untouched, when Index is outside 0 to Rows.Count-1. For example, with 3 rows, Index 3
    ''' fails the Rows.Count &lt;= Index test. An empty table with Index 0 also records "0 Record
    ''' found.". If no search has created the table yet, the lookup throws and the exception message
    ''' is kept instead.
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


        Dim recRow As DataRow = m_ds.Tables(strTableName).Rows(Index)
        ' Each column is read in its own Try, so a DBNull or absent column falls back to 0 or ""
        ' without affecting the other fields.
        Try
            m_Id = recRow("Id")
        Catch ex As Exception
            m_Id = 0
        End Try
        Try
            m_Original = recRow("Original")
        Catch ex As Exception
            m_Original = ""
        End Try
        Try
            m_Abbreviated = recRow("Abbreviated")
        Catch ex As Exception
            m_Abbreviated = ""
        End Try
        Return True
    End Function

    Public Function MoveFirst() As Boolean Implements IDBClass.MoveFirst
        ' The position is reset to the first row even when loading fails, for example on an empty
        ' result.
        m_dsIndex = 0
        Return LoadSearchedResult(m_dsIndex)
    End Function

    Public Function MoveNext() As Boolean Implements IDBClass.MoveNext
        ' The position advances only when the row loads. Otherwise it is parked at Rows.Count;
        ' with 3 rows, stepping past the last row leaves it at 3, so IsEndOfRecord becomes True.
        If LoadSearchedResult(m_dsIndex + 1) Then
            m_dsIndex = m_dsIndex + 1
            Return True
        Else
            If m_ds.Tables.Contains(strTableName) Then m_dsIndex = m_ds.Tables(strTableName).Rows.Count
            Return False
        End If
    End Function

    Public Function MovePrevious() As Boolean Implements IDBClass.MovePrevious
        ' On the first row the request for index -1 is rejected, so the position stays at 0 and
        ' the fields are unchanged.
        If LoadSearchedResult(m_dsIndex - 1) Then
            m_dsIndex = m_dsIndex - 1
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' vRow is zero-based, unlike the one-based dsIndex property.
    ''' </summary>
    Public Function MoveTo(ByVal vRow As Integer) As Boolean Implements IDBClass.MoveTo
        If LoadSearchedResult(vRow) Then
            m_dsIndex = vRow
            Return True
        Else
            Return False
        End If
    End Function

    Public Function IsEndOfRecord() As Boolean Implements IDBClass.IsEndOfRecord
        ' True once the position reaches Rows.Count, as MoveNext leaves it. This throws if no
        ' search has created the table yet.
        If m_ds.Tables(strTableName).Rows.Count <= m_dsIndex Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function getTotalRecordsFound() As Integer Implements IDBClass.getTotalRecordsFound
        ' Row count of the last search; this also throws if the table has never been loaded.
        Return m_ds.Tables(strTableName).Rows.Count
    End Function

    Public Function searchById(ByVal Id As Long, Optional ByVal strLogic As String = "=") As Boolean
        ' strLogic is inserted as-is between [Id] and the value, so ">" gives "WHERE [Id] > 5". A
        ' search only fills the DataSet; call MoveFirst to load a row into the fields.
        Dim strSQLSelect As String = "SELECT * FROM [" & strTableName & "] WHERE " & "[Id] " & strLogic & " " & Id
        m_dsIndex = 0
        Try
            ' Discards the previous results before the new query. The empty Catch covers the first
            ' search, when the table does not exist yet.
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try

        Return getDataSetBySQL(strSQLSelect, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Public Function searchByOriginal(ByVal Original As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQLSelect As String
        ' True compares for equality; False wraps the text in % for a substring LIKE. Doubling
        ' single quotes turns O'Neil into 'O''Neil'.
        If matchWholeWord Then
            strSQLSelect = "SELECT * FROM [" & strTableName & "] WHERE [Original] = '" & Replace(Original, "'", "''") & "'"
        Else
            strSQLSelect = "SELECT * FROM [" & strTableName & "] WHERE [Original] LIKE '%" & Replace(Original, "'", "''") & "%'"
        End If

        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try

        Return getDataSetBySQL(strSQLSelect, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function


    Public Function searchByAbbreviated(ByVal Abbreviated As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQLSelect As String
        ' Same matching rules as searchByOriginal, applied to the Abbreviated column.
        If matchWholeWord Then
            strSQLSelect = "SELECT * FROM [" & strTableName & "] WHERE [Abbreviated] = '" & Replace(Abbreviated, "'", "''") & "'"
        Else
            strSQLSelect = "SELECT * FROM [" & strTableName & "] WHERE [Abbreviated] LIKE '%" & Replace(Abbreviated, "'", "''") & "%'"
        End If

        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try

        Return getDataSetBySQL(strSQLSelect, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Public Function SelectAll(Optional ByVal WhereExpression As String = "") As Boolean Implements IDBClass.SelectAll
        ' WhereExpression is appended verbatim after the table name, so it must carry its own
        ' WHERE keyword; an empty value selects every row.
        Dim strSQLSelect As String = "SELECT * FROM [" & strTableName & "] " & WhereExpression
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try

        Return getDataSetBySQL(strSQLSelect, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function


    'update the current record
    Public Function Update() As Boolean Implements IDBClass.Update
        ' Writes to the database row chosen by m_Id, then mirrors Original and Abbreviated into
        ' the cached row at the current position so navigating back shows the new values. If the
        ' position is past the end, only the database changes.
        Dim SQLstmt As String = getUpdateStatement()
        If ExecSQL(SQLstmt, m_dbConn, m_ErrMessage, m_SqlTrn) Then
            If m_ds.Tables.Contains(strTableName) AndAlso m_dsIndex >= 0 AndAlso m_dsIndex < m_ds.Tables(strTableName).Rows.Count Then
                Dim rec_row As DataRow = m_ds.Tables(strTableName).Rows(m_dsIndex)
                rec_row("Original") = m_Original
                rec_row("Abbreviated") = m_Abbreviated
            End If
            Return True
        Else
            Return False
        End If
    End Function

    Public Function UpdateKeepLog() As Boolean
        ' Depends on ErrorLogFile having been set beforehand.
        Return UpdateKeepLog(m_ErrorLogFile)
    End Function

    Public Function getUpdateStatement() As String
        ' The WHERE clause uses m_Id, so Id must hold the target row's key before calling Update.
        getUpdateStatement = "UPDATE [" & strTableName & "] SET " & _
        "[Original] = '" & Replace(m_Original, "'", "''") & "'," & _
        "[Abbreviated] = '" & Replace(m_Abbreviated, "'", "''") & "'" & _
        " WHERE " & "[Id] = " & m_Id
    End Function

    'keep a log of all update instructions
    Public Function UpdateKeepLog(ByVal LogFile As String) As Boolean
        ' Only appends the UPDATE text to the file (append mode) and never executes it. It always
        ' returns True, and file errors surface as exceptions.
        Dim SQLstmt As String
        Dim fp As New StreamWriter(LogFile, True)
        SQLstmt = getUpdateStatement()
        fp.WriteLine(SQLstmt)
        fp.Close()
        Return True
    End Function

    Public Function AddNew() As Boolean Implements IDBClass.AddNew
        Dim SQLstmt As String = getAddNewStatement()
        If ExecSQL(SQLstmt, m_dbConn, m_ErrMessage, m_SqlTrn) Then
            ' After the insert, MAX(Id) is queried with m_Id as the target so that the object
            ' refers to the new row. The helper's result is the return value, and the new row is
            ' not added to the DataSet.
            Return getSingleValueBySQL("SELECT MAX(Id) as MaxId FROM " & strTableName, strTableName, "MaxId", m_Id, m_dbConn, m_ErrMessage, m_SqlTrn)
        Else
            Return False
        End If

    End Function

    Public Function getAddNewStatement() As String
        ' Id is left out of the column list, so the database supplies it.
        getAddNewStatement = "INSERT INTO [" & strTableName & "]([Original],[Abbreviated]) " & "VALUES(" & _
        "'" & Replace(m_Original, "'", "''") & "','" & _
        Replace(m_Abbreviated, "'", "''") & "'" & ")"
    End Function

    Public Function AddNewKeepLog() As Boolean
        ' Uses the stored ErrorLogFile path.
        Return AddNewKeepLog(m_ErrorLogFile)
    End Function

    Public Function AddNewKeepLog(ByVal LogFile As String) As Boolean
        ' Logs the INSERT text only, without executing it.
        Dim fp As New StreamWriter(LogFile, True)
        Dim SQLstmt As String = getAddNewStatement()
        fp.WriteLine(SQLstmt)
        fp.Close()
        Return True
    End Function

    Public Function Delete() As Boolean Implements IDBClass.Delete
        ' Deletes by m_Id. The cached DataSet row remains, so navigation still shows it until the
        ' next search.
        Dim SQLstmt As String = getDeleteStatement()

        If ExecSQL(SQLstmt, m_dbConn, m_ErrMessage, m_SqlTrn) Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Function getDeleteStatement() As String
        getDeleteStatement = "DELETE FROM [" & strTableName & "] WHERE Id = " & m_Id
    End Function

    Public Function DeleteKeepLog() As Boolean
        ' Uses the stored ErrorLogFile path.
        Return DeleteKeepLog(m_ErrorLogFile)
    End Function

    Public Function DeleteKeepLog(ByVal LogFile As String) As Boolean
        ' Logs the DELETE text only, without executing it.
        Dim fp As New StreamWriter(LogFile, True)
        Dim SQLstmt As String = getDeleteStatement()
        fp.WriteLine(SQLstmt)
        fp.Close()
        Return True
    End Function


    Public Property ds() As DataSet Implements IDBClass.ds 'Data set
        Get
            Return m_ds
        End Get
        Set(ByVal Value As DataSet)
            ' Replacing the DataSet does not reset m_dsIndex, and navigation expects a table named
            ' strTableName inside it.
            m_ds = Value
        End Set
    End Property



    Public Property ErrorLogFile() As String Implements IDBClass.ErrorLogFile 'update error log
        Get
            ' Nothing is mapped to "" for callers, but the KeepLog overloads read the field
            ' directly.
            If m_ErrorLogFile Is Nothing Then
                Return ""
            End If
            Return m_ErrorLogFile
        End Get
        Set(ByVal Value As String)
            m_ErrorLogFile = Value
        End Set
    End Property


    Public Property dbConn() As OleDbConnection Implements IDBClass.dbConn 'db connection
        Get
            Return m_dbConn
        End Get
        Set(ByVal Value As OleDbConnection)
            m_dbConn = Value
        End Set
    End Property
    Public Property SqlTrn() As OleDbTransaction Implements IDBClass.SqlTrn 'Transaction
        Get
            Return m_SqlTrn
        End Get
        Set(ByVal Value As OleDbTransaction)
            ' Assign it before calling the search or write methods so that their SQL runs inside
            ' this transaction.
            m_SqlTrn = Value
        End Set
    End Property


    Public Property ErrMessage() As String Implements IDBClass.ErrMessage
        Get
            ' Holds the last message from the helpers or LoadSearchedResult; a later success does
            ' not clear it.
            If m_ErrMessage Is Nothing Then
                Return ""
            End If
            Return m_ErrMessage
        End Get
        Set(ByVal Value As String)
            m_ErrMessage = Value
        End Set
    End Property

    Public Property Id() As Long
        Get
            Return m_Id
        End Get
        Set(ByVal Value As Long)
            ' Setting Id, Original or Abbreviated changes only the field; nothing reaches the
            ' database until Update or AddNew.
            m_Id = Value
        End Set
    End Property


    Public Property Original() As String
        Get
            If m_Original Is Nothing Then
                Return ""
            End If
            Return m_Original
        End Get
        Set(ByVal Value As String)
            m_Original = Value
        End Set
    End Property


    Public Property Abbreviated() As String
        Get
            If m_Abbreviated Is Nothing Then
                Return ""
            End If
            Return m_Abbreviated
        End Get
        Set(ByVal Value As String)
            m_Abbreviated = Value
        End Set
    End Property


    Public ReadOnly Property dsIndex() As Integer Implements IDBClass.dsIndex
        Get
            ' One-based: 1 on the first row, and Rows.Count+1 after MoveNext runs past the end.
            Return m_dsIndex + 1
        End Get
    End Property

End Class
