Imports System.IO

' The month end (MonthEnd dialog, Util.MonthEndProcedure4Form), each test on a copy of the shop
' database (restored from a backup of it) with the month statistics of its own.
<Collection("Shop")>
Public Class MonthEndTests
    Implements IClassFixture(Of ShopCopy)
    Private ReadOnly _copy As ShopCopy

    Public Sub New(copy As ShopCopy)
        _copy = copy
    End Sub

    ' The first day of this month and of the last, on the server's clock.
    Private Shared Function ThisMonth() As Date
        Dim now = CDate(Shop.Scalar("SELECT GETDATE()"))
        Return New Date(now.Year, now.Month, 1)
    End Function

    ' A shop whose last closed month is the one before this: a product with a batch of 40 in stock
    ' and a customer owing 150.
    Private Function ShopClosedLastMonth() As String
        Dim db = _copy.Restore()
        Dim last = ThisMonth().AddMonths(-1)
        Shop.ExecIn(db, "INSERT INTO Products (ProductCode, ProductName, isActive, CreationDate) VALUES (1, 'Paracetamol 500', 1, @p0)", last)
        Shop.ExecIn(db, "INSERT INTO Batches (BatchCode, ProductCode, Stock, FreeStock, BatchDescription, PurchasePrice) VALUES (1, 1, 40, 0, 'B1', 2)")
        Shop.ExecIn(db, "INSERT INTO ProductTrans (MonthofStatistics, ProductCode, StockinHand) VALUES (@p0, 1, 40)", last)
        Shop.ExecIn(db, "INSERT INTO Customers (Customercode, Customername, isActive) VALUES (1, 'Ravi Kumar', 1)")
        Shop.ExecIn(db, "INSERT INTO CustomerTrans (MonthofStatistics, Customercode, OpeningBalance, ClosingBalance) VALUES (@p0, 1, 100, 150)", last)
        Return db
    End Function

    Private Shared Function RunMonthEnd(db As String) As Boolean
        Shop.SignIn(db)
        Shop.WhenShown(Of MonthEnd)(Sub(f) Shop.Click(f, "btnOk"))
        Return Shop.OnUi(Function() Util.MonthEndProcedure4FormDisplay(Shop.Main, False), 120)
    End Function

    <Fact>
    Public Sub MonthEndOpensTheMonthFromLastMonthsClose()
        Dim db = ShopClosedLastMonth()
        Try
            Dim month = ThisMonth()
            Assert.True(RunMonthEnd(db), String.Join(" | ", Shop.Messages()))
            Assert.Equal(40.0, Convert.ToDouble(Shop.ScalarIn(db, "SELECT OpeningStock FROM ProductTrans WHERE ProductCode = 1 AND MonthofStatistics = @p0", month)))
            Assert.Equal(40.0, Convert.ToDouble(Shop.ScalarIn(db, "SELECT Stock FROM MonthEndBatches WHERE BatchCode = 1 AND MonthofStatistics = @p0", month.AddMonths(-1))))
            Assert.Equal(150.0, Convert.ToDouble(Shop.ScalarIn(db, "SELECT OpeningBalance FROM CustomerTrans WHERE Customercode = 1 AND MonthofStatistics = @p0", month)))
            Assert.Empty(Shop.Messages())
        Finally
            Shop.SignIn()
            _copy.Drop(db)
        End Try
    End Sub

    ' A shop that never closed a month: its first month end opens this month only.
    <Fact>
    Public Sub FirstMonthEndOpensThisMonth()
        Dim db = _copy.Restore()
        Try
            Dim month = ThisMonth()
            Shop.ExecIn(db, "INSERT INTO Products (ProductCode, ProductName, isActive, CreationDate) VALUES (1, 'Paracetamol 500', 1, @p0)", month)
            Shop.ExecIn(db, "INSERT INTO Batches (BatchCode, ProductCode, Stock, FreeStock, BatchDescription, PurchasePrice) VALUES (1, 1, 40, 0, 'B1', 2)")
            Assert.True(RunMonthEnd(db), String.Join(" | ", Shop.Messages()))
            Assert.Equal(1L, Convert.ToInt64(Shop.ScalarIn(db, "SELECT COUNT(*) FROM ProductTrans WHERE ProductCode = 1 AND MonthofStatistics = @p0", month)))
            Assert.Equal(0L, Convert.ToInt64(Shop.ScalarIn(db, "SELECT COUNT(*) FROM ProductTrans WHERE MonthofStatistics < @p0", month)))
            Assert.Empty(Shop.Messages())
        Finally
            Shop.SignIn()
            _copy.Drop(db)
        End Try
    End Sub

    <Fact>
    Public Sub MonthEndIsRefusedWhenALaterMonthExists()
        Dim db = ShopClosedLastMonth()
        Try
            Dim month = ThisMonth()
            Shop.ExecIn(db, "INSERT INTO ProductTrans (MonthofStatistics, ProductCode, StockinHand) VALUES (@p0, 1, 40)", month.AddMonths(1))
            Assert.False(RunMonthEnd(db))
            Assert.Contains("Month End Cannot Create for Older Date", Shop.Messages())
            Assert.Equal(0L, Convert.ToInt64(Shop.ScalarIn(db, "SELECT COUNT(*) FROM ProductTrans WHERE MonthofStatistics = @p0", month)))
        Finally
            Shop.SignIn()
            _copy.Drop(db)
        End Try
    End Sub

    ' Month end division by division (package 6, option "Division Based MonthEnd") over two common
    ' databases, by Util.MonthEndProcedure and by Util.MonthEndProcedure4FormNew: each database
    ' opens this month.
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub DivisionMonthEndOpensTheMonthInEachCommonDatabase(formNew As Boolean)
        Dim first = ShopClosedLastMonth(), second = ShopClosedLastMonth()
        Try
            Shop.ExecIn(first, "INSERT INTO Optionparameter (Optiongroupid, Parameterid, Parameterkey, Parametertype, Parametervalue, IsRoleSpecific, ClientSpecific) VALUES (1, 99001, 'Division Based MonthEnd', 1, '1', 0, 0)")
            Shop.SignIn(first)
            Dim done = Shop.OnUi(Function()
                                     Util.PackageId = 6
                                     Util.CommonDb = {first, second, ""}
                                     If Not formNew Then Return Util.MonthEndProcedure(Shop.Main, False)
                                     Util.FrmMonthEnd = New MonthEnd
                                     Return Util.MonthEndProcedure4FormNew(Shop.Main, False)
                                 End Function, 120)
            Assert.True(done, String.Join(" | ", Shop.Messages()))
            For Each db In {first, second}
                Assert.Equal(150.0, Convert.ToDouble(Shop.ScalarIn(db, "SELECT OpeningBalance FROM CustomerTrans WHERE Customercode = 1 AND MonthofStatistics = @p0", ThisMonth())))
            Next
        Finally
            Shop.OnUi(Sub() Util.CommonDb = New String(0) {})
            Shop.SignIn()
            _copy.Drop(first)
            _copy.Drop(second)
        End Try
    End Sub
