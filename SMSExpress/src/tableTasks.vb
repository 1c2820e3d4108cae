Option Explicit On
Imports System.Data.OleDb

''' <summary>
''' Wraps one database table. It keeps a cached DataSet filled by the search methods, a cursor into
''' its rows, and private fields that mirror the current row. The Move methods copy a row into the
''' fields, the properties edit them, and Update, AddNew and Delete build SQL text from the fields
''' and run it on the shared connection.
''' </summary>
Public Class tableTasks
    Implements IDisposable, IDBClass

    ''' <summary>
    ''' Field initializers run before this body, so strTableName is already "Tasks" when it names
    ''' the DataSet. Only the connection reference is stored. No code here opens, closes or disposes
    ''' it, so the caller keeps ownership.
    ''' </summary>
    Sub New(ByRef dbConn As OleDbConnection)
        m_ds = New DataSet(strTableName)
        m_dbConn = dbConn
    End Sub

    ''' <summary>
    ''' Public and writable, and every query string and every m_ds.Tables lookup reads it. Changing
    ''' it after a search makes the cached table unreachable by name.
    ''' </summary>
    Public strTableName As String = "Tasks"  'For easy reference to the table name

    Private m_ds As DataSet
    ''' <summary>
    ''' Zero-based cursor into the cached rows. After MoveNext runs past the last row it sits at
    ''' Rows.Count, and after MoveTo it can hold any value. IsEndOfRecord relies on this.
    ''' </summary>
    Private m_dsIndex As Integer = 0
    ''' <summary>
    ''' Used only as the default target file for the parameterless KeepLog overloads.
    ''' </summary>
    Private m_ErrorLogFile As String
    Private m_dbConn As OleDbConnection
    ''' <summary>
    ''' Nothing unless set through SqlTrn. It is handed to every query and command helper alongside
    ''' the connection.
    ''' </summary>
    Private m_SqlTrn As OleDbTransaction = Nothing
    ''' <summary>
    ''' Last error text. LoadSearchedResult sets it, and it is also passed to the helpers.
    ''' </summary>
    Private m_ErrMessage As String

    'Schema Start
    Private m_timestamp As Date
    ''' <summary>
    ''' Key used in the WHERE clause of the update and delete statements. It is set from a loaded
    ''' row, or after AddNew.
    ''' </summary>
    Private m_Id As Long
    Private m_Note As String
    ''' <summary>
    ''' Stored and searched by its number, since concatenating an enum into SQL text writes its
    ''' underlying value; for example, Weekly becomes 2.
    ''' </summary>
    Public Enum enum_TaskCategory
        RunOnce = 0
        Daily = 1
        Weekly = 2
        Monthly = 3
        Yearly = 4
    End Enum
    Private m_taskCategory As enum_TaskCategory
    Private m_myMinute As Integer
    Private m_myHour As Integer
    Private m_myDay As Integer
    ''' <summary>
    ''' Holds DayOfWeek values, which count from Sunday = 0, so Monday is stored as 1.
    ''' </summary>
    Private m_myWeekDay As DayOfWeek
    Private m_myMonth As Integer
    Private m_myYear As Integer
    Private m_raiseDate As Date
    Private m_message As String
    Public Enum enum_ContentType
        NormalTextMessage = 0
        Unicode = 1
        PDU8BitsData = 2
    End Enum
    Private m_contentType As enum_ContentType
    Private m_directdisplay As Integer
    Private m_receiverno As String
    'Schema End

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
        With m_ds.Tables(strTableName).Rows(Index)
            ' Each column is read in its own Try. A null or unconvertible value therefore resets
            ' only that field, while the rest of the row still loads. The fallbacks are Nothing
            ' for dates (Date.MinValue), 0, "", or the first enum member; for example, a DBNull
            ' Note makes CStr throw and m_Note becomes "".
            Try
                m_timestamp = CDate(.Item("timestamp"))
            Catch ex As Exception
                m_timestamp = Nothing
            End Try
            Try
                m_Id = CLng(.Item("Id"))
            Catch ex As Exception
                m_Id = 0
            End Try
            Try
                m_Note = CStr(.Item("Note"))
            Catch ex As Exception
                m_Note = ""
            End Try
            Try
                ' The integer is assigned to the enum without any check that it matches a defined
                ' member, so an unknown number is kept as is.
                m_taskCategory = CInt(.Item("taskCategory"))
            Catch ex As Exception
                m_taskCategory = enum_TaskCategory.RunOnce
            End Try
            Try
                m_myMinute = CInt(.Item("myMinute"))
            Catch ex As Exception
                m_myMinute = 0
            End Try
            Try
                m_myHour = CInt(.Item("myHour"))
            Catch ex As Exception
                m_myHour = 0
            End Try
            Try
                m_myDay = CInt(.Item("myDay"))
            Catch ex As Exception
                m_myDay = 0
            End Try
            Try
                m_myWeekDay = CInt(.Item("myWeekDay"))
            Catch ex As Exception
                m_myWeekDay = 0
            End Try
            Try
                m_myMonth = CInt(.Item("myMonth"))
            Catch ex As Exception
                m_myMonth = 0
            End Try
            Try
                m_myYear = CInt(.Item("myYear"))
            Catch ex As Exception
                m_myYear = 0
            End Try
            Try
                m_raiseDate = CDate(.Item("raiseDate"))
            Catch ex As Exception
                m_raiseDate = Nothing
            End Try
            Try
                m_message = CStr(.Item("message"))
            Catch ex As Exception
                m_message = ""
            End Try
            Try
                m_contentType = CInt(.Item("contentType"))
            Catch ex As Exception
                m_contentType = enum_ContentType.NormalTextMessage
            End Try
            Try
                m_directdisplay = CInt(.Item("directdisplay"))
            Catch ex As Exception
                m_directdisplay = 0
            End Try
            Try
                m_receiverno = CStr(.Item("receiverno"))
            Catch ex As Exception
                m_receiverno = ""
            End Try
        End With
        ' True even when every column fell back to its default.
        Return True
    End Function

    Public Function MoveFirst() As Boolean Implements IDBClass.MoveFirst
        ' On an empty result this returns False, and the cursor stays at 0.
        m_dsIndex = 0
        Return LoadSearchedResult(m_dsIndex)
    End Function

    Public Function MoveNext() As Boolean Implements IDBClass.MoveNext
        ' The next row is loaded before the cursor moves, so a failed step leaves both the fields
        ' and the cursor as they were.
        If LoadSearchedResult(m_dsIndex + 1) Then
            m_dsIndex = m_dsIndex + 1
            Return True
        End If
        ' On failure the cursor is parked one past the last row so that IsEndOfRecord reports
        ' True. For example, with 3 rows and the cursor at 2, a failed MoveNext leaves the cursor
        ' at 3.
        If m_ds.Tables.Contains(strTableName) Then m_dsIndex = m_ds.Tables(strTableName).Rows.Count
        Return False
    End Function

    Public Function MovePrevious() As Boolean Implements IDBClass.MovePrevious
        ' Unlike MoveNext, a failed step leaves the cursor where it was. At row 0 it tries -1,
        ' which LoadSearchedResult rejects.
        If LoadSearchedResult(m_dsIndex - 1) Then
            m_dsIndex = m_dsIndex - 1
            Return True
        End If
        Return False
    End Function

    Public Function MoveTo(ByVal vRow As Integer) As Boolean Implements IDBClass.MoveTo
        ' The cursor is set even when the load fails. A vRow at or beyond Rows.Count therefore
        ' makes IsEndOfRecord True, while the fields keep the previous row's values.
        m_dsIndex = vRow
        Return LoadSearchedResult(m_dsIndex)
    End Function

    Public Function IsEndOfRecord() As Boolean Implements IDBClass.IsEndOfRecord
        ' Assumes a search has already created the cached table. Before that, the table lookup
        ' gives Nothing and reading Rows throws.
        If m_ds.Tables(strTableName).Rows.Count <= m_dsIndex Then Return True
        Return False
    End Function

    Public Function getTotalRecordsFound() As Integer Implements IDBClass.getTotalRecordsFound
        ' Counts cached rows, not rows in the database. Rows removed by Delete or inserted by
        ' AddNew are not reflected until the next search.
        Return m_ds.Tables(strTableName).Rows.Count
    End Function

    Public Function searchBytimestamp( _
        ByVal timestamp As Date, _
        Optional ByVal matchWholeWord As Boolean = False _
    ) As Boolean
        Dim strSQL As String
        ' The Date reaches Replace through its implicit string conversion, so the comparison is
        ' against that text form. Without matchWholeWord, LIKE matches any stored value that
        ' contains it.
        If matchWholeWord Then
            '[timestamp] = '...'
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [timestamp] = '" & Replace(timestamp, "'", "''") & "'"
        Else
            ' [timestamp] LIKE '%...%'
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [timestamp] LIKE '%" & Replace(timestamp, "'", "''") & "%'"
        End If
        ' Every search first resets the cursor and empties the cached table, so index 0 refers to
        ' the new results. The empty Catch covers the first search, when the table does not exist
        ' yet.
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try
        ' Receives m_ds and the table name that LoadSearchedResult later reads from. No row is
        ' copied into the fields until a Move method is called.
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Public Function searchById(ByVal Id As Long, Optional ByVal strLogic As String = "=") As Boolean
        ' strLogic is inserted as the comparison operator and the number goes in unquoted. For
        ' example, searchById(5, ">=") builds SELECT * FROM [Tasks] WHERE [Id] >= 5.
        Dim strSQL As String = "SELECT * FROM [" & strTableName & "] WHERE [Id] " & strLogic & " " & Id
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Public Function searchByNote( _
        ByVal Note As String, _
        Optional ByVal matchWholeWord As Boolean = False _
    ) As Boolean
        Dim strSQL As String
        ' Single quotes are doubled so the value stays one SQL literal; for example, it's becomes
        ' 'it''s'.
        If matchWholeWord Then
            '[Note] = '...'
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [Note] = '" & Replace(Note, "'", "''") & "'"
        Else
            ' [Note] LIKE '%...%'
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [Note] LIKE '%" & Replace(Note, "'", "''") & "%'"
        End If
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Public Function searchBytaskCategory(ByVal taskCategory As enum_TaskCategory, Optional ByVal strLogic As String = "=") As Boolean
        ' The enum is written by its number, so searching for Monthly compares [taskCategory] = 3.
        Dim strSQL As String = "SELECT * FROM [" & strTableName & "] WHERE [taskCategory] " & strLogic & " " & taskCategory
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Public Function searchBymyMinute(ByVal myMinute As Integer, Optional ByVal strLogic As String = "=") As Boolean
        Dim strSQL As String = "SELECT * FROM [" & strTableName & "] WHERE [myMinute] " & strLogic & " " & myMinute
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Public Function searchBymyHour(ByVal myHour As Integer, Optional ByVal strLogic As String = "=") As Boolean
        Dim strSQL As String = "SELECT * FROM [" & strTableName & "] WHERE [myHour] " & strLogic & " " & myHour
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Public Function searchBymyDay(ByVal myDay As Integer, Optional ByVal strLogic As String = "=") As Boolean
        Dim strSQL As String = "SELECT * FROM [" & strTableName & "] WHERE [myDay] " & strLogic & " " & myDay
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Public Function searchBymyWeekDay(ByVal myWeekDay As DayOfWeek, Optional ByVal strLogic As String = "=") As Boolean
        ' Searching for Monday compares [myWeekDay] = 1.
        Dim strSQL As String = "SELECT * FROM [" & strTableName & "] WHERE [myWeekDay] " & strLogic & " " & myWeekDay
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Public Function searchBymyMonth(ByVal myMonth As Integer, Optional ByVal strLogic As String = "=") As Boolean
        Dim strSQL As String = "SELECT * FROM [" & strTableName & "] WHERE [myMonth] " & strLogic & " " & myMonth
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Public Function searchBymyYear(ByVal myYear As Integer, Optional ByVal strLogic As String = "=") As Boolean
        Dim strSQL As String = "SELECT * FROM [" & strTableName & "] WHERE [myYear] " & strLogic & " " & myYear
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Public Function searchByraiseDate( _
        ByVal raiseDate As Date, _
        Optional ByVal matchWholeWord As Boolean = False _
    ) As Boolean
        Dim strSQL As String
        ' Compares dates as text, the same way searchBytimestamp does.
        If matchWholeWord Then
            '[raiseDate] = '...'
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [raiseDate] = '" & Replace(raiseDate, "'", "''") & "'"
        Else
            ' [raiseDate] LIKE '%...%'
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [raiseDate] LIKE '%" & Replace(raiseDate, "'", "''") & "%'"
        End If
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Public Function searchBymessage( _
        ByVal message As String, _
        Optional ByVal matchWholeWord As Boolean = False _
    ) As Boolean
        Dim strSQL As String
        ' Without matchWholeWord, searching for "hi" builds LIKE '%hi%' and matches any message
        ' containing it.
        If matchWholeWord Then
            '[message] = '...'
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [message] = '" & Replace(message, "'", "''") & "'"
        Else
            ' [message] LIKE '%...%'
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [message] LIKE '%" & Replace(message, "'", "''") & "%'"
        End If
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Public Function searchBycontentType(ByVal contentType As enum_ContentType, Optional ByVal strLogic As String = "=") As Boolean
        ' Uses the numeric value; for example, Unicode compares [contentType] = 1.
        Dim strSQL As String = "SELECT * FROM [" & strTableName & "] WHERE [contentType] " & strLogic & " " & contentType
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Public Function searchBydirectdisplay(ByVal directdisplay As Integer, Optional ByVal strLogic As String = "=") As Boolean
        Dim strSQL As String = "SELECT * FROM [" & strTableName & "] WHERE [directdisplay] " & strLogic & " " & directdisplay
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Public Function searchByreceiverno( _
        ByVal receiverno As String, _
        Optional ByVal matchWholeWord As Boolean = False _
    ) As Boolean
        Dim strSQL As String
        ' Receiver numbers are quoted as text, so a partial number matches through LIKE unless
        ' matchWholeWord is set.
        If matchWholeWord Then
            '[receiverno] = '...'
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [receiverno] = '" & Replace(receiverno, "'", "''") & "'"
        Else
            ' [receiverno] LIKE '%...%'
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [receiverno] LIKE '%" & Replace(receiverno, "'", "''") & "%'"
        End If
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Public Function SelectAll(Optional ByVal WhereExpression As String = "") As Boolean Implements IDBClass.SelectAll
        ' WhereExpression is appended after the table name exactly as given, so it must bring its
        ' own WHERE keyword, for example "WHERE [myHour] = 8". The default "" returns every row.
        Dim strSQL As String = "SELECT * FROM [" & strTableName & "] " & WhereExpression
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Public Function Update() As Boolean Implements IDBClass.Update
        ' Writes every field except Id back to the database row whose Id equals m_Id.
        Dim strSQL As String = getUpdateStatement()
        ' When ExecSQL fails, execution reaches the end of the function without a Return, so the
        ' default result False comes back, and m_ErrMessage holds whatever the helper put there.
        If ExecSQL(strSQL, m_dbConn, m_ErrMessage, m_SqlTrn) Then
            ' The database write has already succeeded, so True is returned even when there is no
            ' cached row to refresh. That happens when no search was run, or after MoveNext ran
            ' past the end.
            If Not m_ds.Tables.Contains(strTableName) OrElse m_dsIndex < 0 OrElse m_dsIndex >= m_ds.Tables(strTableName).Rows.Count Then Return True
            ' Copies the fields into the cached row, so moving away and back shows the edited
            ' values without a new search. Id is not copied.
            With m_ds.Tables(strTableName).Rows(m_dsIndex)
                .Item("timestamp") = m_timestamp
                .Item("Note") = m_Note
                .Item("taskCategory") = m_taskCategory
                .Item("myMinute") = m_myMinute
                .Item("myHour") = m_myHour
                .Item("myDay") = m_myDay
                .Item("myWeekDay") = m_myWeekDay
                .Item("myMonth") = m_myMonth
                .Item("myYear") = m_myYear
                .Item("raiseDate") = m_raiseDate
                .Item("message") = m_message
                .Item("contentType") = m_contentType
                .Item("directdisplay") = m_directdisplay
                .Item("receiverno") = m_receiverno
            End With
            Return True
        End If
    End Function

    Public Function UpdateKeepLog() As Boolean
        ' Passes the field, not the property, so the property's "" fallback does not apply here.
        ' ErrorLogFile must be set first.
        Return UpdateKeepLog(m_ErrorLogFile)
    End Function

    Public Function getUpdateStatement() As String
        ' Text and date values are quoted with their single quotes doubled, while numbers and
        ' enums go in bare. Unlike the insert statement, this one includes the timestamp column.
        Dim strSQL As String = "UPDATE [" & strTableName & "] SET " & _
        "[timestamp] = '" & Replace(m_timestamp, "'", "''") & "',[Note] = '" & Replace(m_Note, "'", "''") & _
        "',[taskCategory] = " & m_taskCategory & ",[myMinute] = " & m_myMinute & ",[myHour] = " & m_myHour & _
        ",[myDay] = " & m_myDay & ",[myWeekDay] = " & m_myWeekDay & ",[myMonth] = " & m_myMonth & _
        ",[myYear] = " & m_myYear & ",[raiseDate] = '" & Replace(m_raiseDate, "'", "''") & "',[message] = '" & Replace(m_message, "'", "''") & _
        "',[contentType] = " & m_contentType & ",[directdisplay] = " & m_directdisplay & ",[receiverno] = '" & Replace(m_receiverno, "'", "''") & _
        "' WHERE [Id] = " & m_Id
        getUpdateStatement = strSQL
    End Function

    ''' <summary>
    ''' Only appends the UPDATE text as one line to LogFile; opening in append mode keeps the
    ''' earlier lines. Nothing is sent to the database. A failure opening the file is not caught and
    ''' reaches the caller.
    ''' </summary>
    Public Function UpdateKeepLog(ByVal LogFile As String) As Boolean
        Dim objFs As New System.IO.StreamWriter(LogFile, True)
        Dim strSQL As String = getUpdateStatement()
        objFs.WriteLine(strSQL)
        objFs.Close()
        Return True
    End Function

    Public Function AddNew() As Boolean Implements IDBClass.AddNew
        Dim strSQL As String = getAddNewStatement()
        ' After a successful insert, this queries MAX(Id) and passes m_Id as the value target.
        ' Update and Delete build their WHERE clause from m_Id. The cached DataSet does not gain
        ' the new row.
        If ExecSQL(strSQL, m_dbConn, m_ErrMessage, m_SqlTrn) Then
            'AutoCounter (Start)
            Return getSingleValueBySQL( _
                "SELECT MAX(Id) as MaxId FROM " & strTableName, _
                strTableName, "MaxId", m_Id, m_dbConn, m_ErrMessage, m_SqlTrn)
        End If
    End Function

    Public Function getAddNewStatement() As String
        ' Id and timestamp are left out of the column list, so the database assigns those columns
        ' and m_Id and m_timestamp are ignored here.
        Dim strSQL As String = "INSERT INTO [" & strTableName & "](" & _
        "[Note],[taskCategory],[myMinute],[myHour],[myDay],[myWeekDay],[myMonth],[myYear],[raiseDate],[message],[contentType],[directdisplay],[receiverno]" & _
        ") VALUES('" & Replace(m_Note, "'", "''") & _
        "'," & m_taskCategory & "," & m_myMinute & "," & m_myHour & "," & m_myDay & _
        "," & m_myWeekDay & "," & m_myMonth & "," & m_myYear & ",'" & Replace(m_raiseDate, "'", "''") & _
        "','" & Replace(m_message, "'", "''") & "'," & m_contentType & "," & m_directdisplay & ",'" & Replace(m_receiverno, "'", "''") & _
        "')"
        getAddNewStatement = strSQL
    End Function

    Public Function AddNewKeepLog() As Boolean
        ' Reads the field directly, as UpdateKeepLog() does, so the log file must be set first.
        Return AddNewKeepLog(m_ErrorLogFile)
    End Function

    ''' <summary>
    ''' Logs the INSERT text only; no row is added.
    ''' </summary>
    Public Function AddNewKeepLog(ByVal LogFile As String) As Boolean
        Dim objFs As New System.IO.StreamWriter(LogFile, True)
        Dim strSQL As String = getAddNewStatement()
        objFs.WriteLine(strSQL)
        objFs.Close()
        Return True
    End Function

    Public Function Delete() As Boolean Implements IDBClass.Delete
        ' Deletes by m_Id only. The cached row stays in m_ds, so counts and navigation still
        ' include it until the next search.
        Dim strSQL As String = getDeleteStatement()
        Return ExecSQL(strSQL, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    Public Function getDeleteStatement() As String
        ' If no row was ever loaded or added, m_Id is 0 and the statement targets Id 0.
        Dim strSQL As String = "DELETE FROM [" & strTableName & "] WHERE Id = " & m_Id
        getDeleteStatement = strSQL
    End Function

    Public Function DeleteKeepLog() As Boolean
        Return DeleteKeepLog(m_ErrorLogFile)
    End Function

    ''' <summary>
    ''' Appends the DELETE text to LogFile and leaves the database untouched.
    ''' </summary>
    Public Function DeleteKeepLog(ByVal LogFile As String) As Boolean
        Dim objFs As New System.IO.StreamWriter(LogFile, True)
        Dim strSQL As String = getDeleteStatement()
        objFs.WriteLine(strSQL)
        objFs.Close()
        Return True
    End Function

    ''' <summary>
    ''' A DataSet assigned here needs a table named by strTableName for navigation and Update to
    ''' find rows. Assigning one does not reset the cursor.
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
    ''' Returns "" when unset, but the parameterless KeepLog overloads read the field and skip this
    ''' fallback.
    ''' </summary>
    Public Property ErrorLogFile() As String Implements IDBClass.ErrorLogFile
        Get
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
    ''' Set this before calling the search or change methods so that each helper call carries the
    ''' transaction. This class never commits or rolls it back.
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
            If m_ErrMessage Is Nothing Then Return ""
            Return m_ErrMessage
        End Get
        Set(ByVal Value As String)
            m_ErrMessage = Value
        End Set
    End Property

    ''' <summary>
    ''' AddNew ignores this value, while Update writes it back.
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
    ''' Setting this points Update and Delete at a different row without loading it.
    ''' </summary>
    Public Property Id() As Long
        Get
            Return m_Id
        End Get
        Set(ByVal Value As Long)
            m_Id = Value
        End Set
    End Property

    Public Property Note() As String
        Get
            If m_Note Is Nothing Then Return ""
            Return m_Note
        End Get
        Set(ByVal Value As String)
            m_Note = Value
        End Set
    End Property

    Public Property taskCategory() As enum_TaskCategory
        Get
            Return m_taskCategory
        End Get
        Set(ByVal Value As enum_TaskCategory)
            m_taskCategory = Value
        End Set
    End Property

    Public Property myMinute() As Integer
        Get
            Return m_myMinute
        End Get
        Set(ByVal Value As Integer)
            m_myMinute = Value
        End Set
    End Property

    Public Property myHour() As Integer
        Get
            Return m_myHour
        End Get
        Set(ByVal Value As Integer)
            m_myHour = Value
        End Set
    End Property

    Public Property myDay() As Integer
        Get
            Return m_myDay
        End Get
        Set(ByVal Value As Integer)
            m_myDay = Value
        End Set
    End Property

    Public Property myWeekDay() As DayOfWeek
        Get
            Return m_myWeekDay
        End Get
        Set(ByVal Value As DayOfWeek)
            m_myWeekDay = Value
        End Set
    End Property

    Public Property myMonth() As Integer
        Get
            Return m_myMonth
        End Get
        Set(ByVal Value As Integer)
            m_myMonth = Value
        End Set
    End Property

    Public Property myYear() As Integer
        Get
            Return m_myYear
        End Get
        Set(ByVal Value As Integer)
            m_myYear = Value
        End Set
    End Property

    ''' <summary>
    ''' searchByraiseDate compares this date through its text form.
    ''' </summary>
    Public Property raiseDate() As Date
        Get
            Return m_raiseDate
        End Get
        Set(ByVal Value As Date)
            m_raiseDate = Value
        End Set
    End Property

    Public Property message() As String
        Get
            If m_message Is Nothing Then Return ""
            Return m_message
        End Get
        Set(ByVal Value As String)
            m_message = Value
        End Set
    End Property

    Public Property contentType() As enum_ContentType
        Get
            Return m_contentType
        End Get
        Set(ByVal Value As enum_ContentType)
            m_contentType = Value
        End Set
    End Property

    Public Property directdisplay() As Integer
        Get
            Return m_directdisplay
        End Get
        Set(ByVal Value As Integer)
            m_directdisplay = Value
        End Set
    End Property

    Public Property receiverno() As String
        Get
            If m_receiverno Is Nothing Then Return ""
            Return m_receiverno
        End Get
        Set(ByVal Value As String)
            m_receiverno = Value
        End Set
    End Property

    ''' <summary>
    ''' One-based cursor position: 1 after MoveFirst, and Rows.Count + 1 after MoveNext runs past
    ''' the end (4 for 3 rows).
    ''' </summary>
    Public ReadOnly Property dsIndex() As Integer Implements IDBClass.dsIndex
        Get
            Return m_dsIndex + 1
        End Get
    End Property

    ''' <summary>
    ''' Only the DataSet is released; the connection and transaction belong to the caller and are
    ''' left alone. Afterwards any call that reads m_ds fails, because the field is Nothing.
    ''' </summary>
    Public Sub Dispose() Implements System.IDisposable.Dispose
        m_ds.Dispose()
        m_ds = Nothing
    End Sub

End Class
