Imports Fennoren.DShopaid.Data4Sql
Imports Fennoren.Win.DShopaid.PrintSettings
Imports FarPoint.Win.Spread
Imports Fennoren.DShopaid
Imports Fennoren.Win.DShopaid
Imports Fennoren.Framework
Imports DevExpress.XtraEditors

Partial Public Class CalcUtil


#Region " Methods "

    ''' <summary>
    ''' Cancel the transactions in the transaction tables
    ''' </summary>
    ''' <param name="BillDate">Transaction Date </param>
    ''' <param name="BNumber">System Bill Number</param>
    ''' <param name="BillMode">Transaction Mode</param>
    ''' <param name="Con">Data Connection Object</param>
    Public Shared Function CancelRetailBill(ByVal BillDate As Date, ByVal BNumber As String, ByVal BillMode As Integer, ByVal Con As IDbConnection, ByVal Trans As IDbTransaction, ByVal SpreadCtrl As FarPoint.Win.Spread.FpSpread, Optional ByVal BillModification As Boolean = False) As Boolean
        ' BillNumns and BillSeriesName hold the bill's number and series as read before any
        ' change. The gift-card step compares them with each card's last-used bill, and
        ' modification passes them on to ModifyBill.
        Dim BillNumns As Integer, IsValidDate As Boolean
        Dim CustomerCondition As String
        Dim StoreDCReceivedTag As Boolean, blExist As Boolean, ReturnExist As Boolean
        Dim SalesRepCustomerTrans As CustomerTrans
        Dim BillSeriesName As String
        Dim TemporaryStockQty As Double, RedeemedPoints As Double
        Dim PaymentCondition As String
        Dim objBatch As Batch
        Dim BatchCode As Double
        Dim BPayment As BillPayment
        Dim CCPParams As MyParameterCollection
        Dim CCPPayment As CPendingPayment
        Dim CustomerTrans As CustomerTrans
        ' CCNListDetails and ReturnBillDetails collect WHERE fragments of the form BNumber='..'
        ' and TransactionDate = '..' for referenced DC bills and referenced returns. Each
        ' reference is acted on through these lists rather than once per product row. PriceAmount
        ' grows alongside CCNListDetails.
        Dim CCNListDetails As New Collection
        Dim ds As DataSet
        Dim dtProducts As System.Data.DataTable
        Dim DivisionTrans As DivisionTrans
        Dim FreeScheme As FreeScheme
        Dim i, j As Integer
        Dim objParamDic As MyParameterCollection
        Dim PendingCCN As PendingCCN
        Dim ProcessedCCN As ProcessedCCN
        Dim Product As Product
        Dim ProductSaleInformation As ProductSaleInformation
        Dim ProductTrans As ProductTrans
        Dim ReturnBillDetails As New Collection
        Dim PriceAmount As New Collection
        Dim sqlcon As IDbConnection = UserCon
        ' Globe.CreditDebitNumber is replaced by an empty collection on every call. After the call
        ' it lists only the credit/debit note numbers released by this bill.
        Globe.CreditDebitNumber = New Collection()
        Dim SaleNewInfo As SaleInformation
        Dim SaleModifiedInformation As SaleModifiedInformation
        Dim SalesRepTrans As SalesRepTrans
        Dim StoreTrans As StoreTrans
        Dim Dat As Date
        Dim Hash As Hashtable
        Dim ProdSale As ProductSaleInformation
        Dim SalInfo As SaleInformation
        Dim Num4Terminal As NumberSeries4Terminal
        Dim DischargeDs As DataSet
        Dim DoorDelivery As PendingDoorDelivery, ProcessedDoorDelivery As ProcessedDoorDelivery
        Dim BillPayment As BillPayment
        Dim GCTrans As GiftCardTrans
        Dim ExpReplace As ExpiryReplacementItem
        Dim GiftVoucherPayment As GiftVoucher
        Dim IsPendingOrder As Boolean
        Dim PendingOrder As PendingSalesOrderDetails
        Dim strquery As String
        Dim assynDs As System.Data.DataSet
        ' Single quotes in the bill number are doubled because the number is concatenated into SQL
        ' literals; a number such as A'7 becomes A''7. Later conditions built from
        ' SaleNewInfo.BNumber repeat this with Replace only where it is written out.
        Dim BNumberText As String = Replace(BNumber, "'", "''")
        ' CPPCondition identifies the bill by mode, date (formatted MM/dd/yy) and number. For
        ' example, BillMode 2 with BNumber R5 gives SeriesTransid = 2 and BillDate = '..' and
        ' BNumber = 'R5'. It is reused for the VAT, credit/debit and payment tables. It is then
        ' reassigned for the store, customer, salesman and product statistics, so after that
        ' section it no longer selects the bill.
        Dim CPPCondition As String = "SeriesTransid = " & BillMode & " and BillDate = '" & Format(BillDate, "MM/dd/yy") & "' and BNumber = '" & BNumberText & "'"
        Try
            ' Modification and cancellation take mirrored paths that differ only in the option
            ' names they read and the messages they show. A BillMode other than 1, 2, 11 or 15
            ' leaves IsValidDate False, so it is rejected before any data changes.
            If BillModification Then
                ' Only sale bills (mode 1) are loaded this early, because the cashier check and
                ' the bill time passed to CheckTransactionDays both need the header.
                If (BillMode = 1) Then
                    SaleNewInfo = New SaleInformation(CPPCondition, Con, Trans, False, True)
                    ' A non-empty Cashier marks a bill settled at the cashier. It blocks the
                    ' change only while the cashier module option is 1 and AllowModifySettledBills
                    ' is 0; if either option differs, the modification goes on.
                    If Convert.ToString(SaleNewInfo.Cashier) <> "" Then
                        If Val(GetOptionParameter(2, "Enable Cashier Module", False, False, Nothing, Nothing, Nothing)) = 1 Then
                            If Val(GetOptionParameter(2, "AllowModifySettledBills", False, False, Nothing, Nothing, Nothing)) = 0 Then
                                XtraMessageBox.Show("Bill Processed Through Cashier,Unable to Modify", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Return False
                            End If
                        End If
                    End If
                    ' Sale bills pass their bill time to the day-window check. The other modes
                    ' pass Date.MinValue and are judged on the date alone, each against its own
                    ' option name.
                    IsValidDate = CheckTransactionDays(BillDate, 2, "Bill Modification Days", SaleNewInfo.Billtime, "")
                ElseIf (BillMode = 15) Then
                    ' DC, return and transfer-out modifications have no bill time to pass, so only
                    ' the date is checked against that mode's own day option.
                    IsValidDate = CheckTransactionDays(BillDate, 2, "DCBill Modification Days", Date.MinValue, "")
                ElseIf (BillMode = 2) Then
                    IsValidDate = CheckTransactionDays(BillDate, 2, "RETURNBill Modification Days", Date.MinValue, "")
                ElseIf (BillMode = 11) Then
                    IsValidDate = CheckTransactionDays(BillDate, 2, "Transferout Modification Days", Date.MinValue, "")
                End If
            Else
                If (BillMode = 1) Then
                    SaleNewInfo = New SaleInformation(CPPCondition, Con, Trans, False, True)
                    If Convert.ToString(SaleNewInfo.Cashier) <> "" Then
                        If Val(GetOptionParameter(2, "Enable Cashier Module", False, False, Nothing, Nothing, Nothing)) = 1 Then
                            ' This is the same settlement test as for modification, but here it is
                            ' governed by AllowCancelSettledBills.
                            If Val(GetOptionParameter(2, "AllowCancelSettledBills", False, False, Nothing, Nothing, Nothing)) = 0 Then
                                XtraMessageBox.Show("Bill Processed Through Cashier,Unable to Cancel", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Return False
                            End If
                        End If
                    End If

                    ' The latest admission row for the bill's customer, ordered by AdmissionTime
                    ' descending, decides this check. A non-null DischargeDate refuses the
                    ' cancellation, while no row or a null date lets it continue. Modification
                    ' skips this test entirely.
                    DischargeDs = New DataSet
                    DischargeDs = GetDataSet4Query("select top 1 DischargeDate  from AdmissionDischarge where CustomerCode=" & Val(SaleNewInfo.Customercode) & " Order by AdmissionTime desc", Con, Trans)
                    If DischargeDs.Tables.Count > 0 Then
                        If DischargeDs.Tables(0).Rows.Count > 0 Then
                            If Not IsDBNull(DischargeDs.Tables(0).Rows(0).Item(0)) Then
                                XtraMessageBox.Show("Customer Already Discharged,Unable to Cancel", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Return False
                            End If
                        End If
                    End If

                    ' Cancellation uses its own day-window option, again passing the bill time for
                    ' sale bills only.
                    IsValidDate = CheckTransactionDays(BillDate, 2, "Bill Cancellation Days", SaleNewInfo.Billtime, "")
                ElseIf (BillMode = 15) Then
                    IsValidDate = CheckTransactionDays(BillDate, 2, "DCBill Cancellation Days", Date.MinValue, "")
                ElseIf (BillMode = 2) Then
                    IsValidDate = CheckTransactionDays(BillDate, 2, "RETURNBill Cancellation Days", Date.MinValue, "")
                ElseIf (BillMode = 11) Then
                    IsValidDate = CheckTransactionDays(BillDate, 2, "Transferout Cancellation Days", Date.MinValue, "")
                End If
            End If
            ' Every earlier refusal has already returned. Here a failed day-window check, or an
            ' unsupported mode, ends the call with False before any table is written.
            If IsValidDate = False Then Return False
            ' The header is reloaded for every mode; for modes 2, 11 and 15 this is the first
            ' load. A missing bill raises SaleInformationNotFoundException, which is handled by
            ' the outer Catch at the end of the function.
            SaleNewInfo = New SaleInformation(CPPCondition, Con, Trans, False, True)
            ' Reading the number-series table with the xlock hint inside Trans takes exclusive
            ' locks that last until the transaction ends. Other work on the number series
            ' therefore waits while this bill is being reversed. The returned rows are not used.
            GetDataSet4Query("select * from numberseries4terminal with (xlock) ", Con, Trans)
            Num4Terminal = New NumberSeries4Terminal("SeriesName='" & SaleNewInfo.SeriesName & "' and Terminalno = " & TerminalNo, Con, Trans, True)
            ' Transactionvalidity 0 means the bill is still live. Only live bills go through the
            ' pick-list, payment and CCN checks. A bill already cancelled skips them and is
            ' refused by the validity test after the door-delivery prompts.
            If SaleNewInfo.Transactionvalidity = 0 Then
                BillSeriesName = SaleNewInfo.SeriesName
                BillNumns = SaleNewInfo.BillNumber
                If BillModification Then
                    ' With ModifyPicklistBills at 0, a sale or DC whose pick list has been
                    ' generated cannot be modified. Returns and transfer-outs are not refused
                    ' here.
                    If Val(GetOptionParameter(2, "ModifyPicklistBills", True, False, Nothing, Nothing, Nothing)) = 0 Then
                        If SaleNewInfo.IsPickListGen Then
                            If BillMode = 1 Then
                                ' Mode 1 and mode 15 each get their own message; both return
                                ' False.
                                XtraMessageBox.Show("PickList already generated, Cannot Modify Bill", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Return False
                            ElseIf BillMode = 15 Then
                                XtraMessageBox.Show("PickList already generated, Cannot Modify DC", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Return False
                            End If
                        End If
                    End If
                End If
                ' Payment records are checked only for bills with a credit or cheque split, or a
                ' zero amount, and never for DC headers (SeriesTransID 15). The parentheses make
                ' the DC exclusion apply to all three triggers.
                If ((SaleNewInfo.Splitcreditamt > 0 Or SaleNewInfo.SplitChequeAmt > 0 Or SaleNewInfo.Billamount = 0) And SaleNewInfo.SeriesTransID <> 15) Then
                    ' Credit raised through a sales representative's customer account is recorded
                    ' under SalesRepCustomerCode. The pending-payment lookup therefore keys on it
                    ' instead of on the bill's own customer.
                    If SaleNewInfo.SalesRepCustomerCode = 0 Then
                        PaymentCondition = "SeriesTransid = " & BillMode & " and TransactionDate = '" & Format(BillDate, "MM/dd/yy") & "' and TransNo = '" & BNumberText & "' and CustomerCode = " & SaleNewInfo.Customercode
                    Else
                        PaymentCondition = "SeriesTransid = " & BillMode & " and TransactionDate = '" & Format(BillDate, "MM/dd/yy") & "' and TransNo = '" & BNumberText & "' and CustomerCode = " & SaleNewInfo.SalesRepCustomerCode
                    End If

                    Try
                        ' Any amount already paid against the pending payment refuses the change.
                        ' Messages exist only for modes 1 and 2, but every mode returns False.
                        ' With nothing paid, the pending payment, its payment-information rows and
                        ' the history copy are all deleted.
                        CCPPayment = New CPendingPayment(PaymentCondition, Con, Trans, False)
                        If CCPPayment.AmountPaid > 0 Then
                            If BillMode = 1 Then
                                'Partial Paid Bill Can not cancelled/modified
                                If BillModification Then
                                    XtraMessageBox.Show("Partially Paid Bill Cannot Be Modified", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Else
                                    XtraMessageBox.Show("Partially Paid Bill Cannot Be Cancelled", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                            ElseIf BillMode = 2 Then
                                'Partial Paid Return Bill Can not cancelled/modified
                                If BillModification Then
                                    XtraMessageBox.Show("Partially Paid Return Bill Cannot Be Moidified", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Else
                                    XtraMessageBox.Show("Partially Paid Return Bill Cannot Be Cancelled", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                            End If
                            Return False
                        End If
                        CPendingPayment.DeleteAll(Con, Trans, PaymentCondition)
                        ' CPaymentInformation stores the date in Bill_Voucher_DateTime, so the
                        ' column name is swapped in its filter. The history delete applies Replace
                        ' to the unchanged PaymentCondition, so it still filters on
                        ' TransactionDate.
                        CPaymentInformation.DeleteAll(Con, Trans, Replace(PaymentCondition, "TransactionDate", "Bill_Voucher_DateTime"))
                        Util.Delete("H_CPendingPayments", Con, Trans, Replace(PaymentCondition, "Bill_Voucher_DateTime", "TransactionDate"))

                    Catch ex As CPendingPaymentNotFoundException
                        If SaleNewInfo.Billamount <> 0 Then
                            Dim Isfound As Boolean
                            Isfound = True
                            If SaleNewInfo.Splitcreditamt = 0 And SaleNewInfo.SplitChequeAmt <> 0 Then
                                Try
                                    ' The constructor raises BillPaymentNotFoundException when no
                                    ' such cheque exists. Isfound stays True in that case and on
                                    ' any other error.
                                    BPayment = New BillPayment(CPPCondition & " and Card_ChequeNo is null and PaymentMode = 'Cheque'", Con, Trans, False, True)
                                    Isfound = False
                                Catch ex1 As BillPaymentNotFoundException

                                Catch ex2 As Exception
                                End Try
                            End If
                            If Isfound Then
                                If BillMode = 1 Then
                                    If BillModification Then
                                        XtraMessageBox.Show("Amount Already Paid, Cannot Modify Bill", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Else
                                        XtraMessageBox.Show("Amount Already Paid, Cannot Cancel Bill", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    End If
                                ElseIf BillMode = 2 Then
                                    ' For returns with Deliverytype 1, control jumps to
                                    ' CheckCancelled, skipping the refusal below and the CCN
                                    ' checks. Other delivery types show the paid message and
                                    ' return False.
                                    Try
                                        If SaleNewInfo.Deliverytype = 1 Then
                                            If SaleNewInfo.Deliverytype <> 0 Then GoTo CheckCancelled
                                            If BillModification Then XtraMessageBox.Show("Amount Already Paid, Cannot Modify Return Bill", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information) Else XtraMessageBox.Show("Amount Already Paid, Cannot Cancel Return Bill", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        Else
                                            If BillModification Then XtraMessageBox.Show("Amount Already Paid, Cannot Modify Return Bill", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information) Else XtraMessageBox.Show("Amount Already Paid, Cannot Cancel Return Bill", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        End If
                                    Catch ex3 As Exception
                                    End Try
                                End If
                                Return False
                            End If

                        End If
                    Catch ex As Exception
                        XtraMessageBox.Show(FormatErrorMessage(ex), "DShoapid", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return False
                    End Try
                End If

                ' A return's credit note (CCN) is looked up with store 0 and region 0. A pending
                ' CCN with any adjusted amount refuses the change. Without a pending CCN, a
                ' processed one also refuses it, as do several (which raise the overflow
                ' exception). Only when neither exists does the return go on.
                If BillMode = 2 Then
                    Try
                        PendingCCN = New PendingCCN("TransNo='" & BNumberText & "' and CCNDate='" & Format(BillDate, "MM/dd/yy") & "' and storeCode=0 and RegionCode=0", Con, Trans, True)
                        If PendingCCN.AdjustedAmount > 0 Then
                            If BillModification = False Then
                                XtraMessageBox.Show("CCN Partially Adjusted Bill Cannot Be Cancelled", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Else
                                XtraMessageBox.Show("CCN Partially Adjusted Bill Cannot Be Modified", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                            Return False
                        End If
                    Catch ex As PendingCCNNotFoundException
                        Try
                            ProcessedCCN = New ProcessedCCN("TransNo='" & BNumberText & "' and CCNDate='" & Format(BillDate, "MM/dd/yy") & "' and storeCode=0 and RegionCode=0", Con, Trans, True)

                            If BillModification = False Then
                                XtraMessageBox.Show("CCN Already Adjusted Bill Cannot Be Cancelled", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Else
                                XtraMessageBox.Show("CCN Already Adjusted Bill Cannot Be Modified", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                            Return False

                        Catch ex1 As ProcessedCCNOverflowException
                            If BillModification = False Then
                                XtraMessageBox.Show("CCN Already Adjusted Bill Cannot Be Cancelled", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Else
                                XtraMessageBox.Show("CCN Already Adjusted Bill Cannot Be Modified", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                            Return False
                        Catch ex2 As ProcessedCCNNotFoundException
                        End Try
                    End Try

                End If
            End If
' This label is reached in normal flow and also by the jump from the return delivery-type branch.
CheckCancelled:
            ' A DC already consumed by a bill (DCProcessedTag) cannot be cancelled or modified.
            If BillMode = 15 Then
                If SaleNewInfo.DCProcessedTag Then
                    XtraMessageBox.Show("DC Already Processed", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
            End If

            ' Door-delivery prompts apply only to cancelling sale bills. A taken pending delivery
            ' and a completed delivery each ask separately, with No as the default; answering Yes
            ' to both continues. When no record is found, the constructor's NotFound exception is
            ' ignored.
            If BillMode = 1 And BillModification = False Then
                Try
                    DoorDelivery = New PendingDoorDelivery("BillDate = '" & Format(BillDate, "MM/dd/yy") & "' and BNumber = '" & BNumberText & "' " & "and DeliveryTakenDate is not null", Con, Trans, False)
                    If XtraMessageBox.Show("Bill has door delivery in Progress." & vbNewLine & "Do you want to cancel?", msgheader, MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                        Return False
                    End If
                Catch ex6 As PendingDoorDeliveryNotFoundException
                End Try

                Try
                    ProcessedDoorDelivery = New ProcessedDoorDelivery("BillDate = '" & Format(BillDate, "MM/dd/yy") & "' and BNumber = '" & BNumberText & "'", Con, Trans, False)
                    If XtraMessageBox.Show("Bill is already door delivered." & vbNewLine & "Do you want to cancel?", msgheader, MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                        Return False
                    End If
                Catch ex6 As ProcessedDoorDeliveryNotFoundException
                End Try
            End If
            'This option is used to check whether transaction is not cancelled
            If SaleNewInfo.Transactionvalidity <> 0 Then
                ' Only bills that are no longer live reach this branch. The message depends on the
                ' mode; any other mode returns False without a message.
                If (BillMode = 1) Then
                    XtraMessageBox.Show("Bill Already Cancelled", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf BillMode = 2 Then
                    XtraMessageBox.Show("Return Bill Already Cancelled", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf BillMode = 15 Then
                    XtraMessageBox.Show("Dc Bill Already Cancelled", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf BillMode = 11 Then
                    XtraMessageBox.Show("Transfer Out Already Cancelled", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                Return False
            End If
            'fix for back date transactions
            If UpdateBackDateProcess(BillMode, BNumber, BillDate, BillModification, Con, Trans) = True Then
            End If
            ' Cancellation marks the header invalid in memory only. SaleNewInfo itself is written
            ' by the Update after the product loop. The VAT breakup tables, including their h_
            ' history copies, are flagged at once inside Trans.
            If BillModification = False Then
                SaleNewInfo.Transactionvalidity = 1
                Util1.Update("VATOutputBreakup", "Transactionvalidity=1", Con, Trans, CPPCondition)
                Util1.Update("h_VATOutputBreakup", "Transactionvalidity=1", Con, Trans, CPPCondition)
                ' Clearing DCProcessedTag here is saved later, together with the rest of the
                ' header.
                SaleNewInfo.DCProcessedTag = False
                If SaleNewInfo.OtherDebit <> 0 Or SaleNewInfo.OtherDebit <> 0 Then
                    Util.Update("SalesCreditDebitInfo", "TransactionValidity=1", Con, Trans, CPPCondition, Nothing)
                    Util.Update("h_SalesCreditDebitInfo", "TransactionValidity=1", Con, Trans, CPPCondition, Nothing)
                End If
                ' Only sale and return headers carry BillPayments rows, so payment rows and their
                ' history copy are flagged invalid for those series alone.
                If SaleNewInfo.SeriesTransID = 1 Or SaleNewInfo.SeriesTransID = 2 Then
                    Util.Update("BillPayments", "TransactionValidity=1", Con, Trans, CPPCondition, Nothing)
                    Util.Update("h_BillPayments", "TransactionValidity=1", Con, Trans, CPPCondition, Nothing)
                End If
                ' The cancellation date, time and user come from GetDate, GetDateTime and the
                ' logged-in UserName, and are saved with the header.
                SaleNewInfo.Cancelleddate = GetDate(Nothing, Nothing, "")
                SaleNewInfo.Cancelledtime = GetDateTime(Nothing, Nothing)
                SaleNewInfo.Usercancelled = UserName

                Dim strRemarks As String
                strRemarks = ""

                ' Each mode's remark option works the same way. A value of 0 asks once and accepts
                ' a blank remark. A value of 1 repeats the prompt until a non-blank remark is
                ' entered. Any other value asks nothing and leaves CancelRemark as stored.
                ' Transfer-outs (mode 11) are never asked.
                If BillMode = 1 Then
                    If CDbl(GetOptionParameter(2, "Remarks In Bill Cancellation", True, False, Nothing, Nothing, Nothing)) = 0 Then
                        strRemarks = AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                        SaleNewInfo.CancelRemark = strRemarks
                    ElseIf CDbl(GetOptionParameter(2, "Remarks In Bill Cancellation", True, False, Nothing, Nothing, Nothing)) = 1 Then
                        strRemarks = AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                        ' The loop has no exit other than a non-blank entry, so the user cannot
                        ' leave without typing a remark.
                        While strRemarks.Trim = ""
                            XtraMessageBox.Show("Enter Valid Remark - [Compulsory]", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            strRemarks = AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                        End While
                        SaleNewInfo.CancelRemark = strRemarks
                    End If
                ElseIf BillMode = 2 Then
                    ' Sales returns read their own option name; its values behave as for sale
                    ' bills.
                    If CDbl(GetOptionParameter(2, "Remarks In Sales Return Cancellation", True, False, Nothing, Nothing, Nothing)) = 0 Then
                        strRemarks = AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)

                        SaleNewInfo.CancelRemark = strRemarks
                    ElseIf CDbl(GetOptionParameter(2, "Remarks In Sales Return Cancellation", True, False, Nothing, Nothing, Nothing)) = 1 Then
                        strRemarks = AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                        While strRemarks.Trim = ""
                            XtraMessageBox.Show("Enter Valid Remark - [Compulsory]", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            strRemarks = AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                        End While
                        SaleNewInfo.CancelRemark = strRemarks
                    End If

                ElseIf BillMode = 15 Then
                    ' DC bills read their own option name, with the same meaning for 0 and 1.
                    If CDbl(GetOptionParameter(2, "Remarks In Sales DC Cancellation", True, False, Nothing, Nothing, Nothing)) = 0 Then
                        strRemarks = AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)

                        SaleNewInfo.CancelRemark = strRemarks
                    ElseIf CDbl(GetOptionParameter(2, "Remarks In Sales DC Cancellation", True, False, Nothing, Nothing, Nothing)) = 1 Then
                        strRemarks = AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                        While strRemarks.Trim = ""
                            XtraMessageBox.Show("Enter Valid Remark - [Compulsory]", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            strRemarks = AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                        End While
                        SaleNewInfo.CancelRemark = strRemarks
                    End If
                ElseIf BillMode = 11 Then

                End If

            Else

                ' A modified bill stays valid, so only its stamp and remark are recorded. They go
                ' through a separate connection with no transaction, so SaleNew1.Update runs
                ' outside Trans and is not undone if Trans is rolled back. Any error here is
                ' swallowed, and the connection is closed in Finally.
                Dim NewConnectionn As IDbConnection
                NewConnectionn = GetConnection()
                NewConnectionn.Open()
                Try
                    Dim SaleNew1 As SaleInformation
                    ' SaleNew1 is a second copy of the header read on the new connection;
                    ' SaleNewInfo is left unchanged on the modification path.
                    SaleNew1 = New SaleInformation(CPPCondition, NewConnectionn, Nothing, False, True)

                    SaleNew1.Cancelleddate = GetDate(Nothing, Nothing, "")
                    SaleNew1.Cancelledtime = GetDateTime(Nothing, Nothing)
                    SaleNew1.Usercancelled = UserName

                    Dim strRemarks As String
                    strRemarks = ""

                    ' The remark rules match cancellation but use the Modification option names.
                    If BillMode = 1 Then
                        If CDbl(GetOptionParameter(2, "Remarks In Bill Modification", True, False, Nothing, Nothing, Nothing)) = 0 Then
                            strRemarks = AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                            SaleNew1.CancelRemark = strRemarks
                        ElseIf CDbl(GetOptionParameter(2, "Remarks In Bill Modification", True, False, Nothing, Nothing, Nothing)) = 1 Then
                            strRemarks = AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                            While strRemarks.Trim = ""
                                XtraMessageBox.Show("Enter Valid Remark - [Compulsory]", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                strRemarks = AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                            End While
                            SaleNew1.CancelRemark = strRemarks
                        End If
                    ElseIf BillMode = 2 Then
                        If CDbl(GetOptionParameter(2, "Remarks In Sales Return Modification", True, False, Nothing, Nothing, Nothing)) = 0 Then
                            strRemarks = AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)

                            SaleNew1.CancelRemark = strRemarks
                        ElseIf CDbl(GetOptionParameter(2, "Remarks In Sales Return Modification", True, False, Nothing, Nothing, Nothing)) = 1 Then
                            strRemarks = AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                            While strRemarks.Trim = ""
                                XtraMessageBox.Show("Enter Valid Remark - [Compulsory]", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                strRemarks = AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                            End While
                            SaleNew1.CancelRemark = strRemarks
                        End If
                    ElseIf BillMode = 15 Then
                        If CDbl(GetOptionParameter(2, "Remarks In Sales DC Modification", True, False, Nothing, Nothing, Nothing)) = 0 Then
                            strRemarks = AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                            SaleNew1.CancelRemark = strRemarks
                        ElseIf CDbl(GetOptionParameter(2, "Remarks In Sales DC Modification", True, False, Nothing, Nothing, Nothing)) = 1 Then
                            strRemarks = AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                            While strRemarks.Trim = ""
                                XtraMessageBox.Show("Enter Valid Remark - [Compulsory]", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                strRemarks = AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                            End While
                            SaleNew1.CancelRemark = strRemarks
                        End If
                    ElseIf BillMode = 11 Then
                    End If
                    ' This saves only the stamp and remark; the validity flag is untouched.
                    SaleNew1.Update()

                Catch ex As Exception
                Finally
                    If Not NewConnectionn Is Nothing Then
                        If NewConnectionn.State = ConnectionState.Open Then NewConnectionn.Close()
                    End If
                End Try


            End If
            ' Sale and return bills also reverse their FA statistics as sales vouchers. A False
            ' result stops the call with False after the header, payment and VAT flags above have
            ' already been changed in Trans.
            If BillMode = 2 Or BillMode = 1 Then
                If FAUtil.UpdateFAStatistics(FAUPDATIONTYPE.CANCELLATION, FAVOUCHERTYPE.SALES, BNumber, BillDate, Con, Trans) = False Then Return False
            End If
            ' Customer-level statistics are reversed only for a positive code. For transfer-outs
            ' the same Customercode value is used as the StoreCode key.
            If CDbl(SaleNewInfo.Customercode) > 0 Then
                If BillMode = 11 Then
                    ' The store's row for the bill's month (MM/01/yy builds the first of that
                    ' month) loses the bill's gross and tax amounts. If that row was last updated
                    ' on the bill date, the date is set to NULL and the last transfer-out amounts
                    ' to 0. Only this one month is touched, and errors are rethrown to the caller.
                    CPPCondition = "StoreCode = " & SaleNewInfo.Customercode & " and MonthofStatistics = '" & CDate(Format(SaleNewInfo.BillDate, "MM/01/yy")) & "'"
                    Try
                        StoreTrans = New StoreTrans(CPPCondition, Con, Trans, True)
                        If StoreTrans.LastUpdatedDate = SaleNewInfo.BillDate Then
                            Util.Update("StoreTrans", "LastUpdatedDate= NULL", Con, Trans, CPPCondition, Nothing)
                            StoreTrans.LastTOGrossAmount = 0
                            StoreTrans.LastTOVATAmount = 0
                        End If
                        StoreTrans.TOGrossAmount = StoreTrans.TOGrossAmount - SaleNewInfo.GrossAmount
                        StoreTrans.TOVATAmount = StoreTrans.TOVATAmount - SaleNewInfo.TaxAmount
                        StoreTrans.Update()
                    Catch ex As Exception
                        Throw ex
                    End Try
                Else
                    Try
                        ' Points redeemed on a sale are read from the Points payment row, whose
                        ' ModeType is taken as the point count. With no such row, RedeemedPoints
                        ' stays 0.
                        BillPayment = New BillPayment("BillDate = '" & Format(BillDate, "MM/dd/yy") & "' and BNumber = '" & BNumberText & "' and PaymentMode='Points'", Con, Trans, False, False)
                        RedeemedPoints = Val(BillPayment.ModeType)
                    Catch ex As BillPaymentNotFoundException
                    End Try
                    ' Customer statistics carry forward month by month, so every monthly row from
                    ' the bill's month up to today is adjusted; a bill from two months back
                    ' touches three rows. After each pass the date moves one month on and is
                    ' rebuilt with day 01. CustomerCondition keeps the last row's filter for the
                    ' per-product and DC steps.
                    Dat = SaleNewInfo.BillDate
                    While Dat <= GetDate(Nothing, Nothing, "")
                        CPPCondition = "CustomerCode = " & SaleNewInfo.Customercode & " and MonthofStatistics = '" & CDate(Format(Dat, "MM/01/yy")) & "'"
                        CustomerCondition = CPPCondition
                        Try
                            ' A missing monthly row raises an exception that is rethrown, leaving
                            ' the loop and the whole call.
                            CustomerTrans = New CustomerTrans(CPPCondition, Con, Trans, True)
                            If SaleNewInfo.SalesRepCustomerCode <> 0 Then
                                SalesRepCustomerTrans = New CustomerTrans("CustomerCode = " & SaleNewInfo.SalesRepCustomerCode & " and MonthofStatistics = '" & CDate(Format(Dat, "MM/01/yy")) & "'", Con, Trans, True)
                            End If
                            ' Day and month purchase totals are reduced only when the bill is
                            ' dated today or falls in the current month. In those cases the walk
                            ' covers just the current month, so each total drops once.
                            If SaleNewInfo.BillDate = GetDate(Nothing, Nothing, "") Then
                                CustomerTrans.DayPurchase = CustomerTrans.DayPurchase - SaleNewInfo.Billamount
                            ElseIf Month(SaleNewInfo.BillDate) = Month(GetDate(Nothing, Nothing, "")) Then
                                CustomerTrans.MonthPurchase = CustomerTrans.MonthPurchase - SaleNewInfo.Billamount
                            End If
                            ' When this bill is the customer's last bill, LastBillDate is set to
                            ' NULL with a direct UPDATE on the same row, and the last number and
                            ' amount are blanked.
                            If CustomerTrans.LastBillNumber = SaleNewInfo.BNumber Then
                                Util.Update("CustomerTrans", "LastBillDate= NULL", Con, Trans, CPPCondition, Nothing)
                                CustomerTrans.LastBillNumber = ""
                                CustomerTrans.LastBillAmount = 0
                            End If
                            If SaleNewInfo.SalesRepCustomerCode <> 0 Then
                                If SalesRepCustomerTrans.LastBillNumber = SaleNewInfo.BNumber Then
                                    Util.Update("CustomerTrans", "LastBillDate= NULL", Con, Trans, "CustomerCode = " & SaleNewInfo.SalesRepCustomerCode & " and MonthofStatistics = '" & CDate(Format(Dat, "MM/01/yy")) & "'", Nothing)
                                    SalesRepCustomerTrans.LastBillNumber = ""
                                    SalesRepCustomerTrans.LastBillAmount = 0
                                End If
                            End If
                            ' Subtracting Billamount * -1 adds the bill amount, so a Billamount of
                            ' 200 raises the closing balance by 200. Opening balances change only
                            ' in months after the bill's month, because the bill's own month
                            ' opened before it.
                            If BillMode = 2 Then
                                If SaleNewInfo.Splitcreditamt <> 0 Then
                                    CustomerTrans.ClosingBalance = CustomerTrans.ClosingBalance - SaleNewInfo.Billamount * -1
                                    If Month(Dat) <> Month(SaleNewInfo.BillDate) Then CustomerTrans.OpeningBalance = CustomerTrans.OpeningBalance - SaleNewInfo.Billamount * -1
                                    CustomerTrans.NoofPendingBill = CustomerTrans.NoofPendingBill - 1
                                End If
                                ' Cancelling a return reverses its points: PointsRedeemed falls
                                ' and PointAvaliable rises by CustomerPoint.
                                CustomerTrans.PointsRedeemed = CustomerTrans.PointsRedeemed - SaleNewInfo.CustomerPoint
                                CustomerTrans.PointAvaliable = CustomerTrans.PointAvaliable + SaleNewInfo.CustomerPoint
                            ElseIf BillMode = 15 Then
                                ' The pending DC count drops by one. When it reaches 0, the
                                ' pending value is forced to 0 so no remainder is left.
                                CustomerTrans.NoofPendingDC = CustomerTrans.NoofPendingDC - 1
                                CustomerTrans.PendingDCValue = CustomerTrans.PendingDCValue - SaleNewInfo.Billamount
                                If CustomerTrans.NoofPendingDC = 0 Then CustomerTrans.PendingDCValue = 0
                            ElseIf BillMode = 1 Then
                                ' Points earned by the sale are withdrawn, and points redeemed
                                ' through a Points payment are returned to the balance.
                                CustomerTrans.PointsCollected = CustomerTrans.PointsCollected - SaleNewInfo.CustomerPoint
                                CustomerTrans.PointAvaliable = CustomerTrans.PointAvaliable - SaleNewInfo.CustomerPoint
                                If RedeemedPoints > 0 Then
                                    CustomerTrans.PointsRedeemed = CustomerTrans.PointsRedeemed - RedeemedPoints
                                    CustomerTrans.PointAvaliable = CustomerTrans.PointAvaliable + RedeemedPoints
                                End If
                                ' Credit is booked to the customer or, when a sales
                                ' representative's account is set, to that account instead, never
                                ' both. The same sign trick adds Splitcreditamt, so 300 raises the
                                ' closing balance by 300.
                                If SaleNewInfo.Splitcreditamt <> 0 Then
                                    If SaleNewInfo.SalesRepCustomerCode = 0 Then
                                        CustomerTrans.NoofPendingBill = CustomerTrans.NoofPendingBill - 1
                                        CustomerTrans.ClosingBalance = CustomerTrans.ClosingBalance - SaleNewInfo.Splitcreditamt * -1
                                        If Month(Dat) <> Month(SaleNewInfo.BillDate) Then CustomerTrans.OpeningBalance = CustomerTrans.OpeningBalance - SaleNewInfo.Splitcreditamt * -1
                                    Else
                                        ' The representative's row is saved by its own Update
                                        ' further down, before the customer's row.
                                        SalesRepCustomerTrans.NoofPendingBill = SalesRepCustomerTrans.NoofPendingBill - 1
                                        SalesRepCustomerTrans.ClosingBalance = SalesRepCustomerTrans.ClosingBalance - SaleNewInfo.Splitcreditamt * -1
                                        If Month(Dat) <> Month(SaleNewInfo.BillDate) Then SalesRepCustomerTrans.OpeningBalance = SalesRepCustomerTrans.OpeningBalance - SaleNewInfo.Splitcreditamt * -1
                                    End If
                                End If
                                ' The procedure lists the credit/debit notes tied to this bill.
                                ' Column 3 of each row is added to Globe.CreditDebitNumber and
                                ' column 5 to the pending note value. This runs on every monthly
                                ' pass of the walk.
                                If SaleNewInfo.DebitNoteAmount <> 0 Or SaleNewInfo.CreditNoteAmount <> 0 Then
                                    CCPParams = New MyParameterCollection
                                    CCPParams.Add(New MyParameter("@ReferenceDate", Format(BillDate, "MM/dd/yy")))
                                    CCPParams.Add(New MyParameter("@ReferenceNumber", BNumber))
                                    ds = GetDataSet4SP("dsp_CreditiDebitNote4Modification", CCPParams, Con, Trans)
                                    For i = 0 To ds.Tables(0).Rows.Count - 1
                                        Globe.CreditDebitNumber.Add(ds.Tables(0).Rows(i)(3))
                                        CustomerTrans.NoOfPendingCreditDebitNote = CustomerTrans.NoOfPendingCreditDebitNote + 1
                                        CustomerTrans.PendingCreditDebitNoteValue = CustomerTrans.PendingCreditDebitNoteValue + ds.Tables(0).Rows(i)(5)
                                    Next
                                    ' Every note referencing this bill is set back to Status 0 and
                                    ' loses its reference in one statement, matched by
                                    ' ReferenceDate and ReferenceBill.
                                    Util.Update("Ccreditdebitnote", "Status=0,ReferenceDate=Null,ReferenceBill=NULL", Con, Trans, "ReferenceDate = '" & Format(BillDate, "MM/dd/yy") & "' and ReferenceBill = '" & BNumberText & "'", Nothing)
                                End If
                            End If
                            CustomerTrans.Customercode = CustomerTrans.Customercode
                            If SaleNewInfo.SalesRepCustomerCode <> 0 Then
                                SalesRepCustomerTrans.Customercode = SalesRepCustomerTrans.Customercode
                                SalesRepCustomerTrans.Update()
                            End If
                            CustomerTrans.Update()
                        Catch ex As Exception
                            Throw ex
                        End Try
                        Dat = DateAdd(DateInterval.Month, 1, Dat)
                        Dat = CDate(Format(Dat, "01/MM/yy"))
                    End While
                End If
            End If
            ' Salesman statistics follow the same month-by-month walk. Here any error in a month,
            ' including a missing row, is swallowed and the walk continues.
            If SaleNewInfo.Salesmancode > 0 Then
                Dat = SaleNewInfo.BillDate
                While Dat <= GetDate(Nothing, Nothing, "")
                    CPPCondition = "SalesManCode = " & SaleNewInfo.Salesmancode & " and MonthofStatistics = '" & CDate(Format(Dat, "MM/01/yy")) & "'"
                    Try
                        SalesRepTrans = New SalesRepTrans(CPPCondition, Con, Trans, True)
                        ' Splitcreditamt is subtracted directly here, unlike in the customer rows.
                        If SaleNewInfo.Splitcreditamt <> 0 Then
                            SalesRepTrans.ClosingBalance = SalesRepTrans.ClosingBalance - SaleNewInfo.Splitcreditamt
                            If Month(Dat) <> Month(SaleNewInfo.BillDate) Then SalesRepTrans.OpeningBalance = SalesRepTrans.OpeningBalance - SaleNewInfo.Splitcreditamt
                        End If
                        ' Day or month figures (amount, gross value and VAT) are reduced under the
                        ' same today / current-month rule as for customers.
                        If SaleNewInfo.BillDate = GetDate(Nothing, Nothing, "") Then
                            SalesRepTrans.DayPurchase = SalesRepTrans.DayPurchase - SaleNewInfo.Billamount
                            SalesRepTrans.DailySalesValue = SalesRepTrans.DailySalesValue - SaleNewInfo.GrossAmount
                            SalesRepTrans.DailySalesVAT = SalesRepTrans.DailySalesVAT - SaleNewInfo.TaxAmount
                        ElseIf Month(SaleNewInfo.BillDate) = Month(GetDate(Nothing, Nothing, "")) Then
                            SalesRepTrans.MonthPurchase = SalesRepTrans.MonthPurchase - SaleNewInfo.Billamount
                            SalesRepTrans.MonthlySalesValue = SalesRepTrans.MonthlySalesValue - SaleNewInfo.GrossAmount
                            SalesRepTrans.MonthlySalesVAT = SalesRepTrans.MonthlySalesVAT - SaleNewInfo.TaxAmount
                        End If
                        If SalesRepTrans.LastBillNumber = SaleNewInfo.BNumber Then
                            ' When this bill was the salesman's latest, the last-bill date is set
                            ' to NULL directly and the number and amount are blanked.
                            Util.Update("SalesRepTrans", "LastBillDate= NULL", Con, Trans, CPPCondition, Nothing)
                            SalesRepTrans.LastBillNumber = ""
                            SalesRepTrans.LastBillAmount = 0
                        End If
                        SalesRepTrans.Salesmancode = SalesRepTrans.Salesmancode
                        SalesRepTrans.Update()
                    Catch ex As Exception
                    End Try
                    Dat = DateAdd(DateInterval.Month, 1, Dat)
                    Dat = CDate(Format(Dat, "01/MM/yy"))
                End While
            End If
            ' The procedure returns the bill's product rows, selected by date and number. They are
            ' bound to the spread so that each column can be read by header name through the
            ' hashtable that LoadHeaderDetailsinHashTable fills and GetHeaderIndex reads.
            objParamDic = New MyParameterCollection
            objParamDic.Add(New MyParameter("@BillDate", Format(SaleNewInfo.BillDate, "MM/dd/yy")))
            objParamDic.Add(New MyParameter("@BNumber", SaleNewInfo.BNumber))
            ds = GetDataSet4SP("dsp_ProductDetails4BillCancellation", objParamDic, Con, Trans)
            dtProducts = ds.Tables(0)
            ' With no product rows, everything below is skipped, including saving the header and
            ' the final Return True. The function then ends returning False.
            If dtProducts.Rows.Count > 0 Then
                SpreadCtrl.DataSource = dtProducts
                Hash = New Hashtable
                LoadHeaderDetailsinHashTable(Hash, SpreadCtrl)
                For i = 0 To SpreadCtrl.ActiveSheet.RowCount - 1
                    With SpreadCtrl.ActiveSheet
                        ' Each spread row supplies a ProductSaleInformation ID. The row and its
                        ' Product are then loaded inside Trans.
                        ProductSaleInformation = New ProductSaleInformation("ID =" & Val(.Cells(i, GetHeaderIndex("id", Hash)).Text), Con, Trans, False, True)
                        Product = New Product("Productcode = " & ProductSaleInformation.Productcode, Con, Trans, True)
                        ' Batch stock is restored only for rows with adjustment type 0,
                        ' StockNotAffected False, and a mode that is empty (an empty string equals
                        ' Nothing in VB), RP or CO. Rows with mode DC or R never touch batches.
                        If (ProductSaleInformation.AdjustmentMode = Nothing Or UCase(Trim(ProductSaleInformation.AdjustmentMode)) = "RP" Or UCase(Trim(ProductSaleInformation.AdjustmentMode)) = "CO") And ProductSaleInformation.Adjustmenttype = 0 And Not ProductSaleInformation.StockNotAffected Then
                            Try
                                ' The sold quantity goes back into the batch. On modification of a
                                ' non-return whose row does not allow negative stock, the same
                                ' quantity is also added to ReservedFreeStock. An
                                ' AllowNegativeStock cell of TRUE or 1 counts as allowing it.
                                objBatch = New Batch("Batchcode =" & Val(.Cells(i, GetHeaderIndex("BatchCode", Hash)).Text), Con, Trans, True, False)
                                objBatch.Stock = objBatch.Stock + Val(.Cells(i, GetHeaderIndex("Quantity", Hash)).Text)
                                If BillModification And BillMode <> 2 And (UCase(.Cells(i, GetHeaderIndex("AllowNegativeStock", Hash)).Text) <> "TRUE" And .Cells(i, GetHeaderIndex("AllowNegativeStock", Hash)).Text <> "1") Then objBatch.ReservedFreeStock = objBatch.ReservedFreeStock + Val(.Cells(i, GetHeaderIndex("Quantity", Hash)).Text)
                                ' For products that do not allow negative stock, a negative result
                                ' refuses the change; for example, stock 3 plus a row quantity of
                                ' -5 gives -2. This batch's new values have not been saved at that
                                ' point.
                                If Not Product.AllowNegativeStock Then
                                    If objBatch.Stock < 0 Then
                                        Try
                                            If BillMode = 2 Then
                                                XtraMessageBox.Show("Stock not available in Products : " & Product.ProductName & vbCrLf & "So Return " & IIf(BillModification, "Midification", "cancellation") & " is not possible", "Sales Return", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                            Else
                                                XtraMessageBox.Show("Stock not available in Products : " & Product.ProductName & vbCrLf & "So Bill " & IIf(BillModification, "Midification", "cancellation") & " is not possible", "Bill", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                            End If
                                            Return False
                                        Finally
                                        End Try
                                    End If
                                End If
                                ' Free quantity given outside a scheme (Schemecode 0, FreeTag 0)
                                ' is returned in one of two ways. When free stock is tracked per
                                ' batch, it goes to the batch's FreeStock. Otherwise non-returns
                                ' call Batch.AddFreeStock for the bill, while returns add it to
                                ' the batch and clamp FreeStock at 0. In every case it is also
                                ' added to Stock.
                                If ProductSaleInformation.Schemecode = 0 And ProductSaleInformation.Freequantity <> 0 And ProductSaleInformation.FreeTag = 0 Then
                                    If SaleNewInfo.CheckFreeStockInBill Then
                                        If SaleNewInfo.CheckBatchFreeStock Then
                                            objBatch.FreeStock = objBatch.FreeStock + ProductSaleInformation.Freequantity
                                            If BillModification And BillMode <> 2 And (UCase(.Cells(i, GetHeaderIndex("AllowNegativeStock", Hash)).Text) <> "TRUE" And .Cells(i, GetHeaderIndex("AllowNegativeStock", Hash)).Text <> "1") Then objBatch.ReservedFreeStock = objBatch.ReservedFreeStock + ProductSaleInformation.Freequantity
                                        Else
                                            If BillMode <> 2 Then
                                                ' AddFreeStock receives the row's bill number and
                                                ' the bill date, and runs once for every qualifying
                                                ' row.
                                                Batch.AddFreeStock(ProductSaleInformation.BNumber, BillDate, Con, Trans, True)
                                            Else
                                                objBatch.FreeStock = objBatch.FreeStock + ProductSaleInformation.Freequantity
                                                If BillModification And BillMode <> 2 And (UCase(.Cells(i, GetHeaderIndex("AllowNegativeStock", Hash)).Text) <> "TRUE" And .Cells(i, GetHeaderIndex("AllowNegativeStock", Hash)).Text <> "1") Then objBatch.ReservedFreeStock = objBatch.ReservedFreeStock + ProductSaleInformation.Freequantity
                                                ' A negative FreeStock after adding a return's free
                                                ' quantity is raised to 0.
                                                If objBatch.FreeStock < 0 Then objBatch.FreeStock = 0
                                            End If
                                        End If
                                    End If
                                    objBatch.Stock = objBatch.Stock + ProductSaleInformation.Freequantity
                                    If BillModification And BillMode <> 2 And (UCase(.Cells(i, GetHeaderIndex("AllowNegativeStock", Hash)).Text) <> "TRUE" And .Cells(i, GetHeaderIndex("AllowNegativeStock", Hash)).Text <> "1") Then objBatch.ReservedStock = objBatch.ReservedStock + ProductSaleInformation.Freequantity
                                Else
                                    ' Scheme rows work two ways. Free items (FreeTag non-zero) add
                                    ' their quantity back to the scheme's available free quantity,
                                    ' take it off the issued quantity, then go to batch free stock
                                    ' under the rules above. Discount rows restore the scheme's
                                    ' discount quantity only when both the scheme and the row
                                    ' carry a discount.
                                    Try
                                        FreeScheme = New FreeScheme("SchemeCode= " & ProductSaleInformation.Schemecode, Con, Trans, True)
                                        If ProductSaleInformation.FreeTag <> 0 Then
                                            FreeScheme.AvailableFreeQty = FreeScheme.AvailableFreeQty + ProductSaleInformation.Quantity
                                            FreeScheme.Quantityissued = FreeScheme.Quantityissued - ProductSaleInformation.Quantity
                                            FreeScheme.Update()
                                            If SaleNewInfo.CheckFreeStockInBill Then
                                                If SaleNewInfo.CheckBatchFreeStock Then
                                                    objBatch.FreeStock = objBatch.FreeStock + ProductSaleInformation.Quantity
                                                    If BillModification And BillMode <> 2 And (UCase(.Cells(i, GetHeaderIndex("AllowNegativeStock", Hash)).Text) <> "TRUE" And .Cells(i, GetHeaderIndex("AllowNegativeStock", Hash)).Text <> "1") Then objBatch.ReservedFreeStock = objBatch.ReservedFreeStock + ProductSaleInformation.Quantity
                                                Else
                                                    If BillMode <> 2 Then
                                                        Batch.AddFreeStock(ProductSaleInformation.BNumber, BillDate, Con, Trans, True)
                                                    Else
                                                        objBatch.FreeStock = objBatch.FreeStock + ProductSaleInformation.Quantity
                                                        If BillModification And BillMode <> 2 And (UCase(.Cells(i, GetHeaderIndex("AllowNegativeStock", Hash)).Text) <> "TRUE" And .Cells(i, GetHeaderIndex("AllowNegativeStock", Hash)).Text <> "1") Then objBatch.ReservedFreeStock = objBatch.ReservedFreeStock + ProductSaleInformation.Freequantity
                                                        If objBatch.FreeStock < 0 Then objBatch.FreeStock = 0
                                                    End If
                                                End If
                                            End If
                                        Else
                                            If FreeScheme.Discounttype > 0 And ProductSaleInformation.DiscountPercentage > 0 Then
                                                FreeScheme.AvailableDiscountQty = FreeScheme.AvailableDiscountQty + ProductSaleInformation.Quantity
                                                FreeScheme.DiscountStockIssued = FreeScheme.DiscountStockIssued - ProductSaleInformation.Quantity
                                                FreeScheme.Update()
                                            End If
                                        End If
                                    Catch ex As FreeSchemeNotFoundException
                                        If ProductSaleInformation.FreeTag <> 0 Then
                                            If SaleNewInfo.CheckFreeStockInBill Then
                                                If SaleNewInfo.CheckBatchFreeStock Then
                                                    objBatch.FreeStock = objBatch.FreeStock + ProductSaleInformation.Quantity
                                                    If BillModification And BillMode <> 2 And (UCase(.Cells(i, GetHeaderIndex("AllowNegativeStock", Hash)).Text) <> "TRUE" And .Cells(i, GetHeaderIndex("AllowNegativeStock", Hash)).Text <> "1") Then objBatch.ReservedFreeStock = objBatch.ReservedFreeStock + ProductSaleInformation.Quantity
                                                Else
                                                    If BillMode <> 2 Then
                                                        Batch.AddFreeStock(ProductSaleInformation.BNumber, BillDate, Con, Trans, True)
                                                    Else
                                                        objBatch.FreeStock = objBatch.FreeStock + ProductSaleInformation.Quantity
                                                        If BillModification And BillMode <> 2 And (UCase(.Cells(i, GetHeaderIndex("AllowNegativeStock", Hash)).Text) <> "TRUE" And .Cells(i, GetHeaderIndex("AllowNegativeStock", Hash)).Text <> "1") Then objBatch.ReservedFreeStock = objBatch.ReservedFreeStock + ProductSaleInformation.Quantity
                                                        If objBatch.FreeStock < 0 Then objBatch.FreeStock = 0
                                                    End If
                                                End If
                                            End If
                                        End If
                                    Catch ex As Exception
                                    End Try
                                End If
                                ' BatchCode is taken from the batch before saving. The month-end
                                ' batch statistics for the current month (first of month via
                                ' 01/MM/yy) receive the row's quantity and free quantity. The
                                ' batch stock value is then recalculated with the
                                ' ItemCostPercentage option.
                                BatchCode = objBatch.BatchCode
                                objBatch.Update()
                                MonthEndBatch.UpdateMonthEndStatistics(CDate(Format(GetDate(Nothing, Nothing, ""), "01/MM/yy")), CInt(BatchCode), ProductSaleInformation.Transactiondate, CInt(ProductSaleInformation.ID), 1, ProductSaleInformation.Quantity, ProductSaleInformation.Freequantity, 0, 85, ProductSaleInformation.IsStatisticsUpdated, Con, Trans)
                                Batch.UpdateStockValue(CLng(Val(.Cells(i, GetHeaderIndex("BatchCode", Hash)).Text)), CDbl(GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing)), Con, Trans)
                            Catch ex As BatchNotFoundException
                                If ProductSaleInformation.Schemecode = 0 And ProductSaleInformation.Freequantity = 0 And ProductSaleInformation.FreeTag = 0 Then
                                    Batch.CreateNewBatch(CInt(Val(.Cells(i, GetHeaderIndex("BatchCode", Hash)).Text)), CInt(Val(.Cells(i, GetHeaderIndex("ID", Hash)).Text)), 1, Val(.Cells(i, GetHeaderIndex("Quantity", Hash)).Text) + ProductSaleInformation.Freequantity, ProductSaleInformation.Freequantity, 0, Con, Trans)
                                    MonthEndBatch.UpdateMonthEndStatistics(CDate(Format(GetDate(Nothing, Nothing, ""), "01/MM/yy")), CInt(Val(.Cells(i, GetHeaderIndex("BatchCode", Hash)).Text)), ProductSaleInformation.Transactiondate, CInt(ProductSaleInformation.ID), 1, ProductSaleInformation.Quantity + ProductSaleInformation.Freequantity, ProductSaleInformation.Freequantity, 0, 85, ProductSaleInformation.IsStatisticsUpdated, Con, Trans)
                                Else
                                    Try
                                        FreeScheme = New FreeScheme("SchemeCode= " & ProductSaleInformation.Schemecode, Con, Trans, True)
                                        If ProductSaleInformation.FreeTag <> 0 Then
                                            FreeScheme.AvailableFreeQty = FreeScheme.AvailableFreeQty + ProductSaleInformation.Quantity
                                            FreeScheme.Quantityissued = FreeScheme.Quantityissued - ProductSaleInformation.Quantity
                                            FreeScheme.Update()
                                            Batch.CreateNewBatch(CInt(Val(.Cells(i, GetHeaderIndex("BatchCode", Hash)).Text)), CInt(Val(.Cells(i, GetHeaderIndex("ID", Hash)).Text)), 1, ProductSaleInformation.Freequantity, ProductSaleInformation.Freequantity, 0, Con, Trans)
                                            MonthEndBatch.UpdateMonthEndStatistics(CDate(Format(GetDate(Nothing, Nothing, ""), "01/MM/yy")), CInt(Val(.Cells(i, GetHeaderIndex("BatchCode", Hash)).Text)), ProductSaleInformation.Transactiondate, CInt(ProductSaleInformation.ID), 1, ProductSaleInformation.Freequantity, ProductSaleInformation.Freequantity, 0, 85, ProductSaleInformation.IsStatisticsUpdated, Con, Trans)
                                        Else
                                            If FreeScheme.Discounttype > 0 And ProductSaleInformation.DiscountPercentage > 0 Then
                                                FreeScheme.AvailableDiscountQty = FreeScheme.AvailableDiscountQty + ProductSaleInformation.Quantity
                                                FreeScheme.DiscountStockIssued = FreeScheme.DiscountStockIssued - ProductSaleInformation.Quantity
                                                FreeScheme.Update()
                                            End If
                                        End If
                                    Catch ex1 As Exception
                                    End Try
                                End If
                                ' The stock value is recalculated for this batch code in every
                                ' branch of the handler.
                                Batch.UpdateStockValue(CLng(Val(.Cells(i, GetHeaderIndex("BatchCode", Hash)).Text)), 85, Con, Trans)
                            End Try
                            ' Sale rows issued as expiry replacements (mode RP with a claim
                            ' number) recreate the replacement item for that claim. It carries the
                            ' row's quantities, the claim date and the bill's customer.
                            If BillMode = 1 Then
                                If UCase(Trim(ProductSaleInformation.AdjustmentMode)) = "RP" Then
                                    If UCase(Trim(ProductSaleInformation.ReferenceNumber)) <> "" Then
                                        ExpReplace = New ExpiryReplacementItem(Con, Trans)
                                        ExpReplace.ProductCode = ProductSaleInformation.Productcode
                                        ExpReplace.Qty = ProductSaleInformation.Quantity
                                        ExpReplace.FreeQty = ProductSaleInformation.Freequantity
                                        ExpReplace.ClaimNumber = ProductSaleInformation.ReferenceNumber
                                        ExpReplace.ClaimDate = ProductSaleInformation.ReferenceDate
                                        ExpReplace.CustomerCode = SaleNewInfo.Customercode
                                        ExpReplace.Update()
                                    End If
                                End If
                            End If
                        End If
                        ' For gift-voucher products on a sale, a voucher already used (Status 3)
                        ' refuses the change. Otherwise every voucher sold on this bill is set
                        ' back to Status 1 with its sale fields cleared. This applies whatever the
                        ' batch conditions above decided.
                        If BillMode = 1 And Product.IsGiftVoucherProducts Then
                            GiftVoucherPayment = New GiftVoucher("ProductCode=" & ProductSaleInformation.Productcode & " and BatchDescription='" & ProductSaleInformation.Batchdescription & "'", Con, Trans, True)
                            If GiftVoucherPayment.Status = 3 Then
                                XtraMessageBox.Show("Gift Voucher already adjusted for " & vbCrLf & "Product : " & Product.ProductName & " Batch : " & ProductSaleInformation.Batchdescription & vbCrLf & "So Bill " & IIf(BillModification, "Midification", "cancellation") & " is not possible", "Bill", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                Return False
                            End If
                            Util.Update("GiftVoucher", "Status=1,SoldBillDate = null,SoldBillNumber = null,SoldBillSeries = null,SoldBNumber = null,SoldUserName = null", Con, Trans, "SoldBillDate='" & Format(BillDate, "MM/dd/yy") & "' and SoldBNumber='" & BNumberText & "'", Nothing)
                        End If
                        ' Rows of mode R adjust an earlier return against this bill; ReturnExist
                        ' ends up set by the comparison with the last listed reference. The row's
                        ' amount plus tax, negated (e.g. -100 and -5 add 105), goes to
                        ' UnAdjustedReturnValue on the CustomerTrans row last used in the monthly
                        ' walk. An unlisted reference is listed, credited the same way, and jumps
                        ' to NextProductCheck, skipping the order and statistics steps.
                        If Trim(ProductSaleInformation.AdjustmentMode) = "R" Then
                            For j = 1 To ReturnBillDetails.Count
                                If ReturnBillDetails(j) = "BNumber='" & ProductSaleInformation.ReferenceNumber & "' and TransactionDate = '" & Format(ProductSaleInformation.ReferenceDate, "MM/dd/yy") & "'" Then
                                    Util.Update("CustomerTrans", "UnAdjustedReturnValue= UnAdjustedReturnValue + " & (ProductSaleInformation.Transactionamount + ProductSaleInformation.Taxamount) * -1, Con, Trans, CustomerCondition, Nothing)
                                    ReturnExist = True
                                Else
                                    ReturnExist = False
                                End If
                            Next
                            If Not ReturnExist Then
                                ReturnBillDetails.Add("BNumber='" & ProductSaleInformation.ReferenceNumber & "' and TransactionDate = '" & Format(ProductSaleInformation.ReferenceDate, "MM/dd/yy") & "'")
                                Util.Update("CustomerTrans", "UnAdjustedReturnValue= UnAdjustedReturnValue + " & (ProductSaleInformation.Transactionamount + ProductSaleInformation.Taxamount) * -1, Con, Trans, CustomerCondition, Nothing)
                                GoTo NextProductCheck
                            End If
                        End If
                        ' A return row that references a sale bill lowers the return quantities on
                        ' the original sale row, found by TempID. Subtracting Quantity * -1 adds
                        ' Quantity, so a row quantity of -2 lowers ReturnQuantity by 2. The return
                        ' row's bill reference is then cleared.
                        If BillMode = 2 And Trim(ProductSaleInformation.RefBillNumber) <> Nothing Then
                            ProdSale = New ProductSaleInformation("Id = " & ProductSaleInformation.TempID, Con, Trans, True, False)
                            ProdSale.ReturnQuantity = ProdSale.ReturnQuantity - ProductSaleInformation.Quantity * -1
                            ProdSale.ReturnFreeQuantity = ProdSale.ReturnFreeQuantity - ProductSaleInformation.Freequantity * -1
                            ProdSale.Update()
                            Util.Update("Productsaleinformation", "Adjustmentmode = NULL,RefBillDate= NULL,RefBillNumber=NULL", Con, Trans, "ID=" & ProductSaleInformation.ID & "", Nothing)
                        End If
                        ' Rows filled from a customer order (CO) reopen the order line. The
                        ' processed quantity falls by the row quantity, and pending is recomputed
                        ' as ordered minus processed, clamped at 0; for example, ordered 10,
                        ' processed 10 and row 4 give processed 6 and pending 4. DC rows find the
                        ' order through the RefBill fields, others through the Reference fields.
                        ' Errors here are ignored.
                        If Trim(ProductSaleInformation.AdjustmentMode) = "CO" Then
                            IsPendingOrder = CBool(GetOptionParameter(2, "PendingCustomerOrder", False, False, Nothing, Nothing, Nothing))
                            Try
                                If BillMode = 15 Then
                                    PendingOrder = New PendingSalesOrderDetails("ProductCode = " & ProductSaleInformation.Productcode & " and OrderNo = '" & ProductSaleInformation.RefBillNumber & "' and OrderDate = '" & Format(ProductSaleInformation.RefBillDate, "MM/dd/yy") & "'", Con, Trans, True)
                                Else
                                    PendingOrder = New PendingSalesOrderDetails("ProductCode = " & ProductSaleInformation.Productcode & " and OrderNo = '" & ProductSaleInformation.ReferenceNumber & "' and OrderDate = '" & Format(ProductSaleInformation.ReferenceDate, "MM/dd/yy") & "'", Con, Trans, True)
                                End If
                                PendingOrder.ProcessedOrderQty = PendingOrder.ProcessedOrderQty - ProductSaleInformation.Quantity
                                PendingOrder.PendingOrderQty = PendingOrder.OrderQty - PendingOrder.ProcessedOrderQty
                                If PendingOrder.PendingOrderQty < 0 Then PendingOrder.PendingOrderQty = 0
                                PendingOrder.Update()
                            Catch ex As Exception
                            End Try
                            ' With the PendingCustomerOrder option set, the order header is
                            ' reopened only while some line still has pending quantity; without
                            ' it, the header is reopened unconditionally. The last-bill fields are
                            ' cleared either way.
                            If IsPendingOrder Then
                                strquery = " (select sum(PendingOrderQty) from PendingSalesOrderDetails where  PendingSalesOrderDetails.OrderNo = '" & ProductSaleInformation.ReferenceNumber & "' and PendingSalesOrderDetails.OrderDate ='" & Format(ProductSaleInformation.ReferenceDate, "MM/dd/yy") & "') > 0 and  OrderNumber = '" & ProductSaleInformation.ReferenceNumber & "' and OrderDate = '" & Format(ProductSaleInformation.ReferenceDate, "MM/dd/yy") & "'"
                                Util.Update("SalesOrderHeader", "Isprocessed = 0,LastBillDate=NULL,LastBillNumber=NULL", Con, Trans, strquery, Nothing)
                            Else
                                Util.Update("SalesOrderHeader", "Isprocessed = 0,LastBillDate=NULL,LastBillNumber=NULL", Con, Trans, "OrderNumber = '" & ProductSaleInformation.ReferenceNumber & "' and OrderDate = '" & Format(ProductSaleInformation.ReferenceDate, "MM/dd/yy") & "'", Nothing)
                            End If
                            ' When the bill used an advance, the advance row recorded against the
                            ' order loses its reference to the bill.
                            If SaleNewInfo.Advance <> 0 Then
                                Util.Update("AdvanceInfo", "ReferenceNumber=null,ReferenceDate=null,ReferenceSeries=null", Con, Trans, "TransNumber = '" & ProductSaleInformation.ReferenceNumber & "' and TransDate = '" & Format(ProductSaleInformation.ReferenceDate, "MM/dd/yy") & "'", Nothing)
                            End If
                            ' Cancellation detaches the row from the order and flags the
                            ' processed-order record invalid, while modification deletes that
                            ' record.
                            If Not BillModification Then
                                Util.Update("Productsaleinformation", "Adjustmentmode = NULL,ReferenceDate= NULL,ReferenceNumber=NULL", Con, Trans, "ID=" & ProductSaleInformation.ID & "", Nothing)
                                Util.Update("ProcessedCustomerOrderInfo", "Adjustmentmode = NULL,ReferenceDate= NULL,ReferenceNumber=NULL,TransactionValidity=1", Con, Trans, "ProductCode = " & ProductSaleInformation.Productcode & " and OrderNo = '" & ProductSaleInformation.ReferenceNumber & "' and OrderDate = '" & Format(ProductSaleInformation.ReferenceDate, "MM/dd/yy") & "'", Nothing)
                            Else
                                Util.Delete("ProcessedCustomerOrderInfo", Con, Trans, "ProductCode = " & ProductSaleInformation.Productcode & " and OrderNo = '" & ProductSaleInformation.ReferenceNumber & "' and OrderDate = '" & Format(ProductSaleInformation.ReferenceDate, "MM/dd/yy") & "'")
                            End If
                        End If
                        ' Product statistics are reversed only for rows whose statistics were
                        ' posted, in the row's own transaction month. A missing monthly row is
                        ' created first and then loaded.
                        If ProductSaleInformation.IsStatisticsUpdated Then
                            CPPCondition = "Productcode = " & ProductSaleInformation.Productcode & " and MonthofStatistics = '" & CDate(Format(ProductSaleInformation.Transactiondate, "MM/01/yy")) & "'"
                            Try
                                ProductTrans = New ProductTrans(CPPCondition, Con, Trans, True)
                            Catch ex As ProductTransNotFoundException
                                ' After CreateProductTrans builds the month, the constructor is
                                ' retried. A second failure is not caught here and leaves the
                                ' call.
                                CreateProductTrans(ProductSaleInformation.Transactiondate, ProductSaleInformation.Productcode, Con, Trans, Nothing, True)
                                ProductTrans = New ProductTrans(CPPCondition, Con, Trans, True)
                            End Try
                            Try
                                ' For DC rows, issued quantity, VAT and value are reversed and
                                ' stock in hand is restored. Non-scheme free quantity counts in
                                ' both.
                                If BillMode = 15 Then
                                    ProductTrans.SalesDCIssuedQuantity = ProductTrans.SalesDCIssuedQuantity - ProductSaleInformation.Quantity
                                    If ProductSaleInformation.Schemecode = 0 And ProductSaleInformation.Freequantity <> 0 And ProductSaleInformation.FreeTag = 0 Then
                                        ProductTrans.SalesDCIssuedQuantity = ProductTrans.SalesDCIssuedQuantity - ProductSaleInformation.Freequantity
                                        ProductTrans.StockInHand = ProductTrans.StockInHand + ProductSaleInformation.Freequantity
                                    End If
                                    ProductTrans.SalesDCIssuedVAT = ProductTrans.SalesDCIssuedVAT - ProductSaleInformation.Taxamount
                                    ProductTrans.SalesDCIssuedValue = ProductTrans.SalesDCIssuedValue - ProductSaleInformation.Transactionamount
                                    ProductTrans.StockInHand = ProductTrans.StockInHand + ProductSaleInformation.Quantity
                                ElseIf BillMode = 11 Then
                                    ProductTrans.TransferOutQuantity = ProductTrans.TransferOutQuantity - ProductSaleInformation.Quantity
                                    If ProductSaleInformation.Schemecode = 0 And ProductSaleInformation.Freequantity <> 0 And ProductSaleInformation.FreeTag = 0 Then
                                        ProductTrans.TransferOutQuantity = ProductTrans.TransferOutQuantity - ProductSaleInformation.Freequantity
                                        ProductTrans.StockInHand = ProductTrans.StockInHand + ProductSaleInformation.Freequantity
                                    End If
                                    ProductTrans.TransferOutValue = ProductTrans.TransferOutValue - ProductSaleInformation.Taxamount
                                    ProductTrans.TransferOutVAT = ProductTrans.TransferOutVAT - ProductSaleInformation.Transactionamount
                                    ProductTrans.StockInHand = ProductTrans.StockInHand + ProductSaleInformation.Quantity
                                Else
                                    If TemporaryStockQty > 0 Then ProductTrans.TemporaryStock = ProductTrans.TemporaryStock + TemporaryStockQty
                                    If ProductSaleInformation.AdjustmentMode = "DC" Then
                                        StoreDCReceivedTag = True
                                        ' Each DC reference is listed for the header updates after
                                        ' the loop, and PriceAmount receives the cancelled bill's
                                        ' amount alongside it. blExist reflects the comparison
                                        ' with the last listed reference.
                                        For j = 1 To CCNListDetails.Count
                                            If CCNListDetails(j) = "BNumber='" & ProductSaleInformation.ReferenceNumber & "' and TransactionDate = '" & Format(ProductSaleInformation.ReferenceDate, "MM/dd/yy") & "'" Then
                                                blExist = True
                                            Else
                                                blExist = False
                                            End If
                                        Next
                                        If Not blExist Then
                                            CCNListDetails.Add("BNumber='" & ProductSaleInformation.ReferenceNumber & "' and TransactionDate = '" & Format(ProductSaleInformation.ReferenceDate, "MM/dd/yy") & "'")
                                            PriceAmount.Add(SaleNewInfo.Billamount)
                                        End If
                                        ProductTrans.SalesDCReceivedQuantity = ProductTrans.SalesDCReceivedQuantity - ProductSaleInformation.Quantity
                                        If ProductSaleInformation.Schemecode = 0 And ProductSaleInformation.Freequantity <> 0 And ProductSaleInformation.FreeTag = 0 Then ProductTrans.SalesDCReceivedQuantity = ProductTrans.SalesDCReceivedQuantity - ProductSaleInformation.Freequantity
                                        ProductTrans.SalesDCReceivedVAT = ProductTrans.SalesDCReceivedVAT - ProductSaleInformation.Taxamount
                                        ProductTrans.SalesDCReceivedValue = ProductTrans.SalesDCReceivedValue - ProductSaleInformation.Transactionamount
                                        ProductTrans.SalesDCIssuedQuantity = ProductTrans.SalesDCIssuedQuantity + ProductSaleInformation.Quantity
                                        If ProductSaleInformation.Schemecode = 0 And ProductSaleInformation.Freequantity <> 0 And ProductSaleInformation.FreeTag = 0 Then ProductTrans.SalesDCIssuedQuantity = ProductTrans.SalesDCIssuedQuantity + ProductSaleInformation.Freequantity
                                        ProductTrans.SalesDCIssuedVAT = ProductTrans.SalesDCIssuedVAT + ProductSaleInformation.Taxamount
                                        ProductTrans.SalesDCIssuedValue = ProductTrans.SalesDCIssuedValue + ProductSaleInformation.Transactionamount
                                        ProductTrans.StockInHand = ProductTrans.StockInHand - ProductSaleInformation.Quantity
                                    End If
                                    ' Stock in hand gets back the sold quantity, plus any
                                    ' non-scheme free quantity, unless the row did not affect
                                    ' stock.
                                    If Not ProductSaleInformation.StockNotAffected Then ProductTrans.StockInHand = ProductTrans.StockInHand + ProductSaleInformation.Quantity
                                    If ProductSaleInformation.Schemecode = 0 And ProductSaleInformation.Freequantity <> 0 And ProductSaleInformation.FreeTag = 0 Then
                                        If Not ProductSaleInformation.StockNotAffected Then ProductTrans.StockInHand = ProductTrans.StockInHand + ProductSaleInformation.Freequantity
                                    End If
                                    ' Sale totals drop by the row's quantity, VAT, value and cost,
                                    ' and replacement rows also reduce ReplacementQty. Return
                                    ' lines (SeriesTransID 2) reduce the return totals; all other
                                    ' lines reduce the without-return totals.
                                    ProductTrans.SaleQuantity = ProductTrans.SaleQuantity - ProductSaleInformation.Quantity
                                    If ProductSaleInformation.Schemecode = 0 And ProductSaleInformation.Freequantity <> 0 And ProductSaleInformation.FreeTag = 0 Then ProductTrans.SaleQuantity = ProductTrans.SaleQuantity - ProductSaleInformation.Freequantity
                                    ProductTrans.SaleVAT = ProductTrans.SaleVAT - ProductSaleInformation.Taxamount
                                    ProductTrans.SaleValue = ProductTrans.SaleValue - ProductSaleInformation.Transactionamount
                                    ProductTrans.CostOfSales = ProductTrans.CostOfSales - ProductSaleInformation.CostOfSales
                                    If ProductSaleInformation.AdjustmentMode = "RP" Then ProductTrans.ReplacementQty = ProductTrans.ReplacementQty - ProductSaleInformation.Quantity
                                    If ProductSaleInformation.SeriesTransID = 2 Then
                                        ProductTrans.SaleReturnQuantity = ProductTrans.SaleReturnQuantity - ProductSaleInformation.Quantity
                                        If ProductSaleInformation.Schemecode = 0 And ProductSaleInformation.Freequantity <> 0 And ProductSaleInformation.FreeTag = 0 Then ProductTrans.SaleReturnQuantity = ProductTrans.SaleReturnQuantity - ProductSaleInformation.Freequantity
                                        ProductTrans.SaleReturnVAT = ProductTrans.SaleReturnVAT - ProductSaleInformation.Taxamount
                                        ProductTrans.SaleReturnValue = ProductTrans.SaleReturnValue - ProductSaleInformation.Transactionamount
                                    Else
                                        ProductTrans.SaleQuantityWithoutReturn = ProductTrans.SaleQuantityWithoutReturn - ProductSaleInformation.Quantity
                                        If ProductSaleInformation.Schemecode = 0 And ProductSaleInformation.Freequantity <> 0 And ProductSaleInformation.FreeTag = 0 Then ProductTrans.SaleQuantityWithoutReturn = ProductTrans.SaleQuantityWithoutReturn - ProductSaleInformation.Freequantity
                                        ProductTrans.SaleVATWithoutReturn = ProductTrans.SaleVATWithoutReturn - ProductSaleInformation.Taxamount
                                        ProductTrans.SaleValueWithoutReturn = ProductTrans.SaleValueWithoutReturn - ProductSaleInformation.Transactionamount
                                    End If
                                    ' And binds tighter than Or, so this reads as (no scheme and
                                    ' some free quantity) or (a scheme row with FreeTag 1). Free
                                    ' stock in hand regains the free quantity, and free stock
                                    ' issued on sale loses it.
                                    If ProductSaleInformation.Schemecode = 0 And ProductSaleInformation.Freequantity <> 0 Or ProductSaleInformation.Schemecode > 0 And ProductSaleInformation.FreeTag = 1 Then
                                        ProductTrans.FreeStockInHand = ProductTrans.FreeStockInHand + ProductSaleInformation.Freequantity
                                        ProductTrans.FreeStockIssuedOnSale = ProductTrans.FreeStockIssuedOnSale - ProductSaleInformation.Freequantity
                                    End If
                                    ' Division totals are cut only for rows dated today or in the
                                    ' current month. A missing division row, or any error, is
                                    ' ignored.
                                    If ProductSaleInformation.DivisionCode <> Nothing Then
                                        Try
                                            DivisionTrans = New DivisionTrans("DivisionCode = '" & ProductSaleInformation.DivisionCode & "' and MonthofStatistics = '" & CDate(Format(ProductSaleInformation.Transactiondate, "MM/01/yy")) & "'", Con, Trans, True)
                                            If ProductSaleInformation.Transactiondate = GetDate(Nothing, Nothing, "") Then
                                                DivisionTrans.Salevaluetoday = DivisionTrans.Salevaluetoday - ProductSaleInformation.Transactionamount
                                                DivisionTrans.SalesTaxcollectedtoday = DivisionTrans.SalesTaxcollectedtoday - ProductSaleInformation.Taxamount
                                            ElseIf Month(ProductSaleInformation.Transactiondate) = Month(GetDate(Nothing, Nothing, "")) Then
                                                DivisionTrans.SalesTaxcollecteduptopreviousday = DivisionTrans.SalesTaxcollecteduptopreviousday - ProductSaleInformation.Taxamount
                                                DivisionTrans.Salevaluepreviousday = DivisionTrans.Salevaluepreviousday - ProductSaleInformation.Transactionamount
                                            End If
                                            DivisionTrans.Update()
                                        Catch ex1 As Exception
                                        End Try
                                    End If
                                End If
                                ' When this bill is the product's last sale, DC or return number
                                ' for the month, the matching last date is set to NULL directly
                                ' and the number is blanked.
                                If BillMode = 1 Then
                                    If ProductTrans.LastBillNumber = SaleNewInfo.BNumber Then
                                        Util.Update("ProductTrans", "LastBillDate= NULL", Con, Trans, CPPCondition, Nothing)
                                        ProductTrans.LastBillNumber = ""
                                    End If
                                ElseIf BillMode = 15 Then
                                    If ProductTrans.LastSalesDCReceivedNumber = SaleNewInfo.BNumber Then
                                        Util.Update("ProductTrans", "LastSalesDCReceivedDate= NULL", Con, Trans, CPPCondition, Nothing)
                                        ProductTrans.LastSalesDCReceivedNumber = ""
                                    End If
                                ElseIf BillMode = 2 Then
                                    If ProductTrans.LastSalesReturnNumber = SaleNewInfo.BNumber Then
                                        Util.Update("ProductTrans", "LastSalesReturnDate= NULL", Con, Trans, CPPCondition, Nothing)
                                        ProductTrans.LastSalesReturnNumber = ""
                                    End If
                                End If
                                ' After saving, the product's stock value is recalculated for the
                                ' current month. Any error in this block is shown, and the loop
                                ' carries on with the next row.
                                ProductTrans.Update()
                                ProductTrans.UpdateStockValue(CDate(Format(GetDate(Nothing, Nothing, ""), "01/MM/yy")), ProductSaleInformation.Productcode, Con, Trans)
                            Catch ex As Exception
                                XtraMessageBox.Show(FormatErrorMessage(ex), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End Try
                        End If
NextProductCheck:
                        ' When PackageId is 8, membership and service usage recorded against this
                        ' bill is reversed for billed items of Classification 1 with a non-zero
                        ' customer. These reads run on UserCon without the transaction.
                        If PackageId = 8 Then
                            If ProductSaleInformation.IsBilledItem And ProductSaleInformation.Classification = 1 And Val(SaleNewInfo.Customercode) <> 0 Then
                                assynDs = New DataSet
                                ' A membership bundle sold on this bill with any used value
                                ' refuses the change. An unused bundle has its Service4Customer
                                ' rows deleted.
                                assynDs = GetDataSet4Query("Select Isnull(TotalValueUsed,0) as TotalUsedValue from service4Customer where LastBillDate4ServicePack = '" & Format(SaleNewInfo.BillDate, "MM/dd/yy") & "' and LastBNumber4ServicePack = '" & Replace(SaleNewInfo.BNumber, "'", "''") & "' and CustomerCode = " & SaleNewInfo.Customercode & " and Productcode = " & ProductSaleInformation.Productcode & " and IsBundle = 1", UserCon, Nothing)
                                If assynDs.Tables(0).Rows.Count > 0 Then
                                    If Val(assynDs.Tables(0).Rows(0)("TotalUsedValue")) <> 0 Then
                                        XtraMessageBox.Show("The Membership Bill has been Already Used" & vbCrLf & "So it is not possible to Cancel the Bill", "Bill Cancellation", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                                        Return False
                                    End If
                                    Util.Delete("Service4Customer", Con, Trans, "LastBillDate4ServicePack = '" & Format(BillDate, "MM/dd/yy") & "' and LastBNumber4ServicePack = '" & BNumberText & "' and CustomerCode = " & SaleNewInfo.Customercode & " and Productcode = " & ProductSaleInformation.Productcode)
                                Else
                                    assynDs = New DataSet
                                    ' Otherwise the row may be a service drawn from a membership.
                                    ' Its usage count goes down, its pending count goes up, and
                                    ' its used value falls by Rate × Quantity (250 × 2 = 500). The
                                    ' procedure then runs for the parent membership bill.
                                    assynDs = GetDataSet4Query("Select * from service4Customer where LastBillDate4Service = '" & Format(SaleNewInfo.BillDate, "MM/dd/yy") & "' and LastBNumber4Service = '" & Replace(SaleNewInfo.BNumber, "'", "''") & "' and CustomerCode = " & SaleNewInfo.Customercode & " and BundledProductcode = " & ProductSaleInformation.Productcode & " and IsBundle = 0", UserCon, Nothing)
                                    If assynDs.Tables(0).Rows.Count > 0 Then
                                        Util.Update("Service4Customer", "TotalNoOfTimesUsed=TotalNoOfTimesUsed-1,NoOfTimesPending=NoOfTimesPending+1,TotalValueUsed=TotalValueUsed-" & ProductSaleInformation.Rate * ProductSaleInformation.Quantity, Con, Trans, "LastBillDate4Service = '" & Format(SaleNewInfo.BillDate, "MM/dd/yy") & "' and LastBNumber4Service = '" & Replace(SaleNewInfo.BNumber, "'", "''") & "' and CustomerCode = " & SaleNewInfo.Customercode & " and BundledProductcode = " & ProductSaleInformation.Productcode & " and IsBundle = 0", Nothing)
                                        objParamDic = New MyParameterCollection
                                        ' The parent membership's bill number, date and product
                                        ' are taken from the matched service row.
                                        objParamDic.Add(New MyParameter("@MemBNumber", assynDs.Tables(0).Rows(0)("LastBNumber4ServicePack")))
                                        objParamDic.Add(New MyParameter("@MemBillDate", Format(assynDs.Tables(0).Rows(0)("LastBilldate4ServicePack"), "MM/dd/yy")))
                                        objParamDic.Add(New MyParameter("@Productcode", assynDs.Tables(0).Rows(0)("Productcode")))
                                        objParamDic.Add(New MyParameter("@Customercode", SaleNewInfo.Customercode))
                                        assynDs = GetDataSet4SP("dsp_Salon_membership_UsedValue", objParamDic, Con, Trans)
                                    End If
                                End If
                            End If
                        End If
                        ' Cancellation invalidates each product row; modification leaves the rows
                        ' valid.
                        If Not BillModification Then
                            ProductSaleInformation.Transactionvalidity = 1
                            ProductSaleInformation.Update()
                        End If
                    End With
                Next
                ' With bill-level free stock (CheckFreeStockInBill without per-batch tracking),
                ' the bill's free-detail rows are removed.
                If Not SaleNewInfo.CheckBatchFreeStock And SaleNewInfo.CheckFreeStockInBill Then
                    Util.Delete("BillFreeDetails", Con, Trans, "BillDate = '" & Format(BillDate, "MM/dd/yy") & "' and BNumber = '" & BNumberText & "'")
                End If
                ' Each DC consumed by this bill becomes pending again. Its product rows and their
                ' history lose the reference, and its header's DCProcessedTag is cleared. The
                ' customer row in CustomerCondition gains one pending DC and that DC's amount.
                ' TransactionDate is swapped for BillDate because the header tables use that
                ' column.
                If StoreDCReceivedTag Then
                    For i = 1 To CCNListDetails.Count
                        Util.Update("ProductSaleInformation", "AdjustmentMode=NULL,ReferenceNumber=NULL,ReferenceDate=NULL", Con, Trans, CStr(CCNListDetails(i)), Nothing)
                        Util.Update("H_ProductSaleInformation", "AdjustmentMode=NULL,ReferenceNumber=NULL,ReferenceDate=NULL", Con, Trans, CStr(CCNListDetails(i)), Nothing)
                        Util.Update("H_Saleinformation", "DCProcessedTag = 0", Con, Trans, Replace(CStr(CCNListDetails(i)), "TransactionDate", "BillDate"), Nothing)
                        Util.Update("CustomerTrans", "NoofpendingDC = NoofPendingDC+1", Con, Trans, CustomerCondition, Nothing)
                        Try
                            ' Failures loading a DC header are ignored, skipping only its
                            ' pending-value update and header save.
                            SalInfo = New SaleInformation(Replace(CStr(CCNListDetails(i)), "TransactionDate", "BillDate"), Con, Trans, False, False)
                            SalInfo.DCProcessedTag = False
                            Util.Update("CustomerTrans", "PendingDcvalue = PendingDcvalue+ " & SalInfo.Billamount, Con, Trans, CustomerCondition, Nothing)
                            SalInfo.Update()
                        Catch ex As Exception
                        Finally
                        End Try
                    Next
                End If
                ' This saves the cancellation: validity 1, the cleared DCProcessedTag, the stamps
                ' and the remark.
                If Not BillModification Then SaleNewInfo.Update()
                objParamDic = New MyParameterCollection
                objParamDic.Add(New MyParameter("BNumber", BNumber))
                objParamDic.Add(New MyParameter("Billdate", BillDate))
                ' When the procedure reports gift vouchers used as payment on this bill, those
                ' vouchers go back to Status 2 with their usage fields cleared.
                ds = GetDataSet4SP("dsp_IsGVPayExist", objParamDic, Con, Trans)
                If ds.Tables(0).Rows.Count > 0 Then
                    Util.Update("GiftVoucher", "Status=2,UsedBillDate = null,UsedBillNumber = null,UsedBillSeries = null,UsedBNumber = null,UsedUserName = null", Con, Trans, "UsedBillDate='" & Format(BillDate, "MM/dd/yy") & "' and UsedBNumber='" & BNumberText & "'", Nothing)
                End If
                ' Gift-card payments on a sale are refunded to each card: its value rises and its
                ' used value falls by the paid amount. The card's last-used fields are cleared
                ' only when they point to this bill's number, series and date.
                If BillMode = 1 Then
                    objParamDic = New MyParameterCollection
                    objParamDic.Add(New MyParameter("BNumber", BNumber))
                    objParamDic.Add(New MyParameter("Billdate", BillDate))
                    ds = GetDataSet4SP("dsp_GetGCBillPay", objParamDic, Con, Trans)
                    If ds.Tables(0).Rows.Count > 0 Then
                        For i = 0 To ds.Tables(0).Rows.Count - 1
                            GCTrans = New GiftCardTrans("ProductCode=" & ds.Tables(0).Rows(i)("ModeType") & " and BatchDescription='" & ds.Tables(0).Rows(i)("ModeValue") & "'", Con, Trans, False)
                            GCTrans.GiftCardValue = GCTrans.GiftCardValue + ds.Tables(0).Rows(i)("Amount")
                            GCTrans.TotalValueUsed = GCTrans.TotalValueUsed - ds.Tables(0).Rows(i)("Amount")
                            If GCTrans.LastUsedBillNumber = BillNumns And GCTrans.LastUsedBillSeries.Trim = BillSeriesName.Trim And GCTrans.LastUsedBillDate = BillDate Then Util.Update("GiftCardTrans", "LastUsedBillStoreCode =null,LastUsedBillDate =null,LastUsedBillNumber =null,LastUsedBillSeries =null,LastUsedBillUserName =null", Con, Trans, "ProductCode=" & ds.Tables(0).Rows(i)("ModeType") & " and BatchDescription='" & ds.Tables(0).Rows(i)("ModeValue") & "'", Nothing)
                            GCTrans.Update()
                        Next
                    End If
                End If
                ' For returns, the CCN raised by this bill is first flagged invalid. Then its
                ' store 0 / region 0 pending row is deleted, if present.
                If BillMode = 2 Then
                    Util.Update("pendingCCN", "TransactionValidity=1", Con, Trans, "Transno='" & BNumberText & "' and CCNDate='" & Format(BillDate, "MM/dd/yy") & "'", Nothing)
                End If
                If BillMode = 2 Then
                    Try
                        PendingCCN = New PendingCCN("TransNo='" & BNumberText & "' and CCNDate='" & Format(BillDate, "MM/dd/yy") & "' and storeCode=0 and RegionCode=0", Con, Trans, True)
                        PendingCCN.Delete()
                    Catch ex As PendingCCNNotFoundException
                    End Try
                ElseIf BillMode = 1 Then
                    Try
                        objParamDic = New MyParameterCollection
                        objParamDic.Add(New MyParameter("BNumber", BNumber))
                        objParamDic.Add(New MyParameter("Billdate", BillDate))
                        ds = GetDataSet4SP("dsp_IsCCNExist", objParamDic, Con, Trans)
                        If ds.Tables(0).Rows.Count > 0 Then
                            For i = 0 To ds.Tables(0).Rows.Count - 1
                                ' Each CCN is loaded by number, date, store and region from the
                                ' procedure's row. A missing one raises
                                ' ProcessedCCNNotFoundException, which is caught outside the loop,
                                ' so the remaining CCNs are not released.
                                ProcessedCCN = New ProcessedCCN("TransNo='" & ds.Tables(0).Rows(i)("TransNo") & "' and CCNDate='" & Format(ds.Tables(0).Rows(i)("CCNDate"), "MM/dd/yy") & "'  and storeCode=" & ds.Tables(0).Rows(i)("StoreCode") & " and RegionCode=" & ds.Tables(0).Rows(i)("RegionCode"), Con, Trans, True)
                                Try
                                    If Val(ds.Tables(0).Rows(i)("StoreCode")) > 0 Then
                                        PendingCCN = New PendingCCN("TransNo='" & ProcessedCCN.TransNo & "' and CCNDate='" & Format(ProcessedCCN.CCNDate, "MM/dd/yy") & "'  and storeCode=" & ds.Tables(0).Rows(i)("StoreCode"), Con, Trans, True)
                                    Else
                                        PendingCCN = New PendingCCN("TransNo='" & ProcessedCCN.TransNo & "' and CCNDate='" & Format(ProcessedCCN.CCNDate, "MM/dd/yy") & "'", Con, Trans, True)
                                    End If
                                    PendingCCN.AdjustedAmount = PendingCCN.AdjustedAmount - ProcessedCCN.CCNAmount
                                    PendingCCN.SentStatus = 0
                                    PendingCCN.Update()
                                Catch ex1 As PendingCCNNotFoundException
                                    ' The new pending CCN copies customer, series, number,
                                    ' validity, store and region from the processed row, and takes
                                    ' the current time as CCNTime.
                                    PendingCCN = New PendingCCN(Con, Trans)
                                    PendingCCN.CustomerCode = ProcessedCCN.CustomerCode
                                    PendingCCN.CCNDate = ProcessedCCN.CCNDate
                                    PendingCCN.CCNTime = GetDateTime(Nothing, Nothing)
                                    PendingCCN.CCNSeries = ProcessedCCN.CCNSeries
                                    PendingCCN.CCNNumber = ProcessedCCN.CCNNumber
                                    PendingCCN.TransNo = ProcessedCCN.TransNo
                                    PendingCCN.UserName = ProcessedCCN.UserName
                                    PendingCCN.ValidityDate = ProcessedCCN.ValidityDate
                                    PendingCCN.CCNAmount = ProcessedCCN.ReturnAmount
                                    PendingCCN.AdjustedAmount = ProcessedCCN.ReturnAmount - ProcessedCCN.CCNAmount
                                    PendingCCN.StoreCode = ProcessedCCN.StoreCode
                                    PendingCCN.RegionCode = ProcessedCCN.RegionCode
                                    PendingCCN.SentStatus = 0
                                    PendingCCN.Update()
                                End Try
                                ProcessedCCN.Delete()
                            Next
                        End If
                    Catch ex As ProcessedCCNNotFoundException
                    End Try
                End If
                ' History batch rows whose code still exists in Batches are removed.
                Util.Delete("H_Batches", Con, Trans, "Batchcode in (Select Batchcode from Batches)")
                ' Loyalty-point XML for the bill is produced after all the reversals above.
                CreateBillxmlForLoyaltyPoints(BNumber, BillDate)
                ' Modification finishes through ModifyBill, using the original series and number,
                ' and its True result is passed back. On failure, the Globe modification fields
                ' are reset so that no partly set modification state remains, and False is
                ' returned.
                If BillModification Then
                    If ModifyBill(BillDate, SaleNewInfo.Billtime, BNumber, BillMode, Con, Trans, BillSeriesName, BillNumns, Nothing) Then
                        Return True
                    End If
                    Globe.BillSeriesName = ""
                    Globe.BillNumber = 0
                    Globe.ModificationCount = 0
                    Globe.BillTime = Nothing
                    Globe.BillModification = False
                    Return False
                End If
                Return True
            End If
        Catch objex As SaleInformationNotFoundException
            ' A bill missing from the live tables may already be a modified bill. For
            ' modification, SaleModifiedInformation supplies the series, number, time and count to
            ' Globe, and True is returned. Otherwise, or when that record is missing too, a
            ' not-found message for the mode is shown and False is returned.
            If BillModification Then
                Try
                    SaleModifiedInformation = New SaleModifiedInformation(CPPCondition, Con, Trans, True)
                    Globe.BillSeriesName = SaleModifiedInformation.SeriesName
                    Globe.BillNumber = SaleModifiedInformation.Billnumber
                    Globe.BNumber = SaleModifiedInformation.BNumber
                    Globe.BillTime = SaleModifiedInformation.BillTime
                    Globe.ModificationCount = SaleModifiedInformation.Billcount
                    Globe.BillModification = True
                    SaleModifiedInformation.Billcount = SaleModifiedInformation.Billcount
                    SaleModifiedInformation.Update()
                    Return True
                Catch ex As SaleModifiedInformationNotFoundException
                    If BillMode = 1 Then
                        XtraMessageBox.Show("Bill Not Found", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ElseIf BillMode = 2 Then
                        XtraMessageBox.Show("Return Bill Not Found", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ElseIf BillMode = 15 Then
                        XtraMessageBox.Show("DC Bill Not Found", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ElseIf BillMode = 11 Then
                        XtraMessageBox.Show("Transfer Out Not Found", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                    Return False
                End Try
            End If
            If BillMode = 1 Then
                XtraMessageBox.Show("Bill Not Found", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf BillMode = 2 Then
                XtraMessageBox.Show("Return Bill Not Found", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf BillMode = 15 Then
                XtraMessageBox.Show("DC Bill Not Found", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf BillMode = 11 Then
                XtraMessageBox.Show("Transfer Out Not Found", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            Return False
        Finally
        End Try
    End Function

#End Region


End Class
