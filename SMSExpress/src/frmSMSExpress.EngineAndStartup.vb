Partial Public Class frmSMSExpress
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' The flag is set before InitGSMDevice because that method clears it when no device is active
    ''' or one fails to open. The button switches to Stop only if the flag is still True afterwards.
    ''' </summary>
    Private Sub StartEngine()
        m_IsEngineRunning = True
        InitGSMDevice(True, True)
        If m_IsEngineRunning Then
            Me.tbStartStopSMSEngine.ImageIndex = 32
            Me.tbStartStopSMSEngine.Text = "Stop Engine"
        End If
    End Sub

    ''' <summary>
    ''' Clears the flag and releases every device. The toolbar and label are reset whatever state
    ''' the devices were in.
    ''' </summary>
    Private Sub StopEngine()
        m_IsEngineRunning = False
        ClearAllGSMDevices()
        Me.tbStartStopSMSEngine.ImageIndex = 31
        Me.tbStartStopSMSEngine.Text = "Start Engine"
        Me.m_lblConnectedGSM.Text = "Disconnected."
    End Sub

    ''' <summary>
    ''' Runs on m_ListenerThread, started by startServerListen. A missing or malformed localIp or
    ''' localPort setting throws, and the thread ends after logging.
    ''' </summary>
    Private Sub doListen()

        Try
            Dim ipaddr As String = System.Configuration.ConfigurationSettings.AppSettings("localIp")
            Dim port As Integer = CInt(System.Configuration.ConfigurationSettings.AppSettings("localPort"))

            m_Listener = New System.Net.Sockets.TcpListener(System.Net.IPAddress.Parse(ipaddr), port)
            m_Listener.Start()
            Dim userClient As UserConnection

            ' AcceptTcpClient blocks until a client connects. Each UserConnection reads and
            ' answers on its own, so the loop goes straight back to accepting. The loop ends only
            ' on an exception, such as the one raised when Closing stops m_Listener.
            Do

                userClient = New UserConnection(m_Listener.AcceptTcpClient, AddressOf OnDataReceived)
                ' m_ClientCount wraps from 99999 back to 0, so connection names repeat after
                ' 100000 connections.
                userClient.Name = m_ClientCount
                System.Windows.Forms.Application.DoEvents()
                m_ClientCount = m_ClientCount + 1
                If m_ClientCount > 99999 Then m_ClientCount = 0
            Loop While 1

        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Raised by UserConnection on a thread-pool thread once a request is complete. The caller sets
    ''' IsSuccess to True beforehand, so this handler only ever sets it to False, together with a
    ''' message that is sent back to the client.
    ''' </summary>
    Private Sub OnDataReceived(ByVal sender As UserConnection, ByVal Data() As Byte, ByRef IsSuccess As Boolean, ByRef strErrMessage As String)

        Dim ts As Boolean
        Dim httpRequest As clsHTTPRequest
        Dim elem As String
        Dim gsm As tableGSMOutbox

        Try
            elem = System.Text.ASCIIEncoding.ASCII.GetString(Data)
            httpRequest = New clsHTTPRequest
            ts = True
            With httpRequest
                ' If the request cannot be parsed, the parser's ErrMessage is logged and returned
                ' to the client.
                If .importMessage(elem) Then
                    gsm = New tableGSMOutbox(dbConn)
                    With gsm
                        ' A missing contentid becomes 0. A non-numeric one makes CInt throw, and
                        ' the Catch below reports that message to the client.
                        .content_id = CInt(httpRequest.getProperty("contentid", "0"))
                        .deleted = 0
                        .folder = tableGSMOutbox.enum_Folder.Outbox
                        .receiverno = httpRequest.getProperty("receiverno", "")
                        .sender = httpRequest.getProperty("sender", "")
                        .sentTime = httpRequest.getProperty("senttime", "")
                        .smsTime = httpRequest.getProperty("smstime", "")
                        ' Accepted messages are queued in the Outbox folder with status
                        ' Pending_Unread.
                        .Status_id = tableGSMOutbox.enum_status.Pending_Unread
                        .userdata = httpRequest.getProperty("userdata", "")

                        ' check ClientName and Password
                        Dim clientName As String = httpRequest.getProperty("clientname", "")
                        Dim pass As String = httpRequest.getProperty("password", "")
                        Dim rec As Boolean
                        With New tableClientMap(dbConn)
                            ' Single quotes are doubled inside the SQL literals. The login counts
                            ' as valid when a ClientMap row matches both the name and the
                            ' password.
                            If .SelectAll("WHERE clientName = '" & Replace(clientName, "'", "''") & "' AND Password = '" & Replace(pass, "'", "''") & "'") And .MoveFirst Then
                                rec = True
                            End If
                            .Dispose()
                        End With
                        ' The checks run in order: login, receiver, sender, message text. Only the
                        ' first failing reason is returned.
                        If Not rec Then
                            strErrMessage = "Invalid Client login."
                            ts = False
                        ElseIf .receiverno = "" Then
                            strErrMessage = "Receiver number cannot be empty."
                            ts = False
                        ElseIf .sender = "" Then
                            strErrMessage = "Sender number cannot be empty."
                            ts = False
                        ElseIf .userdata = "" Then
                            strErrMessage = "SMS Message cannot be empty."
                            ts = False
                        End If

                        ' ts records the validation result. IsSuccess becomes False either from
                        ' validation or from a failed insert.
                        If ts Then
                            If Not .AddNew Then
                                clsEventLogger.WriteAppErrLog(.ErrMessage, Nothing)
                                strErrMessage = .ErrMessage
                                IsSuccess = False
                            End If
                        Else
                            IsSuccess = False
                        End If

                        .Dispose()
                    End With
                Else
                    clsEventLogger.WriteAppErrLog(httpRequest.ErrMessage, Nothing)
                    strErrMessage = httpRequest.ErrMessage
                    IsSuccess = False
                End If
            End With
        Catch ex As Exception
            ' gsm is set only after the request has been parsed, so an exception thrown earlier
            ' leaves nothing to dispose.
            If Not gsm Is Nothing Then gsm.Dispose()
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
            strErrMessage = ex.Message
            IsSuccess = False
        End Try

    End Sub

    Private Sub MFB_SMSSendAck(ByVal sender As Object, ByVal e As AxMFB181.__MFB181Control_SMSSendAckEvent) Handles MFB.SMSSendAck
        ' m_SMSAck becomes 1 when the send is acknowledged and 2 when it is not, for code waiting
        ' on the result.
        If e.bAck Then m_SMSAck = 1 Else m_SMSAck = 2
    End Sub

    Private Sub MFB_IncomingSMS(ByVal sender As Object, ByVal e As AxMFB181.__MFB181Control_IncomingSMSEvent) Handles MFB.IncomingSMS
        m_IsIncomingSMS = True
        ' Each incoming-SMS event starts a new receive thread through StartReceiveSMS.
        StartReceiveSMS()
    End Sub

    ''' <summary>
    ''' Rebuilds the device list from scratch. The list is cleared, then each selected active
    ''' COMPort row is opened through the other InitGSMDevice overload. Only a device that opens is
    ''' added, with its settings and an IncomingSMS handler.
    ''' </summary>
    Public Sub InitGSMDevice(ByVal IsStartUp As Boolean, Optional ByVal IsFromToolBarButton As Boolean = False)

        Dim gsm As tableCOMPort
        Dim gsmClass As clsNokia7110
        Dim objGSM As System.Collections.ArrayList
        Dim gsmSMSCenter As tableServices

        Try
            ClearAllGSMDevices()
            ' The shared list is taken with getGSMDevices and handed back with releaseGSMDevice at
            ' the end, the same pairing frmImportContacts uses.
            objGSM = getGSMDevices()

            gsm = New tableCOMPort(dbConn)

            With gsm
                If .SelectTopOne("WHERE Active = 1") And .MoveFirst Then
                    Do
                        gsmClass = New clsNokia7110
                        gsmClass.ConnectionType = .Type
                        SyncLock gsmClass
                            gsmSMSCenter = .LinkToServices
                            If InitGSMDevice(gsmClass, .COM, .BaudRate, .DataBits, _
                                gsmSMSCenter.SMSC, IsStartUp, .InitString) Then
                                ' Settings are copied only after the device opens, so a failed
                                ' device never joins the list or gets a handler.
                                gsmClass.telcoPrefix = .LinkToServices.TelcoPrefix
                                gsmClass.simCardNo = .SimCardNo
                                gsmClass.SMSC = gsmSMSCenter.SMSC
                                gsmClass.InitString = .InitString

                                gsmClass.smsEngine = Me.MFB
                                objGSM.Add(gsmClass)
                                AddHandler gsmClass.IncomingSMS, AddressOf Me.IncomingSMS
                                Me.m_lblConnectedGSM.Text = .name & " connected."
                            Else
                                ' A single failing device marks the engine stopped. StartEngine
                                ' then leaves the button on Start, even if another device did
                                ' open.
                                m_IsEngineRunning = False
                                Me.m_lblConnectedGSM.Text = "Disconnected."
                            End If
                        End SyncLock
                    Loop While .MoveNext
                Else
                    m_IsEngineRunning = False
                    Me.m_lblConnectedGSM.Text = "Disconnected."
                    ' The prompts appear only when the user pressed the toolbar button, not at
                    ' startup. If devices exist but none is active, the user is sent to the
                    ' settings page. If none exist, the user is offered the chance to create one.
                    If IsFromToolBarButton Then
                        If .getTotalRecordsFound <= 0 Then
                            If .SelectAll("") And .MoveFirst Then
                                MessageBox.Show("You need to select one GSM Device in GSM Device Setting page.", _
                                    "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Call mnuCOMPort_Click(Nothing, Nothing)
                            Else
                                If MessageBox.Show("There is no GSM Device in the Device Setting page. Do you want to create a GSM Device now?", _
                                    "SMS Express", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                    Call mnuCOMPort_Click(Nothing, Nothing)
                                End If
                            End If
                        End If
                    End If
                End If
                .Dispose()
            End With
            releaseGSMDevice()
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Public Function getDBFileName() As String
        Dim str As String

        ' get db file name
        Try
            str = System.Configuration.ConfigurationSettings.AppSettings("DB")
            ' A setting without a backslash is taken as relative to the startup folder. For
            ' example, "sms.mdb" becomes StartupPath\sms.mdb. If an exception is thrown, the
            ' function returns Nothing.
            If InStr(str, "\", CompareMethod.Text) <= 0 Then
                str = Application.StartupPath & "\" & str
            End If
            getDBFileName = str
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Function

    Public Sub InitDbConnectionString()
        Dim dbFileName As String

        Try
            dbFileName = getDBFileName()

            ' Opens the Access file through the Jet OLE DB provider. Share Deny None lets other
            ' processes open the file at the same time.
            dbConn.ConnectionString = _
                "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                "Password="""";User ID=Admin;Data Source=" & dbFileName & _
                ";Mode=Share Deny None;Extended Properties=" & Chr(34) & Chr(34) & ";Jet OLEDB:System database=" & Chr(34) & _
                Chr(34) & ";Jet OLEDB:Registry Path=" & Chr(34) & Chr(34) & ";Jet OLEDB:Database Password=""YOUR_DB_PASSWORD"";Jet OLEDB:Engine Type=5" & _
                ";Jet OLEDB:Database Locking Mode=1;Jet OLEDB:Global Partial Bulk Ops=2;Jet OLEDB:Global Bulk Transactions=1" & _
                ";Jet OLEDB:New Database Password=" & Chr(34) & Chr(34) & ";Jet OLEDB:Create System Database=False;Jet OLEDB:Encrypt Database=False" & _
                ";Jet OLEDB:Don't Copy Locale on Compact=False;Jet OLEDB:Compact Without Replica Repair=False;Jet OLEDB:SFP=False"
        Catch ex As Exception
            ' Only a message is shown; the connection string keeps whatever value it had before.
            MessageBox.Show("Unable to connect to database.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub InitGlobSetting()
        Dim app_path As String
        Dim abbre As tableAbbreviation
        Dim reg_key As Microsoft.Win32.RegistryKey

        Try
            ' The startup path is written under the current user's registry key on every call.
            reg_key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\SMS Express")
            reg_key.SetValue("StartupPath", Application.StartupPath)
            reg_key.Close()
            reg_key = Nothing

            ' Each setting falls back to its default when absent. For example, the check interval
            ' defaults to 60, and the countdown starts at the full interval. CBool turns "1" into
            ' True and "0" into False.
            m_CheckSMSInterval = CLng(globGetSetting("Field_Interval", "60"))
            m_SecondsToNextCheck = m_CheckSMSInterval
            m_ResendAttempt = CInt(globGetSetting("Field_Resend_Attempt", "3"))
            m_Del_After_Read = CBool(globGetSetting("Field_Del_After_Read", "1"))
            m_AutoRecvSMS = CBool(globGetSetting("Field_Auto_Recv_SMS", "1"))
            m_IncomingSMSNotification = CBool(globGetSetting("Incoming_SMS_Notify", "1"))
            m_Output_SMS = CBool(globGetSetting("Field_Output_Incoming_SMS", "0"))
            m_Get_Outbox_SMS = CBool(globGetSetting("Field_Enable_Outbox", "0"))
            m_EnableAbbreviation = CBool(globGetSetting("Field_Abbreviation", "1"))

            ' The map is cleared and refilled from the table, so abbreviations edited since the
            ' last call take effect. Keys are lower-cased originals.
            m_Abbreviation.Clear()
            abbre = New tableAbbreviation(dbConn)
            With abbre
                If .SelectAll("") And .MoveFirst Then
                    Do
                        m_Abbreviation.Add(LCase(.Original), .Abbreviated)
                    Loop While .MoveNext
                End If
                .Dispose()
            End With
            abbre = Nothing

            FailSMSMet = globGetSetting("Field_Failed_SMS_MET", "5")
            RestartPC = globGetSetting("Field_ReStartPc", "0")
            FailReceiver = globGetSetting("Field_Failed_Receiver", "")
            ShiftToSent = CBool(globGetSetting("Shift_To_Sent_Folder", "1"))

            ' When outbox pickup is enabled, the folder is created if needed and the watcher is
            ' pointed at it. Otherwise the watcher is switched off.
            If m_Get_Outbox_SMS Then
                app_path = globGetSetting("Field_Outbox_Path", _
                    Application.StartupPath & "\Outbox")
                If Dir(app_path) = "" Then System.IO.Directory.CreateDirectory(app_path)
                With fsw
                    ' Backslashes become the platform's separator, so the configured path also
                    ' works where "/" is the separator.
                    .Path = Replace(app_path, "\", IO.Path.DirectorySeparatorChar)
                    .EnableRaisingEvents = True
                End With
            Else
                fsw.EnableRaisingEvents = False
            End If

        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Public Sub setStatus(ByVal lstItem As System.Windows.Forms.ListViewItem, ByVal status As tableGSMOutbox.enum_status)
        Dim m_sms As tableGSMOutbox

        Try
            m_sms = New tableGSMOutbox(dbConn)

            With m_sms
                ' The row is found by the id stored in the list item's Tag. The pending statuses
                ' also move the row back to the Outbox folder.
                If .searchById(lstItem.Tag, "=") And .MoveFirst Then
                    Select Case status
                        Case tableGSMOutbox.enum_status.Pending_Unread, _
                            tableGSMOutbox.enum_status.Pending_Read
                            .folder = tableGSMOutbox.enum_Folder.Outbox
                    End Select

                    .Status_id = status
                    ' The icon and font are refreshed only when the update succeeds.
                    If .Update Then showFontIcon(lstItem, m_sms.folder, status)
                End If
                .Dispose()
            End With
            m_sms = Nothing

        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Public Sub StartSendSMS()
        ' Each call creates a new thread. The field keeps only the latest one, which is the thread
        ' Closing aborts.
        m_GSMEngineSendSMSThread = New System.Threading.Thread(AddressOf sendSMS)
        m_GSMEngineSendSMSThread.Start()
    End Sub

    Public Sub StartReceiveSMS()
        m_GSMEngineReceiveSMSThread = New System.Threading.Thread(AddressOf receiveSMS)
        m_GSMEngineReceiveSMSThread.Start()
    End Sub

    Public Sub InitPublicVariables()
        Try
            refreshPhoneBookDT(dbConn)
            ' The help file is expected in the startup folder.
            Help_Url_File = Application.StartupPath & "\" & "SMS Express 2004.chm"
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Public Sub InitControls()
        Dim folderNode, subfolderNode As TreeNode
        Dim folder As tablesmsFolder

        Try
            Me.Text = "SMS Express 2005 v2.4 (Enterprise - Demo)"
            ' The window title is also used as the tray icon's tooltip.
            Me.ntfIcon.Text = Me.Text
            Me.Status.Width = Me.Width - 300
            Me.Status2.Width = 310
            Me.pnlInbox.Dock = DockStyle.Fill
            Me.pnlOutbox.Dock = DockStyle.Fill
            Me.pnlInbox.Visible = True

            folderNode = New TreeNode("SMS Express")
            folder = New tablesmsFolder(dbConn)
            With folder
                ' Folders load in Id order. Each node's Tag holds the folder Id, and the folder
                ' named "deleted items" (in any case, after trimming) becomes the recycle node
                ' with icon 23.
                If .SelectAll("ORDER BY Id") And .MoveFirst Then
                    Do
                        subfolderNode = New TreeNode(.FolderName)
                        subfolderNode.Tag = .Id
                        If LCase(Trim(.FolderName)) = "deleted items" Then
                            subfolderNode.ImageIndex = 23
                            m_RecycleNode = subfolderNode
                            m_RecycleNode.SelectedImageIndex = m_RecycleNode.ImageIndex
                        End If
                        folderNode.Nodes.Add(subfolderNode)
                    Loop While .MoveNext
                End If
                .Dispose()
            End With
            folder = Nothing

            tvFolder.Nodes.Add(folderNode)
            tvFolder.ExpandAll()
            ' Selects the first folder. With an empty folder table this throws, and the exception
            ' is only logged.
            tvFolder.SelectedNode = folderNode.Nodes.Item(0)

        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Public Sub InitPrivateVariables()
        Try
            ' A missing resource makes GetResource return Nothing, so the Icon constructor throws
            ' and the exception is logged.
            m_MainIcon = New System.Drawing.Icon(GetResource("Main.ico"))
            m_IncomingSMSIcon = New System.Drawing.Icon(GetResource("IncomingSMS.ico"))
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Public Sub startServerListen()
        m_ListenerThread = New System.Threading.Thread(AddressOf Me.doListen)
        m_ListenerThread.Start()
    End Sub

    Public Function GetResource(ByVal filename As String) As IO.Stream
        Dim Assembly As System.Reflection.Assembly
        Dim s As String

        Assembly = Me.GetType().Assembly
        ' Manifest names carry the assembly name with spaces turned into underscores. For example,
        ' an assembly named "My App" is searched for "My_App.Main.ico". Names are compared
        ' case-insensitively, and Nothing is returned when none match.
        filename = Replace(Assembly.GetName().Name, " ", "_") & "." & filename
        For Each s In Assembly.GetManifestResourceNames()
            If LCase(s) = LCase(filename) Then
                Return Assembly.GetManifestResourceStream(s)
            End If
        Next
    End Function

    Private Sub frmSMSExpress_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' The background threads are only started here. The thread objects are created before
            ' Load runs.
            m_TimerThread.Start()
            m_RulesScheduler.Start()
            m_OutboxThread.Start()

            trd_onlineLicence = New System.Threading.Thread(AddressOf OnlineLicenceCheck)
            trd_onlineLicence.Start()

            If Not m_IsEngineRunning Then
                tbStartStopSMSEngine.ImageIndex = 31
                tbStartStopSMSEngine.Text = "Start Engine"
            End If

        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub frmSMSExpress_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            ' The lists each take half the form's height. Minimizing hides the form, leaving only
            ' the tray icon.
            If Me.WindowState = FormWindowState.Maximized Or Me.WindowState = FormWindowState.Normal Then
                Me.lstInbox.Height = Me.Height / 2
                Me.lstOutbox.Height = Me.Height / 2
                Me.Status.Width = Me.Width - 300
            ElseIf Me.WindowState = FormWindowState.Minimized Then
                Me.Hide()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmSMSExpress_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' On Error Resume Next lets shutdown go on when a step fails, for example aborting a
        ' thread field that was never set.
        On Error Resume Next

        ' Unless m_CanClosed is set, closing only minimizes the form, which the Resize handler
        ' then hides.
        If Not m_CanClosed Then
            e.Cancel = True
            Me.WindowState = FormWindowState.Minimized
            Exit Sub
        End If

        ' Mono's NotifyIcon is not in the components container; left to its finalizer it can hang the exit.
        ntfIcon.Dispose()
        ntfFail.Dispose()
        ClearAllGSMDevices()

        m_GSMEngineReceiveSMSThread.Abort()
        m_GSMEngineSendSMSThread.Abort()
        m_TimerThread.Abort()
        m_RulesScheduler.Abort()
        m_OutboxThread.Abort()

        ' Stopping the listener makes the blocked AcceptTcpClient throw, which ends the doListen
        ' loop.
        m_Listener.Stop()
        m_ListenerThread.Abort()

    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        If m.Msg = WM_QUERYENDSESSION Then
            ' PC is restarting or shutting down
            m_CanClosed = True
        End If
        MyBase.WndProc(m)

    End Sub

    Private Sub cmnuTrayNormalSMS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuTrayNormalSMS.Click
        mnuNormalTextSMS_Click(sender, e)
    End Sub

    Private Sub cmnuTrayChineseSMS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuTrayChineseSMS.Click
        mnuChineseTextSMS_Click(sender, e)
    End Sub

    Private Sub cmnuTrayBusinessCard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuTrayBusinessCard.Click
        mnuBusinessCard_Click(sender, e)
    End Sub

    Private Sub cmnuTray8BitsData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuTray8BitsData.Click
        mnu8BitsData_Click(sender, e)
    End Sub

    Private Sub mnuEditSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditSearch.Click
        Dim objItem As ListView
        Select Case m_CurrentFolder
            ' Folder ids 2 and 3 are searched in lstOutbox; every other folder is searched in
            ' lstInbox.
            Case 2, 3
                objItem = lstOutbox
            Case Else
                objItem = lstInbox
        End Select
        With New frmSMSSearch(objItem)
            .ShowDialog()
            .Dispose()
        End With
    End Sub

    Private Sub cmnuTrayPhonebook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuTrayPhonebook.Click
        mnuPhone_Click(sender, e)
    End Sub

    Private Sub cmnuTrayReminder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuTrayReminder.Click
        mnuScheduler_Click(sender, e)
    End Sub

    Private Sub cmnuTrayRules_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuTrayRules.Click
        mnuRules_Click(sender, e)
    End Sub

    Private Sub cmnuTrayConverter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuTrayConverter.Click
        mnuConvertor_Click(sender, e)
    End Sub

    Private Sub cmnuStartStopEngine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuStartStopEngine.Click
        If m_IsEngineRunning Then
            StopEngine()
        Else
            StartEngine()
        End If
    End Sub

    Private Sub mnuInitString_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInitString.Click
        If m_IsEngineRunning Then
            MessageBox.Show("Please stop SMS engine before make any changes to device settings.", _
                "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        With New frmGSMSetting(Me, dbConn)
            .TabControl1.SelectedIndex = 2
            .ShowDialog(Me)
            .Dispose()
        End With
    End Sub

    Private Sub cmnuTvFolder_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuTvFolder.Popup
        Dim objNode As TreeNode
        Dim strNodeText As String

        System.Windows.Forms.Application.DoEvents()
        Me.cmnuTvNewFolder.Visible = False
        Me.cmnuTvRenameFolder.Visible = False
        Me.cmnuTvDeleteFolder.Visible = False
        objNode = Me.tvFolder.SelectedNode
        strNodeText = getActualNodeName(objNode.Text)
        ' Names are compared in lower case after getActualNodeName. The built-in folders and the
        ' root offer only New; any other folder also offers Rename and Delete.
        Select Case LCase(strNodeText)
            Case "inbox"
                Me.cmnuTvNewFolder.Visible = True
            Case "outbox"
                Me.cmnuTvNewFolder.Visible = True
            Case "sent items"
                Me.cmnuTvNewFolder.Visible = True
            Case "deleted items"
                Me.cmnuTvNewFolder.Visible = True
            Case LCase("SMS Express")
                Me.cmnuTvNewFolder.Visible = True
            Case Else
                Me.cmnuTvNewFolder.Visible = True
                Me.cmnuTvRenameFolder.Visible = True
                Me.cmnuTvDeleteFolder.Visible = True
        End Select
    End Sub

    Private Sub cmnuTvNewFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuTvNewFolder.Click
        Dim newFolderName As String
        If getInputString(newFolderName, "New Folder", "Folder name:", "") = Windows.Forms.DialogResult.OK Then
            Dim f As tablesmsFolder
            f = New tablesmsFolder(dbConn)
            With f
                ' An existing folder with the same name blocks creation. A new node goes under the
                ' root with the new Id as its Tag, matching the nodes InitControls builds.
                If .searchByFolderName(newFolderName, True) And .MoveFirst Then
                    MessageBox.Show("Folder name already exists. Please try other name.", _
                        "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    .FolderName = newFolderName
                    If Not .AddNew Then
                        MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        Dim objNode As TreeNode = New TreeNode(.FolderName)
                        objNode.Tag = .Id
                        Me.tvFolder.Nodes.Item(0).Nodes.Add(objNode)
                    End If
                End If
                .Dispose()
            End With
            f = Nothing
        End If
    End Sub

    Private Sub cmnuTvRenameFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuTvRenameFolder.Click
        If Me.tvFolder.SelectedNode Is Nothing Then Exit Sub
        Dim folderName As String
        Dim objNode As TreeNode = Me.tvFolder.SelectedNode, oldFolderName As String = getActualNodeName(objNode.Text)
        If getInputString(folderName, "Rename Folder", "Folder name:", oldFolderName) = DialogResult.OK Then
            Dim f As tablesmsFolder
            f = New tablesmsFolder(dbConn)
            With f
                ' The row is looked up by the node's current text. On success only the node text
                ' changes; its Tag Id stays the same.
                If .searchByFolderName(oldFolderName, True) And .MoveFirst Then
                    .FolderName = folderName
                    If Not .Update Then
                        MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        objNode.Text = folderName
                    End If
                Else
                    MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                .Dispose()
            End With
            f = Nothing
        End If
    End Sub
End Class
