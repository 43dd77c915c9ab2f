Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Fennoren.Win.DShopaid.Helper

' The shop program, started once for the test run as a user starts it (its own entry point, which
' opens MDIForm), on a thread of its own that runs its message loop. Tests act on its forms through
' that thread (OnUi). Message boxes the program shows are answered with their first button and
' their text is kept (Messages), as a user reading and closing them would.
Public NotInheritable Class Shop
    Private Shared _main As MDIForm
    Private Shared ReadOnly Seen As New List(Of String)
    Public Shared UiThreadId As Integer

    ' Where the shop database is reached from the tests and the forms they open themselves: the SQL
    ' Server stand-in on 127.0.0.1 ("127.0.0.1,14331" and the like through DSHOP_DATASOURCE). The
    ' program's own menu items point it at dbserver.example, which the start script maps to 127.0.0.1.
    Public Shared ReadOnly Property DataSource As String
        Get
            Return If(Environment.GetEnvironmentVariable("DSHOP_DATASOURCE"), "127.0.0.1")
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
        EnsureDisplay()
        Dim ui As New Thread(
            Sub()
                ' The program's setup gives the machine the short date dd/MM/yy; the program
                ' writes and reads dates in it (Format(d, "dd/MM/yy") then CDate).
                Dim culture As New Globalization.CultureInfo("en-GB")
                culture.DateTimeFormat.ShortDatePattern = "dd/MM/yy"
                Globalization.CultureInfo.DefaultThreadCurrentCulture = culture
                Thread.CurrentThread.CurrentCulture = culture
                UiThreadId = Thread.CurrentThread.ManagedThreadId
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
                Dim answer As New System.Windows.Forms.Timer With {.Interval = 100}
                AddHandler answer.Tick, AddressOf AnswerMessageBoxes
                answer.Start()
            End Sub))
    End Sub

    Private Shared Sub AnswerMessageBoxes(sender As Object, e As EventArgs)
        For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
            Dim text = CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
            SyncLock Seen
                Seen.Add(text)
            End SyncLock
            Dim buttons = CType(box.GetType().GetField("buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box), Button())
            buttons.First(Function(b) b IsNot Nothing).PerformClick()
        Next
    End Sub

    ' The message boxes shown since the last call, oldest first.
    Public Shared Function Messages() As List(Of String)
        SyncLock Seen
            Dim taken = New List(Of String)(Seen)
            Seen.Clear()
            Return taken
        End SyncLock
    End Function

    ' Runs work on the program's thread, as the program's own events run; an exception the work
    ' throws comes back here as it was thrown.
    Public Shared Function OnUi(Of T)(work As Func(Of T)) As T
        Dim result As T, failure As Exception = Nothing
        Dim done As New ManualResetEvent(False)
        ' Invoke from a thread of its own: under Mono a BeginInvoke from another thread does not wake
        ' the program's message loop, and a plain Invoke could not be given up on.
        Dim caller As New Thread(
            Sub()
                Main.Invoke(New MethodInvoker(
                    Sub()
                        Try
                            result = work()
                        Catch ex As Exception
                            failure = ex
                        Finally
                            done.Set()
                        End Try
                    End Sub))
            End Sub)
        caller.IsBackground = True
        caller.Start()
        If Not done.WaitOne(120000) Then
            Throw New TimeoutException("the program did not come back; open: " &
                String.Join(", ", Application.OpenForms.Cast(Of Form)().Select(Function(f) f.GetType().Name & " '" & f.Text & "'")))
        End If
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
        Return result
    End Function

    Public Shared Sub OnUi(work As Action)
        OnUi(Of Object)(Function()
                            work()
                            Return Nothing
                        End Function)
    End Sub

    ' Waits for the program's thread to go through its queued events (message boxes included).
    Public Shared Sub Settle()
        For i = 1 To 3
            Thread.Sleep(150)
            OnUi(Sub() Application.DoEvents())
        Next
    End Sub

    ' The program where its menu items stand after the licence check ("new p" / "New Customer" in
    ' MDIForm): the settings they give, with the server the tests reach, and the user connection
    ' opened.
    Public Shared Sub SignIn(userName As String)
        OnUi(Sub()
                 Util.ServerIP = DataSource
                 Util.Database = "DShopaid"
                 Util.UserName = userName
                 Util.PackageId = 2
                 Util.RoleID = 1
                 Util.UserCon = Util.GetConnection
                 Util.UserCon.Open()
             End Sub)
    End Sub

    ' A control of a form by its name, as the form's designer names it (the control's Name, or the
    ' form's member of that name where the designer gives the control none).
    Public Shared Function Find(Of T As Control)(form As Form, name As String) As T
        Dim named = form.Controls.Find(name, True).OfType(Of T)().FirstOrDefault()
        If named IsNot Nothing Then Return named
        Return CType(form.GetType().GetProperty(name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(form), T)
    End Function

    ' A menu item of the main window by its text.
    Public Shared Function MenuItem(text As String) As ToolStripItem
        Return Main.MainMenuStrip.Items.Cast(Of ToolStripMenuItem)().
            SelectMany(Function(m) m.DropDownItems.Cast(Of ToolStripItem)()).First(Function(i) i.Text = text)
    End Function

    Public Shared Function Db() As SqlConnection
        Dim con As New SqlConnection("data source=" & DataSource & "; user id=sa; password=" &
            If(Environment.GetEnvironmentVariable("DSHOP_SA_PASSWORD"), "YOUR_PASSWORD") &
            "; initial catalog=DShopaid; Pooling=false")
        con.Open()
        Return con
    End Function

    Public Shared Function Scalar(sql As String, ParamArray values() As Object) As Object
        Using con = Db(), cmd As New SqlCommand(sql, con)
            For i = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ' Without a display (DISPLAY unset) an Xvfb of this run's own is started; it is stopped when the
    ' test process is gone.
    Private Shared Sub EnsureDisplay()
        If Not String.IsNullOrEmpty(Environment.GetEnvironmentVariable("DISPLAY")) Then Return
        For n = 90 To 130
            If File.Exists("/tmp/.X11-unix/X" & n) OrElse File.Exists("/tmp/.X" & n & "-lock") Then Continue For
            Process.Start(New ProcessStartInfo("sh", "-c ""Xvfb :" & n & " -screen 0 1280x1024x24 -nolisten tcp & x=$!; " &
                "while kill -0 " & Process.GetCurrentProcess().Id & " 2>/dev/null; do sleep 1; done; kill $x""") With {.UseShellExecute = False})
            For i = 1 To 100
                If File.Exists("/tmp/.X11-unix/X" & n) Then Exit For
                Thread.Sleep(100)
            Next
            Environment.SetEnvironmentVariable("DISPLAY", ":" & n)
            Return
        Next
    End Sub
End Class
