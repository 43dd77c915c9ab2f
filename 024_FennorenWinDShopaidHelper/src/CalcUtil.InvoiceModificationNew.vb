Option Strict Off
Option Explicit On
Imports DevExpress.XtraEditors
Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data4Sql
Partial Public Class CalcUtil

    ''' <summary>
    ''' Cancels a posted purchase (Tid 3), purchase return (Tid 4) or transfer-in (Tid 12) so it can
    ''' be entered again. The header and its lines are first copied into the M archive tables and
    ''' then deleted, and every stock and statistics total the document changed is reversed. It
    ''' returns True only after the transaction commits. Any refusal, a No answer or a caught
    ''' exception returns False.
    ''' </summary>
    Public Shared Function ModifyInvoiceNew(ByVal GRNDate As Date, ByVal GRNNumber As Integer, ByVal SeriesName As String, ByVal Tid As Integer) As Boolean

        Dim CanBeModified As Boolean
        Dim Con As System.Data.IDbConnection
        Dim SupplierCode As String
        Dim Updated As Boolean
        Dim CancelRemark As String
        Dim ISPendingUpdated As Boolean
        ' Ds and Dt are reassigned many times below, to header, pending-payment and line queries.
        ' The Finally block disposes only the pair they hold when the function leaves.
        Dim Ds As DataSet
        Dim Dt As DataTable
        Dim DsTemp As DataSet
        Dim DtTemp As DataTable
        Dim Trn As System.Data.IDbTransaction
        Try
            Dim ADjustedTempStock As Double
            Dim PrevBilledQty As Double
            Dim Ds1 As DataSet
            Dim Dt1 As DataTable
            Dim DS2 As DataSet
            Dim DT2 As DataTable
            Dim DS3 As DataSet
            Dim DT3 As DataTable
            Dim DsNotes As DataSet
            Dim Isadjusted As Boolean
            Dim DealBonusQty As Double
            Dim AdjustedService As Double
            Dim MIndent As MIndentInformation
            Dim MPurTrans As MPurchaseTrans
            Dim NBatch As Batch
            Dim ISStockValueUpdated As Double
            Dim OldInv As Double
            Dim Adjusted As Boolean = False
            Dim CContinue As Short
            Dim Indent As IndentInformation
            Dim MinDate As Date
            Dim NMonthEndBatch As MonthEndBatch
            Dim MCreditDebitInfo As MPurchaseCreditDebitInfo
            Dim CStock As Short
            Dim NSeriesTerminal As NumberSeries4Terminal
            Dim NProduct As Product
            Dim Para As MyParameterCollection
            Dim Pcode As Long
            Dim NProductTrans As ProductTrans
            Dim NPurchaseModifiedInformation As PurchaseModifiedInformation
            Dim NPurchaseTrans1 As PurchaseTrans
            Dim RefInv As String
            Dim Bcode As Long
            Dim NSupplier As Supplier
            Dim Sql As String
            Dim Remark As String
            Dim SCreditDebit As PurchaseCreditDebitInfo
            Dim Criteria As String
            Dim Condition As String
            Dim NSPendingPayment As SPendingPayment
            Dim SPayInfo As SPaymentInformation
            Dim SerSetting As SeriesSetting
            Dim SupplierTrans1 As SupplierTrans
            Dim NStoreTrans As StoreTrans
            Dim Empty As Date
            Dim Indent1 As IndentInformation
            Dim GrnGRQty As Double
            Dim BilledFree As Double
            Dim GrnFFQty As Double
            Dim UseTempStock As Short
            Dim BillType As Short
            Dim GunNum As Short
            Dim TransferNo As Integer

            ' The connection is opened before any check. The Finally block closes it on every
            ' path, including each early Exit Function.
            Con = Util.GetConnection()
            ' Con is the single connection behind every read and write below that is given a
            ' connection. Once the user answers Yes, the same Con is passed together with Trn to
            ' the entity constructors and Util helpers.
            Con.Open()
            BillType = 1
            ' Remark starts blank and is passed to each GetAdjustedTempStkInInvoice call in the
            ' line loops.
            Remark = ""
            ' Each document type reads its own day-limit option in option group 5. For any Tid
            ' other than 3, 4 or 12, CanBeModified stays False and the function returns False
            ' without writing anything.
            If Tid = 3 Then 'Purchase
                ' CheckTransactionDays is given GRNDate and the option name that holds the
                ' purchase day limit. Empty is passed as its date argument, so that argument
                ' carries the default Date value.
                CanBeModified = CheckTransactionDays(GRNDate, 5, "Purchase Modification Days", Empty, "")
            ElseIf Tid = 12 Then   'TransferIn
                ' Transfer-ins run the day check first. The month check below can only turn a True
                ' result into False, never the other way.
                CanBeModified = CheckTransactionDays(GRNDate, 5, "TransferIn Modification Days", Empty, "")
                ' A transfer-in must also fall in the same calendar month and year as the server
                ' date. For example, a transfer-in dated 31 Jan is refused on 1 Feb even if it is
                ' inside the day limit. The message shows only when the day check passed, so the
                ' user sees a single refusal.
                If Month(GRNDate) = Month(Util.GetDate(Nothing, Nothing, "")) And Year(GRNDate) = Year(Util.GetDate(Nothing, Nothing, "")) Then
                Else
                    If CanBeModified = True Then
                        XtraMessageBox.Show("Previous Month Modification Not Allowed!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        CanBeModified = False
                    End If
                End If
            ElseIf Tid = 4 Then 'PurchaseReturn
                ' Returns use their own day-limit option and have no same-month rule.
                CanBeModified = CheckTransactionDays(GRNDate, 5, "PurchaseReturn Modification Days", Empty, "")
            End If
            ' A False here skips straight to the final Else, which returns False. No transaction
            ' has been opened on that path, so nothing needs rolling back.
            If CanBeModified = True Then
                ' Criteria is reused for both header lookups and for the transfer-in line query.
                ' SeriesName goes through EscapeSqlLiteral, and the date goes through
                ' FormatDateParameter.
                Criteria = "GrnNumber=" & GRNNumber & " and SeriesTransId=" & Tid & " and InvoiceSeries='" & EscapeSqlLiteral(SeriesName) & "' and grndate='" & Util.FormatDateParameter(GRNDate) & "'"
                Ds = New DataSet
                ' A header row with TransactionValidity=1 is a cancelled document. Finding it
                ' stops the call before any transaction is opened.
                Ds = Util.GetDataSet4Query("select * from dvw_IndentInformation  where " & Criteria & " and TransactionValidity=1")
                Dt = Ds.Tables(0)
                ' Only exactly one cancelled row stops the call here. Zero rows go on, and so do
                ' two or more.
                If Dt.Rows.Count = 1 Then
                    XtraMessageBox.Show("Invoice Already Cancelled!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Function
                End If
                Ds = New DataSet
                ' This lookup has no validity filter, and Rows(0) is read below without a count
                ' check. If no header matches, the row access throws. The generic handler then
                ' shows the message, and no rollback is tried because Trn is still Nothing.
                Ds = Util.GetDataSet4Query("select * from dvw_IndentInformation  where " & Criteria)
                Dt = Ds.Tables(0)
                If Tid <> 12 Then
                    ' Transfer-ins have no supplier lookup here, and their cancel remark stays
                    ' blank.
                    NSupplier = New Supplier("SupplierCode='" & Trim(Ds.Tables(0).Rows(0).Item("SupplierCode")) & "'", Con)
                Else
                    ' The remark prompts further down run only when Tid is not 12, so this blank
                    ' value is what a transfer-in archives as its cancel remark.
                    CancelRemark = ""
                End If
                ' Trn is still Nothing here, so the series settings are read outside any
                ' transaction. isCreditAllowed from this row later decides whether supplier
                ' balances are reversed.
                SerSetting = New SeriesSetting("SeriesName='" & EscapeSqlLiteral(Trim(SeriesName)) & "'", Con, Trn, False)
                ' TransactionNumber holds the DialogResult as a Short. The conversion and the
                ' comparison with DialogResult.Yes below both rely on Option Strict being Off.
                Dim TransactionNumber As Short
                If Tid = 3 Then 'purchase
                    TransactionNumber = XtraMessageBox.Show("Do You Want To Modify This Invoice?", msgheader, MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                    GunNum = 7
                ElseIf Tid = 4 Then 'purchasereturn
                    TransactionNumber = XtraMessageBox.Show("Do You Want To Modify This Purchase Return?", msgheader, MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                    GunNum = 6
                    ' For a return, the pending-payment check below runs only when Mode is present
                    ' and non-zero and PaymentMode is true. AndAlso stops a DBNull Mode before the
                    ' comparison.
                    If (Not IsDBNull(Dt.Rows(0).Item("Mode")) AndAlso Dt.Rows(0).Item("Mode") <> 0) And CBool(Dt.Rows(0).Item("PaymentMode")) Then
                        ISPendingUpdated = True
                    End If
                ElseIf Tid = 12 Then
                    TransactionNumber = XtraMessageBox.Show("Do You Want To Modify This TransferIn?", msgheader, MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                    GunNum = 6
                End If
                ' Any answer other than Yes falls through with nothing written, and the function
                ' returns False. From the BeginTransaction call on, every write shares Con and Trn
                ' until Commit or Rollback. The transaction stays open while the remark prompts
                ' below are waiting on the user.
                If TransactionNumber = DialogResult.Yes Then
                    ' From here on, every refusal has to call Trn.Rollback itself before Exit
                    ' Function. The Finally block only closes the connection and never rolls back.
                    Trn = Con.BeginTransaction(System.Data.IsolationLevel.ReadCommitted)
                    ' The number passed here has the same series + "01" + six-digit form as
                    ' GRnNum1 below. The If has no body, so the cancellation goes on whatever
                    ' UpdateBackDateProcess returns.
                    If Not UpdateBackDateProcess(Tid, SeriesName & "01" & Format(GRNNumber, "000000"), GRNDate, True, Con, Trn) Then
                    End If
                    If Tid = 3 Then
                        ' A credit purchase has three outcomes. With exactly one pending-payment
                        ' row, it is refused if anything has been paid; otherwise that row, its
                        ' payment information and the H_ history copy are deleted. With no pending
                        ' row and a non-zero invoice amount, it counts as fully paid and is
                        ' refused. With no row and a zero amount, it goes on.
                        If CBool(Ds.Tables(0).Rows(0).Item("PaymentMode")) Then
                            ' OldInv has to be read before the next line replaces Ds with the
                            ' pending-payment query, because the header row is no longer reachable
                            ' after that.
                            OldInv = Ds.Tables(0).Rows(0).Item("InvoiceAmount")
                            Ds = Util.GetDataSet4Query("Select * from SPendingPayments where TransactionNumber=" & GRNNumber & " and SeriesTransId=" & Tid & " and SeriesName='" & EscapeSqlLiteral(SeriesName) & "'  and TransactionDate='" & Util.FormatDateParameter(GRNDate) & "'", Con, Trn)
                            Dt = Ds.Tables(0)
                            ' Two or more matching pending rows also fall to the ElseIf. With a
                            ' non-zero invoice amount they are refused as fully paid, just like a
                            ' missing row.
                            If Dt.Rows.Count = 1 Then
                                NSPendingPayment = New SPendingPayment("TransactionNumber=" & GRNNumber & " and SeriesTransId=" & Tid & " and SeriesName='" & EscapeSqlLiteral(SeriesName) & "'  and TransactionDate='" & Format(GRNDate, "MM/dd/yy") & "'", Con, Trn, False)
                                SPayInfo = New SPaymentInformation("TransactionNumber=" & GRNNumber & " and SeriesTransId=" & Tid & " and SeriesName='" & EscapeSqlLiteral(SeriesName) & "'  and Inv_Voucher_DateTime='" & Format(GRNDate, "MM/dd/yy") & "'", Con, Trn, False)
                                ' AmountPaid greater than 0 is the partial-payment test. A zero
                                ' amount lets the pending row and its payment rows be deleted.
                                If NSPendingPayment.AmountPaid > 0 Then
                                    ' Rolling back here also undoes whatever UpdateBackDateProcess
                                    ' wrote in this transaction.
                                    Trn.Rollback()
                                    XtraMessageBox.Show("Partial Payment Already Made!Invoice Cann't Be Modified!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Exit Function
                                End If
                                ' The pending row, its payment information and the H_ copy are all
                                ' deleted inside Trn. Any later rollback in this call therefore
                                ' restores all three together.
                                NSPendingPayment.Delete()
                                SPayInfo.Delete()
                                Util.Delete("H_spendingpayments", Con, Trn, "TransactionNumber=" & GRNNumber & " and SeriesTransId=" & Tid & " and SeriesName='" & EscapeSqlLiteral(SeriesName) & "'  and TransactionDate='" & Format(GRNDate, "MM/dd/yy") & "'")
                            ElseIf OldInv <> 0 Then
                                If Tid = 3 Then
                                    Dt.Dispose()
                                    Ds.Dispose()
                                    Trn.Rollback()
                                    XtraMessageBox.Show("Full Payment Already Made!Invoice Cann't Be Modified!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Exit Function
                                End If
                            End If
                        End If
                    ElseIf Tid = 4 Then
                        ' A return goes through the same check, with one difference. When no
                        ' pending-payment row exists, the return counts as already adjusted in a
                        ' payment and is always refused.
                        If ISPendingUpdated = True Then
                            ' This block is reached only when the earlier Mode and PaymentMode
                            ' test set ISPendingUpdated. A return whose Mode is 0 or DBNull, or
                            ' whose PaymentMode is false, skips the payment checks.
                            Ds = Util.GetDataSet4Query("Select * from SPendingPayments where TransactionNumber=" & GRNNumber & " and SeriesTransId=" & Tid & " and SeriesName='" & EscapeSqlLiteral(SeriesName) & "'  and TransactionDate='" & Util.FormatDateParameter(GRNDate) & "'")
                            Dt = Ds.Tables(0)
                            ' Two or more matching rows also go to the Else and are refused, the
                            ' same as a missing row.
                            If Dt.Rows.Count = 1 Then
                                NSPendingPayment = New SPendingPayment("TransactionNumber=" & GRNNumber & " and SeriesTransId=" & Tid & " and SeriesName='" & EscapeSqlLiteral(SeriesName) & "'  and TransactionDate='" & Format(GRNDate, "MM/dd/yy") & "'", Con, Trn, False)
                                SPayInfo = New SPaymentInformation("TransactionNumber=" & GRNNumber & " and SeriesTransId=" & Tid & " and SeriesName='" & EscapeSqlLiteral(SeriesName) & "'  and Inv_Voucher_DateTime='" & Format(GRNDate, "MM/dd/yy") & "'", Con, Trn, False)
                                If NSPendingPayment.AmountPaid > 0 Then
                                    Trn.Rollback()
                                    XtraMessageBox.Show("Return is Adjusted(Partially) In Payment!Return Cann't Be Modified!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Exit Function
                                End If
                                NSPendingPayment.Delete()
                                SPayInfo.Delete()
                                Util.Delete("H_spendingpayments", Con, Trn, "TransactionNumber=" & GRNNumber & " and SeriesTransId=" & Tid & " and SeriesName='" & EscapeSqlLiteral(SeriesName) & "'  and TransactionDate='" & Format(GRNDate, "MM/dd/yy") & "'")
                            Else
                                Trn.Rollback()
                                XtraMessageBox.Show("Return  is Adjusted In Payment!Return Cann't Be Modified!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Dt.Dispose()
                                Ds.Dispose()
                                Exit Function
                            End If
                        End If
                    End If
                    ' The document number is the series name, then "01", then the number
                    ' zero-padded to six digits. For example, series "AB" and number 42 give
                    ' "AB01000042".
                    Dim GRnNum1 As String = SeriesName & "01" & Format(GRNNumber, "000000")
                    If Tid <> 12 Then
                        ' Purchases and returns both reverse FA statistics under the PURCHASE
                        ' voucher type. Transfer-ins never touch FA statistics.
                        Call FAUtil.UpdateFAStatistics(FAUPDATIONTYPE.CANCELLATION, FAVOUCHERTYPE.PURCHASE, GRnNum1, Format(GRNDate, "dd/MM/yy"), Con, Trn)
                        CancelRemark = ""
                        If Tid = 3 Then
                            ' Option value 0 asks for a remark once and accepts a blank answer.
                            ' Value 1 asks again until a non-blank remark is entered. Any other
                            ' value never prompts, so the remark stays "".
                            If Util.GetOptionParameter(5, "Remarks In Invoice Modification", True, False, Nothing, Nothing, Nothing) = 0 Then
                                CancelRemark = Util.AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                            ElseIf Util.GetOptionParameter(5, "Remarks In Invoice Modification", True, False, Nothing, Nothing, Nothing) = 1 Then
                                CancelRemark = Util.AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
Invoice1:
                                ' Trim is applied before the test, so a remark made only of spaces
                                ' counts as blank. The loop leaves only when a non-blank remark is
                                ' entered.
                                If CancelRemark.Trim = "" Then
                                    XtraMessageBox.Show("Enter Valid Remark - [Compulsory]", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    CancelRemark = Util.AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                                    GoTo Invoice1
                                End If
                            End If
                        ElseIf Tid = 4 Then
                            ' Returns follow the same remark rules as purchases, using their own
                            ' option name.
                            If Util.GetOptionParameter(5, "Remarks In Purchase Return Modification", True, False, Nothing, Nothing, Nothing) = 0 Then
                                CancelRemark = Util.AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                            ElseIf Util.GetOptionParameter(5, "Remarks In Purchase Return Modification", True, False, Nothing, Nothing, Nothing) = 1 Then
                                CancelRemark = Util.AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
Invoice2:
                                If CancelRemark.Trim = "" Then
                                    XtraMessageBox.Show("Enter Valid Remark - [Compulsory]", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    CancelRemark = Util.AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                                    GoTo Invoice2
                                End If
                            End If
                        End If
                    End If
                    Ds1 = New DataSet
                    ' This is the live header (TransactionValidity=0), used only as the source for
                    ' the archive copy.
                    Indent1 = New IndentInformation("Grnnumber=" & GRNNumber & " and InvoiceSeries='" & EscapeSqlLiteral(Trim(SeriesName)) & "' and grndate='" & Util.FormatDateParameter(GRNDate) & "' and TransactionValidity=0 and SeriesTransId=" & Tid, Con, Trn, False, True)
                    ' PurchaseModifiedInformation keeps one counter row per document. Each
                    ' modification increases Grncount by one, and Globe.ModNumber takes the new
                    ' count. That number stamps the archived header, lines and credit/debit rows,
                    ' so each modification's archive can be told apart. For example, a second
                    ' modification moves Grncount from 1 to 2 and ModNumber becomes 2.
                    Ds1 = Util.GetDataSet4Query("Select * from PurchaseModifiedInformation where Grnnumber=" & GRNNumber & " and InvoiceSeries='" & EscapeSqlLiteral(SeriesName) & "' and grndate='" & Util.FormatDateParameter(GRNDate) & "'  and SeriesTransId=" & Tid, Con, Trn)
                    Dt1 = Ds1.Tables(0)
                    ' Only exactly one counter row counts as existing. With zero rows, or with
                    ' duplicates, the Else branch writes a new counter row that starts at 1.
                    If Dt1.Rows.Count = 1 Then
                        NPurchaseModifiedInformation = New PurchaseModifiedInformation("Grnnumber=" & GRNNumber & " and InvoiceSeries='" & EscapeSqlLiteral(Trim(SeriesName)) & "' and grndate='" & Util.FormatDateParameter(GRNDate) & "' and SeriesTransId=" & Tid, Con, Trn, True)
                        Globe.ModNumber = NPurchaseModifiedInformation.Grncount + 1
                        NPurchaseModifiedInformation.Grncount = NPurchaseModifiedInformation.Grncount + 1
                        NPurchaseModifiedInformation.Lastmodifieddate = Format(Util.GetDate(Nothing, Nothing, ""), "dd/MM/yy")
                        NPurchaseModifiedInformation.Lastmodifiedtime = Util.GetDateTime(Nothing, Nothing)
                        NPurchaseModifiedInformation.LastModifieduser = Util.UserName
                        NPurchaseModifiedInformation.Update()
                    Else
                        ' On the first modification a new counter row starts at 1.
                        NPurchaseModifiedInformation = New PurchaseModifiedInformation(Con, Trn)
                        NPurchaseModifiedInformation.Grnnumber = GRNNumber
                        NPurchaseModifiedInformation.Grndate = Format(GRNDate, "dd/MM/yy")
                        NPurchaseModifiedInformation.InvoiceSeries = SeriesName
                        NPurchaseModifiedInformation.SeriesTransID = Tid
                        NPurchaseModifiedInformation.Grncount = 1
                        Globe.ModNumber = 1
                        NPurchaseModifiedInformation.LastModifieduser = Util.UserName
                        NPurchaseModifiedInformation.Lastmodifieddate = Format(Util.GetDate(Nothing, Nothing, ""), "dd/MM/yy")
                        NPurchaseModifiedInformation.Lastmodifiedtime = Util.GetDateTime(Nothing, Nothing)
                        NPurchaseModifiedInformation.Update()
                    End If

                    ' Only the Id and ProductCode of the live lines are read here. Each line is
                    ' reloaded by Id below. A document with no live lines gets no archive header
                    ' and no archive lines.
                    Ds1 = Util.GetDataSet4Query("Select ID,ProductCode from dvw_PurchaseTrans where Grnnumber=" & GRNNumber & " and InvoiceSeries='" & EscapeSqlLiteral(SeriesName) & "' and grndate='" & Util.FormatDateParameter(GRNDate) & "' and TransactionValidity=0 and SeriesTransId=" & Tid, Con, Trn)
                    Dt1 = Ds1.Tables(0)
                    If Dt1.Rows.Count > 0 Then
                        ' The archive header takes the live header's business fields, cleared save
                        ' tags and Globe.ModNumber. Its cancel fields get the current user, date
                        ' and time, so the archived copy records who cancelled it and when.
                        MIndent = New MIndentInformation(Con, Trn)
                        MIndent.Grnnumber = Indent1.Grnnumber
                        MIndent.Grndate = Indent1.Grndate
                        MIndent.Suppliercode = Indent1.Suppliercode
                        ' DivisionCode is archived only when the "firm Operation" option equals 2.
                        If Val(Util.GetOptionParameter(1, "firm Operation", True, False, Nothing, Nothing, Nothing)) = 2 Then
                            If Not Indent1.DivisionCode Is Nothing Then MIndent.DivisionCode = Indent1.DivisionCode
                        End If
                        MIndent.Discountpercentage = Indent1.Discountpercentage
                        MIndent.Discountamount = Indent1.Discountamount
                        MIndent.DcSaveTag = False
                        MIndent.TransItSaveTag = False
                        MIndent.TempSaveTag = 0
                        MIndent.ModifyNumber = Globe.ModNumber
                        MIndent.Invoicenumber = Indent1.Invoicenumber
                        MIndent.Invoiceamount = Indent1.Invoiceamount
                        ' Empty is never assigned, so it holds the default Date value. Dates still
                        ' at that default are not copied, and the archive field is left unset.
                        If Indent1.Invoicedate <> Empty Then MIndent.Invoicedate = Indent1.Invoicedate
                        If Indent1.Duedate <> Empty Then MIndent.Duedate = Indent1.Duedate
                        MIndent.Grossamount = Indent1.Grossamount
                        MIndent.Netamount = Indent1.Netamount
                        MIndent.Nettax = Indent1.Nettax
                        MIndent.Othercredits = Indent1.Othercredits
                        MIndent.Otherdebits = Indent1.Otherdebits
                        MIndent.ProductDiscount = Indent1.ProductDiscount
                        MIndent.Invoicestatus = Indent1.Invoicestatus
                        MIndent.SeriesTransID = Indent1.SeriesTransID
                        MIndent.ReturnType = Indent1.ReturnType
                        MIndent.InvoiceSeries = Indent1.InvoiceSeries
                        MIndent.Totalitems = Indent1.Totalitems
                        MIndent.Totalquantity = Indent1.Totalquantity
                        MIndent.Locationid = Indent1.Locationid
                        MIndent.ProductDiscount = Indent1.ProductDiscount
                        MIndent.UserName = Indent1.UserName
                        MIndent.TransNo = Indent1.TransNo
                        MIndent.Usercancelled = Util.UserName
                        MIndent.Cancelleddate = Util.GetDate(Nothing, Nothing, "")
                        MIndent.Cancelledtime = Util.GetDateTime(Nothing, Nothing)
                        MIndent.Rod = Indent1.Rod
                        MIndent.CancelRemark = CancelRemark
                        ' Margin totals are archived for purchases only.
                        If Tid = 3 Then
                            MIndent.TotMarginPercentage = Indent1.TotMarginPercentage
                            MIndent.TotMarginValue = Indent1.TotMarginValue
                        End If
                        ' The archive header is saved inside Trn. Any later refusal or exception
                        ' that rolls back therefore removes it again.
                        MIndent.Update()


                        ' Each archive line copies its live line field by field. UserName is set
                        ' to the current login, not to the user who created the line.
                        ' InvoiceSeries comes from the SeriesName argument.
                        For CContinue = 0 To Dt1.Rows.Count - 1
                            MPurTrans = New MPurchaseTrans(Con, Trn)
                            ' Each live line is loaded by Id inside Trn. The archive copy
                            ' therefore reflects any earlier writes already made in this
                            ' transaction.
                            NPurchaseTrans1 = New PurchaseTrans("Id=" & Val(Dt1.Rows(CContinue).Item(0)), Con, Trn, False, True)
                            Ds = New DataSet
                            MPurTrans.Grnnumber = NPurchaseTrans1.Grnnumber
                            MPurTrans.Grndate = Format(NPurchaseTrans1.Grndate, "dd/MM/yy")
                            MPurTrans.Invstatus = NPurchaseTrans1.Invstatus
                            MPurTrans.ReturnType = NPurchaseTrans1.ReturnType
                            MPurTrans.TempSaveTag = 0
                            MPurTrans.SeriesTransID = NPurchaseTrans1.SeriesTransID
                            MPurTrans.DcSaveTag = False
                            MPurTrans.TransItSaveTag = False
                            MPurTrans.Batchcode = NPurchaseTrans1.Batchcode
                            MPurTrans.Productcode = NPurchaseTrans1.Productcode
                            MPurTrans.Stockreceived = NPurchaseTrans1.Stockreceived
                            MPurTrans.Purchaseunit = NPurchaseTrans1.Purchaseunit
                            MPurTrans.Purchaseprice = NPurchaseTrans1.Purchaseprice
                            MPurTrans.Saleunit = NPurchaseTrans1.Saleunit
                            MPurTrans.Saleprice = NPurchaseTrans1.Saleprice
                            MPurTrans.FreeQty = NPurchaseTrans1.FreeQty
                            MPurTrans.Totalamount = NPurchaseTrans1.Totalamount
                            MPurTrans.Totaltax = NPurchaseTrans1.Totaltax
                            MPurTrans.Batchdescription = NPurchaseTrans1.Batchdescription
                            MPurTrans.Purchasetaxcode = NPurchaseTrans1.Purchasetaxcode
                            MPurTrans.Salestaxcode = NPurchaseTrans1.Salestaxcode
                            MPurTrans.Schedulecode = NPurchaseTrans1.Schedulecode
                            MPurTrans.Taxid = NPurchaseTrans1.Taxid
                            If NPurchaseTrans1.Expirydate <> Empty Then MPurTrans.Expirydate = NPurchaseTrans1.Expirydate
                            MPurTrans.Itemcost = NPurchaseTrans1.Itemcost
                            MPurTrans.MRP = NPurchaseTrans1.MRP
                            MPurTrans.Surchargeaftertax = NPurchaseTrans1.Surchargeaftertax
                            MPurTrans.Surchargeaftertax = NPurchaseTrans1.Surchargebeforetax
                            MPurTrans.Margin = NPurchaseTrans1.Margin
                            MPurTrans.MarginOnCost = NPurchaseTrans1.MarginOnCost
                            MPurTrans.MarginOnSale = NPurchaseTrans1.MarginOnSale
                            MPurTrans.DiscountAmount = NPurchaseTrans1.DiscountAmount
                            MPurTrans.DueQty = NPurchaseTrans1.DueQty
                            MPurTrans.Taxamount = NPurchaseTrans1.Taxamount
                            MPurTrans.ExiseDuty = NPurchaseTrans1.ExiseDuty
                            If NPurchaseTrans1.Lastreceiveddate <> Empty Then MPurTrans.Lastreceiveddate = NPurchaseTrans1.Lastreceiveddate
                            MPurTrans.Locationid = NPurchaseTrans1.Locationid
                            MPurTrans.UserName = Util.LoginName
                            MPurTrans.Cstamount = NPurchaseTrans1.Cstamount
                            MPurTrans.TaxonMRP = NPurchaseTrans1.TaxonMRP
                            MPurTrans.Tngstamount = NPurchaseTrans1.Tngstamount
                            MPurTrans.Averagediscount = NPurchaseTrans1.Averagediscount
                            MPurTrans.POId = NPurchaseTrans1.POId
                            MPurTrans.RetailPrice = NPurchaseTrans1.RetailPrice
                            MPurTrans.ConsumerOffer = NPurchaseTrans1.ConsumerOffer
                            ' RackCode is copied only together with SubLocation. A line with no
                            ' SubLocation leaves both archive fields unset.
                            If Not NPurchaseTrans1.SubLocation Is Nothing Then
                                MPurTrans.SubLocation = NPurchaseTrans1.SubLocation
                                MPurTrans.RackCode = NPurchaseTrans1.RackCode
                            End If
                            MPurTrans.FSF = NPurchaseTrans1.FSF
                            If NPurchaseTrans1.MfrDate <> Empty Then MPurTrans.MfrDate = NPurchaseTrans1.MfrDate
                            MPurTrans.InvoiceSeries = SeriesName
                            MPurTrans.ConvFactor = NPurchaseTrans1.ConvFactor
                            MPurTrans.ModifyNumber = Globe.ModNumber
                            MPurTrans.MainProductCode = NPurchaseTrans1.MainProductCode
                            MPurTrans.FreeProductCode = NPurchaseTrans1.FreeProductCode
                            MPurTrans.BulkQty = NPurchaseTrans1.BulkQty
                            MPurTrans.LooseQty = NPurchaseTrans1.LooseQty
                            MPurTrans.TransNo = NPurchaseTrans1.TransNo
                            MPurTrans.ProductDiscPercent = NPurchaseTrans1.ProductDiscPercent
                            MPurTrans.DiscountStockInSchemes = NPurchaseTrans1.DiscountStockInSchemes
                            MPurTrans.FreeStockInSchemes = NPurchaseTrans1.FreeStockInSchemes
                            MPurTrans.CESSAount = NPurchaseTrans1.CESSAmount
                            MPurTrans.TradeDiscPercent = NPurchaseTrans1.TradeDiscPercent
                            MPurTrans.SconST = NPurchaseTrans1.SconST
                            ' Gift voucher and gift card ranges are archived for purchases only.
                            If Tid = 3 And Not NPurchaseTrans1.GiftVoucherRange Is Nothing Then
                                MPurTrans.GiftVoucherRange = NPurchaseTrans1.GiftVoucherRange
                            End If
                            ' The reference fields are copied only when both ReferenceType and
                            ' ReferenceNumber are present.
                            If Not NPurchaseTrans1.ReferenceType Is Nothing AndAlso Not NPurchaseTrans1.ReferenceNumber Is Nothing Then
                                MPurTrans.ReferenceNumber = NPurchaseTrans1.ReferenceNumber
                                MPurTrans.ReferenceDate = NPurchaseTrans1.ReferenceDate
                                MPurTrans.Referencetype = NPurchaseTrans1.ReferenceType
                            End If
                            ' Scheme group and the two rates are archived for purchases and
                            ' transfer-ins, but not for returns.
                            If Tid = 4 Then
                            Else
                                MPurTrans.FreeProductCode = NPurchaseTrans1.FreeProductCode
                                MPurTrans.SchemeGroupId = NPurchaseTrans1.FreeProductGroupId
                                MPurTrans.Rate1 = NPurchaseTrans1.Rate1
                                MPurTrans.Rate2 = NPurchaseTrans1.Rate2
                            End If
                            MPurTrans.FreeSchemeCode = NPurchaseTrans1.FreeSchemeCode
                            MPurTrans.FreeVat = NPurchaseTrans1.FreeVat
                            MPurTrans.OriginalPurchaseUnit = NPurchaseTrans1.OriginalPurchaseUnit
                            MPurTrans.OriginalSaleUnit = NPurchaseTrans1.OriginalSaleUnit
                            ' A UniqueRefNumber of DBNull, "0" or "" is treated as no reference,
                            ' and its date is not copied.
                            If Not IsDBNull(NPurchaseTrans1.UniqueRefNumber) AndAlso NPurchaseTrans1.UniqueRefNumber <> "0" AndAlso NPurchaseTrans1.UniqueRefNumber <> "" Then
                                MPurTrans.UniqueRefNumber = NPurchaseTrans1.UniqueRefNumber
                                MPurTrans.UniqueRefDate = NPurchaseTrans1.UniqueRefDate
                            End If
                            If Tid = 3 And Not NPurchaseTrans1.GiftCardRange Is Nothing Then
                                MPurTrans.GiftCardRange = NPurchaseTrans1.GiftCardRange
                            End If

                            MPurTrans.BatchSerialGroupId = NPurchaseTrans1.BatchSerialGroupId
                            ' Each archived line is saved before the next live line is loaded. The
                            ' live lines are only copied here and are deleted later, one by one,
                            ' in the reversal loops.
                            MPurTrans.Update()
                        Next
                    End If
                    ' The header is read again inside the transaction. If another session
                    ' cancelled it after the first check, the rollback also removes the archive
                    ' rows just written.
                    Indent = New IndentInformation("GrnNumber=" & GRNNumber & " and GrnDate='" & Util.FormatDateParameter(GRNDate) & "'and SeriesTransId=" & Tid & " and InvoiceSeries='" & EscapeSqlLiteral(SeriesName) & "'", Con, Trn, False, True)
                    If Indent.TransactionValidity = True Then
                        ' A cancelled return (Tid 4) takes no branch here, so it is rolled back
                        ' and exits without any message.
                        If Tid = 3 Then
                            XtraMessageBox.Show("Invoice Already Cancelled! Cann't Be Modified", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ElseIf Tid = 12 Then
                            XtraMessageBox.Show("Transfer In Already Cancelled! Cann't Be Modified", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                        Dt.Dispose()
                        Ds.Dispose()
                        Trn.Rollback()
                        Exit Function
                    End If

                    Ds = New DataSet
                    Dt = New DataTable
                    DS3 = New DataSet
                    DT3 = New DataTable
                    Dim numSeries3 As NumberSeries
                    ' PBNO is read as the last code for terminal 1 of the series found by
                    ' TransId=17, plus one. At the end, LastBillNo is set to PBNO - 1, which puts
                    ' the counter back to the value read here.
                    numSeries3 = New NumberSeries("TransId=17", Con, Trn, False)
                    NSeriesTerminal = New NumberSeries4Terminal(Con, Trn)
                    Dim PBNO As Integer
                    ' For example, a last code of 57 gives PBNO 58. The final write then sets
                    ' LastBillNo to 57 again.
                    PBNO = (NumberSeries4Terminal.GetLastCode(Con, Trn, "TerminalNo=1 and SeriesName='" & numSeries3.SeriesName & "'"))
                    PBNO = PBNO + 1
                    ' Purchases and transfer-ins take this branch. Returns take the final Else
                    ' branch further down.
                    If Tid = 3 Or Tid = 12 Then
                        DS2 = New DataSet
                        DT2 = New DataTable
                        ' This line query runs without the open transaction, and it has no
                        ' validity filter.
                        DS2 = Util.GetDataSet4Query("Select * from dvw_PurchaseTrans where GrnNumber=" & GRNNumber & " and GrnDate='" & Util.FormatDateParameter(GRNDate) & "'and SeriesTransId=" & Tid & " and InvoiceSeries='" & EscapeSqlLiteral(SeriesName) & "'")
                        DT2 = DS2.Tables(0)
                        ' When the line query finds no lines, the line reversal, supplier update,
                        ' note release and return cancellation are all skipped. Tax breakup,
                        ' credit/debit rows, the counter and the header are still handled further
                        ' down.
                        If DT2.Rows.Count > 0 Then
                            ' For purchases, the line reversal, the supplier update and the
                            ' credit-note release all run only when RestorePendingSupplierDc
                            ' returns True. Transfer-ins skip that call. In both cases the header
                            ' is still deleted at the end.
                            If Tid = 12 OrElse RestorePendingSupplierDc(GRNNumber, GRNDate, SeriesName, Con, Trn, False) Then
                                ' Negative-stock adjustments tied to this document are restored
                                ' before any batch stock is reduced.
                                RestoreNegativeStockAdjustment(GRNNumber, GRNDate, SeriesName, Con, Trn, False)
                                ' Each line is handled in full before the next one starts:
                                ' statistics, stock, past-month revaluation, batch value and
                                ' delete.
                                For CContinue = 0 To Val(DT2.Rows.Count) - 1
                                    Pcode = Val(DT2.Rows(CContinue).Item("ProductCode"))
                                    Bcode = Val(DT2.Rows(CContinue).Item("BatchCode"))
                                    ' When the fifth column of the view row is DBNull, only the
                                    ' received quantity counts. Otherwise free quantity is added
                                    ' in sale units. For example, 10 received at PurchaseUnit 12
                                    ' with FreeQty 1 gives GrnGRQty = 120 + 12 = 132 and
                                    ' BilledFree = 12.
                                    If IsDBNull(DT2.Rows(CContinue).Item(4)) Then
                                        GrnGRQty = Val(DT2.Rows(CContinue).Item("StockReceived")) * Val(DT2.Rows(CContinue).Item("PurchaseUnit"))
                                    Else
                                        GrnGRQty = Val(DT2.Rows(CContinue).Item("StockReceived")) * Val(DT2.Rows(CContinue).Item("PurchaseUnit")) + Val(DT2.Rows(CContinue).Item("FreeQty")) * Val(DT2.Rows(CContinue).Item("PurchaseUnit"))
                                        BilledFree = Val(DT2.Rows(CContinue).Item("FreeQty")) * Val(DT2.Rows(CContinue).Item("PurchaseUnit"))
                                    End If
                                    ' The product is loaded only to supply its AllowNegativeStock
                                    ' flag for the CStock test further down.
                                    NProduct = New Product("ProductCode=" & Pcode, Con, Trn, False)
                                    ' The line object supplies Totalamount, Totaltax, Invstatus
                                    ' and ProductDiscPercent for the reversals, and it is the
                                    ' object deleted at the end of the loop body.
                                    NPurchaseTrans1 = New PurchaseTrans("Id=" & Val(DT2.Rows(CContinue).Item("ID")), Con, Trn, False, True)
                                    ' Lines with ReferenceType "R" skip all stock and statistics
                                    ' reversal. They are only deleted at the end of the loop body.
                                    If IsDBNull(DT2.Rows(CContinue).Item("ReferenceType")) OrElse DT2.Rows(CContinue).Item("ReferenceType") <> "R" Then
                                        ' The monthly statistics row is the one for the header's
                                        ' GRN month. If it is missing, it is created and then
                                        ' loaded.
                                        Condition = "ProductCode=" & Val(DT2.Rows(CContinue)("ProductCode")) & " and MonthOfStatistics='" & Format(Indent.Grndate, "MM/01/yy") & "'"
                                        Try
                                            ' Only ProductTransNotFoundException is caught here.
                                            ' Any other failure reaches the outer handlers, which
                                            ' roll back the whole cancellation.
                                            NProductTrans = New ProductTrans(Condition, Con, Trn, True)
                                        Catch M As ProductTransNotFoundException
                                            Call Util.CreateProductTrans(Indent.Grndate, CInt(Val(DT2.Rows(CContinue)("ProductCode"))), Con, Trn, Nothing, True)
                                            NProductTrans = New ProductTrans(Condition, Con, Trn, True)
                                        End Try
                                        ' A purchase line takes its quantity, value and VAT off
                                        ' the purchase totals. The "WithoutReturn" totals change
                                        ' only for positive quantities. Replacement ("RP")
                                        ' quantity is kept at 0 or above. The transaction count
                                        ' never goes below 0.
                                        If Tid = 3 Then
                                            If NProductTrans.PurchaseTransactionCount > 0 Then NProductTrans.PurchaseTransactionCount = NProductTrans.PurchaseTransactionCount - 1
                                            NProductTrans.PurchaseQuantity = NProductTrans.PurchaseQuantity - GrnGRQty
                                            NProductTrans.PurchaseValue = NProductTrans.PurchaseValue - NPurchaseTrans1.Totalamount
                                            NProductTrans.PurchaseVAT = NProductTrans.PurchaseVAT - NPurchaseTrans1.Totaltax
                                            If GrnGRQty > 0 Then
                                                NProductTrans.PurchaseValueWithoutReturn = NProductTrans.PurchaseValueWithoutReturn - NPurchaseTrans1.Totalamount
                                                NProductTrans.PurchaseVATWithoutReturn = NProductTrans.PurchaseVATWithoutReturn - NPurchaseTrans1.Totaltax
                                                NProductTrans.PurchaseQuantityWithoutReturn = NProductTrans.PurchaseQuantityWithoutReturn - GrnGRQty
                                            End If
                                            If NPurchaseTrans1.Invstatus = "RP" Then
                                                NProductTrans.PurchaseReplacementQty = NProductTrans.PurchaseReplacementQty - GrnGRQty
                                                If NProductTrans.PurchaseReplacementQty < 0 Then NProductTrans.PurchaseReplacementQty = 0
                                            End If
                                        Else
                                            ' Transfer-in totals have no zero floor and no
                                            ' WithoutReturn variant, unlike the purchase totals
                                            ' above.
                                            NProductTrans.TransferInQuantity = NProductTrans.TransferInQuantity - GrnGRQty
                                            NProductTrans.TransferInVAT = NProductTrans.TransferInVAT - NPurchaseTrans1.Totaltax
                                            NProductTrans.TransferInValue = NProductTrans.TransferInValue - NPurchaseTrans1.Totalamount
                                        End If

                                        ' A gift-voucher line is refused, rolling back the whole
                                        ' cancellation, when CheckGiftVoucherBatch returns False.
                                        ' Otherwise the voucher batch is cancelled, the statistics
                                        ' are saved, the current month's stock value is recomputed
                                        ' and the line is deleted. Normal stock reversal is
                                        ' skipped.
                                        If Tid = 3 AndAlso Not IsDBNull(DT2.Rows(CContinue).Item("GiftVoucherRange")) AndAlso Trim(DT2.Rows(CContinue).Item("GiftVoucherRange")) <> "" Then
                                            If Not CheckGiftVoucherBatch(Con, Trn, DT2.Rows(CContinue)) Then
                                                Trn.Rollback()
                                                XtraMessageBox.Show("Gift Voucher Already Billed! Modification Not Allowed!" & Val(DT2.Rows(CContinue).Item(0)), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                Exit Function
                                            End If
                                            If CancellGiftVoucherBatch(Con, Trn, DT2.Rows(CContinue)) = True Then
                                                Try
                                                    NProductTrans.Update()
                                                    ' The first of the current month is passed, so only
                                                    ' the current month's product stock value is
                                                    ' recomputed for gift-voucher lines. The past-month
                                                    ' revaluation loop further down is skipped by the
                                                    ' GoTo.
                                                    Call ProductTrans.UpdateStockValue(CDate(Format(Util.GetDate(Nothing, Nothing, ""), "01/MM/yy")), Pcode, Con, Trn)
                                                    NPurchaseTrans1.Delete()
                                                Catch M As Exception
                                                    Trn.Rollback()
                                                    XtraMessageBox.Show("Gift Voucher Product Modification Falied!" & Val(DT2.Rows(CContinue).Item("ProductCode")), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                    Exit Function
                                                End Try
                                            Else
                                                Trn.Rollback()
                                                XtraMessageBox.Show("Gift Voucher Product Modification Falied!" & Val(DT2.Rows(CContinue).Item("ProductCode")), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                Exit Function
                                            End If
                                            ' LineContinue sits after the Delete at the end of the
                                            ' loop body, so this line is not deleted a second
                                            ' time.
                                            GoTo LineContinue
                                        End If
                                        ' Gift-card lines follow the same rules as gift-voucher
                                        ' lines, using the card check and cancel calls.
                                        If Tid = 3 AndAlso Not IsDBNull(DT2.Rows(CContinue).Item("GiftCardRange")) AndAlso Trim(DT2.Rows(CContinue).Item("GiftCardRange")) <> "" Then
                                            If Not CheckGiftCardBatch(Con, Trn, DT2.Rows(CContinue)) Then
                                                Trn.Rollback()
                                                XtraMessageBox.Show("Gift Card Already Billed! Modification Not Allowed!" & Val(DT2.Rows(CContinue).Item(0)), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                Exit Function
                                            End If
                                            If CancellGiftCardBatch(Con, Trn, DT2.Rows(CContinue)) = True Then
                                                Try
                                                    NProductTrans.Update()
                                                    Call ProductTrans.UpdateStockValue(CDate(Format(Util.GetDate(Nothing, Nothing, ""), "01/MM/yy")), Pcode, Con, Trn)
                                                    NPurchaseTrans1.Delete()
                                                Catch M As Exception
                                                    Trn.Rollback()
                                                    XtraMessageBox.Show("Gift Card Product Modification Falied!" & Val(DT2.Rows(CContinue).Item("ProductCode")), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                    Exit Function
                                                End Try
                                            Else
                                                Trn.Rollback()
                                                XtraMessageBox.Show("Gift Card Product Modification Falied!" & Val(DT2.Rows(CContinue).Item("ProductCode")), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                Exit Function
                                            End If
                                            GoTo LineContinue
                                        End If

                                        ' When the line carries a product discount percent, its
                                        ' whole received quantity, without free goods, is taken
                                        ' off discount stock. For example, 10 × 12 = 120.
                                        ' Otherwise GrnFFQty stays 0.
                                        GrnFFQty = 0
                                        If NPurchaseTrans1.ProductDiscPercent <> 0 Then
                                            GrnFFQty = Val(DT2.Rows(CContinue).Item("StockReceived")) * Val(DT2.Rows(CContinue).Item("PurchaseUnit"))
                                        End If

                                        ' Lines with ReferenceType "DC" are put back into
                                        ' DCTemporaryStock and TemporaryStock instead of being
                                        ' taken off stock. A DBNull ReferenceType counts as not
                                        ' "DC".
                                        Adjusted = False
                                        If Not IsDBNull(DT2.Rows(CContinue).Item("ReferenceType")) Then
                                            If DT2.Rows(CContinue).Item("ReferenceType") = "DC" Then
                                                Adjusted = True
                                            Else
                                                Adjusted = False
                                            End If
                                        End If
                                        NBatch = New Batch("BatchCode=" & Val(DT2.Rows(CContinue).Item("BatchCode")), Con, Trn, True, False)
                                        ' Non-DC purchase lines either move the return totals or
                                        ' go through the division statistics and the
                                        ' temporary-stock check. Transfer-in lines go through the
                                        ' temporary-stock check. All of them then reach the
                                        ' real-stock test below.
                                        If Not Adjusted Then
                                            If Tid = 3 Then
                                                ' GrnGRQty is negative for a return line inside a
                                                ' purchase that has no ReferenceNumber. Those lines
                                                ' move the return totals by their signed amounts.
                                                If GrnGRQty < 0 And IsDBNull(DT2.Rows(CContinue).Item("ReferenceNumber")) Then
                                                    NProductTrans.PurchaseReturnQuantity = NProductTrans.PurchaseReturnQuantity + GrnGRQty
                                                    NProductTrans.PurchaseReturnValue = NProductTrans.PurchaseReturnValue + Val(DT2.Rows(CContinue).Item("TotalAmount"))
                                                    NProductTrans.PurchaseReturnVAT = NProductTrans.PurchaseReturnVAT + Val(DT2.Rows(CContinue).Item("TotalTax"))
                                                Else
                                                    ' Division statistics are reversed only for lines
                                                    ' with a non-empty DivisionCode. A GRN before today
                                                    ' hits the previous-day columns, and a GRN dated
                                                    ' today hits the today columns. A GRN before the
                                                    ' first of the current month also hits the
                                                    ' previous-month columns of every later month.
                                                    If Not IsDBNull(DT2.Rows(CContinue).Item("DivisionCode")) AndAlso DT2.Rows(CContinue).Item("DivisionCode") <> "" Then
                                                        If GRNDate < Util.GetDate(Nothing, Nothing, "") Then
                                                            Condition = "DivisionCode='" & DT2.Rows(CContinue).Item("DivisionCode") & "'"
                                                            ' The division row for the header's GRN month is the
                                                            ' one changed. The tax and value come straight from
                                                            ' the view row's TotalTax and TotalAmount.
                                                            Condition = Condition & " And MonthOfStatistics='" & Format(Indent.Grndate, "MM/01/yy") & "'"
                                                            Sql = "PurchaseTaxcollecteduptopreviousday=PurchaseTaxcollecteduptopreviousday-" & DT2.Rows(CContinue).Item("TotalTax")
                                                            Sql = Sql & ", Purchasevaluepreviousday=Purchasevaluepreviousday-" & DT2.Rows(CContinue).Item("TotalAmount")
                                                            Util.Update("DivisionTrans", Sql, Con, Trn, Condition, Nothing)
                                                        End If
                                                        If GRNDate = Util.GetDate(Nothing, Nothing, "") Then
                                                            Condition = "DivisionCode='" & DT2.Rows(CContinue).Item("DivisionCode") & "'"
                                                            Condition = Condition & " And MonthOfStatistics='" & Format(Indent.Grndate, "MM/01/yy") & "'"
                                                            Sql = "PurchaseTaxCollectedToday=PurchaseTaxCollectedToday-" & DT2.Rows(CContinue).Item("TotalTax")
                                                            Sql = Sql & ", PurchaseValueToday=PurchaseValueToday-" & DT2.Rows(CContinue).Item("TotalAmount")
                                                            Util.Update("DivisionTrans", Sql, Con, Trn, Condition, Nothing)
                                                        End If
                                                        If GRNDate < CDate(Format(Util.GetDate(Nothing, Nothing, ""), "MM/01/yy")) Then
                                                            Condition = "DivisionCode='" & DT2.Rows(CContinue).Item("DivisionCode") & "'"
                                                            Condition = Condition & " And MonthOfStatistics>'" & Format(Indent.Grndate, "MM/01/yy") & "'"

                                                            Sql = "PurchaseTaxCollectedUptoPreviousMonth=PurchaseTaxCollectedUptoPreviousMonth-" & DT2.Rows(CContinue).Item("TotalTax")
                                                            Sql = Sql & ", PurchaseValuePreviousMonth=PurchaseValuePreviousMonth-" & DT2.Rows(CContinue).Item("TotalAmount")
                                                            Util.Update("DivisionTrans", Sql, Con, Trn, Condition, Nothing)
                                                        End If
                                                        Condition = "DivisionCode='" & DT2.Rows(CContinue).Item("DivisionCode") & "'"

                                                        Condition = Condition & " And MonthOfStatistics>='" & Format(Indent.Grndate, "MM/01/yy") & "'"
                                                        Util.Update("DivisionTrans", Sql, Con, Trn, Condition, Nothing)
                                                    End If

                                                    ' A negative result is the part of this receipt that
                                                    ' was used to cover temporary stock. That part goes
                                                    ' back to temporary stock and comes off GrnGRQty, so
                                                    ' it is not also taken off real stock. For example,
                                                    ' GrnGRQty 132 with an adjustment of -20 leaves 112
                                                    ' to remove and adds 20 to TemporaryStock.
                                                    ADjustedTempStock = Util.GetAdjustedTempStkInInvoice(CStr(DT2.Rows(CContinue)("TransNo")), GRNDate, CInt(Pcode), CInt(Bcode), Con, Trn, Remark)
                                                    If ADjustedTempStock < 0 Then
                                                        GrnGRQty = GrnGRQty + ADjustedTempStock
                                                        NProductTrans.TemporaryStock = NProductTrans.TemporaryStock + Math.Abs(ADjustedTempStock)
                                                        Util.UpdateTempStock(CLng(Val(DT2.Rows(CContinue)("BatchCode"))), Math.Abs(ADjustedTempStock), GRnNum1, CDate(Format(GRNDate, "dd/MM/yy")), "P", Con, Trn, 0, 0, 0, 0, 2, "", GRNDate, 0)
                                                        ' For example, with an adjustment of -20, a product
                                                        ' row holding TemporaryStock 15 becomes 0, and one
                                                        ' holding 30 becomes 10.
                                                        Sql = "TemporaryStock=(Case When TemporaryStock- " & Math.Abs(ADjustedTempStock) & ">0 Then TemporaryStock-" & Math.Abs(ADjustedTempStock) & " Else 0 End)"
                                                        Condition = "ProductCode=" & DT2.Rows(CContinue)("ProductCode")
                                                        Condition = Condition & " And MonthOfStatistics>='" & Format(Indent.Grndate, "MM/01/yy") & "'"
                                                        Util.Update("ProductTrans", Sql, Con, Trn, Condition, Nothing)
                                                    End If
                                                End If
                                            Else
                                                ' Transfer-ins go through the same temporary-stock
                                                ' check as purchase lines.
                                                ADjustedTempStock = Util.GetAdjustedTempStkInInvoice(CStr(DT2.Rows(CContinue)("TransNo")), GRNDate, CInt(Pcode), CInt(Bcode), Con, Trn, Remark)
                                                If ADjustedTempStock < 0 Then
                                                    GrnGRQty = GrnGRQty + ADjustedTempStock
                                                    NProductTrans.TemporaryStock = NProductTrans.TemporaryStock + Math.Abs(ADjustedTempStock)

                                                    Util.UpdateTempStock(CLng(Val(DT2.Rows(CContinue)("BatchCode"))), Math.Abs(ADjustedTempStock), GRnNum1, CDate(Format(GRNDate, "dd/MM/yy")), "P", Con, Trn, 0, 0, 0, 0, 2, "", GRNDate, 0)
                                                    Sql = "TemporaryStock=(Case When TemporaryStock- " & Math.Abs(ADjustedTempStock) & ">0 Then TemporaryStock-" & Math.Abs(ADjustedTempStock) & " Else 0 End)"
                                                    Condition = "ProductCode=" & DT2.Rows(CContinue)("ProductCode")
                                                    Condition = Condition & " And MonthOfStatistics>='" & Format(Indent.Grndate, "MM/01/yy") & "'"
                                                    Util.Update("ProductTrans", Sql, Con, Trn, Condition, Nothing)
                                                End If
                                            End If
                                            ' Real stock is reduced only for positive quantities,
                                            ' or for negative ones without a ReferenceNumber. A
                                            ' zero-quantity line changes no stock.
                                            If GrnGRQty > 0 Or (GrnGRQty < 0 And IsDBNull(DT2.Rows(CContinue).Item("ReferenceNumber"))) Then
                                                Para = New MyParameterCollection
                                                Para.Add(New MyParameter("@BatchCode", DT2.Rows(CContinue)("BatchCode")))
                                                Para.Add(New MyParameter("@MonthOfStatistics", Util.FormatDateParameter(Indent.Grndate)))
                                                ' The first column of dsp_GetMinStock caps the stock
                                                ' removed and the second caps the free stock
                                                ' removed, but only when negative stock is not
                                                ' allowed. Any excess is recorded instead. For
                                                ' example, GrnGRQty 132 against a cap of 100 removes
                                                ' 100 and books 32 as temporary stock.
                                                DS3 = Util.GetDataSet4SP("dsp_GetMinStock", Para, Con, Trn)
                                                DT3 = DS3.Tables(0)
                                                ' ISStockValueUpdated is reset for each line, so
                                                ' only this line's excess over the cap is booked as
                                                ' temporary stock below.
                                                ISStockValueUpdated = 0
                                                ' CStock is 1 only when the global "Allow Negative
                                                ' Stock" option is 1 and the product also allows it.
                                                ' Every CASE below then lets the value go negative.
                                                ' With CStock 0, each result is held at 0.
                                                If Val(Util.GetOptionParameter(1, "Allow Negative Stock", False, False, Nothing, Nothing, Nothing)) = 1 And NProduct.AllowNegativeStock = True Then
                                                    CStock = 1
                                                Else : CStock = 0
                                                End If
                                                If GrnGRQty > DS3.Tables(0).Rows(0).Item(0) And CStock = 0 Then
                                                    Isadjusted = True
                                                    ISStockValueUpdated = GrnGRQty - DS3.Tables(0).Rows(0).Item(0)
                                                    GrnGRQty = DS3.Tables(0).Rows(0).Item(0)
                                                Else : Isadjusted = False
                                                End If
                                                ' AdjustedService is reset for each line in the same
                                                ' way. For example, BilledFree 12 against a
                                                ' free-stock cap of 5 removes 5 and sends 7 to
                                                ' TempFreeStock.
                                                AdjustedService = 0
                                                If BilledFree > DS3.Tables(0).Rows(0).Item(1) And CStock = 0 Then
                                                    AdjustedService = BilledFree - DS3.Tables(0).Rows(0).Item(1)
                                                    BilledFree = DS3.Tables(0).Rows(0).Item(1)
                                                End If
                                                ' These in-memory changes apply to the GRN-month
                                                ' ProductTrans row loaded earlier. GrnFFQty is 0
                                                ' unless the line has a product discount, so most
                                                ' lines leave both values unchanged.
                                                NProductTrans.DiscountStock = NProductTrans.DiscountStock - GrnFFQty
                                                NProductTrans.DiscountStockPurchase = NProductTrans.DiscountStockPurchase - GrnFFQty
                                                ' This one SET clause is applied to MonthEndBatches
                                                ' from the GRN month onward, to Batches and to
                                                ' H_Batches. For example, FreeStock 5 minus
                                                ' BilledFree 12 with CStock 0 becomes 0.
                                                Sql = "Stock=IsNull(Stock,0) - " & CStr(GrnGRQty)
                                                Sql = Sql & ", FreeStock=(Case When IsNull(FreeStock,0)- " & CStr(BilledFree) & ">0 Or " & CStock & "=1 Then IsNull(FreeStock,0)- " & CStr(BilledFree) & " Else 0 End)"
                                                Sql = Sql & ", DisStock=(Case When IsNull(DisStock,0)- " & CStr(GrnFFQty) & ">0 Or " & CStock & "=1 Then IsNull(DisStock,0)- " & CStr(GrnFFQty) & " Else 0 End)"
                                                Condition = "BatchCode=" & DT2.Rows(CContinue)("BatchCode")
                                                Condition = Condition & " And MonthOfStatistics>='" & Format(Indent.Grndate, "MM/01/yy") & "'"
                                                ' The same SET clause is applied unchanged to
                                                ' MonthEndBatches, Batches and H_Batches, so all
                                                ' three tables must have the Stock, FreeStock and
                                                ' DisStock columns.
                                                Util.Update("MonthEndBatches", Sql, Con, Trn, Condition, Nothing)
                                                Util.Update("Batches", Sql, Con, Trn, "BatchCode=" & DT2.Rows(CContinue)("BatchCode"), Nothing)
                                                Util.Update("H_Batches", Sql, Con, Trn, "BatchCode=" & DT2.Rows(CContinue)("BatchCode"), Nothing)
                                                ' The product's monthly rows get the same reduction
                                                ' from the GRN month onward, with the same zero
                                                ' floor on free and discount stock.
                                                Sql = "StockInHand=IsNull(StockInHand,0) - " & CStr(GrnGRQty)
                                                Sql = Sql & ", FreeStockInHand=(Case When IsNull(FreeStockInHand,0)- " & CStr(BilledFree) & ">0 Or " & CStock & "=1 Then IsNull(FreeStockInHand,0)- " & CStr(BilledFree) & " Else 0 End)"
                                                Sql = Sql & ", DiscountStock=(Case When IsNull(DiscountStock,0)- " & CStr(GrnFFQty) & ">0 Or " & CStock & "=1 Then IsNull(DiscountStock,0)- " & CStr(GrnFFQty) & " Else 0 End)"
                                                ' FreeStockReceivedOnPurchase gets the same
                                                ' BilledFree reduction and the same zero floor as
                                                ' FreeStockInHand.
                                                Sql = Sql & ", FreeStockReceivedOnPurchase=(Case When IsNull(FreeStockReceivedOnPurchase,0)- " & CStr(BilledFree) & ">0 Or " & CStock & "=1 Then ISNull(FreeStockReceivedOnPurchase,0)- " & CStr(BilledFree) & " Else 0 End)"
                                                Condition = "ProductCode=" & DT2.Rows(CContinue)("ProductCode")
                                                Condition = Condition & " And MonthOfStatistics>='" & Format(Indent.Grndate, "MM/01/yy") & "'"
                                                Util.Update("ProductTrans", Sql, Con, Trn, Condition, Nothing)
                                                ' Opening stock changes only in months after the GRN
                                                ' month, because the receipt did not count in that
                                                ' month's opening.
                                                Sql = "OpeningStock=IsNull(OpeningStock,0) - " & CStr(GrnGRQty)
                                                Condition = "ProductCode=" & DT2.Rows(CContinue)("ProductCode")
                                                Condition = Condition & " And MonthOfStatistics>'" & Format(Indent.Grndate, "MM/01/yy") & "'"
                                                Util.Update("ProductTrans", Sql, Con, Trn, Condition, Nothing)

                                                ' The capped excess is booked as temporary stock
                                                ' against the line's TransNo, and added to
                                                ' TemporaryStock in the product rows from the GRN
                                                ' month onward.
                                                If ISStockValueUpdated > 0 Then
                                                    Util.UpdateTempStock(CLng(Val(DT2.Rows(CContinue)("BatchCode"))), ISStockValueUpdated, CStr(DT2.Rows(CContinue)("TransNo")), CDate(Format(GRNDate, "dd/MM/yy")), "P", Con, Trn, 0, 0, 0, 0, 2, "", CDate(Format(GRNDate, "dd/MM/yy")), 0)
                                                    Sql = "TemporaryStock=IsNull(TemporaryStock,0)+" & ISStockValueUpdated
                                                    Condition = "ProductCode=" & DT2.Rows(CContinue)("ProductCode")
                                                    Condition = Condition & " And MonthOfStatistics>='" & Format(Indent.Grndate, "MM/01/yy") & "'"
                                                    Util.Update("ProductTrans", Sql, Con, Trn, Condition, Nothing)
                                                End If

                                                ' Free quantity over its cap goes to TempFreeStock
                                                ' in the same way.
                                                If AdjustedService > 0 Then
                                                    Sql = "TempFreeStock=IsNull(TempFreeStock,0)+" & AdjustedService
                                                    Condition = "ProductCode=" & DT2.Rows(CContinue)("ProductCode")
                                                    Condition = Condition & " And MonthOfStatistics>='" & Format(Indent.Grndate, "MM/01/yy") & "'"
                                                    Util.Update("ProductTrans", Sql, Con, Trn, Condition, Nothing)
                                                End If
                                            End If
                                        Else
                                            ' For a "DC" line whose linked sale is still valid,
                                            ' that sale's information rows and their H_ copies are
                                            ' deleted. In that case no temporary-stock entry is
                                            ' written.
                                            If Not IsDBNull(DT2.Rows(CContinue).Item("UniqueRefNumber")) AndAlso DT2.Rows(CContinue).Item("UniqueRefNumber") <> "" AndAlso DT2.Rows(CContinue).Item("UniqueRefNumber") <> "0" Then
                                                ' The linked sale is found by the line's
                                                ' UniqueRefNumber and UniqueRefDate, and it must be
                                                ' live (TransactionValidity=0). A cancelled or
                                                ' missing sale leaves Updated unchanged.
                                                DS3 = Util.GetDataSet4Query("Select * From dvw_ProductSaleInformation Where BNumber='" & DT2.Rows(CContinue)("UniqueRefNumber") & "' And TransactionDate='" & Format(DT2.Rows(CContinue)("UniqueRefDate"), "MM/dd/yy") & "' And TransactionValidity=0", Con, Trn)
                                                If DS3.Tables.Count > 0 AndAlso DS3.Tables(0).Rows.Count > 0 Then
                                                    Util.Delete("ProductSaleInformation", Con, Trn, "BNumber='" & DT2.Rows(CContinue)("UniqueRefNumber") & "' And TransactionDate='" & Format(DT2.Rows(CContinue)("UniqueRefDate"), "MM/dd/yy") & "'")
                                                    Util.Delete("H_ProductSaleInformation", Con, Trn, "BNumber='" & DT2.Rows(CContinue)("UniqueRefNumber") & "' And TransactionDate='" & Format(DT2.Rows(CContinue)("UniqueRefDate"), "MM/dd/yy") & "'")
                                                    Updated = True
                                                End If
                                            End If
                                            ' When no sale rows were deleted here, the DC quantity
                                            ' is booked as temporary stock against the document
                                            ' number. The mode argument here is 0, not the 2 used
                                            ' for the purchase-line bookings.
                                            If Not Updated Then
                                                Call Util.UpdateTempStock(CLng(DT2.Rows(CContinue)("BatchCode")), GrnGRQty, GRnNum1, GRNDate, "P", Con, Trn, 0, 0, 0, 0, 0, "", GRNDate, 0)
                                            End If
                                            ' The DC quantity goes back into both DCTemporaryStock
                                            ' and TemporaryStock for the batch, its month-end rows
                                            ' and H_Batches, and then into the product's monthly
                                            ' rows.
                                            Sql = "DCTemporaryStock=IsNull(DCTemporaryStock,0)+" & GrnGRQty
                                            Sql = Sql & ", TemporaryStock=IsNull(TemporaryStock,0)+" & GrnGRQty
                                            Condition = "BatchCode=" & DT2.Rows(CContinue)("BatchCode")
                                            Condition = Condition & " And MonthOfStatistics>='" & Format(Indent.Grndate, "MM/01/yy") & "'"
                                            Util.Update("MonthEndBatches", Sql, Con, Trn, Condition, Nothing)
                                            Util.Update("Batches", Sql, Con, Trn, "BatchCode=" & DT2.Rows(CContinue)("BatchCode"), Nothing)
                                            Util.Update("H_Batches", Sql, Con, Trn, "BatchCode=" & DT2.Rows(CContinue)("BatchCode"), Nothing)
                                            Sql = "DCTemporaryStock=ISNull(DCTemporaryStock,0)+" & GrnGRQty
                                            Sql = Sql & ", TemporaryStock=IsNull(TemporaryStock,0)+" & GrnGRQty
                                            Condition = "ProductCode=" & DT2.Rows(CContinue)("ProductCode")
                                            Condition = Condition & " And MonthOfStatistics>='" & Format(Indent.Grndate, "MM/01/yy") & "'"
                                            Util.Update("ProductTrans", Sql, Con, Trn, Condition, Nothing)
                                        End If
                                        ' This saves the GRN-month statistics changed in memory
                                        ' above: purchase or transfer-in totals, return totals,
                                        ' discount stock and temporary stock.
                                        NProductTrans.Update()
                                        ' The loop walks each month from the GRN month up to, but
                                        ' not including, the current month. In each month it
                                        ' recomputes the month-end batch value, the product stock
                                        ' value and the opening stock value. For example, a GRN on
                                        ' 15 Mar with today 10 Jun covers Mar, Apr and May. The
                                        ' date string is built day first, so CDate has to read it
                                        ' day first under the current culture. When the loop ends,
                                        ' MinDate is the first of the current month.
                                        MinDate = CDate("01/" & Month(Indent.Grndate) & "/" & Year(Indent.Grndate))
                                        While MinDate < CDate(Format(Util.GetDate(Nothing, Nothing, ""), "01/MM/yy"))
                                            Condition = "BatchCode=" & Bcode & " And MonthOfStatistics='" & Format(MinDate, "MM/01/yy") & "'"
                                            Try
                                                NMonthEndBatch = New MonthEndBatch(Condition, Con, Trn, True)
                                            Catch M As MonthEndBatchNotFoundException
                                                ' A missing month-end batch row is created before it
                                                ' is valued.
                                                Call Util.CreateMonthEndBatches(MinDate, CInt(Bcode), Con, Trn)
                                                NMonthEndBatch = New MonthEndBatch(Condition, Con, Trn, True)
                                            End Try
                                            ' The "ItemCostPercentage" option is passed as the
                                            ' costing percentage for the stock value.
                                            NMonthEndBatch.UpdateStockValue(CDbl(Util.GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing)))
                                            NMonthEndBatch.Update()
                                            ProductTrans.UpdateStockValue(MinDate, Pcode, Con, Trn)

                                            Para = New MyParameterCollection
                                            Para.Add(New MyParameter("@Pcode", Pcode))
                                            Para.Add(New MyParameter("@Monthofstatistics", Util.FormatDateParameter(MinDate)))
                                            ' The result set of this stored procedure is not read.
                                            ' Only the call itself, for this product and month,
                                            ' matters.
                                            Util.GetDataSet4SP("dsp_UpdateOPeningStkvalue", Para, Con, Trn)

                                            MinDate = DateAdd(DateInterval.Month, 1, MinDate)
                                            ' Adding a month and then rebuilding the date as day 1
                                            ' keeps MinDate on the first of each month. For
                                            ' example, 01 Mar becomes 01 Apr.
                                            MinDate = CDate("01/" & Month(MinDate) & "/" & Year(MinDate))
                                        End While
                                        ' When the batch is not in the live table, the lookup with
                                        ' last argument True is copied field by field into a new
                                        ' Batch. The new batch is saved, and the source record is
                                        ' deleted, so the batch is live again before its value is
                                        ' recomputed.
                                        Try
                                            NBatch = New Batch("BatchCode=" & Bcode, Con, Trn, True, False)
                                        Catch M As BatchNotFoundException
                                            Dim Batch1 As Batch
                                            Batch1 = New Batch("BatchCode=" & Bcode, Con, Trn, True, True)
                                            ' Every field is copied one by one. Any Batch field
                                            ' not listed here would keep its default value in the
                                            ' restored batch.
                                            NBatch = New Batch(Con, Trn)
                                            NBatch.BatchCode = Batch1.BatchCode
                                            NBatch.ProductCode = Batch1.ProductCode
                                            NBatch.Stock = Batch1.Stock
                                            NBatch.FreeStock = Batch1.FreeStock
                                            NBatch.DisStock = Batch1.DisStock
                                            NBatch.TemporaryStock = Batch1.TemporaryStock
                                            NBatch.DCTemporaryStock = Batch1.DCTemporaryStock
                                            NBatch.GodownStock = Batch1.GodownStock
                                            NBatch.VanStock = Batch1.VanStock
                                            If Not Batch1.BatchDescription Is Nothing Then NBatch.BatchDescription = Batch1.BatchDescription
                                            If Batch1.ExpiryDate <> Empty Then NBatch.ExpiryDate = Batch1.ExpiryDate
                                            NBatch.PurchaseTaxCode = Batch1.PurchaseTaxCode
                                            NBatch.PurchasePrice = Batch1.PurchasePrice
                                            NBatch.PurchaseUnit = Batch1.PurchaseUnit
                                            NBatch.SalesTaxCode = Batch1.SalesTaxCode
                                            NBatch.SalePrice = Batch1.SalePrice
                                            NBatch.SaleUnit = Batch1.SaleUnit
                                            NBatch.MRP = Batch1.MRP
                                            NBatch.TaxAmount = Batch1.TaxAmount
                                            NBatch.SurchargeBeforeTax = Batch1.SurchargeBeforeTax
                                            NBatch.SurchargeAfterTax = Batch1.SurchargeAfterTax
                                            NBatch.ItemCost = Batch1.ItemCost
                                            NBatch.Margin = Batch1.Margin
                                            NBatch.MarginOnCost = Batch1.MarginOnCost
                                            NBatch.MarginOnSale = Batch1.MarginOnSale
                                            NBatch.MarginWithoutFreeOnCost = Batch1.MarginWithoutFreeOnCost
                                            NBatch.MarginWithoutFreeOnSale = Batch1.MarginWithoutFreeOnSale
                                            NBatch.PreviousMargin = Batch1.PreviousMargin
                                            If Not Batch1.SupplierCode Is Nothing Then NBatch.SupplierCode = Batch1.SupplierCode
                                            If Not Batch1.InvoiceNumber Is Nothing Then NBatch.InvoiceNumber = Batch1.InvoiceNumber
                                            NBatch.Rate1 = Batch1.Rate1
                                            NBatch.Rate2 = Batch1.Rate2
                                            NBatch.ConsumerOffer = Batch1.ConsumerOffer
                                            If Not Batch1.OfferDescription Is Nothing Then NBatch.OfferDescription = Batch1.OfferDescription
                                            ' Each of these dates is copied only when it is set,
                                            ' and it is written as a dd/MM/yy string.
                                            If Batch1.LastReceivedDate <> Empty Then NBatch.LastReceivedDate = Format(Batch1.LastReceivedDate, "dd/MM/yy")
                                            If Batch1.LastSaleDate <> Empty Then NBatch.LastSaleDate = Format(Batch1.LastSaleDate, "dd/MM/yy")
                                            If Batch1.FirstRecivedDate <> Empty Then NBatch.FirstRecivedDate = Format(Batch1.FirstRecivedDate, "dd/MM/yy")
                                            If Batch1.FirstSoldDate <> Empty Then NBatch.FirstSoldDate = Format(Batch1.FirstSoldDate, "dd/MM/yy")
                                            NBatch.ExciseDuty = Batch1.ExciseDuty
                                            NBatch.RetailPrice = Batch1.RetailPrice
                                            NBatch.RetailMargin = Batch1.RetailMargin
                                            If Batch1.ManufacturingDate <> Empty Then NBatch.ManufacturingDate = Format(Batch1.ManufacturingDate, "dd/MM/yy")
                                            NBatch.LocationId = Batch1.LocationId
                                            If Not Batch1.SubLocation Is Nothing Then NBatch.SubLocation = Batch1.SubLocation
                                            NBatch.IsLocked = Batch1.IsLocked
                                            NBatch.ConvFactor = Batch1.ConvFactor
                                            NBatch.FSF = Batch1.FSF
                                            NBatch.CSTStkValue = Batch1.CSTStkValue
                                            NBatch.GrsStkValueatCost = Batch1.GrsStkValueatCost
                                            NBatch.GrsStkValueatSale = Batch1.GrsStkValueatSale
                                            NBatch.GrsStkValueatPurchase = Batch1.GrsStkValueatPurchase
                                            NBatch.TaxStkValueatCost = Batch1.TaxStkValueatCost
                                            NBatch.TaxStkValueatSale = Batch1.TaxStkValueatSale
                                            NBatch.TaxStkValueatPurchase = Batch1.TaxStkValueatPurchase
                                            NBatch.NetStkValueatCost = Batch1.NetStkValueatCost
                                            NBatch.NetStkValueatSale = Batch1.NetStkValueatSale
                                            NBatch.NetStkValueatPurchase = Batch1.NetStkValueatPurchase
                                            NBatch.RackCode = Batch1.RackCode
                                            NBatch.TempFreeStock = Batch1.TempFreeStock
                                            NBatch.TempDisStock = Batch1.TempDisStock
                                            NBatch.BatchId = Batch1.BatchId
                                            NBatch.StockistPrice = Batch1.StockistPrice
                                            NBatch.BatchLockType = Batch1.BatchLockType
                                            If Not Batch1.Attribute1 Is Nothing Then NBatch.Attribute1 = Batch1.Attribute1
                                            If Not Batch1.Attribute2 Is Nothing Then NBatch.Attribute2 = Batch1.Attribute2
                                            If Not Batch1.Attribute3 Is Nothing Then NBatch.Attribute3 = Batch1.Attribute3
                                            If Not Batch1.Attribute4 Is Nothing Then NBatch.Attribute4 = Batch1.Attribute4
                                            If Not Batch1.Attribute5 Is Nothing Then NBatch.Attribute5 = Batch1.Attribute5
                                            If Not Batch1.AlphaBatchID Is Nothing Then NBatch.AlphaBatchID = Batch1.AlphaBatchID
                                            NBatch.FreeStockValueatCost = Batch1.FreeStockValueatCost
                                            NBatch.FreeStockTaxatCost = Batch1.FreeStockTaxatCost
                                            NBatch.FreeStockValueatPurchaseprice = Batch1.FreeStockValueatPurchaseprice
                                            NBatch.FreeStockValueatSaleprice = Batch1.FreeStockValueatSaleprice
                                            NBatch.FreeStockTaxatPurchaseprice = Batch1.FreeStockTaxatPurchaseprice
                                            NBatch.FreeStockTaxatSalePrice = Batch1.FreeStockTaxatSalePrice
                                            NBatch.ReservedStock = Batch1.ReservedStock
                                            NBatch.ReservedFreeStock = Batch1.ReservedFreeStock
                                            NBatch.ReservedDisStock = Batch1.ReservedDisStock
                                            NBatch.StockExist = Batch1.StockExist
                                            NBatch.StockCorrection = Batch1.StockCorrection
                                            NBatch.CountedStock = Batch1.CountedStock
                                            NBatch.StockDiscrepancy = Batch1.StockDiscrepancy
                                            NBatch.LooseQtyasNewBatch = Batch1.LooseQtyasNewBatch
                                            ' The new batch is saved before the source record is
                                            ' deleted. Both exist for a moment inside Trn, so the
                                            ' batch code is never without a row.
                                            NBatch.Update()
                                            Batch1.Delete()
                                        End Try
                                        ' The batch is reloaded because the SQL updates above
                                        ' changed its row after the earlier load.
                                        NBatch = New Batch("BatchCode=" & Bcode, Con, Trn, False, False)
                                        Batch.UpdateStockValue(Bcode, CDbl(Util.GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing)), Con, Trn)
                                        NBatch.BatchCode = NBatch.BatchCode
                                        NBatch.Update()
                                        ' MinDate now holds the first of the current month, so
                                        ' this recomputes the current month's product stock value.
                                        ProductTrans.UpdateStockValue(MinDate, Pcode, Con, Trn)
                                    End If
                                    ' The line is deleted only after all of its reversals.
                                    ' Gift-voucher and gift-card lines jump past this call.
                                    NPurchaseTrans1.Delete()
LineContinue:
                                Next
                                SupplierCode = Indent.Suppliercode

                                If Tid = 3 Then
                                    ' Purchase count and today's figures are reversed only in the
                                    ' current month's supplier row. The count is kept at 0 or
                                    ' above, and today's value and tax change only for a GRN dated
                                    ' today.
                                    If Month(GRNDate) = Month(Util.GetDate(Nothing, Nothing, "")) And Year(GRNDate) = Year(Util.GetDate(Nothing, Nothing, "")) Then

                                        ' For example, a PurchaseCount of 3 becomes 2, and a
                                        ' PurchaseCount of 0 stays 0.
                                        Sql = "PurchaseCount = (Case When PurchaseCount>0 Then PurchaseCount-1 Else 0 End)"
                                        If GRNDate = Util.GetDate(Nothing, Nothing, "") Then
                                            Sql = Sql & ", Purchasevaluetoday = Purchasevaluetoday - " & Indent.Grossamount
                                            Sql = Sql & ", Taxpaidtoday = Taxpaidtoday - " & Indent.Nettax
                                        End If
                                        ' Only the GRN month's row is changed. Inside the month
                                        ' check above, that is also the current month.
                                        Util.Update("SupplierTrans", Sql, Con, Trn, "SupplierCode='" & SupplierCode & "' and MonthOfStatistics='" & Format(GRNDate, "MM/01/yy") & "'", Nothing)
                                    End If
                                    ' Supplier balances are reversed when the series allows credit
                                    ' or the invoice was on credit. Closing balance changes from
                                    ' the GRN month onward, and opening balance only in later
                                    ' months.
                                    If SerSetting.isCreditAllowed = True Or Indent.PaymentMode Then
                                        Sql = "Closingbalance = Closingbalance - " & Indent.Invoiceamount
                                        Sql = Sql & ", NoOfPendingInvoices = NoOfPendingInvoices - " & Indent.Invoiceamount
                                        Util.Update("SupplierTrans", Sql, Con, Trn, "SupplierCode='" & SupplierCode & "' and MonthOfStatistics>='" & Format(GRNDate, "MM/01/yy") & "'", Nothing)
                                        Sql = "OpeningBalance = OpeningBalance - " & Indent.Invoiceamount
                                        Util.Update("SupplierTrans", Sql, Con, Trn, "SupplierCode='" & SupplierCode & "' and MonthOfStatistics>'" & Format(GRNDate, "MM/01/yy") & "'", Nothing)
                                    End If

                                End If

                                ' RefInv comes from the arguments. GRnNum1 is rebuilt from the
                                ' Globe series, number and date, so the note list collected below
                                ' belongs to whatever document Globe describes.
                                RefInv = SeriesName & "01" & Format(GRNNumber, "000000")
                                GRnNum1 = Globe.SeriesName & "01" & Format(Val(Globe.GrnNo), "000000")
                                DsNotes = New DataSet
                                ' This query runs outside the transaction. The TransNo values it
                                ' finds are kept in Globe.SCreditDebitNoteCollection for the
                                ' re-entry screen, which is set to Nothing when none are found.
                                Sql = "Select Transno,TransactionDate from ScreditDebitNote where SeriesTransId in (26,27) and  ReferenceInvoice='" & EscapeSqlLiteral(GRnNum1) & "' and ReferenceDate='" & Format(Globe.GrnDate, "MM/dd/yy") & "' "
                                DsNotes = Util.GetDataSet4Query(Sql)
                                If DsNotes.Tables(0).Rows.Count > 0 Then
                                    ' A fresh Collection replaces any earlier one, so note numbers
                                    ' from a previous call are not carried over.
                                    Globe.SCreditDebitNoteCollection = New Collection
                                    For CContinue = 0 To DsNotes.Tables(0).Rows.Count - 1
                                        Globe.SCreditDebitNoteCollection.Add(DsNotes.Tables(0).Rows(CContinue).Item("TransNo"))
                                    Next
                                Else
                                    Globe.SCreditDebitNoteCollection = Nothing
                                End If
                                ' Credit and debit notes linked to this document are released with
                                ' status 0 and cleared references, so they can be adjusted again
                                ' on re-entry.
                                Util.Update("SCreditDebitNote", "Status=0,ReferenceDate=Null,ReferenceInvoice=''", Con, Trn, "ReferenceDate = '" & Format(GRNDate, "MM/dd/yy") & "' and ReferenceInvoice = '" & EscapeSqlLiteral(RefInv) & "'", Nothing)
                                If Tid = 3 Then
                                    ' Unadjusted returns that reference this purchase are
                                    ' cancelled, and the supplier's unadjusted-return figures are
                                    ' recomputed.
                                    Util.CancelUnAdjustedRetrun(RefInv, Con, Trn)
                                    ' This runs after the cancel call, on the same Con and Trn.
                                    Util.UpdateUnAdjustedRetrun(SupplierCode, Con, Trn)
                                End If
                            End If

                        End If
                    Else
                        'Stock Transfer
                        If Tid = 12 Then
                            DS2 = New DataSet
                            DT2 = New DataTable
                            DS2 = Util.GetDataSet4Query("Select * from dvw_PurchaseTrans where " & Criteria)
                            DT2 = DS2.Tables(0)
                            If DT2.Rows.Count > 0 Then
                                For CContinue = 0 To Val(DT2.Rows.Count) - 1
                                    Pcode = Val(DT2.Rows(CContinue).Item("ProductCode"))
                                    Bcode = Val(DT2.Rows(CContinue).Item("BatchCode"))
                                    NProduct = New Product("ProductCode=" & Pcode, Con, Trn, False)
                                    NPurchaseTrans1 = New PurchaseTrans("Id=" & Val(DT2.Rows(CContinue).Item("ID")), Con, Trn, False, True)
                                    NPurchaseTrans1.TransactionValidity = True
                                    If IsDBNull(DT2.Rows(CContinue).Item("FreeQty")) Then
                                        GrnGRQty = Val(DT2.Rows(CContinue).Item("StockReceived")) * Val(DT2.Rows(CContinue).Item("PurchaseUnit"))
                                    Else
                                        GrnGRQty = Val(DT2.Rows(CContinue).Item("StockReceived")) * Val(DT2.Rows(CContinue).Item("PurchaseUnit")) + Val(DT2.Rows(CContinue).Item("FreeQty")) * Val(DT2.Rows(CContinue).Item("PurchaseUnit"))
                                        PrevBilledQty = GrnGRQty
                                        BilledFree = Val(DT2.Rows(CContinue).Item(4)) * Val(DT2.Rows(CContinue).Item(3))
                                    End If
                                    NBatch = New Batch("BatchCode=" & Val(DT2.Rows(CContinue).Item(1)), Con, Trn, True, False)
                                    If Val(Util.GetOptionParameter(1, "Live Statistics Update", False, False, Nothing, Nothing, Nothing)) = 1 Then
                                        Condition = "ProductCode=" & Val(DT2.Rows(CContinue).Item(0)) & " and MonthOfStatistics='" & Format(Indent.Grndate, "MM/01/yy") & "'"
                                        Try
                                            NProductTrans = New ProductTrans(Condition, Con, Trn, True)
                                        Catch M As ProductTransNotFoundException
                                            Call Util.CreateProductTrans(Indent.Grndate, CInt(Val(DT2.Rows(CContinue).Item(0))), Con, Trn, Nothing, True)
                                            NProductTrans = New ProductTrans(Condition, Con, Trn, True)
                                        End Try
                                        If GrnGRQty < 0 Then
                                            If IsDBNull(DT2.Rows(CContinue).Item("ReferenceNumber")) Then
                                                NBatch.Stock = NBatch.Stock + GrnGRQty * -1
                                                NProductTrans.StockInHand = NProductTrans.StockInHand + GrnGRQty * -1
                                            Else
                                                NBatch.Stock = NBatch.Stock
                                            End If
                                        Else
                                            If Val(Util.GetOptionParameter(1, "Allow Negative Stock", False, False, Nothing, Nothing, Nothing)) = 1 And NProduct.AllowNegativeStock = True Then
                                                NBatch.Stock = NBatch.Stock - GrnGRQty
                                                NProductTrans.StockInHand = NProductTrans.StockInHand - GrnGRQty
                                                NProductTrans.FreeStockInHand = NProductTrans.FreeStockInHand - BilledFree
                                                UseTempStock = 0
                                            ElseIf NBatch.Stock >= GrnGRQty Then
                                                NBatch.Stock = NBatch.Stock - GrnGRQty
                                                If NProductTrans.StockInHand > 0 Then NProductTrans.StockInHand = NProductTrans.StockInHand - GrnGRQty
                                                UseTempStock = 0
                                                If Not IsDBNull(DT2.Rows(CContinue).Item("FreeQty")) Then
                                                    NBatch.FreeStock = NBatch.FreeStock - BilledFree
                                                    NProductTrans.FreeStockInHand = NProductTrans.FreeStockInHand - BilledFree
                                                End If
                                            ElseIf NBatch.Stock < GrnGRQty And NBatch.Stock > 0 Then
                                                If NProductTrans.StockInHand > 0 Then
                                                    If NProductTrans.StockInHand > GrnGRQty Then
                                                        NProductTrans.StockInHand = NProductTrans.StockInHand - GrnGRQty
                                                    Else
                                                        NProductTrans.StockInHand = NProductTrans.StockInHand - NBatch.Stock
                                                    End If
                                                End If
                                                GrnGRQty = GrnGRQty - NBatch.Stock
                                                UseTempStock = 1
                                                NBatch.Stock = 0
                                                If BillType = 0 Then
                                                    NBatch.TemporaryStock = NBatch.TemporaryStock + GrnGRQty
                                                    NBatch.TempFreeStock = Val(DT2.Rows(CContinue).Item("FreeQty")) - NBatch.FreeStock
                                                End If
                                                NProductTrans.TemporaryStock = NProductTrans.TemporaryStock + GrnGRQty
                                                NProductTrans.TempFreeStock = NProductTrans.TempFreeStock + (Val(DT2.Rows(CContinue).Item("FreeQty")) - NBatch.FreeStock)
                                                If Not IsDBNull(DT2.Rows(CContinue).Item("FreeQty")) Then
                                                    NBatch.FreeStock = 0
                                                    If NProductTrans.FreeStockInHand > BilledFree Then
                                                        NProductTrans.FreeStockInHand = NProductTrans.FreeStockInHand - BilledFree
                                                    Else
                                                        NProductTrans.FreeStockInHand = 0
                                                    End If
                                                End If
                                            ElseIf NBatch.Stock = 0 Then
                                                NBatch.Stock = 0
                                                If NProductTrans.StockInHand > 0 Then
                                                    If NProductTrans.StockInHand > GrnGRQty Then
                                                        NProductTrans.StockInHand = NProductTrans.StockInHand - GrnGRQty
                                                    Else
                                                        NProductTrans.StockInHand = NProductTrans.StockInHand - NBatch.Stock
                                                    End If
                                                End If
                                                UseTempStock = 1
                                                If BillType = 0 Then
                                                    NBatch.TemporaryStock = NBatch.TemporaryStock + GrnGRQty
                                                    NBatch.TempFreeStock = Val(DT2.Rows(CContinue).Item("FreeQty")) - NBatch.FreeStock
                                                End If
                                                NProductTrans.TemporaryStock = NProductTrans.TemporaryStock + GrnGRQty
                                                NProductTrans.TempFreeStock = NProductTrans.TempFreeStock + (Val(DT2.Rows(CContinue).Item("FreeQty")) - NBatch.FreeStock)
                                                If Not IsDBNull(DT2.Rows(CContinue).Item("FreeQty")) Then
                                                    NBatch.FreeStock = 0
                                                    If NProductTrans.FreeStockInHand > BilledFree Then
                                                        NProductTrans.FreeStockInHand = NProductTrans.FreeStockInHand - BilledFree
                                                    Else
                                                        NProductTrans.FreeStockInHand = 0
                                                    End If
                                                End If
                                            End If
                                            If Val(NPurchaseTrans1.FreeQty) > 0 Then
                                                NProductTrans.FreeStockReceivedOnPurchase = NProductTrans.FreeStockReceivedOnPurchase - BilledFree
                                            End If
                                            If Val(NPurchaseTrans1.DiscountAmount) > 0 Then
                                                NProductTrans.DiscountStock = NProductTrans.DiscountStock - PrevBilledQty
                                                NProductTrans.DiscountStockPurchase = NProductTrans.DiscountStockPurchase - PrevBilledQty
                                            End If
                                            NProductTrans.TransferInQuantity = NProductTrans.TransferInQuantity - PrevBilledQty
                                            NProductTrans.TransferInVAT = NProductTrans.TransferInVAT - NPurchaseTrans1.Totaltax
                                            NProductTrans.TransferInValue = NProductTrans.TransferInValue - NPurchaseTrans1.Totalamount
                                            NProductTrans.Update()
                                        End If

                                        RefInv = CStr(DT2.Rows(CContinue)("TransNo"))
                                        If UseTempStock = 1 Then
                                            Call Util.UpdateTempStock(CLng(NBatch.BatchCode), GrnGRQty, RefInv, CDate(Format(GRNDate, "dd/MM/yy")), "P", Con, Trn, 0, 0, 0, 0, 2, "", #1/1/2001#, 0)
                                        End If
                                    Else
                                        If GrnGRQty < 0 Then
                                            If IsDBNull(DT2.Rows(CContinue).Item("ReferenceNumber")) Then NBatch.Stock = NBatch.Stock + GrnGRQty * -1
                                        Else
                                            If NBatch.Stock >= GrnGRQty Then
                                                NBatch.Stock = NBatch.Stock - GrnGRQty
                                                UseTempStock = 0
                                                If Not IsDBNull(DT2.Rows(CContinue).Item("FreeQty")) Then NBatch.FreeStock = NBatch.FreeStock - BilledFree
                                            ElseIf NBatch.Stock < GrnGRQty And NBatch.Stock > 0 Then
                                                If Val(Util.GetOptionParameter(1, "Allow Negative Stock", False, False, Nothing, Nothing, Nothing)) = 1 And NProduct.AllowNegativeStock = True Then
                                                    NBatch.Stock = NBatch.Stock - GrnGRQty
                                                    UseTempStock = 0
                                                Else
                                                    NBatch.Stock = 0
                                                    GrnGRQty = GrnGRQty - NBatch.Stock
                                                    UseTempStock = 1
                                                    If BillType = 0 Then
                                                        NBatch.TemporaryStock = NBatch.TemporaryStock + GrnGRQty
                                                        NBatch.TempFreeStock = Val(DT2.Rows(CContinue).Item("FreeQty")) - NBatch.FreeStock
                                                    End If
                                                    If Not IsDBNull(DT2.Rows(CContinue).Item("FreeQty")) Then NBatch.FreeStock = 0
                                                End If
                                            ElseIf NBatch.Stock = 0 Then
                                                If Val(Util.GetOptionParameter(1, "Allow Negative Stock", False, False, Nothing, Nothing, Nothing)) = 1 And NProduct.AllowNegativeStock = True Then
                                                    NBatch.Stock = NBatch.Stock - GrnGRQty
                                                    UseTempStock = 0
                                                Else
                                                    If BillType = 0 Then
                                                        NBatch.TemporaryStock = NBatch.TemporaryStock + GrnGRQty
                                                        NBatch.TempFreeStock = Val(DT2.Rows(CContinue).Item("FreeQty")) - NBatch.FreeStock
                                                    End If
                                                    NBatch.Stock = 0
                                                    If Not IsDBNull(DT2.Rows(CContinue).Item("FreeQty")) Then NBatch.FreeStock = 0
                                                    UseTempStock = 1
                                                End If
                                            End If
                                        End If
                                    End If
                                    RefInv = CStr(DT2.Rows(CContinue)("TransNo"))
                                    If UseTempStock = 1 Then
                                        Call Util.UpdateTempStock(CLng(NBatch.BatchCode), GrnGRQty, RefInv, CDate(Format(GRNDate, "dd/MM/yy")), "P", Con, Trn, 0, 0, 0, 0, 2, "", #1/1/2001#, 0)
                                    End If
                                    NBatch.Update()
                                    Call Batch.UpdateStockValue(Bcode, CDbl(Util.GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing)), Con, Trn)
                                    Call MonthEndBatch.UpdateMonthEndStatistics(CDate(Format(Util.GetDate(Nothing, Nothing, ""), "01/MM/yy")), NPurchaseTrans1.Batchcode, NPurchaseTrans1.Grndate, CInt(Val(NPurchaseTrans1.ID)), 3, NPurchaseTrans1.Stockreceived * -1, NPurchaseTrans1.FreeQty * -1, 0, CDbl(Util.GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing)), NPurchaseTrans1.IsStatisticsUpdated, Con, Trn)
                                    Call ProductTrans.UpdateStockValue(CDate(Format(Util.GetDate(Nothing, Nothing, ""), "01/MM/yy")), Pcode, Con, Trn)
                                    NPurchaseTrans1.Delete()
                                Next
                                Indent.TransactionValidity = True
                                Indent.Cancelleddate = Util.GetDate(Nothing, Nothing, "")
                                Indent.Cancelledtime = Util.GetDateTime(Nothing, Nothing)
                                Indent.Usercancelled = Util.LoginName
                                SupplierCode = Indent.Suppliercode
                                Dim StoreDate As Date
                                StoreDate = Indent.Grndate
                                While StoreDate <= Util.GetDate(Nothing, Nothing, "")
                                    Try
                                        NStoreTrans = New StoreTrans("SToreCode=" & Val(SupplierCode) & " and MonthOfStatistics='" & Format(StoreDate, "MM/01/yy") & "'", Con, Trn, True)
                                        If NStoreTrans.LastUpdatedDate = Indent.Grndate Then
                                            Util.Update("StoreTrans", "LastUpdatedDate= NULL", Con, Trn, "SToreCode=" & Val(SupplierCode) & " and MonthOfStatistics='" & Format(Util.GetDate(Nothing, Nothing, ""), "MM/01/yy") & "'", Nothing)
                                            NStoreTrans.LastTOGrossAmount = 0
                                            NStoreTrans.LastTOVATAmount = 0
                                        End If
                                        NStoreTrans.TIGrossAmount = NStoreTrans.TIGrossAmount - Indent.Grossamount
                                        NStoreTrans.TIVATAmount = NStoreTrans.TIVATAmount - Indent.Nettax
                                        NStoreTrans.Update()
                                    Catch M As Exception
                                        Throw M
                                    End Try
                                    StoreDate = DateAdd(DateInterval.Month, 1, StoreDate)
                                    StoreDate = CDate("01" & "/" & Month(StoreDate) & "/" & Year(StoreDate))
                                End While
                                RefInv = "TI" & "01" & Format(TransferNo, "000000")
                            End If
                        Else
                            ' Returns read a fixed column list, so the numeric indexes below
                            ' follow this select order: ProductCode, BatchCode, StockReceived,
                            ' PurchaseUnit, FreeQty, id, TotalAmount, TotalTax, ReferenceNumber.
                            DS2 = New DataSet
                            DT2 = New DataTable
                            ' SeriesTransId is fixed at 4 here, because only returns reach this
                            ' branch.
                            DS2 = Util.GetDataSet4Query("Select ProductCode,BatchCode,StockReceived,PurchaseUnit,FreeQty,id,TotalAmount,TotalTax,ReferenceNumber from dvw_PurchaseTrans where GrnNumber=" & GRNNumber & " and GrnDate='" & Util.FormatDateParameter(GRNDate) & "' and SeriesTransId=" & 4 & " and InvoiceSeries='" & EscapeSqlLiteral(SeriesName) & "'")
                            DT2 = DS2.Tables(0)

                            If DT2.Rows.Count > 0 Then
                                For CContinue = 0 To Val(DT2.Rows.Count) - 1
                                    Pcode = Val(DT2.Rows(CContinue)(0))
                                    Bcode = Val(DT2.Rows(CContinue)(1))
                                    If IsDBNull(DT2.Rows(CContinue)(4)) Then
                                        GrnGRQty = Val(DT2.Rows(CContinue)(2)) + Val(DT2.Rows(CContinue)("FreeQty"))
                                        BilledFree = Val(DT2.Rows(CContinue)("FreeQty"))
                                    Else
                                        ' Return quantities are stored negative, so multiplying by
                                        ' -1 puts them back. For example, -5 at PurchaseUnit 12
                                        ' gives GrnGRQty -60, and StockInHand then rises by 60.
                                        GrnGRQty = Val(DT2.Rows(CContinue)(2)) * Val(DT2.Rows(CContinue)(3)) + Val(DT2.Rows(CContinue)(4)) * Val(DT2.Rows(CContinue)(3))
                                        ' BilledFree stays negative for return lines. For example,
                                        ' FreeQty -1 at PurchaseUnit 12 gives -12, and the later
                                        ' updates negate it, so free stock rises by 12.
                                        BilledFree = Val(DT2.Rows(CContinue)("FreeQty")) * Val(DT2.Rows(CContinue)("PurchaseUnit"))

                                    End If
                                    NProduct = New Product("ProductCode=" & Pcode, Con, Trn, False)
                                    NPurchaseTrans1 = New PurchaseTrans("Id=" & Val(DT2.Rows(CContinue)(5)), Con, Trn, False, True)
                                    NPurchaseTrans1.TransactionValidity = True
                                    'Update ProductTrans
                                    Condition = "ProductCode=" & Val(DT2.Rows(CContinue)(0)) & " and MonthOfStatistics='" & Format(GRNDate, "MM/01/yy") & "'"
                                    Try
                                        ' Here the GRN-month row is chosen from the GRNDate
                                        ' argument. The SQL updates below filter on the header's
                                        ' Grndate instead.
                                        NProductTrans = New ProductTrans(Condition, Con, Trn, True)
                                    Catch M As ProductTransNotFoundException
                                        Call Util.CreateProductTrans(GRNDate, CInt(Val(DT2.Rows(CContinue)(0))), Con, Trn, Nothing, True)
                                        NProductTrans = New ProductTrans(Condition, Con, Trn, True)
                                    End Try
                                    ' Each total is pushed back by the negated amount. For
                                    ' example, a line of -60 units with TotalAmount -600 raises
                                    ' StockInHand, PurchaseReturnQuantity and PurchaseQuantity by
                                    ' 60, and PurchaseReturnValue and PurchaseValue by 600.
                                    NProductTrans.StockInHand = NProductTrans.StockInHand + GrnGRQty * -1
                                    NProductTrans.PurchaseReturnQuantity = NProductTrans.PurchaseReturnQuantity + GrnGRQty * -1
                                    NProductTrans.PurchaseReturnValue = NProductTrans.PurchaseReturnValue + Val(DT2.Rows(CContinue)(6)) * -1
                                    NProductTrans.PurchaseReturnVAT = NProductTrans.PurchaseReturnVAT + Val(DT2.Rows(CContinue)(7)) * -1
                                    NProductTrans.PurchaseQuantity = NProductTrans.PurchaseQuantity + GrnGRQty * -1
                                    NProductTrans.PurchaseValue = NProductTrans.PurchaseValue + Val(DT2.Rows(CContinue)(6)) * -1
                                    NProductTrans.PurchaseVAT = NProductTrans.PurchaseVAT + Val(DT2.Rows(CContinue)(7)) * -1
                                    ' For example, -5 at PurchaseUnit 12 gives GrnFFQty -60. The
                                    ' discount-stock values below then rise by 60.
                                    GrnFFQty = 0
                                    If NPurchaseTrans1.ProductDiscPercent <> 0 Then
                                        GrnFFQty = Val(DT2.Rows(CContinue)("StockReceived")) * Val(DT2.Rows(CContinue)("PurchaseUnit"))
                                    End If
                                    NBatch = New Batch("BatchCode=" & Val(DT2.Rows(CContinue)("BatchCode")), Con, Trn, True, False)
                                    ' SQL stock updates run only for negative lines without a
                                    ' ReferenceNumber. They go to MonthEndBatches, H_Batches and
                                    ' ProductTrans. The live batch is restored through the Batch
                                    ' object further down.
                                    If GrnGRQty < 0 And IsDBNull(DT2.Rows(CContinue)("ReferenceNumber")) Then 'purchase return
                                        Para = New MyParameterCollection
                                        Para.Add(New MyParameter("@BatchCode", DT2.Rows(CContinue)("BatchCode")))
                                        Para.Add(New MyParameter("@MonthOfStatistics", Util.FormatDateParameter(Indent.Grndate)))
                                        DS3 = Util.GetDataSet4SP("dsp_GetMinStock", Para, Con, Trn)
                                        DT3 = DS3.Tables(0)
                                        ISStockValueUpdated = 0
                                        If Val(Util.GetOptionParameter(1, "Allow Negative Stock", False, False, Nothing, Nothing, Nothing)) = 1 And NProduct.AllowNegativeStock = True Then
                                            CStock = 1
                                        Else : CStock = 0
                                        End If
                                        ' The same minimum-stock cap and negative-stock rule as
                                        ' the purchase path apply here. DealBonusQty holds any
                                        ' free quantity over its cap.
                                        If GrnGRQty > DS3.Tables(0).Rows(0).Item(0) And CStock = 0 Then
                                            Isadjusted = True
                                            ISStockValueUpdated = GrnGRQty - DS3.Tables(0).Rows(0).Item(0)
                                            GrnGRQty = DS3.Tables(0).Rows(0).Item(0)
                                        Else : Isadjusted = False
                                        End If
                                        DealBonusQty = 0
                                        If BilledFree > DS3.Tables(0).Rows(0).Item(1) And CStock = 0 Then
                                            DealBonusQty = BilledFree - DS3.Tables(0).Rows(0).Item(1)
                                            BilledFree = DS3.Tables(0).Rows(0).Item(1)
                                        End If
                                        NProductTrans.DiscountStock = NProductTrans.DiscountStock - GrnFFQty
                                        NProductTrans.DiscountStockPurchase = NProductTrans.DiscountStockPurchase - GrnFFQty
                                        ' Negating the negative quantities turns these updates
                                        ' into additions. For example, GrnGRQty -60 gives the
                                        ' clause Stock=IsNull(Stock,0) + 60.
                                        Sql = "Stock=IsNull(Stock,0) + " & CStr(GrnGRQty * -1)
                                        Sql = Sql & ", FreeStock=(Case When IsNull(FreeStock,0)+ " & CStr(BilledFree * -1) & ">0 Or " & CStock & "=1 Then IsNull(FreeStock,0)+ " & CStr(BilledFree * -1) & " Else 0 End)"
                                        Sql = Sql & ", DisStock=(Case When IsNull(DisStock,0)+ " & CStr(GrnFFQty * -1) & ">0 Or " & CStock & "=1 Then IsNull(DisStock,0)+ " & CStr(GrnFFQty * -1) & " Else 0 End)"
                                        Condition = "BatchCode=" & DT2.Rows(CContinue)("BatchCode")
                                        Condition = Condition & " And MonthOfStatistics>='" & Format(Indent.Grndate, "MM/01/yy") & "'"
                                        Util.Update("MonthEndBatches", Sql, Con, Trn, Condition, Nothing)
                                        Util.Update("H_Batches", Sql, Con, Trn, "BatchCode=" & DT2.Rows(CContinue)("BatchCode"), Nothing)
                                        Sql = "StockInHand=IsNull(StockInHand,0) + " & CStr(GrnGRQty * -1)
                                        Sql = Sql & ", FreeStockInHand=(Case When IsNull(FreeStockInHand,0)+ " & CStr(BilledFree * -1) & ">0 Or " & CStock & "=1 Then IsNull(FreeStockInHand,0)+ " & CStr(BilledFree * -1) & " Else 0 End)"
                                        Sql = Sql & ", DiscountStock=(Case When IsNull(DiscountStock,0)+ " & CStr(GrnFFQty * -1) & ">0 Or " & CStock & "=1 Then IsNull(DiscountStock,0)+ " & CStr(GrnFFQty * -1) & " Else 0 End)"
                                        Sql = Sql & ", FreeStockReceivedOnPurchase=(Case When IsNull(FreeStockReceivedOnPurchase,0)+ " & CStr(BilledFree * -1) & ">0 Or " & CStock & "=1 Then ISNull(FreeStockReceivedOnPurchase,0)+ " & CStr(BilledFree * -1) & " Else 0 End)"
                                        Condition = "ProductCode=" & DT2.Rows(CContinue)("ProductCode")
                                        Condition = Condition & " And MonthOfStatistics>='" & Format(Indent.Grndate, "MM/01/yy") & "'"
                                        Util.Update("ProductTrans", Sql, Con, Trn, Condition, Nothing)
                                        ' For example, a return in March raises OpeningStock by 60
                                        ' in April and every later month, but not in March.
                                        Sql = "OpeningStock=IsNull(OpeningStock,0) + " & CStr(GrnGRQty * -1)
                                        Condition = "ProductCode=" & DT2.Rows(CContinue)("ProductCode")
                                        Condition = Condition & " And MonthOfStatistics>'" & Format(Indent.Grndate, "MM/01/yy") & "'"
                                        Util.Update("ProductTrans", Sql, Con, Trn, Condition, Nothing)
                                    End If
                                    ' The GRN-month row's in-memory changes are saved for every
                                    ' return line, whether or not the SQL block above ran.
                                    NProductTrans.Update()
                                    ' Past months are revalued in the same way as in the purchase
                                    ' path.
                                    MinDate = CDate("01/" & Month(Indent.Grndate) & "/" & Year(Indent.Grndate))
                                    While MinDate < CDate(Format(Util.GetDate(Nothing, Nothing, ""), "01/MM/yy"))
                                        Condition = "BatchCode=" & Bcode & " And MonthOfStatistics='" & Format(MinDate, "MM/01/yy") & "'"
                                        Try
                                            NMonthEndBatch = New MonthEndBatch(Condition, Con, Trn, True)
                                        Catch M As MonthEndBatchNotFoundException
                                            Call Util.CreateMonthEndBatches(MinDate, CInt(Bcode), Con, Trn)
                                            NMonthEndBatch = New MonthEndBatch(Condition, Con, Trn, True)
                                        End Try
                                        NMonthEndBatch.UpdateStockValue(CDbl(Util.GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing)))
                                        NMonthEndBatch.Update()
                                        ProductTrans.UpdateStockValue(MinDate, Pcode, Con, Trn)

                                        Para = New MyParameterCollection
                                        Para.Add(New MyParameter("@Pcode", Pcode))
                                        Para.Add(New MyParameter("@Monthofstatistics", Util.FormatDateParameter(MinDate)))
                                        Util.GetDataSet4SP("dsp_UpdateOPeningStkvalue", Para, Con, Trn)

                                        MinDate = DateAdd(DateInterval.Month, 1, MinDate)
                                        MinDate = CDate("01/" & Month(MinDate) & "/" & Year(MinDate))
                                    End While

                                    Try
                                        NBatch = New Batch("BatchCode=" & Bcode, Con, Trn, True, False)
                                    Catch M As BatchNotFoundException
                                        Dim Batch1 As Batch
                                        Batch1 = New Batch("BatchCode=" & Bcode, Con, Trn, True, True)
                                        NBatch = New Batch(Con, Trn)
                                        NBatch.BatchCode = Batch1.BatchCode
                                        NBatch.ProductCode = Batch1.ProductCode
                                        NBatch.Stock = Batch1.Stock
                                        NBatch.FreeStock = Batch1.FreeStock
                                        NBatch.DisStock = Batch1.DisStock
                                        NBatch.TemporaryStock = Batch1.TemporaryStock
                                        NBatch.DCTemporaryStock = Batch1.DCTemporaryStock
                                        NBatch.GodownStock = Batch1.GodownStock
                                        NBatch.VanStock = Batch1.VanStock
                                        If Not Batch1.BatchDescription Is Nothing Then NBatch.BatchDescription = Batch1.BatchDescription
                                        If Batch1.ExpiryDate <> Empty Then NBatch.ExpiryDate = Batch1.ExpiryDate
                                        NBatch.PurchaseTaxCode = Batch1.PurchaseTaxCode
                                        NBatch.PurchasePrice = Batch1.PurchasePrice
                                        NBatch.PurchaseUnit = Batch1.PurchaseUnit
                                        NBatch.SalesTaxCode = Batch1.SalesTaxCode
                                        NBatch.SalePrice = Batch1.SalePrice
                                        NBatch.SaleUnit = Batch1.SaleUnit
                                        NBatch.MRP = Batch1.MRP
                                        NBatch.TaxAmount = Batch1.TaxAmount
                                        NBatch.SurchargeBeforeTax = Batch1.SurchargeBeforeTax
                                        NBatch.SurchargeAfterTax = Batch1.SurchargeAfterTax
                                        NBatch.ItemCost = Batch1.ItemCost
                                        NBatch.Margin = Batch1.Margin
                                        NBatch.MarginOnCost = Batch1.MarginOnCost
                                        NBatch.MarginOnSale = Batch1.MarginOnSale
                                        NBatch.MarginWithoutFreeOnCost = Batch1.MarginWithoutFreeOnCost
                                        NBatch.MarginWithoutFreeOnSale = Batch1.MarginWithoutFreeOnSale
                                        NBatch.PreviousMargin = Batch1.PreviousMargin
                                        If Not Batch1.SupplierCode Is Nothing Then NBatch.SupplierCode = Batch1.SupplierCode
                                        If Not Batch1.InvoiceNumber Is Nothing Then NBatch.InvoiceNumber = Batch1.InvoiceNumber
                                        NBatch.Rate1 = Batch1.Rate1
                                        NBatch.Rate2 = Batch1.Rate2
                                        NBatch.ConsumerOffer = Batch1.ConsumerOffer
                                        If Not Batch1.OfferDescription Is Nothing Then NBatch.OfferDescription = Batch1.OfferDescription
                                        If Batch1.LastReceivedDate <> Empty Then NBatch.LastReceivedDate = Format(Batch1.LastReceivedDate, "dd/MM/yy")
                                        If Batch1.LastSaleDate <> Empty Then NBatch.LastSaleDate = Format(Batch1.LastSaleDate, "dd/MM/yy")
                                        If Batch1.FirstRecivedDate <> Empty Then NBatch.FirstRecivedDate = Format(Batch1.FirstRecivedDate, "dd/MM/yy")
                                        If Batch1.FirstSoldDate <> Empty Then NBatch.FirstSoldDate = Format(Batch1.FirstSoldDate, "dd/MM/yy")
                                        NBatch.ExciseDuty = Batch1.ExciseDuty
                                        NBatch.RetailPrice = Batch1.RetailPrice
                                        NBatch.RetailMargin = Batch1.RetailMargin
                                        If Batch1.ManufacturingDate <> Empty Then NBatch.ManufacturingDate = Format(Batch1.ManufacturingDate, "dd/MM/yy")
                                        NBatch.LocationId = Batch1.LocationId
                                        If Not Batch1.SubLocation Is Nothing Then NBatch.SubLocation = Batch1.SubLocation
                                        NBatch.IsLocked = Batch1.IsLocked
                                        NBatch.ConvFactor = Batch1.ConvFactor
                                        NBatch.FSF = Batch1.FSF
                                        NBatch.CSTStkValue = Batch1.CSTStkValue
                                        NBatch.GrsStkValueatCost = Batch1.GrsStkValueatCost
                                        NBatch.GrsStkValueatSale = Batch1.GrsStkValueatSale
                                        NBatch.GrsStkValueatPurchase = Batch1.GrsStkValueatPurchase
                                        NBatch.TaxStkValueatCost = Batch1.TaxStkValueatCost
                                        NBatch.TaxStkValueatSale = Batch1.TaxStkValueatSale
                                        NBatch.TaxStkValueatPurchase = Batch1.TaxStkValueatPurchase
                                        NBatch.NetStkValueatCost = Batch1.NetStkValueatCost
                                        NBatch.NetStkValueatSale = Batch1.NetStkValueatSale
                                        NBatch.NetStkValueatPurchase = Batch1.NetStkValueatPurchase
                                        NBatch.RackCode = Batch1.RackCode
                                        NBatch.TempFreeStock = Batch1.TempFreeStock
                                        NBatch.TempDisStock = Batch1.TempDisStock
                                        NBatch.BatchId = Batch1.BatchId
                                        NBatch.StockistPrice = Batch1.StockistPrice
                                        NBatch.BatchLockType = Batch1.BatchLockType
                                        If Not Batch1.Attribute1 Is Nothing Then NBatch.Attribute1 = Batch1.Attribute1
                                        If Not Batch1.Attribute2 Is Nothing Then NBatch.Attribute2 = Batch1.Attribute2
                                        If Not Batch1.Attribute3 Is Nothing Then NBatch.Attribute3 = Batch1.Attribute3
                                        If Not Batch1.Attribute4 Is Nothing Then NBatch.Attribute4 = Batch1.Attribute4
                                        If Not Batch1.Attribute5 Is Nothing Then NBatch.Attribute5 = Batch1.Attribute5
                                        If Not Batch1.AlphaBatchID Is Nothing Then NBatch.AlphaBatchID = Batch1.AlphaBatchID
                                        NBatch.FreeStockValueatCost = Batch1.FreeStockValueatCost
                                        NBatch.FreeStockTaxatCost = Batch1.FreeStockTaxatCost
                                        NBatch.FreeStockValueatPurchaseprice = Batch1.FreeStockValueatPurchaseprice
                                        NBatch.FreeStockValueatSaleprice = Batch1.FreeStockValueatSaleprice
                                        NBatch.FreeStockTaxatPurchaseprice = Batch1.FreeStockTaxatPurchaseprice
                                        NBatch.FreeStockTaxatSalePrice = Batch1.FreeStockTaxatSalePrice
                                        NBatch.ReservedStock = Batch1.ReservedStock
                                        NBatch.ReservedFreeStock = Batch1.ReservedFreeStock
                                        NBatch.ReservedDisStock = Batch1.ReservedDisStock
                                        NBatch.StockExist = Batch1.StockExist
                                        NBatch.StockCorrection = Batch1.StockCorrection
                                        NBatch.CountedStock = Batch1.CountedStock
                                        NBatch.StockDiscrepancy = Batch1.StockDiscrepancy
                                        NBatch.LooseQtyasNewBatch = Batch1.LooseQtyasNewBatch
                                        NBatch.Update()
                                        Batch1.Delete()
                                    End Try
                                    ' The live batch gets back the returned quantity and free
                                    ' quantity after any restore from the source record.
                                    NBatch = New Batch("BatchCode=" & Bcode, Con, Trn, False, False)
                                    ' This runs for every return line, including those with a
                                    ' ReferenceNumber that skipped the SQL block. For example,
                                    ' Stock 40 with GrnGRQty -60 becomes 100.
                                    NBatch.Stock = NBatch.Stock + GrnGRQty * -1
                                    NBatch.FreeStock = NBatch.FreeStock + BilledFree * -1
                                    NBatch.Update()
                                    ' The batch value is recomputed from the saved batch first,
                                    ' then the current month's product value. Past months were
                                    ' already revalued in the loop above.
                                    Call Batch.UpdateStockValue(Bcode, CDbl(Util.GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing)), Con, Trn)
                                    Call ProductTrans.UpdateStockValue(CDate(Format(Util.GetDate(Nothing, Nothing, ""), "01/MM/yy")), Pcode, Con, Trn)
                                    ' The H_ history copy of the line is deleted before the live
                                    ' line.
                                    Util.Delete("H_PurchaseTrans", Con, Trn, "Id=" & Val(NPurchaseTrans1.ID))
                                    NPurchaseTrans1.Delete()
                                Next
                                ' The header is only marked cancelled in memory here. It is
                                ' deleted outright further down.
                                Indent.TransactionValidity = True
                                If Tid <> 12 Then
                                    SupplierCode = Indent.Suppliercode
                                    NSupplier = New Supplier("SupplierCode='" & SupplierCode & "'", Con, Trn, False)
                                    ' The supplier statistics row is picked by the GRN month taken
                                    ' from the GRNDate argument.
                                    SupplierTrans1 = New SupplierTrans("SupplierCode='" & SupplierCode & "' and MonthOfStatistics='" & Format(GRNDate, "MM/01/yy") & "'", Con, Trn, True)
                                    ' Only the GRN month's supplier row changes. With Mode 1 on
                                    ' credit, one unadjusted return is removed from the count.
                                    ' With Mode 0 on credit, the closing balance moves by the
                                    ' negated invoice amount. Any other combination leaves the
                                    ' supplier untouched.
                                    If Indent.Mode = 1 And Indent.PaymentMode = True Then
                                        SupplierTrans1.UnAdjustedReturnCount = SupplierTrans1.UnAdjustedReturnCount - 1
                                        SupplierTrans1.Update()
                                    ElseIf Indent.Mode = 0 And Indent.PaymentMode = True Then
                                        ' For example, an invoice amount of 500 lowers
                                        ' ClosingBalance by 500 in the GRN month's row only.
                                        SupplierTrans1.Closingbalance = SupplierTrans1.Closingbalance + Indent.Invoiceamount * -1
                                        SupplierTrans1.Update()
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Tax input breakup rows are removed for every document type. The existence
                    ' check runs outside the transaction, but the delete runs inside it.
                    Sql = "Select TaxCode from TaxInputBreakup where TransactionNo=" & GRNNumber & " and SeriesTransId=" & Tid & " and SeriesName='" & EscapeSqlLiteral(SeriesName) & "' and  TransactionDate='" & Util.FormatDateParameter(GRNDate) & "'"
                    DS2 = Util.GetDataSet4Query(Sql)
                    DT2 = DS2.Tables(0)
                    If DT2.Rows.Count > 0 Then Util.Delete("TaxInputBreakup", Con, Trn, "TransactionNo=" & GRNNumber & " and SeriesTransId=" & Tid & " and SeriesName='" & EscapeSqlLiteral(SeriesName) & "' and  TransactionDate='" & Util.FormatDateParameter(GRNDate) & "'")

                    ' Purchase credit/debit rows are archived with the current ModNumber and then
                    ' deleted. A row without TransNo gets the series + "01" + six-digit number
                    ' form.
                    If Tid <> 12 Then
                        Sql = "Select * from dvw_PurchaseCreditDebitInfo where GrnNumber=" & GRNNumber & " and SeriesTransId=" & Tid & " and InvoiceSeries='" & EscapeSqlLiteral(SeriesName) & "' and Grndate='" & Util.FormatDateParameter(GRNDate) & "'"
                        DS2 = Util.GetDataSet4Query(Sql)
                        DT2 = DS2.Tables(0)
                        If DT2.Rows.Count > 0 Then
                            For CContinue = 0 To Val(DT2.Rows.Count) - 1
                                ' Each credit/debit row is reloaded by Id inside Trn before it is
                                ' copied to the archive.
                                SCreditDebit = New PurchaseCreditDebitInfo("Id=" & Val(DT2.Rows(CContinue).Item("Id")), Con, Trn, False, True)
                                MCreditDebitInfo = New MPurchaseCreditDebitInfo(Con, Trn)
                                MCreditDebitInfo.CreditDebitId = SCreditDebit.CreditDebitId
                                MCreditDebitInfo.GrnNumber = SCreditDebit.GrnNumber
                                MCreditDebitInfo.GrnDate = SCreditDebit.GrnDate
                                MCreditDebitInfo.InvoiceSeries = SCreditDebit.InvoiceSeries
                                MCreditDebitInfo.InvStatus = SCreditDebit.InvStatus
                                MCreditDebitInfo.Amount = SCreditDebit.Amount
                                MCreditDebitInfo.SeriesTransID = SCreditDebit.SeriesTransID
                                MCreditDebitInfo.ModifyCount = Globe.ModNumber
                                MCreditDebitInfo.ModifiedBy = Util.LoginName
                                ' In Visual Basic, comparing a String with = Nothing is also True
                                ' for an empty string, so a blank TransNo is rebuilt as well. For
                                ' example, series AB and GRN 42 give AB01000042.
                                If SCreditDebit.TransNo = Nothing Then
                                    MCreditDebitInfo.TransNo = SCreditDebit.InvoiceSeries & "01" & Format(SCreditDebit.GrnNumber, "000000")
                                Else
                                    MCreditDebitInfo.TransNo = SCreditDebit.TransNo
                                End If
                                ' ModifiedDate is read through Con and Trn, while the other
                                ' GetDate calls in this function pass Nothing.
                                MCreditDebitInfo.ModifiedDate = Util.GetDate(Con, Trn, "")
                                MCreditDebitInfo.Update()
                                ' The live row is deleted only after its archive copy has been
                                ' saved.
                                SCreditDebit.Delete()
                            Next
                        End If
                    End If
                    ' The terminal counter read at the start is written back before the header is
                    ' deleted.
                    NSeriesTerminal = New NumberSeries4Terminal("TerminalNo=1 and SeriesName='" & numSeries3.SeriesName & "'", Con, Trn, True)
                    NSeriesTerminal.LastBillNo = PBNO - 1
                    NSeriesTerminal.Update()
                    ' The header and its H_ copy are deleted last, after everything that depends
                    ' on them. Globe.InvoiceModified is set only once the commit has succeeded.
                    Indent.Delete()
                    ' The H_ copy is matched on the same number, type, series and date keys as
                    ' Criteria.
                    Util.Delete("H_IndentInformation", Con, Trn, "GrnNumber=" & GRNNumber & " and SeriesTransId=" & Tid & " and InvoiceSeries='" & EscapeSqlLiteral(SeriesName) & "' and Grndate='" & Util.FormatDateParameter(GRNDate) & "'")
                    ' Commit is the only success point. Every path that does not reach it leaves
                    ' ModifyInvoiceNew at False.
                    Trn.Commit()
                    ' Once the connection is closed here, the Finally block sees it as closed and
                    ' does not close it again.
                    Con.Close()
                    Globe.InvoiceModified = True
                    ModifyInvoiceNew = True
                End If
            Else
                ModifyInvoiceNew = False
                Exit Function
            End If
        Catch M As UpdationFailedException
            ' Trn is Nothing before BeginTransaction, so failures during the checks skip the
            ' rollback. UpdationFailedException shows its inner message instead of its own.
            If Not Trn Is Nothing Then Trn.Rollback()
            XtraMessageBox.Show(M.InnerExceptionMessage, msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Refusals that Exit Function early do not reach these handlers, so they leave
            ' Globe.InvoiceModified unchanged.
            Globe.InvoiceModified = False
            ModifyInvoiceNew = False
        Catch M As Exception
            ' Exceptions rethrown from the inner Try blocks and failures in the Util helpers also
            ' land here. Their plain message is shown.
            If Not Trn Is Nothing Then Trn.Rollback()
            XtraMessageBox.Show(M.Message, msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Globe.InvoiceModified = False
            ModifyInvoiceNew = False
        Finally
            ' The connection is closed on every exit, including the refusal paths that roll back
            ' and then Exit Function.
            If Not Con Is Nothing Then
                If Con.State = ConnectionState.Open Then
                    Con.Close()
                End If
            End If
            ' Only the DataSet and DataTable that Ds and Dt hold at exit are disposed. Earlier
            ' ones assigned to these variables were already replaced.
            If Not Ds Is Nothing Then
                If Not Dt Is Nothing Then Dt.Dispose()
                Ds.Dispose()
            End If
            If Not DsTemp Is Nothing Then
                DsTemp.Dispose()
                DtTemp.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Doubles each single quote so the value stays inside one quoted SQL literal. For example, A'B
    ''' becomes A''B. Nothing is returned unchanged.
    ''' </summary>
    Private Shared Function EscapeSqlLiteral(ByVal Value As String) As String
        If Value Is Nothing Then Return Value
        Return Value.Replace("'", "''")
    End Function

End Class
