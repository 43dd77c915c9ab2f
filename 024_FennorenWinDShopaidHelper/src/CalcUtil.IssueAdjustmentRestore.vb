' Reverses the supplier adjustments recorded against issued purchase credit/debit notes that match
' a caller's criteria, using the caller's connection and transaction throughout. It first checks
' that a matching note exists and narrows the criteria to the expiry credit/debit type set in
' options. If any matching issue already appears as an indent transaction, it returns without
' changing anything. For each note it gives the amount back to the supplier acknowledgement; when
' that acknowledgement has a reference number, it also winds back the supplier adjustment header,
' cancels its debit note, clears the month's last-issue statistics and, once the header is fully
' unwound, writes its detail lines back as pending products.
Imports DevExpress.XtraEditors
Imports System.Math

Partial Public Class CalcUtil

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a single-quoted SQL literal built by
    ''' concatenation; for example, a'b becomes a''b.
    ''' </summary>
    Private Shared Function EscapeSqlLiteral(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Criteria is a SQL WHERE fragment that is appended to as the method runs. Returns True when
    ''' no note matches, when the matches are already indented, or after every note is restored.
    ''' Returns False on an invalid option or any exception.
    ''' </summary>
    Public Shared Function RestoreIssueAdjustedValues(ByVal Criteria As String, ByVal TCon As IDbConnection, ByVal TTrans As IDbTransaction) As Boolean

        Try

            ' Appended with no leading space, so the caller's Criteria must end in whitespace.
            ' Limits the work to notes that have a non-empty issue number.
            Criteria += "And ISNULL(IssueNumber,'') <> '' "

            ' Collect credit debit id from options (id 12)

            Dim PurchaseDC As Fennoren.DShopaid.Data4Sql.PurchaseCreditDebitInfo
            ' The loaded object serves only as an existence probe. A not-found result means there
            ' is nothing to restore, so the method returns True. The overflow exception is caught
            ' and processing continues, and any other failure returns False.
            Try
                PurchaseDC = New Fennoren.DShopaid.Data4Sql.PurchaseCreditDebitInfo(Criteria, TCon, TTrans, False, False)
            Catch ex As Fennoren.DShopaid.PurchaseCreditDebitInfoNotFoundException
                Return True
            Catch ex As Fennoren.DShopaid.PurchaseCreditDebitInfoOverflowException

            Catch ex As Exception
                Return False
            End Try

            Dim ExpiryDCId As Int32 = CInt(Util.GetOptionParameter(12, "ExpiryDamage Credit Debit Id", False, False, Nothing, Nothing, Nothing))

            ' A zero option value is treated as not configured. The user is told, and no data is
            ' touched.
            If ExpiryDCId = 0 Then
                XtraMessageBox.Show("Expiry Credit Note Number Not Valid , Check Options", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            ' From here on, Criteria also limits rows to this credit/debit id, for both the issue
            ' list query and the indent join below.
            Criteria += " And CreditDebitId = " & ExpiryDCId

            ' ObjData holds the issue number and date pairs that the loop below restores.
            Dim ObjData As DataSet = Util.GetDataSet4Query("Select IssueNumber,IssueDate From PurchaseCreditDebitInfo Where " & Criteria, TCon, TTrans)


            Dim StrQuery As String

            ' Joins the indent view on issue number equal to TransNo and issue date equal to
            ' Grndate. The nolock hints read without waiting on locks held by other sessions.
            StrQuery = "select * from dvw_IndentInformation with (nolock) inner join "
            StrQuery += "(select IssueDate , IssueNumber, CreditDebitId from PurchaseCreditDebitInfo with (nolock) where " & Criteria & " ) X"
            StrQuery += " on x.issuenumber =dvw_IndentInformation.TransNo and x.IssueDate =dvw_IndentInformation.Grndate "


            Dim ObjIndent As DataSet = Util.GetDataSet4Query(StrQuery, TCon, TTrans)

            ' If even one matching issue is already in the indent view, the whole restore is
            ' skipped and reported as success.
            If ObjIndent.Tables.Count > 0 AndAlso ObjIndent.Tables(0).Rows.Count > 0 Then
                Return True
            End If


            Dim ExpBilNo As String
            Dim PInfo As Fennoren.DShopaid.Data4Sql.PurchaseCreditDebitInfo
            Dim ackinfo As Fennoren.DShopaid.Data4Sql.SupplierAckHeader
            Dim crit As String


            ExpBilNo = ""

            For cnt As Integer = 0 To ObjData.Tables(0).Rows.Count - 1
                ' Each note is reloaded by the narrowed criteria plus its own issue number and its
                ' date formatted MM/dd/yy.
                ExpBilNo = Criteria & " And Issuenumber = '" & EscapeSqlLiteral(ObjData.Tables(0).Rows(cnt)("IssueNumber")) & "' And IssueDate = '" & (Format(ObjData.Tables(0).Rows(cnt)("IssueDate"), "MM/dd/yy")) & "'"
                PInfo = New Fennoren.DShopaid.Data4Sql.PurchaseCreditDebitInfo(ExpBilNo, TCon, TTrans, False, False)

                ' The acknowledgement is found by TransNo and AckDate equal to the note's issue
                ' number and date.
                ackinfo = New Fennoren.DShopaid.Data4Sql.SupplierAckHeader("TransNo = '" & EscapeSqlLiteral(PInfo.IssueNumber) & "' And AckDate ='" & Format(PInfo.IssueDate, "MM/dd/yy") & "'", TCon, TTrans, False)

                ' Abs makes the sign of the stored amount irrelevant. For example, AdjustedValue
                ' 500 and Amount -200 give 300, and Balance 100 becomes 300. An AdjustedValue of
                ' 150 against 200 is clamped to 0.
                ackinfo.AdjustedValue = ackinfo.AdjustedValue - Abs(PInfo.Amount)
                If ackinfo.AdjustedValue < 0 Then ackinfo.AdjustedValue = 0

                ackinfo.Balance = ackinfo.Balance + Abs(PInfo.Amount)
                If ackinfo.Balance < 0 Then ackinfo.Balance = 0
                ackinfo.ExcessShortage = 0


                Dim SupplierAdjheader As Fennoren.DShopaid.Data4Sql.SupplierAdjHeader
                Dim TransValidate As Boolean
                ' Only acknowledgements with a reference number go through the adjustment header
                ' path. The acknowledgement itself is saved further down in either case.
                If Convert.ToString(ackinfo.ReferenceNumber) <> "" Then

                    TransValidate = False
                    SupplierAdjheader = New Fennoren.DShopaid.Data4Sql.SupplierAdjHeader("ReferenceNumber = '" & EscapeSqlLiteral(PInfo.IssueNumber) & "' And ReferenceDate = '" & Format(PInfo.IssueDate, "MM/dd/yy") & "'", TCon, TTrans, False)

                    ' The header's debit note is cancelled only when it has a number, and this
                    ' happens before the header's values change.
                    If Convert.ToString(SupplierAdjheader.DebitNoteNumber) <> "" Then

                        CancelCreditDebitNote(27, SupplierAdjheader.DebitNoteNumber, SupplierAdjheader.AdjustmentDate, "PurchaseCancellation(Issue)", TCon, TTrans)

                    End If


                    ' Targets the current month's statistics row for the supplier, because any
                    ' current date is formatted to MM/01/yy. The row must also have this header's
                    ' TransNo and adjustment date as its last issue, and its last-issue fields are
                    ' then cleared.
                    crit = "SupplierCode='" & EscapeSqlLiteral(SupplierAdjheader.SupplierCode) & "' and MonthofStatistics='" & Format(Util.GetDate(Nothing, Nothing, ""), "MM/01/yy") & "'"

                    crit = crit & " and LastIssueNumber='" & EscapeSqlLiteral(SupplierAdjheader.TransNo) & "' and LastIssueDate='" & Format(SupplierAdjheader.AdjustmentDate, "MM/dd/yy") & "'"

                    Util.Update("SupplierTrans", "LastIssueDate =null,LastIssueNumber=null,LastIssueValue=0", TCon, TTrans, crit, Nothing)

                    ' Uses the same clamped arithmetic as the acknowledgement above.
                    SupplierAdjheader.AdjustedValue = SupplierAdjheader.AdjustedValue - Abs(PInfo.Amount)
                    If SupplierAdjheader.AdjustedValue < 0 Then SupplierAdjheader.AdjustedValue = 0
                    SupplierAdjheader.Balance = SupplierAdjheader.Balance + Abs(PInfo.Amount)
                    If SupplierAdjheader.Balance < 0 Then SupplierAdjheader.Balance = 0
                    SupplierAdjheader.ExcessShortage = 0

                    ' Because AdjustedValue was clamped at zero, this test is met only at exactly
                    ' zero, meaning the header is fully unwound. The header is then marked
                    ' cancelled by the current user with TransactionValidity 1.
                    If SupplierAdjheader.AdjustedValue <= 0 Then
                        TransValidate = True
                        SupplierAdjheader.CancellationDate = CDate(Format(Util.GetDate(Nothing, Nothing, ""), "dd/MM/yy"))
                        SupplierAdjheader.CancelledUser = Util.UserName
                        SupplierAdjheader.TransactionValidity = 1
                    End If
                    ' The header is saved whether or not it was cancelled.
                    SupplierAdjheader.Update()

                    If TransValidate = True Then

                        Dim adjdetaildset As DataSet

                        ' Detail lines are found by the same reference number and date keys used
                        ' to load the header.
                        crit = "Select id from SupplierAdjDetails Where referenceNumber = '" & EscapeSqlLiteral(PInfo.IssueNumber) & "' And ReferenceDate = '" & Format(PInfo.IssueDate, "MM/dd/yy") & "'"
                        adjdetaildset = Util.GetDataSet4Query(crit, TCon, TTrans)
                        Dim SupplierPendingProd As Fennoren.DShopaid.Data4Sql.SupplierPendingProduct
                        Dim SupplierAdjdetails As Fennoren.DShopaid.Data4Sql.SupplierAdjDetail
                        If adjdetaildset.Tables(0).Rows.Count > 0 Then

                            For cnt1 As Integer = 0 To adjdetaildset.Tables(0).Rows.Count - 1

                                ' Each detail is reloaded by Id and copied field by field into a
                                ' new pending product. UserName comes from the acknowledgement
                                ' rather than from the detail.
                                crit = "Id  = " & adjdetaildset.Tables(0).Rows(cnt1)("Id")
                                SupplierAdjdetails = New Fennoren.DShopaid.Data4Sql.SupplierAdjDetail(crit, TCon, TTrans, False)
                                SupplierPendingProd = New Fennoren.DShopaid.Data4Sql.SupplierPendingProduct(TCon, TTrans)
                                SupplierPendingProd.AckDate = SupplierAdjdetails.ReferenceDate
                                SupplierPendingProd.AckNumber = SupplierAdjdetails.ReferenceNumber
                                SupplierPendingProd.BatchCode = SupplierAdjdetails.BatchCode
                                SupplierPendingProd.BatchDescription = SupplierAdjdetails.BatchDescription
                                SupplierPendingProd.BatchType = SupplierAdjdetails.BatchType
                                SupplierPendingProd.SupplierCode = SupplierAdjdetails.SupplierCode
                                SupplierPendingProd.DiscAmount = SupplierAdjdetails.DiscAmount
                                SupplierPendingProd.DiscPer = SupplierAdjdetails.DiscPer
                                SupplierPendingProd.ExpiryDate = SupplierAdjdetails.ExpiryDate
                                SupplierPendingProd.AcceptedQty = SupplierAdjdetails.AcceptedQuantity
                                SupplierPendingProd.RejectedQty = SupplierAdjdetails.RejectedQty
                                SupplierPendingProd.FreeQty = SupplierAdjdetails.FreeQty
                                SupplierPendingProd.LessPercentage = SupplierAdjdetails.LessPercentage
                                SupplierPendingProd.MRP = SupplierAdjdetails.MRP
                                SupplierPendingProd.OverAllDiscount = SupplierAdjdetails.OverallDiscount
                                SupplierPendingProd.OverallDiscValue = SupplierAdjdetails.OverallDiscValue
                                SupplierPendingProd.ProductCode = SupplierAdjdetails.ProductCode
                                SupplierPendingProd.PurchaseTaxCode = SupplierAdjdetails.PurchaseTaxCode
                                SupplierPendingProd.SalesTaxCode = SupplierAdjdetails.SalesTaxCode
                                SupplierPendingProd.Quantity = SupplierAdjdetails.Quantity
                                SupplierPendingProd.Rate = SupplierAdjdetails.Rate
                                SupplierPendingProd.RateMode = SupplierAdjdetails.RateMode
                                SupplierPendingProd.SalePrice = SupplierAdjdetails.SalePrice
                                SupplierPendingProd.SaleUnit = SupplierAdjdetails.SaleUnit
                                SupplierPendingProd.UserName = ackinfo.UserName
                                SupplierPendingProd.GrossAmount = SupplierAdjdetails.GrossAmount
                                SupplierPendingProd.VatAmount = SupplierAdjdetails.VatAmount
                                SupplierPendingProd.TotalAmount = SupplierAdjdetails.TotalAmount
                                SupplierPendingProd.Remarks = SupplierAdjdetails.Remarks
                                SupplierPendingProd.GenBatchCode = SupplierAdjdetails.GenBatchCode
                                SupplierPendingProd.PurchasePrice = SupplierAdjdetails.PurchasePrice
                                SupplierPendingProd.FSF = SupplierAdjdetails.FSF
                                SupplierPendingProd.SupplierCode = SupplierAdjdetails.SupplierCode
                                SupplierPendingProd.ItemCost = SupplierAdjdetails.ItemCost
                                SupplierPendingProd.Update()
                            Next

                        End If

                    End If

                End If
                ' The acknowledgement is saved once per note, after its header work. This method
                ' does not roll back, so writes from earlier notes stay in the caller's
                ' transaction if a later note fails.
                ackinfo.Update()

            Next

            Return True

        Catch ex As Exception
            ' The exception is discarded, so callers see only False and decide for themselves
            ' whether to roll back.
            Return False
        End Try
    End Function

End Class
