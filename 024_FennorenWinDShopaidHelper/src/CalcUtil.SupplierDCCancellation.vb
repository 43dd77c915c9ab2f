' Cancels a pending supplier delivery challan (DC) and reverses the stock it added. It first
' checks the series and the allowed cancellation window. It refuses DCs that are partly processed
' or already cancelled, then asks the user to confirm. For each detail row it takes the quantities
' out of batch, month-end batch and monthly product statistics, then recomputes stock values for
' every month from the DC month to the current one. When a caller passes an open connection and
' transaction, all work joins them and the caller commits; otherwise the method opens its own
' connection and commits or rolls back itself.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports Fennoren
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports Fennoren.Win.DShopaid.Helper.Util
Imports Fennoren.Win.DShopaid.Helper.CalcUtil
Imports System.Data.OleDb
Imports FarPoint.Excel
Imports System.Management
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class CalcUtil

#Region "Supplier DC Cancelation"
    ''' <summary>
    ''' Returns True only after the user confirms and every update has run. An empty series, a date
    ''' outside the cancellation window, a processed DC, an already cancelled DC, a declined prompt
    ''' or no single matching pending header all give False. Exceptions roll back and are rethrown.
    ''' </summary>
    Public Shared Function CancelSupplierDC(ByVal GrnNo As Integer, ByVal GrnDate As Date, ByVal InvSeries As String, Optional ByVal TempCon As IDbConnection = Nothing, Optional ByVal TempTrans As IDbTransaction = Nothing) As Boolean

        Dim trans As IDbTransaction

        Dim con As IDbConnection
        Dim ProTr As Boolean = False
        Dim DsDetail As New DataSet
        Dim Dt As New DataTable


        Try
            Dim ds As New DataSet
            Dim dtGrn As New DataTable
            Dim StrQry As String
            Dim Ds1 As DataSet
            Dim Dt1 As DataTable


            ' The series check runs before any connection is taken, so this early return has
            ' nothing to undo.
            If InvSeries = "" Then
                XtraMessageBox.Show("Select Series Name", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            ' A supplied connection is used only when open, and its transaction is shared; commit
            ' and close are then left to the caller.
            If Not TempCon Is Nothing Then
                If TempCon.State = ConnectionState.Open Then
                    con = TempCon
                    trans = TempTrans
                End If
            Else
                con = GetConnection()
                con.Open()
                trans = con.BeginTransaction(IsolationLevel.ReadCommitted)
            End If


            Dim DCStockType As Short = GetOptionParameter(5, "Maintain TempStock In", True, False, Nothing, Nothing, Nothing)
            ' Option 5 "SupplierDC Cancellation Days" decides whether GrnDate is still inside the
            ' window in which cancellation is allowed; outside it the owned transaction is rolled
            ' back and False is returned.
            If CheckTransactionDays(GrnDate, 5, "SupplierDC Cancellation Days", Date.MinValue, "") Then

                Dim NumberSeries1 As New Fennoren.DShopaid.Data4Sql.NumberSeries("TransId=17", con, trans, False)

                Dim NumberSeries4Terminal1 As New Fennoren.DShopaid.Data4Sql.NumberSeries4Terminal(con, trans)

                ' Next code for terminal 1 in the number series of TransId 17; single quotes in
                ' the series name are doubled for the SQL literal.
                Dim senders As Integer = Fennoren.DShopaid.Data4Sql.NumberSeries4Terminal.GetLastCode(con, trans, "TerminalNo=1 and SeriesName='" & Replace(NumberSeries1.SeriesName, "'", "''") & "'") + 1

                ' One filter is shared by the processed header, pending header and pending detail
                ' queries. For example, GrnNo 42 in series A gives "DcNumber=42 and
                ' DcDate='MM/dd/yy' and SeriesName='A' and SeriesTransId=19".
                StrQry = "DcNumber=" & GrnNo & " and DcDate='" & Format(GrnDate, "MM/dd/yy") & "' and SeriesName='" & InvSeries.Replace("'", "''") & "' and SeriesTransId=" & 19

                ds = Util.GetDataSet4Query("Select * From ProcessedSupplierDcHeader where " & StrQry, con, trans)

                dtGrn = ds.Tables(0)

                ' A matching processed header means part of the DC has already been taken further,
                ' so it cannot be reversed.
                If dtGrn.Rows.Count = 1 Then
                    XtraMessageBox.Show("Supplier DC Already Processed Partially ! Cann't Cancel This DC!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    trans.Rollback()
                    Return False
                End If


                ds = Util.GetDataSet4Query("Select * From PendingSupplierDcHeader where " & StrQry, con, trans)

                dtGrn = ds.Tables(0)
                ' Work continues only when exactly one pending header matches; zero or several
                ' matches fall through to the rollback below.
                If dtGrn.Rows.Count = 1 Then
                    Dim SDCHeader As New Fennoren.DShopaid.Data4Sql.PendingSupplierDCHeader(StrQry, con, trans, True)

                    With SDCHeader
                        ' TransactionValidity = True marks a cancelled record. The header flag is
                        ' set here but saved only by .Update() after all detail rows succeed.
                        If .TransactionValidity = True Then
                            XtraMessageBox.Show("This Supplier DC Already Cancelled!", "Supplier Dc", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            trans.Rollback()
                            Return False
                        Else
                            .TransactionValidity = True
                            Dim supcode As String = .SupplierCode

                            ' Declining the prompt undoes nothing because nothing has been written
                            ' yet.
                            If XtraMessageBox.Show("Do You Want To Cancel This Supplier DC?", msgheader, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                ' The back-date key is series + "01" + a six-digit number, so
                                ' series A and GrnNo 42 give "A01000042".
                                If UpdateBackDateProcess(19, InvSeries & "01" & Format(GrnNo, "000000"), GrnDate, False, con, trans) = True Then
                                End If

                                DsDetail = Util.GetDataSet4Query("Select * From PendingSupplierDcDetail where " & StrQry, con, trans)

                                Dt = DsDetail.Tables(0)
                                Dim CancelAmt As Double
                                Dim i As Short
                                Dim Up1 As String
                                Dim Where1 As String

                                ' Each detail row reverses one product/batch line of the DC.
                                For i = 0 To Val(Dt.Rows.Count) - 1
                                    Dim pCode As Long
                                    Dim batchcode As Long
                                    Dim RemDis As Double = 0
                                    Dim FreeQty As Integer = 0

                                    pCode = Val(Dt.Rows(i).Item("ProductCode"))
                                    batchcode = Val(Dt.Rows(i).Item("BatchCode"))
                                    Dim sdcdetail As New Fennoren.DShopaid.Data4Sql.PendingSupplierDCDetail("Id=" & Val(Dt.Rows(i).Item("ID")), con, trans, True)
                                    sdcdetail.TransactionValidity = True
                                    ' When the line carried a product discount, its whole
                                    ' purchase-unit quantity is counted as discount stock to
                                    ' remove.
                                    If sdcdetail.ProdDis <> 0.0 Then
                                        RemDis = Val(Dt.Rows(i).Item("Quantity")) * Val(Dt.Rows(i).Item("PurchaseUnit"))
                                    End If
                                    ' Column 4 decides whether free quantity counts. With Quantity
                                    ' 3, PurchaseUnit 10 and FreeQty 2, CancelAmt is 30 if column
                                    ' 4 is null, else 32 with FreeQty 2.
                                    If IsDBNull(Dt.Rows(i).Item(4)) Then
                                        CancelAmt = Val(Dt.Rows(i).Item("Quantity")) * Val(Dt.Rows(i).Item("PurchaseUnit"))

                                    Else
                                        CancelAmt = Val(Dt.Rows(i).Item("Quantity")) * Val(Dt.Rows(i).Item("PurchaseUnit")) + Val(Dt.Rows(i).Item("FreeQty"))
                                        FreeQty = Val(Dt.Rows(i).Item("FreeQty"))
                                    End If
                                    Dim ProductTrans As Fennoren.DShopaid.Data4Sql.ProductTrans
                                    Try
                                        ProTr = False
                                        ' Loads the product's statistics row for the DC month
                                        ' (MM/01/yy) and lowers the DC issued quantity, value and
                                        ' tax, clamping each at zero; these in-memory changes are
                                        ' saved later by ProductTrans.Update().
                                        ProductTrans = New Fennoren.DShopaid.Data4Sql.ProductTrans("ProductCode=" & Val(Dt.Rows(i).Item("ProductCode")) & " and MonthOfStatistics='" & Format(.DCDate, "MM/01/yy") & "'", con, trans, True)
                                        ProductTrans.DCIssuedQuantity = ProductTrans.DCIssuedQuantity - CancelAmt
                                        ProductTrans.DCIssuedValue = ProductTrans.DCIssuedValue - Dt.Rows(i).Item("TotalAmount")
                                        ProductTrans.DCIssuedVAT = ProductTrans.DCIssuedVAT - Dt.Rows(i).Item("TotalTax")

                                        If ProductTrans.DCIssuedQuantity < 0 Then
                                            ProductTrans.DCIssuedQuantity = 0
                                        End If
                                        If ProductTrans.DCIssuedValue < 0 Then
                                            ProductTrans.DCIssuedValue = 0
                                        End If
                                        If ProductTrans.DCIssuedVAT < 0 Then
                                            ProductTrans.DCIssuedVAT = 0
                                        End If
                                        ProductTrans.DiscountStock = ProductTrans.DiscountStock - RemDis

                                    Catch Ex As Fennoren.DShopaid.ProductTransNotFoundException
                                        ' If the month row does not exist, it is created and
                                        ' loaded with zero issued quantity. ProTr is then set, so
                                        ' the set-based ProductTrans updates below are skipped for
                                        ' this line.
                                        Util.CreateProductTrans(.DCDate, Val(Dt.Rows(i).Item("ProductCode")), con, trans, Nothing, True)
                                        ProductTrans = New Fennoren.DShopaid.Data4Sql.ProductTrans("ProductCode=" & Val(Dt.Rows(i).Item("ProductCode")) & " and MonthOfStatistics='" & Format(.DCDate, "MM/01/yy") & "'", con, trans, True)
                                        ProTr = True
                                        ProductTrans.DCIssuedQuantity = 0
                                    End Try

                                    Dim Param As MyParameterCollection = New MyParameterCollection()

                                    Param.Add(New MyParameter("@BatchCode", Dt.Rows(i).Item("BatchCode")))
                                    Param.Add(New MyParameter("@MonthOfStatistics", FormatDateParameter(.DCDate)))
                                    ' The code treats column 0 of dsp_GetMinStock's first row as
                                    ' the most stock that may be removed from this batch for the
                                    ' DC month onward, and column 1 as the most free stock.
                                    Ds1 = Util.GetDataSet4SP("dsp_GetMinStock", Param, con, trans)
                                    Dt1 = Ds1.Tables(0)
                                    'if we need to clear all batchstock in batches table and monthend batches table as zero then we need to check this condition
                                    Dim MaxQty As Boolean
                                    Dim TaxablePurTotal As Double = 0
                                    Dim BeforeUpdate As Double
                                    ' Any excess over the available stock moves to
                                    ' TaxablePurTotal. CancelAmt 32 against 20 available gives
                                    ' TaxablePurTotal 12 and CancelAmt 20.
                                    If CancelAmt > Ds1.Tables(0).Rows(0).Item(0) Then
                                        MaxQty = True
                                        TaxablePurTotal = CancelAmt - Ds1.Tables(0).Rows(0).Item(0)
                                        CancelAmt = Ds1.Tables(0).Rows(0).Item(0)
                                    Else
                                        MaxQty = False
                                    End If
                                    Dim FreeQ As Double = 0
                                    ' Free quantity is capped the same way against the available
                                    ' free stock.
                                    If FreeQty > Ds1.Tables(0).Rows(0).Item(1) Then
                                        FreeQ = FreeQty - Ds1.Tables(0).Rows(0).Item(1)
                                        FreeQty = Ds1.Tables(0).Rows(0).Item(1)
                                    End If
                                    ' Stock is lowered without a floor, while each other column is
                                    ' floored at zero by its CASE. The DCTemporaryStock test
                                    ' compares against CancelAmt + TaxablePurTotal but subtracts
                                    ' only CancelAmt.
                                    Up1 = "Stock=IsNull(Stock,0) - " & CancelAmt & ", FreeStock=(Case When IsNull(FreeStock,0)- " & FreeQty & ">0 Then IsNull(FreeStock,0)- " & FreeQty & " Else 0 End)" & _
                                            ", TempFreeStock=(Case When IsNull(TempFreeStock,0)- " & FreeQty & ">0 Then IsNull(TempFreeStock,0)- " & FreeQty & " Else 0 End)" & _
                                            ", DisStock=(Case When IsNull(DisStock,0)- " & RemDis & ">0 Then IsNull(DisStock,0)- " & RemDis & " Else 0 End)" & _
                                            ", TempDisStock=(Case When IsNull(TempDisStock,0)- " & RemDis & ">0 Then IsNull(TempDisStock,0)- " & RemDis & " Else 0 End)" & _
                                            ", TemporaryStock=(Case When IsNull(TemporaryStock,0)- " & CancelAmt & ">0 Then IsNull(TemporaryStock,0)- " & CancelAmt & " Else 0 End)" & _
                                            ", DCTemporaryStock=(Case When IsNull(DCTemporaryStock,0)- " & (CancelAmt + TaxablePurTotal) & ">0 Then IsNull(DCTemporaryStock,0)- " & CancelAmt & " Else 0 End)"
                                    Where1 = "BatchCode=" & Dt.Rows(i).Item("BatchCode")

                                    ' Month-end batch rows are adjusted for the DC month and every
                                    ' later month. Batches and H_Batches are matched by batch code
                                    ' alone.
                                    Where1 = Where1 & " And MonthOfStatistics>='" & Format(.DCDate, "MM/01/yy") & "'"

                                    Update("MonthEndBatches", Up1, con, trans, Where1, Nothing)
                                    Update("Batches", Up1, con, trans, "BatchCode=" & Dt.Rows(i).Item("BatchCode"), Nothing)

                                    Update("H_Batches", Up1, con, trans, "BatchCode=" & Dt.Rows(i).Item("BatchCode"), Nothing)

                                    ' The product's monthly rows get the same pattern, with
                                    ' DCIssuedQuantity also reduced and floored at zero.
                                    Up1 = "StockInHand=IsNull(StockInHand,0) - " & CancelAmt & ", FreeStockInHand=(Case When IsNull(FreeStockInHand,0)- " & FreeQty & ">0 Then IsNull(FreeStockInHand,0)- " & FreeQty & " Else 0 End)" & _
                                        ", DiscountStock=(Case When IsNull(DiscountStock,0)- " & RemDis & ">0 Then IsNull(DiscountStock,0)- " & RemDis & " Else 0 End)" & _
                                        ", TemporaryStock=(Case When IsNull(TemporaryStock,0)- " & CancelAmt & ">0 Then IsNull(TemporaryStock,0)- " & CancelAmt & " Else 0 End)" & _
                                         ", DCTemporaryStock=(Case When IsNull(DCTemporaryStock,0)- " & CancelAmt + TaxablePurTotal & ">0 Then IsNull(DCTemporaryStock,0)- " & CancelAmt & " Else 0 End)" & _
                                           ", DCIssuedQuantity=(Case When IsNull(DCIssuedQuantity,0)- " & CancelAmt + TaxablePurTotal & ">0 Then IsNull(DCIssuedQuantity,0)- " & CancelAmt & " Else 0 End)"

                                    Where1 = "ProductCode=" & Dt.Rows(i).Item("ProductCode")
                                    Where1 = Where1 & " And MonthOfStatistics>='" & Format(.DCDate, "MM/01/yy") & "'"
                                    ' Skipped when the month row was just created, because that
                                    ' row starts from its own values.
                                    If ProTr = False Then
                                        Update("ProductTrans", Up1, con, trans, Where1, Nothing)
                                    End If

                                    Up1 = "OpeningStock=IsNull(OpeningStock,0) - " & CancelAmt
                                    Where1 = "ProductCode=" & Dt.Rows(i).Item("ProductCode")

                                    ' Opening stock drops only for months strictly after the DC
                                    ' month; the DC month's own opening is left as it is.
                                    Where1 = Where1 & " And MonthOfStatistics>'" & Format(.DCDate, "MM/01/yy") & "'"
                                    If ProTr = False Then
                                        Update("ProductTrans", Up1, con, trans, Where1, Nothing)
                                    End If


                                    ' The part of the cancelled quantity that went beyond the
                                    ' available stock is posted to temporary stock under mode
                                    ' "SC", using dd/MM/yy dates.
                                    If TaxablePurTotal > 0 Then
                                        UpdateTempStock(Val(Dt.Rows(i).Item("BatchCode")), TaxablePurTotal, .TransNo, Format(.DCDate, "dd/MM/yy"), "SC", con, trans, 0, 0, 0, 0, 2, "", Format(.DCDate, "dd/MM/yy"), 0)
                                    End If


                                    ' Sale information rows with mode 'SD' for this DC's number
                                    ' and date get TransactionValidity=1. The filter does not
                                    ' depend on the detail row, so the same rows are hit on each
                                    ' pass.
                                    Update("ProductSaleInformation", "TransactionValidity=1", con, trans, "ReferenceNumber='" & Replace(.TransNo, "'", "''") & "' And ReferenceDate='" & Format(.DCDate, "MM/dd/yy") & "' And AdjustmentMode='SD'", Nothing)

                                    ' Saves the detail's cancelled flag and the product-month
                                    ' changes made above.
                                    sdcdetail.Update()
                                    ProductTrans.Update()

                                    ' Startdate is the first day of the DC month.
                                    Dim Startdate As Date = DateSerial(Year(.DCDate), Month(.DCDate), 1)
                                    ' Walks month starts from the DC month up to, but not
                                    ' including, the current month taken from Util.GetDate. A DC
                                    ' in January with today in April covers January, February and
                                    ' March.
                                    While Startdate < DateSerial(Year(Util.GetDate(Nothing, Nothing, "")), Month(Util.GetDate(Nothing, Nothing, "")), 1)
                                        Dim MonthEndBatch As Fennoren.DShopaid.Data4Sql.MonthEndBatch
                                        Try

                                            ' A missing month-end batch row is created and then
                                            ' reloaded, so every month in the range has one to
                                            ' revalue.
                                            MonthEndBatch = New Fennoren.DShopaid.Data4Sql.MonthEndBatch("BatchCode=" & batchcode & " And MonthOfStatistics='" & Format(Startdate, "MM/01/yy") & "'", con, trans, False)

                                        Catch Ex As Fennoren.DShopaid.MonthEndBatchNotFoundException
                                            Util.CreateMonthEndBatches(Startdate, pCode, batchcode, con, trans, Nothing)


                                            MonthEndBatch = New Fennoren.DShopaid.Data4Sql.MonthEndBatch("BatchCode=" & batchcode & " And MonthOfStatistics='" & Format(Startdate, "MM/01/yy") & "'", con, trans, False)

                                        End Try

                                        ' Month-end batch value is recomputed with the
                                        ' ItemCostPercentage option, then product stock value and
                                        ' opening stock value for that month.
                                        MonthEndBatch.UpdateStockValue(GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing))
                                        MonthEndBatch.Update()

                                        Fennoren.DShopaid.Data4Sql.ProductTrans.UpdateStockValue(Startdate, pCode, con, trans)
                                        Param = New MyParameterCollection()
                                        Param.Add(New MyParameter("@Pcode", pCode))
                                        Param.Add(New MyParameter("@Monthofstatistics", FormatDateParameter(Startdate)))
                                        Util.GetDataSet4SP("dsp_UpdateOPeningStkvalue", Param, con, trans)

                                        ' DateAdd followed by DateSerial keeps Startdate on the
                                        ' first of the next month.
                                        Startdate = DateAdd(DateInterval.Month, 1, Startdate)
                                        Startdate = DateSerial(Year(Startdate), Month(Startdate), 1)

                                    End While
                                    ' After the month walk, the live batch is revalued with the
                                    ' same cost percentage and saved.
                                    Dim Batches As New Fennoren.DShopaid.Data4Sql.Batch("BatchCode=" & batchcode, con, trans, False, False)

                                    Fennoren.DShopaid.Data4Sql.Batch.UpdateStockValue(batchcode, GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing), con, trans)

                                    Batches.BatchCode = Batches.BatchCode
                                    Batches.Update()

                                    ' Startdate now holds the first of the current month, so this
                                    ' recomputes the product's value for the current month.
                                    Fennoren.DShopaid.Data4Sql.ProductTrans.UpdateStockValue(Startdate, pCode, con, trans)

                                Next

                                ' The supplier's DC count drops by one for the DC month and later,
                                ' never below zero.
                                Up1 = "SupplierDCCount = (Case When SupplierDCCount >0 Then SupplierDCCount - 1 Else 0 End)"
                                Update("SupplierTrans", Up1, con, trans, "SupplierCode='" & Replace(supcode, "'", "''") & "' and MonthOfStatistics>='" & Format(.DCDate, "MM/01/yy") & "'", Nothing)

                                ' The header is saved last, so the cancelled flag is written only
                                ' after all detail and stock updates.
                                .Update()
                                ' Commit only when this method owns the transaction.
                                If TempCon Is Nothing Then
                                    trans.Commit()
                                End If
                                Return True
                            Else
                                If TempCon Is Nothing Then trans.Rollback()
                                Return False
                            End If
                        End If
                    End With
                End If
                ' No single pending header matched; the Function then reaches its end and returns
                ' the default False.
                If TempCon Is Nothing Then trans.Rollback()
            Else
                If TempCon Is Nothing Then trans.Rollback()
                Return False
            End If

            dtGrn.Dispose()
            ds.Dispose()
            Dt.Dispose()
            DsDetail.Dispose()

        Catch ex As Exception
            ' Rollback happens only while the transaction is still tied to a connection, that is,
            ' not yet committed or rolled back.
            If Not trans Is Nothing AndAlso trans.Connection Is Nothing = False Then trans.Rollback()
            Throw ex
        Finally
            ' Only a connection this method opened is closed; a caller's connection stays open.
            If TempCon Is Nothing AndAlso Not con Is Nothing Then con.Close()
        End Try
    End Function


#End Region


End Class
