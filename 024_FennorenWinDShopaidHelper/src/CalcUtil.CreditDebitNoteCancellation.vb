' Cancels customer and supplier credit/debit notes, and also builds organization name and address
' lines and works out a central sales tax amount. Cancellation loads the note, validates it, runs
' the cancellation-days check, reverses FA statistics and takes a cancellation remark. It then
' marks the note cancelled, logs back-dated use and saves the note before touching pendings,
' payment information and monthly party statistics. All database work goes through the caller's
' connection and transaction, so the caller decides whether the changes commit. Supplier notes
' that affected item cost also reverse their additional cost on the referenced GRN.
Option Strict Off
Imports System.Windows.Forms
Imports System.Data
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab
Imports DevExpress.XtraPrinting
Imports System.Math
Imports Fennoren
Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data4Sql
Imports CoreLayer = Fennoren.CoreLayer
Partial Public Class CalcUtil

    ''' <summary>
    ''' Returns False only when the cancellation-days check refuses; a missing note, an already
    ''' cancelled or processed note, or an FA statistics failure throws instead. Customer notes use
    ''' Master 5 and 6, and supplier notes use 26 and 27; any other Master value falls through and
    ''' returns True without changing anything.
    ''' </summary>
    Public Shared Function CancelCreditDebitNote(ByVal Master As Short, ByVal sTransNo As String, ByVal dTransDate As Date, ByVal sReason As String, ByVal Con As IDbConnection, ByVal Trans As IDbTransaction) As Boolean
        Dim Sql As String
        Dim dShopaid As New Globe

        Dim dAmount As Double

        Dim ex As Exception
        Dim lType As Integer
        Dim lProcessAdditionalCost As Integer
        Dim lSeriesID As Integer

        Dim dRefDate As Date
        Dim sRefInvoice As String
        Dim sPartyCode As String


        Dim CCreditDebitNote As CCreditDebitNote
        Dim CPaymentInformation As CPaymentInformation
        Dim CPendingPayment As CPendingPayment
        Dim CustomerTrans As CustomerTrans
        Dim sFilter As String
        Dim bCanCancel As Boolean = True

        Dim SCreditDebitNote As SCreditDebitNote
        Dim SPaymentInformation As SPaymentInformation
        Dim SPendingPayment As SPendingPayment
        Dim SupplierTrans As SupplierTrans
        Dim bAffectItemCost As Boolean

        Dim sRemark As String

        Dim sUpdateMe As String

        Try
            lSeriesID = Master
            If Master = 6 Or Master = 5 Then  'For Sales and Sales Return

                ' Quotes in the number are doubled so the literal stays valid: for example, AB'1
                ' becomes AB''1. The date is sent as MM/dd/yy text, so the row must match that
                ' calendar day.
                sFilter = "TransNo='" & Replace(sTransNo, "'", "''") & "' And TransactionDate = '" & Format(dTransDate, "MM/dd/yy") & "'"
                Try
                    ' Only RowNotInTableException is turned into the friendly message; any other
                    ' failure from the constructor propagates unchanged.
                    CCreditDebitNote = New CCreditDebitNote(sFilter, Con, Trans, True)
                Catch exh As System.Data.RowNotInTableException
                    ex = New Exception("Unable To Find Note Information")
                    Throw ex
                End Try


                ' TransactionValidity 1 is the same cancelled marker this method writes further
                ' down, so a second cancellation of the same note stops here.
                If CCreditDebitNote.TransactionValidity = 1 Then
                    ex = New Exception("Note Already Got Cancelled")
                    Throw ex
                End If
                If CCreditDebitNote.Status = 1 Then
                    ex = New Exception("This Note already has been proccessed")
                    Throw ex
                End If

                'Check No Of Days for cancelling Invoice
                If Master = 6 Then
                    ' Master 6 uses the debit-note day limit and Master 5 the credit-note one; a
                    ' refusal returns False before anything has been written.
                    bCanCancel = CheckTransactionDays(dTransDate, 4, "Debit Note Cancellation Days", Nothing, "Debit")
                ElseIf Master = 5 Then
                    bCanCancel = CheckTransactionDays(dTransDate, 4, "Credit Note Cancellation Days", Nothing, "Credit")
                End If
                If bCanCancel = False Then
                    Return False
                End If

                ' FA statistics are reversed as a receipt voucher before the note itself changes;
                ' a failure throws, leaving the caller to roll back the transaction.
                If FAUtil.UpdateFAStatistics(FAUPDATIONTYPE.CANCELLATION, FAVOUCHERTYPE.RECEIPT, sTransNo, dTransDate, Con, Trans) = False Then
                    ex = New Exception("Unable To Cancel " & vbCrLf & "Unable To Update FA Statistics")
                    Throw ex
                End If

                Dim sCancellationRemarks As String
                sCancellationRemarks = ""
                ' Option value 0 clears the reason, 1 asks for an optional remark, and 2 repeats
                ' the prompt until the remark is non-blank. Any other value leaves the stored
                ' reason as it was. The sReason argument is not used here; it goes only to payment
                ' information.
                If CDbl(Util.GetOptionParameter(4, "Customer CR/DB Cancellation", True, False, Nothing, Nothing, Nothing)) = 0 Then
                    CCreditDebitNote.CancellationReason = ""
                ElseIf CDbl(Util.GetOptionParameter(4, "Customer CR/DB Cancellation", True, False, Nothing, Nothing, Nothing)) = 1 Then
                    sCancellationRemarks = Util.AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                    CCreditDebitNote.CancellationReason = sCancellationRemarks
                ElseIf CDbl(Util.GetOptionParameter(4, "Customer CR/DB Cancellation", True, False, Nothing, Nothing, Nothing)) = 2 Then
                    sCancellationRemarks = Util.AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                    While sCancellationRemarks.Trim = ""
                        DevExpress.XtraEditors.XtraMessageBox.Show("Enter Valid Remark - [Compulsory]", CalcUtil.msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        sCancellationRemarks = Util.AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                    End While
                    CCreditDebitNote.CancellationReason = sCancellationRemarks
                End If

                ' Amount, party and type are read before the note is altered, because the
                ' statistics updates below need them. Val drops leading zeros, so a customer code
                ' of 007 becomes the text 7 when it is used in the statistics filter.
                dAmount = CCreditDebitNote.Amount
                sPartyCode = Val(CCreditDebitNote.CustomerCode)
                lType = CCreditDebitNote.Type

                CCreditDebitNote.TransactionValidity = 1 'Cancellation
                CCreditDebitNote.CancelledDate = Util.GetDate(Nothing, Nothing, "")
                CCreditDebitNote.CancelledTime = Util.GetDateTime(Nothing, Nothing)
                CCreditDebitNote.CancelledUser = Util.UserName
                ' A back-dated log is written only when the application date differs from the
                ' server date. Mode 2 is used only when Use Operating Date is non-zero and Set
                ' Operating Date equals the application date; every other combination logs mode 1.
                If Format(Util.GetDate(Nothing, Nothing, ""), "dd/MM/yy") <> Format(Util.GetServerDate(Nothing, Nothing), "dd/MM/yy") Then
                    If Val(Util.GetOptionParameter(1, "Use Operating Date", True, False, Nothing, Nothing, Nothing)) = 0 Then
                        Util.WriteBackDatedlog(CCreditDebitNote.SeriesTransId, CCreditDebitNote.TransNo, CCreditDebitNote.TransactionDate, 1, 1, 0, False, Nothing, Nothing)
                    ElseIf String.IsNullOrEmpty(Util.GetOptionParameter(1, "Set Operating Date", False, False, Nothing, Nothing, Nothing)) = True Then
                        Util.WriteBackDatedlog(CCreditDebitNote.SeriesTransId, CCreditDebitNote.TransNo, CCreditDebitNote.TransactionDate, 1, 1, 0, False, Nothing, Nothing)
                    ElseIf Format(Util.GetDate(Nothing, Nothing, ""), "dd/MM/yy") <> Format(CDate(Util.GetOptionParameter(1, "Set Operating Date", False, False, Nothing, Nothing, Nothing)), "dd/MM/yy") Then
                        Util.WriteBackDatedlog(CCreditDebitNote.SeriesTransId, CCreditDebitNote.TransNo, CCreditDebitNote.TransactionDate, 1, 1, 0, False, Nothing, Nothing)
                    Else
                        Util.WriteBackDatedlog(CCreditDebitNote.SeriesTransId, CCreditDebitNote.TransNo, CCreditDebitNote.TransactionDate, 2, 1, 0, False, Nothing, Nothing)
                    End If
                End If
                ' The note is saved first, so the pending and statistics steps run against an
                ' already cancelled note within the same transaction.
                CCreditDebitNote.Update()

                ' Type 1 notes still sit in pendings, so their pending row, its history and the
                ' payment information are cancelled and the closing balance is reversed. Other
                ' types only reverse the pending credit/debit note count and value.
                If lType = 1 Then ' If Pending then delete the pending entry altogether
                    sFilter = "TransNo='" & Replace(sTransNo, "'", "''") & "' And TransactionDate = '" & Format(dTransDate, "MM/dd/yy") & "'"
                    Try
                        CPendingPayment = New CPendingPayment(sFilter, Con, Trans, False)
                    Catch ex1 As Exception
                        ex = New Exception("Unable To Find Note Information In Pendings")
                        Throw ex
                    End Try
                    ' The pending row is removed outright rather than flagged, and
                    ' DeleteCPendingsHistory is given the note date as both dates, which limits it
                    ' to that one day.
                    CPendingPayment.Delete()

                    DeleteCPendingsHistory(Con, Trans, sTransNo, dTransDate, dTransDate)

                    sFilter = "TransNo='" & Replace(sTransNo, "'", "''") & "' And Bill_Voucher_DateTime = '" & Format(dTransDate, "MM/dd/yy") & "'"
                    ' Payment information is matched on Bill_Voucher_DateTime rather than
                    ' TransactionDate, and it records the caller's sReason instead of the remark
                    ' taken above.
                    CPaymentInformation = New CPaymentInformation(sFilter, Con, Trans, True)
                    CPaymentInformation.TransactionValidity = 1
                    CPaymentInformation.CancellationReason = sReason
                    CPaymentInformation.CancelledDateTime = Util.GetDate(Nothing, Nothing, "")
                    CPaymentInformation.CancelledTime = Util.GetDateTime(Nothing, Nothing)
                    CPaymentInformation.CancelledUser = Util.UserName
                    CPaymentInformation.Update()

                    ' The >= comparison updates the note's month and every later month. For
                    ' example, a note dated 15 Mar changes every statistics row from 1 Mar onward.
                    Sql = "CustomerCode=" & Val(sPartyCode)
                    Sql = Sql & " And MonthOfStatistics >= '" & Format(DateSerial(Year(dTransDate), Month(dTransDate), 1), "MM/dd/yy") & "'"
                    sUpdateMe = ""
                    If Master = 5 Then
                        ' Cancelling a credit note (5) lowers ClosingBalance, and cancelling a
                        ' debit note (6) raises it.
                        sUpdateMe = "ClosingBalance = ClosingBalance - " & dAmount
                    ElseIf Master = 6 Then
                        sUpdateMe = "ClosingBalance = ClosingBalance + " & dAmount
                    End If
                Else 'If already printed
                    Sql = "CustomerCode=" & Val(sPartyCode)
                    Sql = Sql & " And MonthOfStatistics >= '" & Format(DateSerial(Year(dTransDate), Month(dTransDate), 1), "MM/dd/yy") & "'"

                    sUpdateMe = ""
                    ' The trailing comma and space let the value clause below be appended into one
                    ' SET list.
                    sUpdateMe = "NoOfPendingCreditDebitNote = NoOfPendingCreditDebitNote - 1, "
                    If Master = 5 Then
                        ' The signs are the opposite of the closing-balance branch: a credit note
                        ' adds back to the pending value, while a debit note subtracts from it.
                        sUpdateMe = sUpdateMe + "PendingCreditDebitNoteValue = PendingCreditDebitNoteValue + " & dAmount
                    ElseIf Master = 6 Then
                        sUpdateMe = sUpdateMe + "PendingCreditDebitNoteValue = PendingCreditDebitNoteValue - " & dAmount
                    End If
                End If
                ' For Master 5 and 6 the string is always filled by this point, so the
                ' CustomerTrans update always runs.
                If sUpdateMe <> "" Then
                    Util.Update("CustomerTrans", sUpdateMe, Con, Trans, Sql, Nothing)
                End If

            ElseIf Master = 27 Or Master = 26 Then 'For Purchase and Purchase Return

                ' The supplier side follows the same order as the customer side, using supplier
                ' classes, options and statistics.
                sFilter = "TransNo='" & Replace(sTransNo, "'", "''") & "' And TransactionDate = '" & Format(dTransDate, "MM/dd/yy") & "'"
                Try
                    SCreditDebitNote = New SCreditDebitNote(sFilter, Con, Trans, True)
                Catch exh As System.Data.RowNotInTableException
                    ex = New Exception("Unable To Find Note Information")
                    Throw ex
                End Try

                If SCreditDebitNote.TransactionValidity = 1 Then
                    ex = New Exception("Note Already Got Cancelled")
                    Throw ex
                End If
                If SCreditDebitNote.Status = 1 Then
                    ex = New Exception("This Note already has been proccessed")
                    Throw ex
                End If

                'Check No Of Days for cancelling Invoice
                If Master = 27 Then
                    bCanCancel = CheckTransactionDays(dTransDate, 4, "Debit Note Cancellation Days", Nothing, "Debit")
                ElseIf Master = 26 Then
                    bCanCancel = CheckTransactionDays(dTransDate, 4, "Credit Note Cancellation Days", Nothing, "Credit")
                End If
                If bCanCancel = False Then
                    Return False
                End If

                ' Supplier notes reverse FA statistics as a payment voucher, where customer notes
                ' use a receipt voucher.
                If FAUtil.UpdateFAStatistics(FAUPDATIONTYPE.CANCELLATION, FAVOUCHERTYPE.PAYMENT, sTransNo, dTransDate, Con, Trans) = False Then
                    ex = New Exception("Unable To Cancel " & vbCrLf & "Unable To Update FA Statistics")
                    Throw ex
                End If


                sRemark = ""
                If CDbl(Util.GetOptionParameter(4, "Supplier CR/DB Cancellation", True, False, Nothing, Nothing, Nothing)) = 0 Then
                    SCreditDebitNote.CancellationReason = ""
                ElseIf CDbl(Util.GetOptionParameter(4, "Supplier CR/DB Cancellation", True, False, Nothing, Nothing, Nothing)) = 1 Then
                    sRemark = Util.AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                    SCreditDebitNote.CancellationReason = sRemark
                ElseIf CDbl(Util.GetOptionParameter(4, "Supplier CR/DB Cancellation", True, False, Nothing, Nothing, Nothing)) = 2 Then
                    sRemark = Util.AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                    While sRemark.Trim = ""
                        DevExpress.XtraEditors.XtraMessageBox.Show("Enter Valid Remark - [Compulsory]", CalcUtil.msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        sRemark = Util.AcceptRemarks(Nothing, Nothing, Nothing, False, False, False)
                    End While
                    SCreditDebitNote.CancellationReason = sRemark
                End If

                ' The transaction type, item-cost flag and reference invoice and date are kept for
                ' the additional-cost reversal at the end of this branch.
                lProcessAdditionalCost = SCreditDebitNote.TransactionType
                bAffectItemCost = SCreditDebitNote.AffectItemCost
                dRefDate = SCreditDebitNote.ReferenceDate
                sRefInvoice = SCreditDebitNote.ReferenceInvoice
                dAmount = SCreditDebitNote.Amount
                sPartyCode = SCreditDebitNote.SupplierCode
                lType = SCreditDebitNote.Type

                SCreditDebitNote.TransactionValidity = 1 'Cancellation
                SCreditDebitNote.CancelledDate = Util.GetDate(Nothing, Nothing, "")
                SCreditDebitNote.CancelledTime = Util.GetDateTime(Nothing, Nothing)
                SCreditDebitNote.CancelledUser = Util.UserName
                If Format(Util.GetDate(Nothing, Nothing, ""), "dd/MM/yy") <> Format(Util.GetServerDate(Nothing, Nothing), "dd/MM/yy") Then
                    If Val(Util.GetOptionParameter(1, "Use Operating Date", True, False, Nothing, Nothing, Nothing)) = 0 Then
                        Util.WriteBackDatedlog(SCreditDebitNote.SeriesTransId, SCreditDebitNote.TransNo, SCreditDebitNote.TransactionDate, 1, 1, 0, False, Nothing, Nothing)
                    ElseIf String.IsNullOrEmpty(Util.GetOptionParameter(1, "Set Operating Date", False, False, Nothing, Nothing, Nothing)) = True Then
                        Util.WriteBackDatedlog(SCreditDebitNote.SeriesTransId, SCreditDebitNote.TransNo, SCreditDebitNote.TransactionDate, 1, 1, 0, False, Nothing, Nothing)
                    ElseIf Format(Util.GetDate(Nothing, Nothing, ""), "dd/MM/yy") <> Format(CDate(Util.GetOptionParameter(1, "Set Operating Date", False, False, Nothing, Nothing, Nothing)), "dd/MM/yy") Then
                        Util.WriteBackDatedlog(SCreditDebitNote.SeriesTransId, SCreditDebitNote.TransNo, SCreditDebitNote.TransactionDate, 1, 1, 0, False, Nothing, Nothing)
                    Else
                        Util.WriteBackDatedlog(SCreditDebitNote.SeriesTransId, SCreditDebitNote.TransNo, SCreditDebitNote.TransactionDate, 2, 1, 0, False, Nothing, Nothing)
                    End If
                End If
                SCreditDebitNote.Update()

                If lType = 1 Then ' If Pending then delete the pending entry altogether
                    sFilter = "TransNo='" & Replace(sTransNo, "'", "''") & "' And TransactionDate = '" & Format(dTransDate, "MM/dd/yy") & "'"
                    Try
                        SPendingPayment = New SPendingPayment(sFilter, Con, Trans, False)
                    Catch ex1 As Exception
                        ex = New Exception("Unable To Find Note Information In Pendings")
                        Throw ex
                    End Try
                    SPendingPayment.Delete()

                    DeleteSPendingsHistory(Con, Trans, sTransNo, dTransDate, dTransDate)

                    ' Supplier payment information is matched on Inv_Voucher_DateTime.
                    sFilter = "TransNo='" & Replace(sTransNo, "'", "''") & "' And Inv_Voucher_DateTime = '" & Format(dTransDate, "MM/dd/yy") & "'"
                    SPaymentInformation = New SPaymentInformation(sFilter, Con, Trans, True)
                    SPaymentInformation.TransactionValidity = 1
                    SPaymentInformation.CancellationReason = sReason
                    SPaymentInformation.CancelledDate = Util.GetDate(Nothing, Nothing, "")
                    SPaymentInformation.CancelledTime = Util.GetDateTime(Nothing, Nothing)
                    SPaymentInformation.CancelledUser = Util.UserName
                    SPaymentInformation.Update()

                    ' The supplier code is quoted text here, unlike the numeric customer code.
                    Sql = "SupplierCode ='" & Replace(sPartyCode, "'", "''") & "'"
                    ' Only the note's own month is changed, not later months. For example, a note
                    ' dated 15 Mar 2023 matches the row where month is 3 and year is 2023.
                    Sql = Sql & " And month(MonthOfStatistics) = " & Month(dTransDate) & " And year(MonthOfStatistics) = " & Year(dTransDate)
                    sUpdateMe = ""
                    If Master = 26 Then
                        sUpdateMe = "ClosingBalance = ClosingBalance - " & dAmount
                    Else
                        sUpdateMe = "ClosingBalance = ClosingBalance + " & dAmount
                    End If
                Else 'If already printed
                    Sql = "SupplierCode ='" & Replace(sPartyCode, "'", "''") & "'"
                    Sql = Sql & " And month(MonthOfStatistics) = " & Month(dTransDate) & " And year(MonthOfStatistics) = " & Year(dTransDate)
                    sUpdateMe = ""
                    ' Limiting the update to rows with a positive count stops it from going below
                    ' zero; if the count is already 0, no row matches and neither column changes.
                    Sql = Sql & " And NoOfPendingCreditDebitNote > 0"
                    sUpdateMe = "NoOfPendingCreditDebitNote = NoOfPendingCreditDebitNote -1, "
                    If Master = 26 Then
                        ' Master 26 subtracts from the pending value, and 27 (or any other
                        ' supplier value reaching here) adds to it.
                        sUpdateMe = sUpdateMe + "PendingCreditDebitNoteValue = PendingCreditDebitNoteValue - " & dAmount
                    Else
                        sUpdateMe = sUpdateMe + "PendingCreditDebitNoteValue = PendingCreditDebitNoteValue + " & dAmount
                    End If
                End If
                If sUpdateMe <> "" Then
                    Util.Update("SupplierTrans", sUpdateMe, Con, Trans, Sql, Nothing)
                End If

                ' The additional cost is sent back negated for Master 26 and unchanged otherwise.
                ' For example, an amount of 500 on a 26 note is passed as -500, and the reversal
                ' is spread over the GRN named by the reference invoice and date.
                If bAffectItemCost = True Then  'There is additional Cost which has affected item cost, then reverse the additional cost received entry 
                    If Master = 26 Then
                        dAmount = dAmount * -1
                    Else
                        dAmount = dAmount
                    End If
                    'Add this additional cost in the grn entries itemwise
                    If AddAdditionalCostToGRN(Con, Trans, dRefDate, sRefInvoice, lProcessAdditionalCost, dAmount) = False Then
                        ex = New Exception("Unable to Cancel Additional Cost Entry")
                        Throw ex
                    End If
                End If
            End If

            ' The method reaches here only after every write for the chosen branch has succeeded.
            Return True
        Catch Erx As Exception
            ' Exceptions are passed on unchanged; nothing here rolls back, so the caller must roll
            ' back Trans.
            Throw Erx
        End Try
    End Function
    ''' <summary>
    ''' With no connection, or a connection to the current database (compared case-insensitively),
    ''' the cached Util.OrgNameAndBillAddress is returned. Otherwise the organization's name and
    ''' bill address are read through Secure and split on "~" into one array. On error a message is
    ''' shown and Nothing is returned.
    ''' </summary>
    Public Shared Function GetOrganizationDetails(ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As String()
        Dim FinalBillAddress() As String
        Try
            If Con Is Nothing Then
                GetOrganizationDetails = Util.OrgNameAndBillAddress
                Exit Function
            End If

            If UCase(Con.Database) = UCase(Util.Database) Then
                GetOrganizationDetails = Util.OrgNameAndBillAddress
                Exit Function
            End If

            Dim oSecure As Secure
            Dim CompanyDetatils As Secure.OrgInfo
            oSecure = New Secure
            CompanyDetatils = oSecure.GetOrgInformation(Con)
            Dim iLoop As Integer
            Dim dArray() As String
            Dim BillArray() As String
            Dim iOrgNameLen As Integer
            Dim iOrgAddLen As Integer
            Dim sOrgName As String
            Dim sOrgBillAdd As String
            Dim iAddCHPos As Integer
            Dim iRACHPos As Integer
            CompanyDetatils.OrgName = Trim(CompanyDetatils.OrgName)
            sOrgName = CompanyDetatils.OrgName
            iOrgNameLen = Len(sOrgName)
            ' Trailing spaces and "~" are stripped one character at a time, so Split yields no
            ' empty trailing parts. For example, Acme~ ~ becomes Acme.
            For iLoop = iOrgNameLen To 1 Step -1
                If Mid(sOrgName, iLoop, 1) <> " " And Mid(sOrgName, iLoop, 1) <> "~" Then Exit For
                CompanyDetatils.OrgName = Left(CompanyDetatils.OrgName, Len(CompanyDetatils.OrgName) - 1)
            Next
            CompanyDetatils.OrgBillAddress = Trim(CompanyDetatils.OrgBillAddress)
            sOrgName = CompanyDetatils.OrgBillAddress
            iOrgNameLen = Len(sOrgName)
            For iLoop = iOrgNameLen To 1 Step -1
                If Mid(sOrgName, iLoop, 1) <> " " And Mid(sOrgName, iLoop, 1) <> "~" Then Exit For
                CompanyDetatils.OrgBillAddress = Left(CompanyDetatils.OrgBillAddress, Len(CompanyDetatils.OrgBillAddress) - 1)
            Next
            CompanyDetatils.OrgReportAddress = Trim(CompanyDetatils.OrgReportAddress)
            sOrgName = CompanyDetatils.OrgReportAddress
            iOrgAddLen = Len(sOrgName)
            For iLoop = iOrgAddLen To 1 Step -1
                If Mid(sOrgName, iLoop, 1) <> " " And Mid(sOrgName, iLoop, 1) <> "~" Then Exit For
                CompanyDetatils.OrgReportAddress = Left(CompanyDetatils.OrgReportAddress, Len(CompanyDetatils.OrgReportAddress) - 1)
            Next

            dArray = Split(CompanyDetatils.OrgName, "~")
            BillArray = Split(CompanyDetatils.OrgBillAddress, "~")

            ' The array has one slot for every split part. For example, a name of 2 parts and an
            ' address of 3 give 5 slots, indexed 0 to 4.
            ReDim FinalBillAddress((UBound(dArray) + 1) + (UBound(BillArray) + 1) - 1)
            Dim kloop As Integer
            iAddCHPos = 0
            ' Name parts that are not blank are packed from index 0, and iAddCHPos ends up as the
            ' count of parts kept.
            For iLoop = 0 To UBound(dArray)
                If Trim(dArray(iLoop)) <> "" Then
                    FinalBillAddress(iAddCHPos) = dArray(iLoop)
                    iAddCHPos = iAddCHPos + 1
                End If
            Next

            ' Address parts are placed at iAddCHPos plus their own index, so blank address parts
            ' leave Nothing gaps. When name parts were skipped, the last slots also stay Nothing.
            For kloop = 0 To UBound(BillArray)
                If Trim(BillArray(kloop)) <> "" Then FinalBillAddress(iAddCHPos + kloop) = BillArray(kloop)
            Next

            GetOrganizationDetails = FinalBillAddress
        Catch ex As Exception
            ' After the message, the function returns Nothing because no value was assigned.
            DevExpress.XtraEditors.XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.CompleteMessage), CalcUtil.msgheader)
        End Try
    End Function

    ''' <summary>
    ''' The result is Price times the tax record's Centralsalestax rate divided by 100. For example,
    ''' 1000 at a rate of 2 gives 20. A tax code of 0 or less, or a rate of 0, yields 0.
    ''' </summary>
    Public Shared Function GetCstValue(ByVal Price As Double, ByVal TaxCode As Integer, ByVal Con As System.Data.IDbConnection) As Double
        Dim CTax As Tax
        If TaxCode <= 0 Then
            GetCstValue = 0
        Else
            CTax = New Tax("Taxcode = " & TaxCode, Con, Nothing, False)
            If CTax.Centralsalestax <> 0 Then
                GetCstValue = Price * (CTax.Centralsalestax / 100)
            End If
        End If
    End Function

End Class
