' Saves a product's tax codes and unit-of-measure setup inside one database transaction.
' UpdateProductUOM reads the chosen price unit and tax codes from the form's grids and combo box.
' It pushes non-zero tax codes and the unit quantities onto the product's batches, then updates
' the product record, or creates it when loading throws ProductNotFoundException. Next it walks
' the unit grid, recomputing each row's cumulative base quantity and updating or inserting the
' matching ProductUOM record. Detected changes are written as event log entries before the commit,
' and any exception reaching the outer handler triggers a rollback.
Imports DevExpress.XtraEditors
Imports System.Data.SqlClient
Imports Fennoren.DShopaid.Data4Sql
Imports Fennoren.win.DShopaid.PrintSettings
Imports Fennoren.DShopaid
Partial Public Class ProductUOMWtihTax
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Productcode keys both the batch query and the Product load; the form closes only after the
    ''' commit succeeds, while any exception reaching the outer handler rolls back and shows the
    ''' detailed error.
    ''' </summary>
    Private Sub UpdateProductUOM(ByVal Productcode As Integer)
        Dim PConn As IDbConnection
        Dim UQty, BaseUQty As Integer
        Dim Pnme As String
        Dim ChkQty As Integer
        Dim ptrans As IDbTransaction
        Dim ba As Batch
        Dim btnum As Integer
        Dim rs As DataSet
        Dim MyEventDescription As String
        Dim i, ptr, result As Integer
        Dim prody As Product
        Dim SalesTaxCode, PurTaxCode As Integer
        Dim objPUOM As ProductUOM
        Dim PUOM As Integer
        Try
            i = 0
            MyEventDescription = ""
            PConn = GetConnection()
            PConn.Open()
            ' Item is form-level state; the selected NameValuePair's Value is the unit code
            ' searched for in the DesUOM column below.
            Item = CType(CboPriceUOM.SelectedItem, NameValuePair)
            PUOM = Item.Value
            ChkQty = 0
            With SprShowUOM.ActiveSheet
                ' The scan never breaks early, so if several rows hold the selected unit the last
                ' one wins; both quantities take that row's Base UOM Qty.
                For i = 0 To SprShowUOM.ActiveSheet.RowCount - 1
                    If Val(PUOM) = Val(.Cells(i, GetHeaderIndex("DesUOM", LoadPUOM)).Value) Then
                        UQty = Val(.Cells(i, GetHeaderIndex("Base UOM Qty", LoadPUOM)).Value)
                        BaseUQty = Val(.Cells(i, GetHeaderIndex("Base UOM Qty", LoadPUOM)).Value)
                        ChkQty = 1
                    End If
                Next
            End With
            ' With no matching row the price unit is treated as the base unit, giving quantities
            ' of 1.
            If ChkQty = 0 Then
                UQty = 1
                BaseUQty = 1
            End If
            ' Every later read and write passes ptrans, so they commit or roll back as one unit.
            ptrans = PConn.BeginTransaction(IsolationLevel.ReadCommitted)
            If Not validateUOM() Then Exit Sub
            ' Tax codes come from the Tag of column 1, with row 0 holding sales tax and row 1
            ' purchase tax; Val turns an empty Tag into 0, meaning not chosen.
            SalesTaxCode = Val(SprTax.ActiveSheet.Cells(0, 1).Tag)
            PurTaxCode = Val(SprTax.ActiveSheet.Cells(1, 1).Tag)
            ' Batches are touched only when at least one tax code is set; a zero code leaves that
            ' batch field as stored, while both unit quantities are always overwritten.
            If SalesTaxCode > 0 Or PurTaxCode > 0 Then
                rs = New DataSet
                rs = GetDataSet4Query("select BatchCode,ProductCode  " & _
                                        " from batches where productcode=" & Productcode, PConn, ptrans)
                If rs.Tables(0).Rows.Count > 0 Then
                    For ptr = 0 To rs.Tables(0).Rows.Count - 1
                        btnum = Val(rs.Tables(0).Rows(ptr)("BatchCode"))
                        Pnme = ""
                        ba = New Batch("BatchCode=" & btnum, PConn, ptrans, False, False)
                        If SalesTaxCode > 0 Then ba.SalesTaxCode = SalesTaxCode
                        If PurTaxCode > 0 Then ba.PurchaseTaxCode = PurTaxCode
                        ba.PurchaseUnit = UQty
                        ba.SaleUnit = BaseUQty
                        ba.Update()
                        i = 1
                    Next
                End If
            End If
            ' The inner Try splits update from insert: a missing product arrives as
            ' ProductNotFoundException, while any other error falls to the outer handler and rolls
            ' back.
            Try
                prody = New Product("ProductCode=" & Productcode, PConn, ptrans, False)
                ' Changes are detected by comparing stored values with the form's values before
                ' assignment. Sales tax only opens the text; later checks append with a leading
                ' space. Example: sales tax 3 to 5 and purchase tax 2 to 4 give "STax Changed From
                ' 3 to 5 PurTax Changed From 2 to 4".
                If prody.SalesTaxCode <> SalesTaxCode Then
                    If MyEventDescription = "" Then MyEventDescription = "STax Changed From " & prody.SalesTaxCode & " to " & SalesTaxCode
                End If
                If prody.PurchaseTaxCode <> PurTaxCode Then
                    If MyEventDescription = "" Then
                        MyEventDescription = "PurTax Changed From " & prody.PurchaseTaxCode & " to " & PurTaxCode
                    Else
                        MyEventDescription = MyEventDescription & " PurTax Changed From " & prody.PurchaseTaxCode & " to " & PurTaxCode
                    End If
                End If
                If SalesTaxCode > 0 Then prody.SalesTaxCode = SalesTaxCode
                If PurTaxCode > 0 Then prody.PurchaseTaxCode = PurTaxCode
                ' DPurchaseUOM, DSalesUOM and ReportingUOM are form-level; a value of 0 means
                ' unset, so neither the description nor the product field is touched.
                If DPurchaseUOM > 0 Then
                    If prody.DefaultPurchaseUOM <> DPurchaseUOM Then
                        If MyEventDescription = "" Then
                            MyEventDescription = "PurchaseUOM Changed From " & prody.DefaultPurchaseUOM & " to " & DPurchaseUOM
                        Else
                            MyEventDescription = MyEventDescription & " PurchaseUOM Changed From " & prody.DefaultPurchaseUOM & " to " & DPurchaseUOM
                        End If
                    End If
                    prody.DefaultPurchaseUOM = DPurchaseUOM
                End If
                If DSalesUOM > 0 Then
                    If prody.DefaultSaleUOM <> DSalesUOM Then
                        If MyEventDescription = "" Then
                            MyEventDescription = "SalesUOM Changed From " & prody.DefaultSaleUOM & " to " & DSalesUOM
                        Else
                            MyEventDescription = MyEventDescription & " SalesUOM Changed From " & prody.DefaultSaleUOM & " to " & DSalesUOM
                        End If
                    End If
                    prody.DefaultSaleUOM = DSalesUOM
                End If
                If ReportingUOM > 0 Then
                    If prody.ReportingUOM <> ReportingUOM Then
                        If MyEventDescription = "" Then
                            MyEventDescription = "ReportingUOM Changed From " & prody.ReportingUOM & " to " & ReportingUOM
                        Else
                            MyEventDescription = MyEventDescription & " ReportingUOM Changed From " & prody.ReportingUOM & " to " & ReportingUOM
                        End If
                    End If
                    prody.ReportingUOM = ReportingUOM
                End If
                ' Pnme carries the product name into the unit log entries written in the grid
                ' loop; the insert path does not set it.
                Pnme = prody.ProductName
                ' At most one product-level log entry is written per save, and only when some
                ' compared field differed; MasterCode ties it to this product.
                If MyEventDescription <> "" Then
                    eve = New Fennoren.DShopaid.Data4Sql.EventLog(PConn, ptrans)
                    eve.EventType = "4"
                    eve.EventDate = GetDate(Nothing, Nothing, "")
                    eve.EventTime = GetDateTime(Nothing, Nothing)
                    eve.Master = 2
                    eve.MasterCode = Productcode
                    eve.MasterName = prody.ProductName
                    eve.UserName = LoginName
                    eve.SystemName = Environment.MachineName.ToString()
                    eve.Description = MyEventDescription
                    eve.Status = "modified"
                    eve.Update()
                End If
                ' StockUOM and PriceUOM are assigned after logging and never compared, so their
                ' changes do not appear in any event description.
                If StockUOM > 0 Then prody.StockUOM = StockUOM
                If PriceUOM > 0 Then prody.PriceUOM = PriceUOM
                ' The stored MultipleUOM is the combo's selected index, so the item order of
                ' CboSingleUOM defines its meaning.
                prody.MultipleUOM = Val(CboSingleUOM.SelectedIndex)
                prody.Update()
                i = 1
            Catch ex As ProductNotFoundException
                ' Insert path: the new Product receives only non-zero codes plus both unit
                ' quantities; no event log entry is written and MultipleUOM is not set.
                prody = New Product(PConn, ptrans)
                If SalesTaxCode > 0 Then prody.SalesTaxCode = SalesTaxCode
                If PurTaxCode > 0 Then prody.PurchaseTaxCode = PurTaxCode
                If StockUOM > 0 Then prody.StockUOM = StockUOM
                If PriceUOM > 0 Then prody.PriceUOM = PriceUOM
                If DPurchaseUOM > 0 Then prody.DefaultPurchaseUOM = DPurchaseUOM
                If DSalesUOM > 0 Then prody.DefaultSaleUOM = DSalesUOM
                If ReportingUOM > 0 Then prody.ReportingUOM = ReportingUOM
                prody.PurchaseUnit = UQty
                prody.SaleUnit = BaseUQty
                prody.Update()
                i = 1
            End Try
            With SprUOM.ActiveSheet
                For ptr = 0 To SprUOM.ActiveSheet.Rows.Count - 1
                    ' The description is reset per row so each unit row produces its own log
                    ' entry.
                    MyEventDescription = ""
                    ' A row is processed only when DesUOM and Base Unit are non-blank and UOMQty
                    ' is positive; other rows are skipped silently.
                    If (Trim(.Cells(ptr, GetHeaderIndex("Des UOM", LoadPUOM)).Value) <> Trim("") And Val(.Cells(ptr, GetHeaderIndex("UOMQty", LoadPUOM)).Text) > 0 And Trim(.Cells(ptr, GetHeaderIndex("Base Unit", LoadPUOM)).Value) <> Trim("")) Then
                        ' Base UOM Qty is cumulative: row 0 copies its UOMQty, and each later row
                        ' multiplies the previous row's Base UOM Qty by its own UOMQty. Example:
                        ' UOMQty 1, 12, 10 gives 1, 12, 120. A skipped previous row contributes
                        ' whatever value it already held.
                        If ptr = 0 Then
                            .Cells(ptr, GetHeaderIndex("Base UOM Qty", LoadPUOM)).Text = .Cells(ptr, GetHeaderIndex("UOMQty", LoadPUOM)).Text
                        Else
                            .Cells(ptr, GetHeaderIndex("Base UOM Qty", LoadPUOM)).Text = Val(.Cells(ptr - 1, GetHeaderIndex("Base UOM Qty", LoadPUOM)).Text) * Val(.Cells(ptr, GetHeaderIndex("UOMQty", LoadPUOM)).Text)
                        End If
                        Try
                            ' The row's Id selects the stored ProductUOM; Val turns an empty Id
                            ' into 0, and a record that cannot be found raises
                            ' ProductUOMNotFoundException, sending the row to the insert branch.
                            PUOM = Val(.Cells(ptr, GetHeaderIndex("Id", LoadPUOM)).Value)
                            objPUOM = New ProductUOM("Id=" & PUOM, PConn, ptrans, False)

                            ' Unit changes are joined with ", " rather than a space, and the entry
                            ' is prefixed with the record Id.
                            If objPUOM.DesUOMCode <> Val(.Cells(ptr, GetHeaderIndex("DesUOM", LoadPUOM)).Value) Then
                                If MyEventDescription = "" Then
                                    MyEventDescription = "DesUOM Changed From " & objPUOM.DesUOMCode & " to " & Val(.Cells(ptr, GetHeaderIndex("DesUOM", LoadPUOM)).Value)
                                Else
                                    MyEventDescription = MyEventDescription & ", DesUOM Changed From " & objPUOM.DesUOMCode & " to " & Val(.Cells(ptr, GetHeaderIndex("DesUOM", LoadPUOM)).Value)
                                End If
                            End If
                            If objPUOM.BaseUOMCode <> Val(.Cells(ptr, GetHeaderIndex("Base Unit", LoadPUOM)).Value) Then
                                If MyEventDescription = "" Then
                                    MyEventDescription = "BaseUOMCode Changed From " & objPUOM.BaseUOMCode & " to " & Val(.Cells(ptr, GetHeaderIndex("Base Unit", LoadPUOM)).Value)
                                Else
                                    MyEventDescription = MyEventDescription & ", BaseUOMCode Changed From " & objPUOM.BaseUOMCode & " to " & Val(.Cells(ptr, GetHeaderIndex("Base Unit", LoadPUOM)).Value)
                                End If
                            End If
                            If objPUOM.UOMQty <> Val(.Cells(ptr, GetHeaderIndex("UOMQty", LoadPUOM)).Value) Then
                                If MyEventDescription = "" Then
                                    MyEventDescription = "UOMQty Changed From " & objPUOM.UOMQty & " to " & Val(.Cells(ptr, GetHeaderIndex("UOMQty", LoadPUOM)).Value)
                                Else
                                    MyEventDescription = MyEventDescription & ", UOMQty Changed From " & objPUOM.UOMQty & " to " & Val(.Cells(ptr, GetHeaderIndex("UOMQty", LoadPUOM)).Value)
                                End If
                            End If
                            If MyEventDescription <> "" Then
                                eve = New Fennoren.DShopaid.Data4Sql.EventLog(PConn, ptrans)
                                eve.EventType = "4"
                                eve.EventDate = GetDate(Nothing, Nothing, "")
                                eve.EventTime = GetDateTime(Nothing, Nothing)
                                eve.Master = 2
                                eve.MasterCode = Productcode
                                eve.MasterName = Pnme
                                eve.UserName = LoginName
                                eve.SystemName = Environment.MachineName.ToString()
                                eve.Description = "Id=" & PUOM & ", " & MyEventDescription
                                eve.Status = "ProductUOM Modified"
                                eve.Update()
                            End If
                            ' Rate is always reset to 0, and BaseUOMQty takes the value recomputed
                            ' above, so the cumulative chain is what gets stored.
                            objPUOM.ProductCode = Productcode
                            objPUOM.DesUOMCode = Val(.Cells(ptr, GetHeaderIndex("DesUOM", LoadPUOM)).Value)
                            objPUOM.BaseUOMCode = Val(.Cells(ptr, GetHeaderIndex("Base Unit", LoadPUOM)).Value)
                            objPUOM.UOMQty = Val(.Cells(ptr, GetHeaderIndex("UOMQty", LoadPUOM)).Value)
                            objPUOM.Rate = 0.0
                            objPUOM.BaseUOMQty = Val(.Cells(ptr, GetHeaderIndex("Base UOM Qty", LoadPUOM)).Value)
                            objPUOM.LastModifiedDate = GetDate(Nothing, Nothing, "")
                            objPUOM.LastModifiedBy = LoginName
                            objPUOM.Update()
                            i = 1
                        Catch ex As ProductUOMNotFoundException
                            ' Insert branch: CreatedOn and CreatedBy are set instead of the
                            ' modified fields, and a log entry listing the new codes and quantity
                            ' is always written before the unit record itself is saved.
                            objPUOM = New ProductUOM(con, trans)
                            objPUOM.ProductCode = Productcode
                            objPUOM.DesUOMCode = Val(.Cells(ptr, GetHeaderIndex("DesUOM", LoadPUOM)).Value)
                            objPUOM.BaseUOMCode = Val(.Cells(ptr, GetHeaderIndex("Base Unit", LoadPUOM)).Value)
                            objPUOM.UOMQty = Val(.Cells(ptr, GetHeaderIndex("UOMQty", LoadPUOM)).Value)
                            objPUOM.Rate = 0.0
                            objPUOM.BaseUOMQty = Val(.Cells(ptr, GetHeaderIndex("Base UOM Qty", LoadPUOM)).Value)
                            objPUOM.CreatedOn = GetDate(Nothing, Nothing, "")
                            objPUOM.CreatedBy = LoginName
                            eve = New Fennoren.DShopaid.Data4Sql.EventLog(con, trans)
                            eve.EventType = "4"
                            eve.EventDate = GetDate(Nothing, Nothing, "")
                            eve.EventTime = GetDateTime(Nothing, Nothing)
                            eve.Master = 2
                            eve.MasterCode = Productcode
                            eve.MasterName = Pnme
                            eve.UserName = LoginName
                            eve.SystemName = Environment.MachineName.ToString()
                            MyEventDescription = "DesUOMCode=" & objPUOM.DesUOMCode & ",BaseUOMCode=" & objPUOM.BaseUOMCode & ",UOMQty=" & objPUOM.UOMQty
                            eve.Description = MyEventDescription
                            eve.Status = "New ProductUOM Inserted"
                            eve.Update()
                            objPUOM.Update()
                            i = 1
                        End Try
                    End If
                Next
            End With
            ' Reached only after every batch, product, unit and log write has completed without an
            ' exception reaching the outer handler.
            ptrans.Commit()
            XtraMessageBox.Show(Me, "ProductUOM Updated Successfully", msgheader, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
            Me.Close()
        Catch ex As Exception
            ' Rollback is attempted first, then the connection is closed, then the detailed
            ' message is shown; the Finally block disposes the connection only when it is still
            ' Open.
            If Not ptrans Is Nothing Then ptrans.Rollback()
            If Not PConn Is Nothing Then PConn.Close()
            XtraMessageBox.Show(Me, FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
        Finally
            If Not PConn Is Nothing Then
                If PConn.State = ConnectionState.Open Then
                    PConn.Close()
                    PConn.Dispose()
                End If
            End If
        End Try
    End Sub

End Class
