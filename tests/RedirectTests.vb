''' <summary>Incoming SMS for a client's program are sent on to it (ClientIP:ClientPort).</summary>
Public Class RedirectTests
    ' An incoming SMS that starts with a client's name reaches that client's HTTP server with the SMS fields as headers;
    ' each reply is closed, so the next SMS for the same client reaches it too.
    <Fact>
    Public Sub RedirectToClient()
        TestApp.Main()
        TestApp.Exec("INSERT INTO ClientMap (ClientName, ClientIP, Password) VALUES ('J20shop', '127.0.0.1', 'pw20')")
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, CInt(Configuration.ConfigurationSettings.AppSettings("ClientPort")))
        listener.Start()
        Try
            For order As Integer = 7 To 9
                Dim accept As Task(Of Net.Sockets.TcpClient) = listener.AcceptTcpClientAsync()
                RulesTests.Receive("60192000001", "j20SHOP order " & order)
                Assert.True(accept.Wait(20000))
                Using client As Net.Sockets.TcpClient = accept.Result
                    Dim reader As New IO.StreamReader(client.GetStream())
                    Dim request As New HashSet(Of String)
                    Do
                        Dim line As String = reader.ReadLine()
                        If line = "" Then Exit Do
                        request.Add(line)
                    Loop
                    Dim reply As Byte() = Text.Encoding.ASCII.GetBytes("HTTP/1.1 200 OK" & vbCrLf & "status: 1" & vbCrLf & vbCrLf)
                    client.GetStream().Write(reply, 0, reply.Length)
                    Assert.Subset(request, New HashSet(Of String)({"GET / HTTP/1.1", "sender: 60192000001", "userdata: j20SHOP order " & order, "contentid: 1", "receiver: 60120000000", "clientname: J20shop", "password: pw20"}))
                End Using
            Next
        Finally
            listener.Stop()
        End Try
    End Sub
End Class
