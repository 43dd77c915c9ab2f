Imports System.Data.SqlClient
Imports System.Collections.ObjectModel
Imports DevExpress.XtraEditors
Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data4Sql

Partial Public Class CalcUtil

#Region "Bill Modification "
    ''' <summary>
    ''' Reopens a purchase invoice (Tid 3), purchase return (4) or transfer-in (12) for
    ''' modification. It archives the document, reverses its stock, statistics and balances, and
    ''' deletes it in one transaction. Returns True only after the commit; a refusal or error
    ''' returns False.
    ''' </summary>
    Public Shared Function ModifyInvoiceNoScope(ByVal GRNDate As Date, ByVal GRNNumber As Integer, ByVal SeriesName As String, ByVal Tid As Integer) As Boolean

        ' transacdateok starts False and is set only by the Select Case on Tid. NoNeed starts
        ' False and is assigned True only in the DC-line branch of the invoice reversal loop,
        ' where it decides whether UpdateTempStock is called.
        Dim transacdateok, NoNeed As Boolean

        ' Holds the DialogResult of the Yes/No prompt as a number. It stays 0 when no prompt line
        ' matches, and 0 never equals the 6 tested below.
        Dim ModifyCancel As Int16
        Dim majorProcess As Int16
        ' Set from each document line with Val. The Long codes then key the statistics filters,
        ' the month-end loop and the stock value calls made for that line.
        Dim ProductCode, BatchCode As Long
        ' ObjDs and Dt are reused for several unrelated queries. The Finally block disposes both
        ' whenever ObjDs was ever assigned, whatever tables they last held.
        Dim ObjDs, Ds1, Ds2, Ds5, Ds6 As DataSet
        Dim Dt, Dt1, Dt2, Dt6 As DataTable
        Dim DaTtable5 As DataTable
        Dim strBatch As String
        ' TotalStock and TotalFreeStock are per-line quantities in base units. tempFreeStock is
        ' the part of the free stock that the minimum-stock ceiling holds back.
        Dim TotalStock, TotalFreeStock, tempFreeStock As Double
        ' WHERE clause for the DivisionTrans updates. It is rebuilt for each date case from the
        ' line's division code and the GRN month.
        Dim DivStr As String
        Dim Screditdelete As Integer
        ' strCustomerCode carries the SET clause built for the DivisionTrans updates.
        ' strFinalQuery carries the WHERE clauses for the ProductTrans, batch and month-end
        ' updates.
        Dim strCustomerCode, strFinalQuery As String
        Dim connection As IDbConnection
        ' From the confirmation step on, every insert, update and delete passes this transaction.
        ' A Rollback on any refusal path therefore undoes the payment deletions, archive rows and
        ' stock changes made before it.
        Dim transaction As IDbTransaction
        Dim Supl As Supplier
        ' Invno first holds the document number used for FA statistics and temporary-stock
        ' records. It is later rebuilt from Globe values, and that value is used only for the
        ' credit/debit note lookup.
        Dim Invno As String
        ' Null becomes empty and single quotes are doubled so the series name can sit inside SQL
        ' string literals; O'B becomes O''B. The raw SeriesName is still used for stored values
        ' and document numbers.
        Dim SeriesNameLiteral As String = If(SeriesName, "").Replace("'", "''")
        ' Any exception after this point reaches one of the two Catch blocks. Each rolls back,
        ' shows a message, sets InvoiceModified to False and returns False.
        Try
            ' Calls that pass connection and transaction run inside the modification.
            ' GetDataSet4Query calls given only a SQL string are made without them.
            connection = GetConnection()
            connection.Open()

            ' Month cursor of the month-end rebuild loop, always kept on the first day of a month.
            Dim FromDate As Date
            ' Int16 loop index over document lines, so a document with more than 32767 lines would
            ' overflow it.
            Dim i1 As Int16
            Dim tempField As String
            ' Reused twice per line. It first holds the value from GetAdjustedTempStkInInvoice,
            ' then the excess held back by the minimum-stock ceiling.
            Dim tempQty As Double
            ' IndentInfo1 is the valid header copied into the archive. IndentInfo is the header
            ' loaded without the validity filter; its date, supplier and amounts drive the
            ' reversal, and it is deleted near the end.
            Dim IndentInfo, IndentInfo1 As IndentInformation
            Dim MIndentInfo As MIndentInformation
            Dim PurchaseTrans As PurchaseTrans
            Dim Mpurchasetrans As MPurchaseTrans
            Dim Batches As Batch
            Dim Product As Product
            Dim ProductTrans As ProductTrans
            Dim Montbat As MonthEndBatch
            Dim NumberSeriess As NumberSeries
            ' Parameter lists for stored procedures. ParameterCollection feeds the opening-stock
            ' update inside the month loop, and ParameterCollection2 feeds dsp_GetMinStock.
            Dim ParameterCollection, ParameterCollection2 As MyParameterCollection
            ' Discount stock in base units (received × purchase unit), taken off the batch's
            ' DisStock and the product's discount-stock fields. It stays 0 until a line with a
            ' nonzero ProductDiscPercent sets it.
            Dim iBatchDisamt As Double
            Dim ScfSetting As Int16
            Dim MinStockExceeded As Boolean

            ' Each document type has its own limit on how many days back it may be modified.
            Select Case Tid
                Case 3
                    transacdateok = CheckTransactionDays(GRNDate, 5, "Purchase Modification Days")
                Case 12
                    transacdateok = CheckTransactionDays(GRNDate, 5, "TransferIn Modification Days")
                    ' Transfer-ins must also fall in the current calendar month. The warning is
                    ' shown only when the day check passed.
                    If Month(GRNDate) = Month(GetDate()) And Year(GRNDate) = Year(GetDate()) Then
                    Else
                        If transacdateok = True Then
                            XtraMessageBox.Show("Previous Month Modification Not Allowed!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            ' For example, a transfer-in dated on the last day of the previous
                            ' month is refused here, even when today is within its day limit.
                            transacdateok = False
                        End If
                    End If
                ' Purchase returns have no calendar-month check at this point. Their same-month
                ' rule is enforced later inside the transaction, after the payment check and the
                ' archiving.
                Case 4
                    transacdateok = CheckTransactionDays(GRNDate, 5, "PurchaseReturn Modification Days")
            End Select

            ' Any Tid other than 3, 4 or 12 leaves transacdateok False, and the function returns
            ' False.
            If transacdateok = True Then
                ' Filter on number, type, series and date. For example, GRN 42, Tid 3 and series
                ' PB give "GrnNumber=42 and SeriesTransId=3 and InvoiceSeries='PB' and grndate=",
                ' followed by the date as FormatDateParameter renders it.
                strBatch = "GrnNumber=" & GRNNumber & " and SeriesTransId=" & Tid & " and InvoiceSeries='" & SeriesNameLiteral & "' and grndate='" & FormatDateParameter(GRNDate) & "'"


                ObjDs = New DataSet
                ' Exactly one row with TransactionValidity=1 marks the document as cancelled.
                ObjDs = GetDataSet4Query("select * from dvw_IndentInformation  where " & strBatch & " and TransactionValidity=1")
                Dt = ObjDs.Tables(0)
                ' Only a count of exactly one is refused here. Zero or several cancelled rows fall
                ' through, and the validity flag is checked again on the loaded header inside the
                ' transaction.
                If Dt.Rows.Count = 1 Then
                    ' This refusal comes before any transaction exists, so nothing needs rolling
                    ' back; the Finally block closes the connection.
                    XtraMessageBox.Show("Invoice Already Cancelled!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End If
                ObjDs = New DataSet
                ' Reloaded without the validity filter. Rows(0) below assumes the document exists.
                ObjDs = GetDataSet4Query("select * from dvw_IndentInformation  where " & strBatch)
                Dt = ObjDs.Tables(0)

                ' Transfer-ins have no supplier, so Supl is left Nothing; only the purchase-return
                ' branch reads it.
                If Not Tid = 12 Then
                    ' The supplier is read before any transaction exists. Its code is trimmed so
                    ' that padding in the view row cannot break the equality filter.
                    Supl = New Supplier("SupplierCode='" & Trim(ObjDs.Tables(0).Rows(0)("SupplierCode")) & "'", connection, Nothing, False)
                Else
                    ' For a transfer-in tempField stays empty, and that empty value is what the
                    ' archive header later receives as its cancel remark.
                    tempField = ""
                End If
                ' isCreditAllowed from this setting decides two things: whether payments are
                ' checked before the modification, and whether supplier balances are reversed
                ' after the lines.
                Dim SeriesSettng As New SeriesSetting("SeriesName='" & Trim(SeriesNameLiteral) & "'", connection, transaction, False)
                ' In a single-line If, every colon-separated statement after Then belongs to the
                ' condition, so majorProcess is set only together with its own prompt. For Tid 3,
                ' 4 and 12 exactly one prompt is shown.
                If Tid = 3 Then ModifyCancel = XtraMessageBox.Show("Do You Want To Modify This Invoice?", msgheader, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) : majorProcess = 7
                If Tid = 4 Then ModifyCancel = XtraMessageBox.Show("Do You Want To Modify This Purchase Return?", msgheader, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) : majorProcess = 6
                If Tid = 12 Then ModifyCancel = XtraMessageBox.Show("Do You Want To Modify This TransferIn?", msgheader, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) : majorProcess = 6
                ' 6 is DialogResult.Yes. Any other answer skips all work, and the function returns
                ' False by default.
                If ModifyCancel = 6 Then
                    transaction = Nothing
                    ' The document number is SeriesName, "01" and the GRN number padded to six
                    ' digits; series "PB" with GRN 42 gives "PB01000042". Every later step runs on
                    ' transaction, which is only assigned through this call.
                    UpdateBackDateProcess(Tid, SeriesName & "01" & Format(GRNNumber, "000000"), GRNDate, True, connection, transaction)
                    ' Transfer-ins have neither a payment check nor an adjustment check and go
                    ' straight on to the archive steps.
                    If Tid = 3 Then
                        ' Payments are checked only when the series allows credit or the invoice
                        ' has a payment mode.
                        If SeriesSettng.isCreditAllowed = True Or CBool(ObjDs.Tables(0).Rows(0)("PaymentMode")) Then
                            ' This count query formats the date with FormatDateParameter, while
                            ' the object filters below use MM/dd/yy. Both must select the same
                            ' single pending row.
                            ObjDs = GetDataSet4Query("Select * from SPendingPayments where TransactionNumber=" & GRNNumber & " and SeriesTransId=" & Tid & " and SeriesName='" & SeriesNameLiteral & "'  and TransactionDate='" & FormatDateParameter(GRNDate) & "'", connection, transaction)
                            Dt = ObjDs.Tables(0)
                            ' Exactly one pending row means the invoice is still at least partly
                            ' unpaid. No row means it was fully settled, which blocks
                            ' modification.
                            If Dt.Rows.Count = 1 Then
                                ' SPendingPayment loads the pending row whose AmountPaid is
                                ' tested. The matching SPaymentInformation filter uses
                                ' Inv_Voucher_DateTime instead of TransactionDate.
                                Dim SpendingPayment As New SPendingPayment("TransactionNumber=" & GRNNumber & " and SeriesTransId=" & Tid & " and SeriesName='" & SeriesNameLiteral & "'" & "  and TransactionDate='" & Format(GRNDate, "MM/dd/yy") & "'", connection, transaction, False)
                                Dim spntpayit As New SPaymentInformation("TransactionNumber=" & GRNNumber & " and SeriesTransId=" & Tid & " and SeriesName='" & SeriesNameLiteral & "'" & "  and Inv_Voucher_DateTime='" & Format(GRNDate, "MM/dd/yy") & "'", connection, transaction, False)
                                ' Any amount already paid blocks the modification. Otherwise the
                                ' pending row, its payment information and its history row are
                                ' removed.
                                If SpendingPayment.AmountPaid > 0 Then
                                    ' Rolling back here undoes everything done on the transaction
                                    ' so far; the Finally block then closes the connection.
                                    transaction.Rollback()
                                    XtraMessageBox.Show("Partial Payment Already Made!Invoice Cann't Be Modified!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Return False
                                Else
                                    ' All three deletions use the same number, type, series and
                                    ' date. The invoice's pending, payment-information and history
                                    ' rows therefore go together, and all come back if a later
                                    ' step rolls back.
                                    SpendingPayment.Delete()
                                    spntpayit.Delete()
                                    Delete("H_spendingpayments", connection, transaction, "TransactionNumber=" & GRNNumber & " and SeriesTransId=" & Tid & " and SeriesName='" & SeriesNameLiteral & "'" & "  and TransactionDate='" & Format(GRNDate, "MM/dd/yy") & "'")
                                End If
                            Else
                                If Tid = 3 Then
                                    Dt.Dispose()
                                    ObjDs.Dispose()
                                    transaction.Rollback()
                                    XtraMessageBox.Show("Full Payment Already Made!Invoice Cann't Be Modified!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Return False
                                End If

                            End If
                        End If
                    ElseIf Tid = 4 Then
                        ' Returns are checked only when the supplier's ReturnAdjustmentMode is 0
                        ' and the series allows credit. With no pending row, the return counts as
                        ' already adjusted and is refused.
                        If Supl.ReturnAdjustmentMode = 0 And SeriesSettng.isCreditAllowed = True Then
                            ' The return's pending row is counted with the same key as for
                            ' invoices: number, type 4, series and date.
                            ObjDs = GetDataSet4Query("Select * from SPendingPayments where TransactionNumber=" & GRNNumber & " and SeriesTransId=" & Tid & " and SeriesName='" & SeriesNameLiteral & "'  and TransactionDate='" & FormatDateParameter(GRNDate) & "'")
                            Dt = ObjDs.Tables(0)
                            If Dt.Rows.Count = 1 Then
                                Dim SpendingPayment As New SPendingPayment("TransactionNumber=" & GRNNumber & " and SeriesTransId=" & Tid & " and SeriesName='" & SeriesNameLiteral & "'" & "  and TransactionDate='" & Format(GRNDate, "MM/dd/yy") & "'", connection, transaction, False)
                                Dim spntpayit As New SPaymentInformation("TransactionNumber=" & GRNNumber & " and SeriesTransId=" & Tid & " and SeriesName='" & SeriesNameLiteral & "'" & "  and Inv_Voucher_DateTime='" & Format(GRNDate, "MM/dd/yy") & "'", connection, transaction, False)
                                ' As with invoices, any AmountPaid above zero refuses the return;
                                ' for example, an AmountPaid of 0.01 already blocks it.
                                If SpendingPayment.AmountPaid > 0 Then
                                    transaction.Rollback()
                                    XtraMessageBox.Show("Return is Adjusted(Partially) In Payment!Return Cann't Be Modified!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Return False
                                Else
                                    SpendingPayment.Delete()
                                    spntpayit.Delete()
                                    Delete("H_spendingpayments", connection, transaction, "TransactionNumber=" & GRNNumber & " and SeriesTransId=" & Tid & " and SeriesName='" & SeriesNameLiteral & "'" & "  and TransactionDate='" & Format(GRNDate, "MM/dd/yy") & "'")
                                End If
                            Else
                                transaction.Rollback()
                                XtraMessageBox.Show("Return  is Adjusted In Payment!Return Cann't Be Modified!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Dt.Dispose()
                                ObjDs.Dispose()
                                Return False
                            End If
                        End If
                    End If

                    ' Purchases and returns reverse their accounting statistics under the document
                    ' number; transfer-ins skip this.
                    If Not Tid = 12 Then
                        ' Same document number as the one passed to UpdateBackDateProcess. It also
                        ' tags the temporary-stock records written during the reversal of DC and
                        ' adjusted lines.
                        Invno = SeriesName & "01" & Format(GRNNumber, "000000")
                        ' Invoices and returns are both passed with the PURCHASE voucher type and
                        ' the CANCELLATION updation type, with the GRN date as a dd/MM/yy string.
                        FAUtil.UpdateFAStatistics(FAUPDATIONTYPE.CANCELLATION, FAVOUCHERTYPE.PURCHASE, Invno, Format(GRNDate, "dd/MM/yy"), connection, transaction)
                        ' Cleared so that a transfer-in, or an option value other than 0 or 1,
                        ' stores an empty remark in the archive.
                        tempField = ""
                        If Tid = 3 Then


                            ' Option value 0 makes the remark optional and 1 makes it compulsory.
                            ' Any other value leaves the remark empty.
                            If GetOptionParameter(5, "Remarks In Invoice Modification") = 0 Then
                                ' With option value 0 the first answer is kept even when it is
                                ' blank.
                                tempField = AcceptRemarks()
                            ElseIf GetOptionParameter(5, "Remarks In Invoice Modification") = 1 Then
                                tempField = AcceptRemarks()
' Repeats until a non-blank remark is entered.
Checktempfield:
                                ' The label loop has no other exit: the user is asked again until
                                ' a non-blank remark comes back, and surrounding spaces do not
                                ' count.
                                If tempField.Trim = "" Then
                                    XtraMessageBox.Show("Enter Valid Remark - [Compulsory]", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    tempField = AcceptRemarks()
                                    GoTo Checktempfield
                                End If
                            End If
                        ElseIf Tid = 4 Then
                            ' Each ElseIf reads the option again rather than reusing the first
                            ' result, and the same 0/1 rules apply as for invoices.
                            If GetOptionParameter(5, "Remarks In Purchase Return Modification") = 0 Then

                                tempField = AcceptRemarks()
                            ElseIf GetOptionParameter(5, "Remarks In Purchase Return Modification") = 1 Then
                                tempField = AcceptRemarks() '' True - Remarks Compulsory
Checktempfield1:
                                If tempField.Trim = "" Then
                                    XtraMessageBox.Show("Enter Valid Remark - [Compulsory]", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    tempField = AcceptRemarks()
                                    GoTo Checktempfield1
                                End If
                            End If
                        End If

                    End If

                    Ds2 = New DataSet
                    ' Only rows with TransactionValidity=0 are archived. This filter trims the
                    ' escaped series name before quoting it.
                    strBatch = "Grnnumber=" & GRNNumber & " and InvoiceSeries='" & Trim(SeriesNameLiteral) & "' and grndate='" & FormatDateParameter(GRNDate) & "' and TransactionValidity=0 and SeriesTransId=" & Tid
                    ' IndentInfo1 is the still-valid header (TransactionValidity=0) whose values
                    ' are copied to the modification history.
                    IndentInfo1 = New IndentInformation(strBatch, connection, transaction, False)
                    ' Modify Cancel Save in Purchasemodifiedinformation  Table


                    Ds2 = GetDataSet4Query("Select * from PurchaseModifiedInformation where Grnnumber=" & GRNNumber & " and InvoiceSeries='" & SeriesNameLiteral & "' and grndate='" & FormatDateParameter(GRNDate) & "'  and SeriesTransId=" & Tid, connection, transaction)
                    Dt2 = Ds2.Tables(0)
                    ' For example, a Grncount of 2 becomes 3, and ModNumber becomes 3. With no
                    ' row, or with more than one, the Else branch inserts a new row starting at 1.
                    If Dt2.Rows.Count = 1 Then
                        strBatch = "Grnnumber=" & GRNNumber & " and InvoiceSeries='" & Trim(SeriesNameLiteral) & "' and grndate='" & FormatDateParameter(GRNDate) & "' and SeriesTransId=" & Tid
                        Dim purmodein1 As New PurchaseModifiedInformation(strBatch, connection, transaction, False)
                        ' ModNumber is not declared in this method, so the value set here outlives
                        ' the call and is read by every archive step below.
                        ModNumber = purmodein1.Grncount + 1
                        purmodein1.Grncount += 1
                        ' The modification date is stored as a dd/MM/yy string, and the time
                        ' separately from GetDateTime.
                        purmodein1.Lastmodifieddate = Format(GetDate(), "dd/MM/yy")
                        purmodein1.Lastmodifiedtime = GetDateTime()
                        purmodein1.LastModifieduser = UserName
                        purmodein1.Update()
                    Else
                        Dim purmodein As New PurchaseModifiedInformation(connection, transaction)
                        purmodein.Grnnumber = GRNNumber
                        purmodein.Grndate = Format(GRNDate, "dd/MM/yy")
                        ' New rows store the raw series name, while the lookups above use the
                        ' escaped literal inside SQL.
                        purmodein.InvoiceSeries = SeriesName
                        purmodein.SeriesTransID = Tid
                        purmodein.Grncount = 1
                        ModNumber = 1
                        purmodein.LastModifieduser = UserName
                        purmodein.Lastmodifieddate = Format(GetDate(), "dd/MM/yy")
                        purmodein.Lastmodifiedtime = GetDateTime()
                        purmodein.Update()
                    End If

                    ' Only ID and ProductCode are read; each archived line is reloaded in full by
                    ' its ID inside the loop.
                    Ds2 = GetDataSet4Query("Select ID,ProductCode from dvw_PurchaseTrans where Grnnumber=" & GRNNumber & " and InvoiceSeries='" & SeriesNameLiteral & "' and grndate='" & FormatDateParameter(GRNDate) & "' and TransactionValidity=0 and SeriesTransId=" & Tid, connection, transaction)
                    Dt2 = Ds2.Tables(0)
                    ' The header and lines are archived only when the document still has valid
                    ' lines.
                    If Dt2.Rows.Count > 0 Then
                        ' A new archive header is inserted for every modification round, so
                        ' earlier rounds stay in the archive beside it.
                        MIndentInfo = New MIndentInformation(connection, transaction)
                        MIndentInfo.Grnnumber = IndentInfo1.Grnnumber
                        MIndentInfo.Grndate = IndentInfo1.Grndate
                        MIndentInfo.Suppliercode = IndentInfo1.Suppliercode

                        ' Division is copied only when the firm operation option is 2.
                        If Val(GetOptionParameter(1, "firm Operation")) = 2 Then
                            If Not IndentInfo1.DivisionCode Is Nothing Then
                                MIndentInfo.DivisionCode = IndentInfo1.DivisionCode
                            End If
                        End If

                        MIndentInfo.Discountpercentage = IndentInfo1.Discountpercentage
                        MIndentInfo.Discountamount = IndentInfo1.Discountamount
                        ' The archive row is written with all save tags cleared, whatever the
                        ' header's own values are.
                        MIndentInfo.DcSaveTag = False
                        MIndentInfo.TransItSaveTag = False
                        MIndentInfo.TempSaveTag = 0
                        MIndentInfo.ModifyNumber = ModNumber
                        MIndentInfo.Invoicenumber = IndentInfo1.Invoicenumber
                        MIndentInfo.Invoiceamount = IndentInfo1.Invoiceamount
                        ' Dates equal to Nothing (the Date default) are left unset in the archive.
                        If Not IndentInfo1.Invoicedate = Nothing Then MIndentInfo.Invoicedate = IndentInfo1.Invoicedate
                        If Not IndentInfo1.Duedate = Nothing Then MIndentInfo.Duedate = IndentInfo1.Duedate
                        MIndentInfo.Grossamount = IndentInfo1.Grossamount
                        MIndentInfo.Netamount = IndentInfo1.Netamount
                        MIndentInfo.Nettax = IndentInfo1.Nettax
                        MIndentInfo.Othercredits = IndentInfo1.Othercredits
                        MIndentInfo.Otherdebits = IndentInfo1.Otherdebits
                        MIndentInfo.ProductDiscount = IndentInfo1.ProductDiscount
                        MIndentInfo.Invoicestatus = IndentInfo1.Invoicestatus
                        MIndentInfo.SeriesTransID = IndentInfo1.SeriesTransID
                        MIndentInfo.ReturnType = IndentInfo1.ReturnType
                        MIndentInfo.InvoiceSeries = IndentInfo1.InvoiceSeries
                        MIndentInfo.Totalitems = IndentInfo1.Totalitems
                        MIndentInfo.Totalquantity = IndentInfo1.Totalquantity
                        MIndentInfo.Locationid = IndentInfo1.Locationid
                        MIndentInfo.ProductDiscount = IndentInfo1.ProductDiscount
                        ' The archive keeps the original creator in UserName and records the
                        ' modifying user, date and time in the cancelled fields.
                        MIndentInfo.UserName = IndentInfo1.UserName
                        MIndentInfo.TransNo = IndentInfo1.TransNo
                        MIndentInfo.Usercancelled = UserName
                        MIndentInfo.Cancelleddate = GetDate()
                        MIndentInfo.Cancelledtime = GetDateTime()
                        MIndentInfo.Rod = IndentInfo1.Rod
                        MIndentInfo.CancelRemark = tempField
                        ' Margin totals are archived only for purchase invoices.
                        If Tid = 3 Then
                            MIndentInfo.TotMarginPercentage = IndentInfo1.TotMarginPercentage
                            MIndentInfo.TotMarginValue = IndentInfo1.TotMarginValue
                        End If
                        ' The header is written before any line, and header and lines are both
                        ' written before the stock reversal, so the archive holds the document as
                        ' it stood.
                        MIndentInfo.Update()

                        ' Each iteration reloads one line by Id inside the transaction and writes
                        ' one MPurchaseTrans row tagged with ModNumber.
                        For i1 = 0 To Dt2.Rows.Count - 1
                            Mpurchasetrans = New MPurchaseTrans(connection, transaction)
                            PurchaseTrans = New PurchaseTrans("Id=" & Val(Dt2.Rows(i1)(0)), connection, transaction, False)

                            ObjDs = New DataSet

                            Mpurchasetrans.Grnnumber = PurchaseTrans.Grnnumber
                            Mpurchasetrans.Grndate = Format(PurchaseTrans.Grndate, "dd/MM/yy")
                            Mpurchasetrans.Invstatus = PurchaseTrans.Invstatus
                            Mpurchasetrans.ReturnType = PurchaseTrans.ReturnType
                            Mpurchasetrans.TempSaveTag = 0
                            Mpurchasetrans.SeriesTransID = PurchaseTrans.SeriesTransID
                            Mpurchasetrans.DcSaveTag = False
                            Mpurchasetrans.TransItSaveTag = False
                            Mpurchasetrans.Batchcode = PurchaseTrans.Batchcode
                            Mpurchasetrans.Productcode = PurchaseTrans.Productcode
                            Mpurchasetrans.Stockreceived = PurchaseTrans.Stockreceived
                            Mpurchasetrans.Purchaseunit = PurchaseTrans.Purchaseunit
                            Mpurchasetrans.Purchaseprice = PurchaseTrans.Purchaseprice
                            Mpurchasetrans.Saleunit = PurchaseTrans.Saleunit
                            Mpurchasetrans.Saleprice = PurchaseTrans.Saleprice
                            Mpurchasetrans.FreeQty = PurchaseTrans.FreeQty
                            Mpurchasetrans.Totalamount = PurchaseTrans.Totalamount
                            Mpurchasetrans.Totaltax = PurchaseTrans.Totaltax
                            Mpurchasetrans.Batchdescription = PurchaseTrans.Batchdescription
                            Mpurchasetrans.Purchasetaxcode = PurchaseTrans.Purchasetaxcode
                            Mpurchasetrans.Salestaxcode = PurchaseTrans.Salestaxcode
                            Mpurchasetrans.Schedulecode = PurchaseTrans.Schedulecode
                            Mpurchasetrans.Taxid = PurchaseTrans.Taxid
                            ' Dates equal to the Date default are skipped, as for the header.
                            ' Expiry, last-received and manufacture dates all follow this rule.
                            If Not PurchaseTrans.Expirydate = Nothing Then Mpurchasetrans.Expirydate = PurchaseTrans.Expirydate
                            Mpurchasetrans.Itemcost = PurchaseTrans.Itemcost
                            Mpurchasetrans.MRP = PurchaseTrans.MRP
                            Mpurchasetrans.Surchargeaftertax = PurchaseTrans.Surchargeaftertax
                            Mpurchasetrans.Surchargeaftertax = PurchaseTrans.Surchargebeforetax
                            Mpurchasetrans.Margin = PurchaseTrans.Margin
                            Mpurchasetrans.MarginOnCost = PurchaseTrans.MarginOnCost
                            Mpurchasetrans.MarginOnSale = PurchaseTrans.MarginOnSale
                            Mpurchasetrans.DiscountAmount = PurchaseTrans.DiscountAmount
                            Mpurchasetrans.DueQty = PurchaseTrans.DueQty
                            Mpurchasetrans.Taxamount = PurchaseTrans.Taxamount
                            Mpurchasetrans.ExiseDuty = PurchaseTrans.ExiseDuty
                            If Not PurchaseTrans.Lastreceiveddate = Nothing Then Mpurchasetrans.Lastreceiveddate = PurchaseTrans.Lastreceiveddate
                            Mpurchasetrans.Locationid = (PurchaseTrans.Locationid)
                            ' Archived lines record the current LoginName as their user, while the
                            ' archived header keeps the original UserName.
                            Mpurchasetrans.UserName = LoginName
                            Mpurchasetrans.Cstamount = PurchaseTrans.Cstamount
                            Mpurchasetrans.TaxonMRP = PurchaseTrans.TaxonMRP
                            Mpurchasetrans.Tngstamount = PurchaseTrans.Tngstamount
                            Mpurchasetrans.Averagediscount = PurchaseTrans.Averagediscount
                            Mpurchasetrans.POId = PurchaseTrans.POId
                            Mpurchasetrans.RetailPrice = PurchaseTrans.RetailPrice
                            Mpurchasetrans.ConsumerOffer = PurchaseTrans.ConsumerOffer
                            ' RackCode is copied only together with a non-null SubLocation.
                            If Not PurchaseTrans.SubLocation Is Nothing Then
                                Mpurchasetrans.SubLocation = PurchaseTrans.SubLocation
                                Mpurchasetrans.RackCode = PurchaseTrans.RackCode
                            End If
                            Mpurchasetrans.FSF = PurchaseTrans.FSF
                            If Not PurchaseTrans.MfrDate = Nothing Then Mpurchasetrans.MfrDate = PurchaseTrans.MfrDate
                            ' The raw SeriesName parameter is stored here rather than a series
                            ' field read from the line.
                            Mpurchasetrans.InvoiceSeries = SeriesName
                            Mpurchasetrans.ConvFactor = PurchaseTrans.ConvFactor
                            Mpurchasetrans.ModifyNumber = ModNumber
                            Mpurchasetrans.MainProductCode = PurchaseTrans.MainProductCode
                            Mpurchasetrans.FreeProductCode = PurchaseTrans.FreeProductCode
                            Mpurchasetrans.BulkQty = PurchaseTrans.BulkQty
                            Mpurchasetrans.LooseQty = PurchaseTrans.LooseQty
                            Mpurchasetrans.TransNo = PurchaseTrans.TransNo
                            Mpurchasetrans.ProductDiscPercent = PurchaseTrans.ProductDiscPercent
                            Mpurchasetrans.DiscountStockInSchemes = PurchaseTrans.DiscountStockInSchemes
                            Mpurchasetrans.FreeStockInSchemes = PurchaseTrans.FreeStockInSchemes
                            Mpurchasetrans.CESSAount = PurchaseTrans.CESSAmount
                            Mpurchasetrans.TradeDiscPercent = PurchaseTrans.TradeDiscPercent
                            Mpurchasetrans.SconST = PurchaseTrans.SconST
                            ' Gift voucher ranges are archived only for invoices, and only when
                            ' set.
                            If Tid = 3 And Not PurchaseTrans.GiftVoucherRange Is Nothing Then Mpurchasetrans.GiftVoucherRange = PurchaseTrans.GiftVoucherRange
                            ' The three reference fields are copied only when both type and number
                            ' are present, so ReferenceDate is never copied alone.
                            If Not PurchaseTrans.ReferenceType Is Nothing AndAlso Not PurchaseTrans.ReferenceNumber Is Nothing Then
                                Mpurchasetrans.ReferenceNumber = PurchaseTrans.ReferenceNumber
                                Mpurchasetrans.ReferenceDate = PurchaseTrans.ReferenceDate
                                Mpurchasetrans.Referencetype = PurchaseTrans.ReferenceType
                            End If
                            ' Return lines do not carry scheme group and rate fields into the
                            ' archive.
                            If Tid = 4 Then
                            Else
                                Mpurchasetrans.FreeProductCode = PurchaseTrans.FreeProductCode
                                Mpurchasetrans.SchemeGroupId = PurchaseTrans.FreeProductGroupId
                                Mpurchasetrans.Rate1 = PurchaseTrans.Rate1
                                Mpurchasetrans.Rate2 = PurchaseTrans.Rate2
                            End If

                            ' Scheme code, free VAT and the original units are copied for every
                            ' document type, returns included.
                            Mpurchasetrans.FreeSchemeCode = PurchaseTrans.FreeSchemeCode
                            Mpurchasetrans.FreeVat = PurchaseTrans.FreeVat
                            Mpurchasetrans.OriginalPurchaseUnit = PurchaseTrans.OriginalPurchaseUnit
                            Mpurchasetrans.OriginalSaleUnit = PurchaseTrans.OriginalSaleUnit
                            ' The unique reference is archived only when it is not null, "0" or
                            ' blank.
                            If Not IsDBNull(PurchaseTrans.UniqueRefNumber) AndAlso Not PurchaseTrans.UniqueRefNumber = "0" AndAlso Not PurchaseTrans.UniqueRefNumber = "" Then
                                ' UniqueRefDate is copied only with a usable UniqueRefNumber, so
                                ' an archived line never has the date without its number.
                                Mpurchasetrans.UniqueRefNumber = PurchaseTrans.UniqueRefNumber
                                Mpurchasetrans.UniqueRefDate = PurchaseTrans.UniqueRefDate
                            End If
                            Mpurchasetrans.Update()
                        Next
                    End If
                    ' Unlike the archive filter, this one has no validity condition, so the header
                    ' loads whether or not it is already cancelled.
                    strBatch = "GrnNumber=" & GRNNumber & " and GrnDate='" & FormatDateParameter(GRNDate) & "'and SeriesTransId=" & Tid & " and InvoiceSeries='" & SeriesNameLiteral & "'"
                    ' IndentInfo supplies the GRN date for every month filter, the supplier code,
                    ' and the amounts used in the balance reversals.
                    IndentInfo = New IndentInformation(strBatch, connection, transaction, False)

                    ' Re-checked on the full header; a header already marked invalid aborts the
                    ' whole modification and rolls back.
                    If IndentInfo.TransactionValidity Then

                        ' A cancelled purchase return gets no message, only the rollback.
                        If Tid = 3 Then
                            XtraMessageBox.Show("Invoice Already Cancelled! Cann't Be Modified", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)

                        ElseIf Tid = 12 Then
                            XtraMessageBox.Show("Transfer In Already Cancelled! Cann't Be Modified", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                        ' Dt and ObjDs still hold the last query assigned to them and are disposed
                        ' before the rollback.
                        Dt.Dispose()
                        ObjDs.Dispose()
                        transaction.Rollback()
                        Return False

                    Else
                        ObjDs = New DataSet
                        Dt = New DataTable

                        Ds5 = New DataSet
                        DaTtable5 = New DataTable

                        ' The terminal 1 counter of the series with TransId 17 is read here and
                        ' written back near the end as Transn - 1, which restores the value read
                        ' now. For example, if GetLastCode returns 57, Transn is 58 and LastBillNo
                        ' is saved as 57.
                        NumberSeriess = New NumberSeries("TransId=17", connection, transaction, False)
                        Dim NumberSeriesT As New NumberSeries4Terminal(connection, transaction)
                        Dim Transn As Integer = NumberSeries4Terminal.GetLastCode(connection, transaction, "TerminalNo=1 and SeriesName='" & NumberSeriess.SeriesName & "'") + 1

                        ' Invoices and transfer-ins share the line reversal below; the Else branch
                        ' handles purchase returns.
                        If Tid = 3 Or Tid = 12 Then
                            ' Cancel PurchaseTrans - delete PurchaseTrans 
                            ' update Stock in Batch - minus stock

                            Ds1 = New DataSet
                            Dt1 = New DataTable
                            ' All view columns are read, because the reversal needs the reference,
                            ' division, unique-reference and TransNo fields as well as the
                            ' quantities.
                            strBatch = "Select * from dvw_PurchaseTrans where GrnNumber=" & GRNNumber & " and GrnDate='" & FormatDateParameter(GRNDate) & "'and SeriesTransId=" & Tid & " and InvoiceSeries='" & SeriesNameLiteral & "'"
                            Ds1 = GetDataSet4Query(strBatch)
                            Dt1 = Ds1.Tables(0)
                            Dim ProgTransDemapCheck As Boolean
                            ' With no lines, every stock, supplier and note step in this block is
                            ' skipped. The tax breakup, credit/debit rows, terminal counter and
                            ' header are still removed afterwards.
                            If Dt1.Rows.Count > 0 Then
                                ' For invoices, pending supplier DCs must be restored before any
                                ' line is reversed. If RestorePendingSupplierDc returns False,
                                ' this whole block is skipped, including the supplier and
                                ' credit/debit note steps; the steps after the block still run.
                                If Tid <> 12 AndAlso Not RestorePendingSupplierDc(GRNNumber, GRNDate, SeriesName, connection, transaction, False) Then
                                    ProgTransDemapCheck = False
                                Else
                                    ' This is True for every transfer-in, because AndAlso never
                                    ' calls RestorePendingSupplierDc when Tid is 12.
                                    ProgTransDemapCheck = True
                                End If
                                If ProgTransDemapCheck Then
                                    For i1 = 0 To Dt1.Rows.Count - 1
                                        ' Val converts the row values, and the Long codes then key
                                        ' the month loop and the stock value calls for this line.
                                        ProductCode = Val(Dt1.Rows(i1)("ProductCode"))
                                        BatchCode = Val((Dt1.Rows(i1)("BatchCode")))
                                        ' Stock is counted in base units as (received + free) ×
                                        ' purchase unit. For example, 10 packs received with 2
                                        ' free at 12 units a pack gives TotalStock 144 and
                                        ' TotalFreeStock 24.
                                        If IsDBNull(Dt1.Rows(i1)(4)) Then
                                            TotalStock = Val(Dt1.Rows(i1)("StockReceived")) * Val(Dt1.Rows(i1)("PurchaseUnit"))
                                        Else
                                            TotalStock = Val(Dt1.Rows(i1)("StockReceived")) * Val(Dt1.Rows(i1)("PurchaseUnit")) + Val(Dt1.Rows(i1)("FreeQty")) * Val(Dt1.Rows(i1)("PurchaseUnit"))
                                            TotalFreeStock = Val(Dt1.Rows(i1)("FreeQty")) * Val(Dt1.Rows(i1)("PurchaseUnit"))
                                        End If

                                        ' The product record supplies IsGiftVoucherProducts and
                                        ' AllowNegativeStock for this line.
                                        Product = New Product("ProductCode=" & ProductCode, connection, transaction, False)
                                        ' The full line supplies totals, Invstatus and
                                        ' ProductDiscPercent here. It also supplies its batch,
                                        ' date, ID and quantities to the month-end loop.
                                        PurchaseTrans = New PurchaseTrans("Id=" & Val(Dt1.Rows(i1)("ID")), connection, transaction, False)
                                        ' These are the product statistics for the GRN's month,
                                        ' and the row is created if it is missing.
                                        strBatch = "ProductCode=" & Val(Dt1.Rows(i1)("ProductCode")) & " and MonthOfStatistics='" & Format(IndentInfo.Grndate, "MM/01/yy") & "'"
                                        Try
                                            ' Only the not-found exception is handled: the month
                                            ' row is created and loaded again with the same
                                            ' filter. Any other error reaches the outer handlers
                                            ' and rolls everything back.
                                            ProductTrans = New ProductTrans(strBatch, connection, transaction, True)
                                        Catch ex As ProductTransNotFoundException
                                            CreateProductTrans(IndentInfo.Grndate, Val(Dt1.Rows(i1)("ProductCode")), connection, transaction)
                                            ProductTrans = New ProductTrans(strBatch, connection, transaction, True)
                                        End Try
                                        If Tid = 3 Then
                                            ' PurchaseTransactionCount never drops below zero; the
                                            ' quantity and value fields have no such floor.
                                            If Not ProductTrans.PurchaseTransactionCount <= 0 Then
                                                ' For example, a count of 3 becomes 2, and a count
                                                ' of 0 stays 0.
                                                ProductTrans.PurchaseTransactionCount -= 1
                                            End If
                                            ' For example, TotalStock 144 and Totalamount 1200
                                            ' lower PurchaseQuantity and
                                            ' PurchaseQuantityWithoutReturn by 144, and both value
                                            ' fields by 1200.
                                            ProductTrans.PurchaseQuantity -= TotalStock
                                            ProductTrans.PurchaseValue -= PurchaseTrans.Totalamount
                                            ProductTrans.PurchaseVAT -= PurchaseTrans.Totaltax
                                            ProductTrans.PurchaseValueWithoutReturn -= PurchaseTrans.Totalamount
                                            ProductTrans.PurchaseVATWithoutReturn -= PurchaseTrans.Totaltax
                                            ProductTrans.PurchaseQuantityWithoutReturn -= TotalStock
                                            ' Replacement ("RP") lines also reduce the replacement
                                            ' quantity, which stops at zero.
                                            If PurchaseTrans.Invstatus = "RP" Then
                                                ' For example, a PurchaseReplacementQty of 100 less
                                                ' a line of 144 would be -44, so it is set to 0.
                                                ProductTrans.PurchaseReplacementQty -= TotalStock
                                                If ProductTrans.PurchaseReplacementQty < 0 Then ProductTrans.PurchaseReplacementQty = 0
                                            End If
                                        Else
                                            ' Transfer-ins lower only quantity, VAT and value;
                                            ' they have no transaction count or replacement
                                            ' quantity to reverse.
                                            ProductTrans.TransferInQuantity -= TotalStock
                                            ProductTrans.TransferInVAT -= PurchaseTrans.Totaltax
                                            ProductTrans.TransferInValue -= PurchaseTrans.Totalamount
                                        End If
                                        ' A gift voucher line can be reversed only if its voucher
                                        ' batch has not been billed. Once the batch is cancelled,
                                        ' the statistics are saved, the line is deleted and the
                                        ' batch and month-end work is skipped. Any failure rolls
                                        ' back everything and returns False.
                                        If Tid = 3 AndAlso Product.IsGiftVoucherProducts Then
                                            ' The view row itself is handed to the gift voucher
                                            ' check and cancel calls.
                                            If Not CheckGiftVoucherBatch(connection, transaction, Dt1.Rows(i1)) Then
                                                transaction.Rollback()
                                                XtraMessageBox.Show("Gift Voucher Already Billed! Modification Not Allowed!" & Val(Dt1.Rows(i1)(0)), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                Return False
                                            Else
                                                If CancellGiftVoucherBatch(connection, transaction, Dt1.Rows(i1)) Then
                                                    Try
                                                        ProductTrans.Update()
                                                        ProductTrans.UpdateStockValue(Format(GetDate(), "01/MM/yy"), ProductCode, connection, transaction)
                                                        PurchaseTrans.Delete()
                                                        ' Continue For skips the ProductTrans.Update and
                                                        ' PurchaseTrans.Delete at the end of the loop body,
                                                        ' which is why both are done here first.
                                                        Continue For
                                                    Catch ex As Exception
                                                        transaction.Rollback()
                                                        XtraMessageBox.Show("Gift Voucher Product Modification Falied!" & Val(Dt1.Rows(i1)("ProductCode")), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                        Return False
                                                    End Try
                                                Else
                                                    transaction.Rollback()
                                                    XtraMessageBox.Show("Gift Voucher Product Modification Falied!" & Val(Dt1.Rows(i1)("ProductCode")), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                    Return False
                                                End If
                                            End If
                                        Else

                                            ' For example, 10 packs received at 12 units a pack
                                            ' give an iBatchDisamt of 120; free quantity is not
                                            ' included.
                                            If Not PurchaseTrans.ProductDiscPercent = 0 Then
                                                iBatchDisamt = (Val(Dt1.Rows(i1)("StockReceived")) * Val(Dt1.Rows(i1)("PurchaseUnit")))
                                            End If

                                            ' Lines whose ReferenceType is "DC" take the other
                                            ' branch, where their stock goes back into DC
                                            ' temporary stock instead of being subtracted from
                                            ' batch stock.
                                            Dim Swithch As Boolean = False
                                            ' A null ReferenceType leaves Swithch False, so the
                                            ' line is handled as an ordinary receipt.
                                            If Not IsDBNull(Dt1.Rows(i1)("ReferenceType")) Then
                                                If Dt1.Rows(i1)("ReferenceType") = "DC" Then Swithch = True Else Swithch = False
                                            End If

                                            Batches = New Batch("BatchCode=" & Val(Dt1.Rows(i1)("BatchCode")), connection, transaction, False, False)
                                            If Not Swithch Then
                                                ' Among non-DC lines, invoices handle returns within
                                                ' the invoice and division statistics. Transfer-ins
                                                ' go to the Else branch, which handles only
                                                ' temporary stock.
                                                If Tid = 3 Then
                                                    ' On an invoice, a negative line without a reference
                                                    ' number counts as a return inside the invoice.
                                                    ' Reversing it adds its negated quantity, value and
                                                    ' tax to the return totals and leaves division and
                                                    ' temporary stock alone.
                                                    If TotalStock < 0 And IsDBNull(Dt1.Rows(i1)("ReferenceNumber")) Then
                                                        ' For example, a line with TotalStock -24 and
                                                        ' TotalAmount -300 raises PurchaseReturnQuantity by
                                                        ' 24 and PurchaseReturnValue by 300.
                                                        ProductTrans.PurchaseReturnQuantity += TotalStock * -1
                                                        ProductTrans.PurchaseReturnValue += Dt1.Rows(i1)("TotalAmount") * -1
                                                        ProductTrans.PurchaseReturnVAT += Dt1.Rows(i1)("TotalTax") * -1

                                                    Else

                                                        ' Division statistics are reversed only for lines
                                                        ' with a division. The previous-day fields change
                                                        ' for a GRN before today, and the today fields for a
                                                        ' GRN dated today.
                                                        If Not IsDBNull(Dt1.Rows(i1)("DivisionCode")) AndAlso Dt1.Rows(i1)("DivisionCode") <> "" Then
                                                            If GRNDate < GetDate() Then
                                                                ' For example, TotalTax 50 and TotalAmount 1000
                                                                ' build
                                                                ' "PurchaseTaxcollecteduptopreviousday=PurchaseTaxcollecteduptopreviousday-50,
                                                                ' Purchasevaluepreviousday=Purchasevaluepreviousday-1000"
                                                                ' for the GRN month's division row.
                                                                DivStr = "DivisionCode='" & Dt1.Rows(i1)("DivisionCode") & "'"
                                                                DivStr = DivStr & " And MonthOfStatistics='" & Format(IndentInfo.Grndate, "MM/01/yy") & "'"
                                                                strCustomerCode = "PurchaseTaxcollecteduptopreviousday=PurchaseTaxcollecteduptopreviousday-" & Dt1.Rows(i1)("TotalTax")
                                                                strCustomerCode = strCustomerCode & ", Purchasevaluepreviousday=Purchasevaluepreviousday-" & Dt1.Rows(i1)("TotalAmount")
                                                                Update("DivisionTrans", strCustomerCode, connection, transaction, DivStr)
                                                            End If
                                                            ' The two day cases are exclusive: a GRN before
                                                            ' today updates the previous-day fields, and one
                                                            ' dated today updates today's fields.
                                                            If GRNDate = GetDate() Then
                                                                DivStr = "DivisionCode='" & Dt1.Rows(i1)("DivisionCode") & "'"
                                                                DivStr = DivStr & " And MonthOfStatistics='" & Format(IndentInfo.Grndate, "MM/01/yy") & "'"
                                                                strCustomerCode = "PurchaseTaxCollectedToday=PurchaseTaxCollectedToday-" & Dt1.Rows(i1)("TotalTax")
                                                                strCustomerCode = strCustomerCode & ", PurchaseValueToday=PurchaseValueToday-" & Dt1.Rows(i1)("TotalAmount")
                                                                Update("DivisionTrans", strCustomerCode, connection, transaction, DivStr)
                                                            End If
                                                            ' When the GRN is from an earlier month, the
                                                            ' previous-month totals of every later month also
                                                            ' included this line and are reduced.
                                                            If GRNDate < Format(GetDate(), "MM/01/yy") Then
                                                                DivStr = "DivisionCode='" & Dt1.Rows(i1)("DivisionCode") & "'"
                                                                DivStr = DivStr & " And MonthOfStatistics>'" & Format(IndentInfo.Grndate, "MM/01/yy") & "'"
                                                                strCustomerCode = "PurchaseTaxCollectedUptoPreviousMonth=PurchaseTaxCollectedUptoPreviousMonth-" & Dt1.Rows(i1)("TotalTax")
                                                                strCustomerCode = strCustomerCode & ", PurchaseValuePreviousMonth=PurchaseValuePreviousMonth-" & Dt1.Rows(i1)("TotalAmount")
                                                                Update("DivisionTrans", strCustomerCode, connection, transaction, DivStr)
                                                            End If
                                                            DivStr = "DivisionCode='" & Dt1.Rows(i1)("DivisionCode") & "'"
                                                            DivStr = DivStr & " And MonthOfStatistics>='" & Format(IndentInfo.Grndate, "MM/01/yy") & "'"
                                                            Update("DivisionTrans", strCustomerCode, connection, transaction, DivStr)
                                                        End If

                                                        ' A negative tempQty is stock from this line already
                                                        ' taken through temporary stock on an invoice. That
                                                        ' part is removed from TotalStock and handed back
                                                        ' through the temporary-stock records, so it is not
                                                        ' subtracted from the batch as well. For example,
                                                        ' TotalStock 144 with tempQty -20 leaves 124 to
                                                        ' subtract, and TemporaryStock in the GRN month and
                                                        ' later drops by 20 but never below zero.
                                                        tempQty = GetAdjustedTempStkInInvoice(Dt1.Rows(i1)("TransNo"), GRNDate, ProductCode, BatchCode, connection, transaction)
                                                        ' A zero or positive tempQty changes nothing here,
                                                        ' and TotalStock keeps its full value.
                                                        If tempQty < 0 Then
                                                            TotalStock = TotalStock + tempQty
                                                            ProductTrans.TemporaryStock = ProductTrans.TemporaryStock + Math.Abs(tempQty)
                                                            UpdateTempStock(Val(Dt1.Rows(i1)("BatchCode")), Math.Abs(tempQty), Invno, Format(GRNDate, "dd/MM/yy"), "P", connection, transaction, 0, 0, 0, 0, 2, "", GRNDate, 0)
                                                            strBatch = "TemporaryStock=(Case When TemporaryStock- " & Math.Abs(tempQty) & ">0 Then TemporaryStock-" & Math.Abs(tempQty) & " Else 0 End)"
                                                            strFinalQuery = "ProductCode=" & Dt1.Rows(i1)("ProductCode")
                                                            strFinalQuery = strFinalQuery & " And MonthOfStatistics>='" & Format(IndentInfo.Grndate, "MM/01/yy") & "'"
                                                            Update("ProductTrans", strBatch, connection, transaction, strFinalQuery)
                                                        End If
                                                    End If
                                                Else
                                                    ' Transfer-in lines get only the temporary-stock
                                                    ' handling, with no division statistics and no
                                                    ' return-within-invoice case.
                                                    tempQty = GetAdjustedTempStkInInvoice(Dt1.Rows(i1)("TransNo"), GRNDate, ProductCode, BatchCode, connection, transaction)

                                                    If tempQty < 0 Then

                                                        TotalStock = TotalStock + tempQty
                                                        ProductTrans.TemporaryStock = ProductTrans.TemporaryStock + Math.Abs(tempQty)
                                                        UpdateTempStock(Val(Dt1.Rows(i1)("BatchCode")), Math.Abs(tempQty), Invno, Format(GRNDate, "dd/MM/yy"), "P", connection, transaction, 0, 0, 0, 0, 2, "", GRNDate, 0)
                                                        strBatch = "TemporaryStock=(Case When TemporaryStock- " & Math.Abs(tempQty) & ">0 Then TemporaryStock-" & Math.Abs(tempQty) & " Else 0 End)"
                                                        strFinalQuery = "ProductCode=" & Dt1.Rows(i1)("ProductCode")
                                                        strFinalQuery = strFinalQuery & " And MonthOfStatistics>='" & Format(IndentInfo.Grndate, "MM/01/yy") & "'"
                                                        Update("ProductTrans", strBatch, connection, transaction, strFinalQuery)
                                                    End If
                                                End If
                                                ' Batch and product stock change only for positive
                                                ' lines or unreferenced negative lines. A negative
                                                ' line with a reference number changes nothing here.
                                                If (TotalStock > 0) Or (TotalStock < 0 And IsDBNull(Dt1.Rows(i1)("ReferenceNumber"))) Then
                                                    ParameterCollection2 = New MyParameterCollection
                                                    ' The parameters are the line's batch and the GRN
                                                    ' month, converted by FormatDateParameter.
                                                    ParameterCollection2.Add(New MyParameter("@BatchCode", Dt1.Rows(i1)("BatchCode")))
                                                    ParameterCollection2.Add(New MyParameter("@MonthOfStatistics", FormatDateParameter(Format(IndentInfo.Grndate, "MM/01/yy"))))
                                                    ' dsp_GetMinStock returns, for this batch and the
                                                    ' GRN month, the most stock (column 0) and free
                                                    ' stock (column 1) that may be taken off. Unless
                                                    ' negative stock is allowed, anything above it is
                                                    ' not subtracted but moved to temporary stock. For
                                                    ' example, removing 144 units against a ceiling of
                                                    ' 100 takes off 100 and adds tempQty 44 to
                                                    ' TemporaryStock.
                                                    Ds5 = GetDataSet4SP("dsp_GetMinStock", ParameterCollection2, connection, transaction)
                                                    DaTtable5 = Ds5.Tables(0)
                                                    ' Cleared so that the value left from
                                                    ' GetAdjustedTempStkInInvoice is not taken for an
                                                    ' excess held back by the ceiling.
                                                    tempQty = 0
                                                    ' ScfSetting is 1 only when the global "Allow
                                                    ' Negative Stock" option is 1 and the product itself
                                                    ' allows negative stock. With 1, the CASE clauses
                                                    ' below let free, discount and received-free stock
                                                    ' drop below zero; with 0 they stop at zero.
                                                    If Val(GetOptionParameter(1, "Allow Negative Stock", False)) = 1 And Product.AllowNegativeStock Then
                                                        ' The option is read again on every line that
                                                        ' reaches the stock update, not once per document.
                                                        ScfSetting = 1
                                                    Else
                                                        ScfSetting = 0
                                                    End If
                                                    If TotalStock > Ds5.Tables(0).Rows(0)(0) And ScfSetting = 0 Then
                                                        MinStockExceeded = True
                                                        ' With ScfSetting 1, nothing is held back and the
                                                        ' whole TotalStock is subtracted, even past the
                                                        ' ceiling.
                                                        tempQty = TotalStock - Ds5.Tables(0).Rows(0)(0)
                                                        TotalStock = Ds5.Tables(0).Rows(0)(0)
                                                    Else
                                                        MinStockExceeded = False
                                                    End If
                                                    tempFreeStock = 0
                                                    ' For example, TotalFreeStock 24 against a
                                                    ' free-stock ceiling of 10 subtracts 10 and leaves a
                                                    ' tempFreeStock of 14 for TempFreeStock.
                                                    If TotalFreeStock > Ds5.Tables(0).Rows(0)(1) And ScfSetting = 0 Then
                                                        tempFreeStock = TotalFreeStock - Ds5.Tables(0).Rows(0)(1)
                                                        TotalFreeStock = Ds5.Tables(0).Rows(0)(1)
                                                    End If

                                                    ' These change the loaded GRN-month object and are
                                                    ' saved by its Update near the end of the line.
                                                    ProductTrans.DiscountStock -= iBatchDisamt
                                                    ProductTrans.DiscountStockPurchase -= iBatchDisamt
                                                    ' Stock is subtracted with no floor, while FreeStock
                                                    ' and DisStock stop at zero unless ScfSetting is 1.
                                                    ' The same clause is applied to MonthEndBatches from
                                                    ' the GRN month on, and to Batches and H_Batches.
                                                    strBatch = "Stock=IsNull(Stock,0) - " & TotalStock _
                                                                        & ", FreeStock=(Case When IsNull(FreeStock,0)- " & TotalFreeStock & ">0 Or " & ScfSetting & "=1 Then IsNull(FreeStock,0)- " & TotalFreeStock & " Else 0 End)" _
                                                                     & ", DisStock=(Case When IsNull(DisStock,0)- " & iBatchDisamt & ">0 Or " & ScfSetting & "=1 Then IsNull(DisStock,0)- " & iBatchDisamt & " Else 0 End)"
                                                    strFinalQuery = "BatchCode=" & Dt1.Rows(i1)("BatchCode")
                                                    strFinalQuery = strFinalQuery & " And MonthOfStatistics>='" & Format(IndentInfo.Grndate, "MM/01/yy") & "'"
                                                    ' The same clause is applied three times: to
                                                    ' month-end rows from the GRN month on, then to the
                                                    ' live batch, then to its history row, the last two
                                                    ' matched by BatchCode alone.
                                                    Update("MonthEndBatches", strBatch, connection, transaction, strFinalQuery)
                                                    Update("Batches", strBatch, connection, transaction, "BatchCode=" & Dt1.Rows(i1)("BatchCode"))
                                                    Update("H_Batches", strBatch, connection, transaction, "BatchCode=" & Dt1.Rows(i1)("BatchCode"))

                                                    ' On product months, the received-free counter is
                                                    ' reduced by the same free amount as
                                                    ' FreeStockInHand, with the same floor.
                                                    strBatch = "StockInHand=IsNull(StockInHand,0) - " & TotalStock _
                                                                        & ", FreeStockInHand=(Case When IsNull(FreeStockInHand,0)- " & TotalFreeStock & ">0 Or " & ScfSetting & "=1 Then IsNull(FreeStockInHand,0)- " & TotalFreeStock & " Else 0 End)" _
                                                                     & ", DiscountStock=(Case When IsNull(DiscountStock,0)- " & iBatchDisamt & ">0 Or " & ScfSetting & "=1 Then IsNull(DiscountStock,0)- " & iBatchDisamt & " Else 0 End)" _
                                                                     & ", FreeStockReceivedOnPurchase=(Case When IsNull(FreeStockReceivedOnPurchase,0)- " & TotalFreeStock & ">0 Or " & ScfSetting & "=1 Then ISNull(FreeStockReceivedOnPurchase,0)- " & TotalFreeStock & " Else 0 End)"
                                                    strFinalQuery = "ProductCode=" & Dt1.Rows(i1)("ProductCode")
                                                    strFinalQuery = strFinalQuery & " And MonthOfStatistics>='" & Format(IndentInfo.Grndate, "MM/01/yy") & "'"
                                                    ' For example, with TotalStock 124, every product
                                                    ' month from the GRN month on loses 124 from
                                                    ' StockInHand.
                                                    Update("ProductTrans", strBatch, connection, transaction, strFinalQuery)

                                                    ' Opening Stock of the following months
                                                    strBatch = "OpeningStock=IsNull(OpeningStock,0) - " & TotalStock
                                                    strFinalQuery = "ProductCode=" & Dt1.Rows(i1)("ProductCode")
                                                    ' Only strictly later months are changed, because
                                                    ' the GRN month's opening stock never included this
                                                    ' receipt.
                                                    strFinalQuery = strFinalQuery & " And MonthOfStatistics>'" & Format(IndentInfo.Grndate, "MM/01/yy") & "'"
                                                    ' For example, a March GRN of 124 units lowers
                                                    ' OpeningStock by 124 in April and in every later
                                                    ' month row that exists.
                                                    Update("ProductTrans", strBatch, connection, transaction, strFinalQuery)


                                                    ' The part held back by the ceiling goes to
                                                    ' TemporaryStock on the product months, the batch,
                                                    ' its history and the month-end batches.
                                                    If tempQty > 0 Then

                                                        ' Unlike the earlier temporary-stock calls, this one
                                                        ' records the line's TransNo and passes the GRN date
                                                        ' twice as a dd/MM/yy string.
                                                        UpdateTempStockNoScope(Val(Dt1.Rows(i1)("BatchCode")), tempQty, Dt1.Rows(i1)("TransNo"), Format(GRNDate, "dd/MM/yy"), "P", connection, transaction, 0, 0, 0, 0, 2, "", Format(GRNDate, "dd/MM/yy"), 0)
                                                        strBatch = "TemporaryStock=IsNull(TemporaryStock,0)+" & tempQty

                                                        strFinalQuery = "ProductCode=" & Dt1.Rows(i1)("ProductCode")
                                                        strFinalQuery = strFinalQuery & " And MonthOfStatistics>='" & Format(IndentInfo.Grndate, "MM/01/yy") & "'"
                                                        Update("ProductTrans", strBatch, connection, transaction, strFinalQuery)

                                                        strBatch = "TemporaryStock=IsNull(TemporaryStock,0)+" & tempQty
                                                        strFinalQuery = "BatchCode=" & Dt1.Rows(i1)("BatchCode")

                                                        ' Batches and H_Batches take the held-back amount
                                                        ' with no month filter.
                                                        Update("Batches", strBatch, connection, transaction, strFinalQuery)
                                                        Update("H_Batches", strBatch, connection, transaction, strFinalQuery)

                                                        ' Only the month-end batch update is limited to the
                                                        ' GRN month and later; Batches and H_Batches match
                                                        ' on BatchCode alone.
                                                        strFinalQuery = strFinalQuery & " And MonthOfStatistics>='" & Format(IndentInfo.Grndate, "MM/01/yy") & "'"


                                                        Update("MonthEndBatches", strBatch, connection, transaction, strFinalQuery)
                                                    End If
                                                    ' Held-back free stock is added only to the product
                                                    ' months' TempFreeStock; batch rows get no
                                                    ' free-stock counterpart.
                                                    If tempFreeStock > 0 Then
                                                        strBatch = "TempFreeStock=IsNull(TempFreeStock,0)+" & tempFreeStock
                                                        strFinalQuery = "ProductCode=" & Dt1.Rows(i1)("ProductCode")
                                                        strFinalQuery = strFinalQuery & " And MonthOfStatistics>='" & Format(IndentInfo.Grndate, "MM/01/yy") & "'"
                                                        Update("ProductTrans", strBatch, connection, transaction, strFinalQuery)
                                                    End If
                                                End If

                                            Else

                                                ' A DC line whose UniqueRefNumber points to a valid
                                                ' sale bill (not null, blank or "0") has that sale
                                                ' information and its history removed. NoNeed then
                                                ' suppresses the UpdateTempStock call below.
                                                If Not IsDBNull(Dt1.Rows(i1)("UniqueRefNumber")) AndAlso Dt1.Rows(i1)("UniqueRefNumber") <> "" AndAlso Dt1.Rows(i1)("UniqueRefNumber") <> "0" Then
                                                    ' The sale is matched by bill number, date as
                                                    ' MM/dd/yy and TransactionValidity=0, while the
                                                    ' deletes below match on number and date only.
                                                    Ds5 = GetDataSet4Query("Select * From dvw_ProductSaleInformation Where BNumber='" & Dt1.Rows(i1)("UniqueRefNumber") & "' And TransactionDate='" & Format(Dt1.Rows(i1)("UniqueRefDate"), "MM/dd/yy") & "' And TransactionValidity=0", connection, transaction)
                                                    ' The deletes run only when the query returned a
                                                    ' table with at least one row.
                                                    If Not Ds5.Tables.Count <= 0 AndAlso Ds5.Tables(0).Rows.Count > 0 Then
                                                        Delete("ProductSaleInformation", connection, transaction, "BNumber='" & Dt1.Rows(i1)("UniqueRefNumber") & "' And TransactionDate='" & Format(Dt1.Rows(i1)("UniqueRefDate"), "MM/dd/yy") & "'")
                                                        Delete("H_ProductSaleInformation", connection, transaction, "BNumber='" & Dt1.Rows(i1)("UniqueRefNumber") & "' And TransactionDate='" & Format(Dt1.Rows(i1)("UniqueRefDate"), "MM/dd/yy") & "'")
                                                        NoNeed = True
                                                    End If
                                                End If

                                                ' When no sale was removed, the full TotalStock is
                                                ' recorded as temporary stock against Invno.
                                                If Not NoNeed Then UpdateTempStock(Dt1.Rows(i1)("BatchCode"), TotalStock, Invno, GRNDate, "P", connection, transaction, 0, 0, 0, 0, 0, "", GRNDate, 0)
                                                ' The DC line's full TotalStock returns to both
                                                ' DCTemporaryStock and TemporaryStock. This applies
                                                ' to the batch, its history, its month-end rows from
                                                ' the GRN month on, and the product months from the
                                                ' GRN month on.
                                                strBatch = "DCTemporaryStock=IsNull(DCTemporaryStock,0)+" & TotalStock
                                                strBatch = strBatch & ", TemporaryStock=IsNull(TemporaryStock,0)+" & TotalStock
                                                strFinalQuery = "BatchCode=" & Dt1.Rows(i1)("BatchCode")
                                                strFinalQuery = strFinalQuery & " And MonthOfStatistics>='" & Format(IndentInfo.Grndate, "MM/01/yy") & "'"
                                                ' The DC clause goes to the month-end batches from
                                                ' the GRN month on, then to Batches and H_Batches by
                                                ' code, then to the product months.
                                                Update("MonthEndBatches", strBatch, connection, transaction, strFinalQuery)
                                                Update("Batches", strBatch, connection, transaction, "BatchCode=" & Dt1.Rows(i1)("BatchCode"))
                                                Update("H_Batches", strBatch, connection, transaction, "BatchCode=" & Dt1.Rows(i1)("BatchCode"))
                                                strBatch = "DCTemporaryStock=ISNull(DCTemporaryStock,0)+" & TotalStock
                                                strBatch = strBatch & ", TemporaryStock=IsNull(TemporaryStock,0)+" & TotalStock
                                                strFinalQuery = "ProductCode=" & Dt1.Rows(i1)("ProductCode")
                                                strFinalQuery = strFinalQuery & " And MonthOfStatistics>='" & Format(IndentInfo.Grndate, "MM/01/yy") & "'"
                                                Update("ProductTrans", strBatch, connection, transaction, strFinalQuery)
                                            End If
                                        End If
                                        ' Writes every in-memory change made to the GRN-month
                                        ' statistics row for this line: counts, quantities,
                                        ' values, return fields, discount stock and temporary
                                        ' stock.
                                        ProductTrans.Update()


                                        ' FromDate starts on the first day of the GRN's month, the
                                        ' same month used by every MonthOfStatistics filter above.
                                        FromDate = CDate("01/" & Month(IndentInfo.Grndate) & "/" & Year(IndentInfo.Grndate))

                                        ' Rebuilds month-end data for every month from the GRN
                                        ' month up to, but not including, the current month. A GRN
                                        ' in March reversed in June touches March, April and May;
                                        ' a GRN in the current month skips the loop. Missing
                                        ' MonthEndBatch rows are created before loading.
                                        Do While FromDate < Format(GetDate(), "01/MM/yy")

                                            strFinalQuery = "BatchCode=" & BatchCode & " And MonthOfStatistics='" & Format(FromDate, "MM/01/yy") & "'"
                                            Try
                                                ' As with ProductTrans, only the not-found case is
                                                ' handled: the row is created for that month and
                                                ' batch and loaded again.
                                                Montbat = New MonthEndBatch(strFinalQuery, connection, transaction, True)
                                            Catch ex As MonthEndBatchNotFoundException
                                                CreateMonthEndBatches(FromDate, BatchCode, connection, transaction)
                                                Montbat = New MonthEndBatch(strFinalQuery, connection, transaction, True)
                                            End Try

                                            ' The month-end stock value is recalculated with the
                                            ' ItemCostPercentage option before the row is saved.
                                            Call Montbat.UpdateStockValue(GetOptionParameter(1, "ItemCostPercentage", False))

                                            Montbat.Update()

                                            ' Received and free quantities are passed negated, so
                                            ' the month-end statistics lose this line.
                                            MonthEndBatch.UpdateMonthEndStatistics(FromDate, PurchaseTrans.Batchcode, PurchaseTrans.Grndate, Val(PurchaseTrans.ID), 3, PurchaseTrans.Stockreceived * -1, PurchaseTrans.FreeQty * -1, 0, GetOptionParameter(1, "ItemCostPercentage", False), PurchaseTrans.IsStatisticsUpdated, connection, transaction)
                                            ' The product's stock value for FromDate is
                                            ' recalculated after each month's batch changes.
                                            ProductTrans.UpdateStockValue(FromDate, ProductCode, connection, transaction)

                                            ParameterCollection = New MyParameterCollection
                                            ParameterCollection.Add(New MyParameter("@Pcode", ProductCode))
                                            ParameterCollection.Add(New MyParameter("@Monthofstatistics", FormatDateParameter(FromDate)))
                                            ' The stored procedure recalculates this product's
                                            ' opening stock value for the loop's month.
                                            GetDataSet4SP("dsp_UpdateOPeningStkvalue", ParameterCollection, connection, transaction)

                                            ' For example, a FromDate of 01 March becomes 01
                                            ' April; snapping back to day 1 keeps every iteration
                                            ' on a month start.
                                            FromDate = DateAdd(DateInterval.Month, 1, FromDate)
                                            FromDate = CDate("01/" & Month(FromDate) & "/" & Year(FromDate))
                                        Loop
                                        ' After the loop FromDate is the first day of the current
                                        ' month, so stock values are recalculated for the current
                                        ' month.
                                        Batches = New Batch("BatchCode=" & BatchCode, connection, transaction, False, False)
                                        Batch.UpdateStockValue(BatchCode, GetOptionParameter(1, "ItemCostPercentage", False), connection, transaction)
                                        Batches.BatchCode = Batches.BatchCode
                                        Batches.Update()
                                        ProductTrans.UpdateStockValue(FromDate, ProductCode, connection, transaction)
                                        ' The line is deleted only after the month loop, which
                                        ' still reads its batch, date, ID and quantities.
                                        PurchaseTrans.Delete()

                                    Next
                                    ' Supplier code from the header. For invoices it keys the
                                    ' supplier statistics and the unadjusted-return update below.
                                    Dim PartyCode As String = IndentInfo.Suppliercode
                                    If Tid = 3 Then

                                        ' The supplier's monthly purchase count changes only for a
                                        ' GRN in the current month. Today's value and tax change
                                        ' only for a GRN dated today, and the count never drops
                                        ' below zero.
                                        If Month(GRNDate) = Month(GetDate()) And Year(GRNDate) = Year(GetDate()) Then
                                            ' For example, a PurchaseCount of 5 becomes 4, and a
                                            ' count of 0 stays 0.
                                            strBatch = "PurchaseCount = (Case When PurchaseCount>0 Then PurchaseCount-1 Else 0 End)"
                                            If GRNDate = GetDate() Then
                                                ' Today's figures use the header's gross amount and
                                                ' net tax, not the invoice amount.
                                                strBatch = strBatch & ", Purchasevaluetoday = Purchasevaluetoday - " & IndentInfo.Grossamount
                                                strBatch = strBatch & ", Taxpaidtoday = Taxpaidtoday - " & IndentInfo.Nettax
                                            End If

                                            ' Only the GRN month's supplier row receives these
                                            ' counter changes.
                                            Update("SupplierTrans", strBatch, connection, transaction, "SupplierCode='" & PartyCode & "' and MonthOfStatistics='" & Format(GRNDate, "MM/01/yy") & "'")

                                        End If
                                        ' For credit or payment-mode invoices, the closing balance
                                        ' drops by the invoice amount in the GRN month and later.
                                        ' The opening balance drops in strictly later months,
                                        ' which start from the earlier closing.
                                        If SeriesSettng.isCreditAllowed Or IndentInfo.PaymentMode Then
                                            ' For example, an invoice of 1000 dated in March and
                                            ' reversed in June lowers Closingbalance by 1000 in
                                            ' every row from March on, and OpeningBalance by 1000
                                            ' in every row from April on.
                                            strBatch = "Closingbalance = Closingbalance - " & IndentInfo.Invoiceamount
                                            strBatch = strBatch + ", NoOfPendingInvoices = NoOfPendingInvoices - " & IndentInfo.Invoiceamount
                                            Update("SupplierTrans", strBatch, connection, transaction, "SupplierCode='" & PartyCode & "' and MonthOfStatistics>='" & Format(GRNDate, "MM/01/yy") & "'")
                                            strBatch = "OpeningBalance = OpeningBalance - " & IndentInfo.Invoiceamount
                                            Update("SupplierTrans", strBatch, connection, transaction, "SupplierCode='" & PartyCode & "' and MonthOfStatistics>'" & Format(GRNDate, "MM/01/yy") & "'")
                                        End If

                                    End If
                                    ' ReferenceNumber is this document's number and is used to
                                    ' release its notes. Invno is rebuilt from Globe's series, GRN
                                    ' number and date. It is used only to collect notes with
                                    ' series transaction ids 26 and 27 into
                                    ' SCreditDebitNoteCollection, which is Nothing when none
                                    ' match.
                                    Dim ReferenceNumber As String = SeriesName & "01" & Format(GRNNumber, "000000")

                                    Invno = Globe.SeriesName & "01" & Format(Val(Globe.GrnNo), "000000")
                                    Dim DS4 As New DataSet
                                    ' The reference number is escaped for the SQL literal, and the
                                    ' date is formatted as MM/dd/yy.
                                    strBatch = "Select Transno,TransactionDate from ScreditDebitNote where SeriesTransId in (26,27) and  ReferenceInvoice='" & Invno.Replace("'", "''") & "' and ReferenceDate='" & Format(Globe.GrnDate, "MM/dd/yy") & "' "

                                    DS4 = GetDataSet4Query(strBatch)
                                    If DS4.Tables(0).Rows.Count > 0 Then
                                        ' A fresh Collection replaces any earlier one and receives
                                        ' the TransNo of each matching note, without keys and in
                                        ' row order.
                                        SCreditDebitNoteCollection = New Microsoft.VisualBasic.Collection
                                        Dim f As Int16
                                        For f = 0 To DS4.Tables(0).Rows.Count - 1
                                            SCreditDebitNoteCollection.Add(DS4.Tables(0).Rows(f)("TransNo"))
                                        Next
                                    Else
                                        SCreditDebitNoteCollection = Nothing
                                    End If

                                    ' Notes attached to this document get status 0 and a cleared
                                    ' reference.
                                    Update("SCreditDebitNote", "Status=0,ReferenceDate=Null,ReferenceInvoice=''", connection, transaction, "ReferenceDate = '" & Format(GRNDate, "MM/dd/yy") & "' and ReferenceInvoice = '" & ReferenceNumber.Replace("'", "''") & "'")
                                    If Tid = 3 Then
                                        ' Called only for invoices, and in this order: first with
                                        ' the document number, then with the supplier code.
                                        CancelUnAdjustedRetrun(ReferenceNumber, connection, transaction)
                                        UpdateUnAdjustedRetrun(PartyCode, connection, transaction)
                                    End If
                                End If
                            End If

                        Else
                            ' Cancel Purchase Return
                            Ds1 = New DataSet
                            Dt1 = New DataTable
                            ' Columns by position here are 0 ProductCode, 1 BatchCode, 2
                            ' StockReceived, 3 PurchaseUnit, 4 FreeQty, 5 id, 6 TotalAmount and 7
                            ' TotalTax. The loop below reads most of them by index.
                            Ds1 = GetDataSet4Query("Select ProductCode,BatchCode,StockReceived,PurchaseUnit,FreeQty,id,TotalAmount,TotalTax from dvw_PurchaseTrans where GrnNumber=" & GRNNumber & " and GrnDate='" & FormatDateParameter(GRNDate) & "' and SeriesTransId=" & 4 & " and InvoiceSeries='" & SeriesNameLiteral & "'")
                            Dt1 = Ds1.Tables(0)
                            If Dt1.Rows.Count > 0 Then
                                ' Purchase returns can be modified only in the month they were
                                ' made; otherwise everything is rolled back.
                                If Month(GRNDate) = Month(GetDate()) And Year(GRNDate) = Year(GetDate()) Then
                                    ' Val of the row count gives a Double bound, and the Int16
                                    ' index limits the line count as in the invoice loop.
                                    For i1 = 0 To Val(Dt1.Rows.Count) - 1
                                        ProductCode = Val(Dt1.Rows(i1)(0))
                                        BatchCode = Val(Dt1.Rows(i1)(1))
                                        PurchaseTrans = New PurchaseTrans("Id=" & Val(Dt1.Rows(i1)(5)), connection, transaction, False)
                                        PurchaseTrans.TransactionValidity = True
                                        ' In this select, column 4 is FreeQty. In base units the
                                        ' total is (received + free) × purchase unit; for example,
                                        ' 5 received and 1 free at 10 a unit gives 60 and 10.
                                        If IsDBNull(Dt1.Rows(i1)(4)) Then
                                            TotalStock = Val(Dt1.Rows(i1)(2)) + Val(Dt1.Rows(i1)("FreeQty"))
                                            TotalFreeStock = Val(Dt1.Rows(i1)("FreeQty"))
                                        Else
                                            TotalStock = Val(Dt1.Rows(i1)(2)) * Val(Dt1.Rows(i1)(3)) + Val(Dt1.Rows(i1)(4)) * Val(Dt1.Rows(i1)(3))
                                            TotalFreeStock = Val(Dt1.Rows(i1)("FreeQty")) * Val(Dt1.Rows(i1)("PurchaseUnit"))
                                        End If
                                        ' The batch is loaded by code and its stock fields changed
                                        ' in memory; Batches.Update saves them after the
                                        ' statistics step.
                                        Batches = New Batch("BatchCode=" & Val(Dt1.Rows(i1)(1)), connection, transaction, False, False)
                                        ' Totals are negated before adding, so the sign stored on
                                        ' the return line decides whether batch stock goes up or
                                        ' down.
                                        Batches.Stock += TotalStock * -1
                                        Batches.FreeStock += TotalFreeStock * -1
                                        ' Product statistics are changed only when "Live
                                        ' Statistics Update" is 1.
                                        If Val(GetOptionParameter(1, "Live Statistics Update", False)) = 1 Then
                                            ' The statistics row is the one for the return's own
                                            ' month, created if missing.
                                            strBatch = "ProductCode=" & Val(Dt1.Rows(i1)(0)) & " and MonthOfStatistics='" & Format(GRNDate, "MM/01/yy") & "'"
                                            Try
                                                ProductTrans = New ProductTrans(strBatch, connection, transaction, True)
                                            Catch ex As ProductTransNotFoundException
                                                CreateProductTrans(GRNDate, Val(Dt1.Rows(i1)(0)), connection, transaction)
                                                ProductTrans = New ProductTrans(strBatch, connection, transaction, True)
                                            End Try
                                            ' For example, with TotalStock -60 and TotalAmount
                                            ' -600 on the return line, StockInHand,
                                            ' PurchaseReturnQuantity and PurchaseQuantity rise by
                                            ' 60, and PurchaseReturnValue and PurchaseValue rise
                                            ' by 600.
                                            ProductTrans.StockInHand += TotalStock * -1
                                            ProductTrans.PurchaseReturnQuantity += TotalStock * -1
                                            ProductTrans.PurchaseReturnValue += Val(Dt1.Rows(i1)(6)) * -1
                                            ProductTrans.PurchaseReturnVAT += Val(Dt1.Rows(i1)(7)) * -1
                                            ProductTrans.PurchaseQuantity += TotalStock * -1
                                            ProductTrans.PurchaseValue += Val(Dt1.Rows(i1)(6)) * -1
                                            ProductTrans.PurchaseVAT += Val(Dt1.Rows(i1)(7)) * -1
                                            ProductTrans.Update()
                                        End If
                                        ' Written after the optional statistics step, so batch
                                        ' stock changes even when live statistics are off.
                                        Batches.Update()
                                        ' Values are recalculated for the batch and for the
                                        ' current month's product row, not for the GRN month.
                                        Batch.UpdateStockValue(BatchCode, GetOptionParameter(1, "ItemCostPercentage", False), connection, transaction)
                                        ProductTrans.UpdateStockValue(Format(GetDate(), "01/MM/yy"), ProductCode, connection, transaction)
                                        ' The history row is removed before the line itself.
                                        Delete("H_PurchaseTrans", connection, transaction, "Id=" & Val(PurchaseTrans.ID))
                                        ' The line goes right after its history row, before the
                                        ' next line is read.
                                        PurchaseTrans.Delete()
                                    Next
                                Else
                                    XtraMessageBox.Show("Cann't Modify Previous Month Purchase Return!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    transaction.Rollback()
                                    Return False
                                End If
                                IndentInfo.TransactionValidity = True
                                If Not Tid = 12 Then
                                    Dim PartyCode As String = IndentInfo.Suppliercode
                                    Dim ReturnSupplier As New Supplier("SupplierCode='" & PartyCode & "'", connection, transaction, False)
                                    ' Only the GRN month's supplier row is loaded and changed.
                                    ' Because returns are limited to the current month, that is
                                    ' also the current month's row.
                                    Dim ReturnSupplierTrans As New SupplierTrans("SupplierCode='" & PartyCode & "' and MonthOfStatistics='" & Format(GRNDate, "MM/01/yy") & "'", connection, transaction, False)
                                    ' With ReturnAdjustmentMode 1 the unadjusted return count is
                                    ' reduced. Otherwise, when the series allows credit, the
                                    ' closing balance is reversed, and only the GRN month's row
                                    ' changes.
                                    If ReturnSupplier.ReturnAdjustmentMode = 1 Then
                                        ' For example, an UnAdjustedReturnCount of 3 becomes 2.
                                        ReturnSupplierTrans.UnAdjustedReturnCount -= 1
                                        ReturnSupplierTrans.Update()
                                    ElseIf SeriesSettng.isCreditAllowed Then
                                        ' For example, a return of 500 lowers this month's
                                        ' Closingbalance by 500.
                                        ReturnSupplierTrans.Closingbalance += IndentInfo.Invoiceamount * -1
                                        ReturnSupplierTrans.Update()
                                    End If
                                End If
                            End If
                        End If

                        ' Tax breakup rows are removed for every document type.
                        strBatch = "Select TaxCode from TaxInputBreakup where TransactionNo=" & GRNNumber & " and SeriesTransId=" & Tid & " and SeriesName='" & SeriesNameLiteral & "' and  TransactionDate='" & FormatDateParameter(GRNDate) & "'"
                        Ds5 = GetDataSet4Query(strBatch)
                        DaTtable5 = Ds5.Tables(0)
                        ' The delete runs only when the lookup finds at least one row.
                        If DaTtable5.Rows.Count > 0 Then
                            Delete("TaxInputBreakup", connection, transaction, "TransactionNo=" & GRNNumber & " and SeriesTransId=" & Tid & " and SeriesName='" & SeriesNameLiteral & "' and  TransactionDate='" & FormatDateParameter(GRNDate) & "'")
                        End If
                        ' The credit/debit archive applies to invoices and returns; transfer-ins
                        ' skip it.
                        If Not Tid = 12 Then

                            ' Screditdebit Cancellation
                            Dim ScreditDebitCancell As PurchaseCreditDebitInfo
                            Dim HisScreditDebitCancell As MPurchaseCreditDebitInfo

                            ' Each credit/debit row is archived with this round's ModNumber before
                            ' it is deleted.
                            Ds5 = GetDataSet4Query("Select * from dvw_PurchaseCreditDebitInfo where GrnNumber=" & GRNNumber & " and SeriesTransId=" & Tid & " and InvoiceSeries='" & SeriesNameLiteral & "' and Grndate='" & FormatDateParameter(GRNDate) & "'")
                            DaTtable5 = Ds5.Tables(0)
                            If DaTtable5.Rows.Count > 0 Then
                                For Screditdelete = 0 To DaTtable5.Rows.Count - 1

                                    ' Each row is reloaded by its Id within the transaction before
                                    ' it is copied.
                                    ScreditDebitCancell = New PurchaseCreditDebitInfo("Id=" & Val(DaTtable5.Rows(Screditdelete)("Id")), connection, transaction, False, True)

                                    HisScreditDebitCancell = New MPurchaseCreditDebitInfo(connection, transaction)
                                    HisScreditDebitCancell.CreditDebitId = ScreditDebitCancell.CreditDebitId
                                    HisScreditDebitCancell.GrnNumber = ScreditDebitCancell.GrnNumber
                                    HisScreditDebitCancell.GrnDate = ScreditDebitCancell.GrnDate
                                    HisScreditDebitCancell.InvoiceSeries = ScreditDebitCancell.InvoiceSeries
                                    HisScreditDebitCancell.InvStatus = ScreditDebitCancell.InvStatus
                                    HisScreditDebitCancell.Amount = ScreditDebitCancell.Amount
                                    HisScreditDebitCancell.SeriesTransID = ScreditDebitCancell.SeriesTransID

                                    ' ModifyCount uses the same ModNumber as the archived header
                                    ' and lines, which ties this round's records together.
                                    HisScreditDebitCancell.ModifyCount = ModNumber


                                    ' Archived credit/debit rows record the current LoginName as
                                    ' their modifier.
                                    HisScreditDebitCancell.ModifiedBy = LoginName
                                    ' Without its own TransNo, the archived row takes the document
                                    ' number built from its series and GRN number.
                                    If ScreditDebitCancell.TransNo = Nothing Then
                                        ' For example, series PB and GRN 42 give the TransNo
                                        ' PB01000042.
                                        HisScreditDebitCancell.TransNo = ScreditDebitCancell.InvoiceSeries & "01" & Format(ScreditDebitCancell.GrnNumber, "000000")
                                    Else
                                        HisScreditDebitCancell.TransNo = ScreditDebitCancell.TransNo
                                    End If
                                    ' The modified date comes from GetDate, called with this
                                    ' connection and transaction.
                                    HisScreditDebitCancell.ModifiedDate = GetDate(connection, transaction)
                                    HisScreditDebitCancell.Update()
                                    ' The live row is deleted only after its archive copy is
                                    ' written.
                                    ScreditDebitCancell.Delete()
                                Next

                            End If

                        End If
                        ' Puts the terminal counter back to the value read before the reversal.
                        Dim NumberSeriesT1 As NumberSeries4Terminal
                        ' Uses the same terminal and series filter as the earlier GetLastCode
                        ' call.
                        NumberSeriesT1 = New NumberSeries4Terminal("TerminalNo=1 and SeriesName='" & NumberSeriess.SeriesName & "'", connection, transaction, False)


                        NumberSeriesT1.LastBillNo = Transn - 1
                        ' The restored counter is written within the same transaction, so a later
                        ' failure also undoes it.
                        NumberSeriesT1.Update()


                        ' The header goes last, together with its history row. Only then is the
                        ' transaction committed and InvoiceModified set.
                        IndentInfo.Delete()
                        ' The history header row is removed with the same number, type, series and
                        ' date key as the live header.
                        Delete("H_IndentInformation", connection, transaction, "GrnNumber=" & GRNNumber & " and SeriesTransId=" & Tid & " and InvoiceSeries='" & SeriesNameLiteral & "' and Grndate='" & FormatDateParameter(GRNDate) & "'")
                        ' The commit comes before Close, and every refusal path above returns
                        ' False without reaching it.
                        transaction.Commit()
                        connection.Close()
                        ' InvoiceModified is set True only here and False only in the two
                        ' handlers; refusals leave it unchanged.
                        InvoiceModified = True
                        Return True
                    End If
                End If
            Else

                ' The day-limit refusal returns before any transaction exists and leaves
                ' InvoiceModified unchanged.
                Return False

            End If


        Catch ex As UpdationFailedException
            ' UpdationFailedException is caught first, so its inner message is shown instead of
            ' the general one. Both handlers roll back and return False.
            transaction.Rollback()
            XtraMessageBox.Show(ex.InnerExceptionMessage, msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            InvoiceModified = False
            Return False
        Catch ex As Exception
            ' Any other error, such as one from a constructor, update or stored procedure, is
            ' reported with its own message after the same rollback.
            transaction.Rollback()
            XtraMessageBox.Show(ex.Message, msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            InvoiceModified = False
            Return False
        Finally
            ' The connection is closed only when it is still open; after a successful commit it is
            ' already closed.
            If Not connection Is Nothing Then
                ' The double negative closes the connection only when it is Open.
                If Not connection.State <> ConnectionState.Open Then connection.Close()
            End If
            ' Dt is disposed together with ObjDs, whatever tables each last held.
            If Not ObjDs Is Nothing Then
                Dt.Dispose()
                ObjDs.Dispose()
            End If

            If Not Ds6 Is Nothing Then
                Ds6.Dispose()
                Dt6.Dispose()
            End If
        End Try

    End Function
#End Region

End Class
