' Records and revises saved bills on CalcUtil, always inside the caller's connection and
' transaction. One routine adds a BillTracking row for an order only when no row exists yet for
' its date and number. That row carries a reference value built from the order's time, number,
' customer code and license number and passed through Secure.ScrambleTwo. CancelTemporaryReturn
' sets Transactionvalidity to 1 on a bill's sale and product-sale rows. ModifyBill raises or
' starts the bill's modification counter and publishes the bill's identity through Globe. It then
' copies the bill's rows into M-prefixed tables tagged with that count and deletes the live and H_
' rows.
Imports System.Windows.Forms.Form
Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data4Sql

Imports Fennoren.Win.ShopaidExceptions
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports Fennoren.Win.Shopaid4Sql
Imports Fennoren
Imports FarPoint.Win.Spread
Imports System.Math
Imports Microsoft.VisualBasic
Imports Fennoren.DShopaid.Win
Imports System.Resources
Imports Fennoren.Win.Shopaid
Imports Fennoren.Win.DShopaid.InwardCopies
Imports System.Windows.Forms




Partial Public Class CalcUtil

    ''' <summary>
    ''' Adds at most one BillTracking row per order date and number, because the select runs first
    ''' and the insert is skipped when any row matches. The select goes through
    ''' Util.GetDataSet4Query with no connection, while the insert runs on TCon inside TTrans.
    ''' </summary>
    Private Shared Sub ScrambleOrderInfo(ByVal TCon As IDbConnection, ByVal TTrans As IDbTransaction, ByVal OrderNumber As String, ByVal OrderDate As Date, ByVal OrderTime As Date, ByVal CustomerCode As Integer, ByVal SalesRep As Integer)
        Dim Bt As BillTracking
        Dim Ds As New DataSet
        Dim BillTrackingQry As String = ""
        Dim BillTrackingResult As Boolean = False
        Dim Id As Integer

        Try
            BillTrackingQry = ""
            ' An upper bound above 1 means Util.CommonDb has at least three entries. In that case
            ' the table is qualified with the database named by its first entry. The insert below
            ' repeats the same test.
            If UBound(Util.CommonDb) > 1 Then
                BillTrackingQry = "select * from  " & Util.CommonDb(0).ToString & ".dbo.BillTracking where TransDate='" & Format(OrderDate, "MM/dd/yy") & "' and TransNo='" & Replace(OrderNumber, "'", "''") & "'"
            Else
                BillTrackingQry = "select * from  BillTracking where TransDate='" & Format(OrderDate, "MM/dd/yy") & "' and TransNo='" & Replace(OrderNumber, "'", "''") & "'"
            End If
            Ds = Util.GetDataSet4Query(BillTrackingQry, Nothing)
            ' Any returned row marks the order as tracked; a result with no table or no rows
            ' leaves BillTrackingResult False.
            If Ds.Tables.Count > 0 Then
                If Ds.Tables(0).Rows.Count > 0 Then BillTrackingResult = True
            End If
            If Not BillTrackingResult Then
                BillTrackingQry = ""
                If UBound(Util.CommonDb) > 1 Then
                    BillTrackingQry = BillTrackingQry & " Insert into " & Util.CommonDb(0).ToString & ".dbo.BillTracking "
                Else
                    BillTrackingQry = BillTrackingQry & " Insert into BillTracking "
                End If

                BillTrackingQry = BillTrackingQry & " ( "
                BillTrackingQry = BillTrackingQry & "  TransDate"
                BillTrackingQry = BillTrackingQry & " ,TransNo"
                BillTrackingQry = BillTrackingQry & " ,Salesrep"
                BillTrackingQry = BillTrackingQry & " ,BillStatus"
                BillTrackingQry = BillTrackingQry & " ,Ispicklist"
                BillTrackingQry = BillTrackingQry & " ,LocationId"
                BillTrackingQry = BillTrackingQry & " ,TransTime"
                BillTrackingQry = BillTrackingQry & " ,BillDate"
                BillTrackingQry = BillTrackingQry & " ,Mode"
                BillTrackingQry = BillTrackingQry & " ,[User]"
                BillTrackingQry = BillTrackingQry & " ,PrintID"
                BillTrackingQry = BillTrackingQry & " ,RefId"
                BillTrackingQry = BillTrackingQry & " ) "
                BillTrackingQry = BillTrackingQry & " Values ("
                BillTrackingQry = BillTrackingQry & "'" & Format(OrderDate, "MM/dd/yy") & "',"
                BillTrackingQry = BillTrackingQry & "'" & Replace(OrderNumber, "'", "''") & "',"
                ' Values follow the column list above in order: SalesRep goes to Salesrep,
                ' '999999' to BillStatus, and the two '0' values to Ispicklist and LocationId.
                ' Mode later gets '0' and PrintID '999999'.
                BillTrackingQry = BillTrackingQry & "'" & SalesRep & "',"
                BillTrackingQry = BillTrackingQry & "'999999',"
                BillTrackingQry = BillTrackingQry & "'0',"
                BillTrackingQry = BillTrackingQry & "'0',"
                ' TransTime keeps milliseconds, while TransDate and BillDate hold only the
                ' MM/dd/yy date.
                BillTrackingQry = BillTrackingQry & "'" & OrderTime.ToString("yyyy-MM-dd HH:mm:ss.fff") & "',"
                BillTrackingQry = BillTrackingQry & "'" & Format(OrderDate, "MM/dd/yy") & "',"
                BillTrackingQry = BillTrackingQry & "'0',"
                BillTrackingQry = BillTrackingQry & "'" & Replace(Util.UserName, "'", "''") & "',"
                BillTrackingQry = BillTrackingQry & "'999999',"
                ' A numeric order number converts whole. Otherwise Val reads from the fifth
                ' character on, so "ABCD0123" gives 123 and a suffix that starts with a letter
                ' gives 0.
                If IsNumeric(OrderNumber) Then
                    Id = CInt(OrderNumber)
                Else
                    Id = Val(Mid(OrderNumber, 5, Len(OrderNumber)))
                End If
                ' An even Id concatenates the pieces in order, and an odd Id reverses most pieces
                ' with StrReverse before ScrambleTwo. For Id 123 the padded piece is "00123", or
                ' "32100" when reversed. "hh" is a 12-hour hour, and Mid from position 5 drops the
                ' first four characters of Util.LicenseNo.
                If Id Mod 2 = 0 Then
                    BillTrackingQry = BillTrackingQry & "'" & Secure.ScrambleTwo(Format(OrderTime, "mm") & Format(OrderTime, "ss") & Format(OrderTime, "dd") & Format(Val(Id), "00000") & Format(OrderTime, "hhmmss") & Format(OrderTime, "ss") & Mid(Util.LicenseNo, 5, Len(Util.LicenseNo)) & Format(OrderTime, "ss") & Format(Val(CustomerCode), "0000000") & Format(OrderTime, "dd") & Format(OrderTime, "ss") & Format(OrderTime, "mm") & Format(OrderTime, "MMyyyy")) & "'"
                Else
                    BillTrackingQry = BillTrackingQry & "'" & Secure.ScrambleTwo(StrReverse(Format(OrderTime, "mm") & Format(OrderTime, "ss") & Format(OrderTime, "dd")) & StrReverse(Format(Val(Id), "00000")) & StrReverse(Format(OrderTime, "hhmmss")) & Format(OrderTime, "ss") & StrReverse(Mid(Util.LicenseNo, 5, Len(Util.LicenseNo))) & Format(OrderTime, "ss") & StrReverse(Format(Val(CustomerCode), "0000000")) & StrReverse(Format(OrderTime, "dd") & Format(OrderTime, "ss") & Format(OrderTime, "mm")) & Format(OrderTime, "MMyyyy")) & "'"
                End If

                ' The insert joins TTrans, so it commits or rolls back together with the caller's
                ' other work.
                BillTrackingQry = BillTrackingQry & ")"
                Util.ExecuteQryNSP(TCon, CmdType.Text, ExecuteMode.ExecuteNonQuery, TTrans, BillTrackingQry, Nothing, Nothing)
            End If

        Catch ex As Exception
            ' Errors from the lookup or the insert go back to the caller unchanged.
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Cancel Temporary Return
    ''' </summary>
    Public Shared Function CancelTemporaryReturn(ByVal BillDate As Date, ByVal BNumber As String, ByVal BillMode As Integer, ByVal Con As System.Data.IDbConnection, ByVal Trans As System.Data.IDbTransaction, ByVal SpreadCtrl As FpSpread, Optional ByVal BillModification As Boolean = False) As Boolean
        Dim Query As String
        Try
            ' MSaleInformation is matched on BillDate, while MproductSaleinformation below is
            ' matched on transactionDate. Both filters also require SeriesTransid equal to
            ' BillMode and the given BNumber, with quotes doubled.
            Query = "SeriesTransid = " & BillMode & " and BillDate = '" & Format(BillDate, "MM/dd/yy") & "' and BNumber = '" & Replace(BNumber, "'", "''") & "'"
            Dim Msi As New MSaleInformation(Query, Con, Trans, True)
            Msi.Transactionvalidity = 1
            Msi.Update()
            Query = "SeriesTransid = " & BillMode & " and transactionDate= '" & Format(BillDate, "MM/dd/yy") & "' and BNumber = '" & Replace(BNumber, "'", "''") & "'"
            Util.Update("MproductSaleinformation", "Transactionvalidity=1", Con, Trans, Query, Nothing)

            Return True

        Catch ex As Exception
            ' Any failure yields False without rethrowing, so the caller must check the result and
            ' decide what to do with the transaction.
            Return False

        End Try

    End Function
    ''' <summary>
    ''' Modify Bill
    ''' </summary>
    Public Shared Function ModifyBill(ByVal BillDate As Date, ByVal Billtime As Date, ByVal BNumber As String, ByVal BillMode As Integer, ByVal Con As System.Data.IDbConnection, ByVal Trans As System.Data.IDbTransaction, Optional ByVal SeriesName As String = Nothing, Optional ByVal BillNumber As Integer = 0, Optional ByVal Reason As String = Nothing) As Boolean
        Dim Query As String, TableName As String
        Dim ds As DataSet, Dt As DataTable
        Dim Istablechecked As Integer
        Try
            ' Query keys the bill by series, date and number. TableName leaves out SeriesTransid
            ' and is used only for BillFreeDetails.
            Query = "SeriesTransid = " & BillMode & " and BillDate = '" & Format(BillDate, "MM/dd/yy") & "' and BNumber = '" & Replace(BNumber, "'", "''") & "'"
            TableName = "BillDate = '" & Format(BillDate, "MM/dd/yy") & "' and BNumber = '" & Replace(BNumber, "'", "''") & "'"

            Dim Modifyinformation As SaleModifiedInformation
            Dim Modificationcount As Integer

            Try
                ' An existing modification record is loaded and its Billcount raised by one, so a
                ' bill modified for the second time gets count 2.
                Modifyinformation = New SaleModifiedInformation(Query, Con, Trans, True)
                Modificationcount = Modifyinformation.Billcount + 1
                Modifyinformation.Billcount = Modificationcount

            Catch Err As SaleModifiedInformationNotFoundException
                Modifyinformation = New SaleModifiedInformation(Con, Trans)
                Modifyinformation.SeriesTransID = BillMode
                Modifyinformation.TerminalNumber = Util.TerminalNo
                Modifyinformation.SeriesName = SeriesName
                Modifyinformation.Billdate = BillDate
                Modifyinformation.BNumber = BNumber
                Modifyinformation.Billnumber = BillNumber
                Modifyinformation.Billcount = 1
                Modifyinformation.BillTime = Billtime
                Modificationcount = 1

            Catch ex As Exception
                XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End Try

            Modifyinformation.Lastmodifieddate = Util.GetDate(Nothing, Nothing, "")
            Modifyinformation.Lastmodifiedtime = Util.GetDateTime(Nothing, Nothing)

            ' Visual Basic treats Nothing as an empty string in this comparison, so both a missing
            ' Reason and an empty one leave the stored reason unchanged.
            If Reason <> Nothing Then Modifyinformation.Reason = Reason


            Modifyinformation.LastModifiedUser = Util.UserName
            ' Globe gets the bill identity, the count and BillModification True before Update.
            ' These shared fields stay set even when a later step fails and False is returned.
            Globe.BillSeriesName = Modifyinformation.SeriesName
            Globe.BillNumber = Modifyinformation.Billnumber
            Globe.BNumber = Modifyinformation.BNumber
            Globe.BillTime = Modifyinformation.BillTime
            Globe.ModificationCount = Modificationcount
            Globe.BillModification = True
            Modifyinformation.Update()


            ' Each call pairs a source with an M-prefixed target, the bill's filter, and the
            ' ModificationCount column with the current count. Product rows are filtered on
            ' TransactionDate by rewriting BillDate in Query. These calls run before the deletes
            ' below, which use the same filters.
            Util1.InsertTable(Con, Trans, "dvw_ProductSaleInformation", "MProductSaleInformation", Replace(Query, "BillDate", "TransactionDate"), "ModificationCount", Modificationcount, "ID", Nothing)
            Util1.InsertTable(Con, Trans, "dvw_SaleInformation", "MSaleInformation", Query, "ModificationCount", Modificationcount, Nothing, Nothing)
            Util1.InsertTable(Con, Trans, "dvw_VATOutputBreakup", "MVATOutputBreakup", Query, "ModificationCount", Modificationcount, Nothing, Nothing)
            Util1.InsertTable(Con, Trans, "BillFreeDetails", "MBillFreeDetails", TableName, "ModificationCount", Modificationcount, Nothing, Nothing)
            ' BillMode 15 skips the payment copy, and only BillMode 1 copies credit/debit info.
            ' The matching deletes further down still run for every mode.
            If BillMode <> 15 Then Util1.InsertTable(Con, Trans, "dvw_BillPayments", "MBillPayments", Query, "ModificationCount", Modificationcount, Nothing, Nothing)
            If BillMode = 1 Then Util1.InsertTable(Con, Trans, "dvw_SalesCreditDebitInfo", "MSalesCreditDebitInfo", Query, "ModificationCount", Modificationcount, Nothing, Nothing)

            Util.Delete("H_ProductSaleinformation", Con, Trans, Replace(Query, "BillDate", "TransactionDate"))
            ' When PackageId is 1 or 6, or BillMode is 11, both H_Saleinformation and the
            ' SaleInformation rows are kept. Every other delete here runs unconditionally.
            If Util.PackageId <> 1 And Util.PackageId <> 6 And BillMode <> 11 Then Util.Delete("H_Saleinformation", Con, Trans, Query)
            Util.Delete("H_Billpayments", Con, Trans, Query)
            Util.Delete("H_SalesCreditDebitInfo", Con, Trans, Query)
            Util.Delete("VATOutputBreakup", Con, Trans, Query)
            Util.Delete("H_VATOutputBreakup", Con, Trans, Query)
            Util.Delete("BillFreeDetails", Con, Trans, TableName)

            ' Stylist rows are matched on TicketDate and BNumber only, with no series condition.
            Util.Delete("SalonTicketStylists", Con, Trans, "TicketDate = '" & Format(BillDate, "MM/dd/yy") & "' and BNumber = '" & Replace(BNumber, "'", "''") & "'")
            ProductSaleInformation.DeleteAll(Con, Trans, Replace(Query, "BillDate", "TransactionDate"))
            If Util.PackageId <> 1 And Util.PackageId <> 6 And BillMode <> 11 Then SaleInformation.DeleteAll(Con, Trans, Query)


            BillPayment.DeleteAll(Con, Trans, Query)
            SalesCreditDebitInfo.DeleteAll(Con, Trans, Query)


            Return True
        Catch ex As Exception
            ' Any failure during the update, the copies or the deletes shows a detailed message
            ' and returns False. The transaction is left for the caller to roll back.
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try


    End Function

End Class
