''' <summary>Another program queues an SMS through the TCP listener (localIp:localPort).</summary>
Public Class SubmitTests
    Private Shared Function Submit(ByVal ParamArray fields As String()) As String
        Using client As New Net.Sockets.TcpClient("127.0.0.1", CInt(Configuration.ConfigurationSettings.AppSettings("localPort")))
            Dim data As Byte() = Text.Encoding.ASCII.GetBytes("GET / HTTP/1.0" & vbCrLf & String.Join(vbCrLf, fields) & vbCrLf & vbCrLf)
            client.GetStream().Write(data, 0, data.Length)
            Return New IO.StreamReader(client.GetStream()).ReadToEnd()
        End Using
    End Function

    ' A request with a Client Matching login is queued in the Outbox; a wrong password or a missing field is refused with its reason.
    <Fact>
    Public Sub SubmitFromAnotherProgram()
        Dim main As SMS_Express.frmSMSExpress = TestApp.Main()
        Dim field As Reflection.FieldInfo = main.GetType().GetField("m_Listener", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        ' Another program here may have held localPort when the window started: its listener is started again until it has the port.
        TestApp.WaitUntil(Function()
                              If CType(field.GetValue(main), Net.Sockets.TcpListener).Server.IsBound Then Return True
                              main.startServerListen()
                              Threading.Thread.Sleep(500)
                              Return False
                          End Function, 120)
        TestApp.Exec("INSERT INTO ClientMap (ClientName, ClientIP, Password) VALUES ('J19app', '127.0.0.1', 'pw19')")
        Assert.Contains("status:1", Submit("clientname:J19app", "password:pw19", "receiverno:60121900001", "sender:J19", "userdata:J19 hello", "contentid:1"))
        Assert.Contains("status:0" & vbCrLf & "ErrMessage:Invalid Client login.", Submit("clientname:J19app", "password:bad", "receiverno:60121900002", "sender:J19", "userdata:J19 bad"))
        Assert.Contains("ErrMessage:Receiver number cannot be empty.", Submit("clientname:J19app", "password:pw19", "sender:J19", "userdata:J19 none"))
        Assert.Equal({"60121900001|J19 hello|1|2|3"}, TestApp.Query("SELECT receiverno, userdata, content_id, folder, Status_id FROM GSMOutbox WHERE sender = 'J19'"))
        ' A program that closes its side before the request is complete has the connection closed, not read again forever.
        Using client As New Net.Sockets.TcpClient("127.0.0.1", CInt(Configuration.ConfigurationSettings.AppSettings("localPort")))
            Dim data As Byte() = Text.Encoding.ASCII.GetBytes("GET / HTTP/1.0" & vbCrLf & "sender:J19")
            client.GetStream().Write(data, 0, data.Length)
            client.Client.Shutdown(Net.Sockets.SocketShutdown.Send)
            client.ReceiveTimeout = 10000
            Assert.Equal(0, client.GetStream().Read(data, 0, data.Length))
        End Using
        ' A reply read without the blank line that ends its headers still gives its fields.
        Assert.Equal("1", New SMS_Express.clsHTTPResponse("HTTP/1.0 200 OK" & vbCrLf & "status:1").getProperty("status"))
    End Sub
End Class
