' Each web method of the StockNSale service (007) called as a distributor's shop calls it: its own rows
' (read from the shop database), deflated, over SOAP; then the rows looked for in the distributor database.
Public Class StockNSaleTests
    Implements IClassFixture(Of ServiceFixture)

    ''' <summary>
    ''' Shop database the uploads are read from with Databases.Rows; what the service stored is read
    ''' back from Distributor, so each test checks one copy against the other.
    ''' </summary>
    Private Const Shop As String = "DShopaid"

    ''' <summary>
    ''' Because the class implements IClassFixture, xUnit builds one ServiceFixture for the whole
    ''' class and hands it to every instance. Nothing from it is kept here.
    ''' </summary>
    Public Sub New(service As ServiceFixture)
    End Sub

    Private Shared Function Master(method As String, rows As DataSet) As String
        Return Soap.Call(method, "ServerIp", "127.0.0.1", "Databasename", Distributor, "bytInput", Upload(rows))
    End Function

    ''' <summary>
    ''' Calls the import method as user sa with NthUpdation 1. The month is written dd/MM/yyyy, so 1
    ''' March 2091 goes as "01/03/2091". The optional database lets a test name a distributor the
    ''' service has no connection string for.
    ''' </summary>
    Private Shared Function Import(table As String, rows As DataSet, month As Date, Optional database As String = Distributor) As String
        ' The month goes as the shop writes it, day first.
        Return Soap.Call("ImportStockNSaleImport", "ServerIp", "127.0.0.1", "Databasename", database, "Username", "sa",
                         "TblName", table, "bytInput", Upload(rows), "MOnthOfStat", month.ToString("dd/MM/yyyy"), "NthUpdation", 1)
    End Function

    <Fact>
    Public Sub GetLastSyncDate_GivesTheLastSyncOfEachTable()
        ' The date is far in the future, so it is later than any real Tax sync in the table. The
        ' Tax row of the answer can then only be this one.
        Dim last = New Date(2090, 5, 17, 10, 30, 0)
        ' @p0 fills both ImportDate and SyncDate, so one value serves both columns.
        Run(Distributor, "INSERT INTO DosStockNsaleImportDetail (ImportedTable, ImportDate, SyncDate) VALUES ('Tax', @p0, @p0)", last)
        Try
            Dim ds As New DataSet()
            ' The answer is DataSet XML: one table per synced table, each holding that table's
            ' last sync date.
            ds.ReadXml(New StringReader(Soap.Call("GetLastSyncDate", "Databasename", Distributor)))
            ' Both the names and their order are checked: the five masters first, then
            ' ProductTrans.
            Assert.Equal({"Manufacturers", "Divisions", "Products", "Tax", "FreeSchemes", "ProductTrans"},
                         ds.Tables.Cast(Of DataTable)().Select(Function(t) t.TableName))
            Assert.Equal(last, CDate(ds.Tables("Tax").Rows(0)(0)))
        Finally
            ' Runs in Finally so the future date never stays behind. If it did, it would remain
            ' the last Tax sync for every later run. Matching the exact SyncDate deletes only this
            ' row.
            Run(Distributor, "DELETE FROM DosStockNsaleImportDetail WHERE ImportedTable = 'Tax' AND SyncDate = @p0", last)
        End Try
    End Sub

    <Fact>
    Public Sub ImportStockNSaleImport_ReplacesTheMonthsStockAndSales()
        ' A fresh month and fresh codes keep these rows apart from those of other tests and
        ' earlier runs.
        Dim month = NewMonth(), sold = NewCode(), unsold = NewCode(), stale = NewCode()
        ' This row is in the distributor's month but not in the upload. The assertion on landed
        ' codes below shows the import removed it.
        Run(Distributor, "INSERT INTO ProductTrans (ProductCode, MonthOfStatistics, SaleQuantity) VALUES (@p0, @p1, 9)", stale, month)
        ' The sold product carries full figures; the unsold one below has stock only, so its sale
        ' columns stay null.
        Run(Shop, "INSERT INTO ProductTrans (ProductCode, MonthOfStatistics, OpeningStock, SaleQuantity, SaleValue, StockInHand) VALUES (@p0, @p1, 20, 5, 62.5, 15)", sold, month)
        Run(Shop, "INSERT INTO ProductTrans (ProductCode, MonthOfStatistics, OpeningStock, StockInHand) VALUES (@p0, @p1, 4, 4)", unsold, month)
        ' The month's rows, then the shop's time of this sync
        Dim rows = Databases.Rows(Shop, "SELECT * FROM ProductTrans WHERE MonthOfStatistics = @p0 AND ProductCode IN (@p1, @p2); SELECT GETDATE() AS SyncDate", month, sold, unsold)
        ' The second result set holds the shop's clock at the time of reading. The service should
        ' record this value as the sync date.
        Dim syncDate = CDate(rows.Tables(1).Rows(0)("SyncDate"))

        ' For this method an empty answer means success; failures come back as text, as the later
        ' tests show.
        Assert.Equal("", Import("ProductTrans", rows, month))

        ' ORDER BY StockInHand puts unsold (4) before sold (15), so row 1 is the sold product. The
        ' stale row had no StockInHand; finding exactly two codes shows it was deleted, not just
        ' left out of the sort.
        Dim landed = Databases.Rows(Distributor, "SELECT ProductCode, SaleQuantity, SaleValue, StockInHand FROM ProductTrans WHERE MonthOfStatistics = @p0 ORDER BY StockInHand", month).Tables(0)
        Assert.Equal({unsold, sold}, landed.Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("ProductCode"))))
        Assert.Equal(62.5, CDbl(landed.Rows(1)("SaleValue")))
        Assert.Equal(15.0, CDbl(landed.Rows(1)("StockInHand")))
        ' Exactly one import-detail row carries the shop's sync time, so the service stored the
        ' date the shop sent rather than its own clock.
        Dim synced = Databases.Rows(Distributor, "SELECT COUNT(*) FROM DosStockNsaleImportDetail WHERE ImportedTable = 'ProductTrans' AND SyncDate = @p0", syncDate).Tables(0)
        Assert.Equal(1, CInt(synced.Rows(0)(0)))
        ' the web site's reports show the last ProductTrans sync: this one leaves none behind
        Run(Distributor, "DELETE FROM DosStockNsaleImportDetail WHERE ImportedTable = 'ProductTrans' AND SyncDate = @p0", syncDate)
    End Sub

    <Fact>
    Public Sub ImportStockNSaleImport_RefusesAFileOlderThanTheLastSync()
        ' The last recorded sync is a minute ago; the upload below claims a sync a day ago, which
        ' is older.
        Dim month = NewMonth(), kept = NewCode(), sent = NewCode(), lastSync = Date.Now.AddMinutes(-1)
        ' Drops the sub-second ticks, so 10:29:41.4567 becomes 10:29:41.0000. The value stored and
        ' the value the DELETE compares then match exactly, whatever rounding the column applies
        ' to fractions.
        lastSync = lastSync.AddTicks(-(lastSync.Ticks Mod TimeSpan.TicksPerSecond))
        Run(Distributor, "INSERT INTO DosStockNsaleImportDetail (ImportedTable, ImportDate, SyncDate) VALUES ('ProductTrans', @p0, @p0)", lastSync)
        ' A row already in the distributor's month. It must survive a refused import.
        Run(Distributor, "INSERT INTO ProductTrans (ProductCode, MonthOfStatistics, SaleQuantity) VALUES (@p0, @p1, 3)", kept, month)
        Run(Shop, "INSERT INTO ProductTrans (ProductCode, MonthOfStatistics, SaleQuantity) VALUES (@p0, @p1, 8)", sent, month)
        ' The sync date sent is the shop's time minus one day, so it is earlier than lastSync.
        ' That is the case the service refuses.
        Dim rows = Databases.Rows(Shop, "SELECT * FROM ProductTrans WHERE MonthOfStatistics = @p0 AND ProductCode = @p1; SELECT DATEADD(day, -1, GETDATE()) AS SyncDate", month, sent)

        Try
            ' The refusal text is compared exactly, including its leading and trailing spaces.
            Assert.Equal(" The File : ProductTrans Already Synced ", Import("ProductTrans", rows, month))
        Finally
            Run(Distributor, "DELETE FROM DosStockNsaleImportDetail WHERE ImportedTable = 'ProductTrans' AND SyncDate = @p0", lastSync)
        End Try

        ' Only the kept code remains: the refused file neither cleared the month nor added the
        ' sent product.
        Dim landed = Databases.Rows(Distributor, "SELECT ProductCode FROM ProductTrans WHERE MonthOfStatistics = @p0", month).Tables(0)
        Assert.Equal({kept}, landed.Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("ProductCode"))))
    End Sub

    <Fact>
    Public Sub ImportStockNSaleImport_UnknownDatabaseName()
        ' WHERE 1 = 0 gives an empty table that still has the shop's ProductTrans columns. The
        ' call fails on the database name before any row matters.
        Dim rows = Databases.Rows(Shop, "SELECT * FROM ProductTrans WHERE 1 = 0")
        ' A database name the service has no connection string for gives this answer.
        Assert.Equal("Connection String Not Available", Import("ProductTrans", rows, NewMonth(), "NoSuchDistributor"))
    End Sub

    <Fact>
    Public Sub UpdateSupplierPendings_ReplacesThePendingClaims()
        ' A claim of another division (D0) is already present. After the upload only CL-1 and CL-2
        ' are found, so the whole table is replaced, not just division D1.
        Run(Distributor, "INSERT INTO SupplierPendings (DivisionCode, ClaimDate, ClaimNo, ClaimAmt, AdjAmt, Balance) VALUES ('D0', @p0, 'CL-OLD', 10, 0, 10)", Date.Today)
        Dim claims As New DataTable("Table")
        claims.Columns.Add("DivisionCode", GetType(String))
        claims.Columns.Add("ClaimDate", GetType(Date))
        claims.Columns.Add("ClaimNo", GetType(String))
        claims.Columns.Add("ClaimAmt", GetType(Double))
        claims.Columns.Add("AdjAmt", GetType(Double))
        claims.Columns.Add("Balance", GetType(Double))
        ' CL-1's balance is its claim less its adjustment: 500 − 100 = 400, the value checked
        ' below.
        claims.Rows.Add("D1", Date.Today.AddDays(-40), "CL-1", 500.0, 100.0, 400.0)
        claims.Rows.Add("D1", Date.Today.AddDays(-10), "CL-2", 80.0, 0.0, 80.0)
        Dim rows As New DataSet()
        rows.Tables.Add(claims)

        ' Unlike Master, this method also takes the table name, and its success answer is
        ' "SUCCESS".
        Assert.Equal("SUCCESS", Soap.Call("UpdateSupplierPendings", "ServerIp", "127.0.0.1", "Databasename", Distributor, "bytInput", Upload(rows), "TblName", "SupplierPendings"))

        Dim landed = Databases.Rows(Distributor, "SELECT ClaimNo, Balance FROM SupplierPendings ORDER BY ClaimNo").Tables(0)
        Assert.Equal({"CL-1", "CL-2"}, landed.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("ClaimNo"))))
        Assert.Equal(400.0, CDbl(landed.Rows(0)("Balance")))
    End Sub

    <Fact>
    Public Sub UpdateSupplierPendings_KeepsTheClaimsWhenTheUploadFails()
        Run(Distributor, "INSERT INTO SupplierPendings (DivisionCode, ClaimDate, ClaimNo, ClaimAmt, AdjAmt, Balance) VALUES ('D0', @p0, 'CL-KEPT', 10, 0, 10)", Date.Today)
        Dim before = Databases.Rows(Distributor, "SELECT ClaimNo FROM SupplierPendings ORDER BY ClaimNo").Tables(0).Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))).ToArray()
        ' ClaimAmt is text here, so turning "twelve" into a number fails on the service side.
        Dim claims As New DataTable("Table")
        claims.Columns.Add("ClaimNo", GetType(String))
        claims.Columns.Add("ClaimAmt", GetType(String))
        claims.Rows.Add("CL-BAD", "twelve")
        Dim rows As New DataSet()
        rows.Tables.Add(claims)

        ' The answer is the message of the .NET format exception, passed back as plain text.
        Assert.Equal("Input string was not in a correct format.", Soap.Call("UpdateSupplierPendings", "ServerIp", "127.0.0.1", "Databasename", Distributor, "bytInput", Upload(rows), "TblName", "SupplierPendings"))

        Dim after = Databases.Rows(Distributor, "SELECT ClaimNo FROM SupplierPendings ORDER BY ClaimNo").Tables(0).Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))).ToArray()
        Assert.Contains("CL-KEPT", after)
        ' Comparing the whole list before and after shows the failed upload left the table exactly
        ' as it was, not emptied.
        Assert.Equal(before, after)
    End Sub

    <Fact>
    Public Sub UpdateManufacturerMaster_AddsThenUpdatesTheManufacturer()
        ' The M prefix keeps the code in the text form the Manufacturers key takes; NewCode alone
        ' is used as a number elsewhere.
        Dim code = "M" & NewCode()
        Run(Shop, "INSERT INTO Manufacturers (Manufacturercode, Manufacturername, Phone, isActive) VALUES (@p0, 'Acme Pharma', '0441234', 1)", code)
        ' The first upload adds the manufacturer; the second, after the rename in the shop, must
        ' update that same row.
        Assert.Equal("SUCCESS", Master("UpdateManufacturerMaster", Databases.Rows(Shop, "SELECT * FROM Manufacturers WHERE Manufacturercode = @p0", code)))
        ' The accented name checks that non-ASCII text survives the upload and the write to the
        ' distributor.
        Run(Shop, "UPDATE Manufacturers SET Manufacturername = 'Laboratoires Sérvier' WHERE Manufacturercode = @p0", code)
        Assert.Equal("SUCCESS", Master("UpdateManufacturerMaster", Databases.Rows(Shop, "SELECT * FROM Manufacturers WHERE Manufacturercode = @p0", code)))

        Dim landed = Databases.Rows(Distributor, "SELECT Manufacturername, Phone FROM Manufacturers WHERE Manufacturercode = @p0", code).Tables(0)
        ' A single row shows the second upload updated the manufacturer instead of adding a second
        ' one.
        Assert.Equal(1, landed.Rows.Count)
        Assert.Equal("Laboratoires Sérvier", landed.Rows(0)("Manufacturername"))
        Assert.Equal("0441234", landed.Rows(0)("Phone"))
    End Sub

    <Fact>
    Public Sub UpdateDivisionMaster_AddsTheDivision()
        Dim code = "D" & NewCode()
        Run(Shop, "INSERT INTO Divisions (DivisionCode, DivisionName, Manufacturercode, ExpiryDays, isActive) VALUES (@p0, 'Cardiac care', 'M1', 90, 1)", code)

        ' The division's columns, ExpiryDays included, go across as uploaded.
        Assert.Equal("SUCCESS", Master("UpdateDivisionMaster", Databases.Rows(Shop, "SELECT * FROM Divisions WHERE DivisionCode = @p0", code)))

        Dim landed = Databases.Rows(Distributor, "SELECT DivisionName, ExpiryDays FROM Divisions WHERE DivisionCode = @p0", code).Tables(0)
        Assert.Equal("Cardiac care", landed.Rows(0)("DivisionName"))
        Assert.Equal(90, CInt(landed.Rows(0)("ExpiryDays")))
    End Sub

    <Fact>
    Public Sub UpdateProductsMaster_AddsTheProductWithAtLeastUnitPacks()
        Dim code = NewCode()
        ' The shop product has PurchaseUnit 0.
        Run(Shop, "INSERT INTO Products (ProductCode, ProductName, DivisionCode, MRP, SaleUnit, PurchaseUnit, isActive) VALUES (@p0, 'Aspirin 75 mg', 'D1', 12.5, 10, 0, 1)", code)

        Assert.Equal("SUCCESS", Master("UpdateProductsMaster", Databases.Rows(Shop, "SELECT * FROM Products WHERE ProductCode = @p0", code)))

        Dim landed = Databases.Rows(Distributor, "SELECT ProductName, MRP, SaleUnit, PurchaseUnit FROM Products WHERE ProductCode = @p0", code).Tables(0)
        Assert.Equal("Aspirin 75 mg", landed.Rows(0)("ProductName"))
        Assert.Equal(12.5, CDbl(landed.Rows(0)("MRP")))
        Assert.Equal(10.0, CDbl(landed.Rows(0)("SaleUnit")))
        ' The zero purchase unit arrives as 1, while SaleUnit 10 arrives unchanged: a pack of zero
        ' is raised to one.
        Assert.Equal(1.0, CDbl(landed.Rows(0)("PurchaseUnit")))
    End Sub

    <Fact>
    Public Sub UpdateTaxMaster_AddsTheTax()
        Dim code = NewCode()
        Run(Shop, "INSERT INTO Tax (Taxcode, Description, Localsalestax, Mrpinclusive) VALUES (@p0, 'VAT 5%', 5, 1)", code)

        ' Taxcode comes from NewCode, so each run adds a tax no other run uses.
        Assert.Equal("SUCCESS", Master("UpdateTaxMaster", Databases.Rows(Shop, "SELECT * FROM Tax WHERE Taxcode = @p0", code)))

        Dim landed = Databases.Rows(Distributor, "SELECT Description, Localsalestax FROM Tax WHERE Taxcode = @p0", code).Tables(0)
        Assert.Equal("VAT 5%", landed.Rows(0)("Description"))
        Assert.Equal(5.0, CDbl(landed.Rows(0)("Localsalestax")))
    End Sub

    <Fact>
    Public Sub UpdateFreeSchemeMaster_AddsTheScheme()
        Dim code = NewCode(), product = NewCode()
        ' The scheme dates are sent as dates and compared as dates below, so they must keep their
        ' day and month through the upload.
        Run(Shop, "INSERT INTO FreeSchemes (Schemecode, Description, Productcode, Orderquantity, Freequantity, Fromdate, Todate, IsValid) VALUES (@p0, '10 + 1', @p1, 10, 1, @p2, @p3, 1)",
            code, product, New Date(2026, 1, 1), New Date(2026, 12, 31))

        Assert.Equal("SUCCESS", Master("UpdateFreeSchemeMaster", Databases.Rows(Shop, "SELECT * FROM FreeSchemes WHERE Schemecode = @p0", code)))

        Dim landed = Databases.Rows(Distributor, "SELECT Productcode, Freequantity, Todate FROM FreeSchemes WHERE Schemecode = @p0", code).Tables(0)
        Assert.Equal(product, CInt(landed.Rows(0)("Productcode")))
        Assert.Equal(1.0, CDbl(landed.Rows(0)("Freequantity")))
        Assert.Equal(New Date(2026, 12, 31), CDate(landed.Rows(0)("Todate")))
    End Sub

    <Fact>
    Public Sub UpdateProductTrans_UpdatesTheProductsMonth()
        Dim month = NewMonth(), code = NewCode()
        ' The distributor already has the product's month (sale 1, stock 30); the shop now says
        ' sale 6, stock 25.
        Run(Distributor, "INSERT INTO ProductTrans (ProductCode, MonthOfStatistics, SaleQuantity, StockInHand) VALUES (@p0, @p1, 1, 30)", code, month)
        Run(Shop, "INSERT INTO ProductTrans (ProductCode, MonthOfStatistics, SaleQuantity, StockInHand) VALUES (@p0, @p1, 6, 25)", code, month)

        Assert.Equal("SUCCESS", Master("UpdateProductTrans", Databases.Rows(Shop, "SELECT * FROM ProductTrans WHERE ProductCode = @p0 AND MonthOfStatistics = @p1", code, month)))

        Dim landed = Databases.Rows(Distributor, "SELECT SaleQuantity, StockInHand FROM ProductTrans WHERE ProductCode = @p0 AND MonthOfStatistics = @p1", code, month).Tables(0)
        ' One row holding the shop's figures shows the row was updated in place, not added beside
        ' the old one.
        Assert.Equal(1, landed.Rows.Count)
        Assert.Equal(6.0, CDbl(landed.Rows(0)("SaleQuantity")))
        Assert.Equal(25.0, CDbl(landed.Rows(0)("StockInHand")))
    End Sub

    <Fact>
    Public Sub UpdateMasters_RecordTheSyncOfEachUpload()
        ' Each master upload leaves a DosStockNsaleImportDetail row stamped with the server's time,
        ' which GetLastSyncDate then gives the shop.
        Dim since = CDate(Databases.Rows(Distributor, "SELECT GETDATE()").Tables(0).Rows(0)(0))
        ' The codes are chained: the division names the manufacturer, the product names the
        ' division, and the scheme names the product.
        Dim mfr = "M" & NewCode(), div = "D" & NewCode(), product = NewCode(), tax = NewCode(), scheme = NewCode()
        Run(Shop, "INSERT INTO Manufacturers (Manufacturercode, Manufacturername, isActive) VALUES (@p0, 'Sync Pharma', 1)", mfr)
        Run(Shop, "INSERT INTO Divisions (DivisionCode, DivisionName, Manufacturercode, isActive) VALUES (@p0, 'Sync care', @p1, 1)", div, mfr)
        Run(Shop, "INSERT INTO Products (ProductCode, ProductName, DivisionCode, SaleUnit, PurchaseUnit, isActive) VALUES (@p0, 'Sync 10 mg', @p1, 1, 1, 1)", product, div)
        Run(Shop, "INSERT INTO Tax (Taxcode, Description, Localsalestax) VALUES (@p0, 'VAT 12%', 12)", tax)
        Run(Shop, "INSERT INTO FreeSchemes (Schemecode, Description, Productcode, Orderquantity, Freequantity, IsValid) VALUES (@p0, '5 + 1', @p1, 5, 1, 1)", scheme, product)

        Assert.Equal("SUCCESS", Master("UpdateManufacturerMaster", Databases.Rows(Shop, "SELECT * FROM Manufacturers WHERE Manufacturercode = @p0", mfr)))
        Assert.Equal("SUCCESS", Master("UpdateDivisionMaster", Databases.Rows(Shop, "SELECT * FROM Divisions WHERE DivisionCode = @p0", div)))
        Assert.Equal("SUCCESS", Master("UpdateProductsMaster", Databases.Rows(Shop, "SELECT * FROM Products WHERE ProductCode = @p0", product)))
        Assert.Equal("SUCCESS", Master("UpdateTaxMaster", Databases.Rows(Shop, "SELECT * FROM Tax WHERE Taxcode = @p0", tax)))
        Assert.Equal("SUCCESS", Master("UpdateFreeSchemeMaster", Databases.Rows(Shop, "SELECT * FROM FreeSchemes WHERE Schemecode = @p0", scheme)))

        ' ProductTrans is left out because only the five master uploads are made here.
        For Each table In {"Manufacturers", "Divisions", "Products", "Tax", "FreeSchemes"}
            ' Master uploads stamp ImportDate and SyncDate alike. At least one row, not exactly
            ' one, because other tests may record syncs of the same tables after since.
            Dim synced = Databases.Rows(Distributor, "SELECT COUNT(*) FROM DosStockNsaleImportDetail WHERE ImportedTable = @p0 AND SyncDate >= @p1 AND ImportDate = SyncDate", table, since).Tables(0)
            Assert.True(CInt(synced.Rows(0)(0)) >= 1, table & " has no sync since " & since.ToString("s"))
        Next
    End Sub

    <Fact>
    Public Sub UpdateManufacturerMaster_AnswersDataThatIsNotDeflated()
        ' Plain ASCII XML rather than what Upload produces, so the method's reading of its input
        ' fails.
        Dim notDeflated = Text.Encoding.ASCII.GetBytes("<NewDataSet><Table><Manufacturercode>X</Manufacturercode></Table></NewDataSet>")
        ' The answer begins with the text of an argument-null exception. The rest of the message
        ' is not checked.
        Assert.StartsWith("Value cannot be null", Soap.Call("UpdateManufacturerMaster", "ServerIp", "127.0.0.1", "Databasename", Distributor, "bytInput", notDeflated))
    End Sub

    <Fact>
    Public Sub UpdateFreeSchemeMaster_AnswersDataThatIsNotDeflated()
        Dim notDeflated = Text.Encoding.ASCII.GetBytes("<NewDataSet><Table><Schemecode>1</Schemecode></Table></NewDataSet>")
        ' This method wraps the same message in "Err :[".
        Assert.StartsWith("Err :[Value cannot be null", Soap.Call("UpdateFreeSchemeMaster", "ServerIp", "127.0.0.1", "Databasename", Distributor, "bytInput", notDeflated))
    End Sub

    <Fact>
    Public Sub UpdateProductTrans_FaultsOnDataThatIsNotDeflated()
        Dim notDeflated = Text.Encoding.ASCII.GetBytes("<NewDataSet />")
        ' This method answers with a SOAP fault instead of text, and the fault message names the
        ' method.
        Dim fault = Assert.Throws(Of SoapFault)(Function() Soap.Call("UpdateProductTrans", "ServerIp", "127.0.0.1", "Databasename", Distributor, "bytInput", notDeflated))
        Assert.Contains("UpdateProductTrans()", fault.Message)
    End Sub
End Class
