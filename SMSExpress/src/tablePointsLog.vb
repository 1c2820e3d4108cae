Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Public Class tablePointsLog
	Implements System.IDisposable
	Implements IDBClass
	
	''' <summary>
	''' Table name used in every generated SQL statement and also as the name of the DataTable
	''' inside m_ds, so the cursor methods find the loaded rows under this same name.
	''' </summary>
	Public strTableName As String = "pointsLog"
	' The Dataset is indexed from 0
	Private m_dsIndex As Integer = 0
	Private m_ds As DataSet
	Private m_ErrorLogFile As String
	Private m_dbConn As OleDbConnection
	''' <summary>
	''' Whatever transaction is assigned through SqlTrn is passed along with every query and
	''' statement this class runs.
	''' </summary>
	Private m_SqlTrn As OleDbTransaction = Nothing
	''' <summary>
	''' Handed to each helper call, and set here by LoadSearchedResult, so it holds the text of the
	''' most recent failure.
	''' </summary>
	Private m_ErrMessage As String
	
	''' <summary>
	''' The DataSet starts with no table in it; a search or SelectAll has to fill it before the
	''' cursor methods have rows to read.
	''' </summary>
	Sub New(ByRef dbConn As OleDbConnection)
		m_ds = New DataSet(strTableName)
		m_dbConn = dbConn
	End Sub
	
	Public Sub Dispose() Implements System.IDisposable.Dispose
		m_ds.Dispose()
		m_ds = Nothing
	End Sub
	
	' Load the Selected row to the Private Variables
	Private Function LoadSearchedResult(ByVal Index As Integer) As Boolean
		Dim DR As DataRow
		Try
			If ((m_ds.Tables(strTableName).Rows.Count <= 0) And (Index = 0)) Then
				m_ErrMessage = "0 Record found."
				LoadSearchedResult = False
				Return LoadSearchedResult
			End If
			If (m_ds.Tables(strTableName).Rows.Count <= Index) Or Index < 0 Then
				LoadSearchedResult = False
				Return LoadSearchedResult
			End If
		Catch e As Exception
			m_ErrMessage = e.Message
			LoadSearchedResult = False
			Return LoadSearchedResult
		End Try
		
		' The range checks above guarantee this row exists.
		DR = m_ds.Tables(strTableName).Rows.Item(Index)
		Try
			' Each column has its own Try, so a DBNull or absent column falls back to Nothing, 0
			' or "" without stopping the reads that follow.
			Me.m_timestamp = DR.Item("timestamp")
		Catch e As Exception
			Me.m_timestamp = Nothing
		End Try
		Try
			Me.m_Id = DR.Item("Id")
		Catch e As Exception
			Me.m_Id = 0
		End Try
		Try
			Me.m_sender = DR.Item("sender")
		Catch e As Exception
			Me.m_sender = ""
		End Try
		Try
			Me.m_message = DR.Item("message")
		Catch e As Exception
			Me.m_message = ""
		End Try
		Try
			Me.m_points = DR.Item("points")
		Catch e As Exception
			Me.m_points = 0
		End Try
		Return True
	End Function
	
	Public Function MoveFirst() As Boolean Implements IDBClass.MoveFirst
		m_dsIndex = 0
		MoveFirst = LoadSearchedResult(m_dsIndex)
	End Function
	
	Public Function MoveNext() As Boolean Implements IDBClass.MoveNext
		' The row is loaded before the index moves, so the index advances only on success. On
		' failure it is parked at the row count: with 3 rows at index 2, a failed MoveNext leaves
		' it at 3 and IsEndOfRecord turns True.
		If LoadSearchedResult(m_dsIndex + 1) Then
			m_dsIndex = m_dsIndex + 1
			MoveNext = True
			Exit Function
		End If
		m_dsIndex = m_ds.Tables(strTableName).Rows.Count
		MoveNext = False
	End Function
	
	Public Function MovePrevious() As Boolean Implements IDBClass.MovePrevious
		' From index 0 this asks for row -1, which fails, so the index and the fields stay as they
		' were.
		If LoadSearchedResult(m_dsIndex - 1) Then
			m_dsIndex = m_dsIndex - 1
			MovePrevious = True
			Exit Function
		End If
		MovePrevious = False
	End Function
	
	Public Function MoveTo(ByVal vRow As Integer) As Boolean Implements IDBClass.MoveTo
		' The index is stored even when the load fails, so an out-of-range vRow leaves the cursor
		' there while the fields keep the previous row's values.
		m_dsIndex = vRow
		MoveTo = LoadSearchedResult(m_dsIndex)
	End Function
	
	Public Function IsEndOfRecord() As Boolean Implements IDBClass.IsEndOfRecord
		' An empty table at index 0 also counts as end of records.
		If m_ds.Tables(strTableName).Rows.Count <= m_dsIndex Then
			IsEndOfRecord = True
			Exit Function
		End If
		IsEndOfRecord = False
	End Function
	
	Public Function getTotalRecordsFound() As Integer Implements IDBClass.getTotalRecordsFound
		getTotalRecordsFound = m_ds.Tables(strTableName).Rows.Count
	End Function
	
	''' <summary>
	''' Under Option Strict Off the Date is turned into text by the current culture's format, and
	''' that text is matched either exactly or with LIKE '%...%'.
	''' </summary>
	Public Function searchBytimestamp(ByVal timestamp As Date, Optional ByVal matchWholeWord As Boolean = False) As Boolean
		Dim strSQL As String
		If matchWholeWord Then
			strSQL = "SELECT * FROM [" & strTableName & "] WHERE [timestamp] = '" & Replace(timestamp, "'", "''") & "'"
		Else
			strSQL = "SELECT * FROM [" & strTableName & "] WHERE [timestamp] LIKE '%" & Replace(timestamp, "'", "''") & "%'"
		End If
		' Every search rewinds the cursor and empties the old rows. On the first search the table
		' does not exist yet, so Clear fails, and the empty Catch ignores that.
		m_dsIndex = 0
		Try
			m_ds.Tables(strTableName).Clear()
		Catch e As Exception
		End Try
		' Only the DataSet is filled here, so the caller must call MoveFirst to load the first row
		' into the fields.
		Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
	End Function
	Public Function searchById(ByVal Id As Long, Optional ByVal strLogic As String = "=") As Boolean
		Dim strSQL As String
		' strLogic goes in verbatim between the column and the value, e.g. ">=" with 5 gives
		' "WHERE [Id] >= 5".
		strSQL = "SELECT * FROM [" & strTableName & "] WHERE [Id] " & strLogic & " " & Id
		m_dsIndex = 0
		Try
			m_ds.Tables(strTableName).Clear()
		Catch e As Exception
		End Try
		Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
	End Function
	Public Function searchBysender(ByVal sender As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
		Dim strSQL As String
		If matchWholeWord Then
			strSQL = "SELECT * FROM [" & strTableName & "] WHERE [sender] = '" & Replace(sender, "'", "''") & "'"
		Else
			strSQL = "SELECT * FROM [" & strTableName & "] WHERE [sender] LIKE '%" & Replace(sender, "'", "''") & "%'"
		End If
		m_dsIndex = 0
		Try
			m_ds.Tables(strTableName).Clear()
		Catch e As Exception
		End Try
		Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
	End Function
	Public Function searchBymessage(ByVal message As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
		Dim strSQL As String
		If matchWholeWord Then
			strSQL = "SELECT * FROM [" & strTableName & "] WHERE [message] = '" & Replace(message, "'", "''") & "'"
		Else
			strSQL = "SELECT * FROM [" & strTableName & "] WHERE [message] LIKE '%" & Replace(message, "'", "''") & "%'"
		End If
		m_dsIndex = 0
		Try
			m_ds.Tables(strTableName).Clear()
		Catch e As Exception
		End Try
		Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
	End Function
	Public Function searchBypoints(ByVal points As Long, Optional ByVal strLogic As String = "=") As Boolean
		Dim strSQL As String
		' Same operator scheme as searchById: "<" with 10 gives "WHERE [points] < 10".
		strSQL = "SELECT * FROM [" & strTableName & "] WHERE [points] " & strLogic & " " & points
		m_dsIndex = 0
		Try
			m_ds.Tables(strTableName).Clear()
		Catch e As Exception
		End Try
		Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
	End Function
	Public Function SelectAll(Optional ByVal WhereExpression As String = "") As Boolean Implements IDBClass.SelectAll
		Dim strSQL As String
		' WhereExpression is appended as given, so it must carry its own WHERE keyword, e.g.
		' "WHERE [points] > 10". Empty selects every row.
		strSQL = "SELECT * FROM [" & strTableName & "] " & WhereExpression
		m_dsIndex = 0
		Try
			m_ds.Tables(strTableName).Clear()
		Catch e As Exception
		End Try
		Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
	End Function
	
	
	Public Function Update() As Boolean Implements IDBClass.Update
		Dim strSQL As String = getUpdateStatement()
		Dim DR As DataRow
		If ExecSQL(strSQL, m_dbConn, m_ErrMessage, m_SqlTrn) Then
			' The database row is already updated, so True is returned even when there is no
			' cached row at the cursor to mirror. If ExecSQL fails, the function ends without a
			' Return and yields the default False.
			If Not m_ds.Tables.Contains(strTableName) OrElse m_dsIndex < 0 OrElse m_dsIndex >= m_ds.Tables(strTableName).Rows.Count Then Return True
			' The new values are copied into the cached row so a later MoveTo on this row reads
			' them back.
			DR = m_ds.Tables(strTableName).Rows(m_dsIndex)
			DR.Item("timestamp") = Me.m_timestamp
			DR.Item("sender") = Me.m_sender
			DR.Item("message") = Me.m_message
			DR.Item("points") = Me.m_points
			Return True
		End If
	End Function
	
	Public Function UpdateKeepLog() As Boolean
		' Logs the UPDATE text to ErrorLogFile instead of running it.
		Return UpdateKeepLog(Me.m_ErrorLogFile)
	End Function
	
	Public Function getUpdateStatement() As String
		Dim strSQL As String
		
		' Id appears only in the WHERE clause as the key. Text values are quoted with single
		' quotes doubled; the timestamp is converted to text and quoted; points and Id are
		' inserted as bare numbers.
		strSQL = "UPDATE [" & strTableName & "] " & "SET [timestamp] = '" & Replace(Me.m_timestamp, "'", "''") & "'," & "[sender] = '" & Replace(Me.m_sender, "'", "''") & "'," & "[message] = '" & Replace(Me.m_message, "'", "''") & "'," & "[points] = " & Me.m_points & " WHERE [Id] = " & Me.m_Id
		getUpdateStatement = strSQL
	End Function
	
	Public Function UpdateKeepLog(ByVal LogFile As String) As Boolean
		Dim sw As IO.StreamWriter
		Dim strSQL As String
		' Opened in append mode, so each call adds one line. The statement is only written, never
		' executed, and True is returned unless the writer throws.
		sw = New IO.StreamWriter(LogFile, True)
		strSQL = getUpdateStatement()
		sw.WriteLine(strSQL)
		sw.Close()
		Return True
	End Function

	Public Function AddNew() As Boolean Implements IDBClass.AddNew
		Dim strSQL As String = getAddNewStatement()
		If ExecSQL(strSQL, m_dbConn, m_ErrMessage, m_SqlTrn) Then
			' Reading MAX(Id) back into m_Id makes later Update or Delete calls target the largest
			' Id in the table.
			strSQL = "SELECT MAX(Id) as MaxId FROM " & strTableName
			AddNew = getSingleValueBySQL(strSQL, strTableName, "MaxId", Me.m_Id, m_dbConn, m_ErrMessage, m_SqlTrn)
			Return AddNew
		End If
		Return False
	End Function
	
	Public Function getAddNewStatement() As String
		Dim strFields As String
		Dim strValues As String
		Dim strSQL As String
		' Build Fields
		strFields = "[sender],[message],[points]"
		' Build Values
		strValues = "'" & Replace(Me.m_sender, "'", "''") & "'," & "'" & Replace(Me.m_message, "'", "''") & "'," & Me.m_points
		
		' timestamp and Id get no values in this INSERT, so the database's defaults apply to them.
		strSQL = "INSERT INTO [" & strTableName & "](" & strFields & ") VALUES(" & strValues & ")"
		getAddNewStatement = strSQL
	End Function
	
	Public Function AddNewKeepLog() As Boolean
		Return AddNewKeepLog(Me.m_ErrorLogFile)
	End Function
	
	Public Function AddNewKeepLog(ByVal LogFile As String) As Boolean
		Dim sw As IO.StreamWriter
		Dim strSQL As String
		sw = New IO.StreamWriter(LogFile, True)
		strSQL = getAddNewStatement()
		sw.WriteLine(strSQL)
		sw.Close()
		Return True
	End Function

	Public Function Delete() As Boolean Implements IDBClass.Delete
		Dim strSQL As String = getDeleteStatement()
		' Only the database row is removed; the cached row in m_ds and the field values remain.
		Return ExecSQL(strSQL, m_dbConn, m_ErrMessage, m_SqlTrn)
	End Function
	
	Public Function getDeleteStatement() As String
		Dim strSQL As String
		strSQL = "DELETE FROM [" & strTableName & "] WHERE Id = " & Me.m_Id
		getDeleteStatement = strSQL
	End Function
	
	Public Function DeleteKeepLog() As Boolean
		Return DeleteKeepLog(Me.m_ErrorLogFile)
	End Function
	Public Function DeleteKeepLog(ByVal LogFile As String) As Boolean
		Dim sw As IO.StreamWriter
		Dim strSQL As String
		' Same append-only logging as UpdateKeepLog: the DELETE text is written but not run.
		sw = New IO.StreamWriter(LogFile, True)
		strSQL = getDeleteStatement()
		sw.WriteLine(strSQL)
		sw.Close()
		Return True
	End Function
	
	Public Property ds() As DataSet Implements IDBClass.ds
		Get
			ds = m_ds
		End Get
		Set(ByVal Value As DataSet)
			' Assigning a new DataSet keeps the cursor index, and the cursor methods then look for
			' a table named strTableName inside it.
			m_ds = Value
		End Set
	End Property
	Public Property ErrorLogFile() As String Implements IDBClass.ErrorLogFile
		Get
			' An unset path reads back as an empty string.
			If m_ErrorLogFile Is Nothing Then Return ""
			ErrorLogFile = m_ErrorLogFile
		End Get
		Set(ByVal Value As String)
			m_ErrorLogFile = Value
		End Set
	End Property
	Public Property dbConn() As OleDbConnection Implements IDBClass.dbConn
		Get
			dbConn = m_dbConn
		End Get
		Set(ByVal Value As OleDbConnection)
			m_dbConn = Value
		End Set
	End Property
	Public Property SqlTrn() As OleDbTransaction Implements IDBClass.SqlTrn
		Get
			SqlTrn = m_SqlTrn
		End Get
		Set(ByVal Value As OleDbTransaction)
			m_SqlTrn = Value
		End Set
	End Property
	Public Property ErrMessage() As String Implements IDBClass.ErrMessage
		Get
			If m_ErrMessage Is Nothing Then Return ""
			ErrMessage = m_ErrMessage
		End Get
		Set(ByVal Value As String)
			m_ErrMessage = Value
		End Set
	End Property
	Public Property timestamp() As Date
		Get
			timestamp = m_timestamp
		End Get
		Set(ByVal Value As Date)
			m_timestamp = Value
		End Set
	End Property
	Public Property Id() As Long
		Get
			Id = m_Id
		End Get
		Set(ByVal Value As Long)
			m_Id = Value
		End Set
	End Property
	Public Property sender() As String
		Get
			If m_sender Is Nothing Then Return ""
			sender = m_sender
		End Get
		Set(ByVal Value As String)
			m_sender = Value
		End Set
	End Property
	Public Property message() As String
		Get
			If m_message Is Nothing Then Return ""
			message = m_message
		End Get
		Set(ByVal Value As String)
			m_message = Value
		End Set
	End Property
	Public Property points() As Long
		Get
			points = m_points
		End Get
		Set(ByVal Value As Long)
			m_points = Value
		End Set
	End Property
	
	Public ReadOnly Property dsIndex() As Integer Implements IDBClass.dsIndex
		Get
			' One-based: the first row reports 1, and a cursor parked past the end of 3 rows
			' reports 4.
			dsIndex = m_dsIndex + 1
		End Get
	End Property
	
	
	''' <summary>
	''' These fields hold the current row's values. LoadSearchedResult or the property setters fill
	''' them, and the statement builders read them.
	''' </summary>
	Private m_timestamp As Date
	Private m_Id As Long
	Private m_sender As String
	Private m_message As String
	Private m_points As Long
End Class
