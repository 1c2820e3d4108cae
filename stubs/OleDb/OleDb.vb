' Stand-in for the Microsoft Jet 4.0 OLE DB provider (System.Data.OleDb), which Mono lacks: the members the code
' calls, handed on to SQLite (Mono.Data.Sqlite). Compiled as source into each project that opens the database.
' The Jet SQL the code writes is translated for SQLite; text written into date/time columns is stored as a date.
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Implements IDisposable
        Public Property ConnectionString As String
        Friend Conn As SqliteConnection
        Friend DateColumns As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

        Public ReadOnly Property State() As ConnectionState
            Get
                If Conn Is Nothing Then Return ConnectionState.Closed
                Return Conn.State
            End Get
        End Property

        ' Opens the file named by "Data Source"; Jet's other keys and the password are not SQLite's business.
        Public Sub Open()
            Dim file As String = ""
            For Each part As String In ConnectionString.Split(";"c)
                If part.Trim.StartsWith("Data Source=", StringComparison.OrdinalIgnoreCase) Then file = part.Substring(part.IndexOf("="c) + 1).Trim.Replace("\", "/")
            Next
            ' A missing file throws FileNotFoundException in this stub, where the Jet provider
            ' throws an OleDbException with this message.
            If Not IO.File.Exists(file) Then Throw New IO.FileNotFoundException("Could not find file '" & file & "'.", file)
            Conn = New SqliteConnection("Data Source=" & file)
            Conn.Open()
            DateColumns.Clear()
            Using cmd As New SqliteCommand("SELECT m.name || '.' || p.name FROM sqlite_master m, pragma_table_info(m.name) p WHERE m.type = 'table' AND p.type = 'DATETIME'", Conn), r As SqliteDataReader = cmd.ExecuteReader()
                While r.Read()
                    DateColumns.Add(r.GetString(0))
                End While
            End Using
        End Sub

        Public Function BeginTransaction() As OleDbTransaction
            ' On a connection that is not open, Conn is Nothing, so this stub throws
            ' NullReferenceException where OleDb throws InvalidOperationException.
            Return New OleDbTransaction With {.Trn = Conn.BeginTransaction()}
        End Function

        Public Sub Close()
            If Conn IsNot Nothing Then Conn.Dispose()
            Conn = Nothing
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

    Public Class OleDbTransaction
        Friend Trn As SqliteTransaction

        Public Sub Commit()
            Trn.Commit()
        End Sub

        Public Sub Rollback()
            Trn.Rollback()
        End Sub
    End Class

    ' Values for the "?" placeholders of new SQL, in order.
    Public Class OleDbParameterCollection
        Inherits List(Of Object)

        Public Sub AddWithValue(ByVal parameterName As String, ByVal value As Object)
            Add(value)
        End Sub
    End Class

    Public Class OleDbCommand
        Implements IDisposable
        ''' <summary>
        ''' CommandType is kept but never read, so the text always runs as SQL; in OleDb,
        ''' StoredProcedure or TableDirect changes how it runs.
        ''' </summary>
        Public Property CommandType As CommandType
        Public Property CommandText As String
        Public Property Connection As OleDbConnection
        Public Property Transaction As OleDbTransaction
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        ' Rows affected, as Jet counts them (an UPDATE counts every row it matches).
        Public Function ExecuteNonQuery() As Integer
            Using cmd As SqliteCommand = ToSqlite()
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Friend Function ToSqlite() As SqliteCommand
            ' A command with no Connection fails here with NullReferenceException, unlike OleDb,
            ' which throws InvalidOperationException.
            Dim cmd As New SqliteCommand(JetSql.Translate(CommandText, Connection.DateColumns), Connection.Conn)
            If Transaction IsNot Nothing Then cmd.Transaction = Transaction.Trn
            For Each value As Object In Parameters
                cmd.Parameters.Add(New SqliteParameter With {.Value = value})
            Next
            Return cmd
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Implements IDisposable
        Private ReadOnly m_Adapter As New SqliteDataAdapter
        Public Property SelectCommand As OleDbCommand

        Public ReadOnly Property TableMappings() As Common.DataTableMappingCollection
            Get
                Return m_Adapter.TableMappings
            End Get
        End Property

        Public Function Fill(ByVal ds As DataSet) As Integer
            Using cmd As SqliteCommand = SelectCommand.ToSqlite()
                m_Adapter.SelectCommand = cmd
                Return m_Adapter.Fill(ds)
            End Using
        End Function

        Public Function Fill(ByVal dt As DataTable) As Integer
            Using cmd As SqliteCommand = SelectCommand.ToSqlite()
                m_Adapter.SelectCommand = cmd
                Return m_Adapter.Fill(dt)
            End Using
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            m_Adapter.Dispose()
        End Sub
    End Class

    ' Jet SQL to SQLite: TOP n, @@IDENTITY (the last AutoNumber on this connection), #m/d/yyyy#, Day/Month/Year(), Left(), & and + (beside a string) as concatenation,
    ' double-quoted strings, and text compared with or written into a date/time column (read in the current culture,
    ' as CStr(Date) wrote it) stored as yyyy-MM-dd HH:mm:ss.
    Friend NotInheritable Class JetSql
        Private Shared ReadOnly Tokens As New Regex("'(?:[^']|'')*'|""(?:[^""]|"""")*""|#[^#]*#|\[[^\]]*\]|\d+(?:\.\d+)?|@@\w+|\w+|<>|<=|>=|\S")
        Private Shared ReadOnly DateParts As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {{"Day", "%d"}, {"Month", "%m"}, {"Year", "%Y"}}
        Private Shared ReadOnly Comparisons As String() = {"=", "<>", "<", ">", "<=", ">="}

        Friend Shared Function Translate(ByVal sql As String, ByVal dateColumns As HashSet(Of String)) As String
            Dim t As New List(Of String), tables As New List(Of String), cols As New List(Of String)
            For Each m As Match In Tokens.Matches(sql)
                If t.Count > 0 AndAlso Array.IndexOf({"FROM", "INTO", "UPDATE"}, t(t.Count - 1).ToUpper) >= 0 Then tables.Add(m.Value.Trim("["c, "]"c) & ".")
                t.Add(m.Value)
            Next
            Dim isDate As Func(Of String, Boolean) = Function(col As String) tables.Exists(Function(tb) dateColumns.Contains(tb & col.Trim("["c, "]"c)))
            Dim closers As New Stack(Of String), out As New Text.StringBuilder, limit As String = ""
            Dim isInsert As Boolean = t.Count > 0 AndAlso t(0).ToUpper = "INSERT", value As Integer = -1
            For i As Integer = 0 To t.Count - 1
                Dim s As String = t(i), p As String = If(i > 0, t(i - 1), ""), nx As String = If(i + 1 < t.Count, t(i + 1), "")
                If s = "" Then Continue For
                If s.StartsWith("""") Then s = "'" & s.Substring(1, s.Length - 2).Replace("""""", """").Replace("'", "''") & "'"
                If s.StartsWith("#") Then
                    s = "'" & ToIso(s.Trim("#"c), CultureInfo.InvariantCulture) & "'"
                ElseIf s.StartsWith("'") AndAlso (Array.IndexOf(Comparisons, p) >= 0 AndAlso i > 1 AndAlso isDate(t(i - 2)) OrElse
                        value >= 0 AndAlso closers.Count = 1 AndAlso value < cols.Count AndAlso isDate(cols(value))) Then
                    s = "'" & ToIso(s.Substring(1, s.Length - 2).Replace("''", "'"), CultureInfo.CurrentCulture) & "'"
                ElseIf s = "&" OrElse s = "+" AndAlso (p.StartsWith("'") OrElse p.StartsWith("""") OrElse nx.StartsWith("'") OrElse nx.StartsWith("""")) Then
                    s = "||"
                ElseIf s.ToUpper = "@@IDENTITY" Then
                    s = "last_insert_rowid()"
                ElseIf s.ToUpper = "TOP" AndAlso p.ToUpper = "SELECT" Then
                    limit = " LIMIT " & nx : s = "" : t(i + 1) = ""
                ElseIf DateParts.ContainsKey(s) AndAlso nx = "(" Then
                    s = "(0+strftime('" & DateParts(s) & "'," : t(i + 1) = "" : closers.Push("))")
                ElseIf s.ToUpper = "LEFT" AndAlso nx = "(" Then
                    s = "substr(" : t(i + 1) = "" : closers.Push(",1,")
                ElseIf s = "(" Then
                    closers.Push(")")
                    If p.ToUpper = "VALUES" Then value = 0
                ElseIf s = ")" Then
                    s = closers.Pop()
                    If s = ",1," Then s = ")"
                ElseIf s = "," AndAlso closers.Count > 0 AndAlso closers.Peek = ",1," Then
                    s = closers.Pop() : closers.Push(")")
                ElseIf s = "," AndAlso value >= 0 AndAlso closers.Count = 1 Then
                    value += 1
                ElseIf isInsert AndAlso value < 0 AndAlso closers.Count = 1 AndAlso s <> "," Then
                    cols.Add(s)
                End If
                out.Append(s).Append(" ")
            Next
            Return out.ToString() & limit
        End Function

        Private Shared Function ToIso(ByVal text As String, ByVal culture As CultureInfo) As String
            Dim d As Date
            ' Text that is not a date throws InvalidCastException in this stub, where Jet reports
            ' this message as an OleDbException.
            If Not Date.TryParse(text, culture, DateTimeStyles.NoCurrentDateDefault, d) Then Throw New InvalidCastException("Data type mismatch in criteria expression.")
            If d.Date = Date.MinValue Then d = New Date(1899, 12, 30).Add(d.TimeOfDay) ' Jet's day 0 for a time alone
            Return d.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
        End Function
    End Class
End Namespace
