Option Strict Off
Option Explicit On

Imports System.Data.OleDb

''' <summary>
''' Wraps a single row cursor over the contentType table. A search or SelectAll fills m_ds through
''' getDataSetBySQL, and the Move methods copy one row's columns into the m_ fields. The public
''' properties read and edit those fields, and Update, AddNew and Delete build SQL from them and run
''' it through ExecSQL on the shared connection and optional transaction.
''' </summary>
Public Class tableContentType
    Inherits Object
    Implements IDisposable
    Implements IDBClass

    ''' <summary>
    ''' Used both as the SQL table name in every generated statement and as the DataTable name
    ''' inside m_ds, so changing it changes both.
    ''' </summary>
    Public strTableName As String = "contentType"
    Private m_ErrorLogFile As String
    Private m_ds As DataSet ' This is a dataset that is used to store the result of the query
    ''' <summary>
    ''' Zero-based; every search resets it to 0, and a failed MoveNext parks it at the row count,
    ''' which is what IsEndOfRecord then reports.
    ''' </summary>
    Private m_dsIndex As Integer ' This variable is used to record the index of the current record (ie row) in the dataset
    Private m_dbConn As OleDbConnection
    ''' <summary>
    ''' Passed to every query and command helper; while it stays Nothing, statements are handed over
    ''' with no transaction.
    ''' </summary>
    Private m_sqlTrn As OleDbTransaction = Nothing
    ''' <summary>
    ''' Holds the last error text from LoadSearchedResult or the helpers; nothing in this class
    ''' clears it after a later success.
    ''' </summary>
    Private m_ErrMessage As String
    Private m_timestamp As DateTime
    Private m_id As Long ' Current value of id
    Private m_octet1 As Integer ' Current value of octet1
    Private m_octet12 As Integer ' Current value of octet12
    Private m_description As String ' Current value of description

    ''' <summary>
    ''' The connection is only stored, not opened here, and Dispose leaves it alone; the DataSet
    ''' holds no table until the first search fills one.
    ''' </summary>
    Public Sub New(ByRef dbConn As OleDbConnection)
        MyBase.New()

        m_ds = New DataSet(strTableName)
        m_dbConn = dbConn
    End Sub

#Region " IDisposable Support "
    ''' <summary>
    ''' Releases only the cached DataSet, so any later Move, search or count call hits a Nothing
    ''' reference; the connection and transaction stay with the caller.
    ''' </summary>
    Public Overloads Sub Dispose() Implements IDisposable.Dispose

        m_ds.Dispose()
        m_ds = Nothing

    End Sub

