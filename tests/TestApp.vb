Imports Mono.Data.Sqlite
Imports SMS_Express

<Assembly: TestCollectionOrderer("Tests.ExitLast", "Tests")>

''' <summary>
''' The one SMS Express main window of a test run (its single-copy mutex allows one a process), started as
''' Sub Main starts it, on its own thread with its own message loop, over a fresh database made from the schema
''' (App.config: DB=.\smsExpressTest.dat). Tests act on it with Run/Start and read the database file directly.
''' </summary>
Public Module TestApp
    Private m_Main As frmSMSExpress
    Public ReadOnly DBFile As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "smsExpressTest.dat")

    Public Sub NewDatabase(ByVal file As String)
        If IO.File.Exists(file) Then IO.File.Delete(file)
        Using conn As New SqliteConnection("Data Source=" & file), cmd As New SqliteCommand(IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../SMSExpress/src/smsExpress.sql")), conn)
            conn.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Function Main() As frmSMSExpress
        SyncLock DBFile
            If m_Main Is Nothing Then
                Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
                NewDatabase(DBFile)
                Dim ready As New Threading.ManualResetEvent(False)
                Dim ui As New Threading.Thread(Sub()
                                                   m_Main = modSMSExpress.StartUp()
                                                   AddHandler m_Main.Load, Sub() ready.Set()
                                                   Application.Run(m_Main)
                                               End Sub)
                ui.SetApartmentState(Threading.ApartmentState.STA)
                ui.IsBackground = True
                ui.Start()
                ready.WaitOne()
            End If
            Return m_Main
        End SyncLock
    End Function

    ''' <summary>Runs on the main window's thread and waits for it.</summary>
    Public Sub Run(ByVal action As Action)
        Main().Invoke(action)
    End Sub

    Public Function Run(Of T)(ByVal f As Func(Of T)) As T
        Return CType(Main().Invoke(f), T)
    End Function

    ''' <summary>Starts on the main window's thread without waiting (for what opens a modal window).</summary>
    Public Sub Start(ByVal action As Action)
        Main().BeginInvoke(action)
    End Sub

    ''' <summary>Clicks the main window's toolbar button with this caption (without waiting: it may open a modal window).</summary>
    Public Sub ClickToolBar(ByVal caption As String)
        Start(Sub()
                  Dim bar As ToolBar = Main().ToolBar1
                  Dim button As ToolBarButton = bar.Buttons.Cast(Of ToolBarButton)().First(Function(b) b.Text = caption)
                  GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(bar, {New ToolBarButtonClickEventArgs(button)})
              End Sub)
    End Sub

    ''' <summary>Waits for an open window of type T (a message box is a Form named "MessageBoxForm" under Mono).</summary>
    Public Function WaitForm(Of T As Form)(Optional ByVal typeName As String = Nothing) As T
        Dim limit As Date = Now.AddSeconds(20)
        Do
            Dim found As T = Run(Function() Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible AndAlso (typeName Is Nothing OrElse f.GetType().Name = typeName)))
            If found IsNot Nothing Then Return found
            Threading.Thread.Sleep(100)
        Loop While Now < limit
        Throw New TimeoutException("No window " & If(typeName, GetType(T).Name))
    End Function

    ''' <summary>Closes the open message box, waits until the code that showed it goes on (Mono's ShowDialog destroys the box's
    ''' handle just before it returns) and gives back its text.</summary>
    Public Function AnswerMessageBox(Optional ByVal answer As DialogResult = DialogResult.OK) As String
        Dim box As Form = WaitForm(Of Form)("MessageBoxForm")
        Dim answered As String = Run(Function()
                                         Dim text As String = CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(box))
                                         box.DialogResult = answer
                                         box.Close()
                                         Return text
                                     End Function)
        WaitUntil(Function() Not box.IsHandleCreated)
        Return answered
    End Function

    ''' <summary>Answers the open input box (templates, folder names) with the text and waits, as for a message box, until
    ''' the code that showed it goes on.</summary>
    Public Sub AnswerInputBox(ByVal text As String)
        Dim box As myInputBox = WaitForm(Of myInputBox)()
        Run(Sub()
                box.txtAnswer.Text = text
                box.btnOK.PerformClick()
            End Sub)
        WaitUntil(Function() Not box.IsHandleCreated)
    End Sub

    ''' <summary>Waits until the condition holds on the main window's thread.</summary>
    Public Sub WaitUntil(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 20)
        Dim limit As Date = Now.AddSeconds(seconds)
        Do Until Run(condition)
            If Now > limit Then Throw New TimeoutException("Condition not met")
            Threading.Thread.Sleep(100)
        Loop
    End Sub

    ''' <summary>The rows of a query on the database file itself, each as "a|b|c".</summary>
    Public Function Query(ByVal sql As String, Optional ByVal file As String = Nothing) As List(Of String)
        Dim rows As New List(Of String)
        Using conn As New SqliteConnection("Data Source=" & If(file, DBFile)), cmd As New SqliteCommand(sql, conn)
            conn.Open()
            Using r As SqliteDataReader = cmd.ExecuteReader()
                While r.Read()
                    rows.Add(String.Join("|", Enumerable.Range(0, r.FieldCount).Select(Function(i) r(i).ToString())))
                End While
            End Using
        End Using
        Return rows
    End Function

    Public Sub Exec(ByVal sql As String, Optional ByVal file As String = Nothing)
        Using conn As New SqliteConnection("Data Source=" & If(file, DBFile)), cmd As New SqliteCommand(sql, conn)
            conn.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub
End Module

''' <summary>Runs the test that ends the program after all the others.</summary>
Public Class ExitLast
    Implements ITestCollectionOrderer
    Public Function OrderTestCollections(ByVal collections As IEnumerable(Of Abstractions.ITestCollection)) As IEnumerable(Of Abstractions.ITestCollection) Implements ITestCollectionOrderer.OrderTestCollections
        Return collections.OrderBy(Function(c) c.DisplayName.Contains("ExitTests"))
    End Function
End Class
