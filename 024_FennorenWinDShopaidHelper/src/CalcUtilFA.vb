' Cancels a posted customer receipt inside the caller's connection and transaction, and undoes
' what it settled. ReceiptCancel reads the receipt row and its per-bill details, checks the
' allowed cancellation window and updates finance statistics. It then marks the receipt cancelled
' (or, for a bounced cheque, zeroes it), along with the related approval records and any cheque
' record. Each bill the receipt touched is then reopened, recreated, deleted or replaced by a new
' debit note, and the customer's monthly totals are adjusted from the receipt month onward.
' EscapeFilterLiteral doubles single quotes in every text value spliced into SQL text and
' DataTable filters.
Imports system.Data.SqlClient
Imports DevExpress.XtraEditors
Imports Fennoren.DShopaid.Data4Sql

Partial Public Class CalcUtil

#Region "Finance Accounting"

    ''' <summary>
    ''' Writes go through Con and Trans, while several reads use a private connection opened inside.
    ''' It returns False without an exception only when CheckTransactionDays refuses the date; every
    ''' other failure is rethrown. bChequeWithdrawn only sets the ChequeWithdrawn flag on reopened
    ''' or new pending rows. bChequeBounce switches the receipt from being cancelled to being kept
    ''' with a zero amount and a bounce flag.
    ''' </summary>
    Public Shared Function ReceiptCancel(ByVal sTransNo As String, ByVal dTransDate As Date, ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing, Optional ByVal bChequeWithdrawn As Boolean = False, Optional ByVal bChequeBounce As Boolean = False) As Boolean
        'Cancels the Receipt (sTransNo) and Reverses all its adjustments.
        'The Amount of the Cancelled Receipt is Re-added to the Relevant Accounts
        'as a ReturnDocument with underlying Invoice Bill Numbers unchanged and 
        'Their Discounts if any are lost

        Const REVERSAL_PERIOD As Integer = 4
        ' The period and option name are passed to CheckTransactionDays together with the
        ' "Receipts" category, to decide whether dTransDate is still inside the cancellation
        ' window.
        Const REVERSAL_OPTION = "Receipt Cancellation Days"


        Dim bRetVal As Boolean = False
        Dim bReceiptCancellationOK As Boolean = False
        Dim bChequeCancellation As Boolean = False
        Dim sDivisionCode As String = Nothing
        Dim conn As IDbConnection = Nothing

        Try
            Dim dblreceiptamt As Double, dtOrgReceiptDate As Date, lOrginalReceiptNo As Long
            ' DateDiff with a month interval counts calendar-month boundaries, so a receipt dated
            ' 31 January gives 1 when GetDate() is 1 February. Any earlier month therefore counts
            ' as backdated, even when only a day has passed.
            Dim bBackDated As Boolean = DateDiff("M", dTransDate, GetDate()) > 0
            Dim bReceiptCancelled As Boolean
            Dim dblTotalAdjValue As Double = 0
            Dim iRetCount As Integer
            Dim sSet As String

            ' bReceiptCancelled is only ever set here, so the CPendings history updates further
            ' down run only for receipts from an earlier month.
            If bBackDated Then bReceiptCancelled = True

            ' This private connection serves the reads below that take no Con argument. The
            ' Finally block closes it; Con stays as the caller left it.
            conn = GetConnection()
            conn.Open()

            ' The date is written as MM/dd/yy text, and the same format is used in every filter
            ' below, so rows are matched by that string form of the date.
            Dim sfilt As String = "TransNo='" & EscapeFilterLiteral(sTransNo) & "' And Bill_Voucher_DateTime  = '" & Format(dTransDate, "MM/dd/yy") & "'"
            Dim dsrct, dsInvoiceDetails, dsrcts As DataSet
            Dim dtrct, dtInvoiceDetails, dtrcts As DataTable
            dsrct = GetDataSet4Query("Select * From CPaymentInformation Where " & sfilt)
            dtrct = dsrct.Tables(0)

            ' No row means the receipt cannot be found. TransactionValidity = 1 means it was
            ' already cancelled, so a second cancellation is refused before anything is written.
            If dtrct.Rows.Count <= 0 Then
                Dim oEx As New Exception("Unable To Cancel Receipt" & vbCrLf & "Unable To Find Information In Pendings")
                Throw oEx
            Else
                If dtrct.Rows(0)("TransactionValidity") = 1 Then
                    Dim oEx As New Exception("Receipt already got cancelled")
                    Throw oEx
                End If
            End If

            ' Refusal here returns False instead of throwing. Nothing has been written yet at this
            ' point.
            bReceiptCancellationOK = CheckTransactionDays(dTransDate, REVERSAL_PERIOD, REVERSAL_OPTION, , "Receipts")
            If Not bReceiptCancellationOK Then
                Return False
            End If

            ' ReceiptValue is the full settled value: for example, an amount of 1000 with a
            ' discount of 20, excess/shortage of 5 and other credits of 0 gives 1025.
            Dim lCustomercode As Integer = CInt(dtrct.Rows(0)("CustomerCode"))
            Dim iCollectionSalesmancode As Integer = CInt(dtrct.Rows(0)("collectionsalesmancode"))
            Dim ReceiptValue As Double = CDbl(dtrct.Rows(0)("Bill_Receipt_Amt"))
            ReceiptValue += dtrct.Rows(0)("Bill_Receipt_DiscAmount")
            ReceiptValue += dtrct.Rows(0)("ExcessShortageAmount")
            ReceiptValue += dtrct.Rows(0)("OtherCredits")

            Dim myParamColl As New MyParameterCollection
            myParamColl.Add(New MyParameter("@ReceiptNo", sTransNo))
            myParamColl.Add(New MyParameter("@ReceiptDate", Format(dTransDate, "MM/dd/yy")))
            ' dsp_ReceiptDetailList returns one row per bill adjusted by the receipt. These rows
            ' drive the main loop below, so an empty result stops the cancellation.
            dsInvoiceDetails = GetDataSet4SP("dsp_ReceiptDetailList", myParamColl, conn)
            dtInvoiceDetails = dsInvoiceDetails.Tables(0)
            If dtInvoiceDetails.Rows.Count <= 0 Then
                Dim oEx As New Exception("Unable To Cancel Receipt" & vbCrLf & "Unable To Find Receipt Detail Information")
                Throw oEx
            End If


            myParamColl = New MyParameterCollection
            myParamColl.Add(New MyParameter("@ReceiptNo", sTransNo))
            myParamColl.Add(New MyParameter("@ReceiptDate", Format(dTransDate, "MM/dd/yy")))
            ' The statistics update runs on Con and Trans before any receipt row is changed. A
            ' False result aborts with an exception.
            Dim bRet As Boolean = FAUtil.UpdateFAStatistics(FAUPDATIONTYPE.CANCELLATION, FAVOUCHERTYPE.RECEIPT, sTransNo, dTransDate, Con, Trans)
            If Not bRet Then
                Dim oEx As New Exception("Unable To Cancel Receipt" & vbCrLf & "Unable To Update FA Statistics")
                Throw oEx
            End If



            'Here, the receipt is being updated in the CPaymentInformation and all the various tables which should be tagged
            'according to the type of Receipt which is Cash, Cheque or Adjustment being carried out.
            'Next we create Return Documnets for every Bill adjusted against the Receipt and also change the status of the Bills.
            'This being the most important bit of work, we do all this with the given Con and Trans variables.

            'Don't try to change all the con and trans and put it in another database writer objects taht you feel. Its difficult to follow



            dsrcts = GetDataSet4SP("dsp_Receipt_Pendings", myParamColl, conn)
            dtrcts = dsrcts.Tables(0)

            Dim oPaymentInfo As CPaymentInformation
            Dim iMode As Integer
            ' The receipt is reloaded as an object on Con and Trans, so its later Update takes
            ' part in the caller's transaction.
            oPaymentInfo = New CPaymentInformation("TransNo = '" & EscapeFilterLiteral(sTransNo) & "' And Bill_Voucher_DateTime='" & Format(dTransDate, "MM/dd/yy") & "'", Con, Trans)
            iMode = oPaymentInfo.PaymentMode
            ' The temporary receipt number and date locate the approval copy below. If reading
            ' them throws, lOrginalReceiptNo and dtOrgReceiptDate keep their default values and
            ' processing continues.
            Try
                dblreceiptamt = oPaymentInfo.Bill_Receipt_Amt
                If Not IsDBNull(oPaymentInfo.TempReceiptNumber) Then
                    lOrginalReceiptNo = Val(oPaymentInfo.TempReceiptNumber)
                Else
                    lOrginalReceiptNo = 0
                End If

                dtOrgReceiptDate = oPaymentInfo.TempReceiptDateTime
            Catch exp As Exception
                ' perse temp receipt information..
                'If TempReceiptInfo is null, it does not fail.
            End Try


            Dim sReason As String = ""

            ' The option value selects how the reason is handled: 0 clears it, 1 asks once and
            ' accepts an empty reply, and 2 keeps asking until the reply is not blank. Any other
            ' value leaves CancellationReason untouched.
            If CDbl(GetOptionParameter(4, "Receipt Cancellation", True)) = 0 Then
                ' nothing to do.. no reason to specify..
                oPaymentInfo.CancellationReason = ""
            ElseIf CDbl(GetOptionParameter(4, "Receipt Cancellation", True)) = 1 Then
                'optional reason
                sReason = AcceptRemarks()
                oPaymentInfo.CancellationReason = sReason

            ElseIf CDbl(GetOptionParameter(4, "Receipt Cancellation", True)) = 2 Then
                'compulsory reason..
                sReason = AcceptRemarks()
                Do Until (sReason.Trim <> "")
                    XtraMessageBox.Show("Enter Valid Remark - [Compulsory]", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    sReason = AcceptRemarks()
                Loop
                oPaymentInfo.CancellationReason = sReason
            End If

            If Not oPaymentInfo.DivisionCode Is Nothing Then
                sDivisionCode = oPaymentInfo.DivisionCode
            End If

            ' IsCCNRefund = 1 marks the receipt as a credit note refund. This later makes settled
            ' bills be deleted instead of recreated, and moves the processed credit note back to
            ' pending.
            If oPaymentInfo.IsCCNRefund = 1 Then
                bChequeCancellation = True
            End If
            ' A normal cancellation stamps the receipt as invalid, with date, time and user. A
            ' bounce on mode 2 keeps the row valid but flags ChequeBounce. If bChequeBounce is
            ' True with any other mode, neither branch runs.
            If Not bChequeBounce Then
                oPaymentInfo.TransactionValidity = 1
                oPaymentInfo.CancelledDateTime = GetDate()
                oPaymentInfo.CancelledTime = GetDateTime()
                oPaymentInfo.CancelledUser = UserName
                oPaymentInfo.Update()
            ElseIf iMode = 2 And bChequeBounce = True Then
                ' These two updates must run in this order: the first copies Bill_Receipt_Amt into
                ' OrgBill_Receipt_Amt, and the second then zeroes it. Swapping them would save 0
                ' as the original amount.
                Update("CPaymentinformation", "ChequeBounce=1,OrgBill_Receipt_Amt=Bill_Receipt_Amt", Con, Trans, "TransNo = '" & EscapeFilterLiteral(sTransNo) & "' And Bill_Voucher_DateTime='" & Format(dTransDate, "MM/dd/yy") & "'")
                Update("CPaymentinformation", "Bill_Receipt_Amt=0", Con, Trans, "TransNo = '" & EscapeFilterLiteral(sTransNo) & "' And Bill_Voucher_DateTime='" & Format(dTransDate, "MM/dd/yy") & "'")
            End If

            ' Mid is 1-based, so this takes everything from the fifth character on, and Val reads
            ' the leading digits of that. For example, "ABCD1234" gives 1234. This number matches
            ' Receipt_Adjustment_No in CPaymentAdjustment.
            Dim lreceiptno As Long = Val(Mid(sTransNo, 5, Len(sTransNo)))
            Dim lpaymentinfotransno As Long
            Dim dtpaymentinfotransdate As Date
            ' The approval copy of the receipt is marked invalid, and the cancelled amount is
            ' subtracted from its original amount. Any failure is swallowed, so the cancellation
            ' goes ahead without it.
            Try
                Dim sFilter As String = "Transactionnumber = " & lOrginalReceiptNo & " And Bill_Voucher_DateTime='" & Format(dtOrgReceiptDate, "MM/dd/yy") & "'"
                Dim oPaymentinfo4approval As CPaymentInformationforApproval
                oPaymentinfo4approval = New CPaymentInformationforApproval(sFilter, Con, Trans)
                lpaymentinfotransno = oPaymentinfo4approval.TransactionNumber
                dtpaymentinfotransdate = oPaymentinfo4approval.Bill_Voucher_DateTime
                oPaymentinfo4approval.SyncStatus = 1
                oPaymentinfo4approval.TransactionValidity = 1
                oPaymentinfo4approval.OrgBill_Receipt_Amt = oPaymentinfo4approval.OrgBill_Receipt_Amt - dblreceiptamt

                oPaymentinfo4approval.Update()
            Catch oEx As Exception
                ' nothing.. some last minute error occured. this is just for approval. Not important at the moment. However, something scary has happened..
            End Try

            ' The query selects the adjustment rows of this receipt that have a positive
            ' ReceiptSNo and TempReceiptMode 2. Each row lowers the matching approval adjustment's
            ' Org_Rcpt_Amt by its AdjustedAmount, and that adjustment is found through the
            ' approval receipt number and date read above.
            Dim ssql As String = "Select * from CPaymentAdjustment where ReceiptSNo>0 and isnull(TempReceiptMode,0)=2 and Receipt_Adjustment_No=" & lreceiptno & " And ReceiptDate='" & Format(dTransDate, "MM/dd/yy") & "'"
            Dim dsadjs As DataSet

            dsadjs = GetDataSet4Query(ssql, Con, Trans)
            If dsadjs.Tables.Count > 0 AndAlso dsadjs.Tables(0).Rows.Count > 0 Then
                For iAdj As Integer = 0 To dsadjs.Tables(0).Rows.Count - 1
                    Dim sRcptNo As String = dsadjs.Tables(0).Rows(iAdj).Item("Bill_Receipt_No")
                    Dim sRcptDate As Date = dsadjs.Tables(0).Rows(iAdj).Item("Bill_Receipt_Date")
                    Dim oPaymentAdj4Approval As CPaymentAdjustmentforApproval
                    oPaymentAdj4Approval = New CPaymentAdjustmentforApproval("Receipt_Adjustment_no=" & lpaymentinfotransno & " And ReceiptDate='" & Format(dtpaymentinfotransdate, "MM/dd/yy") & "' And Bill_Receipt_No='" & EscapeFilterLiteral(sRcptNo) & "' And Bill_Receipt_Date='" & Format(sRcptDate, "MM/dd/yy") & "'", Con, Trans)
                    oPaymentAdj4Approval.Org_Rcpt_Amt = oPaymentAdj4Approval.Org_Rcpt_Amt - Val(dsadjs.Tables(0).Rows(iAdj).Item("AdjustedAmount"))
                    oPaymentAdj4Approval.Update()
                Next
            End If

            ' Mode 2 receipts have a CCheque row. An uncollected cheque ("U") can always be
            ' cancelled. A collected one ("C") can only be cancelled as a bounce, and any other
            ' status aborts the cancellation.
            If iMode = 2 Then
                Try
                    Dim oCcheque As New CCheque("TransNo = '" & EscapeFilterLiteral(sTransNo) & "' And ReceiptDate = '" & Format(dTransDate, "MM/dd/yy") & "'", Con, Trans)
                    If oCcheque.CollectionStatus = "U" Then
                        oCcheque.TransactionValidity = 1
                        oCcheque.CancelledDate = GetDate()
                        oCcheque.CancelledUser = UserName
                        Delete("CPendingCheques", Con, Trans, " TransNo = '" & EscapeFilterLiteral(sTransNo) & "' And ReceiptDate = '" & Format(dTransDate, "MM/dd/yy") & "'")
                        ' The customer statistics filter covers the receipt's own month and every
                        ' row dated after the receipt date. The pending cheque value and count are
                        ' lowered in each of those rows.
                        sfilt = "CustomerCode=" & oCcheque.CustomerCode & " And (Month(MonthOfStatistics) = " & Month(dTransDate) & " And year(MonthOfStatistics) = " & Year(dTransDate) & " OR MonthOfStatistics > '" & Format(dTransDate, "MM/dd/yy") & "')"
                        sSet = "PendingChequeValues = PendingChequeValues - " & Format(oCcheque.ChequeAmount, "Fixed") & ", "
                        sSet = sSet & " NoOfPendingCheques = NoOfPendingCheques - 1  "
                        Update("CustomerTrans", sSet, Con, Trans, sfilt)
                        oCcheque.Update()
                    ElseIf oCcheque.CollectionStatus = "C" And bChequeBounce = True Then
                        oCcheque.TransactionValidity = 1
                        oCcheque.CancelledDate = GetDate()
                        oCcheque.CancelledUser = UserName
                        Delete("CPendingCheques", Con, Trans, " TransNo = '" & EscapeFilterLiteral(sTransNo) & "' And ReceiptDate = '" & Format(dTransDate, "MM/dd/yy") & "'")
                        sfilt = "CustomerCode=" & oCcheque.CustomerCode & " And (Month(MonthOfStatistics) = " & Month(dTransDate) & " And year(MonthOfStatistics) = " & Year(dTransDate) & " OR MonthOfStatistics > '" & Format(dTransDate, "MM/dd/yy") & "')"
                        sSet = "PendingChequeValues = PendingChequeValues - " & Format(oCcheque.ChequeAmount, "Fixed") & ", "
                        sSet = sSet & " NoOfPendingCheques = NoOfPendingCheques - 1  "
                        Update("CustomerTrans", sSet, Con, Trans, sfilt)
                        oCcheque.Update()
                        ' A bounce also flags the cheque row itself. This runs after
                        ' oCcheque.Update so the object's write does not overwrite the flag.
                        Update("CCheques", "ChequeBounce=1", Con, Trans, "TransNo = '" & EscapeFilterLiteral(sTransNo) & "' And ReceiptDate = '" & Format(dTransDate, "MM/dd/yy") & "'")
                    Else
                        Dim oEx As New Exception("Unable To Cancel Receipt" & vbCrLf & "Cheque Already Cleared!")
                        Throw oEx
                    End If
                Catch excp As Exception
                    Throw excp
                End Try
            End If


            ' Each detail row is one bill that the receipt adjusted. dblTotalAdjValue and
            ' iRetCount collect totals here for the CustomerTrans update after the loop.
            For i As Integer = 0 To dtInvoiceDetails.Rows.Count - 1
                Dim sBillNo As String = dtInvoiceDetails.Rows(i)("BillNo")
                Dim sReceiptNo As String = dtInvoiceDetails.Rows(i)("ReceiptNo")
                If IsDBNull(dtInvoiceDetails.Rows(i)("BillDate")) Then
                    Dim oEx As New Exception("Could not cancel receipt" & vbCrLf & "Bill Date required to recreate the Bill")
                    Throw oEx
                End If
                ' From here on, dtOrgReceiptDate holds the current bill's date. The temporary
                ' receipt date it held before has already been used by the approval section.
                dtOrgReceiptDate = dtInvoiceDetails.Rows(i)("BillDate")
                Dim dbInvoiceAmount As Double = dtInvoiceDetails.Rows(i)("BillAmount")
                ' The amount to give back to the bill is the adjusted amount plus the discount
                ' plus the excess/shortage. For example, 900 + 50 + (-10) = 940.
                Dim dbAdjustedAmount As Double = dtInvoiceDetails.Rows(i)("AdjAmount")
                dbAdjustedAmount += dtInvoiceDetails.Rows(i)("Discount")
                dbAdjustedAmount += dtInvoiceDetails.Rows(i)("Ex/Sh")
                dblTotalAdjValue = dblTotalAdjValue + dbAdjustedAmount
                Dim sFilter As String = "TransNo='" & EscapeFilterLiteral(Trim(sBillNo)) & "' and TransactionDate='" & Format(dtOrgReceiptDate, "MM/dd/yy") & "'"
                ' Only rows with TransId 1 or 2 add to iRetCount, which is later added to
                ' NoofPendingBill.
                If dtInvoiceDetails.Rows(i)("TransId") = 1 Or dtInvoiceDetails.Rows(i)("TransId") = 2 Then
                    iRetCount = iRetCount + 1
                End If

                If Not sBillNo.Substring(0, 2) = "UR" Or (sBillNo.Substring(0, 2) = "UR" And dbInvoiceAmount < 0) Then

                    'Check if it is From CPendingPayment
                    Dim drrct As DataRow() = dtrcts.Select(sFilter)
                    ' A bill found in the pendings list is still open, so only its paid amount is
                    ' reduced.
                    If drrct.Length > 0 Then
                        ' It is from CPendingPayment
                        Dim oPending As New CPendingPayment(sFilter, Con, Trans)
                        ' Format "Fixed" rounds to two decimals before the result is assigned
                        ' back. For example, 500 - 120.456 is stored as 379.54.
                        oPending.AmountPaid = Format(oPending.AmountPaid - dbAdjustedAmount, "Fixed")
                        oPending.AmountPaidReceiptNo = 1
                        If bChequeWithdrawn Then
                            oPending.ChequeWithdrawn = 1
                        End If
                        ' When the pending discount, to two decimals, equals the negated discount
                        ' of this receipt row, DiscountReversed is reset to 0.
                        If Format(oPending.DiscountAmount, "Fixed") = -Format(dtInvoiceDetails.Rows(i)("Discount"), "Fixed") Then
                            oPending.DiscountReversed = 0
                        End If
                        oPending.ReceiptDiscountAmount -= dtInvoiceDetails.Rows(i)("DiscountAmount")
                        oPending.Update()
                        ' set amountpaiddate to null and update it.  
                        Update("CPendingPayments", "AmountPaidDate=NULL", Con, Trans, sFilter)
                    Else 'It is not From CPendingPayment
                        ' The bill is no longer pending. For a credit note refund, its payment
                        ' information row is deleted. Otherwise the pending row is rebuilt from
                        ' the receipt detail.
                        If bChequeCancellation Then
                            sFilter = "TransNo='" & EscapeFilterLiteral(Trim(sBillNo)) & "' and Bill_voucher_Datetime='" & Format(dtOrgReceiptDate, "MM/dd/yy") & "'"
                            Delete("Cpaymentinformation", Con, Trans, sFilter)
                        Else
                            'Insert a new bill
                            Dim oPending As New CPendingPayment(Con, Trans)
                            oPending.TransactionNumber = Val(dtInvoiceDetails.Rows(i)("BNo"))
                            oPending.TransactionDate = dtOrgReceiptDate
                            oPending.SeriesTransId = dtInvoiceDetails.Rows(i)("TransId")
                            oPending.SeriesName = dtInvoiceDetails.Rows(i)("SeriesName")
                            oPending.TransNo = sBillNo
                            If Not IsDBNull(dtInvoiceDetails.Rows(i)("DueDate")) Then
                                oPending.DueDate = dtInvoiceDetails.Rows(i)("DueDate")
                            End If
                            oPending.AmountPayable = dbInvoiceAmount
                            ' The rebuilt bill carries what is still paid after this receipt is
                            ' removed. For example, an invoice of 1000 with 940 adjusted gives
                            ' AmountPaid 60.
                            oPending.AmountPaid = dbInvoiceAmount - dbAdjustedAmount
                            oPending.CustomerCode = lCustomercode
                            oPending.GrossAmount = dtInvoiceDetails.Rows(i)("GrossAmount")
                            oPending.TaxAmount = dtInvoiceDetails.Rows(i)("TaxAmount")
                            oPending.DiscountAmount = dtInvoiceDetails.Rows(i)("BillDiscAmount")
                            oPending.DiscountPercent = dtInvoiceDetails.Rows(i)("BillDiscPercent")
                            oPending.SalesManCode = dtInvoiceDetails.Rows(i)("BillSalesRep")
                            oPending.CollectionSalesManCode = dtInvoiceDetails.Rows(i)("CollSalesRep")
                            If bChequeWithdrawn Then
                                oPending.ChequeWithdrawn = 1
                            End If
                            If Not dtInvoiceDetails.Rows(i)("DivisionCode") Is Nothing And Not IsDBNull(dtInvoiceDetails.Rows(i)("DivisionCode")) Then
                                oPending.Divisioncode = dtInvoiceDetails.Rows(i)("DivisionCode")
                            End If
                            oPending.ReceiptDiscountAmount = dtInvoiceDetails.Rows(i)("TotalDiscountGiven")
                            oPending.GoodsValue = dtInvoiceDetails.Rows(i)("GoodsValue")
                            oPending.BilledCustomerCode = dtInvoiceDetails.Rows(i)("BilledCustomerCode")
                            oPending.Update()
                            'Reupdate SchedulProductTag
                            Dim iScheduleTG As Int16 = CShort(dtInvoiceDetails.Rows(i)("ScheduleProductTag"))
                            Dim sCFilter As String = "CustomerCode=" & lCustomercode & " And TransNo='" & EscapeFilterLiteral(sBillNo) & "' And TransactionDate='" & Format(dtOrgReceiptDate, "MM/dd/yy") & "'"
                            Update("CPendingPayments", "ScheduleProductTag=" & iScheduleTG, Con, Trans, sCFilter)
                        End If
                    End If

                    ' Credit and debit notes that this receipt consumed are reopened with Status
                    ' 0, and their reference bill and date are cleared.
                    If sBillNo.Substring(0, 3) = "CCN" Or sBillNo.Substring(0, 3) = "CDN" Then 'Credit Note 
                        sFilter = "TransNo='" & EscapeFilterLiteral(Trim(sBillNo)) & "' and TransactionDate='" & Format(dtOrgReceiptDate, "MM/dd/yy") & "'"
                        Dim oCDN As New CCreditDebitNote(sFilter, Con, Trans)
                        oCDN.Status = 0
                        oCDN.Update()
                        Update("CCreditDebitNote", "ReferenceBill=NULL,ReferenceDate=NULL", Con, Trans, sFilter)
                    End If

                    If bReceiptCancelled Then
                        UpdateCPendingsHistory(Con, Trans, sBillNo, dtOrgReceiptDate, dTransDate, dbAdjustedAmount)
                    End If
                Else
                    ' For the remaining "UR" entries: if one is still pending, its row is deleted,
                    ' and its history too when the receipt is backdated. Otherwise a debit note
                    ' for the same amount is raised.
                    sFilter = "TransNo='" & EscapeFilterLiteral(Trim(sBillNo)) & "' and TransactionDate='" & Format(dtOrgReceiptDate, "MM/dd/yy") & "'"
                    Dim drrct As DataRow() = dtrcts.Select(sFilter)
                    If drrct.Length > 0 Then
                        Dim oPending As New CPendingPayment(sFilter, Con, Trans)
                        oPending.Delete()
                        If bReceiptCancelled Then
                            DeleteCPendingsHistory(Con, Trans, sBillNo, dtOrgReceiptDate, dTransDate)
                        End If
                    Else
                        'Raise a debit note for the unadjusted amount
                        Dim oCustomer As New Customer("CustomerCode=" & lCustomercode, Con, Trans)
                        ' The next note number is the last number in the CDN series for terminal
                        ' 1, plus one. The counter is saved only after the note, pending and
                        ' payment rows have all been written.
                        Dim oSeries As New NumberSeries4Terminal("SeriesName='CDN' and TerminalNo = 1", Con, Trans, True)
                        Dim iNoteNo As Integer = oSeries.LastBillNo + 1
                        Dim oCDN As New CCreditDebitNote(Con, Trans)
                        oCDN.NoteNumber = iNoteNo
                        oCDN.Type = 1
                        oCDN.SeriesTransId = 6
                        oCDN.SeriesName = "CDN"
                        ' The transaction number is the series name, then "01", then the number
                        ' padded to six digits. For example, 42 gives "CDN01000042". The same
                        ' string is built for the pending row and the payment row.
                        oCDN.TransNo = oCDN.SeriesName & "01" & Format(iNoteNo, "000000")
                        oCDN.TransactionDate = dtOrgReceiptDate
                        oCDN.Amount = dbInvoiceAmount
                        oCDN.Description = "For Receipt Cancellation: " & sTransNo & " dated " & dTransDate & " and Unadjusted Amount (" & Format(dbInvoiceAmount, "Fixed") & ") of " & sBillNo
                        oCDN.TransactionValidity = 0
                        oCDN.CustomerCode = lCustomercode
                        ' The salesman is the receipt's collection salesman if that is non-zero,
                        ' otherwise the customer's salesman. If both are zero, none is set. The
                        ' same rule is used for the pending and payment rows.
                        If Not iCollectionSalesmancode = 0 Then
                            oCDN.SalesManCode = iCollectionSalesmancode
                        ElseIf Not oCustomer.Salesmancode = 0 Then
                            oCDN.SalesManCode = oCustomer.Salesmancode
                        End If
                        ' The note's time is the bill date plus the current time of day.
                        oCDN.TransactionTime = dtOrgReceiptDate + Now.TimeOfDay
                        oCDN.UserName = UserName
                        oCDN.RefReceiptNo = sTransNo
                        oCDN.RefReceiptDate = dTransDate
                        oCDN.Update()

                        Dim oPending As New CPendingPayment(Con, Trans)
                        oPending.TransactionNumber = iNoteNo
                        oPending.TransactionDate = dtOrgReceiptDate
                        oPending.SeriesTransId = 6
                        oPending.SeriesName = "CDN"
                        oPending.TransNo = oPending.SeriesName & "01" & Format(iNoteNo, "000000")
                        oPending.AmountPayable = dbInvoiceAmount
                        oPending.CustomerCode = lCustomercode
                        If Not iCollectionSalesmancode = 0 Then
                            oPending.SalesManCode = iCollectionSalesmancode
                            oPending.CollectionSalesManCode = iCollectionSalesmancode
                        ElseIf Not oCustomer.Salesmancode = 0 Then
                            oPending.SalesManCode = oCustomer.Salesmancode
                            oPending.CollectionSalesManCode = oCustomer.Salesmancode
                        End If
                        If bChequeWithdrawn Then
                            oPending.ChequeWithdrawn = 1
                        End If
                        oPending.Update()

                        oPaymentInfo = New CPaymentInformation(Con, Trans)
                        oPaymentInfo.TransactionNumber = iNoteNo
                        oPaymentInfo.SeriesTransID = 6
                        oPaymentInfo.SeriesName = "CDN"
                        oPaymentInfo.TransNo = "CDN01" & Format(iNoteNo, "000000")
                        Dim sNoteTransNo As String = "CDN01" & Format(iNoteNo, "000000")
                        oPaymentInfo.Bill_Voucher_DateTime = dtOrgReceiptDate
                        oPaymentInfo.Bill_Receipt_Amt = dbInvoiceAmount
                        oPaymentInfo.CustomerCode = lCustomercode
                        If Not iCollectionSalesmancode = 0 Then
                            oPaymentInfo.SalesManCode = iCollectionSalesmancode
                            oPaymentInfo.CollectionSalesManCode = iCollectionSalesmancode
                        ElseIf Not oCustomer.Salesmancode = 0 Then
                            oPaymentInfo.SalesManCode = oCustomer.Salesmancode
                            oPaymentInfo.CollectionSalesManCode = oCustomer.Salesmancode
                        End If
                        oPaymentInfo.Update()

                        ' History is written for the new note only when the bill date falls in a
                        ' different month from GetDate() and in the same or an earlier year.
                        If Not Month(dtOrgReceiptDate) = Month(GetDate()) And Year(dtOrgReceiptDate) <= Year(GetDate()) Then
                            UpdateCPendingsHistory(Con, Trans, sNoteTransNo, dtOrgReceiptDate, dtOrgReceiptDate, dbInvoiceAmount)
                        End If
                        oSeries.LastBillNo = oSeries.LastBillNo + 1
                        oSeries.Update()
                    End If
                End If
            Next

            ' For a credit note refund, the processed credit note is copied back into the pending
            ' credit notes and then deleted. AdjustedAmount is the amount minus the return amount,
            ' for example 500 - 200 = 300.
            If bChequeCancellation Then
                sfilt = "BilledBNumber='" & EscapeFilterLiteral(sTransNo) & "' And BilledBilldate  = '" & Format(dTransDate, "MM/dd/yy") & "' and IsCCNRefund=1"
                Dim oProccessedCCN As New ProcessedCCN(sfilt, Con, Trans)
                Dim oCCN As New PendingCCN(Con, Trans)
                oCCN.CCNDate = oProccessedCCN.CCNDate
                oCCN.CCNNumber = oProccessedCCN.CCNNumber
                oCCN.CCNAmount = oProccessedCCN.CCNAmount
                oCCN.CCNSeries = oProccessedCCN.CCNSeries
                oCCN.UserName = oProccessedCCN.UserName
                oCCN.ValidityDate = oProccessedCCN.ValidityDate
                oCCN.TransNo = oProccessedCCN.TransNo
                oCCN.CCNTime = oProccessedCCN.CCNTime
                oCCN.AdjustedAmount = oProccessedCCN.CCNAmount - oProccessedCCN.ReturnAmount
                oCCN.CustomerCode = oProccessedCCN.CustomerCode
                oCCN.Update()
                oProccessedCCN.Delete()
            End If

            'Changes to be made in the Customer Trans Table
            If Month(dTransDate) > Month(GetDate()) And Year(dTransDate) = Year(GetDate()) Or Year(dTransDate) > Year(GetDate()) Then
                Dim oEx As New Exception("Next Month Transaction Cann't be done")
                Throw oEx
            End If


            ' The receipt month and every later month have their closing balance lowered by the
            ' total adjusted value, and their pending bill count raised by iRetCount but kept at 0
            ' or above. For example, a count of 5 with 2 returned bills becomes 7, and -3 with
            ' iRetCount 1 becomes 0.
            sfilt = "CustomerCode=" & lCustomercode & " And MonthOfStatistics >='" & Format(DateSerial(Year(dTransDate), Month(dTransDate), 1), "MM/dd/yy") & "'"
            sSet = "NoofPendingBill = (Case When NoofPendingBill + " & iRetCount & " < 0 Then 0 Else NoofPendingBill + " & iRetCount & " End)"
            sSet = sSet & ", ClosingBalance = Cast(ClosingBalance - " & dblTotalAdjValue & " As Decimal(15,2))"
            Update("CustomerTrans", sSet, Con, Trans, sfilt)


            ' Only months after the first day of the receipt month have their opening balance
            ' lowered. The receipt month's own opening balance is left as it was.
            sfilt = "CustomerCode=" & lCustomercode & " And MonthOfStatistics >'" & Format(DateSerial(Year(dTransDate), Month(dTransDate), 1), "MM/dd/yy") & "'"
            sSet = "OpeningBalance = Cast(OpeningBalance - " & dblTotalAdjValue & " As Decimal(15,2))"
            Update("CustomerTrans", sSet, Con, Trans, sfilt)


            ' For advance payment receipts, the linked advance cheque row is reset and unlinked.
            ' The values are passed as command parameters, not spliced into the text.
            If dtrct.Rows(0)("AdvPaymentMode") = 1 Then
                Try
                    Dim scmdStr = "Update AdvanceChequeinfo4Customer SET TransactionValidity=0, Status=0, AdjustedAmount=0, ReceiptNumber=null, ReceiptDate=null Where [ReceiptNumber]=@ReceiptNumber And [ReceiptDate]=@ReceiptDate"

                    Dim adocmd As IDbCommand = GetCommand()

                    With adocmd
                        .Connection = Con
                        .Transaction = Trans

                        .CommandText = scmdStr
                        .CommandType = CommandType.Text
                        ' A CommandTimeout of 0 lets the statement run without a time limit.
                        .CommandTimeout = 0
                    End With
                    Dim pReceiptNumber As IDbDataParameter = adocmd.CreateParameter()
                    pReceiptNumber.ParameterName = "@ReceiptNumber"
                    pReceiptNumber.Value = sTransNo
                    adocmd.Parameters.Add(pReceiptNumber)
                    Dim pReceiptDate As IDbDataParameter = adocmd.CreateParameter()
                    pReceiptDate.ParameterName = "@ReceiptDate"
                    pReceiptDate.Value = Format(dTransDate, "MM/dd/yy")
                    adocmd.Parameters.Add(pReceiptDate)
                    adocmd.ExecuteNonQuery()
                Catch ex As Exception
                    Throw ex
                End Try
            End If


            ' A log entry is written only when the operating date differs from the server date.
            ' Its fourth argument is 1 or 2, depending on the "Use Operating Date" option.
            If Format(GetDate(), "dd/MM/yy") <> Format(GetServerDate(), "dd/MM/yy") Then
                If Val(GetOptionParameter(1, "Use Operating Date", True)) = 0 Then
                    'cancel with original  Date 
                    WriteBackDatedlog(7, sTransNo, dTransDate, 1, 1)
                Else
                    WriteBackDatedlog(7, sTransNo, dTransDate, 2, 1)
                End If
            End If


            bRetVal = True
        Catch Ex As Exception
            ' The exception is rethrown, so a caller sees either True, False from the day check,
            ' or an exception.
            bRetVal = False
            Throw (Ex)
        Finally
            ' Only the private connection is closed here, and only if it was opened.
            If Not conn Is Nothing Then
                If conn.State = ConnectionState.Open Then
                    conn.Close()
                End If
            End If
        End Try


        Return bRetVal
    End Function

    ''' <summary>
    ''' Doubling single quotes keeps a value inside its quoted literal, both in SQL text and in
    ''' DataTable.Select expressions. For example, O'Brien becomes O''Brien. Nothing is returned
    ''' unchanged.
    ''' </summary>
    Private Shared Function EscapeFilterLiteral(ByVal sValue As String) As String
        If sValue Is Nothing Then Return sValue
        Return sValue.Replace("'", "''")
    End Function

#End Region

End Class
