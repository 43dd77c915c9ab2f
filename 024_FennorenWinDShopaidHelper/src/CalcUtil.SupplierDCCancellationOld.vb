' Cancels a pending supplier delivery challan (DC) identified by number, date and series, and
' reverses the stock and statistics it posted. After checking the series, the allowed cancellation
' window and whether the DC is already processed or cancelled, it asks for confirmation and then
' works through every detail line inside one ReadCommitted transaction. A DC dated today is
' reversed in a single pass on the live batch and, when live statistics are on, on the current
' month's product record. An older DC is walked month by month from its date to today, adjusting
' month-end batch snapshots, the live batch and monthly product records and carrying closing stock
' forward. Supplier DC counts are then decremented, the header is saved as cancelled and the
' transaction commits.
Imports Fennoren
Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data4Sql
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports IDbConnection = System.Data.IDbConnection
Imports System
Imports System.Data
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Partial Public Class CalcUtil
  ''' <summary>
  ''' Returns True after a committed cancellation and False on an empty series, a date outside the
  ''' cancellation window, or an early exit. Any exception rolls back the open transaction and is
  ''' rethrown.
  ''' </summary>
  Public Shared Function CancelSupplierDCOld(ByVal GrnNo As Integer, ByVal GrnDate As Date, ByVal InvSeries As String) As Boolean

    ' Begun only after the opening checks, so it stays Nothing if an exception happens before that
    ' point, and the Catch block then skips the rollback.
    Dim Tran As System.Data.IDbTransaction
    Dim con As IDbConnection
    Try
      Dim TransactionList As New System.Data.DataSet
      Dim PendingSupplierDCData As New System.Data.DataSet
      Dim PendingSupplierDcheader As New System.Data.DataTable
      Dim PendingSupplierDcDetails As New System.Data.DataTable
      Dim BatchParameter As Batch
      Dim BatchCode As Long
      Dim PurchasePriceWithTax As Double
      Dim TaxRate As Double
      Dim FreeBatchQty As Integer
      Dim Stock As Double
      Dim i As Short
      Dim indentInformationParameter As IndentInformation
      Dim MonthEndBatchParameter As MonthEndBatch
      Dim tptr_MEDate As Date
      Dim NumberSeriesParameter As NumberSeries
      Dim TerMinalSeriesParameter As NumberSeries4Terminal
      Dim OpenBatchStock As Short = 0
      Dim ProductCode As Long
      Dim PendingSupplierDCDetailParameter As PendingSupplierDCDetail
      Dim PendingSupplierDCHeaderParameter As PendingSupplierDCHeader
      Dim ProcessedSupplierDCDetailParameter As ProcessedSupplierDCDetail
      Dim ProcessedSupplierDCHeaderParameter As ProcessedSupplierDCHeader
      Dim ProductTransParameter As ProductTrans
      Dim PurchaseModifiedInformationParameter As PurchaseModifiedInformation
      Dim PurchaseTransParameter, PurchaseTransParameter1 As PurchaseTrans
      Dim PurchaseCreditDebitInfoParameter As PurchaseCreditDebitInfo
      Dim GrnString As String
      Dim SPaymentInformationParameter As SPaymentInformation
      Dim SPendingPaymentParameter As SPendingPayment
      Dim SeriesSettingParameter As SeriesSetting
      Dim SupplierTransParameter As SupplierTrans
      Dim SuppTransString As String
      Dim TaxParameter As Tax
      Dim TaxInputBreakupParameter As TaxInputBreakup
      Dim Supplier As String
      Dim Samplestring As String
      Dim tpdt_ProcDate As Date
      Dim tpst_SupplierTrans As String
      Dim tpst_monthend As String
      Dim tpst_MonthEndBatch As String
      Dim PTransString As String
      Dim InwardQuantity, OutwardQuantity As Double
      Dim tpst_string As Short
      Dim MaintainTempStockIn As Short
      Dim tpin_OpeningStock, tpin_OpeningSTock1 As Double
      Dim tpdt_Date As Date

      ' An empty series stops the call before any connection is opened.
      If InvSeries = "" Then
        DevExpress.XtraEditors.XtraMessageBox.Show("Select Series Name", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        CancelSupplierDCOld = False
        Exit Function
      End If
      con = GetConnection()
      con.Open()
      ' Read once up front. A value of 0 later lets the same-day path add the shortfall to the
      ' batch's own temporary stock.
      MaintainTempStockIn = GetOptionParameter(5, "Maintain TempStock In", True, False, Nothing, Nothing, Nothing)
      ' Any result other than True sends control to the Else branch near the end, which returns
      ' False without touching data.
      If CheckTransactionDays(GrnDate, 5, "SupplierDC Cancellation Days", Date.MinValue, "") = True Then
        ' Loads the number-series record for this filter, and its SeriesName feeds the terminal
        ' lookup on the next lines.
        NumberSeriesParameter = New NumberSeries("TransId=17", con, Nothing, False)
        TerMinalSeriesParameter = New NumberSeries4Terminal(con, Tran)
        Dim nextID As Integer = NumberSeries4Terminal.GetLastCode(con, Tran, "TerminalNo=1 and SeriesName='" & NumberSeriesParameter.SeriesName & "'") + 1

        ' Every entity loaded and saved after this point is passed Tran, so all stock, statistics
        ' and header changes commit or roll back together.
        Tran = con.BeginTransaction(IsolationLevel.ReadCommitted)
        ' Shared filter for the processed header, the pending header, the pending details and the
        ' header entity. Quotes in the series are doubled, so a series A'B becomes 'A''B' and the
        ' literal stays closed. The date is written as MM/dd/yy.
        GrnString = "DcNumber=" & GrnNo & " and DcDate='" & Format(GrnDate, "MM/dd/yy") & "' and SeriesName='" & Replace(InvSeries, "'", "''") & "' and SeriesTransId=" & 19
        PendingSupplierDCData = GetDataSet4Query("Select * From ProcessedSupplierDcHeader where " & GrnString, Nothing)
        PendingSupplierDcheader = PendingSupplierDCData.Tables(0)
        ' A matching processed header means part of the DC was already taken forward, so
        ' cancellation is refused and the transaction is rolled back.
        If PendingSupplierDcheader.Rows.Count = 1 Then
          DevExpress.XtraEditors.XtraMessageBox.Show("Supplier DC Already Processed Partially ! Cann't Cancel This DC!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
          Tran.Rollback()
          Exit Function
        End If
        PendingSupplierDCData = GetDataSet4Query("Select * From PendingSupplierDcHeader where " & GrnString, Nothing)
        PendingSupplierDcheader = PendingSupplierDCData.Tables(0)

        ' Only exactly one pending header row goes on to cancellation. Any other count skips the
        ' block and commits nothing.
        If PendingSupplierDcheader.Rows.Count = 1 Then
          PendingSupplierDCHeaderParameter = New PendingSupplierDCHeader(GrnString, con, Tran, True)
          ' TransactionValidity set to True marks a cancelled DC, so a header that already carries
          ' it is rejected.
          If PendingSupplierDCHeaderParameter.TransactionValidity = True Then
            DevExpress.XtraEditors.XtraMessageBox.Show("This Supplier DC Already Cancelled!", "Supplier Dc", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Tran.Rollback()
            Exit Function
          End If
          ' Only set in memory here. It reaches the database through
          ' PendingSupplierDCHeaderParameter.Update further down, after all lines are reversed.
          PendingSupplierDCHeaderParameter.TransactionValidity = True
          ' Kept for the SupplierTrans filters that decrement the supplier's monthly DC count.
          Supplier = PendingSupplierDCHeaderParameter.SupplierCode

          Dim returnval As DialogResult = DevExpress.XtraEditors.XtraMessageBox.Show("Do You Want To Cancel This Supplier DC?", msgheader, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

          ' Answering No skips every update and goes straight to the commit, which has no changes
          ' to save.
          If returnval = DialogResult.Yes Then

            ' The column order matters, because the loops below read Productcode, BatchCode,
            ' Quantity, PurchaseUnit and FreeQty by index 0 to 4.
            TransactionList = GetDataSet4Query("Select Productcode,BatchCode,Quantity,PurchaseUnit,FreeQty,TotalAmount,TotalTax,id,TransNo From PendingSupplierDcDetail where " & GrnString, Nothing)
            PendingSupplierDcDetails = TransactionList.Tables(0)

            ' Both dates are formatted as dd/MM/yy strings, so only the calendar day counts and
            ' the time of day is ignored. A same-day DC is reversed in a single pass.
            If Format(GrnDate, "dd/MM/yy") = Format(GetDate(Nothing, Nothing, ""), "dd/MM/yy") Then
              For i = 0 To Val(PendingSupplierDcDetails.Rows.Count) - 1
                ProductCode = Val(PendingSupplierDcDetails.Rows(i)(0))
                BatchCode = Val(PendingSupplierDcDetails.Rows(i)(1))
                ' Each detail row is loaded by its id and flagged as cancelled, and the flag is
                ' saved at the end of that row's iteration.
                PendingSupplierDCDetailParameter = New PendingSupplierDCDetail("Id=" & Val(PendingSupplierDcDetails.Rows(i)("ID")), con, Tran, True)
                PendingSupplierDCDetailParameter.TransactionValidity = True
                ' Here the reversed quantity is Quantity times PurchaseUnit, plus FreeQty taken as
                ' is. Example: 10 × 12 + 2 = 122. FreeBatchQty is only assigned when FreeQty is
                ' present.
                If IsDBNull(PendingSupplierDcDetails.Rows(i).Item(4)) Then
                  PurchasePriceWithTax = Val(PendingSupplierDcDetails.Rows(i).Item(2)) * Val(PendingSupplierDcDetails.Rows(i).Item(3))
                Else
                  PurchasePriceWithTax = Val(PendingSupplierDcDetails.Rows(i).Item(2)) * Val(PendingSupplierDcDetails.Rows(i).Item(3)) + Val(PendingSupplierDcDetails.Rows(i).Item(4))
                  FreeBatchQty = Val(PendingSupplierDcDetails.Rows(i).Item(4))
                End If


                ' Holds the full quantity before the partial-stock case below reduces
                ' PurchasePriceWithTax to the shortfall. UpDateTempStock later reverses this full
                ' amount.
                Dim itemstock As Double = PurchasePriceWithTax

                BatchParameter = New Batch("BatchCode=" & Val(PendingSupplierDcDetails.Rows(i).Item(1)), con, Tran, True, False)
                ' When live statistics are on, the current month's product record is adjusted
                ' together with the batch. Otherwise only the batch changes, in the Else branch.
                If Val(GetOptionParameter(1, "Live Statistics Update", False, False, Nothing, Nothing, Nothing)) = 1 Then
                  PTransString = "ProductCode=" & Val(PendingSupplierDcDetails.Rows(i).Item(0)) & " and MonthOfStatistics='" & Format(GetDate(Nothing, Nothing, ""), "MM/01/yy") & "'"
                  ' The current month's product statistics row is created on demand if it is
                  ' missing, then loaded again with the same filter.
                  Try
                    ProductTransParameter = New ProductTrans(PTransString, con, Tran, True)
                  Catch e As ProductTransNotFoundException
                    CreateProductTrans(GetDate(Nothing, Nothing, ""), Val(PendingSupplierDcDetails.Rows(i).Item(0)), con, Tran, Nothing, True)
                    ProductTransParameter = New ProductTrans(PTransString, con, Tran, True)
                  End Try
                  ' Batch stock covers the whole quantity, so the batch and product stock and
                  ' temporary counters all drop by that quantity, and free stock drops by the free
                  ' quantity.
                  If BatchParameter.Stock >= PurchasePriceWithTax Then
                    BatchParameter.Stock = BatchParameter.Stock - PurchasePriceWithTax
                    ProductTransParameter.StockInHand = ProductTransParameter.StockInHand - PurchasePriceWithTax
                    ProductTransParameter.TemporaryStock = ProductTransParameter.TemporaryStock - PurchasePriceWithTax
                    ProductTransParameter.DCTemporaryStock = ProductTransParameter.DCTemporaryStock - PurchasePriceWithTax
                    BatchParameter.TemporaryStock = BatchParameter.TemporaryStock - PurchasePriceWithTax
                    OpenBatchStock = 0
                    If Not IsDBNull(PendingSupplierDcDetails.Rows(i).Item("FreeQty")) Then
                      BatchParameter.FreeStock = BatchParameter.FreeStock - FreeBatchQty
                      ProductTransParameter.FreeStockInHand = ProductTransParameter.FreeStockInHand - FreeBatchQty
                    End If
                  ElseIf BatchParameter.Stock < PurchasePriceWithTax And BatchParameter.Stock > 0 Then
                    ' Product stock in hand is reduced by the full quantity only when it exceeds
                    ' it. Otherwise it loses just the batch's remaining stock.
                    If ProductTransParameter.StockInHand > PurchasePriceWithTax Then
                      ProductTransParameter.StockInHand = ProductTransParameter.StockInHand - PurchasePriceWithTax
                    Else
                      ProductTransParameter.StockInHand = ProductTransParameter.StockInHand - BatchParameter.Stock
                    End If
                    ' Product temporary counters are floored at zero instead of going negative.
                    If ProductTransParameter.TemporaryStock <= PurchasePriceWithTax Then
                      ProductTransParameter.TemporaryStock = 0
                      ProductTransParameter.DCTemporaryStock = 0
                    Else
                      ProductTransParameter.TemporaryStock = ProductTransParameter.TemporaryStock - PurchasePriceWithTax
                      ProductTransParameter.DCTemporaryStock = ProductTransParameter.DCTemporaryStock - PurchasePriceWithTax
                    End If
                    ' From here on, PurchasePriceWithTax holds only the uncovered shortfall, and
                    ' the DC counters and temp-stock entry below use that value.
                    PurchasePriceWithTax = PurchasePriceWithTax - BatchParameter.Stock
                    OpenBatchStock = 1

                    BatchParameter.Stock = 0

                    ' The batch's own temporary stock takes the shortfall only when
                    ' MaintainTempStockIn is 0. The product's temporary stock takes it in every
                    ' case.
                    If MaintainTempStockIn = 0 Then
                      BatchParameter.TemporaryStock = BatchParameter.TemporaryStock + PurchasePriceWithTax
                      ' Computed from the batch's free stock before that is zeroed a few lines
                      ' below.
                      BatchParameter.TempFreeStock = Val(PendingSupplierDcDetails.Rows(i).Item("FreeQty")) - BatchParameter.FreeStock
                    End If
                    ProductTransParameter.TemporaryStock = ProductTransParameter.TemporaryStock + PurchasePriceWithTax
                    ProductTransParameter.TempFreeStock = ProductTransParameter.TempFreeStock + (Val(PendingSupplierDcDetails.Rows(i).Item("FreeQty")) - BatchParameter.FreeStock)

                    If Not IsDBNull(PendingSupplierDcDetails.Rows(i).Item("FreeQty")) Then
                      BatchParameter.FreeStock = 0
                      If ProductTransParameter.FreeStockInHand > FreeBatchQty Then
                        ProductTransParameter.FreeStockInHand = ProductTransParameter.FreeStockInHand - FreeBatchQty
                      Else
                        ProductTransParameter.FreeStockInHand = 0
                      End If

                    End If
                  ElseIf BatchParameter.Stock = 0 Then
                    BatchParameter.Stock = 0
                    If ProductTransParameter.StockInHand > PurchasePriceWithTax Then
                      ProductTransParameter.StockInHand = ProductTransParameter.StockInHand - PurchasePriceWithTax
                    Else
                      ProductTransParameter.StockInHand = ProductTransParameter.StockInHand - BatchParameter.Stock
                    End If
                    If ProductTransParameter.TemporaryStock <= PurchasePriceWithTax Then
                      ProductTransParameter.TemporaryStock = 0
                      ProductTransParameter.DCTemporaryStock = 0
                    Else
                      ProductTransParameter.TemporaryStock = ProductTransParameter.TemporaryStock - PurchasePriceWithTax
                      ProductTransParameter.DCTemporaryStock = ProductTransParameter.DCTemporaryStock - PurchasePriceWithTax
                    End If
                    OpenBatchStock = 1
                    If MaintainTempStockIn = 0 Then
                      BatchParameter.TemporaryStock = BatchParameter.TemporaryStock + PurchasePriceWithTax
                      BatchParameter.TempFreeStock = Val(PendingSupplierDcDetails.Rows(i).Item("FreeQty")) - BatchParameter.FreeStock
                    End If
                    ProductTransParameter.TemporaryStock = ProductTransParameter.TemporaryStock + PurchasePriceWithTax
                    ProductTransParameter.TempFreeStock = ProductTransParameter.TempFreeStock + (Val(PendingSupplierDcDetails.Rows(i).Item("FreeQty")) - BatchParameter.FreeStock)

                    If Not IsDBNull(PendingSupplierDcDetails.Rows(i).Item("FreeQty")) Then
                      BatchParameter.FreeStock = 0
                      If ProductTransParameter.FreeStockInHand > FreeBatchQty Then
                        ProductTransParameter.FreeStockInHand = ProductTransParameter.FreeStockInHand - FreeBatchQty
                      Else
                        ProductTransParameter.FreeStockInHand = 0
                      End If

                    End If
                  End If
                  ' Runs after whichever case applied, with the full quantity or only the
                  ' shortfall. DC counters and DC value and tax on the product drop by the line's
                  ' TotalAmount and TotalTax.
                  BatchParameter.DCTemporaryStock = BatchParameter.DCTemporaryStock - PurchasePriceWithTax
                  ProductTransParameter.DCIssuedQuantity = ProductTransParameter.DCIssuedQuantity - PurchasePriceWithTax
                  ProductTransParameter.DCIssuedValue = ProductTransParameter.DCIssuedValue - Val(PendingSupplierDcDetails.Rows(i).Item("TotalAmount"))
                  ProductTransParameter.DCIssuedVAT = ProductTransParameter.DCIssuedVAT - Val(PendingSupplierDcDetails.Rows(i).Item("TotalTax"))
                  ProductTransParameter.Update()
                Else
                  ' With live statistics off, the same three stock cases are applied to the batch
                  ' alone.
                  If BatchParameter.Stock >= PurchasePriceWithTax Then
                    BatchParameter.Stock = BatchParameter.Stock - PurchasePriceWithTax
                    BatchParameter.TemporaryStock = BatchParameter.TemporaryStock - PurchasePriceWithTax

                    OpenBatchStock = 0

                    If Not IsDBNull(PendingSupplierDcDetails.Rows(i).Item("FreeQty")) Then
                      BatchParameter.FreeStock = BatchParameter.FreeStock - Val(PendingSupplierDcDetails.Rows(i).Item("FreeQty"))

                    End If
                  ElseIf BatchParameter.Stock < PurchasePriceWithTax And BatchParameter.Stock > 0 Then
                    ' Same shortfall rule as above. The uncovered part goes into the batch's
                    ' temporary stock with no MaintainTempStockIn check.
                    PurchasePriceWithTax = PurchasePriceWithTax - BatchParameter.Stock
                    BatchParameter.Stock = 0
                    OpenBatchStock = 1

                    If Not IsDBNull(PendingSupplierDcDetails.Rows(i).Item("FreeQty")) Then
                      BatchParameter.FreeStock = 0
                    End If

                    BatchParameter.TemporaryStock = BatchParameter.TemporaryStock + PurchasePriceWithTax


                  ElseIf BatchParameter.Stock = 0 Then
                    BatchParameter.TemporaryStock = BatchParameter.TemporaryStock + PurchasePriceWithTax
                    BatchParameter.Stock = 0
                    OpenBatchStock = 1
                    If Not IsDBNull(PendingSupplierDcDetails.Rows(i).Item("FreeQty")) Then
                      BatchParameter.FreeStock = 0
                    End If
                  End If
                End If


                Samplestring = PendingSupplierDcDetails.Rows(i)("Transno")
                ' Reverses the full line quantity as a negative temp-stock entry under the line's
                ' TransNo. When stock fell short, a second positive entry records the shortfall.
                UpDateTempStock(BatchParameter.BatchCode, itemstock * -1, Samplestring, Format(GrnDate, "dd/MM/yy"), "SD", con, Tran, 0, 0, 0, 0, 0, 2, #1/1/2001#, 0)
                If OpenBatchStock = 1 Then
                  UpDateTempStock(BatchParameter.BatchCode, System.Math.Abs(PurchasePriceWithTax), Samplestring, Format(GrnDate, "dd/MM/yy"), "SD", con, Tran, 0, 0, 0, 0, 0, 2, #1/1/2001#, 0)
                End If
                ' The batch is saved before its stock value and the product's month stock value
                ' are recomputed, so those recomputations run on the updated stock.
                BatchParameter.Update()

                Batch.UpdateStockValue(BatchCode, GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing), con, Tran)
                ProductTrans.UpdateStockValue(Format(GetDate(Nothing, Nothing, ""), "01/MM/yy"), ProductCode, con, Tran)

                ' Persists the cancelled flag set when the detail row was loaded.
                PendingSupplierDCDetailParameter.Update()
              Next
              ' On the same-day path the supplier's current-month DC count is decremented here.
              ' The month loop after the branch also decrements counts.
              SuppTransString = "SupplierCode='" & Supplier & "' and MonthOfStatistics='" & Format(GetDate(Nothing, Nothing, ""), "MM/01/yy") & "'"
              SupplierTransParameter = New SupplierTrans(SuppTransString, con, Tran, True)
              SupplierTransParameter.SupplierDCCount = SupplierTransParameter.SupplierDCCount - 1
              SupplierTransParameter.Update()
            Else
              For i = 0 To Val(PendingSupplierDcDetails.Rows.Count) - 1
                ProductCode = Val(PendingSupplierDcDetails.Rows(i)(0))
                BatchCode = Val(PendingSupplierDcDetails.Rows(i)(1))
                PendingSupplierDCDetailParameter = New PendingSupplierDCDetail("Id=" & Val(PendingSupplierDcDetails.Rows(i)("ID")), con, Tran, True)
                PendingSupplierDCDetailParameter.TransactionValidity = True
                If IsDBNull(PendingSupplierDcDetails.Rows(i).Item(4)) Then
                  PurchasePriceWithTax = Val(PendingSupplierDcDetails.Rows(i).Item(2)) * Val(PendingSupplierDcDetails.Rows(i).Item(3))
                Else
                  ' Here the free quantity is multiplied by PurchaseUnit as well. Example:
                  ' Quantity 10, PurchaseUnit 12 and FreeQty 2 give 120 + 24 = 144, and
                  ' FreeBatchQty is 24.
                  PurchasePriceWithTax = Val(PendingSupplierDcDetails.Rows(i).Item(2)) * Val(PendingSupplierDcDetails.Rows(i).Item(3)) + Val(PendingSupplierDcDetails.Rows(i).Item(4)) * Val(PendingSupplierDcDetails.Rows(i).Item(3))
                  FreeBatchQty = Val(PendingSupplierDcDetails.Rows(i).Item(4)) * Val(PendingSupplierDcDetails.Rows(i).Item(3))
                End If

                Samplestring = PendingSupplierDcDetails.Rows(i)("TransNo")
                tpdt_Date = GrnDate

                ' Steps one month at a time from the DC date while the date is not after today,
                ' keeping the day of the month. Example: a DC on 5 March with today 10 May visits
                ' 5 March, 5 April and 5 May.
                Do While tpdt_Date <= GetDate(Nothing, Nothing, "")
                  ' Past months are corrected on the month-end batch snapshot, which is created
                  ' first if missing. Only the current month touches the live batch.
                  If Month(tpdt_Date) <> Month(GetDate(Nothing, Nothing, "")) Then
                    tpst_MonthEndBatch = "BatchCode=" & PendingSupplierDcDetails.Rows(i)("BatchCode") & " and MonthOfStatistics='" & Format(tpdt_Date, "MM/01/yy") & "'"
                    Try
                      MonthEndBatchParameter = New MonthEndBatch(tpst_MonthEndBatch, con, Tran, True)
                    Catch e As MonthEndBatchNotFoundException
                      CreateMonthEndBatches(tpdt_Date, CInt(PendingSupplierDcDetails.Rows(i)("BatchCode")), con, Tran, Nothing)
                      MonthEndBatchParameter = New MonthEndBatch(tpst_MonthEndBatch, con, Tran, True)
                    End Try
                    ' When snapshot stock falls short, TaxRate holds the negative shortfall.
                    ' Example: stock 30 and quantity 50 give TaxRate -20, temporary stock set to
                    ' 20 and stock set to 0. TaxRate is reset to 0 when stock covers the quantity.
                    If MonthEndBatchParameter.Stock >= PurchasePriceWithTax Then
                      MonthEndBatchParameter.Stock = MonthEndBatchParameter.Stock - PurchasePriceWithTax
                      MonthEndBatchParameter.TemporaryStock = MonthEndBatchParameter.TemporaryStock - PurchasePriceWithTax
                      TaxRate = 0
                    Else
                      TaxRate = MonthEndBatchParameter.Stock - PurchasePriceWithTax
                      MonthEndBatchParameter.TemporaryStock = TaxRate * -1
                      MonthEndBatchParameter.Stock = 0
                    End If

                    ' The DC temporary and free stock counters drop by the quantity, or are
                    ' floored at zero when too small.
                    If MonthEndBatchParameter.DCTemporaryStock > PurchasePriceWithTax Then
                      MonthEndBatchParameter.DCTemporaryStock = MonthEndBatchParameter.DCTemporaryStock - PurchasePriceWithTax
                    Else
                      MonthEndBatchParameter.DCTemporaryStock = 0
                    End If
                    If MonthEndBatchParameter.FreeStock >= FreeBatchQty Then
                      MonthEndBatchParameter.FreeStock = MonthEndBatchParameter.FreeStock - FreeBatchQty
                    Else
                      MonthEndBatchParameter.FreeStock = 0
                    End If
                    BatchCode = MonthEndBatchParameter.BatchCode
                    ' A shortfall is recorded as a positive temp-stock entry for the batch.
                    If TaxRate < 0 Then
                      UpDateTempStock(BatchCode, TaxRate * -1, Samplestring, Format(GrnDate, "dd/MM/yy"), "SD", con, Tran, 0, 0, 0, 0, 2, "", #1/1/2001#, 0)
                    End If
                    MonthEndBatchParameter.Update()
                    ' Passes the detail record's quantity and free quantity negated, so the
                    ' month-end statistics for that month are reduced by this line.
                    MonthEndBatch.UpdateMonthEndStatistics(Format(tpdt_Date, "01/MM/yy"), PendingSupplierDCDetailParameter.BatchCode, PendingSupplierDCDetailParameter.DCDate, CInt(Val(PendingSupplierDCDetailParameter.ID)), 3, PendingSupplierDCDetailParameter.Quantity * -1, PendingSupplierDCDetailParameter.FreeQty * -1, 0, GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing), PendingSupplierDCDetailParameter.IsStatisticsUpdated, con, Tran)


                  Else
                    If Month(tpdt_Date) = Month(GetDate(Nothing, Nothing, "")) Then
                      ' Current month: the same stock, shortfall, DC and free-stock rules are
                      ' applied to the live batch, and then its stock value is recomputed.
                      BatchParameter = New Batch("BatchCode=" & PendingSupplierDcDetails.Rows(i)("BatchCode"), con, Tran, True, False)
                      If BatchParameter.Stock >= PurchasePriceWithTax Then
                        BatchParameter.Stock = BatchParameter.Stock - PurchasePriceWithTax
                        BatchParameter.TemporaryStock = BatchParameter.TemporaryStock - PurchasePriceWithTax
                        TaxRate = 0
                      Else
                        TaxRate = BatchParameter.Stock - PurchasePriceWithTax
                        BatchParameter.TemporaryStock = TaxRate * -1
                        BatchParameter.Stock = 0
                      End If
                      If BatchParameter.DCTemporaryStock > PurchasePriceWithTax Then
                        BatchParameter.DCTemporaryStock = BatchParameter.DCTemporaryStock - PurchasePriceWithTax
                      Else
                        BatchParameter.DCTemporaryStock = 0
                      End If
                      If BatchParameter.FreeStock >= FreeBatchQty Then
                        BatchParameter.FreeStock = BatchParameter.FreeStock - FreeBatchQty
                      Else
                        BatchParameter.FreeStock = 0
                      End If

                      BatchCode = BatchParameter.BatchCode
                      BatchParameter.Update()
                      Batch.UpdateStockValue(BatchCode, GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing), con, Tran)
                    End If

                  End If
                  ' Every visited month also adjusts that month's product statistics row, which is
                  ' created on demand if missing.
                  tpst_monthend = "ProductCode=" & Val(PendingSupplierDcDetails.Rows(i).Item(0)) & " and MonthOfStatistics='" & Format(tpdt_Date, "MM/01/yy") & "'"
                  Try
                    ProductTransParameter = New ProductTrans(tpst_monthend, con, Tran, True)
                  Catch e As ProductTransNotFoundException
                    CreateProductTrans(tpdt_Date, Val(PendingSupplierDcDetails.Rows(i).Item(0)), con, Tran, Nothing, True)
                    ProductTransParameter = New ProductTrans(tpst_monthend, con, Tran, True)
                  End Try
                  ' In the DC's own month, TaxRate from the batch step puts the shortfall back
                  ' into temporary stock. Stock in hand is reduced, or zeroed along with free
                  ' stock when the quantity exceeds it.
                  If Month(tpdt_Date) = Month(GrnDate) Then
                    If ProductTransParameter.DCTemporaryStock > PurchasePriceWithTax Then
                      ProductTransParameter.DCTemporaryStock = ProductTransParameter.DCTemporaryStock - PurchasePriceWithTax
                      ProductTransParameter.TemporaryStock = ProductTransParameter.TemporaryStock - PurchasePriceWithTax
                    Else
                      ProductTransParameter.DCTemporaryStock = 0
                      ProductTransParameter.TemporaryStock = 0
                    End If
                    If PurchasePriceWithTax > ProductTransParameter.StockInHand Then
                      ProductTransParameter.TemporaryStock = ProductTransParameter.TemporaryStock + TaxRate * -1
                      ProductTransParameter.FreeStockInHand = 0
                      ProductTransParameter.StockInHand = 0
                      ' These two values carry this month's closing stock and temporary amount
                      ' into the next month's opening figures.
                      tpin_OpeningStock = 0
                      tpin_OpeningSTock1 = TaxRate * -1
                      Stock = ProductTransParameter.FreeStockInHand
                    Else
                      ProductTransParameter.TemporaryStock = ProductTransParameter.TemporaryStock + TaxRate * -1
                      ProductTransParameter.FreeStockInHand = ProductTransParameter.FreeStockInHand - FreeBatchQty
                      ProductTransParameter.StockInHand = ProductTransParameter.StockInHand - PurchasePriceWithTax
                      tpin_OpeningStock = ProductTransParameter.StockInHand
                      tpin_OpeningSTock1 = TaxRate * -1
                      Stock = ProductTransParameter.FreeStockInHand
                    End If
                    ProductTransParameter.DCIssuedQuantity = ProductTransParameter.DCIssuedQuantity - PurchasePriceWithTax
                    ProductTransParameter.DCIssuedValue = ProductTransParameter.DCIssuedValue - Val(PendingSupplierDcDetails.Rows(i).Item("TotalAmount"))
                    ProductTransParameter.DCIssuedVAT = ProductTransParameter.DCIssuedVAT - Val(PendingSupplierDcDetails.Rows(i).Item("TotalTax"))
                    ProductTransParameter.Update()
                    ProductTrans.UpdateStockValue(Format(tpdt_Date, "01/MM/yy"), ProductCode, con, Tran)
                  Else
                    If ProductTransParameter.DCTemporaryStock > PurchasePriceWithTax Then
                      ProductTransParameter.DCTemporaryStock = ProductTransParameter.DCTemporaryStock - PurchasePriceWithTax
                      ProductTransParameter.TemporaryStock = ProductTransParameter.TemporaryStock - PurchasePriceWithTax
                    Else
                      ProductTransParameter.DCTemporaryStock = 0
                      ProductTransParameter.TemporaryStock = 0
                    End If
                    ' Later months start from the carried opening stock and recompute closing
                    ' stock as opening + purchase + transfer-in + DC-issued − sale − transfer-out
                    ' − sales-DC − adjustment.
                    ProductTransParameter.OpeningStock = tpin_OpeningStock
                    ProductTransParameter.TemporaryStock = ProductTransParameter.TemporaryStock + tpin_OpeningSTock1
                    InwardQuantity = ProductTransParameter.OpeningStock + ProductTransParameter.PurchaseQuantity + ProductTransParameter.TransferInQuantity + ProductTransParameter.DCIssuedQuantity
                    OutwardQuantity = ProductTransParameter.SaleQuantity + ProductTransParameter.TransferOutQuantity + ProductTransParameter.SalesDCIssuedQuantity
                    ' A positive balance becomes stock in hand. A negative one zeroes stock and
                    ' adds its size to temporary stock. Example: inward 50 and outward 60 give
                    ' −10, so stock is 0 and temporary stock rises by 10.
                    If InwardQuantity - OutwardQuantity - ProductTransParameter.AdjustmentQuantity > 0 Then
                      tpin_OpeningStock = InwardQuantity - OutwardQuantity - ProductTransParameter.AdjustmentQuantity
                      tpin_OpeningSTock1 = 0
                    Else
                      tpin_OpeningStock = 0
                      tpin_OpeningSTock1 = (InwardQuantity - OutwardQuantity - ProductTransParameter.AdjustmentQuantity) * -1
                    End If
                    ProductTransParameter.StockInHand = tpin_OpeningStock
                    ProductTransParameter.TemporaryStock = ProductTransParameter.TemporaryStock + tpin_OpeningSTock1
                    ' The recomputed stock and temporary stock are carried into the next
                    ' iteration.
                    tpin_OpeningStock = ProductTransParameter.StockInHand
                    tpin_OpeningSTock1 = ProductTransParameter.TemporaryStock
                    ProductTransParameter.Update()
                    ProductTrans.UpdateStockValue(Format(tpdt_Date, "01/MM/yy"), ProductCode, con, Tran)
                  End If
                  tpdt_Date = DateAdd(DateInterval.Month, 1, tpdt_Date)
                Loop


                ' The detail row is saved as cancelled only after all of its months have been
                ' adjusted.
                PendingSupplierDCDetailParameter.Update()
              Next
            End If
            ' The header's DC date is read before the header is saved with its cancelled flag, and
            ' it drives the supplier-statistics loop.
            tpdt_ProcDate = PendingSupplierDCHeaderParameter.DCDate
            PendingSupplierDCHeaderParameter.Update()
            ' Decrements the supplier's DC count in each monthly statistics row from the DC month
            ' up to today, with the same day-of-month stepping as the product loop. Unlike the
            ' product rows, no row is created when one is missing.
            Do While tpdt_ProcDate <= GetDate(Nothing, Nothing, "")
              tpst_SupplierTrans = "SupplierCode='" & Supplier & "' and MonthOfStatistics='" & Format(tpdt_ProcDate, "MM/01/yy") & "'"
              SupplierTransParameter = New SupplierTrans(tpst_SupplierTrans, con, Tran, True)
              SupplierTransParameter.SupplierDCCount = SupplierTransParameter.SupplierDCCount - 1
              SupplierTransParameter.Update()
              tpst_string = 1
              tpdt_ProcDate = DateAdd(DateInterval.Month, 1, tpdt_ProcDate)
            Loop
          End If


          ' Reached after a successful cancellation and also after a No answer, and both return
          ' True.
          Tran.Commit()
          CancelSupplierDCOld = True
          Exit Function
        End If
      Else
        ' The DC date failed the cancellation-days check, so nothing was changed.
        CancelSupplierDCOld = False
        Exit Function
      End If
      PendingSupplierDcheader.Dispose()
      PendingSupplierDCData.Dispose()
      PendingSupplierDcDetails.Dispose()
      TransactionList.Dispose()
    Catch ex As Exception
      ' Rolls back only when a transaction was begun and still has a connection.
      If Not Tran Is Nothing AndAlso Not Tran.Connection Is Nothing Then
        Tran.Rollback()
      End If
      Throw ex
    Finally
      ' Runs on every exit, including the early Exit Function paths, so the connection opened
      ' above is always closed.
      If Not con Is Nothing Then con.Close()
    End Try
  End Function
End Class
