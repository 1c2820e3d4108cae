' Options dialog that loads stored settings into its controls through globGetSetting and writes
' them back through globSaveSetting when Save is pressed. It also maintains two database-backed
' lists: client mappings (name and IP, keyed by record Id) and word abbreviations. Each list is
' read through a table wrapper that is walked with MoveFirst and MoveNext and then disposed.
' Abbreviation work uses the connection of the form passed to the constructor, while the client
' list and its dialogs use the connection of the form's Owner, so the dialog needs the main form
' both as constructor argument and as owner. After any abbreviation change, the visible list and
' the m_Abbreviation collection are both rebuilt.
Option Strict On

Public Class frmOption
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Main form passed to the constructor; its dbConn is the connection for every abbreviation
    ''' read, edit and delete here, and it is handed on to frmAddEditAbbreviation.
    ''' </summary>
    Dim m_ParentFrm As frmSMSExpress

    Public Sub New(ByVal parentFrm As frmSMSExpress)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        m_ParentFrm = parentFrm
    End Sub

    ''' <summary>
    ''' Copies each stored setting into its control, pairing every key with a fallback literal as
    ''' the second argument. Flags are kept as the strings "1" and "0", which CBool turns into True
    ''' and False. The folder fallbacks are the Inbox and Outbox subfolders of the startup
    ''' directory. It then fills lstClient from the client map table.
    ''' </summary>
    Private Sub loadSetting()
        Me.txtInterval.Text = globGetSetting("Field_Interval", "60")
        Me.txtResendAttempt.Text = globGetSetting("Field_Resend_Attempt", "3")
        Me.chkDelAfterRead.Checked = CBool(globGetSetting("Field_Del_After_Read", "1"))
        Me.chkAutoRecvSMSEnable.Checked = CBool(globGetSetting("Field_Auto_Recv_SMS", "1"))
        Me.chkStartUp.Checked = CBool(globGetSetting("Field_Startup", "1"))
        Me.chkRestartPC.Checked = CBool(globGetSetting("Field_ReStartPc", "0"))
        Me.chkIncomingSMSNotify.Checked = CBool(globGetSetting("Incoming_SMS_Notify", "1"))
        Me.chkPlaySound.Checked = CBool(globGetSetting("Field_Play_Sound", "0"))
        Me.txtSoundFile.Text = globGetSetting("Field_Sound_File", "")
        Me.chkInboxFolder.Checked = CBool(globGetSetting("Field_Output_Incoming_SMS", "0"))
        Me.txtInbox.Text = globGetSetting("Field_Output_SMS_Path", Application.StartupPath + "\Inbox")
        Me.chkEnableOutbox.Checked = CBool(globGetSetting("Field_Enable_Outbox", "0"))
        Me.chkAbbreviation.Checked = CBool(globGetSetting("Field_Abbreviation", "1"))
        Me.txtOutbox.Text = globGetSetting("Field_Outbox_Path", Application.StartupPath + "\Outbox")
        Me.txtFailSMSMet.Text = globGetSetting("Field_Failed_SMS_MET", "5")
        Me.txtFailReceiver.Text = globGetSetting("Field_Failed_Receiver", "")
        ' The failure-receiver box has no setting of its own: it is ticked exactly when a
        ' non-blank receiver is stored.
        If Me.txtFailReceiver.Text.Trim() <> "" Then
            Me.chkFailReceiver.Checked = True
        Else
            Me.chkFailReceiver.Checked = False
        End If
        ' Only the exact string "1" selects the first radio button; any other stored value selects
        ' the second.
        If globGetSetting("Shift_To_Sent_Folder", "1") = "1" Then
            Me.rdBtnShiftToSent1.Checked = True
        Else
            Me.rdBtnShiftToSent2.Checked = True
        End If

        Dim tblClientMap As tableClientMap
        ' The connection comes from Owner, not m_ParentFrm. With no owner the cast yields Nothing,
        ' so the dbConn access throws, and with an owner of another type the cast throws; either
        ' way frmOption_Load only logs it.
        tblClientMap = New tableClientMap(CType(Me.Owner, frmSMSExpress).dbConn)
        Dim itemList() As String
        Dim item As ListViewItem
        With tblClientMap
            lstClient.BeginUpdate()
            ' VB's And does not short-circuit, so MoveFirst is called even when SelectAll reports
            ' failure; rows are read only when both return True.
            If .SelectAll("") And .MoveFirst() Then
                ' Do ... Loop While handles the current row before calling MoveNext, so the first
                ' row positioned by MoveFirst is included.
                Do
                    ' ReDim gives a fresh two-element array for each row: column 0 is the client
                    ' name and column 1 the IP.
                    ReDim itemList(1)
                    itemList(0) = .ClientName
                    itemList(1) = .ClientIP
                    item = New ListViewItem(itemList)
                    ' The record Id kept in Tag is what btnEditClient_Click and
                    ' btnRemoveClient_Click read back with CLng to find the database row.
                    item.Tag = .Id
                    lstClient.Items.Add(item)
                Loop While .MoveNext()
            End If
            lstClient.EndUpdate()
            .Dispose()
        End With
        tblClientMap = Nothing

    End Sub

    Private Function IsValidInput() As Boolean
        ' validate input

        Return True
    End Function

    Private Sub InitControl()
        FillAbbreviation()
    End Sub

    ''' <summary>
    ''' Rebuilds lstAbbreviation from scratch, clearing it first so repeated calls after add, edit
    ''' or delete do not duplicate rows. Column 0 holds the original text and column 1 the
    ''' abbreviation, the order cmnuEdit_Click and cmnuDelete_Click read back.
    ''' </summary>
    Private Sub FillAbbreviation()
        Dim tblAbbreviation As tableAbbreviation
        tblAbbreviation = New tableAbbreviation(m_ParentFrm.dbConn)
        With tblAbbreviation
            lstAbbreviation.BeginUpdate()
            lstAbbreviation.Items.Clear()
            If .SelectAll("") And .MoveFirst() Then
                Do
                    Dim aryItem(1) As String
                    aryItem(0) = .Original
                    aryItem(1) = .Abbreviated
                    Dim item As New ListViewItem(aryItem)
                    lstAbbreviation.Items.Add(item)
                Loop While .MoveNext()
            End If
            lstAbbreviation.EndUpdate()
            .Dispose()
        End With
        tblAbbreviation = Nothing
    End Sub

    ''' <summary>
    ''' Reloads the m_Abbreviation collection from the same table, keyed by the lower-cased original
    ''' text with the abbreviation as value; it is cleared first so deleted entries disappear.
    ''' </summary>
    Private Sub InitAbbreviation()
        m_Abbreviation.Clear()
        Dim tblAbbreviation As tableAbbreviation
        tblAbbreviation = New tableAbbreviation(m_ParentFrm.dbConn)
        With tblAbbreviation
            If .SelectAll("") And .MoveFirst() Then
                Do
                    m_Abbreviation.Add(LCase(.Original), .Abbreviated)
                Loop While .MoveNext()
            End If
            .Dispose()
        End With
        tblAbbreviation = Nothing
    End Sub

    ''' <summary>
    ''' loadSetting runs before InitControl; an exception in loadSetting skips InitControl, leaving
    ''' the abbreviation list empty, and is only logged.
    ''' </summary>
    Private Sub frmOption_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call loadSetting()
            Call InitControl()
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub cmnuAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuAdd.Click
        Dim frm As New frmAddEditAbbreviation
        With frm
            .Mode = frmAddEditAbbreviation.enum_mode.Add
            .m_ParentFrm = m_ParentFrm
            ' The list and collection are reloaded only when the dialog returns OK; a cancelled
            ' dialog leaves both untouched.
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                FillAbbreviation()
                InitAbbreviation()
            End If
        End With
    End Sub

    Private Sub cmnuEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuEdit.Click
        ' Editing needs exactly one selection; with several rows selected nothing happens,
        ' although the context menu still shows Edit.
        If lstAbbreviation.SelectedItems.Count <> 1 Then Exit Sub
        Dim item As ListViewItem = lstAbbreviation.SelectedItems(0)
        Dim original As String = item.SubItems(0).Text
        Dim abbreviated As String = item.SubItems(1).Text
        Dim frm As New frmAddEditAbbreviation
        With frm
            .Mode = frmAddEditAbbreviation.enum_mode.Edit
            .m_ParentFrm = m_ParentFrm
            .txtOriginal.Text = original
            ' The original text is locked, so an edit can change only the abbreviation attached to
            ' an existing entry.
            .txtOriginal.Enabled = False
            .txtAbbreviated.Text = abbreviated
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                FillAbbreviation()
                InitAbbreviation()
            End If
        End With
    End Sub

    Private Sub cmnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuDelete.Click
        ' Deletes every selected abbreviation inside one transaction on the main form's
        ' connection; isError records whether any Delete failed.
        Dim isError As Boolean = False
        If lstAbbreviation.SelectedItems.Count <= 0 Then Exit Sub
        If MessageBox.Show("Confirm to delete the selected item?", "SMS Express", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub

        Dim tblAbbreviation As tableAbbreviation
        tblAbbreviation = New tableAbbreviation(m_ParentFrm.dbConn)
        Dim sqlTrn As OleDb.OleDbTransaction = beginTrans(m_ParentFrm.dbConn)
        With tblAbbreviation
            .SqlTrn = sqlTrn
            For Each item As ListViewItem In lstAbbreviation.SelectedItems
                ' Rows are located by their original text from column 0. When the search finds
                ' nothing, its error message is shown but isError stays False, so the loop goes on
                ' with the next item.
                If .searchByOriginal(item.SubItems(0).Text, True) And .MoveFirst() Then
                    ' A failed Delete sets isError and stops the loop, leaving later selected
                    ' items untouched.
                    If Not .Delete() Then
                        isError = True
                        MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit For
                    End If
                Else
                    MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Next
            .Dispose()
        End With
        tblAbbreviation = Nothing
        ' endTrans receives isError after the table wrapper is disposed; the list and collection
        ' are rebuilt only when no Delete failed.
        endTrans(sqlTrn, isError)
        If Not isError Then
            FillAbbreviation()
            InitAbbreviation()
        End If
    End Sub

    ''' <summary>
    ''' Edit and Delete appear only while at least one abbreviation row is selected; Add is left as
    ''' it is.
    ''' </summary>
    Private Sub ContextMenu1_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenu1.Popup
        cmnuEdit.Visible = False
        cmnuDelete.Visible = False
        With lstAbbreviation
            If .SelectedItems.Count > 0 Then
                cmnuEdit.Visible = True
                cmnuDelete.Visible = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' Lets the user pick the outbox folder, starting the browser at the current text; an empty
    ''' return leaves the text unchanged.
    ''' </summary>
    Private Sub btnBrowse2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse2.Click
        Dim folderBrowser As cDHBrowseForFolder
        Dim path As String
        Try
            folderBrowser = New cDHBrowseForFolder
            With folderBrowser
                .StartDir = Me.txtOutbox.Text
                .UseNewUI = True
                .EditBox = False
                path = .BrowseForFolder(Me.Handle.ToInt32, "Please select a directory", cDHBrowseForFolder.BROWSE_TYPE.BrowseForFolders, cDHBrowseForFolder.FOLDER_TYPE.CSIDL_DESKTOP)
                If path <> "" Then
                    Me.txtOutbox.Text = path
                End If
            End With
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as btnBrowse2_Click, but for the inbox folder.
    ''' </summary>
    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Dim folderBrowser As cDHBrowseForFolder
        Dim path As String
        Try
            folderBrowser = New cDHBrowseForFolder
            With folderBrowser
                .StartDir = Me.txtInbox.Text
                .UseNewUI = True
                .EditBox = False
                path = .BrowseForFolder(Me.Handle.ToInt32, "Please select a directory", cDHBrowseForFolder.BROWSE_TYPE.BrowseForFolders, cDHBrowseForFolder.FOLDER_TYPE.CSIDL_DESKTOP)
                If path <> "" Then
                    Me.txtInbox.Text = path
                End If
            End With
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub btnBrowseSoundFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseSoundFile.Click
        Try
            With Me.ofd
                ' FileName is cleared so the dialog does not reopen on the previously chosen file;
                ' only .wav files are offered.
                .FileName = ""
                .Filter = "Supported sound file (*.wav)|*.wav"
                If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    Me.txtSoundFile.Text = .FileName
                End If
            End With
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes each control back under the same key that loadSetting reads. Text boxes are stored as
    ''' typed, with no numeric conversion, and check boxes become "1" or "0". If a save call throws,
    ''' settings written before it stay saved and DialogResult is not set.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            If Not IsValidInput() Then Exit Sub

            globSaveSetting("Field_Interval", Me.txtInterval.Text)
            globSaveSetting("Field_Resend_Attempt", Me.txtResendAttempt.Text)
            ' val is reset to "0" before each flag and raised to "1" only if its box is ticked.
            Dim val As String = "0"
            If Me.chkDelAfterRead.Checked Then val = "1"
            globSaveSetting("Field_Del_After_Read", val)
            val = "0"
            If Me.chkAutoRecvSMSEnable.Checked Then val = "1"
            globSaveSetting("Field_Auto_Recv_SMS", val)
            val = "0"
            If Me.chkAbbreviation.Checked Then val = "1"
            globSaveSetting("Field_Abbreviation", val)
            val = "0"
            If Me.chkInboxFolder.Checked Then val = "1"
            globSaveSetting("Field_Output_Incoming_SMS", val)
            val = "0"
            If Me.chkEnableOutbox.Checked Then val = "1"
            globSaveSetting("Field_Enable_Outbox", val)
            val = "0"
            If Me.chkStartUp.Checked Then val = "1"
            globSaveSetting("Field_Startup", val)
            val = "0"
            If Me.chkIncomingSMSNotify.Checked Then val = "1"
            globSaveSetting("Incoming_SMS_Notify", val)
            val = "0"
            If Me.chkPlaySound.Checked Then val = "1"
            globSaveSetting("Field_Play_Sound", val)
            globSaveSetting("Field_Sound_File", Me.txtSoundFile.Text)
            globSaveSetting("Field_Failed_SMS_MET", Me.txtFailSMSMet.Text)
            globSaveSetting("Field_Output_SMS_Path", Me.txtInbox.Text)
            globSaveSetting("Field_Outbox_Path", Me.txtOutbox.Text)

            val = "0"
            If Me.chkRestartPC.Checked Then val = "1"
            globSaveSetting("Field_ReStartPc", val)
            If Me.chkFailReceiver.Checked Then
                ' The text is trimmed, so a receiver made only of spaces is stored as an empty
                ' string and reloads as unticked.
                globSaveSetting("Field_Failed_Receiver", Me.txtFailReceiver.Text.Trim())
            Else
                globSaveSetting("Field_Failed_Receiver", "")
            End If

            val = "0"
            If Me.rdBtnShiftToSent1.Checked Then val = "1"
            globSaveSetting("Shift_To_Sent_Folder", val)
            ' chkStartUp_CheckedChanged has no Handles clause, so the Run registry entry is
            ' written or removed only here, on Save, not when the box is clicked.
            Me.chkStartUp_CheckedChanged(sender, e)
            ' When the form is shown with ShowDialog, setting DialogResult closes it and returns
            ' OK to the caller.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub btnEditClient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditClient.Click
        Try
            ' Only the first selected row is edited. The dialog gets the row itself and its record
            ' Id from Tag, and is shown modally with this form as owner.
            If Me.lstClient.SelectedItems.Count <= 0 Then Exit Sub
            Dim item As ListViewItem = Me.lstClient.SelectedItems(0)
            Dim frm As New frmNewClientMp()
            With frm
                .frmMain = CType(Me.Owner, frmSMSExpress)
                .Mode = frmNewClientMp.enum_Mode.Edit
                .editItem = item
                .ClientRecordId = CLng(item.Tag)
                .Text = "Edit Client"
                .ShowDialog(Me)
            End With
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub btnRemoveClient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveClient.Click
        Dim tblClientMap As tableClientMap
        Try
            If Me.lstClient.SelectedItems.Count <= 0 Then Exit Sub
            If MessageBox.Show("Confirm to delete the selected item(s)?", "SMS Express", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub
            ' Rows are deleted by the record Id held in Tag. A row leaves the list only after its
            ' Delete succeeds, so a failed delete keeps it visible with an error message, and a
            ' row whose Id is not found stays without any message.
            tblClientMap = New tableClientMap(CType(Me.Owner, frmSMSExpress).dbConn)
            Me.lstClient.BeginUpdate()
            For Each item As ListViewItem In Me.lstClient.SelectedItems
                With tblClientMap
                    If .searchById(CLng(item.Tag), "=") And .MoveFirst() Then
                        If Not .Delete() Then
                            MessageBox.Show("Unable to delete the client mapping.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            item.Remove()
                        End If
                    End If
                End With
            Next
            Me.lstClient.EndUpdate()
            tblClientMap.Dispose()
            tblClientMap = Nothing
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub btnNewClient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewClient.Click
        Try
            Dim frm As New frmNewClientMp()
            With frm
                .frmMain = CType(Me.Owner, frmSMSExpress)
                .Mode = frmNewClientMp.enum_Mode.Add
                ' The new-client dialog receives lstClient itself, and nothing in this handler
                ' refreshes the list afterwards.
                .lst = Me.lstClient
                .Text = "New Client"
                .ShowDialog(Me)
            End With
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Auto-receive decides whether the polling interval can be edited. Like the other
    ''' CheckedChanged handlers, it runs only when Checked actually changes, including changes made
    ''' by loadSetting.
    ''' </summary>
    Private Sub chkAutoRecvSMSEnable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoRecvSMSEnable.CheckedChanged
        Try
            If Me.chkAutoRecvSMSEnable.Checked Then
                Me.txtInterval.Enabled = True
            Else
                Me.txtInterval.Enabled = False
            End If
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The receiver box is editable only while the failure-notification box is ticked; its text is
    ''' still kept in the control when disabled.
    ''' </summary>
    Private Sub chkFailReceiver_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFailReceiver.CheckedChanged
        Try
            If Me.chkFailReceiver.Checked Then
                Me.txtFailReceiver.Enabled = True
            Else
                Me.txtFailReceiver.Enabled = False
            End If
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Registers or removes the executable under the machine-wide Run key so that it starts with
    ''' Windows. CreateSubKey opens the key or creates it and needs write access to
    ''' HKEY_LOCAL_MACHINE; without it the exception is logged and nothing changes.
    ''' </summary>
    Private Sub chkStartUp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objReg As Microsoft.Win32.RegistryKey
            objReg = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run")
            If Me.chkStartUp.Checked Then
                objReg.SetValue("SMS Express", Application.ExecutablePath)
            Else
                ' DeleteValue does nothing when no "SMS Express" entry exists, so the key is
                ' still closed below.
                objReg.DeleteValue("SMS Express", False)
            End If
            objReg.Close()
            objReg = Nothing
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The inbox folder text and its Browse button are enabled together with the option to output
    ''' incoming messages.
    ''' </summary>
    Private Sub chkInboxFolder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkInboxFolder.CheckedChanged
        Try
            If Me.chkInboxFolder.Checked Then
                Me.txtInbox.Enabled = True
                Me.btnBrowse.Enabled = True
            Else
                Me.txtInbox.Enabled = False
                Me.btnBrowse.Enabled = False
            End If
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub chkEnableOutbox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEnableOutbox.CheckedChanged
        Try
            If Me.chkEnableOutbox.Checked Then
                Me.btnBrowse2.Enabled = True
                Me.txtOutbox.Enabled = True
            Else
                Me.btnBrowse2.Enabled = False
                Me.txtOutbox.Enabled = False
            End If
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The sound file controls follow the play-sound box; btnSave_Click stores the path even while
    ''' they are disabled.
    ''' </summary>
    Private Sub chkPlaySound_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPlaySound.CheckedChanged
        Try
            If Me.chkPlaySound.Checked Then
                Me.btnBrowseSoundFile.Enabled = True
                Me.txtSoundFile.Enabled = True
            Else
                Me.btnBrowseSoundFile.Enabled = False
                Me.txtSoundFile.Enabled = False
            End If
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking a client opens the same edit dialog as the Edit button.
    ''' </summary>
    Private Sub lstClient_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstClient.DoubleClick
        btnEditClient_Click(sender, e)
    End Sub

    Private Sub chkAbbreviation_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAbbreviation.CheckedChanged
        ' The whole abbreviation group is usable only while abbreviation is enabled.
        grpAbbreviation.Enabled = chkAbbreviation.Checked
    End Sub

    Private Sub lstAbbreviation_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstAbbreviation.DoubleClick
        ' The single-selection check repeats the one in cmnuEdit_Click.
        If lstAbbreviation.SelectedItems.Count <> 1 Then Exit Sub
        cmnuEdit_Click(sender, e)
    End Sub

End Class
