Imports Fennoren.DShopaid.Data4Sql
Imports System.Data.SqlClient
Imports Fennoren.DShopaid
Imports System.Data
Imports System.Math
Imports DevExpress.XtraEditors

Partial Public Class CalcUtil

#Region "Modify GRN"
    ''' <summary>
    ''' Cancels a saved document so it can be entered again. Tid 3 is the purchase invoice, 4 the
    ''' purchase return and 12 the transfer-in, as the prompts below show. The header and lines are
    ''' archived under a modify number, and stock, monthly statistics, payments, tax lines and
    ''' credit notes are reversed. Everything after the confirmation runs in one transaction. The
    ''' result is True only after the commit. A refused check, a declined prompt or any exception
    ''' returns False.
    ''' </summary>
    Public Shared Function ModifyInvoiceOld(ByVal GRNDate As Date, ByVal GRNNumber As Integer, ByVal SeriesName As String, ByVal Tid As Integer) As Boolean
        ' result is set only by the days check for Tid 3, 4 or 12 and by the transfer-in month
        ' test, and it only decides whether work starts. The function's own return value is a
        ' separate variable that is never assigned, so every Exit Function below hands the caller
        ' False.
        Dim result As Boolean
        Dim con As System.Data.IDbConnection
        Dim newOptr As String
        ' ds and dt are reused for several unrelated reads. Whatever they hold last is what the
        ' Finally block disposes.
        Dim ds As DataSet
        Dim ds1 As DataSet
        Dim dt As DataTable
        Dim dt1 As DataTable
        Dim freeQty As Double
        Dim tiNumber As Integer
        ' Holds the confirmation answer as a number. The DialogResult from the prompt is converted
        ' implicitly, and only 6 lets the modification go on.
        Dim selrow As Int16
        Dim value As Double
        Dim sup As Supplier = Nothing
        ' Remflg set to 1 marks a line whose shortfall must be logged through UpdateTempStock
        ' after the batch is changed. 0 means the batch covered the line or negative stock was
        ' allowed.
        Dim Remflg As Int16
        Dim dbTrans As System.Data.IDbTransaction
        Dim oldInvoice As String
        Dim mIndent As MIndentInformation
        Dim trans As MPurchaseTrans
        Dim BatchInfo As Batch
        Dim BatchCode As Long
        Dim FreeStock As Double
        ' Used in the month-by-month walk for an older GRN. It becomes True once a shortfall has
        ' been logged for the current line, and from then on TotBills is taken from the product's
        ' temporary stock total.
        Dim ReturnUnAdjusted As Boolean
        ' Carries one month's resulting stock in hand into the next month's OpeningStock during
        ' the walk for an older GRN. It is reset to 0 for each line.
        Dim OpeningStkInHand As Double
        Dim ds2 As DataSet
        Dim ds4 As DataSet
        Dim DiscStock As Double
        Dim dt2 As DataTable
        Dim dt4 As DataTable
        Dim divisionTrans As DivisionTrans
        ' During the walk, this holds the stock that was available in the first month that could
        ' not cover the line. It stays -1 while no month has been short.
        Dim AdjStock As Double
        Dim FreeStkInHand As Double
        ' True for lines whose ReferenceType is "DC". It decides whether a line comes out of stock
        ' or goes back into DC temporary stock.
        Dim flag As Boolean = False
        Dim rowCnt As Int16
        Dim indent As IndentInformation
        Dim i1 As Int16
        Dim monthEnd As Date
        Dim DetMonthEndBatch As MonthEndBatch
        Dim mCrDbInfo As MPurchaseCreditDebitInfo
        Dim SeriesNumber As NumberSeries
        Dim TerminalSeries As NumberSeries4Terminal
        Dim ProductInfo As Product
        Dim FItemCode As Long
        Dim ProdTrans As ProductTrans
        Dim grnmod As PurchaseModifiedInformation
        Dim CurrTranItem As PurchaseTrans
        Dim InvNo As String
        Dim ds3 As DataSet
        Dim supplierInfo As Supplier
        Dim spdrtn As Int16
        Dim SupplierCode As String
        Dim CrDbInfo As PurchaseCreditDebitInfo
        Dim WhereStr As String
        Dim SPaymentInfo As SPaymentInformation
        Dim pendingPayment As SPendingPayment
        Dim SeriesInfo As SeriesSetting
        Dim supptrans As SupplierTrans
        ' The line quantity in stock units, that is received plus free, times the purchase unit.
        ' Some shortfall branches cut it down to only the part the batch could not supply.
        Dim QtyModified As Double
        Dim storeTransInfo As StoreTrans
        Dim FindStr As String
        Dim ModDate As Date
        Dim oldIndent As IndentInformation
        Dim lastBillNo As Integer
        Dim currTrans As PurchaseTrans
        Dim temStk As Double
        Dim GrnStatus As Int16
        Dim QtyInFree As Double
        ' Temporary stock already logged for the current line in earlier months of the walk. Each
        ' month then logs only the change against it.
        Dim TotBills As Double
        Dim AdjCheckqty As Double
        Dim viewStatus As Int16
        Dim PTStr As String
        ' Single quotes are doubled so the series name can sit inside the SQL literals built by
        ' concatenation below.
        Dim SeriesSql As String = Replace(SeriesName, "'", "''")
        ' Every path through the body, including the early Exit Function and Return statements,
        ' passes through the Finally block at the end. That block closes the connection and
        ' disposes the last data sets.
        Try

            ' The transaction is later started on this connection. Reads that pass con and dbTrans
            ' see this transaction's own uncommitted writes, and reads that pass Nothing do not go
            ' through dbTrans.
            con = GetConnection()
            con.Open()

            GrnStatus = 1

            ' Each document type has its own allowed-days option. Any other Tid leaves result
            ' False and returns without touching data.
            If Tid = 3 Then
                ' CheckTransactionDays receives the document date and the name of the option that
                ' holds the allowed days for purchase invoices. Its Boolean answer decides whether
                ' anything else runs.
                result = CheckTransactionDays(GRNDate, 5, "Purchase Modification Days", Date.MinValue, "")
            ElseIf Tid = 12 Then
                ' Transfer-ins use their own days option and must also fall in the current
                ' calendar month.
                result = CheckTransactionDays(GRNDate, 5, "TransferIn Modification Days", Date.MinValue, "")
                ' The empty Then branch accepts a transfer-in dated in today's month and year.
                ' Outside that, the warning is shown only when the days check itself passed, so a
                ' refused days check does not also show this second message.
                If Month(GRNDate) = Month(GetDate(Nothing, Nothing, "")) And Year(GRNDate) = Year(GetDate(Nothing, Nothing, "")) Then

                ElseIf result = True Then
                    XtraMessageBox.Show("Previous Month Modification Not Allowed!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    ' Setting result False here stops the function before any header is read.
                    result = False
                End If
            ElseIf Tid = 4 Then
                result = CheckTransactionDays(GRNDate, 5, "PurchaseReturn Modification Days", Date.MinValue, "")
            End If
            If result = True Then
                ' WhereStr pins one document by GRN number, type, series and date, with the date
                ' text coming from FormatDateParameter. It is built once and reused for both
                ' header reads below and for the transfer-in line read.
                WhereStr = "GrnNumber=" & GRNNumber & " and SeriesTransId=" & Tid & " and InvoiceSeries='" & SeriesSql & "' and grndate='" & FormatDateParameter(GRNDate) & "'"
                ds = New DataSet
                ' A header already marked valid-flag 1 means the document was cancelled before.
                ' This returns before any transaction is started.
                ds = GetDataSet4Query("select * from dvw_IndentInformation  where " & WhereStr & " and TransactionValidity=1", Nothing)
                dt = ds.Tables(0)
                ' The message appears only when exactly one cancelled header matches. Zero rows
                ' carry on to the normal path.
                If dt.Rows.Count = 1 Then
                    XtraMessageBox.Show("Invoice Already Cancelled!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    ' Exit Function here returns False, and the Finally block still closes the
                    ' connection. No transaction exists yet, so there is nothing to roll back.
                    Exit Function
                End If
                ds = New DataSet
                ' This read has no validity filter and returns the header in whatever state it is.
                ' Its row stays in ds and is read again for PaymentMode in the invoice payment
                ' check, so ds must not be reassigned between here and there.
                ds = GetDataSet4Query("select * from dvw_IndentInformation  where " & WhereStr, Nothing)
                dt = ds.Tables(0)
                ' Invoices and returns load their supplier from the header's trimmed SupplierCode.
                ' The return payment check later reads its ReturnAdjustmentMode.
                If Tid <> 12 Then
                    ' If no header matches the filter, Rows(0) throws. The general handler reports
                    ' it and returns False, with no transaction to roll back yet.
                    sup = New Supplier("SupplierCode='" & Trim(ds.Tables(0).Rows(0).Item("SupplierCode")) & "'", con, Nothing, False)
                Else
                    ' Transfer-ins load no supplier, so sup stays Nothing. No transfer-in path
                    ' reads it.
                    newOptr = ""
                End If

                ' dbTrans has not been started yet, so this read runs outside any transaction.
                SeriesInfo = New SeriesSetting("SeriesName='" & Trim(SeriesSql) & "'", con, dbTrans, False)

                ' Each document type gets its own wording in the confirmation prompt. A Tid other
                ' than 3, 4 or 12 never reaches this point, because result would still be False.
                If Tid = 3 Then
                    ' XtraMessageBox.Show returns a DialogResult, and it is stored in the Int16
                    ' selrow by implicit conversion.
                    selrow = XtraMessageBox.Show("Do You Want To Modify This Invoice?", msgheader, MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                    viewStatus = 7

                ElseIf Tid = 4 Then
                    selrow = XtraMessageBox.Show("Do You Want To Modify This Purchase Return?", msgheader, MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                    viewStatus = 6
                ElseIf Tid = 12 Then
                    selrow = XtraMessageBox.Show("Do You Want To Modify This TransferIn?", msgheader, MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                    viewStatus = 6
                End If

                ' 6 is DialogResult.Yes. Any other answer writes nothing and the function returns
                ' False.
                If selrow = 6 Then
                    ' From here every write goes through dbTrans until the commit at the end. Each
                    ' early exit below rolls back before leaving, and both exception handlers do
                    ' the same.
                    dbTrans = con.BeginTransaction(IsolationLevel.ReadCommitted)
                    ' The document number is the series, then "01", then the GRN number padded to
                    ' six digits. Series "A" with number 42 gives "A0100004201" minus the series,
                    ' that is "A" followed by "01000042".
                    UpdateBackDateProcess(Tid, SeriesName & "01" & Format(GRNNumber, "000000"), GRNDate, True, con, dbTrans)
                    ' Only purchase invoices and returns have payment checks. Transfer-ins go
                    ' straight on to the remark and archive steps.
                    If Tid = 3 Then
                        ' A credit series, or a header with PaymentMode set, must still have
                        ' exactly one pending-payment row before the invoice can be cancelled.
                        If SeriesInfo.isCreditAllowed Or CBool(ds.Tables(0).Rows(0).Item("PaymentMode")) Then

                            ' The read passes con and dbTrans cast to their SQL Server types, so
                            ' it sees rows inside this transaction. CType throws if the connection
                            ' belongs to another provider, and the general handler then rolls
                            ' back.
                            ds = GetDataSet4Query("Select * from SPendingPayments where TransactionNumber=" & GRNNumber & " and SeriesTransId=" & Tid & " and SeriesName='" & SeriesSql & "'  and TransactionDate='" & FormatDateParameter(GRNDate) & "'", CType(con, SqlConnection), CType(dbTrans, SqlTransaction))
                            dt = ds.Tables(0)
                            ' Exactly one pending row lets the invoice go on. Zero or several rows
                            ' fall into the ElseIf and are refused.
                            If dt.Rows.Count = 1 Then
                                ' The pending record is loaded by number, type and series, with
                                ' the date written as a two-digit-year month/day/year literal
                                ' rather than through FormatDateParameter.
                                pendingPayment = New SPendingPayment("TransactionNumber=" & GRNNumber & " and SeriesTransId=" & Tid & " and SeriesName='" & SeriesSql & "'  and TransactionDate='" & Format(GRNDate, "MM/dd/yy") & "'", con, dbTrans, False)
                                ' The payment record uses the same key, but its date is matched
                                ' against Inv_Voucher_DateTime.
                                SPaymentInfo = New SPaymentInformation("TransactionNumber=" & GRNNumber & " and SeriesTransId=" & Tid & " and SeriesName='" & SeriesSql & "'  and Inv_Voucher_DateTime='" & Format(GRNDate, "MM/dd/yy") & "'", con, dbTrans, False)

                                ' Any amount already paid blocks the modification. The transaction
                                ' is rolled back and the function returns False.
                                If pendingPayment.AmountPaid > 0 Then
                                    ' This rollback also undoes whatever UpdateBackDateProcess
                                    ' wrote. The function returns False without showing any
                                    ' message.
                                    dbTrans.Rollback()
                                    Exit Function
                                End If
                                ' The pending row, the payment record and its history copy are all
                                ' removed so the re-entered invoice starts with no payable.
                                pendingPayment.Delete()
                                ' The payment record goes in the same transaction as the pending
                                ' row, so both are removed or both stay.
                                SPaymentInfo.Delete()

                                ' The history rows are removed with the same number, type, series
                                ' and date filter as the pending row.
                                Delete("H_spendingpayments", con, dbTrans, "TransactionNumber=" & GRNNumber & " and SeriesTransId=" & Tid & " and SeriesName='" & SeriesSql & "'  and TransactionDate='" & Format(GRNDate, "MM/dd/yy") & "'")
                            ElseIf Tid = 3 Then
                                ' This is reached when the count is not exactly one. No pending
                                ' row is read as fully paid.
                                XtraMessageBox.Show("Full Payment Already Made!Invoice Cann't Be Modified!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                ' The current read's table and set are disposed before the
                                ' rollback. The Finally block disposes them again.
                                dt.Dispose()
                                ds.Dispose()
                                ' After this rollback the transaction is finished, and the
                                ' function leaves with False.
                                dbTrans.Rollback()
                                Exit Function
                            End If
                        End If

                    ElseIf Tid = 4 Then
                        ' A return is checked against pending payments only for a supplier with
                        ' adjustment mode 0 on a credit series. With no pending row, the return
                        ' counts as adjusted in a payment and is refused.
                        If sup.ReturnAdjustmentMode = 0 And SeriesInfo.isCreditAllowed Then
                            ' This read passes no connection or transaction, so it runs outside
                            ' dbTrans.
                            ds = GetDataSet4Query("Select * from SPendingPayments where TransactionNumber=" & GRNNumber & " and SeriesTransId=" & Tid & " and SeriesName='" & SeriesSql & "'  and TransactionDate='" & FormatDateParameter(GRNDate) & "'", Nothing)
                            ' With one pending row the return is handled like an invoice. With any
                            ' other count it is refused below.
                            dt = ds.Tables(0)
                            ' As for invoices, exactly one pending row is required. Zero or
                            ' several rows are treated as adjusted in a payment.
                            If dt.Rows.Count = 1 Then

                                ' The return's pending record and payment record use the same keys
                                ' and date literals as the invoice branch.
                                pendingPayment = New SPendingPayment("TransactionNumber=" & GRNNumber & " and SeriesTransId=" & Tid & " and SeriesName='" & SeriesSql & "'  and TransactionDate='" & Format(GRNDate, "MM/dd/yy") & "'", con, dbTrans, False)
                                SPaymentInfo = New SPaymentInformation("TransactionNumber=" & GRNNumber & " and SeriesTransId=" & Tid & " and SeriesName='" & SeriesSql & "'  and Inv_Voucher_DateTime='" & Format(GRNDate, "MM/dd/yy") & "'", con, dbTrans, False)
                                ' A return with any amount paid is refused silently: the
                                ' transaction is rolled back and the function exits with no
                                ' message.
                                If pendingPayment.AmountPaid > 0 Then
                                    dbTrans.Rollback()
                                    Exit Function
                                End If
                                pendingPayment.Delete()
                                SPaymentInfo.Delete()

                                Delete("H_spendingpayments", con, dbTrans, "TransactionNumber=" & GRNNumber & " and SeriesTransId=" & Tid & " and SeriesName='" & SeriesSql & "'  and TransactionDate='" & Format(GRNDate, "MM/dd/yy") & "'")

                            Else
                                ' Here the rollback runs before the message is shown. Either way
                                ' nothing is written.
                                dbTrans.Rollback()
                                XtraMessageBox.Show("Return  is Adjusted In Payment!Return Cann't Be Modified!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                dt.Dispose()
                                ds.Dispose()
                                Exit Function
                            End If
                        End If

                    End If

                    ' Transfer-ins skip both the financial statistics reversal and the
                    ' cancellation remark.
                    If Tid <> 12 Then
                        ' oldInvoice is the document number in the form series, "01", then six
                        ' digits. Besides the statistics call, it is the reference used when
                        ' settled temporary stock is logged in the current-month invoice branch,
                        ' until it is rebuilt from Globe after the stock reversal.
                        oldInvoice = SeriesName & "01" & Format(GRNNumber, "000000")
                        ' Invoices and returns are both passed as PURCHASE vouchers with the
                        ' CANCELLATION type. The date is formatted to text and converted back with
                        ' CDate, which drops any time part.
                        FAUtil.UpdateFAStatistics(FAUPDATIONTYPE.CANCELLATION, FAVOUCHERTYPE.PURCHASE, oldInvoice, CDate(Format(GRNDate, "dd/MM/yy")), con, dbTrans)

                        newOptr = ""
                        ' Invoices and returns read different remark options. Both use the same 0
                        ' and 1 meanings.
                        If Tid = 3 Then
                            ' Option value 0 asks for an optional remark and 1 makes it
                            ' compulsory. Any other value leaves the remark empty. The remark is
                            ' stored as CancelRemark on the archived header.
                            If CDbl(GetOptionParameter(5, "Remarks In Invoice Modification", True, False, Nothing, Nothing, Nothing)) = 0 Then
                                ' With option value 0, whatever AcceptRemarks returns, blank
                                ' included, becomes the remark.
                                newOptr = AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                            ElseIf CDbl(GetOptionParameter(5, "Remarks In Invoice Modification", True, False, Nothing, Nothing, Nothing)) = 1 Then
                                ' This prompt runs while the transaction is open, so the
                                ' transaction stays held until the user answers.
                                newOptr = AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                                ' The compulsory prompt keeps repeating until a non-blank remark
                                ' is entered.
                                Do While newOptr.Trim = ""
                                    ' The warning appears after each blank entry, and the prompt
                                    ' is then shown again.
                                    XtraMessageBox.Show("Enter Valid Remark - [Compulsory]", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    newOptr = AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                                Loop
                            End If
                        ElseIf Tid = 4 Then
                            ' For returns, the purchase return remark option is read. Its value is
                            ' converted with CDbl, which throws on non-numeric text, and the
                            ' general handler then rolls back.
                            If CDbl(GetOptionParameter(5, "Remarks In Purchase Return Modification", True, False, Nothing, Nothing, Nothing)) = 0 Then
                                newOptr = AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                            ElseIf CDbl(GetOptionParameter(5, "Remarks In Purchase Return Modification", True, False, Nothing, Nothing, Nothing)) = 1 Then
                                newOptr = AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                                Do While newOptr.Trim = ""
                                    XtraMessageBox.Show("Enter Valid Remark - [Compulsory]", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    newOptr = AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                                Loop
                            End If
                        End If
                    End If

                    ' This empty DataSet is replaced at once by the query result below.
                    ds2 = New DataSet
                    ' This is the still-valid header, read inside the transaction. The archived
                    ' copy is built from it.
                    oldIndent = New IndentInformation("Grnnumber=" & GRNNumber & " and InvoiceSeries='" & Trim(SeriesSql) & "' and grndate='" & FormatDateParameter(GRNDate) & "' and TransactionValidity=0 and SeriesTransId=" & Tid, con, dbTrans, False, True)

                    ' The modification count for this document is kept in its own row.
                    ' Globe.ModNumber becomes the new count, and every archived header, line and
                    ' credit/debit row is stamped with it. Example: a document modified twice
                    ' before gets 3. A first modification creates the row with 1.
                    ds2 = GetDataSet4Query("Select * from PurchaseModifiedInformation where Grnnumber=" & GRNNumber & " and InvoiceSeries='" & SeriesSql & "' and grndate='" & FormatDateParameter(GRNDate) & "'  and SeriesTransId=" & Tid, CType(con, SqlConnection), CType(dbTrans, SqlTransaction))
                    ' dt2 is reused for the line list a few steps further on.
                    dt2 = ds2.Tables(0)
                    ' Exactly one row means the document has been modified before. Zero rows, or
                    ' more than one, go to the Else branch and write a new row starting at 1.
                    If dt2.Rows.Count = 1 Then
                        ' The existing row is loaded by the same four keys, and its count is
                        ' raised inside dbTrans, so a rollback restores the old count.
                        grnmod = New PurchaseModifiedInformation("Grnnumber=" & GRNNumber & " and InvoiceSeries='" & Trim(SeriesSql) & "' and grndate='" & FormatDateParameter(GRNDate) & "' and SeriesTransId=" & Tid, con, dbTrans, True)
                        ' Globe.ModNumber is shared state. It must be set here, before the archive
                        ' header, the lines and the credit/debit rows below read it.
                        Globe.ModNumber = grnmod.Grncount + 1
                        grnmod.Grncount = grnmod.Grncount + 1
                        ' The last-modified date is stored as today's date in dd/MM/yy text, and
                        ' the time is stored separately from GetDateTime.
                        grnmod.Lastmodifieddate = Format(GetDate(Nothing, Nothing, ""), "dd/MM/yy")
                        grnmod.Lastmodifiedtime = GetDateTime(Nothing, Nothing)
                        grnmod.LastModifieduser = UserName
                        ' Update saves the raised count inside dbTrans.
                        grnmod.Update()
                    Else
                        ' The two-argument constructor starts an empty record on this connection
                        ' and transaction. The fields are set below and Update then saves it.
                        grnmod = New PurchaseModifiedInformation(con, dbTrans)
                        grnmod.Grnnumber = GRNNumber
                        ' The document date is stored as dd/MM/yy text, the same form the archive
                        ' line date uses.
                        grnmod.Grndate = Format(GRNDate, "dd/MM/yy")
                        grnmod.InvoiceSeries = SeriesName
                        grnmod.SeriesTransID = Tid
                        grnmod.Grncount = 1
                        Globe.ModNumber = 1
                        grnmod.LastModifieduser = UserName
                        grnmod.Lastmodifieddate = Format(GetDate(Nothing, Nothing, ""), "dd/MM/yy")
                        grnmod.Lastmodifiedtime = GetDateTime(Nothing, Nothing)
                        grnmod.Update()
                    End If

                    ' Only lines still marked valid are archived. Column 0, the line ID, is what
                    ' the loop reads.
                    ds2 = GetDataSet4Query("Select ID,ProductCode from dvw_PurchaseTrans where Grnnumber=" & GRNNumber & " and InvoiceSeries='" & SeriesSql & "' and grndate='" & FormatDateParameter(GRNDate) & "' and TransactionValidity=0 and SeriesTransId=" & Tid, CType(con, SqlConnection), CType(dbTrans, SqlTransaction))
                    dt2 = ds2.Tables(0)
                    ' The archive header and lines are written only when the document still has
                    ' valid lines.
                    If dt2.Rows.Count > 0 Then
                        ' The archive header copies the live header's figures and adds who
                        ' cancelled it, when, the remark and the modify number.
                        mIndent = New MIndentInformation(con, dbTrans)
                        mIndent.Grnnumber = oldIndent.Grnnumber
                        mIndent.Grndate = oldIndent.Grndate
                        mIndent.Suppliercode = oldIndent.Suppliercode

                        ' The division code is archived only when the firm operation option is 2.
                        If Val(GetOptionParameter(1, "firm Operation", True, False, Nothing, Nothing, Nothing)) = 2 Then
                            ' Inside the option test, a division code that is Nothing on the
                            ' header is not copied.
                            If Not oldIndent.DivisionCode Is Nothing Then
                                mIndent.DivisionCode = oldIndent.DivisionCode
                            End If
                        End If

                        mIndent.Discountpercentage = oldIndent.Discountpercentage
                        mIndent.Discountamount = oldIndent.Discountamount
                        ' The three save tags are set to fixed cleared values on the archive copy
                        ' rather than copied from the header.
                        mIndent.DcSaveTag = False
                        mIndent.TransItSaveTag = False
                        mIndent.TempSaveTag = 0
                        ' ModifyNumber links this archive header to its archived lines and
                        ' credit/debit rows.
                        mIndent.ModifyNumber = Globe.ModNumber
                        mIndent.Invoicenumber = oldIndent.Invoicenumber
                        mIndent.Invoiceamount = oldIndent.Invoiceamount
                        ' For a Date, `<> Nothing` compares against the default date. Unset dates
                        ' are left unassigned on the archive row.
                        If oldIndent.Invoicedate <> Nothing Then
                            mIndent.Invoicedate = oldIndent.Invoicedate
                        End If
                        If oldIndent.Duedate <> Nothing Then
                            mIndent.Duedate = oldIndent.Duedate
                        End If
                        mIndent.Grossamount = oldIndent.Grossamount
                        mIndent.Netamount = oldIndent.Netamount
                        mIndent.Nettax = oldIndent.Nettax
                        mIndent.Othercredits = oldIndent.Othercredits

                        mIndent.Otherdebits = oldIndent.Otherdebits
                        mIndent.ProductDiscount = oldIndent.ProductDiscount
                        mIndent.Invoicestatus = oldIndent.Invoicestatus
                        mIndent.SeriesTransID = oldIndent.SeriesTransID
                        mIndent.ReturnType = oldIndent.ReturnType
                        mIndent.InvoiceSeries = oldIndent.InvoiceSeries
                        mIndent.Totalitems = oldIndent.Totalitems
                        mIndent.Totalquantity = oldIndent.Totalquantity
                        mIndent.Locationid = oldIndent.Locationid
                        mIndent.ProductDiscount = oldIndent.ProductDiscount

                        mIndent.UserName = oldIndent.UserName
                        mIndent.TransNo = oldIndent.TransNo
                        ' The cancelling user comes from the global UserName, and the date and
                        ' time come from the helper calls.
                        mIndent.Usercancelled = UserName
                        mIndent.Cancelleddate = GetDate(Nothing, Nothing, "")
                        mIndent.Cancelledtime = GetDateTime(Nothing, Nothing)
                        mIndent.Rod = oldIndent.Rod
                        ' newOptr is empty for transfer-ins, and for any document whose remark
                        ' option is neither 0 nor 1.
                        mIndent.CancelRemark = newOptr
                        '---Total Markup percentage and ammount---
                        If Tid = 3 Then
                            ' The total margin figures are archived only for purchase invoices.
                            mIndent.TotMarginPercentage = oldIndent.TotMarginPercentage
                            mIndent.TotMarginValue = oldIndent.TotMarginValue
                        End If
                        '-----END------
                        mIndent.Update()
                        ' Each detail line is copied field by field into the archive. The
                        ' originals are deleted later in the branch for the document type.
                        For rowCnt = 0 To dt2.Rows.Count - 1

                            ' A fresh archive line is built for each valid line ID. Only the
                            ' fields set below are filled.
                            trans = New MPurchaseTrans(con, dbTrans)
                            ' The live line is loaded by its ID inside dbTrans. Val turns the ID
                            ' cell into a number for the filter.
                            currTrans = New PurchaseTrans("Id=" & Val(dt2.Rows(rowCnt)(0)), con, dbTrans, False, True)
                            ds = New DataSet

                            trans.Grnnumber = currTrans.Grnnumber
                            ' The archive stores the line date as dd/MM/yy text.
                            trans.Grndate = Format(currTrans.Grndate, "dd/MM/yy")
                            trans.Invstatus = currTrans.Invstatus
                            trans.ReturnType = currTrans.ReturnType
                            trans.TempSaveTag = False
                            trans.SeriesTransID = currTrans.SeriesTransID
                            trans.DcSaveTag = False
                            trans.TransItSaveTag = False
                            trans.Batchcode = currTrans.Batchcode
                            trans.Productcode = currTrans.Productcode
                            trans.Stockreceived = currTrans.Stockreceived
                            trans.Purchaseunit = currTrans.Purchaseunit
                            trans.Purchaseprice = currTrans.Purchaseprice
                            trans.Saleunit = currTrans.Saleunit
                            trans.Saleprice = currTrans.Saleprice
                            trans.FreeQty = currTrans.FreeQty
                            trans.Totalamount = currTrans.Totalamount
                            trans.Totaltax = currTrans.Totaltax
                            trans.Batchdescription = currTrans.Batchdescription
                            trans.Purchasetaxcode = currTrans.Purchasetaxcode
                            trans.Salestaxcode = currTrans.Salestaxcode
                            trans.Schedulecode = currTrans.Schedulecode
                            trans.Taxid = currTrans.Taxid
                            If currTrans.Expirydate <> Nothing Then
                                trans.Expirydate = currTrans.Expirydate
                            End If
                            trans.Itemcost = currTrans.Itemcost
                            trans.MRP = currTrans.MRP
                            trans.Surchargeaftertax = currTrans.Surchargeaftertax
                            trans.Surchargeaftertax = currTrans.Surchargebeforetax
                            trans.Margin = currTrans.Margin
                            trans.MarginOnCost = currTrans.MarginOnCost
                            trans.MarginOnSale = currTrans.MarginOnSale
                            trans.DiscountAmount = currTrans.DiscountAmount
                            trans.DueQty = currTrans.DueQty
                            trans.Taxamount = currTrans.Taxamount
                            trans.ExiseDuty = currTrans.ExiseDuty
                            If currTrans.Lastreceiveddate <> Nothing Then
                                trans.Lastreceiveddate = currTrans.Lastreceiveddate
                            End If
                            trans.Locationid = currTrans.Locationid
                            ' The archived line records the current login. The archived header
                            ' keeps the original user instead.
                            trans.UserName = LoginName
                            trans.Cstamount = currTrans.Cstamount

                            trans.TaxonMRP = currTrans.TaxonMRP
                            trans.Tngstamount = currTrans.Tngstamount
                            trans.Averagediscount = currTrans.Averagediscount
                            trans.POId = currTrans.POId
                            trans.RetailPrice = currTrans.RetailPrice
                            trans.ConsumerOffer = currTrans.ConsumerOffer
                            ' RackCode is copied only together with a SubLocation.
                            If Not currTrans.SubLocation Is Nothing Then
                                trans.SubLocation = currTrans.SubLocation
                                trans.RackCode = currTrans.RackCode
                            End If
                            trans.FSF = currTrans.FSF
                            If currTrans.MfrDate <> Nothing Then
                                trans.MfrDate = currTrans.MfrDate
                            End If
                            ' The series comes from the parameter, not from the loaded line.
                            trans.InvoiceSeries = SeriesName
                            trans.ConvFactor = currTrans.ConvFactor
                            ' Globe.ModNumber, set above, stamps each archived line so it matches
                            ' its archived header.
                            trans.ModifyNumber = Globe.ModNumber
                            trans.MainProductCode = currTrans.MainProductCode
                            trans.FreeProductCode = currTrans.FreeProductCode
                            trans.BulkQty = currTrans.BulkQty
                            trans.LooseQty = currTrans.LooseQty
                            ' The line's TransNo is kept on the archive. The same TransNo is what
                            ' later temporary-stock entries for the line are logged under.
                            trans.TransNo = currTrans.TransNo

                            trans.ProductDiscPercent = currTrans.ProductDiscPercent
                            trans.DiscountStockInSchemes = currTrans.DiscountStockInSchemes
                            trans.FreeStockInSchemes = currTrans.FreeStockInSchemes

                            trans.CESSAount = currTrans.CESSAmount
                            trans.TradeDiscPercent = currTrans.TradeDiscPercent
                            trans.SconST = currTrans.SconST
                            ' Gift voucher ranges are archived only for purchase invoices.
                            If Tid = 3 And Not currTrans.GiftVoucherRange Is Nothing Then
                                trans.GiftVoucherRange = currTrans.GiftVoucherRange
                            End If
                            ' The reference number, date and type are copied together, and only
                            ' when ReferenceType is set.
                            If Not (currTrans.ReferenceType Is Nothing) Then
                                trans.ReferenceNumber = currTrans.ReferenceNumber
                                trans.ReferenceDate = currTrans.ReferenceDate
                                trans.Referencetype = currTrans.ReferenceType
                            End If
                            ' Returns skip the scheme group and the two rates. The free product
                            ' code is still copied above for every type.
                            If Tid = 4 Then
                            Else

                                trans.FreeProductCode = currTrans.FreeProductCode
                                trans.SchemeGroupId = currTrans.FreeProductGroupId
                                trans.Rate1 = currTrans.Rate1
                                trans.Rate2 = currTrans.Rate2
                            End If

                            trans.FreeSchemeCode = currTrans.FreeSchemeCode
                            trans.FreeVat = currTrans.FreeVat
                            trans.OriginalPurchaseUnit = currTrans.OriginalPurchaseUnit
                            trans.OriginalSaleUnit = currTrans.OriginalSaleUnit
                            ' Update saves the archive line inside dbTrans, so the rollback below
                            ' removes it again if the header turns out to be cancelled.
                            trans.Update()
                        Next
                    End If

                    ' This second check reads inside the transaction. A cancellation saved after
                    ' the first check is still caught here, and the archive rows just written are
                    ' rolled back.
                    indent = New IndentInformation("GrnNumber=" & GRNNumber & " and GrnDate='" & FormatDateParameter(GRNDate) & "'and SeriesTransId=" & Tid & " and InvoiceSeries='" & SeriesSql & "'", con, dbTrans, False, True)
                    ' TransactionValidity True on the reloaded header means the document is
                    ' cancelled.
                    If indent.TransactionValidity = True Then
                        XtraMessageBox.Show("Invoice Already Cancelled! Cann't Be Modified", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        dt.Dispose()
                        ds.Dispose()
                        dbTrans.Rollback()
                        Exit Function
                    End If

                    ' Fresh, empty objects are placed in ds and dt here. The Finally block
                    ' disposes these rather than tables from earlier reads.
                    ds = New DataSet
                    dt = New DataTable

                    ' lastBillNo is one more than the last code for terminal 1 of this number
                    ' series. At the end the counter is written back as lastBillNo - 1, which is
                    ' the value read here. Whatever the calls in between do to it, it ends where
                    ' it started. Example: 120 read, 121 held, 120 saved.
                    SeriesNumber = New NumberSeries("TransId=17", con, dbTrans, False)

                    ' This first instance is replaced before it is ever saved. The counter row is
                    ' loaded again by terminal and series near the end.
                    TerminalSeries = New NumberSeries4Terminal(con, dbTrans)
                    ' The counter is read for terminal 1 and for the series named in the
                    ' NumberSeries row. The + 1 is taken off again when the counter is written
                    ' back.
                    lastBillNo = NumberSeries4Terminal.GetLastCode(con, dbTrans, "TerminalNo=1 and SeriesName='" & SeriesNumber.SeriesName & "'") + 1 'Get Temporary Bill No with "terminal"
                    ' Invoices run the full reversal. Transfer-ins and returns follow their own
                    ' branches below.
                    If Tid = 3 Then
                        ''Release from Pending Suppler Dc

                        ds4 = New DataSet
                        dt4 = New DataTable
                        ' Columns are read by position further down: 0 product, 1 batch, 2
                        ' received, 3 purchase unit, 4 free quantity, 5 line id. Reordering this
                        ' select list breaks those reads.
                        ds4 = GetDataSet4Query("Select ProductCode,BatchCode,StockReceived,PurchaseUnit,FreeQty,ID,TransNo,ReferenceNumber,TotalAmount,TotalTax,ReferenceType,grndate,GiftvoucherRange,DivisionCode from dvw_PurchaseTrans where GrnNumber=" & GRNNumber & " and GrnDate='" & FormatDateParameter(GRNDate) & "'and SeriesTransId=" & Tid & " and InvoiceSeries='" & SeriesSql & "'", Nothing)

                        dt4 = ds4.Tables(0)
                        ' With no line rows, the stock, supplier and note reversals are all
                        ' skipped. The tax lines, credit/debit rows and header are still removed
                        ' further down.
                        If dt4.Rows.Count > 0 Then
                            ' The stock, supplier and credit note reversals below run only when
                            ' this returns True.
                            If RestorePendingSupplierDc(GRNNumber, GRNDate, SeriesName, con, dbTrans, True) = True Then

                                ' A GRN in the current month and year changes the live batch and
                                ' the current ProductTrans only. An older GRN goes through the
                                ' month-by-month walk below.
                                If Month(GRNDate) = Month(GetDate(Nothing, Nothing, "")) And Year(GRNDate) = Year(GetDate(Nothing, Nothing, "")) Then

                                    ' The row count goes through Val before it becomes the loop
                                    ' bound. Each pass handles one line and ends by deleting it.
                                    For rowCnt = 0 To Val(dt4.Rows.Count) - 1
                                        ' Column 0 is the product code and column 1 the batch
                                        ' code, as fixed by the select list.
                                        FItemCode = Val(dt4.Rows(rowCnt).Item(0))
                                        BatchCode = Val(dt4.Rows(rowCnt).Item(1))
                                        ' The product supplies two switches used below: whether it
                                        ' is a gift voucher and whether it may go negative.
                                        ProductInfo = New Product("ProductCode=" & FItemCode, con, dbTrans, False)
                                        ' The line object supplies the totals, the discount and
                                        ' scheme figures and the division that the row data does
                                        ' not carry. It is also the object deleted at the end of
                                        ' the row.
                                        CurrTranItem = New PurchaseTrans("Id=" & Val(dt4.Rows(rowCnt).Item(5)), con, dbTrans, False, True)
                                        ' A gift voucher line must not have been billed. Its batch
                                        ' is cancelled, only the purchase figures are reversed,
                                        ' and the line is deleted. The row then jumps past the
                                        ' ordinary stock handling.
                                        If ProductInfo.IsGiftVoucherProducts = True Then
                                            ' CheckGiftVoucherBatch receives the whole line row.
                                            ' False stops the entire modification with a rollback.
                                            If CheckGiftVoucherBatch(con, dbTrans, dt4.Rows(rowCnt)) = False Then
                                                dbTrans.Rollback()
                                                XtraMessageBox.Show("Gift Voucher Already Billed! Modification Not Allowed!" & Val(dt4.Rows(rowCnt).Item(0)), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                Exit Function
                                            End If

                                            ' CancellGiftVoucherBatch also receives the row. Any
                                            ' answer other than True rolls back and exits.
                                            If CancellGiftVoucherBatch(con, dbTrans, dt4.Rows(rowCnt)) = True Then

                                                ' This inner Try catches any failure of the gift
                                                ' voucher reversal itself, then rolls back and
                                                ' exits, so the outer handlers never see that
                                                ' failure.
                                                Try
                                                    ' Gift vouchers reverse received units only,
                                                    ' StockReceived times PurchaseUnit. Example: 10
                                                    ' times 12 gives 120.
                                                    QtyModified = Val(dt4.Rows(rowCnt)("Stockreceived")) * Val(dt4.Rows(rowCnt)("Purchaseunit"))
                                                    ' The statistics row used is the one for the GRN
                                                    ' month, keyed by MM/01/yy.
                                                    PTStr = "ProductCode=" & Val(dt4.Rows(rowCnt).Item(0)) & " and MonthOfStatistics='" & Format(indent.Grndate, "MM/01/yy") & "'"
                                                    Try
                                                        ProdTrans = New ProductTrans(PTStr, con, dbTrans, True)
                                                    Catch exPT As ProductTransNotFoundException
                                                        CreateProductTrans(indent.Grndate, CInt(Val(dt4.Rows(rowCnt).Item(0))), con, dbTrans, Nothing, True)
                                                        ProdTrans = New ProductTrans(PTStr, con, dbTrans, True)
                                                    End Try
                                                    ' Purchase quantity, value and VAT are reversed both
                                                    ' in the totals and in the without-return totals.
                                                    ' Stock in hand is not changed for gift vouchers on
                                                    ' this current-month path.
                                                    ProdTrans.PurchaseQuantity = ProdTrans.PurchaseQuantity - QtyModified
                                                    ProdTrans.PurchaseValue = ProdTrans.PurchaseValue - CurrTranItem.Totalamount
                                                    ProdTrans.PurchaseVAT = ProdTrans.PurchaseVAT - CurrTranItem.Totaltax
                                                    ProdTrans.PurchaseValueWithoutReturn = ProdTrans.PurchaseValueWithoutReturn - CurrTranItem.Totalamount
                                                    ProdTrans.PurchaseVATWithoutReturn = ProdTrans.PurchaseVATWithoutReturn - CurrTranItem.Totaltax
                                                    ProdTrans.PurchaseQuantityWithoutReturn = ProdTrans.PurchaseQuantityWithoutReturn - QtyModified
                                                    ProdTrans.Update()
                                                    ' The product valuation runs for today's month,
                                                    ' which in this branch is also the GRN month.
                                                    ProductTrans.UpdateStockValue(CDate(Format(GetDate(Nothing, Nothing, ""), "01/MM/yy")), FItemCode, con, dbTrans)
                                                    ' The line is deleted here. The jump that follows
                                                    ' passes over the batch save, the valuation calls
                                                    ' and the history-copy delete further down.
                                                    CurrTranItem.Delete()
                                                Catch exGV As Exception
                                                    dbTrans.Rollback()
                                                    XtraMessageBox.Show("Gift Voucher Product Modification Falied!" & Val(dt4.Rows(rowCnt).Item(0)), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                    Exit Function
                                                End Try

                                            Else
                                                dbTrans.Rollback()
                                                XtraMessageBox.Show("Gift Voucher Product Modification Falied!" & Val(dt4.Rows(rowCnt).Item(0)), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                Exit Function
                                            End If

                                            ' Jumps to the label just before Next, so the next
                                            ' line row starts.
                                            GoTo NextPurchaseRow
                                        End If

                                        ' The quantity in units is (received plus free) times the
                                        ' purchase unit. Example: 10 received, 2 free, unit 12
                                        ' gives 144, with freeQty 24.
                                        If IsDBNull(dt4.Rows(rowCnt).Item(4)) = True Then
                                            QtyModified = Val(dt4.Rows(rowCnt).Item(2)) * Val(dt4.Rows(rowCnt).Item(3))

                                        Else
                                            QtyModified = (Val(dt4.Rows(rowCnt).Item(2)) * Val(dt4.Rows(rowCnt).Item(3)) + Val(dt4.Rows(rowCnt).Item(4)) * Val(dt4.Rows(rowCnt).Item(3)))
                                            value = QtyModified
                                            freeQty = Val(dt4.Rows(rowCnt).Item(4)) * Val(dt4.Rows(rowCnt).Item(3))
                                        End If
                                        ' DiscStock is the scheme discount stock recorded on the
                                        ' line. It is reversed from the batch and the product
                                        ' further down.
                                        DiscStock = CurrTranItem.DiscountStockInSchemes
                                        ' flag is cleared for each line so that a DC line does not
                                        ' mark the next one.
                                        flag = False
                                        ' flag is True only for lines whose ReferenceType is "DC".
                                        ' Those lines go back into DC temporary stock instead of
                                        ' being taken out of stock.
                                        If Not IsDBNull(dt4.Rows(rowCnt)("ReferenceType")) Then
                                            ' The cell is compared with "DC" through late binding
                                            ' on Object. Any other text leaves flag False, and a
                                            ' null cell skips the test.
                                            If dt4.Rows(rowCnt)("ReferenceType") = "DC" Then
                                                flag = True
                                            Else
                                                flag = False
                                            End If
                                        End If

                                        ' The live batch row is loaded for this line. Its changes
                                        ' are saved once, after both statistics branches.
                                        BatchInfo = New Batch("BatchCode=" & Val(dt4.Rows(rowCnt).Item(1)), con, dbTrans, True, False)

                                        ' With live statistics on, the GRN month's ProductTrans
                                        ' changes together with the batch. Otherwise only the
                                        ' batch changes, in the branch further down.
                                        If Val(GetOptionParameter(1, "Live Statistics Update", False, False, Nothing, Nothing, Nothing)) = 1 Then
                                            ' The ProductTrans key is the product plus the first
                                            ' day of the GRN month, written as MM/01/yy.
                                            PTStr = "ProductCode=" & Val(dt4.Rows(rowCnt).Item(0)) & " and MonthOfStatistics='" & Format(indent.Grndate, "MM/01/yy") & "'"
                                            ' A missing ProductTrans row for the month is created
                                            ' and then read again, so the updates below always
                                            ' have a row.
                                            Try
                                                ProdTrans = New ProductTrans(PTStr, con, dbTrans, True)
                                            Catch exPT As ProductTransNotFoundException
                                                CreateProductTrans(indent.Grndate, CInt(Val(dt4.Rows(rowCnt).Item(0))), con, dbTrans, Nothing, True)
                                                ProdTrans = New ProductTrans(PTStr, con, dbTrans, True)
                                            End Try

                                            If flag <> True Then
                                                ' A negative line quantity with no ReferenceNumber
                                                ' is added back. Example: -5 becomes +5 on Stock,
                                                ' StockInHand and the return totals.
                                                If QtyModified < 0 Then
                                                    ' A negative line that carries a ReferenceNumber
                                                    ' leaves batch and product stock untouched in the
                                                    ' Else branch below.
                                                    If IsDBNull(dt4.Rows(rowCnt)("ReferenceNumber")) = True Then
                                                        BatchInfo.Stock = BatchInfo.Stock + QtyModified * -1
                                                        BatchInfo.FreeStock = BatchInfo.FreeStock + freeQty * -1
                                                        ProdTrans.StockInHand = ProdTrans.StockInHand + QtyModified * -1

                                                        ' The return totals rise by the same positive
                                                        ' quantity. Their value and VAT rise by the negated
                                                        ' line amount and tax.
                                                        ProdTrans.PurchaseReturnQuantity = ProdTrans.PurchaseReturnQuantity + QtyModified * -1
                                                        ProdTrans.PurchaseReturnValue = ProdTrans.PurchaseReturnValue + (dt4.Rows(rowCnt)("TotalAmount") * -1)
                                                        ProdTrans.PurchaseReturnVAT = ProdTrans.PurchaseReturnVAT + (dt4.Rows(rowCnt)("TotalTax") * -1)
                                                    Else
                                                        BatchInfo.Stock = BatchInfo.Stock
                                                        ProdTrans.StockInHand = ProdTrans.StockInHand
                                                    End If
                                                Else
                                                    ' Negative stock must be allowed both by the option
                                                    ' and on the product. Then the full quantity is
                                                    ' subtracted even if stock goes below zero.
                                                    If Val(GetOptionParameter(1, "Allow Negative Stock", False, False, Nothing, Nothing, Nothing)) = 1 And ProductInfo.AllowNegativeStock = True Then

                                                        BatchInfo.Stock = BatchInfo.Stock - QtyModified
                                                        BatchInfo.FreeStock = BatchInfo.FreeStock - freeQty
                                                        ProdTrans.StockInHand = ProdTrans.StockInHand - QtyModified
                                                        ProdTrans.FreeStockInHand = ProdTrans.FreeStockInHand - freeQty
                                                        ' Remflg 0 means nothing is logged to temporary
                                                        ' stock for this line.
                                                        Remflg = 0
                                                    Else
                                                        ' temStk below zero means part of this line was used
                                                        ' to settle temporary stock. That part is pushed
                                                        ' back into temporary stock, and only the rest comes
                                                        ' off the batch. Example: QtyModified 144 with
                                                        ' temStk -44 adds 44 to TemporaryStock and reduces
                                                        ' Stock by 100. When the two are equal, batch stock
                                                        ' is left alone. When the settled amount is larger
                                                        ' than the line, the whole line is subtracted.
                                                        If BatchInfo.Stock >= QtyModified Then
                                                            ' GetAdjustedTempStkInInvoice receives the line's
                                                            ' TransNo, the GRN date, the product and the batch.
                                                            ' Only a negative result is treated as settled
                                                            ' temporary stock.
                                                            temStk = GetAdjustedTempStkInInvoice(dt4.Rows(rowCnt)("TransNo"), GRNDate, FItemCode, BatchCode, con, dbTrans, "")
                                                            If temStk < 0 Then
                                                                ProdTrans.TemporaryStock = ProdTrans.TemporaryStock + Abs(temStk)
                                                                ' This entry is logged under oldInvoice, the
                                                                ' document number, while the no-settlement branches
                                                                ' below log under the line's TransNo.
                                                                UpdateTempStock(BatchInfo.BatchCode, Abs(temStk), oldInvoice, Format(GRNDate, "dd/MM/yy"), "P", con, dbTrans, 0, 0, 0, 0, 2, "", #1/1/2001#, 0)
                                                                ' Equal amounts mean the whole line settled
                                                                ' temporary stock, so neither batch stock nor stock
                                                                ' in hand changes.
                                                                If QtyModified = Abs(temStk) Then

                                                                ElseIf QtyModified > Abs(temStk) Then

                                                                    BatchInfo.Stock = BatchInfo.Stock - Abs(QtyModified - Abs(temStk))
                                                                    ' StockInHand is reduced only while it is positive.
                                                                    ' A zero or negative figure is left untouched.
                                                                    If ProdTrans.StockInHand > 0 Then
                                                                        ProdTrans.StockInHand = ProdTrans.StockInHand - Abs(QtyModified - Abs(temStk))
                                                                    End If
                                                                Else

                                                                    BatchInfo.Stock = BatchInfo.Stock - QtyModified
                                                                    If ProdTrans.StockInHand > 0 Then
                                                                        ProdTrans.StockInHand = ProdTrans.StockInHand - QtyModified
                                                                    End If
                                                                End If
                                                            Else
                                                                ' No temporary stock was settled, so the whole line
                                                                ' leaves the batch. Example: a stock of 300 with
                                                                ' QtyModified 144 leaves 156.
                                                                BatchInfo.Stock = BatchInfo.Stock - QtyModified
                                                                If ProdTrans.StockInHand > 0 Then
                                                                    ProdTrans.StockInHand = ProdTrans.StockInHand - QtyModified
                                                                End If
                                                            End If

                                                            Remflg = 0
                                                            ' A null FreeQty cell skips the free stock changes
                                                            ' entirely.
                                                            If Not IsDBNull(dt4.Rows(rowCnt)("FreeQty")) Then
                                                                ' Batch free stock is clamped at zero. Product free
                                                                ' stock in hand is reduced only when it covers
                                                                ' freeQty, and is otherwise left as it is.
                                                                If BatchInfo.FreeStock >= freeQty Then
                                                                    BatchInfo.FreeStock = BatchInfo.FreeStock - freeQty
                                                                Else
                                                                    BatchInfo.FreeStock = 0
                                                                End If

                                                                If ProdTrans.FreeStockInHand >= freeQty Then
                                                                    ProdTrans.FreeStockInHand = ProdTrans.FreeStockInHand - freeQty
                                                                End If

                                                            End If

                                                        ElseIf BatchInfo.Stock < QtyModified And BatchInfo.Stock > 0 Then

                                                            ' The batch holds some stock but not the whole line.
                                                            ' The shortfall is forced to QtyModified minus Stock
                                                            ' whatever temStk reported. Example: 144 received
                                                            ' with 100 in stock puts 44 into temporary stock,
                                                            ' and the batch drops to zero.
                                                            temStk = GetAdjustedTempStkInInvoice(dt4.Rows(rowCnt)("TransNo"), GRNDate, FItemCode, BatchCode, con, dbTrans, "")
                                                            If temStk < 0 Then
                                                                AdjCheckqty = QtyModified - BatchInfo.Stock
                                                                If Not Abs(temStk) = AdjCheckqty Then
                                                                    temStk = AdjCheckqty
                                                                End If
                                                                ProdTrans.TemporaryStock = ProdTrans.TemporaryStock + Abs(temStk)
                                                                UpdateTempStock(BatchInfo.BatchCode, Abs(temStk), oldInvoice, Format(GRNDate, "dd/MM/yy"), "P", con, dbTrans, 0, 0, 0, 0, 2, "", #1/1/2001#, 0)
                                                                ' If the forced amount equals the whole line, batch
                                                                ' and product stock are left as they are.
                                                                If QtyModified = Abs(temStk) Then

                                                                Else
                                                                    ' Otherwise, the batch's remaining stock is taken
                                                                    ' from stock in hand when it fits, and stock in hand
                                                                    ' is zeroed when it does not. The batch ends at zero
                                                                    ' either way. Example: a batch of 100 and stock in
                                                                    ' hand of 250 leave stock in hand at 150.
                                                                    If BatchInfo.Stock <= ProdTrans.StockInHand Then
                                                                        ProdTrans.StockInHand = ProdTrans.StockInHand - BatchInfo.Stock
                                                                        BatchInfo.Stock = 0
                                                                    Else
                                                                        ProdTrans.StockInHand = 0
                                                                        BatchInfo.Stock = 0
                                                                    End If

                                                                End If
                                                            Else
                                                                ' No temporary stock was settled against this
                                                                ' invoice. Whatever the batch cannot cover,
                                                                ' QtyModified minus Stock, is added to temporary
                                                                ' stock and logged under the line's TransNo. The
                                                                ' batch itself ends at zero.
                                                                If ProdTrans.StockInHand > 0 Then
                                                                    ' Stock in hand larger than the full line loses the
                                                                    ' full line. Otherwise it loses the batch's
                                                                    ' remaining stock if it is larger than that, and is
                                                                    ' zeroed if not. Example, with a batch of 100 and a
                                                                    ' line of 144: 500 gives 356, 120 gives 20 and 80
                                                                    ' gives 0.
                                                                    If ProdTrans.StockInHand > QtyModified Then
                                                                        ProdTrans.StockInHand = ProdTrans.StockInHand - QtyModified
                                                                    ElseIf ProdTrans.StockInHand > BatchInfo.Stock Then
                                                                        ProdTrans.StockInHand = ProdTrans.StockInHand - BatchInfo.Stock
                                                                    Else
                                                                        ProdTrans.StockInHand = 0
                                                                    End If

                                                                End If
                                                                ' From here QtyModified holds only the shortfall.
                                                                ' The replacement quantity adjustment further down
                                                                ' this row uses that reduced figure.
                                                                QtyModified = QtyModified - BatchInfo.Stock

                                                                Remflg = 1
                                                                BatchInfo.Stock = 0
                                                                ProdTrans.TemporaryStock = ProdTrans.TemporaryStock + QtyModified
                                                                ' The line's TransNo is the reference for the
                                                                ' temporary-stock entry logged just below.
                                                                InvNo = dt4.Rows(rowCnt)("TransNo")
                                                                If Remflg = 1 Then
                                                                    UpdateTempStock(BatchInfo.BatchCode, QtyModified, InvNo, Format(GRNDate, "dd/MM/yy"), "P", con, dbTrans, 0, 0, 0, 0, 2, "", #1/1/2001#, 0)
                                                                End If
                                                            End If

                                                            If Not IsDBNull(dt4.Rows(rowCnt)("FreeQty")) Then
                                                                ProdTrans.TempFreeStock = ProdTrans.TempFreeStock + (Val(dt4.Rows(rowCnt)("FreeQty")) - BatchInfo.FreeStock)
                                                                ' Product free stock in hand is clamped at zero
                                                                ' here. In the fully covered branch it was instead
                                                                ' left unchanged when too small.
                                                                If ProdTrans.FreeStockInHand > freeQty Then
                                                                    ProdTrans.FreeStockInHand = ProdTrans.FreeStockInHand - freeQty
                                                                Else
                                                                    ProdTrans.FreeStockInHand = 0
                                                                End If
                                                            End If

                                                            If GrnStatus = 0 Then

                                                                BatchInfo.TemporaryStock = BatchInfo.TemporaryStock + QtyModified

                                                                BatchInfo.TempFreeStock = Val(dt4.Rows(rowCnt)("FreeQty")) - BatchInfo.FreeStock

                                                            End If

                                                            ' In this partial branch the batch's free stock
                                                            ' always ends at zero.
                                                            BatchInfo.FreeStock = 0

                                                        ElseIf BatchInfo.Stock = 0 Then
                                                            BatchInfo.Stock = 0
                                                            If ProdTrans.StockInHand > 0 Then

                                                                If ProdTrans.StockInHand > QtyModified Then
                                                                    ProdTrans.StockInHand = ProdTrans.StockInHand - QtyModified
                                                                ElseIf ProdTrans.StockInHand > BatchInfo.Stock Then
                                                                    ProdTrans.StockInHand = ProdTrans.StockInHand - BatchInfo.Stock
                                                                Else
                                                                    ProdTrans.StockInHand = 0
                                                                End If
                                                            End If
                                                            If Not IsDBNull(dt4.Rows(rowCnt)("FreeQty")) Then

                                                                If ProdTrans.FreeStockInHand > freeQty Then
                                                                    ProdTrans.FreeStockInHand = ProdTrans.FreeStockInHand - freeQty
                                                                Else
                                                                    ProdTrans.FreeStockInHand = 0
                                                                End If
                                                            End If

                                                            ' With an empty batch, the whole line quantity goes
                                                            ' into the product's temporary stock and is logged
                                                            ' under the line's TransNo.
                                                            ProdTrans.TemporaryStock = ProdTrans.TemporaryStock + QtyModified
                                                            ProdTrans.TempFreeStock = ProdTrans.TempFreeStock + (Val(dt4.Rows(rowCnt)("FreeQty")) - BatchInfo.FreeStock)
                                                            Remflg = 1
                                                            If GrnStatus = 0 Then
                                                                BatchInfo.TemporaryStock = BatchInfo.TemporaryStock + QtyModified
                                                                BatchInfo.TempFreeStock = Val(dt4.Rows(rowCnt)("FreeQty")) - BatchInfo.FreeStock
                                                            End If
                                                            BatchInfo.FreeStock = 0

                                                            InvNo = dt4.Rows(rowCnt)("TransNo")
                                                            If Remflg = 1 Then
                                                                UpdateTempStock(BatchInfo.BatchCode, QtyModified, InvNo, Format(GRNDate, "dd/MM/yy"), "P", con, dbTrans, 0, 0, 0, 0, 2, "", #1/1/2001#, 0)
                                                            End If
                                                        End If

                                                        ' Scheme discount stock comes off both the batch and
                                                        ' the product, clamped at zero.
                                                        If DiscStock > 0 Then
                                                            ' The batch test is strict, so an equal amount falls
                                                            ' to the Else branch and is zeroed, which gives the
                                                            ' same result. Product discount stock is reduced
                                                            ' without a clamp in the first branch and with one
                                                            ' in the second.
                                                            If BatchInfo.DisStock > DiscStock Then
                                                                BatchInfo.DisStock = BatchInfo.DisStock - DiscStock
                                                                ProdTrans.DiscountStock = ProdTrans.DiscountStock - DiscStock
                                                            Else
                                                                BatchInfo.DisStock = 0
                                                                If ProdTrans.DiscountStock > DiscStock Then
                                                                    ProdTrans.DiscountStock = ProdTrans.DiscountStock - DiscStock
                                                                Else
                                                                    ProdTrans.DiscountStock = 0
                                                                End If

                                                            End If
                                                        End If
                                                    End If

                                                    ' Free stock received on purchase is reduced only
                                                    ' when the line object has a positive FreeQty.
                                                    If Val(CurrTranItem.FreeQty) > 0 Then
                                                        ProdTrans.FreeStockReceivedOnPurchase = ProdTrans.FreeStockReceivedOnPurchase - freeQty
                                                    End If

                                                    If Not CurrTranItem Is Nothing Then
                                                        ' Lines with Invstatus "RP" also reduce
                                                        ' ReplacementQty, clamped at zero.
                                                        If CurrTranItem.Invstatus = "RP" Then
                                                            If ProdTrans.ReplacementQty > QtyModified Then
                                                                ProdTrans.ReplacementQty = ProdTrans.ReplacementQty - QtyModified
                                                            Else
                                                                ProdTrans.ReplacementQty = 0
                                                            End If
                                                        End If
                                                    End If
                                                End If

                                            Else
                                                ' DC lines are not taken out of stock. Their
                                                ' quantity goes back into DC temporary stock and
                                                ' temporary stock.
                                                BatchInfo.DCTemporaryStock = BatchInfo.DCTemporaryStock + value
                                                BatchInfo.TemporaryStock = BatchInfo.TemporaryStock + value
                                            End If
                                            ' Discount stock is reversed only for discounted lines
                                            ' that are not part of a free scheme.
                                            If Val(CurrTranItem.DiscountAmount) > 0 And Val(CurrTranItem.FreeSchemeCode) = 0 Then
                                                ProdTrans.DiscountStock = ProdTrans.DiscountStock - value
                                                ProdTrans.DiscountStockPurchase = ProdTrans.DiscountStockPurchase - value
                                            End If

                                            ' Purchase value, tax and quantity are reversed only
                                            ' for positive lines. Negative lines were handled
                                            ' through the return figures above.
                                            If QtyModified > 0 Then
                                                ProdTrans.PurchaseValue = ProdTrans.PurchaseValue - CurrTranItem.Totalamount
                                                ProdTrans.PurchaseVAT = ProdTrans.PurchaseVAT - CurrTranItem.Totaltax

                                                ProdTrans.PurchaseValueWithoutReturn = ProdTrans.PurchaseValueWithoutReturn - CurrTranItem.Totalamount
                                                ProdTrans.PurchaseVATWithoutReturn = ProdTrans.PurchaseVATWithoutReturn - CurrTranItem.Totaltax
                                                ProdTrans.PurchaseQuantityWithoutReturn = ProdTrans.PurchaseQuantityWithoutReturn - value

                                                ProdTrans.PurchaseQuantity = ProdTrans.PurchaseQuantity - value
                                            End If
                                            ' Every product statistic changed for this line is
                                            ' saved in this single Update.
                                            ProdTrans.Update()

                                            ' A sale on the GRN day itself reduces today's
                                            ' division figures. An earlier day in the month
                                            ' reduces the up-to-previous-day figures. The month
                                            ' number alone is enough here because this branch only
                                            ' runs for a current-month GRN. A missing division
                                            ' row, or any other error, is ignored so it cannot
                                            ' stop the cancellation.
                                            Try
                                                ' VB treats a Nothing string as equal to "", so
                                                ' together the two tests skip both missing and empty
                                                ' codes. And evaluates both sides.
                                                If Not CurrTranItem.DivisionCode Is Nothing And Not CurrTranItem.DivisionCode = "" Then
                                                    Try
                                                        divisionTrans = New DivisionTrans("DivisionCode='" & CurrTranItem.DivisionCode & "' and MonthOfStatistics='" & Format(indent.Grndate, "MM/01/yy") & "'", con, dbTrans, True)
                                                        If GRNDate = GetDate(Nothing, Nothing, "") Then
                                                            divisionTrans.PurchaseTaxcollectedtoday = divisionTrans.PurchaseTaxcollectedtoday - CurrTranItem.Totaltax
                                                            divisionTrans.Purchasevaluetoday = divisionTrans.Purchasevaluetoday - CurrTranItem.Totalamount
                                                        Else
                                                            If Month(GRNDate) = Month(GetDate(Nothing, Nothing, "")) Then
                                                                divisionTrans.PurchaseTaxcollecteduptopreviousday = divisionTrans.PurchaseTaxcollecteduptopreviousday - CurrTranItem.Totaltax
                                                                divisionTrans.Purchasevaluepreviousday = divisionTrans.Purchasevaluepreviousday - CurrTranItem.Totalamount
                                                            End If
                                                        End If
                                                        ' Update saves the division figures. Any failure
                                                        ' here is swallowed by the outer catch, and the
                                                        ' line's other changes still go ahead.
                                                        divisionTrans.Update()
                                                    Catch exDiv As DivisionTransNotFoundException

                                                    End Try
                                                End If
                                            Catch exAny As Exception

                                            End Try

                                        Else

                                            ' Without live statistics only the batch moves,
                                            ' following the same shortfall rules. A shortfall is
                                            ' logged as temporary stock when Remflg is 1.
                                            If Not flag = True Then
                                                ' Negative quantities without a ReferenceNumber are
                                                ' added back to the batch. With a reference they
                                                ' change nothing.
                                                If QtyModified < 0 Then
                                                    If IsDBNull(dt4.Rows(rowCnt)("ReferenceNumber")) = True Then
                                                        BatchInfo.Stock = BatchInfo.Stock + QtyModified * -1
                                                    End If
                                                Else

                                                    ' The three tests split on whether the batch covers
                                                    ' the line fully, partly or not at all. A batch
                                                    ' whose stock is already below zero matches none of
                                                    ' them and is left unchanged.
                                                    If BatchInfo.Stock >= QtyModified Then
                                                        BatchInfo.Stock = BatchInfo.Stock - QtyModified
                                                        Remflg = 0
                                                        If Not IsDBNull(dt4.Rows(rowCnt)("FreeQty")) Then
                                                            ' Free stock is reduced here without a clamp, unlike
                                                            ' in the live-statistics branch.
                                                            BatchInfo.FreeStock = BatchInfo.FreeStock - freeQty
                                                        End If
                                                    ElseIf BatchInfo.Stock < QtyModified And BatchInfo.Stock > 0 Then
                                                        ' When negative stock is allowed by both the option
                                                        ' and the product, the whole line comes off a batch
                                                        ' that cannot cover it.
                                                        If Val(GetOptionParameter(1, "Allow Negative Stock", False, False, Nothing, Nothing, Nothing)) = 1 And ProductInfo.AllowNegativeStock = True Then
                                                            BatchInfo.Stock = BatchInfo.Stock - QtyModified
                                                            Remflg = 0
                                                        Else
                                                            BatchInfo.Stock = 0
                                                            QtyModified = QtyModified - BatchInfo.Stock
                                                            Remflg = 1
                                                            If GrnStatus = 0 Then
                                                                BatchInfo.TemporaryStock = BatchInfo.TemporaryStock + QtyModified
                                                                BatchInfo.TempFreeStock = Val(dt4.Rows(rowCnt)("FreeQty")) - BatchInfo.FreeStock
                                                            End If
                                                            If Not IsDBNull(dt4.Rows(rowCnt)("FreeQty")) Then
                                                                BatchInfo.FreeStock = 0
                                                            End If
                                                        End If

                                                    ElseIf BatchInfo.Stock = 0 Then
                                                        ' With an empty batch and negative stock allowed,
                                                        ' the batch drops below zero by the full line.
                                                        ' Example: 0 minus 144 gives -144.
                                                        If Val(GetOptionParameter(1, "Allow Negative Stock", False, False, Nothing, Nothing, Nothing)) = 1 And ProductInfo.AllowNegativeStock = True Then
                                                            BatchInfo.Stock = BatchInfo.Stock - QtyModified
                                                            Remflg = 0
                                                        Else
                                                            If GrnStatus = 0 Then
                                                                BatchInfo.TemporaryStock = BatchInfo.TemporaryStock + QtyModified
                                                                BatchInfo.TempFreeStock = Val(dt4.Rows(rowCnt)("FreeQty")) - BatchInfo.FreeStock
                                                            End If
                                                            BatchInfo.Stock = 0
                                                            If Not IsDBNull(dt4.Rows(rowCnt)("FreeQty")) Then
                                                                BatchInfo.FreeStock = 0
                                                            End If
                                                            ' Remflg 1 makes the log call below record the full
                                                            ' line quantity as temporary stock.
                                                            Remflg = 1
                                                        End If
                                                    End If

                                                End If

                                                InvNo = dt4.Rows(rowCnt)("TransNo")
                                                If Remflg = 1 Then
                                                    UpdateTempStock(BatchInfo.BatchCode, QtyModified, InvNo, Format(GRNDate, "dd/MM/yy"), "P", con, dbTrans, 0, 0, 0, 0, 2, "", #1/1/2001#, 0)
                                                End If

                                            Else

                                                BatchInfo.DCTemporaryStock = BatchInfo.DCTemporaryStock + value
                                                BatchInfo.TemporaryStock = BatchInfo.TemporaryStock + value
                                            End If

                                            ' Without live statistics, only the batch's discount
                                            ' stock changes, clamped at zero.
                                            If DiscStock > 0 Then
                                                If BatchInfo.DisStock > DiscStock Then
                                                    BatchInfo.DisStock = BatchInfo.DisStock - DiscStock
                                                Else
                                                    BatchInfo.DisStock = 0
                                                End If
                                            End If

                                        End If

                                        ' The batch is saved before the valuation calls. Those
                                        ' calls take only codes, so they can see only saved
                                        ' figures.
                                        BatchInfo.Update()
                                        'Now Calculating the Stock Value of the Corressponding Batch
                                        Batch.UpdateStockValue(BatchCode, CDbl(GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing)), con, dbTrans)

                                        'Now Calculating the Stock Value of the Corressponding Product
                                        ProductTrans.UpdateStockValue(CDate(Format(GetDate(Nothing, Nothing, ""), "01/MM/yy")), FItemCode, con, dbTrans)

                                        ' The history copy and the line itself are removed once
                                        ' stock and statistics are reversed.
                                        Delete("H_PurchaseTrans", con, dbTrans, "Id=" & Val(CurrTranItem.ID))
                                        ' The line itself is deleted last, after stock, statistics
                                        ' and valuation have been handled.
                                        CurrTranItem.Delete()
' NextPurchaseRow is the target of the gift voucher jump and sits just before Next.
NextPurchaseRow:
                                    Next

                                Else
                                    ' For an older GRN, each line is reversed in every month from
                                    ' the GRN month to today and is deleted once at the end.
                                    For rowCnt = 0 To dt4.Rows.Count - 1
                                        ' The older-GRN loop reads the same column positions as
                                        ' the current-month loop.
                                        FItemCode = Val(dt4.Rows(rowCnt).Item(0))
                                        BatchCode = Val(dt4.Rows(rowCnt).Item(1))
                                        ProductInfo = New Product("ProductCode=" & FItemCode, con, dbTrans, False)
                                        CurrTranItem = New PurchaseTrans("Id=" & Val(dt4.Rows(rowCnt).Item(5)), con, dbTrans, False, True)
                                        ' The cancelled flag is set on the loaded object, which is
                                        ' deleted once its month walk finishes.
                                        CurrTranItem.TransactionValidity = True
                                        ' Gift voucher lines are reversed only in the GRN month's
                                        ' statistics. They are not walked through the later
                                        ' months.
                                        If ProductInfo.IsGiftVoucherProducts = True Then
                                            If CheckGiftVoucherBatch(con, dbTrans, dt4.Rows(rowCnt)) = False Then
                                                dbTrans.Rollback()
                                                XtraMessageBox.Show("Gift Voucher Already Billed! Modification Not Allowed!" & Val(dt4.Rows(rowCnt).Item(0)), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                Exit Function
                                            End If
                                            If CancellGiftVoucherBatch(con, dbTrans, dt4.Rows(rowCnt)) = True Then
                                                Try
                                                    QtyModified = Val(dt4.Rows(rowCnt)("Stockreceived")) * Val(dt4.Rows(rowCnt)("Purchaseunit"))

                                                    PTStr = "ProductCode=" & Val(dt4.Rows(rowCnt).Item(0)) & " and MonthOfStatistics='" & Format(indent.Grndate, "MM/01/yy") & "'"
                                                    Try
                                                        ProdTrans = New ProductTrans(PTStr, con, dbTrans, True)
                                                    Catch exPT As ProductTransNotFoundException
                                                        CreateProductTrans(indent.Grndate, CInt(Val(dt4.Rows(rowCnt).Item(0))), con, dbTrans, Nothing, True)
                                                        ProdTrans = New ProductTrans(PTStr, con, dbTrans, True)
                                                    End Try
                                                    ProdTrans.PurchaseQuantity = ProdTrans.PurchaseQuantity - QtyModified
                                                    ProdTrans.PurchaseValue = ProdTrans.PurchaseValue - CurrTranItem.Totalamount
                                                    ProdTrans.PurchaseVAT = ProdTrans.PurchaseVAT - CurrTranItem.Totaltax

                                                    ProdTrans.PurchaseValueWithoutReturn = ProdTrans.PurchaseValueWithoutReturn - CurrTranItem.Totalamount
                                                    ProdTrans.PurchaseVATWithoutReturn = ProdTrans.PurchaseVATWithoutReturn - CurrTranItem.Totaltax
                                                    ProdTrans.PurchaseQuantityWithoutReturn = ProdTrans.PurchaseQuantityWithoutReturn - QtyModified
                                                    ' Unlike the current-month path, stock in hand is
                                                    ' reduced here, clamped at zero. Example: stock in
                                                    ' hand of 100 against 120 voucher units becomes 0.
                                                    If ProdTrans.StockInHand >= QtyModified Then
                                                        ProdTrans.StockInHand = ProdTrans.StockInHand - QtyModified
                                                    Else
                                                        ProdTrans.StockInHand = 0
                                                    End If
                                                    ProdTrans.Update()
                                                    ' Valuation runs for the GRN month rather than for
                                                    ' today's month.
                                                    ProductTrans.UpdateStockValue(CDate(Format(indent.Grndate, "01/MM/yy")), FItemCode, con, dbTrans)
                                                    CurrTranItem.Delete()
                                                Catch exGV As Exception
                                                    dbTrans.Rollback()
                                                    XtraMessageBox.Show("Gift Voucher Product Modification Falied!" & Val(dt4.Rows(rowCnt).Item(0)), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                    Exit Function
                                                End Try

                                            Else
                                                dbTrans.Rollback()
                                                XtraMessageBox.Show("Gift Voucher Product Modification Falied!" & Val(dt4.Rows(rowCnt).Item(0)), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                Exit Function
                                            End If
                                            ' Jumps past the month walk and the final delete,
                                            ' straight to the next row.
                                            GoTo NextPrevMonthRow
                                        End If
                                        flag = False
                                        If Not IsDBNull(dt4.Rows(rowCnt)("ReferenceType")) Then
                                            If dt4.Rows(rowCnt)("ReferenceType") = "DC" Then
                                                flag = True
                                            Else
                                                flag = False
                                            End If
                                        End If
                                        ' These carry-over values are reset for every line. An
                                        ' AdjStock of -1 means no partial amount has been taken in
                                        ' an earlier month.
                                        OpeningStkInHand = 0
                                        TotBills = 0
                                        FreeStock = 0
                                        QtyInFree = 0
                                        AdjStock = -1
                                        ReturnUnAdjusted = False

                                        If IsDBNull(dt4.Rows(rowCnt)("FreeQty")) = True Then
                                            QtyModified = (Val(dt4.Rows(rowCnt)(2)) * Val(dt4.Rows(rowCnt)(3)))

                                        Else
                                            QtyModified = (Val(dt4.Rows(rowCnt)(2)) * Val(dt4.Rows(rowCnt)(3))) + (Val(dt4.Rows(rowCnt)(4)) * Val(dt4.Rows(rowCnt)(3)))
                                            value = QtyModified
                                            freeQty = (Val(dt4.Rows(rowCnt)(4)) * Val(dt4.Rows(rowCnt)(3)))
                                        End If

                                        DiscStock = CurrTranItem.DiscountStockInSchemes
                                        ' The line's TransNo is the reference for every
                                        ' temporary-stock entry this line logs, in every month of
                                        ' the walk.
                                        InvNo = dt4.Rows(rowCnt)("TransNo")
                                        ' ModDate keeps the GRN day only for the first pass. Later
                                        ' passes use the first of each month.
                                        ModDate = GRNDate
                                        ' This walks from the GRN month up to the current month,
                                        ' one pass per month. Example: a GRN of 15 March with
                                        ' today in May runs for March, April and May. Each pass
                                        ' gets or creates that month's ProductTrans.
                                        Do While ModDate <= GetDate(Nothing, Nothing, "")
                                            ' Each pass keys ProductTrans by ModDate's month.
                                            PTStr = "ProductCode=" & Val(dt4.Rows(rowCnt).Item(0)) & " and MonthOfStatistics='" & Format(ModDate, "MM/01/yy") & "'"
                                            Try
                                                ProdTrans = New ProductTrans(PTStr, con, dbTrans, True)
                                            Catch exPT As ProductTransNotFoundException
                                                ' The row is created for ModDate's month and then
                                                ' read back, so the pass always has a row.
                                                CreateProductTrans(ModDate, CInt(Val(dt4.Rows(rowCnt).Item(0))), con, dbTrans, Nothing, True)
                                                ProdTrans = New ProductTrans(PTStr, con, dbTrans, True)
                                            End Try
                                            ' Only the month number is compared. Months other than
                                            ' the current one adjust the month-end batch snapshot.
                                            ' The current month adjusts the live Batch row
                                            ' instead.
                                            If Month(ModDate) <> Month(GetDate(Nothing, Nothing, "")) Then
                                                ' The month-end snapshot is keyed by batch code and
                                                ' the first day of the month.
                                                FindStr = "BatchCode=" & dt4.Rows(rowCnt)("BatchCode") & " and MonthOfStatistics='" & Format(ModDate, "MM/01/yy") & "'"
                                                Try
                                                    DetMonthEndBatch = New MonthEndBatch(FindStr, con, dbTrans, True)
                                                Catch exMEB As MonthEndBatchNotFoundException
                                                    ' A missing snapshot is created for that month and
                                                    ' read back, just as ProductTrans rows are.
                                                    CreateMonthEndBatches(ModDate, CInt(dt4.Rows(rowCnt)("BatchCode")), con, dbTrans, Nothing)
                                                    DetMonthEndBatch = New MonthEndBatch(FindStr, con, dbTrans, True)
                                                End Try

                                                If flag <> True Then
                                                    ' With negative stock allowed, the snapshot loses
                                                    ' the full line and free quantity, and nothing is
                                                    ' logged to temporary stock for that month.
                                                    If Val(GetOptionParameter(1, "Allow Negative Stock", False, False, Nothing, Nothing, Nothing)) = 1 And ProductInfo.AllowNegativeStock = True Then
                                                        DetMonthEndBatch.Stock = DetMonthEndBatch.Stock - QtyModified
                                                        DetMonthEndBatch.FreeStock = DetMonthEndBatch.FreeStock - freeQty

                                                    Else
                                                        ' A month-end snapshot without enough stock is cut
                                                        ' to zero, and the missing amount goes into its
                                                        ' TemporaryStock. AdjStock keeps the stock that was
                                                        ' actually available in the first short month. Later
                                                        ' months subtract that amount instead of the full
                                                        ' quantity. Example: QtyModified 144 and a March
                                                        ' snapshot stock of 100 give value -44,
                                                        ' TemporaryStock 44, AdjStock 100 and stock 0. An
                                                        ' April snapshot of 150 then drops to 50, and value
                                                        ' becomes 0.
                                                        If DetMonthEndBatch.Stock >= QtyModified Then
                                                            If AdjStock = -1 Then
                                                                DetMonthEndBatch.Stock = DetMonthEndBatch.Stock - QtyModified
                                                            Else
                                                                DetMonthEndBatch.Stock = DetMonthEndBatch.Stock - AdjStock
                                                            End If
                                                            value = 0
                                                        Else
                                                            value = DetMonthEndBatch.Stock - QtyModified
                                                            ' The snapshot's TemporaryStock is set to the
                                                            ' shortfall, not added to it.
                                                            DetMonthEndBatch.TemporaryStock = value * -1
                                                            If AdjStock = -1 Then
                                                                AdjStock = DetMonthEndBatch.Stock
                                                                DetMonthEndBatch.Stock = 0
                                                            ElseIf AdjStock <= DetMonthEndBatch.Stock Then
                                                                DetMonthEndBatch.Stock = DetMonthEndBatch.Stock - AdjStock
                                                                value = 0
                                                            Else
                                                                DetMonthEndBatch.Stock = 0
                                                            End If

                                                        End If

                                                        ' A free stock shortfall in a snapshot is moved into
                                                        ' the product's TempFreeStock, and the snapshot's
                                                        ' own TempFreeStock is then cleared.
                                                        If DetMonthEndBatch.FreeStock >= freeQty Then
                                                            DetMonthEndBatch.FreeStock = DetMonthEndBatch.FreeStock - freeQty
                                                        Else
                                                            DetMonthEndBatch.TempFreeStock = freeQty - DetMonthEndBatch.FreeStock
                                                            DetMonthEndBatch.FreeStock = 0
                                                            ProdTrans.TempFreeStock = ProdTrans.TempFreeStock + DetMonthEndBatch.TempFreeStock
                                                            DetMonthEndBatch.TempFreeStock = 0
                                                        End If

                                                        If DiscStock > 0 Then
                                                            ' Snapshot discount stock is reduced with a clamp at
                                                            ' zero, and an equal amount also clears it.
                                                            If DetMonthEndBatch.DisStock > DiscStock Then
                                                                DetMonthEndBatch.DisStock = DetMonthEndBatch.DisStock - DiscStock
                                                            Else
                                                                DetMonthEndBatch.DisStock = 0
                                                            End If
                                                        End If

                                                        ' BatchCode is taken from the snapshot, so the
                                                        ' temporary-stock entries below name that batch.
                                                        BatchCode = DetMonthEndBatch.BatchCode

                                                        ' TotBills holds the temporary stock already logged
                                                        ' for this line in earlier months, so only the
                                                        ' difference is logged here. Example: TotBills 30
                                                        ' with a shortfall of 44 logs 14 and sets TotBills
                                                        ' to 44. TotBills 50 with a shortfall of 44 logs 6.
                                                        ' In the GRN month the entry is dated with the GRN
                                                        ' date, and in later closed months with that month's
                                                        ' last day.
                                                        If value < 0 Then
                                                            If TotBills > 0 Then

                                                                ' monthEnd is the first of ModDate's month, plus one
                                                                ' month, minus one day. A February ModDate gives 28
                                                                ' or 29 February.
                                                                monthEnd = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Month, 1, CDate(Format(ModDate, "01/MM/yy"))))

                                                                If TotBills < Abs(value) Then
                                                                    ' In the GRN's own month the entry's reference date
                                                                    ' is the GRN date. In later closed months it is
                                                                    ' monthEnd.
                                                                    If Month(GRNDate) = Month(ModDate) Then
                                                                        UpdateTempStock(BatchCode, value * -1 - TotBills, InvNo, Format(GRNDate, "dd/MM/yy"), "P", con, dbTrans, 0, 0, 0, 0, 2, "", CDate(Format(GRNDate, "dd/MM/yy")), 0)
                                                                    Else
                                                                        UpdateTempStock(BatchCode, value * -1 - TotBills, InvNo, Format(GRNDate, "dd/MM/yy"), "P", con, dbTrans, 0, 0, 0, 0, 2, "", CDate(Format(monthEnd, "dd/MM/yy")), 0)
                                                                    End If

                                                                Else
                                                                    ' When the earlier total already equals the
                                                                    ' shortfall, nothing is logged this month.
                                                                    If TotBills - Abs(value) > 0 Then
                                                                        If Month(GRNDate) = Month(ModDate) Then
                                                                            UpdateTempStock(BatchCode, TotBills - value * -1, InvNo, Format(GRNDate, "dd/MM/yy"), "P", con, dbTrans, 0, 0, 0, 0, 2, "", CDate(Format(GRNDate, "dd/MM/yy")), 0)
                                                                        Else
                                                                            UpdateTempStock(BatchCode, TotBills - value * -1, InvNo, Format(GRNDate, "dd/MM/yy"), "P", con, dbTrans, 0, 0, 0, 0, 2, "", CDate(Format(monthEnd, "dd/MM/yy")), 0)
                                                                        End If

                                                                    End If

                                                                End If
                                                                ' TotBills becomes this month's shortfall, so the
                                                                ' next month compares against it.
                                                                TotBills = value * -1
                                                            Else
                                                                monthEnd = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Month, 1, CDate(Format(ModDate, "01/MM/yy"))))
                                                                ' The first shortfall logged for this line records
                                                                ' the whole amount. Example: a value of -44 logs 44
                                                                ' and sets TotBills to 44.
                                                                If Month(GRNDate) = Month(ModDate) Then
                                                                    UpdateTempStock(BatchCode, value * -1, InvNo, Format(GRNDate, "dd/MM/yy"), "P", con, dbTrans, 0, 0, 0, 0, 2, "", CDate(Format(GRNDate, "dd/MM/yy")), 0)

                                                                Else
                                                                    UpdateTempStock(BatchCode, value * -1, InvNo, Format(GRNDate, "dd/MM/yy"), "P", con, dbTrans, 0, 0, 0, 0, 2, "", CDate(Format(monthEnd, "dd/MM/yy")), 0)
                                                                End If

                                                                TotBills = value * -1
                                                            End If
                                                            ' This marks that a shortfall was logged, which
                                                            ' changes how TotBills is carried below.
                                                            ReturnUnAdjusted = True
                                                        End If
                                                    End If
                                                Else
                                                    ' DC lines in closed months go back into the
                                                    ' snapshot's DC temporary stock and temporary stock.
                                                    DetMonthEndBatch.DCTemporaryStock = DetMonthEndBatch.DCTemporaryStock + value
                                                    DetMonthEndBatch.TemporaryStock = DetMonthEndBatch.TemporaryStock + value
                                                End If
                                                ' The snapshot is saved every month, for DC lines as
                                                ' well.
                                                DetMonthEndBatch.Update()
                                            Else

                                                ' The current month of the walk changes the live
                                                ' batch using the same shortfall and AdjStock rules
                                                ' as the snapshots.
                                                If Month(ModDate) = Month(GetDate(Nothing, Nothing, "")) Then
                                                    ' The live batch is loaded only in the walk's pass
                                                    ' for the current month.
                                                    BatchInfo = New Batch("BatchCode=" & dt4.Rows(rowCnt)("BatchCode"), con, dbTrans, True, False)
                                                    If Not flag = True Then
                                                        If Val(GetOptionParameter(1, "Allow Negative Stock", False, False, Nothing, Nothing, Nothing)) = 1 And ProductInfo.AllowNegativeStock = True Then
                                                            ' With negative stock allowed, the live batch loses
                                                            ' the full line and free quantity, and nothing is
                                                            ' logged.
                                                            BatchInfo.Stock = BatchInfo.Stock - QtyModified
                                                            BatchInfo.FreeStock = BatchInfo.FreeStock - freeQty
                                                        Else
                                                            If BatchInfo.Stock >= QtyModified Then
                                                                If AdjStock = -1 Then
                                                                    BatchInfo.Stock = BatchInfo.Stock - QtyModified
                                                                Else
                                                                    BatchInfo.Stock = BatchInfo.Stock - AdjStock
                                                                End If
                                                                value = 0
                                                            Else
                                                                ' value becomes the negative shortfall, and the
                                                                ' batch's TemporaryStock is set to it rather than
                                                                ' added to.
                                                                value = BatchInfo.Stock - QtyModified
                                                                BatchInfo.TemporaryStock = value * -1
                                                                ' AdjStock is -1 until an earlier month was short.
                                                                ' After that, only the previously available amount
                                                                ' is taken when it fits.
                                                                If AdjStock < BatchInfo.Stock And Not AdjStock = -1 Then
                                                                    BatchInfo.Stock = BatchInfo.Stock - AdjStock
                                                                    value = 0
                                                                Else
                                                                    BatchInfo.Stock = 0
                                                                End If
                                                            End If
                                                            ' A free stock shortfall on the live batch is moved
                                                            ' into the product's TempFreeStock, and the batch's
                                                            ' own TempFreeStock is then reset to zero.
                                                            If BatchInfo.FreeStock >= freeQty Then
                                                                BatchInfo.FreeStock = BatchInfo.FreeStock - freeQty
                                                            Else
                                                                BatchInfo.TempFreeStock = freeQty - BatchInfo.FreeStock
                                                                BatchInfo.FreeStock = 0
                                                                ProdTrans.TempFreeStock = ProdTrans.TempFreeStock + BatchInfo.TempFreeStock
                                                                BatchInfo.TempFreeStock = 0
                                                            End If

                                                            BatchCode = BatchInfo.BatchCode
                                                            ' Current-month shortfalls are logged with ModDate
                                                            ' as the reference date rather than a month-end
                                                            ' date.
                                                            If value < 0 Then
                                                                ' As in the snapshots, only the change against
                                                                ' TotBills is logged. Example: TotBills 20 with a
                                                                ' shortfall of 50 logs 30, and TotBills 44 with a
                                                                ' shortfall of 44 logs nothing.
                                                                If TotBills > 0 Then
                                                                    If TotBills < Abs(value) Then
                                                                        UpdateTempStock(BatchCode, value * -1 - TotBills, InvNo, Format(ModDate, "dd/MM/yy"), "P", con, dbTrans, 0, 0, 0, 0, 2, "", #1/1/2001#, 0)
                                                                        TotBills = value * -1
                                                                    Else
                                                                        If TotBills - Abs(value) > 0 Then
                                                                            UpdateTempStock(BatchCode, TotBills - value * -1, InvNo, Format(ModDate, "dd/MM/yy"), "P", con, dbTrans, 0, 0, 0, 0, 2, "", #1/1/2001#, 0)
                                                                            TotBills = value * -1
                                                                        End If
                                                                    End If
                                                                Else
                                                                    ' With nothing logged before, the whole shortfall is
                                                                    ' logged, and ModDate is passed as the entry's date
                                                                    ' text.
                                                                    UpdateTempStock(BatchCode, value * -1, InvNo, Format(ModDate, "dd/MM/yy"), "P", con, dbTrans, 0, 0, 0, 0, 2, "", #1/1/2001#, 0)
                                                                    TotBills = value * -1
                                                                End If

                                                            End If
                                                            If DiscStock > 0 Then
                                                                If BatchInfo.DisStock > DiscStock Then
                                                                    BatchInfo.DisStock = BatchInfo.DisStock - DiscStock
                                                                Else
                                                                    BatchInfo.DisStock = 0
                                                                End If
                                                            End If
                                                        End If
                                                    Else
                                                        ' DC lines raise both DCTemporaryStock and
                                                        ' TemporaryStock on the live batch.
                                                        BatchInfo.DCTemporaryStock = BatchInfo.DCTemporaryStock + value
                                                        BatchInfo.TemporaryStock = BatchInfo.TemporaryStock + value
                                                    End If
                                                    ' The live batch is saved before its valuation runs,
                                                    ' because the valuation is called with the code
                                                    ' only.
                                                    BatchInfo.Update()

                                                    ' Batch valuation uses the ItemCostPercentage
                                                    ' option, converted with CDbl.
                                                    Batch.UpdateStockValue(BatchCode, CDbl(GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing)), con, dbTrans)

                                                End If
                                            End If

                                            ' The GRN month is where the purchase quantities and
                                            ' values are reversed. Later months only carry the
                                            ' changed stock forward through OpeningStock.
                                            If (Month(ModDate) = Month(GRNDate)) Then
                                                ' In the GRN month with negative stock allowed,
                                                ' stock in hand, free stock and discount stock are
                                                ' reduced by the full amounts with no clamps.
                                                If Val(GetOptionParameter(1, "Allow Negative Stock", False, False, Nothing, Nothing, Nothing)) = 1 And ProductInfo.AllowNegativeStock = True Then
                                                    ProdTrans.PurchaseQuantity = ProdTrans.PurchaseQuantity - QtyModified
                                                    ProdTrans.PurchaseQuantityWithoutReturn = ProdTrans.PurchaseQuantityWithoutReturn - QtyModified
                                                    ProdTrans.FreeStockReceivedOnPurchase = ProdTrans.FreeStockReceivedOnPurchase - freeQty
                                                    If flag <> True Then
                                                        ProdTrans.FreeStockInHand = ProdTrans.FreeStockInHand - freeQty
                                                        ProdTrans.DiscountStock = ProdTrans.DiscountStock - DiscStock
                                                        ProdTrans.StockInHand = ProdTrans.StockInHand - QtyModified
                                                        ' OpeningStkInHand carries this month's resulting
                                                        ' stock into the next month's OpeningStock.
                                                        OpeningStkInHand = ProdTrans.StockInHand
                                                    End If

                                                Else
                                                    ' Stock in hand cannot cover the line. Stock in hand
                                                    ' is recalculated from the batch totals for this
                                                    ' month, free and discount stock are zeroed, and the
                                                    ' shortfall, value negated, goes into temporary
                                                    ' stock.
                                                    If QtyModified > ProdTrans.StockInHand Then
                                                        ' Purchase quantities fall by the full line whether
                                                        ' or not stock was short.
                                                        ProdTrans.PurchaseQuantity = ProdTrans.PurchaseQuantity - QtyModified
                                                        ProdTrans.PurchaseQuantityWithoutReturn = ProdTrans.PurchaseQuantityWithoutReturn - QtyModified
                                                        ProdTrans.FreeStockReceivedOnPurchase = ProdTrans.FreeStockReceivedOnPurchase - freeQty
                                                        If flag <> True Then
                                                            ' value is 0 when the stock covered the line and
                                                            ' negative by the shortfall otherwise. Negating it
                                                            ' adds only the missing amount.
                                                            ProdTrans.TemporaryStock = ProdTrans.TemporaryStock + (value * -1)
                                                            ProdTrans.TempFreeStock = ProdTrans.TempFreeStock + freeQty
                                                            ProdTrans.FreeStockInHand = 0
                                                            ProdTrans.DiscountStock = 0
                                                            ' Stock in hand is replaced by what
                                                            ' Product.GetTotalStock returns for this product and
                                                            ' statistics month, rather than reduced.
                                                            ProdTrans.StockInHand = Product.GetTotalStock(ProdTrans.ProductCode, ProdTrans.MonthOfStatistics, con, dbTrans)
                                                            OpeningStkInHand = ProdTrans.StockInHand
                                                            ' TotBills takes the shortfall, so the later months
                                                            ' add it to their temporary stock.
                                                            TotBills = value * -1
                                                            FreeStkInHand = ProdTrans.FreeStockInHand
                                                        End If

                                                    Else
                                                        ProdTrans.PurchaseQuantity = ProdTrans.PurchaseQuantity - QtyModified
                                                        ProdTrans.PurchaseQuantityWithoutReturn = ProdTrans.PurchaseQuantityWithoutReturn - QtyModified
                                                        If flag <> True Then
                                                            ' value is 0 when the batch covered the line, so
                                                            ' nothing is added to temporary stock in that case.
                                                            ProdTrans.TemporaryStock = ProdTrans.TemporaryStock + (value * -1)
                                                            ProdTrans.FreeStockInHand = ProdTrans.FreeStockInHand - freeQty
                                                            ProdTrans.StockInHand = Product.GetTotalStock(ProdTrans.ProductCode, ProdTrans.MonthOfStatistics, con, dbTrans)
                                                            OpeningStkInHand = ProdTrans.StockInHand
                                                            TotBills = value * -1
                                                            FreeStkInHand = ProdTrans.FreeStockInHand
                                                        End If
                                                        If DiscStock > ProdTrans.DiscountStock Then
                                                            ProdTrans.DiscountStock = ProdTrans.DiscountStock - DiscStock
                                                        Else
                                                            ProdTrans.DiscountStock = 0
                                                        End If

                                                    End If
                                                End If

                                                ' The GRN month's value and tax are reversed from
                                                ' the row data rather than from the line object.
                                                ProdTrans.PurchaseValue = ProdTrans.PurchaseValue - Val(dt4.Rows(rowCnt)("TotalAmount"))
                                                ProdTrans.PurchaseVAT = ProdTrans.PurchaseVAT - Val(dt4.Rows(rowCnt)("Totaltax"))
                                                ProdTrans.PurchaseValueWithoutReturn = ProdTrans.PurchaseValueWithoutReturn - Val(dt4.Rows(rowCnt)("TotalAmount"))
                                                ProdTrans.PurchaseVATWithoutReturn = ProdTrans.PurchaseVATWithoutReturn - Val(dt4.Rows(rowCnt)("Totaltax"))
                                                ' Once a shortfall has been logged, TotBills
                                                ' switches to the product's temporary stock. The
                                                ' next month then compares against that total.
                                                If ReturnUnAdjusted = True Then
                                                    TotBills = ProdTrans.TemporaryStock
                                                End If
                                                If Not CurrTranItem Is Nothing Then
                                                    If CurrTranItem.Invstatus = "RP" Then
                                                        If ProdTrans.ReplacementQty > QtyModified Then
                                                            ProdTrans.ReplacementQty = ProdTrans.ReplacementQty - QtyModified
                                                        Else
                                                            ProdTrans.ReplacementQty = 0
                                                        End If
                                                    End If
                                                End If

                                                ProdTrans.Update()

                                                ' Product valuation runs for ModDate's month after
                                                ' each save.
                                                ProductTrans.UpdateStockValue(CDate(Format(ModDate, "01/MM/yy")), FItemCode, con, dbTrans)
                                            Else
                                                ' For months after the GRN month, the opening stock
                                                ' is the previous month's closing figure. Stock in
                                                ' hand is either reduced directly or recomputed from
                                                ' batch totals.
                                                If Val(GetOptionParameter(1, "Allow Negative Stock", False, False, Nothing, Nothing, Nothing)) = 1 And ProductInfo.AllowNegativeStock = True Then
                                                    ' With negative stock allowed, a later month's
                                                    ' opening stock becomes the previous month's carried
                                                    ' stock in hand, and its stock in hand drops by the
                                                    ' full line.
                                                    ProdTrans.OpeningStock = OpeningStkInHand
                                                    ProdTrans.FreeStockInHand = ProdTrans.FreeStockInHand - freeQty
                                                    ProdTrans.DiscountStock = ProdTrans.DiscountStock - DiscStock
                                                    ProdTrans.StockInHand = ProdTrans.StockInHand - QtyModified
                                                    OpeningStkInHand = ProdTrans.StockInHand
                                                    ProdTrans.Update()
                                                    ProductTrans.UpdateStockValue(CDate(Format(ModDate, "01/MM/yy")), FItemCode, con, dbTrans)

                                                Else
                                                    If Not flag = True Then
                                                        ' DC lines leave the product rows of later months
                                                        ' unchanged, apart from the save and the valuation
                                                        ' below.
                                                        ProdTrans.OpeningStock = OpeningStkInHand

                                                        If Month(ModDate) = Month(GetDate(Nothing, Nothing, "")) Then
                                                            ' The current month takes the live total. Closed
                                                            ' months pass MonthOfStatistics so the total comes
                                                            ' from that month.
                                                            ProdTrans.StockInHand = Product.GetTotalStock(ProdTrans.ProductCode, con, dbTrans)
                                                        Else
                                                            ProdTrans.StockInHand = Product.GetTotalStock(ProdTrans.ProductCode, ProdTrans.MonthOfStatistics, con, dbTrans)
                                                        End If
                                                        If DiscStock > ProdTrans.DiscountStock Then
                                                            ProdTrans.DiscountStock = ProdTrans.DiscountStock - DiscStock
                                                        Else
                                                            ProdTrans.DiscountStock = 0
                                                        End If
                                                        ' Each later month adds the carried TotBills to its
                                                        ' temporary stock. Once ReturnUnAdjusted is set,
                                                        ' that figure is the previous month's temporary
                                                        ' stock total.
                                                        ProdTrans.TemporaryStock = ProdTrans.TemporaryStock + TotBills
                                                        ProdTrans.TempFreeStock = ProdTrans.TempFreeStock + QtyInFree
                                                        OpeningStkInHand = ProdTrans.StockInHand
                                                        If ReturnUnAdjusted = True Then
                                                            TotBills = ProdTrans.TemporaryStock
                                                        End If

                                                    End If

                                                    ProdTrans.Update()
                                                    ProductTrans.UpdateStockValue(CDate(Format(ModDate, "01/MM/yy")), FItemCode, con, dbTrans)
                                                End If

                                            End If

                                            ' Every month in the walk reduces the division's
                                            ' up-to-previous-day figures. Errors are ignored.
                                            Try
                                                If Not CurrTranItem.DivisionCode Is Nothing And Not CurrTranItem.DivisionCode = "" Then
                                                    divisionTrans = New DivisionTrans("DivisionCode='" & CurrTranItem.DivisionCode & "' and MonthOfStatistics='" & Format(ModDate, "MM/01/yy") & "'", con, dbTrans, True)
                                                    divisionTrans.PurchaseTaxcollecteduptopreviousday = divisionTrans.PurchaseTaxcollecteduptopreviousday - CurrTranItem.Totaltax
                                                    divisionTrans.Purchasevaluepreviousday = divisionTrans.Purchasevaluepreviousday - CurrTranItem.Totalamount
                                                    divisionTrans.Update()
                                                End If
                                            Catch exDiv As Exception

                                            End Try

                                            ' Adding a month and then rebuilding the text
                                            ' "01/M/yyyy" puts ModDate on the first of the next
                                            ' month, through implicit conversion. Example: a GRN
                                            ' of 15 March with today 10 May gives passes for 15
                                            ' March, 1 April and 1 May, and stops at 1 June.
                                            ModDate = DateAdd(DateInterval.Month, 1, ModDate)
                                            ModDate = "01/" & Month(ModDate) & "/" & Year(ModDate)
                                        Loop

                                        ' The line is deleted only once, after all of its months
                                        ' have been processed.
                                        CurrTranItem.Delete()
' NextPrevMonthRow is the target of the gift voucher jump in the older-GRN loop.
NextPrevMonthRow:
                                    Next

                                End If

                                ' Supplier statistics are reversed from the GRN month up to today.
                                ' The GRN month loses the day's value, tax and one purchase count.
                                ' On credit, each month's closing balance and pending invoice
                                ' count drop, and later months also lose the amount from the
                                ' opening balance. Example: 1000 invoiced in March with today in
                                ' May reduces March's closing balance, and April's and May's
                                ' opening and closing balances, by 1000.
                                SupplierCode = indent.Suppliercode
                                ' The supplier walk starts from the header's own GRN date.
                                ModDate = indent.Grndate

                                Do While ModDate <= GetDate(Nothing, Nothing, "")
                                    spdrtn = 0
                                    FindStr = "SupplierCode='" & SupplierCode & "' and MonthOfStatistics='" & Format(ModDate, "MM/01/yy") & "'"
                                    ' Each month's supplier row is loaded by supplier code and the
                                    ' MM/01/yy month key.
                                    supptrans = New SupplierTrans(FindStr, con, dbTrans, True)

                                    ' Only the month number is compared with the GRN month.
                                    If Month(ModDate) = Month(indent.Grndate) Then
                                        supptrans.Purchasevaluetoday = supptrans.Purchasevaluetoday - indent.Grossamount
                                        supptrans.Taxpaidtoday = supptrans.Taxpaidtoday - indent.Nettax
                                        ' One purchase is taken off the GRN month's purchase
                                        ' count.
                                        supptrans.PurchaseCount = supptrans.PurchaseCount - 1
                                        spdrtn = 1
                                    End If
                                    ' The credit test runs in every pass, so the balance changes
                                    ' apply to the GRN month and to every later month up to today.
                                    If SeriesInfo.isCreditAllowed = True Or indent.PaymentMode = True Then
                                        spdrtn = 1
                                        supptrans.Closingbalance = supptrans.Closingbalance - indent.Invoiceamount
                                        supptrans.NoOfPendingInvoices = supptrans.NoOfPendingInvoices - 1
                                        If Month(ModDate) <> Month(indent.Grndate) Then
                                            supptrans.Openingbalance = supptrans.Openingbalance - indent.Invoiceamount
                                        End If
                                    End If
                                    ' A month's supplier row is saved only when one of the blocks
                                    ' above changed it.
                                    If spdrtn = 1 Then
                                        supptrans.Update()
                                    End If
                                    ModDate = DateAdd(DateInterval.Month, 1, ModDate)
                                    ModDate = "01/" & Month(ModDate) & "/" & Year(ModDate)
                                Loop

                                ' InvNo now holds the document number built from the parameters.
                                ' The note release and both unadjusted-return calls below receive
                                ' it or the supplier code.
                                InvNo = SeriesName & "01" & Format(GRNNumber, "000000")
                                ' oldInvoice is rebuilt from the Globe values, not from this
                                ' function's parameters.
                                oldInvoice = Globe.SeriesName & "01" & Format(Val(Globe.GrnNo), "000000")

                                ds3 = New DataSet
                                ' The TransNos of notes that reference the invoice are kept in a
                                ' global collection. It is set to Nothing when there are none, so
                                ' readers must check for Nothing.
                                ds3 = GetDataSet4Query("Select Transno,TransactionDate from ScreditDebitNote where SeriesTransId in (26,27) and  ReferenceInvoice='" & Replace(oldInvoice, "'", "''") & "' and ReferenceDate='" & Format(Globe.GrnDate, "MM/dd/yy") & "' ", Nothing)

                                ' Each matching TransNo is added in row order.
                                If ds3.Tables(0).Rows.Count > 0 Then
                                    ' A new collection replaces any earlier one.
                                    Globe.SCreditDebitNoteCollection = New Microsoft.VisualBasic.Collection

                                    For i1 = 0 To ds3.Tables(0).Rows.Count - 1
                                        Globe.SCreditDebitNoteCollection.Add(ds3.Tables(0).Rows(i1)("TransNo"))
                                    Next
                                Else
                                    Globe.SCreditDebitNoteCollection = Nothing
                                End If

                                ' Credit/debit notes tied to this invoice are reset to status 0
                                ' and their reference is cleared.
                                Update("SCreditDebitNote", "Status=0,ReferenceDate=Null,ReferenceInvoice=''", con, dbTrans, "ReferenceDate = '" & Format(GRNDate, "MM/dd/yy") & "' and ReferenceInvoice = '" & Replace(InvNo, "'", "''") & "'", Nothing)

                                ' CancelUnAdjustedRetrun receives the document number and runs
                                ' inside dbTrans.
                                CancelUnAdjustedRetrun(InvNo, con, dbTrans)

                                ' UpdateUnAdjustedRetrun then receives the header's supplier code,
                                ' also inside dbTrans.
                                UpdateUnAdjustedRetrun(SupplierCode, con, dbTrans)

                            End If
                        End If

                    ElseIf Tid = 12 Then

                        ds4 = New DataSet
                        dt4 = New DataTable
                        ' Transfer-in lines use the header filter, so dvw_PurchaseTrans must
                        ' expose the same four filter columns.
                        ds4 = GetDataSet4Query("Select ProductCode,BatchCode,StockReceived,PurchaseUnit,FreeQty,id,TransNo from dvw_PurchaseTrans where " & WhereStr, Nothing)

                        dt4 = ds4.Tables(0)

                        ' With no line rows, the header is not marked and the store figures are
                        ' not touched. The header is still deleted at the end.
                        If dt4.Rows.Count > 0 Then

                            For rowCnt = 0 To Val(dt4.Rows.Count) - 1
                                FItemCode = Val(dt4.Rows(rowCnt).Item(0))

                                BatchCode = Val(dt4.Rows(rowCnt).Item(1))

                                ProductInfo = New Product("ProductCode=" & FItemCode, con, dbTrans, False)

                                CurrTranItem = New PurchaseTrans("Id=" & Val(dt4.Rows(rowCnt).Item(5)), con, dbTrans, False, True)
                                ' The cancelled flag is set on the loaded line, which is deleted
                                ' at the end of the row.
                                CurrTranItem.TransactionValidity = True

                                If IsDBNull(dt4.Rows(rowCnt).Item(4)) = True Then

                                    QtyModified = (Val(dt4.Rows(rowCnt).Item(2)) * Val(dt4.Rows(rowCnt).Item(3)))
                                Else
                                    QtyModified = (Val(dt4.Rows(rowCnt).Item(2)) * Val(dt4.Rows(rowCnt).Item(3)) + Val(dt4.Rows(rowCnt).Item(4)) * Val(dt4.Rows(rowCnt).Item(3)))
                                    value = QtyModified
                                    freeQty = (Val(dt4.Rows(rowCnt).Item(4)) * Val(dt4.Rows(rowCnt).Item(3)))
                                End If

                                ' The live batch row for this transfer-in line is loaded inside
                                ' dbTrans.
                                BatchInfo = New Batch("BatchCode=" & Val(dt4.Rows(rowCnt).Item(1)), con, dbTrans, True, False)

                                ' For transfer-ins the transfer-in quantity, value and VAT are
                                ' reversed instead of the purchase figures.
                                If Val(GetOptionParameter(1, "Live Statistics Update", False, False, Nothing, Nothing, Nothing)) = 1 Then
                                    'New Addition to Cancel Live Stock Update

                                    PTStr = "ProductCode=" & Val(dt4.Rows(rowCnt).Item(0)) & " and MonthOfStatistics='" & Format(indent.Grndate, "MM/01/yy") & "'"
                                    Try
                                        ' The ProductTrans row is the one for the GRN month.
                                        ProdTrans = New ProductTrans(PTStr, con, dbTrans, True)
                                    Catch exPT As ProductTransNotFoundException
                                        CreateProductTrans(indent.Grndate, CInt(Val(dt4.Rows(rowCnt).Item(0))), con, dbTrans, Nothing, True)
                                        ProdTrans = New ProductTrans(PTStr, con, dbTrans, True)
                                    End Try

                                    If QtyModified < 0 Then
                                        If IsDBNull(dt4.Rows(rowCnt)("ReferenceNumber")) = True Then
                                            BatchInfo.Stock = BatchInfo.Stock + QtyModified * -1
                                            ProdTrans.StockInHand = ProdTrans.StockInHand + QtyModified * -1
                                        Else
                                            BatchInfo.Stock = BatchInfo.Stock
                                        End If
                                    Else
                                        If Val(GetOptionParameter(1, "Allow Negative Stock", False, False, Nothing, Nothing, Nothing)) = 1 And ProductInfo.AllowNegativeStock = True Then
                                            BatchInfo.Stock = BatchInfo.Stock - QtyModified
                                            ProdTrans.StockInHand = ProdTrans.StockInHand - QtyModified
                                            ProdTrans.FreeStockInHand = ProdTrans.FreeStockInHand - freeQty
                                            Remflg = 0
                                        Else
                                            ' When the batch covers the line, stock in hand drops
                                            ' only while it is positive. Free stock comes off both
                                            ' the batch and the product without a clamp.
                                            If BatchInfo.Stock >= QtyModified Then

                                                BatchInfo.Stock = BatchInfo.Stock - QtyModified
                                                If ProdTrans.StockInHand > 0 Then
                                                    ProdTrans.StockInHand = ProdTrans.StockInHand - QtyModified
                                                End If
                                                Remflg = 0
                                                If Not IsDBNull(dt4.Rows(rowCnt)("FreeQty")) Then
                                                    BatchInfo.FreeStock = BatchInfo.FreeStock - freeQty
                                                    ProdTrans.FreeStockInHand = ProdTrans.FreeStockInHand - freeQty
                                                End If
                                            ElseIf BatchInfo.Stock < QtyModified And BatchInfo.Stock > 0 Then

                                                If ProdTrans.StockInHand > 0 Then
                                                    ' If stock in hand covers the line, the whole
                                                    ' quantity comes off. Otherwise only the batch's
                                                    ' remaining stock does.
                                                    If ProdTrans.StockInHand > QtyModified Then
                                                        ProdTrans.StockInHand = ProdTrans.StockInHand - QtyModified
                                                    Else
                                                        ProdTrans.StockInHand = ProdTrans.StockInHand - BatchInfo.Stock
                                                    End If
                                                End If
                                                ' QtyModified becomes the shortfall, which is what
                                                ' goes into product temporary stock and the
                                                ' temporary-stock log. Example: a line of 144 with
                                                ' 100 in the batch gives 44.
                                                QtyModified = QtyModified - BatchInfo.Stock
                                                Remflg = 1
                                                BatchInfo.Stock = 0
                                                If GrnStatus = 0 Then
                                                    BatchInfo.TemporaryStock = BatchInfo.TemporaryStock + QtyModified
                                                    BatchInfo.TempFreeStock = Val(dt4.Rows(rowCnt)("FreeQty")) - BatchInfo.FreeStock
                                                End If

                                                ProdTrans.TemporaryStock = ProdTrans.TemporaryStock + QtyModified
                                                ProdTrans.TempFreeStock = ProdTrans.TempFreeStock + (Val(dt4.Rows(rowCnt)("FreeQty")) - BatchInfo.FreeStock)

                                                If Not IsDBNull(dt4.Rows(rowCnt)("FreeQty")) Then
                                                    BatchInfo.FreeStock = 0
                                                    If ProdTrans.FreeStockInHand > freeQty Then
                                                        ProdTrans.FreeStockInHand = ProdTrans.FreeStockInHand - freeQty
                                                    Else
                                                        ProdTrans.FreeStockInHand = 0
                                                    End If
                                                End If
                                            ElseIf BatchInfo.Stock = 0 Then
                                                BatchInfo.Stock = 0
                                                If ProdTrans.StockInHand > 0 Then

                                                    If ProdTrans.StockInHand > QtyModified Then
                                                        ProdTrans.StockInHand = ProdTrans.StockInHand - QtyModified
                                                    Else
                                                        ProdTrans.StockInHand = ProdTrans.StockInHand - BatchInfo.Stock
                                                    End If
                                                End If

                                                ' Remflg 1 makes the full line quantity get logged
                                                ' as temporary stock.
                                                Remflg = 1
                                                If GrnStatus = 0 Then
                                                    BatchInfo.TemporaryStock = BatchInfo.TemporaryStock + QtyModified
                                                    BatchInfo.TempFreeStock = Val(dt4.Rows(rowCnt)("FreeQty")) - BatchInfo.FreeStock
                                                End If

                                                ' With an empty batch, the full line goes into the
                                                ' product's temporary stock.
                                                ProdTrans.TemporaryStock = ProdTrans.TemporaryStock + QtyModified
                                                ProdTrans.TempFreeStock = ProdTrans.TempFreeStock + (Val(dt4.Rows(rowCnt)("FreeQty")) - BatchInfo.FreeStock)
                                                If Not IsDBNull(dt4.Rows(rowCnt)("FreeQty")) Then
                                                    BatchInfo.FreeStock = 0
                                                    If ProdTrans.FreeStockInHand > freeQty Then
                                                        ProdTrans.FreeStockInHand = ProdTrans.FreeStockInHand - freeQty
                                                    Else
                                                        ProdTrans.FreeStockInHand = 0
                                                    End If
                                                End If
                                            End If
                                        End If

                                        ' Free stock received is reduced only when the line object
                                        ' has a positive FreeQty.
                                        If Val(CurrTranItem.FreeQty) > 0 Then
                                            ProdTrans.FreeStockReceivedOnPurchase = ProdTrans.FreeStockReceivedOnPurchase - freeQty
                                        End If
                                        ' Unlike invoices, discount stock is reversed for every
                                        ' discounted line, whether or not a free scheme is set.
                                        If Val(CurrTranItem.DiscountAmount) > 0 Then
                                            ProdTrans.DiscountStock = ProdTrans.DiscountStock - value
                                            ProdTrans.DiscountStockPurchase = ProdTrans.DiscountStockPurchase - value
                                        End If
                                        ' The transfer-in quantity is reduced by value, which for
                                        ' a line with free quantity is received plus free units.
                                        ProdTrans.TransferInQuantity = ProdTrans.TransferInQuantity - value
                                        ProdTrans.TransferInVAT = ProdTrans.TransferInVAT - CurrTranItem.Totaltax
                                        ProdTrans.TransferInValue = ProdTrans.TransferInValue - CurrTranItem.Totalamount

                                        ' The product statistics are saved once per line.
                                        ProdTrans.Update()
                                    End If

                                    InvNo = dt4.Rows(rowCnt)("TransNo")
                                    If Remflg = 1 Then
                                        UpdateTempStock(BatchInfo.BatchCode, QtyModified, InvNo, Format(GRNDate, "dd/MM/yy"), "P", con, dbTrans, 0, 0, 0, 0, 2, "", #1/1/2001#, 0)
                                    End If
                                Else
                                    If QtyModified < 0 Then
                                        If IsDBNull(dt4.Rows(rowCnt)("ReferenceNumber")) = True Then
                                            BatchInfo.Stock = BatchInfo.Stock + QtyModified * -1
                                        End If
                                    Else

                                        If BatchInfo.Stock >= QtyModified Then
                                            BatchInfo.Stock = BatchInfo.Stock - QtyModified
                                            Remflg = 0
                                            If Not IsDBNull(dt4.Rows(rowCnt)("FreeQty")) Then
                                                BatchInfo.FreeStock = BatchInfo.FreeStock - freeQty
                                            End If
                                        ElseIf BatchInfo.Stock < QtyModified And BatchInfo.Stock > 0 Then
                                            If Val(GetOptionParameter(1, "Allow Negative Stock", False, False, Nothing, Nothing, Nothing)) = 1 And ProductInfo.AllowNegativeStock = True Then
                                                BatchInfo.Stock = BatchInfo.Stock - QtyModified
                                                Remflg = 0
                                            Else
                                                BatchInfo.Stock = 0
                                                QtyModified = QtyModified - BatchInfo.Stock
                                                Remflg = 1
                                                If GrnStatus = 0 Then
                                                    BatchInfo.TemporaryStock = BatchInfo.TemporaryStock + QtyModified
                                                    BatchInfo.TempFreeStock = Val(dt4.Rows(rowCnt)("FreeQty")) - BatchInfo.FreeStock
                                                End If
                                                If Not IsDBNull(dt4.Rows(rowCnt)("FreeQty")) Then
                                                    BatchInfo.FreeStock = 0
                                                End If
                                            End If
                                        ElseIf BatchInfo.Stock = 0 Then
                                            If Val(GetOptionParameter(1, "Allow Negative Stock", False, False, Nothing, Nothing, Nothing)) = 1 And ProductInfo.AllowNegativeStock = True Then
                                                BatchInfo.Stock = BatchInfo.Stock - QtyModified
                                                Remflg = 0
                                            Else
                                                If GrnStatus = 0 Then
                                                    BatchInfo.TemporaryStock = BatchInfo.TemporaryStock + QtyModified
                                                    BatchInfo.TempFreeStock = Val(dt4.Rows(rowCnt)("FreeQty")) - BatchInfo.FreeStock
                                                End If
                                                BatchInfo.Stock = 0
                                                If Not IsDBNull(dt4.Rows(rowCnt)("FreeQty")) Then
                                                    BatchInfo.FreeStock = 0
                                                End If
                                                Remflg = 1
                                            End If
                                        End If

                                    End If
                                End If

                                InvNo = dt4.Rows(rowCnt)("TransNo")
                                If Remflg = 1 Then
                                    UpdateTempStock(BatchInfo.BatchCode, QtyModified, InvNo, Format(GRNDate, "dd/MM/yy"), "P", con, dbTrans, 0, 0, 0, 0, 2, "", #1/1/2001#, 0)
                                End If

                                ' The batch is saved after both statistics branches and before its
                                ' valuation.
                                BatchInfo.Update()

                                'Now Calculating the Stock Value of the Corressponding Batch
                                Batch.UpdateStockValue(BatchCode, CDbl(GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing)), con, dbTrans)

                                ' Received and free quantities are passed negated, so the
                                ' month-end statistics are reduced by this line.
                                MonthEndBatch.UpdateMonthEndStatistics(CDate(Format(GetDate(Nothing, Nothing, ""), "01/MM/yy")), CurrTranItem.Batchcode, CurrTranItem.Grndate, CInt(Val(CurrTranItem.ID)), 3, CurrTranItem.Stockreceived * -1, CurrTranItem.FreeQty * -1, 0, CDbl(GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing)), CurrTranItem.IsStatisticsUpdated, con, dbTrans)

                                'Now Calculating the Stock Value of the Corressponding Product
                                ProductTrans.UpdateStockValue(CDate(Format(GetDate(Nothing, Nothing, ""), "01/MM/yy")), FItemCode, con, dbTrans)

                                ' The transfer-in line itself is deleted once its batch and
                                ' statistics are handled.
                                CurrTranItem.Delete()

                            Next

                            ' The cancelled flag, date, time and user are set on the header
                            ' object, which is then deleted at the end.
                            indent.TransactionValidity = True
                            indent.Cancelleddate = GetDate(Nothing, Nothing, "")
                            indent.Cancelledtime = GetDateTime(Nothing, Nothing)
                            ' The cancelling user here is LoginName, while the archived header
                            ' records UserName.
                            indent.Usercancelled = LoginName
                            SupplierCode = indent.Suppliercode
                            ' The store walk starts at the header's GRN date.
                            ModDate = indent.Grndate
                            ' For a transfer-in, the supplier code field holds the store code.
                            ' Each month from the GRN month reduces the store's transfer-in gross
                            ' and VAT by the header totals. When the last update date is the GRN
                            ' date, the last-transfer figures are cleared. Any failure is rethrown
                            ' and rolls back everything.
                            Do While ModDate <= GetDate(Nothing, Nothing, "")
                                Try
                                    ' Val turns the supplier code text into the numeric store code
                                    ' used in the filter.
                                    storeTransInfo = New StoreTrans("SToreCode=" & Val(SupplierCode) & " and MonthOfStatistics='" & Format(ModDate, "MM/01/yy") & "'", con, dbTrans, True)
                                    ' When the loaded month's last update date equals the GRN
                                    ' date, LastUpdatedDate is set to NULL by a direct update on
                                    ' the current month's row, and the last-transfer amounts are
                                    ' zeroed on the loaded row.
                                    If storeTransInfo.LastUpdatedDate = indent.Grndate Then
                                        Update("StoreTrans", "LastUpdatedDate= NULL", con, dbTrans, "SToreCode=" & Val(SupplierCode) & " and MonthOfStatistics='" & Format(GetDate(Nothing, Nothing, ""), "MM/01/yy") & "'", Nothing)
                                        storeTransInfo.LastTOGrossAmount = 0
                                        storeTransInfo.LastTOVATAmount = 0
                                    End If
                                    ' Each month loses the header's gross amount and net tax.
                                    storeTransInfo.TIGrossAmount = storeTransInfo.TIGrossAmount - indent.Grossamount
                                    storeTransInfo.TIVATAmount = storeTransInfo.TIVATAmount - indent.Nettax
                                    ' Update saves the month's store figures inside dbTrans.
                                    storeTransInfo.Update()
                                Catch exStore As Exception
                                    Throw exStore
                                End Try
                                ModDate = DateAdd(DateInterval.Month, 1, ModDate)
                                ModDate = "01/" & Month(ModDate) & "/" & Year(ModDate)
                            Loop
                            InvNo = "TI01" & Format(tiNumber, "000000")

                        End If

                    Else

                        ' Only Tid 4 reaches this branch, because any other Tid left result False
                        ' at the top. The type is written as the literal 4 in the filter.
                        ds4 = New DataSet
                        dt4 = New DataTable
                        ds4 = GetDataSet4Query("Select ProductCode,BatchCode,StockReceived,PurchaseUnit,FreeQty,id,TotalAmount,TotalTax from dvw_PurchaseTrans where GrnNumber=" & GRNNumber & " and GrnDate='" & FormatDateParameter(GRNDate) & "' and SeriesTransId=" & 4 & " and InvoiceSeries='" & SeriesSql & "'", Nothing)
                        dt4 = ds4.Tables(0)
                        ' With no lines, the supplier figures are left as they are, but the tax
                        ' lines, credit/debit rows and header are still removed.
                        If dt4.Rows.Count > 0 Then
                            ' Purchase returns can be cancelled only in their own month and year.
                            ' An older return is refused and rolled back.
                            If Month(GRNDate) = Month(GetDate(Nothing, Nothing, "")) And Year(GRNDate) = Year(GetDate(Nothing, Nothing, "")) Then
                                For rowCnt = 0 To Val(dt4.Rows.Count) - 1
                                    FItemCode = Val(dt4.Rows(rowCnt).Item(0))
                                    BatchCode = Val(dt4.Rows(rowCnt).Item(1))
                                    ' The line is loaded by its ID from column 5.
                                    CurrTranItem = New PurchaseTrans("Id=" & Val(dt4.Rows(rowCnt).Item(5)), con, dbTrans, False, True)
                                    CurrTranItem.TransactionValidity = True
                                    If IsDBNull(dt4.Rows(rowCnt).Item(4)) Then
                                        QtyModified = Val(dt4.Rows(rowCnt).Item(2)) + Val(dt4.Rows(rowCnt)("FreeQty"))
                                        freeQty = Val(dt4.Rows(rowCnt)("FreeQty"))
                                    Else
                                        ' Example: StockReceived -5, PurchaseUnit 12 and FreeQty 0
                                        ' give QtyModified -60, so the batch gains 60.
                                        QtyModified = Val(dt4.Rows(rowCnt).Item(2)) * Val(dt4.Rows(rowCnt).Item(3)) + Val(dt4.Rows(rowCnt).Item(4)) * Val(dt4.Rows(rowCnt).Item(3))
                                        freeQty = Val(dt4.Rows(rowCnt)("FreeQty")) * Val(dt4.Rows(rowCnt)("PurchaseUnit"))
                                    End If
                                    BatchInfo = New Batch("BatchCode=" & Val(dt4.Rows(rowCnt).Item(1)), con, dbTrans, True, False)
                                    ' The same negated quantity is applied to batch stock, free
                                    ' stock, stock in hand and the return and purchase totals. The
                                    ' line's own sign decides the direction.
                                    BatchInfo.Stock = BatchInfo.Stock + QtyModified * -1
                                    ' Free stock moves by the negated free units in the same way.
                                    BatchInfo.FreeStock = BatchInfo.FreeStock + freeQty * -1
                                    If Val(GetOptionParameter(1, "Live Statistics Update", False, False, Nothing, Nothing, Nothing)) = 1 Then
                                        ' The statistics row is the GRN month's, which in this
                                        ' branch is also today's month.
                                        PTStr = "ProductCode=" & Val(dt4.Rows(rowCnt).Item(0)) & " and MonthOfStatistics='" & Format(GRNDate, "MM/01/yy") & "'"
                                        Try
                                            ProdTrans = New ProductTrans(PTStr, con, dbTrans, True)
                                        Catch exPT As ProductTransNotFoundException
                                            CreateProductTrans(GRNDate, CInt(Val(dt4.Rows(rowCnt).Item(0))), con, dbTrans, Nothing, True)
                                            ProdTrans = New ProductTrans(PTStr, con, dbTrans, True)
                                        End Try
                                        ' Example: a line of -60 units worth -600 adds 60 to stock
                                        ' in hand, the return quantity and the purchase quantity,
                                        ' and 600 to the return and purchase values.
                                        ProdTrans.StockInHand = ProdTrans.StockInHand + QtyModified * -1
                                        ProdTrans.PurchaseReturnQuantity = ProdTrans.PurchaseReturnQuantity + QtyModified * -1
                                        ' Column 6 is TotalAmount and column 7 is TotalTax, as
                                        ' fixed by the select list.
                                        ProdTrans.PurchaseReturnValue = ProdTrans.PurchaseReturnValue + Val(dt4.Rows(rowCnt).Item(6)) * -1
                                        ProdTrans.PurchaseReturnVAT = ProdTrans.PurchaseReturnVAT + Val(dt4.Rows(rowCnt).Item(7)) * -1
                                        ProdTrans.PurchaseQuantity = ProdTrans.PurchaseQuantity + QtyModified * -1
                                        ProdTrans.PurchaseValue = ProdTrans.PurchaseValue + Val(dt4.Rows(rowCnt).Item(6)) * -1
                                        ProdTrans.PurchaseVAT = ProdTrans.PurchaseVAT + Val(dt4.Rows(rowCnt).Item(7)) * -1
                                        ProdTrans.Update()
                                    End If
                                    ' The batch is saved after the statistics and before its
                                    ' valuation.
                                    BatchInfo.Update()
                                    Batch.UpdateStockValue(BatchCode, CDbl(GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing)), con, dbTrans)
                                    ' Product valuation runs for today's month, which here is also
                                    ' the return's month.
                                    ProductTrans.UpdateStockValue(CDate(Format(GetDate(Nothing, Nothing, ""), "01/MM/yy")), FItemCode, con, dbTrans)
                                    ' The history copy is removed before the line itself.
                                    Delete("H_PurchaseTrans", con, dbTrans, "Id=" & Val(CurrTranItem.ID))
                                    CurrTranItem.Delete()
                                Next
                            Else
                                XtraMessageBox.Show("Cann't Modify Previous Month Purchase Return!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                dbTrans.Rollback()
                                ' This is an explicit Return False. The Finally block still closes
                                ' the connection.
                                Return False
                            End If

                            ' The header is marked cancelled in memory and is deleted at the end.
                            indent.TransactionValidity = True
                            If Not Tid = 12 Then
                                SupplierCode = indent.Suppliercode
                                ' The supplier is reloaded inside dbTrans for its return
                                ' adjustment mode.
                                supplierInfo = New Supplier("SupplierCode='" & SupplierCode & "'", con, dbTrans, False)

                                ' Only the GRN month's supplier row changes for a return.
                                supptrans = New SupplierTrans("SupplierCode='" & SupplierCode & "' and MonthOfStatistics='" & Format(GRNDate, "MM/01/yy") & "'", con, dbTrans, True)

                                ' A supplier with adjustment mode 1 loses one unadjusted return.
                                ' Otherwise a credit series takes the return amount back off the
                                ' closing balance.
                                If supplierInfo.ReturnAdjustmentMode = 1 Then
                                    supptrans.UnAdjustedReturnCount = supptrans.UnAdjustedReturnCount - 1
                                    supptrans.Update()
                                ElseIf SeriesInfo.isCreditAllowed = True Then
                                    ' Closingbalance gains the negated amount: an amount of 500
                                    ' lowers it by 500, and -500 raises it by 500.
                                    supptrans.Closingbalance = supptrans.Closingbalance + indent.Invoiceamount * -1
                                    supptrans.Update()
                                End If

                            End If
                        End If
                    End If

                    ''Delete from TaxInputBreakup

                    ds4 = GetDataSet4Query("Select TaxCode from TaxInputBreakup where TransactionNo=" & GRNNumber & " and SeriesTransId=" & Tid & " and SeriesName='" & SeriesSql & "' and  TransactionDate='" & FormatDateParameter(GRNDate) & "'", Nothing)
                    ' The tax-input rows are only counted here, outside dbTrans. The delete that
                    ' follows runs inside it with the same filter.
                    dt4 = ds4.Tables(0)
                    If dt4.Rows.Count > 0 Then
                        ' Every tax-input row of this document is removed. A re-entered document
                        ' writes its own.
                        Delete("TaxInputBreakup", con, dbTrans, "TransactionNo=" & GRNNumber & " and SeriesTransId=" & Tid & " and SeriesName='" & SeriesSql & "' and  TransactionDate='" & FormatDateParameter(GRNDate) & "'")

                    End If

                    ' Transfer-ins have no credit/debit rows handled here.
                    If Tid <> 12 Then

                        ' Credit/debit lines are archived with the modify number before they are
                        ' deleted.
                        ds4 = GetDataSet4Query("Select * from dvw_PurchaseCreditDebitInfo where GrnNumber=" & GRNNumber & " and SeriesTransId=" & Tid & " and InvoiceSeries='" & SeriesSql & "' and Grndate='" & FormatDateParameter(GRNDate) & "'", Nothing)
                        dt4 = ds4.Tables(0)
                        If dt4.Rows.Count > 0 Then
                            ' Each credit/debit row is loaded by its Id, copied to an archive row
                            ' with the modify number and the user, and then deleted.
                            For rowCnt = 0 To Val(dt4.Rows.Count) - 1
                                CrDbInfo = New PurchaseCreditDebitInfo("Id=" & Val(dt4.Rows(rowCnt)("Id")), con, dbTrans, False, True)
                                mCrDbInfo = New MPurchaseCreditDebitInfo(con, dbTrans)
                                mCrDbInfo.CreditDebitId = CrDbInfo.CreditDebitId
                                mCrDbInfo.GrnNumber = CrDbInfo.GrnNumber
                                mCrDbInfo.GrnDate = CrDbInfo.GrnDate
                                mCrDbInfo.InvoiceSeries = CrDbInfo.InvoiceSeries
                                mCrDbInfo.InvStatus = CrDbInfo.InvStatus
                                mCrDbInfo.Amount = CrDbInfo.Amount
                                mCrDbInfo.SeriesTransID = CrDbInfo.SeriesTransID
                                mCrDbInfo.ModifyCount = Globe.ModNumber
                                mCrDbInfo.ModifiedBy = LoginName
                                ' In VB, comparing a String to Nothing with = is also True for an
                                ' empty string. Either way the number is rebuilt as series, "01"
                                ' and six digits.
                                If CrDbInfo.TransNo = Nothing Then
                                    mCrDbInfo.TransNo = CrDbInfo.InvoiceSeries & "01" & Format(CrDbInfo.GrnNumber, "000000")
                                Else
                                    mCrDbInfo.TransNo = CrDbInfo.TransNo
                                End If
                                ' ModifiedDate is read through the transaction's connection.
                                mCrDbInfo.ModifiedDate = GetDate(con, dbTrans, "")
                                mCrDbInfo.Update()
                                CrDbInfo.Delete()

                            Next
                        End If
                    End If
                    ' This puts the terminal counter back to the value read before the stock
                    ' reversal.
                    TerminalSeries = New NumberSeries4Terminal("TerminalNo=1 and SeriesName='" & SeriesNumber.SeriesName & "'", con, dbTrans, True)
                    TerminalSeries.LastBillNo = lastBillNo - 1
                    ' Update writes the restored counter inside dbTrans.
                    TerminalSeries.Update()
                    ' The header and its history copy are deleted last, after all lines and
                    ' statistics are reversed, and then the transaction is committed.
                    indent.Delete()

                    ' The header's history rows are removed with the same four-field filter used
                    ' for the header.
                    Delete("H_IndentInformation", con, dbTrans, "GrnNumber=" & GRNNumber & " and SeriesTransId=" & Tid & " and InvoiceSeries='" & SeriesSql & "' and Grndate='" & FormatDateParameter(GRNDate) & "'")

                    ' The commit makes every change permanent together: the archive rows, the
                    ' reversals, the deletions and the counter.
                    dbTrans.Commit()
                    ' The connection is closed here, so the Finally block finds it already closed.
                    con.Close()
                    ' InvoiceModified is set True only after the commit. Both handlers set it
                    ' False, and the early exits leave it unchanged.
                    Globe.InvoiceModified = True
                    ' This is the only path that returns True.
                    Return True
                End If

            Else
                ' Reached when the days or month check refused the document. The connection is
                ' still closed in Finally.
                Return False

            End If
        Catch uexp As UpdationFailedException
            ' dbTrans is still Nothing if the failure happened before the confirmation, so there
            ' is nothing to roll back.
            If Not dbTrans Is Nothing Then
                dbTrans.Rollback()
            End If
            ' Update failures show the inner message. Every other exception shows its own message.
            XtraMessageBox.Show(uexp.InnerExceptionMessage, msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' InvoiceModified False marks the failure for callers that read it.
            Globe.InvoiceModified = False
            Return False

        Catch exp As Exception
            If Not dbTrans Is Nothing Then
                dbTrans.Rollback()
            End If
            XtraMessageBox.Show(exp.Message, msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Globe.InvoiceModified = False
            Return False

        Finally
            ' The connection is closed on every path, including the early exits. The state check
            ' skips a connection already closed after the commit.
            If Not con Is Nothing Then
                If con.State = ConnectionState.Open Then
                    con.Close()
                End If
            End If

            ' Disposes the table and set last held in dt and ds.
            If Not ds Is Nothing Then
                dt.Dispose()
                ds.Dispose()
            End If
            If Not ds1 Is Nothing Then
                ds1.Dispose()
                dt1.Dispose()

            End If
        End Try
    End Function
#End Region

End Class
