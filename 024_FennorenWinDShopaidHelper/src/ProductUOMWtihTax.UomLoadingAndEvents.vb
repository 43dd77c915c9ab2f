' Loads the active units of measure into the form's combo boxes and spreadsheet combo cells,
' clears and reloads one product's tax and unit-conversion display, and handles keyboard
' navigation and tax auto-suggest. CboLoadUOM builds NameValuePair items of description and code
' that later code reads back; CboSingleUOM_SelectedIndexChanged, for example, casts the stock and
' price combos' selected items. State passes between methods through form-level fields such as
' Item, Item1, StockUOM, PriceUOM, DSalesUOM, DPurchaseUOM and numcell. CboLoadUOM has to fill the
' stock and price combos before the single-UOM selector is switched to "Yes", and clearProductUOM
' empties those combos again. Most handlers catch exceptions and show them in an information
' message box instead of rethrowing.
Imports Fennoren
Imports System.Data.SqlClient
Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data4Sql
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports DevExpress.XtraEditors

Partial Public Class ProductUOMWtihTax
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Private Procedures "
    ''' <summary>
    ''' Fills the stock, price and multi-UOM combos with NameValuePair(description, code) items and
    ''' builds a FarPoint combo cell type for the UOM and default-UOM grids. If the query returns no
    ''' rows, the whole If block is skipped, so the combos keep whatever items they already had.
    ''' </summary>
    Private Sub CboLoadUOM()

        Dim cbotype As ComboBoxCellType
        Dim ds As DataSet
        Dim dt As DataTable
        Dim i As Integer
        Try
            ds = New DataSet
            ' The column order matters: row(0) is UOMCode and row(1) is Description in the loop
            ' below.
            ds = GetDataSet4Query("select UOMCode,Description from uom where Isactive=1", UserCon, Nothing)

            dt = New DataTable
            dt = ds.Tables(0)

            If dt.Rows.Count > 0 Then
                CboPriceUOM.Properties.Items.Clear()
                CboStockUOM.Properties.Items.Clear()
                CboUOM.Properties.Items.Clear()
                CboSingleUOM.Properties.Items.Clear()
                CboStockUOM.Properties.AutoComplete = True
                CboPriceUOM.Properties.AutoComplete = True
                CboUOM.Properties.AutoComplete = True
                CboSingleUOM.Properties.AutoComplete = True

                i = 0
                ' Both arrays are sized to the row count and filled by the shared index i, so
                ' items(k) and itemData(k) always describe the same UOM; with 3 rows, i runs 0 to
                ' 2.
                Dim items(dt.Rows.Count - 1) As String
                Dim itemData(dt.Rows.Count - 1) As String

                For Each row As DataRow In dt.Rows
                    items(i) = row(1)
                    itemData(i) = row(0)
                    ' The same NameValuePair instance is added to all three combos. CboSingleUOM
                    ' does not get UOM items and receives its own No/Yes list below.
                    Item = New NameValuePair(row(1), row(0))
                    CboStockUOM.Properties.Items.Add(Item)
                    CboPriceUOM.Properties.Items.Add(Item)
                    CboUOM.Properties.Items.Add(Item)
                    i = i + 1
                Next
                ' The values 0 and 1 are what CboSingleUOM_SelectedIndexChanged tests with
                ' Val(Item1.Value) = 0 to pick single-UOM or multi-UOM mode.
                Item1 = New NameValuePair("No", 0)
                CboSingleUOM.Properties.Items.Add(Item1)
                Item1 = New NameValuePair("Yes", 1)
                CboSingleUOM.Properties.Items.Add(Item1)
                ' Index 0 is "No", the mode in which the stock and price combos are disabled,
                ' which matches the Enabled = False lines that follow.
                CboSingleUOM.SelectedIndex = 0
                CboStockUOM.SelectedIndex = 0
                CboPriceUOM.SelectedIndex = 0
                ' Leaves the shared Item field holding the first stock UOM pair.
                Item = CType(CboStockUOM.SelectedItem, NameValuePair)
                CboStockUOM.Enabled = False
                CboPriceUOM.Enabled = False

                cbotype = New ComboBoxCellType
                cbotype.Items = items
                cbotype.ItemData = itemData
                ' With EditorValue.ItemData a cell shows the description but its Value is the UOM
                ' code. That is why other methods write codes, such as 0 or StockUOM, into these
                ' cells.
                cbotype.EditorValue = EditorValue.ItemData
                cbotype.AutoCompleteMode = AutoCompleteMode.Suggest
                cbotype.AutoSearch = FarPoint.Win.AutoSearch.SingleCharacterGreater
                Me.SprUOM.ActiveSheet.Columns(1).CellType = cbotype
                ' The column-level cell type is cleared so that only rows 0 to 2 of the
                ' default-UOM column get the combo, each assigned individually.
                sprDefaultUOM.ActiveSheet.Columns(1).CellType = Nothing
                sprDefaultUOM.ActiveSheet.Cells(0, 1).CellType = Nothing
                sprDefaultUOM.ActiveSheet.Cells(1, 1).CellType = Nothing
                sprDefaultUOM.ActiveSheet.Cells(2, 1).CellType = Nothing
                sprDefaultUOM.ActiveSheet.Cells(0, 1).CellType = cbotype
                sprDefaultUOM.ActiveSheet.Cells(1, 1).CellType = cbotype
                sprDefaultUOM.ActiveSheet.Cells(2, 1).CellType = cbotype
                Me.SprUOM.ActiveSheet.Columns(4).CellType = cbotype
                dt.Dispose()

            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(Me, FormatErrorMessage(ex, ErrorMsgFormat.Message), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Returns the form to an empty product: blank tax cells with Tag 0, a single fresh conversion
    ''' row showing "1" and "=", zeroed default-UOM cells, and empty stock and price combos.
    ''' Afterwards CboLoadUOM must run again before those two combos offer any choices.
    ''' </summary>
    Private Sub clearProductUOM()
        Try
            SprTax.ActiveSheet.Cells(0, 1).Text = ""
            SprTax.ActiveSheet.Cells(1, 1).Text = ""
            SprTax.ActiveSheet.Cells(0, 1).Tag = 0
            SprTax.ActiveSheet.Cells(1, 1).Tag = 0
            ' Dropping to 0 rows and back to 1 discards the old rows' contents, so the remaining
            ' row starts blank before the fixed "1" and "=" are written.
            SprUOM.ActiveSheet.RowCount = 0
            SprUOM.ActiveSheet.RowCount = 1
            SprUOM.ActiveSheet.Cells(0, 0).Text = CStr(1)
            SprUOM.ActiveSheet.Cells(0, 2).Text = "="
            sprDefaultUOM.ActiveSheet.Cells(0, 1).Value = 0
            sprDefaultUOM.ActiveSheet.Cells(1, 1).Value = 0
            sprDefaultUOM.ActiveSheet.Cells(2, 1).Value = 0
            sprDefaultUOM.ActiveSheet.Cells(0, 1).Text = CStr(0)
            sprDefaultUOM.ActiveSheet.Cells(1, 1).Text = CStr(0)
            sprDefaultUOM.ActiveSheet.Cells(2, 1).Text = CStr(0)
            CboStockUOM.Properties.Items.Clear()
            CboPriceUOM.Properties.Items.Clear()
            CboStockUOM.Text = ""
            CboPriceUOM.Text = ""
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(Me, FormatErrorMessage(ex, ErrorMsgFormat.Message), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try
    End Sub
    ''' <summary>
    ''' Shows a product's sales and purchase tax descriptions in SprShowTax rows 0 and 1, with the
    ''' tax code in Tag, and its stock and price UOM descriptions in rows 2 and 3. It then lists one
    ''' SprShowUOM row per productUOM record. A code of 0 or less skips its lookup and leaves that
    ''' cell as it was. ProductNotFoundException is swallowed silently, while other errors are
    ''' shown.
    ''' </summary>
    Private Sub LoadProductUoM(ByVal Productcode As Integer)
        Try
            Dim dt As DataSet
            Dim row As Integer
            Try
                Dim ObjProduct As Product = New Product("Productcode=" & Productcode, UserCon, Nothing, False)
                If ObjProduct.SalesTaxCode > 0 Then
                    Try
                        Dim objTax As Data4Sql.Tax = New Data4Sql.Tax("TaxCode=" & ObjProduct.SalesTaxCode, UserCon, Nothing, False)
                        SprShowTax.ActiveSheet.Cells(0, 1).Tag = objTax.Taxcode
                        SprShowTax.ActiveSheet.Cells(0, 1).Text = objTax.Description
                    Catch excTax As TaxNotFoundException
                        SprShowTax.ActiveSheet.Cells(0, 1).Text = ""
                    End Try
                End If
                If ObjProduct.PurchaseTaxCode > 0 Then
                    Try
                        Dim objTax As Data4Sql.Tax = New Data4Sql.Tax("TaxCode=" & ObjProduct.PurchaseTaxCode, UserCon, Nothing, False)
                        SprShowTax.ActiveSheet.Cells(1, 1).Tag = objTax.Taxcode
                        SprShowTax.ActiveSheet.Cells(1, 1).Text = objTax.Description
                    Catch excTax As TaxNotFoundException
                        SprShowTax.ActiveSheet.Cells(1, 1).Text = ""
                    End Try
                End If
                ObjProduct = New Product("Productcode=" & Productcode, UserCon, Nothing, False)
                If ObjProduct.StockUOM > 0 Then
                    Dim objProdUOM As Data4Sql.UOM
                    Try
                        objProdUOM = New Data4Sql.UOM("UOMCode=" & ObjProduct.StockUOM, UserCon, Nothing, False)
                        SprShowTax.ActiveSheet.Cells(2, 1).Text = objProdUOM.Description
                    Catch excTax As UOMNotFoundException
                        SprShowTax.ActiveSheet.Cells(2, 1).Text = ""
                    End Try
                End If
                If ObjProduct.PriceUOM > 0 Then
                    Dim objProdUOM As Data4Sql.UOM
                    Try
                        objProdUOM = New Data4Sql.UOM("UOMCode=" & ObjProduct.PriceUOM, UserCon, Nothing, False)
                        SprShowTax.ActiveSheet.Cells(3, 1).Text = objProdUOM.Description
                    Catch exuom As UOMNotFoundException
                        SprShowTax.ActiveSheet.Cells(3, 1).Text = ""
                    End Try
                End If

                dt = New DataSet
                ' Each returned record becomes one display row, read as "1 DesUOM = UOMQty / Base
                ' Unit / Base UOM Qty", with the target columns found by header text through
                ' GetHeaderIndex.
                dt = GetDataSet4Query("select Id,ProductCode,DesUOMCode,BaseUOMCode,UOMQty,BaseUOMQty from productUOM  Where  " & _
                                       " ProductCode=" & Productcode, Nothing)
                ' With no records the sheet is emptied, so rows from a previously loaded product
                ' do not remain.
                If dt.Tables(0).Rows.Count > 0 Then

                    With SprShowUOM.ActiveSheet
                        .RowCount = dt.Tables(0).Rows.Count
                        For row = 0 To dt.Tables(0).Rows.Count - 1
                            .Cells(row, 0).Text = CStr(1)
                            .Cells(row, 2).Text = CStr("=")
                            Try
                                ' Each code gets its own lookup. An unknown code leaves that cell
                                ' empty instead of stopping the rest of the rows from loading.
                                Dim objUOM As New Data4Sql.UOM("UOMCode=" & Val(dt.Tables(0).Rows(row)("DesUOMCode")), UserCon, Nothing, False)
                                .Cells(row, GetHeaderIndex("DesUOM", LoadPUOM)).Text = objUOM.Description
                            Catch excUOM As UOMNotFoundException
                                .Cells(row, GetHeaderIndex("DesUOM", LoadPUOM)).Text = ""
                            End Try
                            Try
                                Dim objUOM As New Data4Sql.UOM("UOMCode=" & Val(dt.Tables(0).Rows(row)("BaseUOMCode")), UserCon, Nothing, False)
                                .Cells(row, GetHeaderIndex("Base Unit", LoadPUOM)).Text = objUOM.Description
                            Catch excUOM As UOMNotFoundException
                                .Cells(row, GetHeaderIndex("Base Unit", LoadPUOM)).Text = ""
                            End Try
                            .Cells(row, GetHeaderIndex("UOMQty", LoadPUOM)).Value = dt.Tables(0).Rows(row)("UOMQty")
                            ' Keeps each displayed row's productUOM record Id alongside its
                            ' quantities.
                            .Cells(row, GetHeaderIndex("Id", LoadPUOM)).Value = dt.Tables(0).Rows(row)("Id")
                            .Cells(row, GetHeaderIndex("Base UOM Qty", LoadPUOM)).Value = dt.Tables(0).Rows(row)("BaseUOMQty")
                        Next
                    End With
                Else
                    SprShowUOM.ActiveSheet.RowCount = 0

                End If


                ' Runs whether or not rows were found. Zero decimal places shows the UOMQty column
                ' as whole numbers, so 12 displays as 12 rather than 12.00.
                numcell = New NumberCellType
                numcell.DecimalPlaces = 0
                SprShowUOM.ActiveSheet.Columns(GetHeaderIndex("UOMQty", LoadPUOM)).CellType = numcell

            Catch exPro As ProductNotFoundException : End Try
        Catch ex As Exception : DevExpress.XtraEditors.XtraMessageBox.Show(Me, FormatErrorMessage(ex, ErrorMsgFormat.Message), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information) : End Try

    End Sub
#End Region

#Region " Events Methods "
    ''' <summary>
    ''' Escape closes the form. The Alt shortcuts move focus: L to the sales tax cell (row 0), X to
    ''' the purchase tax cell (row 1), K to the stock UOM combo, P to the price UOM combo, O to the
    ''' first default-UOM cell and M to the first conversion cell.
    ''' </summary>
    Private Sub ProductUOMWtihTax_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try

            If e.KeyCode = Keys.Escape Then
                Me.Close()
            End If
            If e.Alt = True And e.KeyCode = Keys.L Then
                Me.SprTax.ActiveSheet.SetActiveCell(0, 1)
                Me.SprTax.Focus()
            End If
            If e.Alt = True And e.KeyCode = Keys.X Then
                Me.SprTax.ActiveSheet.SetActiveCell(1, 1)
                Me.SprTax.Focus()
            End If
            If e.Alt = True And e.KeyCode = Keys.K Then
                Me.CboStockUOM.Focus()
            End If
            If e.Alt = True And e.KeyCode = Keys.P Then
                Me.CboPriceUOM.Focus()
            End If
            If e.Alt = True And e.KeyCode = Keys.O Then
                Me.sprDefaultUOM.ActiveSheet.SetActiveCell(0, 1)
                Me.sprDefaultUOM.Focus()
            End If

            If e.Alt = True And e.KeyCode = Keys.M Then
                Me.SprUOM.ActiveSheet.SetActiveCell(0, 1)
                Me.SprUOM.Focus()
            End If

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(Me, FormatErrorMessage(ex, ErrorMsgFormat.Message), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End Try
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(Me, FormatErrorMessage(ex, ErrorMsgFormat.Message), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' While a tax cell is being typed in, works out a screen position just under the active cell
    ''' and opens the tax auto-suggest list there.
    ''' </summary>
    Private Sub sprTax_EditChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles SprTax.EditChange
        Dim strval As String
        Dim Lefti As Short
        Dim i As Short
        Dim j, myTop As Short
        Dim MyRow As Integer
        Try

            ' Turning replace mode off lets further keystrokes extend the typed text.
            ' sprTax_EnterCell turns it back on for the next cell.
            SprTax.EditModeReplace = False
            MyRow = e.Row
            With SprTax.ActiveSheet
                If strval = "*" Then
                    Replace(strval, "*", "%")
                End If
                strval = .Cells(.ActiveRowIndex, .ActiveColumnIndex).Text
                Lefti = 0
                ' Vertical offset is the number of rows below the first visible row times a
                ' 20.5-pixel row height, plus the grid and group tops. For example, active row 4
                ' with viewport top 1 adds 3 × 20.5 = 61.5, which is rounded to 62 when stored in
                ' the Short j.
                j = .ActiveRowIndex - SprTax.GetViewportTopRow(0)
                j = SprTax.Top + (j * 20.5) + Me.GrpProductUOM.Top + Me.GrpTax.Top
                myTop = j
                ' Horizontal offset is the sum of the widths of the visible columns from the first
                ' visible column up to, but not including, the active column; hidden columns add
                ' nothing.
                For i = SprTax.GetViewportLeftColumn(0) To .ActiveColumnIndex - 1
                    If SprTax.ActiveSheet.Columns(i).Visible = True Then
                        Lefti = Lefti + SprTax.ActiveSheet.Columns(i).Width
                    End If
                Next
                Lefti = Lefti + Me.GrpProductUOM.Left + Me.SprTax.Left + 15
                ' e.Row tells the suggest box which grid row should receive the chosen tax; the
                ' list is limited to tax entries of any tax type.
                Util.ShowAutoSuggestBox4Spread(Me, SprTax, myTop, Lefti, AUTOLISTMASTER.TAX, e.Row, False, Nothing, Nothing, Nothing, True, ORIENTATION.HORIZONTAL, Nothing, Nothing, "", False, TaxType.All)
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(Me, FormatErrorMessage(ex, ErrorMsgFormat.Message), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try
    End Sub
    Private Sub sprTax_EnterCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EnterCellEventArgs) Handles SprTax.EnterCell

        Try

            ' On entering a cell, replace mode makes the first keystroke overwrite the existing
            ' tax description instead of appending to it.
            SprTax.EditModePermanent = False
            SprTax.EditModeReplace = True
        Catch ex As Exception

        End Try
    End Sub
    Private Sub sprTax_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles SprTax.Enter
        Try
            ' Marks the tax grid as focused. sprTax_Leave undoes this with ReSetFocusIndicator
            ' when focus moves away.
            SetFocusIndicator(SprTax)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(Me, FormatErrorMessage(ex, ErrorMsgFormat.Message), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    Private Sub sprTax_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SprTax.Leave
        Try

            ReSetFocusIndicator(SprTax)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(Me, FormatErrorMessage(ex, ErrorMsgFormat.Message), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Shift+Tab from the single-UOM selector jumps back to the purchase tax cell (row 1). Exit Sub
    ''' stops any further handling of the key.
    ''' </summary>
    Private Sub CboSingleUOM_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSingleUOM.KeyDown
        Try
            If e.Shift = True And e.KeyCode = Keys.Tab Then
                Me.SprTax.ActiveSheet.SetActiveCell(1, 1)
                Me.SprTax.Focus()
                Exit Sub
            End If
            If e.Shift = True And e.KeyCode = Keys.Tab Then
                Me.CboSingleUOM.Focus()
            End If

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(Me, FormatErrorMessage(ex, ErrorMsgFormat.Message), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Enter (character 13, equal to Keys.Enter) moves forward. In "Yes" mode CboUOM is hidden, so
    ''' focus goes to the stock combo. In "No" mode it goes to CboUOM if that combo is enabled, and
    ''' otherwise stays on the selector.
    ''' </summary>
    Private Sub CboSingleUOM_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboSingleUOM.KeyPress
        Try
            If Asc(e.KeyChar) = CShort(Keys.Enter) Then
                If Not Me.CboUOM.Visible Then
                    Me.CboStockUOM.Focus()
                Else
                    If Me.CboUOM.Enabled Then
                        Me.CboUOM.Focus()
                    Else
                        Me.CboSingleUOM.Focus()
                    End If

                End If

            End If

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(Me, FormatErrorMessage(ex, ErrorMsgFormat.Message), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub
    Private Sub CboSingleUOM_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSingleUOM.KeyUp

    End Sub
    ''' <summary>
    ''' Value 0 ("No") shows and enables the single CboUOM, disables and empties the conversion
    ''' grid, locks the three default-UOM cells and disables the stock and price combos. Any other
    ''' value reverses this and seeds one conversion row whose base unit is the stock UOM. If the
    ''' stock or price combo has no selection, the cast gives Nothing, and reading .Value throws
    ''' into the catch, which shows the message.
    ''' </summary>
    Private Sub CboSingleUOM_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSingleUOM.SelectedIndexChanged
        Try
            Item1 = CType(Me.CboSingleUOM.SelectedItem, NameValuePair)
            If Val(Item1.Value) = 0 Then

                Me.CboUOM.Visible = True
                Me.CboUOM.Enabled = True
                Me.lblUOM.Visible = True
                Me.SprUOM.Enabled = False
                Me.sprDefaultUOM.ActiveSheet.Cells(0, 1).Locked = True
                Me.sprDefaultUOM.ActiveSheet.Cells(1, 1).Locked = True
                Me.sprDefaultUOM.ActiveSheet.Cells(2, 1).Locked = True
                Me.CboStockUOM.Enabled = False
                Me.CboPriceUOM.Enabled = False
                Me.SprUOM.ActiveSheet.RowCount = 0

            Else
                Me.sprDefaultUOM.ActiveSheet.Cells(0, 1).Locked = False
                Me.sprDefaultUOM.ActiveSheet.Cells(1, 1).Locked = False
                Me.sprDefaultUOM.ActiveSheet.Cells(2, 1).Locked = False
                Me.CboStockUOM.Enabled = True
                Me.CboPriceUOM.Enabled = True
                Me.CboUOM.Visible = False
                Me.CboUOM.Enabled = False
                Me.lblUOM.Visible = False
                ' As in clearProductUOM, resetting to 0 and then 1 row clears previous entries
                ' before the fixed "1" and "=" are written.
                Me.SprUOM.ActiveSheet.RowCount = 0
                Me.SprUOM.ActiveSheet.RowCount = 1
                Me.SprUOM.ActiveSheet.Cells(0, 0).Text = CStr(1)
                Me.SprUOM.ActiveSheet.Cells(0, 2).Text = "="
                Item = CType(Me.CboStockUOM.SelectedItem, NameValuePair)
                ' Defaults follow the current combo choices: a stock code of 5 and a price code of
                ' 7 give StockUOM = DSalesUOM = 5 and PriceUOM = DPurchaseUOM = 7.
                StockUOM = Item.Value
                DSalesUOM = StockUOM
                Item = CType(Me.CboPriceUOM.SelectedItem, NameValuePair)
                PriceUOM = Item.Value
                DPurchaseUOM = PriceUOM
                If Me.SprUOM.ActiveSheet.RowCount > 0 Then
                    Me.SprUOM.ActiveSheet.Cells(0, 0).Text = CStr(1)
                    Me.SprUOM.ActiveSheet.Cells(0, 2).Text = "="
                    ' The stored value is a UOM code, which the ItemData combo cell type displays
                    ' as its description. Locking the cell keeps the first row's base unit tied to
                    ' the stock UOM.
                    Me.SprUOM.ActiveSheet.Cells(0, GetHeaderIndex("Base Unit", LoadPUOM)).Value = StockUOM
                    Me.SprUOM.ActiveSheet.Cells(0, GetHeaderIndex("Base Unit", LoadPUOM)).Locked = True

                    LoadDesUnit()
                End If
                Me.SprUOM.Enabled = True

            End If
        Catch ex As Exception : DevExpress.XtraEditors.XtraMessageBox.Show(Me, FormatErrorMessage(ex, ErrorMsgFormat.Message), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information) : End Try
    End Sub

#End Region


End Class
