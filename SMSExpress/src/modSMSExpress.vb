Imports System.Data.OleDb
Imports System.Threading

''' <summary>
''' Program start, settings store and the state shared by the forms and the engine threads.
''' </summary>
Module modSMSExpress
    Const APP_NAME As String = "SMS Express"
    Const APP_SECTION As String = "Settings"

    ' Original (lower-cased) text -> abbreviated text; a missing key gives Nothing.
    Public m_Abbreviation As New Hashtable
    Public FailSMSMet As Integer
    Public RestartPC As Boolean
    Public FailReceiver As String = ""
    Public ShiftToSent As Boolean
    Public Help_Url_File As String

    ' The connected devices. One thread at a time holds them, between getGSMDevices and releaseGSMDevice;
    ' the holder may take them again, and a holder that died (aborted thread) no longer holds them.
    Private m_GSMDevices As New ArrayList
    Private m_GSMOwner As Thread
    Private m_GSMLockCount As Integer

    Private m_PhoneBookDT As DataTable

    Sub Main()
        Application.EnableVisualStyles()
        Application.Run(StartUp())
    End Sub

    ' Builds the main window behind the splash screen and starts its database, device and listener.
    Public Function StartUp() As frmSMSExpress
        Dim frmMain As New frmSMSExpress
        Dim frmSplash As New frmStartUpScreen

        frmSplash.Show()
        With frmMain
            showProgress(frmSplash, "Opening database ...")
            .InitDbConnectionString()
            showProgress(frmSplash, "Loading settings ...")
            .InitGlobSetting()
            .InitPublicVariables()
            .InitPrivateVariables()
            showProgress(frmSplash, "Loading folders ...")
            .InitControls()
            showProgress(frmSplash, "Connecting to GSM device ...")
            .InitGSMDevice(True)
            showProgress(frmSplash, "Starting listener ...")
            .startServerListen()
        End With
        frmSplash.Close()
        frmSplash.Dispose()
        Return frmMain
    End Function

    Private Sub showProgress(ByVal frm As frmStartUpScreen, ByVal text As String)
        frm.lblProgress.Text = text
        frm.Refresh()
        ' The splash's label and picture are windows of their own, which the form's Refresh leaves unpainted.
        frm.lblProgress.Refresh()
        frm.PictureBox1.Refresh()
    End Sub

    Public Function globGetSetting(ByVal key As String, ByVal defaultValue As String) As String
        Return GetSetting(APP_NAME, APP_SECTION, key, defaultValue)
    End Function

    Public Sub globSaveSetting(ByVal key As String, ByVal value As String)
        SaveSetting(APP_NAME, APP_SECTION, key, value)
    End Sub

    ''' <summary>
    ''' Waits until no other live thread holds the devices, then holds them for this thread.
    ''' Every call is paired with releaseGSMDevice on the same thread.
    ''' </summary>
    Public Function getGSMDevices() As ArrayList
        Do
            SyncLock m_GSMDevices
                If m_GSMOwner Is Nothing OrElse m_GSMOwner Is Thread.CurrentThread OrElse Not m_GSMOwner.IsAlive Then
                    If Not m_GSMOwner Is Thread.CurrentThread Then m_GSMLockCount = 0
                    m_GSMOwner = Thread.CurrentThread
                    m_GSMLockCount += 1
                    Return m_GSMDevices
                End If
            End SyncLock
            ' The holder may be waiting for the modem's read timer, which ticks on the UI thread.
            Thread.Sleep(100)
            Application.DoEvents()
        Loop
    End Function

    Public Sub releaseGSMDevice()
        SyncLock m_GSMDevices
            If m_GSMOwner Is Thread.CurrentThread Then
                m_GSMLockCount -= 1
                If m_GSMLockCount <= 0 Then m_GSMOwner = Nothing
            End If
        End SyncLock
    End Sub

    Public Sub ClearAllGSMDevices()
        Dim gsmDevice As clsNokia7110

        getGSMDevices()
        Try
            For Each gsmDevice In m_GSMDevices
                Select Case gsmDevice.ConnectionType
                    Case tableCOMPort.enum_ConnectionType.IrDA, tableCOMPort.enum_ConnectionType.FBUS
                        gsmDevice.smsEngine.Disconnect()
                    Case Else
                        gsmDevice.ClosePort()
                        gsmDevice.Dispose()
                End Select
            Next
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
        m_GSMDevices.Clear()
        releaseGSMDevice()
    End Sub

    Public Sub refreshPhoneBookDT(ByVal dbConn As OleDbConnection)
        Dim dt As New DataTable
        Dim errMessage As String

        If getDataTableBySQL("SELECT QuickName, LastName, FirstName, PhoneMobile FROM PhoneBook WHERE PhoneMobile <> ''", "PhoneBook", dt, dbConn, errMessage) Then
            m_PhoneBookDT = dt
        Else
            clsEventLogger.WriteAppErrLog(errMessage, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' The contact name for a mobile number ("Name (number)" with withNumber), or the number itself
    ''' when no contact has it. A leading "+" is ignored on both sides.
    ''' </summary>
    Public Function getPhoneNumber(ByVal number As String, ByVal withNumber As Boolean) As String
        Dim dt As DataTable = m_PhoneBookDT
        Dim row As DataRow
        Dim name As String

        Try
            If Not dt Is Nothing And Trim(number) <> "" Then
                For Each row In dt.Rows
                    If Replace(Trim(row("PhoneMobile").ToString), "+", "") = Replace(Trim(number), "+", "") Then
                        name = Trim(row("QuickName").ToString)
                        If name = "" Then name = Trim(row("LastName").ToString)
                        If name = "" Then name = Trim(row("FirstName").ToString)
                        If name <> "" Then
                            If withNumber Then Return name & " (" & number & ")"
                            Return name
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
        Return number
    End Function

    Public Sub cvUnicode2Hexcode(ByVal text As String, ByRef hexcode As String)
        hexcode = New clsUnicodeConvert().UnicodeToHexcode(text)
    End Sub

    Public Function MonthToString(ByVal month As Integer) As String
        Return MonthName(month)
    End Function

    ' Day of the month as "1st", "2nd", "3rd", "4th" ... "11th" ... "21st".
    Public Function DayToString(ByVal day As Integer) As String
        Select Case day Mod 100
            Case 11, 12, 13
                Return day & "th"
        End Select
        Select Case day Mod 10
            Case 1
                Return day & "st"
            Case 2
                Return day & "nd"
            Case 3
                Return day & "rd"
            Case Else
                Return day & "th"
        End Select
    End Function

    Public Sub PlaySound(ByVal soundFile As String)
        Try
            Using player As New System.Media.SoundPlayer(soundFile)
                player.PlaySync()
            End Using
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The demo runs 30 days from the first SMS it logged (the oldest smslog row).
    ''' </summary>
    Public Function IsExpired(ByVal dbConn As OleDbConnection) As Boolean
        Dim dt As New DataTable
        Dim errMessage As String

        Try
            If getDataTableBySQL("SELECT TOP 1 [timestamp] FROM smslog ORDER BY [timestamp]", "smslog", dt, dbConn, errMessage) Then
                If dt.Rows.Count > 0 Then Return Now.Subtract(CDate(dt.Rows(0).Item("timestamp"))).TotalDays >= 30
            Else
                clsEventLogger.WriteAppErrLog(errMessage, Nothing)
            End If
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
        Return False
    End Function

    Public Function IsRockeyExists() As Boolean
        Return Rockey.Find()
    End Function
End Module
