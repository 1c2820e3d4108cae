Option Explicit On

Imports System.Data.OleDb
Imports System.Windows.Forms


''' <summary>
''' Holds one Services row at a time in its fields. Search methods fill m_ds with the matching rows,
''' and the Move methods copy a chosen row into the fields. Update, AddNew and Delete turn the
''' fields into SQL that runs on m_dbConn, inside m_SqlTrn when one is set. The KeepLog variants
''' build the same SQL but only append it to a file.
''' </summary>
Public Class tableServices : Implements IDisposable : Implements IDBClass
    ''' <summary>
    ''' Every query and every lookup in m_ds uses this name, so changing it retargets both the SQL
    ''' text and the cached DataTable.
    ''' </summary>
    Public strTableName As String = "Services"

    Private m_ds As DataSet ' temp storage
    ''' <summary>
    ''' Zero-based position of the loaded row in m_ds. After MoveNext runs off the end it can equal
    ''' the row count, which IsEndOfRecord reads as the end.
    ''' </summary>
    Private m_dsIndex As Integer = 0 ' temp storage
    Private m_ErrorLogFile As String ' if the value != Nothing, record the AddNewKeepLog(), DeleteKeepLog(), UpdateKeepLog() record to this file
    Private m_dbConn As OleDbConnection
    ''' <summary>
    ''' Nothing by default. Every statement passes this value on, so setting SqlTrn makes searches
    ''' and writes share one transaction.
    ''' </summary>
    Private m_SqlTrn As OleDbTransaction = Nothing
    ''' <summary>
    ''' LoadSearchedResult writes this, and it is passed into every SQL helper. Read it back through
    ''' ErrMessage after a call returns False.
    ''' </summary>
    Private m_ErrMessage As String

    Private m_timestamp As Date
    Private m_Id As Long
    Private m_name As String
    Private m_SMSC As String
    Private m_TelcoPrefix As String


    ''' <summary>
    ''' The DataSet starts with no tables. The first search creates the table named strTableName,
    ''' which is why every search wraps Clear in a Try.
    ''' </summary>
    Public Sub New(ByRef dbConn As OleDbConnection)
        m_ds = New DataSet(strTableName)
        m_dbConn = dbConn
    End Sub

    ''' <summary>
    ''' Only the DataSet is released; m_dbConn is not touched here.
    ''' </summary>
    Public Sub Dispose() Implements System.IDisposable.Dispose
        m_ds.Dispose()
        m_ds = Nothing
    End Sub

    ''' <summary>
    ''' Copies row Index of the cached table into the fields and returns True, or returns False when
    ''' Index is out of range. With 3 rows, Index 3 or -1 fails and the fields keep their old
    ''' values. Before any search, Tables(strTableName) is Nothing, so the Rows access throws and
    ''' the exception message is stored.
    ''' </summary>
    Private Function LoadSearchedResult(ByVal Index As Integer) As Boolean
        Try

            ' Only an empty table asked for row 0 sets this message. MoveFirst on an empty result
            ' therefore explains itself, while stepping past the end leaves ErrMessage as it was.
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

        Dim rowInLoading As DataRow = m_ds.Tables(strTableName).Rows(Index)
        ' Each column is read in its own Try, so a DBNull or missing column resets only that field
        ' and the row still loads. The defaults are the default Date, 0, or an empty string.
        Try
            m_timestamp = CDate(rowInLoading("timestamp"))
        Catch ex As Exception
            m_timestamp = Nothing
        End Try
        Try
            m_Id = CLng(rowInLoading("Id"))
        Catch ex As Exception
            m_Id = 0
        End Try
        Try
            m_name = CStr(rowInLoading("name"))
        Catch ex As Exception
            m_name = ""
        End Try
        Try
            m_SMSC = CStr(rowInLoading("SMSC"))
        Catch ex As Exception
            m_SMSC = ""
        End Try
        Try
            m_TelcoPrefix = CStr(rowInLoading("TelcoPrefix"))
        Catch ex As Exception
            m_TelcoPrefix = ""
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Resets to row 0 and loads it. Searches fill m_ds without loading any row, so call this or
    ''' MoveTo before reading the fields.
    ''' </summary>
    Public Function MoveFirst() As Boolean Implements IDBClass.MoveFirst
        m_dsIndex = 0

        Return LoadSearchedResult(m_dsIndex)
    End Function

    ''' <summary>
    ''' The index advances only when the next row loads. On failure it is pinned to the row count:
    ''' with 3 rows at index 2, the attempt on 3 fails, m_dsIndex becomes 3 and IsEndOfRecord turns
    ''' True, which ends a read loop.
    ''' </summary>
    Public Function MoveNext() As Boolean Implements IDBClass.MoveNext
        If LoadSearchedResult(m_dsIndex + 1) = True Then
            m_dsIndex = m_dsIndex + 1
            Return True
        End If
        If m_ds.Tables.Contains(strTableName) Then m_dsIndex = m_ds.Tables(strTableName).Rows.Count
        Return False
    End Function

    ''' <summary>
    ''' Unlike MoveNext, a failed step back leaves m_dsIndex where it was, so at row 0 it stays 0
    ''' and the fields are unchanged.
    ''' </summary>
    Public Function MovePrevious() As Boolean Implements IDBClass.MovePrevious
        If LoadSearchedResult(m_dsIndex - 1) = True Then
            m_dsIndex = m_dsIndex - 1
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' The index is stored before the load and is kept even when the load fails. MoveTo(5) on 3
    ''' rows returns False but leaves m_dsIndex at 5, so IsEndOfRecord reports True. MoveTo(-1)
    ''' leaves -1, which IsEndOfRecord does not treat as the end.
    ''' </summary>
    Public Function MoveTo(ByVal vRow As Integer) As Boolean Implements IDBClass.MoveTo
        m_dsIndex = vRow

        Return LoadSearchedResult(m_dsIndex)
    End Function

    ''' <summary>
    ''' True once m_dsIndex reaches the row count. It needs a table created by an earlier search,
    ''' since Tables(strTableName) is Nothing before that.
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
    ''' CStr formats the date with the current culture, so the text compared against [timestamp]
    ''' follows the machine's date settings. Without matchWholeWord the text is wrapped in % for a
    ''' LIKE substring match.
    ''' </summary>
    Public Function searchBytimestamp(ByVal timestamp As Date, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord = True Then
            ' Doubling single quotes keeps a value such as it's (written it''s in the SQL) inside
            ' the string literal.
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [timestamp] = '" & Replace(CStr(timestamp), "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [timestamp] LIKE '%" & Replace(CStr(timestamp), "'", "''") & "%'"
        End If
        m_dsIndex = 0
        ' Clear drops the previous rows but keeps the table's columns. The Try absorbs the failure
        ' when no search has created the table yet.
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    ''' <summary>
    ''' strLogic is placed unchanged between [Id] and the number, so Id 5 with "&gt;=" produces
    ''' WHERE [Id] &gt;= 5.
    ''' </summary>
    Public Function searchById(ByVal Id As Long, Optional ByVal strLogic As String = "=") As Boolean
        Dim strSQL As String = "SELECT * FROM [" & strTableName & "] WHERE [Id] " & strLogic & " " & CStr(Id)
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    ''' <summary>
    ''' With matchWholeWord False, "abc" becomes LIKE '%abc%' and matches any name containing abc.
    ''' With True, only an exact match is returned.
    ''' </summary>
    Public Function searchByname(ByVal name As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord = True Then
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [name] = '" & Replace(name, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [name] LIKE '%" & Replace(name, "'", "''") & "%'"
        End If
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Public Function searchBySMSC(ByVal SMSC As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord = True Then
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [SMSC] = '" & Replace(SMSC, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [SMSC] LIKE '%" & Replace(SMSC, "'", "''") & "%'"
        End If
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Public Function searchByTelcoPrefix(ByVal TelcoPrefix As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord = True Then
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [TelcoPrefix] = '" & Replace(TelcoPrefix, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [TelcoPrefix] LIKE '%" & Replace(TelcoPrefix, "'", "''") & "%'"
        End If
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function


    ''' <summary>
    ''' WhereExpression is appended right after the table name, so it must carry its own WHERE or
    ''' ORDER BY keyword. The default empty string returns every row.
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
    ''' Writes all fields to the row whose Id is m_Id, then mirrors the change into the cached row.
    ''' If that cached row is not the one updated, m_ds keeps its old values while the database has
    ''' changed, and True is still returned.
    ''' </summary>
    Public Function Update() As Boolean Implements IDBClass.Update
        Dim strSQL As String = getUpdateStatement()

        If ExecSQL(strSQL, m_dbConn, m_ErrMessage, m_sqlTrn) = True Then
            ' Update the dataset according to the update statement
            If Not m_ds.Tables.Contains(strTableName) OrElse m_dsIndex < 0 OrElse m_dsIndex >= m_ds.Tables(strTableName).Rows.Count OrElse m_ds.Tables(strTableName).Rows(m_dsIndex)("Id") <> m_Id Then Return True
            Dim rowInLoading As DataRow = m_ds.Tables(strTableName).Rows(m_dsIndex)
            rowInLoading("timestamp") = m_timestamp
            rowInLoading("name") = m_name
            rowInLoading("SMSC") = m_SMSC
            rowInLoading("TelcoPrefix") = m_TelcoPrefix
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Reads the m_ErrorLogFile field rather than the ErrorLogFile property, so a path must be set
    ''' before this is called.
    ''' </summary>
    Public Function UpdateKeepLog() As Boolean
        Return UpdateKeepLog(m_ErrorLogFile)
    End Function
    
    ''' <summary>
    ''' Builds the UPDATE from the current fields without running it. Every column, timestamp
    ''' included, is overwritten for the row chosen by Id; for m_Id 7 the statement ends with WHERE
    ''' [Id] = 7. The timestamp goes in as CStr text in the current culture's format.
    ''' </summary>
    Public Function getUpdateStatement() As String
        Dim strSQL, strLog As String

        strSQL = ""
        strSQL += "UPDATE [" & strTableName & "] SET "
                                            strLog = "[timestamp] = '" & Replace(CStr(m_timestamp), "'", "''") & "'"
                                            strSQL += strLog
        strSQL += ",[name] = '" & Replace(m_name, "'", "''") & "'"
        strSQL += ",[SMSC] = '" & Replace(m_SMSC, "'", "''") & "'"
        strSQL += ",[TelcoPrefix] = '" & Replace(m_TelcoPrefix, "'", "''") & "'"
        strSQL += " WHERE [Id] = " & CStr(m_Id)


        Return strSQL
    End Function
    ''' <summary>
    ''' Opens LogFile in append mode, writes the statement as one line, and closes the file. It
    ''' never runs the SQL, and it returns True whenever no exception is thrown.
    ''' </summary>
    Public Function UpdateKeepLog(ByVal LogFile As String) As Boolean
        Dim oSW As New System.IO.StreamWriter(LogFile, True)
        Dim strSQL As String
        strSQL = getUpdateStatement()
        oSW.WriteLine(strSQL)
        oSW.Close()
        Return True
    End Function
    
    ''' <summary>
    ''' Inserts the current name, SMSC and TelcoPrefix, then queries MAX(Id) and passes m_Id to
    ''' getSingleValueBySQL along with that query. The new row is not added to m_ds, and m_dsIndex
    ''' is unchanged.
    ''' </summary>
    Public Function AddNew() As Boolean Implements IDBClass.AddNew
        Dim strSQL As String = getAddNewStatement()

        If ExecSQL(strSQL, m_dbConn, m_ErrMessage, m_SqlTrn) = True Then
            Dim strSQLGetNew As String = "SELECT MAX(Id) as MaxId FROM " & strTableName
            If getSingleValueBySQL(strSQLGetNew, strTableName, "MaxId", m_Id, m_dbConn, m_ErrMessage, m_SqlTrn) = True Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' [Id] and [timestamp] are not listed, so the new row's values for them come from the table,
    ''' not from this object's fields.
    ''' </summary>
    Public Function getAddNewStatement() As String
        Dim strSQL As String

        strSQL = ""
        strSQL += "INSERT INTO [" & strTableName & "]("
        strSQL += "[name]"
        strSQL += ",[SMSC]"
        strSQL += ",[TelcoPrefix]"
        strSQL += ") VALUES("
        strSQL += "'" & Replace(m_name, "'", "''") & "'"
        strSQL += ",'" & Replace(m_SMSC, "'", "''") & "'"
        strSQL += ",'" & Replace(m_TelcoPrefix, "'", "''") & "'"
        strSQL += ")"

        Return strSQL
    End Function
    Public Function AddNewKeepLog() As Boolean
        Return AddNewKeepLog(m_ErrorLogFile)
    End Function
    Public Function AddNewKeepLog(ByVal LogFile As String) As Boolean
        Dim oSW As New System.IO.StreamWriter(LogFile, True)
        Dim strSQL As String
        strSQL = getAddNewStatement()
        oSW.WriteLine(strSQL)
        oSW.Close()
        Return True
    End Function

    ''' <summary>
    ''' Deletes by m_Id only. The cached row stays in m_ds and m_dsIndex does not move, so search
    ''' again to see the table without it.
    ''' </summary>
    Public Function Delete() As Boolean Implements IDBClass.Delete
        Dim strSQL As String = getDeleteStatement()
        Return ExecSQL(strSQL, m_dbConn, m_ErrMessage, m_sqlTrn)
    End Function

    ''' <summary>
    ''' Id is numeric, so it is appended without quotes. After a failed Id read m_Id is 0, and the
    ''' statement then targets Id 0.
    ''' </summary>
    Public Function getDeleteStatement() As String
        Dim strSQL As String
        strSQL = "DELETE FROM [" & strTableName & "] WHERE Id = " & CStr(m_Id)
        Return strSQL
    End Function
    Public Function DeleteKeepLog() As Boolean
        Return DeleteKeepLog(m_ErrorLogFile)
    End Function
    Public Function DeleteKeepLog(ByVal LogFile As String) As Boolean
        Dim oSW As New System.IO.StreamWriter(LogFile, True)
        Dim strSQL As String
        strSQL = getDeleteStatement()
        oSW.WriteLine(strSQL)
        oSW.Close()
        Return True
    End Function

    ''' <summary>
    ''' A replacement DataSet is used by all later searches, moves and Dispose. Its table must be
    ''' named strTableName to be found.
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
    ''' The getter turns Nothing into an empty string, but the parameterless KeepLog overloads read
    ''' the field itself.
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
    ''' Passed as is to each search and write helper, so set it before the calls that belong to the
    ''' transaction.
    ''' </summary>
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
    ''' Update sends this value to the database; AddNew leaves it out of the INSERT.
    ''' </summary>
    Public Property timestamp() As Date
        Get
            Return m_timestamp
        End Get
        Set(ByVal Value As Date)
            m_timestamp = Value
        End Set
    End Property

    ''' <summary>
    ''' Update and Delete both choose their target row by this value, so set it (or load a row)
    ''' before calling them.
    ''' </summary>
    Public Property Id() As Long
        Get
            Return m_Id
        End Get
        Set(ByVal Value As Long)
            m_Id = Value
        End Set
    End Property

    Public Property name() As String
        Get
            If m_name Is Nothing Then
                Return ""
            Else
                Return m_name
            End If
        End Get
        Set(ByVal Value As String)
            m_name = Value
        End Set
    End Property

    Public Property SMSC() As String
        Get
            If m_SMSC Is Nothing Then
                Return ""
            Else
                Return m_SMSC
            End If
        End Get
        Set(ByVal Value As String)
            m_SMSC = Value
        End Set
    End Property

    Public Property TelcoPrefix() As String
        Get
            If m_TelcoPrefix Is Nothing Then
                Return ""
            Else
                Return m_TelcoPrefix
            End If
        End Get
        Set(ByVal Value As String)
            m_TelcoPrefix = Value
        End Set
    End Property

    ''' <summary>
    ''' One-based for display: row 0 reports 1, and after MoveNext runs off 3 rows it reports 4.
    ''' </summary>
    Public ReadOnly Property dsIndex() As Integer Implements IDBClass.dsIndex
        Get
            Return m_dsIndex + 1
        End Get
    End Property

End Class


''' <summary>
''' Same record-at-a-time wrapper as tableServices, for the Rules_folder table, whose only column
''' set from outside the key and timestamp is foldername. Searches fill m_ds, the Move methods load
''' one row into the fields, and Update, AddNew and Delete turn those fields into SQL.
''' </summary>
Public Class tableRulesFolder : Implements IDisposable : Implements IDBClass
    Public strTableName As String = "Rules_folder"

    Private m_ds As DataSet ' temp storage
    ''' <summary>
    ''' Zero-based cursor into m_ds. Searches reset it to 0, and a failed MoveNext can push it to
    ''' the row count.
    ''' </summary>
    Private m_dsIndex As Integer = 0 ' temp storage
    Private m_ErrorLogFile As String ' if the value != Nothing, record the AddNewKeepLog(), DeleteKeepLog(), UpdateKeepLog() record to this file
    Private m_dbConn As OleDbConnection
    Private m_SqlTrn As OleDbTransaction = Nothing
    Private m_ErrMessage As String

    Private m_timestamp As Date
    Private m_Id As Long
    Private m_foldername As String


    ''' <summary>
    ''' No table exists in the DataSet until the first search fills one named strTableName.
    ''' </summary>
    Public Sub New(ByRef dbConn As OleDbConnection)
        m_ds = New DataSet(strTableName)
        m_dbConn = dbConn
    End Sub

    Public Sub Dispose() Implements System.IDisposable.Dispose
        m_ds.Dispose()
        m_ds = Nothing
    End Sub

    ''' <summary>
    ''' Returns False without changing the fields when Index falls outside the cached rows. For
    ''' example, 2 rows reject Index 2 and -1.
    ''' </summary>
    Private Function LoadSearchedResult(ByVal Index As Integer) As Boolean
        Try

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

        Dim rowInLoading As DataRow = m_ds.Tables(strTableName).Rows(Index)
        Try
            m_timestamp = CDate(rowInLoading("timestamp"))
        Catch ex As Exception
            ' A DBNull or unconvertible timestamp falls back to the default Date instead of
            ' failing the whole load.
            m_timestamp = Nothing
        End Try
        Try
            m_Id = CLng(rowInLoading("Id"))
        Catch ex As Exception
            m_Id = 0
        End Try
        Try
            m_foldername = CStr(rowInLoading("foldername"))
        Catch ex As Exception
            m_foldername = ""
        End Try

        Return True
    End Function

    Public Function MoveFirst() As Boolean Implements IDBClass.MoveFirst
        m_dsIndex = 0

        Return LoadSearchedResult(m_dsIndex)
    End Function

    ''' <summary>
    ''' When no next row exists, the cursor jumps to the row count so IsEndOfRecord becomes True.
    ''' With 2 rows at index 1, it becomes 2.
    ''' </summary>
    Public Function MoveNext() As Boolean Implements IDBClass.MoveNext
        If LoadSearchedResult(m_dsIndex + 1) = True Then
            m_dsIndex = m_dsIndex + 1
            Return True
        End If
        If m_ds.Tables.Contains(strTableName) Then m_dsIndex = m_ds.Tables(strTableName).Rows.Count
        Return False
    End Function

    Public Function MovePrevious() As Boolean Implements IDBClass.MovePrevious
        If LoadSearchedResult(m_dsIndex - 1) = True Then
            m_dsIndex = m_dsIndex - 1
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Keeps vRow even when it is out of range, so IsEndOfRecord reflects the requested position.
    ''' </summary>
    Public Function MoveTo(ByVal vRow As Integer) As Boolean Implements IDBClass.MoveTo
        m_dsIndex = vRow

        Return LoadSearchedResult(m_dsIndex)
    End Function

    ''' <summary>
    ''' Compares the cursor with the row count; a negative cursor set by MoveTo is not reported as
    ''' the end.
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
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [timestamp] = '" & Replace(CStr(timestamp), "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [timestamp] LIKE '%" & Replace(CStr(timestamp), "'", "''") & "%'"
        End If
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Public Function searchById(ByVal Id As Long, Optional ByVal strLogic As String = "=") As Boolean
        Dim strSQL As String = "SELECT * FROM [" & strTableName & "] WHERE [Id] " & strLogic & " " & CStr(Id)
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    ''' <summary>
    ''' Quotes are doubled before the value goes into the literal. Without matchWholeWord, LIKE
    ''' '%x%' matches any folder name containing x.
    ''' </summary>
    Public Function searchByfoldername(ByVal foldername As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord = True Then
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [foldername] = '" & Replace(foldername, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [foldername] LIKE '%" & Replace(foldername, "'", "''") & "%'"
        End If
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    ''' <summary>
    ''' The caller supplies the full clause, keyword included, such as WHERE [foldername] = 'x'. An
    ''' empty string selects all rows.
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
    ''' After the UPDATE succeeds, the cached row is refreshed only if the cursor is in range and
    ''' that row still has Id m_Id. Either way a successful statement returns True.
    ''' </summary>
    Public Function Update() As Boolean Implements IDBClass.Update
        Dim strSQL As String = getUpdateStatement()

        If ExecSQL(strSQL, m_dbConn, m_ErrMessage, m_sqlTrn) = True Then
            ' Update the dataset according to the update statement
            If Not m_ds.Tables.Contains(strTableName) OrElse m_dsIndex < 0 OrElse m_dsIndex >= m_ds.Tables(strTableName).Rows.Count OrElse m_ds.Tables(strTableName).Rows(m_dsIndex)("Id") <> m_Id Then Return True
            Dim rowInLoading As DataRow = m_ds.Tables(strTableName).Rows(m_dsIndex)
            rowInLoading("timestamp") = m_timestamp
            rowInLoading("foldername") = m_foldername
            Return True
        Else
            Return False
        End If
    End Function

    Public Function UpdateKeepLog() As Boolean
        Return UpdateKeepLog(m_ErrorLogFile)
    End Function
    
    ''' <summary>
    ''' Overwrites timestamp (as culture-formatted CStr text) and foldername on the row whose Id
    ''' equals m_Id; nothing is executed here.
    ''' </summary>
    Public Function getUpdateStatement() As String
        Dim strSQL, strLog As String

        strSQL = ""
        strSQL += "UPDATE [" & strTableName & "] SET "
                                            strLog = "[timestamp] = '" & Replace(CStr(m_timestamp), "'", "''") & "'"
                                            strSQL += strLog
        strSQL += ",[foldername] = '" & Replace(m_foldername, "'", "''") & "'"
        strSQL += " WHERE [Id] = " & CStr(m_Id)


        Return strSQL
    End Function
    ''' <summary>
    ''' Appends the UPDATE text to LogFile and returns True. The database is not touched.
    ''' </summary>
    Public Function UpdateKeepLog(ByVal LogFile As String) As Boolean
        Dim oSW As New System.IO.StreamWriter(LogFile, True)
        Dim strSQL As String
        strSQL = getUpdateStatement()
        oSW.WriteLine(strSQL)
        oSW.Close()
        Return True
    End Function
    
    ''' <summary>
    ''' After the INSERT, queries MAX(Id) and passes m_Id with it to getSingleValueBySQL. m_ds is
    ''' not given the new row.
    ''' </summary>
    Public Function AddNew() As Boolean Implements IDBClass.AddNew
        Dim strSQL As String = getAddNewStatement()

        If ExecSQL(strSQL, m_dbConn, m_ErrMessage, m_SqlTrn) = True Then
            Dim strSQLGetNew As String = "SELECT MAX(Id) as MaxId FROM " & strTableName
            If getSingleValueBySQL(strSQLGetNew, strTableName, "MaxId", m_Id, m_dbConn, m_ErrMessage, m_SqlTrn) = True Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Only foldername is inserted, so Id and timestamp for the new row come from the table.
    ''' </summary>
    Public Function getAddNewStatement() As String
        Dim strSQL As String

        strSQL = "INSERT INTO [" & strTableName & "]([foldername]) VALUES('" & Replace(m_foldername, "'", "''") & "')"

        Return strSQL
    End Function
    Public Function AddNewKeepLog() As Boolean
        Return AddNewKeepLog(m_ErrorLogFile)
    End Function
    Public Function AddNewKeepLog(ByVal LogFile As String) As Boolean
        Dim oSW As New System.IO.StreamWriter(LogFile, True)
        Dim strSQL As String
        strSQL = getAddNewStatement()
        oSW.WriteLine(strSQL)
        oSW.Close()
        Return True
    End Function

    ''' <summary>
    ''' Removes the row with Id m_Id from the database only; m_ds still holds it until the next
    ''' search.
    ''' </summary>
    Public Function Delete() As Boolean Implements IDBClass.Delete
        Dim strSQL As String = getDeleteStatement()
        Return ExecSQL(strSQL, m_dbConn, m_ErrMessage, m_sqlTrn)
    End Function

    Public Function getDeleteStatement() As String
        Dim strSQL As String
        strSQL = "DELETE FROM [" & strTableName & "] WHERE Id = " & CStr(m_Id)
        Return strSQL
    End Function
    Public Function DeleteKeepLog() As Boolean
        Return DeleteKeepLog(m_ErrorLogFile)
    End Function
    Public Function DeleteKeepLog(ByVal LogFile As String) As Boolean
        Dim oSW As New System.IO.StreamWriter(LogFile, True)
        Dim strSQL As String
        strSQL = getDeleteStatement()
        oSW.WriteLine(strSQL)
        oSW.Close()
        Return True
    End Function

    ''' <summary>
    ''' Swapping the DataSet redirects every later search, move and Dispose to the new one.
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
    ''' Returns "" for an unset path, while the parameterless KeepLog overloads pass the raw field.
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

    Public Property foldername() As String
        Get
            If m_foldername Is Nothing Then
                Return ""
            Else
                Return m_foldername
            End If
        End Get
        Set(ByVal Value As String)
            m_foldername = Value
        End Set
    End Property

    ''' <summary>
    ''' Adds 1 to the zero-based cursor, so the first row reads as 1.
    ''' </summary>
    Public ReadOnly Property dsIndex() As Integer Implements IDBClass.dsIndex
        Get
            Return m_dsIndex + 1
        End Get
    End Property

End Class
