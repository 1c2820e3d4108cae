' Wraps the COMPort table of an OleDb database as a cursor-style record object. Each search method
' builds a SELECT, clears the cached result and passes the query, the table name and m_ds to
' getDataSetBySQL; the Move methods then copy the row at the 0-based m_dsIndex into private
' fields, which the public properties expose. Update, AddNew and Delete turn those fields back
' into UPDATE, INSERT and DELETE text run through ExecSQL, while the KeepLog variants only append
' that text to a file. A search must run before any Move call. Every statement, and the linked
' services table, shares the connection and the optional transaction set on this object.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.IO
Public Class tableCOMPort
    Implements IDisposable, IDBClass

    ''' <summary>
    ''' Used as the bracketed table name in every statement, as the DataSet name and as the key of
    ''' the cached DataTable, so all three must stay in step.
    ''' </summary>
    Public strTableName As String = "COMPort"
    Private m_ds As DataSet = New DataSet(strTableName)
    ''' <summary>
    ''' Zero-based position of the current cached row. It may sit one past the last row, which is
    ''' how IsEndOfRecord reports the end.
    ''' </summary>
    Private m_dsIndex As Integer = 0

    Private m_ErrorLogFile As String


    Private m_dbConn As OleDbConnection
    Private m_SqlTrn As OleDbTransaction = Nothing
    Private m_ErrMessage As String   'This is where our error message will be kept
    ''' <summary>
    ''' Created once in the constructor on the same connection. LinkToServices reuses it, and
    ''' Dispose releases it.
    ''' </summary>
    Private m_ServiceTable As tableServices = Nothing


    Private m_timestamp As System.DateTime
    Private m_Id As System.Int64
    Private m_name As String   
    Private m_COM As Integer
    Private m_Service_Id As System.Int64
    Private m_SimCardNo As String   
    Private m_BaudRate As Integer
    Private m_DataBits As Integer
    Private m_InitString As String   
    Private m_Active As Integer
    ''' <summary>
    ''' Stored and written to SQL as the enum's underlying number: Bluetooth 0, IrDA 1, DLR3 2, FBUS
    ''' 3.
    ''' </summary>
    Private m_Type As enum_ConnectionType
    Public Enum enum_ConnectionType
        Bluetooth = 0
        IrDA
        DLR3
        FBUS
    End Enum

    ''' <summary>
    ''' Keeps the given connection for all later statements and builds the related services table on
    ''' that same connection, so both objects work against one database.
    ''' </summary>
    Public Sub New(ByRef dbConn As OleDbConnection)

        MyBase.New()
        m_dbConn = dbConn
        m_ServiceTable = New tableServices(m_dbConn)
    End Sub

