Imports DevExpress.XtraEditors
Imports Fennoren.DShopaid

Partial Public Class CalcUtil
#Region "--Cancel Bill"
   ''' <summary>
   ''' Reverses a posted bill of mode 1 (bill), 2 (return), 15 (DC) or 11 (transfer out), as the
   ''' messages name them. It either cancels the bill or, with BillModification, undoes the bill's
   ''' effects so that ModifyBill can rebuild it. Everything runs on the caller's Con and Trans. On
   ''' each refusal the code rolls Trans back itself and then returns False. On success it returns
   ''' True without committing, so the caller commits. SpreadCtrl serves as a working table, and its
   ''' sheet is replaced.
   ''' </summary>
   Public Shared Function CancelBill(ByVal Con As IDbConnection, ByVal Trans As IDbTransaction, ByVal BillDate As Date, ByVal BNumber As String, ByVal BillMode As Integer, ByVal SpreadCtrl As FarPoint.Win.Spread.FpSpread, Optional ByVal BillModification As Boolean = False) As Boolean
      Dim Str As String
      Dim PendingPaymentQuery As String
      Dim Billnumber As Integer
      Dim BillPayment As Data4Sql.BillPayment
      Dim IsValidTransDate, Cancelled As Boolean
      Dim Customertype As Integer
      Dim SeriesName As String
      Dim inSOrderNumber As String
      Dim inSOrderDate As Date
      Dim StkValToPost As Double

      Dim Batch As Data4Sql.Batch
      Dim Customer As Data4Sql.Customer
      Dim CrDbValues As MyParameterCollection
      Dim CPendingPayment As Data4Sql.CPendingPayment
      Dim CPaymentInformation As Data4Sql.CPaymentInformation
      Dim CustPendingPaymentQuery As String
      Dim CustDayEndTrans, CustDayEndTrans4SalesRep As Data4Sql.CustomerTrans

      Dim DivisionTrans As Data4Sql.DivisionTrans
      Dim Freescheme As Data4Sql.FreeScheme
      Dim NoOfCreditDebitNote As Integer
      Dim NoOfCD As Integer
      Dim CrDr As Data4Sql.SalesCreditDebitInfo
      Dim NoOfDc As Integer
      Dim MonthEndBatch As Data4Sql.MonthEndBatch
      Dim CustAdjHead As Data4Sql.CustomerAdjHeader
      Dim ManufacturerTrans As Data4Sql.ProductTrans
      Dim Values As MyParameterCollection
      Dim ProductSaleInfo As Data4Sql.ProductSaleInformation
      Dim DcReceiptItem As Data4Sql.ManufacturerTrans
      Dim DCNumber As New Collection
      Dim rPSI As Data4Sql.ProductSaleInformation
      Dim CreditDbtReferenceBNumber As New Collection
      Dim CreditDbtReferenceTransDate As Date
      Dim Moutstandingamount As New Collection
      ' Globe.CreditDebitNumber is reset on every call. It is then filled with the credit and
      ' debit notes released from this bill, so callers should read it only after this call
      ' returns.
      Globe.CreditDebitNumber = New Collection
      Dim ReferenceBNumber As Boolean
      Dim ReferenceTransdate As Boolean
      Dim InnerDC As Boolean
      Dim NoOfInnerDC As Boolean
      Dim ReplaceId As Integer
      Dim ds As DataSet
      Dim dt As DataTable
      Dim SaleInfo As Data4Sql.SaleInformation
      Dim ModifiedSaleInfo As Data4Sql.SaleModifiedInformation
      Dim SalesRepTrans As Data4Sql.SalesRepTrans
      Dim SuppliersTrans As Data4Sql.SupplierTrans
      Dim StoreTrans As Data4Sql.StoreTrans
      Dim TransDate As Date
      Dim ht As Hashtable
      Dim RefSaleInformation As Data4Sql.SaleInformation
      ' Str starts as the filter that picks this bill by mode, date (written as MM/dd/yy text) and
      ' BNumber. It is later reused for the store, customer, sales-rep and product filters. The
      ' bill-level updates that use it (VAT breakup, credit/debit info, payments) must therefore
      ' stay ahead of the statistics section, which reassigns it.
      Str = ("SeriesTransid = " & BillMode & " and BillDate = '" & Format(BillDate, "MM/dd/yy") & "' and BNumber = '" & BNumber & "'")
      Try
         Try
            'This error catching try block is added to support core3.x product.
            'In Earlier version of core 3.x products  def srp code parameter was used for competitive products for monthend process
            defsrepcode = Val(Util.GetOptionParameter(1, "Def_Srepcode_ExpInv", True))
         Catch ex As Exception
            ' When the option cannot be read, the code becomes 0. That turns off the exported-file
            ' checks below, because they require a nonzero code.
            defsrepcode = 0
         End Try

         ' Modification and cancellation run the same checks with different option names and
         ' messages. For mode 1 the sale record is loaded early so its export tag, cashier and
         ' bill time can be checked. A bill not found here goes straight to the not-found handler
         ' at the end.
         If BillModification = True Then
            If BillMode = 1 Then
               SaleInfo = New Data4Sql.SaleInformation(Str, Con, Trans, False, True)
               'This error catching try block is added to support core3.x product.
               'In Earlier version of core 3.x products  def srp code parameter was used for competitive products for monthend process
               If defsrepcode <> 0 And SaleInfo.Salesmancode = defsrepcode Then
                  ' The exported-file refusal applies only when the default sales-rep code is
                  ' nonzero and equals the bill's salesman, and HallCode is neither blank nor "0".
                  If Not Convert.ToString(SaleInfo.HallCode) = "" And Not IsDBNull(SaleInfo.HallCode) And Not Convert.ToString(SaleInfo.HallCode) = "0" Then
                     Trans.Rollback()
                     XtraMessageBox.Show("File Already Exported, Unable to Modify", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                     Return False
                  End If
               End If
               ' A bill with a cashier set is refused only when the cashier module option is 1 and
               ' the allow option is 0. With either option set to anything else, the check passes.
               If Not (Convert.ToString(SaleInfo.Cashier) = "") Then
                  If Val(Util.GetOptionParameter(2, "Enable Cashier Module", False)) = 1 Then
                     If Val(Util.GetOptionParameter(2, "AllowModifySettledBills", False)) = 0 Then
                        Trans.Rollback()
                        XtraMessageBox.Show("Bill Processed Through Cashier,Unable to Modify", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Return False
                     End If
                  End If
               End If
               ' IsValidTransDate starts False and is set only for modes 1, 15, 2 and 11. Any
               ' other BillMode is therefore refused at the check below, with a rollback and no
               ' message from this method.
               IsValidTransDate = CheckTransactionDays(BillDate, 2, "Bill Modification Days", SaleInfo.Billtime)
            ElseIf BillMode = 15 Then
               IsValidTransDate = CheckTransactionDays(BillDate, 2, "DCBill Modification Days")
            ElseIf BillMode = 2 Then
               IsValidTransDate = CheckTransactionDays(BillDate, 2, "RETURNBill Modification Days")
            ElseIf BillMode = 11 Then
               IsValidTransDate = CheckTransactionDays(BillDate, 2, "Transferout Modification Days")
            End If

         Else
            If BillMode = 1 Then
               SaleInfo = New Data4Sql.SaleInformation(Str, Con, Trans, False, True)
               'This error catching try block is added to support core3.x product.
               'In Earlier version of core 3.x products  def srp code parameter was used for competitive products for monthend process 
               If defsrepcode <> 0 And SaleInfo.Salesmancode = defsrepcode Then
                  If Not Convert.ToString(SaleInfo.HallCode) = "" And Not IsDBNull(SaleInfo.HallCode) And Not Convert.ToString(SaleInfo.HallCode) = "0" Then
                     Trans.Rollback()
                     XtraMessageBox.Show("File Already Exported, Unable to Cancel", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                     Return False
                  End If
               End If

               If Not (Convert.ToString(SaleInfo.Cashier) = "") Then
                  If Val(Util.GetOptionParameter(2, "Enable Cashier Module", False)) = 1 Then
                     If Val(Util.GetOptionParameter(2, "AllowCancelSettledBills", False)) = 0 Then
                        Trans.Rollback()
                        XtraMessageBox.Show("Bill Processed Through Cashier,Unable to Cancel", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Return False
                     End If
                  End If
               End If
               ' This is the same day-window check as in modification, read from the cancellation
               ' options. Only mode 1 passes the bill time.
               IsValidTransDate = CheckTransactionDays(BillDate, 2, "Bill Cancellation Days", SaleInfo.Billtime)
            ElseIf BillMode = 15 Then
               IsValidTransDate = CheckTransactionDays(BillDate, 2, "DCBill Cancellation Days")
            ElseIf BillMode = 2 Then
               IsValidTransDate = CheckTransactionDays(BillDate, 2, "RETURNBill Cancellation Days")
            ElseIf BillMode = 11 Then
               IsValidTransDate = CheckTransactionDays(BillDate, 2, "Transferout Cancellation Days")
            End If
         End If

         If Not IsValidTransDate Then
            Trans.Rollback()
            Return False
         End If

         SaleInfo = New Data4Sql.SaleInformation(Str, Con, Trans, True, True)
         ' The XLOCK hint makes SQL Server take exclusive locks on the rows read from
         ' numberseries4terminal and hold them until Trans ends. Other transactions that lock that
         ' table the same way wait while this one runs. The returned data is not used.
         Util.GetDataSet4Query("select * from numberseries4terminal with (xlock) ", Con, Trans)
         ' A bill already cancelled (Transactionvalidity not 0) skips the payment checks here. It
         ' is then refused further on with an "Already Cancelled" message.
         If SaleInfo.Transactionvalidity <> 0 Then

         Else
            'Get  the series Name
            If SaleInfo.SeriesTransID = 1 Or SaleInfo.SeriesTransID = 2 Then
               Try
                  ' BillPayment stays Nothing when this load fails, because the error is
                  ' swallowed. The return and credit branches further on read it.
                  BillPayment = New Data4Sql.BillPayment(Str, Con, Trans, True, True)
               Catch ex As Exception

               End Try

            End If
            Try
               ' If the customer cannot be loaded, Customertype stays 0. In that case neither the
               ' institute nor the substockist totals are reduced for this bill's lines.
               Customer = New Data4Sql.Customer("CustomerCode = " & SaleInfo.Customercode, Con, Trans, False)
               Customertype = Customer.Customertype
            Catch ex As Exception
            End Try

            SeriesName = SaleInfo.SeriesName
            Billnumber = SaleInfo.BillNumber
            inSOrderNumber = ""
            inSOrderDate = Nothing
            ' For package 1 or 6, the linked sales order number and date are kept when they are
            ' not null, so the order can be passed to ScrambleOrderInfo after a cancellation.
            ' Otherwise the number stays empty and that step is skipped.
            If Util.PackageId = 1 Or Util.PackageId = 6 Then
               If Not IsDBNull(SaleInfo.OrderNumber) Then
                  inSOrderNumber = SaleInfo.OrderNumber
               End If
               If Not IsDBNull(SaleInfo.OrderDate) Then
                  inSOrderDate = SaleInfo.OrderDate
               End If
            End If
            If BillModification Then
               ' Modifying a bill or DC whose picklist was already generated is refused unless the
               ' ModifyPicklistBills option is nonzero. Cancellation does not check the picklist.
               If Val(Util.GetOptionParameter(2, "ModifyPicklistBills")) = 0 Then
                  If SaleInfo.IsPickListGen = True Then
                     If BillMode = 1 Then
                        XtraMessageBox.Show("PickList already generated, Cannot Modify Bill", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Trans.Rollback()
                        Return False
                     ElseIf BillMode = 15 Then
                        XtraMessageBox.Show("PickList already generated, Cannot Modify DC", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Trans.Rollback()
                        Return False
                     End If

                  End If
               End If
            End If
            ' Payment checks apply only to bills with a split credit amount or a zero bill amount,
            ' and not when the bill's series mode is 15 or 11. The pending-payment row is looked
            ' up under the sales-rep customer when the bill has one, and otherwise under the
            ' bill's customer.
            If (SaleInfo.Splitcreditamt <> 0 Or SaleInfo.Billamount = 0) And SaleInfo.SeriesTransID <> 15 And SaleInfo.SeriesTransID <> 11 Then
               If SaleInfo.SalesRepCustomerCode = 0 Then

                  PendingPaymentQuery = ("SeriesTransid = " & BillMode & " and TransactionDate = '" & Format(BillDate, "MM/dd/yy") & "' and TransNo = '" & BNumber & "' and CustomerCode = " & SaleInfo.Customercode)
               Else
                  PendingPaymentQuery = ("SeriesTransid = " & BillMode & " and TransactionDate = '" & Format(BillDate, "MM/dd/yy") & "' and TransNo = '" & BNumber & "' and CustomerCode = " & SaleInfo.SalesRepCustomerCode)
               End If

               Try
                  CPendingPayment = New Data4Sql.CPendingPayment(PendingPaymentQuery, Con, Trans, True)

                  ' Any amount already paid against the pending row refuses the operation. With
                  ' nothing paid, Cancelled is set. The pending payment and its payment
                  ' information are then deleted near the end, once everything else has succeeded.
                  If CPendingPayment.AmountPaid > 0 Then
                     If BillMode = 1 Then
                        If BillModification Then
                           Trans.Rollback()
                           XtraMessageBox.Show("Partially Paid Bill Cannot Be Cancelled", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Else
                           Trans.Rollback()
                           XtraMessageBox.Show("Partially Paid Bill Cannot Be Modified", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        End If

                     ElseIf BillMode = 2 Then
                        If BillModification Then
                           Trans.Rollback()
                           XtraMessageBox.Show("Partially Paid Return Bill Cannot Be Cancelled", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Else
                           Trans.Rollback()
                           XtraMessageBox.Show("Partially Paid Return Bill Cannot Be Moidified", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        End If

                     End If

                     Return False
                  Else
                     Cancelled = True
                  End If
               Catch ex As CPendingPaymentNotFoundException
                  If SaleInfo.Billamount <> 0 Then
                     If BillMode = 1 Then
                        If BillModification Then
                           Trans.Rollback()
                           XtraMessageBox.Show("Amount Already Paid, Cannot Modify Bill", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Else
                           Trans.Rollback()
                           XtraMessageBox.Show("Amount Already Paid, Cannot Cancel Bill", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        End If
                     ElseIf BillMode = 2 Then
                        Try

                           BillPayment = New Data4Sql.BillPayment(Str & " and PaymentMode = 'Credit'", Con, Trans, True, True)
                           If Not BillPayment.ReturnAdjusted And SaleInfo.Deliverytype = 1 Then
                              If Not SaleInfo.Deliverytype = 0 Then
                                 ' GoTo leaves both the inner Try and the handler, skipping the
                                 ' Return False below. VB allows branching out of a Catch to a
                                 ' label in the enclosing Try block.
                                 GoTo ContinueCancellation
                              Else
                                 If BillModification Then
                                    Trans.Rollback()
                                    XtraMessageBox.Show("Amount Already Paid, Cannot Modify Return Bill", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                                 Else
                                    Trans.Rollback()
                                    XtraMessageBox.Show("Amount Already Paid, Cannot Cancel Return Bill", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                                 End If
                              End If
                           Else
                              If BillModification Then
                                 Trans.Rollback()
                                 XtraMessageBox.Show("Amount Already Paid, Cannot Modify Return Bill", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                              Else
                                 Trans.Rollback()
                                 XtraMessageBox.Show("Amount Already Paid, Cannot Cancel Return Bill", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                              End If
                           End If
                        Catch ex1 As Exception

                        End Try
                     End If
                     Return False
                  End If

               Catch ex As Exception
                  ' Any other failure while reading the pending payment rolls back, shows the
                  ' formatted error and returns False.
                  Trans.Rollback()
                  XtraMessageBox.Show(Util.FormatErrorMessage(ex), "DShoapid", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                  Return False
               End Try
            End If
         End If
' Normal flow reaches this label, and so does the return-bill jump above.
ContinueCancellation:
         If BillMode = 15 Then
            ' A DC that was already processed cannot be cancelled or modified.
            If SaleInfo.DCProcessedTag = True Then
               XtraMessageBox.Show("DC Already Processed", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
               Trans.Rollback()
               Return False
            End If
         End If

         ' A nonzero Transactionvalidity marks a bill that was already cancelled. It is refused
         ' whether the call is cancelling or modifying.
         If Not SaleInfo.Transactionvalidity = 0 Then
            If BillMode = 1 Then
               Trans.Rollback()
               XtraMessageBox.Show("Bill Already Cancelled", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            ElseIf BillMode = 2 Then
               Trans.Rollback()
               XtraMessageBox.Show("Return Bill Already Cancelled", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            ElseIf BillMode = 15 Then
               Trans.Rollback()
               XtraMessageBox.Show("Dc Bill Already Cancelled", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            ElseIf BillMode = 11 Then
               Trans.Rollback()
               XtraMessageBox.Show("Transfer Out Already Cancelled", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If
            Return False
         End If

         ' UpdateBackDateProcess runs for its effect on the records. Its Boolean result does not
         ' change the flow.
         If UpdateBackDateProcess(BillMode, BNumber, BillDate, BillModification, Con, Trans) Then
         End If
         If BillModification = False Then
            ' On cancellation, SaleInfo is only marked here; it is saved after all lines are
            ' processed. The VAT breakup, credit/debit and payment rows, in both the current and
            ' the h_ history tables, are marked directly through Str, which still holds the bill
            ' filter at this point.
            SaleInfo.Transactionvalidity = 1
            Util1.Update("VATOutputBreakup", "Transactionvalidity=1", Con, Trans, Str)
            Util1.Update("h_VATOutputBreakup", "Transactionvalidity=1", Con, Trans, Str)
            SaleInfo.DCProcessedTag = False
            If Not SaleInfo.OtherDebit = 0 Or Not SaleInfo.OtherCredit = 0 Then
               Util.Update("SalesCreditDebitInfo", "TransactionValidity=1", Con, Trans, Str)
               Util.Update("h_SalesCreditDebitInfo", "TransactionValidity=1", Con, Trans, Str)
            End If

            If SaleInfo.SeriesTransID = 1 Or SaleInfo.SeriesTransID = 2 Then
               Util.Update("BillPayments", "TransactionValidity=1", Con, Trans, Str)
               Util.Update("h_BillPayments", "TransactionValidity=1", Con, Trans, Str)
            End If

            ' Cancellation date, time and user come from Util and are saved along with SaleInfo
            ' near the end.
            SaleInfo.Cancelleddate = Util.GetDate
            SaleInfo.Cancelledtime = Util.GetDateTime
            SaleInfo.Usercancelled = Util.UserName
            Dim Remarks As String = ""
            If BillMode = 1 Then
               ' Option value 0 asks for a remark once and accepts any reply, even a blank one.
               ' Value 1 repeats the prompt through the GoTo loop until the trimmed reply is not
               ' blank. Any other value leaves the remark empty. Modes 2 and 15 use their own
               ' options the same way, and mode 11 asks nothing.
               If Util.GetOptionParameter(2, "Remarks In Bill Cancellation") = 0 Then
                  Remarks = Util.AcceptRemarks
                  SaleInfo.CancelRemark = Remarks
               ElseIf Util.GetOptionParameter(2, "Remarks In Bill Cancellation") = 1 Then
                  Remarks = Util.AcceptRemarks
DoSameAgain:
                  If Remarks.Trim = "" Then
                     XtraMessageBox.Show("Enter Valid Remark - [Compulsory]", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                     Remarks = Util.AcceptRemarks
                     GoTo DoSameAgain
                  End If
                  SaleInfo.CancelRemark = Remarks
               End If
            ElseIf BillMode = 2 Then
               If Util.GetOptionParameter(2, "Remarks In Sales Return Cancellation") = 0 Then
                  Remarks = Util.AcceptRemarks
                  SaleInfo.CancelRemark = Remarks
               ElseIf Util.GetOptionParameter(2, "Remarks In Sales Return Cancellation") = 1 Then
                  Remarks = Util.AcceptRemarks
DoSameAgain1:
                  If Remarks.Trim = "" Then
                     XtraMessageBox.Show("Enter Valid Remark - [Compulsory]", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                     Remarks = Util.AcceptRemarks
                     GoTo DoSameAgain1
                  End If
                  SaleInfo.CancelRemark = Remarks
               End If
            ElseIf BillMode = 15 Then
               If Util.GetOptionParameter(2, "Remarks In Sales DC Cancellation") = 0 Then
                  Remarks = Util.AcceptRemarks
                  SaleInfo.CancelRemark = Remarks
               ElseIf Util.GetOptionParameter(2, "Remarks In Sales DC Cancellation") = 1 Then
                  Remarks = Util.AcceptRemarks
DoSameAgain2:
                  If Remarks.Trim = "" Then
                     XtraMessageBox.Show("Enter Valid Remark - [Compulsory]", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                     Remarks = Util.AcceptRemarks
                     GoTo DoSameAgain2
                  End If
                  SaleInfo.CancelRemark = Remarks
               End If
            ElseIf BillMode = 11 Then

            End If
         Else
            Try
               ' In modification mode, a separate copy of the bill record is loaded, and only the
               ' cancel stamps and remark are written to it and saved at once. SaleInfo itself is
               ' not saved on this path. Any failure here is swallowed, so it does not stop the
               ' modification.
               Dim CurrentSaleInfo As New Data4Sql.SaleInformation(Str, Con, Trans, False, True)

               CurrentSaleInfo.Cancelleddate = Util.GetDate
               CurrentSaleInfo.Cancelledtime = Util.GetDateTime
               CurrentSaleInfo.Usercancelled = Util.UserName
               Dim Remarks As String = ""
               If BillMode = 1 Then
                  If Util.GetOptionParameter(2, "Remarks In Bill Modification") = 0 Then
                     Remarks = Util.AcceptRemarks
                     CurrentSaleInfo.CancelRemark = Remarks
                  ElseIf Util.GetOptionParameter(2, "Remarks In Bill Modification") = 1 Then
                     Remarks = Util.AcceptRemarks
DoSameAgain8:
                     If Remarks.Trim = "" Then
                        XtraMessageBox.Show("Enter Valid Remark - [Compulsory]", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Remarks = Util.AcceptRemarks
                        GoTo DoSameAgain8
                     End If
                     CurrentSaleInfo.CancelRemark = Remarks
                  End If
               ElseIf BillMode = 2 Then
                  If Util.GetOptionParameter(2, "Remarks In Sales Return Modification") = 0 Then
                     Remarks = Util.AcceptRemarks
                     CurrentSaleInfo.CancelRemark = Remarks
                  ElseIf Util.GetOptionParameter(2, "Remarks In Sales Return Modification") = 1 Then
                     Remarks = Util.AcceptRemarks
DoSameAgain9:
                     If Remarks.Trim = "" Then
                        XtraMessageBox.Show("Enter Valid Remark - [Compulsory]", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Remarks = Util.AcceptRemarks
                        GoTo DoSameAgain9
                     End If
                     CurrentSaleInfo.CancelRemark = Remarks
                  End If
               ElseIf BillMode = 15 Then
                  If Util.GetOptionParameter(2, "Remarks In Sales DC Modification") = 0 Then
                     Remarks = Util.AcceptRemarks
                     CurrentSaleInfo.CancelRemark = Remarks
                  ElseIf Util.GetOptionParameter(2, "Remarks In Sales DC Modification") = 1 Then
                     Remarks = Util.AcceptRemarks
DoSameAgain10:
                     If Remarks.Trim = "" Then
                        XtraMessageBox.Show("Enter Valid Remark - [Compulsory]", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Remarks = Util.AcceptRemarks
                        GoTo DoSameAgain10
                     End If
                     CurrentSaleInfo.CancelRemark = Remarks
                  End If
               ElseIf BillMode = 11 Then

               End If
               CurrentSaleInfo.Update()
            Catch ex As Exception

            Finally

            End Try

         End If

         If BillMode = 2 Or BillMode = 1 Then
            ' Accounting statistics are reversed only for bills and returns. A False result rolls
            ' back and returns False.
            If Not FAUtil.UpdateFAStatistics(FAUPDATIONTYPE.CANCELLATION, FAVOUCHERTYPE.SALES, BNumber, BillDate, Con, Trans) Then
               Trans.Rollback()
               Return False
            End If
         End If

         ' Statistics are reversed only when the bill's customer code is above 0. For a transfer
         ' out the code names a store, and only the store row for the bill's month is adjusted.
         If SaleInfo.Customercode > 0 Then
            If BillMode = 11 Then
               Str = ("StoreCode = " & SaleInfo.Customercode & " and MonthofStatistics = '" & CDate(Format(SaleInfo.BillDate, "MM/01/yy")) & "'")
               Try
                  StoreTrans = New Data4Sql.StoreTrans(Str, Con, Trans, True)
                  ' The store's last-transfer figures are cleared only if its last update date
                  ' equals this bill's date. The date is set to NULL by a direct update; the
                  ' amounts are cleared on the object, which is saved below.
                  If StoreTrans.LastUpdatedDate = SaleInfo.BillDate Then
                     Util.Update("StoreTrans", "LastUpdatedDate= NULL", Con, Trans, Str)
                     StoreTrans.LastTOGrossAmount = 0
                     StoreTrans.LastTOVATAmount = 0
                  End If
                  StoreTrans.TOGrossAmount = StoreTrans.TOGrossAmount - SaleInfo.GrossAmount
                  StoreTrans.TOVATAmount = StoreTrans.TOVATAmount - SaleInfo.taxamount

                  StoreTrans.Update()
               Catch ex As Exception
                  Trans.Rollback()
                  Return False
               End Try
            Else
               ' Customer rows are adjusted for every month from the bill's month up to today.
               ' Example: a bill on 15 March with today as 10 May gives passes for 15 March, 1
               ' April and 1 May. The next step, 1 June, is past today, so the loop ends.
               TransDate = SaleInfo.BillDate

               Do While TransDate <= Util.GetDate()
                  Str = ("CustomerCode = " & SaleInfo.Customercode & " and MonthofStatistics = '" & CDate(Format(TransDate, "MM/01/yy")) & "'")
                  ' CustPendingPaymentQuery keeps the customer filter of the last month visited,
                  ' and the return and DC adjustments in the line loop use it. It is set only when
                  ' this loop runs.
                  CustPendingPaymentQuery = Str
                  Try
                     CustDayEndTrans = New Data4Sql.CustomerTrans(Str, Con, Trans, True)
                     If SaleInfo.SalesRepCustomerCode <> 0 Then
                        CustDayEndTrans4SalesRep = New Data4Sql.CustomerTrans("CustomerCode = " & SaleInfo.SalesRepCustomerCode & " and MonthofStatistics = '" & CDate(Format(TransDate, "MM/01/yy")) & "'", Con, Trans, True)
                     End If
                     ' Daily totals drop only when the bill is dated today. Monthly totals drop
                     ' only on the bill's own month row, and yearly totals only on the row whose
                     ' month matches the current month. The comparisons use the month number
                     ' alone. In the March-to-May example, the March row loses the monthly totals
                     ' and the May row loses the yearly ones.
                     If SaleInfo.BillDate = Util.GetDate() And Month(SaleInfo.BillDate) = Month(CustDayEndTrans.MonthOfStatistics) Then
                        CustDayEndTrans.DayPurchase = CustDayEndTrans.DayPurchase - SaleInfo.Billamount
                        CustDayEndTrans.DailySalesValue = CustDayEndTrans.DailySalesValue - SaleInfo.GrossAmount
                        CustDayEndTrans.DailySalesVAT = CustDayEndTrans.DailySalesVAT - SaleInfo.TaxAmount
                     End If
                     If Month(SaleInfo.BillDate) = Month(CustDayEndTrans.MonthOfStatistics) Then
                        CustDayEndTrans.MonthPurchase = CustDayEndTrans.MonthPurchase - SaleInfo.Billamount
                        CustDayEndTrans.MonthlySalesValue = CustDayEndTrans.MonthlySalesValue - SaleInfo.GrossAmount
                        CustDayEndTrans.MonthlySalesVAT = CustDayEndTrans.MonthlySalesVAT - SaleInfo.TaxAmount
                     End If
                     If Month(CustDayEndTrans.MonthOfStatistics) = Month(Util.GetDate) Then
                        CustDayEndTrans.YearPurcahase = CustDayEndTrans.YearPurcahase - SaleInfo.Billamount
                        CustDayEndTrans.YearlySalesValue = CustDayEndTrans.YearlySalesValue - SaleInfo.GrossAmount
                        CustDayEndTrans.YearlySalesVAT = CustDayEndTrans.YearlySalesVAT - SaleInfo.TaxAmount
                     End If
                     ' If this bill was the customer's last bill, the last bill date is cleared by
                     ' a direct update on the same month filter. The number and amount are cleared
                     ' on the object saved below.
                     If CustDayEndTrans.LastBillNumber = SaleInfo.BNumber Then
                        Util.Update("CustomerTrans", "LastBillDate= NULL", Con, Trans, Str)
                        CustDayEndTrans.LastBillNumber = ""
                        CustDayEndTrans.LastBillAmount = 0
                     End If
                     If SaleInfo.SalesRepCustomerCode <> 0 Then
                        If CustDayEndTrans4SalesRep.LastBillNumber = SaleInfo.BNumber Then
                           Util.Update("CustomerTrans", "LastBillDate= NULL", Con, Trans, "CustomerCode = " & SaleInfo.SalesRepCustomerCode & " and MonthofStatistics = '" & CDate(Format(TransDate, "MM/01/yy")) & "'")
                           CustDayEndTrans4SalesRep.LastBillNumber = ""
                           CustDayEndTrans4SalesRep.LastBillAmount = 0
                        End If
                     End If
                     ' For a return marked adjusted, the amount is subtracted from the bill
                     ' customer's closing balance. For a sales-rep customer it is instead
                     ' subtracted as a negated value, which adds it. Opening balances change only
                     ' on later months. An unadjusted return lowers the unadjusted count and
                     ' value, and the value is zeroed once the count reaches 0.
                     If BillMode = 2 Then
                        If BillPayment.ReturnAdjusted And SaleInfo.SalesRepCustomerCode = 0 Then
                           CustDayEndTrans.ClosingBalance = CustDayEndTrans.ClosingBalance - SaleInfo.Billamount
                           If Not Month(TransDate) = Month(SaleInfo.BillDate) Then CustDayEndTrans.OpeningBalance = CustDayEndTrans.OpeningBalance - SaleInfo.Billamount
                           CustDayEndTrans.NoofPendingBill = CustDayEndTrans.NoofPendingBill - 1
                        ElseIf BillPayment.ReturnAdjusted And Not SaleInfo.SalesRepCustomerCode = 0 Then
                           CustDayEndTrans4SalesRep.NoofPendingBill = CustDayEndTrans4SalesRep.NoofPendingBill - 1
                           CustDayEndTrans4SalesRep.ClosingBalance = CustDayEndTrans4SalesRep.ClosingBalance - SaleInfo.Billamount * -1
                           If Not Month(TransDate) = Month(SaleInfo.BillDate) Then CustDayEndTrans4SalesRep.OpeningBalance = CustDayEndTrans4SalesRep.OpeningBalance - SaleInfo.Billamount * -1

                        End If
                        If Not BillPayment.ReturnAdjusted Then
                           CustDayEndTrans.NoOfunAdjustedReturn = CustDayEndTrans.NoOfunAdjustedReturn - 1
                           CustDayEndTrans.UnAdjustedReturnValue = CustDayEndTrans.UnAdjustedReturnValue - SaleInfo.Billamount * -1
                           If CustDayEndTrans.NoOfunAdjustedReturn = 0 Then CustDayEndTrans.UnAdjustedReturnValue = 0
                        End If
                     ElseIf BillMode = 15 Then
                        ' For a DC, the pending DC count drops by one and the value by the bill
                        ' amount. A count of 0 forces the value to 0.
                        CustDayEndTrans.NoofPendingDC = CustDayEndTrans.NoofPendingDC - 1
                        CustDayEndTrans.PendingDCValue = CustDayEndTrans.PendingDCValue - SaleInfo.Billamount
                        If CustDayEndTrans.NoofPendingDC = 0 Then CustDayEndTrans.PendingDCValue = 0
                     ElseIf BillMode = 1 Then
                        ' For a bill with split credit whose payment mode is CREDIT, one pending
                        ' bill is removed and the closing balance moves by the negated bill
                        ' amount. This happens on the sales-rep customer's row when there is one.
                        If SaleInfo.Splitcreditamt <> 0 Then

                           If UCase(BillPayment.PaymentMode) = "CREDIT" Then
                              If SaleInfo.SalesRepCustomerCode = 0 Then
                                 CustDayEndTrans.NoofPendingBill = CustDayEndTrans.NoofPendingBill - 1
                                 CustDayEndTrans.ClosingBalance = CustDayEndTrans.ClosingBalance - SaleInfo.Billamount * -1
                                 If Not Month(TransDate) = Month(SaleInfo.BillDate) Then CustDayEndTrans.OpeningBalance = CustDayEndTrans.OpeningBalance - SaleInfo.Billamount * -1
                              Else
                                 CustDayEndTrans4SalesRep.NoofPendingBill = CustDayEndTrans4SalesRep.NoofPendingBill - 1
                                 CustDayEndTrans4SalesRep.ClosingBalance = CustDayEndTrans4SalesRep.ClosingBalance - SaleInfo.Billamount * -1
                                 If Not Month(TransDate) = Month(SaleInfo.BillDate) Then CustDayEndTrans4SalesRep.OpeningBalance = CustDayEndTrans4SalesRep.OpeningBalance - SaleInfo.Billamount * -1
                              End If

                           End If
                        End If
                        ' When the bill used credit or debit notes, the stored procedure returns
                        ' them by reference date and number. Column 3 of each row goes into
                        ' Globe.CreditDebitNumber, and column 5 is added to the pending note
                        ' value, with one count per note. The notes are then set back to status 0
                        ' with their bill reference cleared. This runs inside the month loop, once
                        ' for each month visited.
                        If SaleInfo.DebitNoteAmount <> 0 Or SaleInfo.CreditNoteAmount <> 0 Then
                           CrDbValues = New MyParameterCollection
                           CrDbValues.Add(New MyParameter("@ReferenceDate", Format(BillDate, "MM/dd/yy")))
                           CrDbValues.Add(New MyParameter("@ReferenceNumber", BNumber))

                           ds = Util.GetDataSet4SP("dsp_CreditiDebitNote4Modification", CrDbValues, Con, Trans)
                           For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                              Globe.CreditDebitNumber.Add(ds.Tables(0).Rows(i).Item(3))
                              CustDayEndTrans.NoOfPendingCreditDebitNote = CustDayEndTrans.NoOfPendingCreditDebitNote + 1
                              CustDayEndTrans.PendingCreditDebitNoteValue = CustDayEndTrans.PendingCreditDebitNoteValue + ds.Tables(0).Rows(i).Item(5)
                           Next
                           Util.Update("Ccreditdebitnote", "Status=0,ReferenceDate=Null,ReferenceBill=NULL", Con, Trans, "ReferenceDate = '" & Format(BillDate, "MM/dd/yy") & "' and ReferenceBill = '" & BNumber & "'")

                        End If
                     End If
                     CustDayEndTrans.Customercode = CustDayEndTrans.Customercode
                     ' The sales-rep customer's row is saved before the bill customer's row. An
                     ' error in either one rolls back and returns False.
                     If Not SaleInfo.SalesRepCustomerCode = 0 Then
                        CustDayEndTrans4SalesRep.Customercode = CustDayEndTrans4SalesRep.Customercode
                        CustDayEndTrans4SalesRep.Update()

                     End If
                     CustDayEndTrans.Update()
                  Catch ex As Exception
                     Trans.Rollback()
                     Return False


                  End Try
                  ' DateSerial resets the day to 1. Example: 31 January plus one month gives the
                  ' last day of February, and DateSerial then turns it into 1 February for the
                  ' next filter.
                  TransDate = DateAdd(DateInterval.Month, 1, TransDate)
                  TransDate = DateSerial(Year(TransDate), Month(TransDate), 1)
               Loop
            End If
         End If
         ' The salesman's monthly rows are walked the same way. A failure in any month, including
         ' a missing row, is swallowed, so that month is skipped and the rest continue. The
         ' closing balance drops by the bill amount on every row, and the opening balance only on
         ' later months.
         If SaleInfo.Salesmancode > 0 Then
            TransDate = SaleInfo.BillDate
            Do While TransDate <= Util.GetDate()
               Str = ("SalesManCode = " & SaleInfo.Salesmancode & " and MonthofStatistics = '" & CDate(Format(TransDate, "MM/01/yy")) & "'")
               Try
                  SalesRepTrans = New Data4Sql.SalesRepTrans(Str, Con, Trans, True)
                  SalesRepTrans.ClosingBalance = SalesRepTrans.ClosingBalance - SaleInfo.Billamount
                  If Not Month(TransDate) = Month(SaleInfo.BillDate) Then SalesRepTrans.OpeningBalance = SalesRepTrans.OpeningBalance - SaleInfo.Billamount
                  If (SaleInfo.DebitNoteAmount <> 0 Or SaleInfo.CreditNoteAmount <> 0) And BillMode = 1 Then
                     ' For mode 1 bills that used notes, the closing balance also loses the debit
                     ' note amount and gains the credit note amount.
                     SalesRepTrans.ClosingBalance = SalesRepTrans.ClosingBalance - SaleInfo.DebitNoteAmount
                     SalesRepTrans.ClosingBalance = SalesRepTrans.ClosingBalance + SaleInfo.CreditNoteAmount
                  End If
                  ' Unlike the customer rows, these cases exclude each other. A bill dated today
                  ' reduces only the daily totals, and a bill from earlier in the current month
                  ' reduces only the monthly totals.
                  If SaleInfo.BillDate = Util.GetDate() Then
                     SalesRepTrans.DayPurchase = SalesRepTrans.DayPurchase - SaleInfo.Billamount
                     SalesRepTrans.DailySalesValue = SalesRepTrans.DailySalesValue - SaleInfo.GrossAmount
                     SalesRepTrans.DailySalesVAT = SalesRepTrans.DailySalesVAT - SaleInfo.taxamount

                  ElseIf Month(SaleInfo.BillDate) = Month(Util.GetDate) Then
                     SalesRepTrans.MonthPurchase = SalesRepTrans.MonthPurchase - SaleInfo.Billamount
                     SalesRepTrans.MonthlySalesValue = SalesRepTrans.MonthlySalesValue - SaleInfo.GrossAmount
                     SalesRepTrans.MonthlySalesVAT = SalesRepTrans.MonthlySalesVAT - SaleInfo.TaxAmount
                  End If

                  If SalesRepTrans.LastBillNumber = SaleInfo.BNumber Then
                     Util.Update("SalesRepTrans", "LastBillDate= NULL", Con, Trans, Str)
                     SalesRepTrans.LastBillNumber = ""
                     SalesRepTrans.LastBillAmount = 0
                  End If

                  SalesRepTrans.Salesmancode = SalesRepTrans.Salesmancode
                  SalesRepTrans.Update()


               Catch ex As Exception

               End Try
               TransDate = DateAdd(DateInterval.Month, 1, TransDate)
               TransDate = DateSerial(Year(TransDate), Month(TransDate), 1)
            Loop
         End If

         'Update the Productstock
         Values = New MyParameterCollection
         Values.Add(New MyParameter("@BillDate", Format(SaleInfo.BillDate, "MM/dd/yy")))
         Values.Add(New MyParameter("@BNumber", SaleInfo.BNumber))
         ' The stored procedure returns the bill's lines by bill date and BNumber. With no rows,
         ' none of the steps below run, SaleInfo is not saved, and the function ends returning its
         ' default value, False.
         ds = Util.GetDataSet4SP("dsp_ProductDetails4BillCancellation", Values, Con, Trans)
         dt = ds.Tables(0)

         If dt.Rows.Count > 0 Then
            ' Clearing rows and columns before binding lets the grid take its columns from dt. The
            ' headers are then indexed in ht, so each cell is read by column name.
            SpreadCtrl.ActiveSheet.RowCount = 0
            SpreadCtrl.ActiveSheet.ColumnCount = 0
            SpreadCtrl.DataSource = dt
            ht = New Hashtable
            Util.LoadHeaderDetailsinHashTable(ht, SpreadCtrl)
            For j As Integer = 0 To SpreadCtrl.ActiveSheet.RowCount - 1
               With SpreadCtrl.ActiveSheet
                  ProductSaleInfo = New Data4Sql.ProductSaleInformation("ID =" & Val(.Cells(j, Util.GetHeaderIndex("id", ht)).Text), Con, Trans, True, True)
                  ' Batch stock is restored only for lines whose adjustment mode is Nothing, RP
                  ' with type 0, CO, MD or blank. In VB, comparing a string with Nothing also
                  ' matches an empty string. Lines in other modes, such as R or DC, leave their
                  ' batch untouched.
                  If ProductSaleInfo.AdjustmentMode = Nothing Or (UCase(Trim(ProductSaleInfo.AdjustmentMode)) = "RP" And Val(ProductSaleInfo.Adjustmenttype) = 0) Or UCase(Trim(ProductSaleInfo.AdjustmentMode)) = "CO" Or Trim(ProductSaleInfo.AdjustmentMode) = "" Or UCase(Trim(ProductSaleInfo.AdjustmentMode)) = "MD" Then
                     'Batchcode checking available 
                     Try
                        ' The quantity goes back to the batch. If stock is still below zero, the
                        ' operation is refused unless the Allow Negative Stock option is 1 and the
                        ' line's AllowNegativeStock column is TRUE or 1. Example: stock -5 plus a
                        ' quantity of 3 gives -2, which is refused unless both allow it.
                        Batch = New Data4Sql.Batch("Batchcode =" & Val(.Cells(j, Util.GetHeaderIndex("BatchCode", ht)).Text), Con, Trans, True, False)
                        Batch.Stock = Batch.Stock + Val(.Cells(j, Util.GetHeaderIndex("Quantity", ht)).Text)
                        If Batch.Stock < 0 Then
                           If Val(Util.GetOptionParameter(1, "Allow Negative Stock", False)) = 1 And (UCase(.Cells(j, Util.GetHeaderIndex("AllowNegativeStock", ht)).Text) = "TRUE" Or .Cells(j, Util.GetHeaderIndex("AllowNegativeStock", ht)).Text = "1") Then

                           Else

                              Try
                                 Dim objProduct As New Data4Sql.Product("Productcode = " & ProductSaleInfo.Productcode, Con, Trans, True)
                                 If BillMode = 2 Then
                                    Trans.Rollback()
                                    XtraMessageBox.Show("Stock not available in Products : " & objProduct.ProductName & vbCrLf & "So Return " & IIf(BillModification, "Midification", "cancellation") & " is not possible", "Sales Return", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                                 Else
                                    Trans.Rollback()
                                    XtraMessageBox.Show("Stock not available in Products : " & objProduct.ProductName & vbCrLf & "So Bill " & IIf(BillModification, "Midification", "cancellation") & " is not possible", "Bill", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                                 End If
                                 Return False
                              Finally

                              End Try
                           End If
                        End If
                        ' Plain free goods (no scheme, nonzero free quantity, FreeTag 0) are added
                        ' to Stock in every case. FreeStock changes only when the bill checks free
                        ' stock. If it also checks batch free stock, FreeStock is raised directly.
                        ' Otherwise non-returns go through AddFreeStock, passing whether this is a
                        ' modification, and returns are raised directly and floored at 0.
                        If ProductSaleInfo.Schemecode = 0 And Not ProductSaleInfo.Freequantity = 0 And ProductSaleInfo.FreeTag = 0 Then
                           If SaleInfo.CheckFreeStockInBill Then
                              If SaleInfo.CheckBatchFreeStock Then
                                 Batch.FreeStock = Batch.FreeStock + ProductSaleInfo.Freequantity
                              Else
                                 If Not BillMode = 2 Then
                                    If BillModification And Not BillMode = 2 Then
                                       Data4Sql.Batch.AddFreeStock(ProductSaleInfo.BNumber, BillDate, Con, Trans, True)
                                    Else
                                       Data4Sql.Batch.AddFreeStock(ProductSaleInfo.BNumber, BillDate, Con, Trans, False)
                                    End If
                                 Else
                                    Batch.FreeStock = Batch.FreeStock + ProductSaleInfo.Freequantity
                                    If Batch.FreeStock < 0 Then Batch.FreeStock = 0
                                 End If
                              End If
                           End If
                           Batch.Stock = Batch.Stock + ProductSaleInfo.Freequantity

                        ElseIf Not ProductSaleInfo.FreeTag = 0 Then
                           Try
                              ' Scheme free lines (FreeTag not 0) carry the free goods in
                              ' Quantity, which goes back to the scheme: available quantity up,
                              ' issued quantity down. If the scheme no longer exists, only the
                              ' free-stock step runs. Any other error is swallowed.
                              Freescheme = New Data4Sql.FreeScheme("SchemeCode= " & ProductSaleInfo.Schemecode, Con, Trans, True)
                              Freescheme.AvailableFreeQty = Freescheme.AvailableFreeQty + ProductSaleInfo.Quantity
                              Freescheme.Quantityissued = Freescheme.Quantityissued - ProductSaleInfo.Quantity

                              Freescheme.Update()
                              If SaleInfo.CheckFreeStockInBill Then
                                 If SaleInfo.CheckBatchFreeStock Then
                                    Batch.FreeStock = Batch.FreeStock + ProductSaleInfo.Quantity
                                 Else
                                    If Not BillMode = 2 Then
                                       If BillModification And Not BillMode = 2 Then
                                          Data4Sql.Batch.AddFreeStock(ProductSaleInfo.BNumber, BillDate, Con, Trans, True)
                                       Else
                                          Data4Sql.Batch.AddFreeStock(ProductSaleInfo.BNumber, BillDate, Con, Trans, False)
                                       End If
                                    Else
                                       Batch.FreeStock = Batch.FreeStock + ProductSaleInfo.Quantity
                                       If Batch.FreeStock < 0 Then Batch.FreeStock = 0
                                    End If
                                 End If
                              End If
                           Catch ex As FreeSchemeNotFoundException
                              If SaleInfo.CheckFreeStockInBill Then
                                 If SaleInfo.CheckBatchFreeStock Then
                                    Batch.FreeStock = Batch.FreeStock + ProductSaleInfo.Quantity
                                 Else
                                    If Not BillMode = 2 Then
                                       If BillModification And Not BillMode = 2 Then
                                          Data4Sql.Batch.AddFreeStock(ProductSaleInfo.BNumber, BillDate, Con, Trans, True)
                                       Else
                                          Data4Sql.Batch.AddFreeStock(ProductSaleInfo.BNumber, BillDate, Con, Trans, False)
                                       End If
                                    Else
                                       Batch.FreeStock = Batch.FreeStock + ProductSaleInfo.Quantity
                                       If Batch.FreeStock < 0 Then Batch.FreeStock = 0
                                    End If
                                 End If
                              End If
                           Catch ex As Exception

                           End Try
                        End If
                        ' The save order is the batch first, then the current month's month-end
                        ' statistics for this line, then the batch's stock value, recalculated
                        ' with the ItemCostPercentage option.
                        Dim orgBatchCode As Double = Batch.BatchCode
                        Batch.Update()
                        Data4Sql.MonthEndBatch.UpdateMonthEndStatistics(CDate(Format(Util.GetDate, "01/MM/yy")), orgBatchCode, ProductSaleInfo.Transactiondate, ProductSaleInfo.ID, 1, ProductSaleInfo.Quantity, ProductSaleInfo.Freequantity, 0, 85, ProductSaleInfo.IsStatisticsUpdated, Con, Trans)
                        Data4Sql.Batch.UpdateStockValue(Val(.Cells(j, Util.GetHeaderIndex("BatchCode", ht)).Text), Util.GetOptionParameter(1, "ItemCostPercentage", False), Con, Trans)

                     Catch ex As BatchNotFoundException
                        ' When the batch is no longer in the current records, a batch is created
                        ' again from the line and its H_Batches history row is deleted. For plain
                        ' lines the new batch gets Quantity plus free quantity. For scheme free
                        ' lines the scheme is restored first and the batch gets the free quantity.
                        ' The stock value is then recalculated.
                        If ProductSaleInfo.Schemecode = 0 And ProductSaleInfo.Freequantity = 0 And ProductSaleInfo.FreeTag = 0 Then
                           Data4Sql.Batch.CreateNewBatch(Val(.Cells(j, Util.GetHeaderIndex("BatchCode", ht)).Text), Val(.Cells(j, Util.GetHeaderIndex("ID", ht)).Text), 1, Val(.Cells(j, Util.GetHeaderIndex("Quantity", ht)).Text) + ProductSaleInfo.Freequantity, ProductSaleInfo.Freequantity, , Con, Trans)
                           Util.Delete("H_Batches", Con, Trans, "Batchcode =" & Val(.Cells(j, Util.GetHeaderIndex("BatchCode", ht)).Text))
                           Data4Sql.MonthEndBatch.UpdateMonthEndStatistics(CDate(Format(Util.GetDate, "01/MM/yy")), Val(.Cells(j, Util.GetHeaderIndex("BatchCode", ht)).Text), ProductSaleInfo.Transactiondate, ProductSaleInfo.ID, 1, ProductSaleInfo.Quantity + ProductSaleInfo.Freequantity, ProductSaleInfo.Freequantity, 0, 85, ProductSaleInfo.IsStatisticsUpdated, Con, Trans)
                        ElseIf Not ProductSaleInfo.FreeTag = 0 Then
                           Try
                              Freescheme = New Data4Sql.FreeScheme("SchemeCode= " & ProductSaleInfo.Schemecode, Con, Trans, True)
                              Freescheme.AvailableFreeQty = Freescheme.AvailableFreeQty + ProductSaleInfo.Quantity
                              Freescheme.Quantityissued = Freescheme.Quantityissued - ProductSaleInfo.Quantity

                              Freescheme.Update()
                              Data4Sql.Batch.CreateNewBatch(Val(.Cells(j, Util.GetHeaderIndex("BatchCode", ht)).Text), Val(.Cells(j, Util.GetHeaderIndex("ID", ht)).Text), 1, ProductSaleInfo.Freequantity, ProductSaleInfo.Freequantity, , Con, Trans)
                              Util.Delete("H_Batches", Con, Trans, "Batchcode =" & Val(.Cells(j, Util.GetHeaderIndex("BatchCode", ht)).Text))
                              Data4Sql.MonthEndBatch.UpdateMonthEndStatistics(CDate(Format(Util.GetDate, "01/MM/yy")), Val(.Cells(j, Util.GetHeaderIndex("BatchCode", ht)).Text), ProductSaleInfo.Transactiondate, ProductSaleInfo.ID, 1, ProductSaleInfo.Freequantity, ProductSaleInfo.Freequantity, 0, 85, ProductSaleInfo.IsStatisticsUpdated, Con, Trans)
                           Catch ex1 As Exception
                           End Try
                        End If
                        Data4Sql.Batch.UpdateStockValue(Val(.Cells(j, Util.GetHeaderIndex("BatchCode", ht)).Text), 85, Con, Trans)
                     End Try
                     If BillMode = 1 Then
                        ' For a bill line issued as a replacement (RP) against a claim, the
                        ' quantities go back to the matching claim line for that product. If no
                        ' such line is found, a new claim line is created for the customer. Any
                        ' failure here is swallowed.
                        If UCase(Trim(ProductSaleInfo.AdjustmentMode)) = "RP" Then
                           If Not UCase(Trim(ProductSaleInfo.ReferenceNumber)) = "" Then
                              Try
                                 CustAdjHead = New Data4Sql.CustomerAdjHeader("TransNo='" & ProductSaleInfo.ReferenceNumber & "' and AdjustmentDate = '" & Format(ProductSaleInfo.ReferenceDate, "MM/dd/yy") & "'", Con, Trans, True)
                                 Dim ReplacementItem As Data4Sql.ExpiryReplacementItem
                                 Try
                                    ReplacementItem = New Data4Sql.ExpiryReplacementItem("ClaimNumber='" & ProductSaleInfo.ReferenceNumber & "' and ClaimDate = '" & Format(ProductSaleInfo.ReferenceDate, "MM/dd/yy") & "' and Productcode = " & ProductSaleInfo.Productcode, Con, Trans, False)
                                    ReplacementItem.Qty = ReplacementItem.Qty + ProductSaleInfo.Quantity
                                    ReplacementItem.FreeQty = ReplacementItem.FreeQty + ProductSaleInfo.Freequantity
                                 Catch ex As ExpiryReplacementItemNotFoundException
                                    ReplacementItem = New Data4Sql.ExpiryReplacementItem(Con, Trans)
                                    ReplacementItem.ProductCode = ProductSaleInfo.Productcode
                                    ReplacementItem.Qty = ProductSaleInfo.Quantity
                                    ReplacementItem.FreeQty = ProductSaleInfo.Freequantity
                                    ReplacementItem.ClaimNumber = ProductSaleInfo.ReferenceNumber
                                    ReplacementItem.ClaimDate = ProductSaleInfo.ReferenceDate
                                    ReplacementItem.CustomerCode = SaleInfo.Customercode
                                 End Try
                                 ReplacementItem.Update()
                              Catch ex As Exception
                              End Try
                           End If
                        End If
                     End If

                  End If

                  ' R lines undo a return adjustment. DCNumber holds each reference filter already
                  ' seen, so the count and payment flags after the loop are set once per
                  ' reference. Both branches add the negated line amount to the unadjusted return
                  ' value and clear the reference on the line named by TempID. Example: an amount
                  ' of 100 plus tax of 12 adds -112.
                  If Trim(ProductSaleInfo.AdjustmentMode) = "R" Then
                     InnerDC = False
                     For ReplaceId = 1 To DCNumber.Count
                        If DCNumber.Item(ReplaceId) = "BNumber='" & ProductSaleInfo.ReferenceNumber & "' and TransactionDate = '" & Format(ProductSaleInfo.ReferenceDate, "MM/dd/yy") & "'" Then
                           Util.Update("CustomerTrans", "UnAdjustedReturnValue= UnAdjustedReturnValue + " & (ProductSaleInfo.Transactionamount + ProductSaleInfo.Taxamount) * -1, Con, Trans, CustPendingPaymentQuery)
                           Util.Update("ProductSaleInformation", "AdjustmentMode=NULL,ReferenceNumber=NULL,ReferenceDate=NULL", Con, Trans, DCNumber(ReplaceId) & " and id =" & ProductSaleInfo.TempID)
                           Util.Update("H_ProductSaleInformation", "AdjustmentMode=NULL,ReferenceNumber=NULL,ReferenceDate=NULL", Con, Trans, DCNumber(ReplaceId) & " and id =" & ProductSaleInfo.TempID)
                           InnerDC = True
                           Exit For
                        Else
                           InnerDC = False

                        End If
                     Next
                     ' When the loop finds no match, ReplaceId ends at DCNumber.Count + 1, which
                     ' after the Add points at the new entry. Example: an empty collection skips
                     ' the loop with ReplaceId at 1. The Add makes Count 1, and DCNumber(1) is the
                     ' filter just added.
                     If Not InnerDC Then
                        DCNumber.Add("BNumber='" & ProductSaleInfo.ReferenceNumber & "' and TransactionDate = '" & Format(ProductSaleInfo.ReferenceDate, "MM/dd/yy") & "'")
                        Util.Update("CustomerTrans", "UnAdjustedReturnValue= UnAdjustedReturnValue + " & (ProductSaleInfo.Transactionamount + ProductSaleInfo.Taxamount) * -1, Con, Trans, CustPendingPaymentQuery)
                        Util.Update("ProductSaleInformation", "AdjustmentMode=NULL,ReferenceNumber=NULL,ReferenceDate=NULL", Con, Trans, DCNumber(ReplaceId) & " and id =" & ProductSaleInfo.TempID)
                        Util.Update("H_ProductSaleInformation", "AdjustmentMode=NULL,ReferenceNumber=NULL,ReferenceDate=NULL", Con, Trans, DCNumber(ReplaceId) & " and id =" & ProductSaleInfo.TempID)
                     End If
                  Else
                     ' A return line tied to a bill line (TempID) gives its return quantities back
                     ' to that line. It does this by subtracting the negated quantity. Example:
                     ' ReturnQuantity 5 with Quantity -2 gives 3. The return line's own reference
                     ' is then cleared.
                     If BillMode = 2 And Not Trim(ProductSaleInfo.RefBillNumber) = Nothing AndAlso ProductSaleInfo.TempId > 0 Then

                        rPSI = New Data4Sql.ProductSaleInformation("Id = " & ProductSaleInfo.TempID, Con, Trans, True, False)
                        rPSI.ReturnQuantity = rPSI.ReturnQuantity - ProductSaleInfo.Quantity * -1
                        rPSI.ReturnFreeQuantity = rPSI.ReturnFreeQuantity - ProductSaleInfo.Freequantity * -1
                        rPSI.Update()
                        Util.Update("Productsaleinformation", "Adjustmentmode = NULL,RefBillDate= NULL,RefBillNumber=NULL", Con, Trans, "ID=" & ProductSaleInfo.ID & "")
                     End If
                     ' When more than one common database exists, the order records are updated on
                     ' Master, so the connection switches there and back around the order updates.
                     ' DC lines use the RefBill reference, and other lines use the Reference
                     ' fields.
                     If Trim(ProductSaleInfo.AdjustmentMode) = "CO" Then
                        Dim IsCustomerOrderProcessingModuleisEnabled As Boolean = CType(Util.GetOptionParameter(2, "PendingCustomerOrder", False), Boolean)
                        Dim PendingSalesOrderDetails As Data4Sql.PendingSalesOrderDetails
                        Dim strdb As String
                        If UBound(Util.CommonDb) > 1 Then
                           Con.ChangeDatabase("Master")
                        End If
                        If BillMode = 15 Then
                           PendingSalesOrderDetails = New Data4Sql.PendingSalesOrderDetails("ProductCode = " & ProductSaleInfo.Productcode & " and OrderNo = '" & ProductSaleInfo.RefBillNumber & "' and OrderDate = '" & Format(ProductSaleInfo.RefBillDate, "MM/dd/yy") & "'", Con, Trans, True)
                        Else
                           PendingSalesOrderDetails = New Data4Sql.PendingSalesOrderDetails("ProductCode = " & ProductSaleInfo.Productcode & " and OrderNo = '" & ProductSaleInfo.ReferenceNumber & "' and OrderDate = '" & Format(ProductSaleInfo.ReferenceDate, "MM/dd/yy") & "'", Con, Trans, True)
                        End If

                        ' Processed quantity drops by the line's quantity, and pending is
                        ' recomputed and floored at 0. Example: ordered 10, processed 8 and a line
                        ' of 3 give processed 5 and pending 5.
                        PendingSalesOrderDetails.ProcessedOrderQty = PendingSalesOrderDetails.ProcessedOrderQty - ProductSaleInfo.Quantity
                        PendingSalesOrderDetails.PendingOrderQty = PendingSalesOrderDetails.OrderQty - PendingSalesOrderDetails.ProcessedOrderQty
                        If PendingSalesOrderDetails.PendingOrderQty < 0 Then PendingSalesOrderDetails.PendingOrderQty = 0
                        PendingSalesOrderDetails.Update()
                        ' With the pending-order module enabled, the order header is reopened only
                        ' while the order's lines still sum to a pending quantity above 0. With
                        ' the module off, it is reopened in every case.
                        If IsCustomerOrderProcessingModuleisEnabled = True Then
                           If BillMode = 15 Then
                              strdb = " (select sum(PendingOrderQty) from PendingSalesOrderDetails where  PendingSalesOrderDetails.OrderNo = '" & ProductSaleInfo.RefBillNumber & "' and PendingSalesOrderDetails.OrderDate ='" & Format(ProductSaleInfo.RefBillDate, "MM/dd/yy") & "') > 0 and  OrderNumber = '" & ProductSaleInfo.RefBillNumber & "' and OrderDate = '" & Format(ProductSaleInfo.RefBillDate, "MM/dd/yy") & "'"
                              Util.Update("SalesOrderHeader", "Isprocessed = 0,LastBillDate=NULL,LastBillNumber=NULL", Con, Trans, strdb)
                           Else
                              strdb = " (select sum(PendingOrderQty) from PendingSalesOrderDetails where  PendingSalesOrderDetails.OrderNo = '" & ProductSaleInfo.ReferenceNumber & "' and PendingSalesOrderDetails.OrderDate ='" & Format(ProductSaleInfo.ReferenceDate, "MM/dd/yy") & "') > 0 and  OrderNumber = '" & ProductSaleInfo.ReferenceNumber & "' and OrderDate = '" & Format(ProductSaleInfo.ReferenceDate, "MM/dd/yy") & "'"
                              Util.Update("SalesOrderHeader", "Isprocessed = 0,LastBillDate=NULL,LastBillNumber=NULL", Con, Trans, strdb)
                           End If
                        Else
                           If BillMode = 15 Then
                              Util.Update("SalesOrderHeader", "Isprocessed = 0,LastBillDate=NULL,LastBillNumber=NULL", Con, Trans, "OrderNumber = '" & ProductSaleInfo.RefBillNumber & "' and OrderDate = '" & Format(ProductSaleInfo.RefBillDate, "MM/dd/yy") & "'")
                           Else
                              Util.Update("SalesOrderHeader", "Isprocessed = 0,LastBillDate=NULL,LastBillNumber=NULL", Con, Trans, "OrderNumber = '" & ProductSaleInfo.ReferenceNumber & "' and OrderDate = '" & Format(ProductSaleInfo.ReferenceDate, "MM/dd/yy") & "'")
                           End If
                        End If
                        If UBound(Util.CommonDb) > 1 Then
                           Con.ChangeDatabase(Util.Database)
                        End If
                        ' Cancellation clears the line's order reference and marks the
                        ' processed-order rows invalid on the current database. Modification
                        ' deletes those rows instead, on Master when more than one common database
                        ' exists.
                        If Not BillModification Then
                           Util.Update("Productsaleinformation", "Adjustmentmode = NULL,ReferenceDate= NULL,ReferenceNumber=NULL", Con, Trans, "ID=" & ProductSaleInfo.ID & "")
                           Util.Update("ProcessedCustomerOrderInfo", "Adjustmentmode = NULL,ReferenceDate= NULL,ReferenceNumber=NULL,TransactionValidity=1", Con, Trans, "ProductCode = " & ProductSaleInfo.Productcode & " and OrderNo = '" & ProductSaleInfo.ReferenceNumber & "' and OrderDate = '" & Format(ProductSaleInfo.ReferenceDate, "MM/dd/yy") & "'")
                        Else
                           If UBound(Util.CommonDb) > 1 Then
                              Con.ChangeDatabase("Master")
                           End If
                           Util.Delete("ProcessedCustomerOrderInfo", Con, Trans, "ProductCode = " & ProductSaleInfo.Productcode & " and OrderNo = '" & ProductSaleInfo.ReferenceNumber & "' and OrderDate = '" & Format(ProductSaleInfo.ReferenceDate, "MM/dd/yy") & "'")
                           If UBound(Util.CommonDb) > 1 Then
                              Con.ChangeDatabase(Util.Database)
                           End If

                        End If

                     End If
                     ' Product monthly statistics are reversed only for lines whose statistics
                     ' were posted. The row for the line's month is created first if it is
                     ' missing. Other lines are only marked invalid when cancelling, and Continue
                     ' For skips the common save at the end of the loop body.
                     If ProductSaleInfo.IsStatisticsUpdated Then
                        Str = ("Productcode = " & ProductSaleInfo.Productcode & " and MonthofStatistics = '" & CDate(Format(ProductSaleInfo.Transactiondate, "MM/01/yy")) & "'")
                        Try
                           ManufacturerTrans = New Data4Sql.ProductTrans(Str, Con, Trans, True)
                        Catch ex As ProductTransNotFoundException
                           Util.CreateProductTrans(ProductSaleInfo.Transactiondate, ProductSaleInfo.Productcode, Con, Trans, , True)
                           ManufacturerTrans = New Data4Sql.ProductTrans(Str, Con, Trans, True)
                        End Try
                        Try
                           ' DC and transfer-out lines move quantity, value and tax back from
                           ' their issued totals into stock in hand, including plain free goods. A
                           ' DC issued quantity of 0 zeroes its value and tax.
                           If BillMode = 15 Then
                              ManufacturerTrans.SalesDCIssuedQuantity = ManufacturerTrans.SalesDCIssuedQuantity - ProductSaleInfo.Quantity
                              If ProductSaleInfo.Schemecode = 0 And Not ProductSaleInfo.Freequantity = 0 And ProductSaleInfo.FreeTag = 0 Then
                                 ManufacturerTrans.SalesDCIssuedQuantity = ManufacturerTrans.SalesDCIssuedQuantity - ProductSaleInfo.Freequantity
                                 ManufacturerTrans.StockInHand = ManufacturerTrans.StockInHand + ProductSaleInfo.Freequantity
                              End If
                              ManufacturerTrans.SalesDCIssuedVAT = ManufacturerTrans.SalesDCIssuedVAT - ProductSaleInfo.Taxamount
                              ManufacturerTrans.SalesDCIssuedValue = ManufacturerTrans.SalesDCIssuedValue - ProductSaleInfo.Transactionamount
                              If ManufacturerTrans.SalesDCIssuedQuantity = 0 Then
                                 ManufacturerTrans.SalesDCIssuedVAT = 0
                                 ManufacturerTrans.SalesDCIssuedValue = 0
                              End If
                              ManufacturerTrans.StockInHand = ManufacturerTrans.StockInHand + ProductSaleInfo.Quantity
                           ElseIf BillMode = 11 Then
                              ManufacturerTrans.TransferOutQuantity = ManufacturerTrans.TransferOutQuantity - ProductSaleInfo.Quantity
                              If ProductSaleInfo.Schemecode = 0 And Not ProductSaleInfo.Freequantity = 0 And ProductSaleInfo.FreeTag = 0 Then
                                 ManufacturerTrans.TransferOutQuantity = ManufacturerTrans.TransferOutQuantity - ProductSaleInfo.Freequantity
                                 ManufacturerTrans.StockInHand = ManufacturerTrans.StockInHand + ProductSaleInfo.Freequantity
                              End If

                              ManufacturerTrans.TransferOutValue = ManufacturerTrans.TransferOutValue - ProductSaleInfo.Transactionamount
                              ManufacturerTrans.TransferOutVAT = ManufacturerTrans.TransferOutVAT - ProductSaleInfo.taxamount
                              ManufacturerTrans.StockInHand = ManufacturerTrans.StockInHand + ProductSaleInfo.Quantity
                           Else
                              If StkValToPost > 0 Then
                                 ManufacturerTrans.TemporaryStock = ManufacturerTrans.TemporaryStock + StkValToPost
                              End If

                              ' A DC-mode line came from a DC taken into this bill. Its reference
                              ' is recorded once, with the bill amount, and ReferenceBNumber is
                              ' set so the DC is reopened after the loop. The quantity moves from
                              ' DC received back to DC issued. The stock-in-hand subtraction
                              ' cancels the addition just below, so a quantity of 4 nets 0 apart
                              ' from plain free goods.
                              If ProductSaleInfo.AdjustmentMode = "DC" Then
                                 'Check for the reference BILL Number
                                 ReferenceBNumber = True
                                 ReferenceTransdate = False
                                 For i As Integer = 1 To CreditDbtReferenceBNumber.Count
                                    If CreditDbtReferenceBNumber.Item(i) = "BNumber='" & ProductSaleInfo.ReferenceNumber & "' and TransactionDate = '" & Format(ProductSaleInfo.ReferenceDate, "MM/dd/yy") & "'" Then
                                       ReferenceTransdate = True
                                       Exit For
                                    Else
                                       ReferenceTransdate = False
                                    End If
                                 Next
                                 If Not ReferenceTransdate Then
                                    CreditDbtReferenceBNumber.Add("BNumber='" & ProductSaleInfo.ReferenceNumber & "' and TransactionDate = '" & Format(ProductSaleInfo.ReferenceDate, "MM/dd/yy") & "'")
                                    Moutstandingamount.Add(SaleInfo.Billamount)
                                 End If

                                 ManufacturerTrans.SalesDCReceivedQuantity = ManufacturerTrans.SalesDCReceivedQuantity - ProductSaleInfo.Quantity
                                 If ProductSaleInfo.Schemecode = 0 And Not ProductSaleInfo.Freequantity = 0 And ProductSaleInfo.FreeTag = 0 Then
                                    ManufacturerTrans.SalesDCReceivedQuantity = ManufacturerTrans.SalesDCReceivedQuantity - ProductSaleInfo.Freequantity
                                 End If
                                 ManufacturerTrans.SalesDCReceivedVAT = ManufacturerTrans.SalesDCReceivedVAT - ProductSaleInfo.taxamount
                                 ManufacturerTrans.SalesDCReceivedValue = ManufacturerTrans.SalesDCReceivedValue - ProductSaleInfo.Transactionamount
                                 ManufacturerTrans.SalesDCIssuedQuantity = ManufacturerTrans.SalesDCIssuedQuantity + ProductSaleInfo.Quantity
                                 If ManufacturerTrans.SalesDCIssuedQuantity = 0 Then
                                    ManufacturerTrans.SalesDCReceivedVAT = 0
                                    ManufacturerTrans.SalesDCReceivedValue = 0
                                 End If
                                 If ProductSaleInfo.Schemecode = 0 And Not ProductSaleInfo.Freequantity = 0 And ProductSaleInfo.FreeTag = 0 Then
                                    ManufacturerTrans.SalesDCIssuedQuantity = ManufacturerTrans.SalesDCIssuedQuantity + ProductSaleInfo.Freequantity
                                 End If
                                 ManufacturerTrans.SalesDCIssuedVAT = ManufacturerTrans.SalesDCIssuedVAT + ProductSaleInfo.Taxamount
                                 ManufacturerTrans.SalesDCIssuedValue = ManufacturerTrans.SalesDCIssuedValue + ProductSaleInfo.Transactionamount
                                 ManufacturerTrans.StockInHand = ManufacturerTrans.StockInHand - ProductSaleInfo.Quantity
                              End If
                              ManufacturerTrans.StockInHand = ManufacturerTrans.StockInHand + ProductSaleInfo.Quantity
                              If ProductSaleInfo.Schemecode = 0 And Not ProductSaleInfo.Freequantity = 0 And ProductSaleInfo.FreeTag = 0 Then
                                 ManufacturerTrans.StockInHand = ManufacturerTrans.StockInHand + ProductSaleInfo.Freequantity
                              End If
                              ' Sale quantity, tax and value fall by the line's amounts. Plain
                              ' free goods are included in the quantities but not in the values.
                              ManufacturerTrans.SaleQuantity = ManufacturerTrans.SaleQuantity - ProductSaleInfo.Quantity
                              If ProductSaleInfo.Schemecode = 0 And Not ProductSaleInfo.Freequantity = 0 And ProductSaleInfo.FreeTag = 0 Then
                                 ManufacturerTrans.SaleQuantity = ManufacturerTrans.SaleQuantity - ProductSaleInfo.Freequantity
                              End If
                              ManufacturerTrans.SaleVAT = ManufacturerTrans.SaleVAT - ProductSaleInfo.Taxamount
                              ManufacturerTrans.SaleValue = ManufacturerTrans.SaleValue - ProductSaleInfo.Transactionamount
                              ' Bill and return lines also reduce the institute totals for
                              ' customer type 1, or the substockist totals for type 3.
                              If ProductSaleInfo.SeriesTransID = 2 Or ProductSaleInfo.SeriesTransID = 1 Then
                                 If Customertype = 1 Then
                                    ManufacturerTrans.InstituteSalesQty = ManufacturerTrans.InstituteSalesQty - ProductSaleInfo.Quantity
                                    If ProductSaleInfo.Schemecode = 0 And Not ProductSaleInfo.Freequantity = 0 And ProductSaleInfo.FreeTag = 0 Then
                                       ManufacturerTrans.InstituteSalesQty = ManufacturerTrans.InstituteSalesQty - ProductSaleInfo.Freequantity
                                    End If
                                    ManufacturerTrans.InstituteSalesVat = ManufacturerTrans.InstituteSalesVat - ProductSaleInfo.taxamount
                                    ManufacturerTrans.InstituteSalesValue = ManufacturerTrans.InstituteSalesValue - ProductSaleInfo.Transactionamount
                                 ElseIf Customertype = 3 Then
                                    ManufacturerTrans.SubstockistSalesQty = ManufacturerTrans.SubstockistSalesQty - ProductSaleInfo.Quantity
                                    If ProductSaleInfo.Schemecode = 0 And Not ProductSaleInfo.Freequantity = 0 And ProductSaleInfo.FreeTag = 0 Then
                                       ManufacturerTrans.SubstockistSalesQty = ManufacturerTrans.SubstockistSalesQty - ProductSaleInfo.Freequantity
                                    End If
                                    ManufacturerTrans.SubstockistSalesVat = ManufacturerTrans.SubstockistSalesVat - ProductSaleInfo.taxamount
                                    ManufacturerTrans.SubstockistSalesValue = ManufacturerTrans.SubstockistSalesValue - ProductSaleInfo.Transactionamount
                                 End If
                              End If
                              ManufacturerTrans.CostOfSales = ManufacturerTrans.CostOfSales - ProductSaleInfo.CostOfSales
                              If ProductSaleInfo.AdjustmentMode = "RP" Then
                                 ManufacturerTrans.ReplacementQty = ManufacturerTrans.ReplacementQty - ProductSaleInfo.Quantity
                                 ' Replacement value is item cost times quantity divided by sale
                                 ' unit. Example: cost 50, quantity 6 and sale unit 2 give 150.
                                 ManufacturerTrans.SalesReplacementValue = ManufacturerTrans.SalesReplacementValue - Val(ProductSaleInfo.Itemcost) * Val(ProductSaleInfo.Quantity) / Val(ProductSaleInfo.Saleunit)
                              End If
                              ' Return lines reduce the return totals. All other lines reduce the
                              ' totals kept without returns.
                              If ProductSaleInfo.SeriesTransID = 2 Then
                                 ManufacturerTrans.SaleReturnQuantity = ManufacturerTrans.SaleReturnQuantity - ProductSaleInfo.Quantity
                                 If ProductSaleInfo.Schemecode = 0 And Not ProductSaleInfo.Freequantity = 0 And ProductSaleInfo.FreeTag = 0 Then
                                    ManufacturerTrans.SaleReturnQuantity = ManufacturerTrans.SaleReturnQuantity - ProductSaleInfo.Freequantity
                                 End If
                                 ManufacturerTrans.SaleReturnVAT = ManufacturerTrans.SaleReturnVAT - ProductSaleInfo.Taxamount
                                 ManufacturerTrans.SaleReturnValue = ManufacturerTrans.SaleReturnValue - ProductSaleInfo.Transactionamount
                              Else
                                 ManufacturerTrans.SaleQuantityWithoutReturn = ManufacturerTrans.SaleQuantityWithoutReturn - ProductSaleInfo.Quantity
                                 If ProductSaleInfo.Schemecode = 0 And Not ProductSaleInfo.Freequantity = 0 And ProductSaleInfo.FreeTag = 0 Then
                                    ManufacturerTrans.SaleQuantityWithoutReturn = ManufacturerTrans.SaleQuantityWithoutReturn - ProductSaleInfo.Freequantity
                                 End If
                                 ManufacturerTrans.SaleVATWithoutReturn = ManufacturerTrans.SaleVATWithoutReturn - ProductSaleInfo.Taxamount
                                 ManufacturerTrans.SaleValueWithoutReturn = ManufacturerTrans.SaleValueWithoutReturn - ProductSaleInfo.Transactionamount
                              End If

                              ' Free stock in hand goes back up, and free stock issued on sale
                              ' goes down. The amount is the free quantity for plain free goods,
                              ' or Quantity for scheme lines with FreeTag 1.
                              If (ProductSaleInfo.Schemecode = 0 And Not ProductSaleInfo.Freequantity = 0) Or (ProductSaleInfo.Schemecode > 0 And ProductSaleInfo.FreeTag = 1) Then
                                 If ProductSaleInfo.Schemecode = 0 And Not ProductSaleInfo.Freequantity = 0 Then
                                    ManufacturerTrans.FreeStockInHand = ManufacturerTrans.FreeStockInHand + ProductSaleInfo.Freequantity
                                    ManufacturerTrans.FreeStockIssuedOnSale = ManufacturerTrans.FreeStockIssuedOnSale - ProductSaleInfo.Freequantity
                                 Else
                                    ManufacturerTrans.FreeStockInHand = ManufacturerTrans.FreeStockInHand + ProductSaleInfo.Quantity
                                    ManufacturerTrans.FreeStockIssuedOnSale = ManufacturerTrans.FreeStockIssuedOnSale - ProductSaleInfo.Quantity
                                 End If
                              End If

                              ' A blank division code equals Nothing and is skipped. Lines dated
                              ' today reduce today's figures. Earlier lines whose month matches
                              ' the current month reduce the previous-day figures. Errors are
                              ' swallowed.
                              If ProductSaleInfo.DivisionCode <> Nothing Then
                                 Try
                                    DivisionTrans = New Data4Sql.DivisionTrans("DivisionCode = '" & ProductSaleInfo.DivisionCode & "' and MonthofStatistics = '" & CDate(Format(ProductSaleInfo.Transactiondate, "MM/01/yy")) & "'", Con, Trans, True)
                                    If ProductSaleInfo.Transactiondate = Util.GetDate() Then
                                       DivisionTrans.Salevaluetoday = DivisionTrans.Salevaluetoday - ProductSaleInfo.Transactionamount
                                       DivisionTrans.SalesTaxcollectedtoday = DivisionTrans.SalesTaxcollectedtoday - ProductSaleInfo.Taxamount
                                    Else
                                       If Month(ProductSaleInfo.Transactiondate) = Month(Util.GetDate) Then
                                          DivisionTrans.SalesTaxcollecteduptopreviousday = DivisionTrans.SalesTaxcollecteduptopreviousday - ProductSaleInfo.Taxamount
                                          DivisionTrans.Salevaluepreviousday = DivisionTrans.Salevaluepreviousday - ProductSaleInfo.Transactionamount
                                       End If
                                    End If
                                    DivisionTrans.Update()
                                 Catch ex As Exception
                                 End Try
                              End If
                           End If
                           ' The product's last bill, DC or return number is cleared if it is this
                           ' bill. The date is nulled by a direct update on the product month
                           ' filter now held in Str.
                           If BillMode = 1 Then
                              If ManufacturerTrans.LastBillNumber = SaleInfo.BNumber Then
                                 Util.Update("ProductTrans", "LastBillDate= NULL", Con, Trans, Str)
                                 ManufacturerTrans.LastBillNumber = ""
                              End If
                           ElseIf BillMode = 15 Then
                              If ManufacturerTrans.LastSalesDCReceivedNumber = SaleInfo.BNumber Then
                                 Util.Update("ProductTrans", "LastSalesDCReceivedDate= NULL", Con, Trans, Str)
                                 ManufacturerTrans.LastSalesDCReceivedNumber = ""
                              End If
                           ElseIf BillMode = 2 Then
                              If ManufacturerTrans.LastSalesReturnNumber = SaleInfo.BNumber Then
                                 Util.Update("ProductTrans", "LastSalesReturnDate= NULL", Con, Trans, Str)
                                 ManufacturerTrans.LastSalesReturnNumber = ""
                              End If
                           End If
                           ' The product row is saved and its stock value recalculated for the
                           ' current month. Any failure in this block rolls back and shows the
                           ' error.
                           ManufacturerTrans.Update()
                           Data4Sql.ProductTrans.UpdateStockValue(CDate(Format(Util.GetDate, "01/MM/yy")), ProductSaleInfo.Productcode, Con, Trans)
                        Catch ex As Exception
                           Trans.Rollback()
                           XtraMessageBox.Show(Util.FormatErrorMessage(ex), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                           Return False
                        End Try
                     Else
                        If Not BillModification Then
                           ProductSaleInfo.Transactionvalidity = 1
                           ProductSaleInfo.Update()
                        End If
                        Continue For
                     End If
                  End If
                  ' When cancelling, each line is marked invalid. In modification, lines keep
                  ' their validity.
                  If Not BillModification Then
                     ProductSaleInfo.Transactionvalidity = 1
                     ProductSaleInfo.Update()
                  End If
               End With
            Next

            ' For each distinct R reference, the customer's unadjusted return count rises by one
            ' and the referenced bill's payments are marked as not adjusted. The filter text names
            ' TransactionDate, which is renamed to BillDate for BillPayments.
            For CrdtDbt As Integer = 1 To DCNumber.Count
               Util.Update("CustomerTrans", "NoOfunAdjustedReturn = NoOfunAdjustedReturn+1", Con, Trans, CustPendingPaymentQuery)
               Util.Update("BillPayments", "ReturnAdjusted=0", Con, Trans, Replace(DCNumber(CrdtDbt), "TransactionDate", "BillDate"))
            Next
            ' Each DC taken into this bill is reopened. Its lines lose the adjustment, and lines
            ' with an order reference go back to CO. Its processed tag is cleared in the history
            ' and current records, and the customer's pending DC count and value rise by its
            ' amount. A failure while loading it rolls back and returns False.
            If ReferenceBNumber = True Then
               For i As Integer = 1 To CreditDbtReferenceBNumber.Count
                  Util.Update("ProductSaleInformation", "AdjustmentMode=NULL,ReferenceNumber=NULL,ReferenceDate=NULL", Con, Trans, CreditDbtReferenceBNumber(i))
                  Util.Update("ProductSaleInformation", "AdjustmentMode='CO'", Con, Trans, CreditDbtReferenceBNumber(i) & " and  isnull(RefBillNumber, '') <> ''")
                  Util.Update("H_ProductSaleInformation", "AdjustmentMode=NULL,ReferenceNumber=NULL,ReferenceDate=NULL", Con, Trans, CreditDbtReferenceBNumber(i))
                  Util.Update("H_ProductSaleInformation", "AdjustmentMode='CO'", Con, Trans, CreditDbtReferenceBNumber(i) & " and  isnull(RefBillNumber, '') <> ''")
                  Util.Update("H_Saleinformation", "DCProcessedTag = 0", Con, Trans, Replace(CreditDbtReferenceBNumber(i), "TransactionDate", "BillDate"))
                  Util.Update("CustomerTrans", "NoofpendingDC = NoofPendingDC+1", Con, Trans, CustPendingPaymentQuery)
                  Try
                     RefSaleInformation = New Data4Sql.SaleInformation(Replace(CreditDbtReferenceBNumber(i), "TransactionDate", "BillDate"), Con, Trans, True, True)
                     RefSaleInformation.DCProcessedTag = False
                     Util.Update("CustomerTrans", "PendingDcvalue = PendingDcvalue+ " & RefSaleInformation.Billamount, Con, Trans, CustPendingPaymentQuery)
                     RefSaleInformation.Update()
                  Catch ex As Exception
                     Trans.Rollback()
                     Return False
                  Finally


                  End Try
               Next
            End If
            If Not BillModification Then
               ' SaleInfo is saved here, with the cancellation marks set earlier, only after all
               ' lines and statistics have gone through.
               SaleInfo.Update()
            End If
            If BillMode = 1 Then
               ' Adjustment headers that point at this bill lose that reference. This runs for
               ' bills whether cancelling or modifying.
               Util.Update("CustomerAdjHeader", "ReferenceBillNo=null,ReferenceBillDate=null", Con, Trans, "ReferenceBillDate = '" & Format(BillDate, "MM/dd/yy") & "' and ReferenceBillNo = '" & BNumber & "'")
            End If

            If BillModification Then
               ' Modification hands over to ModifyBill with the series and number kept earlier. On
               ' failure, the Globe modification state is reset and Trans is rolled back. Because
               ' this path returns here, the pending-payment deletion and the order step below run
               ' only on cancellation.
               If ModifyBill(BillDate, SaleInfo.Billtime, BNumber, BillMode, Con, Trans, SeriesName, Billnumber) Then
                  Return True
               Else
                  Globe.BillSeriesName = ""
                  Globe.BillNumber = 0
                  Globe.ModificationCount = 0
                  Globe.BillTime = Nothing
                  Globe.BillModification = False
                  Trans.Rollback()
                  Return False
               End If
            End If

            Try
               If Cancelled Then

                  ' Cancelled is set only when a pending payment existed with nothing paid. The
                  ' payment and its payment information are deleted; the latter is found by
                  ' renaming TransactionDate to Bill_Voucher_DateTime in the filter. The history
                  ' filter already names TransactionDate, so its Replace leaves the text as it
                  ' was.
                  CPendingPayment = New Data4Sql.CPendingPayment(PendingPaymentQuery, Con, Trans, True)
                  CPendingPayment.Delete()
                  CPaymentInformation = New Data4Sql.CPaymentInformation(Replace(PendingPaymentQuery, "TransactionDate", "Bill_Voucher_DateTime"), Con, Trans, False)
                  CPaymentInformation.Delete()
                  Util.Delete("H_CPendingPayments", Con, Trans, Replace(PendingPaymentQuery, "Bill_Voucher_DateTime", "TransactionDate"))
               End If
            Catch ex As Exception
               Trans.Rollback()
               Return False
            End Try
            ' The linked sales order kept for packages 1 and 6 is loaded and passed to
            ' ScrambleOrderInfo. IsDate is True for any Date value, so the order number is what
            ' decides this step.
            If (Util.PackageId = 1 Or Util.PackageId = 6) And Not inSOrderNumber = "" And IsDate(inSOrderDate) Then
               Dim inSO As New Data4Sql.SalesOrderHeader("OrderDate='" & Format(inSOrderDate, "MM/dd/yy") & "' and OrderNumber='" & inSOrderNumber & "'", Con, Trans, False)
               ScrambleOrderInfo(Con, Trans, inSO.OrderNumber, inSO.OrderDate, inSO.OrderTime, inSO.CustomerCode, inSO.SalesRepCode)
            End If

            ' On success, Trans stays open for the caller to commit.
            Return True
         End If
      Catch ex As SaleInformationNotFoundException
         ' The SaleInformation loads at the top run while Str still holds the bill filter, and
         ' this lookup reuses it. In modification mode the bill may already be in the
         ' modified-bill table. In that case its series, number, BNumber, time and count are
         ' copied to Globe for the modification that follows, and True is returned.
         If BillModification Then
            Try
               ModifiedSaleInfo = New Data4Sql.SaleModifiedInformation(Str, Con, Trans, True)
               Globe.BillSeriesName = ModifiedSaleInfo.SeriesName
               Globe.BillNumber = ModifiedSaleInfo.Billnumber
               Globe.BNumber = ModifiedSaleInfo.BNumber
               Globe.BillTime = ModifiedSaleInfo.BillTime
               Globe.ModificationCount = ModifiedSaleInfo.Billcount
               ModifiedSaleInfo.Billcount = ModifiedSaleInfo.Billcount
               ModifiedSaleInfo.Update()
               Return True
            Catch ex1 As SaleModifiedInformationNotFoundException
               If BillMode = 1 Then
                  XtraMessageBox.Show("Bill Not Found", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
               ElseIf BillMode = 2 Then
                  XtraMessageBox.Show("Return Bill Not Found", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
               ElseIf BillMode = 15 Then
                  XtraMessageBox.Show("DC Bill Not Found", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
               ElseIf BillMode = 11 Then
                  XtraMessageBox.Show("Transfer Out Not Found", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
               End If

               Return False
            End Try
         End If

         If BillMode = 1 Then
            XtraMessageBox.Show("Bill Not Found", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
         ElseIf BillMode = 2 Then
            XtraMessageBox.Show("Return Bill Not Found", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
         ElseIf BillMode = 11 Then
            XtraMessageBox.Show("Transfer Out Not Found", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
         End If

         Return False
      Finally
         ' Only the dataset last assigned to ds is disposed here. That is the line-details result,
         ' or the credit/debit-note result if no line details were read.
         If Not ds Is Nothing Then ds.Dispose()
      End Try

   End Function
#End Region
End Class
