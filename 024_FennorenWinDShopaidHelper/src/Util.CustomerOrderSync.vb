' Copies customer orders that have no reference number from a second SQL Server database into the
' local sales-order tables, and opens forms or views for a menu id. SyncCustomerOrder reads the
' connection parts from an EporterSetting record and opens that database. For each OrderMaster row
' it writes a SalesOrderHeader and its SalesOrderDetail lines under a local transaction, then
' stamps the row with the new order number under a second transaction. NumericKey checks codes
' before they are joined into filter strings. LoadMenu checks the user's role for the menu id,
' then builds the form and feeds it the parameters by position.
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports Fennoren
Imports Fennoren.DShopaid.SysUtil
Imports Fennoren.Win.DShopaid.Maintainence
Imports Fennoren.Win.DShopaid.Billcopies
Imports Fennoren.Win.Dshopaid.FacPack
Imports Fennoren.Win.DShopaid.InwardCopies
Imports Fennoren.Win.DShopaid.PrintSettings
Imports Fennoren.Win.ShopaidExceptions
Imports Fennoren.Win.Shopaid
Imports Fennoren.Win.ShopaidSql
Imports Fennoren.Win.Dshopaid4Sql
Imports Fennoren.DShopaid.Data4Sql
Imports Fennoren.Win.DShopaid.ReportDesigner