#Region "IDisposable Support"
    ''' <summary>
    ''' Disposes the cached DataSet and the services table. After this, m_ds is Nothing, so members
    ''' that read m_ds have no dataset to work with.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose

        m_ds.Dispose()
        m_ds = Nothing

        If Not m_ServiceTable Is Nothing Then
            m_ServiceTable.Dispose()
            m_ServiceTable = Nothing
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Loads the services row whose Id equals this record's Service_Id, first passing on any open
    ''' transaction. It returns the shared services object positioned on that row, or Nothing.
    ''' </summary>
    Public Function LinkToServices() As tableServices
        With m_ServiceTable
            If Not m_SqlTrn Is Nothing Then .SqlTrn = m_SqlTrn
            ' And, not AndAlso, is used here, so MoveFirst runs even when searchById returns
            ' False. Nothing is returned unless the search succeeds and a first row loads.
            If Not (.searchById(m_Service_Id) And .MoveFirst) Then Return Nothing
        End With
        Return m_ServiceTable
    End Function


    ' Select All function that returns a 0 or 1 record
    Public Function SelectTopOne(Optional ByVal WhereExpression As String = "") As Boolean
        ' WhereExpression is added after the table name as given, so it must include its own WHERE
        ' keyword, for example "WHERE [Active] = 1".
        Dim SQL As String = "SELECT TOP 1 * FROM [" & strTableName & "] " & WhereExpression

        ' We only want one record worth of data, so we don't need to call LoadSearchedResult
        m_dsIndex = 0
        ' Before the first query the DataTable does not exist yet, and the lookup yields Nothing.
        ' The exception from Clear is swallowed so the query can still run.
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try

        Return getDataSetBySQL(SQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)

    End Function

    ''' <summary>
    ''' Copies one cached row into the private fields. It returns False without touching the fields
    ''' when Index is negative or past the last row. On an empty result at Index 0 it also sets the
    ''' "0 Record found." message.
    ''' </summary>
    Private Function LoadSearchedResult(ByVal Index As Integer) As Boolean
        Dim drTemp As DataRow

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

        drTemp = m_ds.Tables(strTableName).Rows(Index)

        ' Each column is converted in its own Try so that a DBNull or a missing column resets only
        ' that field. For example, a NULL SimCardNo makes CStr throw, and the field becomes "",
        ' while the other fields still load.
        Try
            m_timestamp = CDate(drTemp.Item("timestamp"))
        Catch ex As Exception
            ' Nothing assigned to a DateTime gives DateTime.MinValue.
            m_timestamp = Nothing
        End Try

        Try
            m_Id = CLng(drTemp.Item("Id"))
        Catch ex As Exception
            m_Id = 0
        End Try

        Try
            m_name = CStr(drTemp.Item("name"))
        Catch ex As Exception
            m_name = ("")
        End Try

        Try
            m_COM = CInt(drTemp.Item("COM"))
        Catch ex As Exception
            m_COM = 0
        End Try

        Try
            m_Service_Id = CLng(drTemp.Item("Service_Id"))
        Catch ex As Exception
            m_Service_Id = 0
        End Try

        Try
            m_SimCardNo = CStr(drTemp.Item("SimCardNo"))
        Catch ex As Exception
            m_SimCardNo = ("")
        End Try

        Try
            m_BaudRate = CInt(drTemp.Item("BaudRate"))
        Catch ex As Exception
            m_BaudRate = 0
        End Try

        Try
            m_DataBits = CInt(drTemp.Item("DataBits"))
        Catch ex As Exception
            m_DataBits = 0
        End Try

        Try
            m_InitString = CStr(drTemp.Item("InitString"))
        Catch ex As Exception
            m_InitString = ("")
        End Try

        Try
            m_Active = CInt(drTemp.Item("Active"))
        Catch ex As Exception
            m_Active = 0
        End Try

        Try
            ' With Option Strict Off, the integer is converted to enum_ConnectionType without a
            ' cast. A stored 2 becomes DLR3.
            m_Type = CInt(drTemp.Item("Type"))
        Catch ex As Exception
            m_Type = 0
        End Try


        Return True
    End Function

    ' Move to first record
    Public Function MoveFirst() As Boolean Implements IDBClass.MoveFirst
        ' Resets the cursor to the first cached row. It returns False when the last search found
        ' nothing.
        m_dsIndex = 0
        Return (LoadSearchedResult(m_dsIndex))
    End Function

    ' Move To Next Record
    Public Function MoveNext() As Boolean Implements IDBClass.MoveNext
        ' The cursor advances only when the next row loads, so the fields always match the row at
        ' m_dsIndex while rows remain.
        If LoadSearchedResult(m_dsIndex + 1) Then
            m_dsIndex = m_dsIndex + 1
            Return (True)
        End If
        ' On failure the cursor is parked at Rows.Count, so IsEndOfRecord returns True. For
        ' example, with 3 rows at index 2, loading index 3 fails and m_dsIndex becomes 3.
        If m_ds.Tables.Contains(strTableName) Then m_dsIndex = m_ds.Tables(strTableName).Rows.Count
        Return False
    End Function

    ' Move To previous record
    Public Function MovePrevious() As Boolean Implements IDBClass.MovePrevious
        ' The cursor is left where it was when the previous row does not exist, so a call at index
        ' 0 returns False and stays at 0.
        If LoadSearchedResult(m_dsIndex - 1) Then
            m_dsIndex = m_dsIndex - 1
            Return (True)
        End If
        Return False
    End Function

    ' Move to specific record
    Public Function MoveTo(ByVal vRow As Integer) As Boolean Implements IDBClass.MoveTo
        ' The cursor is set before the load is tried, so an out-of-range vRow stays as the
        ' position. A vRow at or beyond the row count then makes IsEndOfRecord True.
        m_dsIndex = vRow
        Return LoadSearchedResult(m_dsIndex)

    End Function

    Public Function IsEndOfRecord() As Boolean Implements IDBClass.IsEndOfRecord
        ' True when the cursor is at or past the row count. An empty result with the cursor at 0
        ' counts as the end.
        If m_ds.Tables(strTableName).Rows.Count <= m_dsIndex Then Return True

        Return False
    End Function


    Public Function getTotalRecordsFound() As Integer Implements IDBClass.getTotalRecordsFound
        Return m_ds.Tables(strTableName).Rows.Count
    End Function


    Public Function searchBytimestamp(ByVal timestamp As System.DateTime, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String

        If matchWholeWord Then
            ' matchWholeWord chooses an exact match; otherwise LIKE '%...%' finds the text
            ' anywhere in the column. The date is written with CStr, which follows the current
            ' culture's date format. Single quotes are doubled so they stay inside the literal.
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [timestamp] = '" & VB.Replace(CStr(timestamp), "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [timestamp] LIKE '%" & VB.Replace(CStr(timestamp), "'", "''") & "%'"
        End If

        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)

    End Function

    Public Function searchById(ByVal Id As System.Int64, Optional ByVal strLogic As String = "=") As Boolean

        ' strLogic is placed between the column and the number, so searchById(10, ">=") yields
        ' "WHERE [Id] >= 10".
        Dim strSQL As String = "SELECT * FROM [" & strTableName & "] WHERE [Id] " & strLogic & " " & CStr(Id)
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)

    End Function

    Public Function searchByname(ByVal name As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String

        If matchWholeWord Then
            ' Doubling single quotes keeps the value inside the literal: the name O'Neil becomes
            ' 'O''Neil'.
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [name] = '" & VB.Replace(name, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [name] LIKE '%" & VB.Replace(name, "'", "''") & "%'"
        End If

        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)

    End Function

    Public Function searchByCOM(ByVal COM As Integer, Optional ByVal strLogic As String = "=") As Boolean

        ' Same pattern as searchById. For example, searchByCOM(3) selects rows where [COM] = 3.
        Dim strSQL As String = "SELECT * FROM [" & strTableName & "] WHERE [COM] " & strLogic & " " & CStr(COM)
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)

    End Function

    Public Function searchByService_Id(ByVal Service_Id As System.Int64, Optional ByVal strLogic As String = "=") As Boolean

        ' Selects the COM ports linked to one services row; this is the reverse of LinkToServices.
        Dim strSQL As String = "SELECT * FROM [" & strTableName & "] WHERE [Service_Id] " & strLogic & " " & CStr(Service_Id)
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)

    End Function

    Public Function searchBySimCardNo(ByVal SimCardNo As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String

        If matchWholeWord Then
            ' Same exact-or-contains choice as searchByname, applied to the SimCardNo column.
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [SimCardNo] = '" & VB.Replace(SimCardNo, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [SimCardNo] LIKE '%" & VB.Replace(SimCardNo, "'", "''") & "%'"
        End If

        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)

    End Function

    Public Function searchByBaudRate(ByVal BaudRate As Integer, Optional ByVal strLogic As String = "=") As Boolean

        ' For example, searchByBaudRate(9600, ">=") yields "WHERE [BaudRate] >= 9600".
        Dim strSQL As String = "SELECT * FROM [" & strTableName & "] WHERE [BaudRate] " & strLogic & " " & CStr(BaudRate)
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)

    End Function

    Public Function searchByDataBits(ByVal DataBits As Integer, Optional ByVal strLogic As String = "=") As Boolean

        Dim strSQL As String = "SELECT * FROM [" & strTableName & "] WHERE [DataBits] " & strLogic & " " & CStr(DataBits)
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)

    End Function

    Public Function searchByInitString(ByVal InitString As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String

        If matchWholeWord Then
            ' Same exact-or-contains choice as searchByname, applied to InitString.
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [InitString] = '" & VB.Replace(InitString, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [InitString] LIKE '%" & VB.Replace(InitString, "'", "''") & "%'"
        End If

        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)

    End Function

    Public Function searchByActive(ByVal Active As Integer, Optional ByVal strLogic As String = "=") As Boolean

        ' Active is compared as a number. For example, searchByActive(1) returns the rows stored
        ' with 1.
        Dim strSQL As String = "SELECT * FROM [" & strTableName & "] WHERE [Active] " & strLogic & " " & CStr(Active)
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)

    End Function

    Public Function searchByType(ByVal Type As enum_ConnectionType, Optional ByVal strLogic As String = "=") As Boolean

        ' CStr on an enum gives its underlying number, so searchByType(enum_ConnectionType.DLR3)
        ' yields "WHERE [Type] = 2".
        Dim strSQL As String = "SELECT * FROM [" & strTableName & "] WHERE [Type] " & strLogic & " " & CStr(Type)
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)

    End Function

    Public Function SelectAll(Optional ByVal WhereExpression As String = "") As Boolean Implements IDBClass.SelectAll
        ' Searching for all records
        Dim strSQL As String = "SELECT * FROM [" & strTableName & "] " & WhereExpression
        ' Every query resets the cursor to the first row. Callers still need MoveFirst to load the
        ' fields.
        m_dsIndex = 0
        ' Clear the old Search result
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)

    End Function


    ' function to update a record
    Public Function Update() As Boolean Implements IDBClass.Update
        ' Writes every field except Id back to the row whose Id equals m_Id, so Id must hold the
        ' key of the record being changed.
        Dim SQL As String = getUpdateStatement()

        If ExecSQL(SQL, m_dbConn, m_ErrMessage, m_SqlTrn) Then
            ' The database is written first, then the cached row at m_dsIndex gets the same
            ' values, so later Move calls reload the new data.
            If Not m_ds.Tables.Contains(strTableName) OrElse m_dsIndex < 0 OrElse m_dsIndex >= m_ds.Tables(strTableName).Rows.Count Then Return True
            ' The Id column is not copied because it is the key the UPDATE matched on. When no
            ' cached row is in range, for example for a record built by hand, only the database is
            ' written.
            With m_ds.Tables(strTableName).Rows(m_dsIndex)
                .Item("timestamp") = m_timestamp

                .Item("name") = m_name

                .Item("COM") = m_COM

                .Item("Service_Id") = m_Service_Id

                .Item("SimCardNo") = m_SimCardNo

                .Item("BaudRate") = m_BaudRate

                .Item("DataBits") = m_DataBits

                .Item("InitString") = m_InitString

                .Item("Active") = m_Active

                .Item("Type") = m_Type

                Return (True)

            End With

        End If
    End Function
    ''' <summary>
    ''' Writes the UPDATE text to the file named by ErrorLogFile instead of running it.
    ''' </summary>
    Public Function UpdateKeepLog() As Boolean
        Return UpdateKeepLog(m_ErrorLogFile)
    End Function
    Public Function getUpdateStatement() As String
        Dim SQL As String

' Text columns are quoted with single quotes doubled; numbers, including Type, are written with
' CStr. For example, name "A'B" with COM 4 gives "[name] = 'A''B',[COM] = 4".
SQL = "UPDATE [" & strTableName & "] SET [timestamp] = '" & VB.Replace(CStr(m_timestamp), "'", "''") & "',[name] = '" & VB.Replace(m_name, "'", "''") & "',[COM] = " & CStr(m_COM) & ",[Service_Id] = " & CStr(m_Service_Id) & ",[SimCardNo] = '" & VB.Replace(m_SimCardNo, "'", "''") & "',[BaudRate] = " & CStr(m_BaudRate) & ",[DataBits] = " & CStr(m_DataBits) & ",[InitString] = '" & VB.Replace(m_InitString, "'", "''") & "',[Active] = " & CStr(m_Active) & ",[Type] = " & CStr(m_Type) & " WHERE [Id] = " & CStr(m_Id)
        Return SQL
    End Function
    Public Function UpdateKeepLog(ByVal LogFile As String) As Boolean
        ' The True argument opens the file for appending, so each logged statement is added as one
        ' more line. The statement is not executed, and the call returns True once it is written.
        Dim oWrite As New System.IO.StreamWriter(LogFile, True)
        Dim SQL As String = getUpdateStatement()
        oWrite.WriteLine(SQL)
        oWrite.Close()
        Return True
    End Function
    ' function to Add record to database...
    Public Function AddNew() As Boolean Implements IDBClass.AddNew
        ' The INSERT lists every column except Id and timestamp, so those two are not supplied
        ' from the fields.
        Dim SQL As String = getAddNewStatement()
        If ExecSQL(SQL, m_dbConn, m_ErrMessage, m_SqlTrn) Then
            ' After the insert, the largest Id in the table is read, with m_Id passed as the
            ' target for the MaxId value. The result of that read becomes the result of AddNew.
            Dim strSQL As String = "SELECT MAX(Id) as MaxId FROM " & strTableName
            Return getSingleValueBySQL(strSQL, strTableName, "MaxId", m_Id, m_dbConn, m_ErrMessage, m_SqlTrn)
        End If
        Return False
    End Function
    Public Function AddNewKeepLog() As Boolean
        Return AddNewKeepLog(m_ErrorLogFile)
    End Function

    ''' <summary>
    ''' Builds the INSERT from the current fields, using the same quoting rules as
    ''' getUpdateStatement.
    ''' </summary>
    Public Function getAddNewStatement() As String
        Dim SQL As String

SQL = "INSERT INTO [" & strTableName & "]([name],[COM],[Service_Id],[SimCardNo],[BaudRate],[DataBits],[InitString],[Active],[Type]) VALUES('" & VB.Replace(m_name, "'", "''") & "'," & CStr(m_COM) & "," & CStr(m_Service_Id) & ",'" & VB.Replace(m_SimCardNo, "'", "''") & "'," & CStr(m_BaudRate) & "," & CStr(m_DataBits) & ",'" & VB.Replace(m_InitString, "'", "''") & "'," & CStr(m_Active) & "," & CStr(m_Type) & ")"
        Return SQL
    End Function
    ''' <summary>
    ''' Appends the INSERT text to LogFile without running it, the same way UpdateKeepLog does.
    ''' </summary>
    Public Function AddNewKeepLog(ByVal LogFile As String) As Boolean
        Dim oWrite As New System.IO.StreamWriter(LogFile, True)
        Dim SQL As String = getAddNewStatement()
        oWrite.WriteLine(SQL)
        oWrite.Close()
        Return True
    End Function

    'Delete a record from the database
    Public Function Delete() As Boolean Implements IDBClass.Delete
        ' Removes the row whose Id equals m_Id in the database. The cached rows in m_ds stay as
        ' they were, so counts and Move calls still include the deleted row until the next search.
        Dim SQL As String = getDeleteStatement()
        Return ExecSQL(SQL, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function
    Public Function getDeleteStatement() As String
        Dim SQL As String = "DELETE FROM [" & strTableName & "] WHERE Id = " & CStr(m_Id)
        Return SQL
    End Function
    Public Function DeleteKeepLog() As Boolean
        Return DeleteKeepLog(m_ErrorLogFile)
    End Function
    ''' <summary>
    ''' Appends the DELETE text to LogFile without running it.
    ''' </summary>
    Public Function DeleteKeepLog(ByVal LogFile As String) As Boolean
        Dim oWrite As New System.IO.StreamWriter(LogFile, True)
        Dim SQL As String = getDeleteStatement()
        oWrite.WriteLine(SQL)
        oWrite.Close()
        Return True
    End Function
    ' Dataset property
    Public Property ds() As DataSet Implements IDBClass.ds
        Get
            Return m_ds
        End Get
        Set(ByVal Value As DataSet)
            ' A replaced DataSet is read by later Move calls through its table named strTableName.
            m_ds = Value
        End Set
    End Property
    Public Property ErrorLogFile() As String Implements IDBClass.ErrorLogFile
        Get
            ' Returns "" rather than Nothing when no log file is set. The parameterless KeepLog
            ' methods, however, pass the raw field on.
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

    ''' <summary>
    ''' Passed to every query and command, and copied into the services table by LinkToServices.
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
            ' Returns "" rather than Nothing when no error has been recorded.
            If m_ErrMessage Is Nothing Then Return ""
            Return m_ErrMessage
        End Get
        Set(ByVal Value As String)
            m_ErrMessage = Value
        End Set
    End Property

    ''' <summary>
    ''' The object that LinkToServices positions and returns. Replacing it changes what Dispose
    ''' releases.
    ''' </summary>
    Public Property ServiceTable() As tableServices
        Get
            Return m_ServiceTable
        End Get
        Set(ByVal Value As tableServices)
            m_ServiceTable = Value
        End Set
    End Property

    Public Property timestamp() As System.DateTime
        Get
            Return m_timestamp
        End Get
        Set(ByVal Value As System.DateTime)
            m_timestamp = Value
        End Set
    End Property

    Public Property Id() As System.Int64
        Get
            Return m_Id
        End Get
        Set(ByVal Value As System.Int64)
            m_Id = Value
        End Set
    End Property

    Public Property name() As String
        Get
            ' Returns "" rather than Nothing so that callers and string operations get an empty
            ' name instead of a null.
            If m_name Is Nothing Then Return ""
            Return m_name
        End Get
        Set(ByVal Value As String)
            m_name = Value
        End Set
    End Property

    Public Property COM() As Integer
        Get
            Return m_COM
        End Get
        Set(ByVal Value As Integer)
            m_COM = Value
        End Set
    End Property

    ''' <summary>
    ''' The key that LinkToServices looks up in the services table.
    ''' </summary>
    Public Property Service_Id() As System.Int64
        Get
            Return m_Service_Id
        End Get
        Set(ByVal Value As System.Int64)
            m_Service_Id = Value
        End Set
    End Property

    Public Property SimCardNo() As String
        Get
            ' Returns "" when no value has been set or loaded.
            If m_SimCardNo Is Nothing Then Return ""
            Return m_SimCardNo
        End Get
        Set(ByVal Value As String)
            m_SimCardNo = Value
        End Set
    End Property

    Public Property BaudRate() As Integer
        Get
            Return m_BaudRate
        End Get
        Set(ByVal Value As Integer)
            m_BaudRate = Value
        End Set
    End Property

    Public Property DataBits() As Integer
        Get
            Return m_DataBits
        End Get
        Set(ByVal Value As Integer)
            m_DataBits = Value
        End Set
    End Property

    Public Property InitString() As String
        Get
            ' Returns "" when no value has been set or loaded.
            If m_InitString Is Nothing Then Return ""
            Return m_InitString
        End Get
        Set(ByVal Value As String)
            m_InitString = Value
        End Set
    End Property

    Public Property Active() As Integer
        Get
            Return m_Active
        End Get
        Set(ByVal Value As Integer)
            m_Active = Value
        End Set
    End Property

    Public Property Type() As enum_ConnectionType
        Get
            Return m_Type
        End Get
        Set(ByVal Value As enum_ConnectionType)
            m_Type = Value
        End Set
    End Property

    ''' <summary>
    ''' Reports the cursor as a 1-based number, so the first row is 1. After MoveNext runs past the
    ''' end, it shows the row count plus one.
    ''' </summary>
    Public ReadOnly Property dsIndex() As Integer Implements IDBClass.dsIndex
        Get
            Return (m_dsIndex + 1)
        End Get
    End Property

End Class