End Class

' The shop database backed up once (through the SQL Server stand-in) and restored as a new database
' for each test that wants a shop of its own, with the month statistics emptied.
Public Class ShopCopy
    Implements IDisposable
    Private ReadOnly _file As String = Path.Combine(Path.GetTempPath(), "shopcopy" & Shop.NewCode() & ".bak")
    Private Shared ReadOnly Emptied As String() = {
        "ProductTrans", "MonthEndBatches", "H_Batches", "Batches", "BGBatches", "MonthEndBGBatches", "ExpiryBatches",
        "MonthEndExpiryBatches", "Products", "CustomerTrans", "Customers", "SupplierTrans", "Suppliers", "DivisionTrans",
        "Divisions", "SalesRepTrans", "SalesRep", "StoreTrans", "Stores", "CPendingPayments", "SPendingPayments",
        "LoginProcess", "ExportImportLog", "SyncErrorLog", "PendingPOHeader"}

    Public Sub New()
        Shop.Exec("BACKUP DATABASE DShopaid TO DISK = '" & _file & "'")
    End Sub

    Public Function Restore() As String
        Dim db = "MonthEnd" & Shop.NewCode()
        Shop.Exec("RESTORE DATABASE " & db & " FROM DISK = '" & _file & "'")
        For Each t In Emptied
            Shop.ExecIn(db, "DELETE FROM " & t)
        Next
        Return db
    End Function

    ' The database, and the month-end backups the program took of it beside the data files.
    Public Sub Drop(db As String)
        Dim dataFile = CStr(Shop.ScalarIn(db, "SELECT FileName FROM sysfiles WHERE FileId = 1"))
        Shop.Exec("DROP DATABASE " & db)
        For Each f In Directory.GetFiles(Path.GetDirectoryName(dataFile.Replace("\"c, "/"c)), db & "on*", SearchOption.AllDirectories)
            File.Delete(f)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(_file)
    End Sub
End Class
