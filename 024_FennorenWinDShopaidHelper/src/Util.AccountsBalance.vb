' Shared helpers on the Util class for three jobs. One job turns a single DataTable row into a
' Hashtable of key and value. Another builds SQL to roll monthly customer and supplier balances
' into their Trans tables, using a caller-supplied connection and optional transaction. The third
' looks up printer names and asks the user for remarks. Each balance routine first inserts the
' missing month rows, so the UPDATE after it has a row for every customer or supplier. The
' routines that take a connection, and the two batch lookups, rethrow errors so the caller decides
' about rollback. The UI-facing helpers show a message box and return an empty string or Nothing.
Imports Fennoren.DShopaid.Data4Sql
Imports System.Data.SqlClient
Imports Fennoren.Win.DShopaid.Forms4Sql
Imports wsCreditCardValidator4Plutus
Imports DevExpress.XtraEditors
Imports System.ComponentModel
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports Fennoren.DShopaid
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.Linq
Imports Fennoren.Win.DShopaid.InwardCopies
Imports System.Management
Imports DevExpress.XtraBars
Imports System.Drawing
Imports Fennoren.win.Dshopaid.FacPack
Imports Fennoren.Win.DShopaid.ReportDesigner
Imports Fennoren.Win.ShopaidExceptions.clsShopaidExceptionHandler
Imports Fennoren.Win.DShopaid.BillCopies
Imports System.Data
Imports Fennoren.win.DShopaid.PrintSettings
Imports Fennoren.win.DShopaid.Maintainence


