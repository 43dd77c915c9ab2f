Imports Util = Fennoren.Win.DShopaid.Helper.Util

' The pharmacy-network order file of a bill (Util.CreatePNetFile): a header line and one
' line per product, written to the network folder the options name. Paths are Windows style
' ("folder\file"): run.sh runs Mono with MONO_IOMAP=all.
<Collection("Shop")>
Public Class PNetTests
    ''' <summary>
    ''' The constructor runs before each test and calls Shop.Start, which sets the day-first culture
    ''' and points Util's shared server, database, user and user connection at the test database
    ''' before Util.CreatePNetFile reads them.
    ''' </summary>
    Public Sub New()
        Shop.Start()
    End Sub

    <Fact>
    Public Sub BillBecomesANetworkFile()
        ' NewCode gives a number from 100000000 to 999999999, and the bill number keeps only its
        ' last four digits: for code 123456789, code Mod 10000 is 6789, so bill is "SB06789". A
        ' smaller remainder such as 42 gives a shorter bill, "SB042".
        Dim code = ShopDb.NewCode(), bill = "SB0" & (code Mod 10000), day = New Date(2026, 5, 6)
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "pnet" & code)
        Using con = ShopDb.Open()
            Try
                ' SetOption first deletes any row with the same key, so each value set here
                ' replaces whatever the database held, whatever its group.
                Shop.SetOption(con, 2, "createpnetfile", "1")
                Shop.SetOption(con, 1, "Pnetpath", dir)
                Shop.SetOption(con, 1, "UniversalShopCode", "AB12")
                Shop.SetOption(con, 1, "PharmaNet File Transfer Based On", "1")
                ShopDb.Run(con, "INSERT INTO Customers (Customercode, Customername, CustomerUniversalCode, PackageType) VALUES (@p0, 'City Chemist', 'C77', 1)", code)
                ShopDb.Run(con, "INSERT INTO Products (ProductCode, ProductName, AlternateProductCode, UnitDescription) VALUES (@p0, 'Paracetamol 500', 'PCM500', 'STRIP')", code)
                ' The bill stores its numeric part in BillNumber and the full text in BNumber. Its
                ' total, 105, is the gross 100 plus the tax 5; Transactionvalidity 0 is the value
                ' the other tests give to a live row.
                ShopDb.Run(con, "INSERT INTO SaleInformation (SeriesTransID, BillDate, BillNumber, BNumber, SeriesName, Customercode, Billamount, GrossAmount, TaxAmount, Totalitems, Totalquantity, Transactionvalidity) " &
                           "VALUES (1, @p0, @p1, @p2, 'SB', @p3, 105, 100, 5, 1, 10, 0)", day, code Mod 10000, bill, code)
                ShopDb.Run(con, "INSERT INTO ProductSaleInformation (ID, SeriesTransID, BNumber, Transactiondate, Productcode, Batchdescription, Quantity, Saleunit, Rate, MRP, Transactionamount, Taxamount, Transactionvalidity) " &
                           "VALUES (@p0, 1, @p1, @p2, @p3, 'LOT9', 10, 1, 10, 12, 100, 5, 0)", code, bill, day, code)
                ' This is called with the text bill number, the bill day and the series name,
                ' matching the SeriesName written to SaleInformation.
                Util.CreatePNetFile(bill, day, "SB")
                ' For bill "SB06789" the name is "AB12", then "1D", then "6" (the fourth character
                ' from the end), then "." and "789" (the last three characters): "AB121D6.789".
                Dim file = IO.Path.Combine(dir, "AB121D" & bill.Substring(bill.Length - 4, 1) & "." & bill.Substring(bill.Length - 3))
                Assert.True(IO.File.Exists(file), file)
                Dim lines = IO.File.ReadAllLines(file)
                ' The file holds exactly two lines: one header for the bill and one line for its
                ' single product.
                Assert.Equal(2, lines.Length)
                Dim head = lines(0).Split(";"c)
                Assert.Equal("AB12", head(0).Trim())
                Assert.Equal("C77", head(1).Trim())
                Assert.Equal(bill, head(2).Trim())
                ' The bill day 6 May 2026 is written day first, with dashes between the parts.
                Assert.Equal("06-05-2026", head(3).Trim())
                ' Header field 5 holds the bill amount 105 with two decimals, not the gross 100.
                Assert.Equal("105.00", head(5).Trim())
                Dim item = lines(1).Split(";"c)
                Assert.Equal("1", item(0).Trim())
                Assert.Equal("PCM500", item(1).Trim())
                Assert.Equal("LOT9", item(4).Trim())
                Assert.Equal("10", item(6).Trim())
                ' Field 7 reads 105.00, the line's amount of 100 plus its tax of 5, rather than
                ' the Transactionamount alone.
                Assert.Equal("105.00", item(7).Trim())
                ' This checks only that field 3 does not hold the product's name; the test does
                ' not fix what it does hold.
                Assert.NotEqual("Paracetamol 500", item(3).Trim())
            Finally
                Shop.SetOption(con, 2, "createpnetfile", Nothing)
                ShopDb.Run(con, "DELETE FROM ProductSaleInformation WHERE ID = @p0", code)
                ShopDb.Run(con, "DELETE FROM SaleInformation WHERE BNumber = @p0", bill)
                ShopDb.Run(con, "DELETE FROM Products WHERE ProductCode = @p0", code)
                ShopDb.Run(con, "DELETE FROM Customers WHERE Customercode = @p0", code)
                ' The folder is removed only if it exists, so the cleanup still finishes when the
                ' file was never written.
                If IO.Directory.Exists(dir) Then IO.Directory.Delete(dir, True)
            End Try
        End Using
    End Sub

    ' With the option off no file is made.
    <Fact>
    Public Sub NoFileWhenTheOptionIsOff()
        Using con = ShopDb.Open()
            ' "0" is stored rather than deleting the row, so the check below covers an option that
            ' is present but switched off.
            Shop.SetOption(con, 2, "createpnetfile", "0")
            Assert.Null(Util.CreatePNetFile("SB0001", Date.Today, "SB"))
            Shop.SetOption(con, 2, "createpnetfile", Nothing)
        End Using
    End Sub
End Class
