Imports System.Data.OleDb

''' <summary>
''' Wraps the smsFolder table as a single current record: a search fills m_ds, the Move methods copy
''' one cached row into the field-backed properties, and AddNew, Update and Delete build SQL from
''' those fields.
''' </summary>
Public Class tablesmsFolder
  Implements System.IDisposable, IDBClass

  ''' <summary>
  ''' Holds the rows of the latest search or SelectAll in a table named strTableName. Every
  ''' navigation and count method reads this table.
  ''' </summary>
  Private m_ds As DataSet
  ''' <summary>
  ''' Zero-based position of the current row in m_ds. Each search resets it to 0, and MoveNext can
  ''' push it to one past the last row.
  ''' </summary>
  Private m_dsIndex As Integer = 0
  Private m_ErrorLogFile As String
  ''' <summary>
  ''' Keeps the same connection object the caller passed in, and every query and command runs on it.
  ''' Dispose leaves it open.
  ''' </summary>
  Private m_dbConn As OleDbConnection
  ''' <summary>
  ''' This one value is the DataSet table name and the SQL table name in every statement, so
  ''' changing it redirects both.
  ''' </summary>
  Public strTableName As String = "smsFolder"
  ''' <summary>
  ''' Handed to every database helper call, so a caller can set SqlTrn to run this class's
  ''' statements inside its own transaction.
  ''' </summary>
  Private m_SqlTrn As OleDbTransaction = Nothing

  Public Sub New(ByRef dbConn As OleDbConnection)
    m_ds = New DataSet(strTableName)
    m_dbConn = dbConn
  End Sub

  ''' <summary>
  ''' Releases only the cached DataSet. After this, members that read m_ds should not be used.
  ''' </summary>
  Public Sub Dispose() Implements System.IDisposable.Dispose
    m_ds.Dispose()
    m_ds = Nothing
  End Sub

  ''' <summary>
  ''' Copies row Index into the field-backed properties. Returns False when Index is outside 0 to
  ''' Count-1, or when the table does not exist yet: the Tables lookup then gives Nothing and the
  ''' resulting exception is caught. With 3 rows, Index 3 or -1 returns False and leaves the fields
  ''' unchanged.
  ''' </summary>
  Private Function LoadSearchedResult(ByVal Index As Integer) As Boolean
    Try
      ' Only an empty result at position 0 sets a message, so running off either end of a
      ' non-empty result leaves ErrMessage as it was.
      If m_ds.Tables(strTableName).Rows.Count <= 0 And Index = 0 Then
        m_ErrMessage = "0 Record found."
        Return False
      End If

      If m_ds.Tables(strTableName).Rows.Count <= Index Or Index < 0 Then
        Return False
      End If
    Catch Ex As Exception
      m_ErrMessage = Ex.Message
      Return False
    End Try

    ' Each column is read in its own Try, so a missing column or a NULL value that cannot convert
    ' resets that one field and does not stop the rest.
    Dim row As DataRow = m_ds.Tables(strTableName).Rows(Index)
    Try
      m_timestamp = row.Item("timestamp")
    Catch Ex As Exception
      ' Assigning Nothing to a Date gives its default, midnight of 1/1/0001.
      m_timestamp = Nothing 'Not Found value type is not DateTime so just initialize variable
    End Try
    Try
      m_Id = row.Item("Id")
    Catch Ex As Exception
      m_Id = Nothing 'Not Found value type is not Long so just initialize variable
    End Try
    Try
      m_FolderName = row.Item("FolderName")
    Catch Ex As Exception
      m_FolderName = "" 'Not Found value type is not String so just initialize variable
    End Try
    Try
      m_type = row.Item("type")
    Catch Ex As Exception
      m_type = Nothing 'Not Found value type is not Integer so just initialize variable
    End Try
    Try
      m_reserve = row.Item("reserve")
    Catch Ex As Exception
      m_reserve = "" 'Not Found value type is not String so just initialize variable
    End Try

    Return True
  End Function

  ''' <summary>
  ''' The Date is turned into text through an implicit conversion that uses the current culture, so
  ''' the compared text depends on that format.
  ''' </summary>
  Public Function searchBytimestamp(ByVal timestamp As Date, Optional ByVal matchWholeWord As Boolean = False) As Boolean
    'Overload method searchBytimestamp
    'matchWholeWord is False if want to search like xxx% else search only "xxx"
    Dim SQLstr As String
    If matchWholeWord Then
      SQLstr = "SELECT * FROM [" & strTableName & "] WHERE [timestamp] = '" & _
        Replace(timestamp, "'", "''") & "'"
    Else
      ' Wraps the value in % on both sides, so it matches the text anywhere in the column, not
      ' only at its start.
      SQLstr = "SELECT * FROM [" & strTableName & "] WHERE [timestamp] LIKE '%" & _
        Replace(timestamp, "'", "''") & "%'"
    End If

    m_dsIndex = 0
    Try
      ' Empties the rows of the previous search so they are not mixed with the new ones. The empty
      ' Catch covers the first search, when the table does not exist yet.
      m_ds.Tables(strTableName).Clear()
    Catch Ex As Exception
    End Try

    Return getDataSetBySQL(SQLstr, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
  End Function

  Public Function searchById(ByVal Id As Long, Optional ByVal strLogic As String = "=") As Boolean
    'Parameter strLogic is the boolean logic
    'for compare the field and the searched id.
    'Return True if found in table.
    Dim SQLstr As String = "SELECT * FROM [" & strTableName & "] WHERE [Id] " & strLogic & " " & Id
    m_dsIndex = 0
    Try
      m_ds.Tables(strTableName).Clear()
    Catch Ex As Exception
    End Try
    Return getDataSetBySQL(SQLstr, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
  End Function

  Public Function searchByFolderName(ByVal FolderName As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
    'Overload method searchByFolderName
    'matchWholeWord is False if want to search like xxx% else search only "xxx"
    Dim SQLstr As String
    If matchWholeWord Then
      ' Doubles each single quote so a value such as it's becomes it''s inside the SQL literal.
      SQLstr = "SELECT * FROM [" & strTableName & "] WHERE [FolderName] = '" & _
        Replace(FolderName, "'", "''") & "'"
    Else
      SQLstr = "SELECT * FROM [" & strTableName & "] WHERE [FolderName] LIKE '%" & _
        Replace(FolderName, "'", "''") & "%'"
    End If

    m_dsIndex = 0
    Try
      m_ds.Tables(strTableName).Clear()
    Catch Ex As Exception
    End Try

    Return getDataSetBySQL(SQLstr, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
  End Function

  Public Function searchBytype(ByVal type As Integer, Optional ByVal strLogic As String = "=") As Boolean
    'Parameter strLogic is the boolean logic
    'for compare the field and the searched type.
    'Return True if found in table.
    Dim SQLstr As String = "SELECT * FROM [" & strTableName & "] WHERE [type] " & strLogic & " " & type
    m_dsIndex = 0
    Try
      m_ds.Tables(strTableName).Clear()
    Catch Ex As Exception
    End Try
    Return getDataSetBySQL(SQLstr, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
  End Function

  Public Function searchByreserve(ByVal reserve As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
    'Overload method searchByreserve
    'matchWholeWord is False if want to search like xxx% else search only "xxx"
    Dim SQLstr As String
    If matchWholeWord Then
      SQLstr = "SELECT * FROM [" & strTableName & "] WHERE [reserve] = '" & _
        Replace(reserve, "'", "''") & "'"
    Else
      SQLstr = "SELECT * FROM [" & strTableName & "] WHERE [reserve] LIKE '%" & _
        Replace(reserve, "'", "''") & "%'"
    End If

    m_dsIndex = 0
    Try
      m_ds.Tables(strTableName).Clear()
    Catch Ex As Exception
    End Try

    Return getDataSetBySQL(SQLstr, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
  End Function

  Public Function SelectAll(Optional ByVal WhereExpression As String = "") As Boolean Implements IDBClass.SelectAll
    'User can enter their own WhereExpression Ex SelectAll("Order by columnName ASC")
    Dim SQLstr As String
    ' WhereExpression follows the table name after one space, so it must begin with a clause
    ' keyword such as WHERE or ORDER BY. An empty string returns every row.
    SQLstr = "SELECT * FROM [" & strTableName & "] " & WhereExpression
    m_dsIndex = 0
    Try
      m_ds.Tables(strTableName).Clear()
    Catch Ex As Exception
    End Try

    Return getDataSetBySQL(SQLstr, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
  End Function

  Public Function Update() As Boolean Implements IDBClass.Update
    Dim SQLstr As String = getUpdateStatement()
    ' The cached row is changed only after the database accepted the UPDATE, so a failed update
    ' leaves m_ds as it was.
    If ExecSQL(SQLstr, m_dbConn, m_ErrMessage, m_SqlTrn) Then
      ' When there is no current row, for example after MoveNext ran past the end, the database
      ' was updated but there is no cached row to refresh, so this still returns True.
      If Not m_ds.Tables.Contains(strTableName) OrElse m_dsIndex < 0 OrElse m_dsIndex >= m_ds.Tables(strTableName).Rows.Count Then Return True
      Dim row As DataRow = m_ds.Tables(strTableName).Rows(m_dsIndex)
      ' Id is not copied because it is the key in the WHERE clause and is not changed by the
      ' update.
      row.Item("timestamp") = m_timestamp
      row.Item("FolderName") = m_FolderName
      row.Item("type") = m_type
      row.Item("reserve") = m_reserve
      Return True
    Else
      Return False
    End If
  End Function

  ''' <summary>
  ''' Uses the stored log path from the field.
  ''' </summary>
  Public Function UpdateKeepLog() As Boolean
    Return UpdateKeepLog(m_ErrorLogFile)
  End Function

  Public Function getUpdateStatement() As String
    Dim SQLstr As String
    ' timestamp goes in as quoted text from the Date's string form and type as a bare number. The
    ' row is chosen by m_Id alone, so Id must be loaded or set first.
    SQLstr = "UPDATE [" & strTableName & "] SET [timestamp] = '" & Replace(m_timestamp, "'", "''") & _
      "',[FolderName] = '" & Replace(m_FolderName, "'", "''") & _
      "',[type] = " & m_type & _
      ",[reserve] = '" & Replace(m_reserve, "'", "''") & _
      "' WHERE [Id] = " & m_Id
    Return SQLstr
  End Function

  Public Function UpdateKeepLog(ByVal LogFile As String) As Boolean
    ' Opens LogFile for appending, creating it if absent, and adds the UPDATE text as one line.
    ' This method does not touch the database and always returns True.
    Dim writer As New System.IO.StreamWriter(LogFile, True)
    Dim SQLstr As String = getUpdateStatement()
    writer.WriteLine(SQLstr)
    writer.Close()
    Return True
  End Function

  Public Function AddNew() As Boolean Implements IDBClass.AddNew
    Dim SQLstr As String = getAddNewStatement()
    If ExecSQL(SQLstr, m_dbConn, m_ErrMessage, m_SqlTrn) Then
      ' Runs only after a successful insert. It asks for the highest Id, passing m_Id as the
      ' target, and returns getSingleValueBySQL's result.
      Dim wSQLstr As String = "SELECT MAX(Id) as MaxId FROM " & strTableName
      Return getSingleValueBySQL(wSQLstr, strTableName, "MaxId", m_Id, m_dbConn, m_ErrMessage, m_SqlTrn)
    Else
      Return False
    End If
  End Function

  Public Function getAddNewStatement() As String
    Dim SQLstr As String
    ' Id and timestamp are not in the column list, so the new row gets whatever values the table
    ' itself assigns for them.
    SQLstr = "INSERT INTO [" & strTableName & "]([FolderName],[type],[reserve]) VALUES('" & _
      Replace(m_FolderName, "'", "''") & _
      "'," & m_type & _
      ",'" & Replace(m_reserve, "'", "''") & _
      "')"
    Return SQLstr
  End Function

  Public Function AddNewKeepLog() As Boolean
    Return AddNewKeepLog(m_ErrorLogFile)
  End Function

  Public Function AddNewKeepLog(ByVal LogFile As String) As Boolean
    ' Appends the INSERT text to LogFile without executing it.
    Dim writer As New System.IO.StreamWriter(LogFile, True)
    Dim SQLstr As String = getAddNewStatement()
    writer.WriteLine(SQLstr)
    writer.Close()
    Return True
  End Function

  Public Function Delete() As Boolean Implements IDBClass.Delete
    Dim SQLstr As String = getDeleteStatement()
    ' Only the database row is removed. The cached copy stays in m_ds, so getTotalRecordsFound and
    ' navigation still count it.
    Return ExecSQL(SQLstr, m_dbConn, m_ErrMessage, m_SqlTrn)
  End Function

  Public Function getDeleteStatement() As String
    Dim SQLstr As String = "DELETE FROM [" & strTableName & "] WHERE Id = " & m_Id
    Return SQLstr
  End Function

  Public Function DeleteKeepLog() As Boolean
    Return DeleteKeepLog(m_ErrorLogFile)
  End Function

  Public Function DeleteKeepLog(ByVal LogFile As String) As Boolean
    ' Appends the DELETE text to LogFile without executing it.
    Dim writer As New System.IO.StreamWriter(LogFile, True)
    Dim SQLstr As String = getDeleteStatement()
    writer.WriteLine(SQLstr)
    writer.Close()
    Return True
  End Function

  Public Function MoveFirst() As Boolean Implements IDBClass.MoveFirst
    m_dsIndex = 0
    ' Loads row 0. On an empty result this returns False and sets ErrMessage to "0 Record found."
    Return LoadSearchedResult(m_dsIndex)
  End Function

  Public Function MoveNext() As Boolean Implements IDBClass.MoveNext
    ' The index advances only once the next row has loaded, so the fields and m_dsIndex stay in
    ' step.
    If LoadSearchedResult(m_dsIndex + 1) Then
      m_dsIndex += 1
      Return True
    Else
      ' On failure the index still steps once past the last row, which makes IsEndOfRecord True.
      ' With 2 rows at index 1, this moves to index 2. A second failing call keeps it at 2,
      ' because 2 < 2 is false.
      If m_ds.Tables.Contains(strTableName) AndAlso m_dsIndex < m_ds.Tables(strTableName).Rows.Count Then m_dsIndex += 1
      Return False
    End If
  End Function

  Public Function MovePrevious() As Boolean Implements IDBClass.MovePrevious
    ' At index 0, loading -1 fails, so the position stays at the first row.
    If LoadSearchedResult(m_dsIndex - 1) Then
      m_dsIndex -= 1
      Return True
    Else
      Return False
    End If
  End Function

  Public Function MoveTo(ByVal vRow As Integer) As Boolean Implements IDBClass.MoveTo
    ' Stores vRow even when it is out of range, so IsEndOfRecord and dsIndex then report that
    ' position though no row was loaded.
    m_dsIndex = vRow
    Return LoadSearchedResult(m_dsIndex)
  End Function

  Public Function IsEndOfRecord() As Boolean Implements IDBClass.IsEndOfRecord
    ' True once the index is at or past Count. For an empty result this is already True at index
    ' 0.
    If m_ds.Tables(strTableName).Rows.Count <= m_dsIndex Then
      Return True
    Else
      Return False
    End If
  End Function

  Public Function getTotalRecordsFound() As Integer Implements IDBClass.getTotalRecordsFound
    Return m_ds.Tables(strTableName).Rows.Count
  End Function

  ''' <summary>
  ''' A replacement DataSet must contain a table named strTableName for searches, navigation and
  ''' counts to work.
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
      ' Returns "" instead of Nothing so callers can test the text without a null check.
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

  Public Property SqlTrn() As OleDbTransaction Implements IDBClass.SqlTrn
    Get
      Return m_SqlTrn
    End Get
    Set(ByVal Value As OleDbTransaction)
      m_SqlTrn = Value
    End Set
  End Property

  Private m_ErrMessage As String

  Public Property ErrMessage() As String Implements IDBClass.ErrMessage
    Get
      If m_ErrMessage Is Nothing Then Return ""
      Return m_ErrMessage
    End Get
    Set(ByVal Value As String)
      m_ErrMessage = Value
    End Set
  End Property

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

  Private m_FolderName As String

  Public Property FolderName() As String
    Get
      If m_FolderName Is Nothing Then Return ""
      Return m_FolderName
    End Get
    Set(ByVal Value As String)
      m_FolderName = Value
    End Set
  End Property

  Private m_type As Integer

  Public Property type() As Integer
    Get
      Return m_type
    End Get
    Set(ByVal Value As Integer)
      m_type = Value
    End Set
  End Property

  Private m_reserve As String

  Public Property reserve() As String
    Get
      If m_reserve Is Nothing Then Return ""
      Return m_reserve
    End Get
    Set(ByVal Value As String)
      m_reserve = Value
    End Set
  End Property

  'Make dsIndex read only
  ReadOnly Property dsIndex() As Integer Implements IDBClass.dsIndex
    Get
      ' Reports the position one-based: after MoveFirst, m_dsIndex is 0 and this returns 1.
      Return m_dsIndex + 1
    End Get
  End Property

End Class