Partial Public Class Util

    ''' <summary>
    ''' Works with two connections at once: sqlconn is the local database, taken from GetConnection,
    ''' and con ends up as the order database. Every row is written inside one pair of transactions,
    ''' so a fatal error at any row undoes all rows, not just the current one.
    ''' </summary>
    Public Shared Sub SyncCustomerOrder()
        Dim Batch As Fennoren.DShopaid.Data4Sql.Batch
        Dim onumber, sql As String
        Dim sqlconn As IDbConnection
        Dim txn2, txn As IDbTransaction
        Dim bcode As String
        Dim cmd As IDbCommand
        Dim con As IDbConnection
        Dim constr As String
        Dim tmstr() As String
        Dim cat As String
        Dim str() As String
        Dim str1() As String = New String(3) {}
        Dim IsPending As Boolean = False
        Dim UserId As String
        Dim Password As String
        Dim fre As Double
        Dim Schm As Fennoren.DShopaid.Data4Sql.FreeScheme
        Dim j As Integer
        Dim Nseries As Fennoren.DShopaid.Data4Sql.NumberSeries
        Dim TerminalSeries As Fennoren.DShopaid.Data4Sql.NumberSeries4Terminal
        Dim es As Fennoren.DShopaid.Data4Sql.EporterSetting
        Dim pc As Fennoren.DShopaid.Data4Sql.Product
        Dim hid As String
        Dim oqty As Double
        Dim vcode As String
        Dim Oh As Fennoren.DShopaid.Data4Sql.SalesOrderHeader
        Dim ds As DataSet
        Dim sqlwhere, whr, Wstr, wh As String
        Dim ov As Fennoren.DShopaid.Data4Sql.SalesOrderDetail
        Dim tamt As Double
        Try
            con = GetConnection()
            con.Open()
            es = New Fennoren.DShopaid.Data4Sql.EporterSetting("Id=2", con, Nothing, False)
            ' When the settings table is missing, the user gets a message and the method exits,
            ' and the Finally block still closes con.
            If Fennoren.DShopaid.Data4Sql.EporterSetting.IsExist("EporterSettings", con, Nothing) = False Then
                XtraMessageBox.Show("Eporter Settings Information Not Found", "Eporter", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' FTPid must hold four pipe-separated fields in the order server, catalog, user id,
            ' password. For example "srv|db|u|p" gives Wstr "srv" and cat "db". With fewer than
            ' four fields the indexing throws, and the outer handler reports it.
            str = Split(es.FTPid, "|")
            Wstr = str(0)
            cat = str(1)
            UserId = str(2)
            Password = str(3)
            ' The server name fills both the workstation id and the data source parts of the
            ' connection string.
            constr = "workstation id=" & Wstr & "; packet size=4096; user id= " & UserId & "; password=" & Password & "; data source=" & Wstr & "; persist security info=False; initial catalog=" & cat & "; Connection Timeout=15"
            ' The local connection is closed before con is reassigned, because from here on the
            ' Finally block can only reach the new connection.
            con.Close()
            Try
                con = New SqlConnection(constr)
                con.Open()
            Catch sqlerror As SqlException
                ' The error is classified by its message text, upper-cased so the match ignores
                ' case. InStr returns a position, and any nonzero position counts as True.
                If InStr(UCase(sqlerror.Message), "SERVER DOES NOT EXIST") Then
                    wh = ServerIP & " Server not Found"
                ElseIf InStr(UCase(sqlerror.Message), "CANNOT OPEN DATABASE") Then
                    wh = "Invalid Database"
                ElseIf InStr(UCase(sqlerror.Message), "LOGIN FAILED FOR USER") Then
                    wh = "User Autheniation failed"
                Else
                    wh = "Unable to Connect with the server due to " & Chr(13) & Chr(10) & sqlerror.Message
                End If
                XtraMessageBox.Show(wh, "Customer Order Sync", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End Try
            '******** check sales order *********'
            sqlwhere = "Select * from OrderMaster  Where ReferenceNo IS NULL"
            ' Only rows whose ReferenceNo is still NULL are taken, and the update further down
            ' fills that column. Once both transactions commit, a synced row is skipped on the
            ' next run.
            ds = GetDataSet4Query(sqlwhere, con, Nothing)
            If ds.Tables(0).Rows.Count = 0 Then
                XtraMessageBox.Show("No Orders Found", "Customer Order Sync", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' **** Begin Transaction
            sqlconn = GetConnection()
            sqlconn.Open()
            ' Two transactions are opened, one per connection: txn2 covers the local order tables
            ' and txn covers the OrderMaster stamp.
            txn2 = sqlconn.BeginTransaction(IsolationLevel.ReadCommitted)
            txn = con.BeginTransaction(IsolationLevel.ReadCommitted)
            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                tamt = 0
                ' The order number is SeriesName, then "01", then the terminal's last code plus
                ' one padded to five digits. For example series "SO" with last code 41 gives
                ' "SO0100042". The counter is only advanced after the row's lines are saved,
                ' inside txn2, so each row gets the next number.
                Nseries = New Fennoren.DShopaid.Data4Sql.NumberSeries("TransId=14", sqlconn, txn2, False)
                onumber = Nseries.SeriesName & "01" & Format(Fennoren.DShopaid.Data4Sql.NumberSeries4Terminal.GetLastCode(sqlconn, txn2, "TerminalNo=1 and SeriesName='" & Nseries.SeriesName & "'") + 1, "00000")
                Oh = New Fennoren.DShopaid.Data4Sql.SalesOrderHeader(sqlconn, txn2)
                ' Column positions of OrderMaster used here: 0 is the row id, 1 the sales rep, 2
                ' the customer, 3 the reference, 4 the delivery date (also used as the reference
                ' date), 6 the line string, 7 the item count and 8 the total quantity.
                Oh.CustomerCode = ds.Tables(0).Rows(i).Item(2)
                Oh.OrderNumber = onumber
                Oh.SalesRepCode = ds.Tables(0).Rows(i).Item(1)
                ' The local order date is written as day/month/year, while the stamp on
                ' OrderMaster below uses month/day/year.
                Oh.OrderDate = Format(GetDate(Nothing, Nothing, ""), "dd/MM/yy")
                Oh.DeliveryDate = ds.Tables(0).Rows(i).Item(4)
                Oh.UserName = UserName
                Oh.Status = Fennoren.DShopaid.Enums.RecordStatus.Active
                Oh.OrderMode = 1
                Oh.TotalItems = ds.Tables(0).Rows(i).Item(7)
                Oh.TotalQty = ds.Tables(0).Rows(i).Item(8)
                Oh.ReferenceNo = ds.Tables(0).Rows(i).Item(3)
                Oh.ReferenceDate = ds.Tables(0).Rows(i).Item(4)
                ReDim tmstr(ds.Tables(0).Rows(i).Item(7))
                ' The line string holds ";"-separated entries, each "product:qty:scheme". For
                ' example "101:5:0;205:2:7" makes two lines. The loop runs item-count times, so a
                ' count larger than the number of entries throws and rolls back every row.
                whr = ds.Tables(0).Rows(i).Item(6)
                tmstr = Split(whr, ";")
                For j = 0 To Val(ds.Tables(0).Rows(i).Item(7)) - 1
                    str1 = Split(tmstr(j), ":")
                    hid = str1(0)
                    oqty = str1(1)
                    vcode = str1(2)
                    ov = New Fennoren.DShopaid.Data4Sql.SalesOrderDetail(sqlconn, txn2)
                    ' NumericKey rejects a non-numeric product code before it is concatenated into
                    ' the filter.
                    wh = "ProductCode = " & NumericKey(hid)
                    pc = New Fennoren.DShopaid.Data4Sql.Product(wh, sqlconn, txn2, False)
                    ov.OrderNumber = onumber
                    ov.OrderDate = Format(GetDate(Nothing, Nothing, ""), "dd/MM/yy")
                    ov.DivisionCode = pc.DivisionCode
                    ov.ProductCode = pc.ProductCode
                    ov.Qty = oqty
                    ov.Status = Fennoren.DShopaid.Enums.RecordStatus.Active
                    Try
                        ' A "Batch Not Found" error rolls back both transactions, tells the user
                        ' which product failed and leaves the method. The Finally block then
                        ' closes both connections. Any other error is rethrown to the outer
                        ' handler, which also rolls back.
                        bcode = GetLastBatch(hid)
                        wh = "BatchCode = " & bcode.Trim
                        Batch = New Fennoren.DShopaid.Data4Sql.Batch(wh, sqlconn, txn2, False, False)
                    Catch ex As Exception
                        If ex.Message = "Batch Not Found" Then
                            IsPending = True
                            XtraMessageBox.Show("Batch Not Found For Product Code:" & hid, " Customer Order Sync", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            If Not txn2 Is Nothing Then
                                txn2.Rollback()
                            End If
                            If Not txn Is Nothing Then
                                txn.Rollback()
                            End If
                            Exit Sub
                        End If
                        Throw
                    End Try
                    ov.Rate = Batch.SalePrice
                    ov.BatchDescription = Batch.BatchDescription
                    ov.MRP = Batch.MRP
                    ov.SaleTaxCode = Batch.SalesTaxCode
                    ov.BatchCode = Batch.BatchCode
                    ov.DiscPer = 0
                    ov.DiscAmt = 0
                    ' The option is read again for every line. A stored value of 1 means tax is
                    ' charged on free stock.
                    Dim ChargeTaxForFreeStock As Boolean = IIf(CLng(Val(GetOptionParameter(2, "Tax For Free Stock", False, False, Nothing, Nothing, Nothing))) = 1, True, False)
                    ' ComputeNetSales supplies the VAT and gross amounts for the paid line. The
                    ' order total adds both, so gross 100 with VAT 5 adds 105.
                    Dim tamount As NetAmount = CalcUtil.ComputeNetSales(ov.Qty, ov.MRP, ov.Rate, Batch.SaleUnit, Batch.PurchaseUnit, Batch.PurchaseTaxCode, _
                                                Batch.SalesTaxCode, True, Batch.BatchCode, 0, 0, _
                                                ChargeTaxForFreeStock, 0, 0, Val(GetOptionParameter(2, "ExiseDutyPercentage", False, False, Nothing, Nothing, Nothing)), False, 0, False)
                    ov.TaxAmount = tamount.VATAmount
                    ov.TransactionAmount = tamount.GrossAmount
                    tamt += tamount.GrossAmount + tamount.VATAmount
                    ' A scheme code of 0 means no scheme. The text is converted to a number for
                    ' this comparison, so a non-numeric scheme code throws.
                    If vcode = 0 Then
                        ov.FreeQty = 0
                    Else
                        wh = "Schemecode = " & NumericKey(vcode)
                        Schm = New Fennoren.DShopaid.Data4Sql.FreeScheme(wh, sqlconn, txn2, False)
                        ' A scheme only gives free goods when its product is the product being
                        ' ordered. Otherwise the line gets no free quantity.
                        If Schm.Productcode <> hid Then
                            ov.FreeQty = 0
                        Else
                            ' The free quantity is proportional to the ordered quantity, rounded
                            ' with Math.Round's round-half-to-even. For example, 1 free per 10
                            ' ordered with 25 ordered gives 2.5, which becomes 2.
                            fre = Math.Round(Schm.Freequantity / Schm.Orderquantity * oqty)
                            ' When the free goods are the same product, they ride on the same
                            ' line. Otherwise the paid line is saved now with no free quantity,
                            ' and a second line is built for the free product.
                            If Schm.Productcode = Schm.Freeproductcode Then
                                ov.FreeQty = fre
                            Else
                                ov.FreeQty = 0
                                ov.Update()
                                Try
                                    bcode = GetLastBatch(Schm.Freeproductcode)
                                    wh = "BatchCode = " & bcode
                                    Batch = New Fennoren.DShopaid.Data4Sql.Batch(wh, sqlconn, txn2, False, False)
                                Catch ex As Exception
                                    If ex.Message = "Batch Not Found" Then
                                        IsPending = True
                                        XtraMessageBox.Show("Batch Not Found For Product Code:" & Schm.Freeproductcode, "Customer Order Sync", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        If Not txn2 Is Nothing Then
                                            txn2.Rollback()
                                        End If
                                        If Not txn Is Nothing Then
                                            txn.Rollback()
                                        End If
                                        Exit Sub
                                    End If
                                    Throw
                                End Try
                                ' The free-goods line is priced from the free product's last batch
                                ' but has zero quantity, tax and amount, so it adds nothing to the
                                ' order total. The shared Update after the scheme block saves it.
                                wh = "ProductCode = " & Schm.Freeproductcode
                                ov = New Fennoren.DShopaid.Data4Sql.SalesOrderDetail(sqlconn, txn2)
                                pc = New Fennoren.DShopaid.Data4Sql.Product(wh, sqlconn, txn2, False)
                                ov.OrderNumber = onumber
                                ov.OrderDate = Format(GetDate(Nothing, Nothing, ""), "dd/MM/yy")
                                ov.DivisionCode = pc.DivisionCode
                                ov.ProductCode = pc.ProductCode
                                ov.Qty = 0
                                ov.FreeQty = fre
                                ov.Status = Fennoren.DShopaid.Enums.RecordStatus.Active
                                ov.Rate = Batch.SalePrice
                                ov.BatchDescription = Batch.BatchDescription
                                ov.MRP = Batch.MRP
                                ov.SaleTaxCode = Batch.SalesTaxCode
                                ov.BatchCode = Batch.BatchCode
                                ov.DiscPer = 0
                                ov.DiscAmt = 0
                                ov.TaxAmount = 0
                                ov.TransactionAmount = 0
                            End If
                        End If
                    End If
                    ov.Update()
                Next
                ' The header total is the sum of gross plus VAT over the paid lines only.
                Oh.TotalOrderValue = tamt
                Oh.Update()
                cmd = GetCommand()
                ' Stamping OrderMaster with the new order number inside txn takes the row out of
                ' the NULL-reference query once committed.
                sql = "UPDATE OrderMaster set ReferenceNo = @RefNo , ReferenceDate = @RefDate  WHERE ID = @Id"
                With cmd
                    .Connection = con
                    .Transaction = txn
                    .CommandType = CommandType.Text
                    .CommandText = sql
                End With
                With CType(cmd, SqlCommand).Parameters
                    .AddWithValue("@RefNo", onumber)
                    .AddWithValue("@RefDate", Format(GetDate(Nothing, Nothing, ""), "MM/dd/yy"))
                    .AddWithValue("@Id", ds.Tables(0).Rows(i).Item(0))
                End With
                cmd.ExecuteNonQuery()
                ' The terminal series record is loaded with the same filter used to build the
                ' order number, and its LastBillNo is incremented. Within txn2, this is what makes
                ' the next row's number one higher.
                TerminalSeries = New Fennoren.DShopaid.Data4Sql.NumberSeries4Terminal("TerminalNo=1 and SeriesName='" & Nseries.SeriesName & "'", sqlconn, txn2, True)
                TerminalSeries.LastBillNo = TerminalSeries.LastBillNo + 1
                TerminalSeries.Update()
                ' The pending sales order table is updated for this order number and today's date
                ' in month/day/year form.
                Fennoren.DShopaid.Data4Sql.PendingSalesOrderDetails.UpdatePSOTabel(sqlconn, txn2, " OrderNumber = '" & onumber & "' and  OrderDate = '" & Format(GetDate(Nothing, Nothing, ""), "MM/dd/yy") & "'")
            Next
            ' The local transaction commits before the field-sales one. Each commit is
            ' independent of the other.
            txn2.Commit()
            ' Each transaction is set to Nothing right after its commit, so the outer handler
            ' never rolls back one that has already committed. This holds even if the later commit
            ' fails.
            txn2 = Nothing
            txn.Commit()
            txn = Nothing
            If IsPending Then
                XtraMessageBox.Show("Sync Completed with Pending", "Customer Order Sync", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                XtraMessageBox.Show("Sync Completed Successfully", "Customer Order Sync", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            ' Any transaction still open is rolled back before the formatted error is shown.
            If Not txn2 Is Nothing Then
                txn2.Rollback()
            End If
            If Not txn Is Nothing Then
                txn.Rollback()
            End If
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Server), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            ' Both connections are closed on every exit path, including the early Exit Sub
            ' returns.
            If Not sqlconn Is Nothing Then
                sqlconn.Close()
            End If
            If Not con Is Nothing Then
                con.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Trims the value, then requires it to parse as a whole number with only an optional leading
    ''' sign, in the invariant culture. It returns the trimmed text rather than the parsed number,
    ''' so " 0042 " returns "0042". Nothing becomes an empty string and fails the parse. Decimals,
    ''' inner spaces and values outside the Long range also throw a FormatException.
    ''' </summary>
    Private Shared Function NumericKey(ByVal value As Object) As String
        Dim key As String = Convert.ToString(value).Trim()
        Dim n As Long
        If Not Long.TryParse(key, Global.System.Globalization.NumberStyles.AllowLeadingSign, Global.System.Globalization.CultureInfo.InvariantCulture, n) Then
            Throw New FormatException("Invalid code: " & key)
        End If
        Return key
    End Function

    ''' <summary>
    ''' Returns without doing anything when the role check rejects the menu id for the current user.
    ''' Params are read by position, because each case counts the items as it enumerates them.
    ''' </summary>
    Public Shared Sub LoadMenu(ByVal Frm As System.Windows.Forms.Form, ByVal MenuId As Integer, ByVal Params As MyParameterCollection)
        Dim j As Integer
        Dim dDrv As MyParameter
        Dim c As String
        Dim m As String
        Dim y As String
        Try
            If Not Role.IsMenuValid(MenuId, UserName, UserCon, Nothing) Then Exit Sub
            Select Case MenuId
                Case 89

                Case 525 ' Voucher Modification
                    Dim voucher As New Fennoren.Win.Dshopaid.FacPack.FAVoucherEntry()
                    voucher.MdiParent = Frm.MdiParent
                    ApplyTheme(voucher, _
                                  GetMenuGroupID("Voucher &Modification"), Nothing, False, False)
                    ' The first parameter is the voucher type, converted with Val, the second the
                    ' voucher number and the third the voucher date. Any further parameters are
                    ' ignored.
                    j = 0
                    For Each dDrv In Params
                        Select Case j
                            Case 0
                                voucher.VoucherType = Val(dDrv.parameterValue)
                            Case 1
                                voucher.VoucherNumber = dDrv.parameterValue
                            Case 2
                                voucher.VoucherDate = dDrv.parameterValue
                        End Select
                        j = j + 1
                    Next
                    voucher.VoucherModification = True
                    voucher.Show()
                    ' The form is shown first and then closed if it has flagged the voucher as
                    ' invalid.
                    If voucher.InvalidVoucher Then
                        voucher.Close()
                    End If
                Case 779
                    ' The first parameter is the year and the second the month. ShowBillView
                    ' receives them in month-then-year order.
                    j = 0
                    For Each dDrv In Params
                        Select Case j
                            Case 0
                                y = dDrv.parameterValue
                            Case 1
                                m = dDrv.parameterValue
                        End Select
                        j = j + 1
                    Next
                    ShowBillView(Frm, m, y, _
                                    0, Nothing, 99, 1, Nothing, 0, "", False)
                Case 1024 ' Purchase Summary
                    ' The first parameter fills c and the second m, and ShowPurchaseView receives
                    ' them as m then c.
                    j = 0
                    For Each dDrv In Params
                        Select Case j
                            Case 0
                                c = dDrv.parameterValue
                            Case 1
                                m = dDrv.parameterValue
                        End Select
                        j = j + 1
                    Next
                    ShowPurchaseView(Frm, m, c, _
                                    0, Nothing, 99, 1, Nothing, 0, "")
                Case 239 ' Product Flow Analysis
                    Dim Prdf As New Fennoren.Win.DShopaid.ReportDesigner.ProductFlowAnalysis()
                    Prdf.MdiParent = Frm.MdiParent
                    Prdf.MenuId = GetMenuGroupID("Product &Flow Analysis")
                    Prdf.ReportMode = 1
                    ApplyTheme(Prdf, GetMenuGroupID("Product &Flow Analysis"), Nothing, False, False)
                    Prdf.Show()
                    ' j is still zero here, because each call runs only one case. The form is
                    ' shown before its header cells are filled, and PreLoad runs last. The first
                    ' two parameters go straight into rows 0 and 1 of the header. The third is
                    ' looked up as a product: its code goes into the cell's Tag and its name into
                    ' the Text. A lookup that throws is ignored, leaving that cell unchanged.
                    For Each dDrv In Params
                        Select Case j
                            Case 0
                                Prdf.sprPFlowHeader.ActiveSheet.Cells(0, 1).Value = dDrv.parameterValue
                            Case 1
                                Prdf.sprPFlowHeader.ActiveSheet.Cells(1, 1).Value = dDrv.parameterValue
                            Case 2
                                Try
                                    Dim Pr As New Fennoren.DShopaid.Data4Sql.Product("ProductCode=" & NumericKey(dDrv.parameterValue), UserCon, Nothing, False)
                                    Prdf.sprPFlowHeader.ActiveSheet.Cells(2, 1).Tag = Pr.ProductCode.ToString
                                    Prdf.sprPFlowHeader.ActiveSheet.Cells(2, 1).Text = Pr.ProductName
                                Catch ex As Exception
                                End Try
                        End Select
                        j = j + 1
                    Next
                    Prdf.PreLoad()
            End Select
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
