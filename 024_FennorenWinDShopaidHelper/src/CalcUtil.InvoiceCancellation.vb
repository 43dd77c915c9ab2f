' Cancels a stored inward document and undoes everything it posted, inside one database
' transaction: a purchase invoice when Tid is 3, a purchase return when 4, a transfer-in when 12.
' CancelInvoice first runs the guards: the cancellation window, an earlier cancellation, payments
' or adjustments against the document, and additional-cost notes. After the user confirms, it
' reverses each purchase line against batches, month-end batches and monthly product statistics,
' then fixes supplier balances, payments, credit/debit notes, tax breakup and the header. The
' filter sSql, the loaded header indent and the con/tran pair are shared by every step, so all
' writes commit or roll back together.
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports System.Convert
Imports Fennoren.DShopaid.Data4Sql
Imports Fennoren.DShopaid
Imports Fennoren.Win.DShopaid
Imports System.Runtime.InteropServices

Partial Public Class CalcUtil
    ''' <summary>
    ''' Returns 1 when every step succeeded and the cancellation was committed, or left for the
    ''' caller to commit, and 0 for every refusal, user decline or caught exception. UAuthentication
    ''' supplies approval rows, read by column position 0 to 6, that are stored as
    ''' UserAuthentication records at the end. When an open TempCon is passed, the method works
    ''' inside TempTrans and neither commits nor closes it, so the caller decides the outcome.
    ''' </summary>
    Public Shared Function CancelInvoice(ByVal GrnNo As System.Int32, ByVal GrnDate As Date, ByVal InvSeries As String, ByVal Tid As Short, ByVal UAuthentication As DataTable, Optional ByVal TempCon As System.Data.IDbConnection = Nothing, Optional ByVal TempTrans As System.Data.IDbTransaction = Nothing) As Integer
        Dim curBatch As Fennoren.DShopaid.Data4Sql.Batch
        Dim payamt As Boolean
        Dim nFree As Double
        Dim retanneloverride As Boolean
        Dim isCancel As Integer
        Dim con As System.Data.IDbConnection
        Dim REALREF As String
        Dim monthendstock, BalanceInv, DistFreeQty As Double
        Dim ds, sps, dsPur As System.Data.DataSet
        Dim ttax As Double
        Dim dt, dti, dtPur As DataTable
        Dim pst, LastPIStk As Double
        Dim freezed As Short
        Dim pt As Fennoren.DShopaid.Data4Sql.ProductTrans
        Dim FAUpdate As Boolean
        Dim SupplierCode As String
        Dim cheq As Fennoren.DShopaid.Data4Sql.SPaymentInformation
        Dim pendcheq As Fennoren.DShopaid.Data4Sql.SPendingPayment
        Dim DivAmt As Double
        Dim tran As System.Data.IDbTransaction
        Dim refinv As String
        Dim existingmemo As Boolean
        Dim BatchCode As Long
        Dim payFilter As String
        Dim dsDist As System.Data.DataSet
        Dim sQry As String
        Dim dsfa, dsContinue As System.Data.DataSet
        Dim dtc As DataTable
        Dim indent As Fennoren.DShopaid.Data4Sql.IndentInformation
        Dim mend As Fennoren.DShopaid.Data4Sql.MonthEndBatch
        Dim LastFree As Short
        Dim ns As Fennoren.DShopaid.Data4Sql.NumberSeries
        Dim nst As Fennoren.DShopaid.Data4Sql.NumberSeries4Terminal
        Dim pr As Fennoren.DShopaid.Data4Sql.Product
        Dim mpc As MyParameterCollection
        Dim nProductCode As Long
        Dim ExistingMemoPayment As Boolean
        Dim purdt As Fennoren.DShopaid.Data4Sql.PurchaseTrans
        Dim PurchaseInvoiceRef As String
        Dim FaCreditMemoTagging As Boolean
        Dim sup As Fennoren.DShopaid.Data4Sql.Supplier
        Dim ReferenceNumber As Fennoren.DShopaid.Data4Sql.PurchaseCreditDebitInfo
        Dim sSql, DataStatus As String
        Dim ss As Fennoren.DShopaid.Data4Sql.SeriesSetting
        Dim st1 As Fennoren.DShopaid.Data4Sql.SupplierTrans
        Dim nAmt As Double
        Dim stt As Fennoren.DShopaid.Data4Sql.StoreTrans
        Dim Store As Fennoren.DShopaid.Data4Sql.Supplier
        Dim mdate1 As System.DateTime
        Dim lastclbal As Double
        Dim nBillNo As Integer
        Dim FreeStock_ As Double
        Dim SaleCanBeStopped As Short = 0
        Dim InwardToStock As Short
        Dim UAuth As Fennoren.DShopaid.Data4Sql.UserAuthentication
        Dim restoreso As Boolean = False
        Dim IsInvoiceValue As Boolean = False
        Dim BatchUpdate As Boolean = False
        Dim pdc As Boolean = False
        Dim regenerateSeq As Boolean = False
        Dim sWhere, sFields As String
        Dim udate As String
        Dim rcctr As Short
        Dim dsB As System.Data.DataSet
        Dim temp As String
        Dim y As Integer
        Dim crDbNote As System.Data.DataSet
        Dim st7 As System.DateTime
        Dim notmon As Boolean
        Dim mpcStock As MyParameterCollection
        Dim ctr1 As Short
        Try
            ' With a caller-supplied open connection, the caller's transaction is reused so this
            ' cancellation joins the caller's unit of work; the commit near the end is skipped in
            ' this case.
            If TempCon IsNot Nothing Then
                If TempCon.State = ConnectionState.Open Then
                    con = TempCon
                    tran = TempTrans
                End If
            Else
                ' Otherwise the method owns the connection: it opens it, starts a ReadCommitted
                ' transaction, and later both commits that transaction and closes the connection
                ' itself.
                con = Util.GetConnection()
                con.Open()
                tran = con.BeginTransaction(IsolationLevel.ReadCommitted)
            End If
            ExistingMemoPayment = False
            ' InwardToStock stays 1 throughout, so the branches that test InwardToStock = 0 leave
            ' the batch's own TemporaryStock and TempFreeStock untouched.
            InwardToStock = 1
            DataStatus = ""
            ' Bulk godown batch syncing through UpdateBGBatches and UpdateMonthEndBGBatches is
            ' only turned on for package 1 or 6; for any other package BatchUpdate keeps its False
            ' default.
            If Util.PackageId = 1 Or Util.PackageId = 6 Then
                BatchUpdate = CBool(Util.GetOptionParameter(5, "Enable Bulk Godown Operations", True, False, Nothing, Nothing, Nothing))
            End If
            ' retanneloverride is the master gate. CheckTransactionDays tests the GRN date against
            ' the document type's cancellation-days option, and when the gate ends up False
            ' nothing is read or written and the final Else returns 0. FAUpdate is True only for
            ' purchase invoices. It decides whether a missing pending-payment row counts as a
            ' fully paid invoice.
            If Tid = 3 Then
                retanneloverride = CheckTransactionDays(GrnDate, 5, "Purchase Cancellation Days", Date.MinValue, "")
                FAUpdate = True
            ElseIf Tid = 4 Then
                retanneloverride = CheckTransactionDays(GrnDate, 5, "PurchaseReturn Cancellation Days", Date.MinValue, "")
                FAUpdate = False
            ElseIf Tid = 12 Then
                retanneloverride = CheckTransactionDays(GrnDate, 5, "TransferIn Cancellation Days", Date.MinValue, "")
                ' Transfers-in can only be cancelled inside the current calendar month. For an
                ' earlier month the user is warned and the gate is closed. Both month and year are
                ' compared, so March of last year does not match March of this year.
                If Month(GrnDate) = Month(Util.GetDate(Nothing, Nothing, "")) And Year(GrnDate) = Year(Util.GetDate(Nothing, Nothing, "")) Then
                Else
                    If retanneloverride Then
                        XtraMessageBox.Show("Previous Month Cancellation Not Allowed!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        retanneloverride = False
                    End If
                End If
                FAUpdate = False
            End If
            If retanneloverride Then
                ' sSql identifies the document by GRN number, series type, series name and GRN
                ' date. It is reused for the header, the line view, the credit/debit info rows and
                ' RestoreIssueAdjustedValues, so any change to it changes what every step acts on.
                ' The series name passes through EscapeSqlText and the date is written as
                ' MM/dd/yy.
                sSql = "GrnNumber=" & GrnNo & " and SeriesTransId =" & Tid & " and InvoiceSeries='" & EscapeSqlText(InvSeries) & "' and GrnDate='" & Format(GrnDate, "MM/dd/yy") & "'"
                ds = New System.Data.DataSet
                ' A single header row with TransactionValidity=1 means the document is already
                ' cancelled, because a cancellation sets TransactionValidity to True. The method
                ' then exits with 0 before any write.
                ds = Util.GetDataSet4Query("select * from dvw_IndentInformation  where " & sSql & " and TransactionValidity=1", Nothing)
                dt = ds.Tables(0)
                If dt.Rows.Count = 1 Then
                    XtraMessageBox.Show("Invoice Already Cancelled!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    GoTo Exit_
                End If
                If Tid = 4 Then
                    ds = New System.Data.DataSet
                    ' A purchase return whose line carries both a reference number and a reference
                    ' date has been adjusted against an invoice, so its cancellation is refused.
                    ' The message is left in PurchaseCopies.DispMsg rather than shown here.
                    ds = Util.GetDataSet4Query("Select GRNDate,GRNNumber from PurchaseTrans Where GRNNumber=" & GrnNo & " And SeriesTransId=" & Tid & " And InvoiceSeries='" & EscapeSqlText(InvSeries) & "' and GrnDate='" & Format(GrnDate, "MM/dd/yy") & "' and isnull(ReferenceNumber,'')<>'' and isnull(ReferenceDate,'')<>''", Nothing)
                    If (ds.Tables.Count > 0) AndAlso (ds.Tables(0).Rows.Count > 0) Then
                        Fennoren.Win.DShopaid.InwardCopies.PurchaseCopies.DispMsg = "This Return already get Adjusted!"
                        GoTo Exit_
                    End If
                End If
                ds = New System.Data.DataSet
                ' Reloads the header without the validity filter. Rows(0) below assumes the
                ' document exists; an empty result throws, and the outer Catch turns that into a
                ' rollback and 0.
                ds = Util.GetDataSet4Query("select * from dvw_IndentInformation  where " & sSql, Nothing)
                dt = ds.Tables(0)
                If Tid <> 12 Then
                    ' Transfers-in skip the supplier lookup and start with an empty remark, since
                    ' the remark prompt further down runs only for invoices and returns.
                    Store = New Fennoren.DShopaid.Data4Sql.Supplier("SupplierCode='" & Trim(CStr(ds.Tables(0).Rows(0).Item("SupplierCode"))) & "'", con, tran, False)
                Else
                    REALREF = ""
                End If
                ' The series setting is kept for later: its isCreditAllowed flag decides whether
                ' supplier balances and pending payments are reversed.
                ss = New Fennoren.DShopaid.Data4Sql.SeriesSetting("SeriesName='" & EscapeSqlText(InvSeries) & "'", con, tran, False)
                If Tid = 4 Then
                    ' For a return, payamt is set only when Mode is present and non-zero and
                    ' PaymentMode is true. For an invoice PaymentMode alone sets it, and
                    ' BalanceInv keeps the invoice amount for the fully-paid test.
                    If ((Not IsDBNull(dt.Rows(0)("Mode"))) AndAlso (Not dt.Rows(0)("Mode") = 0)) And CBool(dt.Rows(0)("PaymentMode")) Then
                        payamt = True
                    End If
                ElseIf Tid = 3 Then
                    If CBool(ds.Tables(0).Rows(0).Item("PaymentMode")) Then
                        BalanceInv = CDbl(ds.Tables(0).Rows(0).Item("InvoiceAmount"))
                        payamt = True
                    End If
                End If
                ds = New System.Data.DataSet
                dt = New DataTable
                dsfa = New System.Data.DataSet
                dtc = New DataTable
                ' The last bill number for terminal 1 of the series with TransId 17 is captured
                ' now and written back unchanged after the cancellation. If GetLastCode returns
                ' 41, nBillNo is 42 and LastBillNo is later set to 41.
                ns = New Fennoren.DShopaid.Data4Sql.NumberSeries("TransId=17", con, tran, False)
                nst = New Fennoren.DShopaid.Data4Sql.NumberSeries4Terminal(con, tran)
                nBillNo = Fennoren.DShopaid.Data4Sql.NumberSeries4Terminal.GetLastCode(con, tran, "TerminalNo=1 and SeriesName='" & ns.SeriesName & "'") + 1
                If Tid = 3 Then
                    If payamt Then
                        payFilter = "TransactionNumber=" & GrnNo & " and SeriesTransId=" & Tid & " and SeriesName='" & EscapeSqlText(InvSeries) & "'"
                        ' Exactly one pending-payment row means the invoice is still open for
                        ' payment. The pending record and the payment information record are
                        ' loaded so both can be deleted once the lines are reversed.
                        ds = Util.GetDataSet4Query("Select * from SPendingPayments where " & payFilter & " and TransactionDate='" & Format(GrnDate, "MM/dd/yy") & "'", Nothing)
                        dt = ds.Tables(0)
                        If dt.Rows.Count = 1 Then
                            pendcheq = New Fennoren.DShopaid.Data4Sql.SPendingPayment(payFilter & " and TransactionDate='" & Format(GrnDate, "MM/dd/yy") & "'", con, tran, False)
                            cheq = New Fennoren.DShopaid.Data4Sql.SPaymentInformation(payFilter & " and Inv_Voucher_DateTime='" & Format(GrnDate, "MM/dd/yy") & "'", con, tran, False)
                            ' Any amount already paid against the pending row blocks cancellation
                            ' of the invoice, and the transaction is rolled back before leaving.
                            If pendcheq.AmountPaid <> 0 Then
                                tran.Rollback()
                                XtraMessageBox.Show("Partial Payment Already Made!Invoice Can't Be Cancelled!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                GoTo Exit_
                            End If
                        Else
                            ' No single pending row combined with a non-zero invoice amount is
                            ' read as a fully paid invoice, which also blocks cancellation.
                            If BalanceInv <> 0 Then
                                If FAUpdate Then
                                    tran.Rollback()
                                    XtraMessageBox.Show("Full Payment Already Made!Invoice Can't Be Cancelled!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                    dt.Dispose()
                                    ds.Dispose()
                                    GoTo Exit_
                                End If
                            End If
                        End If
                    End If
                    ' The GRN reference used across the ledger tables is the series, then "01",
                    ' then the six-digit GRN number: series PI with GrnNo 57 gives PI01000057. Any
                    ' additional-cost credit or debit note booked on that reference must be
                    ' cancelled first.
                    If IsGrnHavingAdditionalCostCrDbNote(GrnDate, String.Concat(InvSeries, "01", Format(GrnNo, "000000")), con, tran) Then
                        tran.Rollback()
                        XtraMessageBox.Show("Additional Cost Credit/Debit Note Found For This GRN" & vbCrLf & "Cancel Those Entries And Try Again!!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        dt.Dispose()
                        ds.Dispose()
                        GoTo Exit_
                    End If
                ElseIf Tid = 4 Then
                    If payamt Then
                        payFilter = "TransactionNumber=" & GrnNo & " and SeriesTransId=" & Tid & " and SeriesName='" & EscapeSqlText(InvSeries) & "'"
                        ds = Util.GetDataSet4Query("Select * from SPendingPayments where " & payFilter & " and TransactionDate='" & Format(GrnDate, "MM/dd/yy") & "'", Nothing)
                        dt = ds.Tables(0)
                        ' For a return the same pending-payment lookup becomes an adjustment test.
                        ' A pending row with a non-zero AmountPaid means the return was partly
                        ' adjusted, and no pending row at all means it was adjusted in full.
                        ' Either case refuses the cancellation.
                        If dt.Rows.Count = 1 Then
                            pendcheq = New Fennoren.DShopaid.Data4Sql.SPendingPayment(payFilter & " and TransactionDate='" & Format(GrnDate, "MM/dd/yy") & "'", con, tran, False)
                            cheq = New Fennoren.DShopaid.Data4Sql.SPaymentInformation(payFilter & " and Inv_Voucher_DateTime='" & Format(GrnDate, "MM/dd/yy") & "'", con, tran, False)
                            If pendcheq.AmountPaid <> 0 Then
                                tran.Rollback()
                                XtraMessageBox.Show("Return is Adjusted(Partially) In Payment!Return Can't Be Cancelled!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                GoTo Exit_
                            End If
                        Else
                            tran.Rollback()
                            XtraMessageBox.Show("Return is Adjusted In Payment!Return Can't Be Cancelled!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            dt.Dispose()
                            ds.Dispose()
                            GoTo Exit_
                        End If
                    End If
                End If
                ' The header is loaded as an object on the same connection and transaction so its
                ' cancellation fields can be set here and saved at the end. TransactionValidity
                ' True at this point means the document was cancelled since the first check.
                indent = New Fennoren.DShopaid.Data4Sql.IndentInformation(sSql, con, tran, False, True)
                If indent.TransactionValidity = True Then
                    tran.Rollback()
                    If Tid = 3 Then
                        XtraMessageBox.Show("Invoice Already Cancelled!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ElseIf Tid = 12 Then
                        XtraMessageBox.Show("Transfer In Already Cancelled!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ElseIf Tid = 4 Then
                        XtraMessageBox.Show("Return Already Cancelled!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                    dt.Dispose()
                    ds.Dispose()
                    isCancel = 0
                    GoTo Exit_
                Else
                    If Tid = 3 Then
                        ' freezed receives the dialog result. Any answer other than Yes falls
                        ' through without writing anything and returns 0.
                        freezed = XtraMessageBox.Show("Do You Want To Cancel This Invoice?", msgheader, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    ElseIf Tid = 4 Then
                        freezed = XtraMessageBox.Show("Do You Want To Cancel This Purchase Return?", msgheader, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    ElseIf Tid = 12 Then
                        freezed = XtraMessageBox.Show("Do You Want To Cancel This Transfer?", msgheader, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    End If
                    If freezed = DialogResult.Yes Then
                        If Not UpdateBackDateProcess(Tid, String.Concat(InvSeries, "01", Format(GrnNo, "000000")), GrnDate, False, con, tran) Then
                        End If
                        ' Invoices and returns, but not transfers-in, have their
                        ' financial-accounting statistics reversed for the reference and may
                        ' collect a cancellation remark.
                        If Not (Tid = 12) Then
                            refinv = String.Concat(InvSeries, "01", Format(GrnNo, "000000"))
                            FAUtil.UpdateFAStatistics(FAUPDATIONTYPE.CANCELLATION, FAVOUCHERTYPE.PURCHASE, refinv, CDate(Format(GrnDate, "dd/MM/yy")), con, tran)
                            REALREF = ""
                            If Tid = 3 Then
                                ' The remarks option decides the prompt. A value of 0 asks once
                                ' and accepts a blank, 1 asks until a non-blank remark is entered,
                                ' and any other value leaves REALREF empty. The remark is saved
                                ' into CancelRemark at the end.
                                If CDbl(Util.GetOptionParameter(5, "Remarks In Invoice Cancellation", True, False, Nothing, Nothing, Nothing)) = 0 Then
                                    REALREF = Util.AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                                ElseIf CDbl(Util.GetOptionParameter(5, "Remarks In Invoice Cancellation", True, False, Nothing, Nothing, Nothing)) = 1 Then
                                    REALREF = Util.AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                                    Do Until REALREF.Trim <> ""
                                        XtraMessageBox.Show("Enter Valid Remark - [Compulsory]", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        REALREF = Util.AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                                    Loop
                                End If
                            ElseIf Tid = 4 Then
                                If CDbl(Util.GetOptionParameter(5, "Remarks In Purchase Return Cancellation", True, False, Nothing, Nothing, Nothing)) = 0 Then
                                    REALREF = Util.AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                                ElseIf CDbl(Util.GetOptionParameter(5, "Remarks In Purchase Return Cancellation", True, False, Nothing, Nothing, Nothing)) = 1 Then
                                    REALREF = Util.AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                                    Do Until REALREF.Trim <> ""
                                        XtraMessageBox.Show("Enter Valid Remark - [Compulsory]", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        REALREF = Util.AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                                    Loop
                                End If
                            End If
                        End If
                        If Tid = 3 Then
                            Try
                                ' regenerateSeq chooses the mode sent to
                                ' dsp_UpdateAdjAmountforPurRet. Finding an issued, still-valid
                                ' credit/debit info row for this GRN sets it True, and so does a
                                ' PurchaseCreditDebitInfoOverflowException; both lead to mode 101.
                                ' Any other failure, such as no matching row, sets it False and
                                ' leads to mode 1.
                                ReferenceNumber = New Fennoren.DShopaid.Data4Sql.PurchaseCreditDebitInfo("Grnnumber=" & GrnNo & " and grndate='" & Util.FormatDateParameter(GrnDate) & "' and TransactionValidity=0 and isnull(IssueNumber,'')<>'' and SeriesTransId=" & Tid, con, tran, False, True)
                                regenerateSeq = True
                            Catch ex As Fennoren.DShopaid.PurchaseCreditDebitInfoOverflowException
                                regenerateSeq = True
                            Catch ex As Exception
                                regenerateSeq = False
                            End Try
                        End If
                        If Tid = 3 Then
                            mpc = New MyParameterCollection
                            mpc.Add(New MyParameter("@GRNNum", GrnNo))
                            mpc.Add(New MyParameter("@GRNDate", Format(GrnDate, "MM/dd/yy")))
                            If regenerateSeq Then
                                mpc.Add(New MyParameter("@nMode", 101))
                            Else
                                mpc.Add(New MyParameter("@nMode", 1))
                            End If
                            mpc.Add(New MyParameter("@InvoiceSeries", InvSeries))
                            Util.GetDataSet4SP("dsp_UpdateAdjAmountforPurRet", mpc, con, tran)
                        End If

                        If Tid = 3 Then
                            ' Finds purchase returns that point at this invoice through
                            ' ReferenceNumber and ReferenceDate, have ProductionCentreCode 100, no
                            ' adjusted amount and StockAdjust 0. Each one is detached: its
                            ' header's ProductionCentreCode is reset to 0, and its lines get
                            ' StockAdjust=1 with the reference cleared, so the return no longer
                            ' hangs on the cancelled invoice.
                            temp = "select PT.Transno, PT.GRNDate, Productioncentrecode from dvw_purchasetrans PT with (nolock) inner join dvw_IndentInformation It with (nolock) on "
                            temp = temp & " PT.Grndate = it.Grndate And PT.TransNo = it.TransNo where pt.ReferenceNumber ='" & EscapeSqlText(refinv) & " ' and pt.referencedate='" & Format(GrnDate, "MM/dd/yy") & "'"
                            temp = temp + " and isnull(it.productioncentrecode,0)=100 and isnull(it.AdjustedAmount,0) =0 and Pt.StockAdjust =0"
                            dsB = Util.GetDataSet4Query(temp, con, tran)
                            If (dsB.Tables.Count > 0) AndAlso (dsB.Tables(0).Rows.Count > 0) Then
                                ' Each return is matched by SeriesTransid 4, its own TransNo and
                                ' its GRN date, and the same filter serves both the header update
                                ' and the line update.
                                For rcctr = 0 To dsB.Tables(0).Rows.Count - 1
                                    udate = "SeriesTransid=4 and Transno='" & dsB.Tables(0).Rows(rcctr).Item("Transno") & "' and GRNDate='" & Format(CDate(dsB.Tables(0).Rows(rcctr).Item("GRNDate")), "MM/dd/yy") & "'"
                                    temp = "StockAdjust=1,ReferenceNumber='', ReferenceDate=''"
                                    Util.Update("Indentinformation", "ProductionCentreCode=0", con, tran, udate, Nothing)
                                    Util.Update("PurchaseTrans", temp, con, tran, udate, Nothing)
                                Next
                            End If
                        End If

                        If Tid = 12 Or Tid = 3 Then
                            dsContinue = New DataSet
                            dsContinue = Util.GetDataSet4Query("Select * from PurchaseModifiedInformation where Grnnumber=" & GrnNo & " and InvoiceSeries='" & EscapeSqlText(InvSeries) & "' and grndate='" & Util.FormatDateParameter(GrnDate) & "'  and SeriesTransId=3", Nothing)
                            ' Transfers-in go straight to line reversal; for invoices the reversal
                            ' runs only when RestorePendingSupplierDc succeeds. When it returns
                            ' False, the lines and header validity are not changed here. The tax
                            ' breakup, credit/debit info, user authentication and header save
                            ' further down still run before the commit.
                            If Tid = 12 OrElse RestorePendingSupplierDc(GrnNo, GrnDate, InvSeries, con, tran, False) Then
                                dsPur = New System.Data.DataSet
                                dtPur = New DataTable
                                ' Loads every line of the document. RestoreNegativeStockAdjustment
                                ' runs once, before the per-line loop, and only when there is at
                                ' least one line.
                                dsPur = Util.GetDataSet4Query("Select * from dvw_PurchaseTrans where " & sSql, Nothing)
                                dtPur = dsPur.Tables(0)
                                If dtPur.Rows.Count > 0 Then
                                    RestoreNegativeStockAdjustment(GrnNo, GrnDate, InvSeries, con, tran, True)
                                    For ctr1 = 0 To dtPur.Rows.Count - 1
                                        nProductCode = CLng(Val(dtPur.Rows(ctr1)("ProductCode")))
                                        BatchCode = CLng(Val(dtPur.Rows(ctr1)("BatchCode")))
                                        ' nAmt is the stock quantity to take back in base units,
                                        ' and pst is the free part alone. When column 4 is filled,
                                        ' nAmt is (StockReceived + FreeQty) × PurchaseUnit: 10
                                        ' received, 2 free and a unit of 6 give nAmt 72 and pst
                                        ' 12. When column 4 is null, only the received part is
                                        ' counted.
                                        If IsDBNull(dtPur.Rows(ctr1)(4)) Then
                                            nAmt = Val(dtPur.Rows(ctr1)("StockReceived")) * Val(dtPur.Rows(ctr1)("PurchaseUnit"))
                                        Else
                                            nAmt = Val(dtPur.Rows(ctr1)("StockReceived")) * Val(dtPur.Rows(ctr1)("PurchaseUnit")) + Val(dtPur.Rows(ctr1)("FreeQty")) * Val(dtPur.Rows(ctr1)("PurchaseUnit"))
                                            pst = Val(dtPur.Rows(ctr1)("FreeQty")) * Val(dtPur.Rows(ctr1)("PurchaseUnit"))
                                        End If
                                        pr = New Fennoren.DShopaid.Data4Sql.Product("ProductCode=" & nProductCode, con, tran, False)
                                        purdt = New Fennoren.DShopaid.Data4Sql.PurchaseTrans("Id=" & Val(dtPur.Rows(ctr1)("ID")), con, tran, False, True)
                                        ' Lines whose ReferenceType is "R" are only marked invalid
                                        ' after this block; every other line has its stock and
                                        ' statistics reversed.
                                        If (IsDBNull(dtPur.Rows(ctr1)("ReferenceType"))) OrElse (dtPur.Rows(ctr1)("ReferenceType") <> "R") Then
                                            mdate1 = indent.Grndate
                                            ' mdate1 is normalised to the first of the GRN month.
                                            ' This first walk runs up to the first of the current
                                            ' month and makes sure each month has a ProductTrans
                                            ' row, and each closed month a MonthEndBatch row. The
                                            ' set-based updates below, which target
                                            ' MonthOfStatistics from the GRN month onward, then
                                            ' have rows to act on. A GRN of 15 March with today in
                                            ' May visits March, April and May.
                                            mdate1 = "01/" & Month(indent.Grndate) & "/" & Year(indent.Grndate)
                                            Do While mdate1 <= Format(Util.GetDate(Nothing, Nothing, ""), "01/MM/yy")
                                                Try
                                                    pt = New Fennoren.DShopaid.Data4Sql.ProductTrans("ProductCode=" & nProductCode & " and MonthOfStatistics='" & Format(mdate1, "MM/01/yy") & "'", con, tran, True)
                                                Catch ex As Fennoren.DShopaid.ProductTransNotFoundException
                                                    Util.CreateProductTrans(mdate1, CInt(nProductCode), con, tran, Nothing, True)
                                                    pt = New Fennoren.DShopaid.Data4Sql.ProductTrans("ProductCode=" & nProductCode & " and MonthOfStatistics='" & Format(mdate1, "MM/01/yy") & "'", con, tran, True)
                                                End Try
                                                ' Only closed months use month-end batches; the
                                                ' current month is covered by the live Batches row
                                                ' instead. Each closed month's batch stock value is
                                                ' recomputed with the ItemCostPercentage option.
                                                If mdate1 < Format(Util.GetDate(Nothing, Nothing, ""), "01/MM/yy") Then
                                                    Try
                                                        mend = New Fennoren.DShopaid.Data4Sql.MonthEndBatch("BatchCode=" & BatchCode & " And MonthOfStatistics='" & Format(mdate1, "MM/01/yy") & "'", con, tran, False)
                                                    Catch ex As Fennoren.DShopaid.MonthEndBatchNotFoundException
                                                        Util.CreateMonthEndBatches(mdate1, CInt(nProductCode), CInt(BatchCode), con, tran, Nothing)
                                                        mend = New Fennoren.DShopaid.Data4Sql.MonthEndBatch("BatchCode=" & BatchCode & " And MonthOfStatistics='" & Format(mdate1, "MM/01/yy") & "'", con, tran, False)
                                                    End Try
                                                    mend.UpdateStockValue(CDbl(Util.GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing)))
                                                    mend.Update()
                                                    If BatchUpdate Then
                                                        UpdateMonthEndBGBatches(Tid, BatchCode, nProductCode, nFree, mdate1, con, tran)
                                                    End If
                                                End If
                                                ' The product's stock value for the visited month is
                                                ' recomputed before moving on.
                                                Fennoren.DShopaid.Data4Sql.ProductTrans.UpdateStockValue(mdate1, nProductCode, con, tran)
                                                ' DateAdd keeps the day of the month, so the result
                                                ' is forced back to the 1st before the next
                                                ' comparison.
                                                mdate1 = DateAdd(DateInterval.Month, 1, mdate1)
                                                mdate1 = "01/" & Month(mdate1) & "/" & Year(mdate1)
                                            Loop
                                            Try
                                                pdc = False
                                                ' Statistics are reversed in the GRN month's
                                                ' ProductTrans row: purchase counters for invoices,
                                                ' transfer-in counters otherwise. If that row is
                                                ' missing, pdc is set. The later pdc checks then
                                                ' skip the writes through pt and the ProductTrans
                                                ' stock updates for this line.
                                                pt = New Fennoren.DShopaid.Data4Sql.ProductTrans("ProductCode=" & Val(dtPur.Rows(ctr1).Item("ProductCode")) & " and MonthOfStatistics='" & Format(indent.Grndate, "MM/01/yy") & "'", con, tran, True)
                                                If Tid = 3 Then
                                                    ' The transaction count is not taken below zero;
                                                    ' quantities and values are subtracted without a
                                                    ' floor.
                                                    If pt.PurchaseTransactionCount > 0 Then pt.PurchaseTransactionCount = pt.PurchaseTransactionCount - 1
                                                    pt.PurchaseQuantity = pt.PurchaseQuantity - nAmt
                                                    pt.PurchaseValue = pt.PurchaseValue - purdt.Totalamount
                                                    pt.PurchaseVAT = pt.PurchaseVAT - purdt.Totaltax
                                                    ' The WithoutReturn totals are reduced only for
                                                    ' positive receipt quantities, so negative lines
                                                    ' leave them unchanged.
                                                    If nAmt > 0 Then
                                                        pt.PurchaseValueWithoutReturn = pt.PurchaseValueWithoutReturn - purdt.Totalamount
                                                        pt.PurchaseVATWithoutReturn = pt.PurchaseVATWithoutReturn - purdt.Totaltax
                                                        pt.PurchaseQuantityWithoutReturn = pt.PurchaseQuantityWithoutReturn - nAmt
                                                    End If
                                                Else
                                                    pt.TransferInQuantity = pt.TransferInQuantity - nAmt
                                                    pt.TransferInVAT = pt.TransferInVAT - purdt.Totaltax
                                                    pt.TransferInValue = pt.TransferInValue - purdt.Totalamount
                                                End If
                                                ' Replacement purchase lines, with status RP, also
                                                ' reduce the replacement quantity, which is floored
                                                ' at 0.
                                                If purdt.Invstatus = "RP" Then
                                                    pt.PurchaseReplacementQty = pt.PurchaseReplacementQty - nAmt
                                                    If pt.PurchaseReplacementQty < 0 Then pt.PurchaseReplacementQty = 0
                                                End If
                                            Catch pte As Fennoren.DShopaid.ProductTransNotFoundException
                                                pdc = True
                                            End Try
                                            If Tid = 3 Then
                                                ' Gift voucher lines are reversed by
                                                ' CancellGiftVoucherBatch instead of the stock path.
                                                ' If a voucher in the range is already billed, or
                                                ' the batch cancel fails, the whole cancellation is
                                                ' rolled back. On success the statistics row is
                                                ' saved, the current month's value recomputed and
                                                ' the line marked invalid. Continue For then skips
                                                ' the stock reversal for this line.
                                                If Not IsDBNull(dtPur.Rows(ctr1)("GiftVoucherRange")) AndAlso Not Trim(CStr(dtPur.Rows(ctr1)("GiftVoucherRange"))) = "" Then
                                                    If Not CheckGiftVoucherBatch(con, tran, dtPur.Rows(ctr1)) Then
                                                        tran.Rollback()
                                                        XtraMessageBox.Show("Gift Voucher Already Billed! Modification Not Allowed!" & Val(dtPur.Rows(ctr1)(0)), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                        GoTo Exit_
                                                    End If
                                                    If CancellGiftVoucherBatch(con, tran, dtPur.Rows(ctr1)) Then
                                                        Try
                                                            pt.Update()
                                                            Fennoren.DShopaid.Data4Sql.ProductTrans.UpdateStockValue(CDate(Format(Util.GetDate(Nothing, Nothing, ""), "01/MM/yy")), nProductCode, con, tran)
                                                            purdt.TransactionValidity = True
                                                            purdt.Update()
                                                            Continue For
                                                        Catch Exp As Exception
                                                            tran.Rollback()
                                                            XtraMessageBox.Show("Gift Voucher Product Deletion Failed!" & Val(dtPur.Rows(ctr1).Item("ProductCode")), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                            GoTo Exit_
                                                        End Try
                                                    Else
                                                        tran.Rollback()
                                                        XtraMessageBox.Show("Gift Voucher Product Deletion Failed!" & Val(dtPur.Rows(ctr1).Item("ProductCode")), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                        GoTo Exit_
                                                    End If
                                                End If
                                                ' Gift card ranges follow the same rule as gift
                                                ' vouchers, using their own check and cancel calls
                                                ' and their own failure messages.
                                                If Not IsDBNull(dtPur.Rows(ctr1)("GiftCardRange")) AndAlso Not Trim(CStr(dtPur.Rows(ctr1)("GiftCardRange"))) = "" Then
                                                    If Not CheckGiftCardBatch(con, tran, dtPur.Rows(ctr1)) Then
                                                        tran.Rollback()
                                                        XtraMessageBox.Show("Gift Card Already Billed! Modification Not Allowed!" & Val(dtPur.Rows(ctr1)(0)), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                        GoTo Exit_
                                                    End If
                                                    If CancellGiftCardBatch(con, tran, dtPur.Rows(ctr1)) Then
                                                        Try
                                                            pt.Update()
                                                            Fennoren.DShopaid.Data4Sql.ProductTrans.UpdateStockValue(CDate(Format(Util.GetDate(Nothing, Nothing, ""), "01/MM/yy")), nProductCode, con, tran)
                                                            purdt.TransactionValidity = True
                                                            purdt.Update()
                                                            Continue For
                                                        Catch Exp As Exception
                                                            tran.Rollback()
                                                            XtraMessageBox.Show("Gift Card Product Cancellation Failed!" & Val(dtPur.Rows(ctr1).Item("ProductCode")), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                            GoTo Exit_
                                                        End Try
                                                    Else
                                                        tran.Rollback()
                                                        XtraMessageBox.Show("Gift Card Product Cancellation Failed!" & Val(dtPur.Rows(ctr1).Item("ProductCode")), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                        GoTo Exit_
                                                    End If
                                                End If
                                            End If
                                            ' ttax holds a quantity here, not tax: the received
                                            ' units, without free goods, of a line with a product
                                            ' discount. It is later subtracted from DiscountStock,
                                            ' DiscountStockPurchase and DisStock.
                                            If purdt.ProductDiscPercent <> 0 Then
                                                ttax = Val(dtPur.Rows(ctr1)("StockReceived")) * Val(dtPur.Rows(ctr1)("PurchaseUnit"))
                                            End If
                                            IsInvoiceValue = False
                                            ' Lines received against a delivery challan, with
                                            ' ReferenceType "DC", take the temporary-stock path in
                                            ' the Else branch instead of reducing live stock.
                                            If Not IsDBNull(dtPur.Rows(ctr1)("ReferenceType")) Then
                                                If dtPur.Rows(ctr1)("ReferenceType") = "DC" Then
                                                    IsInvoiceValue = True
                                                Else
                                                    IsInvoiceValue = False
                                                End If
                                            End If
                                            ' curBatch is loaded here and reloaded after the stock
                                            ' updates, because those updates are done by SQL
                                            ' rather than through this object.
                                            curBatch = New Fennoren.DShopaid.Data4Sql.Batch("BatchCode=" & Val(dtPur.Rows(ctr1)("BatchCode")), con, tran, True, True)
                                            If Not IsInvoiceValue Then
                                                If Tid = 3 Then
                                                    ' For invoices, a negative line with no
                                                    ' ReferenceNumber was booked as a return, so its
                                                    ' signed quantity and amounts are added back to the
                                                    ' return totals. Other lines that carry a
                                                    ' DivisionCode have the division purchase totals
                                                    ' reduced instead.
                                                    If nAmt < 0 And IsDBNull(dtPur.Rows(ctr1)("ReferenceNumber")) Then
                                                        If Not pdc Then
                                                            pt.PurchaseReturnQuantity = pt.PurchaseReturnQuantity + nAmt
                                                            pt.PurchaseReturnValue += dtPur.Rows(ctr1)("TotalAmount")
                                                            pt.PurchaseReturnVAT += dtPur.Rows(ctr1)("TotalTax")
                                                        End If
                                                    Else
                                                        If ((Not IsDBNull(dtPur.Rows(ctr1)("DivisionCode"))) AndAlso dtPur.Rows(ctr1)("DivisionCode") <> "") Then
                                                            ' Division totals are kept in buckets relative to
                                                            ' today, and each bucket that applies is reduced.
                                                            ' For a GRN of 20 April with today 5 May, the
                                                            ' previous-day bucket of April and the
                                                            ' previous-month bucket of the months after April
                                                            ' are reduced. The today bucket is left alone.
                                                            If GrnDate < Util.GetDate(Nothing, Nothing, "") Then
                                                                sWhere = "DivisionCode='" & dtPur.Rows(ctr1)("DivisionCode") & "'"
                                                                sWhere = sWhere & " And MonthOfStatistics='" & Format(indent.Grndate, "MM/01/yy") & "'"
                                                                sFields = "PurchaseTaxcollecteduptopreviousday=PurchaseTaxcollecteduptopreviousday-" & dtPur.Rows(ctr1)("TotalTax")
                                                                sFields &= ", Purchasevaluepreviousday=Purchasevaluepreviousday-" & dtPur.Rows(ctr1)("TotalAmount")
                                                                Util.Update("DivisionTrans", sFields, con, tran, sWhere, Nothing)
                                                            End If
                                                            If GrnDate = Util.GetDate(Nothing, Nothing, "") Then
                                                                sWhere = "DivisionCode='" & dtPur.Rows(ctr1)("DivisionCode") & "'"
                                                                sWhere = sWhere & " And MonthOfStatistics='" & Format(indent.Grndate, "MM/01/yy") & "'"
                                                                sFields = "PurchaseTaxCollectedToday=PurchaseTaxCollectedToday-" & dtPur.Rows(ctr1)("TotalTax")
                                                                sFields &= ", PurchaseValueToday=PurchaseValueToday-" & dtPur.Rows(ctr1)("TotalAmount")
                                                                Util.Update("DivisionTrans", sFields, con, tran, sWhere, Nothing)
                                                            End If
                                                            ' Only GRNs dated before the current month's first
                                                            ' day touch the previous-month totals, and those are
                                                            ' reduced in every month after the GRN month.
                                                            If GrnDate < CDate(Format(Util.GetDate(Nothing, Nothing, ""), "MM/01/yy")) Then
                                                                sWhere = "DivisionCode='" & dtPur.Rows(ctr1)("DivisionCode") & "'"
                                                                sWhere = sWhere & " And MonthOfStatistics>'" & Format(indent.Grndate, "MM/01/yy") & "'"
                                                                sFields = "PurchaseTaxCollectedUptoPreviousMonth=PurchaseTaxCollectedUptoPreviousMonth-" & dtPur.Rows(ctr1)("TotalTax")
                                                                sFields &= ", PurchaseValuePreviousMonth=PurchaseValuePreviousMonth-" & dtPur.Rows(ctr1)("TotalAmount")
                                                                Util.Update("DivisionTrans", sFields, con, tran, sWhere, Nothing)
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                                ' nFree and LastPIStk keep the full quantity before
                                                ' nAmt may be capped below. LastPIStk is what the
                                                ' later month-end walk takes off each closed month,
                                                ' and nFree is passed to the bulk godown updates.
                                                nFree = nAmt : LastPIStk = nAmt
                                                ' Stock is reversed for receipt lines and for
                                                ' unreferenced negative lines; a negative line with
                                                ' a ReferenceNumber leaves stock as it is.
                                                If (nAmt > 0) Or (nAmt < 0 And IsDBNull(dtPur.Rows(ctr1)("ReferenceNumber"))) Then
                                                    mpcStock = New MyParameterCollection
                                                    mpcStock.Add(New MyParameter("@BatchCode", dtPur.Rows(ctr1)("BatchCode")))
                                                    mpcStock.Add(New MyParameter("@MonthOfStatistics", Util.FormatDateParameter(indent.Grndate)))
                                                    ' dsp_GetMinStock returns values in columns 0 and 1
                                                    ' for the batch, from the GRN month on, that cap how
                                                    ' much stock and free stock can be removed. Negative
                                                    ' stock is allowed only when the global option is 1
                                                    ' and the product permits it. In that case LastFree
                                                    ' is 1 and neither cap applies.
                                                    dsfa = Util.GetDataSet4SP("dsp_GetMinStock", mpcStock, con, tran)
                                                    dtc = dsfa.Tables(0)
                                                    FreeStock_ = 0
                                                    If Val(Util.GetOptionParameter(1, "Allow Negative Stock", False, False, Nothing, Nothing, Nothing)) = 1 And pr.AllowNegativeStock Then
                                                        LastFree = 1
                                                    Else
                                                        LastFree = 0
                                                    End If
                                                    ' Quantity beyond the cap is moved to temporary
                                                    ' stock instead of driving stock negative: nAmt 72
                                                    ' with a cap of 50 gives FreeStock_ 22 and nAmt 50.
                                                    If nAmt > dsfa.Tables(0).Rows(0).Item(0) And LastFree = 0 Then
                                                        notmon = True
                                                        FreeStock_ = nAmt - dsfa.Tables(0).Rows(0).Item(0)
                                                        nAmt = dsfa.Tables(0).Rows(0).Item(0)
                                                    Else
                                                        notmon = False
                                                    End If
                                                    lastclbal = 0
                                                    ' The free part is capped the same way, and the
                                                    ' excess goes to TempFreeStock: pst 12 with a cap of
                                                    ' 8 leaves pst 8 and lastclbal 4.
                                                    If pst > dsfa.Tables(0).Rows(0).Item(1) And LastFree = 0 Then
                                                        lastclbal = pst - dsfa.Tables(0).Rows(0).Item(1)
                                                        pst = dsfa.Tables(0).Rows(0).Item(1)
                                                    End If
                                                    If Not pdc Then
                                                        pt.DiscountStock = pt.DiscountStock - ttax
                                                        pt.DiscountStockPurchase = pt.DiscountStockPurchase - ttax
                                                    End If
                                                    ' DistributedFreeQty, when positive, replaces pst as
                                                    ' the amount taken from batch FreeStock. A failed
                                                    ' lookup is ignored and leaves it at 0.
                                                    Try
                                                        DistFreeQty = 0
                                                        sQry = "Select isnull(DistributedFreeQty,0) DistributedFreeQty from dvw_purchaseTrans Where "
                                                        sQry = sQry & "ProductCode=" & purdt.Productcode & " And BatchCode=" & purdt.Batchcode & " And id=" & purdt.ID
                                                        dsDist = Util.GetDataSet4Query(sQry, con, tran)
                                                        If dsDist.Tables.Count > 0 Then
                                                            If dsDist.Tables(0).Rows.Count > 0 Then
                                                                DistFreeQty = dsDist.Tables(0).Rows(0).Item("DistributedFreeQty")
                                                            End If
                                                        End If
                                                    Catch ex As Exception
                                                    End Try
                                                    ' Batch stock is reduced in SQL relative to the
                                                    ' stored values. FreeStock and DisStock are clamped
                                                    ' to 0 unless negative stock is allowed: FreeStock 5
                                                    ' minus pst 8 becomes 0 with LastFree 0, and -3 with
                                                    ' LastFree 1. The same field list is applied to both
                                                    ' Batches and H_Batches.
                                                    sFields = "Stock=IsNull(Stock,0) - " & nAmt
                                                    If DistFreeQty > 0 Then
                                                        sFields = sFields + ", FreeStock=(Case When IsNull(FreeStock,0)- " & DistFreeQty & ">0 Or " & LastFree & "=1 Then IsNull(FreeStock,0)- " & DistFreeQty & " Else 0 End)"
                                                    Else
                                                        sFields = sFields + ", FreeStock=(Case When IsNull(FreeStock,0)- " & pst & ">0 Or " & LastFree & "=1 Then IsNull(FreeStock,0)- " & pst & " Else 0 End)"
                                                    End If
                                                    sFields = sFields + ", DisStock=(Case When IsNull(DisStock,0)- " & ttax & ">0 Or " & LastFree & "=1 Then IsNull(DisStock,0)- " & ttax & " Else 0 End)"
                                                    sWhere = "BatchCode=" & dtPur.Rows(ctr1)("BatchCode")
                                                    sWhere = sWhere & " And MonthOfStatistics>='" & Format(indent.Grndate, "MM/01/yy") & "'"
                                                    Util.Update("Batches", sFields, con, tran, "BatchCode=" & dtPur.Rows(ctr1)("BatchCode"), Nothing)
                                                    Util.Update("H_Batches", sFields, con, tran, "BatchCode=" & dtPur.Rows(ctr1)("BatchCode"), Nothing)
                                                    ' ProductTrans rows from the GRN month onward lose
                                                    ' stock in hand, free stock in hand, discount stock
                                                    ' and free stock received on purchase, with the same
                                                    ' clamp rule.
                                                    sFields = "StockInHand=IsNull(StockInHand,0) - " & nAmt
                                                    sFields = sFields + ", FreeStockInHand=(Case When IsNull(FreeStockInHand,0)- " & pst & ">0 Or " & LastFree & "=1 Then IsNull(FreeStockInHand,0)- " & pst & " Else 0 End)"
                                                    sFields = sFields + ", DiscountStock=(Case When IsNull(DiscountStock,0)- " & ttax & ">0 Or " & LastFree & "=1 Then IsNull(DiscountStock,0)- " & ttax & " Else 0 End)"
                                                    sFields = sFields + ", FreeStockReceivedOnPurchase=(Case When IsNull(FreeStockReceivedOnPurchase,0)- " & pst & ">0 Or " & LastFree & "=1 Then ISNull(FreeStockReceivedOnPurchase,0)- " & pst & " Else 0 End)"
                                                    sWhere = "ProductCode=" & dtPur.Rows(ctr1)("ProductCode")
                                                    sWhere = sWhere & " And MonthOfStatistics>='" & Format(indent.Grndate, "MM/01/yy") & "'"
                                                    If Not pdc Then Util.Update("ProductTrans", sFields, con, tran, sWhere, Nothing)
                                                    ' OpeningStock changes only for months after the GRN
                                                    ' month, because the GRN month's opening balance was
                                                    ' set before the purchase was received.
                                                    sFields = "OpeningStock=IsNull(OpeningStock,0) - " & nAmt
                                                    sWhere = "ProductCode=" & dtPur.Rows(ctr1)("ProductCode")
                                                    sWhere = sWhere & " And MonthOfStatistics>'" & Format(indent.Grndate, "MM/01/yy") & "'"
                                                    If Not pdc Then Util.Update("ProductTrans", sFields, con, tran, sWhere, Nothing)
                                                    ' The capped excess is logged through
                                                    ' UpdateTempStock against the line's TransNo. It is
                                                    ' also added to TemporaryStock in the product's
                                                    ' months from the GRN month on and in both batch
                                                    ' tables.
                                                    If FreeStock_ > 0 Then
                                                        Util.UpdateTempStock(CLng(Val(dtPur.Rows(ctr1)("BatchCode"))), FreeStock_, CStr(dtPur.Rows(ctr1)("TransNo")), CDate(Format(GrnDate, "dd/MM/yy")), "P", con, tran, 0, 0, 0, 0, 2, "", CDate(Format(GrnDate, "dd/MM/yy")), 0)
                                                        sFields = "TemporaryStock=IsNull(TemporaryStock,0)+" & FreeStock_
                                                        sWhere = "ProductCode=" & dtPur.Rows(ctr1)("ProductCode")
                                                        sWhere = sWhere & " And MonthOfStatistics>='" & Format(indent.Grndate, "MM/01/yy") & "'"
                                                        Util.Update("ProductTrans", sFields, con, tran, sWhere, Nothing)
                                                        sFields = "TemporaryStock=IsNull(TemporaryStock,0)+" & FreeStock_
                                                        sWhere = "BatchCode=" & dtPur.Rows(ctr1)("BatchCode")
                                                        Util.Update("Batches", sFields, con, tran, sWhere, Nothing)
                                                        Util.Update("H_Batches", sFields, con, tran, sWhere, Nothing)
                                                        sWhere = sWhere & " And MonthOfStatistics>='" & Format(indent.Grndate, "MM/01/yy") & "'"
                                                    End If
                                                    ' Excess free quantity is parked in TempFreeStock of
                                                    ' the product's months from the GRN month on.
                                                    If lastclbal > 0 Then
                                                        sFields = "TempFreeStock=IsNull(TempFreeStock,0)+" & lastclbal
                                                        sWhere = "ProductCode=" & dtPur.Rows(ctr1)("ProductCode")
                                                        sWhere = sWhere & " And MonthOfStatistics>='" & Format(indent.Grndate, "MM/01/yy") & "'"
                                                        Util.Update("ProductTrans", sFields, con, tran, sWhere, Nothing)
                                                    End If
                                                End If
                                            Else
                                                ' A challan line linked to a sale bill, with
                                                ' UniqueRefNumber neither empty nor "0", marks that
                                                ' still-valid sale record and its history copy as
                                                ' cancelled. Otherwise the quantity is logged
                                                ' through UpdateTempStock under the invoice
                                                ' reference.
                                                If Not IsDBNull(dtPur.Rows(ctr1)("UniqueRefNumber")) AndAlso dtPur.Rows(ctr1)("UniqueRefNumber") <> "" AndAlso dtPur.Rows(ctr1)("UniqueRefNumber") <> "0" Then
                                                    dsfa = Util.GetDataSet4Query("Select * From dvw_ProductSaleInformation Where BNumber='" & dtPur.Rows(ctr1)("UniqueRefNumber") & "' And TransactionDate='" & Format(dtPur.Rows(ctr1)("UniqueRefDate"), "MM/dd/yy") & "' And TransactionValidity=0", con, tran)
                                                    If dsfa.Tables.Count > 0 Then
                                                        If dsfa.Tables(0).Rows.Count > 0 Then
                                                            Util.Update("ProductSaleInformation", "TransactionValidity=1", con, tran, "BNumber='" & dtPur.Rows(ctr1)("UniqueRefNumber") & "' And TransactionDate='" & Format(dtPur.Rows(ctr1)("UniqueRefDate"), "MM/dd/yy") & "'", Nothing)
                                                            Util.Update("H_ProductSaleInformation", "TransactionValidity=1", con, tran, "BNumber='" & dtPur.Rows(ctr1)("UniqueRefNumber") & "' And TransactionDate='" & Format(dtPur.Rows(ctr1)("UniqueRefDate"), "MM/dd/yy") & "'", Nothing)
                                                            existingmemo = True
                                                        End If
                                                    End If
                                                End If
                                                If Not existingmemo Then
                                                    Util.UpdateTempStock(CLng(dtPur.Rows(ctr1)("BatchCode")), nAmt, refinv, GrnDate, "P", con, tran, 0, 0, 0, 0, 0, "", GrnDate, 0)
                                                End If
                                                ' Challan quantity is added to DCTemporaryStock and
                                                ' TemporaryStock in the month-end batches from the
                                                ' GRN month on. The same goes for the live and
                                                ' history batch rows and for the product statistics
                                                ' from the GRN month on.
                                                sFields = "DCTemporaryStock=IsNull(DCTemporaryStock,0)+" & nAmt
                                                sFields &= ", TemporaryStock=IsNull(TemporaryStock,0)+" & nAmt
                                                sWhere = "BatchCode=" & dtPur.Rows(ctr1)("BatchCode")
                                                sWhere = sWhere & " And MonthOfStatistics>='" & Format(indent.Grndate, "MM/01/yy") & "'"
                                                Util.Update("MonthEndBatches", sFields, con, tran, sWhere, Nothing)
                                                Util.Update("Batches", sFields, con, tran, "BatchCode=" & dtPur.Rows(ctr1)("BatchCode"), Nothing)
                                                Util.Update("H_Batches", sFields, con, tran, "BatchCode=" & dtPur.Rows(ctr1)("BatchCode"), Nothing)
                                                sFields = "DCTemporaryStock=ISNull(DCTemporaryStock,0)+" & nAmt
                                                sFields &= ", TemporaryStock=IsNull(TemporaryStock,0)+" & nAmt
                                                sWhere = "ProductCode=" & dtPur.Rows(ctr1)("ProductCode")
                                                sWhere = sWhere & " And MonthOfStatistics>='" & Format(indent.Grndate, "MM/01/yy") & "'"
                                                Util.Update("ProductTrans", sFields, con, tran, sWhere, Nothing)
                                            End If
                                            ' The in-memory statistics changes made to pt earlier
                                            ' are saved only when the GRN month row existed.
                                            If Not pdc Then pt.Update()
                                            mdate1 = indent.Grndate
                                            mdate1 = "01/" & Month(indent.Grndate) & "/" & Year(indent.Grndate)
                                            ' Second walk over the same months. Each closed
                                            ' month's batch loses LastPIStk, and any part the
                                            ' month cannot cover moves to TemporaryStock: Stock 30
                                            ' and LastPIStk 72 give TemporaryStock 42 and Stock 0.
                                            ' Every month, the current one included, then gets its
                                            ' stock value and its opening stock value recomputed.
                                            Do While mdate1 <= Format(Util.GetDate(Nothing, Nothing, ""), "01/MM/yy")
                                                If mdate1 < Format(Util.GetDate(Nothing, Nothing, ""), "01/MM/yy") Then
                                                    Try
                                                        mend = New Fennoren.DShopaid.Data4Sql.MonthEndBatch("BatchCode=" & BatchCode & " And MonthOfStatistics='" & Format(mdate1, "MM/01/yy") & "'", con, tran, False)
                                                    Catch ex As Fennoren.DShopaid.MonthEndBatchNotFoundException
                                                        Util.CreateMonthEndBatches(mdate1, CInt(nProductCode), CInt(BatchCode), con, tran, Nothing)
                                                        mend = New Fennoren.DShopaid.Data4Sql.MonthEndBatch("BatchCode=" & BatchCode & " And MonthOfStatistics='" & Format(mdate1, "MM/01/yy") & "'", con, tran, False)
                                                    End Try
                                                    If mend.Stock >= LastPIStk Then
                                                        mend.Stock = mend.Stock - LastPIStk
                                                    Else
                                                        mend.TemporaryStock = LastPIStk - mend.Stock
                                                        mend.Stock = 0
                                                    End If
                                                    mend.UpdateStockValue(CDbl(Util.GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing)))
                                                    mend.Update()
                                                    If BatchUpdate Then
                                                        UpdateMonthEndBGBatches(Tid, BatchCode, nProductCode, nFree, mdate1, con, tran)
                                                    End If
                                                End If
                                                Fennoren.DShopaid.Data4Sql.ProductTrans.UpdateStockValue(mdate1, nProductCode, con, tran)
                                                mpc = New MyParameterCollection
                                                mpc.Add(New MyParameter("@Pcode", nProductCode))
                                                mpc.Add(New MyParameter("@Monthofstatistics", Util.FormatDateParameter(mdate1)))
                                                mpc.Add(New MyParameter("@OpStk", 1))
                                                Util.GetDataSet4SP("dsp_UpdateOPeningStkvalue", mpc, con, tran)
                                                mdate1 = DateAdd(DateInterval.Month, 1, mdate1)
                                                mdate1 = "01/" & Month(mdate1) & "/" & Year(mdate1)
                                            Loop
                                            Try
                                                ' A product left with no stock in hand in the
                                                ' current month has its stored stock values and
                                                ' stock VAT reset to 0; failures here are ignored.
                                                sFields = "StockValueAtCostPrice=0,StockValueAtPurchasePrice=0,StockValueAtSalePrice=0,StockVATAtCostPrice=0,StockVATAtPurchasePrice=0,StockVATAtSalePrice=0"
                                                sWhere = "StockInHand=0 And ProductCode=" & nProductCode & " and MonthOfStatistics='" & Format(Util.GetDate(Nothing, Nothing, ""), "MM/01/yy") & "'"
                                                Util.Update("ProductTrans", sFields, con, tran, sWhere, Nothing)
                                            Catch ex As Exception
                                            End Try
                                            ' If the live batch row is gone,
                                            ' UpdateCurMonthBatchFromHistory rebuilds it from
                                            ' history before the reload and the stock value
                                            ' recalculation.
                                            Try
                                                curBatch = New Fennoren.DShopaid.Data4Sql.Batch("BatchCode=" & BatchCode, con, tran, True, False)
                                            Catch ex As Fennoren.DShopaid.BatchNotFoundException
                                                UpdateCurMonthBatchFromHistory(curBatch, BatchCode, con, tran)
                                            End Try
                                            curBatch = New Fennoren.DShopaid.Data4Sql.Batch("BatchCode=" & BatchCode, con, tran, True, False)
                                            Fennoren.DShopaid.Data4Sql.Batch.UpdateStockValue(BatchCode, CDbl(Util.GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing)), con, tran)
                                            curBatch.BatchCode = curBatch.BatchCode
                                            curBatch.Update()
                                            ' The GRN month's product stock value is recomputed
                                            ' once all the month updates for the line are done.
                                            st7 = indent.Grndate
                                            st7 = "01/" & Month(indent.Grndate) & "/" & Year(indent.Grndate)
                                            Fennoren.DShopaid.Data4Sql.ProductTrans.UpdateStockValue(st7, nProductCode, con, tran)
                                        End If
                                        ' Every line of the document is marked invalid, "R" lines
                                        ' included, and bulk godown batches are synced when
                                        ' enabled.
                                        purdt.TransactionValidity = True
                                        purdt.Update()
                                        If BatchUpdate Then UpdateBGBatches(Tid, BatchCode, nProductCode, nFree, con, tran)
                                    Next
                                    ' Cancellation stamp on the header; it is persisted by
                                    ' indent.Update near the end, not here.
                                    indent.TransactionValidity = True
                                    indent.Cancelleddate = Util.GetDate(Nothing, Nothing, "")
                                    indent.Cancelledtime = Util.GetDateTime(Nothing, Nothing)
                                    indent.Usercancelled = Util.LoginName
                                    If Tid = 3 Then
                                        SupplierCode = indent.Suppliercode
                                        ' pendcheq is only set when exactly one pending-payment
                                        ' row was found during the checks. Only then are the
                                        ' payment records deleted, together with the history row
                                        ' for the same supplier and document.
                                        If payamt Then
                                            If Not pendcheq Is Nothing Then
                                                pendcheq.Delete()
                                                cheq.Delete()
                                                Util.Delete("H_spendingpayments", con, tran, "SupplierCode='" & SupplierCode & "' And TransactionNumber=" & GrnNo & " and SeriesTransId=" & Tid & " and SeriesName='" & EscapeSqlText(InvSeries) & "'  and TransactionDate='" & Format(GrnDate, "MM/dd/yy") & "'")
                                            End If
                                        End If
                                        ' Supplier counters for the current month change only when
                                        ' the GRN falls in it. The purchase count drops with a
                                        ' floor of 0, and today's value and tax drop only for a
                                        ' GRN dated today.
                                        If Month(GrnDate) = Month(Util.GetDate(Nothing, Nothing, "")) And Year(GrnDate) = Year(Util.GetDate(Nothing, Nothing, "")) Then
                                            sFields = "PurchaseCount = (Case When PurchaseCount>0 Then PurchaseCount-1 Else 0 End)"
                                            If GrnDate = Util.GetDate(Nothing, Nothing, "") Then
                                                sFields = sFields & ", Purchasevaluetoday = Purchasevaluetoday - " & indent.Grossamount
                                                sFields = sFields & ", Taxpaidtoday = Taxpaidtoday - " & indent.Nettax
                                            End If
                                            Util.Update("SupplierTrans", sFields, con, tran, "SupplierCode='" & SupplierCode & "' and MonthOfStatistics='" & _
                                                   Format(GrnDate, "MM/01/yy") & "'", Nothing)
                                        End If
                                        ' For a credit series or a credit-mode invoice, the
                                        ' invoice amount comes off the closing balance, and the
                                        ' pending-invoice count drops by 1, from the GRN month on.
                                        ' The amount also comes off the opening balance of later
                                        ' months.
                                        If ss.isCreditAllowed Or indent.PaymentMode Then
                                            sFields = "Closingbalance = Closingbalance - " & indent.Invoiceamount
                                            sFields &= ", NoOfPendingInvoices = NoOfPendingInvoices - 1"
                                            Util.Update("SupplierTrans", sFields, con, tran, "SupplierCode='" & SupplierCode & "' and MonthOfStatistics>='" & _
                                                   Format(GrnDate, "MM/01/yy") & "'", Nothing)

                                            sFields = "OpeningBalance = OpeningBalance - " & indent.Invoiceamount
                                            Util.Update("SupplierTrans", sFields, con, tran, "SupplierCode='" & SupplierCode & "' and MonthOfStatistics>'" & _
                                                   Format(GrnDate, "MM/01/yy") & "'", Nothing)
                                        End If
                                    End If
                                    PurchaseInvoiceRef = String.Concat(InvSeries, "01", Format(GrnNo, "000000"))
                                    crDbNote = New DataSet
                                    ' Credit/debit notes of series types 26 and 27 that were
                                    ' linked to this invoice are released. For Type 2 notes, the
                                    ' pending count rises by 1 and the pending value by the
                                    ' absolute Amount, negated for series 27, in each month from
                                    ' the GRN month to the current one. An Amount of 150 on a
                                    ' series-27 note adds -150.
                                    crDbNote = Util.GetDataSet4Query("Select Transno,TransactionDate,Type, Amount, SeriesTransId from ScreditDebitNote where SeriesTransId in (26,27) and  ReferenceInvoice='" & EscapeSqlText(refinv) & "' and ReferenceDate='" & Format(Globe.GrnDate, "MM/dd/yy") & "' ", Nothing)
                                    If (crDbNote.Tables.Count > 0) AndAlso (crDbNote.Tables(0).Rows.Count > 0) Then
                                        For y = 0 To crDbNote.Tables(0).Rows.Count - 1
                                            If crDbNote.Tables(0).Rows(y)("Type") = 2 Then
                                                sFields = "NoOfPendingCreditDebitNote=NoOfPendingCreditDebitNote + 1 , PendingCreditDebitNoteValue=PendingCreditDebitNoteValue + " &
                                                Math.Abs(crDbNote.Tables(0).Rows(y)("Amount")) * IIf(crDbNote.Tables(0).Rows(y)("SeriesTransId") = 27, -1, 1)
                                                Util.Update("SupplierTrans", sFields, con, tran, "SupplierCode='" & SupplierCode &
                                                       "' and MonthOfStatistics between '" & Format(GrnDate, "MM/01/yy") & "' And '" & Format(Util.GetDate(Nothing, Nothing, ""), "MM/01/yy") & "'", Nothing)
                                            End If
                                        Next
                                    End If
                                    ' The notes are then unlinked from the invoice and set back to
                                    ' status 0, and the unadjusted returns for the reference and
                                    ' the supplier are updated.
                                    Util.Update("SCreditDebitNote", "Status=0,ReferenceDate=Null,ReferenceInvoice=''", con, tran, "ReferenceDate = '" & Format(GrnDate, "MM/dd/yy") & "' and ReferenceInvoice = '" & EscapeSqlText(PurchaseInvoiceRef) & "'", Nothing)
                                    Util.CancelUnAdjustedRetrun(PurchaseInvoiceRef, con, tran)
                                    Util.UpdateUnAdjustedRetrun(SupplierCode, con, tran)
                                End If
                            End If
                        ElseIf Tid = 12 Then
                            dsPur = New System.Data.DataSet
                            dtPur = New DataTable
                            ' Columns are read by position in this block: 0 ProductCode, 1
                            ' BatchCode, 2 StockReceived, 3 PurchaseUnit, 4 FreeQty, 5 id, 6
                            ' TransNo.
                            dsPur = Util.GetDataSet4Query("Select ProductCode,BatchCode,StockReceived,PurchaseUnit,FreeQty,id,TransNo from dvw_PurchaseTrans where " & sSql, Nothing)
                            dtPur = dsPur.Tables(0)
                            If dtPur.Rows.Count > 0 Then
                                For ctr1 = 0 To dtPur.Rows.Count - 1
                                    nProductCode = CLng(Val(dtPur.Rows(ctr1)(0)))
                                    BatchCode = CLng(Val(dtPur.Rows(ctr1)(1)))
                                    pr = New Fennoren.DShopaid.Data4Sql.Product("ProductCode=" & nProductCode, con, tran, False)
                                    purdt = New Fennoren.DShopaid.Data4Sql.PurchaseTrans("Id=" & Val(dtPur.Rows(ctr1)(5)), con, tran, False, True)
                                    purdt.TransactionValidity = True
                                    If IsDBNull(dtPur.Rows(ctr1)(4)) Then
                                        nAmt = Val(dtPur.Rows(ctr1)(2)) * Val(dtPur.Rows(ctr1)(3))
                                    Else
                                        nAmt = Val(dtPur.Rows(ctr1)(2)) * Val(dtPur.Rows(ctr1)(3)) + Val(dtPur.Rows(ctr1)(4)) * Val(dtPur.Rows(ctr1)(3))
                                        DivAmt = nAmt
                                        pst = Val(dtPur.Rows(ctr1)(4)) * Val(dtPur.Rows(ctr1)(3))
                                    End If
                                    curBatch = New Fennoren.DShopaid.Data4Sql.Batch("BatchCode=" & Val(dtPur.Rows(ctr1)(1)), con, tran, True, False)
                                    ' With Live Statistics Update on, batch and product statistics
                                    ' move together. Positive lines are taken from stock as far as
                                    ' the batch covers them, and a shortfall sets SaleCanBeStopped
                                    ' so the shortfall is logged as temporary stock.
                                    If Val(Util.GetOptionParameter(1, "Live Statistics Update", False, False, Nothing, Nothing, Nothing)) = 1 Then
                                        Try
                                            pt = New Fennoren.DShopaid.Data4Sql.ProductTrans("ProductCode=" & Val(dtPur.Rows(ctr1)(0)) & " and MonthOfStatistics='" & Format(indent.Grndate, "MM/01/yy") & "'", con, tran, True)
                                            If nAmt < 0 Then
                                                If IsDBNull(dtPur.Rows(ctr1)("ReferenceNumber")) Then
                                                    curBatch.Stock = curBatch.Stock + nAmt * -1
                                                    pt.StockInHand = pt.StockInHand + nAmt * -1
                                                Else
                                                    curBatch.Stock = curBatch.Stock
                                                End If
                                            Else
                                                If Val(Util.GetOptionParameter(1, "Allow Negative Stock", False, False, Nothing, Nothing, Nothing)) = 1 And pr.AllowNegativeStock Then
                                                    curBatch.Stock = curBatch.Stock - nAmt
                                                    pt.StockInHand = pt.StockInHand - nAmt
                                                    pt.FreeStockInHand = pt.FreeStockInHand - pst
                                                    SaleCanBeStopped = 0
                                                Else
                                                    If curBatch.Stock >= nAmt Then
                                                        curBatch.Stock = curBatch.Stock - nAmt
                                                        If pt.StockInHand > 0 Then pt.StockInHand = pt.StockInHand - nAmt
                                                        SaleCanBeStopped = 0
                                                        If Not IsDBNull(dtPur.Rows(ctr1)("FreeQty")) Then
                                                            curBatch.FreeStock = curBatch.FreeStock - Val(dtPur.Rows(ctr1)("FreeQty"))
                                                            pt.FreeStockInHand = pt.FreeStockInHand - Val(dtPur.Rows(ctr1)("FreeQty"))
                                                        End If
                                                    ElseIf curBatch.Stock < nAmt And curBatch.Stock > 0 Then
                                                        If pt.StockInHand > 0 Then
                                                            If pt.StockInHand > nAmt Then
                                                                pt.StockInHand = pt.StockInHand - nAmt
                                                            Else
                                                                pt.StockInHand = pt.StockInHand - curBatch.Stock
                                                            End If
                                                        End If
                                                        nAmt = nAmt - curBatch.Stock
                                                        SaleCanBeStopped = 1
                                                        curBatch.Stock = 0
                                                        If InwardToStock = 0 Then
                                                            curBatch.TemporaryStock = curBatch.TemporaryStock + nAmt
                                                            curBatch.TempFreeStock = Val(dtPur.Rows(ctr1)("FreeQty")) - curBatch.FreeStock
                                                        End If
                                                        pt.TemporaryStock = pt.TemporaryStock + nAmt
                                                        pt.TempFreeStock = pt.TempFreeStock + (Val(dtPur.Rows(ctr1)("FreeQty")) - curBatch.FreeStock)
                                                        If Not IsDBNull(dtPur.Rows(ctr1)("FreeQty")) Then
                                                            curBatch.FreeStock = 0
                                                            If pt.FreeStockInHand > pst Then
                                                                pt.FreeStockInHand = pt.FreeStockInHand - pst
                                                            Else
                                                                pt.FreeStockInHand = 0
                                                            End If
                                                        End If
                                                    ElseIf curBatch.Stock = 0 Then
                                                        curBatch.Stock = 0
                                                        If pt.StockInHand > 0 Then
                                                            If pt.StockInHand > nAmt Then
                                                                pt.StockInHand = pt.StockInHand - nAmt
                                                            Else
                                                                pt.StockInHand = pt.StockInHand - curBatch.Stock
                                                            End If
                                                        End If
                                                        SaleCanBeStopped = 1
                                                        If InwardToStock = 0 Then
                                                            curBatch.TemporaryStock = curBatch.TemporaryStock + nAmt
                                                            curBatch.TempFreeStock = Val(dtPur.Rows(ctr1)("FreeQty")) - curBatch.FreeStock
                                                        End If
                                                        pt.TemporaryStock = pt.TemporaryStock + nAmt
                                                        pt.TempFreeStock = pt.TempFreeStock + (Val(dtPur.Rows(ctr1)("FreeQty")) - curBatch.FreeStock)
                                                        If Not IsDBNull(dtPur.Rows(ctr1)("FreeQty")) Then
                                                            curBatch.FreeStock = 0
                                                            If pt.FreeStockInHand > pst Then
                                                                pt.FreeStockInHand = pt.FreeStockInHand - pst
                                                            Else
                                                                pt.FreeStockInHand = 0
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                                If Val(purdt.FreeQty) > 0 Then
                                                    pt.FreeStockReceivedOnPurchase = pt.FreeStockReceivedOnPurchase - pst
                                                End If
                                                If Val(purdt.DiscountAmount) > 0 Then
                                                    pt.DiscountStock = pt.DiscountStock - DivAmt
                                                    pt.DiscountStockPurchase = pt.DiscountStockPurchase - DivAmt
                                                End If
                                                pt.TransferInQuantity = pt.TransferInQuantity - DivAmt
                                                pt.TransferInVAT = pt.TransferInVAT - purdt.Totaltax
                                                pt.TransferInValue = pt.TransferInValue - purdt.Totalamount
                                                pt.Update()
                                            End If
                                        Catch Trte As Fennoren.DShopaid.ProductTransNotFoundException
                                            ' A missing statistics row is created and its opening
                                            ' stock value recomputed. The batch alone is then
                                            ' adjusted with the same coverage rules, and pdc is
                                            ' set.
                                            Util.CreateProductTrans(indent.Grndate, CInt(Val(dtPur.Rows(ctr1)(0))), con, tran, Nothing, True)
                                            pt = New Fennoren.DShopaid.Data4Sql.ProductTrans("ProductCode=" & Val(dtPur.Rows(ctr1)(0)) & " and MonthOfStatistics='" & Format(indent.Grndate, "MM/01/yy") & "'", con, tran, True)
                                            mpc = New MyParameterCollection
                                            mpc.Add(New MyParameter("@Pcode", nProductCode))
                                            mpc.Add(New MyParameter("@Monthofstatistics", Util.FormatDateParameter(GrnDate)))
                                            mpc.Add(New MyParameter("@OpStk", 1))
                                            Util.GetDataSet4SP("dsp_UpdateOPeningStkvalue", mpc, con, tran)
                                            pdc = True
                                            If nAmt < 0 Then
                                                If IsDBNull(dtPur.Rows(ctr1)("ReferenceNumber")) Then
                                                    curBatch.Stock = curBatch.Stock + nAmt * -1
                                                Else
                                                    curBatch.Stock = curBatch.Stock
                                                End If
                                            Else
                                                If Val(Util.GetOptionParameter(1, "Allow Negative Stock", False, False, Nothing, Nothing, Nothing)) = 1 And pr.AllowNegativeStock Then
                                                    curBatch.Stock = curBatch.Stock - nAmt
                                                    SaleCanBeStopped = 0
                                                Else
                                                    If curBatch.Stock >= nAmt Then
                                                        curBatch.Stock = curBatch.Stock - nAmt
                                                        SaleCanBeStopped = 0
                                                        If Not IsDBNull(dtPur.Rows(ctr1)("FreeQty")) Then
                                                            curBatch.FreeStock = curBatch.FreeStock - Val(dtPur.Rows(ctr1)("FreeQty"))
                                                        End If
                                                    ElseIf curBatch.Stock < nAmt And curBatch.Stock > 0 Then
                                                        nAmt = nAmt - curBatch.Stock
                                                        SaleCanBeStopped = 1
                                                        curBatch.Stock = 0
                                                        If InwardToStock = 0 Then
                                                            curBatch.TemporaryStock = curBatch.TemporaryStock + nAmt
                                                            curBatch.TempFreeStock = Val(dtPur.Rows(ctr1)("FreeQty")) - curBatch.FreeStock
                                                        End If
                                                        If Not IsDBNull(dtPur.Rows(ctr1)("FreeQty")) Then
                                                            curBatch.FreeStock = 0
                                                        End If
                                                    ElseIf curBatch.Stock = 0 Then
                                                        curBatch.Stock = 0
                                                        SaleCanBeStopped = 1
                                                        If InwardToStock = 0 Then
                                                            curBatch.TemporaryStock = curBatch.TemporaryStock + nAmt
                                                            curBatch.TempFreeStock = Val(dtPur.Rows(ctr1)("FreeQty")) - curBatch.FreeStock
                                                        End If
                                                        If Not IsDBNull(dtPur.Rows(ctr1)("FreeQty")) Then
                                                            curBatch.FreeStock = 0
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End Try
                                    Else
                                        If nAmt < 0 Then
                                            If IsDBNull(dtPur.Rows(ctr1)("ReferenceNumber")) Then
                                                curBatch.Stock = curBatch.Stock + nAmt * -1
                                            End If
                                        Else
                                            If curBatch.Stock >= nAmt Then
                                                curBatch.Stock = curBatch.Stock - nAmt
                                                SaleCanBeStopped = 0
                                                If Not IsDBNull(dtPur.Rows(ctr1)("FreeQty")) Then
                                                    curBatch.FreeStock = curBatch.FreeStock - pst
                                                End If
                                            ElseIf curBatch.Stock < nAmt And curBatch.Stock > 0 Then
                                                If Val(Util.GetOptionParameter(1, "Allow Negative Stock", False, False, Nothing, Nothing, Nothing)) = 1 And pr.AllowNegativeStock Then
                                                    curBatch.Stock = curBatch.Stock - nAmt
                                                    SaleCanBeStopped = 0
                                                Else
                                                    curBatch.Stock = 0
                                                    nAmt = nAmt - curBatch.Stock
                                                    SaleCanBeStopped = 1
                                                    If InwardToStock = 0 Then
                                                        curBatch.TemporaryStock = curBatch.TemporaryStock + nAmt
                                                        curBatch.TempFreeStock = Val(dtPur.Rows(ctr1)("FreeQty")) - curBatch.FreeStock
                                                    End If
                                                    If Not IsDBNull(dtPur.Rows(ctr1)("FreeQty")) Then
                                                        curBatch.FreeStock = 0
                                                    End If
                                                End If
                                            ElseIf curBatch.Stock = 0 Then
                                                If Val(Util.GetOptionParameter(1, "Allow Negative Stock", False, False, Nothing, Nothing, Nothing)) = 1 And pr.AllowNegativeStock Then
                                                    curBatch.Stock = curBatch.Stock - nAmt
                                                    SaleCanBeStopped = 0
                                                Else
                                                    If InwardToStock = 0 Then
                                                        curBatch.TemporaryStock = curBatch.TemporaryStock + nAmt
                                                        curBatch.TempFreeStock = Val(dtPur.Rows(ctr1)("FreeQty")) - curBatch.FreeStock
                                                    End If
                                                    curBatch.Stock = 0
                                                    If Not IsDBNull(dtPur.Rows(ctr1)("FreeQty")) Then
                                                        curBatch.FreeStock = 0
                                                    End If
                                                    SaleCanBeStopped = 1
                                                End If
                                            End If
                                        End If
                                    End If
                                    PurchaseInvoiceRef = CStr(dtPur.Rows(ctr1)("TransNo"))
                                    ' An uncovered quantity is logged through UpdateTempStock
                                    ' under the line's TransNo before the batch and the month-end
                                    ' statistics are saved.
                                    If SaleCanBeStopped = 1 Then
                                        Util.UpdateTempStock(curBatch.BatchCode, nAmt, PurchaseInvoiceRef, CDate(Format(GrnDate, "dd/MM/yy")), "P", con, tran, 0, 0, 0, 0, 2, "", #1/1/2001#, 0)
                                    End If
                                    curBatch.Update()
                                    Fennoren.DShopaid.Data4Sql.Batch.UpdateStockValue(BatchCode, CDbl(Util.GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing)), con, tran)
                                    Fennoren.DShopaid.Data4Sql.MonthEndBatch.UpdateMonthEndStatistics(CDate(Format(Util.GetDate(Nothing, Nothing, ""), "01/MM/yy")), purdt.Batchcode, _
                                           purdt.Grndate, CInt(Val(purdt.ID)), 3, purdt.Stockreceived * -1, purdt.FreeQty * -1, 0, CDbl(Util.GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing)), purdt.IsStatisticsUpdated, con, tran)
                                    Fennoren.DShopaid.Data4Sql.ProductTrans.UpdateStockValue(CDate(Format(Util.GetDate(Nothing, Nothing, ""), "01/MM/yy")), nProductCode, con, tran)
                                    purdt.Update()
                                Next
                                indent.TransactionValidity = True
                                indent.Cancelleddate = Util.GetDate(Nothing, Nothing, "")
                                indent.Cancelledtime = Util.GetDateTime(Nothing, Nothing)
                                indent.Usercancelled = Util.LoginName
                                SupplierCode = indent.Suppliercode
                                mdate1 = indent.Grndate
                                ' The store's StoreTrans rows from the GRN date onward lose the
                                ' document's gross and VAT amounts. The current month's
                                ' last-update date is cleared when it equals the GRN date.
                                Do While mdate1 <= Util.GetDate(Nothing, Nothing, "")
                                    Try
                                        stt = New Fennoren.DShopaid.Data4Sql.StoreTrans("SToreCode=" & Val(SupplierCode) & " and MonthOfStatistics='" & Format(mdate1, "MM/01/yy") & "'", con, tran, True)
                                        If stt.LastUpdatedDate = indent.Grndate Then
                                            Util.Update("StoreTrans", "LastUpdatedDate= NULL", con, tran, "SToreCode=" & Val(SupplierCode) & " and MonthOfStatistics='" & Format(Util.GetDate(Nothing, Nothing, ""), "MM/01/yy") & "'", Nothing)
                                            stt.LastTOGrossAmount = 0
                                            stt.LastTOVATAmount = 0
                                        End If
                                        stt.TIGrossAmount = stt.TIGrossAmount - indent.Grossamount
                                        stt.TIVATAmount = stt.TIVATAmount - indent.Nettax
                                        stt.Update()
                                    Catch ex As Exception
                                        Throw ex
                                    End Try
                                    mdate1 = DateAdd(DateInterval.Month, 1, mdate1)
                                    mdate1 = "01/" & Month(mdate1) & "/" & Year(mdate1)
                                Loop
                                PurchaseInvoiceRef = String.Concat(InvSeries, "01", Format(GrnNo, "000000"))
                            End If
                        Else
                            dsPur = New System.Data.DataSet
                            dtPur = New DataTable
                            ' Purchase return lines, with columns read by position: 0 ProductCode,
                            ' 1 BatchCode, 2 StockReceived, 3 PurchaseUnit, 4 FreeQty, 5 id, 6
                            ' TotalAmount, 7 TotalTax.
                            dsPur = Util.GetDataSet4Query("Select ProductCode,BatchCode,StockReceived,PurchaseUnit,FreeQty,id,TotalAmount,TotalTax from dvw_PurchaseTrans where " & sSql, Nothing)
                            dtPur = dsPur.Tables(0)
                            If dtPur.Rows.Count > 0 Then
                                ' A return dated in the current month and year is reversed
                                ' directly on the live batch and that month's statistics. An older
                                ' return walks every month from the GRN date to today instead.
                                If Month(GrnDate) = Month(Util.GetDate(Nothing, Nothing, "")) And Year(GrnDate) = Year(Util.GetDate(Nothing, Nothing, "")) Then
                                    For ctr1 = 0 To dtPur.Rows.Count - 1
                                        nProductCode = CLng(Val(dtPur.Rows(ctr1)(0)))
                                        BatchCode = CLng(Val(dtPur.Rows(ctr1)(1)))
                                        purdt = New Fennoren.DShopaid.Data4Sql.PurchaseTrans("Id=" & Val(dtPur.Rows(ctr1)(5)), con, tran, False, True)
                                        purdt.TransactionValidity = True
                                        ' When column 4 is null, quantities are taken as plain
                                        ' units (StockReceived + FreeQty); otherwise both parts
                                        ' are multiplied by PurchaseUnit.
                                        If IsDBNull(dtPur.Rows(ctr1)(4)) Then
                                            nAmt = Val(dtPur.Rows(ctr1)("StockReceived")) + Val(dtPur.Rows(ctr1)("FreeQty"))
                                            pst = Val(dtPur.Rows(ctr1)("FreeQty"))
                                        Else
                                            nAmt = Val(dtPur.Rows(ctr1)("StockReceived")) * Val(dtPur.Rows(ctr1)("PurchaseUnit")) + Val(dtPur.Rows(ctr1)("FreeQty")) * Val(dtPur.Rows(ctr1)("PurchaseUnit"))
                                            pst = Val(dtPur.Rows(ctr1)("FreeQty")) * Val(dtPur.Rows(ctr1)("PurchaseUnit"))
                                        End If
                                        curBatch = New Fennoren.DShopaid.Data4Sql.Batch("BatchCode=" & Val(dtPur.Rows(ctr1)(1)), con, tran, True, False)
                                        ' Stock and free stock move by the negated line quantity:
                                        ' a stored quantity of -5 adds 5 back to the batch.
                                        curBatch.Stock = curBatch.Stock + nAmt * -1
                                        curBatch.FreeStock = curBatch.FreeStock + pst * -1
                                        ' With Live Statistics Update on, the GRN month's
                                        ' statistics row is created if missing. Its stock in hand,
                                        ' return totals and purchase totals then move by the
                                        ' negated quantity and amounts.
                                        If Val(Util.GetOptionParameter(1, "Live Statistics Update", False, False, Nothing, Nothing, Nothing)) = 1 Then
                                            Try
                                                pt = New Fennoren.DShopaid.Data4Sql.ProductTrans("ProductCode=" & Val(dtPur.Rows(ctr1)(0)) & " and MonthOfStatistics='" & Format(GrnDate, "MM/01/yy") & "'", con, tran, True)
                                            Catch Trte As Fennoren.DShopaid.ProductTransNotFoundException
                                                Util.CreateProductTrans(GrnDate, CInt(Val(dtPur.Rows(ctr1)(0))), con, tran, Nothing, True)
                                                pt = New Fennoren.DShopaid.Data4Sql.ProductTrans("ProductCode=" & Val(dtPur.Rows(ctr1)(0)) & " and MonthOfStatistics='" & Format(GrnDate, "MM/01/yy") & "'", con, tran, True)
                                            End Try
                                            pt.StockInHand = pt.StockInHand + nAmt * -1
                                            pt.PurchaseReturnQuantity = pt.PurchaseReturnQuantity + nAmt * -1
                                            pt.PurchaseReturnValue = pt.PurchaseReturnValue + Val(dtPur.Rows(ctr1)(6)) * -1
                                            pt.PurchaseReturnVAT = pt.PurchaseReturnVAT + Val(dtPur.Rows(ctr1)(7)) * -1
                                            pt.PurchaseQuantity = pt.PurchaseQuantity + nAmt * -1
                                            pt.PurchaseValue = pt.PurchaseValue + Val(dtPur.Rows(ctr1)(6)) * -1
                                            pt.PurchaseVAT = pt.PurchaseVAT + Val(dtPur.Rows(ctr1)(7)) * -1
                                            pt.Update()
                                        End If
                                        curBatch.Update()
                                        Fennoren.DShopaid.Data4Sql.Batch.UpdateStockValue(BatchCode, CDbl(Util.GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing)), con, tran)
                                        ' Month-end statistics are updated with type 4 and the
                                        ' negated received and free quantities.
                                        Fennoren.DShopaid.Data4Sql.MonthEndBatch.UpdateMonthEndStatistics(CDate(Format(Util.GetDate(Nothing, Nothing, ""), "01/MM/yy")), purdt.Batchcode, _
                                                               purdt.Grndate, CInt(Val(purdt.ID)), 4, purdt.Stockreceived * -1, purdt.FreeQty * -1, 0, CDbl(Util.GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing)), purdt.IsStatisticsUpdated, con, tran)
                                        purdt.Update()
                                        Fennoren.DShopaid.Data4Sql.ProductTrans.UpdateStockValue(CDate(Format(Util.GetDate(Nothing, Nothing, ""), "01/MM/yy")), nProductCode, con, tran)
                                    Next
                                Else
                                    For ctr1 = 0 To dtPur.Rows.Count - 1
                                        nProductCode = CLng(Val(dtPur.Rows(ctr1)(0)))
                                        BatchCode = CLng(Val(dtPur.Rows(ctr1)(1)))
                                        purdt = New Fennoren.DShopaid.Data4Sql.PurchaseTrans("Id=" & Val(dtPur.Rows(ctr1)(5)), con, tran, False, True)
                                        purdt.TransactionValidity = True
                                        If IsDBNull(dtPur.Rows(ctr1)(4)) Then
                                            nAmt = Val(dtPur.Rows(ctr1)(2)) + Val(dtPur.Rows(ctr1)("FreeQty"))
                                            pst = Val(dtPur.Rows(ctr1)("FreeQty"))
                                        Else
                                            nAmt = Val(dtPur.Rows(ctr1)(2)) * Val(dtPur.Rows(ctr1)(3)) + Val(dtPur.Rows(ctr1)(4)) * Val(dtPur.Rows(ctr1)(3))
                                            pst = Val(dtPur.Rows(ctr1)("FreeQty")) * Val(dtPur.Rows(ctr1)("PurchaseUnit"))
                                        End If
                                        ' nFree keeps the quantity for the bulk godown calls.
                                        ' mdate1 starts at the GRN date itself and is moved to the
                                        ' 1st of each following month.
                                        mdate1 = GrnDate
                                        nFree = nAmt
                                        Do While mdate1 <= Util.GetDate(Nothing, Nothing, "")
                                            ' Months other than the current one adjust the
                                            ' MonthEndBatch; the current month adjusts the live
                                            ' batch, rebuilt from history if missing.
                                            ' TemporaryStock is reduced, with a matching
                                            ' UpdateTempStock entry, only when it exceeds the
                                            ' absolute quantity.
                                            If Not (Month(mdate1) = Month(Util.GetDate(Nothing, Nothing, ""))) Then
                                                Try
                                                    mend = New Fennoren.DShopaid.Data4Sql.MonthEndBatch("BatchCode=" & dtPur.Rows(ctr1)("BatchCode") & " and MonthOfStatistics='" & Format(mdate1, "MM/01/yy") & "'", con, tran, True)
                                                Catch ex As Fennoren.DShopaid.MonthEndBatchNotFoundException
                                                    Util.CreateMonthEndBatches(mdate1, CInt(nProductCode), CInt(BatchCode), con, tran, Nothing)
                                                    mend = New Fennoren.DShopaid.Data4Sql.MonthEndBatch("BatchCode=" & dtPur.Rows(ctr1)("BatchCode") & " and MonthOfStatistics='" & Format(mdate1, "MM/01/yy") & "'", con, tran, True)
                                                End Try
                                                mend.Stock = mend.Stock + nAmt * -1
                                                mend.FreeStock = mend.FreeStock + pst * -1
                                                If mend.TemporaryStock > Math.Abs(nAmt) Then
                                                    mend.TemporaryStock = mend.TemporaryStock - nAmt
                                                    PurchaseInvoiceRef = String.Concat(InvSeries, "01", Format(GrnNo, "000000"))
                                                    Util.UpdateTempStock(CLng(Val(dtPur.Rows(ctr1)(1))), Math.Abs(nAmt), String.Concat(InvSeries, CStr(GrnNo)), CDate(Format(mdate1, "dd/MM/yy")), "P", con, tran, 0, 0, 0, 0, 0, CStr(2), #1/1/2001#, 0)
                                                End If
                                                mend.Update()
                                                Fennoren.DShopaid.Data4Sql.MonthEndBatch.UpdateBatchStockValue(CDate(Format(mdate1, "01/MM/yy")), CInt(BatchCode), CDbl(Util.GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing)), con, tran)
                                                If BatchUpdate Then
                                                    UpdateMonthEndBGBatches(Tid, BatchCode, nProductCode, nFree, mdate1, con, tran)
                                                End If
                                            Else
                                                If Month(mdate1) = Month(Util.GetDate(Nothing, Nothing, "")) Then
                                                    Try
                                                        curBatch = New Fennoren.DShopaid.Data4Sql.Batch("BatchCode=" & Val(dtPur.Rows(ctr1)(1)), con, tran, True, False)
                                                    Catch ex As Fennoren.DShopaid.BatchNotFoundException
                                                        UpdateCurMonthBatchFromHistory(curBatch, CLng(Val(dtPur.Rows(ctr1)(1))), con, tran)
                                                    End Try
                                                    curBatch = New Fennoren.DShopaid.Data4Sql.Batch("BatchCode=" & Val(dtPur.Rows(ctr1)(1)), con, tran, True, False)
                                                    curBatch.Stock = curBatch.Stock + nAmt * -1
                                                    curBatch.FreeStock = curBatch.FreeStock + pst * -1
                                                    If curBatch.TemporaryStock > Math.Abs(nAmt) Then
                                                        curBatch.TemporaryStock = curBatch.TemporaryStock - nAmt
                                                        PurchaseInvoiceRef = String.Concat(InvSeries, "01", Format(GrnNo, "000000"))
                                                        Util.UpdateTempStock(CLng(Val(dtPur.Rows(ctr1)(1))), Math.Abs(nAmt), String.Concat(InvSeries, CStr(GrnNo)), CDate(Format(GrnDate, "dd/MM/yy")), "P", con, tran, 0, 0, 0, 0, 0, CStr(2), #1/1/2001#, 0)
                                                    End If
                                                    curBatch.Update()
                                                    Fennoren.DShopaid.Data4Sql.Batch.UpdateStockValue(BatchCode, CDbl(Util.GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing)), con, tran)
                                                    If BatchUpdate Then UpdateBGBatches(Tid, BatchCode, nProductCode, nFree, con, tran)
                                                End If
                                            End If
                                            If Val(Util.GetOptionParameter(1, "Live Statistics Update", False, False, Nothing, Nothing, Nothing)) = 1 Then
                                                Try
                                                    pt = New Fennoren.DShopaid.Data4Sql.ProductTrans("ProductCode=" & Val(dtPur.Rows(ctr1)(0)) & " and MonthOfStatistics='" & Format(mdate1, "MM/01/yy") & "'", con, tran, True)
                                                Catch Trte As Fennoren.DShopaid.ProductTransNotFoundException
                                                    Util.CreateProductTrans(mdate1, CInt(Val(dtPur.Rows(ctr1)(0))), con, tran, Nothing, True)
                                                    pt = New Fennoren.DShopaid.Data4Sql.ProductTrans("ProductCode=" & Val(dtPur.Rows(ctr1)(0)) & " and MonthOfStatistics='" & Format(mdate1, "MM/01/yy") & "'", con, tran, True)
                                                End Try
                                                ' The GRN month row carries the return and purchase
                                                ' reversal. Each later month takes the previous
                                                ' month's closing stock as its OpeningStock and then
                                                ' moves StockInHand, chaining the value through
                                                ' monthendstock. With StockInHand 100 in the GRN
                                                ' month after the change, the next month opens at
                                                ' 100.
                                                If Month(mdate1) = Month(GrnDate) Then
                                                    pt.StockInHand = pt.StockInHand + nAmt * -1
                                                    pt.PurchaseReturnQuantity = pt.PurchaseReturnQuantity + nAmt * -1
                                                    pt.PurchaseReturnValue = pt.PurchaseReturnValue + Val(dtPur.Rows(ctr1)(6)) * -1
                                                    pt.PurchaseReturnVAT = pt.PurchaseReturnVAT + Val(dtPur.Rows(ctr1)(7)) * -1
                                                    pt.PurchaseQuantity = pt.PurchaseQuantity + nAmt * -1
                                                    pt.PurchaseValue = pt.PurchaseValue + Val(dtPur.Rows(ctr1)(6)) * -1
                                                    pt.PurchaseVAT = pt.PurchaseVAT + Val(dtPur.Rows(ctr1)(7)) * -1
                                                    monthendstock = pt.StockInHand
                                                    pt.Update()
                                                    Fennoren.DShopaid.Data4Sql.ProductTrans.UpdateStockValue(CDate(Format(mdate1, "01/MM/yy")), nProductCode, con, tran)
                                                Else
                                                    pt.OpeningStock = monthendstock
                                                    pt.StockInHand = pt.StockInHand + nAmt * -1
                                                    monthendstock = pt.StockInHand
                                                    pt.Update()
                                                    Fennoren.DShopaid.Data4Sql.ProductTrans.UpdateStockValue(CDate(Format(mdate1, "01/MM/yy")), nProductCode, con, tran)
                                                End If
                                            End If
                                            mdate1 = DateAdd(DateInterval.Month, 1, mdate1)
                                            mdate1 = "01/" & Month(mdate1) & "/" & Year(mdate1)
                                        Loop
                                        purdt.Update()
                                    Next
                                End If
                                indent.TransactionValidity = True
                                indent.Cancelleddate = Util.GetDate(Nothing, Nothing, "")
                                indent.Cancelledtime = Util.GetDateTime(Nothing, Nothing)
                                indent.Usercancelled = Util.LoginName
                                SupplierCode = indent.Suppliercode
                                ' Payment records are deleted only for a credit series with payamt
                                ' set. A failure is rethrown unless restoreso is set.
                                If ss.isCreditAllowed And payamt Then
                                    Try
                                        pendcheq.Delete()
                                        cheq.Delete()
                                        Util.Delete("H_spendingpayments", con, tran, "SupplierCode='" & SupplierCode & "' And TransactionNumber=" & GrnNo & " and SeriesTransId=" & Tid & " and SeriesName='" & EscapeSqlText(InvSeries) & "'  and TransactionDate='" & Format(GrnDate, "MM/dd/yy") & "'")
                                    Catch ex As Exception
                                        If restoreso Then
                                            GoTo avoidval1
                                        Else
                                            Throw ex
                                        End If
                                    End Try
avoidval1:
                                End If
                                sup = New Fennoren.DShopaid.Data4Sql.Supplier("SupplierCode='" & SupplierCode & "'", con, tran, False)
                                mdate1 = indent.Grndate
                                Do While mdate1 <= Util.GetDate(Nothing, Nothing, "")
                                    st1 = New Fennoren.DShopaid.Data4Sql.SupplierTrans("SupplierCode='" & SupplierCode & "' and MonthOfStatistics='" & Format(Util.GetDate(Nothing, Nothing, ""), "MM/01/yy") & "'", con, tran, True)
                                    ' Suppliers with ReturnAdjustmentMode 1 count unadjusted
                                    ' returns, so that count drops with a floor of 0. Otherwise a
                                    ' credit series moves the closing balance by the negated
                                    ' invoice amount, and the opening balance too outside the GRN
                                    ' month.
                                    If sup.ReturnAdjustmentMode = 1 Then
                                        If st1.UnAdjustedReturnCount > 0 Then
                                            st1.UnAdjustedReturnCount = st1.UnAdjustedReturnCount - 1
                                        Else
                                            st1.UnAdjustedReturnCount = 0
                                        End If
                                        st1.Update()
                                    Else
                                        If ss.isCreditAllowed Then
                                            st1.Closingbalance = st1.Closingbalance + indent.Invoiceamount * -1
                                            If Not (Month(mdate1) = Month(indent.Grndate)) Then st1.Openingbalance = st1.Openingbalance + indent.Invoiceamount * -1
                                            st1.Update()
                                        End If
                                    End If
                                    mdate1 = DateAdd(DateInterval.Month, 1, mdate1)
                                    mdate1 = "01/" & Month(mdate1) & "/" & Year(mdate1)
                                Loop
                            End If
                        End If
                        ' Common to all document types: the tax input breakup rows for the
                        ' document are marked cancelled.
                        Util.Update("TaxInputBreakup", "TransactionValidity=1", con, tran, "TransactionNo=" & GrnNo & " and SeriesTransId=" & Tid & " and SeriesName='" & EscapeSqlText(InvSeries) & "' and TransactionDate='" & Format(GrnDate, "MM/dd/yy") & "'", Nothing)
                        ' Each credit/debit info row matching sSql is loaded and marked cancelled
                        ' one at a time, so the entity's own Update runs for every row.
                        dsPur = Util.GetDataSet4Query("Select Id from dvw_PurchaseCreditDebitInfo where " & sSql, Nothing)
                        dtPur = dsPur.Tables(0)
                        If dtPur.Rows.Count > 0 Then
                            For ctr1 = 0 To dtPur.Rows.Count - 1
                                ReferenceNumber = New Fennoren.DShopaid.Data4Sql.PurchaseCreditDebitInfo(sSql & " and ID =" & Val(dtPur.Rows(ctr1)(0)), con, tran, False, True)
                                ReferenceNumber.TransactionValidity = True
                                ReferenceNumber.Update()
                            Next
                        End If
                        ' Only invoices restore the bill counter captured at the start, which puts
                        ' back the value that was read before the cancellation.
                        If Tid = 3 Then
                            nst = New Fennoren.DShopaid.Data4Sql.NumberSeries4Terminal("TerminalNo=1 and SeriesName='" & ns.SeriesName & "'", con, tran, True)
                            nst.LastBillNo = nBillNo - 1
                            nst.Update()
                        End If
                        ' Each approval row is stored against the document reference and today's
                        ' date, with columns 0 to 6 holding user, access date, time, login user,
                        ' module, remarks and reason. An empty table stores nothing.
                        For ctr1 = 0 To UAuthentication.Rows.Count - 1
                            UAuth = New Fennoren.DShopaid.Data4Sql.UserAuthentication(con, tran)
                            UAuth.UserName = UAuthentication.Rows(ctr1)(0)
                            UAuth.AccessDate = Format(CType(UAuthentication.Rows(ctr1)(1), Date), "dd/MM/yy")
                            UAuth.AccessTime = UAuthentication.Rows(ctr1)(2)
                            UAuth.Loginuser = UAuthentication.Rows(ctr1)(3)
                            UAuth.ModuleId = UAuthentication.Rows(ctr1)(4)
                            UAuth.Remarks = UAuthentication.Rows(ctr1)(5)
                            UAuth.Reason = UAuthentication.Rows(ctr1)(6)
                            UAuth.RefNo = String.Concat(InvSeries, "01", Format(GrnNo, "000000"))
                            UAuth.RefDate = Format(Util.GetDate(Nothing, Nothing, ""), "dd/MM/yy")
                            UAuth.Update()
                        Next
                        ' indent.Update persists the validity, cancel date, cancel time, user and
                        ' remark set earlier; until this call the header change exists only in the
                        ' object.
                        indent.CancelRemark = REALREF
                        indent.Update()
                        If Tid = 3 And ExistingMemoPayment Then
                            FaCreditMemoTagging = RestorePendingPO(GrnNo, GrnDate, InvSeries, con, tran)
                            If Not FaCreditMemoTagging Then
                                isCancel = 0
                                GoTo Exit_
                            End If
                        End If
                        ' RestoreIssueAdjustedValues is the final guard: a False result rolls back
                        ' all the work and returns 0.
                        If Not RestoreIssueAdjustedValues(sSql, con, tran) Then
                            tran.Rollback()
                            isCancel = 0
                            GoTo Exit_
                        End If
                        ' Commit only when this method opened the connection. With TempCon the
                        ' caller's transaction stays open for the caller to finish.
                        If TempCon Is Nothing Then tran.Commit()
                        isCancel = 1
                    End If
                End If
            Else
                ' The cancellation window check failed, so nothing was read or written.
                isCancel = 0
            End If
        Catch ex As Exception
            ' An exception from any step, including those rethrown inside, rolls back the whole
            ' transaction and is reported only as 0.
            tran.Rollback()
            isCancel = 0
        Finally
            ' Connections supplied by the caller are left open.
            If TempCon Is Nothing Then
                If con IsNot Nothing Then
                    If con.State = ConnectionState.Open Then con.Close()
                End If
            End If
            ' Data sets are disposed together with their tables; sps and dti are only disposed if
            ' they were assigned.
            If Not ds Is Nothing Then
                dt.Dispose() : ds.Dispose()
            End If
            If Not sps Is Nothing Then
                sps.Dispose() : dti.Dispose()
            End If
            If Not dsPur Is Nothing Then
                dsPur.Dispose() : dtPur.Dispose()
            End If
        End Try
Exit_:
        Return isCancel
    End Function

    ''' <summary>
    ''' Doubles each single quote so text can sit inside a quoted SQL literal, and turns Nothing
    ''' into an empty string: O'Neil becomes O''Neil.
    ''' </summary>
    Private Shared Function EscapeSqlText(ByVal value As String) As String
        Return If(value, "").Replace("'", "''")
    End Function

End Class
