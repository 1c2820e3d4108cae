Imports System
Imports System.IO
Imports System.Data.OleDb

''' <summary>
''' Wraps one database table behind an OLE DB connection as a cursor over a cached DataSet. A search
''' or SelectAll builds SELECT text, resets the row position and clears the cached rows, then hands
''' the query to getDataSetBySQL. MoveFirst, MoveNext, MovePrevious and MoveTo then copy the chosen
''' row into private fields that the properties expose. Update, AddNew and Delete build UPDATE,
''' INSERT and DELETE text from those same fields and run it through ExecSQL, sharing the
''' connection, the optional transaction and the error-message field. The KeepLog variants only
''' append the generated statement to a file, and Update and Delete take their key from m_Id, so a
''' row must be loaded or Id set first.
''' </summary>
Public Class tableClientMap
  Implements IDisposable, IDBClass
  Public strTableName As String = "ClientMap"
  Private m_ds As DataSet
  ''' <summary>
  ''' Zero-based position of the current row in the cached table. It can equal Rows.Count after
  ''' MoveNext runs past the last row, which IsEndOfRecord reads as the end.
  ''' </summary>
  Private m_dsIndex As Integer = 0
  Private m_ErrorLogFile As String
  Private m_dbConn As OleDbConnection
  ''' <summary>
  ''' Stays Nothing unless set through SqlTrn, and is passed unchanged to every query and statement
  ''' helper.
  ''' </summary>
  Private m_SqlTrn As OleDbTransaction = Nothing
  ''' <summary>
  ''' Set by LoadSearchedResult and also handed to each helper call, then read back through
  ''' ErrMessage.
  ''' </summary>
  Private m_ErrMessage As String


