Imports System.IO
Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' The shop program, started once for the test run as a user starts it (its entry point opens the
' main window MDIForm), on a thread of its own that runs its message loop; tests act on its forms
' on that thread (OnUi). Message boxes are answered as a user would (Reply, first button unless a
' test says otherwise) and their text kept (Messages); a dialog a test waits for is handed to the
' test's answer when it shows (WhenShown).
Public NotInheritable Class Shop
    Private Shared _main As MDIForm
    Private Shared ReadOnly Seen As New List(Of String)
    Private Shared ReadOnly Waiting As New List(Of KeyValuePair(Of Type, Action(Of Form)))
    Public Shared Reply As Func(Of String, DialogResult) = Nothing

    ' The SQL Server stand-in as the program reaches it: DSHOP_DATASOURCE, else 127.0.0.1 on SQL_PORT.
    Public Shared ReadOnly Property DataSource As String
        Get
            Dim ds = Environment.GetEnvironmentVariable("DSHOP_DATASOURCE")
            If Not String.IsNullOrEmpty(ds) Then Return ds
            Dim port = Environment.GetEnvironmentVariable("SQL_PORT")
            Return "127.0.0.1" & If(String.IsNullOrEmpty(port) OrElse port = "1433", "", "," & port)
        End Get
    End Property

    Public Shared ReadOnly Property Main As MDIForm
        Get
            SyncLock Seen
                If _main Is Nothing Then Start()
                Return _main
            End SyncLock
        End Get
    End Property

    Private Shared Sub Start()
        Dim ui As New Thread(
            Sub()
                ' The shop's machines use the short date dd/MM/yy, which the program writes and reads
                ' dates in (Format(d, "dd/MM/yy") then CDate).
                Dim culture As New Globalization.CultureInfo("en-GB")
                culture.DateTimeFormat.ShortDatePattern = "dd/MM/yy"
                Globalization.CultureInfo.DefaultThreadCurrentCulture = culture
                Thread.CurrentThread.CurrentCulture = culture
                GetType(MDIForm).Assembly.EntryPoint.Invoke(Nothing, New Object() {New String() {}})
            End Sub)
        ui.IsBackground = True
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
        Dim until = DateTime.Now.AddSeconds(60)
        Do
            Thread.Sleep(100)
            Try
                _main = Application.OpenForms.OfType(Of MDIForm)().FirstOrDefault(Function(f) f.IsHandleCreated AndAlso f.Visible)
            Catch ex As InvalidOperationException
            End Try
            If DateTime.Now > until Then Throw New TimeoutException("the main window did not open")
        Loop While _main Is Nothing
        _main.Invoke(New MethodInvoker(
            Sub()
                Dim answer As New System.Windows.Forms.Timer With {.Interval = 50}
                AddHandler answer.Tick, AddressOf AnswerShownForms
                answer.Start()
            End Sub))
    End Sub

    Private Shared Sub AnswerShownForms(sender As Object, e As EventArgs)
        For Each f In Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Visible Then Continue For
            If f.GetType().Name = "MessageBoxForm" Then
                Dim text = CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                SyncLock Seen
                    Seen.Add(text)
                End SyncLock
                Dim buttons = CType(f.GetType().GetField("buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), Button()).Where(Function(b) b IsNot Nothing).ToList()
                Dim wanted = If(Reply Is Nothing, buttons(0).DialogResult, Reply(text))
                Dim pick = If(buttons.FirstOrDefault(Function(b) b.DialogResult = wanted), buttons(0))
                pick.PerformClick()
                Continue For
            End If
            Dim handler As Action(Of Form) = Nothing
            SyncLock Waiting
                Dim i = Waiting.FindIndex(Function(w) w.Key.IsInstanceOfType(f))
                If i >= 0 Then
                    handler = Waiting(i).Value
                    Waiting.RemoveAt(i)
                End If
            End SyncLock
            ' the answer runs after this tick, so a message box it opens is answered by the next ones
            If handler IsNot Nothing Then f.BeginInvoke(New MethodInvoker(Sub() handler(f)))
        Next
    End Sub

    ''' <summary>The next form of type T to show is handed to answer on the program's thread.</summary>
    Public Shared Sub WhenShown(Of T As Form)(answer As Action(Of T))
        SyncLock Waiting
            Waiting.Add(New KeyValuePair(Of Type, Action(Of Form))(GetType(T), Sub(f) answer(CType(f, T))))
        End SyncLock
    End Sub

    ''' <summary>The message boxes shown since the last call, oldest first.</summary>
    Public Shared Function Messages() As List(Of String)
        SyncLock Seen
            Dim taken = New List(Of String)(Seen)
            Seen.Clear()
            Return taken
        End SyncLock
    End Function

    ''' <summary>Runs work on the program's thread, as its own events run; an exception comes back as thrown.</summary>
    Public Shared Function OnUi(Of T)(work As Func(Of T), Optional seconds As Integer = 120) As T
        Dim result = Main.BeginInvoke(work)
        If Not result.AsyncWaitHandle.WaitOne(seconds * 1000) Then
            Throw New TimeoutException("still running after " & seconds & " s; open forms: " & String.Join(", ", OpenForms()) &
                                       "; messages: " & String.Join(" | ", Messages()))
        End If
        Try
            Return CType(Main.EndInvoke(result), T)
        Catch ex As TargetInvocationException When ex.InnerException IsNot Nothing
            Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
            Throw
        End Try
    End Function

    Private Shared Function OpenForms() As List(Of String)
        Dim r As New List(Of String)
        Try
            For Each f In Application.OpenForms.Cast(Of Form)().ToList()
                r.Add(f.GetType().Name & If(f.Visible, "", " (hidden)") & " """ & f.Text & """")
            Next
        Catch ex As InvalidOperationException
        End Try
        Return r
    End Function

    Public Shared Sub OnUi(work As Action, Optional seconds As Integer = 120)
        OnUi(Of Object)(Function()
                            work()
                            Return Nothing
                        End Function, seconds)
    End Sub

    ''' <summary>Lets the program's thread go through its queued events.</summary>
    Public Shared Sub Settle(Optional rounds As Integer = 3)
        For i = 1 To rounds
            Thread.Sleep(100)
            OnUi(Sub() Application.DoEvents())
        Next
    End Sub

    ''' <summary>Waits until done() holds (checked on the program's thread), at most seconds.</summary>
    Public Shared Sub WaitFor(done As Func(Of Boolean), Optional seconds As Integer = 30)
        Dim until = DateTime.Now.AddSeconds(seconds)
        Do Until OnUi(done)
            If DateTime.Now > until Then Throw New TimeoutException("waited " & seconds & " s")
            Thread.Sleep(100)
        Loop
    End Sub

    ''' <summary>
    ''' The program after its licence check (MDIForm's menu items): its settings, with the server
    ''' the tests reach and the folder it runs from, and the user connection open.
    ''' </summary>
    Public Shared Sub SignIn(Optional database As String = "DShopaid")
        Messages()
        OnUi(Sub()
                 Util.ServerIP = DataSource
                 Util.Database = database
                 Util.UserName = "shopuser"
                 Util.PackageId = 2
                 Util.RoleID = 1
                 Util.AppPath = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c)
                 Environment.CurrentDirectory = Util.AppPath
                 If Util.UserCon IsNot Nothing Then Util.UserCon.Dispose()
                 Util.UserCon = Util.GetConnection
                 Util.UserCon.Open()
             End Sub)
    End Sub

    ''' <summary>A control of a form by its designer name.</summary>
    Public Shared Function Find(Of T As Control)(form As Control, name As String) As T
        Return form.Controls.Find(name, True).OfType(Of T)().First()
    End Function

    ''' <summary>Clicks a button of a form, by its designer name.</summary>
    Public Shared Sub Click(form As Control, name As String)
        Dim b = Find(Of Control)(form, name)
        b.GetType().GetMethod("PerformClick").Invoke(b, Nothing)
    End Sub

    Public Shared Function Db(Optional database As String = "DShopaid") As SqlConnection
        Dim con As New SqlConnection("data source=" & DataSource & "; user id=sa; password=" &
            If(Environment.GetEnvironmentVariable("DSHOP_SA_PASSWORD"), "YOUR_PASSWORD") &
            "; initial catalog=" & database & "; Pooling=false")
        con.Open()
        Return con
    End Function

    Public Shared Function Scalar(sql As String, ParamArray values() As Object) As Object
        Return ScalarIn("DShopaid", sql, values)
    End Function

    Public Shared Function ScalarIn(database As String, sql As String, ParamArray values() As Object) As Object
        Using con = Db(database), cmd As New SqlCommand(sql, con)
            For i = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Public Shared Sub Exec(sql As String, ParamArray values() As Object)
        ExecIn("DShopaid", sql, values)
    End Sub

    Public Shared Sub ExecIn(database As String, sql As String, ParamArray values() As Object)
        Using con = Db(database), cmd As New SqlCommand(sql, con)
            For i = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>A key no other run uses, so tests can run on a database that keeps its rows.</summary>
    Public Shared Function NewCode() As Integer
        Return 100000000 + New Random().Next(0, 900000000)
    End Function

End Class
