Partial Public Class frmSMSExpress
	Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim colTypes As System.Collections.Hashtable = New System.Collections.Hashtable
        colTypes(0) = clsColumnSorter.enum_ColType.TYPE_STRING
        colTypes(1) = clsColumnSorter.enum_ColType.TYPE_STRING
        colTypes(2) = clsColumnSorter.enum_ColType.TYPE_DATETIME
        colTypes(3) = clsColumnSorter.enum_ColType.TYPE_STRING
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSMSExpress))
        Me.ToolBar1 = New System.Windows.Forms.ToolBar
        Me.tbNewSMS = New System.Windows.Forms.ToolBarButton
        Me.cmnuNewSMS = New System.Windows.Forms.ContextMenu
        Me.mnuNormalTextSMS = New System.Windows.Forms.MenuItem
        Me.mnuChineseTextSMS = New System.Windows.Forms.MenuItem
        Me.mnuBusinessCard = New System.Windows.Forms.MenuItem
        Me.cmnu8BitsData = New System.Windows.Forms.MenuItem
        Me.tbSep1 = New System.Windows.Forms.ToolBarButton
        Me.tbPrint = New System.Windows.Forms.ToolBarButton
        Me.cmnuPrint = New System.Windows.Forms.ContextMenu
        Me.cmnuDailyReport = New System.Windows.Forms.MenuItem
        Me.cmnuMonthlyReport = New System.Windows.Forms.MenuItem
        Me.cmnuUserCreditReport = New System.Windows.Forms.MenuItem
        Me.tbDelete = New System.Windows.Forms.ToolBarButton
        Me.tbSep2 = New System.Windows.Forms.ToolBarButton
        Me.tbReceiveSMS = New System.Windows.Forms.ToolBarButton
        Me.tbSendSMS = New System.Windows.Forms.ToolBarButton
        Me.tbSep3 = New System.Windows.Forms.ToolBarButton
        Me.tbAddBook = New System.Windows.Forms.ToolBarButton
        Me.tbScheduler = New System.Windows.Forms.ToolBarButton
        Me.tbRules = New System.Windows.Forms.ToolBarButton
        Me.tbConvertor = New System.Windows.Forms.ToolBarButton
        Me.tbSep4 = New System.Windows.Forms.ToolBarButton
        Me.tbResetGSM = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton
        Me.tbStartStopSMSEngine = New System.Windows.Forms.ToolBarButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.mnuMain = New System.Windows.Forms.MainMenu
        Me.mnuFile = New System.Windows.Forms.MenuItem
        Me.mnuNewSMS = New System.Windows.Forms.MenuItem
        Me.mnuNormalTextSMS1 = New System.Windows.Forms.MenuItem
        Me.mnuChineseTextSMS1 = New System.Windows.Forms.MenuItem
        Me.mnuBusinessCard1 = New System.Windows.Forms.MenuItem
        Me.mnu8BitsData = New System.Windows.Forms.MenuItem
        Me.mnuFileSep2 = New System.Windows.Forms.MenuItem
        Me.mnuPrint = New System.Windows.Forms.MenuItem
        Me.mnuFileDailyReport = New System.Windows.Forms.MenuItem
        Me.mnuFileMonthlyReport = New System.Windows.Forms.MenuItem
        Me.mnuUserCreditReport = New System.Windows.Forms.MenuItem
        Me.mnuFileSep1 = New System.Windows.Forms.MenuItem
        Me.mnuFileImport = New System.Windows.Forms.MenuItem
        Me.mnuImportXML = New System.Windows.Forms.MenuItem
        Me.mnuFileExport = New System.Windows.Forms.MenuItem
        Me.mnuExportXML = New System.Windows.Forms.MenuItem
        Me.mnuFileSep3 = New System.Windows.Forms.MenuItem
        Me.mnuExit = New System.Windows.Forms.MenuItem
        Me.mnuEdit = New System.Windows.Forms.MenuItem
        Me.mnuEditSearch = New System.Windows.Forms.MenuItem
        Me.mnuEditSep = New System.Windows.Forms.MenuItem
        Me.mnuSetRead = New System.Windows.Forms.MenuItem
        Me.mnuSetUnread = New System.Windows.Forms.MenuItem
        Me.mnuView = New System.Windows.Forms.MenuItem
        Me.mnuRules = New System.Windows.Forms.MenuItem
        Me.mnuPhone = New System.Windows.Forms.MenuItem
        Me.mnuScheduler = New System.Windows.Forms.MenuItem
        Me.mnuConvertor = New System.Windows.Forms.MenuItem
        Me.mnuViewSep1 = New System.Windows.Forms.MenuItem
        Me.mnuGSMDevices = New System.Windows.Forms.MenuItem
        Me.mnuServices = New System.Windows.Forms.MenuItem
        Me.mnuCOMPort = New System.Windows.Forms.MenuItem
        Me.mnuInitString = New System.Windows.Forms.MenuItem
        Me.mnuOptions = New System.Windows.Forms.MenuItem
        Me.mnuHelp = New System.Windows.Forms.MenuItem
        Me.mnuIndex = New System.Windows.Forms.MenuItem
        Me.mnuHelpSearch = New System.Windows.Forms.MenuItem
        Me.mnuHelpContents = New System.Windows.Forms.MenuItem
        Me.mnuHelpSep1 = New System.Windows.Forms.MenuItem
        Me.mnuAbout = New System.Windows.Forms.MenuItem
        Me.tvFolder = New System.Windows.Forms.TreeView
        Me.cmnuTvFolder = New System.Windows.Forms.ContextMenu
        Me.cmnuTvNewFolder = New System.Windows.Forms.MenuItem
        Me.cmnuTvRenameFolder = New System.Windows.Forms.MenuItem
        Me.cmnuTvDeleteFolder = New System.Windows.Forms.MenuItem
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me.Status = New System.Windows.Forms.StatusBarPanel
        Me.Status2 = New System.Windows.Forms.StatusBarPanel
        Me.lblHeader = New System.Windows.Forms.Label
        Me.lblInboxViewer = New System.Windows.Forms.Label
        Me.lstInbox = New SMS_Express.myListView
        Me.lstInbox.mColType = colTypes
        Me.colFrom = New System.Windows.Forms.ColumnHeader
        Me.colBriefMsg = New System.Windows.Forms.ColumnHeader
        Me.colRecvDateTime = New System.Windows.Forms.ColumnHeader
        Me.colReceiver = New System.Windows.Forms.ColumnHeader
        Me.cmnuInbox = New System.Windows.Forms.ContextMenu
        Me.cmnuReply = New System.Windows.Forms.MenuItem
        Me.cmnuForward = New System.Windows.Forms.MenuItem
        Me.cmnuResend = New System.Windows.Forms.MenuItem
        Me.cmnuInboxRestore = New System.Windows.Forms.MenuItem
        Me.cmnuInboxSep3 = New System.Windows.Forms.MenuItem
        Me.cmnuInboxAssignSender = New System.Windows.Forms.MenuItem
        Me.cmnuInboxSep2 = New System.Windows.Forms.MenuItem
        Me.cmnuExportXML = New System.Windows.Forms.MenuItem
        Me.cmnuInboxSep1 = New System.Windows.Forms.MenuItem
        Me.cmnuDelete = New System.Windows.Forms.MenuItem
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.pnlOutbox = New System.Windows.Forms.Panel
        Me.lstOutbox = New SMS_Express.myListView
        Me.lstOutbox.mColType = colTypes
        Me.colTo = New System.Windows.Forms.ColumnHeader
        Me.colBriefMsgOutbox = New System.Windows.Forms.ColumnHeader
        Me.colSent = New System.Windows.Forms.ColumnHeader
        Me.colAccount = New System.Windows.Forms.ColumnHeader
        Me.dbConn = New System.Data.OleDb.OleDbConnection
        Me.pnlInbox = New System.Windows.Forms.Panel
        Me.MFB = New AxMFB181.AxMFB181Control
        Me.Splitter2 = New System.Windows.Forms.Splitter
        Me.ntfIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.cmnuTrayIcon = New System.Windows.Forms.ContextMenu
        Me.cmnuTrayNewSMS = New System.Windows.Forms.MenuItem
        Me.cmnuTrayNormalSMS = New System.Windows.Forms.MenuItem
        Me.cmnuTrayChineseSMS = New System.Windows.Forms.MenuItem
        Me.cmnuTrayBusinessCard = New System.Windows.Forms.MenuItem
        Me.cmnuTray8BitsData = New System.Windows.Forms.MenuItem
        Me.cmnuTraySep3 = New System.Windows.Forms.MenuItem
        Me.cmnuRestore = New System.Windows.Forms.MenuItem
        Me.cmnuStartStopEngine = New System.Windows.Forms.MenuItem
        Me.cmnuTraySep1 = New System.Windows.Forms.MenuItem
        Me.cmnuTrayPhonebook = New System.Windows.Forms.MenuItem
        Me.cmnuTrayReminder = New System.Windows.Forms.MenuItem
        Me.cmnuTrayRules = New System.Windows.Forms.MenuItem
        Me.cmnuTrayConverter = New System.Windows.Forms.MenuItem
        Me.cmnuTraySep2 = New System.Windows.Forms.MenuItem
        Me.cmnuShutdown = New System.Windows.Forms.MenuItem
        Me.ntfFail = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.m_lblConnectedGSM = New System.Windows.Forms.Label
        Me.lblOutboxStatus = New System.Windows.Forms.Label
        Me.sfd = New System.Windows.Forms.SaveFileDialog
        Me.ofd = New System.Windows.Forms.OpenFileDialog
        Me.fsw = New System.IO.FileSystemWatcher
        CType(Me.Status, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Status2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlOutbox.SuspendLayout()
        Me.pnlInbox.SuspendLayout()
        CType(Me.MFB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.fsw, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolBar1
        '
        Me.ToolBar1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbNewSMS, Me.tbSep1, Me.tbPrint, Me.tbDelete, Me.tbSep2, Me.tbReceiveSMS, Me.tbSendSMS, Me.tbSep3, Me.tbAddBook, Me.tbScheduler, Me.tbRules, Me.tbConvertor, Me.tbSep4, Me.tbResetGSM, Me.ToolBarButton1, Me.tbStartStopSMSEngine})
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.ImageList = Me.ImageList1
        Me.ToolBar1.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(762, 43)
        Me.ToolBar1.TabIndex = 0
        '
        'tbNewSMS
        '
        Me.tbNewSMS.DropDownMenu = Me.cmnuNewSMS
        Me.tbNewSMS.ImageIndex = 13
        Me.tbNewSMS.Style = System.Windows.Forms.ToolBarButtonStyle.DropDownButton
        Me.tbNewSMS.Text = "New SMS"
        Me.tbNewSMS.ToolTipText = "New SMS"
        '
        'cmnuNewSMS
        '
        Me.cmnuNewSMS.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNormalTextSMS, Me.mnuChineseTextSMS, Me.mnuBusinessCard, Me.cmnu8BitsData})
        '
        'mnuNormalTextSMS
        '
        Me.mnuNormalTextSMS.Index = 0
        Me.mnuNormalTextSMS.OwnerDraw = True
        Me.mnuNormalTextSMS.Text = "Normal Text SMS"
        '
        'mnuChineseTextSMS
        '
        Me.mnuChineseTextSMS.Index = 1
        Me.mnuChineseTextSMS.OwnerDraw = True
        Me.mnuChineseTextSMS.Text = "Chinese Text SMS"
        '
        'mnuBusinessCard
        '
        Me.mnuBusinessCard.Index = 2
        Me.mnuBusinessCard.OwnerDraw = True
        Me.mnuBusinessCard.Text = "Business Card"
        '
        'cmnu8BitsData
        '
        Me.cmnu8BitsData.Index = 3
        Me.cmnu8BitsData.OwnerDraw = True
        Me.cmnu8BitsData.Text = "8 Bits Data"
        '
        'tbSep1
        '
        Me.tbSep1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbPrint
        '
        Me.tbPrint.DropDownMenu = Me.cmnuPrint
        Me.tbPrint.ImageIndex = 26
        Me.tbPrint.Style = System.Windows.Forms.ToolBarButtonStyle.DropDownButton
        Me.tbPrint.Text = " Report "
        Me.tbPrint.ToolTipText = "Daily report / Monthly report"
        '
        'cmnuPrint
        '
        Me.cmnuPrint.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cmnuDailyReport, Me.cmnuMonthlyReport, Me.cmnuUserCreditReport})
        '
        'cmnuDailyReport
        '
        Me.cmnuDailyReport.Index = 0
        Me.cmnuDailyReport.OwnerDraw = True
        Me.cmnuDailyReport.Text = "Daily report"
        '
        'cmnuMonthlyReport
        '
        Me.cmnuMonthlyReport.Index = 1
        Me.cmnuMonthlyReport.OwnerDraw = True
        Me.cmnuMonthlyReport.Text = "Monthly report"
        '
        'cmnuUserCreditReport
        '
        Me.cmnuUserCreditReport.Index = 2
        Me.cmnuUserCreditReport.OwnerDraw = True
        Me.cmnuUserCreditReport.Text = "&User credit report"
        '
        'tbDelete
        '
        Me.tbDelete.Enabled = False
        Me.tbDelete.ImageIndex = 2
        Me.tbDelete.Text = "Delete"
        Me.tbDelete.ToolTipText = "Delete SMS"
        '
        'tbSep2
        '
        Me.tbSep2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbReceiveSMS
        '
        Me.tbReceiveSMS.ImageIndex = 4
        Me.tbReceiveSMS.Text = "  Recv  "
        Me.tbReceiveSMS.ToolTipText = "Receive incoming SMS"
        '
        'tbSendSMS
        '
        Me.tbSendSMS.ImageIndex = 3
        Me.tbSendSMS.Text = "  Send  "
        Me.tbSendSMS.ToolTipText = "Send SMS"
        '
        'tbSep3
        '
        Me.tbSep3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbAddBook
        '
        Me.tbAddBook.ImageIndex = 14
        Me.tbAddBook.Text = "Phone"
        Me.tbAddBook.ToolTipText = "Phone book"
        '
        'tbScheduler
        '
        Me.tbScheduler.ImageIndex = 21
        Me.tbScheduler.Text = "Reminder"
        Me.tbScheduler.ToolTipText = "Reminder"
        '
        'tbRules
        '
        Me.tbRules.ImageIndex = 29
        Me.tbRules.Text = "  Rules  "
        Me.tbRules.ToolTipText = "Rules"
        '
        'tbConvertor
        '
        Me.tbConvertor.ImageIndex = 35
        Me.tbConvertor.Text = "Convertor"
        Me.tbConvertor.ToolTipText = "Hexcode Convertor"
        '
        'tbSep4
        '
        Me.tbSep4.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbResetGSM
        '
        Me.tbResetGSM.ImageIndex = 5
        Me.tbResetGSM.Text = "Devices"
        Me.tbResetGSM.ToolTipText = "Change Devices"
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.Text = "test"
        Me.ToolBarButton1.Visible = False
        '
        'tbStartStopSMSEngine
        '
        Me.tbStartStopSMSEngine.ImageIndex = 32
        Me.tbStartStopSMSEngine.Text = "Stop Engine"
        Me.tbStartStopSMSEngine.ToolTipText = "Start / Stop SMS Engine"
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'mnuMain
        '
        Me.mnuMain.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuEdit, Me.mnuView, Me.mnuHelp})
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNewSMS, Me.mnuFileSep2, Me.mnuPrint, Me.mnuFileSep1, Me.mnuFileImport, Me.mnuFileExport, Me.mnuFileSep3, Me.mnuExit})
        Me.mnuFile.OwnerDraw = True
        Me.mnuFile.Text = "&File"
        '
        'mnuNewSMS
        '
        Me.mnuNewSMS.Index = 0
        Me.mnuNewSMS.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNormalTextSMS1, Me.mnuChineseTextSMS1, Me.mnuBusinessCard1, Me.mnu8BitsData})
        Me.mnuNewSMS.OwnerDraw = True
        Me.mnuNewSMS.Text = "&New SMS"
        '
        'mnuNormalTextSMS1
        '
        Me.mnuNormalTextSMS1.Index = 0
        Me.mnuNormalTextSMS1.OwnerDraw = True
        Me.mnuNormalTextSMS1.Text = "Normal Text SMS"
        '
        'mnuChineseTextSMS1
        '
        Me.mnuChineseTextSMS1.Index = 1
        Me.mnuChineseTextSMS1.OwnerDraw = True
        Me.mnuChineseTextSMS1.Text = "Chinese Text SMS"
        '
        'mnuBusinessCard1
        '
        Me.mnuBusinessCard1.Index = 2
        Me.mnuBusinessCard1.OwnerDraw = True
        Me.mnuBusinessCard1.Text = "Business Card"
        '
        'mnu8BitsData
        '
        Me.mnu8BitsData.Index = 3
        Me.mnu8BitsData.OwnerDraw = True
        Me.mnu8BitsData.Text = "8 Bits Data"
        '
        'mnuFileSep2
        '
        Me.mnuFileSep2.Index = 1
        Me.mnuFileSep2.OwnerDraw = True
        Me.mnuFileSep2.Text = "-"
        '
        'mnuPrint
        '
        Me.mnuPrint.Index = 2
        Me.mnuPrint.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFileDailyReport, Me.mnuFileMonthlyReport, Me.mnuUserCreditReport})
        Me.mnuPrint.OwnerDraw = True
        Me.mnuPrint.Text = "&Report"
        '
        'mnuFileDailyReport
        '
        Me.mnuFileDailyReport.Index = 0
        Me.mnuFileDailyReport.OwnerDraw = True
        Me.mnuFileDailyReport.Text = "&Daily report"
        '
        'mnuFileMonthlyReport
        '
        Me.mnuFileMonthlyReport.Index = 1
        Me.mnuFileMonthlyReport.OwnerDraw = True
        Me.mnuFileMonthlyReport.Text = "&Monthly report"
        '
        'mnuUserCreditReport
        '
        Me.mnuUserCreditReport.Index = 2
        Me.mnuUserCreditReport.OwnerDraw = True
        Me.mnuUserCreditReport.Text = "&User credit report"
        '
        'mnuFileSep1
        '
        Me.mnuFileSep1.Index = 3
        Me.mnuFileSep1.OwnerDraw = True
        Me.mnuFileSep1.Text = "-"
        '
        'mnuFileImport
        '
        Me.mnuFileImport.Index = 4
        Me.mnuFileImport.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuImportXML})
        Me.mnuFileImport.OwnerDraw = True
        Me.mnuFileImport.Text = "&Import"
        '
        'mnuImportXML
        '
        Me.mnuImportXML.Index = 0
        Me.mnuImportXML.OwnerDraw = True
        Me.mnuImportXML.Text = "XML file ..."
        '
        'mnuFileExport
        '
        Me.mnuFileExport.Index = 5
        Me.mnuFileExport.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuExportXML})
        Me.mnuFileExport.OwnerDraw = True
        Me.mnuFileExport.Text = "&Export"
        '
        'mnuExportXML
        '
        Me.mnuExportXML.Index = 0
        Me.mnuExportXML.OwnerDraw = True
        Me.mnuExportXML.Text = "XML file ..."
        '
        'mnuFileSep3
        '
        Me.mnuFileSep3.Index = 6
        Me.mnuFileSep3.OwnerDraw = True
        Me.mnuFileSep3.Text = "-"
        '
        'mnuExit
        '
        Me.mnuExit.Index = 7
        Me.mnuExit.OwnerDraw = True
        Me.mnuExit.Shortcut = System.Windows.Forms.Shortcut.F10
        Me.mnuExit.Text = "&Exit"
        '
        'mnuEdit
        '
        Me.mnuEdit.Index = 1
        Me.mnuEdit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuEditSearch, Me.mnuEditSep, Me.mnuSetRead, Me.mnuSetUnread})
        Me.mnuEdit.OwnerDraw = True
        Me.mnuEdit.Text = "&Edit"
        '
        'mnuEditSearch
        '
        Me.mnuEditSearch.Index = 0
        Me.mnuEditSearch.OwnerDraw = True
        Me.mnuEditSearch.Shortcut = System.Windows.Forms.Shortcut.CtrlF
        Me.mnuEditSearch.Text = "SMS &Search"
        '
        'mnuEditSep
        '
        Me.mnuEditSep.Index = 1
        Me.mnuEditSep.OwnerDraw = True
        Me.mnuEditSep.Text = "-"
        '
        'mnuSetRead
        '
        Me.mnuSetRead.Enabled = False
        Me.mnuSetRead.Index = 2
        Me.mnuSetRead.OwnerDraw = True
        Me.mnuSetRead.Shortcut = System.Windows.Forms.Shortcut.CtrlQ
        Me.mnuSetRead.Text = "Set Read"
        '
        'mnuSetUnread
        '
        Me.mnuSetUnread.Enabled = False
        Me.mnuSetUnread.Index = 3
        Me.mnuSetUnread.OwnerDraw = True
        Me.mnuSetUnread.Text = "Set &Unread"
        '
        'mnuView
        '
        Me.mnuView.Index = 2
        Me.mnuView.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuRules, Me.mnuPhone, Me.mnuScheduler, Me.mnuConvertor, Me.mnuViewSep1, Me.mnuGSMDevices, Me.mnuOptions})
        Me.mnuView.OwnerDraw = True
        Me.mnuView.Text = "&View"
        '
        'mnuRules
        '
        Me.mnuRules.Index = 0
        Me.mnuRules.OwnerDraw = True
        Me.mnuRules.Text = "&Rules"
        '
        'mnuPhone
        '
        Me.mnuPhone.Index = 1
        Me.mnuPhone.OwnerDraw = True
        Me.mnuPhone.Text = "&Phone Book"
        '
        'mnuScheduler
        '
        Me.mnuScheduler.Index = 2
        Me.mnuScheduler.OwnerDraw = True
        Me.mnuScheduler.Text = "Re&minder"
        '
        'mnuConvertor
        '
        Me.mnuConvertor.Index = 3
        Me.mnuConvertor.OwnerDraw = True
        Me.mnuConvertor.Text = "&Convertor"
        '
        'mnuViewSep1
        '
        Me.mnuViewSep1.Index = 4
        Me.mnuViewSep1.OwnerDraw = True
        Me.mnuViewSep1.Text = "-"
        '
        'mnuGSMDevices
        '
        Me.mnuGSMDevices.Index = 5
        Me.mnuGSMDevices.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuServices, Me.mnuCOMPort, Me.mnuInitString})
        Me.mnuGSMDevices.OwnerDraw = True
        Me.mnuGSMDevices.Text = "&GSM Devices  "
        '
        'mnuServices
        '
        Me.mnuServices.Index = 0
        Me.mnuServices.OwnerDraw = True
        Me.mnuServices.Text = "&Services"
        '
        'mnuCOMPort
        '
        Me.mnuCOMPort.Index = 1
        Me.mnuCOMPort.OwnerDraw = True
        Me.mnuCOMPort.Text = "COM Ports"
        '
        'mnuInitString
        '
        Me.mnuInitString.Index = 2
        Me.mnuInitString.OwnerDraw = True
        Me.mnuInitString.Text = "Device Init String"
        '
        'mnuOptions
        '
        Me.mnuOptions.Index = 6
        Me.mnuOptions.OwnerDraw = True
        Me.mnuOptions.Text = "&Options"
        '
        'mnuHelp
        '
        Me.mnuHelp.Index = 3
        Me.mnuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuIndex, Me.mnuHelpSearch, Me.mnuHelpContents, Me.mnuHelpSep1, Me.mnuAbout})
        Me.mnuHelp.OwnerDraw = True
        Me.mnuHelp.Text = "&Help"
        '
        'mnuIndex
        '
        Me.mnuIndex.Index = 0
        Me.mnuIndex.OwnerDraw = True
        Me.mnuIndex.Text = "&Index"
        '
        'mnuHelpSearch
        '
        Me.mnuHelpSearch.Index = 1
        Me.mnuHelpSearch.OwnerDraw = True
        Me.mnuHelpSearch.Text = "&Search"
        '
        'mnuHelpContents
        '
        Me.mnuHelpContents.Index = 2
        Me.mnuHelpContents.OwnerDraw = True
        Me.mnuHelpContents.Text = "&Contents"
        '
        'mnuHelpSep1
        '
        Me.mnuHelpSep1.Index = 3
        Me.mnuHelpSep1.OwnerDraw = True
        Me.mnuHelpSep1.Text = "-"
        '
        'mnuAbout
        '
        Me.mnuAbout.Index = 4
        Me.mnuAbout.OwnerDraw = True
        Me.mnuAbout.Shortcut = System.Windows.Forms.Shortcut.F12
        Me.mnuAbout.Text = "&About"
        '
        'tvFolder
        '
        Me.tvFolder.AllowDrop = True
        Me.tvFolder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tvFolder.ContextMenu = Me.cmnuTvFolder
        Me.tvFolder.Dock = System.Windows.Forms.DockStyle.Left
        Me.tvFolder.HotTracking = True
        Me.tvFolder.ImageIndex = 9
        Me.tvFolder.ImageList = Me.ImageList1
        Me.tvFolder.Location = New System.Drawing.Point(0, 65)
        Me.tvFolder.Name = "tvFolder"
        Me.tvFolder.SelectedImageIndex = 8
        Me.tvFolder.Size = New System.Drawing.Size(186, 310)
        Me.tvFolder.TabIndex = 1
        '
        'cmnuTvFolder
        '
        Me.cmnuTvFolder.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cmnuTvNewFolder, Me.cmnuTvRenameFolder, Me.cmnuTvDeleteFolder})
        '
        'cmnuTvNewFolder
        '
        Me.cmnuTvNewFolder.Index = 0
        Me.cmnuTvNewFolder.Text = "New Folder"
        '
        'cmnuTvRenameFolder
        '
        Me.cmnuTvRenameFolder.Index = 1
        Me.cmnuTvRenameFolder.Text = "Rename Folder"
        '
        'cmnuTvDeleteFolder
        '
        Me.cmnuTvDeleteFolder.Index = 2
        Me.cmnuTvDeleteFolder.Text = "Delete Folder"
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 375)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.Status, Me.Status2})
        Me.StatusBar1.ShowPanels = True
        Me.StatusBar1.Size = New System.Drawing.Size(762, 22)
        Me.StatusBar1.TabIndex = 2
        '
        'Status
        '
        Me.Status.Width = 500
        '
        'lblHeader
        '
        Me.lblHeader.BackColor = System.Drawing.SystemColors.Control
        Me.lblHeader.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHeader.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.Location = New System.Drawing.Point(0, 0)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(488, 22)
        Me.lblHeader.TabIndex = 3
        Me.lblHeader.Text = "Inbox"
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblInboxViewer
        '
        Me.lblInboxViewer.BackColor = System.Drawing.SystemColors.Control
        Me.lblInboxViewer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblInboxViewer.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInboxViewer.Location = New System.Drawing.Point(0, 184)
        Me.lblInboxViewer.Name = "lblInboxViewer"
        Me.lblInboxViewer.Size = New System.Drawing.Size(574, 126)
        Me.lblInboxViewer.TabIndex = 6
        '
        'lstInbox
        '
        Me.lstInbox.AllowDrop = True
        Me.lstInbox.AutoArrange = False
        Me.lstInbox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstInbox.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colFrom, Me.colBriefMsg, Me.colRecvDateTime, Me.colReceiver})
        Me.lstInbox.ContextMenu = Me.cmnuInbox
        Me.lstInbox.DataSource = Nothing
        Me.lstInbox.Dock = System.Windows.Forms.DockStyle.Top
        Me.lstInbox.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstInbox.FullRowSelect = True
        Me.lstInbox.HideSelection = False
        Me.lstInbox.ItemDragDropEffect = System.Windows.Forms.DragDropEffects.Move
        Me.lstInbox.Location = New System.Drawing.Point(0, 0)
        Me.lstInbox.Name = "lstInbox"
        Me.lstInbox.Size = New System.Drawing.Size(574, 182)
        Me.lstInbox.SmallImageList = Me.ImageList1
        Me.lstInbox.TabIndex = 0
        Me.lstInbox.View = System.Windows.Forms.View.Details
        '
        'colFrom
        '
        Me.colFrom.Text = "From"
        Me.colFrom.Width = 168
        '
        'colBriefMsg
        '
        Me.colBriefMsg.Text = "Brief message"
        Me.colBriefMsg.Width = 330
        '
        'colRecvDateTime
        '
        Me.colRecvDateTime.Text = "Received"
        Me.colRecvDateTime.Width = 130
        '
        'colReceiver
        '
        Me.colReceiver.Text = "Receiver"
        Me.colReceiver.Width = 168
        '
        'cmnuInbox
        '
        Me.cmnuInbox.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cmnuReply, Me.cmnuForward, Me.cmnuResend, Me.cmnuInboxRestore, Me.cmnuInboxSep3, Me.cmnuInboxAssignSender, Me.cmnuInboxSep2, Me.cmnuExportXML, Me.cmnuInboxSep1, Me.cmnuDelete})
        '
        'cmnuReply
        '
        Me.cmnuReply.Index = 0
        Me.cmnuReply.Text = "Re&ply"
        '
        'cmnuForward
        '
        Me.cmnuForward.Index = 1
        Me.cmnuForward.Text = "Forward"
        '
        'cmnuResend
        '
        Me.cmnuResend.Index = 2
        Me.cmnuResend.Text = "&Resend"
        '
        'cmnuInboxRestore
        '
        Me.cmnuInboxRestore.Index = 3
        Me.cmnuInboxRestore.Text = "Rest&ore"
        Me.cmnuInboxRestore.Visible = False
        '
        'cmnuInboxSep3
        '
        Me.cmnuInboxSep3.Index = 4
        Me.cmnuInboxSep3.Text = "-"
        '
        'cmnuInboxAssignSender
        '
        Me.cmnuInboxAssignSender.Index = 5
        Me.cmnuInboxAssignSender.Text = "Reassign sender"
        '
        'cmnuInboxSep2
        '
        Me.cmnuInboxSep2.Index = 6
        Me.cmnuInboxSep2.Text = "-"
        '
        'cmnuExportXML
        '
        Me.cmnuExportXML.Index = 7
        Me.cmnuExportXML.Text = "&Export ..."
        '
        'cmnuInboxSep1
        '
        Me.cmnuInboxSep1.Index = 8
        Me.cmnuInboxSep1.Text = "-"
        '
        'cmnuDelete
        '
        Me.cmnuDelete.Index = 9
        Me.cmnuDelete.Text = "&Delete"
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(186, 65)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(2, 310)
        Me.Splitter1.TabIndex = 5
        Me.Splitter1.TabStop = False
        '
        'pnlOutbox
        '
        Me.pnlOutbox.Controls.Add(Me.lstOutbox)
        Me.pnlOutbox.Location = New System.Drawing.Point(484, 238)
        Me.pnlOutbox.Name = "pnlOutbox"
        Me.pnlOutbox.Size = New System.Drawing.Size(146, 78)
        Me.pnlOutbox.TabIndex = 6
        Me.pnlOutbox.Visible = False
        '
        'lstOutbox
        '
        Me.lstOutbox.AllowDrop = True
        Me.lstOutbox.AutoArrange = False
        Me.lstOutbox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstOutbox.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colTo, Me.colBriefMsgOutbox, Me.colSent, Me.colAccount})
        Me.lstOutbox.ContextMenu = Me.cmnuInbox
        Me.lstOutbox.DataSource = Nothing
        Me.lstOutbox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstOutbox.FullRowSelect = True
        Me.lstOutbox.HideSelection = False
        Me.lstOutbox.ItemDragDropEffect = System.Windows.Forms.DragDropEffects.Move
        Me.lstOutbox.Location = New System.Drawing.Point(0, 0)
        Me.lstOutbox.Name = "lstOutbox"
        Me.lstOutbox.Size = New System.Drawing.Size(146, 78)
        Me.lstOutbox.SmallImageList = Me.ImageList1
        Me.lstOutbox.TabIndex = 6
        Me.lstOutbox.View = System.Windows.Forms.View.Details
        '
        'colTo
        '
        Me.colTo.Text = "To"
        Me.colTo.Width = 168
        '
        'colBriefMsgOutbox
        '
        Me.colBriefMsgOutbox.Text = "Brief message"
        Me.colBriefMsgOutbox.Width = 330
        '
        'colSent
        '
        Me.colSent.Text = "Sent"
        Me.colSent.Width = 130
        '
        'colAccount
        '
        Me.colAccount.Text = "Account"
        Me.colAccount.Width = 168
        '
        'dbConn
        '
        Me.dbConn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Password="""";User ID=Admin;Data Source=smsExpress" & _
            ".mdb;Mode=Share Deny None;Extended Properties="""";Jet OLEDB:System database="""";Je" & _
            "t OLEDB:Registry Path="""";Jet OLEDB:Database Password="""";Jet OLEDB:Engine Type=5" & _
            ";Jet OLEDB:Database Locking Mode=1;Jet OLEDB:Global Partial Bulk Ops=2;Jet OLEDB:" & _
            "Global Bulk Transactions=1;Jet OLEDB:New Database Password="""";Jet OLEDB:Create Sy" & _
            "stem Database=False;Jet OLEDB:Encrypt Database=False;Jet OLEDB:Don't Copy Locale o" & _
            "n Compact=False;Jet OLEDB:Compact Without Replica Repair=False;Jet OLEDB:SFP=False"
        '
        'pnlInbox
        '
        Me.pnlInbox.Controls.Add(Me.MFB)
        Me.pnlInbox.Controls.Add(Me.lblInboxViewer)
        Me.pnlInbox.Controls.Add(Me.Splitter2)
        Me.pnlInbox.Controls.Add(Me.lstInbox)
        Me.pnlInbox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlInbox.Location = New System.Drawing.Point(188, 65)
        Me.pnlInbox.Name = "pnlInbox"
        Me.pnlInbox.Size = New System.Drawing.Size(574, 310)
        Me.pnlInbox.TabIndex = 7
        '
        'MFB
        '
        Me.MFB.ContainingControl = Me
        Me.MFB.Enabled = True
        Me.MFB.Location = New System.Drawing.Point(494, 252)
        Me.MFB.Name = "MFB"
        Me.MFB.OcxState = CType(resources.GetObject("MFB.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MFB.Size = New System.Drawing.Size(32, 32)
        Me.MFB.TabIndex = 8
        Me.MFB.Visible = False
        '
        'Splitter2
        '
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter2.Location = New System.Drawing.Point(0, 182)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(574, 2)
        Me.Splitter2.TabIndex = 7
        Me.Splitter2.TabStop = False
        '
        'ntfIcon
        '
        Me.ntfIcon.ContextMenu = Me.cmnuTrayIcon
        Me.ntfIcon.Icon = CType(resources.GetObject("ntfIcon.Icon"), System.Drawing.Icon)
        Me.ntfIcon.Text = "SMS Express 2004"
        Me.ntfIcon.Visible = True
        '
        'cmnuTrayIcon
        '
        Me.cmnuTrayIcon.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cmnuTrayNewSMS, Me.cmnuTraySep3, Me.cmnuRestore, Me.cmnuStartStopEngine, Me.cmnuTraySep1, Me.cmnuTrayPhonebook, Me.cmnuTrayReminder, Me.cmnuTrayRules, Me.cmnuTrayConverter, Me.cmnuTraySep2, Me.cmnuShutdown})
        '
        'cmnuTrayNewSMS
        '
        Me.cmnuTrayNewSMS.Index = 0
        Me.cmnuTrayNewSMS.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cmnuTrayNormalSMS, Me.cmnuTrayChineseSMS, Me.cmnuTrayBusinessCard, Me.cmnuTray8BitsData})
        Me.cmnuTrayNewSMS.Text = "New SMS"
        '
        'cmnuTrayNormalSMS
        '
        Me.cmnuTrayNormalSMS.Index = 0
        Me.cmnuTrayNormalSMS.Text = "Normal Text SMS"
        '
        'cmnuTrayChineseSMS
        '
        Me.cmnuTrayChineseSMS.Index = 1
        Me.cmnuTrayChineseSMS.Text = "Chinese Text SMS"
        '
        'cmnuTrayBusinessCard
        '
        Me.cmnuTrayBusinessCard.Index = 2
        Me.cmnuTrayBusinessCard.Text = "Business Card"
        '
        'cmnuTray8BitsData
        '
        Me.cmnuTray8BitsData.Index = 3
        Me.cmnuTray8BitsData.Text = "8 Bits Data"
        '
        'cmnuTraySep3
        '
        Me.cmnuTraySep3.Index = 1
        Me.cmnuTraySep3.Text = "-"
        '
        'cmnuRestore
        '
        Me.cmnuRestore.DefaultItem = True
        Me.cmnuRestore.Index = 2
        Me.cmnuRestore.Text = "&Restore"
        '
        'cmnuStartStopEngine
        '
        Me.cmnuStartStopEngine.Index = 3
        Me.cmnuStartStopEngine.Text = ""
        '
        'cmnuTraySep1
        '
        Me.cmnuTraySep1.Index = 4
        Me.cmnuTraySep1.Text = "-"
        '
        'cmnuTrayPhonebook
        '
        Me.cmnuTrayPhonebook.Index = 5
        Me.cmnuTrayPhonebook.Text = "Phone book"
        '
        'cmnuTrayReminder
        '
        Me.cmnuTrayReminder.Index = 6
        Me.cmnuTrayReminder.Text = "Reminder"
        '
        'cmnuTrayRules
        '
        Me.cmnuTrayRules.Index = 7
        Me.cmnuTrayRules.Text = "SMS Rules"
        '
        'cmnuTrayConverter
        '
        Me.cmnuTrayConverter.Index = 8
        Me.cmnuTrayConverter.Text = "Converter"
        '
        'cmnuTraySep2
        '
        Me.cmnuTraySep2.Index = 9
        Me.cmnuTraySep2.Text = "-"
        '
        'cmnuShutdown
        '
        Me.cmnuShutdown.Index = 10
        Me.cmnuShutdown.Text = "Exit Application"
        '
        'ntfFail
        '
        Me.ntfFail.Icon = CType(resources.GetObject("ntfFail.Icon"), System.Drawing.Icon)
        Me.ntfFail.Text = "Failed to send SMS"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblHeader)
        Me.Panel1.Controls.Add(Me.m_lblConnectedGSM)
        Me.Panel1.Controls.Add(Me.lblOutboxStatus)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 43)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(762, 22)
        Me.Panel1.TabIndex = 8
        '
        'm_lblConnectedGSM
        '
        Me.m_lblConnectedGSM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.m_lblConnectedGSM.Dock = System.Windows.Forms.DockStyle.Right
        Me.m_lblConnectedGSM.Location = New System.Drawing.Point(488, 0)
        Me.m_lblConnectedGSM.Name = "m_lblConnectedGSM"
        Me.m_lblConnectedGSM.Size = New System.Drawing.Size(138, 22)
        Me.m_lblConnectedGSM.TabIndex = 6
        Me.m_lblConnectedGSM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOutboxStatus
        '
        Me.lblOutboxStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOutboxStatus.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblOutboxStatus.Location = New System.Drawing.Point(626, 0)
        Me.lblOutboxStatus.Name = "lblOutboxStatus"
        Me.lblOutboxStatus.Size = New System.Drawing.Size(136, 22)
        Me.lblOutboxStatus.TabIndex = 5
        Me.lblOutboxStatus.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'fsw
        '
        Me.fsw.EnableRaisingEvents = True
        Me.fsw.SynchronizingObject = Me
        '
        'frmSMSExpress
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(762, 397)
        Me.Controls.Add(Me.pnlInbox)
        Me.Controls.Add(Me.pnlOutbox)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.tvFolder)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ToolBar1)
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.mnuMain
        Me.Name = "frmSMSExpress"
        Me.Text = "SMS Express 2004"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.Status, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Status2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlOutbox.ResumeLayout(False)
        Me.pnlInbox.ResumeLayout(False)
        CType(Me.MFB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.fsw, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
