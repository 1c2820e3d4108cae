Imports SMS_Express

''' <summary>Files dropped in the Outbox folder become queued SMS.</summary>
Public Class OutboxFolderTests
    ' With the option on, a file named "<receiver>-<content type>" in the Outbox path (written as the program's default,
    ' "<folder>\Outbox") becomes a queued SMS and is removed.
    <Fact>
    Public Sub FileBecomesSMS()
        Dim main As frmSMSExpress = TestApp.Main()
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "J21_" & Guid.NewGuid().ToString("N"))
        Dim keys As String() = {"Field_Enable_Outbox", "Field_Outbox_Path"}, old As String() = keys.Select(Function(k) globGetSetting(k, "")).ToArray()
        globSaveSetting(keys(0), "1")
        globSaveSetting(keys(1), folder & "\Outbox")
        Try
            TestApp.Run(Sub() main.InitGlobSetting())
            Dim file As String = IO.Path.Combine(folder, "Outbox", "60122100001-2.txt")
            IO.File.WriteAllText(file, "J21 hello")
            TestApp.WaitUntil(Function() Not IO.File.Exists(file))
            Assert.Equal({"60122100001|J21 hello|2|2|3"}, TestApp.Query("SELECT receiverno, userdata, content_id, folder, Status_id FROM GSMOutbox WHERE sender = 'Outbox folder'"))
        Finally
            For i As Integer = 0 To 1
                If old(i) = "" Then DeleteSetting("SMS Express", "Settings", keys(i)) Else globSaveSetting(keys(i), old(i))
            Next
            TestApp.Run(Sub() main.InitGlobSetting())
            IO.Directory.Delete(folder, True)
        End Try
    End Sub
End Class
