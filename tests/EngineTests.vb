''' <summary>
''' Tests the SMS Express engine with the StartupPath registry value pointed at a temporary folder.
''' The constructor creates the folder and sets the value; Dispose puts back the earlier value, or
''' deletes it if there was none, and removes the folder. One test builds a database, queues text,
''' Unicode and 8-bit messages through the COM object, and checks the GSMOutbox rows in Id order.
''' The other test runs with no database: the call must fail, and a failed beginTrans must release
''' the SMSExpress_dbConn mutex.
''' </summary>
Public Class EngineTests
    Implements IDisposable
    ' Each test points the engine (HKCU\Software\SMS Express\StartupPath) at a folder of its own.
    Private ReadOnly m_Dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "J28_" & Guid.NewGuid().ToString("N"))
    Private ReadOnly m_Key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\SMS Express")
    Private ReadOnly m_OldPath As Object = m_Key.GetValue("StartupPath")

    Public Sub New()
        IO.Directory.CreateDirectory(m_Dir)
        m_Key.SetValue("StartupPath", m_Dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If m_OldPath Is Nothing Then m_Key.DeleteValue("StartupPath", False) Else m_Key.SetValue("StartupPath", m_OldPath)
        m_Key.Close()
        IO.Directory.Delete(m_Dir, True)
    End Sub

    ' Another program queues SMS through the engine's COM name; each call leaves its Outbox row in a fresh database.
    <Fact>
    Public Sub QueueFromAnotherProgram()
        Dim db As String = IO.Path.Combine(m_Dir, "smsExpress.dat")
        TestApp.NewDatabase(db)
        Dim engine As Object = CreateObject("SMS_Express_Engine.SMS_Express_Engine_v1")
        Assert.True(engine.sendMessage("it's plain", "60121111111", "Shop", False))
        Assert.True(engine.sendMessage("flash", "60122222222", "Shop", True))
        Assert.True(engine.SendUnicode("4F60597D", "60123333333", "Shop", False))
        Assert.True(engine.SendUnicode("4F60", "60124444444", "Shop", True))
        Assert.True(engine.Send8BitsData("0A0B", "60125555555", "Shop", False))
        Assert.True(engine.Send8BitsData("0605040B8423F0", "60126666666", "Shop", True))

        Dim rows As List(Of String) = TestApp.Query("SELECT content_id, folder, Status_id, receiverno, sender, userdata, deleted FROM GSMOutbox ORDER BY Id", db)
        ' In the expected rows, content_id depends on the kind of message and the flash flag:
        ' plain 1, flash 2, 8-bit 4 and 3, Unicode 5 and 6. Folder 2, Status_id 3 and deleted 0
        ' are the same in every row.
        Assert.Equal({"1|2|3|60121111111|Shop|it's plain|0", "2|2|3|60122222222|Shop|flash|0", "5|2|3|60123333333|Shop|4F60597D|0",
                      "6|2|3|60124444444|Shop|4F60|0", "4|2|3|60125555555|Shop|0A0B|0", "3|2|3|60126666666|Shop|0605040B8423F0|0"}, rows)
    End Sub

    ' No database where StartupPath points: the call says so instead of queuing.
    <Fact>
    Public Sub NoDatabase()
        Dim engine As New SMS_Express_Engine.SMS_Express_Engine_v1
        Assert.False(engine.sendMessage("hello", "60121111111", "Shop", False))
        Assert.Contains("smsExpress.dat", engine.ErrMessage)
        ' A transaction that cannot open its database lets go of the database lock, so another thread's call still gets it.
        Dim beginTrans As Reflection.MethodInfo = engine.GetType().Assembly.GetType("SMS_Express_Engine.modDBFunction").GetMethod("beginTrans")
        ' The connection type is read from beginTrans's first parameter, so the test never names
        ' the class the engine uses.
        Dim conn As Object = Activator.CreateInstance(beginTrans.GetParameters()(0).ParameterType)
        conn.ConnectionString = "Data Source=" & IO.Path.Combine(m_Dir, "smsExpress.dat")
        Assert.ThrowsAny(Of Exception)(Function() beginTrans.Invoke(Nothing, {conn}))
        ' The wait runs on another thread from Task.Run because a named mutex can be re-entered by
        ' the thread that holds it. If the failed call had kept the lock, WaitOne would time out
        ' after 5 seconds and return False.
        Assert.True(Threading.Tasks.Task.Run(Function()
                                                 Using lock As New Threading.Mutex(False, "SMSExpress_dbConn")
                                                     If Not lock.WaitOne(5000) Then Return False
                                                     lock.ReleaseMutex()
                                                     Return True
                                                 End Using
                                             End Function).Result)
    End Sub
End Class
