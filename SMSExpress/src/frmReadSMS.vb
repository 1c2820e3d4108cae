''' <summary>
''' Shows one stored SMS record, chosen by Id, beside the full message history for the same phone
''' number. It also lets the user step to the next or previous row of the main form's list, delete,
''' reply, forward or search the history. On Load, ShowViews sets toolbar visibility and
''' InitControls borrows the main form's image list. LoadView then reads the record for m_Id, fills
''' the text boxes and finally calls loadHistory, which reads the Tag values LoadView has just
''' written. The toolbar handler keeps the main form's list selection and m_Id in step, then reloads
''' through LoadView. The caller must set frmMain, Id and MainFormView and show the form with a
''' frmSMSExpress owner, because both frmMain and Owner are read.
''' </summary>
Public Class frmReadSMS

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Identifies which folder of the main form opened this window. It chooses which main list
    ''' navigation works on, which address loadHistory searches by, and whether Reply and Forward
    ''' are shown.
    ''' </summary>
    Public Enum enum_Views
        Inbox = 1
        Outbox = 2
        SentItems = 3
        DeletedItems = 4
    End Enum

#Region " Attributes "
    ''' <summary>
    ''' Main form whose dbConn, ImageList1, list views and setStatus are used here; it must be
    ''' assigned before Load, since InitControls and every toolbar action read it.
    ''' </summary>
    Public frmMain As frmSMSExpress
    ''' <summary>
    ''' Id of the record on display: LoadView looks it up, loadHistory shades the matching history
    ''' row, and navigation replaces it before each reload.
    ''' </summary>
    Private m_Id As Long
    Private m_MainFormView As enum_Views
    ''' <summary>
    ''' Set by LoadView from the record's content type; Forward reads it to choose the new message's
    ''' content type.
    ''' </summary>
    Private m_IsUnicode As Boolean = False
#End Region

#Region " Properties "
    ''' <summary>
    ''' Read only when LoadView runs, so a change made after Load shows nothing until the next
    ''' navigation reload.
    ''' </summary>
    Public Property Id() As Long
        Get
            Return (m_Id)
        End Get
        Set(ByVal Value As Long)
            m_Id = Value
        End Set
    End Property
    ''' <summary>
    ''' ShowViews, loadHistory and the toolbar handler all branch on this value; if it is never set
    ''' it stays 0, which matches no member, so their Case Else branches apply.
    ''' </summary>
    Public Property MainFormView() As enum_Views
        Get
            Return (m_MainFormView)
        End Get
        Set(ByVal Value As enum_Views)
            m_MainFormView = Value
        End Set
    End Property
#End Region

#Region " Methods "

    Private Sub InitControls()
        ' History rows use image indexes 3 and 4 from this list, so it must be assigned before
        ' loadHistory adds items.
        lstHistory.SmallImageList = frmMain.ImageList1
    End Sub
    ''' <summary>
    ''' Rebuilds lstHistory with every message to or from the current address, using the raw number
    ''' kept in a Tag rather than the formatted text shown to the user.
    ''' </summary>
    Private Sub loadHistory()
        Dim sSQL, strErrMessage As String
        Dim sender As String
        ' For received items the other party is the sender and for outgoing ones the receiver; an
        ' unknown view falls back to the sender.
        Select Case m_MainFormView
            Case enum_Views.Inbox, enum_Views.DeletedItems
                sender = Trim(txtFrom.Tag)
            Case enum_Views.Outbox, enum_Views.SentItems
                sender = Trim(txtTo.Tag)
            Case Else
                sender = Trim(txtFrom.Tag)
        End Select
        ' Keeping only the last 10 characters lets the LIKE '%...%' tests match stored numbers
        ' with any prefix, for example +441234567890 is cut to 1234567890.
        If sender.Length > 10 Then sender = Strings.Right(sender, 10)
        ' Doubling single quotes keeps a quote in the number from ending the SQL string literal,
        ' since the value is concatenated into the query text.
        sender = sender.Replace("'", "''")

        ' The two halves differ only in the date column: folders 2 and 3 take sentTime and all
        ' others smsTime, and both are aliased as Date so the loop reads a single column whatever
        ' the folder.
        sSQL = "SELECT Id, content_id, folder as [I/O], userdata as [SMS Message], smsTime as [Date]" & _
                  " FROM GSMOutbox" & _
                  " WHERE (sender = '" & sender & "'" & _
                  " OR receiverno = '" & sender & "'" & _
                  " OR sender LIKE '%" & sender & "%'" & _
                  " OR receiverno LIKE '%" & sender & "%') AND folder not in (2,3) UNION" & _
                  " SELECT Id, content_id, folder as [I/O], userdata as [SMS Message], sentTime as [Date]" & _
                  " FROM GSMOutbox" & _
                  " WHERE (sender = '" & sender & "'" & _
                  " OR receiverno = '" & sender & "'" & _
                  " OR sender LIKE '%" & sender & "%'" & _
                  " OR receiverno LIKE '%" & sender & "%') AND folder in (2,3) "
        Dim objDT As New DataTable("tmp")
        Dim objRow As DataRow
        ' Upper bound 3 gives four slots; slots 0 to 2 (direction, text, date) are overwritten for
        ' every row before a new ListViewItem is built from them.
        Dim rcvValues(3) As String
        ' If the query fails, lstHistory keeps its previous rows.
        If getDataTableBySQL(sSQL, "tmp", objDT, frmMain.dbConn, strErrMessage) Then
            ' BeginUpdate and EndUpdate hold repainting while the list is cleared and refilled.
            lstHistory.BeginUpdate()
            lstHistory.Items.Clear()
            For Each objRow In objDT.Rows
                ' Rows whose folder equals the outbox or sent-items value are shown as Out, every
                ' other folder as In; the icon chosen below follows from this.
                Select Case objRow("I/O")
                    Case tableGSMOutbox.enum_Folder.Outbox, _
                         tableGSMOutbox.enum_Folder.SentItems
                        rcvValues(0) = "Out"
                    Case Else
                        rcvValues(0) = "In"
                End Select
                rcvValues(1) = objRow("SMS Message")
                rcvValues(2) = objRow("Date")
                ' Starts True and is cleared by Case Else, so only the four Unicode content types
                ' keep it, and only their text goes through HexcodeToUnicode.
                Dim bIsUnicode As Boolean = True
                Select Case CInt(objRow("content_id"))
                    Case tableGSMOutbox.enum_content_type._Unicode, _
                         tableGSMOutbox.enum_content_type._Unicode_Flash, _
                         tableGSMOutbox.enum_content_type._Unicode_Flash_Report, _
                         tableGSMOutbox.enum_content_type._Unicode_Report
                    Case Else
                        bIsUnicode = False
                End Select
                If bIsUnicode Then
                    Dim objConvert As New clsUnicodeConvert
                    rcvValues(1) = objConvert.HexcodeToUnicode(rcvValues(1))
                    objConvert = Nothing
                End If
                Dim objItem As New ListViewItem(rcvValues)
                objItem.Tag = objRow("Id")
                If rcvValues(0) = "In" Then
                    ' Image 4 marks incoming and image 3 outgoing messages.
                    objItem.ImageIndex = 4
                Else
                    objItem.ImageIndex = 3
                End If
                ' The row of the message currently on display is shaded grey so it stands out
                ' within the history.
                If objRow("Id") = m_Id Then
                    objItem.BackColor = Drawing.Color.LightGray
                End If
                lstHistory.Items.Add(objItem)
            Next
            ' Sorting column 2 as date-time orders the history by the Date value rather than by
            ' the text of the date.
            lstHistory.SortColumn(2, clsColumnSorter.enum_ColType.TYPE_DATETIME)
            lstHistory.EndUpdate()
        End If
        objDT.Dispose()
        objDT = Nothing
    End Sub
    ''' <summary>
    ''' Loads the record for m_Id through the owner's dbConn, fills the header fields, message text
    ''' and window title, then rebuilds the history. If no record matches, the fields keep their
    ''' previous contents.
    ''' </summary>
    Private Sub LoadView()
        Dim objOwner As frmSMSExpress = Me.Owner
        With objOwner
            Dim objGSMOut As tableGSMOutbox = New tableGSMOutbox(.dbConn)
            With objGSMOut
                ' VB's And does not short-circuit, so MoveFirst runs even when searchById returns
                ' False; the record is used only when both return True.
                If .searchById(m_Id, "=") And .MoveFirst Then
                    Dim addr, msg As String
                    msg = .userdata
                    Dim bIsUnicode As Boolean = True
                    Select Case .content_id
                        Case tableGSMOutbox.enum_content_type._Unicode, _
                             tableGSMOutbox.enum_content_type._Unicode_Flash, _
                             tableGSMOutbox.enum_content_type._Unicode_Flash_Report, _
                             tableGSMOutbox.enum_content_type._Unicode_Report
                        Case Else
                            bIsUnicode = False
                    End Select
                    ' Kept for Forward, which copies only the text and needs this to pick the
                    ' matching content type.
                    m_IsUnicode = bIsUnicode
                    If bIsUnicode Then
                        Dim objConvert As New clsUnicodeConvert
                        msg = objConvert.HexcodeToUnicode(msg)
                        objConvert = Nothing
                    End If
                    ' Text shows the number formatted by getPhoneNumber, while Tag keeps the raw
                    ' value that loadHistory and Reply read.
                    txtFrom.Text = getPhoneNumber(.sender, True)
                    txtFrom.Tag = .sender
                    txtDate.Text = .smsTime
                    txtTo.Text = getPhoneNumber(.receiverno, True)
                    txtTo.Tag = .receiverno
                    txtMessage.Text = msg
                    Me.Text = txtFrom.Text
                    ' Called last, because it reads the txtFrom and txtTo tags set just above.
                    loadHistory()
                End If
                ' Disposed whether or not a record was found.
                .Dispose()
            End With
            objGSMOut = Nothing
        End With
    End Sub
    ''' <summary>
    ''' Empties the header fields, both message boxes and the history list.
    ''' </summary>
    Private Sub resetForm()
        txtFrom.Text = ""
        txtDate.Text = ""
        txtTo.Text = ""
        txtMessage.Text = ""
        lstHistory.Items.Clear()
        txtSMSMessage.Text = ""
    End Sub
    ''' <summary>
    ''' Only the Outbox view changes the toolbar, hiding Reply, Forward and tbSep1; every other view
    ''' keeps the designer's visibility.
    ''' </summary>
    Private Sub ShowViews()
        Select Case m_MainFormView
            Case enum_Views.Outbox
                tbReply.Visible = False
                tbForward.Visible = False
                tbSep1.Visible = False
        End Select
    End Sub
    ''' <summary>
    ''' Removes record Id from view and returns True unless the user cancels or a database call
    ''' fails; a record that cannot be found counts as success. In the DeletedItems view the row is
    ''' deleted after confirmation, in every other view it is kept and updated as deleted.
    ''' </summary>
    Private Function deleteItem(ByVal Id As Long) As Boolean
        Dim objGSMOut As tableGSMOutbox = New tableGSMOutbox(frmMain.dbConn)
        Dim HasErr As Boolean = False
        With objGSMOut
            If .searchById(Id, "=") And .MoveFirst Then
                ' These values reach the database only through Update; in the DeletedItems view
                ' Delete is called instead and they are discarded.
                .Status_id = tableGSMOutbox.enum_status.Unread
                .deleted = 1
                If m_MainFormView = enum_Views.DeletedItems Then
                    ' Choosing No returns False, and the toolbar handler then stops without
                    ' touching the main list.
                    If MessageBox.Show("Confirm to delete the selected items?", "SMS Express", _
                                        MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                        MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then Return (False)
                    If Not .Delete Then
                        MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        HasErr = True
                    End If
                Else
                    If Not .Update Then
                        MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        HasErr = True
                    End If
                End If
            End If
            .Dispose()
        End With
        objGSMOut = Nothing
        Return (Not HasErr)
    End Function

#End Region

#Region " Events "
    ''' <summary>
    ''' ShowViews and InitControls run before LoadView, so toolbar visibility and the image list are
    ''' ready when the history fills. An exception is logged, not shown, and the form stays open
    ''' with whatever was filled.
    ''' </summary>
    Private Sub frmReadSMS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ShowViews()
            InitControls()
            LoadView()
            ' Escape closes the form from any control: the handler is attached to each top-level
            ' control and its direct children, so controls nested deeper get none.
            For Each objControl As Control In Me.Controls
                AddHandler objControl.KeyUp, AddressOf KeyUpEvent
                For Each objChildControl As Control In objControl.Controls
                    AddHandler objChildControl.KeyUp, AddressOf KeyUpEvent
                Next
            Next
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub
    Private Sub KeyUpEvent(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub
    Private Sub cmnuSMSSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuSMSSearch.Click
        ' The search form receives lstHistory itself, so it works on the rows loaded here.
        Dim objForm As New frmSMSSearch(lstHistory)
        With objForm
            .ShowDialog()
            .Dispose()
        End With
    End Sub
    Private Sub lstHistory_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstHistory.SelectedIndexChanged
        Try
            If lstHistory.SelectedItems.Count > 0 Then
                Dim objItem As ListViewItem = lstHistory.SelectedItems(0)
                ' SubItems(1) is the message column, which for Unicode rows already holds
                ' converted text.
                txtSMSMessage.Text = objItem.SubItems(1).Text
            End If
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Try
            ' Buttons are matched by caption, trimmed and lower-cased, so changing a button's text
            ' changes which action it runs.
            Dim objBtnText As String = e.Button.Text.Trim.ToLower
            If objBtnText = "search" Then
                cmnuSMSSearch_Click(sender, e)
            ElseIf objBtnText = "delete" Then
                ' Each view works on the main form's list it came from: Inbox, DeletedItems and
                ' unknown views use lstInbox, while Outbox and SentItems use lstOutbox. The index
                ' comes from that list's first selected item.
                Select Case m_MainFormView
                    Case enum_Views.Inbox, enum_Views.DeletedItems
                        With frmMain.lstInbox
                            Dim objIndex As Integer
                            objIndex = .SelectedItems(0).Index
                            ' With a following item, the current record is deleted and selection
                            ' moves to the next item, which LoadView shows before the old row is
                            ' removed. Removing it first would shift the next item down to
                            ' objIndex.
                            If objIndex <> .Items.Count - 1 Then
                                frmMain.setStatus(.Items(objIndex + 1), tableGSMOutbox.enum_status.Read)
                                If Not deleteItem(CType(.Items(objIndex).Tag, Long)) Then Exit Sub
                                m_Id = CType(.Items(objIndex + 1).Tag, Long)
                                .Items(objIndex).Selected = False
                                .Items(objIndex + 1).Selected = True
                                LoadView()
                                .Items(objIndex).Remove()
                            Else
                                If Not deleteItem(CType(.Items(objIndex).Tag, Long)) Then Exit Sub
                                .Items(objIndex).Remove()
                                Me.Close()
                            End If
                        End With

                    Case enum_Views.Outbox
                        With frmMain.lstOutbox
                            Dim objIndex As Integer
                            objIndex = .SelectedItems(0).Index
                            If objIndex <> .Items.Count - 1 Then
                                ' As for Next, the new item keeps its outbox status and is only marked read.
                                If .Items(objIndex + 1).ImageIndex = 2 Then
                                    frmMain.setStatus(.Items(objIndex + 1), tableGSMOutbox.enum_status.Failed_Read)
                                ElseIf .Items(objIndex + 1).ImageIndex = 0 Then
                                    frmMain.setStatus(.Items(objIndex + 1), tableGSMOutbox.enum_status.Pending_Read)
                                End If
                                ' Only after the next item's status is set does the current record
                                ' get deleted; a cancel or failure exits with the selection
                                ' unchanged.
                                If Not deleteItem(CType(.Items(objIndex).Tag, Long)) Then Exit Sub
                                m_Id = CType(.Items(objIndex + 1).Tag, Long)
                                .Items(objIndex).Selected = False
                                .Items(objIndex + 1).Selected = True
                                LoadView()
                                .Items(objIndex).Remove()
                            Else
                                If Not deleteItem(CType(.Items(objIndex).Tag, Long)) Then Exit Sub
                                .Items(objIndex).Remove()
                                Me.Close()
                            End If
                        End With
                    ' Sent items live in lstOutbox like the Outbox view, but the next item is
                    ' always set to Read instead of depending on its icon.
                    Case enum_Views.SentItems
                        With frmMain.lstOutbox
                            Dim objIndex As Integer
                            objIndex = .SelectedItems(0).Index
                            If objIndex <> .Items.Count - 1 Then
                                frmMain.setStatus(.Items(objIndex + 1), tableGSMOutbox.enum_status.Read)
                                If Not deleteItem(CType(.Items(objIndex).Tag, Long)) Then Exit Sub
                                m_Id = CType(.Items(objIndex + 1).Tag, Long)
                                .Items(objIndex).Selected = False
                                .Items(objIndex + 1).Selected = True
                                LoadView()
                                .Items(objIndex).Remove()
                            Else
                                If Not deleteItem(CType(.Items(objIndex).Tag, Long)) Then Exit Sub
                                .Items(objIndex).Remove()
                                Me.Close()
                            End If
                        End With
                    ' Unknown views behave like Inbox.
                    Case Else
                        With frmMain.lstInbox
                            Dim objIndex As Integer
                            objIndex = .SelectedItems(0).Index
                            If objIndex <> .Items.Count - 1 Then
                                frmMain.setStatus(.Items(objIndex + 1), tableGSMOutbox.enum_status.Read)
                                If Not deleteItem(CType(.Items(objIndex).Tag, Long)) Then Exit Sub
                                m_Id = CType(.Items(objIndex + 1).Tag, Long)
                                .Items(objIndex).Selected = False
                                .Items(objIndex + 1).Selected = True
                                LoadView()
                                .Items(objIndex).Remove()
                            Else
                                If Not deleteItem(CType(.Items(objIndex).Tag, Long)) Then Exit Sub
                                .Items(objIndex).Remove()
                                Me.Close()
                            End If
                        End With
                End Select
            ElseIf objBtnText = "next" Then
                Select Case m_MainFormView
                    Case enum_Views.Inbox, enum_Views.DeletedItems
                        With frmMain.lstInbox
                            Dim objIndex As Integer
                            objIndex = .SelectedItems(0).Index
                            ' Next stops at the last row without any message: with 3 rows and
                            ' index 2 selected, 2 = Count - 1 and nothing happens.
                            If objIndex <> .Items.Count - 1 Then
                                frmMain.setStatus(.Items(objIndex + 1), tableGSMOutbox.enum_status.Read)
                                ' m_Id must change before LoadView, which reads it to fetch the
                                ' record.
                                m_Id = CType(.Items(objIndex + 1).Tag, Long)
                                .Items(objIndex).Selected = False
                                .Items(objIndex + 1).Selected = True
                                LoadView()
                            End If
                        End With
                    Case enum_Views.Outbox
                        With frmMain.lstOutbox
                            Dim objIndex As Integer
                            objIndex = .SelectedItems(0).Index
                            If objIndex <> .Items.Count - 1 Then
                                ' The new item's status depends on its own icon. Icon 2 gives
                                ' Failed_Read, icon 0 gives Pending_Read, and any other icon leaves
                                ' the status unchanged.
                                If .Items(objIndex + 1).ImageIndex = 2 Then
                                    frmMain.setStatus(.Items(objIndex + 1), tableGSMOutbox.enum_status.Failed_Read)
                                ElseIf .Items(objIndex + 1).ImageIndex = 0 Then
                                    frmMain.setStatus(.Items(objIndex + 1), tableGSMOutbox.enum_status.Pending_Read)
                                End If
                                m_Id = CType(.Items(objIndex + 1).Tag, Long)
                                .Items(objIndex).Selected = False
                                .Items(objIndex + 1).Selected = True
                                LoadView()
                            End If
                        End With
                    Case enum_Views.SentItems
                        With frmMain.lstOutbox
                            Dim objIndex As Integer
                            objIndex = .SelectedItems(0).Index
                            If objIndex <> .Items.Count - 1 Then
                                frmMain.setStatus(.Items(objIndex + 1), tableGSMOutbox.enum_status.Read)
                                m_Id = CType(.Items(objIndex + 1).Tag, Long)
                                .Items(objIndex).Selected = False
                                .Items(objIndex + 1).Selected = True
                                LoadView()
                            End If
                        End With
                    Case Else
                        With frmMain.lstInbox
                            Dim objIndex As Integer
                            objIndex = .SelectedItems(0).Index
                            If objIndex <> .Items.Count - 1 Then
                                frmMain.setStatus(.Items(objIndex + 1), tableGSMOutbox.enum_status.Read)
                                m_Id = CType(.Items(objIndex + 1).Tag, Long)
                                .Items(objIndex).Selected = False
                                .Items(objIndex + 1).Selected = True
                                LoadView()
                            End If
                        End With
                End Select
            ElseIf objBtnText = "previous" Then
                Select Case m_MainFormView
                    Case enum_Views.Inbox, enum_Views.DeletedItems
                        With frmMain.lstInbox
                            Dim objIndex As Integer
                            objIndex = .SelectedItems(0).Index
                            ' Previous mirrors Next in the other direction, stopping silently at
                            ' index 0.
                            If objIndex <> 0 Then
                                frmMain.setStatus(.Items(objIndex - 1), tableGSMOutbox.enum_status.Read)
                                m_Id = CType(.Items(objIndex - 1).Tag, Long)
                                .Items(objIndex).Selected = False
                                .Items(objIndex - 1).Selected = True
                                LoadView()
                            End If
                        End With

                    Case enum_Views.Outbox
                        With frmMain.lstOutbox
                            Dim objIndex As Integer
                            objIndex = .SelectedItems(0).Index
                            If objIndex <> 0 Then
                                ' Same icon rule as Next, applied to the row above.
                                If .Items(objIndex - 1).ImageIndex = 2 Then
                                    frmMain.setStatus(.Items(objIndex - 1), tableGSMOutbox.enum_status.Failed_Read)
                                ElseIf .Items(objIndex - 1).ImageIndex = 0 Then
                                    frmMain.setStatus(.Items(objIndex - 1), tableGSMOutbox.enum_status.Pending_Read)
                                End If
                                m_Id = CType(.Items(objIndex - 1).Tag, Long)
                                .Items(objIndex).Selected = False
                                .Items(objIndex - 1).Selected = True
                                LoadView()
                            End If
                        End With
                    Case enum_Views.SentItems
                        With frmMain.lstOutbox
                            Dim objIndex As Integer
                            objIndex = .SelectedItems(0).Index
                            If objIndex <> 0 Then
                                ' As with Next, sent items are always set to Read.
                                frmMain.setStatus(.Items(objIndex - 1), tableGSMOutbox.enum_status.Read)
                                m_Id = CType(.Items(objIndex - 1).Tag, Long)
                                .Items(objIndex).Selected = False
                                .Items(objIndex - 1).Selected = True
                                LoadView()
                            End If
                        End With
                    Case Else
                        With frmMain.lstInbox
                            Dim objIndex As Integer
                            objIndex = .SelectedItems(0).Index
                            If objIndex <> 0 Then
                                frmMain.setStatus(.Items(objIndex - 1), tableGSMOutbox.enum_status.Read)
                                m_Id = CType(.Items(objIndex - 1).Tag, Long)
                                .Items(objIndex).Selected = False
                                .Items(objIndex - 1).Selected = True
                                LoadView()
                            End If
                        End With
                End Select
            ElseIf objBtnText = "reply" Then
                ' The reply goes to the raw sender number from txtFrom.Tag with content type index
                ' 0, and this form closes once the dialog returns.
                Dim objReply As New frmNewSMS
                With objReply
                    .frmMain = frmMain
                    .txtReceivers.Text = txtFrom.Tag
                    .cboContentType.SelectedIndex = 0
                    ' The dialog is owned by the main form rather than this one, which closes
                    ' right after.
                    .ShowDialog(Me.Owner)
                    .Dispose()

                End With
                Me.Close()
            ElseIf objBtnText = "forward" Then
                Dim objForward As New frmNewSMS
                ' Forward keeps the shown message's content type, index 1 for Unicode and 0
                ' otherwise, and copies only the text, leaving receivers empty.
                If m_IsUnicode Then
                    objForward.cboContentType.SelectedIndex = 1
                Else
                    objForward.cboContentType.SelectedIndex = 0
                End If
                With objForward
                    .frmMain = frmMain
                    .txtMessage.Text = txtMessage.Text.Trim
                    .ShowDialog(Me.Owner)
                    .Dispose()
                End With
                Me.Close()
            End If
        Catch ex As Exception
            ' Errors from any toolbar action are logged, not shown, and the form stays open.
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub
#End Region

End Class
