Imports Fennoren.DShopaid.Data4Sql

' Sales, purchase and scheme helpers of the data library (025 SaleInformation, PurchaseTrans,
' FreeScheme).
<Collection("Shop")>
Public Class SalesTests

    ' A bill's lines come as an XML copy of the bill, cancelled lines left out.
    <Fact>
    Public Sub BillCopyListsTheBillsLines()
        Dim pc = ShopDb.NewCode(), bill = "SB" & pc
        Using con = ShopDb.Open()
            Try
                ShopDb.Run(con, "INSERT INTO Products (ProductCode, ProductName) VALUES (@p0, 'Vitamin C')", pc)
                ShopDb.Run(con, "INSERT INTO ProductSaleInformation (ID, BNumber, Transactiondate, Productcode, Quantity, Batchdescription, Transactionamount, Freequantity, MRP, Rate, Discountamount, Transactionvalidity) VALUES " &
                           "(@p0, @p1, '2026-05-06', @p0, 2, 'VC1', 40, 1, 25, 20, 0, 0), (@p2, @p1, '2026-05-06', @p0, 9, 'VC2', 90, 0, 25, 10, 0, 1)", pc, bill, pc + 1)
                Dim xml As New Xml.XmlDocument()
                xml.LoadXml(SaleInformation.GetBillDetail(con, bill, "2026-05-06"))
                Dim lines = xml.SelectNodes("/BillDetails/BillDetail")
                Assert.Equal(1, lines.Count)
                Dim l = CType(lines(0), Xml.XmlElement)
                Assert.Equal("Vitamin C", l.GetAttribute("ProductName"))
                Assert.Equal("VC1", l.GetAttribute("BatchDesc"))
                Assert.Equal("40", l.GetAttribute("Amount"))
            Finally
                ShopDb.Run(con, "DELETE FROM ProductSaleInformation WHERE BNumber = @p0", bill)
                ShopDb.Run(con, "DELETE FROM Products WHERE ProductCode = @p0", pc)
            End Try
        End Using
    End Sub

    ' A product has batches to buy against once a valid goods receipt (series 3) holds it, live or
    ' moved to history.
    <Fact>
    Public Sub ReceivedProductHasBatches()
        Dim pc = ShopDb.NewCode()
        Using con = ShopDb.Open()
            Try
                Assert.False(PurchaseTrans.IsBatchExists(pc, con))
                ShopDb.Run(con, "INSERT INTO PurchaseTrans (ID, Productcode, SeriesTransID, TransactionValidity) VALUES (@p0, @p0, 3, 1)", pc)
                Assert.False(PurchaseTrans.IsBatchExists(pc, con))
                ShopDb.Run(con, "INSERT INTO h_PurchaseTrans (ID, Productcode, SeriesTransID, TransactionValidity) VALUES (@p0, @p0, 3, 0)", pc)
                Assert.True(PurchaseTrans.IsBatchExists(pc, con))
            Finally
                ShopDb.Run(con, "DELETE FROM PurchaseTrans WHERE Productcode = @p0", pc)
                ShopDb.Run(con, "DELETE FROM h_PurchaseTrans WHERE Productcode = @p0", pc)
            End Try
        End Using
    End Sub

    ' A free scheme is found by product, batch, free-stock factor (to two places) and discount;
    ' a deleted one is not; new schemes number on from the last.
    <Fact>
    Public Sub FreeSchemeIsFoundByItsTerms()
        Dim pc = ShopDb.NewCode(), sc = ShopDb.NewCode()
        Using con = ShopDb.Open()
            Try
                ShopDb.Run(con, "INSERT INTO FreeSchemes (SchemeCode, ProductCode, BatchCode, FSF, Discounttype, Discountvalue, FreeProductCode, IsDeleted) VALUES " &
                           "(@p0, @p1, 7, 10.004, 1, 5, @p1, 0), (@p2, @p1, 8, 10, 1, 5, @p1, 1)", sc, pc, sc + 1)
                Dim fs As New FreeScheme("SchemeCode = " & sc, con)
                Assert.Equal(CLng(sc), fs.CheckScheme(con, pc, 7, 10, 1, 5, pc))
                Assert.Equal(0L, fs.CheckScheme(con, pc, 7, 10, 1, 6, pc))
                Assert.Equal(0L, fs.CheckScheme(con, pc, 8, 10, 1, 5, pc))
                Using tr = con.BeginTransaction()
                    Assert.True(FreeScheme.GetLastSchemeCode(con, tr) >= sc + 1)
                    tr.Commit()
                End Using
            Finally
                ShopDb.Run(con, "DELETE FROM FreeSchemes WHERE ProductCode = @p0", pc)
            End Try
        End Using
    End Sub
End Class
