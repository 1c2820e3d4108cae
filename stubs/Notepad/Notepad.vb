' Stand-in for Windows Notepad, which the reports open with Shell("Notepad ..."): a window showing that text file.
' Like Notepad it takes the whole command tail as the file name.
Module Notepad
    Sub Main(ByVal args As String())
        Dim file As String = String.Join(" ", args)
        Dim frm As New Form With {.Text = IO.Path.GetFileName(file.Replace("\", "/")) & " - Notepad", .Width = 800, .Height = 600}
        Dim box As New TextBox With {.Multiline = True, .ReadOnly = True, .BackColor = Drawing.SystemColors.Window, .WordWrap = False, .ScrollBars = ScrollBars.Both,
                                     .Dock = DockStyle.Fill, .Font = New Drawing.Font(Drawing.FontFamily.GenericMonospace, 10), .Text = IO.File.ReadAllText(file)}
        frm.Controls.Add(box)
        AddHandler frm.Shown, Sub() box.Select(0, 0)
        Application.Run(frm)
    End Sub
End Module
