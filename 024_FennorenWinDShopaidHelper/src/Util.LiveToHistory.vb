' Shared helpers in the Util class for period-end housekeeping, all run on a connection and
' transaction supplied by the caller. CreateMonthEnd calls the Data4Sql month-end builders in a
' fixed order. MoveLiveToHistory moves sales, payment, tax and purchase rows dated up to a cut-off
' into the matching H_ tables, then moves back the rows that must stay live. Every insert and
' delete shares the caller's transaction, so the caller decides whether the whole move commits or
' rolls back. DecryptCode turns a numeric code into a new digit string by adding single digits
' taken from a second string.
Imports System.Text.RegularExpressions
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Web
Imports System.Management


Imports Microsoft.Win32
Imports System.Drawing.Printing


Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data4Sql
Imports Fennoren.DShopaid.EFT
Imports Fennoren.DShopaid.Reports
Imports Fennoren.Win.ShopaidExceptions
Imports Fennoren.Win.Shopaid
Imports DevExpress.XtraEditors

Partial Public Class Util


     ''' <summary>
     ''' Pads ProductCode with "0" to at least six characters, then reads it as two-digit numbers
     ''' and adds one digit of Grn to each, cycling through Grn's first three characters. For
     ''' example, "1234" with Grn "567" becomes "123400", and then 12+5, 34+6, 00+7 gives "174007".
     ''' A sum of 100 or more is written with three digits. On any error a message box is shown and
     ''' the function returns Nothing.
     ''' </summary>
     Public Shared Function DecryptCode(ByVal ProductCode As String, ByVal Grn As String) As String
         Dim i As Integer
         Dim TempStr As String = ProductCode
         Dim TempFinalData As String
         Try
             ' Only lengths under six are padded. A code of four characters gets two zeros
             ' appended, and a code of six or more is left unchanged.
             For i = 0 To 5
                 If i > ProductCode.Length - 1 Then
                     TempStr = String.Format("{0}{1}", TempStr, 0)
                 End If
             Next
             ' The upper bound is a Double (Length / 2 - 1), which VB rounds to Integer for the
             ' loop. An even length of six gives pair indexes 0 to 2.
             For i = 0 To TempStr.Length / 2 - 1 Step 1
                 ' Grn.Chars(i Mod 3) is a Char, so the "00" format does not apply to it and it
                 ' becomes a one-character string before CInt. Grn must have at least three digit
                 ' characters, or the lookup or the CInt fails. TempFinalData starts as Nothing,
                 ' which String.Format writes as empty.
                 TempFinalData = String.Format("{0}{1:00}", TempFinalData, CInt(TempStr.Substring(i * 2, 2)) + CInt(String.Format("{0:00}", Grn.Chars(i Mod 3))))
             Next
             DecryptCode = TempFinalData
         Catch ex As Exception
             ' Errors are reported to the user rather than thrown, so callers get Nothing and no
             ' exception.
             XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
         End Try
     End Function
     Private Shared Function DecryptData(ByVal DataStr As String, ByVal Grn As String, ByVal length As Integer) As String
     End Function
    ''' <summary>
    ''' Builds the month-end records for MonthOfStatistics inside the caller's transaction. Any
    ''' failure is re-thrown to the caller, who owns the rollback.
    ''' </summary>
    Public Shared Function CreateMonthEnd(ByVal MonthOfStatistics As DateTime, ByVal Con As IDbConnection, ByVal trans As IDbTransaction)
        Try
            Data4Sql.Batch.CreateMonthEndBatch(MonthOfStatistics, Con, trans, Nothing)
            Data4Sql.BGBatch.CreateMonthEndBatch(MonthOfStatistics, Con, trans, Nothing)
            Data4Sql.Product.CreateProductTrans(MonthOfStatistics, Con, trans, Nothing)
            ' Opening stock is computed after the product transactions for the month exist. It
            ' uses the ItemCostPercentage option, converted to Double, so a missing or non-numeric
            ' option makes CDbl throw and stops the month end.
            Data4Sql.ProductTrans.MonthEndOpeningStock(MonthOfStatistics, CDbl(GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing)), Con, trans)

            ' Each entity first gets its new-month transaction rows from its Create call. The
            ' paired UpdateOpeningBalance or UpdateinNewTrans call then fills them, so each pair
            ' must keep this order.
            Data4Sql.Customer.CreateCustomerTrans(MonthOfStatistics, Con, trans)
            Data4Sql.CustomerTrans.UpdateOpeningBalance(MonthOfStatistics, Con, trans)
            Data4Sql.Supplier.CreateSupplierTrans(MonthOfStatistics, Con, trans)
            Data4Sql.SupplierTrans.UpdateOpeningBalance(MonthOfStatistics, Con, trans)
            Data4Sql.Division.CreateDivisionTrans(MonthOfStatistics, Con, trans, Nothing)
            Data4Sql.DivisionTrans.UpdateinNewTrans(MonthOfStatistics, Con, trans)
            Data4Sql.SalesRep.CreateSalesRepTrans(MonthOfStatistics, Con, trans)
            Data4Sql.SalesRepTrans.UpdateOpeningBalance(MonthOfStatistics, Con, trans)
            Data4Sql.CPendingPayment.CreateTrans(MonthOfStatistics, Con, trans)
            Data4Sql.SPendingPayment.CreateTrans(MonthOfStatistics, Con, trans)
            Data4Sql.Store.CreateStoreTrans(MonthOfStatistics, Con, trans)
            Data4Sql.StoreTrans.UpdateinNewTrans(MonthOfStatistics, Con, trans)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Archives live data up to ToDate into the H_ tables. Only ToDate filters rows. FromDate is
    ''' only recorded in the LiveToHistory log at the end. The order of steps matters because later
    ''' joins read tables that earlier steps have just filled or emptied.
    ''' </summary>
    Public Shared Sub MoveLiveToHistory(ByVal FromDate As Date _
                          , ByVal ToDate As Date _
                          , ByVal Con As IDbConnection _
                          , ByVal Trans As IDbTransaction)
        Try
            Dim dvw As Fennoren.DShopaid.Data4Sql.LiveToHistory

            ' Each move is a copy followed by a delete with the same filter, so a row never exists
            ' in neither table. Dates are embedded as MM/dd/yy literals for the database to parse.
            Util1.InsertTable(Con, Trans, "SaleInformation", "H_SaleInformation", _
                      "BillDate <='" & Format(ToDate, "MM/dd/yy") & "'", Nothing, Nothing, Nothing, Nothing)
            Delete("SaleInformation", Con, Trans, _
                      "BillDate <='" & Format(ToDate, "MM/dd/yy") & "'")

            Util1.InsertTable(Con, Trans, "ProductSaleInformation", "H_ProductSaleInformation", _
                        "TransactionDate <='" & Format(ToDate, "MM/dd/yy") & "'", Nothing, Nothing, Nothing, Nothing)
            Delete("ProductSaleInformation", Con, Trans, _
                        "TransactionDate <='" & Format(ToDate, "MM/dd/yy") & "'")

            ' Series 15 bills that are not yet DC-processed and still valid go back from history
            ' to live, so archiving does not remove open documents.
            Util1.InsertTable(Con, Trans, "H_SaleInformation", "SaleInformation", _
                     "SeriesTransId=15 and DCProcessedTag=0 and TransactionValidity=0", Nothing, Nothing, Nothing, Nothing)
            Delete("H_SaleInformation", Con, Trans, _
                    "SeriesTransId=15 and DCProcessedTag=0  and TransactionValidity=0")


            Dim Condition As String

            ' Selects archived bills whose BNumber and BillDate match an open series 2 product
            ' line in history (empty ReferenceNumber, validity 0). This must run before the series
            ' 2 product lines are moved back further down, or the join would find nothing.
            Condition = "inner join (select Trans.BNumber as TNumber,Trans.TransactionDate as TDate " & vbCrLf
            Condition = Condition & "	From H_ProductSaleInformation As Trans" & vbCrLf
            Condition = Condition & "	Where SeriesTransId=2 and isnull(ReferenceNumber,'')='' and TransactionValidity=0" & vbCrLf
            Condition = Condition & "	group by Trans.BNumber,Trans.TransactionDate )Trans" & vbCrLf
            Condition = Condition & "	on Trans.TNumber=H_SaleInformation.BNumber" & vbCrLf
            Condition = Condition & "	and Trans.TDate=H_SaleInformation.BillDate"

            Util1.InsertTable(Con, Trans, "H_SaleInformation", "SaleInformation", Nothing, Nothing, Nothing, Nothing, Condition)

            ' The same match, written as a FROM/WHERE clause for Delete2, removes from history
            ' exactly the bills just copied back.
            Condition = " from (select Trans2.BNumber as TNumber,Trans2.TransactionDate as TDate " & vbCrLf
            Condition = Condition & "				From H_ProductSaleInformation Trans2" & vbCrLf
            Condition = Condition & "				Where SeriesTransId=2 and isnull(ReferenceNumber,'')='' and TransactionValidity=0" & vbCrLf
            Condition = Condition & "				group by Trans2.BNumber,Trans2.TransactionDate )Trans" & vbCrLf
            Condition = Condition & "where Trans.TNumber = H_SaleInformation.BNumber" & vbCrLf
            Condition = Condition & "		and Trans.TDate=H_SaleInformation.BillDate"

            Delete2("H_SaleInformation", Con, Trans, Nothing, Condition)


            ' The series 15 and series 2 open product lines return to live after their bills have
            ' already been restored.
            Util1.InsertTable(Con, Trans, "H_ProductSaleInformation", "ProductSaleInformation", _
                      "SeriesTransId=15 and isnull(ReferenceNumber,'')=''  and TransactionValidity=0", Nothing, Nothing, Nothing, Nothing)
            Delete("H_ProductSaleInformation", Con, Trans, _
                      "SeriesTransId=15 and isnull(ReferenceNumber,'')=''  and TransactionValidity=0")

            Util1.InsertTable(Con, Trans, "H_ProductSaleInformation", "ProductSaleInformation", _
                     "SeriesTransId=2 and isnull(ReferenceNumber,'')=''  and TransactionValidity=0", Nothing, Nothing, Nothing, Nothing)
            Delete("H_ProductSaleInformation", Con, Trans, _
                 "SeriesTransId=2 and isnull(ReferenceNumber,'')=''  and TransactionValidity=0")

            ' Payments are archived by date. The next step restores the ones whose bill (BNumber
            ' plus BillDate) is still in SaleInformation, so payments stay with their bill.
            Util1.InsertTable(Con, Trans, "BillPayments", "H_BillPayments", _
                      "BillDate <='" & Format(ToDate, "MM/dd/yy") & "'", Nothing, Nothing, Nothing, Nothing)
            Delete("BillPayments", Con, Trans, _
                      "BillDate <='" & Format(ToDate, "MM/dd/yy") & "'")

            ' Reads SaleInformation after the sales moves above, so it reflects the bills that
            ' remain live.
            Condition = " inner join (select SaleInformation.BNumber as TNumber,SaleInformation.BIllDate as TDate from SaleInformation)Trans" & vbCrLf
            Condition = Condition & " on(Trans.TNumber = H_BillPayments.BNumber)" & vbCrLf
            Condition = Condition & " and Trans.TDate=H_BillPayments.BIllDate"

            Util1.InsertTable(Con, Trans, "H_BillPayments", "BillPayments", Nothing, Nothing, Nothing, Nothing, Condition)

            Condition = " from (select SaleInformation.BNumber as TNumber," & vbCrLf
            Condition = Condition & " 				SaleInformation.BIllDate as TDate from SaleInformation)Trans" & vbCrLf
            Condition = Condition & " where Trans.TNumber = H_BillPayments.BNumber" & vbCrLf
            Condition = Condition & " 	and Trans.TDate=H_BillPayments.BIllDate"

            Delete2("H_BillPayments", Con, Trans, Nothing, Condition)


            ' Credit/debit info follows the same archive-then-restore pattern as BillPayments,
            ' keyed on the bill number and date still present in SaleInformation.
            Util1.InsertTable(Con, Trans, "SalesCreditDebitInfo", "H_SalesCreditDebitInfo", _
                       "BillDate <='" & Format(ToDate, "MM/dd/yy") & "'", Nothing, Nothing, Nothing, Nothing)
            Delete("SalesCreditDebitInfo", Con, Trans, _
                       "BillDate <='" & Format(ToDate, "MM/dd/yy") & "'")


            Condition = "inner join (select SaleInformation.BNumber as TNumber,SaleInformation.BIllDate as TDate from SaleInformation)Trans"
            Condition = Condition & " on Trans.TNumber=H_SalesCreditDebitInfo.BNumber"
            Condition = Condition & " and Trans.TDate=H_SalesCreditDebitInfo.BIllDate"

            Util1.InsertTable(Con, Trans, "H_SalesCreditDebitInfo", "SalesCreditDebitInfo", Nothing, Nothing, Nothing, Nothing, Condition)

            Condition = "  from (select SaleInformation.BNumber as TNumber,"
            Condition = Condition & " 				SaleInformation.BIllDate as TDate from SaleInformation)Trans"
            Condition = Condition & " where Trans.TNumber = H_SalesCreditDebitInfo.BNumber"
            Condition = Condition & " 	and Trans.TDate=H_SalesCreditDebitInfo.BIllDate"

            Delete2("H_SalesCreditDebitInfo", Con, Trans, Nothing, Condition)

            ' VAT rows are copied only when their bill number and date exist in H_SaleInformation.
            ' The delete checks BNumber alone against SaleInformation.
            Util1.InsertTable(Con, Trans, "VATOutputBreakup", "H_VATOutputBreakup", _
                      "BillDate <='" & Format(ToDate, "MM/dd/yy") & "'", Nothing, Nothing, Nothing, " inner join (select BNumber as Number,BillDate as BDate from H_SaleInformation)H_SaleInformation on H_SaleInformation.Number=VATOutputBreakup.BNumber and H_SaleInformation.BDate=VATOutputBreakup.BillDate")
            Delete("VATOutputBreakup", Con, Trans, _
                      "BillDate <='" & Format(ToDate, "MM/dd/yy") & "' and BNumber not in (Select Bnumber from SaleInformation)")


            ' Derived table x lists purchase keys (TransNo, GRNDate) that are still open. These
            ' are indent rows of series 4, mode 1 with an empty ReferenceNumber, plus purchases
            ' having a series 4 SpendingPayments row. Through the left join, "x.TNumber is null"
            ' keeps only purchases outside that list. UNION removes duplicate keys.
            Condition = "left outer join (select dvw_PurchaseTrans.TransNo as TNumber," & vbCrLf
            Condition = Condition & "		dvw_PurchaseTrans.GRnDate as TDate" & vbCrLf
            Condition = Condition & "from dvw_IndentInformation" & vbCrLf
            Condition = Condition & "inner join dvw_PurchaseTrans" & vbCrLf
            Condition = Condition & "on dvw_PurchaseTrans.TransNo=dvw_IndentInformation.TransNo" & vbCrLf
            Condition = Condition & "and dvw_PurchaseTrans.GRNDate=dvw_IndentInformation.GRNDate" & vbCrLf
            Condition = Condition & "and dvw_IndentInformation.Seriestransid=4" & vbCrLf
            Condition = Condition & "and dvw_IndentInformation.Mode=1" & vbCrLf
            Condition = Condition & "and isnull(dvw_PurchaseTrans.ReferenceNumber,'')=''" & vbCrLf
            Condition = Condition & "union" & vbCrLf
            Condition = Condition & "select dvw_PurchaseTrans.TransNo," & vbCrLf
            Condition = Condition & "		dvw_PurchaseTrans.GrnDate" & vbCrLf
            Condition = Condition & "from SpendingPayments" & vbCrLf
            Condition = Condition & "inner join dvw_PurchaseTrans" & vbCrLf
            Condition = Condition & "on dvw_PurchaseTrans.TransNo=SpendingPayments.TransNo" & vbCrLf
            Condition = Condition & "and dvw_PurchaseTrans.GRNDate=SpendingPayments.TransactionDate" & vbCrLf
            Condition = Condition & "and SpendingPayments.Seriestransid=4)x" & vbCrLf

            ' The four purchase-side tables are copied to history with the same x filter, but none
            ' is deleted yet. The deletes further down are driven by H_IndentInformation.
            Util1.InsertTable(Con, Trans, "IndentInformation", "H_IndentInformation", _
                      "IndentInformation.GRNDate <='" & Format(ToDate, "MM/dd/yy") & "' and x.TNumber is null", Nothing, Nothing, Nothing, Condition & " on x.TNumber=IndentInformation.TransNo and x.TDate=IndentInformation.GRNDate")

            Util1.InsertTable(Con, Trans, "PurchaseTrans", "H_PurchaseTrans", _
                      "PurchaseTrans.GRNDate <='" & Format(ToDate, "MM/dd/yy") & "' and x.TNumber is null", Nothing, Nothing, Nothing, Condition & " on x.TNumber=PurchaseTrans.TransNo and x.TDate=PurchaseTrans.GRNDate")

            Util1.InsertTable(Con, Trans, "PurchaseCreditDebitInfo", "H_PurchaseCreditDebitInfo", _
                      "PurchaseCreditDebitInfo.GRNDate <='" & Format(ToDate, "MM/dd/yy") & "' and x.TNumber is null", Nothing, Nothing, Nothing, Condition & " on x.TNumber=PurchaseCreditDebitInfo.TransNo and x.TDate=PurchaseCreditDebitInfo.GRNDate")

            Util1.InsertTable(Con, Trans, "TaxInputBreakup", "H_TaxInputBreakup", _
                      "TaxInputBreakup.TransactionDate <='" & Format(ToDate, "MM/dd/yy") & "' and x.TNumber is null", Nothing, Nothing, Nothing, Condition & " on x.TNumber=TaxInputBreakup.TransNo and x.TDate=TaxInputBreakup.TransactionDate")

            ' Open series 4 purchases (empty ReferenceNumber, validity 0) are copied back from
            ' history to live and then removed from history.
            Util1.InsertTable(Con, Trans, "H_purchasetrans", "purchasetrans", _
                      "SeriesTransId=4 and isnull(ReferenceNumber,'')=''  and TransactionValidity=0", Nothing, Nothing, Nothing, Nothing)
            Delete2("H_purchasetrans", Con, Trans, "SeriesTransId=4 and isnull(ReferenceNumber,'')=''  and TransactionValidity=0", Nothing)


            ' Each live purchase table loses the rows whose TransNo and date match a key in
            ' H_IndentInformation. The match uses GRNDate, or TransactionDate for TaxInputBreakup.
            Condition = "  from (select H_IndentInformation.TransNo as TNumber," & vbCrLf
            Condition = Condition & " 				H_IndentInformation.GRNDate as TDate from H_IndentInformation)Trans" & vbCrLf
            Condition = Condition & " where Trans.TNumber = PurchaseTrans.TransNo" & vbCrLf
            Condition = Condition & " 	and Trans.TDate=PurchaseTrans.GRNDate" & vbCrLf

            Delete2("PurchaseTrans", Con, Trans, Nothing, Condition)


            Condition = "  from (select H_IndentInformation.TransNo as TNumber," & vbCrLf
            Condition = Condition & " 				H_IndentInformation.GRNDate as TDate from H_IndentInformation)Trans" & vbCrLf
            Condition = Condition & " where Trans.TNumber = PurchaseCreditDebitInfo.TransNo" & vbCrLf
            Condition = Condition & " 	and Trans.TDate=PurchaseCreditDebitInfo.GRNDate" & vbCrLf

            Delete2("PurchaseCreditDebitInfo", Con, Trans, Nothing, Condition)

            Condition = "  from (select H_IndentInformation.TransNo as TNumber," & vbCrLf
            Condition = Condition & " 				H_IndentInformation.GRNDate as TDate from H_IndentInformation)Trans" & vbCrLf
            Condition = Condition & " where Trans.TNumber = TaxInputBreakup.TransNo" & vbCrLf
            Condition = Condition & " 	and Trans.TDate=TaxInputBreakup.TransactionDate" & vbCrLf

            Delete2("TaxInputBreakup", Con, Trans, Nothing, Condition)


            Condition = "  from (select H_IndentInformation.TransNo as TNumber," & vbCrLf
            Condition = Condition & " 				H_IndentInformation.GRNDate as TDate from H_IndentInformation)Trans" & vbCrLf
            Condition = Condition & " where Trans.TNumber = IndentInformation.TransNo" & vbCrLf
            Condition = Condition & " 	and Trans.TDate=IndentInformation.GRNDate" & vbCrLf
            Delete2("IndentInformation", Con, Trans, Nothing, Condition)

            ' Records the run with FromDate, ToDate and the UserName in scope, using the same
            ' connection and transaction, so the log entry commits or rolls back with the data
            ' moves.
            dvw = New Fennoren.DShopaid.Data4Sql.LiveToHistory(Con, Trans)
            dvw.FromDate = FromDate
            dvw.ToDate = ToDate
            dvw.UserName = UserName
            dvw.Update()
        Catch Ex As Exception
            Throw Ex
        End Try



    End Sub

End Class
