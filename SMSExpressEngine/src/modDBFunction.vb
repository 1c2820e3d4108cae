' Wraps OleDb access so that each function opens the given connection if it is closed, runs a text
' statement or stored procedure, and reports failure through its Boolean result and the
' strErrMessage argument instead of throwing. Every call waits on one named mutex, so only one
' thread at a time, in this or any other process opening the same name, works through these
' helpers. beginTrans takes the mutex and keeps it until endTrans releases it. The functions that
' accept sqlTrn can run inside that window on the same thread, because a Mutex can be re-entered
' by the thread that owns it. Connections are left open after each call, so closing them is up to
' the caller.
Imports System.Data.OleDb
Imports System.Threading
Module modDBFunction
    Const MUTEX_NAME As String = "SMSExpress_dbConn"
    ''' <summary>
    ''' Created unowned. The name makes it system-wide, so it is shared with every process on the
    ''' machine that opens the same name. Each WaitOne must be matched by a ReleaseMutex on the same
    ''' thread, which is why each early return below releases it first.
    ''' </summary>
    Private mtx As New Mutex(False, MUTEX_NAME)
    ''' <summary>
    ''' Execute a SQL statement to manipulate database
    ''' </summary>
    ''' <param name="strSQL">SQL statement</param>
    ''' <param name="OleDbConn">Connection Object</param>
    ''' <param name="strErrMessage">Error message</param>
    ''' <param name="sqlTrn">OleDbTransaction</param>
    ''' <returns>Return true if 1 or more records affected, otherwise, return false.</returns>
    Public Function ExecSQL(ByRef strSQL As String, ByRef OleDbConn As OleDbConnection, ByRef strErrMessage As String, Optional ByRef sqlTrn As OleDbTransaction = Nothing) As Boolean
        Dim objCommand As OleDbCommand
        Dim no_of_record_affected As Long

        mtx.WaitOne()

        With OleDbConn
            Try
                If .State = ConnectionState.Closed Then
                    .Open()
                End If
            Catch ex As Exception
                strErrMessage = ex.Message
                ' Released before the early return; otherwise this thread would keep owning the
                ' mutex and every other caller would block.
                mtx.ReleaseMutex()
                Return False
            End Try
        End With


        objCommand = New OleDbCommand
        With objCommand
            .CommandType = System.Data.CommandType.Text
            .CommandText = strSQL
            .Connection = OleDbConn
            ' Needed while a beginTrans transaction is pending on the connection, because OleDb
            ' rejects a command without it in that state.
            If Not sqlTrn Is Nothing Then .Transaction = sqlTrn
        End With

        Try
            no_of_record_affected = objCommand.ExecuteNonQuery
            ' ExecuteNonQuery returns the affected row count, or -1 for statements such as SELECT.
            ' An UPDATE that matches no rows (0) and a non-DML statement (-1) are therefore both
            ' reported as failure.
            If no_of_record_affected <= 0 Then
                ExecSQL = False
                strErrMessage = "0 record effected with the following SQL statement." & vbCrLf & strSQL
            Else
                ExecSQL = True
            End If
        Catch ex As Exception
            strErrMessage = ex.Message
            ExecSQL = False
        End Try

        objCommand.Dispose()

        mtx.ReleaseMutex()
    End Function

    ''' <summary>
    ''' Puts the first row's strFieldName column, converted to String, into strRetval, while
    ''' strTableName only names the DataSet and its table. A query returning two rows yields the
    ''' value from the first row. No rows gives False with "0 record found" and leaves strRetval
    ''' unchanged.
    ''' </summary>
    Public Function getSingleValueBySQL(ByRef strSQL As String, ByRef strTableName As String, ByRef strFieldName As String, ByRef strRetval As String, ByRef OleDbConn As OleDbConnection, ByRef strErrMessage As String, Optional ByRef sqlTrn As OleDbTransaction = Nothing) As Boolean
        Dim objCommand As OleDbCommand
        Dim ObjAdapter As OleDbDataAdapter
        Dim DS As DataSet
        Dim DT As DataTable
        Dim bRetval As Boolean

        mtx.WaitOne()

        With OleDbConn
            Try
                If .State = ConnectionState.Closed Then
                    .Open()
                End If
            Catch ex As Exception
                strErrMessage = ex.Message
                mtx.ReleaseMutex()
                Return False
            End Try
        End With


        objCommand = New OleDbCommand
        ObjAdapter = New OleDbDataAdapter
        DS = New DataSet(strTableName)
        bRetval = False
        With objCommand
            .CommandText = strSQL
            .CommandType = System.Data.CommandType.Text
            .Connection = OleDbConn
            If Not sqlTrn Is Nothing Then .Transaction = sqlTrn
        End With
        With ObjAdapter
            ' Maps the adapter's default result name "Table" to strTableName, so Fill creates the
            ' table under that name and the lookup below finds it.
            .TableMappings.Add("Table", strTableName)
            .SelectCommand = objCommand

            Try
                .Fill(DS)
                DT = DS.Tables.Item(strTableName)
                If DT.Rows.Count > 0 Then
                    ' A missing column or a value that cannot be converted to String throws, and
                    ' the Catch turns that into False.
                    strRetval = CType(DT.Rows(0).Item(strFieldName), String)
                    bRetval = True
                Else
                    strErrMessage = "0 record found"
                End If
                DT = Nothing
            Catch ex As Exception
                strErrMessage = ex.Message
                bRetval = False
            End Try
        End With

        DS.Dispose()
        ObjAdapter.Dispose()
        objCommand.Dispose()

        mtx.ReleaseMutex()

        Return bRetval
    End Function

    ''' <summary>
    ''' Retreive data with the specified SQL statement from database and put them in a DataTable
    ''' </summary>
    Public Function getDataTableBySQL(ByRef strSQL As String, ByRef strTableName As String, ByRef tbRetval As DataTable, ByRef OleDbConn As OleDbConnection, ByRef strErrMessage As String) As Boolean
        Dim objCommand As OleDbCommand
        Dim ObjAdapter As OleDbDataAdapter

        mtx.WaitOne()

        With OleDbConn
            Try
                If .State = ConnectionState.Closed Then
                    .Open()
                End If
            Catch ex As Exception
                strErrMessage = ex.Message
                mtx.ReleaseMutex()
                Return False
            End Try
        End With


        objCommand = New OleDbCommand
        ObjAdapter = New OleDbDataAdapter

        ' No transaction can be passed here. While a beginTrans transaction is pending on this
        ' connection, OleDb refuses the command and the call returns False with that message.
        With objCommand
            .CommandText = strSQL
            .CommandType = System.Data.CommandType.Text
            .Connection = OleDbConn
        End With

        With ObjAdapter
            .TableMappings.Add("Table", strTableName)
            .SelectCommand = objCommand

            Try
                ' tbRetval must already exist. Fill adds the result rows to it rather than
                ' clearing it, so reusing one table across calls accumulates rows.
                .Fill(tbRetval)
                getDataTableBySQL = True
            Catch ex As Exception
                strErrMessage = ex.Message
                getDataTableBySQL = False
            End Try
        End With

        objCommand.Dispose()
        ObjAdapter.Dispose()

        mtx.ReleaseMutex()
    End Function

    ''' <summary>
    ''' Retreive data with the specified Stored Procedure name from database and put them in a DataTable
    ''' </summary>
    Public Function getDataTableBySQL(ByRef sp As String, ByRef tbRetval As DataTable, ByRef strTableName As String, ByRef OleDbConn As OleDbConnection, ByRef strErrMessage As String) As Boolean
        ' Differs from the text overload only in the order of tbRetval and strTableName, which is
        ' what lets the two signatures coexist.
        Dim objCommand As OleDbCommand
        Dim ObjAdapter As OleDbDataAdapter

        mtx.WaitOne()

        With OleDbConn
            Try
                If .State = ConnectionState.Closed Then
                    .Open()
                End If
            Catch ex As Exception
                strErrMessage = ex.Message
                mtx.ReleaseMutex()
                Return False
            End Try
        End With


        objCommand = New OleDbCommand
        ObjAdapter = New OleDbDataAdapter

        With objCommand
            .CommandText = sp
            ' sp is treated as a procedure name. No parameters are added, so only procedures that
            ' need none can be run this way.
            .CommandType = System.Data.CommandType.StoredProcedure
            .Connection = OleDbConn
        End With

        With ObjAdapter
            .TableMappings.Add("Table", strTableName)
            .SelectCommand = objCommand

            Try
                .Fill(tbRetval)
                getDataTableBySQL = True
            Catch ex As Exception
                strErrMessage = ex.Message
                getDataTableBySQL = False
            End Try
        End With

        objCommand.Dispose()
        ObjAdapter.Dispose()

        mtx.ReleaseMutex()
    End Function

    ''' <summary>
    ''' Get data from database and put them in a DataSet
    ''' </summary>
    ''' <return>True if successful, otherwise False</return>
    Public Function getDataSetBySQL(ByRef strSQL As String, ByRef strTableName As String, ByRef dsRetval As DataSet, ByRef OleDbConn As OleDbConnection, ByRef strErrMessage As String, Optional ByRef sqlTrn As OleDbTransaction = Nothing) As Boolean
        Dim objCommand As OleDbCommand
        Dim ObjAdapter As OleDbDataAdapter

        mtx.WaitOne()

        With OleDbConn
            Try
                If .State = ConnectionState.Closed Then
                    .Open()
                End If
            Catch ex As Exception
                strErrMessage = ex.Message
                mtx.ReleaseMutex()
                Return False
            End Try
        End With


        objCommand = New OleDbCommand
        ObjAdapter = New OleDbDataAdapter

        With objCommand
            .CommandText = strSQL
            .CommandType = System.Data.CommandType.Text
            .Connection = OleDbConn
            If Not sqlTrn Is Nothing Then .Transaction = sqlTrn
        End With

        With ObjAdapter
            .TableMappings.Add("Table", strTableName)
            .SelectCommand = objCommand

            Try
                ' Through the mapping, Fill puts the rows into dsRetval's table named
                ' strTableName, creating that table if absent. dsRetval itself must not be
                ' Nothing.
                .Fill(dsRetval)
                getDataSetBySQL = True
            Catch ex As Exception
                strErrMessage = ex.Message
                getDataSetBySQL = False
            End Try
        End With

        objCommand.Dispose()
        ObjAdapter.Dispose()

        mtx.ReleaseMutex()
    End Function

    ''' <summary>
    ''' Execute several SQL statements to manipulate database
    ''' <param name="arrSQL">Several SQL statements</param>
    ''' </summary>
    Public Function ExecSQLs(ByVal arrSQL As ArrayList, ByRef OleDBConn As OleDbConnection, ByRef strErrMessage As String) As Boolean
        ' Runs all statements in one transaction. The first statement that throws or affects no
        ' rows stops the loop and rolls back the earlier ones; otherwise everything is committed.
        ' For example, with three UPDATEs where the second matches no rows, the first is undone
        ' and the third never runs.
        Dim objCommand As OleDbCommand
        Dim no_of_record_affected As Long
        Dim s As String
        Dim sqlTrn As OleDbTransaction

        mtx.WaitOne()

        With OleDBConn
            Try
                If .State = ConnectionState.Closed Then
                    .Open()
                End If
            Catch ex As Exception
                strErrMessage = ex.Message
                mtx.ReleaseMutex()
                Return False
            End Try
        End With

        ' The Finally releases the mutex even if BeginTransaction, Commit or Rollback throws, and
        ' such exceptions still reach the caller.
        Try
            sqlTrn = OleDBConn.BeginTransaction

            ' One command is reused for every statement, keeping the transaction attached
            ' throughout.
            objCommand = New OleDbCommand
            With objCommand
                .Transaction = sqlTrn
                .Connection = OleDBConn
            End With

            For Each s In arrSQL
                With objCommand
                    .CommandType = System.Data.CommandType.Text
                    .CommandText = s
                    Try
                        no_of_record_affected = .ExecuteNonQuery
                        If no_of_record_affected <= 0 Then
                            ExecSQLs = False
                            strErrMessage = "0 record effected with the following SQL statement." & vbCrLf & s
                            Exit For
                        Else
                            ExecSQLs = True
                        End If
                    Catch ex As Exception
                        strErrMessage = ex.Message
                        ExecSQLs = False
                        Exit For
                    End Try
                End With
            Next

            ' With an empty list the loop body never runs, so the result keeps its default False
            ' and the empty transaction is rolled back.
            If Not ExecSQLs Then sqlTrn.Rollback() Else sqlTrn.Commit()

            objCommand.Dispose()

        Finally
            mtx.ReleaseMutex()
        End Try
    End Function

    ''' <summary>
    ''' Completes a transaction from beginTrans and releases the mutex that beginTrans kept. It must
    ''' run on the thread that called beginTrans, since only the owner can release a Mutex. The
    ''' release happens even if Commit or Rollback throws.
    ''' </summary>
    Public Sub endTrans(ByVal sqlTrn As OleDbTransaction, ByVal IsError As Boolean)
        Try
            If IsError Then
                sqlTrn.Rollback()
            Else
                sqlTrn.Commit()
            End If
        Finally
            mtx.ReleaseMutex()
        End Try
    End Sub
    ''' <summary>
    ''' Return Transaction Object
    ''' </summary>
    ''' <returns>Transaction Object</returns>
    Public Function beginTrans(ByVal OleDbConn As OleDbConnection) As OleDbTransaction
        ' On success the mutex stays owned until endTrans, so other threads and processes block in
        ' every function here in the meantime. The same thread can still call ExecSQL and the
        ' other sqlTrn-aware functions with this transaction.
        mtx.WaitOne()
        Try
            With OleDbConn
                If .State = ConnectionState.Closed Then
                    .Open()
                End If
                Return .BeginTransaction()
            End With
        Catch
            ' Released only on failure, after which the exception is rethrown; a caller that
            ' receives no transaction therefore owes no endTrans.
            mtx.ReleaseMutex()
            Throw
        End Try
    End Function
End Module
