' Queues an SMS through the SMS Express Engine by its COM name, as another program would:
' QueueSMS <receiver> <message> [sender]
Module QueueSMS
    Sub Main(ByVal args() As String)
        ' The engine finds the database where SMS Express last started (it records StartupPath then);
        ' before SMS Express has run, record this folder, which holds it and smsExpress.dat.
        Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\SMS Express")
        If key.GetValue("StartupPath") Is Nothing Then key.SetValue("StartupPath", AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c, "\"c))
        key.Close()

        Dim engine As Object = CreateObject("SMS_Express_Engine.SMS_Express_Engine_v1")
        If engine.sendMessage(args(1), args(0), If(args.Length > 2, args(2), ""), False) Then
            Console.WriteLine("Queued in the Outbox for " & args(0) & ".")
        Else
            Console.WriteLine("Not queued: " & engine.ErrMessage)
        End If
    End Sub
End Module
