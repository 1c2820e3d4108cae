' Appends error records to a per-day text log in an Err_Log folder under the application's startup
' path. Both WriteAppErrLog overloads hold the same named mutex around the whole write, so writers
' in any thread or process that use this name add their records one at a time. The longer overload
' adds user and terminal lines. The shorter one skips the exception lines when no exception is
' given. A failure during the write is swallowed by the empty Catch.
Imports System.IO
Imports System.Text.Encoding
Imports System.Threading

Public Class clsEventLogger
#Region "Constant"
    ''' <summary>
    ''' The mutex is named, so every process that opens this name shares one lock.
    ''' </summary>
    Private Const MUTEX_NAME As String = "mySMSExpressMutex"
    Private Const LOG_FILENAME As String = "SMSEx_Err_Log"
#End Region

#Region "Private method"
    Private Shared Function GetTodayDate() As String
        ' Gives one file per day, named SMSEx_Err_Log_ followed by the eight-digit month, day and
        ' year.
        Return Format(Now, "MMddyyyy")
    End Function

    Private Shared Function GetTimeStamp() As String
        Return Now.ToString()
    End Function
#End Region

#Region "Public method"
    Public Shared Sub WriteAppErrLog(ByVal sUserId As String, ByVal sTerminial As String, ByVal sMessage As String, ByVal Ex As Exception)
        Dim log As FileStream
        Dim logWriter As StreamWriter
        Dim suggestedPath As String

        Dim mut As Mutex

        mut = New Mutex(False, MUTEX_NAME)
        mut.WaitOne()

        Try
            suggestedPath = Application.StartupPath & "\Err_Log\" & LOG_FILENAME & "_" & GetTodayDate() & ".log"

            ' CreateDirectory does nothing for a folder that already exists, so this check only
            ' decides whether the call is made.
            If Dir(Application.StartupPath & "\Err_Log") = "" Then Directory.CreateDirectory(Application.StartupPath & "\Err_Log")

            log = New FileStream(suggestedPath, FileMode.Append)
            logWriter = New StreamWriter(log, ASCII)

            logWriter.WriteLine(sMessage)
            logWriter.WriteLine("Time: " & GetTimeStamp())
            logWriter.WriteLine("User ID: " & sUserId)
            logWriter.WriteLine("Terminal ID: " & sTerminial)
            ' Ex must not be Nothing in this overload, because it has no check like the shorter
            ' overload.
            logWriter.WriteLine("Exception Message: " & Ex.Message)
            logWriter.WriteLine("Exception Stack Trace: " & Ex.StackTrace)
            logWriter.WriteLine()

            logWriter.Close()
            log.Close()

        Catch ex2 As Exception
        Finally
            ' Releasing in Finally means a failed write cannot leave the mutex held and block
            ' later writers.
            mut.ReleaseMutex()
            mut.Close()
        End Try
    End Sub

    Public Shared Sub WriteAppErrLog(ByVal sMessage As String, ByVal Ex As Exception)
        Dim log As FileStream
        Dim logWriter As StreamWriter
        Dim suggestedPath As String

        Dim mut As Mutex

        mut = New Mutex(False, MUTEX_NAME)
        mut.WaitOne()

        Try
            suggestedPath = Application.StartupPath & "\Err_Log\" & LOG_FILENAME & "_" & GetTodayDate() & ".log"

            If Dir(Application.StartupPath & "\Err_Log") = "" Then Directory.CreateDirectory(Application.StartupPath & "\Err_Log")

            log = New FileStream(suggestedPath, FileMode.Append)
            logWriter = New StreamWriter(log, ASCII)

            logWriter.WriteLine(sMessage)
            logWriter.WriteLine("Time: " & GetTimeStamp())
            If Not Ex Is Nothing Then
                logWriter.WriteLine("Exception Message: " & Ex.Message)
                logWriter.WriteLine("Exception Stack Trace: " & Ex.StackTrace)
            End If
            logWriter.WriteLine()

            logWriter.Close()
            log.Close()

        Catch ex2 As Exception
        Finally
            mut.ReleaseMutex()
            mut.Close()
        End Try
    End Sub

#End Region
End Class
