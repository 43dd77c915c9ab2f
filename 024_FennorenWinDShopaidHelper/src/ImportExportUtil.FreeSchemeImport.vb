' Imports free-scheme rows from a DataTable into the database, one transaction per row. Each row
' is matched to an existing scheme by its SchemeCode. When that lookup raises
' FreeSchemeNotFoundException, a new scheme is created instead. Both paths copy the same optional
' columns, fill default allocations, compute FSF and save with Update. Expected columns missing
' from the table are gathered while the first row is handled and passed once to
' WriteErrorDescription inside that row's transaction. Any other exception is logged through
' UpdateErrorDescInSyncErrorLog, rolls back the open transaction, is shown to the user and makes
' the function return False.
Imports System.io
Imports System.Data.Odbc
Imports msxml2
Imports Fennoren.DShopaid
Imports System.Data
Imports FarPoint.Excel
Imports FarPoint.Win.Spread
Imports System.Windows.Forms
Imports Fennoren.DShopaid.ReportDesigner
Imports Fennoren.DShopaid.Reports.MIS.ReportsforDltro
Imports System.Text
Imports Fennoren.Win.DShopaid.InwardCopies
Imports Blue2000.WsCreditCard
Imports DevExpress.XtraEditors

Partial Public Class ImportExportUtil

    ''' <summary>
    ''' Returns True only when every row was saved. Rows are committed one by one, so a failure
    ''' partway leaves earlier rows committed and only the current row rolled back. The trans
    ''' argument is replaced by a new transaction for each row, so whatever the caller passes is not
    ''' used for the writes.
    ''' </summary>
    Private Function FreeSchemeImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction, Optional ByVal TransDateTime As DateTime = Nothing) As Boolean
        Dim sc As Fennoren.DShopaid.Data4Sql.FreeScheme
        Dim Success As Boolean
        ' Collects a comma-terminated list of expected column names that dt lacks. It is only
        ' filled while x is 0, since the columns are the same for every row.
        Dim sb As New StringBuilder
        Dim ImportName As String = "FreeSchemes"
        Try
            For x As Integer = 0 To dt.Rows.Count - 1
                ' Each row gets its own transaction on con. It is cleared after commit, so the
                ' outer handler only rolls back one that is still open.
                trans = con.BeginTransaction()
                Try
                    ' Looks up the existing scheme whose FileName equals the row's SchemeCode.
                    ' Single quotes are doubled so that a code such as O'B stays inside the SQL
                    ' string literal. A code with no match is handled by the
                    ' FreeSchemeNotFoundException branch below.
                    sc = New Fennoren.DShopaid.Data4Sql.FreeScheme("FileName = '" & dt.Rows(x)("SchemeCode").ToString().Replace("'", "''") & "'", con, trans, True)
                    If Not IsDBNull(dt.Rows(x)("Description")) Then
                        sc.Description = dt.Rows(x)("Description")
                    End If
                    ' Each optional column follows the same pattern. When the column is present
                    ' and not DBNull, its value overwrites the scheme field. A null leaves the
                    ' loaded value untouched. A missing column is recorded in sb on the first row
                    ' only.
                    If dt.Columns.Contains("ProductCode") Then
                        If Not IsDBNull(dt.Rows(x)("ProductCode")) Then
                            sc.Productcode = dt.Rows(x)("ProductCode")
                        End If
                    ElseIf x = 0 Then
                        sb.Append("ProductCode,")
                    End If

                    If dt.Columns.Contains("OrderQuantity") Then
                        If Not IsDBNull(dt.Rows(x)("OrderQuantity")) Then
                            sc.Orderquantity = dt.Rows(x)("OrderQuantity")
                        End If
                    ElseIf x = 0 Then
                        sb.Append("OrderQuantity,")
                    End If

                    If dt.Columns.Contains("FreeQuantity") Then
                        If Not IsDBNull(dt.Rows(x)("FreeQuantity")) Then
                            sc.Freequantity = dt.Rows(x)("FreeQuantity")
                        End If
                    ElseIf x = 0 Then
                        sb.Append("FreeQuantity,")
                    End If

                    If dt.Columns.Contains("FreeProductcode") Then
                        If Not IsDBNull(dt.Rows(x)("FreeProductCode")) Then
                            sc.Freeproductcode = dt.Rows(x)("FreeProductcode")
                        End If
                    ElseIf x = 0 Then
                        sb.Append("FreeProductcode,")
                    End If

                    If dt.Columns.Contains("DiscountType") Then
                        If Not IsDBNull(dt.Rows(x)("DiscountType")) Then
                            sc.Discounttype = dt.Rows(x)("DiscountType")
                        End If
                    ElseIf x = 0 Then
                        sb.Append("DiscountType,")
                    End If

                    If dt.Columns.Contains("DiscountValue") Then
                        If Not IsDBNull(dt.Rows(x)("DiscountValue")) Then
                            sc.Discountvalue = dt.Rows(x)("DiscountValue")
                        End If
                    ElseIf x = 0 Then
                        sb.Append("DiscountValue,")
                    End If

                    If dt.Columns.Contains("FreeQuantityAllocated") Then
                        If Not IsDBNull(dt.Rows(x)("FreeQuantityAllocated")) Then
                            sc.FreeQuantityAllocated = dt.Rows(x)("FreeQuantityAllocated")
                        End If
                    ElseIf x = 0 Then
                        sb.Append("FreeQuantityAllocated,")
                    End If

                    ' A zero allocation, whether from the row or already stored, is replaced by 50
                    ' and the available free quantity is reset to match. A nonzero value keeps the
                    ' stored available quantity.
                    If sc.FreeQuantityAllocated = 0 Then
                        sc.FreeQuantityAllocated = 50
                        sc.AvailableFreeQty = 50
                    End If

                    If dt.Columns.Contains("FromDate") Then
                        If Not IsDBNull(dt.Rows(x)("FromDate")) Then
                            ' DateSerial rebuilds the value from year, month and day, dropping any
                            ' time-of-day part. The insert path below assigns the dates unchanged.
                            sc.Fromdate = DateSerial(CDate(dt.Rows(x)("FromDate")).Year, CDate(dt.Rows(x)("FromDate")).Month, CDate(dt.Rows(x)("FromDate")).Day)
                        End If
                    ElseIf x = 0 Then
                        sb.Append("FromDate,")
                    End If

                    If dt.Columns.Contains("ToDate") Then
                        If Not IsDBNull(dt.Rows(x)("ToDate")) Then
                            sc.Todate = DateSerial(CDate(dt.Rows(x)("ToDate")).Year, CDate(dt.Rows(x)("ToDate")).Month, CDate(dt.Rows(x)("ToDate")).Day)
                        End If
                    ElseIf x = 0 Then
                        sb.Append("ToDate,")
                    End If

                    If dt.Columns.Contains("CreatedDate") Then
                        If Not IsDBNull(dt.Rows(x)("CreatedDate")) Then
                            sc.Creationdate = dt.Rows(x)("CreatedDate")
                        End If
                    ElseIf x = 0 Then
                        sb.Append("CreatedDate,")
                    End If

                    ' FSF is OrderQuantity divided by the free quantity, or by DiscountValue when
                    ' the free quantity is 0. For example, order 10 with free 2 gives 5, and order
                    ' 10 with free 0 and discount value 4 gives 2.5. On an existing scheme, the
                    ' discount allocation is reset to 50 only in the discount case.
                    If dt.Columns.Contains("freeQuantity") Then
                        If (dt.Rows(x)("freeQuantity") = 0) Then
                            sc.FSF = dt.Rows(x)("OrderQuantity") / dt.Rows(x)("Discountvalue")
                            sc.DiscountQuantityAllocated = 50
                            sc.AvailableDiscountQty = 50
                        Else
                            sc.FSF = dt.Rows(x)("OrderQuantity") / dt.Rows(x)("freeQuantity")
                        End If

                    ElseIf x = 0 Then
                        sb.Append("freeQuantity,")
                    End If

                    ' Every imported scheme is saved as not deleted and valid, so re-importing a
                    ' code revives a scheme previously marked deleted or invalid.
                    sc.isDeleted = 0 '0-Not Deleted
                    sc.IsValid = SchemeValid.VALID
                    ' The missing-column report is written once, within the first row's
                    ' transaction, so it is committed or rolled back together with that row.
                    If x = 0 Then
                        WriteErrorDescription(sb, ImportName, con, trans, TransDateTime)
                    End If
                    ' Persists the changes to the loaded record within trans.
                    sc.Update()


                Catch ex As Fennoren.DShopaid.FreeSchemeNotFoundException
                    ' No scheme matched the code, so a new one is built on the same connection and
                    ' transaction and filled from the row.
                    sc = New Fennoren.DShopaid.Data4Sql.FreeScheme(con, trans)
                    If x = 0 Then
                        ' Restarts the first row's missing-column list so that names appended
                        ' before the lookup failed are not reported twice.
                        sb = New StringBuilder
                    End If
                    ' The lookup key becomes the new scheme's FileName. DataRow column lookups by
                    ' name fall back to a case-insensitive match, so "schemecode" reads the
                    ' SchemeCode column.
                    sc.FileName = dt.Rows(x)(("schemecode"))

                    If Not IsDBNull(dt.Rows(x)("Description")) Then
                        sc.Description = dt.Rows(x)("Description")
                    End If

                    If dt.Columns.Contains("ProductCode") Then
                        If Not IsDBNull(dt.Rows(x)("ProductCode")) Then
                            sc.Productcode = dt.Rows(x)("ProductCode")
                        End If
                    ElseIf x = 0 Then
                        sb.Append("ProductCode,")
                    End If

                    If dt.Columns.Contains("OrderQuantity") Then
                        If Not IsDBNull(dt.Rows(x)("OrderQuantity")) Then
                            sc.Orderquantity = dt.Rows(x)("OrderQuantity")
                        End If
                    ElseIf x = 0 Then
                        sb.Append("OrderQuantity,")
                    End If

                    If dt.Columns.Contains("FreeQuantity") Then
                        If Not IsDBNull(dt.Rows(x)("FreeQuantity")) Then
                            sc.Freequantity = dt.Rows(x)("FreeQuantity")
                        End If
                    ElseIf x = 0 Then
                        sb.Append("FreeQuantity,")
                    End If

                    If dt.Columns.Contains("FreeProductcode") Then
                        If Not IsDBNull(dt.Rows(x)("FreeProductCode")) Then
                            sc.Freeproductcode = dt.Rows(x)("FreeProductcode")
                        End If
                    ElseIf x = 0 Then
                        sb.Append("FreeProductcode,")
                    End If

                    If dt.Columns.Contains("DiscountType") Then
                        If Not IsDBNull(dt.Rows(x)("DiscountType")) Then
                            sc.Discounttype = dt.Rows(x)("DiscountType")
                        End If
                    ElseIf x = 0 Then
                        sb.Append("DiscountType,")
                    End If

                    If dt.Columns.Contains("DiscountValue") Then
                        If Not IsDBNull(dt.Rows(x)("DiscountValue")) Then
                            sc.Discountvalue = dt.Rows(x)("DiscountValue")
                        End If
                    ElseIf x = 0 Then
                        sb.Append("DiscountValue,")
                    End If


                    If dt.Columns.Contains("FreeQuantityAllocated") Then
                        If Not IsDBNull(dt.Rows(x)("FreeQuantityAllocated")) Then
                            sc.FreeQuantityAllocated = dt.Rows(x)("FreeQuantityAllocated")
                        End If
                    ElseIf x = 0 Then
                        sb.Append("FreeQuantityAllocated,")
                    End If

                    If sc.FreeQuantityAllocated = 0 Then
                        sc.FreeQuantityAllocated = 50
                        sc.AvailableFreeQty = 50
                    End If
                    ' New schemes always start with a discount allocation and available discount
                    ' quantity of 50, whatever the free quantity is.
                    sc.DiscountQuantityAllocated = 50
                    sc.AvailableDiscountQty = 50

                    If dt.Columns.Contains("FromDate") Then
                        If Not IsDBNull(dt.Rows(x)("FromDate")) Then
                            ' Dates are stored as given here, time part included, unlike the
                            ' update path, which keeps only the date.
                            sc.Fromdate = dt.Rows(x)("FromDate")
                        End If
                    ElseIf x = 0 Then
                        sb.Append("FromDate,")
                    End If

                    If dt.Columns.Contains("ToDate") Then
                        If Not IsDBNull(dt.Rows(x)("ToDate")) Then
                            sc.Todate = dt.Rows(x)("ToDate")
                        End If
                    ElseIf x = 0 Then
                        sb.Append("ToDate,")
                    End If

                    If dt.Columns.Contains("CreatedDate") Then
                        If Not IsDBNull(dt.Rows(x)("CreatedDate")) Then
                            sc.Creationdate = dt.Rows(x)("CreatedDate")
                        End If
                    ElseIf x = 0 Then
                        sb.Append("CreatedDate,")
                    End If
                    ' Same FSF rule as for existing schemes. The discount allocation set again in
                    ' the zero case is already 50 from above.
                    If dt.Columns.Contains("freeQuantity") Then
                        If (dt.Rows(x)("freeQuantity") = 0) Then
                            sc.DiscountQuantityAllocated = 50
                            sc.AvailableDiscountQty = 50
                            sc.FSF = dt.Rows(x)("OrderQuantity") / dt.Rows(x)("Discountvalue")
                        Else
                            sc.FSF = dt.Rows(x)("OrderQuantity") / dt.Rows(x)("freeQuantity")
                        End If
                    ElseIf x = 0 Then
                        sb.Append("freeQuantity,")
                    End If
                    sc.isDeleted = 0 '0-Not Deleted
                    sc.IsValid = SchemeValid.VALID
                    If x = 0 Then
                        WriteErrorDescription(sb, ImportName, con, trans, TransDateTime)

                    End If
                    ' Saves the new scheme within trans.
                    sc.Update()
                End Try
                ' Commits the row before moving on, so each saved row survives a later row's
                ' failure.
                trans.Commit()
                trans = Nothing

            Next
            Success = True
        Catch ex As Exception
            ' Records the detailed error against the FreeSchemes import as a Master error, passing
            ' no transaction.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, ImportName, Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), TransDateTime)
            If trans IsNot Nothing Then
                ' Rolls back only the current row's transaction; rows committed earlier in the
                ' loop remain saved.
                trans.Rollback()
            End If
            ' The same detailed message is also shown in a message box before the function reports
            ' failure.
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Success = False
        End Try
        Return Success
    End Function

End Class