Private m_timestamp As Date
Private m_Id As Long
Private m_ClientName As String
Private m_ClientIP As String
Private m_Password As String
Private m_reserve As String

  ''' <summary>
  ''' The connection is only stored, never opened or closed here. The new DataSet holds no table
  ''' yet, so members that read m_ds.Tables(strTableName).Rows need a search or SelectAll to run
  ''' first.
  ''' </summary>
  Sub New(ByRef dbConn As OleDbConnection)
    m_ds = New DataSet(strTableName)
    Me.m_dbConn = dbConn
  End Sub
  ''' <summary>
  ''' Releases only the DataSet; the connection stays with whoever passed it in.
  ''' </summary>
  Public Sub Dispose() Implements IDisposable.Dispose
    m_ds.Dispose()
    m_ds = Nothing
  End Sub
  ''' <summary>
  ''' Returns False with the message "0 Record found." only when the table is empty and Index is 0.
  ''' Other out-of-range indexes return False without a message and leave the fields holding the
  ''' previous row's values. With 3 rows, Index 3 fails and nothing is copied.
  ''' </summary>
  Private Function LoadSearchedResult(ByVal Index As Integer) As Boolean
    Try
      If m_ds.Tables(strTableName).Rows.Count <= 0 And Index = 0 Then
        m_ErrMessage = "0 Record found."
        Return False
      Else
        If m_ds.Tables(strTableName).Rows.Count <= Index Or Index < 0 Then
          Return False
        End If
      End If
    Catch ex As Exception
      m_ErrMessage = ex.Message
      Return False
    End Try

    Dim row As DataRow
    row = m_ds.Tables(strTableName).Rows(Index)

    ' Each column is read in its own Try so that a DBNull or missing column resets only that
    ' field: timestamp becomes Nothing (Date.MinValue), Id becomes 0 and strings become "".
    Try
     m_timestamp = CType(row("timestamp"), Date)
    Catch ex As Exception
          m_timestamp = Nothing
    End Try

    Try
      m_Id = CType(row("Id"), Long)
    Catch ex As Exception
          m_Id = 0
    End Try

    Try
      m_ClientName = CType(row("ClientName"), String)
    Catch ex As Exception
          m_ClientName = ""
    End Try

    Try
      m_ClientIP = CType(row("ClientIP"), String)
    Catch ex As Exception
          m_ClientIP = ""
    End Try

    Try
      m_Password = CType(row("Password"), String)
    Catch ex As Exception
          m_Password = ""
    End Try

    Try
      m_reserve = CType(row("reserve"), String)
    Catch ex As Exception
          m_reserve = ""
    End Try

    Return True
  End Function
  Public Function MoveFirst() As Boolean Implements IDBClass.MoveFirst
    m_dsIndex = 0

    Return LoadSearchedResult(m_dsIndex)
  End Function
  ''' <summary>
  ''' When the current row is the last one (3 rows, index 2), 2+1 equals Count and the index moves
  ''' to 3, so IsEndOfRecord turns True. A loop of MoveFirst, then While Not IsEndOfRecord ...
  ''' MoveNext, ends cleanly, and an empty table ends it at once.
  ''' </summary>
  Public Function MoveNext() As Boolean Implements IDBClass.MoveNext
    If LoadSearchedResult(m_dsIndex + 1) = True Then
      m_dsIndex = m_dsIndex + 1
      Return True
    Else
      If Not IsNothing(m_ds.Tables(strTableName)) AndAlso m_dsIndex + 1 = m_ds.Tables(strTableName).Rows.Count Then m_dsIndex = m_dsIndex + 1
      Return False
    End If
  End Function
  ''' <summary>
  ''' From index 0 the load of row -1 fails and the index stays put. From the end position 3 it
  ''' loads row 2 again.
  ''' </summary>
  Public Function MovePrevious() As Boolean Implements IDBClass.MovePrevious
    If LoadSearchedResult(m_dsIndex - 1) = True Then
      m_dsIndex = m_dsIndex - 1
      Return True
    Else
      Return False
    End If
  End Function
  ''' <summary>
  ''' The index is set even when the load fails, so an out-of-range vRow leaves m_dsIndex outside
  ''' the rows while the fields keep earlier values. vRow is zero-based, unlike dsIndex.
  ''' </summary>
  Public Function MoveTo(ByVal vRow As Integer) As Boolean Implements IDBClass.MoveTo
    m_dsIndex = vRow

    Return LoadSearchedResult(m_dsIndex)
  End Function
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

  ''' <summary>
  ''' The date is compared as text produced by CType(Date, String) in the current culture's format.
  ''' Without matchWholeWord it is wrapped in % for a substring LIKE match.
  ''' </summary>
  Public Function searchBytimestamp(ByVal timestamp As Date, Optional ByVal matchWholeWord As Boolean = False) As Boolean
    Dim strSQL As String
    If matchWholeWord Then
      strSQL = "SELECT * FROM [" & strTableName & "] WHERE [timestamp] = '" & Replace(CType(timestamp, String), "'", "''") & "'"
    Else
      strSQL = "SELECT * FROM [" & strTableName & "] WHERE [timestamp] LIKE '%" & Replace(CType(timestamp, String), "'", "''") & "%'"
    End If

    ' Every search resets the cursor and empties the old rows but loads no row into the fields;
    ' callers still need MoveFirst. Clear throws when the table does not exist yet, and that
    ' exception is ignored.
    m_dsIndex = 0
    Try
      m_ds.Tables(strTableName).Clear()
    Catch ex As Exception
    End Try

    Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
  End Function

  Public Function searchById(ByVal Id As Long, Optional ByVal strLogic As String = "=") As Boolean
    Dim strSQL As String
    ' strLogic goes in verbatim between the column and the number, so ">" with Id 5 gives "WHERE
    ' [Id] > 5".
    strSQL = "SELECT * FROM [" & strTableName & "] WHERE [Id] " & strLogic & " " & CType(Id, String)

    m_dsIndex = 0
    Try
      m_ds.Tables(strTableName).Clear()
    Catch ex As Exception
    End Try

    Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
  End Function

  Public Function searchByClientName(ByVal ClientName As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
    Dim strSQL As String
    If matchWholeWord Then
      ' Doubling each quote keeps the value inside the SQL string literal: O'Neil becomes
      ' 'O''Neil'.
      strSQL = "SELECT * FROM [" & strTableName & "] WHERE [ClientName] = '" & Replace(ClientName, "'", "''") & "'"
    Else
      ' The LIKE form matches the value anywhere in the column, so "ab" also finds "xaby".
      strSQL = "SELECT * FROM [" & strTableName & "] WHERE [ClientName] LIKE '%" & Replace(ClientName, "'", "''") & "%'"
    End If

    m_dsIndex = 0
    Try
      m_ds.Tables(strTableName).Clear()
    Catch ex As Exception
    End Try

    Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
  End Function

  Public Function searchByClientIP(ByVal ClientIP As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
    Dim strSQL As String
    If matchWholeWord Then
      strSQL = "SELECT * FROM [" & strTableName & "] WHERE [ClientIP] = '" & Replace(ClientIP, "'", "''") & "'"
    Else
      strSQL = "SELECT * FROM [" & strTableName & "] WHERE [ClientIP] LIKE '%" & Replace(ClientIP, "'", "''") & "%'"
    End If

    m_dsIndex = 0
    Try
      m_ds.Tables(strTableName).Clear()
    Catch ex As Exception
    End Try

    Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
  End Function

  ''' <summary>
  ''' Compares against the stored Password column text, the same way as the other string searches.
  ''' </summary>
  Public Function searchByPassword(ByVal Password As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
    Dim strSQL As String
    If matchWholeWord Then
      strSQL = "SELECT * FROM [" & strTableName & "] WHERE [Password] = '" & Replace(Password, "'", "''") & "'"
    Else
      strSQL = "SELECT * FROM [" & strTableName & "] WHERE [Password] LIKE '%" & Replace(Password, "'", "''") & "%'"
    End If

    m_dsIndex = 0
    Try
      m_ds.Tables(strTableName).Clear()
    Catch ex As Exception
    End Try

    Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
  End Function

  Public Function searchByreserve(ByVal reserve As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
    Dim strSQL As String
    If matchWholeWord Then
      strSQL = "SELECT * FROM [" & strTableName & "] WHERE [reserve] = '" & Replace(reserve, "'", "''") & "'"
    Else
      strSQL = "SELECT * FROM [" & strTableName & "] WHERE [reserve] LIKE '%" & Replace(reserve, "'", "''") & "%'"
    End If

    m_dsIndex = 0
    Try
      m_ds.Tables(strTableName).Clear()
    Catch ex As Exception
    End Try

    Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
  End Function

  Public Function SelectAll(Optional ByVal WhereExpression As String = "") As Boolean Implements IDBClass.SelectAll
    Dim strSQL As String
    ' WhereExpression is appended after the table name as given, so it must carry its own WHERE
    ' keyword. It may also hold ORDER BY, and an empty string selects every row.
    strSQL = "SELECT * FROM [" & strTableName & "] " & WhereExpression

    m_dsIndex = 0
    Try
      m_ds.Tables(strTableName).Clear()
    Catch ex As Exception
    End Try

    Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
  End Function
  ''' <summary>
  ''' After the database accepts the statement, the cached row at the current position is updated
  ''' too, so moving back to it shows the edits. With no cached row at that position it still
  ''' returns True. Id is neither written nor changed.
  ''' </summary>
  Public Function Update() As Boolean Implements IDBClass.Update
    Dim strSQLUpdate As String
    strSQLUpdate = getUpdateStatement()

    If ExecSQL(strSQLUpdate, m_dbConn, m_ErrMessage, m_SqlTrn) = True Then
      If Not m_ds.Tables.Contains(strTableName) OrElse m_dsIndex < 0 OrElse m_dsIndex >= m_ds.Tables(strTableName).Rows.Count Then Return True
      With m_ds.Tables(strTableName).Rows(m_dsIndex)
        .Item("timestamp") = m_timestamp
        .Item("ClientName") = m_ClientName
        .Item("ClientIP") = m_ClientIP
        .Item("Password") = m_Password
        .Item("reserve") = m_reserve
      End With
      Return True
    Else
      Return False
    End If
  End Function
  Public Function UpdateKeepLog() As Boolean
    Return UpdateKeepLog(m_ErrorLogFile)
  End Function
  Public Function getUpdateStatement() As String
    Dim strSQLUpdate As String
    ' The key is m_Id. The timestamp is written as culture-formatted text in quotes, like the
    ' string columns.
    strSQLUpdate = "UPDATE [" & strTableName & "] SET " & _
            "[timestamp] = '" & Replace(CType(m_timestamp, String), "'", "''") & "'," & _
            "[ClientName] = '" & Replace(m_ClientName, "'", "''") & "'," & _
            "[ClientIP] = '" & Replace(m_ClientIP, "'", "''") & "'," & _
            "[Password] = '" & Replace(m_Password, "'", "''") & "'," & _
            "[reserve] = '" & Replace(m_reserve, "'", "''") & "'" & _
      " WHERE [Id] = " & CType(m_Id, String) & ""
    Return strSQLUpdate
  End Function
  ''' <summary>
  ''' Appends the statement to LogFile, opened in append mode, and closes it. It does not execute
  ''' the statement and returns True whenever the write does not throw.
  ''' </summary>
  Public Function UpdateKeepLog(ByVal LogFile As String) As Boolean
    Dim strSQLUpdate As String
    Dim stmWriter As StreamWriter
    stmWriter = New StreamWriter(LogFile, True)

    strSQLUpdate = getUpdateStatement()

    stmWriter.WriteLine(strSQLUpdate)
    stmWriter.Close()

    Return True
  End Function

  ''' <summary>
  ''' Reads MAX(Id) after the insert and passes the column name MaxId and m_Id to
  ''' getSingleValueBySQL, whose result is returned.
  ''' </summary>
  Public Function AddNew() As Boolean Implements IDBClass.AddNew
    Dim strSQLInsert As String

    strSQLInsert = getAddNewStatement()

    If ExecSQL(strSQLInsert, m_dbConn, m_ErrMessage, m_SqlTrn) Then
      Dim strSQL As String
      strSQL = "SELECT MAX(Id) as MaxId FROM " & strTableName

      Return getSingleValueBySQL(strSQL, strTableName, "MaxId", m_Id, m_dbConn, m_ErrMessage, m_SqlTrn)
    Else
      Return False
    End If
  End Function
  
  ''' <summary>
  ''' Id and timestamp are left out of the column list; only the four text fields are inserted.
  ''' </summary>
  Public Function getAddNewStatement() As String
    Dim strSQLInsert As String
    strSQLInsert = "INSERT INTO [" & strTableName & "](" & _
          "[ClientName]," & _
          "[ClientIP]," & _
          "[Password]," & _
          "[reserve]" & _
      ") VALUES(" & _
          "'" & Replace(m_ClientName, "'", "''") & "'," & _
          "'" & Replace(m_ClientIP, "'", "''") & "'," & _
          "'" & Replace(m_Password, "'", "''") & "'," & _
          "'" & Replace(m_reserve, "'", "''") & "'" & _
      ")"
    Return strSQLInsert
  End Function
  
  Public Function AddNewKeepLog() As Boolean
    Return AddNewKeepLog(m_ErrorLogFile)
  End Function
  ''' <summary>
  ''' Same pattern as UpdateKeepLog: the INSERT text is logged, not run.
  ''' </summary>
  Public Function AddNewKeepLog(ByVal LogFile As String) As Boolean
    Dim strSQLInsert As String
    Dim stmWriter As StreamWriter
    stmWriter = New StreamWriter(LogFile, True)

    strSQLInsert = getAddNewStatement()

    stmWriter.WriteLine(strSQLInsert)
    stmWriter.Close()

    Return True
  End Function

  
  ''' <summary>
  ''' Deletes by m_Id only. The cached rows and index are untouched, so the cursor still shows the
  ''' deleted row until the next search.
  ''' </summary>
  Public Function Delete() As Boolean Implements IDBClass.Delete
    Dim strSQLDelete As String
    strSQLDelete = getDeleteStatement()

    Return ExecSQL(strSQLDelete, m_dbConn, m_ErrMessage, m_SqlTrn)
  End Function
  
  Public Function getDeleteStatement() As String
    Dim strSQLDelete As String
    strSQLDelete = "DELETE FROM [" & strTableName & "] WHERE Id = " & CType(m_Id, String) & ""
    Return strSQLDelete
  End Function
  
  Public Function DeleteKeepLog() As Boolean
    Return DeleteKeepLog(m_ErrorLogFile)
  End Function
  ''' <summary>
  ''' Logs the DELETE text without running it.
  ''' </summary>
  Public Function DeleteKeepLog(ByVal LogFile As String) As Boolean
    Dim strSQLDelete As String
    Dim stmWriter As StreamWriter
    stmWriter = New StreamWriter(LogFile, True)

    strSQLDelete = getDeleteStatement()

    stmWriter.WriteLine(strSQLDelete)
    stmWriter.Close()

    Return True
  End Function
  
  ''' <summary>
  ''' Replacing the DataSet changes the source for every navigation and update. Those members look
  ''' up the table named strTableName in it.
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
  ''' The getter maps Nothing to "", but the parameterless KeepLog overloads read m_ErrorLogFile
  ''' directly and so receive Nothing when the field is unset.
  ''' </summary>
  Public Property ErrorLogFile() As String Implements IDBClass.ErrorLogFile
    Get
      If IsNothing(m_ErrorLogFile) Then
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
  
  Public Property SqlTrn() As OleDbTransaction Implements IDBClass.SqlTrn
    Get
      Return m_SqlTrn
    End Get
    Set(ByVal Value As OleDbTransaction)
      m_SqlTrn = Value
    End Set
  End Property
  Public Property ErrMessage() As String Implements IDBClass.ErrMessage
    Get
      If IsNothing(m_ErrMessage) Then
        Return ""
      Else
        Return m_ErrMessage
      End If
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


  Public Property ClientName() As String
    Get
      If IsNothing(m_ClientName) Then
        Return ""
      Else
        Return m_ClientName
      End If
    End Get
    Set(ByVal Value As String)
      m_ClientName = Value
    End Set
  End Property


  Public Property ClientIP() As String
    Get
      If IsNothing(m_ClientIP) Then
        Return ""
      Else
        Return m_ClientIP
      End If
    End Get
    Set(ByVal Value As String)
      m_ClientIP = Value
    End Set
  End Property


  Public Property Password() As String
    Get
      If IsNothing(m_Password) Then
        Return ""
      Else
        Return m_Password
      End If
    End Get
    Set(ByVal Value As String)
      m_Password = Value
    End Set
  End Property


  Public Property reserve() As String
    Get
      If IsNothing(m_reserve) Then
        Return ""
      Else
        Return m_reserve
      End If
    End Get
    Set(ByVal Value As String)
      m_reserve = Value
    End Set
  End Property
  ''' <summary>
  ''' Reports the position one-based: index 0 shows 1, and after MoveNext runs past a 3-row table it
  ''' shows 4.
  ''' </summary>
  Public ReadOnly Property dsIndex() As Integer Implements IDBClass.dsIndex
    Get
      Return m_dsIndex + 1
    End Get
  End Property
End Class
