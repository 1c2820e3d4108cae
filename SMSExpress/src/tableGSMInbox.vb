Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.IO

''' <summary>
''' Wraps the GSMInbox table as a record cursor. A search or SelectAll fills m_ds. The Move methods
''' copy one row into the m_ fields. Update, AddNew and Delete build SQL from those fields and run
''' it through the shared connection and transaction.
''' </summary>
Public Class tableGSMInbox
    Implements IDisposable
    Implements IDBClass

    ''' <summary>
    ''' The same name is used in every SQL statement and as the key of the DataTable inside m_ds, so
    ''' changing it changes both.
    ''' </summary>
    Public strTableName As String = "GSMInbox"
    Private m_ds As DataSet
    ''' <summary>
    ''' Zero-based cursor into the loaded rows. Searches reset it to 0, and a failed MoveNext parks
    ''' it at Rows.Count so that IsEndOfRecord turns true.
    ''' </summary>
    Private m_dsIndex As Integer = 0
    ''' <summary>
    ''' Log path used by the parameterless KeepLog overloads. It stays Nothing until ErrorLogFile is
    ''' set.
    ''' </summary>
    Private m_ErrorLogFile As String
    Private m_dbConn As OleDbConnection
    ''' <summary>
    ''' Nothing unless set through SqlTrn; whatever it holds is passed to every query and command
    ''' helper.
    ''' </summary>
    Private m_SqlTrn As OleDbTransaction = Nothing

    ''' <summary>
    ''' Last error text, set by LoadSearchedResult or handed to the helpers; ErrMessage returns ""
    ''' while it is Nothing.
    ''' </summary>
    Private m_ErrMessage As String

    ''' <summary>
    ''' These m_ fields are the current-record buffer. LoadSearchedResult fills them, and the
    ''' statement builders read them.
    ''' </summary>
    Private m_timestamp As Date
    Private m_Id As Long
    Private m_sender As String
    Private m_message As String
    Private m_status_id As enum_Status
    Private m_smstime As Date
    Private m_receiver As String

    ''' <summary>
    ''' Stored as a number in status_id; statements write the numeric value, so Read becomes 3.
    ''' </summary>
    Public Enum enum_Status
        Unread = 1
        Reading = 2
        Read = 3
    End Enum


    ''' <summary>
    ''' The connection is only kept, never opened or closed here, and the dataset is named after the
    ''' table.
    ''' </summary>
    Public Sub New(ByRef dbConn As OleDbConnection)
        m_ds = New DataSet(strTableName)
        m_dbConn = dbConn
    End Sub

    ''' <summary>
    ''' Only the dataset is released; the connection passed in is left alone.
    ''' </summary>
    Public Sub Dispose() Implements System.IDisposable.Dispose
        m_ds.Dispose()
        m_ds = Nothing
    End Sub

    ''' <summary>
    ''' Copies row Index of the loaded table into the m_ fields. When the index is out of range it
    ''' returns False and leaves the fields untouched. Only the empty-table-at-index-0 case sets "0
    ''' Record found."; other misses keep the old message. The Try also catches a missing table,
    ''' which occurs before any search, storing the exception text.
    ''' </summary>
    Private Function LoadSearchedResult(ByVal Index As Integer) As Boolean
        Try
            If m_ds.Tables(strTableName).Rows.Count <= 0 And Index = 0 Then
                m_ErrMessage = "0 Record found."
                Return False
            End If
            ' With 3 rows, indexes 0 to 2 load, while 3 or -1 return False.
            If m_ds.Tables(strTableName).Rows.Count <= Index Or Index < 0 Then
                Return False
            End If
        Catch ex As Exception
            m_ErrMessage = ex.Message
            Return False
        End Try

        Dim objRow As DataRow = m_ds.Tables(strTableName).Rows(Index)

        ' Each column is read on its own, so a DBNull or absent column falls back to a default for
        ' that field alone instead of aborting the whole load.
        Try
            m_timestamp = objRow("timestamp")
        Catch ex As Exception
            ' Falls back to the midnight date literal, the same default used for smstime.
            m_timestamp = DateAdd(DateInterval.Second, 0, #12:00:00 AM#)
        End Try

        Try
            m_Id = objRow("Id")
        Catch ex As Exception
            m_Id = 0
        End Try

        Try
            m_sender = objRow("sender")
        Catch ex As Exception
            m_sender = ""
        End Try

        Try
            m_message = objRow("message")
        Catch ex As Exception
            m_message = ""
        End Try

        Try
            m_status_id = objRow("status_id")
        Catch ex As Exception
            ' 0 is not one of the enum members, so a null status reads back as a value matching
            ' none of Unread, Reading or Read.
            m_status_id = 0
        End Try

        Try
            m_smstime = objRow("smstime")
        Catch ex As Exception
            m_smstime = DateAdd(DateInterval.Second, 0, #12:00:00 AM#)
        End Try

        Try
            m_receiver = objRow("receiver")
        Catch ex As Exception
            m_receiver = ""
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Returns False when the result set is empty, with the cursor left at 0.
    ''' </summary>
    Public Function MoveFirst() As Boolean Implements IDBClass.MoveFirst
        m_dsIndex = 0
        Return LoadSearchedResult(m_dsIndex)
    End Function

    ''' <summary>
    ''' The index only advances when the next row loads. On failure it jumps to Rows.Count, so with
    ''' 3 rows at index 2 it becomes 3 and IsEndOfRecord is true. The Contains check avoids touching
    ''' a table that no search has created.
    ''' </summary>
    Public Function MoveNext() As Boolean Implements IDBClass.MoveNext
        If LoadSearchedResult(m_dsIndex + 1) Then
            m_dsIndex += 1
            Return True
        Else
            If m_ds.Tables.Contains(strTableName) Then m_dsIndex = m_ds.Tables(strTableName).Rows.Count
            Return False
        End If
    End Function

    ''' <summary>
    ''' On failure the index stays where it is. From the end position this loads the last row: with
    ''' 3 rows, index 3 loads row 2.
    ''' </summary>
    Public Function MovePrevious() As Boolean Implements IDBClass.MovePrevious
        If LoadSearchedResult(m_dsIndex - 1) Then
            m_dsIndex -= 1
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' The index is set before loading, so a failed MoveTo still moves the cursor. MoveTo(10) on 3
    ''' rows makes IsEndOfRecord true.
    ''' </summary>
    Public Function MoveTo(ByVal vRow As Integer) As Boolean Implements IDBClass.MoveTo
        m_dsIndex = vRow
        Return LoadSearchedResult(m_dsIndex)
    End Function

    ''' <summary>
    ''' Needs a prior search or SelectAll so that the table exists in m_ds.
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

    ''' <summary>
    ''' With Option Strict Off the Date is concatenated through its default string conversion, so
    ''' the SQL text follows the current culture's date format. The non-whole-word form wraps that
    ''' text in % for LIKE.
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
            ' Clearing stops the new result from being appended to the old rows. The empty Catch
            ' covers the first search, when the table does not exist yet.
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    ''' <summary>
    ''' strLogic goes between the column and the value, so "&gt;" with 5 gives "WHERE [Id] &gt; 5".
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
        Catch ex As Exception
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
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    ''' <summary>
    ''' The enum is concatenated as its number, so Unread gives "[status_id] = 1".
    ''' </summary>
    Public Function searchBystatus_id(ByVal status_id As enum_Status, Optional ByVal strLogic As String = "=") As Boolean
        Dim strSQL As String
        strSQL = "SELECT * FROM [" & strTableName & "] WHERE [status_id] " & strLogic & " " & status_id
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Public Function searchBysmstime(ByVal smstime As Date, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord Then
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [smstime] = '" & Replace(smstime, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [smstime] LIKE '%" & Replace(smstime, "'", "''") & "%'"
        End If
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Public Function searchByreceiver(ByVal receiver As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord Then
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [receiver] = '" & Replace(receiver, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [receiver] LIKE '%" & Replace(receiver, "'", "''") & "%'"
        End If
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    ''' <summary>
    ''' WhereExpression is appended verbatim after the table name, so it must carry its own WHERE
    ''' keyword, as in "WHERE [status_id] = 1". An empty string loads every row.
    ''' </summary>
    Public Function SelectAll(Optional ByVal WhereExpression As String = "") As Boolean Implements IDBClass.SelectAll
        Dim strSQL As String = "SELECT * FROM [" & strTableName & "] " & WhereExpression
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    ''' <summary>
    ''' The cached row is written only after the SQL succeeds, keeping m_ds in step with the
    ''' database. If the cursor is off the rows, for example at the end position, it still returns
    ''' True with nothing cached to change. Id is not copied because it is the WHERE key.
    ''' </summary>
    Public Function Update() As Boolean Implements IDBClass.Update
        Dim strSQL As String = getUpdateStatement()
        If ExecSQL(strSQL, m_dbConn, m_ErrMessage, m_SqlTrn) Then
            If Not m_ds.Tables.Contains(strTableName) OrElse m_dsIndex < 0 OrElse m_dsIndex >= m_ds.Tables(strTableName).Rows.Count Then Return True
            Dim objRow As DataRow = m_ds.Tables(strTableName).Rows(m_dsIndex)
            objRow("timestamp") = m_timestamp
            objRow("sender") = m_sender
            objRow("message") = m_message
            objRow("status_id") = m_status_id
            objRow("smstime") = m_smstime
            objRow("receiver") = m_receiver

            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Writes the UPDATE text to the log instead of executing it, using the path from ErrorLogFile.
    ''' </summary>
    Public Function UpdateKeepLog() As Boolean
        Return UpdateKeepLog(m_ErrorLogFile)
    End Function

    ''' <summary>
    ''' Every column except Id is set from the m_ fields, with single quotes doubled, so it's
    ''' becomes 'it''s'. Rows are matched by m_Id, so load or assign the Id first.
    ''' </summary>
    Public Function getUpdateStatement() As String
        Dim strSQL As String
        strSQL = "UPDATE [" & strTableName & "] SET " & _
        "[timestamp] = '" & Replace(m_timestamp, "'", "''") & _
        "',[sender] = '" & Replace(m_sender, "'", "''") & _
        "',[message] = '" & Replace(m_message, "'", "''") & _
        "',[status_id] = " & m_status_id & _
        ",[smstime] = '" & Replace(m_smstime, "'", "''") & _
        "',[receiver] = '" & Replace(m_receiver, "'", "''") & "' WHERE [Id] = " & m_Id
        Return strSQL
    End Function

    ''' <summary>
    ''' The StreamWriter opens in append mode, creating the file if absent. The method returns True
    ''' after writing and never touches the database.
    ''' </summary>
    Public Function UpdateKeepLog(ByVal LogFile As String) As Boolean
        Dim objStreamWriter As New StreamWriter(LogFile, True)
        Dim strSQL As String
        strSQL = getUpdateStatement()
        objStreamWriter.WriteLine(strSQL)
        objStreamWriter.Close()
        Return True
    End Function

    ''' <summary>
    ''' After the insert succeeds, the MAX(Id) query supplies the new key. m_Id is handed to
    ''' getSingleValueBySQL as the destination for MaxId, so later Update or Delete calls target the
    ''' inserted row.
    ''' </summary>
    Public Function AddNew() As Boolean Implements IDBClass.AddNew
        Dim strSQL As String = getAddNewStatement()
        If ExecSQL(strSQL, m_dbConn, m_ErrMessage, m_SqlTrn) Then
            Dim strSQL2 As String = "SELECT MAX(Id) as MaxId FROM " & strTableName
            Return getSingleValueBySQL(strSQL2, strTableName, "MaxId", m_Id, m_dbConn, m_ErrMessage, m_SqlTrn)
        End If
        Return False
    End Function

    ''' <summary>
    ''' timestamp and Id are left out of the column list, so the database supplies them. Status goes
    ''' in unquoted as its number, and the other values go in quoted.
    ''' </summary>
    Public Function getAddNewStatement() As String
        Dim strSQL As String
        strSQL = "INSERT INTO [" & strTableName & "]([sender],[message],[status_id],[smstime],[receiver]) VALUES(" & _
        "'" & Replace(m_sender, "'", "''") & "'" & _
        ",'" & Replace(m_message, "'", "''") & "'" & _
        "," & m_status_id & _
        ",'" & Replace(m_smstime, "'", "''") & "'" & _
        ",'" & Replace(m_receiver, "'", "''") & "'" & _
        ")"
        Return strSQL
    End Function

    Public Function AddNewKeepLog() As Boolean
        Return AddNewKeepLog(m_ErrorLogFile)
    End Function

    ''' <summary>
    ''' Like UpdateKeepLog, this appends the statement text and returns True without running it.
    ''' </summary>
    Public Function AddNewKeepLog(ByVal LogFile As String) As Boolean
        Dim objStreamWriter As New StreamWriter(LogFile, True)
        Dim strSQL As String
        strSQL = getAddNewStatement()
        objStreamWriter.WriteLine(strSQL)
        objStreamWriter.Close()
        Return True
    End Function

    ''' <summary>
    ''' Deletes by m_Id only. The cached row and cursor are left unchanged, so the record stays in
    ''' m_ds until the next search.
    ''' </summary>
    Public Function Delete() As Boolean Implements IDBClass.Delete
        Dim strSQL As String = getDeleteStatement()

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

    ''' <summary>
    ''' Appends the DELETE text built from the current m_Id and returns True without executing it.
    ''' </summary>
    Public Function DeleteKeepLog(ByVal LogFile As String) As Boolean
        Dim objStreamWriter As New StreamWriter(LogFile, True)
        Dim strSQL As String
        strSQL = getDeleteStatement()
        objStreamWriter.WriteLine(strSQL)
        objStreamWriter.Close()
        Return True
    End Function

    ''' <summary>
    ''' Replacing the dataset changes what the cursor methods read. The new one needs a table named
    ''' strTableName for searches and moves to work.
    ''' </summary>
    Public Property ds() As DataSet Implements IDBClass.ds
        Get
            Return m_ds
        End Get
        Set(ByVal NewValue As DataSet)
            m_ds = NewValue
        End Set
    End Property

    Public Property ErrorLogFile() As String Implements IDBClass.ErrorLogFile
        Get
            If m_ErrorLogFile Is Nothing Then Return ""
            Return m_ErrorLogFile
        End Get
        Set(ByVal value As String)
            m_ErrorLogFile = value
        End Set
    End Property

    Public Property dbConn() As OleDbConnection Implements IDBClass.dbConn
        Get
            Return m_dbConn
        End Get
        Set(ByVal value As OleDbConnection)
            m_dbConn = value
        End Set
    End Property

    Public Property SqlTrn() As OleDbTransaction Implements IDBClass.SqlTrn
        Get
            Return m_SqlTrn
        End Get
        Set(ByVal value As OleDbTransaction)
            m_SqlTrn = value
        End Set
    End Property

    Public Property ErrMessage() As String Implements IDBClass.ErrMessage
        Get
            If m_ErrMessage Is Nothing Then Return ""
            Return m_ErrMessage
        End Get
        Set(ByVal value As String)
            m_ErrMessage = value
        End Set
    End Property

    Public Property timestamp() As Date
        Get
            Return m_timestamp
        End Get
        Set(ByVal value As Date)
            m_timestamp = value
        End Set
    End Property


    Public Property Id() As Long
        Get
            Return m_Id
        End Get
        Set(ByVal value As Long)
            m_Id = value
        End Set
    End Property


    Public Property sender() As String
        Get
            If m_sender Is Nothing Then Return ""
            Return m_sender
        End Get
        Set(ByVal value As String)
            m_sender = value
        End Set
    End Property


    Public Property message() As String
        Get
            If m_message Is Nothing Then Return ""
            Return m_message
        End Get
        Set(ByVal value As String)
            m_message = value
        End Set
    End Property


    Public Property status_id() As enum_Status
        Get
            Return m_status_id
        End Get
        Set(ByVal value As enum_Status)
            m_status_id = value
        End Set
    End Property


    Public Property smstime() As Date
        Get
            Return m_smstime
        End Get
        Set(ByVal value As Date)
            m_smstime = value
        End Set
    End Property


    Public Property receiver() As String
        Get
            If m_receiver Is Nothing Then Return ""
            Return m_receiver
        End Get
        Set(ByVal value As String)
            m_receiver = value
        End Set
    End Property

    ''' <summary>
    ''' Reports the cursor one-based: row index 2 shows 3, and the end position after 3 rows shows
    ''' 4.
    ''' </summary>
    Public ReadOnly Property dsIndex() As Integer Implements IDBClass.dsIndex
        Get
            Return m_dsIndex + 1
        End Get
    End Property

End Class
