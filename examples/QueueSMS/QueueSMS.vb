' Queues an SMS through the SMS Express Engine by its COM name, as another program would:
' QueueSMS <receiver> <message> [sender]
Module QueueSMS
    Sub Main(ByVal args() As String)
        Dim engine As Object = CreateObject("SMS_Express_Engine.SMS_Express_Engine_v1")
        If engine.sendMessage(args(1), args(0), If(args.Length > 2, args(2), ""), False) Then
            Console.WriteLine("Queued in the Outbox for " & args(0) & ".")
        Else
            Console.WriteLine("Not queued: " & engine.ErrMessage)
        End If
    End Sub
End Module
