' Copies one Batch record, looked up by its code, into a newly built Batch record and then deletes
' the record it was copied from. UpdateCurMonthBatchFromHistory does the whole job in one pass: it
' loads the source, creates the target on the same connection and transaction, copies the fields,
' writes the target, and removes the source. Because both objects use the caller's TempCon and
' TempTrans, the write and the delete commit or roll back together under the caller's control. The
' caller must supply an open connection and an active transaction.
Imports System.Data
Imports Microsoft.VisualBasic
Imports OptionLock = Fennoren.Win.ShopaidExceptions.DCE_OptionLock
Imports ItemLock = Fennoren.Win.ShopaidExceptions.DCE_ItemLock
Imports Fennoren


Partial Public Class CalcUtil

    ''' <summary>
    ''' The source is chosen only by BatchCode. Every copied field is taken from the loaded source
    ''' as it stands, with no recalculation of stock, margin or valuation figures.
    ''' </summary>
    Public Shared Sub UpdateCurMonthBatchFromHistory(ByVal BatchDet As Fennoren.DShopaid.Data4Sql.Batch, ByVal BatchCode As Long, ByVal TempCon As IDbConnection, ByVal TempTrans As IDbTransaction)
        Try
            Dim HistBatch As Fennoren.DShopaid.Data4Sql.Batch
            ' The filter is built by string concatenation, so BatchCode 1207 gives
            ' "BatchCode=1207". Since BatchCode is a Long, only digits and an optional minus sign
            ' can reach the text.
            HistBatch = New Fennoren.DShopaid.Data4Sql.Batch("BatchCode=" & BatchCode, TempCon, TempTrans, True, True)

            ' BatchDet is passed ByVal, so assigning a new object here does not change the
            ' caller's variable. Only the database rows are affected.
            BatchDet = New Fennoren.DShopaid.Data4Sql.Batch(TempCon, TempTrans)

            With BatchDet
                .BatchCode = HistBatch.BatchCode
                .ProductCode = HistBatch.ProductCode
                .Stock = HistBatch.Stock
                .FreeStock = HistBatch.FreeStock
                .DisStock = HistBatch.DisStock
                .TemporaryStock = HistBatch.TemporaryStock
                .DCTemporaryStock = HistBatch.DCTemporaryStock
                .GodownStock = HistBatch.GodownStock
                .VanStock = HistBatch.VanStock
                ' A string field that is Nothing on the source is skipped, so the target keeps
                ' whatever value its constructor gave it. SupplierCode, InvoiceNumber,
                ' OfferDescription, SubLocation, the five Attribute fields and AlphaBatchID follow
                ' the same rule.
                If HistBatch.BatchDescription IsNot Nothing Then
                    .BatchDescription = HistBatch.BatchDescription
                End If
                ' #12:00:00 AM# is the default Date value (year 1, midnight), which here is
                ' treated as "not set". A source date equal to it is skipped, so the target keeps
                ' its own value.
                If HistBatch.ExpiryDate <> #12:00:00 AM# Then
                    .ExpiryDate = HistBatch.ExpiryDate
                End If
                .PurchaseTaxCode = HistBatch.PurchaseTaxCode
                .PurchasePrice = HistBatch.PurchasePrice
                .PurchaseUnit = HistBatch.PurchaseUnit
                .SalesTaxCode = HistBatch.SalesTaxCode
                .SalePrice = HistBatch.SalePrice
                .SaleUnit = HistBatch.SaleUnit
                .MRP = HistBatch.MRP
                .TaxAmount = HistBatch.TaxAmount
                .SurchargeBeforeTax = HistBatch.SurchargeBeforeTax
                .SurchargeAfterTax = HistBatch.SurchargeAfterTax
                .ItemCost = HistBatch.ItemCost
                .Margin = HistBatch.Margin
                .MarginOnCost = HistBatch.MarginOnCost
                .MarginOnSale = HistBatch.MarginOnSale
                .MarginWithoutFreeOnCost = HistBatch.MarginWithoutFreeOnCost
                .MarginWithoutFreeOnSale = HistBatch.MarginWithoutFreeOnSale
                .PreviousMargin = HistBatch.PreviousMargin
                If HistBatch.SupplierCode IsNot Nothing Then
                    .SupplierCode = HistBatch.SupplierCode
                End If
                If HistBatch.InvoiceNumber IsNot Nothing Then
                    .InvoiceNumber = HistBatch.InvoiceNumber
                End If
                .Rate1 = HistBatch.Rate1
                .Rate2 = HistBatch.Rate2
                .ConsumerOffer = HistBatch.ConsumerOffer
                If HistBatch.OfferDescription IsNot Nothing Then
                    .OfferDescription = HistBatch.OfferDescription
                End If
                If HistBatch.LastReceivedDate <> #12:00:00 AM# Then
                    ' The date is copied as a Date, keeping its time of day and century. The
                    ' other received, sold and manufacturing dates are handled the same way,
                    ' as is ExpiryDate.
                    .LastReceivedDate = HistBatch.LastReceivedDate
                End If
                If HistBatch.LastSaleDate <> #12:00:00 AM# Then
                    .LastSaleDate = HistBatch.LastSaleDate

                End If
                If HistBatch.FirstRecivedDate <> #12:00:00 AM# Then
                    .FirstRecivedDate = HistBatch.FirstRecivedDate
                End If
                If HistBatch.FirstSoldDate <> #12:00:00 AM# Then
                    .FirstSoldDate = HistBatch.FirstSoldDate
                End If
                .ExciseDuty = HistBatch.ExciseDuty
                .RetailPrice = HistBatch.RetailPrice
                .RetailMargin = HistBatch.RetailMargin

                If HistBatch.ManufacturingDate <> #12:00:00 AM# Then
                    .ManufacturingDate = HistBatch.ManufacturingDate
                End If
                .LocationId = HistBatch.LocationId
                If HistBatch.SubLocation IsNot Nothing Then
                    .SubLocation = HistBatch.SubLocation
                End If
                ' The lock flag and BatchLockType are copied as they are, so the new record is
                ' locked exactly as the source was.
                .IsLocked = HistBatch.IsLocked
                .ConvFactor = HistBatch.ConvFactor
                .FSF = HistBatch.FSF
                .CSTStkValue = HistBatch.CSTStkValue
                .GrsStkValueatCost = HistBatch.GrsStkValueatCost
                .GrsStkValueatSale = HistBatch.GrsStkValueatSale
                .GrsStkValueatPurchase = HistBatch.GrsStkValueatPurchase
                .TaxStkValueatCost = HistBatch.TaxStkValueatCost
                .TaxStkValueatSale = HistBatch.TaxStkValueatSale
                .TaxStkValueatPurchase = HistBatch.TaxStkValueatPurchase
                .NetStkValueatCost = HistBatch.NetStkValueatCost
                .NetStkValueatSale = HistBatch.NetStkValueatSale
                .NetStkValueatPurchase = HistBatch.NetStkValueatPurchase
                .RackCode = HistBatch.RackCode
                .TempFreeStock = HistBatch.TempFreeStock
                .TempDisStock = HistBatch.TempDisStock
                ' BatchId is copied along with BatchCode, so the new record carries the same
                ' identifiers as the source it replaces.
                .BatchId = HistBatch.BatchId
                .StockistPrice = HistBatch.StockistPrice
                .BatchLockType = HistBatch.BatchLockType
                If HistBatch.Attribute1 IsNot Nothing Then
                    .Attribute1 = HistBatch.Attribute1
                End If
                If HistBatch.Attribute2 IsNot Nothing Then
                    .Attribute2 = HistBatch.Attribute2
                End If
                If HistBatch.Attribute3 IsNot Nothing Then
                    .Attribute3 = HistBatch.Attribute3
                End If
                If HistBatch.Attribute4 IsNot Nothing Then
                    .Attribute4 = HistBatch.Attribute4
                End If
                If HistBatch.Attribute5 IsNot Nothing Then
                    .Attribute5 = HistBatch.Attribute5
                End If
                If HistBatch.AlphaBatchID IsNot Nothing Then
                    .AlphaBatchID = HistBatch.AlphaBatchID
                End If
                .FreeStockValueatCost = HistBatch.FreeStockValueatCost
                .FreeStockTaxatCost = HistBatch.FreeStockTaxatCost
                .FreeStockValueatPurchaseprice = HistBatch.FreeStockValueatPurchaseprice
                .FreeStockValueatSaleprice = HistBatch.FreeStockValueatSaleprice
                .FreeStockTaxatPurchaseprice = HistBatch.FreeStockTaxatPurchaseprice
                .FreeStockTaxatSalePrice = HistBatch.FreeStockTaxatSalePrice
                .ReservedStock = HistBatch.ReservedStock
                .ReservedFreeStock = HistBatch.ReservedFreeStock
                .ReservedDisStock = HistBatch.ReservedDisStock
                .StockExist = HistBatch.StockExist

                .StockCorrection = HistBatch.StockCorrection
                .CountedStock = HistBatch.CountedStock
                .StockDiscrepancy = HistBatch.StockDiscrepancy
                .LooseQtyasNewBatch = HistBatch.LooseQtyasNewBatch

                ' Update runs before Delete. If Update throws, the source row is never deleted.
                ' Both calls run in TempTrans, so a rollback by the caller undoes either step.
                BatchDet.Update()
                HistBatch.Delete()
            End With
        Catch ex As Exception
            ' Any failure goes back to the caller, which owns the transaction and decides whether
            ' to roll back.
            Throw ex
        Finally
        End Try
    End Sub

End Class
