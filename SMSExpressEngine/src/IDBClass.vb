''' <summary>
''' Declares the record contract tableTempo implements: SelectAll loads rows into ds, the Move
''' methods walk a cursor over them and return False when out of range, and AddNew, Update and
''' Delete write through dbConn and SqlTrn.
''' </summary>
Interface IDBClass
    Function AddNew() As Boolean
    Function Delete() As Boolean
    Function Update() As Boolean
    ''' <summary>
    ''' WhereExpression may be omitted; it defaults to an empty string.
    ''' </summary>
    Function SelectAll(Optional ByVal WhereExpression As String = "") As Boolean
    Function MoveFirst() As Boolean
    Function MoveNext() As Boolean
    Function MovePrevious() As Boolean
    Function MoveTo(ByVal vRow As Integer) As Boolean
    Function IsEndOfRecord() As Boolean
    Function getTotalRecordsFound() As Integer
    Property ds() As DataSet
    Property ErrorLogFile() As String
    Property dbConn() As OleDb.OleDbConnection
    Property SqlTrn() As OleDb.OleDbTransaction
    Property ErrMessage() As String
    ReadOnly Property dsIndex() As Integer
End Interface
