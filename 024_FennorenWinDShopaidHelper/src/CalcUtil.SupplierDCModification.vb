' Reverses a supplier DC so that it can be entered again. The method snapshots the DC into
' modification tables, writes back each line's batch, product and supplier statistics, and deletes
' the pending rows. It runs inside one read-committed transaction on a connection it opens itself.
' The order is fixed. First it checks the series, the allowed days, the current month, whether the
' DC is processed or cancelled, and the user's confirmation. Then it counts the modification and
' archives the DC before the reversal loop deletes it. Any exception rolls back, and the
' connection is always closed in Finally.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data4Sql
Imports System.Security.Cryptography
Imports System.Drawing
Imports System.Windows.forms
Imports Microsoft.VisualBasic
Imports DevExpress.XtraEditors

Partial Public Class CalcUtil
#Region "SupplierDC Modfication"

    ''' <summary>
    ''' Returns True only after a commit, and False on any validation failure, a declined prompt or
    ''' an exception. The early Exit Function paths leave the Boolean at its default of False. When
    ''' SupplierDCModify is False, TransCount stays 0. The modification-info and detail queries then
    ''' filter on SeriesTransId=0, while Where still uses the literal 19.
    ''' </summary>
    Public Shared Function ModifySupplierDc(ByVal SupplierDCModify As Boolean, ByVal GrnNo As Integer, ByVal GrnDate As Date, ByVal InvSeries As String) As Boolean
        Dim tran As IDbTransaction
        Dim table As DataTable
        Dim datasetval As DataSet
        Dim datasetmodvalue As DataSet
        Dim dataset As DataSet
        Dim i As Short
        Dim con As IDbConnection
        Dim InvNo As String
        Dim FreeStk As Integer
        Dim PendingSupplierDCHeader As PendingSupplierDCHeader
        Dim Where As String
        Dim suppliercode As String
        Dim table1 As DataTable
        Dim rupess As Double
        Dim Tunit_Remaining_Qnty As Double
        Dim BatchCode As Long

        Dim ProductTrans As ProductTrans
        Dim SupplierTrans As SupplierTrans
        Dim TransCount As Short
        Dim SupplierDCModifiedInformation As SupplierDCModifiedInformation
        Dim Updated As Boolean

        Dim Batch As Batch
        Dim NoComBatch As Batch

        ' Set to 1 when a line's quantity is not fully covered by the batch's stock. It decides
        ' whether UpdateTempStock is called after the line's statistics are adjusted.
        Dim Available As Integer = 0

        Updated = False

        Dim TerminalNumberseries As NumberSeries
        Dim Nseries As NumberSeries4Terminal
        Dim LBillNo As Integer
        Dim ModifiedDcHead As MPendingSupplierDCHeader
        Dim PendingSupplierDcDetail As PendingSupplierDCDetail
        Try

            ' An empty series name is refused before any connection is opened, so no cleanup is
            ' needed on this path.
            If InvSeries = "" Then
                XtraMessageBox.Show("Select Series Name ", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            ' Single quotes are doubled because the series name is concatenated into SQL string
            ' literals. The raw InvSeries is still used where it is assigned to entity properties
            ' or used as the back-date key.
            Dim SqlSeries As String = Replace(InvSeries, "'", "''")

            con = GetConnection()
            con.Open()

            ' Decides later whether batch temporary stock is raised in the partial-stock and
            ' zero-stock paths (CostOpt = 0). The unadjusted product statistics always get the
            ' shortfall.
            Dim CostOpt As Short = GetOptionParameter(5, "Maintain TempStock In", True, False, Nothing, Nothing, Nothing)


            ' A False result from the allowed-days check returns False without a message from this
            ' method. No transaction exists yet at this point.
            If CheckTransactionDays(GrnDate, 5, "SupplierDC Modification Days", Nothing, "") = True Then

                ' Loaded with no transaction. Its SeriesName is later used to find terminal 1's
                ' number series row.
                TerminalNumberseries = New NumberSeries("TransId=17", con, Nothing, False)
                ' Both month and year must match the current date. For example, a DC dated in
                ' March of last year is refused even in March of this year.
                If Month(GrnDate) <> Month(GetDate(Nothing, Nothing, "")) Or Year(GrnDate) <> Year(GetDate(Nothing, Nothing, "")) Then
                    XtraMessageBox.Show("Cann't Modify Previous Month DC!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Function
                End If
                ' TransCount feeds the back-date key, the modification-info lookup and insert, and
                ' the pending-detail query below.
                If SupplierDCModify = True Then
                    TransCount = 19
                End If


                ' Shared filter for the processed-header check, both pending-header loads and the
                ' detail read in the reversal loop. The date is written as MM/dd/yy inside the SQL
                ' literal.
                Where = "DcNumber=" & GrnNo & " and DcDate='" & Format(GrnDate, "MM/dd/yy") & "' and SeriesName='" & SqlSeries & "' and SeriesTransId=" & 19
                dataset = GetDataSet4Query("Select * From ProcessedSupplierDcHeader where " & Where, Nothing)
                table = dataset.Tables(0)
                ' Exactly one processed row blocks the modification. Any other count lets the
                ' method continue.
                If table.Rows.Count = 1 Then
                    XtraMessageBox.Show("Supplier DC Already Processed Partially ! Cann't Modify This DC!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Function
                End If
                datasetmodvalue = New DataSet
                Dim dc_pendingsup As PendingSupplierDCDetail
                ' Everything from here to the Commit, including the archive rows and deletions, is
                ' undone together on rollback.
                tran = con.BeginTransaction(IsolationLevel.ReadCommitted)
                PendingSupplierDCHeader = New PendingSupplierDCHeader(Where, con, tran, False)
                ' TransactionValidity set to True marks the header as cancelled. The transaction
                ' is rolled back explicitly because the method exits without throwing.
                If PendingSupplierDCHeader.TransactionValidity = True Then
                    XtraMessageBox.Show("This Supplier DC Already Cancelled!Cann't Modify This DC", "Supplier Dc", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    tran.Rollback()
                    Exit Function
                End If
                ' Evaluates as (result = Yes) = True, so only a Yes answer proceeds. No rolls back
                ' the open transaction in the Else branch.
                If XtraMessageBox.Show("Do You Want To Modify This Supplier DC?", msgheader, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes = True Then
                    Dim NewBackD As Boolean = False

                    ' The key is the series, then "01", then the DC number padded to six digits.
                    ' For example, series A and number 42 give A01000042. The date is re-parsed
                    ' from a dd/MM/yy string, so the current culture's date order decides the
                    ' parsed value.
                    NewBackD = CalcUtil.UpdateBackDateProcess(TransCount, InvSeries & "01" & (Format(GrnNo, "000000")), CDate(Format(GrnDate, "dd/MM/yy")), True, con, tran)

                    datasetmodvalue = GetDataSet4Query("Select * from SupplierDcModifiedInformation where DCnumber=" & GrnNo & " and InvoiceSeries='" & SqlSeries & "' and Dcdate='" & FormatDateParameter(GrnDate) & "'  and SeriesTransId=" & TransCount, Nothing)

                    Dim TableMod As DataTable = datasetmodvalue.Tables(0)
                    ' Exactly one existing row means the DC was modified before, so its counter is
                    ' advanced. Otherwise a new row starts at 1. Globe.ModNumber tags every
                    ' archive row written below.
                    If TableMod.Rows.Count = 1 Then
                        SupplierDCModifiedInformation = New SupplierDCModifiedInformation("DCnumber=" & GrnNo & " and InvoiceSeries='" & Trim(SqlSeries) & "' and Dcdate='" & FormatDateParameter(GrnDate) & "' and SeriesTransId=" & TransCount, con, tran, True)


                        ' Worked example: a stored DCcount of 2 makes this modification number 3.
                        ' Both ModNumber and the stored count become 3.
                        Globe.ModNumber = SupplierDCModifiedInformation.DCcount + 1
                        SupplierDCModifiedInformation.DCcount = SupplierDCModifiedInformation.DCcount + 1
                        ' On repeat modifications the last-modified date is taken from the DC
                        ' date. A first modification uses today's date instead (below).
                        SupplierDCModifiedInformation.Lastmodifieddate = CDate(Format(GrnDate, "dd/MM/yy"))
                        SupplierDCModifiedInformation.Update()
                    Else
                        ' The first modification of this DC creates the counter row with DCcount
                        ' 1.
                        SupplierDCModifiedInformation = New SupplierDCModifiedInformation(con, tran)
                        SupplierDCModifiedInformation.Dcnumber = GrnNo
                        SupplierDCModifiedInformation.Dcdate = CDate(Format(GrnDate, "dd/MM/yy"))
                        SupplierDCModifiedInformation.InvoiceSeries = InvSeries
                        SupplierDCModifiedInformation.SeriesTransID = TransCount
                        SupplierDCModifiedInformation.DCcount = 1
                        Globe.ModNumber = 1
                        ' Today's date also goes through the dd/MM/yy string round trip, which
                        ' drops the time of day.
                        SupplierDCModifiedInformation.Lastmodifieddate = CDate(Format(GetDate(Nothing, Nothing, ""), "dd/MM/yy"))
                        SupplierDCModifiedInformation.Update()
                    End If
                    ' Only rows still valid (TransactionValidity=0) are archived. Their Id values
                    ' drive the per-row copy loop below.
                    datasetmodvalue = GetDataSet4Query("Select Id,ProductCode from PendingSupplierDcDetail where Dcnumber=" & GrnNo & " and SeriesName='" & SqlSeries & "' and Dcdate='" & FormatDateParameter(GrnDate) & "' and TransactionValidity=0 and SeriesTransId=" & TransCount, Nothing)
                    Dim tablemod1 As DataTable = datasetmodvalue.Tables(0)

                    ' The header snapshot is written only when at least one valid detail row
                    ' exists. A DC without live lines gets a counter increment but no archived
                    ' header.
                    If tablemod1.Rows.Count > 0 Then

                        ModifiedDcHead = New MPendingSupplierDCHeader(con, tran)
                        ModifiedDcHead.DCNumber = PendingSupplierDCHeader.DCNumber
                        ModifiedDcHead.DCDate = PendingSupplierDCHeader.DCDate
                        ModifiedDcHead.DCTime = PendingSupplierDCHeader.DCTime
                        ModifiedDcHead.ModifyNumber = Globe.ModNumber
                        ModifiedDcHead.SeriesName = PendingSupplierDCHeader.SeriesName
                        ModifiedDcHead.SeriesTransID = PendingSupplierDCHeader.SeriesTransID
                        suppliercode = PendingSupplierDCHeader.SupplierCode
                        ModifiedDcHead.SupplierCode = PendingSupplierDCHeader.SupplierCode
                        ModifiedDcHead.TerminalNo = PendingSupplierDCHeader.TerminalNo
                        ModifiedDcHead.TaxAmt = PendingSupplierDCHeader.TaxAmt
                        ModifiedDcHead.GrossAmt = PendingSupplierDCHeader.GrossAmt
                        ModifiedDcHead.NetAmt = PendingSupplierDCHeader.NetAmt
                        ModifiedDcHead.TotalItems = PendingSupplierDCHeader.TotalItems
                        ModifiedDcHead.TotalQuantity = PendingSupplierDCHeader.TotalQuantity
                        ModifiedDcHead.UserName = LoginName
                        ModifiedDcHead.TransactionValidity = False
                        ModifiedDcHead.Update()
                    End If
                    ' Each valid pending detail is reloaded by Id and copied field by field into a
                    ' modification row carrying the same ModifyNumber. This must finish before the
                    ' reversal loop deletes the pending details.
                    For i = 0 To tablemod1.Rows.Count - 1
                        Dim ModifiedDC As MPendingSupplierDCDetail
                        ModifiedDC = New MPendingSupplierDCDetail(con, tran)
                        dc_pendingsup = New PendingSupplierDCDetail("Id=" & Val(tablemod1.Rows(i).Item(0)), con, tran, True)

                        ModifiedDC.DCNumber = dc_pendingsup.DCNumber
                        ModifiedDC.DCDate = dc_pendingsup.DCDate
                        ModifiedDC.DCTime = dc_pendingsup.DCTime
                        ' All copies share the ModifyNumber, so this modification's header and
                        ' lines can be matched later.
                        ModifiedDC.ModifyNumber = Globe.ModNumber
                        ModifiedDC.BatchCode = dc_pendingsup.BatchCode
                        ModifiedDC.BatchDescription = dc_pendingsup.BatchDescription
                        ModifiedDC.ProductCode = dc_pendingsup.ProductCode
                        ModifiedDC.Quantity = dc_pendingsup.Quantity
                        ModifiedDC.FreeQty = dc_pendingsup.FreeQty
                        ModifiedDC.ProdDis = dc_pendingsup.ProdDis
                        ModifiedDC.PurchasePrice = dc_pendingsup.PurchasePrice
                        ModifiedDC.PurchaseTaxcode = dc_pendingsup.PurchaseTaxcode
                        ModifiedDC.PurchaseUnit = dc_pendingsup.PurchaseUnit
                        ModifiedDC.SalePrice = dc_pendingsup.SalePrice
                        ModifiedDC.SaleTaxcode = dc_pendingsup.SaleTaxcode
                        ModifiedDC.SaleUnit = dc_pendingsup.SaleUnit
                        ModifiedDC.MRP = dc_pendingsup.MRP
                        ModifiedDC.DiscountAmt = dc_pendingsup.DiscountAmt
                        ModifiedDC.ReferenceNumber = dc_pendingsup.ReferenceNumber
                        ModifiedDC.SeriesName = dc_pendingsup.SeriesName
                        ModifiedDC.PurchaseTaxcode = dc_pendingsup.PurchaseTaxcode
                        ModifiedDC.SeriesTransID = dc_pendingsup.SeriesTransID
                        ModifiedDC.SupplierCode = dc_pendingsup.SupplierCode
                        ModifiedDC.TotalTax = dc_pendingsup.TotalTax
                        ModifiedDC.TotalAmount = dc_pendingsup.TotalAmount
                        ModifiedDC.IsStatisticsUpdated = dc_pendingsup.IsStatisticsUpdated
                        ModifiedDC.UserName = LoginName
                        ModifiedDC.TransactionValidity = False
                        ModifiedDC.PurchasedUOMCode = dc_pendingsup.PurchasedUOMCode
                        ModifiedDC.PurchasedUOMQty = dc_pendingsup.PurchasedUOMQty
                        ModifiedDC.PriceUOMValue = dc_pendingsup.PriceUOMValue

                        ModifiedDC.Update()

                    Next

                    Nseries = New NumberSeries4Terminal(con, tran)
                    ' The last code for terminal 1 plus one is kept in LBillNo. Later, LBillNo - 1
                    ' is written back as LastBillNo. For example, a last code of 120 gives LBillNo
                    ' 121, and 120 is stored again.
                    LBillNo = NumberSeries4Terminal.GetLastCode(con, tran, "TerminalNo=1 and SeriesName='" & TerminalNumberseries.SeriesName & "'") + 1

                    ' Re-queries the header with the same filter. The reversal runs only when
                    ' exactly one row is found. Otherwise the method still commits the counter and
                    ' archive rows and returns True.
                    dataset = GetDataSet4Query("Select * From PendingSupplierDcHeader where " & Where, Nothing)
                    table = dataset.Tables(0)
                    If table.Rows.Count = 1 Then
                        ' Reloaded with the update flag True. The cancelled check is repeated
                        ' before the header is marked and later deleted.
                        PendingSupplierDCHeader = New PendingSupplierDCHeader(Where, con, tran, True)
                        If PendingSupplierDCHeader.TransactionValidity = True Then
                            XtraMessageBox.Show("This Supplier DC Already Cancelled!Cann't Modify This DC", "Supplier Dc", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            tran.Rollback()
                            Exit Function
                        End If
                        ' The header is flagged cancelled here and removed by Delete after all
                        ' lines and supplier statistics have been reversed.
                        PendingSupplierDCHeader.TransactionValidity = True

                        ' delete purchase tran
                        Delete("Productsaleinformation", con, tran, "referencenumber='" & PendingSupplierDCHeader.TransNo & "' and referencedate='" & Format(PendingSupplierDCHeader.DCDate, "MM/dd/yy") & "' and seriestransid=17")
                        ' Column positions matter below: 0 ProductCode, 1 BatchCode, 2 Quantity, 3
                        ' PurchaseUnit, 4 FreeQty. TotalAmount, TotalTax, ID and Transno are read
                        ' by name.
                        datasetval = GetDataSet4Query("Select Productcode,BatchCode,Quantity,PurchaseUnit,FreeQty,TotalAmount,TotalTax,ID,Transno From PendingSupplierDcDetail where  " & Where, Nothing)
                        table1 = datasetval.Tables(0)
                        Dim Id As Int64
                        For i = 0 To Val(table1.Rows.Count) - 1
                            ' Id receives column 0, the product code. That value is what is passed
                            ' to ProductTrans.UpdateStockValue at the end of the row.
                            Id = Val(table1.Rows(i).Item(0))
                            BatchCode = Val(table1.Rows(i).Item(1))

                            PendingSupplierDCDetail = New PendingSupplierDCDetail("Id=" & Val(table1.Rows(i).Item("ID")), con, tran, True)
                            PendingSupplierDCDetail.TransactionValidity = True
                            ' The quantity to reverse is Quantity × PurchaseUnit, plus FreeQty
                            ' when it is not null. For example, 10 × 12 + 5 gives 125.
                            If IsDBNull(table1.Rows(i).Item(4)) = True Then
                                rupess = Val(table1.Rows(i).Item(2)) * Val(table1.Rows(i).Item(3))
                            Else
                                rupess = Val(table1.Rows(i).Item(2)) * Val(table1.Rows(i).Item(3)) + Val(table1.Rows(i).Item(4))
                                ' FreeStk is set only when FreeQty is not null. Every later use of
                                ' FreeStk sits under the same not-null FreeQty check.
                                FreeStk = Val(table1.Rows(i).Item(4))

                            End If
                            ' Keeps the full reversed quantity, because rupess is reduced to the
                            ' shortfall in the partial-stock paths. DCIssuedQuantity is reduced by
                            ' this original amount.
                            Tunit_Remaining_Qnty = rupess
                            ' The batch of this line is loaded for update. Its stock, free stock
                            ' and temporary figures are adjusted in every branch below and saved
                            ' by NoComBatch.Update after the branches.
                            NoComBatch = New Batch("BatchCode=" & Val(table1.Rows(i).Item(1)), con, tran, True, False)
                            ' With live statistics on, the current month's product statistics row
                            ' is adjusted along with the batch. The current month is used, not the
                            ' DC's month. A missing row raises ProductTransNotFoundException,
                            ' which is handled below.
                            If Val(GetOptionParameter(1, "Live Statistics Update", False, False, Nothing, Nothing, Nothing)) = 1 Then
                                Try
                                    Updated = False

                                    ProductTrans = New ProductTrans("ProductCode=" & Val(table1.Rows(i).Item(0)) & " and MonthOfStatistics='" & Format(GetDate(Nothing, Nothing, ""), "MM/01/yy") & "'", con, tran, True)
                                    ' Three cases follow. The batch covers the whole quantity, the
                                    ' batch has some stock but less, or the batch has none. A
                                    ' negative batch stock matches none of them, and the batch and
                                    ' product stock are left as they are in this block.
                                    If NoComBatch.Stock >= rupess Then
                                        NoComBatch.Stock = NoComBatch.Stock - rupess
                                        ProductTrans.StockInHand = ProductTrans.StockInHand - rupess
                                        ' The temporary stock is reduced only when it exceeds the
                                        ' quantity. Otherwise it is clamped to 0 rather than going
                                        ' negative, and the same applies to the DC temporary
                                        ' stock.
                                        If ProductTrans.TemporaryStock > rupess Then
                                            ProductTrans.TemporaryStock = ProductTrans.TemporaryStock - rupess
                                            ProductTrans.DCTemporaryStock = ProductTrans.DCTemporaryStock - rupess
                                        Else
                                            ProductTrans.TemporaryStock = 0
                                            ProductTrans.DCTemporaryStock = 0
                                        End If
                                        NoComBatch.TemporaryStock = NoComBatch.TemporaryStock - rupess

                                        Available = 0
                                        If (Not (IsDBNull(table1.Rows(i).Item("FreeQty")))) Then
                                            NoComBatch.FreeStock = NoComBatch.FreeStock - FreeStk
                                            ProductTrans.FreeStockInHand = ProductTrans.FreeStockInHand - FreeStk
                                        End If
                                    Else
                                        ' Partial cover: what the batch holds is removed, and the
                                        ' rest becomes rupess. For example, a stock of 40 against
                                        ' 125 takes 40 off StockInHand, leaves rupess at 85, sets
                                        ' the batch stock to 0 and marks Available.
                                        If NoComBatch.Stock < rupess And NoComBatch.Stock > 0 Then
                                            ProductTrans.StockInHand = ProductTrans.StockInHand - NoComBatch.Stock
                                            If ProductTrans.TemporaryStock <= rupess Then
                                                ProductTrans.TemporaryStock = 0
                                                ProductTrans.DCTemporaryStock = 0
                                            Else
                                                ProductTrans.TemporaryStock = ProductTrans.TemporaryStock - rupess
                                                ProductTrans.DCTemporaryStock = ProductTrans.DCTemporaryStock - rupess
                                            End If
                                            ' From here rupess is the uncovered shortfall. The
                                            ' temporary-stock additions, the DC temporary stock
                                            ' reduction and UpdateTempStock all use this reduced
                                            ' figure.
                                            rupess = rupess - NoComBatch.Stock
                                            Available = 1
                                            NoComBatch.Stock = 0
                                            ' CostOpt 0 records the shortfall and the
                                            ' free-quantity difference on the batch as well. The
                                            ' product statistics get the shortfall either way.
                                            If CostOpt = 0 Then
                                                NoComBatch.TemporaryStock = NoComBatch.TemporaryStock + rupess
                                                NoComBatch.TempFreeStock = Val(table1.Rows(i).Item("FreeQty")) - NoComBatch.FreeStock
                                            End If
                                            ProductTrans.TemporaryStock = ProductTrans.TemporaryStock + rupess
                                            ProductTrans.TempFreeStock = ProductTrans.TempFreeStock + (Val(table1.Rows(i).Item("FreeQty")) - NoComBatch.FreeStock)
                                            If (Not (IsDBNull(table1.Rows(i).Item("FreeQty")))) Then
                                                NoComBatch.FreeStock = 0
                                                If ProductTrans.FreeStockInHand > FreeStk Then
                                                    ProductTrans.FreeStockInHand = ProductTrans.FreeStockInHand - FreeStk
                                                Else
                                                    ProductTrans.FreeStockInHand = 0
                                                End If

                                            End If
                                        Else
                                            ' No batch stock: the whole quantity is treated as
                                            ' shortfall, and the product's StockInHand is set to 0
                                            ' instead of being reduced.
                                            If NoComBatch.Stock = 0 Then
                                                NoComBatch.TemporaryStock = NoComBatch.TemporaryStock + rupess
                                                NoComBatch.Stock = 0
                                                ProductTrans.StockInHand = 0
                                                Available = 1
                                                If (Not (IsDBNull(table1.Rows(i).Item("FreeQty")))) Then
                                                    NoComBatch.FreeStock = 0
                                                End If
                                                NoComBatch.Stock = 0
                                                If ProductTrans.TemporaryStock <= rupess Then
                                                    ProductTrans.TemporaryStock = 0
                                                    ProductTrans.DCTemporaryStock = 0
                                                Else
                                                    ProductTrans.TemporaryStock = ProductTrans.TemporaryStock - rupess
                                                    ProductTrans.DCTemporaryStock = ProductTrans.DCTemporaryStock - rupess


                                                End If
                                                Available = 1
                                                If CostOpt = 0 Then
                                                    NoComBatch.TemporaryStock = NoComBatch.TemporaryStock + rupess
                                                    NoComBatch.TempFreeStock = Val(table1.Rows(i).Item("FreeQty")) - NoComBatch.FreeStock
                                                End If
                                                ProductTrans.TemporaryStock = ProductTrans.TemporaryStock + rupess

                                                ProductTrans.TempFreeStock = ProductTrans.TempFreeStock + (Val(table1.Rows(i).Item("FreeQty")) - NoComBatch.FreeStock)
                                                If (Not (IsDBNull(table1.Rows(i).Item("FreeQty")))) Then
                                                    NoComBatch.FreeStock = 0
                                                    If ProductTrans.FreeStockInHand > FreeStk Then
                                                        ProductTrans.FreeStockInHand = ProductTrans.FreeStockInHand - FreeStk
                                                    Else
                                                        ProductTrans.FreeStockInHand = 0
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                    ' Uses rupess, which is the full quantity when the batch
                                    ' covered it and only the shortfall otherwise. The issued
                                    ' quantity on the next line always uses the full amount.
                                    NoComBatch.DCTemporaryStock = NoComBatch.DCTemporaryStock - rupess
                                    ProductTrans.DCIssuedQuantity = ProductTrans.DCIssuedQuantity - Tunit_Remaining_Qnty

                                    Batch = New Batch("BatchCode=" & PendingSupplierDCDetail.BatchCode, con, tran, False, False)
                                    ' The line's TotalAmount and TotalTax are taken off the
                                    ' month's DC issued value and VAT. This keeps those totals in
                                    ' step with the removed line.
                                    ProductTrans.DCIssuedValue = ProductTrans.DCIssuedValue - Val(table1.Rows(i).Item("TotalAmount"))
                                    ProductTrans.DCIssuedVAT = ProductTrans.DCIssuedVAT - Val(table1.Rows(i).Item("TotalTax"))
                                    ProductTrans.Update()
                                Catch e As ProductTransNotFoundException
                                    CreateProductTrans(GetDate(Nothing, Nothing, ""), Val(table1.Rows(i).Item(0)), con, tran, Nothing, True)
                                    ProductTrans = New ProductTrans("ProductCode=" & Val(table1.Rows(i).Item(0)) & " and MonthOfStatistics='" & Format(GetDate(Nothing, Nothing, ""), "MM/01/yy") & "'", con, tran, True)
                                    ProductTrans.DCIssuedQuantity = 0
                                    Updated = True
                                    ' Mirrors the batch-side logic of the main path, without the
                                    ' product stock, temporary stock or free-stock changes.
                                    If NoComBatch.Stock >= rupess Then
                                        NoComBatch.Stock = NoComBatch.Stock - rupess
                                        NoComBatch.TemporaryStock = NoComBatch.TemporaryStock - rupess
                                        Available = 0
                                        If (Not (IsDBNull(table1.Rows(i).Item("FreeQty")))) Then
                                            NoComBatch.FreeStock = NoComBatch.FreeStock - FreeStk
                                        End If
                                    Else
                                        If NoComBatch.Stock < rupess And NoComBatch.Stock > 0 Then
                                            rupess = rupess - NoComBatch.Stock
                                            Available = 1
                                            NoComBatch.Stock = 0
                                            If CostOpt = 0 Then
                                                NoComBatch.TemporaryStock = NoComBatch.TemporaryStock + rupess
                                                NoComBatch.TempFreeStock = Val(table1.Rows(i).Item("FreeQty")) - NoComBatch.FreeStock
                                            End If
                                            If (Not (IsDBNull(table1.Rows(i).Item("FreeQty")))) Then
                                                NoComBatch.FreeStock = 0
                                            End If
                                        Else
                                            If NoComBatch.Stock = 0 Then
                                                NoComBatch.TemporaryStock = NoComBatch.TemporaryStock + rupess
                                                NoComBatch.Stock = 0
                                                Available = 1
                                                If (Not (IsDBNull(table1.Rows(i).Item("FreeQty")))) Then
                                                    NoComBatch.FreeStock = 0
                                                End If
                                                NoComBatch.Stock = 0
                                                Available = 1
                                                If CostOpt = 0 Then
                                                    NoComBatch.TemporaryStock = NoComBatch.TemporaryStock + rupess
                                                    NoComBatch.TempFreeStock = Val(table1.Rows(i).Item("FreeQty")) - NoComBatch.FreeStock
                                                End If
                                                If (Not (IsDBNull(table1.Rows(i).Item("FreeQty")))) Then
                                                    NoComBatch.FreeStock = 0
                                                End If
                                            End If
                                        End If
                                    End If

                                    NoComBatch.DCTemporaryStock = NoComBatch.DCTemporaryStock - rupess
                                    Batch = New Batch("BatchCode=" & PendingSupplierDCDetail.BatchCode, con, tran, False, False)
                                    ProductTrans.Update()

                                End Try

                            Else
                                ' Without live statistics only the batch is adjusted. ProductTrans
                                ' is not loaded in this path.
                                If NoComBatch.Stock >= rupess Then
                                    NoComBatch.Stock = NoComBatch.Stock - rupess
                                    NoComBatch.TemporaryStock = NoComBatch.TemporaryStock - rupess
                                    Available = 0
                                    If (Not (IsDBNull(table1.Rows(i).Item("FreeQty")))) Then
                                        ' Here the free stock is reduced by the FreeQty column
                                        ' directly rather than through FreeStk.
                                        NoComBatch.FreeStock = NoComBatch.FreeStock - Val(table1.Rows(i).Item("FreeQty"))
                                    End If
                                Else
                                    If NoComBatch.Stock < rupess And NoComBatch.Stock > 0 Then
                                        rupess = rupess - NoComBatch.Stock
                                        NoComBatch.Stock = 0
                                        Available = 1
                                        If (Not (IsDBNull(table1.Rows(i).Item("FreeQty")))) Then
                                            NoComBatch.FreeStock = 0
                                        End If
                                        NoComBatch.TemporaryStock = NoComBatch.TemporaryStock + rupess
                                    Else
                                        If NoComBatch.Stock = 0 Then
                                            NoComBatch.TemporaryStock = NoComBatch.TemporaryStock + rupess
                                            NoComBatch.Stock = 0
                                            Available = 1
                                            If (Not (IsDBNull(table1.Rows(i).Item("FreeQty")))) Then
                                                NoComBatch.FreeStock = 0
                                            End If
                                        End If
                                    End If
                                End If

                            End If

                            ' The line's transaction number is passed to UpdateTempStock as its
                            ' reference.
                            InvNo = CType(table1.Rows(i).Item("Transno"), String)
                            ' The shortfall goes to UpdateTempStock as an absolute value, with
                            ' type code SD and the DC date.
                            If Available = 1 Then
                                UpdateTempStock(CType(NoComBatch.BatchCode, Long), Math.Abs(rupess), InvNo, CDate(Format(GrnDate, "dd/MM/yy")), "SD", con, tran, Nothing, Nothing, Nothing, Nothing, Nothing, 2, #1/1/2001#, 0)
                            End If
                            ' The batch changes are saved before the stock value of the batch and
                            ' product is recalculated.
                            NoComBatch.Update()
                            ' The batch stock value is recalculated using the ItemCostPercentage
                            ' option for the batch code of this line.
                            Batch.UpdateStockValue(BatchCode, GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing), con, tran)
                            ' The product stock value is recalculated for the first day of the
                            ' current month, passing the product code held in Id.
                            ProductTrans.UpdateStockValue(CDate(Format(GetDate(Nothing, Nothing, ""), "01/MM/yy")), Id, con, tran)

                            ' The pending detail is deleted only after its stock effects are
                            ' written, all inside the same transaction.
                            PendingSupplierDCDetail.Delete()

                        Next

                        ' update Suppliertrans
                        ' update supplier statistics
                        SupplierTrans = New SupplierTrans("SupplierCode='" & suppliercode & "' and MonthOfStatistics='" & Format(CDate(GetDate(Nothing, Nothing, "")), "MM/01/yy") & "'", con, tran, True)
                        ' One DC is taken off the supplier's current-month DC count. The supplier
                        ' code was captured from the header only when valid detail rows were
                        ' archived above.
                        SupplierTrans.SupplierDCCount = SupplierTrans.SupplierDCCount - 1
                        SupplierTrans.Update()
                        ' Terminal 1's series row is reloaded for update, and its last bill number
                        ' is set from LBillNo.
                        Nseries = New NumberSeries4Terminal("TerminalNo=1 and SeriesName='" & TerminalNumberseries.SeriesName & "'", con, tran, True)
                        Nseries.LastBillNo = LBillNo - 1
                        Nseries.Update()
                        ' The header is deleted last, after its lines, batch, product and supplier
                        ' statistics have been reversed.
                        PendingSupplierDCHeader.Delete()
                    End If
                    ' Commits the counter, archive rows, statistics changes and deletions
                    ' together. The method returns True only after this point.
                    tran.Commit()

                    Return True
                Else
                    ' Declining the prompt undoes the transaction begun before it, so nothing is
                    ' written.
                    If tran IsNot Nothing Then
                        tran.Rollback()
                    End If
                    Return False
                End If
            Else
                ' Reached when the allowed-days check fails. The connection is closed in Finally.
                Return False
            End If

        Catch e As UpdationFailedException
            ' Failures raised as UpdationFailedException roll back everything written in the
            ' transaction and return False.
            tran.Rollback()
            Return False
        Catch ex As Exception
            ' Rollback is attempted only when a transaction was started and still has a
            ' connection. Errors raised before BeginTransaction therefore just return False.
            If tran IsNot Nothing AndAlso tran.Connection IsNot Nothing Then
                tran.Rollback()
            End If
            Return False
        Finally
            ' The connection opened at the start is closed on every path, including early exits
            ' and exceptions.
            If Not con Is Nothing Then
                If con.State = ConnectionState.Open Then
                    con.Close()
                End If
            End If
        End Try
    End Function


#End Region

End Class
