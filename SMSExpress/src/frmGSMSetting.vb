''' <summary>
''' Edits two database lists, GSM services and COM port device records, plus a per-device init
''' string, across three tabs. Each list is rebuilt from tableServices or tableCOMPort through
''' SelectAll, MoveFirst and MoveNext, and each row keeps its record Id in Tag for later searchById
''' lookups. Selecting a row copies its cells into the editors, and ShowViews changes the Add button
''' caption to Save. That caption then decides whether a click inserts or updates a record. The test
''' button opens the chosen port or device link and can go on into the same save path.
''' </summary>
Public Class frmGSMSetting

    ''' <summary>
    ''' Column positions in lstServices rows. fillLstServices writes cells by these indexes.
    ''' </summary>
    Public Const COL_SERVICENAME As Integer = 0
    Public Const COL_SMSC As Integer = 1
    Public Const COL_TELCOPREFIX As Integer = 2

    ''' <summary>
    ''' Column positions in lstComPort rows, separate from the service columns above. fillLstCOMPort
    ''' writes cells by these indexes and lstComPort_SelectedIndexChanged reads them back, so both
    ''' must change together with the list's columns.
    ''' </summary>
    Public Const COL_COMPORTNAME As Integer = 0
    Public Const COL_COMPORT As Integer = 1
    Public Const COL_COMPORTSERVICE As Integer = 2
    Public Const COL_SIMCARDNO As Integer = 3
    Public Const COL_COMPORT_BAUDRATE As Integer = 4
    Public Const COL_COMPORT_DATABITS As Integer = 5
    Public Const COL_COMPORT_CONNTYPE As Integer = 6

    ''' <summary>
    ''' Editor states applied by ShowViews. The Add variants clear the editors and set the button
    ''' caption to "&amp;Add". The Edit variants keep the loaded values and set it to "&amp;Save".
    ''' </summary>
    Public Enum enum_view
        Service_Add
        Service_Edit
        ComPort_Add
        ComPort_Edit
    End Enum

    ''' <summary>
    ''' Connection handed in by the caller and passed to every table object and to the frmSMSC
    ''' dialog this form creates.
    ''' </summary>
    Private m_DbConn As OleDb.OleDbConnection = Nothing
    ''' <summary>
    ''' Used only by the FBUS and IrDA branches of btnTestConnection_Click, to reach the parent
    ''' form's MFB object.
    ''' </summary>
    Private m_ParentFrm As frmSMSExpress

    Public Sub New(ByVal parentFrm As frmSMSExpress, ByVal dbConn As OleDb.OleDbConnection)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        m_DbConn = dbConn
        m_ParentFrm = parentFrm

    End Sub

    ''' <summary>
    ''' Shows a warning and focuses the first empty required field. The telco prefix is not checked,
    ''' and ShowViews fills it with "[All]" for a new entry.
    ''' </summary>
    Private Function IsValidServiceInput() As Boolean

        '-- Check service name
        If txtServiceName.Text.Trim = "" Then
            MessageBox.Show("Please enter service name.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtServiceName.Focus()
            Return False
        End If

        '-- Check SMSC Number
        If txtSMSCNumber.Text.Trim = "" Then
            MessageBox.Show("Please enter SMSC Number.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtSMSCNumber.Focus()
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Rebuilds lstServices from all service rows, one ListViewItem per row with the record Id in
    ''' Tag. BeginUpdate and EndUpdate suppress repainting while rows are added. Errors are written
    ''' to the event log and are not shown to the user.
    ''' </summary>
    Private Sub fillLstServices()

        Try
            Dim tbl = New tableServices(m_DbConn)
            With tbl
                ' And evaluates both sides, so MoveFirst runs even when SelectAll returns False.
                ' When either returns False, the list is left as it was rather than cleared,
                ' because Clear sits inside this If.
                If .SelectAll("") And .MoveFirst Then
                    Dim strStr() As String
                    Dim li As ListViewItem
                    lstServices.BeginUpdate()
                    lstServices.Items.Clear()
                    Do
                        ' ReDim with bound 3 makes four cells, indexes 0 to 3. Only the first
                        ' three are filled, so index 3 stays Nothing.
                        ReDim strStr(3)
                        strStr(COL_SERVICENAME) = .name
                        strStr(COL_SMSC) = .SMSC
                        strStr(COL_TELCOPREFIX) = .TelcoPrefix
                        li = New ListViewItem(strStr)
                        li.Tag = .Id
                        lstServices.Items.Add(li)
                    Loop While .MoveNext
                    lstServices.EndUpdate()
                End If
                .Dispose()
            End With
            tbl = Nothing

        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds lstComPort the same way as fillLstServices, one row per device record with its Id
    ''' in Tag. A row is shown checked when its Active field is 1.
    ''' </summary>
    Private Sub fillLstCOMPort()

        Try
            Dim tbl = New tableCOMPort(m_DbConn)
            With tbl
                If .SelectAll("") And .MoveFirst Then
                    Dim strStr() As String
                    Dim li As ListViewItem
                    lstComPort.BeginUpdate()
                    lstComPort.Items.Clear()
                    Do
                        ' Seven cells, indexes 0 to 6, one for each COL_ constant from
                        ' COL_COMPORTNAME to COL_COMPORT_CONNTYPE.
                        ReDim strStr(6)
                        strStr(COL_COMPORTNAME) = .name
                        ' Shown as "COM " plus the stored number, so COM = 3 gives "COM 3".
                        ' lstComPort_SelectedIndexChanged later puts this text back into
                        ' cboCOMPort.
                        strStr(COL_COMPORT) = "COM " & .COM
                        ' When LinkToServices returns Nothing, the service cell is left blank
                        ' instead of failing on .name.
                        Dim tblServices = .LinkToServices
                        If tblServices Is Nothing Then
                            strStr(COL_COMPORTSERVICE) = ""
                        Else
                            strStr(COL_COMPORTSERVICE) = tblServices.name
                        End If
                        strStr(COL_SIMCARDNO) = .SimCardNo
                        strStr(COL_COMPORT_BAUDRATE) = .BaudRate
                        strStr(COL_COMPORT_DATABITS) = .DataBits
                        ' Type holds the cboConnType index saved by btnCOMAdd_Click, kept here as
                        ' its digit so the edit handler can turn it back into a SelectedIndex.
                        strStr(COL_COMPORT_CONNTYPE) = .Type
                        li = New ListViewItem(strStr)
                        li.Tag = .Id
                        If .Active = 1 Then
                            li.Checked = True
                        End If
                        lstComPort.Items.Add(li)
                    Loop While .MoveNext
                    lstComPort.EndUpdate()
                End If
                .Dispose()
            End With
            tbl = Nothing

        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Resets one tab's editors and buttons. The Add views clear every input and disable New and
    ''' Delete. The Edit views keep the values copied from the selected row and enable all three
    ''' buttons. The caption set here is what btnServiceAdd_Click and btnCOMAdd_Click compare
    ''' against "&amp;Add" to choose between insert and update, so the two strings must stay
    ''' identical.
    ''' </summary>
    Private Sub ShowViews(ByVal view As enum_view)

        Try
            Select Case view
                Case enum_view.ComPort_Add
                    txtName.Text = ""
                    cboConnType.SelectedIndex = -1
                    cboCOMPort.SelectedIndex = -1
                    cboServices.SelectedIndex = -1
                    cboBaudRate.SelectedIndex = -1
                    cboDataBits.SelectedIndex = -1
                    txtSimCardNo.Text = ""
                    txtName.Select()
                    btnCOMAdd.Text = "&Add"
                    btnCOMAdd.Enabled = True
                    btnCOMNew.Enabled = False
                    btnCOMDelete.Enabled = False

                Case enum_view.ComPort_Edit
                    txtName.Select()
                    btnCOMAdd.Text = "&Save"
                    btnCOMAdd.Enabled = True
                    btnCOMNew.Enabled = True
                    btnCOMDelete.Enabled = True

                Case enum_view.Service_Add
                    txtServiceName.Text = ""
                    ' A new service starts with "[All]" as its telco prefix, and this is saved
                    ' as-is unless the user changes it.
                    cboTelcoPrefix.Text = "[All]"
                    txtSMSCNumber.Text = ""
                    txtServiceName.Select()
                    btnServiceAdd.Text = "&Add"
                    btnServiceAdd.Enabled = True
                    btnServiceDelete.Enabled = False
                    btnServiceNew.Enabled = False

                Case enum_view.Service_Edit
                    txtServiceName.Select()
                    btnServiceAdd.Text = "&Save"
                    btnServiceAdd.Enabled = True
                    btnServiceDelete.Enabled = True
                    btnServiceNew.Enabled = True

            End Select

        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Checks the fields in screen order and stops at the first failure, with a warning and focus
    ''' on that control. Baud rate and data bits are required only when the connection type index is
    ''' 0 or 2. If an exception occurs it is logged, and the function then ends without a Return, so
    ''' it yields False.
    ''' </summary>
    Private Function IsValidCOMInput() As Boolean

        Try
            If txtName.Text.Trim = "" Then
                MessageBox.Show("Please enter name.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtName.Select()
                Return False
            End If

            If cboCOMPort.SelectedIndex = -1 Then
                MessageBox.Show("Please select COM port.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                cboCOMPort.Focus()
                Return False
            End If

            If cboServices.SelectedIndex = -1 Then
                MessageBox.Show("Please select service.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                cboServices.Focus()
                Return False
            End If

            ' When no connection type is chosen (-1), neither case matches. The baud and data-bit
            ' checks are then skipped, and the connection-type check at the end reports the
            ' missing selection.
            Select Case cboConnType.SelectedIndex
                Case 0, 2
                    If cboBaudRate.SelectedIndex = -1 Then
                        MessageBox.Show("Please select Baud rate.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        cboBaudRate.Focus()
                        Return False
                    End If

                    If cboDataBits.SelectedIndex = -1 Then
                        MessageBox.Show("Please select Data bits.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        cboDataBits.Focus()
                        Return False
                    End If

            End Select

            If txtSimCardNo.Text.Trim = "" Then
                MessageBox.Show("Please enter Sim card number.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtSimCardNo.Select()
                Return False
            End If

            If cboConnType.SelectedIndex = -1 Then
                MessageBox.Show("Please select Connection Type.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                cboConnType.Focus()
                Return False
            End If

            Return True

        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Loads both lists and sets data bits to 8 by default. If no service exists yet, it forces the
    ''' services tab, since IsValidCOMInput rejects a device without a selected service.
    ''' </summary>
    Private Sub frmGSMSetting_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        fillLstServices()
        fillLstCOMPort()
        cboDataBits.Text = "8"
        If lstServices.Items.Count <= 0 Then
            TabControl1.SelectedIndex = 0
        End If
        ' Mono raises no SelectedIndexChanged for a tab chosen before the form is shown: fill that tab here.
        TabControl1_SelectedIndexChanged(sender, e)
    End Sub

    Private Sub btnServiceNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnServiceNew.Click
        ShowViews(enum_view.Service_Add)
    End Sub

    ''' <summary>
    ''' Validates the input, then inserts or updates depending on the button caption set by
    ''' ShowViews. An update finds the record by the Id in the selected row's Tag, and with no row
    ''' selected a Save click does nothing. On success the list is rebuilt and the editors reset to
    ''' the Add view. On failure the table's ErrMessage is shown and the editors keep what was
    ''' typed.
    ''' </summary>
    Private Sub btnServiceAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnServiceAdd.Click

        Try
            If Not IsValidServiceInput() Then
                Return
            End If

            Dim tbl = New tableServices(m_DbConn)
            If btnServiceAdd.Text = "&Add" Then
                With tbl
                    .name = txtServiceName.Text.Trim
                    .SMSC = txtSMSCNumber.Text.Trim
                    .TelcoPrefix = cboTelcoPrefix.Text.Trim
                    If Not .AddNew() Then
                        MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        fillLstServices()
                        ShowViews(enum_view.Service_Add)
                    End If
                    .Dispose()
                End With
            Else
                With tbl
                    If lstServices.SelectedItems.Count > 0 Then
                        Dim li As ListViewItem = lstServices.SelectedItems(0)
                        ' Both operands are evaluated. Either a failed search or an empty result
                        ' shows ErrMessage and leaves the record unchanged.
                        If Not (.searchById(li.Tag, "=") And .MoveFirst) Then
                            MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            .name = txtServiceName.Text.Trim
                            .SMSC = txtSMSCNumber.Text.Trim
                            .TelcoPrefix = cboTelcoPrefix.Text.Trim
                            If Not .Update() Then
                                MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Else
                                fillLstServices()
                                ShowViews(enum_view.Service_Add)
                            End If
                        End If
                    End If
                    .Dispose()
                End With

            End If

            tbl = Nothing

        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the selected service by the Id in its Tag, after a Yes answer to the confirmation.
    ''' On success only that row is removed from the list, with no reload. The editors return to the
    ''' Add view whether or not the delete succeeded.
    ''' </summary>
    Private Sub btnServiceDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnServiceDelete.Click

        Try
            If lstServices.SelectedItems.Count > 0 Then
                Dim id As String = lstServices.SelectedItems(0).Tag
                ' Cell 0 is the service name column, used only in the confirmation text.
                Dim itemName As String = lstServices.SelectedItems(0).SubItems(0).Text
                If MessageBox.Show("Confirm to delete """ & itemName & """?", "SMS Express", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

                    Dim tbl = New tableServices(m_DbConn)
                    With tbl
                        If Not (.searchById(id, "=") And .MoveFirst) Then
                            MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            If Not .Delete() Then
                                MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Else
                                lstServices.SelectedItems(0).Remove()
                            End If
                        End If
                        .Dispose()
                    End With
                    tbl = Nothing

                    ShowViews(enum_view.Service_Add)

                End If
            End If

        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try

    End Sub

    Private Sub btnCOMNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCOMNew.Click
        ShowViews(enum_view.ComPort_Add)
    End Sub

    ''' <summary>
    ''' Deletes the selected device record after confirmation, in the same way as
    ''' btnServiceDelete_Click. The row is removed on success, and the editors return to the Add
    ''' view either way.
    ''' </summary>
    Private Sub btnCOMDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCOMDelete.Click

        Try
            If lstComPort.SelectedItems.Count > 0 Then
                Dim id As String = lstComPort.SelectedItems(0).Tag
                Dim itemName As String = lstComPort.SelectedItems(0).SubItems(COL_COMPORTNAME).Text
                If MessageBox.Show("Confirm to delete """ & itemName & """?", "SMS Express", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

                    Dim tbl = New tableCOMPort(m_DbConn)
                    With tbl
                        If Not (.searchById(id, "=") And .MoveFirst) Then
                            MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            If Not .Delete() Then
                                MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Else
                                lstComPort.SelectedItems(0).Remove()
                            End If
                        End If
                        .Dispose()
                    End With
                    tbl = Nothing

                    ShowViews(enum_view.ComPort_Add)

                End If
            End If

        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Validates the input, looks up the chosen service name to get its Id, then inserts or updates
    ''' the device record depending on the button caption. btnTestConnection_Click also calls it
    ''' after a successful test, passing that click's sender and arguments.
    ''' </summary>
    Private Sub btnCOMAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCOMAdd.Click

        Try
            If Not IsValidCOMInput() Then
                Return
            End If

            Dim tbl = New tableCOMPort(m_DbConn)
            Dim tblServices = New tableServices(m_DbConn)
            Dim id_service As Int64
            With tblServices
                ' The service is found by its name text, so cboServices must hold a name that
                ' exists in the table. If it is not found, the error is shown and both table
                ' objects are disposed before leaving.
                If Not (.searchByname(cboServices.Text, True) And .MoveFirst) Then
                    MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    .Dispose()
                    tbl.Dispose()
                    tblServices = Nothing
                    tbl = Nothing
                    Exit Sub
                End If
                id_service = .Id
                .Dispose()
            End With
            tblServices = Nothing

            If btnCOMAdd.Text = "&Add" Then
                With tbl
                    ' Combo index 0 maps to COM1, so index 2 is stored as COM = 3.
                    .COM = cboCOMPort.SelectedIndex + 1
                    .name = txtName.Text.Trim
                    ' Baud rate and data bits are assigned only when an item is selected.
                    ' Otherwise the table object or the found record keeps the value it already
                    ' holds.
                    If cboBaudRate.SelectedIndex <> -1 Then _
                    .BaudRate = CType(cboBaudRate.Text, Int32)
                    If cboDataBits.SelectedIndex <> -1 Then _
                    .DataBits = CType(cboDataBits.Text, Int32)
                    .Service_Id = id_service
                    .SimCardNo = txtSimCardNo.Text.Trim
                    ' The connection type is stored as its combo index, for example 3 for FBUS.
                    .Type = cboConnType.SelectedIndex
                    If Not .AddNew() Then
                        MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        fillLstCOMPort()
                        ShowViews(enum_view.ComPort_Add)
                    End If
                    .Dispose()
                End With
            Else
                With tbl
                    ' If Save is clicked with no row selected, nothing is written and no message
                    ' is shown, though the service lookup above has already run.
                    If lstComPort.SelectedItems.Count > 0 Then
                        Dim id As String = lstComPort.SelectedItems(0).Tag
                        If Not (.searchById(id, "=") And .MoveFirst) Then
                            MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            .COM = cboCOMPort.SelectedIndex + 1
                            .name = txtName.Text.Trim
                            If cboBaudRate.SelectedIndex <> -1 Then _
                            .BaudRate = CType(cboBaudRate.Text, Int32)
                            If cboDataBits.SelectedIndex <> -1 Then _
                            .DataBits = CType(cboDataBits.Text, Int32)
                            .Service_Id = id_service
                            .SimCardNo = txtSimCardNo.Text.Trim
                            .Type = cboConnType.SelectedIndex
                            If Not .Update() Then
                                MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Else
                                fillLstCOMPort()
                                ShowViews(enum_view.ComPort_Add)
                            End If
                        End If
                    End If
                    .Dispose()
                End With

            End If

            tbl = Nothing
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Copies the selected service's three cells into the editors and switches to the Save view.
    ''' When the selection is cleared (zero selected items), the editors are left untouched.
    ''' </summary>
    Private Sub lstServices_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstServices.SelectedIndexChanged

        Try
            If lstServices.SelectedItems.Count > 0 Then
                With lstServices.SelectedItems(0)
                    txtServiceName.Text = .SubItems(0).Text
                    txtSMSCNumber.Text = .SubItems(1).Text
                    cboTelcoPrefix.Text = .SubItems(2).Text
                    ShowViews(enum_view.Service_Edit)
                End With
            End If
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs for each tab change and is also called from frmGSMSetting_Load. Tab 0 resets the
    ''' service editors. Tab 1 reloads the service names into cboServices, so services added on tab
    ''' 0 become selectable, then resets the device editors. Tab 2 reloads the device names into
    ''' cboCOMPortInit and clears the init text.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged

        Try
            Select Case TabControl1.SelectedIndex
                Case 0
                    Me.ShowViews(enum_view.Service_Add)
                Case 1
                    '-- fill in COM port available services
                    Dim tbl = New tableServices(m_DbConn)
                    With tbl
                        ' Unlike the list fills, a failed SelectAll here is shown to the user.
                        ' Because Clear is inside the MoveFirst branch, an empty table leaves the
                        ' old combo items in place.
                        If Not .SelectAll("") Then
                            MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            If .MoveFirst Then
                                cboServices.BeginUpdate()
                                cboServices.Items.Clear()
                                Do
                                    cboServices.Items.Add(.name)
                                Loop While .MoveNext
                                cboServices.EndUpdate()
                            End If
                        End If
                        .Dispose()
                    End With
                    tbl = Nothing
                    Me.ShowViews(enum_view.ComPort_Add)

                Case 2
                    Dim tblCOMPort = New tableCOMPort(m_DbConn)
                    With tblCOMPort
                        cboCOMPortInit.BeginUpdate()
                        cboCOMPortInit.Items.Clear()
                        ' Here the combo is cleared before the query, so an empty or failed query
                        ' leaves it empty.
                        If .SelectAll("") And .MoveFirst Then
                            Do
                                cboCOMPortInit.Items.Add(.name)
                            Loop While .MoveNext
                        End If
                        cboCOMPortInit.EndUpdate()
                        .Dispose()
                    End With
                    tblCOMPort = Nothing
                    txtInitString.Text = ""
            End Select

        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the selected row's cells back into the editors. Port and service are restored by
    ''' Text, so they become selected only if cboCOMPort has an item equal to "COM n" and
    ''' cboServices holds that name. The connection type cell is turned back into an index by
    ''' implicit string-to-integer conversion.
    ''' </summary>
    Private Sub lstComPort_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstComPort.SelectedIndexChanged

        Try
            If lstComPort.SelectedItems.Count > 0 Then
                With lstComPort.SelectedItems(0)
                    txtName.Text = .SubItems(COL_COMPORTNAME).Text
                    cboCOMPort.Text = .SubItems(COL_COMPORT).Text
                    cboServices.Text = .SubItems(COL_COMPORTSERVICE).Text
                    txtSimCardNo.Text = .SubItems(COL_SIMCARDNO).Text
                    cboBaudRate.Text = .SubItems(COL_COMPORT_BAUDRATE).Text
                    cboDataBits.Text = .SubItems(COL_COMPORT_DATABITS).Text
                    ' A changed index raises cboConnType_SelectedIndexChanged, which enables or
                    ' disables the port, baud and data-bit combos for that type.
                    cboConnType.SelectedIndex = .SubItems(COL_COMPORT_CONNTYPE).Text

                    Me.ShowViews(enum_view.ComPort_Edit)
                End With
            End If
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the chosen device's init string. For FBUS and IrDA records it shows an error box and
    ''' disables saving, and the text box keeps whatever it held. For other types it shows the
    ''' stored string and enables saving.
    ''' </summary>
    Private Sub cboCOMPortInit_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCOMPortInit.SelectedIndexChanged

        Try
            If cboCOMPortInit.SelectedIndex >= 0 Then
                Dim tblCOMPort = New tableCOMPort(m_DbConn)
                With tblCOMPort
                    ' The device is found by the name shown in the combo. If no record matches,
                    ' nothing changes.
                    If .searchByname(cboCOMPortInit.Text, True) And .MoveFirst Then
                        Select Case .Type
                            Case tableCOMPort.enum_ConnectionType.FBUS, tableCOMPort.enum_ConnectionType.IrDA
                                MessageBox.Show("No need any Device Init String for FBUS and IrDA connection type.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                btnCOMPortInitSave.Enabled = False
                            Case Else
                                txtInitString.Text = .InitString
                                btnCOMPortInitSave.Enabled = True
                        End Select
                    End If
                    .Dispose()
                End With
                tblCOMPort = Nothing
            End If
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Writes the edited init string to the device chosen in cboCOMPortInit, finding it again by
    ''' name. If no record matches, no message is shown.
    ''' </summary>
    Private Sub btnCOMPortInitSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCOMPortInitSave.Click

        Try
            If cboCOMPortInit.SelectedIndex >= 0 Then
                Dim tblCOMPort = New tableCOMPort(m_DbConn)
                With tblCOMPort
                    If .searchByname(cboCOMPortInit.Text, True) And .MoveFirst Then
                        ' The init lines are saved as typed, with no trimming, one per CRLF line
                        ' (what InitGSMDevice splits on; Mono's TextBox.Text breaks lines with LF).
                        .InitString = Join(txtInitString.Lines, vbCrLf)
                        If Not .Update() Then
                            MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            MessageBox.Show("Record updated.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If
                    .Dispose()
                End With
                tblCOMPort = Nothing
            End If
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Unchecking a row stores Active = 0 for its record. Checking a row stores Active = 1 for it
    ''' and unchecks every other row. Unchecking a checked row re-enters this handler with
    ''' Unchecked, which clears that record's Active field, so the newly checked device ends up the
    ''' only active one.
    ''' </summary>
    Private Sub lstComPort_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lstComPort.ItemCheck

        Try
            ' e.NewValue is the state about to be applied. The row's Checked property still holds
            ' the old value while this runs.
            If e.NewValue = CheckState.Unchecked Then

                '-- update status
                Dim tbl = New tableCOMPort(m_DbConn)
                With tbl
                    ' The record is found by the Id in the row's Tag. When no record matches,
                    ' nothing is written and no message is shown.
                    If .searchById(lstComPort.Items(e.Index).Tag, "=") And .MoveFirst Then
                        .Active = 0
                        If Not .Update() Then
                            MessageBox.Show("Unable to update status.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    End If
                    .Dispose()
                End With
                tbl = Nothing

            Else
                Dim li As ListViewItem
                Dim tbl As tableCOMPort
                ' Walks every row: each row other than e.Index is unchecked, and only the row at
                ' e.Index gets its record updated.
                For Each li In lstComPort.Items
                    If li.Index <> e.Index Then
                        li.Checked = False
                    Else
                        tbl = New tableCOMPort(m_DbConn)
                        With tbl
                            If .searchById(li.Tag, "=") And .MoveFirst Then
                                .Active = 1
                                If Not .Update() Then
                                    MessageBox.Show("Unable to update status.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End If
                            End If
                            .Dispose()
                        End With
                        tbl = Nothing

                    End If
                Next
            End If
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Enables inputs to suit the connection type. Types 1 (IrDA) and 3 (FBUS) disable baud rate
    ''' and data bits. IrDA also fixes the port to combo index 0 (COM1), which matches the "COM1F"
    ''' link opened in btnTestConnection_Click. Types 0 and 2, and no selection, enable everything.
    ''' </summary>
    Private Sub cboConnType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboConnType.SelectedIndexChanged

        Try
            Select Case cboConnType.SelectedIndex
                Case 1, 3
                    '-- IrDA, FBUS
                    cboBaudRate.Enabled = False
                    cboDataBits.Enabled = False
                    If cboConnType.SelectedIndex = 1 Then
                        cboCOMPort.SelectedIndex = 0
                        cboCOMPort.Enabled = False
                    Else
                        cboCOMPort.Enabled = True
                    End If
                Case Else
                    '-- Normal, DLR3
                    cboBaudRate.Enabled = True
                    cboDataBits.Enabled = True
                    cboCOMPort.Enabled = True
            End Select

        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Opens frmSMSC modally, passing it the SMSC and service name text boxes. The dialog is
    ''' disposed explicitly, because a form shown with ShowDialog is not disposed when it closes.
    ''' </summary>
    Private Sub btnBrowseSMSC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrowseSMSC.Click

        '-- display all SMSC available in database
        Dim frm As New frmSMSC(m_DbConn, txtSMSCNumber, txtServiceName)
        With frm
            .ShowDialog(Me)
            .Dispose()
        End With

    End Sub

    ''' <summary>
    ''' Validates the editors, then tries the link for the chosen connection type. If it works, the
    ''' user may save, which calls btnCOMAdd_Click and so validates again before adding or updating
    ''' by the button caption. With no type selected, validation fails first, so the Select Case
    ''' never runs unmatched.
    ''' </summary>
    Private Sub btnTestConnection_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTestConnection.Click

        If Not IsValidCOMInput() Then
            Return
        End If

        Select Case cboConnType.SelectedIndex
            Case 0, 2   '-- Normal, DLR3

                Dim conn As New clsNokia7110
                With conn
                    ' IsValidCOMInput has already ensured both combos have a selection for types 0
                    ' and 2, so these conversions receive a chosen item's text. The port number is
                    ' the combo index plus one, so index 0 opens port 1, with no parity, one stop
                    ' bit and a 4096 buffer.
                    If Not .OpenPort(cboCOMPort.SelectedIndex + 1, CType(cboBaudRate.Text, Int32), CType(cboDataBits.Text, Int32), Rs232.DataParity.Parity_None, Rs232.DataStopBit.StopBit_1, 4096) Then
                        MessageBox.Show("Error during communicate to GSM Device.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        ' Both the result of sending "AT" and IsOKReceived must be True. Anything
                        ' else is reported as a communication error.
                        If Not (.sendATCommand("AT", True, clsNokia7110.enum_EndChr.CR, clsNokia7110.enum_ResponseCode.ALL) And .IsOKReceived) Then
                            MessageBox.Show("Error during communicate to GSM Device.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            If MessageBox.Show("Test connection successfully. Do you want to save it?", "SMS Express", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                Me.btnCOMAdd_Click(sender, e)
                            End If
                        End If
                    End If
                    ' Reached on every path through this case, so the port is closed and the
                    ' object disposed whether or not the open or the test succeeded.
                    .ClosePort()
                    .Dispose()
                End With

            Case 3  '-- FBUS

                ' FBUS uses the parent form's MFB object, and SetLicense must succeed before
                ' Connect is attempted.
                With m_ParentFrm.MFB
                    Dim success As Boolean
                    If .SetLicense("Mobile FBUS 1.8", "YOUR-LICENSE-KEY") Then
                        Try
                            ' The port name is "COM", then the 1-based port number, then "F", so
                            ' combo index 2 gives "COM3F". An exception from Connect is counted as
                            ' a failed connection.
                            success = .Connect("COM" & cboCOMPort.SelectedIndex + 1 & "F", MFB181.fbConnectionType.fbCOMHSB)
                        Catch ex As Exception
                            success = False
                        End Try

                        If Not success Then
                            MessageBox.Show("Error during communicate to GSM Device.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            If MessageBox.Show("Test connection successfully. Do you want to save it?", "SMS Express", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                Me.btnCOMAdd_Click(sender, e)
                            End If
                            ' Disconnect runs only after a successful Connect, and only after the
                            ' save prompt has been answered.
                            .Disconnect()
                        End If
                    Else
                        MessageBox.Show("Connection failed. Please contact your software provider.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End With

            Case 1  '-- Irda

                ' IrDA always connects through "COM1F", matching the port that
                ' cboConnType_SelectedIndexChanged fixes at combo index 0.
                With m_ParentFrm.MFB
                    Dim success As Boolean
                    If .SetLicense("Mobile FBUS 1.8", "YOUR-LICENSE-KEY") Then
                        Try
                            success = .Connect("COM1F", MFB181.fbConnectionType.fbCOMIrDA)
                        Catch ex As Exception
                            success = False
                        End Try

                        If Not success Then
                            MessageBox.Show("Error during communicate to GSM Device.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            If MessageBox.Show("Test connection successfully. Do you want to save it?", "SMS Express", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                Me.btnCOMAdd_Click(sender, e)
                            End If
                            .Disconnect()
                        End If
                    Else
                        MessageBox.Show("Connection failed. Please contact your software provider.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End With

        End Select

    End Sub

End Class
