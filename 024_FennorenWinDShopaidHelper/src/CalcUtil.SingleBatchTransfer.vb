' Manages batch-level stock for a product. Two queries report the total positive stock and its
' cost value, and a merge routine folds every other batch of a product into one surviving batch.
' The merge draws one SA number, writes a negative adjustment for each batch with stock and one
' combined positive adjustment for the survivor, then moves the emptied batches to H_Batches. Each
' adjustment goes through UpdateStockAdjustment, which prices the movement from the live batch or
' from the month-end snapshot for the transaction's month, writes a ProductSaleInformation row and
' shifts stock in Batches, H_Batches and MonthEndBatches, all on the caller's connection and
' transaction.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data4Sql

Partial Public Class CalcUtil
#Region "Single batch transfer code"
    ''' <summary>
    ''' Sums only batches with positive stock for one product at one location. StockValue is the sum
    ''' of ItemCost times Stock per batch, so batches at cost 10 with 3 units and cost 12 with 2
    ''' units give Stock 5 and StockValue 54.
    ''' </summary>
    Public Function GettingStockandStockValue4SingleBatch(ByVal Pcode As Integer, ByVal LocationID As Integer, Optional ByVal TransCon As IDbConnection = Nothing, Optional ByVal Trans As IDbTransaction = Nothing) As StockandStockValue
        Dim tds As DataSet = Util.GetDataSet4Query("Select IsNull(Sum(ItemCost),0) ItemCost, IsNull(Sum(Stock),0) Stock, IsNull(Sum(IsNull(ItemCost,0)*IsNull(Stock,0)),0) StockVal From Batches Where Stock > 0 And ProductCode=" & Pcode & _
            " and LocationID=" & LocationID, TransCon, Trans)
        Dim ret As StockandStockValue
        ' An aggregate query without GROUP BY returns one row even when no batch matches, and the
        ' IsNull wrappers turn that case into zeros. The fallback to the unassigned ret is reached
        ' only when the query yields no table.
        If tds.Tables.Count > 0 AndAlso tds.Tables(0).Rows.Count > 0 Then
            Dim Stockandstockval As New StockandStockValue
            Stockandstockval.StockValue = CDbl(tds.Tables(0).Rows(0)("StockVal"))
            Stockandstockval.Stock = CDbl(tds.Tables(0).Rows(0)("Stock"))
            Return Stockandstockval
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Gives the same totals as GettingStockandStockValue4SingleBatch, narrowed to batches whose
    ''' SalePrice equals the given value as written into the SQL text. Here the connection and
    ''' transaction are required.
    ''' </summary>
    Public Function GettingStockandStockValue4SingleBatchBasedOnRate(ByVal Pcode As Integer, ByVal LocationID As Integer, ByVal SalePrice As Double, ByVal TransCon As IDbConnection, ByVal Trans As IDbTransaction) As StockandStockValue
        Dim tds As DataSet = Util.GetDataSet4Query("Select IsNull(Sum(ItemCost),0) ItemCost, IsNull(Sum(Stock),0) Stock, IsNull(Sum(IsNull(ItemCost,0)*IsNull(Stock,0)),0) StockVal From Batches Where Stock > 0 And ProductCode=" & Pcode & " and LocationID=" & LocationID & " and SalePrice=" & SalePrice, TransCon, Trans)
        Dim ret As StockandStockValue
        If tds.Tables.Count > 0 AndAlso tds.Tables(0).Rows.Count > 0 Then
            Dim Stockandstockval As New StockandStockValue
            Stockandstockval.StockValue = CDbl(tds.Tables(0).Rows(0)("StockVal"))
            Stockandstockval.Stock = CDbl(tds.Tables(0).Rows(0)("Stock"))
            Return Stockandstockval
        End If
        Return ret
    End Function

    ''' <summary>
    ''' The batch named by BCode survives. Every other batch of the product, at any location, has
    ''' its positive stock moved into it and is then archived and deleted.
    ''' </summary>
    Public Sub SingleMergeBatches(ByVal Pcode As Integer, ByVal BCode As Integer, ByVal Con As IDbConnection, ByVal Trans As IDbTransaction, ByVal TransDate As Date, ByVal Remarks As String)
        Dim j As Integer
        Dim TDs As DataSet
        Try
            ' A BCode that does not belong to this product, or whose lookup throws, is treated as
            ' not given.
            If BCode <> 0 Then
                Try
                    TDs = New DataSet
                    TDs = Util.GetDataSet4Query("Select * From Batches Where BatchCode = " & BCode & " And ProductCode=" & Pcode, Con, Trans)
                    If TDs.Tables.Count = 0 OrElse TDs.Tables(0).Rows.Count = 0 Then
                        BCode = 0
                    End If
                Catch ex As Exception
                    BCode = 0
                End Try
            End If
            ' Without a usable BCode, the product's highest BatchCode becomes the survivor. If the
            ' product has no batches, BCode stays 0.
            If BCode = 0 Then
                TDs = New DataSet
                TDs = Util.GetDataSet4Query("Select * From Batches Where BatchCode=(Select Max(BatchCode) From Batches Where ProductCode = " & Pcode & ") And ProductCode=" & Pcode, Con, Trans)
                If TDs.Tables.Count > 0 AndAlso TDs.Tables(0).Rows.Count > 0 Then
                    BCode = TDs.Tables(0).Rows(0)("BatchCode")
                End If
            End If

            TDs = New DataSet
            ' Selects all the product's batches except the survivor, including those with zero or
            ' negative stock, which are archived without an adjustment.
            TDs = Util.GetDataSet4Query("Select * From Batches Where BatchCode <> " & BCode & " And ProductCode=" & Pcode, Con, Trans)

            If TDs.Tables.Count > 0 AndAlso TDs.Tables(0).Rows.Count > 0 Then
                Dim Stock As Double
                Dim SANumber As Integer
                Dim BatchStockAdjustment As Double
                SANumber = 0
                BatchStockAdjustment = 0
                Dim Ser As NumberSeries4Terminal
                For j = 0 To TDs.Tables(0).Rows.Count - 1
                    If TDs.Tables(0).Rows(j)("Stock") > 0 Then
                        ' One SA number is drawn from terminal 1's series only when the first
                        ' batch with stock is met, and the series is saved at once. All
                        ' adjustments of one merge share that number, and a merge that moves no
                        ' stock consumes none.
                        If SANumber = 0 Then
                            Ser = New NumberSeries4Terminal("TerminalNo=1 And SeriesName='SA'", Con, Trans, True)
                            SANumber = Ser.LastBillNo + 1
                            Ser.LastBillNo += 1
                            Ser.Update()
                        End If

                        Stock = TDs.Tables(0).Rows(j)("Stock")
                        ' This negative adjustment must run before the delete below, because
                        ' UpdateStockAdjustment reloads the batch from Batches. It also brings the
                        ' batch's stock to zero, so the archived copy in H_Batches carries stock
                        ' 0.
                        UpdateStockAdjustment(TDs.Tables(0).Rows(j)("BatchCode"), -1 * Stock, ADJUSTMENTTYPE.PURCHASE, SANumber, 1, "SA", TransDate, Con, Trans, 15, Remarks)
                        BatchStockAdjustment = BatchStockAdjustment + Val(TDs.Tables(0).Rows(j)("Stock"))
                    End If
                    ' Each other batch is flagged StockExist = 0, copied into H_Batches stamped
                    ' with the first of the current month, then removed from Batches.
                    Util.Update("Batches", "StockExist = 0", Con, Trans, "BatchCode = " & TDs.Tables(0).Rows(j)("BatchCode"), Nothing)
                    Util1.InsertTable(Con, Trans, "Batches", "H_Batches", "BatchCode=" & TDs.Tables(0).Rows(j)("BatchCode"), Nothing, "MonthOfStatistics='" & Format(Util.GetDate(Nothing, Nothing, ""), "MM/01/yy") & "'", Nothing, Nothing)
                    Util.Delete("Batches", Con, Trans, "BatchCode=" & TDs.Tables(0).Rows(j)("BatchCode"))
                Next
                ' The survivor receives the total in one entry. Batches holding 5 and 3 units get
                ' -5 and -3, and the survivor gets +8, all under the same SA number.
                If BatchStockAdjustment <> 0 Then
                    UpdateStockAdjustment(BCode, BatchStockAdjustment, ADJUSTMENTTYPE.PURCHASE, SANumber, 1, "SA", TransDate, Con, Trans, 15, Remarks)
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Records one stock movement of StkAdj units on a batch as a ProductSaleInformation row, then
    ''' applies it to the stock columns. A negative StkAdj lowers stock.
    ''' </summary>
    Private Sub UpdateStockAdjustment(ByVal BatchCode As Long, ByVal StkAdj As Double, ByVal AdjType As ADJUSTMENTTYPE, ByVal TransactionNumber As Long, ByVal TerminalNumber As Integer, ByVal SeriesName As String, ByVal TransDate As Date, ByVal Con As IDbConnection, ByVal Trans As IDbTransaction, ByVal AdjId As Integer, ByVal Remarks As String)
        Dim TranDate As Date
        Try
            ' Reduces TransDate to the first of its month so it can be compared month to month
            ' with the current date below.
            TranDate = Format(TransDate, "01/MM/yy")
            Dim D As Batch
            Dim Pr As Product
            Dim Nt As NetAmount
            ' In the current month, prices come from the live batch. For an earlier month they
            ' come from that month's MonthEndBatch snapshot, which is created on demand when it
            ' does not exist yet.
            If TranDate = Format(Util.GetDate(Nothing, Nothing, ""), "01/MM/yy") Then

                D = New Data4Sql.Batch("BatchCode=" & BatchCode, Con, Trans, False, True)
                Pr = New Product("ProductCode=" & D.ProductCode, Con, Trans, False)
                Nt = ComputeNetSales(StkAdj, D.MRP, D.SalePrice, D.SaleUnit, D.PurchaseUnit, D.PurchaseTaxCode, D.SalesTaxCode, True, 0, 0, 0, False, 0, 0, 0, False, 0, False)
            Else
                Dim M As MonthEndBatch
                Dim MonthEndBatchWhrClause As String = "MonthOfStatistics='" & Format(TranDate, "MM/dd/yy") & "' And BatchCode=" & BatchCode
                Try
                    M = New Data4Sql.MonthEndBatch(MonthEndBatchWhrClause, Con, Trans, True)
                Catch ex As MonthEndBatchNotFoundException
                    Util.CreateMonthEndBatches(TranDate, BatchCode, Con, Trans, Nothing)
                    M = New Data4Sql.MonthEndBatch(MonthEndBatchWhrClause, Con, Trans, True)
                End Try
                ' Even for an earlier month, cost, location, units and the other descriptive
                ' fields below are taken from the live batch. Only the product lookup and the
                ' net-amount prices use the snapshot.
                D = New Data4Sql.Batch("BatchCode=" & BatchCode, Con, Trans, False, True)
                Pr = New Product("ProductCode=" & M.ProductCode, Con, Trans, False)
                Nt = ComputeNetSales(StkAdj, M.MRP, M.SalePrice, M.SaleUnit, M.PurchaseUnit, M.PurchaseTaxCode, M.SalesTaxCode, True, 0, 0, 0, False, 0, 0, 0, False, 0, False)
            End If

            Dim objProductSaleInformation As New Data4Sql.ProductSaleInformation(Con, Trans)
            With objProductSaleInformation
                .SeriesTransID = 16
                .Terminalnumber = 1
                .Productcode = Pr.ProductCode
                .Producttype = Pr.ProductType
                .Schedulecode = Pr.ScheduleCode
                If Pr.AlternateProductCode IsNot Nothing Then
                    .Productalternatecodes = Pr.AlternateProductCode
                End If
                .BillNumber = TransactionNumber
                ' The bill number text is the series name, a two-digit terminal and a six-digit
                ' number, so "SA", 1 and 42 give "SA01000042".
                .BNumber = SeriesName & Format(TerminalNumber, "00") & Format(TransactionNumber, "000000")
                .SeriesName = SeriesName
                .Transactiondate = Format(TransDate, "dd/MM/yy")
                .Transactiontime = Util.GetDateTime(Nothing, Nothing)
                .Quantity = StkAdj
                .Batchcode = BatchCode
                If D.BatchDescription IsNot Nothing Then
                    .Batchdescription = D.BatchDescription
                End If
                ' A Date equal to its default midnight value means not set, so expiry and
                ' manufacturing dates are copied only when the batch holds one.
                If D.ExpiryDate <> #12:00:00 AM# Then .Expirydate = D.ExpiryDate
                .Taxid = Pr.TaxId
                .Itemcost = D.ItemCost
                .Adjustmenttype = AdjType
                .AdjustmentId = AdjId
                .MRP = D.MRP
                .Rate = D.SalePrice
                .Locationid = D.LocationId

                .Purchaseunit = D.PurchaseUnit
                .Saleunit = D.SaleUnit
                .Salestaxcode = D.SalesTaxCode
                .PurchaseTaxCode = D.PurchaseTaxCode
                .Username = Util.UserName

                .Surchargebeforetax = D.SurchargeBeforeTax
                .Surchargeaftertax = D.SurchargeAfterTax
                .AdjustmentMode = "P"
                If Remarks <> "" Then
                    .Remarks = Remarks
                End If
                .IsStatisticsUpdated = True
                .PurchasePrice = D.PurchasePrice
                .RetailerPrice = D.RetailPrice
                If D.ManufacturingDate <> #12:00:00 AM# Then .ManufacturingDate = D.ManufacturingDate
                .SalePrice = D.SalePrice
                If Pr.ManufacturerCode Is Nothing = False Then
                    .ManufacturerCode = Pr.ManufacturerCode
                End If

                If Pr.DivisionCode Is Nothing = False Then
                    .DivisionCode = Pr.DivisionCode
                End If
                .RackCode = D.RackCode

                .Taxamount = Nt.VATAmount
                .Transactionamount = Nt.GrossAmount
                .CST = Nt.CSTAmount
                .TaxonMRP = Nt.TaxonMRPAmount
                .IsTaxInclusive = Nt.TaxInclusive
                .ReworkedSalePrice = Nt.ReworkedSalePrice
                .ReworkedMRP = Nt.ReworkedMRP
                .CESSAmount = Nt.CESSAmt

                ' Cost of sales is per-unit cost scaled by quantity over purchase unit, so item
                ' cost 120, quantity -5 and purchase unit 10 give -60.
                .CostOfSales = Val(.Itemcost) * Val(.Quantity) / Val(.Purchaseunit)
            End With
            objProductSaleInformation.Update()

            ' The same increment is applied to the live batch, its archived copy and every
            ' month-end snapshot from the transaction's month onward, so later month-end figures
            ' include the movement. Tables with no row for the batch are simply not matched.
            Dim StockUpdate As String = "Stock=Stock+ " & StkAdj
            Util.Update("Batches", StockUpdate, Con, Trans, "BatchCode=" & BatchCode, Nothing)
            Util.Update("H_Batches", StockUpdate, Con, Trans, "BatchCode=" & BatchCode, Nothing)
            Util.Update("MonthEndBatches", StockUpdate, Con, Trans, "BatchCode=" & BatchCode & " And MonthOfStatistics>='" & Format(TransDate, "MM/01/yy") & "'", Nothing)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region
End Class
