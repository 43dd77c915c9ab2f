Imports Util = Fennoren.Win.DShopaid.Helper.Util

' The back-dated transaction log (Util.WriteBackDatedlog) and the import log
' (Util.StoreLogInformation); the add-on licence check (Util.IsValidAddOnService).
<Collection("Shop")>
Public Class LogTests
    Public Sub New()
        ' xUnit builds a new instance for each test, so Start runs before every test in this
        ' class.
        Shop.Start()
    End Sub

    ' A change to a back-dated bill is logged with the server's day, the user and the machine.
    <Fact>
    Public Sub BackDatedChangeIsLogged()
        ' The prefix and a fresh code give a Transno no other test uses, so the reads and the
        ' delete touch only this row.
        Dim no = "BD" & ShopDb.NewCode()
        Using con = ShopDb.Open()
            Try
                ' The positional arguments line up with the asserts below: series 1, the
                ' transaction date, back-date tag 2, validity 1, modification count 3 and export
                ' tag True.
                Util.WriteBackDatedlog(1, no, New Date(2026, 3, 2), 2, 1, 3, True, con)
                Using rd = New SqlCommand("SELECT Seriestransid, Transdate, Backdatetag, Transactionvalidity, Modificationcount, Exporttag, Serverdate, Username, Systemname FROM BackDatedLog WHERE Transno = '" & no & "'", con).ExecuteReader()
                    Assert.True(rd.Read())
                    Assert.Equal(1, rd.GetInt32(0))
                    Assert.Equal(New Date(2026, 3, 2), rd.GetDateTime(1))
                    Assert.Equal(2, rd.GetInt32(2))
                    ' CInt accepts whatever integer type the column holds, where GetInt32 requires
                    ' an int column.
                    Assert.Equal(1, CInt(rd(3)))
                    Assert.Equal(3, CInt(rd(4)))
                    Assert.True(CBool(rd(5)))
                    ' Serverdate is compared with Date.Today, so it must hold the day alone, with
                    ' no time part.
                    Assert.Equal(Date.Today, rd.GetDateTime(6))
                    Assert.Equal("tester", rd.GetString(7))
                    Assert.Equal(Environment.MachineName, rd.GetString(8))
                    ' A second Read returning False proves the call wrote exactly one row.
                    Assert.False(rd.Read())
                End Using
            Finally
                ShopDb.Run(con, "DELETE FROM BackDatedLog WHERE Transno = @p0", no)
            End Try
        End Using
    End Sub

    ' The log write takes part in the caller's transaction: rolled back, it is gone.
    <Fact>
    Public Sub BackDatedLogFollowsTheCallersTransaction()
        Dim no = "BD" & ShopDb.NewCode()
        Using con = ShopDb.Open()
            Using tr = con.BeginTransaction()
                ' The omitted optionals take their defaults, and passing tr makes the insert
                ' enlist in that transaction.
                Util.WriteBackDatedlog(2, no, New Date(2026, 3, 2), 1, , , , con, tr)
                tr.Rollback()
            End Using
            ' COUNT(*) comes back as Integer, so it is widened with CLng to match the Long 0L in
            ' Assert.Equal.
            Assert.Equal(0L, CLng(ShopDb.Scalar(con, "SELECT COUNT(*) FROM BackDatedLog WHERE Transno = @p0", no)))
        End Using
    End Sub

    ' On a month-first machine the log still carries the server's day.
    <Fact>
    Public Sub BackDatedLogKeepsTheDayOnAMonthFirstMachine()
        Dim no = "BD" & ShopDb.NewCode()
        ' The thread's culture is saved so that it can be restored once the write is done.
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Using con = ShopDb.Open()
            Try
                ' Under en-US, date text is read and written month first, and this holds only
                ' while WriteBackDatedlog runs.
                Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.GetCultureInfo("en-US")
                Util.WriteBackDatedlog(1, no, New Date(2026, 3, 2), 2, , , , con)
                ' Restoring the culture before the assert lets CDate run under the original
                ' culture; the Finally block restores it again in case the write throws.
                Threading.Thread.CurrentThread.CurrentCulture = culture
                Assert.Equal(Date.Today, CDate(ShopDb.Scalar(con, "SELECT Serverdate FROM BackDatedLog WHERE Transno = @p0", no)))
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = culture
                ShopDb.Run(con, "DELETE FROM BackDatedLog WHERE Transno = @p0", no)
            End Try
        End Using
    End Sub

    ' The January clean-up takes the sync errors of the December before.
    <Fact>
    Public Sub JanuaryCleanUpRemovesLastDecembersSyncErrors()
        Dim tag = "CleanUp" & ShopDb.NewCode()
        Using con = ShopDb.Open()
            Try
                ' The row is dated in December and the clean-up day below falls in the January
                ' after it.
                ShopDb.Run(con, "INSERT INTO SyncErrorLog (TransactionMaster, ErrorDescription, ErrDate) VALUES (@p0, 'old', @p1)", tag, New Date(2000, 12, 20))
                ' Passing Nothing as the transaction runs the clean-up outside any transaction.
                Util.ClearExportImportLog(New Date(2001, 1, 10), con, Nothing)
                Assert.Equal(0L, CLng(ShopDb.Scalar(con, "SELECT COUNT(*) FROM SyncErrorLog WHERE TransactionMaster = @p0", tag)))
            Finally
                ShopDb.Run(con, "DELETE FROM SyncErrorLog WHERE TransactionMaster = @p0", tag)
            End Try
        End Using
    End Sub

    ' Each import writes a line to the day's log in the folder it names.
    <Fact>
    Public Sub ImportLogGetsALinePerCall()
        ' A uniquely named temp folder keeps each run's log file apart.
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "implog" & ShopDb.NewCode())
        Try
            Util.StoreLogInformation(dir, New Date(2026, 4, 9), "Products.xls", 12, 3, "done")
            Util.StoreLogInformation(dir, New Date(2026, 4, 9), "Customers.xls", 1, 0, Nothing)
            ' Both calls pass the same day, so they must land in one file under ImportLog, named
            ' by day, month and four-digit year.
            Dim lines = IO.File.ReadAllLines(IO.Path.Combine(dir, "ImportLog", "09042026.txt"))
            Assert.Equal(2, lines.Length)
            ' Each line is tab-separated: the file name, then Inserted= and Modified= with the
            ' counts, and the message at the end.
            Assert.Contains("Products.xls" & vbTab & "Inserted=12" & vbTab & "Modified=3", lines(0))
            Assert.EndsWith("done", lines(0))
            ' A Nothing message still produces a line.
            Assert.Contains("Customers.xls", lines(1))
        Finally
            If IO.Directory.Exists(dir) Then IO.Directory.Delete(dir, True)
        End Try
    End Sub

    ' With no add-on service address, or one nobody answers at, the check refuses and says why
    ' in the sync error log.
    <Fact>
    Public Sub AddOnServiceIsRefusedWhenNoServiceAnswers()
        ' Separate codes let each refusal's log row be told apart through TransactionMaster
        ' "AddOnModuleCheck-" plus the code.
        Dim sms = "SMS" & ShopDb.NewCode(), pnet = "PNet" & ShopDb.NewCode()
        Using con = ShopDb.Open()
            Try
                ' With no address set, the check for sms must fail and log an 'Invalid Url' row.
                Shop.SetOption(con, 1, "AddOnModules", Nothing)
                Assert.Equal("FAIL", Util.IsValidAddOnService(sms))
                ' Binding to port 0 makes the system pick a free port, and stopping the listener
                ' leaves nothing listening there, so the call below cannot connect.
                Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
                listener.Start()
                Dim port = CType(listener.LocalEndpoint, Net.IPEndPoint).Port
                listener.Stop()
                Shop.SetOption(con, 1, "AddOnModules", "http://127.0.0.1:" & port & "/AmcService.asmx")
                ' Here the address exists but nothing answers, so the row logged for pnet begins
                ' 'Internet Connection'.
                Assert.Equal("FAIL", Util.IsValidAddOnService(pnet))
                Assert.True(CLng(ShopDb.Scalar(con, "SELECT COUNT(*) FROM SyncErrorLog WHERE TransactionMaster = @p0 AND ErrorDescription LIKE 'Invalid Url%'", "AddOnModuleCheck-" & sms)) = 1)
                Assert.True(CLng(ShopDb.Scalar(con, "SELECT COUNT(*) FROM SyncErrorLog WHERE TransactionMaster = @p0 AND ErrorDescription LIKE 'Internet Connection%'", "AddOnModuleCheck-" & pnet)) = 1)
            Finally
                ' The option is cleared so later tests in the collection start with no add-on
                ' address.
                Shop.SetOption(con, 1, "AddOnModules", Nothing)
                ShopDb.Run(con, "DELETE FROM SyncErrorLog WHERE TransactionMaster IN (@p0, @p1)", "AddOnModuleCheck-" & sms, "AddOnModuleCheck-" & pnet)
            End Try
        End Using
    End Sub
End Class