Partial Public Class Util

    ''' <summary>
    ''' Copies row n into a Hashtable keyed by column name. It starts at column index 1, so column 0
    ''' is never copied, and it skips the IsUpdated column, DBNull cells and cells that trim to
    ''' blank. Example: columns (Sno, ITEM_CODE, IsUpdated, QTY) with values (1, "A12", True, " ")
    ''' give only {ITEM_CODE: "A12"}. On any error, such as n past the last row, it shows a message
    ''' and returns Nothing, so callers must check for Nothing.
    ''' </summary>
    Public Shared Function LoadExcelDataFreeSchem(ByVal DT As System.Data.DataTable, ByVal n As Short, ByVal FrmId As Short, Optional ByVal IsXML As Boolean = False) As Hashtable
        Dim ds As DataSet = Nothing
        Dim ExcelData As Hashtable
        Dim Dis As Integer
        Dim ProductName As String
        Try
            ExcelData = New Hashtable
            Dis = 1
            For i As Integer = Dis To DT.Columns.Count - 1
                ProductName = DT.Columns(i).ColumnName
                If Not ProductName = "IsUpdated" Then
                    If Not IsDBNull(DT.Rows(n)(i)) Then
                        ' Trim converts the cell to text first, so a value whose text is only
                        ' spaces counts as missing, the same as DBNull.
                        If Not Trim(DT.Rows(n).Item(i)) = "" Then
                            ExcelData.Add(ProductName, DT.Rows(n)(i))
                        End If
                    End If
                End If
            Next
            Return ExcelData
        Catch ex As Exception
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.SysMsg), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            If Not ds Is Nothing Then ds.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Like LoadExcelDataFreeSchem, but it starts at column 0 and only recognises a fixed set of
    ''' source columns, renaming each to the key the caller expects; unlisted columns are dropped.
    ''' Example: ITEM_CODE="P1", QTY_SLAB=10, QTY_DSCNT=1 and a blank EL_QTY give Productcode and
    ''' Freeproductcode = "P1", Orderquantity = 10 and Freequantity = 1, with no discount keys.
    ''' Errors show a message and return Nothing.
    ''' </summary>
    Public Shared Function LoadExcelDataFreeSchemNew(ByVal SpData As FpSpread, ByVal DT As System.Data.DataTable, ByVal n As Short, ByVal FrmId As Short, Optional ByVal IsXML As Boolean = False) As Hashtable
        Dim ds As DataSet = Nothing
        Dim ExcelData As Hashtable
        Dim Dis As Integer
        Dim ProductName As String
        Dim Productvalue As String
        Try
            ExcelData = New Hashtable

            Dis = 0

            For i As Integer = Dis To DT.Columns.Count - 1
                ProductName = DT.Columns(i).ColumnName
                If Not ProductName = "IsUpdated" Then
                    If Not IsDBNull(DT.Rows(n)(i)) Then
                        If Not Trim(DT.Rows(n).Item(i)) = "" Then
                            Select Case ProductName
                                ' One item code fills both the product and the free-product key,
                                ' so the free item is the same product as the ordered one.
                                Case "ITEM_CODE"
                                    Productvalue = "Productcode"
                                    ExcelData.Add(Productvalue, DT.Rows(n)(i))

                                    Productvalue = "Freeproductcode"
                                    ExcelData.Add(Productvalue, DT.Rows(n)(i))
                                Case "ITEM_NAME"
                                    Productvalue = "Description"
                                    ExcelData.Add(Productvalue, DT.Rows(n)(i))
                                Case "ST_DATE"
                                    Productvalue = "Fromdate"
                                    ExcelData.Add(Productvalue, DT.Rows(n)(i))
                                Case "END_DATE"
                                    Productvalue = "Todate"
                                    ExcelData.Add(Productvalue, DT.Rows(n)(i))
                                Case "QTY_SLAB"
                                    Productvalue = "Orderquantity"
                                    ExcelData.Add(Productvalue, DT.Rows(n)(i))
                                Case "QTY_DSCNT"
                                    Productvalue = "Freequantity"
                                    ExcelData.Add(Productvalue, DT.Rows(n)(i))
                                ' EL_QTY seeds both the available and the allocated free quantity.
                                ' The three discount keys are zero-filled only here, so they exist
                                ' only when EL_QTY is present and non-blank.
                                Case "EL_QTY"
                                    Productvalue = "AvailableFreeQty"
                                    ExcelData.Add(Productvalue, DT.Rows(n)(i))

                                    Productvalue = "FreeQuantityAllocated"
                                    ExcelData.Add(Productvalue, DT.Rows(n)(i))

                                    Productvalue = "Discounttype"
                                    ExcelData.Add(Productvalue, 0)

                                    Productvalue = "Discountvalue"
                                    ExcelData.Add(Productvalue, 0)
                                    Productvalue = "DiscountQuantityAllocated"
                                    ExcelData.Add(Productvalue, 0)
                            End Select
                        End If
                    End If
                End If
            Next
            Return ExcelData
        Catch ex As Exception
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.SysMsg), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            If Not ds Is Nothing Then ds.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' Returns the Batches row or rows whose batchcode equals the highest batchcode recorded for
    ''' the product. Example: batchcodes 3, 7 and 9 for product 5 give the row for batch 9. A
    ''' product with no batches makes the subquery empty, so the returned table has no rows.
    ''' </summary>
    Public Shared Function GetLastBatchInformation(ByVal Productcode As Integer) As DataTable
        Dim ds As DataSet = Nothing
        Try
            Dim sQuery As String
            sQuery = "select * from Batches " & _
            " where batchcode=(select max(batchcode) from Batches where productcode=" & Productcode & " group by Productcode)"
            ds = New DataSet
            ' The DataSet created above is replaced by the one GetDataSet4Query returns, and its
            ' first table is the result.
            ds = GetDataSet4Query(sQuery, Nothing)
            Return ds.Tables(0)
        Catch ex As Exception
            Throw ex
        Finally
            ds.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Returns every batch of the product that still has FreeStock above zero, or an empty table
    ''' when none does.
    ''' </summary>
    Public Shared Function GetFreeStockBatchInformation(ByVal Productcode As Integer) As DataTable
        Dim ds As DataSet = Nothing
        Try
            Dim sQuery As String
            sQuery = "select * from Batches where  productcode=" & Productcode & " and FreeStock >0"
            ds = New DataSet
            ds = GetDataSet4Query(sQuery, Nothing)
            Return ds.Tables(0)
        Catch ex As Exception
            Throw ex
        Finally
            ds.Dispose()
        End Try
    End Function

    Public Shared Sub UpdateOtherTransInfo(ByVal TempCon As SqlClient.SqlConnection, ByVal Monthenddate As Date, Optional ByVal tempTrans As SqlClient.SqlTransaction = Nothing)
        Try
            Dim pParameter As IDbDataParameter = GetParameter()
            pParameter.ParameterName = "@FromDate"
            pParameter.Value = Monthenddate
            Dim cmd As New SqlClient.SqlCommand
            cmd.Connection = TempCon
            ' SqlClient refuses to run a command on a connection with a pending transaction unless
            ' the command is enlisted in it, so the optional transaction is attached whenever
            ' given.
            If Not tempTrans Is Nothing Then cmd.Transaction = tempTrans
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = "Dsp_UpdateCustomerTrans"
            cmd.Parameters.Add(pParameter)
            ' A timeout of 0 lets the command run without a time limit, which month-end processing
            ' over all customers may need.
            cmd.CommandTimeout = 0
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Writes each customer's outstanding balance into UpdateColumn of the month's CustomerTrans
    ''' row. The balance is the negated sum of amountpayable minus amountpaid from SourceTable.
    ''' Example: rows (500 payable, 200 paid) and (300, 300) sum to 300, stored as -300. Customers
    ''' with no rows in SourceTable are not touched by the update and keep their earlier value. Must
    ''' run on an open connection, and inside tempTrans when one is active.
    ''' </summary>
    Public Shared Sub UpdateAccountsBalance(ByVal TempCon As SqlClient.SqlConnection, ByVal UpdateColumn As String, ByVal SourceTable As String, ByVal Desttable As String, ByVal Monthenddate As Date, Optional ByVal Criteria As String = Nothing, Optional ByVal tempTrans As SqlClient.SqlTransaction = Nothing)
        Try
            Dim qstr As String
            ' The anti-join inserts a month row only for customers lacking one for that exact
            ' MM/dd/yy date. A second run therefore adds nothing, and the UPDATE below finds a row
            ' for every customer.
            qstr = "Insert into CustomerTrans(MonthOfStatistics,CustomerCode)"
            qstr = qstr & " Select '" & Format(Monthenddate, "MM/dd/yy") & "',Customers.Customercode from Customers"
            qstr = qstr & " Left join customertrans"
            qstr = qstr & " on customertrans.customercode = Customers.customercode and customertrans.monthofstatistics = '" & Format(Monthenddate, "MM/dd/yy") & "'"
            qstr = qstr & " where(CustomerTrans.Customercode Is null)"
            Dim cmd As New SqlClient.SqlCommand
            cmd.Connection = TempCon
            If Not tempTrans Is Nothing Then cmd.Transaction = tempTrans
            cmd.CommandType = CommandType.Text
            cmd.CommandTimeout = 0
            cmd.CommandText = qstr
            cmd.ExecuteNonQuery()

            qstr = ""
            Dim Mth As String
            ' Only the pending-payments history table is limited to the statistics month; any
            ' other source is summed over all its rows. UCase makes the table-name check
            ' case-insensitive.
            If UCase(SourceTable) = "H_CPENDINGPAYMENTS" Then
                Mth = " Where Month(MonthOfStatistics) = " & Month(Monthenddate) & " And Year(MonthOfStatistics) = " & Year(Monthenddate)
            Else
                Mth = ""
            End If

            qstr = "Update " & Desttable & " set " & UpdateColumn & "=x.Bal*-1 from(select sum(amountpayable-amountpaid) as bal,customercode from " & SourceTable & Mth & " group by customercode)x "
            ' The WHERE names customertrans directly, so the statement only binds when Desttable
            ' is that table. Rows are matched by month and year rather than exact date, and
            ' Criteria is appended verbatim after "and".
            qstr = qstr & " where x.customercode=customertrans.customercode and month(customertrans.monthofstatistics)=month('" & Format(Monthenddate, "MM/dd/yy") & "' ) and year(customertrans.monthofstatistics)=year('" & Format(Monthenddate, "MM/dd/yy") & "') "
            If Not Criteria Is Nothing Then qstr = qstr & " and " & Criteria

            cmd = New SqlClient.SqlCommand
            cmd.Connection = TempCon
            If Not tempTrans Is Nothing Then cmd.Transaction = tempTrans
            cmd.CommandType = CommandType.Text
            cmd.CommandTimeout = 0
            cmd.CommandText = qstr
            cmd.ExecuteNonQuery()

            ' When an opening balance is built from the pending-payments history, the same figure
            ' is also stored as the previous month's ClosingBalance. This keeps last month's
            ' closing equal to this month's opening.
            If UCase(UpdateColumn) = "OPENINGBALANCE" And UCase(SourceTable) = "H_CPENDINGPAYMENTS" Then
                Dim LastDate As Date
                ' DateSerial rolls month 0 back a year, so a January month end gives the first of
                ' December of the previous year.
                LastDate = Format(DateSerial(Monthenddate.Year, Monthenddate.Month - 1, 1), "MM/dd/yy")
                qstr = ""
                qstr = "Insert into CustomerTrans(MonthOfStatistics,CustomerCode)"
                qstr = qstr & " Select '" & LastDate & "',Customers.Customercode from Customers"
                qstr = qstr & " Left join customertrans"
                ' Unlike the first insert, this one matches existing rows by month and year. A
                ' previous-month row dated on any day therefore stops a duplicate.
                qstr = qstr & " on customertrans.customercode = Customers.customercode and month(customertrans.monthofstatistics)=month('" & LastDate & "') and year(customertrans.monthofstatistics)=year('" & LastDate & "')"
                qstr = qstr & " where(CustomerTrans.Customercode Is null)"
                cmd = New SqlClient.SqlCommand
                cmd.Connection = TempCon
                If Not tempTrans Is Nothing Then cmd.Transaction = tempTrans
                cmd.CommandType = CommandType.Text
                cmd.CommandTimeout = 0
                cmd.CommandText = qstr
                cmd.ExecuteNonQuery()
                qstr = ""
                ' Reuses the Mth filter built for the current month, so the closing balance
                ' written to the previous month is the current month's history total.
                qstr = "Update " & Desttable & " set ClosingBalance = x.Bal*-1 from(select sum(amountpayable-amountpaid) as bal,customercode from " & SourceTable & Mth & " group by customercode)x "
                qstr = qstr & " where x.customercode=customertrans.customercode and month(customertrans.monthofstatistics)=month('" & LastDate & "' ) and year(customertrans.monthofstatistics)=year('" & LastDate & "') "
                If Not Criteria Is Nothing Then qstr = qstr & " and " & Criteria

                cmd = New SqlClient.SqlCommand
                cmd.Connection = TempCon
                If Not tempTrans Is Nothing Then cmd.Transaction = tempTrans
                cmd.CommandType = CommandType.Text
                cmd.CommandTimeout = 0
                cmd.CommandText = qstr
                cmd.ExecuteNonQuery()
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' Sets ratecategory to 4 for every customer with at least one row in customerratecategory. The
    ''' GROUP BY collapses several rows per customer into one match. Customers without such rows
    ''' keep their category.
    ''' </summary>
    Public Shared Sub UpdateCustomerRateCategory(ByVal TempCon As SqlClient.SqlConnection, Optional ByVal tempTrans As SqlClient.SqlTransaction = Nothing)
        Try
            Dim qstr As String
            qstr = "update customers set ratecategory=4 from (select Customercode from customerratecategory group by customercode)x"
            qstr = qstr & " where x.Customercode=customers.customercode"

            Dim cmd As New SqlClient.SqlCommand
            cmd.Connection = TempCon
            If Not tempTrans Is Nothing Then cmd.Transaction = tempTrans
            cmd.CommandType = CommandType.Text
            cmd.CommandTimeout = 0
            cmd.CommandText = qstr
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Supplier counterpart of UpdateAccountsBalance, with the same insert, update and
    ''' previous-month carry steps, but the balance is stored without negation. Example: payable 800
    ''' and paid 500 store 300.
    ''' </summary>
    Public Shared Sub UpdateSupAccountsBalance(ByVal TempCon As SqlClient.SqlConnection, ByVal UpdateColumn As String, ByVal SourceTable As String, ByVal Desttable As String, ByVal Monthenddate As Date, Optional ByVal Criteria As String = Nothing, Optional ByVal tempTrans As SqlClient.SqlTransaction = Nothing)
        Try
            Dim qstr As String
            qstr = "Insert into supplierTrans(MonthOfStatistics,supplierCode)"
            qstr = qstr & " Select '" & Format(Monthenddate, "MM/dd/yy") & "',suppliers.suppliercode from suppliers"
            qstr = qstr & " Left join suppliertrans"
            qstr = qstr & " on suppliertrans.suppliercode = suppliers.suppliercode and suppliertrans.monthofstatistics = '" & Format(Monthenddate, "MM/dd/yy") & "'"
            qstr = qstr & " where(supplierTrans.suppliercode Is null)"
            Dim cmd As New SqlClient.SqlCommand
            cmd.Connection = TempCon
            If Not tempTrans Is Nothing Then cmd.Transaction = tempTrans
            cmd.CommandType = CommandType.Text
            cmd.CommandTimeout = 0
            cmd.CommandText = qstr
            cmd.ExecuteNonQuery()

            qstr = ""
            Dim Mth As String
            ' The month restriction applies only to the supplier pending-payments history table;
            ' other sources are summed whole.
            If UCase(SourceTable) = "H_SPENDINGPAYMENTS" Then
                Mth = " Where Month(MonthOfStatistics) = " & Month(Monthenddate) & " And Year(MonthOfStatistics) = " & Year(Monthenddate)
            Else
                Mth = ""
            End If

            ' As with customers, the WHERE names suppliertrans, so Desttable must be that table.
            ' Criteria is appended unchanged.
            qstr = "Update " & Desttable & " set " & UpdateColumn & "=x.Bal from(select sum(amountpayable-amountpaid) as bal,suppliercode from " & SourceTable & Mth & " group by suppliercode)x "
            qstr = qstr & " where x.suppliercode=suppliertrans.suppliercode and month(suppliertrans.monthofstatistics)=month('" & Format(Monthenddate, "MM/dd/yy") & "' ) and year(suppliertrans.monthofstatistics)=year('" & Format(Monthenddate, "MM/dd/yy") & "') "
            If Not Criteria Is Nothing Then qstr = qstr & " and " & Criteria

            cmd = New SqlClient.SqlCommand
            cmd.Connection = TempCon
            If Not tempTrans Is Nothing Then cmd.Transaction = tempTrans
            cmd.CommandType = CommandType.Text
            cmd.CommandTimeout = 0
            cmd.CommandText = qstr
            cmd.ExecuteNonQuery()

            ' Copies the opening balance into the previous month's ClosingBalance, creating
            ' previous-month rows first so the update has rows to hit.
            If UCase(UpdateColumn) = "OPENINGBALANCE" And UCase(SourceTable) = "H_SPENDINGPAYMENTS" Then
                Dim LastDate As Date
                LastDate = Format(DateSerial(Monthenddate.Year, Monthenddate.Month - 1, 1), "MM/dd/yy")
                qstr = ""
                qstr = "Insert into supplierTrans(MonthOfStatistics,supplierCode)"
                qstr = qstr & " Select '" & LastDate & "',suppliers.suppliercode from suppliers"
                qstr = qstr & " Left join suppliertrans"
                qstr = qstr & " on suppliertrans.suppliercode = suppliers.suppliercode and month(suppliertrans.monthofstatistics)=month('" & LastDate & "') and year(suppliertrans.monthofstatistics)=year('" & LastDate & "')"
                qstr = qstr & " where(supplierTrans.suppliercode Is null)"
                cmd = New SqlClient.SqlCommand
                cmd.Connection = TempCon
                If Not tempTrans Is Nothing Then cmd.Transaction = tempTrans
                cmd.CommandType = CommandType.Text
                cmd.CommandTimeout = 0
                cmd.CommandText = qstr
                cmd.ExecuteNonQuery()
                qstr = ""
                qstr = "Update " & Desttable & " set ClosingBalance = x.Bal from(select sum(amountpayable-amountpaid) as bal,suppliercode from " & SourceTable & Mth & " group by suppliercode)x "
                qstr = qstr & " where x.suppliercode=suppliertrans.suppliercode and month(suppliertrans.monthofstatistics)=month('" & LastDate & "' ) and year(suppliertrans.monthofstatistics)=year('" & LastDate & "') "
                If Not Criteria Is Nothing Then qstr = qstr & " and " & Criteria

                cmd = New SqlClient.SqlCommand
                cmd.Connection = TempCon
                If Not tempTrans Is Nothing Then cmd.Transaction = tempTrans
                cmd.CommandType = CommandType.Text
                cmd.CommandTimeout = 0
                cmd.CommandText = qstr
                cmd.ExecuteNonQuery()
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' Returns the highest PLNumber recorded for the location, or 0 when it has none. The integer
    ''' is returned as a string, so 57 comes back as "57".
    ''' </summary>
    Public Shared Function GetLastPLNumber(ByVal Locid As Integer, ByVal TempCon As SqlClient.SqlConnection, Optional ByVal tempTrans As SqlClient.SqlTransaction = Nothing) As String
        Try
            Dim qstr As String
            Dim cmd As SqlClient.SqlCommand
            Dim LastPLNumber As Integer
            ' The IF EXISTS branch always yields exactly one row, so ExecuteScalar gets 0 rather
            ' than an empty result for a new location.
            qstr = "if exists(Select Top 1 * from PickListMaster where PickListMaster.LocationId=@LocId)"
            qstr = qstr & " select isnull(max(PLNumber),0) as LastPLNumber from PicklistMaster "
            qstr = qstr & " where(PickListMaster.LocationId = @LocId)"
            qstr = qstr & " group by PickListMaster.LocationId"
            qstr = qstr & " else"
            qstr = qstr & " select 0 as LastPLNumber"

            cmd = New SqlClient.SqlCommand
            cmd.Connection = TempCon
            If Not tempTrans Is Nothing Then cmd.Transaction = tempTrans
            cmd.CommandType = CommandType.Text
            cmd.CommandTimeout = 0
            cmd.CommandText = qstr
            ' LocId goes in as a parameter, not as text pasted into the SQL.
            cmd.Parameters.AddWithValue("@LocId", Locid)
            LastPLNumber = cmd.ExecuteScalar
            Return LastPLNumber
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Finds the printer configured for a document on this machine. It builds a filter on
    ''' DocumentId, the machine name and, when given, the series, and passes it to PrinterMaster on
    ''' a fresh connection. A blank name gets a notice and is still returned. Any exception shows a
    ''' message and returns "". The connection is closed in Finally whether or not the lookup
    ''' succeeds.
    ''' </summary>
    Public Shared Function GetPrinterName(ByVal DocumentId As Integer, Optional ByVal series As String = Nothing) As String
        Dim SearchCn As IDbConnection = Nothing
        Try
            Dim Qry As String = "DocumentId = " & DocumentId & " and  SystemName = '" & System.Environment.MachineName & "'"
            ' Doubling single quotes keeps a series name that contains an apostrophe inside one
            ' SQL string literal.
            If Not series Is Nothing Then Qry += " And seriesName='" & series.Replace("'", "''") & "'"
            SearchCn = GetConnection()
            SearchCn.Open()

            Dim Printerinfo As PrinterMaster = New PrinterMaster(Qry, SearchCn, Nothing, False)
            If Printerinfo.PrinterName = "" Then
                XtraMessageBox.Show("Printer Information not found", MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            GetPrinterName = Printerinfo.PrinterName
        Catch ex As Exception
            XtraMessageBox.Show("Unable To Find Printer Information", "Error In Print", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            GetPrinterName = ""
        Finally
            If Not SearchCn Is Nothing Then If SearchCn.State = ConnectionState.Open Then SearchCn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Same lookup as GetPrinterName, with the document id fixed at 100 and no series filter.
    ''' </summary>
    Public Shared Function GetReportPrinterName() As String
        Dim SearchCn As IDbConnection = Nothing
        Try
            Dim Qry As String = "DocumentId = 100 And  SystemName = '" & System.Environment.MachineName & "'"
            SearchCn = GetConnection()
            SearchCn.Open()

            Dim Printerinfo As PrinterMaster = New PrinterMaster(Qry, SearchCn, Nothing, False)
            If Printerinfo.PrinterName = "" Then
                XtraMessageBox.Show("Printer Information not found", MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            GetReportPrinterName = Printerinfo.PrinterName
        Catch ex As Exception
            XtraMessageBox.Show("Unable To Find Printer Information", "Error In Print", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            GetReportPrinterName = ""
        Finally
            If Not SearchCn Is Nothing Then If SearchCn.State = ConnectionState.Open Then SearchCn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Asks the user for remarks and returns the trimmed text, or "" when remarks are switched off.
    ''' Unless DefaultRemarks is set, two checks run first: the AcceptRemarks option in group 1 must
    ''' pass the Val test below, and, when grpid is given, option key in that group must be true. A
    ''' grpid that is not numeric fails CShort; the exception is shown and the function returns
    ''' Nothing.
    ''' </summary>
    Public Shared Function AcceptRemarks(Optional ByVal grpid As String = Nothing, Optional ByVal key As String = Nothing, Optional ByVal RemarksString As String = Nothing, Optional ByVal ConsiderAcceptRemark As Boolean = True, Optional ByVal IsReport As Boolean = False, Optional ByVal DefaultRemarks As Boolean = False) As String
        Try
            Dim frmRemarks As Remarks

            If Not DefaultRemarks Then
                If ConsiderAcceptRemark Then
                    ' Val turns the option text into a number, so "1" lets the dialog open, while
                    ' "0" or non-numeric text such as "abc" give 0 and skip it.
                    If Val(GetOptionParameter(1, "AcceptRemarks", False, False, Nothing, Nothing, Nothing)) = 0 Then
                        AcceptRemarks = ""
                        Exit Function
                    End If
                End If
                If Not grpid Is Nothing Then
                    Dim AuthEnabled As Boolean = GetOptionParameter(CShort(grpid), key, False, False, Nothing, Nothing, Nothing)
                    If Not AuthEnabled Then
                        Return ""
                    End If
                End If
            End If

            frmRemarks = New Remarks
            ApplyTheme(frmRemarks, GetMenuGroupID("Add Tax"), False, Nothing, False, False)

            If RemarksString <> "" Then frmRemarks.TxtRemarks.Text = RemarksString

            ' Report mode widens the text box, moves the buttons and relabels the prompt so the
            ' same dialog collects a report footer.
            If IsReport Then
                frmRemarks.lblRemarks.Size = New Size(103, 15)
                frmRemarks.TxtRemarks.Size = New Size(516, 109)
                frmRemarks.btnCancel.Location = New Point(338, 155)
                frmRemarks.btnOk.Location = New Point(434, 155)
                frmRemarks.Width = 540
                frmRemarks.lblRemarks.Text = "Enter Footer :"
            End If

            ' No DialogResult is checked, so the result is whatever the text box holds when the
            ' modal dialog closes. The text is read before Dispose because the form's controls
            ' cannot be relied on after it.
            frmRemarks.ShowDialog()
            Dim strRemarks As String = frmRemarks.TxtRemarks.Text.Trim()
            frmRemarks.Dispose()

            Return strRemarks

        Catch ex As Exception
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.SysMsg), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Function

End Class
