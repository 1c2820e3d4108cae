Imports Microsoft.VisualBasic.FileIO

''' <summary>
''' Imports a CSV file (such as Outlook's contact export) into the contacts folder
''' m_CurrentFolderId. The first line names the columns; frmFieldsMatching maps them to the
''' PhoneBook fields and says whether the first line is imported as a contact too.
''' </summary>
Public Class frmImportOutlookPhonebook

    ''' <summary>
    ''' Source of dbConn for the table, and the form whose InitPublicVariables refreshes its contact
    ''' data after an import.
    ''' </summary>
    Public frmMain As frmSMSExpress
    ''' <summary>
    ''' Folder id written into phonebook_folder of every imported row.
    ''' </summary>
    Public m_CurrentFolderId As Long

    Private Function getField(ByVal row() As String, ByVal idx As Integer) As String
        ' A negative index, or one past the row's end, yields an empty string. A short row or an
        ' unmapped column therefore imports as an empty field instead of throwing.
        If idx < 0 Or idx >= row.Length Then Return ""
        Return row(idx).Trim
    End Function

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Dim dlg As New OpenFileDialog
        dlg.Filter = "CSV files (*.csv)|*.csv|All files (*.*)|*.*"
        ' The path changes only when the dialog is accepted. The user may also type a path
        ' directly into txtFile.
        If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then txtFile.Text = dlg.FileName
        dlg.Dispose()
    End Sub

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        Dim count As Integer = 0
        Try
            ' The existence check runs at import time because txtFile can be edited by hand.
            If Not System.IO.File.Exists(txtFile.Text) Then
                MessageBox.Show("Please select a CSV file.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            Dim rows As New ArrayList
            ' The whole file is parsed into memory before the mapping dialog appears. Quoted
            ' fields may hold commas, and the text is read with the system's default ANSI code
            ' page.
            Dim parser As New TextFieldParser(txtFile.Text, System.Text.Encoding.Default)
            parser.TextFieldType = FieldType.Delimited
            parser.SetDelimiters(",")
            parser.HasFieldsEnclosedInQuotes = True
            Do While Not parser.EndOfData
                rows.Add(parser.ReadFields())
            Loop
            parser.Close()
            ' An empty file does nothing and leaves the form open.
            If rows.Count = 0 Then Exit Sub

            ' frmFieldsMatching splits the column names on commas.
            Dim header() As String = rows(0)
            Dim names As String = ""
            For i As Integer = 0 To header.Length - 1
                If i > 0 Then names &= ","
                ' A header such as "Name, First" becomes "Name  First", so it stays one column
                ' name and the indexes match the parsed row.
                names &= header(i).Replace(",", " ")
            Next
            Dim fm As New frmFieldsMatching(names)
            If fm.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                fm.Dispose()
                Exit Sub
            End If
            ' These 22 names must stay in this order, because idx(i) is read by position below.
            ' For example, idx(10) is Phone Mobile and idx(19) is the date of birth.
            Dim fixedFields() As String = Split("First Name,Last Name,Quick Name,Company Name,Email Personal,Email Work,Email Other,Website,Phone Personal,Phone work,Phone Mobile,Phone Pager,Phone Fax,Phone Other,Street,City,State,Zip Code,Country,DOB (mm/dd/yyyy),Note,Points", ",")
            Dim idx(fixedFields.Length - 1) As Integer
            For i As Integer = 0 To fixedFields.Length - 1
                idx(i) = fm.getIndex(fixedFields(i))
            Next
            ' Start 0 imports the header line as a contact too. Start 1 skips it.
            Dim start As Integer = IIf(fm.IncludeFirstRecord, 0, 1)
            fm.Dispose()

            btnImport.Enabled = False
            ' The bar ends full because its Value is set to r + 1 after each row. For example, 11
            ' rows with the header skipped run from 1 to 11.
            pgBar.Maximum = rows.Count
            pgBar.Value = start
            ' One table object is reused for every row. Every field is assigned on each pass,
            ' including DOB, which is reset to Nothing, so no value carries over from the previous
            ' contact.
            Dim tbl As New tablePhoneBook(frmMain.dbConn)
            With tbl
                For r As Integer = start To rows.Count - 1
                    Dim row() As String = rows(r)
                    .FirstName = getField(row, idx(0))
                    .LastName = getField(row, idx(1))
                    .QuickName = getField(row, idx(2))
                    .CompanyName = getField(row, idx(3))
                    .EmailPersonal = getField(row, idx(4))
                    .EmailWork = getField(row, idx(5))
                    .EmailOther = getField(row, idx(6))
                    .Website = getField(row, idx(7))
                    .PhonePersonal = getField(row, idx(8))
                    .PhoneWork = getField(row, idx(9))
                    .PhoneMobile = getField(row, idx(10))
                    .PhonePager = getField(row, idx(11))
                    .PhoneFax = getField(row, idx(12))
                    .PhoneOther = getField(row, idx(13))
                    .Street = getField(row, idx(14))
                    .City = getField(row, idx(15))
                    .State = getField(row, idx(16))
                    .ZipCode = getField(row, idx(17))
                    .Country = getField(row, idx(18))
                    .DOB = Nothing
                    If getField(row, idx(19)) <> "" Then
                        ' As in frmNewContact, a date that does not convert is left out.
                        Try
                            .DOB = getField(row, idx(19))
                        Catch ex As Exception
                        End Try
                    End If
                    .Note = getField(row, idx(20))
                    ' An empty or non-numeric Points value becomes 0. Otherwise Val reads the
                    ' number, so "12" gives 12.
                    .points = IIf(IsNumeric(getField(row, idx(21))), Val(getField(row, idx(21))), 0)
                    .phonebook_folder = m_CurrentFolderId

                    lblStatus.Text = "Importing " & .FirstName & " " & .LastName & " ..."
                    If Not .AddNew Then
                        MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ' The import stops at the first failed insert. Rows already added stay,
                        ' and count reflects them.
                        Exit For
                    End If
                    count += 1
                    pgBar.Value = r + 1
                    ' DoEvents keeps the window painting during the import. btnImport stays
                    ' disabled meanwhile, so a second click cannot start another import.
                    Application.DoEvents()
                Next
                .Dispose()
            End With
            btnImport.Enabled = True

            If count > 0 Then
                ' Reloads the main form's phone-book data so the new contacts show there. The
                ' dialog then closes with OK, but stays open when nothing was imported.
                frmMain.InitPublicVariables()
                MessageBox.Show(count & " contact(s) imported.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
            MessageBox.Show(ex.Message, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
