Option Strict Off
Option Explicit On 

Imports System.Data.OleDb
Imports System.IO

''' <summary>
''' Wraps the table named by strTableName. It holds the rows of the last search in m_ds, a cursor
''' m_dsIndex into them, and the cursor row's columns in m_Id, m_field, m_value and m_key.
''' </summary>
Public Class tableTempo
    Implements IDisposable
    Implements IDBClass

    '-- Class Variables Declaration
    Public strTableName As String = "tempo"
    Private m_ds As DataSet            'Current Working DataSet
    Private m_dsIndex As Integer = 0   'Current Working DataSet row index
    Private m_ErrorLogFile As String
    Private m_dbConn As OleDbConnection
    Private m_SqlTrn As OleDbTransaction = Nothing
    Private m_ErrMessage As String

    Public Sub New(ByRef dbConn As OleDbConnection)
        m_ds = New DataSet(strTableName)
        m_dbConn = dbConn
    End Sub

    ''' <summary>
    ''' Only the DataSet is released; the connection and transaction stay with the caller.
    ''' </summary>
    Public Sub Dispose() Implements System.IDisposable.Dispose
        m_ds.Dispose()
        m_ds = Nothing
    End Sub


    '-- Searching Methods.

    '   1. The implementation after search is first set up the m_ds
    '  to point to the resulting DataSet.
    '
    '   The following private function is use after a search method to update
    '  the properties with the first record of the current working dataset
    '   The objective is to save some coding during the searchxxxx() in the class
    'module;it act as checker where if record is available it returns True. If no record 
    '  available it will return False (first time only). If it is already at the end 
    '  of record it will maintain last record's data.
    '  To move between current working dataset record, call following:
    '     MoveFirst(), MoveNext(), MovePrevious() and MoveTo(ByVal vRow as Integer)
    'they will return False after end of record.
    '      2. IsEndOfRecord() will check whether the current working record is
    'at the end or not. It will return True if the current record is the end
    'of the current working dataset record ;else return False

    '   3. Get the last WORKING dataset index position by calling
    ' dsIndex(). The m_dsIndex will be reset to zero by calling
    'any new searchxxxxx() method.
    '   4. Index of this dataset row start at zero so it is different from
    ' the standard vb6 recordset.
    Private Function LoadSearchedResult(ByVal Index As Integer) As Boolean
        Dim datarow As DataRow  'current working dataset row
        Dim ColumnName As String
        Try
            ' The "0 Record found." message is set only for index 0 on an empty table. Any other
            ' out-of-range index returns False without a message and leaves the fields holding the
            ' last loaded row.
            If ((m_ds.Tables(strTableName).Rows.Count <= 0) And (Index = 0)) Then
                m_ErrMessage = "0 Record found."
                Return False
            End If

            If ((m_ds.Tables(strTableName).Rows.Count <= Index) Or (Index < 0)) Then
                'Continue to read the last current record...
                Return False
            End If
        Catch ex As Exception
            m_ErrMessage = ex.Message
            Return False
        End Try

        datarow = m_ds.Tables(strTableName).Rows(Index)

        ' Each column is read on its own. A DBNull value or a missing column falls back to 0 for
        ' Id (Nothing for a Long) or "" for strings, and does not stop the load.
        ColumnName = "Id"
        Try
            m_Id = CLng(datarow(ColumnName))
        Catch ex As Exception
            m_Id = Nothing
        End Try
        ColumnName = "field"
        Try
            m_field = CStr(datarow(ColumnName))
        Catch ex As Exception
            m_field = ""
        End Try
        ColumnName = "value"
        Try
            m_value = CStr(datarow(ColumnName))
        Catch ex As Exception
            m_value = ""
        End Try
        ColumnName = "key"
        Try
            m_key = CStr(datarow(ColumnName))
        Catch ex As Exception
            m_key = ""
        End Try
        Return True
    End Function

    Function MoveFirst() As Boolean Implements IDBClass.MoveFirst
        m_dsIndex = 0
        Return LoadSearchedResult(m_dsIndex)
    End Function

    ''' <summary>
    ''' With 3 rows and the cursor at index 2, MoveNext returns False and moves the cursor to 3, so
    ''' IsEndOfRecord returns True; the fields keep row 2.
    ''' </summary>
    Function MoveNext() As Boolean Implements IDBClass.MoveNext
        If LoadSearchedResult(m_dsIndex + 1) Then
            m_dsIndex = m_dsIndex + 1
            Return True
        End If
        If m_ds.Tables.Contains(strTableName) Then m_dsIndex = m_ds.Tables(strTableName).Rows.Count
        Return False
    End Function

    Function MovePrevious() As Boolean Implements IDBClass.MovePrevious
        If LoadSearchedResult(m_dsIndex - 1) Then
            m_dsIndex = m_dsIndex - 1
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' The index is stored even when the load fails. With 3 rows, MoveTo(5) returns False, leaves
    ''' index 5, and IsEndOfRecord then returns True.
    ''' </summary>
    Function MoveTo(ByVal vRow As Integer) As Boolean Implements IDBClass.MoveTo
        m_dsIndex = vRow
        Return LoadSearchedResult(m_dsIndex)
    End Function

    Function IsEndOfRecord() As Boolean Implements IDBClass.IsEndOfRecord
        ' With no rows and the index at 0, this is True.
        If m_ds.Tables(strTableName).Rows.Count <= m_dsIndex Then
            Return True
        Else
            Return False
        End If
    End Function

    'Function to get total rows found on current working record
    Function getTotalRecordsFound() As Integer Implements IDBClass.getTotalRecordsFound
        Return m_ds.Tables(strTableName).Rows.Count
    End Function

    '-- Searching/Read Methods.  

    'Searches by its primary key value. 
    'Return True if found else None
    Function searchById(ByVal Id As Long, Optional ByVal strLogic As String = "=") As Boolean
        Dim Sql As String

        ' strLogic is placed as-is between [Id] and the number and must be a SQL comparison. For
        ' example, ">=" with Id 5 gives "WHERE [Id] >= 5".
        Sql = "SELECT * FROM [" & Me.strTableName & "] " & _
              "WHERE [Id] " & strLogic & " " & CStr(Id)
        m_dsIndex = 0 'reset current working dataset index 
        Try
            ' Before the first search the DataSet has no table of this name, so Tables returns
            ' Nothing; the resulting exception is swallowed.
            m_ds.Tables(Me.strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(Sql, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    'Search by field. For String type only.
    'Return True if found else nothing
    Function searchByfield(ByVal field As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim Sql As String

        'Replace single quote by two seq. of single quote and
        'check for wholeword matching
        If matchWholeWord Then 'Match whole word
            ' Single quotes are doubled, so O'Neil becomes 'O''Neil'. In the LIKE form, % and _ in
            ' the text keep their wildcard meaning.
            Sql = "SELECT * FROM [" & Me.strTableName & _
                  "] WHERE [field] = '" & Replace(field, "'", "''") & "'"

        Else 'partial matching
            Sql = "SELECT * FROM [" & Me.strTableName & _
                  "] WHERE [field] LIKE '%" & Replace(field, "'", "''") & "%'"

        End If
        m_dsIndex = 0 'reset current working dataset index 
        Try
            m_ds.Tables(Me.strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(Sql, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    'Search by value. For String type only.
    'Return True if found else nothing
    Function searchByvalue(ByVal value As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim Sql As String

        'Replace single quote by two seq. of single quote and
        'check for wholeword matching
        If matchWholeWord Then 'Match whole word
            Sql = "SELECT * FROM [" & Me.strTableName & _
                  "] WHERE [value] = '" & Replace(value, "'", "''") & "'"

        Else 'partial matching
            Sql = "SELECT * FROM [" & Me.strTableName & _
                  "] WHERE [value] LIKE '%" & Replace(value, "'", "''") & "%'"

        End If
        m_dsIndex = 0 'reset current working dataset index 
        Try
            m_ds.Tables(Me.strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(Sql, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    'Search by key. For String type only.
    'Return True if found else nothing
    Function searchBykey(ByVal key As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim Sql As String

        'Replace single quote by two seq. of single quote and
        'check for wholeword matching
        If matchWholeWord Then 'Match whole word
            Sql = "SELECT * FROM [" & Me.strTableName & _
                  "] WHERE [key] = '" & Replace(key, "'", "''") & "'"

        Else 'partial matching
            Sql = "SELECT * FROM [" & Me.strTableName & _
                  "] WHERE [key] LIKE '%" & Replace(key, "'", "''") & "%'"

        End If
        m_dsIndex = 0 'reset current working dataset index 
        Try
            m_ds.Tables(Me.strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(Sql, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    'Search all record meant user will get the complete table.
    Function SelectAll(Optional ByVal WhereExpression As String = "") As Boolean Implements IDBClass.SelectAll
        Dim Sql As String

        ' WhereExpression is appended verbatim and must carry its own keyword, for example "WHERE
        ' [key] = 'x'". An empty string returns every row.
        Sql = "SELECT * FROM [" & Me.strTableName & "] " & WhereExpression
        m_dsIndex = 0 'reset current working dataset index 
        Try
            m_ds.Tables(Me.strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(Sql, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function


    '-- Update Methods

    'Update the current working record
    Function Update() As Boolean Implements IDBClass.Update
        Dim Sql As String = getUpdateStatement()
        ' The database is written first. The cached row is changed only after success, and it must
        ' exist at m_dsIndex, so a search must have loaded one. On failure the function returns
        ' False.
        If ExecSQL(Sql, m_dbConn, m_ErrMessage, m_SqlTrn) Then
            'update the current dataset row with all the new property values
            Dim datarow As DataRow
            If Not m_ds.Tables.Contains(strTableName) OrElse m_dsIndex < 0 OrElse m_dsIndex >= m_ds.Tables(strTableName).Rows.Count Then Return True
            datarow = m_ds.Tables(strTableName).Rows(m_dsIndex)
            datarow("field") = m_field
            datarow("value") = m_value
            datarow("key") = m_key
            Return True
        End If
    End Function

    'Keep Update statement into Log file specified
    '(This is for manual synchronization with other server)
    Function UpdateKeepLog() As Boolean
        ' The raw field is passed, not the "" the ErrorLogFile getter returns, so ErrorLogFile
        ' must be set first.
        Return UpdateKeepLog(m_ErrorLogFile)
    End Function

    'To print the update SQL statement 
    Function getUpdateStatement() As String
        Dim Sql As String
        ' The row is chosen by m_Id, so Id must come from a search, from AddNew or from the
        ' setter.
        Sql = "UPDATE [" & Me.strTableName & "] SET [field] = '" & Replace(m_field, "'", "''") & _
                "',[value] = '" & Replace(m_value, "'", "''") & _
                "',[key] = '" & Replace(m_key, "'", "''") & _
                "' WHERE [Id] = " & m_Id
        Return (Sql)
    End Function

    'To keep the update SQL statement for the giving log file
    Function UpdateKeepLog(ByVal LogFile As String) As Boolean
        Dim Sql As String
        ' Appends one statement per line and creates the file if it is missing. Only the file is
        ' written; the database is untouched.
        Dim objWriter As New StreamWriter(LogFile, True)

        Sql = getUpdateStatement()

        objWriter.WriteLine(Sql)
        objWriter.Close()
        Return True
    End Function

    '-- AddNew Method

    'To add new record to the Database and the current working record
    Function AddNew() As Boolean Implements IDBClass.AddNew
        Dim Sql As String = getAddNewStatement()
        If ExecSQL(Sql, m_dbConn, m_ErrMessage, m_SqlTrn) Then
            'read back the Id of the inserted record
            Sql = "SELECT MAX(Id) as MaxId FROM " & strTableName
            Return getSingleValueBySQL(Sql, strTableName, "MaxId", m_Id, m_dbConn, m_ErrMessage, m_SqlTrn)
        End If
        Return False
    End Function

    'To print the Add New SQL statement 
    Function getAddNewStatement() As String
        Dim Sql As String

        ' Id is left out so the database assigns it.
        Sql = "INSERT INTO [" & Me.strTableName & "]([field],[value],[key])" & _
              " VALUES('" & Replace(m_field, "'", "''") & _
              "','" & Replace(m_value, "'", "''") & _
              "','" & Replace(m_key, "'", "''") & "')"
        Return Sql
    End Function

    'Keep add new statement into log file (Manual synchronization)
    Function AddNewKeepLog() As Boolean
        Return AddNewKeepLog(m_ErrorLogFile)
    End Function

    'To keep the add new SQL statement for the giving log file
    Function AddNewKeepLog(ByVal LogFile As String) As Boolean
        Dim Sql As String
        Dim objWriter As New StreamWriter(LogFile, True)
        Sql = getAddNewStatement()
        objWriter.WriteLine(Sql)
        objWriter.Close()
        Return True
    End Function


    '--- Delete Methods

    'Delete the current working record
    Function Delete() As Boolean Implements IDBClass.Delete
        ' Neither the DataSet nor the current field values are changed by a delete.
        Dim Sql As String = getDeleteStatement()
        Return ExecSQL(Sql, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    'To print the Delete SQL statement 
    Function getDeleteStatement() As String
        Dim Sql As String

        Sql = "DELETE FROM [" & Me.strTableName & "] WHERE Id = " & m_Id
        Return Sql
    End Function

    'Keep Delete statement into log file
    Function DeleteKeepLog() As Boolean
        Return DeleteKeepLog(m_ErrorLogFile)
    End Function

    'To keep the Delete SQL statement for the giving log file
    Function DeleteKeepLog(ByVal LogFile As String) As Boolean
        Dim Sql As String
        Dim objWriter As New StreamWriter(LogFile, True)

        Sql = getDeleteStatement()

        objWriter.WriteLine(Sql)
        objWriter.Close()
        Return True
    End Function


    '-- Property Procedure Approach

    'to access the current search/read dataset
    Property ds() As DataSet Implements IDBClass.ds
        Get
            Return m_ds
        End Get
        Set(ByVal Value As DataSet)
            ' A replacement DataSet must contain a table named strTableName, or the cursor methods
            ' fail.
            m_ds = Value
        End Set
    End Property

    'The file to keep log of Add New/Update/Delete statement
    'So that you can write your own documentation generation
    Property ErrorLogFile() As String Implements IDBClass.ErrorLogFile
        Get
            If m_ErrorLogFile Is Nothing Then
                Return ""
            End If
            Return m_ErrorLogFile
        End Get
        Set(ByVal Value As String)
            m_ErrorLogFile = Value
        End Set
    End Property

    Property dbConn() As OleDbConnection Implements IDBClass.dbConn
        Get
            Return m_dbConn
        End Get
        Set(ByVal Value As OleDbConnection)
            m_dbConn = Value
        End Set
    End Property

    Property SqlTrn() As OleDbTransaction Implements IDBClass.SqlTrn
        Get
            Return m_SqlTrn
        End Get
        Set(ByVal Value As OleDbTransaction)
            ' This transaction is passed to every query and command the class runs.
            m_SqlTrn = Value
        End Set
    End Property

    'Any error message shown in searchxxxx() or Add New/Update/Delete 
    Property ErrMessage() As String Implements IDBClass.ErrMessage
        Get
            If m_ErrMessage Is Nothing Then
                Return ""
            End If
            Return m_ErrMessage

        End Get
        Set(ByVal Value As String)
            m_ErrMessage = Value
        End Set
    End Property

    '-- Field Variables
    Dim m_Id As Long
    Dim m_field As String
    Dim m_value As String
    Dim m_key As String

    Property Id() As Long
        Get

            Return m_Id

        End Get
        Set(ByVal Value As Long)

            m_Id = Value

        End Set
    End Property

    Property field() As String
        Get
            ' The string getters return "" instead of Nothing, but the statement builders read the
            ' raw fields.
            If m_field Is Nothing Then
                Return ""
            End If
            Return m_field

        End Get
        Set(ByVal Value As String)

            m_field = Value

        End Set
    End Property

    Property value() As String
        Get
            If m_value Is Nothing Then
                Return ""
            End If
            Return m_value

        End Get
        Set(ByVal newValue As String)

            m_value = newValue

        End Set
    End Property

    Property key() As String
        Get
            If m_key Is Nothing Then
                Return ""
            End If
            Return m_key

        End Get
        Set(ByVal Value As String)

            m_key = Value

        End Set
    End Property
    Public ReadOnly Property dsIndex() As Integer Implements IDBClass.dsIndex
        Get
            ' Reports a one-based position. Internal index 0 reads as 1, and after one successful
            ' MoveNext it reads as 2.
            Return m_dsIndex + 1
        End Get
    End Property

End Class
