Option Strict Off
Option Explicit On
''' <summary>
''' Holds one row of the Rules table in private fields, along with a DataSet that caches the last
''' search. A search fills the DataSet, and the Move methods copy a chosen row into the fields. The
''' properties read or change those fields. Update, AddNew and Delete turn the fields back into SQL,
''' which runs through the shared connection and the optional transaction.
''' </summary>
Public Class tableRules
    Implements IDisposable, IDBClass

    ''' <summary>
    ''' Public and writable. The DataSet is named from this value once, at construction, but every
    ''' SQL statement and every Tables lookup reads it at call time. Changing it later therefore
    ''' moves queries and lookups to a new name while the DataSet keeps the old one.
    ''' </summary>
    Public strTableName As String = "Rules"
    ''' <summary>
    ''' Cache of the last search. It has no table until the first search or SelectAll runs, which is
    ''' why several methods guard the table lookup.
    ''' </summary>
    Private m_ds As DataSet
    ''' <summary>
    ''' Zero-based position of the current row. It can equal the row count after MoveNext runs past
    ''' the end, or hold any value passed to MoveTo.
    ''' </summary>
    Private m_dsIndex As Integer = 0
    ''' <summary>
    ''' Path used by the parameterless KeepLog overloads. It stays Nothing until assigned through
    ''' ErrorLogFile.
    ''' </summary>
    Private m_ErrorLogFile As String
    Private m_dbConn As System.Data.OleDb.OleDbConnection
    ''' <summary>
    ''' Nothing unless a transaction is assigned through SqlTrn. It is handed, together with the
    ''' connection, to every query and command helper.
    ''' </summary>
    Private m_SqlTrn As System.Data.OleDb.OleDbTransaction = Nothing
    ''' <summary>
    ''' Set by LoadSearchedResult and passed to each helper call. Read it through ErrMessage after a
    ''' method returns False.
    ''' </summary>
    Private m_ErrMessage As String
    ''' <summary>
    ''' Loaded from the row but left out of the INSERT statement, so only Update ever writes this
    ''' value to the database.
    ''' </summary>
    Private m_timestamp As Date
    ''' <summary>
    ''' Key for Update and Delete. LoadSearchedResult sets it from the row, and AddNew replaces it
    ''' with the largest Id after an insert.
    ''' </summary>
    Private m_Id As Long
    Private m_sender As String
    Private m_InStr As String
    Private m_useIncomingMsg As Integer
    Private m_reply As String
    Private m_replyToSender As Integer
    Private m_receiverno As String
    ''' <summary>
    ''' Held as the enum. When concatenated into SQL or passed to CStr it becomes its number, so
    ''' Running is written as 1.
    ''' </summary>
    Private m_status As enum_Status
    Private m_contentType As enum_ContentType
    Private m_directdisplay As Integer
    Private m_AutoSaveFolder As String
    Private m_IncreasePoint As Long
    Private m_DecreasePoint As Long
    Private m_EnablePointSystem As Integer
    Private m_MatchWholeString As Integer
    Private m_SimCard As String
    Private m_SetInactive As Integer
    Private m_comm As String
    ''' <summary>
    ''' A plain Integer rather than enum_appStyle, so any number read from the row is kept
    ''' unchanged.
    ''' </summary>
    Private m_appStyle As Integer
    Private m_folder_Id As Long
    ''' <summary>
    ''' The values are explicit because they are the numbers stored in the status column. When the
    ''' column cannot be read, the fallback is Suspend (0).
    ''' </summary>
    Public Enum enum_Status
        Suspend = 0
        Running = 1
    End Enum
    ''' <summary>
    ''' Explicit values match the stored numbers. When the column cannot be read, the fallback is
    ''' NormalTextMessage (0).
    ''' </summary>
    Public Enum enum_ContentType
        NormalTextMessage = 0
        Unicode = 1
        PDU8BitsData = 2
    End Enum
    ''' <summary>
    ''' No explicit values, so the members take 0 through 5 in declaration order: Hide is 0 and
    ''' MinimizedNoFocus is 5. Reordering the members changes those numbers.
    ''' </summary>
    Public Enum enum_appStyle
        Hide
        NormalFocus
        MinimizedFocus
        MaximizedFocus
        NormalNoFocus
        MinimizedNoFocus
    End Enum

    ''' <summary>
    ''' Nothing is queried here. The DataSet starts empty, so every field stays at its default until
    ''' a search followed by a Move call. The connection is stored as given and shared with the
    ''' caller.
    ''' </summary>
    Public Sub New(ByRef dbConn As System.Data.OleDb.OleDbConnection)
        m_ds = New DataSet(strTableName)
        m_dbConn = dbConn
    End Sub
    ''' <summary>
    ''' Disposes and drops the DataSet. After this, any search, Move or count call that touches it
    ''' fails, so the object must not be reused. The connection is not closed here.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        m_ds.Dispose()
        m_ds = Nothing
    End Sub
    ''' <summary>
    ''' Copies row Index of the cached table into the fields and returns True. If the row does not
    ''' exist, it returns False and leaves the fields untouched. Every Move method goes through this
    ''' function and changes m_dsIndex only according to its result.
    ''' </summary>
    Private Function LoadSearchedResult(ByVal Index As Integer) As Boolean
        Try
            ' Only an empty table probed at position 0 sets the "0 Record found." message. When no
            ' table exists yet, the lookup yields Nothing, the row count access throws, and the
            ' handler stores that exception's message instead.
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
        ' Each column is read in its own Try. A missing column, or a value that cannot be
        ' converted to the field's type (such as a database null), resets only that field to its
        ' default while the others still load.
        With m_ds.Tables(strTableName).Rows(Index)
            Try
                m_timestamp = .Item("timestamp")
            Catch ex As Exception
                ' Nothing for a Date is the earliest Date value, so that is what this field holds
                ' when the timestamp cannot be read.
                m_timestamp = Nothing
            End Try
            Try
                m_Id = .Item("Id")
            Catch ex As Exception
                m_Id = 0
            End Try
            Try
                m_sender = .Item("sender")
            Catch ex As Exception
                m_sender = ""
            End Try
            Try
                m_InStr = .Item("InStr")
            Catch ex As Exception
                m_InStr = ""
            End Try
            Try
                m_useIncomingMsg = .Item("useIncomingMsg")
            Catch ex As Exception
                m_useIncomingMsg = 0
            End Try
            Try
                m_reply = .Item("reply")
            Catch ex As Exception
                m_reply = ""
            End Try
            Try
                m_replyToSender = .Item("replyToSender")
            Catch ex As Exception
                m_replyToSender = 0
            End Try
            Try
                m_receiverno = .Item("receiverno")
            Catch ex As Exception
                m_receiverno = ""
            End Try
            Try
                ' The stored number is converted to enum_Status without a range check, so a value
                ' such as 5 is kept even though no member has it.
                m_status = .Item("status")
            Catch ex As Exception
                m_status = enum_Status.Suspend
            End Try
            Try
                m_contentType = .Item("contentType")
            Catch ex As Exception
                m_contentType = enum_ContentType.NormalTextMessage
            End Try
            Try
                m_directdisplay = .Item("directdisplay")
            Catch ex As Exception
                m_directdisplay = 0
            End Try
            Try
                m_AutoSaveFolder = .Item("AutoSaveFolder")
            Catch ex As Exception
                m_AutoSaveFolder = ""
            End Try
            Try
                m_IncreasePoint = .Item("IncreasePoint")
            Catch ex As Exception
                m_IncreasePoint = 0
            End Try
            Try
                m_DecreasePoint = .Item("DecreasePoint")
            Catch ex As Exception
                m_DecreasePoint = 0
            End Try
            Try
                m_EnablePointSystem = .Item("EnablePointSystem")
            Catch ex As Exception
                m_EnablePointSystem = 0
            End Try
            Try
                m_MatchWholeString = .Item("MatchWholeString")
            Catch ex As Exception
                m_MatchWholeString = 0
            End Try
            Try
                m_SimCard = .Item("SimCard")
            Catch ex As Exception
                m_SimCard = ""
            End Try
            Try
                m_SetInactive = .Item("SetInactive")
            Catch ex As Exception
                m_SetInactive = 0
            End Try
            Try
                m_comm = .Item("comm")
            Catch ex As Exception
                m_comm = ""
            End Try
            Try
                m_appStyle = .Item("appStyle")
            Catch ex As Exception
                m_appStyle = 0
            End Try
            Try
                m_folder_Id = .Item("folder_Id")
            Catch ex As Exception
                m_folder_Id = 0
            End Try
        End With
        ' True means the fields now mirror the row, even if some of them fell back to defaults.
        Return True
    End Function
    ''' <summary>
    ''' Resets to the first row. On an empty result it returns False with the "0 Record found."
    ''' message, and the index stays 0.
    ''' </summary>
    Public Function MoveFirst() As Boolean Implements IDBClass.MoveFirst
        m_dsIndex = 0
        Return LoadSearchedResult(m_dsIndex)
    End Function
    ''' <summary>
    ''' Probes the next row before moving, so the index only advances on success. Example: with
    ''' three rows and the index at 2, loading row 3 fails, the index is set to 3, and IsEndOfRecord
    ''' then returns True; the fields still hold row 2.
    ''' </summary>
    Public Function MoveNext() As Boolean Implements IDBClass.MoveNext
        If LoadSearchedResult(m_dsIndex + 1) Then
            m_dsIndex = m_dsIndex + 1
            Return True
        End If
        ' The Contains check keeps this line from throwing when no search has created the table.
        ' In that case the index is left as it was.
        If m_ds.Tables.Contains(strTableName) Then m_dsIndex = m_ds.Tables(strTableName).Rows.Count
        Return False
    End Function
    ''' <summary>
    ''' On failure the index stays put, so at row 0 it remains 0. After MoveNext has run past the
    ''' end (index equal to the row count), this call loads the last row, giving a way to step back
    ''' from the end.
    ''' </summary>
    Public Function MovePrevious() As Boolean Implements IDBClass.MovePrevious
        If LoadSearchedResult(m_dsIndex - 1) Then
            m_dsIndex = m_dsIndex - 1
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' The index is stored before the row is checked. An invalid vRow, such as 10 in a five-row
    ''' table, leaves the fields unchanged but sets the index to 10; IsEndOfRecord then returns True
    ''' and the next MoveNext tries row 11.
    ''' </summary>
    Public Function MoveTo(ByVal vRow As Integer) As Boolean Implements IDBClass.MoveTo
        m_dsIndex = vRow
        Return LoadSearchedResult(m_dsIndex)
    End Function
    ''' <summary>
    ''' Compares the zero-based index with the row count, so index 3 in a three-row table counts as
    ''' the end. Like getTotalRecordsFound, it requires the table to exist.
    ''' </summary>
    Public Function IsEndOfRecord() As Boolean Implements IDBClass.IsEndOfRecord
        If m_ds.Tables(strTableName).Rows.Count <= m_dsIndex Then
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Counts the rows returned by the last search, not the rows in the database table.
    ''' </summary>
    Public Function getTotalRecordsFound() As Integer Implements IDBClass.getTotalRecordsFound
        Return m_ds.Tables(strTableName).Rows.Count
    End Function

    ''' <summary>
    ''' Builds the condition from the culture-dependent text form of the date, quoted as a string.
    ''' With matchWholeWord False, a LIKE with % on both sides lets that text appear anywhere in the
    ''' column. Like every search, it resets the index and replaces the cached rows but loads no
    ''' fields, so MoveFirst must follow before the properties are read.
    ''' </summary>
    Public Function searchBytimestamp(ByVal timestamp As Date, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord Then
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [timestamp] = '" & Replace(CStr(timestamp), "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [timestamp] LIKE '%" & Replace(CStr(timestamp), "'", "''") & "%'"
        End If
        m_dsIndex = 0
        Try
            ' On the first search no table exists, so the lookup gives Nothing and Clear throws;
            ' the empty handler swallows that so the query still runs. On later searches the old
            ' rows are emptied before the new query.
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try
        ' Returns whatever getDataSetBySQL reports. This object's error text, connection and
        ' transaction are passed along with the DataSet.
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function
    ''' <summary>
    ''' strLogic is placed verbatim between the column and the number. For example, "=" gives WHERE
    ''' [Id] = 5 and "&gt;=" gives WHERE [Id] &gt;= 5, so any comparison text the SQL dialect
    ''' accepts works here.
    ''' </summary>
    Public Function searchById(ByVal Id As Long, Optional ByVal strLogic As String = "=") As Boolean
        Dim strSQL As String
        strSQL = "SELECT * FROM [" & strTableName & "] WHERE [Id] " & strLogic & " " & CStr(Id)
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
            ' Single quotes are doubled before quoting, so O'Neil becomes 'O''Neil' and stays one
            ' string literal. With matchWholeWord True the search uses equality; otherwise a LIKE
            ' with % on both sides matches the value anywhere in the column.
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
    ''' <summary>
    ''' Inside this method the InStr parameter shadows the Visual Basic InStr function. The quoting
    ''' and match rules are the same as in searchBysender.
    ''' </summary>
    Public Function searchByInStr(ByVal InStr As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord Then
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [InStr] = '" & Replace(InStr, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [InStr] LIKE '%" & Replace(InStr, "'", "''") & "%'"
        End If
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function
    Public Function searchByuseIncomingMsg(ByVal useIncomingMsg As Integer, Optional ByVal strLogic As String = "=") As Boolean
        Dim strSQL As String
        strSQL = "SELECT * FROM [" & strTableName & "] WHERE [useIncomingMsg] " & strLogic & " " & CStr(useIncomingMsg)
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function
    Public Function searchByreply(ByVal reply As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord Then
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [reply] = '" & Replace(reply, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [reply] LIKE '%" & Replace(reply, "'", "''") & "%'"
        End If
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function
    Public Function searchByreplyToSender(ByVal replyToSender As Integer, Optional ByVal strLogic As String = "=") As Boolean
        Dim strSQL As String
        strSQL = "SELECT * FROM [" & strTableName & "] WHERE [replyToSender] " & strLogic & " " & CStr(replyToSender)
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function
    Public Function searchByreceiverno(ByVal receiverno As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord Then
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [receiverno] = '" & Replace(receiverno, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [receiverno] LIKE '%" & Replace(receiverno, "'", "''") & "%'"
        End If
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function
    ''' <summary>
    ''' CStr on the enum yields its number, so searching for Running builds WHERE [status] = 1. That
    ''' matches how Update and AddNew store the value.
    ''' </summary>
    Public Function searchBystatus(ByVal status As enum_Status, Optional ByVal strLogic As String = "=") As Boolean
        Dim strSQL As String
        strSQL = "SELECT * FROM [" & strTableName & "] WHERE [status] " & strLogic & " " & CStr(status)
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function
    ''' <summary>
    ''' The enum becomes its number here too, so Unicode is searched as 1.
    ''' </summary>
    Public Function searchBycontentType(ByVal contentType As enum_ContentType, Optional ByVal strLogic As String = "=") As Boolean
        Dim strSQL As String
        strSQL = "SELECT * FROM [" & strTableName & "] WHERE [contentType] " & strLogic & " " & CStr(contentType)
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function
    Public Function searchBydirectdisplay(ByVal directdisplay As Integer, Optional ByVal strLogic As String = "=") As Boolean
        Dim strSQL As String
        strSQL = "SELECT * FROM [" & strTableName & "] WHERE [directdisplay] " & strLogic & " " & CStr(directdisplay)
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function
    Public Function searchByAutoSaveFolder(ByVal AutoSaveFolder As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord Then
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [AutoSaveFolder] = '" & Replace(AutoSaveFolder, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [AutoSaveFolder] LIKE '%" & Replace(AutoSaveFolder, "'", "''") & "%'"
        End If
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function
    ''' <summary>
    ''' Long values are appended as plain digits, so strLogic "&lt;" with 10 gives WHERE
    ''' [IncreasePoint] &lt; 10.
    ''' </summary>
    Public Function searchByIncreasePoint(ByVal IncreasePoint As Long, Optional ByVal strLogic As String = "=") As Boolean
        Dim strSQL As String
        strSQL = "SELECT * FROM [" & strTableName & "] WHERE [IncreasePoint] " & strLogic & " " & CStr(IncreasePoint)
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function
    Public Function searchByDecreasePoint(ByVal DecreasePoint As Long, Optional ByVal strLogic As String = "=") As Boolean
        Dim strSQL As String
        strSQL = "SELECT * FROM [" & strTableName & "] WHERE [DecreasePoint] " & strLogic & " " & CStr(DecreasePoint)
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function
    Public Function searchByEnablePointSystem(ByVal EnablePointSystem As Integer, Optional ByVal strLogic As String = "=") As Boolean
        Dim strSQL As String
        strSQL = "SELECT * FROM [" & strTableName & "] WHERE [EnablePointSystem] " & strLogic & " " & CStr(EnablePointSystem)
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function
    Public Function searchByMatchWholeString(ByVal MatchWholeString As Integer, Optional ByVal strLogic As String = "=") As Boolean
        Dim strSQL As String
        strSQL = "SELECT * FROM [" & strTableName & "] WHERE [MatchWholeString] " & strLogic & " " & CStr(MatchWholeString)
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function
    Public Function searchBySimCard(ByVal SimCard As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord Then
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [SimCard] = '" & Replace(SimCard, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [SimCard] LIKE '%" & Replace(SimCard, "'", "''") & "%'"
        End If
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function
    Public Function searchBySetInactive(ByVal SetInactive As Integer, Optional ByVal strLogic As String = "=") As Boolean
        Dim strSQL As String
        strSQL = "SELECT * FROM [" & strTableName & "] WHERE [SetInactive] " & strLogic & " " & CStr(SetInactive)
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function
    ''' <summary>
    ''' Same quoting and LIKE rules as the other text searches. The cached rows are replaced, but no
    ''' fields change until a Move call.
    ''' </summary>
    Public Function searchBycomm(ByVal comm As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean
        Dim strSQL As String
        If matchWholeWord Then
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [comm] = '" & Replace(comm, "'", "''") & "'"
        Else
            strSQL = "SELECT * FROM [" & strTableName & "] WHERE [comm] LIKE '%" & Replace(comm, "'", "''") & "%'"
        End If
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function
    Public Function searchByappStyle(ByVal appStyle As Integer, Optional ByVal strLogic As String = "=") As Boolean
        Dim strSQL As String
        strSQL = "SELECT * FROM [" & strTableName & "] WHERE [appStyle] " & strLogic & " " & CStr(appStyle)
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function
    ''' <summary>
    ''' Numeric search like searchById. With strLogic "&lt;&gt;", every rule outside the given
    ''' folder is returned.
    ''' </summary>
    Public Function searchByfolder_Id(ByVal folder_Id As Long, Optional ByVal strLogic As String = "=") As Boolean
        Dim strSQL As String
        strSQL = "SELECT * FROM [" & strTableName & "] WHERE [folder_Id] " & strLogic & " " & CStr(folder_Id)
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function
    ''' <summary>
    ''' WhereExpression follows the table name verbatim, so it must contain its own WHERE keyword,
    ''' for example "WHERE [status] = 1 ORDER BY [Id]". The empty default returns every row.
    ''' </summary>
    Public Function SelectAll(Optional ByVal WhereExpression As String = "") As Boolean Implements IDBClass.SelectAll
        Dim strSQL As String
        strSQL = "SELECT * FROM [" & strTableName & "] " & WhereExpression
        m_dsIndex = 0
        Try
            m_ds.Tables(strTableName).Clear()
        Catch ex As Exception

        End Try
        Return getDataSetBySQL(strSQL, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function

    ''''''''''''''''''''''''''''''''''''''''''''''
    ' Function to Update a Record by primary key
    ''''''''''''''''''''''''''''''''''''''''''''''
    Public Function Update() As Boolean Implements IDBClass.Update
        ' The statement is built from the current fields. Callers therefore load a row (or set Id)
        ' and change the properties before calling this.
        Dim strSQL As String = getUpdateStatement()
        If ExecSQL(strSQL, m_dbConn, m_ErrMessage, m_SqlTrn) Then
            ' Once the database accepts the change, the cached row is refreshed only if the index
            ' points at an existing row; otherwise there is nothing to refresh and True is still
            ' returned. If ExecSQL reports failure, execution reaches the end of the function and
            ' returns its default False.
            If Not m_ds.Tables.Contains(strTableName) OrElse m_dsIndex < 0 OrElse m_dsIndex >= m_ds.Tables(strTableName).Rows.Count Then Return True
            ' The row at m_dsIndex is overwritten with the field values, and its Id column is left
            ' alone. For the cache to match the database, the fields must have been loaded from
            ' this same row with Id unchanged.
            With m_ds.Tables(strTableName).Rows(m_dsIndex)
                .Item("timestamp") = m_timestamp
                .Item("sender") = m_sender
                .Item("InStr") = m_InStr
                .Item("useIncomingMsg") = m_useIncomingMsg
                .Item("reply") = m_reply
                .Item("replyToSender") = m_replyToSender
                .Item("receiverno") = m_receiverno
                .Item("status") = m_status
                .Item("contentType") = m_contentType
                .Item("directdisplay") = m_directdisplay
                .Item("AutoSaveFolder") = m_AutoSaveFolder
                .Item("IncreasePoint") = m_IncreasePoint
                .Item("DecreasePoint") = m_DecreasePoint
                .Item("EnablePointSystem") = m_EnablePointSystem
                .Item("MatchWholeString") = m_MatchWholeString
                .Item("SimCard") = m_SimCard
                .Item("SetInactive") = m_SetInactive
                .Item("comm") = m_comm
                .Item("appStyle") = m_appStyle
                .Item("folder_Id") = m_folder_Id
            End With
            Return True
        End If
    End Function
    ''' <summary>
    ''' Writes the UPDATE text to ErrorLogFile instead of running it. ErrorLogFile must be set
    ''' first, because this passes the raw field, not the "" that the property getter returns for
    ''' Nothing.
    ''' </summary>
    Public Function UpdateKeepLog() As Boolean
        Return UpdateKeepLog(m_ErrorLogFile)
    End Function
    ''' <summary>
    ''' Id is left out of SET and used only in the WHERE clause. Text columns are quoted with single
    ''' quotes doubled, and numbers and enums are appended as numeric text. Example: Id 7 with
    ''' status Running gives ...[status] = 1,... WHERE [Id] = 7.
    ''' </summary>
    Public Function getUpdateStatement() As String
        Dim strUpdate As String
        ' With Option Strict Off, the Date is converted to text in the current culture before the
        ' quotes are doubled. The database then has to read that text back as a date.
        strUpdate = "UPDATE [" & strTableName & "] SET [timestamp] = '" & Replace(m_timestamp, "'", "''") & "'," & _
        "[sender] = '" & Replace(m_sender, "'", "''") & "'," & _
        "[InStr] = '" & Replace(m_InStr, "'", "''") & "'," & _
        "[useIncomingMsg] = " & m_useIncomingMsg & "," & _
        "[reply] = '" & Replace(m_reply, "'", "''") & "'," & _
        "[replyToSender] = " & m_replyToSender & "," & _
        "[receiverno] = '" & Replace(m_receiverno, "'", "''") & "'," & _
        "[status] = " & m_status & "," & _
        "[contentType] = " & m_contentType & "," & _
        "[directdisplay] = " & m_directdisplay & "," & _
        "[AutoSaveFolder] = '" & Replace(m_AutoSaveFolder, "'", "''") & "'," & _
        "[IncreasePoint] = " & m_IncreasePoint & "," & _
        "[DecreasePoint] = " & m_DecreasePoint & "," & _
        "[EnablePointSystem] = " & m_EnablePointSystem & "," & _
        "[MatchWholeString] = " & m_MatchWholeString & "," & _
        "[SimCard] = '" & Replace(m_SimCard, "'", "''") & "'," & _
        "[SetInactive] = " & m_SetInactive & "," & _
        "[comm] = '" & Replace(m_comm, "'", "''") & "'," & _
        "[appStyle] = " & m_appStyle & "," & _
        "[folder_Id] = " & m_folder_Id & _
        " WHERE [Id] = " & m_Id
        Return strUpdate
    End Function
    ''' <summary>
    ''' Appends the statement as one line to LogFile, creating the file if needed, without touching
    ''' the database. It returns True whenever the write succeeds.
    ''' </summary>
    Public Function UpdateKeepLog(ByVal LogFile As String) As Boolean
        Dim objLog As New System.IO.StreamWriter(LogFile, True)
        Dim strSQL As String = getUpdateStatement()
        objLog.WriteLine(strSQL)
        objLog.Close()
        Return True
    End Function

    ''' <summary>
    ''' After a successful insert, reads MAX(Id) back into m_Id, so a following Update or Delete
    ''' targets the record with the highest Id. No row is added to the cached DataSet and the index
    ''' is unchanged. If the insert fails, it returns False without querying.
    ''' </summary>
    Public Function AddNew() As Boolean Implements IDBClass.AddNew
        Dim strSQL As String = getAddNewStatement()
        If ExecSQL(strSQL, m_dbConn, m_ErrMessage, m_SqlTrn) Then
            Dim strGetMaxCmd As String = "SELECT MAX(Id) as MaxId FROM " & strTableName
            Return getSingleValueBySQL(strGetMaxCmd, strTableName, "MaxId", m_Id, m_dbConn, m_ErrMessage, m_SqlTrn)
        End If
        Return False
    End Function
    ''' <summary>
    ''' Lists nineteen columns. Id is left out because AddNew reads it back afterwards, and
    ''' timestamp because its field is never sent on insert. The column list and the VALUES list
    ''' must stay in the same order, with a quote opened and closed around each text value.
    ''' </summary>
    Public Function getAddNewStatement() As String
        Dim strSQL As String = "INSERT INTO [" & strTableName & "](" & _
        "[sender]," & _
        "[InStr]," & _
        "[useIncomingMsg]," & _
        "[reply]," & _
        "[replyToSender]," & _
        "[receiverno]," & _
        "[status]," & _
        "[contentType]," & _
        "[directdisplay]," & _
        "[AutoSaveFolder]," & _
        "[IncreasePoint]," & _
        "[DecreasePoint]," & _
        "[EnablePointSystem]," & _
        "[MatchWholeString]," & _
        "[SimCard]," & _
        "[SetInactive]," & _
        "[comm]," & _
        "[appStyle]," & _
        "[folder_Id]" & _
        ") VALUES('" & _
        Replace(m_sender, "'", "''") & "','" & _
        Replace(m_InStr, "'", "''") & "'," & _
        m_useIncomingMsg & ",'" & _
        Replace(m_reply, "'", "''") & "'," & _
        m_replyToSender & ",'" & _
        Replace(m_receiverno, "'", "''") & "'," & _
        m_status & "," & _
        m_contentType & "," & _
        m_directdisplay & ",'" & _
        Replace(m_AutoSaveFolder, "'", "''") & "'," & _
        m_IncreasePoint & "," & _
        m_DecreasePoint & "," & _
        m_EnablePointSystem & "," & _
        m_MatchWholeString & ",'" & _
        Replace(m_SimCard, "'", "''") & "'," & _
        m_SetInactive & ",'" & _
        Replace(m_comm, "'", "''") & "'," & _
        m_appStyle & "," & _
        m_folder_Id & _
        ")"
        Return strSQL
    End Function
    ''' <summary>
    ''' Same as UpdateKeepLog but for the INSERT text. Nothing is executed and m_Id does not change.
    ''' </summary>
    Public Function AddNewKeepLog() As Boolean
        Return AddNewKeepLog(m_ErrorLogFile)
    End Function
    ''' <summary>
    ''' Appends the INSERT text as one line to LogFile, creating the file if needed. It returns True
    ''' once written.
    ''' </summary>
    Public Function AddNewKeepLog(ByVal LogFile As String) As Boolean
        Dim objLog As New System.IO.StreamWriter(LogFile, True)
        Dim strSQL As String = getAddNewStatement()
        objLog.WriteLine(strSQL)
        objLog.Close()
        Return True
    End Function

    ''' <summary>
    ''' Removes the record whose key is m_Id. Any cached copy stays in the DataSet until the next
    ''' search, so counts and Move calls still see it.
    ''' </summary>
    Public Function [Delete]() As Boolean Implements IDBClass.Delete
        Dim strSQL As String = getDeleteStatement()
        Return ExecSQL(strSQL, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function
    ''' <summary>
    ''' Id is numeric, so it is appended unquoted. When m_Id is 0 (the fallback when Id cannot be
    ''' read), the statement targets Id 0.
    ''' </summary>
    Public Function getDeleteStatement() As String
        Dim strSQL As String = "DELETE FROM [" & strTableName & "] WHERE Id = " & m_Id
        Return strSQL
    End Function

    ''' <summary>
    ''' Logs the DELETE text to ErrorLogFile without executing it. As with the other parameterless
    ''' KeepLog calls, the path must be set first.
    ''' </summary>
    Public Function DeleteKeepLog() As Boolean
        Return DeleteKeepLog(m_ErrorLogFile)
    End Function
    Public Function DeleteKeepLog(ByVal LogFile As String) As Boolean
        Dim objLog As New System.IO.StreamWriter(LogFile, True)
        Dim strSQL As String = getDeleteStatement()
        objLog.WriteLine(strSQL)
        objLog.Close()
        Return True
    End Function

    ''' <summary>
    ''' Replacing the DataSet changes what navigation reads. The new DataSet needs a table named
    ''' strTableName for the Move and count methods to find rows, and the index is not reset here.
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
    ''' The getter turns an unset path into "". The parameterless KeepLog overloads read the field
    ''' directly, not this property.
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
    ''' <summary>
    ''' Swapping the connection affects only later calls. The old connection is neither closed nor
    ''' disposed here.
    ''' </summary>
    Public Property dbConn() As System.Data.OleDb.OleDbConnection Implements IDBClass.dbConn
        Get
            Return m_dbConn
        End Get
        Set(ByVal Value As System.Data.OleDb.OleDbConnection)
            m_dbConn = Value
        End Set
    End Property
    ''' <summary>
    ''' Assign a transaction before calling Update, AddNew, Delete or a search, and it is handed to
    ''' the helpers along with the connection. Committing or rolling it back is left to the caller.
    ''' </summary>
    Public Property SqlTrn() As System.Data.OleDb.OleDbTransaction Implements IDBClass.SqlTrn
        Get
            Return m_SqlTrn
        End Get
        Set(ByVal Value As System.Data.OleDb.OleDbTransaction)
            m_SqlTrn = Value
        End Set
    End Property
    ''' <summary>
    ''' Writable, so callers can clear the previous error before a new call. Nothing reads as "".
    ''' </summary>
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
    ''' Changing this affects only Update, because the INSERT statement leaves the timestamp column
    ''' out.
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
    ''' Setting Id by hand lets Update or Delete target a record without searching first.
    ''' </summary>
    Public Property Id() As Long
        Get
            Return m_Id
        End Get
        Set(ByVal Value As Long)
            m_Id = Value
        End Set
    End Property
    ''' <summary>
    ''' String getters return "" for Nothing, which is what a fresh object holds before any row has
    ''' been loaded.
    ''' </summary>
    Public Property sender() As String
        Get
            If m_sender Is Nothing Then Return ""
            Return m_sender
        End Get
        Set(ByVal Value As String)
            m_sender = Value
        End Set
    End Property
    ''' <summary>
    ''' Inside this class the unqualified name InStr refers to this property, so calling the string
    ''' function here requires the Strings qualifier.
    ''' </summary>
    Public Property InStr() As String
        Get
            If m_InStr Is Nothing Then Return ""
            Return m_InStr
        End Get
        Set(ByVal Value As String)
            m_InStr = Value
        End Set
    End Property
    Public Property useIncomingMsg() As Integer
        Get
            Return m_useIncomingMsg
        End Get
        Set(ByVal Value As Integer)
            m_useIncomingMsg = Value
        End Set
    End Property
    Public Property reply() As String
        Get
            If m_reply Is Nothing Then Return ""
            Return m_reply
        End Get
        Set(ByVal Value As String)
            m_reply = Value
        End Set
    End Property
    Public Property replyToSender() As Integer
        Get
            Return m_replyToSender
        End Get
        Set(ByVal Value As Integer)
            m_replyToSender = Value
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
    ''' Accepts any enum_Status value, including numbers with no member; such a value is written
    ''' into SQL as that number.
    ''' </summary>
    Public Property status() As enum_Status
        Get
            Return m_status
        End Get
        Set(ByVal Value As enum_Status)
            m_status = Value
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
    Public Property AutoSaveFolder() As String
        Get
            If m_AutoSaveFolder Is Nothing Then Return ""
            Return m_AutoSaveFolder
        End Get
        Set(ByVal Value As String)
            m_AutoSaveFolder = Value
        End Set
    End Property
    Public Property IncreasePoint() As Long
        Get
            Return m_IncreasePoint
        End Get
        Set(ByVal Value As Long)
            m_IncreasePoint = Value
        End Set
    End Property
    Public Property DecreasePoint() As Long
        Get
            Return m_DecreasePoint
        End Get
        Set(ByVal Value As Long)
            m_DecreasePoint = Value
        End Set
    End Property
    Public Property EnablePointSystem() As Integer
        Get
            Return m_EnablePointSystem
        End Get
        Set(ByVal Value As Integer)
            m_EnablePointSystem = Value
        End Set
    End Property
    Public Property MatchWholeString() As Integer
        Get
            Return m_MatchWholeString
        End Get
        Set(ByVal Value As Integer)
            m_MatchWholeString = Value
        End Set
    End Property
    Public Property SimCard() As String
        Get
            If m_SimCard Is Nothing Then Return ""
            Return m_SimCard
        End Get
        Set(ByVal Value As String)
            m_SimCard = Value
        End Set
    End Property
    Public Property SetInactive() As Integer
        Get
            Return m_SetInactive
        End Get
        Set(ByVal Value As Integer)
            m_SetInactive = Value
        End Set
    End Property
    Public Property comm() As String
        Get
            If m_comm Is Nothing Then Return ""
            Return m_comm
        End Get
        Set(ByVal Value As String)
            m_comm = Value
        End Set
    End Property
    ''' <summary>
    ''' A plain Integer, so enum_appStyle members can be assigned directly and are stored as 0 to 5.
    ''' </summary>
    Public Property appStyle() As Integer
        Get
            Return m_appStyle
        End Get
        Set(ByVal Value As Integer)
            m_appStyle = Value
        End Set
    End Property
    ''' <summary>
    ''' Written unquoted into UPDATE and INSERT, like the other numeric columns.
    ''' </summary>
    Public Property folder_Id() As Long
        Get
            Return m_folder_Id
        End Get
        Set(ByVal Value As Long)
            m_folder_Id = Value
        End Set
    End Property
    ''' <summary>
    ''' Reports a one-based position: index 0 reads as 1, and after MoveNext passes the end of a
    ''' three-row result it reads as 4.
    ''' </summary>
    Public ReadOnly Property dsIndex() As Integer Implements IDBClass.dsIndex
        Get
            Return m_dsIndex + 1
        End Get
    End Property
End Class
