' Records a customer or supplier credit or debit note inside a connection and transaction that the
' caller supplies, then posts its effects to the related ledgers. The series id picks the note
' prefix. A terminal number series supplies the next note number, and the tax code splits the
' amount into tax and gross parts. Customer notes (series 5 and 6) write the note, then either a
' bill adjustment with payment history and monthly balances, or a pending-note counter, and roll
' later months forward. Supplier notes (26 and 27) do the same against supplier tables, and both
' paths finish by posting financial-accounting statistics.
Imports Fennoren
Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data4Sql
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports DevExpress.XtraEditors

Partial Public Class CalcUtil

#Region " Credit / Debit Note Calc "


    ''' <summary>
    ''' Creates one note and its ledger postings. The note, the number-series counter and the ledger
    ''' rows are all written through TCon and TTrans, and this method never commits. Master must be
    ''' 5, 6, 26 or 27. AdType 1 adjusts against bills and moves balances, while AdType 2 only
    ''' raises the pending-note counters. sTransNo is overwritten with the generated number. The
    ''' method returns True on success; no path returns False, because every error is thrown.
    ''' </summary>
    Public Shared Function UpdateCreditDebitNote(ByVal TCon As IDbConnection, ByVal TTrans As IDbTransaction, ByVal Master As Short, ByVal CCode As String, ByVal AdType As Short, ByVal Description As String, ByVal Amt As Double, ByVal TransDate As Date, ByRef sTransNo As String, Optional ByVal TransMode As Integer = Nothing, Optional ByVal SalesRepCode As Integer = Nothing, Optional ByVal DivisionCode As String = Nothing, Optional ByVal TransType As Integer = Nothing, Optional ByVal RefRecNo As String = "", Optional ByVal RefRecDate As Date = Nothing, Optional ByVal AffectSalPur As Boolean = False, Optional ByVal nTaxCode As Integer = 0, Optional ByVal nAffectItemCost As Integer = 0, Optional ByVal RefTransNo As String = "", Optional ByVal RefTransDate As Date = Nothing) As Boolean
        Dim CDNote As CCreditDebitNote
        Dim SDNote As SCreditDebitNote

        Dim S_Code As Integer
        Dim CMonth As Date
        Dim nCrDbNoteNo As Integer
        Dim F As New Globe
        Dim NTerminalno As Integer
        Dim CDType As String
        Dim CPayBal As CPendingPayment
        Dim SPayBal As SPendingPayment
        Dim CPayHis As CPaymentInformation
        Dim SPayHis As SPaymentInformation
        Dim CTran As CustomerTrans
        Dim STran As SupplierTrans
        Dim LCustomerCode As Long
        Dim dst As DataSet, dct As DataTable
        Dim LocalTax As Double, nTransRow As Integer
        Dim TaxAmt, GrossAmt As Double, TaxDescription As String
        Dim Company As Company, SalesRep As SalesRep, CustType As Integer, Customer As Customer
        Dim sSelectString As String, Terno As Integer


        Try
            ' S_Code keeps the series id for the note, the pending and history records, and the
            ' back-dated log.
            S_Code = Master
            ' Maps the series id to its prefix constant: 6 and 27 are debit notes, and 5 and 26
            ' are credit notes, for customers and suppliers respectively. Any other value stops
            ' here, before anything is written.
            Select Case Master
                Case 6
                    CDType = Globe.CUSTOMER_DEBITNOTE
                Case 27
                    CDType = Globe.SUPPLIER_DEBITNOTE
                Case 5
                    CDType = Globe.CUSTOMER_CREDITNOTE
                Case 26
                    CDType = Globe.SUPPLIER_CREDITNOTE
                Case Else
                    Throw New System.Exception("Invalid Series Trans Id")
            End Select
            ' Copies the shared terminal number; it is used only by the Terno 1 numbering scheme.
            NTerminalno = TerminalNo
            ' Reads the option that lets each terminal keep its own series. A failed read falls
            ' back to 0, which selects the shared terminal 1 series below.
            Try
                Terno = Val(GetOptionParameter(4, "Chnge_crdb_Termno", False))
            Catch ex As Exception
                Terno = 0
            End Try
            ' Three numbering schemes are tried in order. When CommonDb has more than two entries,
            ' the series row is the one whose terminal equals the org code of the OrgInfo entry
            ' matching the current database, compared case-insensitively. Otherwise Terno 1 uses
            ' this terminal's own series, and any other value uses terminal 1. If no OrgInfo entry
            ' matches, no number is taken and nCrDbNoteNo stays 0.
            If UBound(CommonDb) > 1 Then
                For nTransRow = 0 To UBound(OrgInfo)
                    If UCase(OrgInfo(nTransRow).OrgDb) = UCase(Database) Then
                        Dim n As New NumberSeries4Terminal("SeriesName='" & CDType & "' And TerminalNo = " & Format(Val(OrgInfo(nTransRow).OrgCode), "00"), TCon, TTrans, True)
                        ' The note number is LastBillNo + 1, and the row is saved holding that
                        ' value before the note itself is written, so the next note drawn from
                        ' this series gets the following number.
                        nCrDbNoteNo = n.LastBillNo + 1
                        n.LastBillNo = n.LastBillNo + 1
                        n.Update()
                        ' The number is the prefix, the two-digit org code, then the six-digit
                        ' note number; for example, org code 3 and note 42 give the prefix
                        ' followed by 03000042.
                        sTransNo = CDType & Format(Val(OrgInfo(nTransRow).OrgCode), "00") & Format(nCrDbNoteNo, "000000")
                        Exit For
                    End If
                Next
            ElseIf Terno = 1 Then
                Dim n As New NumberSeries4Terminal("SeriesName='" & CDType & "' And TerminalNo=" & NTerminalno & "", TCon, TTrans, True)
                nCrDbNoteNo = n.LastBillNo + 1
                n.LastBillNo = n.LastBillNo + 1
                n.Update()
                ' Same layout with this terminal's number: terminal 7 and note 42 give the prefix
                ' followed by 07000042.
                sTransNo = CDType & Format(NTerminalno, "00") & Format(nCrDbNoteNo, "000000")
            Else
                Dim n As New NumberSeries4Terminal("SeriesName='" & CDType & "' And TerminalNo = 1", TCon, TTrans, True)
                nCrDbNoteNo = n.LastBillNo + 1
                n.LastBillNo = n.LastBillNo + 1
                n.Update()
                ' The terminal part is fixed at 01 here, matching the series row used.
                sTransNo = CDType & "01" & Format(nCrDbNoteNo, "000000")
            End If
            ' Tax code 0, the default, is looked up like any other code; the first matching row
            ' supplies the rate and the description.
            dst = Util.GetDataSet4Query("Select LocalSalesTax,Description from Tax Where [TaxCode]=" & nTaxCode, TCon, TTrans)
            dct = dst.Tables(0)
            If dct.Rows.Count > 0 Then
                LocalTax = dct.Rows(0)("LocalSalesTax")
                TaxDescription = dct.Rows(0)("Description")
                If LocalTax > 0 Then
                    ' Amt is treated as tax-inclusive and the tax is backed out of it. With Amt
                    ' 118 and a rate of 18, TaxAmt = 118 / 1.18 * 0.18 = 18 and GrossAmt = 100.
                    TaxAmt = (Amt / (1 + (LocalTax / 100)) * (LocalTax / 100))
                    GrossAmt = Amt - TaxAmt
                Else
                    TaxAmt = 0
                    GrossAmt = Amt
                End If
            Else
                ' If the tax code has no row, tax is saved as zero and gross as Amt.
                TaxAmt = 0
                GrossAmt = Amt
            End If

            ' Passing each value through the Fixed format and back rounds it to two decimals
            ' before it is stored; for example, 15.254 becomes 15.25.
            GrossAmt = Format(GrossAmt, "fixed")
            TaxAmt = Format(TaxAmt, "fixed")
            If Master = 6 Or Master = 5 Then
                CDNote = New CCreditDebitNote(TCon, TTrans)
                With CDNote
                    .TransNo = sTransNo
                    .SeriesTransId = S_Code
                    .SeriesName = CDType

                    ' AdType 2 stores CCode as the note's customer without loading the customer,
                    ' so Customer, SalesRep and Company stay unset on that path. The AdType 1
                    ' postings below read them and are only reached after the lookup.
                    If AdType = 2 Then
                        .CustomerCode = Val(CCode)
                    Else

                        Try
                            ' Loads the customer. A missing record rolls back the caller's
                            ' transaction and rethrows, so the caller receives a transaction that
                            ' is already rolled back.
                            Customer = New Customer("CustomerCode=" & Val(CCode), TCon, TTrans, False)
                            Try
                                ' The area code is kept for the payment information record; a null
                                ' value or any error while reading it leaves 0.
                                If Not IsDBNull(Customer.Areacode) Then
                                    LCustomerCode = Customer.Areacode
                                End If
                            Catch nfe As Exception
                                LCustomerCode = 0
                            End Try
                            ' Type 7 and type 9 customers stay the billed customer, but the note
                            ' is posted to another customer. For type 7 that is the customer
                            ' linked to their salesman, and for type 9 it is the customer linked
                            ' to their company. Every other type posts to CCode itself.
                            If Customer.Customertype = 7 Then
                                .BilledCustomerCode = Val(CCode)
                                Try
                                    SalesRep = New SalesRep("SalesmanCode=" & Val(Customer.Salesmancode), TCon, TTrans, False)
                                    .CustomerCode = SalesRep.CustomerCode
                                Catch pnfe As SalesRepNotFoundException
                                    TTrans.Rollback()
                                    Throw pnfe
                                End Try
                            ElseIf Customer.Customertype = 9 Then
                                .BilledCustomerCode = Val(CCode)
                                Try
                                    Company = New Company("CompanyCode=" & Val(Customer.Companycode), TCon, TTrans, False)
                                    .CustomerCode = Company.Customer
                                Catch nfe As CompanyNotFoundException
                                    ' This not-found case shows a message before rolling back,
                                    ' while the salesman and customer cases rethrow without one.
                                    XtraMessageBox.Show("Company Not Found for the Customer " & Customer.Customername, msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    TTrans.Rollback()
                                    Throw nfe
                                End Try
                            Else
                                .CustomerCode = Val(CCode)
                            End If
                        Catch nfe As CustomerNotFoundException
                            '     Customer Is not created
                            TTrans.Rollback()
                            Throw nfe
                        End Try

                    End If
                    ' The note number is the raw counter value, while TransNo carries the
                    ' formatted form.
                    .NoteNumber = nCrDbNoteNo
                    .TransactionDate = TransDate
                    ' The time comes from Util.GetDateTime and is independent of TransDate.
                    .TransactionTime = Util.GetDateTime
                    .Type = AdType
                    .Description = Description
                    .Amount = Amt
                    .TransactionValidity = 0
                    ' TerminalNumber is the running terminal, even when the number came from the
                    ' terminal 1 series or an org-code series.
                    .TerminalNumber = TerminalNo
                    .UserName = UserName
                    ' TransMode and SalesRepCode are 0 when omitted and are stored as given.
                    .TransactionMode = TransMode
                    .SalesManCode = SalesRepCode
                    If DivisionCode IsNot Nothing Then .DivisionCode = DivisionCode
                    ' An omitted TransType compares equal to Nothing, that is 0, so
                    ' TransactionType is left unset; passing 0 has the same effect.
                    If TransType <> Nothing Then .TransactionType = TransType
                    ' A reference receipt is recorded only when RefRecDate is neither the default
                    ' date nor the time-only noon literal, which Visual Basic places on that same
                    ' default day. RefRecNo without a date is ignored.
                    If RefRecDate <> Nothing And RefRecDate <> #12:00:00 PM# Then
                        .RefReceiptNo = RefRecNo
                        .RefReceiptDate = RefRecDate
                    End If
                    .AffectSales = AffectSalPur
                    .TaxCode = nTaxCode
                    .TaxAmount = TaxAmt
                    .GrossAmount = GrossAmt
                    ' The same date test decides whether the reference bill is stored.
                    If RefTransDate <> Nothing And RefTransDate <> #12:00:00 PM# Then
                        .ReferenceBill = RefTransNo
                        .ReferenceDate = RefTransDate
                    End If
                    ' The note is saved before the log, the balances and the FA statistics, all of
                    ' which key on sTransNo.
                    .Update()
                    ' Back-dated logging compares only the day, month and two-digit year. A note
                    ' dated other than the server date is logged with kind 1. The exception is
                    ' when Use Operating Date is nonzero and TransDate equals Set Operating Date,
                    ' which logs kind 2. For example, with server date the 10th and operating date
                    ' the 9th, a note on the 9th logs kind 2 and one on the 8th logs kind 1.
                    If Format(TransDate, "dd/MM/yy") <> Format(Util.GetServerDate, "dd/MM/yy") Then
                        If Val(GetOptionParameter(1, "Use Operating Date", True)) = 0 Then
                            WriteBackDatedlog(S_Code, sTransNo, TransDate, 1)
                        Else
                            If String.IsNullOrEmpty(GetOptionParameter(1, "Set Operating Date", False)) Then
                                WriteBackDatedlog(S_Code, sTransNo, TransDate, 1)
                            Else
                                If Format(TransDate, "dd/MM/yy") <> Format(CDate(GetOptionParameter(1, "Set Operating Date", False)), "dd/MM/yy") Then
                                    WriteBackDatedlog(S_Code, sTransNo, TransDate, 1)
                                Else
                                    WriteBackDatedlog(S_Code, sTransNo, TransDate, 2)
                                End If
                            End If

                        End If
                    End If

                    If AdType = 1 Then
                        '   Adjust against bill
                        CPayBal = New CPendingPayment(TCon, TTrans)
                        With CPayBal
                            .TransactionNumber = nCrDbNoteNo
                            .SeriesTransId = S_Code
                            .SeriesName = CDType
                            .TransNo = sTransNo
                            .TransactionDate = TransDate
                            ' A credit note (5) enters pending payments as a negative payable and
                            ' a debit note (6) as a positive one, so Amt 500 gives -500 or 500.
                            If Master = 5 Then
                                .AmountPayable = 0 - Amt
                            Else
                                .AmountPayable = Amt
                            End If
                            .DueDate = TransDate
                            If DivisionCode IsNot Nothing Then .Divisioncode = DivisionCode
                            ' Val of the linked code acts as a Boolean here. A nonzero code routes
                            ' the entry to the linked customer, with CCode as the billed customer;
                            ' a zero code falls through to CCode alone. The same test is repeated
                            ' for the history, statistics and roll-forward steps, so all of them
                            ' post to one customer.
                            If Customer.Customertype = 7 AndAlso Val(SalesRep.CustomerCode) Then
                                .CustomerCode = SalesRep.CustomerCode
                                .BilledCustomerCode = CCode
                                .SalesManCode = SalesRepCode
                                .CollectionSalesManCode = SalesRepCode

                            ElseIf Customer.Customertype = 9 AndAlso Val(Company.Customer) Then
                                .CustomerCode = Company.Customer
                                .BilledCustomerCode = CCode
                                .SalesManCode = SalesRepCode
                                .CollectionSalesManCode = SalesRepCode
                            Else
                                .CustomerCode = CCode
                                .SalesManCode = SalesRepCode
                                .CollectionSalesManCode = SalesRepCode
                            End If
                            .Update()
                        End With

                        ' Pending history is written when the transaction falls in an earlier year, or in
                        ' another month of the current year.
                        If Year(TransDate) <= Year(GetDate) Then
                            If Month(TransDate) <> Month(GetDate) Or Year(TransDate) < Year(GetDate) Then
                                ' The history amount uses the same sign as the pending entry.
                                UpdateCPendingsHistory(TCon, TTrans, sTransNo, TransDate, TransDate, IIf(Master = 5, 0 - Amt, Amt))
                            End If
                        End If
                        ' The payment information record mirrors the pending entry and adds the
                        ' area code and location.
                        CPayHis = New CPaymentInformation(TCon, TTrans)
                        With CPayHis
                            .SeriesTransID = S_Code
                            .SeriesName = CDType
                            .TransactionNumber = nCrDbNoteNo
                            .TransNo = sTransNo
                            .Bill_Voucher_DateTime = TransDate
                            If Master = 5 Then
                                .Bill_Receipt_Amt = 0 - Amt
                            Else
                                .Bill_Receipt_Amt = Amt
                            End If
                            If Customer.Customertype = 7 AndAlso Val(SalesRep.CustomerCode) Then
                                .BilledCustomerCode = CCode
                                .CustomerCode = SalesRep.CustomerCode
                                .SalesManCode = SalesRepCode
                                .CollectionSalesManCode = SalesRepCode
                            ElseIf Customer.Customertype = 9 AndAlso Val(Company.Customer) Then
                                .CustomerCode = Company.Customer
                                .BilledCustomerCode = CCode
                                .SalesManCode = SalesRepCode
                                .CollectionSalesManCode = SalesRepCode
                            Else
                                .CustomerCode = CCode
                                .SalesManCode = SalesRepCode
                                .CollectionSalesManCode = SalesRepCode
                            End If
                            If DivisionCode IsNot Nothing Then .DivisionCode = DivisionCode
                            ' This is the area code read earlier, or 0 when the customer had none.
                            .AreaCode = LCustomerCode
                            .LocationId = LocationId
                            .Update()
                        End With
                        ' Builds the filter for the customer's statistics row for the transaction
                        ' month. Month and year are matched separately, so any day stored in
                        ' MonthOfStatistics matches.
                        If Customer.Customertype = 7 AndAlso AdType = 1 AndAlso Val(SalesRep.CustomerCode) Then
                            'Salesman Customer
                            sSelectString = "CustomerCode=" & Val(SalesRep.CustomerCode)
                            sSelectString = sSelectString & " And month(MonthOfStatistics) = " & Month(TransDate) & " And year(MonthOfStatistics) = " & Year(TransDate) & ""
                        ElseIf Customer.Customertype = 9 AndAlso AdType = 1 AndAlso Val(Company.Customer) Then
                            'Company customer
                            sSelectString = "CustomerCode=" & Val(Company.Customer)
                            sSelectString = sSelectString & " And month(MonthOfStatistics) = " & Month(TransDate) & " And year(MonthOfStatistics) = " & Year(TransDate) & ""
                        Else
                            sSelectString = "CustomerCode=" & Val(CCode)
                            sSelectString = sSelectString & " And month(MonthOfStatistics) = " & Month(TransDate) & " And year(MonthOfStatistics) = " & Year(TransDate) & ""
                        End If
                        Try

                            ' Customer balances move opposite to the payable: a credit note (5)
                            ' raises ClosingBalance by Amt, and a debit note (6) lowers it.
                            CTran = New CustomerTrans(sSelectString, TCon, TTrans, False)
                            If Master = 5 Then
                                CTran.ClosingBalance = CTran.ClosingBalance + Amt
                            ElseIf Master = 6 Then
                                CTran.ClosingBalance = CTran.ClosingBalance - Amt
                            End If
                            CTran.Update()
                        Catch cfne As CustomerTransNotFoundException
                            ' When the transaction month has no statistics row, a new row is
                            ' created for the first of that month. It is keyed to the same customer
                            ' code as the lookup and starts from the new object's balance.
                            Dim lCusTrans As New CustomerTrans(TCon, TTrans)
                            If Customer.Customertype = 7 AndAlso Val(SalesRep.CustomerCode) Then
                                lCusTrans.Customercode = SalesRep.CustomerCode
                            ElseIf Customer.Customertype = 9 AndAlso Val(Company.Customer) Then
                                lCusTrans.Customercode = Company.Customer
                            Else
                                lCusTrans.Customercode = CCode
                            End If
                            ' The new row is dated the first of the transaction month, the same
                            ' form the roll-forward below builds.
                            lCusTrans.MonthOfStatistics = DateSerial(Year(TransDate), Month(TransDate), 1)
                            If Master = 5 Then
                                lCusTrans.ClosingBalance = lCusTrans.ClosingBalance + Amt
                            ElseIf Master = 6 Then
                                lCusTrans.ClosingBalance = lCusTrans.ClosingBalance - Amt
                            End If
                            lCusTrans.Update()
                            Exit Try
                        End Try


                        ' Later months carry the change forward. The walk starts on the first of
                        ' the month after TransDate and stops after the month containing today;
                        ' for example, TransDate 15 March and today 10 June update April, May and
                        ' June. Each of those months gets Amt in both its opening and closing
                        ' balance. A future date in the current year passes this test, but the
                        ' loop then does not run.
                        If Year(TransDate) < Year(GetDate) Or (Month(TransDate) <> Month(GetDate) And Year(TransDate) = Year(GetDate)) Then
                            CMonth = TransDate
                            CMonth = DateAdd(DateInterval.Month, 1, CMonth)
                            CMonth = DateSerial(Year(CMonth), Month(CMonth), 1)
                            Do While CMonth <= Util.GetDate
                                If Customer.Customertype = 7 AndAlso AdType = 1 AndAlso Val(SalesRep.CustomerCode) Then
                                    'Salesman Customer
                                    sSelectString = "CustomerCode=" & Val(SalesRep.CustomerCode)
                                    sSelectString = sSelectString & " And month(MonthOfStatistics) = " & Month(CMonth) & " And year(MonthOfStatistics) = " & Year(CMonth) & ""
                                ElseIf Customer.Customertype = 9 AndAlso AdType = 1 AndAlso Val(Company.Customer) Then
                                    'Company customer
                                    sSelectString = "CustomerCode=" & Val(Company.Customer)
                                    sSelectString = sSelectString & " And month(MonthOfStatistics) = " & Month(CMonth) & " And year(MonthOfStatistics) = " & Year(CMonth) & ""
                                Else
                                    sSelectString = "CustomerCode=" & Val(CCode)
                                    sSelectString = sSelectString & " And month(MonthOfStatistics) = " & Month(CMonth) & " And year(MonthOfStatistics) = " & Year(CMonth) & ""
                                End If
                                ' Unlike the transaction-month lookup, a missing row for a later
                                ' month is not created here; the lookup's exception leaves the
                                ' method.
                                CTran = New CustomerTrans(sSelectString, TCon, TTrans, False)
                                If Master = 5 Then
                                    CTran.ClosingBalance = CTran.ClosingBalance + Amt
                                    CTran.OpeningBalance = CTran.OpeningBalance + Amt
                                ElseIf Master = 6 Then
                                    CTran.ClosingBalance = CTran.ClosingBalance - Amt
                                    CTran.OpeningBalance = CTran.OpeningBalance - Amt
                                End If
                                CTran.Update()
                                CMonth = DateAdd(DateInterval.Month, 1, CMonth)
                            Loop

                        End If
                    ElseIf AdType = 2 Then
                        ' AdType 2 only tracks unadjusted notes. The transaction month's row has
                        ' its pending count raised by one, and its pending value lowered by Amt
                        ' for a credit note (5) or raised for a debit note (6). The row is looked
                        ' up by CCode directly and must already exist.
                        sSelectString = "CustomerCode=" & Val(CCode)
                        sSelectString = sSelectString & " And month(MonthOfStatistics) = " & Month(TransDate) & " And year(MonthOfStatistics) = " & Year(TransDate) & ""
                        CTran = New CustomerTrans(sSelectString, TCon, TTrans, False)
                        CTran.Customercode = CCode
                        CTran.NoOfPendingCreditDebitNote = CTran.NoOfPendingCreditDebitNote + 1
                        If Master = 5 Then
                            CTran.PendingCreditDebitNoteValue = CTran.PendingCreditDebitNoteValue - Amt
                        ElseIf Master = 6 Then
                            CTran.PendingCreditDebitNoteValue = CTran.PendingCreditDebitNoteValue + Amt
                        End If
                        CTran.Update()
                        ' Each later month up to the current one receives the same count and value
                        ' change. For example, a note dated two months back changes three rows.
                        If Year(TransDate) < Year(GetDate) Or (Month(TransDate) <> Month(GetDate) And Year(TransDate) = Year(GetDate)) Then
                            CMonth = TransDate
                            CMonth = DateAdd(DateInterval.Month, 1, CMonth)
                            CMonth = DateSerial(Year(CMonth), Month(CMonth), 1)
                            Do While CMonth <= Util.GetDate
                                sSelectString = "CustomerCode=" & Val(CCode)
                                sSelectString = sSelectString & " And month(MonthOfStatistics) = " & Month(CMonth) & " And year(MonthOfStatistics) = " & Year(CMonth) & ""
                                CTran = New CustomerTrans(sSelectString, TCon, TTrans, False)
                                CTran.Customercode = CCode
                                CTran.NoOfPendingCreditDebitNote = CTran.NoOfPendingCreditDebitNote + 1
                                If Master = 5 Then
                                    CTran.PendingCreditDebitNoteValue = CTran.PendingCreditDebitNoteValue - Amt
                                ElseIf Master = 6 Then
                                    CTran.PendingCreditDebitNoteValue = CTran.PendingCreditDebitNoteValue + Amt
                                End If
                                CTran.Update()
                                CMonth = DateAdd(DateInterval.Month, 1, CMonth)
                            Loop
                        End If
                    End If

                    ' Customer notes are posted to FA statistics as receipt vouchers, and a False
                    ' result is thrown as an exception.
                    If Not FAUtil.UpdateFAStatistics(FAUPDATIONTYPE.NEWENTRY, FAVOUCHERTYPE.RECEIPT, sTransNo, TransDate, TCon, TTrans) Then Throw New Exception("Unable To Update FA Statistics")

                End With

            ElseIf Master = 27 Or Master = 26 Then

                SDNote = New SCreditDebitNote(TCon, TTrans)
                If UBound(CommonDb) > 1 Then
                ElseIf Terno = 1 Then
                    ' This rebuilds the number made above from the terminal number, or "01", and
                    ' the same note number. When CommonDb has more than two entries, the org-code
                    ' number made above is kept, as for customer notes.
                    sTransNo = CDType & Format(NTerminalno, "00") & Format(nCrDbNoteNo, "000000")
                Else
                    sTransNo = CDType & "01" & Format(nCrDbNoteNo, "000000")
                End If

                With SDNote

                    .TransNo = sTransNo
                    .SeriesTransId = S_Code
                    .SeriesName = CDType

                    ' Suppliers are posted directly under CCode, with no routing to a linked
                    ' account as for customers.
                    .SupplierCode = CCode
                    .Notenumber = nCrDbNoteNo
                    .TransactionDate = TransDate
                    .TransactiionTime = Util.GetDateTime
                    .Type = AdType
                    .Description = Description
                    .Amount = Amt
                    .TransactionValidity = 0
                    .TerminalNumber = TerminalNo
                    .UserName = UserName
                    If DivisionCode IsNot Nothing Then .DivisionCode = DivisionCode
                    ' The same date test as for customer notes decides whether the reference
                    ' voucher is stored.
                    If RefRecDate <> Nothing And RefRecDate <> #12:00:00 PM# Then
                        .RefVoucherNo = RefRecNo
                        .RefVoucherDate = RefRecDate
                    End If
                    .AffectPurchase = AffectSalPur
                    .TaxCode = nTaxCode
                    .TaxAmount = TaxAmt
                    .GrossAmount = GrossAmt
                    ' Unlike the customer path, TransactionType and AffectItemCost are always
                    ' assigned, so an omitted TransType stores 0.
                    .TransactionType = TransType
                    .AffectItemCost = nAffectItemCost
                    If RefTransDate <> Nothing And RefTransDate <> #12:00:00 PM# Then
                        .ReferenceInvoice = RefTransNo
                        .ReferenceDate = RefTransDate
                    End If
                    .Update()
                    If Format(TransDate, "dd/MM/yy") <> Format(Util.GetServerDate, "dd/MM/yy") Then
                        If Val(GetOptionParameter(1, "Use Operating Date", True)) = 0 Then
                            WriteBackDatedlog(S_Code, sTransNo, TransDate, 1)
                        Else
                            If String.IsNullOrEmpty(GetOptionParameter(1, "Set Operating Date", False)) Then
                                WriteBackDatedlog(S_Code, sTransNo, TransDate, 1)
                            Else
                                If Format(TransDate, "dd/MM/yy") <> Format(CDate(GetOptionParameter(1, "Set Operating Date", False)), "dd/MM/yy") Then
                                    WriteBackDatedlog(S_Code, sTransNo, TransDate, 1)
                                Else
                                    WriteBackDatedlog(S_Code, sTransNo, TransDate, 2)
                                End If
                            End If

                        End If
                    End If
                    If AdType = 1 Then
                        '   Adjust against bill
                        SPayBal = New SPendingPayment(TCon, TTrans)
                        With SPayBal
                            .TransactionNumber = nCrDbNoteNo
                            .SeriesTransId = S_Code
                            .SeriesName = CDType
                            .TransNo = sTransNo
                            .TransactionDate = TransDate
                            ' For suppliers the signs are reversed relative to customers: a credit
                            ' note (26) is a positive payable and a debit note (27) a negative
                            ' one.
                            If Master = 26 Then
                                .AmountPayable = Amt
                            ElseIf Master = 27 Then
                                .AmountPayable = 0 - Amt
                            End If
                            .DueDate = TransDate
                            .SupplierCode = CCode
                            .Update()
                        End With
                        ' History is written when TransDate falls in an earlier year or in another
                        ' month of this year, with the same sign as the pending entry.
                        If Year(TransDate) < Year(GetDate) Or (Month(TransDate) <> Month(GetDate) And Year(TransDate) = Year(GetDate)) Then
                            UpdateSPendingsHistory(TCon, TTrans, sTransNo, TransDate, TransDate, IIf(Master = 27, 0 - Amt, Amt))
                        End If

                        SPayHis = New SPaymentInformation(TCon, TTrans)
                        With SPayHis
                            .SeriesTransID = S_Code
                            .SeriesName = CDType
                            .TransactionNumber = nCrDbNoteNo
                            .TransNo = sTransNo
                            .Inv_Voucher_DateTime = TransDate
                            If Master = 27 Then
                                .Inv_Voucher_Amt = 0 - Amt
                            ElseIf Master = 26 Then
                                .Inv_Voucher_Amt = Amt
                            End If

                            .SupplierCode = CCode
                            .Update()
                        End With
                        ' Supplier codes are matched as quoted text with single quotes doubled,
                        ' whereas customer codes are converted with Val.
                        sSelectString = "SupplierCode = '" & Replace(CCode, "'", "''") & "'"
                        sSelectString = sSelectString & " And month(MonthOfStatistics) = " & Month(TransDate) & " And year(MonthOfStatistics) = " & Year(TransDate) & ""
                        Try
                            STran = New SupplierTrans(sSelectString, TCon, TTrans, False)
                            STran.Suppliercode = CCode
                            ' The supplier closing balance follows the payable sign: plus Amt for
                            ' 26 and minus Amt for 27.
                            If Master = 26 Then
                                STran.Closingbalance = STran.Closingbalance + Amt
                            ElseIf Master = 27 Then
                                STran.Closingbalance = STran.Closingbalance - Amt
                            End If
                            STran.Update()
                        Catch stnf As SupplierTransNotFoundException
                            Dim lSupTrans As New SupplierTrans(TCon, TTrans)
                            lSupTrans.Suppliercode = CCode
                            ' As for customers, a missing row for the transaction month is created
                            ' on the first of that month.
                            lSupTrans.MonthOfStatistics = DateSerial(Year(TransDate), Month(TransDate), 1)
                            If Master = 26 Then
                                lSupTrans.Closingbalance = lSupTrans.Closingbalance + Amt
                            ElseIf Master = 27 Then
                                lSupTrans.Closingbalance = lSupTrans.Closingbalance - Amt
                            End If
                            lSupTrans.Update()
                            Exit Try
                        End Try

                        ' This is the same forward walk as for customers, adjusting the opening
                        ' and closing balance of each later month through the current one. A
                        ' missing row for a later month is not created.
                        If Year(TransDate) < Year(GetDate) Or (Month(TransDate) <> Month(GetDate) And Year(TransDate) = Year(GetDate)) Then
                            CMonth = TransDate
                            CMonth = DateAdd(DateInterval.Month, 1, CMonth)
                            CMonth = DateSerial(Year(CMonth), Month(CMonth), 1)
                            Do While CMonth <= Util.GetDate
                                sSelectString = "SupplierCode = '" & Replace(CCode, "'", "''") & "'"
                                sSelectString = sSelectString & " And month(MonthOfStatistics) = " & Month(CMonth) & " And year(MonthOfStatistics) = " & Year(CMonth) & ""
                                STran = New SupplierTrans(sSelectString, TCon, TTrans, False)
                                STran.Suppliercode = CCode
                                If Master = 26 Then
                                    STran.Closingbalance = STran.Closingbalance + Amt
                                    STran.Openingbalance = STran.Openingbalance + Amt
                                ElseIf Master = 27 Then
                                    STran.Closingbalance = STran.Closingbalance - Amt
                                    STran.Openingbalance = STran.Openingbalance - Amt
                                End If
                                STran.Update()
                                CMonth = DateAdd(DateInterval.Month, 1, CMonth)
                            Loop
                        End If

                    ElseIf AdType = 2 Then
                        ' For pending supplier notes, the count rises by one and the value changes
                        ' by +Amt for 26 or -Amt for 27. This applies to the transaction month and
                        ' then to each later month through the current one.
                        sSelectString = "SupplierCode = '" & Replace(CCode, "'", "''") & "'"
                        sSelectString = sSelectString & " And month(MonthOfStatistics) = " & Month(TransDate) & " And year(MonthOfStatistics) = " & Year(TransDate) & ""
                        STran = New SupplierTrans(sSelectString, TCon, TTrans, False)
                        STran.NoOfPendingCreditDebitNote = STran.NoOfPendingCreditDebitNote + 1
                        If Master = 26 Then
                            STran.PendingCreditDebitNoteValue = STran.PendingCreditDebitNoteValue + Amt
                        ElseIf Master = 27 Then
                            STran.PendingCreditDebitNoteValue = STran.PendingCreditDebitNoteValue - Amt
                        End If
                        STran.Update()

                        If Year(TransDate) < Year(GetDate) Or (Month(TransDate) <> Month(GetDate) And Year(TransDate) = Year(GetDate)) Then
                            CMonth = TransDate
                            CMonth = DateAdd(DateInterval.Month, 1, CMonth)
                            CMonth = DateSerial(Year(CMonth), Month(CMonth), 1)
                            Do While CMonth <= Util.GetDate
                                sSelectString = "SupplierCode = '" & Replace(CCode, "'", "''") & "'"
                                sSelectString = sSelectString & " And month(MonthOfStatistics) = " & Month(CMonth) & " And year(MonthOfStatistics) = " & Year(CMonth) & ""
                                STran = New SupplierTrans(sSelectString, TCon, TTrans, False)
                                STran.NoOfPendingCreditDebitNote = STran.NoOfPendingCreditDebitNote + 1
                                If Master = 26 Then
                                    STran.PendingCreditDebitNoteValue = STran.PendingCreditDebitNoteValue + Amt
                                ElseIf Master = 27 Then
                                    STran.PendingCreditDebitNoteValue = STran.PendingCreditDebitNoteValue - Amt
                                End If
                                STran.Update()
                                CMonth = DateAdd(DateInterval.Month, 1, CMonth)
                            Loop
                        End If
                    End If
                    ' Supplier notes are posted to FA statistics as payment vouchers.
                    If Not FAUtil.UpdateFAStatistics(FAUPDATIONTYPE.NEWENTRY, FAVOUCHERTYPE.PAYMENT, sTransNo, TransDate, TCon, TTrans) Then Throw New Exception("Unable To Update FA Statistics")
                End With
            End If

            ' Reached only after all writes succeed; the caller's transaction is still open here.
            Return True
        Catch ex As Exception
            ' Rethrows any error unchanged in type. The transaction is rolled back in this method
            ' only in the customer, salesman and company not-found cases above.
            Throw ex
        End Try
    End Function
#End Region


End Class