#End Region

    ''' <summary>
    ''' Copies row Index of the cached result into the m_ fields and returns True, or returns False
    ''' without touching them when the index is out of range. If the table was never filled, the
    ''' lookup throws and the exception text becomes the message.
    ''' </summary>
    Private Function LoadSearchedResult(ByVal Index As Integer) As Boolean

        Try
            ' Zero rows with Index 0 is the empty-result case; with 3 rows, Index 3 or -1 falls to
            ' the next branch and returns False with no message.
            If m_ds.Tables(strTableName).Rows().Count() <= 0 And Index = 0 Then
                m_ErrMessage = "0 Record found."
                Return False
            ElseIf m_ds.Tables(strTableName).Rows().Count() <= Index Or Index < 0 Then
                Return False
            End If
        Catch ex As Exception
            m_ErrMessage = ex.Message
            Return False
        End Try

        With m_ds.Tables(strTableName).Rows(Index)

            ' Each column is read in its own Try, so a DBNull or missing column resets only that
            ' field to its default while the others still load.
            Try
                m_timestamp = .Item("timestamp")
            Catch ex As Exception
                m_timestamp = Nothing 'If error occurs then initialize to default value
            End Try

            Try
                m_id = .Item("id")
            Catch ex As Exception
                m_id = 0 'If error occurs then initialize to default value
            End Try

            Try
                m_octet1 = .Item("octet1")
            Catch ex As Exception
                m_octet1 = 0 'If error occurs then initialize to default value
            End Try

            Try
                m_octet12 = .Item("octet12")
            Catch ex As Exception
                m_octet12 = 0 'If error occurs then initialize to default value
            End Try

            Try
                m_description = .Item("description")
            Catch ex As Exception
                m_description = "" 'If error occurs then initialize to default value
            End Try

        End With

        Return True

    End Function


    ''' <summary>
    ''' On an empty or unfilled result this returns False but still leaves the index at 0.
    ''' </summary>
    Public Function MoveFirst() As Boolean Implements IDBClass.MoveFirst
        ' Move record pointer to the first record

        m_dsIndex = 0

        Return LoadSearchedResult(m_dsIndex)

    End Function

    ''' <summary>
    ''' Loads the next row before advancing, so the index only moves when that row exists. On
    ''' failure the index is set to the row count (3 for three rows), making IsEndOfRecord True, and
    ''' the function returns its default False.
    ''' </summary>
    Public Function MoveNext() As Boolean Implements IDBClass.MoveNext
        ' Move record pointer to the next record

        If LoadSearchedResult(m_dsIndex + 1) Then
            m_dsIndex = m_dsIndex + 1
            Return True
        End If
        If m_ds.Tables.Contains(strTableName) Then m_dsIndex = m_ds.Tables(strTableName).Rows.Count
    End Function

    ''' <summary>
    ''' The index moves back only if the earlier row loads; at row 0 it stays at 0 and the default
    ''' False is returned.
    ''' </summary>
    Public Function MovePrevious() As Boolean Implements IDBClass.MovePrevious
        ' Move record pointer to the previous record

        If LoadSearchedResult(m_dsIndex - 1) Then
            m_dsIndex = m_dsIndex - 1
            Return True
        End If

    End Function

    ''' <summary>
    ''' The index is assigned before validation, so an out-of-range vRow stays in m_dsIndex even
    ''' though the fields keep the previous row's values.
    ''' </summary>
    Public Function MoveTo(ByVal vRow As Integer) As Boolean Implements IDBClass.MoveTo
        ' move record pointer to a particular row

        m_dsIndex = vRow
        Return LoadSearchedResult(m_dsIndex)

    End Function

    ''' <summary>
    ''' True once the index reaches or passes the row count, for example after MoveNext runs off the
    ''' end, or with an empty result at index 0.
    ''' </summary>
    Public Function IsEndOfRecord() As Boolean Implements IDBClass.IsEndOfRecord
        ' Check whether the record pointer is at the end of the dataset

        If m_ds.Tables(strTableName).Rows().Count() <= m_dsIndex Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Throws if no search has yet created the table in m_ds.
    ''' </summary>
    Public Function getTotalRecordsFound() As Integer Implements IDBClass.getTotalRecordsFound
        'Return the total number of records found in the query

        Return m_ds.Tables(strTableName).Rows().Count()

    End Function


    '--------------Search Records

    Public Function searchBytimestamp(ByVal timestamp As DateTime, _
                                      Optional ByVal matchWholeWord As Boolean = False) As Boolean

        Dim strSQL As String

        ' CStr renders the DateTime in the current culture's format, so matching depends on how
        ' the database compares that text with the column; the other branch wraps it in % for a
        ' LIKE substring match.
        If matchWholeWord Then
            strSQL = "SELECT * FROM [" & strTableName _
                & "] WHERE [timestamp] = '" _
                & Replace(CStr(timestamp), "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & strTableName _
                & "] WHERE [timestamp] LIKE '%" _
                & Replace(CStr(timestamp), "'", "''") & "%'"
        End If

        ' Each search resets the cursor and empties the old rows first; the Clear sits in a Try
        ' because the table does not exist before the first search.
        m_dsIndex = 0

        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try

        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_sqlTrn)

    End Function

    Public Function searchByid(ByVal id As Long, Optional ByVal strLogic As String = "=") As Boolean

        Dim strSQL As String

        ' strLogic is placed verbatim between column and value, so callers can pass operators such
        ' as ">" or "<="; id 5 with ">" gives WHERE [id] > 5.
        strSQL = "SELECT * FROM [" & strTableName & "] WHERE [id] " & strLogic & " " & CStr(id)

        m_dsIndex = 0

        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try

        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_sqlTrn)

    End Function

    Public Function searchByoctet1(ByVal octet1 As Integer, Optional ByVal strLogic As String = "=") As Boolean

        Dim strSQL As String

        strSQL = "SELECT * FROM [" & strTableName & "] WHERE [octet1] " & strLogic & " " & CStr(octet1)

        m_dsIndex = 0

        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try

        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_sqlTrn)

    End Function

    Public Function searchByoctet12(ByVal octet12 As Integer, Optional ByVal strLogic As String = "=") As Boolean

        Dim strSQL As String

        strSQL = "SELECT * FROM [" & strTableName & "] WHERE [octet12] " & strLogic & " " & CStr(octet12)

        m_dsIndex = 0

        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try

        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_sqlTrn)

    End Function

    Public Function searchBydescription(ByVal description As String, _
                                      Optional ByVal matchWholeWord As Boolean = False) As Boolean

        Dim strSQL As String

        ' Single quotes are doubled, so O'Neil becomes 'O''Neil' inside the SQL literal.
        If matchWholeWord Then
            strSQL = "SELECT * FROM [" & strTableName _
                & "] WHERE [description] = '" _
                & Replace(description, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & strTableName _
                & "] WHERE [description] LIKE '%" _
                & Replace(description, "'", "''") & "%'"
        End If

        m_dsIndex = 0

        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try

        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_sqlTrn)

    End Function

    Public Function SelectAll(Optional ByVal WhereExpression As String = "") As Boolean Implements IDBClass.SelectAll


        Dim strSQL As String

        ' WhereExpression is appended verbatim after the table name, so it must carry its own
        ' WHERE keyword, or be empty to fetch every row.
        strSQL = "SELECT * FROM [" & strTableName & "] " & WhereExpression

        m_dsIndex = 0

        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try

        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_sqlTrn)

    End Function


    ''' <summary>
    ''' Runs the UPDATE built from the current fields, keyed on m_id, then mirrors the new values
    ''' into the cached row at the cursor so later reads agree. If ExecSQL fails, it returns the
    ''' default False.
    ''' </summary>
    Public Function Update() As Boolean Implements IDBClass.Update

        Dim strSQL As String

        strSQL = getUpdateStatement()
        If ExecSQL(strSQL, m_dbConn, m_ErrMessage, m_sqlTrn) Then
            ' Skips the cache write when the cursor is past the end or no table was filled, while
            ' still returning True.
            If m_ds.Tables.Contains(strTableName) AndAlso m_dsIndex >= 0 _
                AndAlso m_dsIndex < m_ds.Tables(strTableName).Rows().Count() Then
                With m_ds.Tables(strTableName).Rows(m_dsIndex)

                    .Item("timestamp") = m_timestamp
                    .Item("octet1") = m_octet1
                    .Item("octet12") = m_octet12
                    .Item("description") = m_description
                End With
            End If

            Return True
        End If

    End Function

    ''' <summary>
    ''' Passes the raw m_ErrorLogFile field rather than the ErrorLogFile getter.
    ''' </summary>
    Public Function UpdateKeepLog() As Boolean

        Return UpdateKeepLog(m_ErrorLogFile)

    End Function

    ''' <summary>
    ''' The timestamp is written as culture-formatted quoted text; id appears only in the WHERE
    ''' clause, so m_id must hold the target row's key, typically loaded by a Move call.
    ''' </summary>
    Public Function getUpdateStatement() As String


        getUpdateStatement = "UPDATE [" & strTableName & "] SET" _
                    & " [timestamp] = '" & Replace(CStr(m_timestamp), "'", "''") _
                    & "',[octet1] = " & CStr(m_octet1) _
                    & ",[octet12] = " & CStr(m_octet12) _
                    & ",[description] = '" & Replace(m_description, "'", "''") _
                    & "' WHERE [id] = " & CStr(m_id)


    End Function

    ''' <summary>
    ''' Opens the file for appending (creating it if absent), writes the UPDATE text as one line and
    ''' closes it; the statement is not sent to the database.
    ''' </summary>
    Public Function UpdateKeepLog(ByVal LogFile As String) As Boolean


        Dim strSQL As String
        Dim objFSLog As System.IO.StreamWriter

        objFSLog = New System.IO.StreamWriter(LogFile, True)

        strSQL = getUpdateStatement()

        objFSLog.WriteLine(strSQL)
        objFSLog.Close()

        UpdateKeepLog = True

    End Function

    ''' <summary>
    ''' After a successful INSERT, reads MAX(id) back into m_id so a later Update or Delete targets
    ''' the newest row. This relies on the new row having the highest id, and it returns the default
    ''' False if the INSERT fails.
    ''' </summary>
    Public Function AddNew() As Boolean Implements IDBClass.AddNew

        Dim strSQL As String

        strSQL = getAddNewStatement()

        If ExecSQL(strSQL, m_dbConn, m_ErrMessage, m_sqlTrn) Then
            Return getSingleValueBySQL("SELECT MAX(id) as MaxId FROM " & strTableName, strTableName, "MaxId", m_id, _
                                       m_dbConn, m_ErrMessage, m_sqlTrn)
        End If

    End Function


    Public Function getAddNewStatement() As String


        ' id and timestamp are left out, so the database supplies them; the cached DataSet gains
        ' no new row.
        getAddNewStatement = "INSERT INTO [" & strTableName _
                    & "]([octet1],[octet12],[description]) VALUES(" _
                    & CStr(m_octet1) & "," _
                    & CStr(m_octet12) & ",'" _
                    & Replace(m_description, "'", "''") & "')"


    End Function

    Public Function AddNewKeepLog() As Boolean

        Return AddNewKeepLog(m_ErrorLogFile)

    End Function


    ''' <summary>
    ''' Appends the INSERT text to the log file without running it.
    ''' </summary>
    Public Function AddNewKeepLog(ByVal LogFile As String) As Boolean

        Dim strSQL As String
        Dim objFSLog As System.IO.StreamWriter

        objFSLog = New System.IO.StreamWriter(LogFile, True)

        strSQL = getAddNewStatement()

        objFSLog.WriteLine(strSQL)
        objFSLog.Close()

        AddNewKeepLog = True

    End Function

    ''' <summary>
    ''' Deletes by m_id only; the cached row stays in m_ds, so later Move calls still see it.
    ''' </summary>
    Public Function Delete() As Boolean Implements IDBClass.Delete

        Dim strSQL As String

        strSQL = getDeleteStatement()
        Delete = ExecSQL(strSQL, m_dbConn, m_ErrMessage, m_sqlTrn)

    End Function


    Public Function getDeleteStatement() As String


        getDeleteStatement = "DELETE FROM [" & strTableName & "] WHERE id = " & CStr(m_id)


    End Function

    Public Function DeleteKeepLog() As Boolean

        Return DeleteKeepLog(m_ErrorLogFile)

    End Function

    ''' <summary>
    ''' Appends the DELETE text to the log file without running it.
    ''' </summary>
    Public Function DeleteKeepLog(ByVal LogFile As String) As Boolean

        Dim strSQL As String
        Dim objFSLog As System.IO.StreamWriter

        objFSLog = New System.IO.StreamWriter(LogFile, True)

        strSQL = getDeleteStatement()

        objFSLog.WriteLine(strSQL)
        objFSLog.Close()

        DeleteKeepLog = True

    End Function

    ''' <summary>
    ''' Returns "" instead of Nothing to callers of the property.
    ''' </summary>
    Property ErrorLogFile() As String Implements IDBClass.ErrorLogFile
        Get
            If m_ErrorLogFile Is Nothing Then
                ErrorLogFile = ""
            Else
                ErrorLogFile = m_ErrorLogFile
            End If
        End Get

        Set(ByVal Value As String)
            m_ErrorLogFile = Value
        End Set
    End Property


    ''' <summary>
    ''' Replacing the DataSet swaps the cursor's whole source; the new set needs a table named
    ''' contentType for the Move and count methods to work.
    ''' </summary>
    Property ds() As DataSet Implements IDBClass.ds
        Get
            Return m_ds
        End Get
        Set(ByVal value As DataSet)
            m_ds = value
        End Set
    End Property
    Property dbConn() As OleDbConnection Implements IDBClass.dbConn
        Get
            Return m_dbConn
        End Get
        Set(ByVal value As OleDbConnection)
            m_dbConn = value
        End Set
    End Property
    ''' <summary>
    ''' Set this before a search, Update, AddNew or Delete so those calls pass the transaction to
    ''' the helpers.
    ''' </summary>
    Property sqlTrn() As OleDbTransaction Implements IDBClass.SqlTrn
        Get
            Return m_sqlTrn
        End Get
        Set(ByVal value As OleDbTransaction)
            m_sqlTrn = value
        End Set
    End Property


    Property ErrMessage() As String Implements IDBClass.ErrMessage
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


    Public Property timestamp() As DateTime
        Get
            Return m_timestamp
        End Get
        Set(ByVal value As DateTime)
            m_timestamp = value
        End Set
    End Property

    Public Property id() As Long
        Get
            Return m_id
        End Get
        Set(ByVal value As Long)
            m_id = value
        End Set
    End Property

    Public Property octet1() As Integer
        Get
            Return m_octet1
        End Get
        Set(ByVal value As Integer)
            m_octet1 = value
        End Set
    End Property

    Public Property octet12() As Integer
        Get
            Return m_octet12
        End Get
        Set(ByVal value As Integer)
            m_octet12 = value
        End Set
    End Property

    Public Property description() As String
        Get
            If m_description Is Nothing Then
                Return ""
            Else
                Return m_description
            End If
        End Get
        Set(ByVal value As String)
            m_description = value
        End Set
    End Property


    ' 返回当前数据集的记录index号，第一个记录是1
    ReadOnly Property dsIndex() As Integer Implements IDBClass.dsIndex
        Get
            ' Converts the zero-based cursor to a one-based position; after MoveNext runs off the
            ' end, this equals the row count plus one.
            Return m_dsIndex + 1
        End Get
    End Property

End Class
