Imports System.Data
Imports System.Data.SqlClient
Imports System
Imports System.Web
Imports System.Web.HttpServerUtility
Imports System.Security.Cryptography
Imports Fennoren
Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data4Sql
Imports System.Math
Imports Fennoren.Win
Imports Fennoren.Win.DShopaid
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
''' <summary>
''' Contains major operations, used across modules, and resides in Calcutil.vb
''' Some time needed to pass the calling modules for warnings errors and messages
''' </summary>
''' <remarks></remarks>
''' <history>
''' revision 1
''' </history>
''' 
Partial Public Class CalcUtil

#Region "Supplier Purchase Procesaa !! CODE 3, 4, 12 !!"


    ''' <summary>
    ''' Cancels one supplier document: Tid 3 purchase invoice, 4 purchase return, 12 transfer in.
    ''' Returns 1 after a commit and 0 on a refusal, a "No" answer or a failure. Warnings and
    ''' prompts are shown from here.
    ''' </summary>
    Public Shared Function CancelInvoiceOld(ByVal GrnNo As Integer, ByVal GrnDate As Date, ByVal InvSeries As String, ByVal Tid As Short, ByVal UAuthentication As DataTable) As Integer
        ' nvcreditdays decides whether anything beyond the allowed-days check runs at all; when it
        ' ends False, the Else near the bottom returns 0 without starting a transaction. conadmin
        ' is the single connection that every Data4Sql object, helper call and transaction below
        ' is bound to. It is opened once and closed in Finally, so no exit path leaves it open.
        Dim nvcreditdays As Boolean, conadmin As IDbConnection
        Dim SqlStr As String, CancelRemark As String
        ' These datasets and tables are declared outside the Try so that Finally can dispose them
        ' however the function exits. dsindentinformation is reused for three different reads: the
        ' cancelled-row check, the full document read and, on credit paths, the pending-payment
        ' lookup. Whatever it holds last is what Finally disposes.
        Dim dsindentinformation As DataSet, dssuppliertrans As DataSet, dsreturn As DataSet
        Dim dtindentinformation As DataTable, dtsuppliertrans As DataTable, dtreturn1 As DataTable
        ' Declared outside the Try and left Nothing until BeginTransaction runs, so the outer
        ' Catch can tell whether there is anything to roll back. A failure before the transaction
        ' starts, such as a document with no matching row, therefore returns 0 with no rollback
        ' and no message.
        Dim trans As IDbTransaction

        Try
            ' The connection is obtained and opened here and shared by every read and write that
            ' is given conadmin. Queries run through GetDataSet4Query with a Nothing connection
            ' argument are passed neither conadmin nor trans.
            conadmin = GetConnection()
            conadmin.Open()
            Dim BatchCode As Long, ProductCode As Long, Transno As String
            Dim FreeQty As Double
            Dim dsspendingpayment As Data4Sql.SPendingPayment, dsspaymentinfo As Data4Sql.SPaymentInformation
            ' NewTrans is set per document type before the transaction begins and is read in just
            ' one place, the credit-invoice payment check. Revert is recomputed for each purchase
            ' line and selects the staff-sales handling instead of the ordinary stock deduction
            ' for that line.
            Dim NewTrans As Boolean = False, Revert As Boolean = False, dsadjustedinvoice As Double
            Dim IgnoreDeleteError As Boolean = False
            Dim returnadjust As Double
            ' RemainingStock holds the size of one month's shortfall as a positive number. It is
            ' compared with the temporary stock already carried in ValueInStockSch to work out how
            ' much more must be posted through UpdateTempStock.
            Dim RemainingStock As Double
            Dim dsproducttrans As Data4Sql.ProductTrans = Nothing
            Dim dssupplier As Data4Sql.Supplier, dsReturnSupplier As Data4Sql.Supplier
            ' x is Short, so every line loop below holds only while a document has at most 32767
            ' rows. DiscountStockInInvoice is taken from each purchase line before any
            ' discount-stock step reads it, so every line works with its own scheme quantity.
            Dim x As Short, DiscountStockInInvoice As Double
            ' ValButton receives the DialogResult of the Yes/No prompt, stored as a Short. Only
            ' the prompts for Tid 3, 4 and 12 set it, and a comparison with DialogResult.Yes is
            ' the only thing that lets the reversal go ahead.
            Dim TempOnly As Short, ValButton As Short
            Dim dsDivisionTrans As Data4Sql.DivisionTrans
            Dim SupplierCode As String
            Dim dsSuppTrans As Data4Sql.SupplierTrans
            Dim BillTrans As Boolean
            Dim StockReceived As Double
            Dim StockinhandInSch As Double, ValueInStockSch As Double
            Dim dsreturn1 As DataSet, ValStock As Short = 0
            ' NewBillNo is computed once, inside the transaction. For invoices the terminal
            ' counter is written back from it near the end, so the counter row changes only if the
            ' whole cancellation commits.
            Dim NewBillNo As Integer
            Dim row As Short, UserAuthentication As Data4Sql.UserAuthentication
            Dim dsnumberseries4terminal As Data4Sql.NumberSeries4Terminal
            Dim NSeries As Data4Sql.NumberSeries, DivisionStockValue As Double, DivisionFreeStockValue As Double
            Dim dsbatch As Data4Sql.Batch, dsmonthendbatch As Data4Sql.MonthEndBatch
            ' Deno1 and Deno2 are the inflow and outflow sums used to rebuild a later month's
            ' stock in hand. FAV is the document key passed to FAUtil and to the temporary-stock
            ' lookup. UpdateSupplierTrans records whether one month's supplier row actually
            ' changed and so has to be saved.
            Dim Deno1 As Double, Deno2 As Double, FAV As String, UpdateSupplierTrans As Short
            ' validfrom is the moving date for every month-by-month walk below. Each walk first
            ' sets it to the GRN date, then advances it one month at a time and snaps it to the
            ' 1st, stopping once it passes today.
            Dim validfrom As System.DateTime


            BillTrans = False
            TempOnly = 1
            If Tid = 3 Then
                ' Each document type checks its own allowed-days setting. A Tid other than 3, 4 or
                ' 12 leaves nvcreditdays False, and the function returns 0.
                nvcreditdays = CheckTransactionDays(GrnDate, 5, "Purchase Cancellation Days", Date.MinValue, "") 'checks whether the cancellation days are exceeded and returns a boolean
                NewTrans = True
            ElseIf Tid = 4 Then
                ' Purchase returns have their own allowed-days setting. Their later payment check
                ' does not use NewTrans; it depends on the supplier's return adjustment mode
                ' together with the series' credit flag.
                nvcreditdays = CheckTransactionDays(GrnDate, 5, "PurchaseReturn Cancellation Days", Date.MinValue, "") 'checks whether the cancellation days are exceeded and returns a boolean
                NewTrans = False
            ElseIf Tid = 12 Then
                ' For transfers the day check runs first. The month test that follows can only
                ' turn a True result into False, never False into True, so a transfer outside its
                ' allowed days is refused whatever month it falls in.
                nvcreditdays = CheckTransactionDays(GrnDate, 5, "TransferIn Cancellation Days", Date.MinValue, "") 'checks whether the cancellation days are exceeded and returns a boolean
                ' Transfers may only be cancelled within their own calendar month. An older one
                ' that is still inside the allowed days is refused with a warning.
                If Month(GrnDate) = Month(GetDate(Nothing, Nothing, "")) And Year(GrnDate) = Year(GetDate(Nothing, Nothing, "")) Then
                Else
                    If nvcreditdays = True Then
                        XtraMessageBox.Show("Previous Month Cancellation Not Allowed!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        nvcreditdays = False
                    End If
                End If
                NewTrans = False
            End If
            ' Everything from here to the matching Else runs only when the day check passed. A
            ' False result reaches the Else at the bottom, which returns 0 before any transaction
            ' exists, so nothing needs rolling back.
            If nvcreditdays = True Then
                ' Single quotes are doubled so the series can sit inside the quoted SQL literals
                ' built below.
                Dim SeriesSql As String = Replace(InvSeries, "'", "''")
                ' Filter that picks one document by number, series type, series name and GRN date,
                ' with the date written month first and a two-digit year. It is reused for the
                ' indent, the purchase lines and the credit/debit info.
                Dim CrnRowStr As String = "GrnNumber=" & GrnNo & " and SeriesTransId =" & Tid & " and InvoiceSeries='" & SeriesSql & "' and GrnDate='" & Format(GrnDate, "MM/dd/yy") & "'"
                dsindentinformation = New DataSet
                ' This first read keeps only rows already marked cancelled. It passes Nothing
                ' rather than conadmin and runs before the transaction begins, so the same check
                ' is repeated on the IndentInformation record loaded later through the
                ' transaction.
                dsindentinformation = GetDataSet4Query("select * from dvw_IndentInformation  where " & CrnRowStr & " and TransactionValidity=1", Nothing)
                dtindentinformation = dsindentinformation.Tables(0)
                ' A TransactionValidity of 1 marks a cancelled document. Cancelling sets it to
                ' True on the indent, each purchase line, each tax breakup row and each
                ' credit/debit row. Exit Try goes on to Finally, and the function returns 0.
                If dtindentinformation.Rows.Count = 1 Then
                    XtraMessageBox.Show("Invoice Already Cancelled!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Try
                End If
                dsindentinformation = New DataSet
                ' The same view is read again with no validity filter. Only row 0 is used, and
                ' only for its SupplierCode, so a document with several matching rows still takes
                ' the supplier of the first one.
                dsindentinformation = GetDataSet4Query("select * from dvw_IndentInformation  where " & CrnRowStr, Nothing)
                dtindentinformation = dsindentinformation.Tables(0)

                ' Transfers skip the supplier lookup, so dssupplier stays Nothing for Tid 12. No
                ' transfer path below reads it; only the purchase return checks and the return's
                ' payment-row deletion do.
                If Not Tid = 12 Then
                    ' The document has to exist. With no matching row, Rows(0) throws, and the
                    ' outer Catch returns 0 before any transaction has started.
                    dssupplier = New Data4Sql.Supplier("SupplierCode='" & Trim(dsindentinformation.Tables(0).Rows(0)("SupplierCode")) & "'", conadmin, Nothing, False)
                Else
                    ' Transfers have no supplier row here and are never asked for a remark, so the
                    ' saved CancelRemark is empty.
                    CancelRemark = ""
                End If

                ' The series setting is looked up by series name alone. Its isCreditAllowed flag
                ' decides three later steps: the pending-payment check before the reversal, the
                ' deletion of the payment rows and the balance reversal in the supplier statistics
                ' walk.
                Dim dssupplierinfo As Data4Sql.SeriesSetting = New Data4Sql.SeriesSetting("SeriesName='" & SeriesSql & "'", conadmin, Nothing, False)

                ' The dataset and table are replaced with empty ones here. Only the payment-check
                ' paths fill them again, and Finally disposes whichever objects they hold when the
                ' function exits.
                dsindentinformation = New DataSet
                dtindentinformation = New DataTable

                ' Read before the transaction and without one. Only its SeriesName is used, once
                ' to find the terminal counter row when NewBillNo is computed and again when the
                ' counter is written back at the end.
                NSeries = New Data4Sql.NumberSeries("TransId=17", conadmin, Nothing, False)
                ' Every write from here on is in this transaction. Each early exit after this
                ' point rolls it back, and the outer Catch rolls back on any exception.
                trans = conadmin.BeginTransaction(IsolationLevel.ReadCommitted)
                ' This instance is never saved. Near the end the counter row is loaded again by
                ' terminal and series name, and only that second object has LastBillNo written and
                ' updated.
                dsnumberseries4terminal = New Data4Sql.NumberSeries4Terminal(conadmin, trans)
                ' NewBillNo is one past the last code of the TransId 17 series for terminal 1. For
                ' invoices, LastBillNo is written back as NewBillNo − 1 near the end. Example: a
                ' last code of 57 gives NewBillNo 58 and LastBillNo 57.
                NewBillNo = Data4Sql.NumberSeries4Terminal.GetLastCode(conadmin, trans, "TerminalNo=1 and SeriesName='" & NSeries.SeriesName & "'") + 1

                If Tid = 3 Then ' Purchase Bill
                    ' Cash invoices skip the payment check entirely, so dsspendingpayment and
                    ' dsspaymentinfo are never assigned on that path. The credit flag checked here
                    ' is also what later decides whether those payment rows are deleted.
                    If dssupplierinfo.isCreditAllowed = True Then
                        ' checks whether payment is made or not
                        SqlStr = "TransactionNumber=" & GrnNo & " and SeriesTransId=" & Tid & " and SeriesName='" & SeriesSql & "'"
                        ' Pending payments are matched on transaction number, series type and
                        ' series name plus the GRN date. The read passes Nothing instead of
                        ' conadmin and trans; the row count it returns decides between the two
                        ' branches below.
                        dsindentinformation = GetDataSet4Query("Select * from SPendingPayments where " & SqlStr & " and TransactionDate='" & Format(GrnDate, "MM/dd/yy") & "'", Nothing)

                        dtindentinformation = dsindentinformation.Tables(0)
                        ' Credit invoices must still have exactly one pending payment row. Any
                        ' amount already paid against it refuses the cancellation without a
                        ' message. The loaded payment rows are deleted later with the
                        ' cancellation.
                        If dtindentinformation.Rows.Count = 1 Then
                            ' The same pending row is loaded again through the transaction so that
                            ' its AmountPaid can be checked and the row deleted later in the same
                            ' unit of work. The payment information row is matched on
                            ' Inv_Voucher_DateTime instead of TransactionDate.
                            dsspendingpayment = New Data4Sql.SPendingPayment(SqlStr + " and TransactionDate='" & Format(GrnDate, "MM/dd/yy") & "'", conadmin, trans, False)
                            dsspaymentinfo = New Data4Sql.SPaymentInformation(SqlStr + " and Inv_Voucher_DateTime='" & Format(GrnDate, "MM/dd/yy") & "'", conadmin, trans, False)
                            If dsspendingpayment.AmountPaid <> 0 Then
                                trans.Rollback()
                                Exit Try
                            End If
                        Else
                            ' NewTrans is True only for Tid 3. With no single pending row, a
                            ' credit invoice is taken as fully paid and refused.
                            If NewTrans = True Then
                                trans.Rollback()
                                XtraMessageBox.Show("Full Payment Already Made!Invoice Cann't Be Cancelled!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                dtindentinformation.Dispose()
                                dsindentinformation.Dispose()
                                Exit Try
                            End If
                        End If
                    End If
                ElseIf Tid = 4 Then                 ' Purchase Return
                    ' Return adjustment mode 0 on a credit series: the return must still have an
                    ' unpaid pending row. With none, it is taken as already adjusted in a payment
                    ' and refused.
                    If dssupplier.ReturnAdjustmentMode = 0 And dssupplierinfo.isCreditAllowed = True Then
                        ' checks whether payment is made or not
                        SqlStr = "TransactionNumber=" & GrnNo & " and SeriesTransId=" & Tid & " and SeriesName='" & SeriesSql & "'"
                        dsindentinformation = GetDataSet4Query("Select * from SPendingPayments where " & SqlStr & " and TransactionDate='" & Format(GrnDate, "MM/dd/yy") & "'", Nothing)

                        dtindentinformation = dsindentinformation.Tables(0)
                        ' Exactly one pending row is required for returns as well. Two or more
                        ' rows fall into the same Else as none, and the return is refused with the
                        ' adjusted-in-payment message.
                        If dtindentinformation.Rows.Count = 1 Then
                            dsspendingpayment = New Data4Sql.SPendingPayment(SqlStr + " and TransactionDate='" & Format(GrnDate, "MM/dd/yy") & "'", conadmin, trans, False)
                            dsspaymentinfo = New Data4Sql.SPaymentInformation(SqlStr + " and Inv_Voucher_DateTime='" & Format(GrnDate, "MM/dd/yy") & "'", conadmin, trans, False)
                            If dsspendingpayment.AmountPaid <> 0 Then
                                trans.Rollback()
                                Exit Try
                            End If
                        Else
                            trans.Rollback()
                            XtraMessageBox.Show("Return  is Adjusted In Payment!Return Cann't Be Cancelled!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            dtindentinformation.Dispose()
                            dsindentinformation.Dispose()
                            Exit Try
                        End If

                    End If
                End If
                ' Reloaded inside the transaction and checked again, so a cancellation committed
                ' after the check at the top is still refused. This is also the record that is
                ' stamped and saved at the end.
                Dim dsIndent As Data4Sql.IndentInformation = New Data4Sql.IndentInformation(CrnRowStr, conadmin, trans, False, True)
                If dsIndent.TransactionValidity = True Then
                    trans.Rollback()
                    XtraMessageBox.Show("Invoice Already Cancelled!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    dtindentinformation.Dispose()
                    dsindentinformation.Dispose()
                    Return 0
                End If
                ' Any answer other than Yes skips every update, and the function returns 0.
                If Tid = 3 Then ValButton = XtraMessageBox.Show("Do You Want To Cancel This Invoice?", msgheader, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                ' The prompts are shown after BeginTransaction, so the transaction stays open
                ' while the dialog waits for the user. Every row read through trans so far stays
                ' in that transaction until the commit or rollback at the end.
                If Tid = 4 Then ValButton = XtraMessageBox.Show("Do You Want To Cancel This Purchase Return?", msgheader, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If Tid = 12 Then ValButton = XtraMessageBox.Show("Do You Want To Cancel This Transfer?", msgheader, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                ' On Yes the whole reversal runs inside this block and ends in the single
                ' commit-or-rollback decision at its bottom. Every step below writes through
                ' trans, so nothing becomes permanent before that decision.
                If ValButton = DialogResult.Yes Then
                    ' Called for all three document types, with the document key built inline
                    ' because FAV is assigned only on the non-transfer path just below. The same
                    ' series + "01" + six-digit number layout is used throughout the function.
                    If UpdateBackDateProcess(Tid, InvSeries & "01" & Format(GrnNo, "000000"), GrnDate, False, conadmin, trans) = False Then
                    End If
                    ' FAUtil statistics and the remark prompt apply to invoices and purchase
                    ' returns only. Transfers keep the empty CancelRemark assigned when the
                    ' supplier lookup was skipped.
                    If Not Tid = 12 Then
                        ' Document key: series + "01" + number padded to six digits. Example:
                        ' series "PI" and GrnNo 42 give "PI01000042". The same key is used for
                        ' credit/debit notes, unadjusted returns and the authorisation RefNo.
                        FAV = InvSeries & "01" & Format(GrnNo, "000000")
                        ' The GRN date is turned into day-first text and back through CDate, which
                        ' gives a date with no time part. The conversion relies on the current
                        ' culture reading that text day first.
                        FAUtil.UpdateFAStatistics(FAUPDATIONTYPE.CANCELLATION, FAVOUCHERTYPE.PURCHASE, FAV, CDate(Format(GrnDate, "dd/MM/yy")), conadmin, trans)
                        CancelRemark = ""
                        If Tid = 3 Then
                            ' Option 0 asks for an optional remark. Option 1 repeats the prompt
                            ' until a non-blank remark is entered. Any other value leaves the
                            ' remark empty.
                            If GetOptionParameter(5, "Remarks In Invoice Cancellation", True, False, Nothing, Nothing, Nothing) = 0 Then
                                ' AcceptRemarks may return a blank string here. With option 0 that
                                ' blank is accepted and saved to the indent as the cancellation
                                ' remark.
                                CancelRemark = AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                            ElseIf GetOptionParameter(5, "Remarks In Invoice Cancellation", True, False, Nothing, Nothing, Nothing) = 1 Then
                                CancelRemark = AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                                ' The loop has no exit other than a non-blank remark. With option
                                ' 1 the cancellation can neither go on nor be abandoned from this
                                ' prompt until one is entered.
                                While CancelRemark.Trim = ""
                                    XtraMessageBox.Show("Enter Valid Remark - [Compulsory]", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    CancelRemark = AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                                End While
                            End If
                        ElseIf Tid = 4 Then
                            ' Purchase returns follow the same two option values as invoices, 0
                            ' optional and 1 compulsory, but read from their own setting, so the
                            ' two document types can be configured differently.
                            If GetOptionParameter(5, "Remarks In Purchase Return Cancellation", True, False, Nothing, Nothing, Nothing) = 0 Then
                                CancelRemark = AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                            ElseIf GetOptionParameter(5, "Remarks In Purchase Return Cancellation", True, False, Nothing, Nothing, Nothing) = 1 Then
                                CancelRemark = AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                                While CancelRemark.Trim = ""
                                    XtraMessageBox.Show("Enter Valid Remark - [Compulsory]", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    CancelRemark = AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                                End While
                            End If
                        End If
                    End If

                    If Tid = 3 Then 'purchase invoice
                        dsreturn1 = New DataSet
                        ' Modification records for this invoice. Their count decides, in the
                        ' back-dated branch, whether a DC line is reverted.
                        dsreturn1 = GetDataSet4Query("Select * from PurchaseModifiedInformation where Grnnumber=" & GrnNo & " and InvoiceSeries='" & SeriesSql & "' and grndate='" & FormatDateParameter(GrnDate) & "'  and SeriesTransId=3", Nothing)
                        ' The invoice's line, stock and supplier reversals all run inside this
                        ' test. A False result skips them and carries on to the tax breakup and
                        ' credit/debit marking, the authorisation log and the final decision after
                        ' this block.
                        If RestorePendingSupplierDc(GrnNo, GrnDate, InvSeries, conadmin, trans, True) = True Then
                            dsreturn = New DataSet
                            dtreturn1 = New DataTable
                            ' Columns are read by position below (0 ProductCode, 1 BatchCode, 2
                            ' StockReceived, 3 PurchaseUnit, 4 FreeQty, 5 id). The order of this
                            ' select list must stay as it is.
                            dsreturn = GetDataSet4Query("Select ProductCode,BatchCode,StockReceived,PurchaseUnit,FreeQty,id,ReferenceNumber,TransNo,TotalAmount,TotalTax,TotalNet,Referencetype,grndate,GiftvoucherRange from dvw_PurchaseTrans where " & CrnRowStr, Nothing)
                            dtreturn1 = dsreturn.Tables(0)
                            ' A document with no purchase lines skips not only the stock reversal
                            ' but also the cancellation stamp and the supplier statistics walk,
                            ' since both sit inside this test.
                            If dtreturn1.Rows.Count > 0 Then
                                ' A GRN in the current month and year is reversed directly on the
                                ' live batch and this month's statistics. An older one goes
                                ' through the month-by-month walk in the Else branch.
                                If Month(GrnDate) = Month(GetDate(Nothing, Nothing, "")) And Year(GrnDate) = Year(GetDate(Nothing, Nothing, "")) Then
                                    ' Current-month path: each line is reversed once against the
                                    ' live Batch and the GRN month's ProductTrans, with no
                                    ' month-by-month walk, because no later month exists yet.
                                    For x = 0 To dtreturn1.Rows.Count - 1
                                        ProductCode = Val(dtreturn1.Rows(x).Item(0))
                                        BatchCode = Val(dtreturn1.Rows(x).Item(1))

                                        ' The product row supplies the two flags that pick this
                                        ' line's path: IsGiftVoucherProducts chooses the gift
                                        ' voucher route, and AllowNegativeStock, together with the
                                        ' global option, decides whether batch stock may go below
                                        ' zero.
                                        Dim dsprod As Data4Sql.Product = New Data4Sql.Product("ProductCode=" & ProductCode, conadmin, trans, False)
                                        ' The line is marked cancelled here but only written when
                                        ' dspurTrans.Update() runs after its stock has been
                                        ' reversed.
                                        Dim dspurTrans As Data4Sql.PurchaseTrans = New Data4Sql.PurchaseTrans("Id=" & Val(dtreturn1.Rows(x).Item(5)), conadmin, trans, False, True)
                                        dspurTrans.TransactionValidity = True

                                        ' Gift voucher lines skip the batch and temporary-stock
                                        ' logic. CheckGiftVoucherBatch must pass, and
                                        ' CancellGiftVoucherBatch must return True. After that
                                        ' only the product statistics are reduced, and any failure
                                        ' rolls everything back without a message.
                                        If dsprod.IsGiftVoucherProducts = True Then
                                            If CheckGiftVoucherBatch(conadmin, trans, dtreturn1.Rows(x)) = False Then
                                                trans.Rollback()
                                                ' The message runs the product code straight on
                                                ' after its text with no separator, so product 57
                                                ' shows as "...Not Allowed!57".
                                                XtraMessageBox.Show("Gift Voucher Already Billed! Cancellation Not Allowed!" & Val(dtreturn1.Rows(x).Item(0)), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                Return 0
                                            End If
                                            If CancellGiftVoucherBatch(conadmin, trans, dtreturn1.Rows(x)) = True Then
                                                Try
                                                    ' Gift voucher lines count only billed quantity ×
                                                    ' purchase unit, with no free quantity added.
                                                    ' Example: 5 × 10 = 50.
                                                    StockReceived = Val(dtreturn1.Rows(x).Item("Stockreceived")) * Val(dtreturn1.Rows(x).Item("Purchaseunit"))
                                                    Dim dsTransaction As Data4Sql.ProductTrans
                                                    Try
                                                        ' Get-or-create: a missing monthly statistics row is
                                                        ' created for the GRN month, then read again.
                                                        dsTransaction = New Data4Sql.ProductTrans("ProductCode=" & Val(dtreturn1.Rows(x).Item(0)) & " and MonthOfStatistics='" & Format(dsIndent.Grndate, "MM/01/yy") & "'", conadmin, trans, True)
                                                    Catch ex3 As ProductTransNotFoundException
                                                        ' Created for the GRN month, which on this path is
                                                        ' also the current month, then read again so the
                                                        ' subtraction below always has a row to work on.
                                                        CreateProductTrans(dsIndent.Grndate, Val(dtreturn1.Rows(x).Item(0)), conadmin, trans, Nothing, True)
                                                        dsTransaction = New Data4Sql.ProductTrans("ProductCode=" & Val(dtreturn1.Rows(x).Item(0)) & " and MonthOfStatistics='" & Format(dsIndent.Grndate, "MM/01/yy") & "'", conadmin, trans, True)
                                                    End Try
                                                    ' Purchase quantity, value and VAT, with and without
                                                    ' returns, all come down by the line's figures.
                                                    ' Example: 50 units with a total of 500 and tax of
                                                    ' 25 lower both quantities by 50, both values by 500
                                                    ' and both VAT figures by 25.
                                                    dsTransaction.PurchaseQuantity = dsTransaction.PurchaseQuantity - StockReceived
                                                    dsTransaction.PurchaseValue = dsTransaction.PurchaseValue - dspurTrans.Totalamount
                                                    dsTransaction.PurchaseVAT = dsTransaction.PurchaseVAT - dspurTrans.Totaltax

                                                    dsTransaction.PurchaseValueWithoutReturn = dsTransaction.PurchaseValueWithoutReturn - dspurTrans.Totalamount
                                                    dsTransaction.PurchaseVATWithoutReturn = dsTransaction.PurchaseVATWithoutReturn - dspurTrans.Totaltax

                                                    dsTransaction.PurchaseQuantityWithoutReturn = dsTransaction.PurchaseQuantityWithoutReturn - StockReceived
                                                    ' Stock in hand is floored at 0 instead of going
                                                    ' negative.
                                                    If dsTransaction.StockInHand >= StockReceived Then
                                                        dsTransaction.StockInHand = dsTransaction.StockInHand - StockReceived
                                                    Else
                                                        dsTransaction.StockInHand = 0
                                                    End If
                                                    ' Saved before UpdateStockValue is called for the
                                                    ' same product and month, so the revaluation comes
                                                    ' after the reduced figures are written.
                                                    dsTransaction.Update()
                                                    ' Revalues the current month. This branch only runs
                                                    ' when the GRN falls in the current month and year.
                                                    Data4Sql.ProductTrans.UpdateStockValue(CDate(Format(GetDate(Nothing, Nothing, ""), "01/MM/yy")), ProductCode, conadmin, trans)
                                                    ' The purchase line, marked cancelled when it was
                                                    ' loaded, is written only after its statistics have
                                                    ' been saved and revalued.
                                                    dspurTrans.Update()
                                                Catch ex As Exception
                                                    trans.Rollback()
                                                    Return 0
                                                End Try
                                            Else
                                                ' A False result from CancellGiftVoucherBatch also
                                                ' rolls back and returns 0, again without a message,
                                                ' so the caller sees the same result as any other
                                                ' failure.
                                                trans.Rollback()
                                                Return 0
                                            End If
                                        Else
                                            'if staff sales adjusted
                                            Revert = False
                                            ' A "DC" ReferenceType marks a line adjusted against
                                            ' staff sales. Its quantity goes back into DC and
                                            ' ordinary temporary stock instead of coming off batch
                                            ' stock. A null ReferenceType leaves Revert False.
                                            If Not IsDBNull(dtreturn1.Rows(x).Item("ReferenceType")) Then
                                                If dtreturn1.Rows(x).Item("ReferenceType") = "DC" Then
                                                    Revert = True
                                                Else
                                                    Revert = False
                                                End If
                                            End If
                                            ' With no free quantity only billed units count.
                                            ' Example: 10 packs at a purchase unit of 6 give
                                            ' StockReceived 60.
                                            If IsDBNull(dtreturn1.Rows(x).Item("FreeQty")) Then ' if scheme is removed from purchase
                                                StockReceived = Val(dtreturn1.Rows(x).Item(2)) * Val(dtreturn1.Rows(x).Item(3))
                                            Else
                                                ' Units are (quantity + free quantity) × purchase
                                                ' unit, and the free part alone goes to FreeQty.
                                                ' Example: 10 packs plus 2 free at a unit of 6 give
                                                ' StockReceived 72 and FreeQty 12. dsadjustedinvoice
                                                ' keeps the full 72 for the discount,
                                                ' purchase-quantity and staff-sales steps.
                                                StockReceived = (Val(dtreturn1.Rows(x).Item(2)) * Val(dtreturn1.Rows(x).Item(3))) + (Val(dtreturn1.Rows(x).Item(4)) * Val(dtreturn1.Rows(x).Item(3)))
                                                dsadjustedinvoice = StockReceived
                                                FreeQty = Val(dtreturn1.Rows(x).Item(4)) * Val(dtreturn1.Rows(x).Item(3))
                                            End If

                                            ' The scheme discount quantity recorded on the
                                            ' purchase line. The discount-stock steps below take
                                            ' it off batch and product discount stock, each
                                            ' floored at 0.
                                            DiscountStockInInvoice = dspurTrans.DiscountStockInSchemes
                                            Try
                                                ' A batch that cannot be loaded stops the whole
                                                ' cancellation: the transaction is rolled back and 0
                                                ' is returned, with the product code in the message.
                                                dsbatch = New Data4Sql.Batch("BatchCode=" & Val(dtreturn1.Rows(x).Item(1)), conadmin, trans, True, False)
                                            Catch ex2 As Exception
                                                trans.Rollback()
                                                XtraMessageBox.Show("Batch Details not found for Products :" & Val(dtreturn1.Rows(x).Item(0)), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                Return 0
                                            End Try
                                            ' With "Live Statistics Update" at 1, both the batch
                                            ' and the GRN month's ProductTrans are corrected.
                                            ' Otherwise only the batch is, in the Else part
                                            ' further down.
                                            If Val(GetOptionParameter(1, "Live Statistics Update", False, False, Nothing, Nothing, Nothing)) = 1 Then
                                                Try

                                                    ' The filter keys on the 1st of the GRN month: the
                                                    ' pattern MM/01/yy keeps the month and two-digit
                                                    ' year and writes a literal 01 as the day.
                                                    SqlStr = "ProductCode=" & Val(dtreturn1.Rows(x).Item(0)) & " and MonthOfStatistics='" & Format(dsIndent.Grndate, "MM/01/yy") & "'"
                                                    Try
                                                        ' A missing product statistics row for the GRN month
                                                        ' is created and reloaded. Any other failure in the
                                                        ' lookup rolls back with a message.
                                                        dsproducttrans = New Data4Sql.ProductTrans(SqlStr, conadmin, trans, True)
                                                    Catch ex3 As ProductTransNotFoundException
                                                        CreateProductTrans(dsIndent.Grndate, Val(dtreturn1.Rows(x).Item(0)), conadmin, trans, Nothing, True)
                                                        dsproducttrans = New Data4Sql.ProductTrans(SqlStr, conadmin, trans, True)
                                                    End Try
                                                Catch ex2 As Exception
                                                    ' Any other failure in the lookup, including one
                                                    ' while creating the missing row, lands here and
                                                    ' aborts the whole cancellation with a message
                                                    ' naming the product.
                                                    trans.Rollback()
                                                    XtraMessageBox.Show("Product Trans not found for Products :" & Val(dtreturn1.Rows(x).Item(0)), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                    Return 0
                                                End Try
                                                ' Non-staff lines take stock off the batch and
                                                ' product. Staff-sales lines go to the Else further
                                                ' down, which only raises the batch's DC and
                                                ' ordinary temporary stock.
                                                If Revert = False Then
                                                    ' A line with a negative StockReceived is added back
                                                    ' to batch and product stock and to the purchase
                                                    ' return figures, but only when it has no
                                                    ' ReferenceNumber. With a reference, the line leaves
                                                    ' stock unchanged.
                                                    If StockReceived < 0 Then
                                                        If IsDBNull(dtreturn1.Rows(x).Item("ReferenceNumber")) Then
                                                            ' Example: StockReceived -12 with FreeQty -2 raises
                                                            ' batch stock by 12 and batch free stock by 2,
                                                            ' raises stock in hand and the return quantity by
                                                            ' 12, and raises return value and VAT by the negated
                                                            ' line totals.
                                                            dsbatch.Stock = dsbatch.Stock + (StockReceived * -1)
                                                            dsbatch.FreeStock = dsbatch.FreeStock + (FreeQty * -1)
                                                            dsproducttrans.StockInHand = dsproducttrans.StockInHand + (StockReceived * -1)
                                                            dsproducttrans.PurchaseReturnQuantity = dsproducttrans.PurchaseReturnQuantity + (StockReceived * -1)
                                                            dsproducttrans.PurchaseReturnValue = dsproducttrans.PurchaseReturnValue + (dtreturn1.Rows(x).Item("TotalAmount") * -1)
                                                            dsproducttrans.PurchaseReturnVAT = dsproducttrans.PurchaseReturnVAT + (dtreturn1.Rows(x).Item("TotalTax") * -1)
                                                        Else
                                                            dsbatch.Stock = dsbatch.Stock
                                                            dsproducttrans.StockInHand = dsproducttrans.StockInHand
                                                        End If
                                                    Else
                                                        ' Negative stock needs both the global "Allow
                                                        ' Negative Stock" option at 1 and the product's own
                                                        ' flag. Then the full quantities are deducted with
                                                        ' no flooring, and nothing is sent to temporary
                                                        ' stock.
                                                        If Val(GetOptionParameter(1, "Allow Negative Stock", False, False, Nothing, Nothing, Nothing)) = 1 And dsprod.AllowNegativeStock = True Then
                                                            ' Example: batch stock 5 and a line of 12 leave the
                                                            ' batch at -7, and stock in hand drops by the same
                                                            ' 12 however little it held.
                                                            dsbatch.Stock = dsbatch.Stock - StockReceived
                                                            dsproducttrans.StockInHand = dsproducttrans.StockInHand - StockReceived
                                                            dsproducttrans.FreeStockInHand = dsproducttrans.FreeStockInHand - FreeQty
                                                            dsproducttrans.DiscountStock = dsproducttrans.DiscountStock - DiscountStockInInvoice
                                                            ' ValStock 0 means nothing from this line is posted
                                                            ' to temporary stock after the branch.
                                                            ValStock = 0
                                                        Else
                                                            ' Three cases on the batch follow: it holds at least
                                                            ' the line, it holds less but more than zero, or it
                                                            ' is already empty. Each decides how much comes off
                                                            ' the batch and how much is sent to temporary stock.
                                                            If dsbatch.Stock >= StockReceived Then
                                                                Dim TempStockInordertoUpdate As Double
                                                                ' Looked up by the document key, GRN date, product
                                                                ' and batch. Only a negative result changes what
                                                                ' comes off the batch; zero or positive means the
                                                                ' whole line is deducted.
                                                                TempStockInordertoUpdate = GetAdjustedTempStkInInvoice(FAV, GrnDate, ProductCode, BatchCode, conadmin, trans, "")
                                                                ' A negative result from GetAdjustedTempStkInInvoice
                                                                ' is posted to temporary stock by its absolute
                                                                ' value, and only the remainder is taken off batch
                                                                ' stock. Example: 100 received with a result of -30
                                                                ' raises TemporaryStock by 30 and lowers batch stock
                                                                ' by 70. A result of -100 leaves batch stock
                                                                ' untouched. A result of -130 still takes the full
                                                                ' 100 off the batch.
                                                                If TempStockInordertoUpdate < 0 Then
                                                                    dsproducttrans.TemporaryStock = dsproducttrans.TemporaryStock + Math.Abs(TempStockInordertoUpdate)
                                                                    ' This posting uses the document key FAV as its
                                                                    ' reference, while the ValStock posting after the
                                                                    ' branch uses the purchase line's own TransNo.
                                                                    UpdateTempStock(dsbatch.BatchCode, Math.Abs(TempStockInordertoUpdate), FAV, CDate(Format(GrnDate, "dd/MM/yy")), "P", conadmin, trans, 0, 0, 0, 0, 2, "", #1/1/2001#, 0)
                                                                    If StockReceived = Math.Abs(TempStockInordertoUpdate) Then

                                                                    ElseIf StockReceived > Math.Abs(TempStockInordertoUpdate) Then
                                                                        ' Example: stock in hand 50 with 70 to remove ends
                                                                        ' at -20, because only whether it was positive
                                                                        ' beforehand is checked.
                                                                        dsbatch.Stock = dsbatch.Stock - (Math.Abs(StockReceived - Math.Abs(TempStockInordertoUpdate)))
                                                                        ' Product stock in hand is only reduced while it is
                                                                        ' positive. The subtraction itself is not floored.
                                                                        If dsproducttrans.StockInHand > 0 Then
                                                                            dsproducttrans.StockInHand = dsproducttrans.StockInHand - (Math.Abs(StockReceived - Math.Abs(TempStockInordertoUpdate)))
                                                                        End If
                                                                    Else
                                                                        dsbatch.Stock = dsbatch.Stock - StockReceived
                                                                        If dsproducttrans.StockInHand > 0 Then
                                                                            dsproducttrans.StockInHand = dsproducttrans.StockInHand - StockReceived
                                                                        End If
                                                                    End If
                                                                Else
                                                                    ' A zero or positive result leaves temporary stock
                                                                    ' alone and takes the whole line off the batch, with
                                                                    ' stock in hand reduced only while it is positive.
                                                                    dsbatch.Stock = dsbatch.Stock - StockReceived

                                                                    If dsproducttrans.StockInHand > 0 Then
                                                                        dsproducttrans.StockInHand = dsproducttrans.StockInHand - StockReceived
                                                                    End If
                                                                End If

                                                                ' The batch covered the line, so ValStock is cleared
                                                                ' and no temporary-stock posting follows for this
                                                                ' line.
                                                                ValStock = 0
                                                                If Not IsDBNull(dtreturn1.Rows(x).Item("FreeQty")) Then
                                                                    ' Batch free stock is floored at 0. Product free
                                                                    ' stock is reduced only when enough is held, and is
                                                                    ' left as it is otherwise.
                                                                    If dsbatch.FreeStock >= FreeQty Then
                                                                        ' Example: batch free stock 5 against 8 free units
                                                                        ' ends at 0, while product free stock of 5 is left
                                                                        ' unchanged because it holds less than 8.
                                                                        dsbatch.FreeStock = dsbatch.FreeStock - FreeQty
                                                                    Else
                                                                        dsbatch.FreeStock = 0
                                                                    End If

                                                                    If dsproducttrans.FreeStockInHand >= FreeQty Then
                                                                        dsproducttrans.FreeStockInHand = dsproducttrans.FreeStockInHand - FreeQty
                                                                    End If 'remaining free items
                                                                End If

                                                            ElseIf dsbatch.Stock < StockReceived And dsbatch.Stock > 0 Then
                                                                Dim TempStockInordertoUpdate As Double

                                                                ' The same lookup as in the covered case; here the
                                                                ' batch holds some stock, but less than the line
                                                                ' needs.
                                                                TempStockInordertoUpdate = GetAdjustedTempStkInInvoice(FAV, GrnDate, ProductCode, BatchCode, conadmin, trans, "")
                                                                If TempStockInordertoUpdate < 0 Then
                                                                    Dim tempval As Double
                                                                    ' The temporary adjustment is forced to equal the
                                                                    ' batch shortfall whenever the two differ. Example:
                                                                    ' 100 received, batch stock 40,
                                                                    ' GetAdjustedTempStkInInvoice returns -25. The
                                                                    ' adjustment becomes 60, so 60 goes to temporary
                                                                    ' stock and the batch is then emptied.
                                                                    tempval = StockReceived - dsbatch.Stock
                                                                    If Not Math.Abs(TempStockInordertoUpdate) = tempval Then
                                                                        TempStockInordertoUpdate = tempval
                                                                    End If
                                                                    dsproducttrans.TemporaryStock = dsproducttrans.TemporaryStock + Math.Abs(TempStockInordertoUpdate)
                                                                    UpdateTempStock(dsbatch.BatchCode, Math.Abs(TempStockInordertoUpdate), FAV, CDate(Format(GrnDate, "dd/MM/yy")), "P", conadmin, trans, 0, 0, 0, 0, 2, "", #1/1/2001#, 0)
                                                                    ' When the temporary adjustment equals the whole
                                                                    ' line, nothing more changes. Otherwise the batch's
                                                                    ' remaining stock comes off stock in hand if that
                                                                    ' much is held. If not, both go to 0.
                                                                    If StockReceived = Math.Abs(TempStockInordertoUpdate) Then
                                                                        'fully adjusted
                                                                    ElseIf dsbatch.Stock <= dsproducttrans.StockInHand Then
                                                                        dsproducttrans.StockInHand = dsproducttrans.StockInHand - dsbatch.Stock
                                                                        dsbatch.Stock = 0
                                                                        'full returned available
                                                                    Else
                                                                        dsbatch.Stock = 0
                                                                        dsproducttrans.StockInHand = 0
                                                                        'full returned not available
                                                                    End If
                                                                Else
                                                                    ' Without a negative result, stock in hand loses the
                                                                    ' whole line when it holds more than that, otherwise
                                                                    ' only the batch's remaining stock.
                                                                    If dsproducttrans.StockInHand > 0 Then
                                                                        If dsproducttrans.StockInHand > StockReceived Then
                                                                            dsproducttrans.StockInHand = dsproducttrans.StockInHand - StockReceived
                                                                        Else
                                                                            dsproducttrans.StockInHand = dsproducttrans.StockInHand - dsbatch.Stock
                                                                        End If

                                                                    End If
                                                                    ' From here on StockReceived holds only the
                                                                    ' shortfall the batch could not cover, not the line
                                                                    ' quantity. The temporary-stock posting at ValStock,
                                                                    ' the ReplacementQty step and the purchase-value
                                                                    ' step below all see this smaller figure. Example:
                                                                    ' 100 units received against a batch holding 40
                                                                    ' leaves StockReceived at 60, batch stock at 0, and
                                                                    ' 60 added to product TemporaryStock.
                                                                    StockReceived = StockReceived - dsbatch.Stock
                                                                    ValStock = 1
                                                                    dsbatch.Stock = 0
                                                                    If TempOnly = 0 Then
                                                                        dsbatch.TemporaryStock = dsbatch.TemporaryStock + StockReceived
                                                                        dsbatch.TempFreeStock = Val(dtreturn1.Rows(x).Item("FreeQty")) - dsbatch.FreeStock
                                                                    End If

                                                                    dsproducttrans.TemporaryStock = dsproducttrans.TemporaryStock + StockReceived
                                                                End If
                                                                ' Batch free stock is cleared whenever the line had
                                                                ' free goods. Product free stock is reduced, floored
                                                                ' at 0.
                                                                If Not IsDBNull(dtreturn1.Rows(x).Item("FreeQty")) Then
                                                                    dsbatch.FreeStock = 0
                                                                    If dsproducttrans.FreeStockInHand > FreeQty Then
                                                                        dsproducttrans.FreeStockInHand = dsproducttrans.FreeStockInHand - FreeQty
                                                                    Else
                                                                        dsproducttrans.FreeStockInHand = 0
                                                                    End If 'remaining free items
                                                                End If
                                                            ElseIf dsbatch.Stock = 0 Then
                                                                ' The batch is already empty, so none of the line
                                                                ' can come off it. The whole line goes to temporary
                                                                ' stock, and ValStock is set so UpdateTempStock
                                                                ' records it after the branch.
                                                                dsbatch.Stock = 0
                                                                If dsproducttrans.StockInHand > 0 Then
                                                                    If dsproducttrans.StockInHand > StockReceived Then
                                                                        dsproducttrans.StockInHand = dsproducttrans.StockInHand - StockReceived
                                                                    Else
                                                                        dsproducttrans.StockInHand = dsproducttrans.StockInHand - dsbatch.Stock
                                                                    End If
                                                                End If
                                                                ValStock = 1
                                                                If TempOnly = 0 Then
                                                                    dsbatch.TemporaryStock = dsbatch.TemporaryStock + StockReceived
                                                                    dsbatch.TempFreeStock = Val(dtreturn1.Rows(x).Item("FreeQty")) - dsbatch.FreeStock
                                                                End If
                                                                ' The full line quantity is added to product
                                                                ' temporary stock, since the empty batch could
                                                                ' absorb none of it.
                                                                dsproducttrans.TemporaryStock = dsproducttrans.TemporaryStock + StockReceived
                                                                If Not IsDBNull(dtreturn1.Rows(x).Item("FreeQty")) Then
                                                                    dsbatch.FreeStock = 0
                                                                    If dsproducttrans.FreeStockInHand > FreeQty Then
                                                                        dsproducttrans.FreeStockInHand = dsproducttrans.FreeStockInHand - FreeQty
                                                                    Else
                                                                        dsproducttrans.FreeStockInHand = 0
                                                                    End If 'remaining free items
                                                                End If
                                                            End If
                                                            ' Discount stock is reduced by the scheme quantity
                                                            ' from the purchase line, floored at 0 on both batch
                                                            ' and product.
                                                            If DiscountStockInInvoice > 0 Then
                                                                ' Example: batch discount stock 8 against a scheme
                                                                ' quantity of 5 leaves 3 on the batch and takes 5
                                                                ' off the product. With batch discount stock 4 the
                                                                ' batch goes to 0, and the product loses 5 only if
                                                                ' it holds more than 5, otherwise it also goes to 0.
                                                                If dsbatch.DisStock > DiscountStockInInvoice Then
                                                                    dsbatch.DisStock = dsbatch.DisStock - (DiscountStockInInvoice)
                                                                    dsproducttrans.DiscountStock = dsproducttrans.DiscountStock - DiscountStockInInvoice
                                                                Else
                                                                    dsbatch.DisStock = 0
                                                                    If dsproducttrans.DiscountStock > DiscountStockInInvoice Then
                                                                        dsproducttrans.DiscountStock = dsproducttrans.DiscountStock - DiscountStockInInvoice
                                                                    Else
                                                                        dsproducttrans.DiscountStock = 0
                                                                    End If

                                                                End If
                                                            End If
                                                        End If
                                                        ' The free stock counted as received on purchase is
                                                        ' reduced by the line's free units.
                                                        If Val(dspurTrans.FreeQty) > 0 Then
                                                            ' No floor is applied here, unlike the
                                                            ' free-stock-in-hand steps above, so this figure can
                                                            ' go below zero.
                                                            dsproducttrans.FreeStockReceivedOnPurchase = dsproducttrans.FreeStockReceivedOnPurchase - FreeQty
                                                        End If

                                                        ' subtract trading scheme only when it triggers
                                                        If Val(dspurTrans.DiscountAmount) > 0 And Val(dspurTrans.FreeSchemeCode = 0) Then
                                                            dsproducttrans.DiscountStock = dsproducttrans.DiscountStock - dsadjustedinvoice
                                                            dsproducttrans.DiscountStockPurchase = dsproducttrans.DiscountStockPurchase - dsadjustedinvoice
                                                        End If

                                                        ' Lines with Invstatus "RP" also reduce
                                                        ' ReplacementQty, floored at 0.
                                                        If Not dspurTrans Is Nothing Then
                                                            If dspurTrans.Invstatus = "RP" Then
                                                                If dsproducttrans.ReplacementQty > StockReceived Then
                                                                    dsproducttrans.ReplacementQty = dsproducttrans.ReplacementQty - StockReceived
                                                                Else
                                                                    dsproducttrans.ReplacementQty = 0
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                Else
                                                    'staff sales
                                                    dsbatch.DCTemporaryStock = dsbatch.DCTemporaryStock + dsadjustedinvoice
                                                    ' Staff-sales line: DCTemporaryStock and
                                                    ' TemporaryStock both grow by the full line quantity
                                                    ' in dsadjustedinvoice.
                                                    dsbatch.TemporaryStock = dsbatch.TemporaryStock + dsadjustedinvoice
                                                End If
                                                ' Purchase value, VAT and quantity are reversed only
                                                ' for positive lines. A negative line was handled as
                                                ' a return reversal above.
                                                If StockReceived > 0 Then
                                                    ' Value and VAT are taken from the loaded purchase
                                                    ' line's totals, while both quantity figures use
                                                    ' dsadjustedinvoice rather than StockReceived.
                                                    dsproducttrans.PurchaseValue = dsproducttrans.PurchaseValue - dspurTrans.Totalamount
                                                    dsproducttrans.PurchaseVAT = dsproducttrans.PurchaseVAT - dspurTrans.Totaltax
                                                    dsproducttrans.PurchaseValueWithoutReturn = dsproducttrans.PurchaseValueWithoutReturn - dspurTrans.Totalamount
                                                    dsproducttrans.PurchaseVATWithoutReturn = dsproducttrans.PurchaseVATWithoutReturn - dspurTrans.Totaltax
                                                    dsproducttrans.PurchaseQuantityWithoutReturn = dsproducttrans.PurchaseQuantityWithoutReturn - dsadjustedinvoice
                                                    dsproducttrans.PurchaseQuantity = dsproducttrans.PurchaseQuantity - dsadjustedinvoice
                                                End If
                                                ' Saved once per line, after every stock, discount,
                                                ' replacement and purchase change on it has been
                                                ' applied.
                                                dsproducttrans.Update()
                                                ' Same-day GRNs reduce today's division totals.
                                                ' Earlier days in the month reduce the
                                                ' up-to-previous-day totals. This branch only runs
                                                ' for current-month GRNs, so no other month is
                                                ' touched. A missing DivisionTrans row is ignored.
                                                If Not dspurTrans.DivisionCode Is Nothing And dspurTrans.DivisionCode <> "" Then
                                                    Try
                                                        dsDivisionTrans = New Data4Sql.DivisionTrans("DivisionCode='" & dspurTrans.DivisionCode & "' and MonthOfStatistics='" & Format(dsIndent.Grndate, "MM/01/yy") & "'", conadmin, trans, True)
                                                        If GrnDate = GetDate(Nothing, Nothing, "") Then
                                                            dsDivisionTrans.PurchaseTaxcollectedtoday = dsDivisionTrans.PurchaseTaxcollectedtoday - dspurTrans.Totaltax
                                                            dsDivisionTrans.Purchasevaluetoday = dsDivisionTrans.Purchasevaluetoday - dspurTrans.Totalamount
                                                        Else
                                                            If Month(GrnDate) = Month(GetDate(Nothing, Nothing, "")) Then
                                                                dsDivisionTrans.PurchaseTaxcollecteduptopreviousday = dsDivisionTrans.PurchaseTaxcollecteduptopreviousday - dspurTrans.Totaltax
                                                                dsDivisionTrans.Purchasevaluepreviousday = dsDivisionTrans.Purchasevaluepreviousday - dspurTrans.Totalamount
                                                            End If
                                                        End If
                                                        dsDivisionTrans.Update()
                                                    Catch ex As DivisionTransNotFoundException

                                                    End Try
                                                End If
                                                ' The purchase line's own TransNo, not the document
                                                ' key; the temporary-stock posting below is recorded
                                                ' against it.
                                                Transno = (dtreturn1.Rows(x).Item("TransNo"))
                                                ' ValStock 1 means part of the line went to
                                                ' temporary stock. UpdateTempStock records that
                                                ' amount against the line's TransNo.
                                                If ValStock = 1 Then
                                                    UpdateTempStock(dsbatch.BatchCode, StockReceived, Transno, CDate(Format(GrnDate, "dd/MM/yy")), "P", conadmin, trans, 0, 0, 0, 0, 2, "", #1/1/2001#, 0)
                                                End If
                                            Else
                                                ' Without live statistics, only batch stock is
                                                ' corrected.
                                                If Revert = False Then
                                                    ' Batch-only path. A negative line with no reference
                                                    ' is added back to the batch; one with a reference
                                                    ' leaves the batch unchanged.
                                                    If StockReceived < 0 Then
                                                        If IsDBNull(dtreturn1.Rows(x).Item("ReferenceNumber")) Then
                                                            dsbatch.Stock = dsbatch.Stock + (StockReceived * -1)
                                                        End If
                                                    Else
                                                        ' When the batch covers the line, stock, free stock
                                                        ' and discount stock come off the batch, with free
                                                        ' and discount stock floored at 0.
                                                        If dsbatch.Stock >= StockReceived Then
                                                            dsbatch.Stock = dsbatch.Stock - StockReceived
                                                            ValStock = 0
                                                            If Not IsDBNull(dtreturn1.Rows(x).Item("FreeQty")) Then
                                                                If Val(dtreturn1.Rows(x).Item("FreeQty")) <= dsbatch.FreeStock Then
                                                                    dsbatch.FreeStock = dsbatch.FreeStock - Val(dtreturn1.Rows(x).Item("FreeQty"))
                                                                Else
                                                                    dsbatch.FreeStock = 0
                                                                End If
                                                            End If
                                                            If DiscountStockInInvoice > 0 Then
                                                                If dsbatch.DisStock > DiscountStockInInvoice Then
                                                                    dsbatch.DisStock = dsbatch.DisStock - DiscountStockInInvoice
                                                                Else
                                                                    dsbatch.DisStock = 0
                                                                End If
                                                            End If
                                                        ElseIf dsbatch.Stock < StockReceived And dsbatch.Stock > 0 Then
                                                            ' In the shortfall case, negative stock is allowed
                                                            ' only under both settings. Otherwise the batch is
                                                            ' zeroed, and ValStock marks the line for posting to
                                                            ' temporary stock.
                                                            If Val(GetOptionParameter(1, "Allow Negative Stock", False, False, Nothing, Nothing, Nothing)) = 1 And dsprod.AllowNegativeStock = True Then
                                                                ' Both negative-stock settings let the batch go
                                                                ' below zero here, and nothing is posted to
                                                                ' temporary stock for the line.
                                                                dsbatch.Stock = dsbatch.Stock - StockReceived
                                                                ValStock = 0
                                                            Else
                                                                dsbatch.Stock = 0
                                                                StockReceived = StockReceived - dsbatch.Stock
                                                                ValStock = 1
                                                                If TempOnly = 0 Then 'if temporaryonly=0 then  subtract the stock recieved from stockinhand
                                                                    dsbatch.TemporaryStock = dsbatch.TemporaryStock + StockReceived
                                                                    dsbatch.TempFreeStock = Val(dtreturn1.Rows(x).Item("FreeQty")) - dsbatch.FreeStock
                                                                End If
                                                                If Not IsDBNull(dtreturn1.Rows(x).Item("FreeQty")) Then
                                                                    dsbatch.FreeStock = 0
                                                                End If 'remaining free items
                                                            End If
                                                        ElseIf dsbatch.Stock = 0 Then
                                                            ' An empty batch goes negative only under both
                                                            ' settings. Otherwise it stays at 0, its free stock
                                                            ' is cleared and ValStock marks the line for posting
                                                            ' to temporary stock.
                                                            If Val(GetOptionParameter(1, "Allow Negative Stock", False, False, Nothing, Nothing, Nothing)) = 1 And dsprod.AllowNegativeStock = True Then
                                                                dsbatch.Stock = dsbatch.Stock - StockReceived
                                                                ValStock = 0
                                                            Else
                                                                If TempOnly = 0 Then 'if temporaryonly=0 then  subtract the stock recieved from stockinhand
                                                                    dsbatch.TemporaryStock = dsbatch.TemporaryStock + StockReceived
                                                                    dsbatch.TempFreeStock = Val(dtreturn1.Rows(x).Item("FreeQty")) - dsbatch.FreeStock
                                                                End If
                                                                dsbatch.Stock = 0
                                                                If Not IsDBNull(dtreturn1.Rows(x).Item("FreeQty")) Then
                                                                    dsbatch.FreeStock = 0
                                                                End If 'remaining free items
                                                                ValStock = 1
                                                            End If

                                                        End If
                                                    End If
                                                    If DiscountStockInInvoice > 0 Then
                                                        If dsbatch.DisStock > DiscountStockInInvoice Then
                                                            dsbatch.DisStock = dsbatch.DisStock - (DiscountStockInInvoice)
                                                        Else
                                                            dsbatch.DisStock = 0
                                                        End If
                                                    End If
                                                    Transno = (dtreturn1.Rows(x).Item("TransNo"))
                                                    If ValStock = 1 Then
                                                        UpdateTempStock(dsbatch.BatchCode, StockReceived, Transno, CDate(Format(GrnDate, "dd/MM/yy")), "P", conadmin, trans, 0, 0, 0, 0, 2, "", #1/1/2001#, 0)
                                                    End If
                                                Else
                                                    ' A staff-sales line without live statistics only
                                                    ' raises the batch's DC and ordinary temporary
                                                    ' stock, each by the full line quantity.
                                                    dsbatch.DCTemporaryStock = dsbatch.DCTemporaryStock + dsadjustedinvoice
                                                    dsbatch.TemporaryStock = dsbatch.TemporaryStock + dsadjustedinvoice
                                                End If
                                            End If

                                            ' Order per line: save the batch, revalue it with the
                                            ' "ItemCostPercentage" option, post month-end
                                            ' statistics with the negated received and free
                                            ' quantity under type 3, revalue current-month product
                                            ' stock, and last save the purchase line carrying its
                                            ' validity flag.
                                            dsbatch.Update()
                                            Data4Sql.Batch.UpdateStockValue(BatchCode, CDbl(GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing)), conadmin, trans)
                                            ' The received and free quantities passed here are the
                                            ' purchase line's own fields, negated. They are not
                                            ' the unit-multiplied StockReceived and FreeQty
                                            ' computed above.
                                            Data4Sql.MonthEndBatch.UpdateMonthEndStatistics(CDate(Format(GetDate(Nothing, Nothing, ""), "01/MM/yy")), dspurTrans.Batchcode, dspurTrans.Grndate, Val(dspurTrans.ID), 3, dspurTrans.Stockreceived * -1, dspurTrans.FreeQty * -1, 0, CDbl(GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing)), dspurTrans.IsStatisticsUpdated, conadmin, trans)
                                            Data4Sql.ProductTrans.UpdateStockValue(CDate(Format(GetDate(Nothing, Nothing, ""), "01/MM/yy")), ProductCode, conadmin, trans)

                                            dspurTrans.Update()
                                        End If
                                    Next x
                                Else
                                    ' Back-dated path: each line walks month by month from the GRN
                                    ' date to today, correcting MonthEndBatch rows for past
                                    ' months, the live batch for the current month, and one
                                    ' ProductTrans row per month.
                                    For x = 0 To dtreturn1.Rows.Count - 1
                                        ProductCode = Val(dtreturn1.Rows(x).Item(0))
                                        BatchCode = Val(dtreturn1.Rows(x).Item(1))

                                        Dim dsprod As Data4Sql.Product = New Data4Sql.Product("ProductCode=" & ProductCode, conadmin, trans, False)
                                        Dim dspurTrans As Data4Sql.PurchaseTrans = New Data4Sql.PurchaseTrans("Id=" & Val(dtreturn1.Rows(x).Item(5)), conadmin, trans, False, True)
                                        dspurTrans.TransactionValidity = True
                                        If dsprod.IsGiftVoucherProducts = True Then
                                            If CheckGiftVoucherBatch(conadmin, trans, dtreturn1.Rows(x)) = False Then
                                                trans.Rollback()
                                                XtraMessageBox.Show("Gift Voucher Already Billed! Cancellation Not Allowed!" & Val(dtreturn1.Rows(x).Item(0)), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                Return 0
                                            End If
                                            If CancellGiftVoucherBatch(conadmin, trans, dtreturn1.Rows(x)) = True Then
                                                Try
                                                    StockReceived = Val(dtreturn1.Rows(x).Item("Stockreceived")) * Val(dtreturn1.Rows(x).Item("Purchaseunit"))
                                                    Dim dsTransaction As Data4Sql.ProductTrans
                                                    ' Gift voucher lines in the back-dated path change
                                                    ' only the GRN month's statistics and take no part
                                                    ' in the monthly walk used for ordinary lines.
                                                    SqlStr = "ProductCode=" & Val(dtreturn1.Rows(x).Item(0)) & " and MonthOfStatistics='" & Format(dsIndent.Grndate, "MM/01/yy") & "'"
                                                    Try
                                                        dsTransaction = New Data4Sql.ProductTrans(SqlStr, conadmin, trans, True)
                                                    Catch ex3 As ProductTransNotFoundException
                                                        CreateProductTrans(dsIndent.Grndate, Val(dtreturn1.Rows(x).Item(0)), conadmin, trans, Nothing, True)
                                                        dsTransaction = New Data4Sql.ProductTrans(SqlStr, conadmin, trans, True)
                                                    End Try
                                                    dsTransaction.PurchaseQuantity = dsTransaction.PurchaseQuantity - StockReceived
                                                    dsTransaction.PurchaseValue = dsTransaction.PurchaseValue - dspurTrans.Totalamount
                                                    dsTransaction.PurchaseVAT = dsTransaction.PurchaseVAT - dspurTrans.Totaltax

                                                    dsTransaction.PurchaseValueWithoutReturn = dsTransaction.PurchaseValueWithoutReturn - dspurTrans.Totalamount
                                                    dsTransaction.PurchaseVATWithoutReturn = dsTransaction.PurchaseVATWithoutReturn - dspurTrans.Totaltax

                                                    dsTransaction.PurchaseQuantityWithoutReturn = dsTransaction.PurchaseQuantityWithoutReturn - StockReceived
                                                    If dsTransaction.StockInHand >= StockReceived Then
                                                        dsTransaction.StockInHand = dsTransaction.StockInHand - StockReceived
                                                    Else
                                                        dsTransaction.StockInHand = 0
                                                    End If
                                                    dsTransaction.Update()
                                                    ' Revalues the GRN month, which here is a past
                                                    ' month.
                                                    Data4Sql.ProductTrans.UpdateStockValue(CDate(Format(dsIndent.Grndate, "01/MM/yy")), ProductCode, conadmin, trans)
                                                    ' Saved with its cancelled flag only after the GRN
                                                    ' month's statistics have been written and revalued.
                                                    dspurTrans.Update()
                                                Catch ex As Exception
                                                    trans.Rollback()
                                                    Return 0
                                                End Try
                                            Else
                                                trans.Rollback()
                                                Return 0
                                            End If
                                        Else
                                            'if staff sales adjusted
                                            StockinhandInSch = 0
                                            ' The two carry values start at 0 for every line, so
                                            ' one line's closing stock and shortfall never feed
                                            ' another line's walk.
                                            ValueInStockSch = 0
                                            Revert = False

                                            If Not IsDBNull(dtreturn1.Rows(x).Item("ReferenceType")) Then
                                                ' In a back-dated cancellation, a DC-referenced line
                                                ' is reverted as staff sales only when the invoice
                                                ' has no PurchaseModifiedInformation rows. A
                                                ' modified invoice has that line's stock reduced
                                                ' like any other line.
                                                If dtreturn1.Rows(x).Item("ReferenceType") = "DC" And dsreturn1.Tables(0).Rows.Count = 0 Then
                                                    Revert = True
                                                Else
                                                    Revert = False
                                                End If
                                            End If
                                            If IsDBNull(dtreturn1.Rows(x).Item("FreeQty")) Then
                                                StockReceived = (Val(dtreturn1.Rows(x).Item(2)) * Val(dtreturn1.Rows(x).Item(3)))
                                            Else
                                                StockReceived = (Val(dtreturn1.Rows(x).Item(2)) * Val(dtreturn1.Rows(x).Item(3))) + (Val(dtreturn1.Rows(x).Item(4)) * Val(dtreturn1.Rows(x).Item(3)))
                                                dsadjustedinvoice = StockReceived
                                                FreeQty = Val(dtreturn1.Rows(x).Item(4)) * Val(dtreturn1.Rows(x).Item(3))
                                            End If
                                            DiscountStockInInvoice = dspurTrans.DiscountStockInSchemes

                                            ' The line's own reference, used for every
                                            ' temporary-stock posting made during this line's
                                            ' walk.
                                            Transno = (dtreturn1.Rows(x).Item("TransNo"))
                                            validfrom = GrnDate
                                            ' -1 means no earlier month has run short yet. Once a
                                            ' past month cannot cover the line, returnadjust keeps
                                            ' the stock that month did hold. Each later month then
                                            ' deducts that amount instead of the whole
                                            ' StockReceived.
                                            returnadjust = -1

                                            ' Walks from the GRN date up to today. The first pass
                                            ' runs on the GRN date itself, then one pass on the
                                            ' 1st of each following month. Example: a GRN on the
                                            ' 17th, two months back, gives passes on the 17th, on
                                            ' the 1st of the next month and on the 1st of the
                                            ' current month. Past months change MonthEndBatch, the
                                            ' current month changes the live Batch, and every pass
                                            ' changes its own ProductTrans row.
                                            While validfrom <= GetDate(Nothing, Nothing, "")
                                                ' Each pass keys ProductTrans on the 1st of
                                                ' validfrom's month. On the first pass validfrom is
                                                ' the GRN date itself, and the filter still lands on
                                                ' that month's 1st.
                                                SqlStr = "ProductCode=" & Val(dtreturn1.Rows(x).Item(0)) & " and MonthOfStatistics='" & Format(validfrom, "MM/01/yy") & "'"
                                                Try
                                                    dsproducttrans = New Data4Sql.ProductTrans(SqlStr, conadmin, trans, True)
                                                Catch ex3 As ProductTransNotFoundException
                                                    ' Created for the month being walked, so a month
                                                    ' with no statistics row gets one before it is
                                                    ' changed.
                                                    CreateProductTrans(validfrom, Val(dtreturn1.Rows(x).Item(0)), conadmin, trans, Nothing, True)
                                                    dsproducttrans = New Data4Sql.ProductTrans(SqlStr, conadmin, trans, True)
                                                End Try
                                                If Not Month(validfrom) = Month(GetDate(Nothing, Nothing, "")) Then
                                                    ' The first MonthEndBatch lookup sits outside the
                                                    ' inner Try. A month with no month-end batch row
                                                    ' therefore reaches the outer Catch, which rolls
                                                    ' back and shows the message. The inner
                                                    ' create-and-reload runs only when the repeated
                                                    ' lookup fails.
                                                    Try
                                                        dsmonthendbatch = New Data4Sql.MonthEndBatch("BatchCode=" & (dtreturn1.Rows(x).Item("BatchCode")) & " and MonthOfStatistics='" & Format(validfrom, "MM/01/yy") & "'", conadmin, trans, True)
                                                        Dim msg As String
                                                        msg = "BatchCode=" & (dtreturn1.Rows(x).Item("BatchCode")) & " and MonthOfStatistics='" & Format(validfrom, "MM/01/yy") & "'"
                                                        Try
                                                            dsmonthendbatch = New Data4Sql.MonthEndBatch(msg, conadmin, trans, True)
                                                        Catch CredEx As MonthEndBatchNotFoundException
                                                            CreateMonthEndBatches(validfrom, CInt(dtreturn1.Rows(x).Item("BatchCode")), conadmin, trans, Nothing)
                                                            dsmonthendbatch = New Data4Sql.MonthEndBatch(msg, conadmin, trans, True)
                                                        End Try

                                                    Catch ex2 As Exception
                                                        trans.Rollback()
                                                        XtraMessageBox.Show("Month End Batches not found for Products :" & Val(dtreturn1.Rows(x).Item(0)), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                        Return 0
                                                    End Try
                                                    If Revert = False Then
                                                        ' With both negative-stock settings the month-end
                                                        ' row loses the whole line from stock, free stock
                                                        ' and discount stock, with no shortfall and no
                                                        ' temporary posting.
                                                        If Val(GetOptionParameter(1, "Allow Negative Stock", False, False, Nothing, Nothing, Nothing)) = 1 And dsprod.AllowNegativeStock = True Then
                                                            dsmonthendbatch.Stock = dsmonthendbatch.Stock - StockReceived
                                                            dsmonthendbatch.FreeStock = dsmonthendbatch.FreeStock - FreeQty
                                                            dsmonthendbatch.DisStock = dsmonthendbatch.DisStock - DiscountStockInInvoice
                                                        Else
                                                            If dsmonthendbatch.Stock >= StockReceived Then
                                                                ' Without an earlier shortfall the whole line comes
                                                                ' off. After one, only the stock the short month
                                                                ' held is taken here.
                                                                If returnadjust = -1 Then
                                                                    dsmonthendbatch.Stock = dsmonthendbatch.Stock - StockReceived
                                                                Else
                                                                    dsmonthendbatch.Stock = dsmonthendbatch.Stock - returnadjust
                                                                End If
                                                                ' From here dsadjustedinvoice holds this month's
                                                                ' shortfall, negative or 0, rather than the line
                                                                ' quantity. The temporary posting below and the
                                                                ' ProductTrans step for the GRN month read it in
                                                                ' that sense.
                                                                dsadjustedinvoice = 0
                                                            Else
                                                                ' The shortfall is kept as a negative number, and
                                                                ' TemporaryStock is set to its size rather than
                                                                ' added to. Example: month-end stock 40 against 100
                                                                ' received gives dsadjustedinvoice -60,
                                                                ' TemporaryStock 60, returnadjust 40 and stock 0.
                                                                dsadjustedinvoice = (dsmonthendbatch.Stock) - StockReceived
                                                                dsmonthendbatch.TemporaryStock = dsadjustedinvoice * -1
                                                                If returnadjust = -1 Then
                                                                    ' First short month: the stock it did hold is kept
                                                                    ' in returnadjust, and the month-end row is emptied.
                                                                    returnadjust = dsmonthendbatch.Stock
                                                                    dsmonthendbatch.Stock = 0
                                                                ElseIf returnadjust <= dsmonthendbatch.Stock Then
                                                                    ' A later short month that holds at least
                                                                    ' returnadjust loses only that amount, and its
                                                                    ' shortfall is cleared, so no UpdateTempStock
                                                                    ' posting follows for it.
                                                                    dsmonthendbatch.Stock = dsmonthendbatch.Stock - returnadjust
                                                                    dsadjustedinvoice = 0
                                                                Else
                                                                    ' A later short month holding less than returnadjust
                                                                    ' is emptied and keeps its shortfall for posting.
                                                                    dsmonthendbatch.Stock = 0
                                                                End If

                                                            End If
                                                            ' Free and discount stock on the month-end row come
                                                            ' off by the line's amounts, each floored at 0.
                                                            If dsmonthendbatch.FreeStock >= FreeQty Then
                                                                dsmonthendbatch.FreeStock = dsmonthendbatch.FreeStock - FreeQty
                                                            Else
                                                                dsmonthendbatch.FreeStock = 0
                                                            End If
                                                            If dsmonthendbatch.DisStock >= DiscountStockInInvoice Then
                                                                dsmonthendbatch.DisStock = dsmonthendbatch.DisStock - DiscountStockInInvoice
                                                            Else
                                                                dsmonthendbatch.DisStock = 0
                                                            End If
                                                            BatchCode = dsmonthendbatch.BatchCode
                                                            ' A negative dsadjustedinvoice means this month left
                                                            ' a shortfall. What is posted to temporary stock is
                                                            ' the difference between that shortfall and the
                                                            ' temporary stock already carried in
                                                            ' ValueInStockSch. Example: a shortfall of 60 with
                                                            ' 20 carried posts 40. With 90 carried it posts 30.
                                                            ' Equal amounts post nothing.
                                                            If dsadjustedinvoice < 0 Then
                                                                If ValueInStockSch > 0 Then
                                                                    RemainingStock = dsadjustedinvoice * -1
                                                                    If ValueInStockSch > RemainingStock Then
                                                                        UpdateTempStock(BatchCode, ValueInStockSch - RemainingStock, Transno, CDate(Format(GrnDate, "dd/MM/yy")), "P", conadmin, trans, 0, 0, 0, 0, 0, CStr(2), CDate(Format(validfrom, "01/MM/yy")), 0) 'updates tempstockinhand directly
                                                                    Else
                                                                        If RemainingStock - ValueInStockSch > 0 Then
                                                                            UpdateTempStock(BatchCode, RemainingStock - ValueInStockSch, Transno, CDate(Format(GrnDate, "dd/MM/yy")), "P", conadmin, trans, 0, 0, 0, 0, 0, CStr(2), CDate(Format(validfrom, "01/MM/yy")), 0)
                                                                        End If
                                                                    End If
                                                                Else
                                                                    ' With nothing carried, the whole shortfall is
                                                                    ' posted. The last date argument is the GRN date,
                                                                    ' where the carried cases pass the 1st of the walked
                                                                    ' month.
                                                                    UpdateTempStock(BatchCode, dsadjustedinvoice * -1, Transno, CDate(Format(GrnDate, "dd/MM/yy")), "P", conadmin, trans, 0, 0, 0, 0, 0, CStr(2), CDate(Format(GrnDate, "dd/MM/yy")), 0)
                                                                End If
                                                            End If
                                                        End If
                                                    Else
                                                        ' staff sales adjusted
                                                        dsmonthendbatch.DCTemporaryStock = dsmonthendbatch.DCTemporaryStock + dsadjustedinvoice
                                                        ' Staff-sales lines raise the month-end row's DC and
                                                        ' ordinary temporary stock by dsadjustedinvoice in
                                                        ' every past month of the walk.
                                                        dsmonthendbatch.TemporaryStock = dsmonthendbatch.TemporaryStock + dsadjustedinvoice
                                                    End If
                                                    ' Each past month's row is saved within its own
                                                    ' pass, before the ProductTrans step for the same
                                                    ' month runs.
                                                    dsmonthendbatch.Update()
                                                Else
                                                    'Current month
                                                    If Month(validfrom) = Month(GetDate(Nothing, Nothing, "")) Then
                                                        ' The current-month pass works on the live batch
                                                        ' with the same shortfall rules used for month-end
                                                        ' rows.
                                                        dsbatch = New Data4Sql.Batch("BatchCode=" & (dtreturn1.Rows(x).Item("BatchCode")), conadmin, trans, True, False)
                                                        If Revert = False Then 'not staffsales
                                                            If Val(GetOptionParameter(1, "Allow Negative Stock", False, False, Nothing, Nothing, Nothing)) = 1 And dsprod.AllowNegativeStock = True Then
                                                                dsbatch.Stock = dsbatch.Stock - StockReceived
                                                                dsbatch.FreeStock = dsbatch.FreeStock - FreeQty
                                                                dsbatch.DisStock = dsbatch.DisStock - DiscountStockInInvoice
                                                            Else
                                                                If dsbatch.Stock >= StockReceived Then
                                                                    If returnadjust = -1 Then
                                                                        dsbatch.Stock = dsbatch.Stock - StockReceived
                                                                    Else
                                                                        dsbatch.Stock = dsbatch.Stock - returnadjust
                                                                    End If
                                                                    dsadjustedinvoice = 0
                                                                Else
                                                                    ' Example: live batch stock 30 against 100 received
                                                                    ' gives dsadjustedinvoice -70 and sets batch
                                                                    ' TemporaryStock to 70.
                                                                    dsadjustedinvoice = (dsbatch.Stock) - StockReceived
                                                                    dsbatch.TemporaryStock = dsadjustedinvoice * -1
                                                                    If returnadjust < dsbatch.Stock Then
                                                                        dsbatch.Stock = dsbatch.Stock - returnadjust
                                                                        dsadjustedinvoice = 0
                                                                    Else
                                                                        dsbatch.Stock = 0
                                                                    End If
                                                                End If

                                                                If dsbatch.FreeStock >= FreeQty Then
                                                                    dsbatch.FreeStock = dsbatch.FreeStock - FreeQty
                                                                Else
                                                                    dsbatch.FreeStock = 0
                                                                End If
                                                                If dsbatch.DisStock >= DiscountStockInInvoice Then
                                                                    dsbatch.DisStock = dsbatch.DisStock - DiscountStockInInvoice
                                                                Else
                                                                    dsbatch.DisStock = 0
                                                                End If
                                                                BatchCode = dsbatch.BatchCode
                                                                If dsadjustedinvoice < 0 Then
                                                                    If ValueInStockSch > 0 Then
                                                                        RemainingStock = dsadjustedinvoice * -1
                                                                        If ValueInStockSch > RemainingStock Then
                                                                            ' The same carry rules as for the month-end rows,
                                                                            ' but each posting is dated on the 1st of the
                                                                            ' current month.
                                                                            UpdateTempStock(BatchCode, ValueInStockSch - RemainingStock, Transno, CDate(Format(GrnDate, "dd/MM/yy")), "P", conadmin, trans, 0, 0, 0, 0, 0, CStr(2), CDate(Format(GetDate(Nothing, Nothing, ""), "01/MM/yy")), 0)
                                                                        Else
                                                                            If RemainingStock - ValueInStockSch > 0 Then
                                                                                UpdateTempStock(BatchCode, RemainingStock - ValueInStockSch, Transno, CDate(Format(GrnDate, "dd/MM/yy")), "P", conadmin, trans, 0, 0, 0, 0, 0, CStr(2), CDate(Format(GetDate(Nothing, Nothing, ""), "01/MM/yy")), 0)
                                                                            End If
                                                                        End If
                                                                    Else
                                                                        UpdateTempStock(BatchCode, dsadjustedinvoice * -1, Transno, CDate(Format(GrnDate, "dd/MM/yy")), "P", conadmin, trans, 0, 0, 0, 0, 0, CStr(2), CDate(Format(GetDate(Nothing, Nothing, ""), "01/MM/yy")), 0)
                                                                    End If
                                                                End If
                                                            End If
                                                        Else
                                                            '---------------------If staff sales adjusted --------
                                                            dsbatch.DCTemporaryStock = dsbatch.DCTemporaryStock + dsadjustedinvoice
                                                            dsbatch.TemporaryStock = dsbatch.TemporaryStock + dsadjustedinvoice
                                                        End If
                                                        ' The live batch is saved and revalued only in the
                                                        ' current-month pass, once per line.
                                                        dsbatch.Update()
                                                        Data4Sql.Batch.UpdateStockValue(BatchCode, CDbl(GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing)), conadmin, trans)
                                                    End If
                                                End If
                                                ' Purchase quantities and values change only in the
                                                ' GRN month. Later months only get their opening
                                                ' stock and stock in hand rolled forward.
                                                If Month(validfrom) = Month(GrnDate) Then
                                                    ' In the GRN month, with both negative-stock
                                                    ' settings, the whole line comes off purchase
                                                    ' quantities, free and discount stock and stock in
                                                    ' hand, and temporary stock is not touched.
                                                    If Val(GetOptionParameter(1, "Allow Negative Stock", False, False, Nothing, Nothing, Nothing)) = 1 And dsprod.AllowNegativeStock = True Then
                                                        dsproducttrans.PurchaseQuantity = dsproducttrans.PurchaseQuantity - StockReceived
                                                        dsproducttrans.PurchaseQuantityWithoutReturn = dsproducttrans.PurchaseQuantityWithoutReturn - StockReceived
                                                        dsproducttrans.FreeStockReceivedOnPurchase = dsproducttrans.FreeStockReceivedOnPurchase - FreeQty
                                                        '---------------------If staff sales adjusted --------
                                                        If Revert = False Then
                                                            dsproducttrans.FreeStockInHand = dsproducttrans.FreeStockInHand - FreeQty
                                                            dsproducttrans.DiscountStock = dsproducttrans.DiscountStock - DiscountStockInInvoice
                                                            dsproducttrans.StockInHand = dsproducttrans.StockInHand - StockReceived
                                                            ' The GRN month's closing stock in hand is carried
                                                            ' forward as the next month's opening stock.
                                                            StockinhandInSch = dsproducttrans.StockInHand
                                                        End If
                                                    Else
                                                        ' When the line exceeds stock in hand and negative
                                                        ' stock is not allowed: the shortfall goes to
                                                        ' TemporaryStock, free and discount stock are
                                                        ' zeroed, and stock in hand is recomputed with
                                                        ' Product.GetTotalStock. The resulting closing stock
                                                        ' and shortfall are carried into the later months.
                                                        If StockReceived > dsproducttrans.StockInHand Then
                                                            dsproducttrans.PurchaseQuantity = dsproducttrans.PurchaseQuantity - StockReceived
                                                            dsproducttrans.PurchaseQuantityWithoutReturn = dsproducttrans.PurchaseQuantityWithoutReturn - StockReceived
                                                            dsproducttrans.FreeStockReceivedOnPurchase = dsproducttrans.FreeStockReceivedOnPurchase - FreeQty
                                                            '---------------------If staff sales adjusted --------
                                                            If Revert = False Then
                                                                ' Example: a shortfall of 60 from the batch step
                                                                ' raises TemporaryStock by 60, and the same 60 is
                                                                ' carried forward as ValueInStockSch.
                                                                dsproducttrans.TemporaryStock = dsproducttrans.TemporaryStock + (dsadjustedinvoice * -1)
                                                                dsproducttrans.FreeStockInHand = 0
                                                                dsproducttrans.DiscountStock = 0
                                                                dsproducttrans.StockInHand = Data4Sql.Product.GetTotalStock(dsproducttrans.ProductCode, dsproducttrans.MonthOfStatistics, conadmin, trans)
                                                                StockinhandInSch = dsproducttrans.StockInHand
                                                                ValueInStockSch = (dsadjustedinvoice * -1)
                                                                DivisionFreeStockValue = dsproducttrans.FreeStockInHand
                                                                DivisionStockValue = dsproducttrans.DiscountStock
                                                            End If
                                                        Else
                                                            ' The line fits within stock in hand, so the usual
                                                            ' deductions apply, while any batch-level shortfall
                                                            ' still reaches temporary stock through
                                                            ' dsadjustedinvoice.
                                                            dsproducttrans.PurchaseQuantity = dsproducttrans.PurchaseQuantity - StockReceived
                                                            dsproducttrans.PurchaseQuantityWithoutReturn = dsproducttrans.PurchaseQuantityWithoutReturn - StockReceived
                                                            dsproducttrans.FreeStockReceivedOnPurchase = dsproducttrans.FreeStockReceivedOnPurchase - FreeQty
                                                            '---------------------If staff sales adjusted --------
                                                            If Revert = False Then
                                                                dsproducttrans.TemporaryStock = dsproducttrans.TemporaryStock + (dsadjustedinvoice * -1)
                                                                dsproducttrans.FreeStockInHand = dsproducttrans.FreeStockInHand - FreeQty
                                                                dsproducttrans.DiscountStock = dsproducttrans.DiscountStock - DiscountStockInInvoice
                                                                dsproducttrans.StockInHand = dsproducttrans.StockInHand - StockReceived
                                                                StockinhandInSch = dsproducttrans.StockInHand
                                                                ValueInStockSch = (dsadjustedinvoice * -1)
                                                                DivisionFreeStockValue = dsproducttrans.FreeStockInHand
                                                                DivisionStockValue = dsproducttrans.DiscountStock
                                                            End If
                                                        End If
                                                    End If
                                                    ' Value and VAT come from the query row rather than
                                                    ' from the loaded purchase line.
                                                    dsproducttrans.PurchaseValue = dsproducttrans.PurchaseValue - Val(dtreturn1.Rows(x).Item("TotalAmount"))
                                                    dsproducttrans.PurchaseVAT = dsproducttrans.PurchaseVAT - Val(dtreturn1.Rows(x).Item("Totaltax"))
                                                    dsproducttrans.PurchaseValueWithoutReturn = dsproducttrans.PurchaseValueWithoutReturn - Val(dtreturn1.Rows(x).Item("TotalAmount"))
                                                    dsproducttrans.PurchaseVATWithoutReturn = dsproducttrans.PurchaseVATWithoutReturn - Val(dtreturn1.Rows(x).Item("Totaltax"))
                                                    If Not dspurTrans Is Nothing Then
                                                        If dspurTrans.Invstatus = "RP" Then
                                                            If dsproducttrans.ReplacementQty > StockReceived Then
                                                                dsproducttrans.ReplacementQty = dsproducttrans.ReplacementQty - StockReceived
                                                            Else
                                                                dsproducttrans.ReplacementQty = 0
                                                            End If
                                                        End If
                                                    End If

                                                    ' The GRN month is saved and revalued before the
                                                    ' walk moves on to the next month.
                                                    dsproducttrans.Update()

                                                    Data4Sql.ProductTrans.UpdateStockValue(CDate(Format(validfrom, "01/MM/yy")), ProductCode, conadmin, trans)
                                                Else
                                                    '---------------------If staff sales adjusted --------
                                                    If Revert = False Then
                                                        If Val(GetOptionParameter(1, "Allow Negative Stock", False, False, Nothing, Nothing, Nothing)) = 1 And dsprod.AllowNegativeStock = True Then
                                                            ' With negative stock allowed, each later month
                                                            ' opens at the carried closing stock and loses the
                                                            ' whole line from stock in hand, with no rebuild
                                                            ' from the month's movements.
                                                            dsproducttrans.OpeningStock = StockinhandInSch
                                                            dsproducttrans.FreeStockInHand = dsproducttrans.FreeStockInHand - FreeQty
                                                            dsproducttrans.DiscountStock = dsproducttrans.DiscountStock - DiscountStockInInvoice
                                                            dsproducttrans.StockInHand = dsproducttrans.StockInHand - StockReceived
                                                            StockinhandInSch = dsproducttrans.StockInHand
                                                        Else
                                                            ' Later months take the closing stock carried from
                                                            ' the previous pass as their opening stock. This is
                                                            ' why the walk must run month by month, in order,
                                                            ' from the GRN date forward.
                                                            dsproducttrans.OpeningStock = StockinhandInSch
                                                            dsproducttrans.TemporaryStock = dsproducttrans.TemporaryStock + ValueInStockSch
                                                            ' Stock in hand is rebuilt from the month's own
                                                            ' movements: opening + purchase + transfer in + DC
                                                            ' issued − sale − transfer out − sales DC issued +
                                                            ' adjustment. Example: 20 + 10 + 0 + 0 − 45 − 0 − 0
                                                            ' + 0 = −15. Stock in hand becomes 0 and 15 is added
                                                            ' to temporary stock.
                                                            Deno1 = dsproducttrans.OpeningStock + dsproducttrans.PurchaseQuantity + dsproducttrans.TransferInQuantity + dsproducttrans.DCIssuedQuantity
                                                            Deno2 = dsproducttrans.SaleQuantity + dsproducttrans.TransferOutQuantity + dsproducttrans.SalesDCIssuedQuantity
                                                            If (Deno1 - Deno2) + dsproducttrans.AdjustmentQuantity > 0 Then
                                                                StockinhandInSch = (Deno1 - Deno2) + dsproducttrans.AdjustmentQuantity
                                                                ValueInStockSch = 0
                                                            Else
                                                                StockinhandInSch = 0
                                                                ValueInStockSch = ((Deno1 - Deno2) + dsproducttrans.AdjustmentQuantity) * -1
                                                            End If
                                                            dsproducttrans.StockInHand = StockinhandInSch
                                                            ' Temporary stock therefore gains both the carried
                                                            ' amount added above and this month's own shortfall.
                                                            dsproducttrans.TemporaryStock = dsproducttrans.TemporaryStock + ValueInStockSch
                                                            StockinhandInSch = dsproducttrans.StockInHand
                                                            ' Carries this month's closing stock and its total
                                                            ' temporary stock into the next month's pass.
                                                            ValueInStockSch = dsproducttrans.TemporaryStock
                                                        End If
                                                        ' Staff-sales lines leave later months' product
                                                        ' statistics untouched; only non-staff lines are
                                                        ' saved and revalued here.
                                                        dsproducttrans.Update()
                                                        Data4Sql.ProductTrans.UpdateStockValue(CDate(Format(validfrom, "01/MM/yy")), ProductCode, conadmin, trans)
                                                    End If
                                                End If

                                                ' In the back-dated walk, every month's division
                                                ' totals are reduced in the previous-day figures,
                                                ' whatever the day.
                                                If Not dspurTrans.DivisionCode Is Nothing And dspurTrans.DivisionCode <> "" Then
                                                    Try
                                                        dsDivisionTrans = New Data4Sql.DivisionTrans("DivisionCode='" & dspurTrans.DivisionCode & "' and MonthOfStatistics='" & Format(validfrom, "MM/01/yy") & "'", conadmin, trans, True)
                                                        dsDivisionTrans.PurchaseTaxcollecteduptopreviousday = dsDivisionTrans.PurchaseTaxcollecteduptopreviousday - dspurTrans.Totaltax
                                                        dsDivisionTrans.Purchasevaluepreviousday = dsDivisionTrans.Purchasevaluepreviousday - dspurTrans.Totalamount
                                                        dsDivisionTrans.Update()
                                                    Catch ex As DivisionTransNotFoundException

                                                    End Try
                                                End If
                                                ' The second assignment snaps the date to the 1st of
                                                ' the month. The string is built day first, so CDate
                                                ' has to parse it under a day-first culture.
                                                validfrom = DateAdd(DateInterval.Month, 1, validfrom)
                                                validfrom = CDate("01" & "/" & Month(validfrom) & "/" & Year(validfrom))
                                            End While

                                            ' The purchase line is saved once, after its whole
                                            ' walk has finished.
                                            dspurTrans.Update()
                                        End If
                                    Next x
                                End If
                                ' Cancellation stamp. Nothing here is saved until
                                ' dsIndent.Update() at the end, after the remark has been set.
                                dsIndent.TransactionValidity = True
                                ' The cancellation date and time come from GetDate and
                                ' GetDateTime, and the cancelling user is the current LoginName.
                                dsIndent.Cancelleddate = GetDate(Nothing, Nothing, "")
                                dsIndent.Cancelledtime = Util.GetDateTime(Nothing, Nothing)
                                dsIndent.Usercancelled = Util.LoginName
                                ' The indent's supplier code, not the one read before the
                                ' transaction, drives the supplier statistics walk below.
                                SupplierCode = dsIndent.Suppliercode
                                ' Pending payment rows loaded during the payment check are deleted
                                ' together with the cancellation.
                                If dssupplierinfo.isCreditAllowed Or dsIndent.PaymentMode Then
                                    dsspendingpayment.Delete()
                                    dsspaymentinfo.Delete()
                                End If
                                ' Supplier statistics are walked from the GRN date to today in the
                                ' same month steps as the stock walk.
                                validfrom = dsIndent.Grndate
                                While validfrom <= GetDate(Nothing, Nothing, "")
                                    ' Reset for every month, so an unchanged row is not saved.
                                    UpdateSupplierTrans = 0
                                    SqlStr = "SupplierCode='" & SupplierCode & "' and MonthOfStatistics='" & Format(validfrom, "MM/01/yy") & "'"
                                    dsSuppTrans = New Data4Sql.SupplierTrans(SqlStr, conadmin, trans, True)
                                    ' Purchase value, tax and purchase count are reduced only in
                                    ' the GRN month.
                                    If Month(validfrom) = Month(dsIndent.Grndate) Then
                                        ' Example: gross 1,000 and net tax 50 lower today's
                                        ' purchase value by 1,000 and tax paid by 50, and the
                                        ' purchase count by one, in the GRN month only.
                                        dsSuppTrans.Purchasevaluetoday = dsSuppTrans.Purchasevaluetoday - dsIndent.Grossamount
                                        dsSuppTrans.Taxpaidtoday = dsSuppTrans.Taxpaidtoday - dsIndent.Nettax
                                        dsSuppTrans.PurchaseCount = dsSuppTrans.PurchaseCount - 1
                                        UpdateSupplierTrans = 1
                                    End If
                                    ' Credit documents reduce the closing balance and the pending
                                    ' invoice count in every month from the GRN month to now, and
                                    ' the opening balance of each later month. Example: a 1,000
                                    ' invoice two months back lowers the closing balance by 1,000
                                    ' in all three months and the opening balance in the last two.
                                    If dssupplierinfo.isCreditAllowed Or dsIndent.PaymentMode Then
                                        UpdateSupplierTrans = 1
                                        dsSuppTrans.Closingbalance = dsSuppTrans.Closingbalance - dsIndent.Invoiceamount
                                        dsSuppTrans.NoOfPendingInvoices = dsSuppTrans.NoOfPendingInvoices - 1
                                        If Not Month(validfrom) = Month(dsIndent.Grndate) Then
                                            dsSuppTrans.Openingbalance = dsSuppTrans.Openingbalance - dsIndent.Invoiceamount
                                        End If
                                    End If
                                    ' Rows with no change are not saved.
                                    If UpdateSupplierTrans = 1 Then
                                        dsSuppTrans.Update()
                                    End If
                                    validfrom = DateAdd(DateInterval.Month, 1, validfrom)
                                    validfrom = CDate("01" & "/" & Month(validfrom) & "/" & Year(validfrom))
                                End While
                                ' The document key, used again by the credit/debit note release
                                ' and by the two return helpers that follow.
                                Transno = InvSeries & "01" & Format(GrnNo, "000000")
                                ' Credit/debit notes that point at this invoice by date and key
                                ' are released: status 0, reference cleared.
                                Util.Update("SCreditDebitNote", "Status=0,ReferenceDate=Null,ReferenceInvoice=''", conadmin, trans, "ReferenceDate = '" & Format(GrnDate, "MM/dd/yy") & "' and ReferenceInvoice = '" & Replace(Transno, "'", "''") & "'", Nothing)
                                ' CancelUnAdjustedRetrun is keyed on the document key and runs
                                ' before UpdateUnAdjustedRetrun, which is keyed on the supplier
                                ' code.
                                Util.CancelUnAdjustedRetrun(Transno, conadmin, trans)
                                Util.UpdateUnAdjustedRetrun(SupplierCode, conadmin, trans)
                            End If
                        End If
                    ElseIf Tid = 12 Then 'transfer in
                        dsreturn = New DataSet
                        dtreturn1 = New DataTable
                        ' The transfer lines are read by the same positions as the invoice query:
                        ' 0 ProductCode, 1 BatchCode, 2 StockReceived, 3 PurchaseUnit, 4 FreeQty,
                        ' 5 id.
                        dsreturn = GetDataSet4Query("Select ProductCode,BatchCode,StockReceived,PurchaseUnit,FreeQty,id,TransNo from dvw_PurchaseTrans where " & CrnRowStr, Nothing)
                        dtreturn1 = dsreturn.Tables(0)
                        If dtreturn1.Rows.Count > 0 Then
                            ' Transfers have no split between the current month and back-dated
                            ' months. Each line is reversed on the live batch and, with live
                            ' statistics, on the GRN month's ProductTrans.
                            For x = 0 To dtreturn1.Rows.Count - 1
                                ProductCode = Val(dtreturn1.Rows(x).Item(0))
                                BatchCode = Val(dtreturn1.Rows(x).Item(1))

                                Dim dsprod As Data4Sql.Product = New Data4Sql.Product("ProductCode=" & ProductCode, conadmin, trans, False)
                                Dim dspurTrans As Data4Sql.PurchaseTrans = New Data4Sql.PurchaseTrans("Id=" & Val(dtreturn1.Rows(x).Item(5)), conadmin, trans, False, True)
                                dspurTrans.TransactionValidity = True
                                ' FreeQty is tested by position here, and the same unit sums as
                                ' for invoices apply.
                                If IsDBNull(dtreturn1.Rows(x).Item(4)) Then
                                    StockReceived = Val(dtreturn1.Rows(x).Item(2)) * Val(dtreturn1.Rows(x).Item(3))
                                Else
                                    StockReceived = (Val(dtreturn1.Rows(x).Item(2)) * Val(dtreturn1.Rows(x).Item(3))) + (Val(dtreturn1.Rows(x).Item(4)) * Val(dtreturn1.Rows(x).Item(3)))
                                    dsadjustedinvoice = StockReceived
                                    FreeQty = Val(dtreturn1.Rows(x).Item(4)) * Val(dtreturn1.Rows(x).Item(3))
                                End If
                                ' Loaded without a Try around it, so a missing batch goes to the
                                ' outer Catch, which rolls back and returns 0 with no message.
                                dsbatch = New Data4Sql.Batch("BatchCode=" & Val(dtreturn1.Rows(x).Item(1)), conadmin, trans, True, False)
                                If Val(GetOptionParameter(1, "Live Statistics Update", False, False, Nothing, Nothing, Nothing)) = 1 Then
                                    SqlStr = "ProductCode=" & Val(dtreturn1.Rows(x).Item(0)) & " and MonthOfStatistics='" & Format(dsIndent.Grndate, "MM/01/yy") & "'"
                                    Try
                                        dsproducttrans = New Data4Sql.ProductTrans(SqlStr, conadmin, trans, True)
                                    Catch ex3 As ProductTransNotFoundException
                                        CreateProductTrans(dsIndent.Grndate, Val(dtreturn1.Rows(x).Item(0)), conadmin, trans, Nothing, True)
                                        dsproducttrans = New Data4Sql.ProductTrans(SqlStr, conadmin, trans, True)
                                    End Try
                                    If StockReceived < 0 Then
                                        If IsDBNull(dtreturn1.Rows(x).Item("ReferenceNumber")) Then
                                            dsbatch.Stock = dsbatch.Stock + (StockReceived * -1)
                                            dsproducttrans.StockInHand = dsproducttrans.StockInHand + (StockReceived * -1)
                                        Else
                                            dsbatch.Stock = dsbatch.Stock
                                        End If
                                    Else
                                        If Val(GetOptionParameter(1, "Allow Negative Stock", False, False, Nothing, Nothing, Nothing)) = 1 And dsprod.AllowNegativeStock = True Then
                                            dsbatch.Stock = dsbatch.Stock - StockReceived
                                            dsproducttrans.StockInHand = dsproducttrans.StockInHand - StockReceived
                                            dsproducttrans.FreeStockInHand = dsproducttrans.FreeStockInHand - FreeQty
                                            ValStock = 0
                                        Else
                                            If dsbatch.Stock >= StockReceived Then
                                                ' Stock in hand is reduced only while it is
                                                ' positive, and is not floored afterwards.
                                                dsbatch.Stock = dsbatch.Stock - StockReceived
                                                If dsproducttrans.StockInHand > 0 Then
                                                    dsproducttrans.StockInHand = dsproducttrans.StockInHand - StockReceived
                                                End If
                                                ValStock = 0
                                                If Not IsDBNull(dtreturn1.Rows(x).Item("FreeQty")) Then
                                                    dsbatch.FreeStock = dsbatch.FreeStock - Val(dtreturn1.Rows(x).Item("FreeQty"))
                                                    dsproducttrans.FreeStockInHand = dsproducttrans.FreeStockInHand - Val(dtreturn1.Rows(x).Item("FreeQty"))
                                                End If
                                            ElseIf dsbatch.Stock < StockReceived And dsbatch.Stock > 0 Then
                                                If dsproducttrans.StockInHand > 0 Then
                                                    If dsproducttrans.StockInHand > StockReceived Then
                                                        dsproducttrans.StockInHand = dsproducttrans.StockInHand - StockReceived
                                                    Else
                                                        dsproducttrans.StockInHand = dsproducttrans.StockInHand - dsbatch.Stock
                                                    End If
                                                End If
                                                ' StockReceived is cut to the part the batch could
                                                ' not cover before it goes to temporary stock.
                                                ' Example: 25 against a batch holding 10 leaves 15.
                                                StockReceived = StockReceived - dsbatch.Stock
                                                ValStock = 1
                                                dsbatch.Stock = 0
                                                If TempOnly = 0 Then
                                                    dsbatch.TemporaryStock = dsbatch.TemporaryStock + StockReceived
                                                    dsbatch.TempFreeStock = Val(dtreturn1.Rows(x).Item("FreeQty")) - dsbatch.FreeStock
                                                End If
                                                dsproducttrans.TemporaryStock = dsproducttrans.TemporaryStock + StockReceived
                                                ' Transfers also raise the product's TempFreeStock
                                                ' by the line's FreeQty column less the batch's free
                                                ' stock, a step the invoice path does not have.
                                                dsproducttrans.TempFreeStock = dsproducttrans.TempFreeStock + (Val(dtreturn1.Rows(x).Item("FreeQty")) - dsbatch.FreeStock)
                                                If Not IsDBNull(dtreturn1.Rows(x).Item("FreeQty")) Then
                                                    dsbatch.FreeStock = 0
                                                    If dsproducttrans.FreeStockInHand > FreeQty Then
                                                        dsproducttrans.FreeStockInHand = dsproducttrans.FreeStockInHand - FreeQty
                                                    Else
                                                        dsproducttrans.FreeStockInHand = 0
                                                    End If 'remaining free items
                                                End If
                                            ElseIf dsbatch.Stock = 0 Then
                                                dsbatch.Stock = 0
                                                If dsproducttrans.StockInHand > 0 Then
                                                    If dsproducttrans.StockInHand > StockReceived Then
                                                        dsproducttrans.StockInHand = dsproducttrans.StockInHand - StockReceived
                                                    Else
                                                        dsproducttrans.StockInHand = dsproducttrans.StockInHand - dsbatch.Stock
                                                    End If
                                                End If
                                                ValStock = 1
                                                If TempOnly = 0 Then
                                                    dsbatch.TemporaryStock = dsbatch.TemporaryStock + StockReceived
                                                    dsbatch.TempFreeStock = Val(dtreturn1.Rows(x).Item("FreeQty")) - dsbatch.FreeStock
                                                End If
                                                dsproducttrans.TemporaryStock = dsproducttrans.TemporaryStock + StockReceived
                                                dsproducttrans.TempFreeStock = dsproducttrans.TempFreeStock + (Val(dtreturn1.Rows(x).Item("FreeQty")) - dsbatch.FreeStock)
                                                If Not IsDBNull(dtreturn1.Rows(x).Item("FreeQty")) Then
                                                    dsbatch.FreeStock = 0
                                                    If dsproducttrans.FreeStockInHand > FreeQty Then
                                                        dsproducttrans.FreeStockInHand = dsproducttrans.FreeStockInHand - FreeQty
                                                    Else
                                                        dsproducttrans.FreeStockInHand = 0
                                                    End If 'remaining free items
                                                End If
                                            End If
                                        End If
                                        If Val(dspurTrans.FreeQty) > 0 Then
                                            dsproducttrans.FreeStockReceivedOnPurchase = dsproducttrans.FreeStockReceivedOnPurchase - FreeQty
                                        End If
                                        ' Transfers reduce discount stock whenever the line has a
                                        ' discount amount, with no check on the scheme code.
                                        If Val(dspurTrans.DiscountAmount) > 0 Then
                                            dsproducttrans.DiscountStock = dsproducttrans.DiscountStock - dsadjustedinvoice
                                            dsproducttrans.DiscountStockPurchase = dsproducttrans.DiscountStockPurchase - dsadjustedinvoice
                                        End If
                                        ' Transfer-in quantity, VAT and value are reversed on the
                                        ' product statistics.
                                        dsproducttrans.TransferInQuantity = dsproducttrans.TransferInQuantity - dsadjustedinvoice
                                        ' VAT and value come from the loaded purchase line, while
                                        ' the quantity uses dsadjustedinvoice.
                                        dsproducttrans.TransferInVAT = dsproducttrans.TransferInVAT - dspurTrans.Totaltax
                                        dsproducttrans.TransferInValue = dsproducttrans.TransferInValue - dspurTrans.Totalamount
                                        dsproducttrans.Update()
                                    End If
                                Else
                                    ' Without live statistics only the batch changes, through the
                                    ' same three stock cases used for invoices.
                                    If StockReceived < 0 Then
                                        If IsDBNull(dtreturn1.Rows(x).Item("ReferenceNumber")) Then
                                            dsbatch.Stock = dsbatch.Stock + (StockReceived * -1)
                                        End If
                                    Else
                                        If dsbatch.Stock >= StockReceived Then
                                            dsbatch.Stock = dsbatch.Stock - StockReceived
                                            ValStock = 0
                                            If Not IsDBNull(dtreturn1.Rows(x).Item("FreeQty")) Then
                                                dsbatch.FreeStock = dsbatch.FreeStock - FreeQty
                                            End If
                                        ElseIf dsbatch.Stock < StockReceived And dsbatch.Stock > 0 Then
                                            If Val(GetOptionParameter(1, "Allow Negative Stock", False, False, Nothing, Nothing, Nothing)) = 1 And dsprod.AllowNegativeStock = True Then
                                                dsbatch.Stock = dsbatch.Stock - StockReceived
                                                ValStock = 0
                                            Else
                                                dsbatch.Stock = 0
                                                StockReceived = StockReceived - dsbatch.Stock
                                                ValStock = 1
                                                If TempOnly = 0 Then
                                                    dsbatch.TemporaryStock = dsbatch.TemporaryStock + StockReceived
                                                    dsbatch.TempFreeStock = Val(dtreturn1.Rows(x).Item("FreeQty")) - dsbatch.FreeStock
                                                End If
                                                If Not IsDBNull(dtreturn1.Rows(x).Item("FreeQty")) Then
                                                    dsbatch.FreeStock = 0
                                                End If
                                            End If
                                        ElseIf dsbatch.Stock = 0 Then
                                            If Val(GetOptionParameter(1, "Allow Negative Stock", False, False, Nothing, Nothing, Nothing)) = 1 And dsprod.AllowNegativeStock = True Then
                                                dsbatch.Stock = dsbatch.Stock - StockReceived
                                                ValStock = 0
                                            Else
                                                If TempOnly = 0 Then
                                                    dsbatch.TemporaryStock = dsbatch.TemporaryStock + StockReceived
                                                    dsbatch.TempFreeStock = Val(dtreturn1.Rows(x).Item("FreeQty")) - dsbatch.FreeStock
                                                End If
                                                dsbatch.Stock = 0
                                                If Not IsDBNull(dtreturn1.Rows(x).Item("FreeQty")) Then
                                                    dsbatch.FreeStock = 0
                                                End If
                                                ValStock = 1
                                            End If
                                        End If
                                    End If
                                End If
                                Transno = (dtreturn1.Rows(x).Item("TransNo"))
                                If ValStock = 1 Then
                                    ' For transfers this posting is made after whichever path ran,
                                    ' the live-statistics one or the batch-only one.
                                    UpdateTempStock(dsbatch.BatchCode, StockReceived, Transno, CDate(Format(GrnDate, "dd/MM/yy")), "P", conadmin, trans, 0, 0, 0, 0, 2, "", #1/1/2001#, 0)
                                End If
                                dsbatch.Update()
                                Data4Sql.Batch.UpdateStockValue(BatchCode, CDbl(GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing)), conadmin, trans)
                                Data4Sql.MonthEndBatch.UpdateMonthEndStatistics(CDate(Format(GetDate(Nothing, Nothing, ""), "01/MM/yy")), dspurTrans.Batchcode, dspurTrans.Grndate, Val(dspurTrans.ID), 3, dspurTrans.Stockreceived * -1, dspurTrans.FreeQty * -1, 0, CDbl(GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing)), dspurTrans.IsStatisticsUpdated, conadmin, trans)
                                Data4Sql.ProductTrans.UpdateStockValue(CDate(Format(GetDate(Nothing, Nothing, ""), "01/MM/yy")), ProductCode, conadmin, trans)
                                dspurTrans.Update()
                            Next x
                            ' Transfer stamp. Transfers have no pending payment or supplier
                            ' balance to reverse; store statistics are reversed instead.
                            dsIndent.TransactionValidity = True
                            dsIndent.Cancelleddate = GetDate(Nothing, Nothing, "")
                            dsIndent.Cancelledtime = Util.GetDateTime(Nothing, Nothing)
                            dsIndent.Usercancelled = Util.LoginName
                            SupplierCode = dsIndent.Suppliercode
                            validfrom = dsIndent.Grndate
                            While validfrom <= GetDate(Nothing, Nothing, "")
                                Try
                                    ' For transfers, the indent's supplier code is read as the
                                    ' StoreTrans store code. Transfer-in gross and VAT are reduced
                                    ' in every month from the GRN month on. Any failure is
                                    ' rethrown, so the outer Catch rolls back.
                                    Dim dsStoreTrans As Data4Sql.StoreTrans = New Data4Sql.StoreTrans("SToreCode=" & Val(SupplierCode) & " and MonthOfStatistics='" & Format(validfrom, "MM/01/yy") & "'", conadmin, trans, True)
                                    ' If the last update was on the GRN date, the last
                                    ' transfer-out amounts are zeroed and LastUpdatedDate is
                                    ' cleared on the current month's row.
                                    If dsStoreTrans.LastUpdatedDate = dsIndent.Grndate Then
                                        Util.Update("StoreTrans", "LastUpdatedDate= NULL", conadmin, trans, "SToreCode=" & Val(SupplierCode) & " and MonthOfStatistics='" & Format(GetDate(Nothing, Nothing, ""), "MM/01/yy") & "'", Nothing)
                                        dsStoreTrans.LastTOGrossAmount = 0
                                        dsStoreTrans.LastTOVATAmount = 0
                                    End If
                                    ' Example: a transfer with gross 800 and net tax 40 lowers
                                    ' TIGrossAmount by 800 and TIVATAmount by 40 in each month
                                    ' from the GRN month to now.
                                    dsStoreTrans.TIGrossAmount = dsStoreTrans.TIGrossAmount - dsIndent.Grossamount
                                    dsStoreTrans.TIVATAmount = dsStoreTrans.TIVATAmount - dsIndent.Nettax
                                    dsStoreTrans.Update()
                                Catch ex As Exception
                                    Throw ex
                                End Try
                                validfrom = DateAdd(DateInterval.Month, 1, validfrom)
                                validfrom = CDate("01" & "/" & Month(validfrom) & "/" & Year(validfrom))
                            End While
                            Transno = InvSeries & "01" & Format(GrnNo, "000000")
                        End If
                    Else    'purchase return
                        dsreturn = New DataSet
                        dtreturn1 = New DataTable
                        ' Items 6 and 7 are TotalAmount and TotalTax. The statistics updates below
                        ' read them by position.
                        dsreturn = GetDataSet4Query("Select ProductCode,BatchCode,StockReceived,PurchaseUnit,FreeQty,id,TotalAmount,TotalTax from dvw_PurchaseTrans where " & CrnRowStr, Nothing)
                        dtreturn1 = dsreturn.Tables(0)
                        If dtreturn1.Rows.Count > 0 Then
                            ' Current-month returns are reversed once on the live batch, while
                            ' older returns walk month by month.
                            If Month(GrnDate) = Month(GetDate(Nothing, Nothing, "")) And Year(GrnDate) = Year(GetDate(Nothing, Nothing, "")) Then
                                For x = 0 To dtreturn1.Rows.Count - 1
                                    ProductCode = Val(dtreturn1.Rows(x).Item(0))
                                    BatchCode = Val(dtreturn1.Rows(x).Item(1))

                                    Dim dspurTrans As Data4Sql.PurchaseTrans = New Data4Sql.PurchaseTrans("Id=" & Val(dtreturn1.Rows(x).Item(5)), conadmin, trans, False, True)
                                    dspurTrans.TransactionValidity = True
                                    If IsDBNull(dtreturn1.Rows(x).Item("FreeQty")) Then
                                        StockReceived = Val(dtreturn1.Rows(x).Item("StockReceived")) + Val(dtreturn1.Rows(x).Item("FreeQty"))
                                        FreeQty = Val(dtreturn1.Rows(x).Item("FreeQty"))
                                    Else
                                        ' Example: 4 packs plus 1 free at a unit of 6 give
                                        ' StockReceived 30 and FreeQty 6.
                                        StockReceived = (Val(dtreturn1.Rows(x).Item("StockReceived")) * Val(dtreturn1.Rows(x).Item("PurchaseUnit"))) + (Val(dtreturn1.Rows(x).Item("FreeQty")) * Val(dtreturn1.Rows(x).Item("PurchaseUnit")))
                                        FreeQty = Val(dtreturn1.Rows(x).Item("FreeQty")) * Val(dtreturn1.Rows(x).Item("PurchaseUnit"))
                                    End If
                                    dsbatch = New Data4Sql.Batch("BatchCode=" & Val(dtreturn1.Rows(x).Item(1)), conadmin, trans, True, False)
                                    ' Written as adding the negated quantity. A negative quantity
                                    ' raises batch stock and a positive one lowers it, and
                                    ' FreeStock follows with the free units.
                                    dsbatch.Stock = dsbatch.Stock + (StockReceived * -1)
                                    dsbatch.FreeStock = dsbatch.FreeStock + (FreeQty * -1)
                                    ' Temporary stock is reduced only when the batch holds some,
                                    ' and the same amount is recorded through UpdateTempStock.
                                    If dsbatch.TemporaryStock > 0 Then
                                        ' Example: 30 returned against batch temporary stock of 50
                                        ' leaves 20.
                                        dsbatch.TemporaryStock = dsbatch.TemporaryStock - StockReceived
                                        Transno = InvSeries & "01" & Format(GrnNo, "000000")
                                        ' The reference passed is the series followed by the
                                        ' unpadded GRN number; for example, series PI and GrnNo 42
                                        ' give PI42.
                                        UpdateTempStock(CLng(Val(dtreturn1.Rows(x).Item(1))), StockReceived, InvSeries & GrnNo, CDate(Format(GrnDate, "dd/MM/yy")), "P", conadmin, trans, 0, 0, 0, 0, 0, CStr(2), #1/1/2001#, 0)
                                    End If
                                    ' With live statistics, the GRN month's stock in hand, return
                                    ' figures and purchase figures all move by the negated line.
                                    If Val(GetOptionParameter(1, "Live Statistics Update", False, False, Nothing, Nothing, Nothing)) = 1 Then
                                        SqlStr = "ProductCode=" & Val(dtreturn1.Rows(x).Item(0)) & " and MonthOfStatistics='" & Format(GrnDate, "MM/01/yy") & "'"
                                        Try
                                            dsproducttrans = New Data4Sql.ProductTrans(SqlStr, conadmin, trans, True)
                                        Catch ex3 As ProductTransNotFoundException
                                            CreateProductTrans(GrnDate, Val(dtreturn1.Rows(x).Item(0)), conadmin, trans, Nothing, True)
                                            dsproducttrans = New Data4Sql.ProductTrans(SqlStr, conadmin, trans, True)
                                        End Try
                                        ' Example: a StockReceived of 30 with TotalAmount 300
                                        ' lowers stock in hand, the return quantity and the
                                        ' purchase quantity by 30, and the return value and
                                        ' purchase value by 300.
                                        dsproducttrans.StockInHand = dsproducttrans.StockInHand + (StockReceived * -1)
                                        dsproducttrans.PurchaseReturnQuantity = dsproducttrans.PurchaseReturnQuantity + (StockReceived * -1)
                                        dsproducttrans.PurchaseReturnValue = dsproducttrans.PurchaseReturnValue + (Val(dtreturn1.Rows(x).Item(6)) * -1)
                                        dsproducttrans.PurchaseReturnVAT = dsproducttrans.PurchaseReturnVAT + (Val(dtreturn1.Rows(x).Item(7)) * -1)
                                        dsproducttrans.PurchaseQuantity = dsproducttrans.PurchaseQuantity + (StockReceived * -1)
                                        dsproducttrans.PurchaseValue = dsproducttrans.PurchaseValue + (Val(dtreturn1.Rows(x).Item(6)) * -1)
                                        dsproducttrans.PurchaseVAT = dsproducttrans.PurchaseVAT + (Val(dtreturn1.Rows(x).Item(7)) * -1)
                                        dsproducttrans.Update()
                                    End If
                                    dsbatch.Update()
                                    ' Return lines post month-end statistics under type 4, while
                                    ' invoices and transfers use type 3.
                                    Data4Sql.Batch.UpdateStockValue(BatchCode, CDbl(GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing)), conadmin, trans)
                                    Data4Sql.MonthEndBatch.UpdateMonthEndStatistics(CDate(Format(GetDate(Nothing, Nothing, ""), "01/MM/yy")), dspurTrans.Batchcode, dspurTrans.Grndate, Val(dspurTrans.ID), 4, dspurTrans.Stockreceived * -1, dspurTrans.FreeQty * -1, 0, CDbl(GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing)), dspurTrans.IsStatisticsUpdated, conadmin, trans)
                                    dspurTrans.Update()
                                    Data4Sql.ProductTrans.UpdateStockValue(CDate(Format(GetDate(Nothing, Nothing, ""), "01/MM/yy")), ProductCode, conadmin, trans)
                                Next x
                            Else
                                'Backdate cancellation
                                For x = 0 To dtreturn1.Rows.Count - 1
                                    ProductCode = Val(dtreturn1.Rows(x).Item(0))
                                    BatchCode = Val(dtreturn1.Rows(x).Item(1))

                                    Dim dspurTrans As Data4Sql.PurchaseTrans = New Data4Sql.PurchaseTrans("Id=" & Val(dtreturn1.Rows(x).Item(5)), conadmin, trans, False, True)
                                    dspurTrans.TransactionValidity = True
                                    If IsDBNull(dtreturn1.Rows(x).Item(4)) Then
                                        StockReceived = Val(dtreturn1.Rows(x).Item(2)) + Val(dtreturn1.Rows(x).Item("FreeQty"))
                                        FreeQty = Val(dtreturn1.Rows(x).Item("FreeQty"))
                                    Else
                                        StockReceived = (Val(dtreturn1.Rows(x).Item(2)) * Val(dtreturn1.Rows(x).Item(3))) + (Val(dtreturn1.Rows(x).Item(4)) * Val(dtreturn1.Rows(x).Item(3)))
                                        FreeQty = Val(dtreturn1.Rows(x).Item("FreeQty")) * Val(dtreturn1.Rows(x).Item("PurchaseUnit"))
                                    End If
                                    ' Back-dated return: same monthly walk as for invoices, with
                                    ' past months on MonthEndBatch and the current month on the
                                    ' live Batch.
                                    validfrom = GrnDate
                                    While validfrom <= GetDate(Nothing, Nothing, "")
                                        If Not Month(validfrom) = Month(GetDate(Nothing, Nothing, "")) Then
                                            Dim msg As String
                                            msg = "BatchCode=" & (dtreturn1.Rows(x).Item("BatchCode")) & " and MonthOfStatistics='" & Format(validfrom, "MM/01/yy") & "'"
                                            Try
                                                dsmonthendbatch = New Data4Sql.MonthEndBatch(msg, conadmin, trans, True)
                                            Catch CredEx As MonthEndBatchNotFoundException
                                                CreateMonthEndBatches(validfrom, CInt(dtreturn1.Rows(x).Item("BatchCode")), conadmin, trans, Nothing)
                                                dsmonthendbatch = New Data4Sql.MonthEndBatch(msg, conadmin, trans, True)
                                            End Try
                                            ' Each past month's row moves by the negated line,
                                            ' just as the live batch does on the current-month
                                            ' path.
                                            dsmonthendbatch.Stock = dsmonthendbatch.Stock + (StockReceived * -1)
                                            dsmonthendbatch.FreeStock = dsmonthendbatch.FreeStock + (FreeQty * -1)
                                            ' Month-end temporary stock is reduced only when it
                                            ' holds more than the line's quantity.
                                            If dsmonthendbatch.TemporaryStock > Math.Abs(StockReceived) Then
                                                dsmonthendbatch.TemporaryStock = dsmonthendbatch.TemporaryStock - StockReceived
                                                Transno = InvSeries & "01" & Format(GrnNo, "000000")
                                                ' This posting is dated by the walked month, whereas
                                                ' the current-month pass below dates its posting by
                                                ' the GRN date.
                                                UpdateTempStock(CLng(Val(dtreturn1.Rows(x).Item(1))), Math.Abs(StockReceived), InvSeries & GrnNo, CDate(Format(validfrom, "dd/MM/yy")), "P", conadmin, trans, 0, 0, 0, 0, 0, CStr(2), #1/1/2001#, 0)
                                            End If
                                            dsmonthendbatch.Update()
                                            ' Revalues the past month's batch row before its
                                            ' month-end statistics are posted.
                                            Data4Sql.MonthEndBatch.UpdateBatchStockValue(CDate(Format(validfrom, "01/MM/yy")), BatchCode, CDbl(GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing)), conadmin, trans)
                                            Data4Sql.MonthEndBatch.UpdateMonthEndStatistics(CDate(Format(validfrom, "01/MM/yy")), dspurTrans.Batchcode, dspurTrans.Grndate, Val(dspurTrans.ID), 4, dspurTrans.Stockreceived * -1, dspurTrans.FreeQty * -1, 0, CDbl(GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing)), dspurTrans.IsStatisticsUpdated, conadmin, trans)
                                        Else
                                            'Current month
                                            If Month(validfrom) = Month(GetDate(Nothing, Nothing, "")) Then
                                                dsbatch = New Data4Sql.Batch("BatchCode=" & Val(dtreturn1.Rows(x).Item(1)), conadmin, trans, True, False)
                                                dsbatch.Stock = dsbatch.Stock + (StockReceived * -1)
                                                dsbatch.FreeStock = dsbatch.FreeStock + (FreeQty * -1)
                                                If dsbatch.TemporaryStock > Math.Abs(StockReceived) Then
                                                    dsbatch.TemporaryStock = dsbatch.TemporaryStock - StockReceived
                                                    Transno = InvSeries & "01" & Format(GrnNo, "000000")
                                                    UpdateTempStock(CLng(Val(dtreturn1.Rows(x).Item(1))), Math.Abs(StockReceived), InvSeries & GrnNo, CDate(Format(GrnDate, "dd/MM/yy")), "P", conadmin, trans, 0, 0, 0, 0, 0, CStr(2), #1/1/2001#, 0)
                                                End If
                                                dsbatch.Update()
                                                Data4Sql.Batch.UpdateStockValue(BatchCode, CDbl(GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing)), conadmin, trans)
                                            End If
                                        End If
                                        ' Product statistics change only under live statistics;
                                        ' without it, the walk corrects batch rows alone.
                                        If Val(GetOptionParameter(1, "Live Statistics Update", False, False, Nothing, Nothing, Nothing)) = 1 Then
                                            SqlStr = "ProductCode=" & Val(dtreturn1.Rows(x).Item(0)) & " and MonthOfStatistics='" & Format(validfrom, "MM/01/yy") & "'"
                                            Try
                                                dsproducttrans = New Data4Sql.ProductTrans(SqlStr, conadmin, trans, True)
                                            Catch ex3 As ProductTransNotFoundException
                                                CreateProductTrans(validfrom, Val(dtreturn1.Rows(x).Item(0)), conadmin, trans, Nothing, True)
                                                dsproducttrans = New Data4Sql.ProductTrans(SqlStr, conadmin, trans, True)
                                            End Try
                                            ' The GRN month reverses return and purchase
                                            ' statistics. Later months only move stock in hand and
                                            ' take the carried closing stock as their opening
                                            ' stock.
                                            If Month(validfrom) = Month(GrnDate) Then
                                                dsproducttrans.StockInHand = dsproducttrans.StockInHand + (StockReceived * -1)
                                                dsproducttrans.PurchaseReturnQuantity = dsproducttrans.PurchaseReturnQuantity + (StockReceived * -1)
                                                dsproducttrans.PurchaseReturnValue = dsproducttrans.PurchaseReturnValue + (Val(dtreturn1.Rows(x).Item(6)) * -1)
                                                dsproducttrans.PurchaseReturnVAT = dsproducttrans.PurchaseReturnVAT + (Val(dtreturn1.Rows(x).Item(7)) * -1)
                                                dsproducttrans.PurchaseQuantity = dsproducttrans.PurchaseQuantity + (StockReceived * -1)
                                                dsproducttrans.PurchaseValue = dsproducttrans.PurchaseValue + (Val(dtreturn1.Rows(x).Item(6)) * -1)
                                                dsproducttrans.PurchaseVAT = dsproducttrans.PurchaseVAT + (Val(dtreturn1.Rows(x).Item(7)) * -1)
                                                StockinhandInSch = dsproducttrans.StockInHand
                                                dsproducttrans.Update()
                                                Data4Sql.ProductTrans.UpdateStockValue(CDate(Format(validfrom, "01/MM/yy")), ProductCode, conadmin, trans)
                                            Else
                                                ' Example: a carried 120 becomes this month's
                                                ' opening stock. With a line of 30, stock in hand
                                                ' drops by 30, and the new figure is carried on.
                                                dsproducttrans.OpeningStock = StockinhandInSch
                                                dsproducttrans.StockInHand = dsproducttrans.StockInHand + (StockReceived * -1)
                                                StockinhandInSch = dsproducttrans.StockInHand
                                                dsproducttrans.Update()
                                                Data4Sql.ProductTrans.UpdateStockValue(CDate(Format(validfrom, "01/MM/yy")), ProductCode, conadmin, trans)
                                            End If
                                        End If
                                        validfrom = DateAdd(DateInterval.Month, 1, validfrom)
                                        validfrom = CDate("01" & "/" & Month(validfrom) & "/" & Year(validfrom))
                                    End While

                                    dspurTrans.Update()
                                Next x
                            End If
                            dsIndent.TransactionValidity = True
                            dsIndent.Cancelleddate = GetDate(Nothing, Nothing, "")
                            dsIndent.Cancelledtime = Util.GetDateTime(Nothing, Nothing)
                            dsIndent.Usercancelled = Util.LoginName
                            SupplierCode = dsIndent.Suppliercode
                            ' Pending payment rows exist only for mode 0 on a credit series,
                            ' matching the check made before the transaction began.
                            If dssupplier.ReturnAdjustmentMode = 0 And dssupplierinfo.isCreditAllowed Then
                                Try
                                    dsspendingpayment.Delete()
                                    dsspaymentinfo.Delete()
                                Catch ex As Exception
                                    If IgnoreDeleteError Then Exit Try
                                    Throw ex
                                End Try
                            End If
                            ' Reloaded inside the transaction from the indent's supplier code.
                            dsReturnSupplier = New Data4Sql.Supplier("SupplierCode='" & SupplierCode & "'", conadmin, trans, False)
                            validfrom = dsIndent.Grndate
                            While validfrom <= GetDate(Nothing, Nothing, "")
                                dsSuppTrans = New Data4Sql.SupplierTrans("SupplierCode='" & SupplierCode & "' and MonthOfStatistics='" & Format(validfrom, "MM/01/yy") & "'", conadmin, trans, True)
                                ' Mode 1 suppliers track unadjusted returns: the count falls by
                                ' one in every month, floored at 0. Otherwise a credit series has
                                ' its balances reversed in every month, as for invoices.
                                If dsReturnSupplier.ReturnAdjustmentMode = 1 Then
                                    If dsSuppTrans.UnAdjustedReturnCount > 0 Then
                                        dsSuppTrans.UnAdjustedReturnCount = dsSuppTrans.UnAdjustedReturnCount - 1
                                    Else
                                        dsSuppTrans.UnAdjustedReturnCount = 0
                                    End If
                                    dsSuppTrans.Update()
                                Else
                                    If dssupplierinfo.isCreditAllowed Then
                                        ' Example: a return of 400 lowers the closing balance by
                                        ' 400 in every month, and the opening balance in each
                                        ' month after the GRN month.
                                        dsSuppTrans.Closingbalance = dsSuppTrans.Closingbalance + (dsIndent.Invoiceamount * -1)
                                        If Not Month(validfrom) = Month(dsIndent.Grndate) Then
                                            dsSuppTrans.Openingbalance = dsSuppTrans.Openingbalance + (dsIndent.Invoiceamount * -1)
                                        End If
                                        ' Rows are saved only when something changed: always in
                                        ' mode 1, and in other modes only on credit series.
                                        dsSuppTrans.Update()
                                    End If
                                End If
                                validfrom = DateAdd(DateInterval.Month, 1, validfrom)
                                validfrom = CDate("01" & "/" & Month(validfrom) & "/" & Year(validfrom))
                            End While
                        End If
                    End If


                    ' Every tax breakup row of the document, one per TaxCode, is marked cancelled.
                    dsreturn = Util.GetDataSet4Query("Select TaxCode from TaxInputBreakup where  TransactionNo=" & GrnNo & " and SeriesTransId=" & Tid & " and SeriesName='" & SeriesSql & "' and TransactionDate='" & Format(GrnDate, "MM/dd/yy") & "'", Nothing)
                    ' Runs for every document type once the user has confirmed, whatever path the
                    ' line reversal took.
                    dtreturn1 = dsreturn.Tables(0)
                    If dtreturn1.Rows.Count > 0 Then
                        For x = 0 To dtreturn1.Rows.Count - 1

                            ' Each row is reloaded by its TaxCode within the transaction before
                            ' its flag is set.
                            Dim dsTaxInputBreakup As Data4Sql.TaxInputBreakup = New Data4Sql.TaxInputBreakup("TransactionNo=" & GrnNo & " and SeriesTransId=" & Tid & " and SeriesName='" & SeriesSql & "' and TransactionDate='" & Format(GrnDate, "MM/dd/yy") & "' and TaxCode =" & Val(dtreturn1.Rows(x).Item(0)), conadmin, trans, True)
                            dsTaxInputBreakup.TransactionValidity = True
                            dsTaxInputBreakup.Update()
                        Next
                    End If
                    ' The document's credit/debit info rows are marked cancelled one by one by Id.
                    dsreturn = Util.GetDataSet4Query("Select Id from dvw_PurchaseCreditDebitInfo where " & CrnRowStr, Nothing)
                    dtreturn1 = dsreturn.Tables(0)
                    If dtreturn1.Rows.Count > 0 Then
                        For x = 0 To dtreturn1.Rows.Count - 1
                            ' Loaded by the document filter plus Id inside the transaction, then
                            ' saved with its flag set.
                            Dim dsPurchaseCreditDebitInfo As Data4Sql.PurchaseCreditDebitInfo = New Data4Sql.PurchaseCreditDebitInfo(CrnRowStr & " and ID =" & Val(dtreturn1.Rows(x).Item(0)), conadmin, trans, False, True)
                            dsPurchaseCreditDebitInfo.TransactionValidity = True
                            dsPurchaseCreditDebitInfo.Update()
                        Next
                    End If

                    If Tid = 3 Then
                        ' Reloaded by terminal and series name. LastBillNo is set to NewBillNo −
                        ' 1, which is the value GetLastCode returned at the start.
                        dsnumberseries4terminal = New Data4Sql.NumberSeries4Terminal("TerminalNo=1 and SeriesName='" & NSeries.SeriesName & "'", conadmin, trans, True)
                        dsnumberseries4terminal.LastBillNo = NewBillNo - 1
                        dsnumberseries4terminal.Update()
                    End If
                    ' Writes one authorisation record per UAuthentication row, read by position (0
                    ' user name, 1 access date, 2 time, 3 login user, 4 module, 5 remarks, 6
                    ' reason), tied to the document key and today's date. An empty table logs
                    ' nothing.
                    For row = 0 To UAuthentication.Rows.Count - 1
                        UserAuthentication = New Data4Sql.UserAuthentication(conadmin, trans)
                        UserAuthentication.UserName = UAuthentication.Rows(row).Item(0)
                        ' The access date is passed through day-first text and CDate, which drops
                        ' any time part.
                        UserAuthentication.AccessDate = CDate(Format(CDate(UAuthentication.Rows(row).Item(1)), "dd/MM/yy"))
                        UserAuthentication.AccessTime = UAuthentication.Rows(row).Item(2)
                        UserAuthentication.Loginuser = UAuthentication.Rows(row).Item(3)
                        UserAuthentication.ModuleId = UAuthentication.Rows(row).Item(4)
                        UserAuthentication.Remarks = UAuthentication.Rows(row).Item(5)
                        UserAuthentication.Reason = UAuthentication.Rows(row).Item(6)
                        UserAuthentication.RefNo = InvSeries & "01" & Format(GrnNo, "000000")
                        ' RefDate is today's date, not the GRN date.
                        UserAuthentication.RefDate = CDate(Format(GetDate(Nothing, Nothing, ""), "dd/MM/yy"))
                        UserAuthentication.Update()
                    Next
                    ' The indent, carrying the cancellation stamp and the remark, is saved here
                    ' after all reversals.
                    dsIndent.CancelRemark = CancelRemark
                    ' Saves CancelRemark together with whatever stamp the line block above set on
                    ' the indent.
                    dsIndent.Update()
                    If Tid = 3 And BillTrans = True Then
                        Dim Flag As Boolean
                        ' RestorePendingPO rolls trans back itself when it fails, so this path
                        ' returns 0 without a second rollback.
                        Flag = RestorePendingPO(GrnNo, GrnDate, InvSeries, conadmin, trans)
                        If Flag = False Then
                            Return 0
                        End If
                    End If

                    ' RestoreIssueAdjustedValues has the final say. False rolls back and returns
                    ' 0. True commits and returns 1, the only success value.
                    If RestoreIssueAdjustedValues(CrnRowStr, conadmin, trans) = False Then
                        trans.Rollback()
                        Return 0
                    Else
                        ' The commit is reached only through this one branch. Every other exit
                        ' either rolls back or leaves the transaction uncommitted.
                        trans.Commit()
                        Return 1
                    End If
                End If
            Else
                Return 0
            End If
        Catch ex As Exception
            ' Any exception in the body, including those rethrown from helpers, ends here with 0
            ' and no message.
            If Not trans Is Nothing Then
                trans.Rollback()
            End If
            Return 0
        Finally
            ' Runs on every exit, including the returns made inside the transaction, and closes
            ' the connection.
            If Not conadmin Is Nothing Then
                If conadmin.State = ConnectionState.Open Then
                    conadmin.Close()
                End If
            End If
            If Not dsindentinformation Is Nothing Then
                dtindentinformation.Dispose()
                dsindentinformation.Dispose()
            End If
            If Not dssuppliertrans Is Nothing Then
                dssuppliertrans.Dispose()
                dtsuppliertrans.Dispose()
            End If
            If Not dsreturn Is Nothing Then
                dsreturn.Dispose()
                dtreturn1.Dispose()
            End If
        End Try
    End Function
#End Region

End Class
