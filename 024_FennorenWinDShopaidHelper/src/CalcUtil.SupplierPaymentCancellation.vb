' Cancels a supplier payment and restores the balances it settled. The method first checks that
' the payment exists, is not already cancelled, falls within the allowed cancellation days and has
' no cleared cheque. It then marks the payment record cancelled and voids an uncleared cheque.
' Next it walks each settled line, either reopening or recreating its pending payment or issuing a
' new SCN credit note. After that it shifts the supplier's monthly balances and resets or
' recreates advance-cheque records. Writes go through the caller's Con and optional Trans, while
' the stored-procedure reads use a separate connection cn that the Finally block closes.
Imports Fennoren.DShopaid
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports Fennoren.DShopaid.Data4Sql
Imports DevExpress.XtraEditors

Partial Public Class CalcUtil

    ''' <summary>
    ''' Makes a value fit inside a single-quoted SQL literal by doubling every apostrophe, so it's
    ''' becomes it''s. Nothing is turned into an empty string rather than failing.
    ''' </summary>
    Private Shared Function SqlLiteral(ByVal value As String) As String
        Return If(value, String.Empty).Replace("'", "''")
    End Function

#Region "Generate Bill Method"

#Region "Supplier Payment Cancellation "

    ''' <summary>
    ''' This method cancel Payment
    ''' </summary>
    Public Overloads Shared Function PaymentCancel( _
    ByVal sTransNo As String, ByVal dTransDate As Date, ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Boolean

        Dim cn As IDbConnection
        Dim cmNon As IDbCommand
        Dim strUC As String
        Dim sSQL As String
        Dim sWhere As String
        Dim lBalAdv As Double
        Dim dsData As DataSet
        Dim dvPaymentPendings As DataTable
        Dim dvPayDetails As DataTable
        Dim dvPaymentDetails As DataTable
        Dim rsData As DataSet
        Dim Rows() As DataRow
        Dim AdjustedAmt As Double
        Dim Master As String
        Dim sGRNNo As String
        Dim i As Integer
        Dim lastbillnumber As Integer
        Dim dueDate As Date
        Dim Axactamount As Double
        Dim dAdvanceAdjustAmt As Double
        Dim nseries As NumberSeries4Terminal
        Dim ParamCol As MyParameterCollection
        Dim IsDateApplicable As Boolean
        Dim AXactSeries As String
        Dim strDelete As String
        Dim sc As SCheque
        Dim creditDebitNote As SCreditDebitNote
        Dim pp As SPendingPayment
        Dim spi As SPaymentInformation
        Dim OpeningBalAdj As Double
        Dim st As SupplierTrans
        Dim Cnt As Integer
        Dim vnumber As String
        Dim vtype As Integer
        ' Counts the detail rows. It is added to NoOfPendingInvoices, because each settled line
        ' becomes pending again.
        Dim CnCntAdj As Double
        Dim advchequeinfo As AdvanceChequeInfo4Supplier
        ' Set when the payment belongs to an earlier calendar month than the working date. In that
        ' case each reopened pending also gets a history adjustment.
        Dim cblnAdvAdjusted As Boolean

        Try
            ' DateDiff with "M" counts month boundaries crossed. A payment dated in the previous
            ' month gives 1 even if only one day has passed, while one dated in the current month
            ' gives 0.
            If DateDiff("M", dTransDate, Util.GetDate(Nothing, Nothing, "")) > 0 Then
                cblnAdvAdjusted = True
            End If

            'Create new connection
            cn = Util.GetConnection()

            'Open the connection 
            cn.Open()

            ' The payment is identified by its number together with its date. Dates are embedded
            ' as MM/dd/yy text, and every filter later in this method uses the same format.
            sWhere = "TransNo='" & SqlLiteral(sTransNo) & "' And Inv_Voucher_DateTime  = '" & Format(dTransDate, "MM/dd/yy") & "'"

            dsData = Util.GetDataSet4Query("Select * From SPaymentInformation Where " & sWhere, Nothing)
            dvPayDetails = dsData.Tables(0)

            'if suppler is not exist in the list then throw an error
            If dvPayDetails.Rows.Count <= 0 Then
                Throw New Exception("Unable To Cancel Payment" & vbCrLf & "Unable To Find Information In Pendings")
            End If

            If dvPayDetails.Rows(0).Item("TransactionValidity") = 1 Then
                Throw New Exception("Payment Already Got Cancelled")
            End If

            'Check the payment date and current date are consider as allowable days to cancel
            IsDateApplicable = CheckTransactionDays(dTransDate, OptionKey.PAYMENT_CANCELLATION_DAYS, "Payment Cancellation Days", Date.MinValue, "Payments")
            If Not IsDateApplicable Then
                Return False
            End If

            ' The supplier code is reused for every credit note, pending row, ledger entry and
            ' statistics update below.
            Master = dvPayDetails.Rows(0).Item("SupplierCode")

            'Compute the Adjusted amount which may be a combination of cash,discount and excess

            lBalAdv = dvPayDetails.Rows(0).Item("Inv_Voucher_DiscAmount")
            lBalAdv += dvPayDetails.Rows(0).Item("ExcessShortageAmount")
            lBalAdv += dvPayDetails.Rows(0).Item("OtherCredits")

            'Store the parameter 

            ParamCol = New MyParameterCollection
            ParamCol.Add(New MyParameter("@PaymentNo", sTransNo))
            ParamCol.Add(New MyParameter("@PaymentDate", Format(dTransDate, "MM/dd/yy")))

            ' Detail rows hold one line per document the payment settled, with its amounts and
            ' original dates. An empty result aborts before any write.
            rsData = Util.GetDataSet4SP("dsp_PaymentDetailList", ParamCol, cn, Nothing)
            dvPaymentDetails = rsData.Tables(0)

            If dvPaymentDetails.Rows.Count <= 0 Then
                Throw New Exception("Unable To Cancel Payment" & vbCrLf & "Unable To Find Payment Detail Information")
            End If

            'Get The List of payment pendings to delete which will be created when new payment is done
            'Actually this will be combination of both Invoice payment and receipt cancelation
            ParamCol = New MyParameterCollection
            ParamCol.Add(New MyParameter("@PaymentNo", sTransNo))
            ParamCol.Add(New MyParameter("@PaymentDate", Format(dTransDate, "MM/dd/yy")))

            ' This pending list is used only as a lookup through DataTable.Select. It decides
            ' whether an existing pending row is updated or deleted, or whether a new one is
            ' created.
            dsData = Util.GetDataSet4SP("dsp_Payment_Pendings", ParamCol, cn, Nothing)
            dvPaymentPendings = dsData.Tables(0)
            ' The cheque status is checked before the FA statistics or any record is changed. A
            ' cleared cheque therefore stops the cancellation with nothing written.
            If dvPayDetails.Rows(0).Item("Paymentmode") = PaymentMode.CHEQUE Then
                sc = New SCheque("TransNo = '" & SqlLiteral(sTransNo) & "' And VoucherDate = '" & Format(dTransDate, "MM/dd/yy") & "'", Con, Trans, False)
                If sc.CollectionStatus <> "U" Then
                    Throw New Exception("Unable To Cancel Payment" & vbCrLf & "Cheque Already Cleared!")
                End If
            End If
            ' FA statistics are updated inside the caller's transaction, and a False result aborts
            ' the cancellation.
            If Not FAUtil.UpdateFAStatistics(FAUPDATIONTYPE.CANCELLATION, FAVOUCHERTYPE.PAYMENT, sTransNo, dTransDate, Con, Trans) Then
                Throw New Exception("Unable To Cancel Payment" & vbCrLf & "Unable To Update FA Statistics")
            End If

            spi = New SPaymentInformation("TransNo ='" & SqlLiteral(sTransNo) & "'and Inv_Voucher_DateTime='" & Format(dTransDate, "MM/dd/yy") & "'", Con, Trans, True)
            Dim sReason As String = ""

            ' The option is read again in each branch. If the value matches none of the three
            ' modes, CancellationReason is left as loaded.
            If Util.GetOptionParameter(OptionKey.PAYMENT_CANCELLATION, "Payment Cancellation", True, False, Nothing, Nothing, Nothing) = OptionConstant.NO_CANCELLATION Then
                spi.CancellationReason = ""

            ElseIf Util.GetOptionParameter(OptionKey.PAYMENT_CANCELLATION, "Payment Cancellation", True, False, Nothing, Nothing, Nothing) = OptionConstant.CANCELLATION_WITH_REMARKS Then

                sReason = Util.AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                spi.CancellationReason = sReason
            ElseIf Util.GetOptionParameter(OptionKey.PAYMENT_CANCELLATION, "Payment Cancellation", True, False, Nothing, Nothing, Nothing) = OptionConstant.COMPULSORY_CANCELLATION Then

                sReason = Util.AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)

                ' In compulsory mode the prompt repeats until the user enters a remark that is not
                ' blank after trimming.
                While sReason.Trim = ""
                    XtraMessageBox.Show("Enter Valid Remark - [Compulsory]", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    sReason = Util.AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                End While
                spi.CancellationReason = sReason
            End If
            ' The mode is captured here because spi is reassigned later when a credit note's
            ' ledger entry is created.
            vtype = spi.PaymentMode
            ' Marks the payment cancelled and stamps the working date, time and current user
            ' before saving.
            spi.TransactionValidity = 1

            spi.CancelledDate = Util.GetDate(Nothing, Nothing, "")

            spi.CancelledTime = Util.GetDateTime(Nothing, Nothing)

            spi.CancelledUser = Util.UserName
            spi.Update()

            ' A cleared cheque is refused above, before any cancellation record is written.
            ' Only an uncleared ("U") cheque is voided.
            If vtype = PaymentMode.CHEQUE Then
                Try
                    ' The cheque is reloaded and checked again inside the same transaction before
                    ' it is voided.
                    sc = New SCheque("TransNo = '" & SqlLiteral(sTransNo) & "' And VoucherDate = '" & Format(dTransDate, "MM/dd/yy") & "'", Con, Trans, False)
                    If sc.CollectionStatus = "U" Then
                        sc.TransactionValidity = 1
                        sc.CancelledDate = Util.GetDate(Nothing, Nothing, "")
                        sc.CancelledUser = Util.UserName

                        Util.Delete("sPendingCheques", Con, Trans, " TransNo = '" & SqlLiteral(sTransNo) & "' And VoucherDate = '" & Format(dTransDate, "MM/dd/yy") & "'")
                        ' Pending-cheque counts are decremented from the first day of the
                        ' payment's month onward, so that month and every later statistics month
                        ' drop by one.
                        strUC = "SupplierCode='" & SqlLiteral(sc.SupplierCode) & "' And MonthOfStatistics >='" & Format(DateSerial(Year(dTransDate), Month(dTransDate), 1), "MM/dd/yy") & "'"
                        Util.Update("SupplierTrans", "NoOfPendingCheques = NoOfPendingCheques - 1", Con, Trans, strUC, Nothing)

                        sc.Update()
                    Else
                        Throw New Exception("Unable To Cancel Payment" & vbCrLf & "Cheque Already Cleared!")
                    End If
                Catch ex As Exception
                    Throw ex
                End Try
            End If


            'Start of cancellation process which includes
            'Deleting the Invoice payment
            'recreating the invoice by adjusted amount

            For i = 0 To dvPaymentDetails.Rows.Count - 1
                ' Each detail row is one settled document, identified by GRNNo and its GRNDate.
                sGRNNo = dvPaymentDetails.Rows(i).Item("GRNNo")
                AXactSeries = dvPaymentDetails.Rows(i).Item("PaymentNo")

                If IsDBNull(dvPaymentDetails.Rows(i).Item("GRNDate")) Then
                    Throw New Exception("Could not cancel Payment" & vbCrLf & "GRN Date required to recreate the invoice")
                End If
                ' GRNDate serves both as the pending row's TransactionDate filter and as its due
                ' date. A missing value aborts before this row is processed.
                dueDate = dvPaymentDetails.Rows(i).Item("GRNDate")
                Axactamount = dvPaymentDetails.Rows(i).Item("InvoiceAmt")
                AdjustedAmt = dvPaymentDetails.Rows(i).Item("AdjAmount")
                ' The restored amount is AdjAmount plus Discount plus Ex/Sh. For example, 900
                ' adjusted, 50 discount and 10 excess give 960 returned to the pending balance.
                dAdvanceAdjustAmt = dvPaymentDetails.Rows(i).Item("AdjAmount")
                dAdvanceAdjustAmt += dvPaymentDetails.Rows(i).Item("Discount")
                dAdvanceAdjustAmt += dvPaymentDetails.Rows(i).Item("Ex/Sh")

                OpeningBalAdj += dAdvanceAdjustAmt

                CnCntAdj += 1

                strUC = "TransNo = '" & SqlLiteral(sGRNNo) & "' and TransactionDate='" & Format(dueDate, "MM/dd/yy") & "'"

                ' Rows whose number does not start with "UP", and UP rows with a negative amount,
                ' reopen their original pending. Non-negative UP rows take the credit-note branch.
                ' Substring needs at least two characters here and three at the SCN/SDN check.
                If sGRNNo.Substring(0, 2) <> "UP" Or (sGRNNo.Substring(0, 2) = "UP" And Axactamount < 0) Then

                    ' The same filter text is applied to the in-memory pending list. DataTable
                    ' expressions also treat a doubled apostrophe as a literal quote.
                    Rows = dvPaymentPendings.Select(strUC)

                    If Rows.Length > 0 Then
                        pp = New SPendingPayment(strUC, Con, Trans, False)
                        ' The restored amount is taken back off AmountPaid. An AmountPaid of 1000
                        ' with 960 restored leaves 40. AmountPaidDate is then cleared by a
                        ' separate SQL update after the object is saved.
                        pp.AmountPaid = pp.AmountPaid - dAdvanceAdjustAmt

                        pp.AmountPaidVoucherNo = 1
                        pp.Update()
                        Util.Update("SPendingPayments", "AmountPaidDate=NULL", Con, Trans, strUC, Nothing)
                    Else
                        ' When no pending row exists, one is rebuilt from the detail columns. Its
                        ' AmountPaid is the invoice amount minus the restored amount, so an
                        ' invoice of 1000 with 960 restored starts with 40 paid.
                        pp = New SPendingPayment(Con, Trans)
                        pp.TransactionNumber = dvPaymentDetails.Rows(i).Item("GRN")
                        pp.TransactionDate = dueDate
                        pp.SeriesTransId = dvPaymentDetails.Rows(i).Item("TransId")
                        pp.SeriesName = dvPaymentDetails.Rows(i).Item("SeriesName")
                        pp.TransNo = sGRNNo
                        pp.InvoiceNo = dvPaymentDetails.Rows(i).Item("InvoiceNo")

                        ' InvoiceDate is copied only when present; otherwise the new pending row
                        ' keeps whatever default the object holds.
                        If IsDBNull(dvPaymentDetails.Rows(i).Item("InvoiceDate")) = False Then
                            pp.InvoiceDate = dvPaymentDetails.Rows(i).Item("InvoiceDate")
                        End If

                        pp.DueDate = dueDate
                        pp.AmountPayable = Axactamount
                        pp.AmountPaid = Axactamount - dAdvanceAdjustAmt
                        pp.SupplierCode = Master
                        pp.GrossAmount = dvPaymentDetails.Rows(i).Item("GrossAmount")
                        pp.TaxAmount = dvPaymentDetails.Rows(i).Item("TaxAmount")
                        pp.DiscountAmount = dvPaymentDetails.Rows(i).Item("InvDiscAmount")
                        pp.DiscountPercent = dvPaymentDetails.Rows(i).Item("InvDiscPercent")
                        pp.Update()
                    End If

                    ' Payments from an earlier month also need the pending history adjusted by the
                    ' same restored amount.
                    If cblnAdvAdjusted = True Then
                        UpdateSPendingsHistory(Con, Trans, sGRNNo, dueDate, dTransDate, dAdvanceAdjustAmt)
                    End If


                    'If term of address is credit note than updating Screditnote table
                    'By updating the flag and reference invoice no. and reference invoice date

                    If sGRNNo.Substring(0, 3) = "SCN" Or sGRNNo.Substring(0, 3) = "SDN" Then
                        strUC = "TransNo='" & SqlLiteral(Trim(sGRNNo)) & "' and TransactionDate='" & Format(dueDate, "MM/dd/yy") & "'"
                        creditDebitNote = New SCreditDebitNote(strUC, Con, Trans, False)
                        creditDebitNote.Status = 0
                        creditDebitNote.Update()
                        Util.Update("SCreditDebitNote", "ReferenceInvoice=NULL,ReferenceDate=NULL", Con, Trans, strUC, Nothing)
                    End If
                Else
                    strUC = "TransNo ='" & SqlLiteral(sGRNNo) & "' and TransactionDate='" & Format(dueDate, "MM/dd/yy") & "'"

                    Rows = dvPaymentPendings.Select(strUC)

                    ' If the UP document is still pending, that pending row and its history are
                    ' removed. Otherwise a new SCN credit note is issued for the unadjusted
                    ' amount.
                    If Rows.Length > 0 Then

                        pp = New SPendingPayment(strUC, Con, Trans, False)
                        pp.Delete()
                        DeleteSPendingsHistory(Con, Trans, sGRNNo, dueDate, dTransDate)


                    Else
                        ' The next credit-note number comes from terminal 1's SCN series. If
                        ' LastBillNo is 41, the note is number 42 and its TransNo is SCN01000042.
                        ' The series is saved only after all three records are written.
                        nseries = New NumberSeries4Terminal("SeriesName='SCN' And TerminalNo = 1", Con, Trans, True)
                        lastbillnumber = nseries.LastBillNo + 1

                        'Update the Credit note table

                        creditDebitNote = New SCreditDebitNote(Con, Trans)

                        creditDebitNote.Notenumber = lastbillnumber
                        creditDebitNote.Type = 1
                        creditDebitNote.SeriesTransId = SeriesTransId.CREDITNOTE
                        creditDebitNote.SeriesName = "SCN"
                        creditDebitNote.TransNo = creditDebitNote.SeriesName & "01" & Format(lastbillnumber, "000000")
                        creditDebitNote.TransactionDate = dTransDate
                        creditDebitNote.Amount = Axactamount
                        creditDebitNote.Description = "For Payment Cancellation: " & sTransNo & " dated " & dTransDate & " and Unadjusted Amount (" & Format(Axactamount, "Fixed") & ") of " & sGRNNo
                        creditDebitNote.TransactionValidity = 0
                        creditDebitNote.SupplierCode = Master
                        creditDebitNote.TerminalNumber = Util.TerminalNo
                        creditDebitNote.UserName = Util.UserName
                        ' The note's time is the payment date combined with the current time of
                        ' day.
                        creditDebitNote.TransactiionTime = dTransDate + Now.TimeOfDay
                        creditDebitNote.RefVoucherDate = dTransDate
                        creditDebitNote.RefVoucherNo = sTransNo
                        creditDebitNote.Update()

                        ' The pending row for the new note carries the full amount as payable,
                        ' with no amount paid.
                        pp = New SPendingPayment(Con, Trans)
                        pp.TransactionNumber = lastbillnumber
                        pp.TransactionDate = dTransDate
                        pp.SeriesTransId = SeriesTransId.CREDITNOTE
                        pp.SeriesName = "SCN"
                        pp.TransNo = pp.SeriesName & "01" & Format(lastbillnumber, "000000")
                        vnumber = pp.SeriesName & "01" & Format(lastbillnumber, "000000")

                        pp.AmountPayable = Axactamount
                        pp.SupplierCode = Master
                        pp.Update()

                        ' Not binds to the month and year comparison. History is written when the
                        ' cancellation month or year differs from the current one and the year is
                        ' not later.
                        If Not (Month(dTransDate) = Month(Util.GetDate(Nothing, Nothing, "")) And Year(dTransDate) = Year(Util.GetDate(Nothing, Nothing, ""))) And Year(dTransDate) <= Year(Util.GetDate(Nothing, Nothing, "")) Then
                            UpdateSPendingsHistory(Con, Trans, vnumber, dTransDate, dTransDate, Axactamount)
                        End If

                        'Party Ledger
                        spi = New SPaymentInformation(Con, Trans)
                        spi.TransactionNumber = lastbillnumber
                        spi.SeriesTransID = SeriesTransId.CREDITNOTE

                        spi.SeriesName = "SCN"
                        spi.TransNo = "SCN01" & Format(lastbillnumber, "000000")

                        spi.Inv_Voucher_DateTime = dTransDate
                        spi.Inv_Voucher_Amt = Axactamount
                        spi.SupplierCode = Master
                        spi.Update()

                        ' The series advances by one to match the number just used, so the next
                        ' note continues from 43 in the example.
                        nseries.LastBillNo = nseries.LastBillNo + 1
                        nseries.Update()
                    End If
                End If
            Next

            ' Balances are touched only when something was actually restored.
            If Not (OpeningBalAdj = 0) Then
                ' A payment dated in a later month than the working date is refused. This check
                ' runs after the loop's writes, so undoing them depends on the caller rolling back
                ' Trans.
                If ((Month(dTransDate) > Month(Util.GetDate(Nothing, Nothing, "")) And Year(dTransDate) = Year(Util.GetDate(Nothing, Nothing, ""))) Or Year(dTransDate) > Year(Util.GetDate(Nothing, Nothing, ""))) Then
                    Throw New Exception("Next Month Transaction Cann't be done")
                End If
                ' Closing balance and pending count rise for the payment's month and every later
                ' month. If March payments restore 960, March onward gets +960 closing.
                sWhere = "SupplierCode='" & SqlLiteral(Master) & "' And MonthOfStatistics >= '" & Format(DateSerial(Year(dTransDate), Month(dTransDate), 1), "MM/dd/yy") & "'"
                sSQL = "Closingbalance = Closingbalance + " & OpeningBalAdj
                sSQL = sSQL & ", NoOfPendingInvoices = NoOfPendingInvoices + " & CnCntAdj

                Util.Update("SupplierTrans", sSQL, Con, Trans, sWhere, Nothing)

                ' Opening balance changes only for months strictly after the payment's month,
                ' since that month's opening predates the payment. In the example, April onward
                ' gets +960 opening.
                sWhere = "SupplierCode='" & SqlLiteral(Master) & "' And MonthOfStatistics > '" & Format(DateSerial(Year(dTransDate), Month(dTransDate), 1), "MM/dd/yy") & "'"

                Util.Update("SupplierTrans", "OpeningBalance = OpeningBalance + " & OpeningBalAdj, Con, Trans, sWhere, Nothing)
            End If

            ' For advance payments in mode 3, a new advance cheque record for the full voucher
            ' amount is created. Other modes instead release the advance cheques that were applied
            ' to this payment.
            If dvPayDetails.Rows(0).Item("AdvPaymentMode") = 1 Then
                Try
                    If dvPayDetails.Rows(0).Item("Paymentmode") = 3 Then
                        advchequeinfo = New AdvanceChequeInfo4Supplier(Con, Trans)
                        advchequeinfo.SupplierCode = Master
                        advchequeinfo.TransactionValidity = False
                        advchequeinfo.Status = PendingChequeStatus.NEW_ADVANCE_CHEQUE
                        advchequeinfo.PaymentMode = 3
                        advchequeinfo.IssuedDate = Util.GetDate(Nothing, Nothing, "")
                        advchequeinfo.LastModifiedDate = Util.GetDate(Nothing, Nothing, "")
                        advchequeinfo.LastModifiedUser = Util.UserName
                        advchequeinfo.ChequeAmount = Val(dvPayDetails.Rows(0).Item("Inv_Voucher_Amt"))
                        advchequeinfo.Update()
                    Else
                        ' This update is parameterized. It resets the validity, status and
                        ' adjusted amount, and detaches the payment number and date.
                        strDelete = "Update AdvanceChequeinfo4Supplier SET TransactionValidity=0, Status=0, AdjustedAmount=0, PaymentNumber=NULL, PaymentDate=NULL Where [PaymentNumber]=@PaymentNumber And [PaymentDate]=@PaymentDate"

                        cmNon = Util.GetCommand()
                        With cmNon

                            .Connection = Con
                            .Transaction = Trans
                            .CommandText = strDelete
                            .CommandType = CommandType.Text
                            ' A CommandTimeout of 0 lets the command run without a time limit.
                            .CommandTimeout = 0

                        End With

                        Dim prmPaymentNo As IDbDataParameter = cmNon.CreateParameter()
                        prmPaymentNo.ParameterName = "@PaymentNumber"
                        prmPaymentNo.Value = If(sTransNo, String.Empty)
                        cmNon.Parameters.Add(prmPaymentNo)

                        Dim prmPaymentDate As IDbDataParameter = cmNon.CreateParameter()
                        prmPaymentDate.ParameterName = "@PaymentDate"
                        ' Only the date part is passed, matching a stored PaymentDate that carries
                        ' no time.
                        prmPaymentDate.Value = dTransDate.Date
                        cmNon.Parameters.Add(prmPaymentDate)

                        cmNon.ExecuteNonQuery()
                    End If
                Catch ex As Exception
                    Throw ex
                End Try
            End If

            ' When the working date differs from the server date, a back-dated log entry is
            ' written. The fourth argument is 1 if the operating-date option is 0 and 2 otherwise.
            If Format(Util.GetDate(Nothing, Nothing, ""), "dd/MM/yy") <> Format(Util.GetServerDate(Nothing, Nothing), "dd/MM/yy") Then
                If Val(Util.GetOptionParameter(OptionKey.USE_OPERATIONAL_DAY, "Use Operating Date", True, False, Nothing, Nothing, Nothing)) = 0 Then
                    Util.WriteBackDatedlog(8, sTransNo, dTransDate, 1, 1, 0, False, Nothing, Nothing)
                Else
                    Util.WriteBackDatedlog(8, sTransNo, dTransDate, 2, 1, 0, False, Nothing, Nothing)
                End If
            End If
            ' Both the function-name assignment and Return give True. A refusal by the day check
            ' is the only path that returns False.
            PaymentCancel = True
            Return True
        Catch ex As Exception
            Throw ex
        Finally
            ' Only the locally opened cn is closed; the caller's Con and Trans remain open for the
            ' caller to commit or roll back.
            If Not cn Is Nothing Then
                If cn.State = ConnectionState.Open Then
                    cn.Close()
                End If
            End If
        End Try
    End Function

#End Region
#End Region

End Class
