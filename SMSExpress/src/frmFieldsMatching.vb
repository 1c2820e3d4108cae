''' <summary>
''' A dialog that lets the user pair each column of an imported comma-separated header with one of
''' 22 fixed contact fields. On load, each fixed field gets a list row. The row's first column shows
''' the input field at the same position, and its Tag holds that input field's index, or an empty
''' string when there is none. The user changes a pairing by selecting a row and picking an input
''' field from the combo, or swaps pairings between adjacent rows with the move buttons. Callers
''' then read getIndex for each fixed field and IncludeFirstRecord.
''' </summary>
Public Class frmFieldsMatching
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' inputField is a comma-separated list of source column names; it is stored here and only
    ''' split when the form loads.
    ''' </summary>
    Public Sub New(ByVal inputField As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        m_InputFields = inputField
    End Sub

#End Region

    Private m_InputFields As String
    ''' <summary>
    ''' Fixed field names; getIndex compares against these after trimming and ignoring case, so
    ''' callers must use these spellings.
    ''' </summary>
    Private m_FixedFields As String = "First Name,Last Name,Quick Name,Company Name,Email Personal,Email Work,Email Other,Website,Phone Personal,Phone work,Phone Mobile,Phone Pager,Phone Fax,Phone Other,Street,City,State,Zip Code,Country,DOB (mm/dd/yyyy),Note,Points"
    ''' <summary>
    ''' Sizes parallel to m_FixedFields position for position, with "-" where no size is shown; both
    ''' lists hold 22 entries and must keep the same count and order.
    ''' </summary>
    Private m_FieldSizes As String = "255,255,255,255,255,255,255,-,20,20,20,20,20,20,-,80,80,10,80,-,-,-"

    ''' <summary>
    ''' Returns the input column index paired with fixedField, or -1 when the row's Tag is empty.
    ''' Tag is a string index after loading but an Integer after a combo choice, so ToString and
    ''' CInt cover both forms.
    ''' </summary>
    Public Function getIndex(ByVal fixedField As String) As Integer

        Try
            Dim litm As ListViewItem

            For Each litm In lstFields.Items
                If LCase(Trim(litm.SubItems(1).Text)) = LCase(Trim(fixedField)) Then
                    If litm.Tag.ToString = "" Then
                        Return -1
                    Else
                        Return CInt(litm.Tag)
                    End If
                End If
            Next
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Function

    Private Sub frmFieldsMatching_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            Dim inputFields() As String = Split(m_InputFields, ",", -1, CompareMethod.Text)
            Dim fixedFields() As String = Split(m_FixedFields, ",", -1, CompareMethod.Text)
            Dim fieldSizes() As String = Split(m_FieldSizes, ",", -1, CompareMethod.Text)
            Dim i As Integer
            Dim szBuff() As String
            Dim s As String
            Dim itm As ListViewItem

            With lstFields
                'fill listview
                .BeginUpdate()
                For i = 0 To fixedFields.Length - 1
                    ' Three cells per row: input field, fixed field, size.
                    ReDim szBuff(2)
                    ' Pairs by position. With input "Name,Phone", row 0 gets "Name" and Tag "0",
                    ' row 1 gets "Phone" and Tag "1", and rows 2 to 21 get blank text and an empty
                    ' Tag. Input fields past the 22nd appear only in the combo.
                    If inputFields.Length > i Then
                        szBuff(0) = inputFields(i)
                        s = i
                    Else
                        szBuff(0) = ""
                        s = ""
                    End If

                    If fixedFields.Length > i Then
                        szBuff(1) = fixedFields(i)
                        ' fieldSizes is read with the fixed-field position, which relies on both
                        ' lists having equal length; an error here is logged and leaves the list
                        ' partly filled.
                        szBuff(2) = fieldSizes(i)
                    Else
                        szBuff(1) = ""
                        szBuff(2) = ""
                    End If
                    itm = New ListViewItem(szBuff)
                    itm.Tag = s
                    .Items.Add(itm)
                Next
                .EndUpdate()

            End With

            'fill combobox
            cboFields.Items.Add("None")
            ' "None" occupies combo index 0, so each input field sits at its input index plus one;
            ' both selection handlers convert using that offset.
            For i = 0 To inputFields.Length - 1
                cboFields.Items.Add(inputFields(i))
            Next


        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)

        End Try


    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Setting DialogResult closes the modal dialog; cancelling reports No rather than Cancel.
        Me.DialogResult = Windows.Forms.DialogResult.No
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Only the input-side cell and the Tag are swapped, so the fixed field and size stay in place
    ''' while the pairing moves up one row; the first row cannot move up.
    ''' </summary>
    Private Sub btnMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveUp.Click

        Try
            Dim previtm As ListViewItem
            Dim litm As ListViewItem
            Dim s As String

            If lstFields.SelectedItems.Count > 0 Then

                If lstFields.SelectedItems(0).Index = 0 Then Exit Sub

                'move up the item
                previtm = lstFields.Items(lstFields.SelectedItems(0).Index - 1)
                litm = lstFields.SelectedItems(0)

                s = previtm.SubItems(0).Text
                previtm.SubItems(0).Text = litm.SubItems(0).Text
                litm.SubItems(0).Text = s

                s = CStr(previtm.Tag)

                previtm.Tag = litm.Tag
                litm.Tag = s

                'select the item
                previtm.Selected = True
                previtm.EnsureVisible()

            End If

        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub

    Private Sub btnMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveDown.Click

        Try
            Dim litm As ListViewItem
            Dim nextitm As ListViewItem
            Dim s As String

            If lstFields.SelectedItems.Count > 0 Then

                ' The last row cannot move down.
                If lstFields.SelectedItems(0).Index >= lstFields.Items.Count - 1 Then Exit Sub

                litm = lstFields.SelectedItems(0)
                nextitm = lstFields.Items(lstFields.SelectedItems(0).Index + 1)

                'move down the item
                s = litm.SubItems(0).Text
                litm.SubItems(0).Text = nextitm.SubItems(0).Text
                nextitm.SubItems(0).Text = s

                s = CStr(litm.Tag)
                litm.Tag = nextitm.Tag
                nextitm.Tag = s

                'select the item
                nextitm.Selected = True
                nextitm.EnsureVisible()

            End If

        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Exposes the state of the include-first-row check box for the caller.
    ''' </summary>
    Public ReadOnly Property IncludeFirstRecord() As Boolean

        Get
            Return chkIncludeFirstRow.Checked
        End Get

    End Property

    Private Sub lstFields_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstFields.SelectedIndexChanged

        Try
            If lstFields.SelectedItems.Count > 0 Then
                'select the combo 
                Dim tagText As String = CStr(lstFields.SelectedItems(0).Tag)
                If tagText = "" Then
                    cboFields.SelectedIndex = 0
                Else
                    ' An Integer Tag of -1, left by choosing "None", maps back to combo index 0,
                    ' the same as an empty Tag.
                    cboFields.SelectedIndex = CInt(tagText) + 1
                End If
            End If

        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try

    End Sub

    Private Sub cboFields_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFields.SelectedIndexChanged

        Dim litm As ListViewItem

        Try
            If lstFields.SelectedItems.Count > 0 Then
                litm = lstFields.SelectedItems(0)
                litm.SubItems(0).Text = cboFields.Text
                ' Stores SelectedIndex minus one as an Integer: "None" gives -1 and the first
                ' input field gives 0, matching what getIndex returns.
                litm.Tag = cboFields.SelectedIndex - 1


            End If

        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)

        End Try


    End Sub
End Class
