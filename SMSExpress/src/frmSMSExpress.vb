' Declares the main SMS window's controls and the state that the window shares with its background
' threads, and ensures only one copy of the program runs at a time. The constructor claims a named
' system mutex before any controls are built, and if another process already owns that name it
' shows a message and ends the process. Field initializers create three Thread objects bound to
' TimerThread, OutboxThread and execScheduleService, and creating a Thread does not run it. Other
' fields hold activity flags, timing and failure counters, references to child forms, tray icons
' and a TCP listener with its own thread for remote control.
Option Strict Off
Option Explicit On 

Imports System.IO
Imports System.Runtime.InteropServices.Marshal
Imports System.Threading
Imports System.Net.Sockets

Partial Public Class frmSMSExpress
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Checks for a single instance first, so that a second launch never builds its controls; in
    ''' Visual Basic the field initializers, including the three thread constructions, still run
    ''' right after MyBase.New and before this check.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' The Mutex constructor sets this to True only when this call created the named mutex, and
        ' to False when the name already existed in another process.
        Dim createdNew As Boolean
        ' Passing True for initial ownership makes this process hold the mutex; keeping it in a
        ' form field rather than a local keeps it reachable for as long as the form exists.
        vMainMutex = New System.Threading.Mutex(True, "smsExpress2004", createdNew)
        ' A False value means another instance already owns the name, so End stops the whole
        ' process at once and InitializeComponent never runs.
        If Not createdNew Then
            MessageBox.Show("The application is running.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End
        End If

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Owned components are released only on an explicit Dispose call, since during
        ' finalization other managed objects may already be gone.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base form's cleanup runs in both cases, whatever the value of disposing.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents cmnuTvDeleteFolder As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileSep2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpSearch As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' The save and open file dialogs are kept as form members so that every menu command using
    ''' them shares one instance.
    ''' </summary>
    Friend WithEvents sfd As System.Windows.Forms.SaveFileDialog
    Friend WithEvents mnuHelpSep1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMain As System.Windows.Forms.MainMenu
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents tbNewSMS As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents pnlInbox As System.Windows.Forms.Panel
    Friend WithEvents lblInboxViewer As System.Windows.Forms.Label
    Friend WithEvents pnlOutbox As System.Windows.Forms.Panel
    ''' <summary>
    ''' Both list views use the project's myListView type instead of the standard ListView, so any
    ''' behaviour added there applies to the outbox and to the inbox.
    ''' </summary>
    Friend WithEvents lstOutbox As myListView
    Friend WithEvents mnuEdit As System.Windows.Forms.MenuItem
    Friend WithEvents ofd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents colTo As System.Windows.Forms.ColumnHeader
    Friend WithEvents tbSep2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbSep1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents colBriefMsgOutbox As System.Windows.Forms.ColumnHeader
    Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuDelete As System.Windows.Forms.MenuItem
    Friend WithEvents colSent As System.Windows.Forms.ColumnHeader
    Friend WithEvents colAccount As System.Windows.Forms.ColumnHeader
    Friend WithEvents tbAddBook As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuView As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNewSMS As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileSep1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuIndex As System.Windows.Forms.MenuItem
    Friend WithEvents mnuGSMDevices As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOptions As System.Windows.Forms.MenuItem
    Friend WithEvents tbDelete As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuServices As System.Windows.Forms.MenuItem
    Friend WithEvents tvFolder As System.Windows.Forms.TreeView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents mnuCOMPort As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' The form itself owns the OLE DB connection, so database work started from its handlers and
    ''' threads goes through this one object.
    ''' </summary>
    Friend WithEvents dbConn As System.Data.OleDb.OleDbConnection
    Friend WithEvents tbReceiveSMS As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbSep3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Status2 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents tbSendSMS As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuSetUnread As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSetRead As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuNewSMS As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuNormalTextSMS As System.Windows.Forms.MenuItem
    Friend WithEvents mnuChineseTextSMS As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBusinessCard As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNormalTextSMS1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuChineseTextSMS1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBusinessCard1 As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuInbox As System.Windows.Forms.ContextMenu
    Friend WithEvents tbSep4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuViewSep1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuScheduler As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRules As System.Windows.Forms.MenuItem
    Friend WithEvents tbScheduler As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbRules As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbResetGSM As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuPhone As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuInboxSep1 As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuResend As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuReply As System.Windows.Forms.MenuItem
    Friend WithEvents colFrom As System.Windows.Forms.ColumnHeader
    Friend WithEvents colBriefMsg As System.Windows.Forms.ColumnHeader
    Friend WithEvents colRecvDateTime As System.Windows.Forms.ColumnHeader
    Friend WithEvents colReceiver As System.Windows.Forms.ColumnHeader
    Friend WithEvents lstInbox As myListView
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents cmnuPrint As System.Windows.Forms.ContextMenu
    Friend WithEvents cmnuDailyReport As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuMonthlyReport As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPrint As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileDailyReport As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileMonthlyReport As System.Windows.Forms.MenuItem
    Friend WithEvents mnu8BitsData As System.Windows.Forms.MenuItem
    Friend WithEvents cmnu8BitsData As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Two separate tray icons exist, one for normal status and one, ntfFail, that can be shown on
    ''' its own when sending fails.
    ''' </summary>
    Friend WithEvents ntfIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents tbStartStopSMSEngine As System.Windows.Forms.ToolBarButton
    Friend WithEvents cmnuTrayIcon As System.Windows.Forms.ContextMenu
    Friend WithEvents cmnuShutdown As System.Windows.Forms.MenuItem
    Friend WithEvents ntfFail As System.Windows.Forms.NotifyIcon
    Friend WithEvents cmnuRestore As System.Windows.Forms.MenuItem
    Friend WithEvents lblOutboxStatus As System.Windows.Forms.Label
    Friend WithEvents mnuFileImport As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileExport As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileSep3 As System.Windows.Forms.MenuItem
    Friend WithEvents tbConvertor As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuConvertor As System.Windows.Forms.MenuItem
    Friend WithEvents mnuUserCreditReport As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuUserCreditReport As System.Windows.Forms.MenuItem
    Friend WithEvents mnuImportXML As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExportXML As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuInboxSep2 As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuExportXML As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuInboxRestore As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' A FileSystemWatcher raises events when files change in the folder it watches, and because it
    ''' is declared WithEvents those events can reach the form's handlers.
    ''' </summary>
    Friend WithEvents fsw As System.IO.FileSystemWatcher
    Friend WithEvents cmnuForward As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuInboxSep3 As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuInboxAssignSender As System.Windows.Forms.MenuItem
    Friend WithEvents m_lblConnectedGSM As System.Windows.Forms.Label
    Friend WithEvents cmnuTvFolder As System.Windows.Forms.ContextMenu
    Friend WithEvents cmnuTvNewFolder As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuTvRenameFolder As System.Windows.Forms.MenuItem
    Friend WithEvents tbPrint As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuHelpContents As System.Windows.Forms.MenuItem
    Friend WithEvents mnuInitString As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuStartStopEngine As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuTraySep1 As System.Windows.Forms.MenuItem
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents cmnuTraySep2 As System.Windows.Forms.MenuItem
    Friend WithEvents Status As System.Windows.Forms.StatusBarPanel
    Friend WithEvents cmnuTrayPhonebook As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuTrayReminder As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuTrayRules As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuTrayConverter As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEditSep As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEditSearch As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuTraySep3 As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuTrayNewSMS As System.Windows.Forms.MenuItem
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents cmnuTrayNormalSMS As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuTrayChineseSMS As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuTrayBusinessCard As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuTray8BitsData As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' The Ax prefix marks a Windows Forms wrapper around an ActiveX control, so this member hosts
    ''' a COM control inside the form.
    ''' </summary>
    Friend WithEvents MFB As AxMFB181.AxMFB181Control

#End Region

    ''' <summary>
    ''' Holds the single-instance mutex taken in the constructor; it is Public, so code outside the
    ''' form can reach it as well.
    ''' </summary>
    Public vMainMutex As System.Threading.Mutex

    'Constant for setting the column of listview
    Const COL_SENDER = 0
    ''' <summary>
    ''' Column indexes are zero-based, so the sender sits in the first list view column and the
    ''' message text in the second.
    ''' </summary>
    Const COL_SMS_MESSAGE = 1

    ''' <summary>
    ''' The Win32 message number &amp;H11 (17), sent to each top-level window when the user logs off
    ''' or Windows shuts down.
    ''' </summary>
    Const WM_QUERYENDSESSION As Integer = &H11

    Private m_AutoRecvSMS As Boolean
    ''' <summary>
    ''' A Long is used here as it is for m_SecondsToNextCheck, which keeps the interval and the
    ''' countdown towards the next check in the same type.
    ''' </summary>
    Private m_CheckSMSInterval As Long
    Private m_Del_After_Read As Boolean
    Private m_GSMEngineReceiveSMSThread As Threading.Thread
    Private m_GSMEngineSendSMSThread As Threading.Thread
    ''' <summary>
    ''' Each of these Thread objects is created once, together with the form, and a .NET Thread can
    ''' be started only once, so a restart would need a new Thread object.
    ''' </summary>
    Dim m_TimerThread As New System.Threading.Thread(AddressOf TimerThread)
    Dim m_OutboxThread As New System.Threading.Thread(AddressOf OutboxThread)
    Dim m_RulesScheduler As New System.Threading.Thread(AddressOf execScheduleService)

    ''' <summary>
    ''' Both counters start at zero, as every Integer field does.
    ''' </summary>
    Dim m_ResendAttempt As Integer
    ''' <summary>
    ''' The folder id is a Long, so any value compared with it or assigned to it should use the same
    ''' type.
    ''' </summary>
    Dim m_CurrentFolder As Long = 1 ' initialize to Inbox
    Dim m_SilentMode As Boolean = False
    Dim m_SecondsToNextCheck As Long
    Dim m_RecycleNode As TreeNode
    Dim m_FailCount As Integer

    Dim m_IncomingSMSNotification As Boolean

    'We will need to see the engine status
    Dim m_IsEngineRunning As Boolean = True
    ''' <summary>
    ''' Every activity flag starts False, meaning no send, receive, incoming message or child window
    ''' is in progress at start-up, while m_IsEngineRunning alone starts True.
    ''' </summary>
    Dim m_IsSendingSMS As Boolean = False
    Dim m_IsReceivingSMS As Boolean = False
    Dim m_IsIncomingSMS As Boolean = False
    Dim m_IsPhoneBookOpening As Boolean = False
    Dim m_IsSchedulerOpening As Boolean = False
    Dim m_IsRuleOpening As Boolean = False
    ''' <summary>
    ''' Starts False, so the form begins in the state in which closing has not yet been allowed.
    ''' </summary>
    Dim m_CanClosed As Boolean = False

    'Declare for SMS Express Performance monitor
    Dim m_Output_SMS As Boolean = False
    ''' <summary>
    ''' These performance flags all start False.
    ''' </summary>
    Dim m_Get_Outbox_SMS As Boolean = False
    Dim m_ShowNtfFailedIcon As Boolean = False

    Dim m_EnableAbbreviation As Boolean = False

    ''' <summary>
    ''' Declared without an instance, so it stays Nothing until a Thread is assigned to it.
    ''' </summary>
    Dim trd_onlineLicence As Thread

    ''' <summary>
    ''' An Integer field that starts at zero.
    ''' </summary>
    Dim m_SMSAck As Integer

    'New Phone Frm
    Public m_PhoneFrm As frmPhoneBookMain = Nothing
    Public m_RuleFrm As frmRulesMain = Nothing
    Public m_SchedulerFrm As frmScheduler = Nothing

    ''' <summary>
    ''' Two icons are kept so the window or tray can switch between the normal image and the one for
    ''' incoming messages.
    ''' </summary>
    Private m_MainIcon As System.Drawing.Icon
    Private m_IncomingSMSIcon As System.Drawing.Icon

    'Remote control
    Private m_Listener As TcpListener
    ''' <summary>
    ''' The client counter is a Long, which starts at zero.
    ''' </summary>
    Private m_ClientCount As Long
    ''' <summary>
    ''' A separate thread field for the listener, so that waiting for remote connections can run
    ''' apart from the window's own thread.
    ''' </summary>
    Private m_ListenerThread As Thread

End Class
