Option Strict Off
Option Explicit On
''' <summary>
''' Wraps the phonebook_group table: search methods fill a cached DataSet, the Move methods copy one
''' cached row into the private fields, and Update, AddNew and Delete build SQL from those fields
''' and run it through the shared helper functions.
''' </summary>
Public Class tablePhonebook_group : Implements IDisposable
    Implements IDBClass
    ''' <summary>
    ''' Used as the table name in every SQL statement and as the name of the DataTable inside m_ds,
    ''' so both must agree.
    ''' </summary>
    Public strTableName As String = "phonebook_group"
    Private m_ds As DataSet
    ''' <summary>
    ''' Zero-based cursor into the cached rows; set to 0 by each search and to the row count when
    ''' MoveNext runs past the end.
    ''' </summary>
    Private m_dsIndex As Integer = 0
    Private m_ErrorLogFile As String
    Private m_dbConn As OleDb.OleDbConnection
    ''' <summary>
    ''' Passed to every ExecSQL, getDataSetBySQL and getSingleValueBySQL call; it is set only
    ''' through the SqlTrn property.
    ''' </summary>
    Private m_SqlTrn As OleDb.OleDbTransaction = Nothing
    Private m_ErrMessage As String
    Private m_timestamp As Date
    Private m_Id As Long
    Private m_group_contact As String
    Private m_Name As String
    Private m_phonebook_folder As Long

    ''' <summary>
    ''' The connection is kept, not opened or disposed here, so the caller keeps ownership of it;
    ''' the DataSet is named after the table.
    ''' </summary>
    Sub New(ByRef dbConn As OleDb.OleDbConnection)
        m_ds = New DataSet(strTableName)
        m_dbConn = dbConn
    End Sub

    ''' <summary>
    ''' Only the cached DataSet is released; the connection given to the constructor stays open for
    ''' the caller.
    ''' </summary>
    Sub Dispose() Implements System.IDisposable.Dispose
        m_ds.Dispose()
        m_ds = Nothing
    End Sub

    ''' <summary>
    ''' Checks the index against the cached table before reading, then copies each column into its
    ''' field; the whole check sits in a Try so a table that no search has loaded yet gives False
    ''' and its message instead of an exception.
    ''' </summary>
    Private Function LoadSearchedResult(ByVal Index As Integer) As Boolean
        Dim _Row As DataRow
        Try
            ' An empty result read at index 0 is the only case that sets a message; other
            ' out-of-range indexes return False and leave m_ErrMessage as it was.
            If m_ds.Tables(strTableName).Rows.Count <= 0 And Index = 0 Then
                m_ErrMessage = "0 Record found."
                LoadSearchedResult = False
                Exit Function
            End If
            If m_ds.Tables(strTableName).Rows.Count <= Index Or Index < 0 Then
                LoadSearchedResult = False
                Exit Function
            End If
        Catch ex As Exception
            m_ErrMessage = ex.Message
            LoadSearchedResult = False
            Exit Function
        End Try

        _Row = m_ds.Tables(strTableName).Rows(Index)

        ' Each column has its own Try, so a DBNull or missing column resets just that field to its
        ' default (Nothing, 0 or an empty string) and the rest still load; with Option Strict Off
        ' the conversion runs late-bound and throws on DBNull.
        Try
            m_timestamp = _Row("timestamp")
        Catch ex As Exception
            m_timestamp = Nothing
        End Try

        Try
            m_Id = _Row("Id")
        Catch ex As Exception
            m_Id = 0
        End Try

        Try
            m_group_contact = _Row("group_contact")
        Catch ex As Exception
            m_group_contact = ""
        End Try

        Try
            m_Name = _Row("Name")
        Catch ex As Exception
            m_Name = ""
        End Try

        Try
            m_phonebook_folder = _Row("phonebook_folder")
        Catch ex As Exception
            m_phonebook_folder = 0
        End Try

        LoadSearchedResult = True
    End Function

    Public Function MoveFirst() As Boolean Implements IDBClass.MoveFirst
        m_dsIndex = 0
        MoveFirst = LoadSearchedResult(m_dsIndex)
    End Function

    Public Function MoveNext() As Boolean Implements IDBClass.MoveNext
        ' The cursor moves only after the next row loads. With 3 rows and the cursor at 2, row 3
        ' fails, the cursor is set to 3, and IsEndOfRecord then returns True.
        If LoadSearchedResult(m_dsIndex + 1) Then
            m_dsIndex = m_dsIndex + 1
            Return True
        Else
            If m_ds.Tables.Contains(strTableName) Then m_dsIndex = m_ds.Tables(strTableName).Rows.Count
            Return False
        End If
    End Function

    Public Function MovePrevious() As Boolean Implements IDBClass.MovePrevious
        ' On failure the cursor stays put, so calling this at row 0 leaves the current row and
        ' fields unchanged.
        If LoadSearchedResult(m_dsIndex - 1) Then
            m_dsIndex = m_dsIndex - 1
            Return True
        Else
            Return False
        End If
    End Function

    Public Function MoveTo(ByVal vRow As Integer) As Boolean Implements IDBClass.MoveTo
        ' The cursor is set before the load, so an index that is out of range stays stored even
        ' when False is returned.
        m_dsIndex = vRow
        MoveTo = LoadSearchedResult(m_dsIndex)
    End Function

    Public Function IsEndOfRecord() As Boolean Implements IDBClass.IsEndOfRecord
        ' True once the cursor is at or past the row count, which MoveNext guarantees after it
        ' fails.
        If m_ds.Tables(strTableName).Rows.Count <= m_dsIndex Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function getTotalRecordsFound() As Integer Implements IDBClass.getTotalRecordsFound
        getTotalRecordsFound = m_ds.Tables(strTableName).Rows.Count
    End Function


    Public Function searchBytimestamp(ByVal timestamp As Date, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        ' CStr formats the date with the current culture, so the text compared in SQL depends on
        ' the machine's regional settings.
        If matchWholeWord Then
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [timestamp] = '" & Replace(CStr(timestamp), "'", "''") & "'"
        Else
            ' Without matchWholeWord the value is wrapped in % wildcards, so any timestamp whose
            ' text contains it matches.
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [timestamp] LIKE '%" & Replace(CStr(timestamp), "'", "''") & "%'"
        End If
        m_dsIndex = 0
        Try
            ' Clearing first makes the new result replace the old rows; before the first search
            ' the table does not exist yet, and the exception is ignored.
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try

        searchBytimestamp = getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function


    Public Function searchById(ByVal Id As Long, Optional ByVal strLogic As String = "=") As Boolean
        ' strLogic goes into the SQL as written, so ">" with Id 5 gives "WHERE [Id] > 5"; the
        ' default gives an exact match.
        Dim strSQL As String = "SELECT * FROM [" & strTableName & "] WHERE [Id] " & strLogic & " " & CStr(Id)
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try

        searchById = getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function


    Public Function searchBygroup_contact(ByVal group_contact As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord Then
            ' Single quotes are doubled so a value like O'Brien stays inside the string literal.
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [group_contact] = '" & Replace(group_contact, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [group_contact] LIKE '%" & Replace(group_contact, "'", "''") & "%'"
        End If
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try

        searchBygroup_contact = getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function


    Public Function searchByName(ByVal Name As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord Then
            ' Same pattern as the group_contact search: exact match when matchWholeWord is set,
            ' otherwise a substring LIKE match.
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [Name] = '" & Replace(Name, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [Name] LIKE '%" & Replace(Name, "'", "''") & "%'"
        End If
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try

        searchByName = getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function


    Public Function searchByphonebook_folder(ByVal phonebook_folder As Long, Optional ByVal strLogic As String = "=") As Boolean
        ' The folder number is written unquoted, and strLogic picks the comparison, for example
        ' "<>" to exclude one folder.
        Dim strSQL As String = "SELECT * FROM [" & strTableName & "] WHERE [phonebook_folder] " & strLogic & " " & CStr(phonebook_folder)
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try

        searchByphonebook_folder = getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function


    Public Function SelectAll(Optional ByVal WhereExpression As String = "") As Boolean Implements IDBClass.SelectAll
        ' WhereExpression is appended after the table name as given, so it must include the WHERE
        ' keyword itself; an empty string loads every row.
        Dim strSQL As String = "SELECT * FROM [" & strTableName & "] " & WhereExpression
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try

        SelectAll = getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function


    ' ----------------------------------
    ' -- Update Function..
    ' ----------------------------------
    Public Function Update() As Boolean Implements IDBClass.Update
        Dim strSQL As String
        strSQL = getUpdateStatement()
        ' When ExecSQL fails the function falls through and returns False, with the message left
        ' in m_ErrMessage by the helper.
        If ExecSQL(strSQL, m_dbConn, m_ErrMessage, m_SqlTrn) Then
            ' After a successful update the current cached row is patched with the field values,
            ' so the DataSet matches the database without another search; Id is left alone because
            ' it is the key used in the WHERE clause.
            If m_ds.Tables.Contains(strTableName) AndAlso m_dsIndex >= 0 AndAlso m_ds.Tables(strTableName).Rows.Count > m_dsIndex Then
                With m_ds.Tables(strTableName).Rows(m_dsIndex)
                    .Item("timestamp") = m_timestamp
                    .Item("group_contact") = m_group_contact
                    .Item("Name") = m_Name
                    .Item("phonebook_folder") = m_phonebook_folder
                End With
            End If
            Return True
        End If
    End Function


    Public Function UpdateKeepLog() As Boolean
        ' Uses ErrorLogFile as the target, so that property must be set before calling this
        ' overload.
        UpdateKeepLog = UpdateKeepLog(m_ErrorLogFile)
    End Function

    Public Function getUpdateStatement() As String
        Dim strSQL As String
        ' Text columns are quoted with doubled single quotes, phonebook_folder is written as a
        ' bare number, and the row is picked by the current m_Id.
        strSQL = "UPDATE [" & strTableName & "] SET [timestamp] = '" & Replace(CStr(m_timestamp), "'", "''") & _
              "',[group_contact] = '" & Replace(m_group_contact, "'", "''") & _
              "',[Name] = '" & Replace(m_Name, "'", "''") & _
              "',[phonebook_folder] = " & CStr(m_phonebook_folder) & _
              " WHERE [Id] = " & CStr(m_Id)
        Return strSQL
    End Function

    Public Function UpdateKeepLog(ByVal LogFile As String) As Boolean
        ' Opens the file in append mode and only records the UPDATE text; nothing is run against
        ' the database, and True is returned once the line is written.
        Dim sw As New IO.StreamWriter(LogFile, True)
        Dim strSQL As String
        strSQL = getUpdateStatement()
        sw.WriteLine(strSQL)
        sw.Close()
        Return True
    End Function

    ' ----------------------------------
    ' -- AddNew methodc
    ' ----------------------------------

    Public Function AddNew() As Boolean Implements IDBClass.AddNew
        Dim strSQL As String
        Dim strSQL2 As String

        strSQL = getAddNewStatement()
        ' If the INSERT fails the function returns False and the follow-up query is skipped.
        If ExecSQL(strSQL, m_dbConn, m_ErrMessage, m_SqlTrn) Then
            ' -- Set the Current Id.. if IDENTITY used Method is
            ' -- (1) Add a [Num] field in the connected table
            ' -- (2) Set the [Num] field as IDENTITY.. Starting Value 0.. Increment By 1
            ' -- (3) Use code below to SET CURRENT ID
            strSQL2 = "SELECT MAX(Id) as MaxId FROM " & strTableName

            ' The result of the MAX(Id) query is read from its MaxId column and passed in with
            ' m_Id, so after a successful insert the fields point at the newest Id.
            AddNew = getSingleValueBySQL(strSQL2, strTableName, "MaxId", m_Id, m_dbConn, m_ErrMessage, m_SqlTrn)
            Return AddNew
        End If
    End Function

    Public Function getAddNewStatement() As String
        Dim strSQL As String
        ' Id and timestamp are not in the column list, so the INSERT supplies only group_contact,
        ' Name and phonebook_folder.
        strSQL = "INSERT INTO [" & strTableName & "]([group_contact],[Name],[phonebook_folder]) VALUES('" & Replace(m_group_contact, "'", "''") & _
              "','" & Replace(m_Name, "'", "''") & _
              "'," & CStr(m_phonebook_folder) & ")"
        getAddNewStatement = strSQL
    End Function


    Public Function AddNewKeepLog() As Boolean
        AddNewKeepLog = AddNewKeepLog(m_ErrorLogFile)
    End Function

    Public Function AddNewKeepLog(ByVal LogFile As String) As Boolean
        ' Appends the INSERT text to the log file without running it, and returns True.
        Dim sw As New IO.StreamWriter(LogFile, True)
        Dim strSQL As String
        strSQL = getAddNewStatement()
        sw.WriteLine(strSQL)
        sw.Close()
        Return True
    End Function

    Public Function Delete() As Boolean Implements IDBClass.Delete
        Dim strSQL As String
        strSQL = getDeleteStatement()
        ' Deletes by m_Id, so a row must be loaded by a Move method or Id set first; the cached
        ' DataSet still holds the row afterwards.
        Delete = ExecSQL(strSQL, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    ' ----------------------------------
    ' -- Delete methods
    ' ----------------------------------
    Public Function getDeleteStatement() As String
        Dim strSQL As String
        ' With m_Id at 0, as after a failed load, the statement targets Id 0.
        strSQL = "DELETE FROM [" & strTableName & "] WHERE Id = " & CStr(m_Id)
        getDeleteStatement = strSQL
    End Function


    Public Function DeleteKeepLog() As Boolean
        DeleteKeepLog = DeleteKeepLog(m_ErrorLogFile)
    End Function

    Public Function DeleteKeepLog(ByVal LogFile As String) As Boolean
        ' Appends the DELETE text to the log file without running it, and returns True.
        Dim sw As New IO.StreamWriter(LogFile, True)
        Dim strSQL As String
        strSQL = getDeleteStatement()
        sw.WriteLine(strSQL)
        sw.Close()
        Return True
    End Function

    ' -- Result and Error Properties
    Public Property ds() As DataSet Implements IDBClass.ds
        Get
            ds = m_ds
        End Get
        Set(ByVal Value As DataSet)
            ' Replacing the DataSet makes later searches and Move calls use the new one, which
            ' must hold a table named phonebook_group.
            m_ds = Value
        End Set
    End Property

    Public Property ErrorLogFile() As String Implements IDBClass.ErrorLogFile
        Get
            ' A missing log path reads as an empty string, never Nothing.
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

    Public Property dbConn() As OleDb.OleDbConnection Implements IDBClass.dbConn
        Get
            dbConn = m_dbConn
        End Get
        Set(ByVal Value As OleDb.OleDbConnection)
            m_dbConn = Value
        End Set
    End Property

    Public Property SqlTrn() As OleDb.OleDbTransaction Implements IDBClass.SqlTrn
        Get
            SqlTrn = m_SqlTrn
        End Get
        Set(ByVal Value As OleDb.OleDbTransaction)
            m_SqlTrn = Value
        End Set
    End Property

    Public Property ErrMessage() As String Implements IDBClass.ErrMessage
        Get
            ' Returns an empty string rather than Nothing when no error has been recorded.
            If m_ErrMessage Is Nothing Then
                ErrMessage = ""
            Else
                ErrMessage = m_ErrMessage
            End If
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


    Public Property group_contact() As String
        Get
            If m_group_contact Is Nothing Then
                group_contact = ""
            Else
                group_contact = m_group_contact
            End If
        End Get
        Set(ByVal Value As String)
            m_group_contact = Value
        End Set
    End Property


    Public Property Name() As String
        Get
            If m_Name Is Nothing Then
                Name = ""
            Else
                Name = m_Name
            End If
        End Get
        Set(ByVal Value As String)
            m_Name = Value
        End Set
    End Property


    Public Property phonebook_folder() As Long
        Get
            phonebook_folder = m_phonebook_folder
        End Get
        Set(ByVal Value As Long)
            m_phonebook_folder = Value
        End Set
    End Property


    Public ReadOnly Property dsIndex() As Integer Implements IDBClass.dsIndex
        Get
            ' Reports the position as 1-based, so a cursor of 0 reads as 1 and a cursor parked
            ' past the end reads as the row count plus one.
            dsIndex = m_dsIndex + 1
        End Get
    End Property


End Class
