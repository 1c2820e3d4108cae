Imports System.Data.OleDb


''' <summary>
''' Wraps the PhoneBook table as a single-row cursor over cached search results. A search or
''' SelectAll fills m_ds, the Move methods copy one cached row into the m_ fields, and the
''' properties read or edit those fields. Update, AddNew and Delete build SQL from the fields and
''' run it on the shared connection and transaction. A search or SelectAll must run before the
''' navigation or count members, because the constructor creates the DataSet without a table of this
''' name.
''' </summary>
Public Class tablePhoneBook
	Implements IDBClass
    Implements IDisposable

    ''' <summary>
    ''' Used both as the table name inside generated SQL and as the name of the DataSet table that
    ''' holds results. Changing it changes both the table that is queried and where the results are
    ''' looked up.
    ''' </summary>
    Public strTableName As String = "PhoneBook"

    ''' <summary>
    ''' Holds the rows returned by the latest search. It is replaced wholesale through the ds
    ''' property and released by Dispose.
    ''' </summary>
    Private m_ds As DataSet
    ''' <summary>
    ''' Zero-based cursor into the cached rows. After MoveNext runs past the last row, it is parked
    ''' at Rows.Count, which is the value IsEndOfRecord treats as the end.
    ''' </summary>
    Private m_dsIndex As Integer = 0

    ''' <summary>
    ''' Path used by the parameterless KeepLog overloads. Those overloads append SQL statements to
    ''' this file; they do not write error text.
    ''' </summary>
    Private m_ErrorLogFile As String
    Private m_dbConn As OleDbConnection
    ''' <summary>
    ''' Passed to every query and statement this class executes. It stays Nothing, so calls run
    ''' without a transaction, unless a caller assigns one through SqlTrn.
    ''' </summary>
    Private m_SqlTrn As OleDbTransaction = Nothing

    ''' <summary>
    ''' Handed to each helper call and set by LoadSearchedResult. Nothing in this class clears it,
    ''' so after a later success it can still hold an older message.
    ''' </summary>
    Private m_ErrMessage As String

    ''' <summary>
    ''' The fields from here to m_points mirror the columns of the current row. LoadSearchedResult
    ''' fills them, the properties expose them, and the statement builders read them. m_Id only ever
    ''' appears in WHERE clauses.
    ''' </summary>
    Private m_timestamp As Date
    Private m_Id As Long
    Private m_FirstName As String
    Private m_LastName As String
    Private m_QuickName As String
    Private m_CompanyName As String
    Private m_EmailPersonal As String
    Private m_EmailWork As String
    Private m_EmailOther As String
    Private m_Website As String
    Private m_PhonePersonal As String
    Private m_PhoneWork As String
    Private m_PhoneMobile As String
    Private m_PhonePager As String
    Private m_PhoneFax As String
    Private m_PhoneOther As String
    Private m_Street As String
    Private m_City As String
    Private m_State As String
    Private m_ZipCode As String
    Private m_Country As String
    Private m_DOB As Date
    Private m_phonebook_folder As Long
    Private m_Note As String
    Private m_points As Long

    ''' <summary>
    ''' Keeps the caller's connection reference and never opens or closes it. The DataSet starts
    ''' with no table, so the first search creates the table of results.
    ''' </summary>
    Public Sub New(ByRef dbConn As OleDbConnection)
        m_ds = New DataSet(strTableName)
        m_dbConn = dbConn
    End Sub

    ''' <summary>
    ''' Only the cached DataSet is released; the connection stays with the caller. Afterwards m_ds
    ''' is Nothing, so any member that touches it will throw.
    ''' </summary>
    Public Sub Dispose() Implements System.IDisposable.Dispose
        m_ds.Dispose()
        m_ds = Nothing
    End Sub

    ''' <summary>
    ''' Copies the cached row at a zero-based Index into the m_ fields. The only failure that sets a
    ''' message on its own is an empty result at Index 0. Any other out-of-range index just returns
    ''' False and leaves the fields as they were. For example, with 3 rows Index 2 loads the last
    ''' row, while Index 3 or -1 returns False.
    ''' </summary>
    Private Function LoadSearchedResult(ByVal Index As Integer) As Boolean
        Try
            ' And evaluates both sides. If no search has run yet, Tables(strTableName) is Nothing,
            ' so reading Rows throws, and the Catch records that exception's message.
            If m_ds.Tables(strTableName).Rows.Count = 0 And Index = 0 Then
                m_ErrMessage = "0 Record found."
                Return False
            End If
            ' The empty Then branch lets an in-range index fall through to the loading code below.
            If m_ds.Tables(strTableName).Rows.Count > Index And Index >= 0 Then   '0 based
            Else
                Return False
            End If
        Catch ex As Exception
            m_ErrMessage = ex.Message
            Return False
        End Try

        ' Each column is read inside its own Try. A DBNull value, or a column that is missing from
        ' a custom SelectAll result, fails the conversion, and the catch stores a default, so the
        ' remaining columns still load.
        Dim dr As DataRow = m_ds.Tables(strTableName).Rows(Index)

        Try
            m_timestamp = dr.Item("timestamp")
        Catch ex As Exception
            ' Assigning Nothing to a Date gives its minimum value, and that value is what later
            ' gets written back by Update.
            m_timestamp = Nothing
        End Try

        Try
            m_Id = dr.Item("Id")
        Catch ex As Exception
            ' With a fallback Id of 0, a later Update or Delete targets WHERE [Id] = 0.
            m_Id = 0
        End Try

        Try
            m_FirstName = dr.Item("FirstName")
        Catch ex As Exception
            m_FirstName = ""
        End Try

        Try
            m_LastName = dr.Item("LastName")
        Catch ex As Exception
            m_LastName = ""
        End Try

        Try
            m_QuickName = dr.Item("QuickName")
        Catch ex As Exception
            m_QuickName = ""
        End Try

        Try
            m_CompanyName = dr.Item("CompanyName")
        Catch ex As Exception
            m_CompanyName = ""
        End Try

        Try
            m_EmailPersonal = dr.Item("EmailPersonal")
        Catch ex As Exception
            m_EmailPersonal = ""
        End Try

        Try
            m_EmailWork = dr.Item("EmailWork")
        Catch ex As Exception
            m_EmailWork = ""
        End Try

        Try
            m_EmailOther = dr.Item("EmailOther")
        Catch ex As Exception
            m_EmailOther = ""
        End Try

        Try
            m_Website = dr.Item("Website")
        Catch ex As Exception
            m_Website = ""
        End Try

        Try
            m_PhonePersonal = dr.Item("PhonePersonal")
        Catch ex As Exception
            m_PhonePersonal = ""
        End Try

        Try
            m_PhoneWork = dr.Item("PhoneWork")
        Catch ex As Exception
            m_PhoneWork = ""
        End Try

        Try
            m_PhoneMobile = dr.Item("PhoneMobile")
        Catch ex As Exception
            m_PhoneMobile = ""
        End Try

        Try
            m_PhonePager = dr.Item("PhonePager")
        Catch ex As Exception
            m_PhonePager = ""
        End Try

        Try
            m_PhoneFax = dr.Item("PhoneFax")
        Catch ex As Exception
            m_PhoneFax = ""
        End Try

        Try
            m_PhoneOther = dr.Item("PhoneOther")
        Catch ex As Exception
            m_PhoneOther = ""
        End Try

        Try
            m_Street = dr.Item("Street")
        Catch ex As Exception
            m_Street = ""
        End Try

        Try
            m_City = dr.Item("City")
        Catch ex As Exception
            m_City = ""
        End Try

        Try
            m_State = dr.Item("State")
        Catch ex As Exception
            m_State = ""
        End Try

        Try
            m_ZipCode = dr.Item("ZipCode")
        Catch ex As Exception
            m_ZipCode = ""
        End Try

        Try
            m_Country = dr.Item("Country")
        Catch ex As Exception
            m_Country = ""
        End Try

        Try
            m_DOB = dr.Item("DOB")
        Catch ex As Exception
            ' Same Date default as timestamp: an unreadable DOB becomes the minimum Date value.
            m_DOB = Nothing
        End Try

        Try
            m_phonebook_folder = dr.Item("phonebook_folder")
        Catch ex As Exception
            m_phonebook_folder = 0
        End Try

        Try
            m_Note = dr.Item("Note")
        Catch ex As Exception
            m_Note = ""
        End Try

        Try
            m_points = dr.Item("points")
        Catch ex As Exception
            m_points = 0
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Resets the cursor even when loading fails. On an empty result it returns False, with
    ''' ErrMessage set to "0 Record found.".
    ''' </summary>
    Public Function MoveFirst() As Boolean Implements IDBClass.MoveFirst
        m_dsIndex = 0
        Return Me.LoadSearchedResult(m_dsIndex)
    End Function

    ''' <summary>
    ''' Advances the cursor only when the next row loads. On failure the cursor is parked at
    ''' Rows.Count, so a loop of MoveFirst, then MoveNext until IsEndOfRecord, ends cleanly. For
    ''' example, with 2 rows and the cursor at 1, the move to index 2 fails and the cursor becomes
    ''' 2.
    ''' </summary>
    Public Function MoveNext() As Boolean Implements IDBClass.MoveNext
        If Me.LoadSearchedResult(m_dsIndex + 1) Then
            m_dsIndex = m_dsIndex + 1
            Return True
        Else
            ' The Contains check lets MoveNext return False, instead of throwing, when no search
            ' has ever filled the table.
            If m_ds.Tables.Contains(strTableName) Then m_dsIndex = m_ds.Tables(strTableName).Rows.Count
            Return False
        End If
    End Function

    ''' <summary>
    ''' Leaves the cursor unchanged when the move fails, so at index 0 it stays at 0. When the
    ''' cursor is parked at Rows.Count after MoveNext, this loads the last row.
    ''' </summary>
    Public Function MovePrevious() As Boolean Implements IDBClass.MovePrevious
        If Me.LoadSearchedResult(m_dsIndex - 1) Then
            m_dsIndex = m_dsIndex - 1
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Zero-based. The cursor is assigned before the load is attempted, so a failed move still
    ''' leaves m_dsIndex at vRow, and IsEndOfRecord may then report True.
    ''' </summary>
    Public Function MoveTo(ByVal vRow As Integer) As Boolean Implements IDBClass.MoveTo
        m_dsIndex = vRow
        Return Me.LoadSearchedResult(m_dsIndex)
    End Function

    ''' <summary>
    ''' True once the cursor is at or beyond the row count. That includes an empty result with the
    ''' cursor at 0, as well as the parked position MoveNext sets.
    ''' </summary>
    Public Function IsEndOfRecord() As Boolean Implements IDBClass.IsEndOfRecord
        If m_ds.Tables(strTableName).Rows.Count <= m_dsIndex Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Row count from the latest search. It is not reduced by Delete, because Delete never touches
    ''' the cache.
    ''' </summary>
    Public Function getTotalRecordsFound() As Integer Implements IDBClass.getTotalRecordsFound
        Return m_ds.Tables(strTableName).Rows.Count
    End Function


    ''' <summary>
    ''' The Date parameter is turned into text by the implicit conversion inside Replace, so the
    ''' literal compared in SQL follows that string form. The LIKE branch matches the text anywhere
    ''' inside the column.
    ''' </summary>
    Public Function searchBytimestamp(ByVal timestamp As Date, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord Then
            ' Single quotes are doubled so that the value stays inside one SQL string literal. For
            ' example, a'b becomes 'a''b'.
            strSQL = "SELECT * FROM [" & Me.strTableName & "] WHERE [timestamp] = '" & Replace(timestamp, "'", "''") & "'"
        Else
            ' The % wildcards on both sides make this a contains-match. For example, ab becomes
            ' LIKE '%ab%'.
            strSQL = "SELECT * FROM [" & Me.strTableName & "] WHERE [timestamp] LIKE '%" & Replace(timestamp, "'", "''") & "%'"
        End If
        ' Resets the cursor but does not load a row. Callers must call MoveFirst or MoveTo before
        ' reading the fields.
        m_dsIndex = 0

        Try
            ' Clearing the old rows stops results from piling up across searches. The swallowed
            ' exception covers the first search, when the table does not exist yet.
            Me.m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try

        ' The Boolean result of the helper becomes the search result. The fields still hold
        ' whatever row was loaded before.
        Return getDataSetBySQL(strSQL, Me.strTableName, Me.m_ds, Me.m_dbConn, m_ErrMessage, Me.m_SqlTrn)
    End Function

    ''' <summary>
    ''' strLogic is inserted as written between the column and the unquoted number. For example,
    ''' "&gt;=" with 10 gives WHERE [Id] &gt;= 10. Any comparison operator the database accepts can
    ''' be passed.
    ''' </summary>
    Public Function searchById(ByVal Id As Long, Optional ByVal strLogic As String = "=") As Boolean
        ' Numeric columns are not quoted, so Id is appended as its plain digit text.
        Dim strSQL As String = "SELECT * FROM [" & Me.strTableName & "] WHERE [Id] " & strLogic & " " & Id
        m_dsIndex = 0

        Try
            Me.m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try

        Return getDataSetBySQL(strSQL, Me.strTableName, Me.m_ds, Me.m_dbConn, m_ErrMessage, Me.m_SqlTrn)
    End Function

    ''' <summary>
    ''' Same pattern as the other text searches: an exact = match when matchWholeWord is True,
    ''' otherwise a LIKE '%value%' contains-match. The old rows are cleared, and the cursor is reset
    ''' without loading a row.
    ''' </summary>
    Public Function searchByFirstName(ByVal FirstName As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord Then
            strSQL = "SELECT * FROM [" & Me.strTableName & "] WHERE [FirstName] = '" & Replace(FirstName, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & Me.strTableName & "] WHERE [FirstName] LIKE '%" & Replace(FirstName, "'", "''") & "%'"
        End If
        m_dsIndex = 0

        Try
            Me.m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try

        Return getDataSetBySQL(strSQL, Me.strTableName, Me.m_ds, Me.m_dbConn, m_ErrMessage, Me.m_SqlTrn)
    End Function

    Public Function searchByLastName(ByVal LastName As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord Then
            strSQL = "SELECT * FROM [" & Me.strTableName & "] WHERE [LastName] = '" & Replace(LastName, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & Me.strTableName & "] WHERE [LastName] LIKE '%" & Replace(LastName, "'", "''") & "%'"
        End If
        m_dsIndex = 0

        Try
            Me.m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try

        Return getDataSetBySQL(strSQL, Me.strTableName, Me.m_ds, Me.m_dbConn, m_ErrMessage, Me.m_SqlTrn)
    End Function

    Public Function searchByQuickName(ByVal QuickName As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord Then
            strSQL = "SELECT * FROM [" & Me.strTableName & "] WHERE [QuickName] = '" & Replace(QuickName, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & Me.strTableName & "] WHERE [QuickName] LIKE '%" & Replace(QuickName, "'", "''") & "%'"
        End If
        m_dsIndex = 0

        Try
            Me.m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try

        Return getDataSetBySQL(strSQL, Me.strTableName, Me.m_ds, Me.m_dbConn, m_ErrMessage, Me.m_SqlTrn)
    End Function

    Public Function searchByCompanyName(ByVal CompanyName As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord Then
            strSQL = "SELECT * FROM [" & Me.strTableName & "] WHERE [CompanyName] = '" & Replace(CompanyName, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & Me.strTableName & "] WHERE [CompanyName] LIKE '%" & Replace(CompanyName, "'", "''") & "%'"
        End If
        m_dsIndex = 0

        Try
            Me.m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try

        Return getDataSetBySQL(strSQL, Me.strTableName, Me.m_ds, Me.m_dbConn, m_ErrMessage, Me.m_SqlTrn)
    End Function

    Public Function searchByEmailPersonal(ByVal EmailPersonal As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord Then
            strSQL = "SELECT * FROM [" & Me.strTableName & "] WHERE [EmailPersonal] = '" & Replace(EmailPersonal, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & Me.strTableName & "] WHERE [EmailPersonal] LIKE '%" & Replace(EmailPersonal, "'", "''") & "%'"
        End If
        m_dsIndex = 0

        Try
            Me.m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try

        Return getDataSetBySQL(strSQL, Me.strTableName, Me.m_ds, Me.m_dbConn, m_ErrMessage, Me.m_SqlTrn)
    End Function

    Public Function searchByEmailWork(ByVal EmailWork As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord Then
            strSQL = "SELECT * FROM [" & Me.strTableName & "] WHERE [EmailWork] = '" & Replace(EmailWork, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & Me.strTableName & "] WHERE [EmailWork] LIKE '%" & Replace(EmailWork, "'", "''") & "%'"
        End If
        m_dsIndex = 0

        Try
            Me.m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try

        Return getDataSetBySQL(strSQL, Me.strTableName, Me.m_ds, Me.m_dbConn, m_ErrMessage, Me.m_SqlTrn)
    End Function

    Public Function searchByEmailOther(ByVal EmailOther As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord Then
            strSQL = "SELECT * FROM [" & Me.strTableName & "] WHERE [EmailOther] = '" & Replace(EmailOther, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & Me.strTableName & "] WHERE [EmailOther] LIKE '%" & Replace(EmailOther, "'", "''") & "%'"
        End If
        m_dsIndex = 0

        Try
            Me.m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try

        Return getDataSetBySQL(strSQL, Me.strTableName, Me.m_ds, Me.m_dbConn, m_ErrMessage, Me.m_SqlTrn)
    End Function

    Public Function searchByWebsite(ByVal Website As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord Then
            strSQL = "SELECT * FROM [" & Me.strTableName & "] WHERE [Website] = '" & Replace(Website, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & Me.strTableName & "] WHERE [Website] LIKE '%" & Replace(Website, "'", "''") & "%'"
        End If
        m_dsIndex = 0

        Try
            Me.m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try

        Return getDataSetBySQL(strSQL, Me.strTableName, Me.m_ds, Me.m_dbConn, m_ErrMessage, Me.m_SqlTrn)
    End Function

    Public Function searchByPhonePersonal(ByVal PhonePersonal As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord Then
            strSQL = "SELECT * FROM [" & Me.strTableName & "] WHERE [PhonePersonal] = '" & Replace(PhonePersonal, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & Me.strTableName & "] WHERE [PhonePersonal] LIKE '%" & Replace(PhonePersonal, "'", "''") & "%'"
        End If
        m_dsIndex = 0

        Try
            Me.m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try

        Return getDataSetBySQL(strSQL, Me.strTableName, Me.m_ds, Me.m_dbConn, m_ErrMessage, Me.m_SqlTrn)
    End Function

    Public Function searchByPhoneWork(ByVal PhoneWork As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord Then
            strSQL = "SELECT * FROM [" & Me.strTableName & "] WHERE [PhoneWork] = '" & Replace(PhoneWork, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & Me.strTableName & "] WHERE [PhoneWork] LIKE '%" & Replace(PhoneWork, "'", "''") & "%'"
        End If
        m_dsIndex = 0

        Try
            Me.m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try

        Return getDataSetBySQL(strSQL, Me.strTableName, Me.m_ds, Me.m_dbConn, m_ErrMessage, Me.m_SqlTrn)
    End Function

    Public Function searchByPhoneMobile(ByVal PhoneMobile As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord Then
            strSQL = "SELECT * FROM [" & Me.strTableName & "] WHERE [PhoneMobile] = '" & Replace(PhoneMobile, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & Me.strTableName & "] WHERE [PhoneMobile] LIKE '%" & Replace(PhoneMobile, "'", "''") & "%'"
        End If
        m_dsIndex = 0

        Try
            Me.m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try

        Return getDataSetBySQL(strSQL, Me.strTableName, Me.m_ds, Me.m_dbConn, m_ErrMessage, Me.m_SqlTrn)
    End Function

    Public Function searchByPhonePager(ByVal PhonePager As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord Then
            strSQL = "SELECT * FROM [" & Me.strTableName & "] WHERE [PhonePager] = '" & Replace(PhonePager, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & Me.strTableName & "] WHERE [PhonePager] LIKE '%" & Replace(PhonePager, "'", "''") & "%'"
        End If
        m_dsIndex = 0

        Try
            Me.m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try

        Return getDataSetBySQL(strSQL, Me.strTableName, Me.m_ds, Me.m_dbConn, m_ErrMessage, Me.m_SqlTrn)
    End Function

    Public Function searchByPhoneFax(ByVal PhoneFax As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord Then
            strSQL = "SELECT * FROM [" & Me.strTableName & "] WHERE [PhoneFax] = '" & Replace(PhoneFax, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & Me.strTableName & "] WHERE [PhoneFax] LIKE '%" & Replace(PhoneFax, "'", "''") & "%'"
        End If
        m_dsIndex = 0

        Try
            Me.m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try

        Return getDataSetBySQL(strSQL, Me.strTableName, Me.m_ds, Me.m_dbConn, m_ErrMessage, Me.m_SqlTrn)
    End Function

    Public Function searchByPhoneOther(ByVal PhoneOther As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord Then
            strSQL = "SELECT * FROM [" & Me.strTableName & "] WHERE [PhoneOther] = '" & Replace(PhoneOther, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & Me.strTableName & "] WHERE [PhoneOther] LIKE '%" & Replace(PhoneOther, "'", "''") & "%'"
        End If
        m_dsIndex = 0

        Try
            Me.m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try

        Return getDataSetBySQL(strSQL, Me.strTableName, Me.m_ds, Me.m_dbConn, m_ErrMessage, Me.m_SqlTrn)
    End Function

    Public Function searchByStreet(ByVal Street As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord Then
            strSQL = "SELECT * FROM [" & Me.strTableName & "] WHERE [Street] = '" & Replace(Street, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & Me.strTableName & "] WHERE [Street] LIKE '%" & Replace(Street, "'", "''") & "%'"
        End If
        m_dsIndex = 0

        Try
            Me.m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try

        Return getDataSetBySQL(strSQL, Me.strTableName, Me.m_ds, Me.m_dbConn, m_ErrMessage, Me.m_SqlTrn)
    End Function

    Public Function searchByCity(ByVal City As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord Then
            strSQL = "SELECT * FROM [" & Me.strTableName & "] WHERE [City] = '" & Replace(City, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & Me.strTableName & "] WHERE [City] LIKE '%" & Replace(City, "'", "''") & "%'"
        End If
        m_dsIndex = 0

        Try
            Me.m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try

        Return getDataSetBySQL(strSQL, Me.strTableName, Me.m_ds, Me.m_dbConn, m_ErrMessage, Me.m_SqlTrn)
    End Function

    Public Function searchByState(ByVal State As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord Then
            strSQL = "SELECT * FROM [" & Me.strTableName & "] WHERE [State] = '" & Replace(State, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & Me.strTableName & "] WHERE [State] LIKE '%" & Replace(State, "'", "''") & "%'"
        End If
        m_dsIndex = 0

        Try
            Me.m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try

        Return getDataSetBySQL(strSQL, Me.strTableName, Me.m_ds, Me.m_dbConn, m_ErrMessage, Me.m_SqlTrn)
    End Function

    Public Function searchByZipCode(ByVal ZipCode As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord Then
            strSQL = "SELECT * FROM [" & Me.strTableName & "] WHERE [ZipCode] = '" & Replace(ZipCode, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & Me.strTableName & "] WHERE [ZipCode] LIKE '%" & Replace(ZipCode, "'", "''") & "%'"
        End If
        m_dsIndex = 0

        Try
            Me.m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try

        Return getDataSetBySQL(strSQL, Me.strTableName, Me.m_ds, Me.m_dbConn, m_ErrMessage, Me.m_SqlTrn)
    End Function

    Public Function searchByCountry(ByVal Country As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord Then
            strSQL = "SELECT * FROM [" & Me.strTableName & "] WHERE [Country] = '" & Replace(Country, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & Me.strTableName & "] WHERE [Country] LIKE '%" & Replace(Country, "'", "''") & "%'"
        End If
        m_dsIndex = 0

        Try
            Me.m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try

        Return getDataSetBySQL(strSQL, Me.strTableName, Me.m_ds, Me.m_dbConn, m_ErrMessage, Me.m_SqlTrn)
    End Function

    ''' <summary>
    ''' DOB is converted to text through Replace, as in searchBytimestamp, so both the = form and
    ''' the LIKE form compare against that text.
    ''' </summary>
    Public Function searchByDOB(ByVal DOB As Date, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord Then
            strSQL = "SELECT * FROM [" & Me.strTableName & "] WHERE [DOB] = '" & Replace(DOB, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & Me.strTableName & "] WHERE [DOB] LIKE '%" & Replace(DOB, "'", "''") & "%'"
        End If
        m_dsIndex = 0

        Try
            Me.m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try

        Return getDataSetBySQL(strSQL, Me.strTableName, Me.m_ds, Me.m_dbConn, m_ErrMessage, Me.m_SqlTrn)
    End Function

    ''' <summary>
    ''' Works like searchById. The operator in strLogic and the unquoted number are spliced straight
    ''' into the WHERE clause.
    ''' </summary>
    Public Function searchByphonebook_folder(ByVal phonebook_folder As Long, Optional ByVal strLogic As String = "=") As Boolean
        Dim strSQL As String = "SELECT * FROM [" & Me.strTableName & "] WHERE [phonebook_folder] " & strLogic & " " & phonebook_folder
        m_dsIndex = 0

        Try
            Me.m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try

        Return getDataSetBySQL(strSQL, Me.strTableName, Me.m_ds, Me.m_dbConn, m_ErrMessage, Me.m_SqlTrn)
    End Function

    Public Function searchByNote(ByVal Note As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord Then
            strSQL = "SELECT * FROM [" & Me.strTableName & "] WHERE [Note] = '" & Replace(Note, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & Me.strTableName & "] WHERE [Note] LIKE '%" & Replace(Note, "'", "''") & "%'"
        End If
        m_dsIndex = 0

        Try
            Me.m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try

        Return getDataSetBySQL(strSQL, Me.strTableName, Me.m_ds, Me.m_dbConn, m_ErrMessage, Me.m_SqlTrn)
    End Function

    ''' <summary>
    ''' Works like searchById, applied to the numeric points column.
    ''' </summary>
    Public Function searchBypoints(ByVal points As Long, Optional ByVal strLogic As String = "=") As Boolean
        Dim strSQL As String = "SELECT * FROM [" & Me.strTableName & "] WHERE [points] " & strLogic & " " & points
        m_dsIndex = 0

        Try
            Me.m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try

        Return getDataSetBySQL(strSQL, Me.strTableName, Me.m_ds, Me.m_dbConn, m_ErrMessage, Me.m_SqlTrn)
    End Function


    ''' <summary>
    ''' WhereExpression is appended as written after the table name, so it must carry its own WHERE
    ''' or ORDER BY keyword. For example, "WHERE [City] = 'x'". An empty string returns every row.
    ''' </summary>
    Public Function SelectAll(Optional ByVal WhereExpression As String = "") As Boolean Implements IDBClass.SelectAll
        Dim strSQL As String = "SELECT * FROM [" & Me.strTableName & "] " & WhereExpression
        m_dsIndex = 0
        Try
            Me.m_ds.Tables(strTableName).Clear()
        Catch ex As Exception
        End Try
        Return getDataSetBySQL(strSQL, Me.strTableName, Me.m_ds, Me.m_dbConn, m_ErrMessage, Me.m_SqlTrn)
    End Function

    ''' <summary>
    ''' Writes the fields to the database first. Only after ExecSQL succeeds does it copy them into
    ''' the cached row at the cursor, so that moving back to that row shows the edited values. When
    ''' ExecSQL fails, execution reaches End Function and the result is False.
    ''' </summary>
    Public Function Update() As Boolean Implements IDBClass.Update
        Dim sql As String = Me.getUpdateStatement()
        If ExecSQL(sql, Me.m_dbConn, Me.m_ErrMessage, Me.m_SqlTrn) Then
            Dim dr As DataRow
            ' Without a cached table, or with the cursor past the end, the database update still
            ' counts as success and the cache is left alone.
            If Not m_ds.Tables.Contains(strTableName) OrElse m_ds.Tables(strTableName).Rows.Count <= m_dsIndex Then Return True
            dr = m_ds.Tables(strTableName).Rows(m_dsIndex)
            ' Every field except Id is mirrored back into the cache. Id identifies the row and is
            ' never edited here.
            dr.Item("timestamp") = m_timestamp
            dr.Item("FirstName") = m_FirstName
            dr.Item("LastName") = m_LastName
            dr.Item("QuickName") = m_QuickName
            dr.Item("CompanyName") = m_CompanyName
            dr.Item("EmailPersonal") = m_EmailPersonal
            dr.Item("EmailWork") = m_EmailWork
            dr.Item("EmailOther") = m_EmailOther
            dr.Item("Website") = m_Website
            dr.Item("PhonePersonal") = m_PhonePersonal
            dr.Item("PhoneWork") = m_PhoneWork
            dr.Item("PhoneMobile") = m_PhoneMobile
            dr.Item("PhonePager") = m_PhonePager
            dr.Item("PhoneFax") = m_PhoneFax
            dr.Item("PhoneOther") = m_PhoneOther
            dr.Item("Street") = m_Street
            dr.Item("City") = m_City
            dr.Item("State") = m_State
            dr.Item("ZipCode") = m_ZipCode
            dr.Item("Country") = m_Country
            dr.Item("DOB") = m_DOB
            dr.Item("phonebook_folder") = m_phonebook_folder
            dr.Item("Note") = m_Note
            dr.Item("points") = m_points
            Return True
        End If
    End Function

    ''' <summary>
    ''' Uses the stored ErrorLogFile path, which must be set first. The statement is only logged,
    ''' never executed.
    ''' </summary>
    Public Function UpdateKeepLog() As Boolean
        Return UpdateKeepLog(Me.m_ErrorLogFile)
    End Function

    ''' <summary>
    ''' Sets every column except Id, and targets the row whose Id equals m_Id. Text and Date values
    ''' are quoted with doubled single quotes; phonebook_folder and points stay unquoted. For
    ''' example, points 5 and Id 12 end the statement with ",[points] = 5 WHERE [Id] = 12".
    ''' </summary>
    Public Function getUpdateStatement() As String
        Dim sql As String
        sql = "UPDATE [" & Me.strTableName _
        & "] SET [timestamp] = '" & Replace(m_timestamp, "'", "''") _
        & "',[FirstName] = '" & Replace(m_FirstName, "'", "''") _
        & "',[LastName] = '" & Replace(m_LastName, "'", "''") _
        & "',[QuickName] = '" & Replace(m_QuickName, "'", "''") _
        & "',[CompanyName] = '" & Replace(m_CompanyName, "'", "''") _
        & "',[EmailPersonal] = '" & Replace(m_EmailPersonal, "'", "''") _
        & "',[EmailWork] = '" & Replace(m_EmailWork, "'", "''") _
        & "',[EmailOther] = '" & Replace(m_EmailOther, "'", "''") _
        & "',[Website] = '" & Replace(m_Website, "'", "''") _
        & "',[PhonePersonal] = '" & Replace(m_PhonePersonal, "'", "''") _
        & "',[PhoneWork] = '" & Replace(m_PhoneWork, "'", "''") _
        & "',[PhoneMobile] = '" & Replace(m_PhoneMobile, "'", "''") _
        & "',[PhonePager] = '" & Replace(m_PhonePager, "'", "''") _
        & "',[PhoneFax] = '" & Replace(m_PhoneFax, "'", "''") _
        & "',[PhoneOther] = '" & Replace(m_PhoneOther, "'", "''") _
        & "',[Street] = '" & Replace(m_Street, "'", "''") _
        & "',[City] = '" & Replace(m_City, "'", "''") _
        & "',[State] = '" & Replace(m_State, "'", "''") _
        & "',[ZipCode] = '" & Replace(m_ZipCode, "'", "''") _
        & "',[Country] = '" & Replace(m_Country, "'", "''") _
        & "',[DOB] = '" & Replace(m_DOB, "'", "''") _
        & "',[phonebook_folder] = " & m_phonebook_folder _
        & ",[Note] = '" & Replace(m_Note, "'", "''") _
        & "',[points] = " & m_points _
        & " WHERE [Id] = " & m_Id
        Return sql
    End Function

    ''' <summary>
    ''' Appends the UPDATE text as one line and returns True without running it. File errors from
    ''' StreamWriter are not caught and propagate to the caller.
    ''' </summary>
    Public Function UpdateKeepLog(ByVal LogFile As String) As Boolean
        Dim sql As String
        ' The True argument opens the file in append mode, so earlier logged statements are kept.
        Dim objStream As New System.IO.StreamWriter(LogFile, True)
        sql = getUpdateStatement()
        objStream.WriteLine(sql)
        objStream.Close()
        Return True
    End Function

    ''' <summary>
    ''' Runs the INSERT and then reads MAX(Id) back, handing m_Id in as the destination for the
    ''' MaxId column. This lets a later Update or Delete target the new row. The new row is not
    ''' added to the cached DataSet.
    ''' </summary>
    Public Function AddNew() As Boolean Implements IDBClass.AddNew
        Dim sql As String = getAddNewStatement()
        If ExecSQL(sql, Me.m_dbConn, Me.m_ErrMessage, Me.m_SqlTrn) Then
            ' This relies on the inserted row holding the largest Id, with no other insert
            ' slipping in between the INSERT and this query.
            Return getSingleValueBySQL("SELECT MAX(Id) as MaxId FROM " & Me.strTableName, Me.strTableName, "MaxId", m_Id, Me.m_dbConn, m_ErrMessage, Me.m_SqlTrn)
        End If
        Return False
    End Function

    ''' <summary>
    ''' Leaves Id and timestamp out of the column list, so the database supplies both. The column
    ''' names and the values below must stay in the same order, one value per column.
    ''' </summary>
    Public Function getAddNewStatement() As String
        Dim sql As String
        ' The quote pairs change with column type. Text values end in "','" to open the next
        ' literal. DOB ends in "'," because phonebook_folder is numeric, the folder ends in ",'"
        ' to open Note, and points closes the list.
        sql = "INSERT INTO [" & Me.strTableName & "]([FirstName],[LastName],[QuickName],[CompanyName],[EmailPersonal],[EmailWork],[EmailOther],[Website],[PhonePersonal],[PhoneWork],[PhoneMobile],[PhonePager],[PhoneFax],[PhoneOther],[Street],[City],[State],[ZipCode],[Country],[DOB],[phonebook_folder],[Note],[points]) VALUES('" _
        & Replace(m_FirstName, "'", "''") & "','" _
        & Replace(m_LastName, "'", "''") & "','" _
        & Replace(m_QuickName, "'", "''") & "','" _
        & Replace(m_CompanyName, "'", "''") & "','" _
        & Replace(m_EmailPersonal, "'", "''") & "','" _
        & Replace(m_EmailWork, "'", "''") & "','" _
        & Replace(m_EmailOther, "'", "''") & "','" _
        & Replace(m_Website, "'", "''") & "','" _
        & Replace(m_PhonePersonal, "'", "''") & "','" _
        & Replace(m_PhoneWork, "'", "''") & "','" _
        & Replace(m_PhoneMobile, "'", "''") & "','" _
        & Replace(m_PhonePager, "'", "''") & "','" _
        & Replace(m_PhoneFax, "'", "''") & "','" _
        & Replace(m_PhoneOther, "'", "''") & "','" _
        & Replace(m_Street, "'", "''") & "','" _
        & Replace(m_City, "'", "''") & "','" _
        & Replace(m_State, "'", "''") & "','" _
        & Replace(m_ZipCode, "'", "''") & "','" _
        & Replace(m_Country, "'", "''") & "','" _
        & Replace(m_DOB, "'", "''") & "'," _
        & m_phonebook_folder & ",'" _
        & Replace(m_Note, "'", "''") & "'," _
        & m_points & ")"
        Return sql
    End Function

    ''' <summary>
    ''' Uses the stored ErrorLogFile path, which must be set first. It only appends the INSERT text.
    ''' </summary>
    Public Function AddNewKeepLog() As Boolean
        Return AddNewKeepLog(Me.m_ErrorLogFile)
    End Function

    ''' <summary>
    ''' Appends the INSERT text and returns True. The statement is never executed, and m_Id is not
    ''' updated.
    ''' </summary>
    Public Function AddNewKeepLog(ByVal LogFile As String) As Boolean
        Dim sql As String
        Dim objStream As New System.IO.StreamWriter(LogFile, True)
        sql = getAddNewStatement()
        objStream.WriteLine(sql)
        objStream.Close()
        Return True
    End Function

    ''' <summary>
    ''' Deletes by m_Id alone. The cached row stays in m_ds, so the counts and navigation still
    ''' include the deleted record until the next search.
    ''' </summary>
    Public Function Delete() As Boolean Implements IDBClass.Delete
        Dim sql As String
        sql = getDeleteStatement()
        Return ExecSQL(sql, Me.m_dbConn, Me.m_ErrMessage, Me.m_SqlTrn)
    End Function

    ''' <summary>
    ''' For example, m_Id 7 produces DELETE FROM [PhoneBook] WHERE Id = 7.
    ''' </summary>
    Public Function getDeleteStatement() As String
        Dim sql As String
        sql = "DELETE FROM [" & Me.strTableName & "] WHERE Id = " & m_Id
        Return sql
    End Function

    ''' <summary>
    ''' Uses the stored ErrorLogFile path, which must be set first. It only appends the DELETE text.
    ''' </summary>
    Public Function DeleteKeepLog() As Boolean
        Return DeleteKeepLog(Me.m_ErrorLogFile)
    End Function

    ''' <summary>
    ''' Appends the DELETE text and returns True without running it.
    ''' </summary>
    Public Function DeleteKeepLog(ByVal LogFile As String) As Boolean
        Dim sql As String
        Dim objStream As New System.IO.StreamWriter(LogFile, True)
        sql = getDeleteStatement()
        objStream.WriteLine(sql)
        objStream.Close()
        Return True
    End Function

	''' <summary>
	''' A replacement DataSet must contain a table named strTableName for navigation to work. The
	''' cursor is not reset when the DataSet is swapped.
	''' </summary>
	Public Property ds() As DataSet Implements IDBClass.ds
		Get
			Return Me.m_ds
		End Get
		Set(ByVal Value As DataSet)
			Me.m_ds = Value
		End Set
	End Property

	''' <summary>
	''' The getter maps an unset path to an empty string. The KeepLog overloads read the field
	''' directly, not this property.
	''' </summary>
	Public Property ErrorLogFile() As String Implements IDBClass.ErrorLogFile
		Get
			If Me.m_ErrorLogFile Is Nothing Then
				Return ""
			Else
				Return Me.m_ErrorLogFile
			End If
		End Get
		Set(ByVal Value As String)
			Me.m_ErrorLogFile = Value
		End Set
	End Property

	''' <summary>
	''' All later queries and statements use whichever connection is assigned here.
	''' </summary>
	Public Property dbConn() As OleDbConnection Implements IDBClass.dbConn
		Get
			Return Me.m_dbConn
		End Get
		Set(ByVal Value As OleDbConnection)
			Me.m_dbConn = Value
		End Set
	End Property

	''' <summary>
	''' When set, every query, ExecSQL call and MAX(Id) lookup in this class passes it along. The
	''' caller commits or rolls it back.
	''' </summary>
	Public Property SqlTrn() As OleDbTransaction Implements IDBClass.SqlTrn
		Get
			Return Me.m_SqlTrn
		End Get
		Set(ByVal Value As OleDbTransaction)
			Me.m_SqlTrn = Value
		End Set
	End Property

	''' <summary>
	''' Holds the last error text, returning an empty string when none was recorded. It is not
	''' cleared by successful calls.
	''' </summary>
	Public Property ErrMessage() As String Implements IDBClass.ErrMessage
		Get
			If Me.m_ErrMessage Is Nothing Then
				Return ""
			Else
				Return Me.m_ErrMessage
			End If
		End Get
		Set(ByVal Value As String)
			Me.m_ErrMessage = Value
		End Set
	End Property

	''' <summary>
	''' Written by getUpdateStatement but omitted by getAddNewStatement.
	''' </summary>
	Public Property timestamp() As Date
		Get
			Return Me.m_timestamp
		End Get
		Set(ByVal Value As Date)
			Me.m_timestamp = Value
		End Set
	End Property

	''' <summary>
	''' Choosing an Id here decides which row the next Update, Delete and UpdateKeepLog statement
	''' targets.
	''' </summary>
	Public Property Id() As Long
		Get
			Return Me.m_Id
		End Get
		Set(ByVal Value As Long)
			Me.m_Id = Value
		End Set
	End Property

	''' <summary>
	''' Like the other text properties, the getter turns an unset field into an empty string. The
	''' setter accepts Nothing unchanged.
	''' </summary>
	Public Property FirstName() As String
		Get
			If Me.m_FirstName Is Nothing Then
				Return ""
			Else
				Return Me.m_FirstName
			End If
		End Get
		Set(ByVal Value As String)
			Me.m_FirstName = Value
		End Set
	End Property

	Public Property LastName() As String
		Get
			If Me.m_LastName Is Nothing Then
				Return ""
			Else
				Return Me.m_LastName
			End If
		End Get
		Set(ByVal Value As String)
			Me.m_LastName = Value
		End Set
	End Property

	Public Property QuickName() As String
		Get
			If Me.m_QuickName Is Nothing Then
				Return ""
			Else
				Return Me.m_QuickName
			End If
		End Get
		Set(ByVal Value As String)
			Me.m_QuickName = Value
		End Set
	End Property

	Public Property CompanyName() As String
		Get
			If Me.m_CompanyName Is Nothing Then
				Return ""
			Else
				Return Me.m_CompanyName
			End If
		End Get
		Set(ByVal Value As String)
			Me.m_CompanyName = Value
		End Set
	End Property

	Public Property EmailPersonal() As String
		Get
			If Me.m_EmailPersonal Is Nothing Then
				Return ""
			Else
				Return Me.m_EmailPersonal
			End If
		End Get
		Set(ByVal Value As String)
			Me.m_EmailPersonal = Value
		End Set
	End Property

	Public Property EmailWork() As String
		Get
			If Me.m_EmailWork Is Nothing Then
				Return ""
			Else
				Return Me.m_EmailWork
			End If
		End Get
		Set(ByVal Value As String)
			Me.m_EmailWork = Value
		End Set
	End Property

	Public Property EmailOther() As String
		Get
			If Me.m_EmailOther Is Nothing Then
				Return ""
			Else
				Return Me.m_EmailOther
			End If
		End Get
		Set(ByVal Value As String)
			Me.m_EmailOther = Value
		End Set
	End Property

	Public Property Website() As String
		Get
			If Me.m_Website Is Nothing Then
				Return ""
			Else
				Return Me.m_Website
			End If
		End Get
		Set(ByVal Value As String)
			Me.m_Website = Value
		End Set
	End Property

	Public Property PhonePersonal() As String
		Get
			If Me.m_PhonePersonal Is Nothing Then
				Return ""
			Else
				Return Me.m_PhonePersonal
			End If
		End Get
		Set(ByVal Value As String)
			Me.m_PhonePersonal = Value
		End Set
	End Property

	Public Property PhoneWork() As String
		Get
			If Me.m_PhoneWork Is Nothing Then
				Return ""
			Else
				Return Me.m_PhoneWork
			End If
		End Get
		Set(ByVal Value As String)
			Me.m_PhoneWork = Value
		End Set
	End Property

	Public Property PhoneMobile() As String
		Get
			If Me.m_PhoneMobile Is Nothing Then
				Return ""
			Else
				Return Me.m_PhoneMobile
			End If
		End Get
		Set(ByVal Value As String)
			Me.m_PhoneMobile = Value
		End Set
	End Property

	Public Property PhonePager() As String
		Get
			If Me.m_PhonePager Is Nothing Then
				Return ""
			Else
				Return Me.m_PhonePager
			End If
		End Get
		Set(ByVal Value As String)
			Me.m_PhonePager = Value
		End Set
	End Property

	Public Property PhoneFax() As String
		Get
			If Me.m_PhoneFax Is Nothing Then
				Return ""
			Else
				Return Me.m_PhoneFax
			End If
		End Get
		Set(ByVal Value As String)
			Me.m_PhoneFax = Value
		End Set
	End Property

	Public Property PhoneOther() As String
		Get
			If Me.m_PhoneOther Is Nothing Then
				Return ""
			Else
				Return Me.m_PhoneOther
			End If
		End Get
		Set(ByVal Value As String)
			Me.m_PhoneOther = Value
		End Set
	End Property

	Public Property Street() As String
		Get
			If Me.m_Street Is Nothing Then
				Return ""
			Else
				Return Me.m_Street
			End If
		End Get
		Set(ByVal Value As String)
			Me.m_Street = Value
		End Set
	End Property

	Public Property City() As String
		Get
			If Me.m_City Is Nothing Then
				Return ""
			Else
				Return Me.m_City
			End If
		End Get
		Set(ByVal Value As String)
			Me.m_City = Value
		End Set
	End Property

	Public Property State() As String
		Get
			If Me.m_State Is Nothing Then
				Return ""
			Else
				Return Me.m_State
			End If
		End Get
		Set(ByVal Value As String)
			Me.m_State = Value
		End Set
	End Property

	Public Property ZipCode() As String
		Get
			If Me.m_ZipCode Is Nothing Then
				Return ""
			Else
				Return Me.m_ZipCode
			End If
		End Get
		Set(ByVal Value As String)
			Me.m_ZipCode = Value
		End Set
	End Property

	Public Property Country() As String
		Get
			If Me.m_Country Is Nothing Then
				Return ""
			Else
				Return Me.m_Country
			End If
		End Get
		Set(ByVal Value As String)
			Me.m_Country = Value
		End Set
	End Property

	''' <summary>
	''' When unset or unreadable, DOB holds the minimum Date value, and that is the value written by
	''' Update and AddNew.
	''' </summary>
	Public Property DOB() As Date
		Get
			Return Me.m_DOB
		End Get
		Set(ByVal Value As Date)
			Me.m_DOB = Value
		End Set
	End Property

	''' <summary>
	''' Numeric, so it is written into SQL without quotes and compared with strLogic in
	''' searchByphonebook_folder.
	''' </summary>
	Public Property phonebook_folder() As Long
		Get
			Return Me.m_phonebook_folder
		End Get
		Set(ByVal Value As Long)
			Me.m_phonebook_folder = Value
		End Set
	End Property

	Public Property Note() As String
		Get
			If Me.m_Note Is Nothing Then
				Return ""
			Else
				Return Me.m_Note
			End If
		End Get
		Set(ByVal Value As String)
			Me.m_Note = Value
		End Set
	End Property

	''' <summary>
	''' Numeric, so it is written into SQL without quotes. An unreadable column value loads as 0.
	''' </summary>
	Public Property points() As Long
		Get
			Return Me.m_points
		End Get
		Set(ByVal Value As Long)
			Me.m_points = Value
		End Set
	End Property


	''' <summary>
	''' One-based view of the cursor. For example, a cursor of 0 reads as 1. With 2 rows, parking
	''' after MoveNext reads as 3.
	''' </summary>
	Public ReadOnly Property dsIndex() As Integer Implements IDBClass.dsIndex
		Get
			Return m_dsIndex + 1
		End Get
	End Property

End Class
