Partial Class frmReadSMS
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents tbReply As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbForward As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbSep1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbPrint As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbDelete As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbSep2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbPrevious As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbNext As System.Windows.Forms.ToolBarButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtFrom As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lstHistory As myListView
    Friend WithEvents colSendReceive As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSMSMsg As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents txtSMSMessage As System.Windows.Forms.TextBox
    Friend WithEvents txtDate As System.Windows.Forms.TextBox
    Friend WithEvents txtTo As System.Windows.Forms.TextBox
    Friend WithEvents txtMessage As System.Windows.Forms.TextBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents cmnuSMSSearch As System.Windows.Forms.MenuItem
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim dictionary1 As System.Collections.Hashtable = New System.Collections.Hashtable
        dictionary1.Item(2) = clsColumnSorter.enum_ColType.TYPE_DATETIME
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmReadSMS))
        Me.ToolBar1 = New System.Windows.Forms.ToolBar()
        Me.tbReply = New System.Windows.Forms.ToolBarButton()
        Me.tbForward = New System.Windows.Forms.ToolBarButton()
        Me.tbSep1 = New System.Windows.Forms.ToolBarButton()
        Me.tbPrint = New System.Windows.Forms.ToolBarButton()
        Me.tbDelete = New System.Windows.Forms.ToolBarButton()
        Me.tbSep2 = New System.Windows.Forms.ToolBarButton()
        Me.tbPrevious = New System.Windows.Forms.ToolBarButton()
        Me.tbNext = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtFrom = New System.Windows.Forms.TextBox()
        Me.txtDate = New System.Windows.Forms.TextBox()
        Me.txtTo = New System.Windows.Forms.TextBox()
        Me.txtMessage = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtSMSMessage = New System.Windows.Forms.TextBox()
        Me.lstHistory = New myListView()
        Me.lstHistory.mColType = dictionary1
        Me.colSendReceive = New System.Windows.Forms.ColumnHeader()
        Me.colSMSMsg = New System.Windows.Forms.ColumnHeader()
        Me.colDate = New System.Windows.Forms.ColumnHeader()
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu()
        Me.cmnuSMSSearch = New System.Windows.Forms.MenuItem()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolBar1
        '
        Me.ToolBar1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbReply, Me.tbForward, Me.tbSep1, Me.tbPrint, Me.tbDelete, Me.tbSep2, Me.tbPrevious, Me.tbNext, Me.ToolBarButton1, Me.ToolBarButton2})
        Me.ToolBar1.ButtonSize = New System.Drawing.Size(58, 46)
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.ImageList = Me.ImageList1
        Me.ToolBar1.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(538, 43)
        Me.ToolBar1.TabIndex = 0
        '
        'tbReply
        '
        Me.tbReply.ImageIndex = 29
        Me.tbReply.Text = "Reply"
        Me.tbReply.ToolTipText = "Reply"
        '
        'tbForward
        '
        Me.tbForward.ImageIndex = 30
        Me.tbForward.Text = "Forward"
        Me.tbForward.ToolTipText = "Forward"
        '
        'tbSep1
        '
        Me.tbSep1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbPrint
        '
        Me.tbPrint.ImageIndex = 26
        Me.tbPrint.Text = "Print"
        Me.tbPrint.ToolTipText = "Print"
        Me.tbPrint.Visible = False
        '
        'tbDelete
        '
        Me.tbDelete.ImageIndex = 2
        Me.tbDelete.Text = "Delete"
        Me.tbDelete.ToolTipText = "Delete"
        '
        'tbSep2
        '
        Me.tbSep2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbPrevious
        '
        Me.tbPrevious.ImageIndex = 28
        Me.tbPrevious.Text = "Previous"
        Me.tbPrevious.ToolTipText = "Read Previous SMS"
        '
        'tbNext
        '
        Me.tbNext.ImageIndex = 27
        Me.tbNext.Text = "Next"
        Me.tbNext.ToolTipText = "Read next SMS"
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.ImageIndex = 7
        Me.ToolBarButton2.Text = "Search"
        Me.ToolBarButton2.ToolTipText = "SMS Search"
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(30, 58)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "From :"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(30, 82)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 16)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Date :"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(30, 106)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 16)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "To :"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(10, 130)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(58, 16)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Message :"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFrom
        '
        Me.txtFrom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFrom.Location = New System.Drawing.Point(72, 56)
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.ReadOnly = True
        Me.txtFrom.Size = New System.Drawing.Size(456, 20)
        Me.txtFrom.TabIndex = 2
        Me.txtFrom.Text = ""
        '
        'txtDate
        '
        Me.txtDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDate.Location = New System.Drawing.Point(72, 80)
        Me.txtDate.Name = "txtDate"
        Me.txtDate.ReadOnly = True
        Me.txtDate.Size = New System.Drawing.Size(456, 20)
        Me.txtDate.TabIndex = 4
        Me.txtDate.Text = ""
        '
        'txtTo
        '
        Me.txtTo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTo.Location = New System.Drawing.Point(72, 104)
        Me.txtTo.Name = "txtTo"
        Me.txtTo.ReadOnly = True
        Me.txtTo.Size = New System.Drawing.Size(456, 20)
        Me.txtTo.TabIndex = 6
        Me.txtTo.Text = ""
        '
        'txtMessage
        '
        Me.txtMessage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMessage.Font = New System.Drawing.Font("Arial", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMessage.Location = New System.Drawing.Point(72, 128)
        Me.txtMessage.Multiline = True
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.ReadOnly = True
        Me.txtMessage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMessage.Size = New System.Drawing.Size(456, 54)
        Me.txtMessage.TabIndex = 8
        Me.txtMessage.Text = ""
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtSMSMessage)
        Me.GroupBox1.Controls.Add(Me.lstHistory)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 188)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(522, 324)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "History  "
        '
        'txtSMSMessage
        '
        Me.txtSMSMessage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSMSMessage.Font = New System.Drawing.Font("Arial", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSMSMessage.Location = New System.Drawing.Point(10, 254)
        Me.txtSMSMessage.Multiline = True
        Me.txtSMSMessage.Name = "txtSMSMessage"
        Me.txtSMSMessage.ReadOnly = True
        Me.txtSMSMessage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSMSMessage.Size = New System.Drawing.Size(504, 60)
        Me.txtSMSMessage.TabIndex = 1
        Me.txtSMSMessage.Text = ""
        '
        'lstHistory
        '
        Me.lstHistory.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstHistory.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colSendReceive, Me.colSMSMsg, Me.colDate})
        Me.lstHistory.ContextMenu = Me.ContextMenu1
        Me.lstHistory.DataSource = Nothing
        Me.lstHistory.FullRowSelect = True
        Me.lstHistory.HideSelection = False
        Me.lstHistory.ItemDragDropEffect = System.Windows.Forms.DragDropEffects.Move
        Me.lstHistory.Location = New System.Drawing.Point(10, 20)
        Me.lstHistory.MultiSelect = False
        Me.lstHistory.Name = "lstHistory"
        Me.lstHistory.Size = New System.Drawing.Size(504, 228)
        Me.lstHistory.SmallImageList = Me.ImageList1
        Me.lstHistory.TabIndex = 0
        Me.lstHistory.View = System.Windows.Forms.View.Details
        '
        'colSendReceive
        '
        Me.colSendReceive.Text = " I / O"
        Me.colSendReceive.Width = 43
        '
        'colSMSMsg
        '
        Me.colSMSMsg.Text = "SMS Message"
        Me.colSMSMsg.Width = 311
        '
        'colDate
        '
        Me.colDate.Text = "Date"
        Me.colDate.Width = 130
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cmnuSMSSearch})
        '
        'cmnuSMSSearch
        '
        Me.cmnuSMSSearch.Index = 0
        Me.cmnuSMSSearch.Text = "SMS &Search"
        '
        'frmReadSMS
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(538, 519)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtFrom)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ToolBar1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtDate)
        Me.Controls.Add(Me.txtTo)
        Me.Controls.Add(Me.txtMessage)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmReadSMS"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
