' Lets the user create a new product from a two-column grid form, optionally prefilled by a caller
' through PD and returning focus to the caller's spread through ActivesprCtrl, ActiveRow and
' ActiveColumn. Load reads the product master settings and option parameters to decide which grid
' rows are visible, mandatory or combos, and then sizes the form to the visible rows. EditChange,
' KeyDown and KeyPress drive lookup lists that leave the chosen code in a cell's Tag and the
' display text in its Text. btnOk validates the grid, then writes the product, its monthly
' ProductTrans row, an optional barcode and, in FormMode 1, a batch with optional opening stock,
' all inside one ReadCommitted transaction. Cancel, Escape and a successful save each restore the
' caller's active cell and dispose the form.
Imports Fennoren.DShopaid.Data4Sql
''' <summary>
''' Row layout of sprProduct's active sheet as the code uses it: column 0 is the label, column 1 the
''' value and column 2 the mandatory flag. The rows are 0 product code, 1 name, 2 alternate code, 3
''' schedule, 4 product type, 5 division, 6 unit description, 7 opening stock quantity, 8 batch
''' description, 9 expiry, 10 location, 11 purchase unit, 12 purchase price, 13 purchase tax, 14
''' sale unit, 15 sale price, 16 sales tax, 17 MRP, 18 barcode, 19 category, 20 subcategory, 21
''' subclass, 22 and 23 minimum and maximum stock, 24 packing and 25 package information. Moving a
''' row means changing every hard-coded index below.
''' </summary>
Public Class NewProduct
    ''' <summary>
    ''' Values a caller can set in PD before the form loads. Load copies name, batch, expiry, units,
    ''' prices, manufacturer and MRP into the grid only when they are non-empty, positive or not the
    ''' default Date. It uses the tax codes, or failing those the rate fields, to find a matching
    ''' active tax for rows 13 and 16.
    ''' </summary>
    Public Structure ProdStructure
        Dim PName As String
        Dim qty As Double
        Dim FreeQty As Double
        Dim BatchDesc As String
        Dim ExpiryDate As Date
        Dim MRP As Double
        Dim MfrCode As String
        Dim MfrName As String
        Dim PurTAXCode As Integer
        Dim PurchaseUnit As Integer
        Dim PurchaseLST As Double
        Dim PurchaseCST As Double
        Dim PurchaseTaxOnMRP As Double
        Dim PurchaseSurcharge As Double
        Dim PurchaseCess As Double
        Dim PurchasePrice As Double
        Dim SalesTAXCode As Integer
        Dim SaleUnit As Integer
        Dim SalePrice As Double
        Dim SalesLST As Double
        Dim SalesCST As Double
        Dim SalesTaxOnMRP As Double
        Dim SalesSurcharge As Double
        Dim SalesCess As Double
    End Structure
    ''' <summary>
    ''' A value of 1 saves a batch, with optional opening stock, together with the product. Any
    ''' other value hides batch rows 7-9 and fills NewProductbatch instead of writing a batch. The
    ''' value 2 also turns on the purchase price checks in btnOk. Set it before Load runs, because
    ''' Load picks the visible rows from it.
    ''' </summary>
    Public FormMode As Integer = 1
    Private DevMessageBox As DevExpress.XtraEditors.XtraMessageBox
    Private MsgHeader As String = ""
    ''' <summary>
    ''' Two-step flag for leaving the last visible row. On the first Tab or Enter, KeyUp only sets
    ''' it; on the second press it moves focus to OK and clears it. KeyPress clears it after jumping
    ''' past a lookup row.
    ''' </summary>
    Private KeyCheck As Boolean
    ''' <summary>
    ''' Caller's spread, together with the cell to reactivate on it when this form closes. When it
    ''' is left as Nothing, no focus is restored.
    ''' </summary>
    Public ActivesprCtrl As FarPoint.Win.Spread.FpSpread
    Public ActiveRow, ActiveColumn As Integer
    ''' <summary>
    ''' True while a combo cell's list is open. ComboDropDown sets it, ComboCloseUp clears it, and
    ''' the form's KeyDown uses it to mark F4 as handled.
    ''' </summary>
    Private bDropDown As Boolean
    Private DevExMessageBox As DevExpress.XtraEditors.XtraMessageBox
    ''' <summary>
    ''' Result of the latest duplicate-name query in LeaveCell, kept at form level so that its Catch
    ''' blocks can still read it.
    ''' </summary>
    Private dsprodname As DataSet
    ''' <summary>
    ''' PickList option read in Load. A value of 1 hides the unit and tax rows, skips the tax checks
    ''' and tax codes in btnOk, and opens the UOM form after saving.
    ''' </summary>
    Private UOMBased As Integer
    ''' <summary>
    ''' Read in btnOk just before the product is built. A value of 1 stores the name upper-cased; a
    ''' failed read counts as 0.
    ''' </summary>
    Private CharCase As Integer
    ''' <summary>
    ''' A value of 1 enables the product-name suggestion list while typing in row 1. Load treats a
    ''' failed or non-numeric read as 0.
    ''' </summary>
    Private ProductAutoListHelp As Integer
    Public PD As ProdStructure
    ''' <summary>
    ''' While a grid combo list is dropped down, F4 is marked as handled. Any other key, or F4 with
    ''' no list open, passes through untouched.
    ''' </summary>
    Private Sub NewProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Keys.F4 And bDropDown Then
                e.Handled = True
            End If
        Catch ex As Exception
            DevMessageBox.Show(Me, FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Escape closes without saving. NewProductbatch is reset, the caller's spread gets its
    ''' remembered cell and focus back, and the form is disposed. BtnCancel_Click and the Escape
    ''' branch of sprProduct_KeyDown repeat these steps, so a change here belongs in all three.
    ''' </summary>
    Private Sub NewProduct_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.Escape Then
            NewProductbatch = Nothing
            If Not ActivesprCtrl Is Nothing Then
                ActivesprCtrl.ActiveSheet.SetActiveCell(ActiveRow, ActiveColumn)
                ActivesprCtrl.Focus()
            End If
            Me.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Builds the grid in this order: refuse when sync is configured, apply the master settings,
    ''' apply the FormMode-specific rows, propose the next product code, size the form, and then
    ''' copy PD values and look up location and taxes. Any exception is shown in a box with
    ''' MsgHeader, and the form keeps whatever was set up to that point.
    ''' </summary>
    Private Sub NewProduct_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' Adding products is refused when either sync URL is non-blank after trimming. The
            ' form closes before any grid setup is done.
            If Not Trim(UploadUrl4Sync) = "" Or Not Trim(DownLoadUrl4Sync) = "" Then
                DevMessageBox.Show("Sync URL enabled in maintenance, You can not add new product", "New Product", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Me.Close()
                Exit Sub
            End If
            Try
                ' Val turns an empty or non-numeric option into 0, and the Catch also falls back
                ' to 0, so the name suggestion list stays off unless the option is exactly 1.
                ProductAutoListHelp = Val(GetOptionParameter(TypeOfOption.Product, "Product Auto List Help", True, False, Nothing, Nothing, Nothing))
            Catch ex As Exception
                ProductAutoListHelp = 0
            End Try
            Dim ds As DataSet
            Dim Row As Integer
            Dim SheetHeight As Integer
            ' Title used only for error and duplicate-name boxes, chosen from PackageId.
            ' Validation messages pass their own title, "New Product".
            MsgHeader = IIf(PackageId = Package.DifferentiatedEdition Or PackageId = Package.RestaurantInProduct, "Shopaid.Net-DE", "Shopaid.Net-RE")
            sprProduct.ActiveSheet.Columns(0).CanFocus = False
            Util.SetCursorMovementForSpread(sprProduct, ORIENTATION.VERTICAL)

            ds = New DataSet
            ds = Util.GetDataSet4SP("dsp_GetProductMasterSettings", Nothing, UserCon, Nothing)
            ' Each settings row names one field. For rows 2, 5 and 6, IsMandatory is written into
            ' column 2, and btnOk later treats any non-zero Val there as mandatory. Category
            ' through package information rows 19-25 are shown or hidden from IsVisible.
            ' FieldNames not listed here are ignored.
            For Row = 0 To ds.Tables(0).Rows.Count - 1
                Select Case ds.Tables(0).Rows(Row).Item("FieldName")
                    Case "AlternateProductCode"
                        sprProduct.ActiveSheet.Cells(2, 2).Text = ds.Tables(0).Rows(Row).Item("IsMandatory")
                    Case "DivisionCode"
                        sprProduct.ActiveSheet.Cells(5, 2).Text = ds.Tables(0).Rows(Row).Item("IsMandatory")
                    Case "UnitDescription"
                        sprProduct.ActiveSheet.Cells(6, 2).Text = ds.Tables(0).Rows(Row).Item("IsMandatory")
                    Case "CategoryCode"
                        If ds.Tables(0).Rows(Row).Item("IsVisible") Then
                            sprProduct.ActiveSheet.Rows(19).Visible = True
                        Else
                            sprProduct.ActiveSheet.Rows(19).Visible = False
                        End If
                    Case "SubCategory"
                        If ds.Tables(0).Rows(Row).Item("IsVisible") Then
                            sprProduct.ActiveSheet.Rows(20).Visible = True
                        Else
                            sprProduct.ActiveSheet.Rows(20).Visible = False
                        End If
                    Case "Subclasscode"
                        If ds.Tables(0).Rows(Row).Item("IsVisible") Then
                            sprProduct.ActiveSheet.Rows(21).Visible = True
                        Else
                            sprProduct.ActiveSheet.Rows(21).Visible = False
                        End If
                    Case "MinimumStockLevel"
                        If ds.Tables(0).Rows(Row).Item("IsVisible") Then
                            sprProduct.ActiveSheet.Rows(22).Visible = True
                        Else
                            sprProduct.ActiveSheet.Rows(22).Visible = False
                        End If
                    Case "MaximumStockLevel"
                        If ds.Tables(0).Rows(Row).Item("IsVisible") Then
                            sprProduct.ActiveSheet.Rows(23).Visible = True
                        Else
                            sprProduct.ActiveSheet.Rows(23).Visible = False
                        End If
                    Case "PackingCode"
                        If ds.Tables(0).Rows(Row).Item("IsVisible") Then
                            sprProduct.ActiveSheet.Rows(24).Visible = True
                        Else
                            sprProduct.ActiveSheet.Rows(24).Visible = False
                        End If
                    Case "PackageInformation"
                        If ds.Tables(0).Rows(Row).Item("IsVisible") Then
                            sprProduct.ActiveSheet.Rows(25).Visible = True
                        Else
                            sprProduct.ActiveSheet.Rows(25).Visible = False
                        End If
                    Case "ProductType", "ScheduleCode"
                        Dim PossibleValues() As String
                        Dim Temp() As String
                        Dim Items() As String
                        Dim ItemData() As String
                        Dim Cbotype As FarPoint.Win.Spread.CellType.ComboBoxCellType
                        ' PossibleValues is a semicolon list of text and data joined by a hyphen.
                        ' For example, "A-1;B-2" gives Items {A, B} and ItemData {1, 2}. Only the
                        ' first two hyphen parts are used, and an entry with no hyphen makes
                        ' Temp(1) out of range, which the outer Catch reports.
                        PossibleValues = Split(ds.Tables(0).Rows(Row).Item("PossibleValues"), ";")
                        ReDim Items(UBound(PossibleValues))
                        ReDim ItemData(UBound(PossibleValues))
                        Dim j As Integer
                        For j = 0 To UBound(PossibleValues)
                            Temp = Split(PossibleValues(j), "-")
                            Items(j) = Temp(0)
                            ItemData(j) = Temp(1)
                        Next
                        Cbotype = New FarPoint.Win.Spread.CellType.ComboBoxCellType
                        Cbotype.Items = Items
                        Cbotype.ItemData = ItemData
                        Cbotype.AutoSearch = FarPoint.Win.AutoSearch.SingleCharacter
                        Cbotype.Editable = False
                        ' Because EditorValue is ItemData, the cell's Value is the data part,
                        ' which btnOk stores directly as ProductType or ScheduleCode. A non-null
                        ' ParameterValue is written into Value as the preselected default.
                        Cbotype.EditorValue = FarPoint.Win.Spread.CellType.EditorValue.ItemData
                        ' The same combo setup serves both fields: ProductType goes to row 4 and
                        ' ScheduleCode to row 3, each with its own mandatory flag in column 2.
                        If ds.Tables(0).Rows(Row).Item("FieldName") = "ProductType" Then
                            sprProduct.ActiveSheet.Cells(4, 2).Text = ds.Tables(0).Rows(Row).Item("IsMandatory")
                            sprProduct.ActiveSheet.Cells(4, 1).CellType = Cbotype
                            If Not IsDBNull(ds.Tables(0).Rows(Row).Item("ParameterValue")) Then
                                sprProduct.ActiveSheet.Cells(4, 1).Value = ds.Tables(0).Rows(Row).Item("ParameterValue")
                            End If
                        Else
                            sprProduct.ActiveSheet.Cells(3, 2).Text = ds.Tables(0).Rows(Row).Item("IsMandatory")
                            sprProduct.ActiveSheet.Cells(3, 1).CellType = Cbotype
                            If Not IsDBNull(ds.Tables(0).Rows(Row).Item("ParameterValue")) Then
                                sprProduct.ActiveSheet.Cells(3, 1).Value = ds.Tables(0).Rows(Row).Item("ParameterValue")
                            End If
                        End If
                End Select
            Next
            sprProduct.ActiveSheet.Columns(0).CanFocus = False
            ' In FormMode 1, the opening stock row 7 appears only when ModifyBatchStockInBill is
            ' non-zero. Rows 11 and 12 are hidden, so row 14, relabelled as the combined unit,
            ' supplies both units. The barcode row 18 is shown and focusable.
            If FormMode = 1 Then
                If Val(GetOptionParameter(TypeOfOption.Product, "ModifyBatchStockInBill", True, False, Nothing, Nothing, Nothing)) = 0 Then
                    sprProduct.ActiveSheet.Rows(7).Visible = False
                    sprProduct.ActiveSheet.Rows(7).CanFocus = False
                End If
                sprProduct.ActiveSheet.Cells(14, 0).Text = "Purchase/Sale Unit"
                sprProduct.ActiveSheet.Rows(11).Visible = False
                sprProduct.ActiveSheet.Rows(11).CanFocus = False
                sprProduct.ActiveSheet.Rows(12).Visible = False
                sprProduct.ActiveSheet.Rows(12).CanFocus = False
                sprProduct.ActiveSheet.Rows(18).Visible = True
                sprProduct.ActiveSheet.Rows(18).CanFocus = True
                ' The expiry cell uses MM/yy only when the Billing option is exactly that string;
                ' any other value, including empty, gives dd/MM/yy.
                Dim expiryCheck As String = GetOptionParameter(TypeOfOption.Billing, "Expiry Format", False, False, Nothing, Nothing, Nothing)
                Dim expiryformat As New FarPoint.Win.Spread.CellType.DateTimeCellType
                expiryformat.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.UserDefined
                expiryformat.TimeDefault = New DateTime(2008, 3, 26, 11, 38, 10)
                If expiryCheck = "MM/yy" Then
                    expiryformat.UserDefinedFormat = "MM/yy"
                Else
                    expiryformat.UserDefinedFormat = "dd/MM/yy"
                End If
                sprProduct.ActiveSheet.Cells(9, 1).CellType = expiryformat
            Else
                sprProduct.ActiveSheet.Rows(7).Visible = False
                sprProduct.ActiveSheet.Rows(7).CanFocus = False
                sprProduct.ActiveSheet.Rows(8).Visible = False
                sprProduct.ActiveSheet.Rows(8).CanFocus = False
                sprProduct.ActiveSheet.Rows(9).Visible = False
                sprProduct.ActiveSheet.Rows(9).CanFocus = False
                SetPrecision(sprProduct, 1, 12, 0, True, False)
                SetPrecision(sprProduct, 1, 15, 0, True, False)
                SetPrecision(sprProduct, 1, 17, 0, True, False)
            End If
            ' The proposed code is the current highest ProductCode plus one, shown for display. If
            ' the cell stays locked, btnOk takes a fresh maximum inside its transaction, so the
            ' saved code can differ. For example, the form shows 501, another product is saved
            ' meanwhile, and this product is saved as 502. The success message reports the code
            ' actually used.
            sprProduct.ActiveSheet.Cells(0, 1).Text = GetLastCode("Products", "ProductCode", Nothing, Nothing, Nothing) + 1

            If Val(GetOptionParameter(TypeOfOption.Product, "Allow Multiple Location", True, False, Nothing, Nothing, Nothing)) = 0 Then
                sprProduct.ActiveSheet.Rows(10).Visible = False
                sprProduct.ActiveSheet.Rows(10).CanFocus = False
            End If
            ' Height is the sum of the visible rows only, plus 8 pixels. The form adds 80 and the
            ' buttons sit 30 below the grid's height. For example, 20 visible rows of 20 pixels
            ' give a 408-pixel grid, a 488-pixel form and buttons at y 438.
            For Row = 0 To sprProduct.ActiveSheet.RowCount - 1
                If sprProduct.ActiveSheet.Rows(Row).Visible Then
                    SheetHeight = SheetHeight + sprProduct.ActiveSheet.Rows(Row).Height
                End If
            Next
            sprProduct.Height = SheetHeight + 8
            Me.Height = sprProduct.Height + 80
            BtnCancel.Location = New Point(193, sprProduct.Height + 30)
            btnOk.Location = New Point(274, sprProduct.Height + 30)
            Me.ResizeRedraw = False
            ' The same default goes into both unit cells. Val makes a missing option 0, and btnOk
            ' saves a unit of 0 as 1.
            Dim DefaultPorS As Integer = Val(GetOptionParameter(TypeOfOption.Billing, "Default Purchase/Sale Unit", False, False, Nothing, Nothing, Nothing))
            sprProduct.ActiveSheet.Cells(11, 1).Text = DefaultPorS
            sprProduct.ActiveSheet.Cells(14, 1).Text = DefaultPorS
            ' When product code editing is enabled, row 0 is unlocked and starts active; otherwise
            ' it is locked and the cursor starts on the name. btnOk reads this Locked state to
            ' decide between generating the code and checking a typed one.
            If Val(GetOptionParameter(TypeOfOption.Maintenance, "prod code modify", True, False, Nothing, Nothing, Nothing)) = 1 And Val(GetOptionParameter(TypeOfOption.Maintenance, "prod code modify", True, False, Nothing, Nothing, Nothing)) = 1 Then
                sprProduct.ActiveSheet.Cells(0, 1).Locked = False
                sprProduct.ActiveSheet.Cells(0, 1).CanFocus = True
                sprProduct.ActiveSheet.SetActiveCell(0, 1)
            Else
                sprProduct.ActiveSheet.Cells(0, 1).Locked = True
                sprProduct.ActiveSheet.Cells(0, 1).CanFocus = False
                sprProduct.ActiveSheet.SetActiveCell(1, 1)
            End If
            ' Caller values overwrite the defaults above only when set: empty strings, zero or
            ' negative numbers and the default Date are skipped.
            If Not PD.PName = "" Then
                sprProduct.ActiveSheet.Cells(1, 1).Text = PD.PName
            End If
            If Not PD.BatchDesc = "" Then
                sprProduct.ActiveSheet.Cells(8, 1).Text = PD.BatchDesc
            End If
            ' New Date is the unset Date value, so an expiry the caller never assigned leaves the
            ' cell blank.
            If IsDate(PD.ExpiryDate) And PD.ExpiryDate <> New Date Then
                sprProduct.ActiveSheet.Cells(9, 1).Text = PD.ExpiryDate
            End If

            If PD.PurchaseUnit > 0 Then
                sprProduct.ActiveSheet.Cells(11, 1).Text = PD.PurchaseUnit
            End If
            If PD.PurchasePrice > 0 Then
                sprProduct.ActiveSheet.Cells(12, 1).Text = PD.PurchasePrice
            End If
            ' The manufacturer code goes into the division cell's Tag and the name into its Text.
            ' btnOk reads that same Tag and Text pair back as DivisionCode.
            If Not PD.MfrCode = "" Then
                sprProduct.ActiveSheet.Cells(5, 1).Tag = PD.MfrCode
                sprProduct.ActiveSheet.Cells(5, 1).Text = PD.MfrName
            End If
            ' The default location is the one described as Store. If the lookup throws, both Tag
            ' and Text are blanked; btnOk then falls back to the global LocationId, because Val of
            ' an empty Tag is 0.
            Try
                Dim strLocationWhere As String = "Description='Store'"
                Dim pLocation As New Fennoren.DShopaid.Data4Sql.Location(strLocationWhere, UserCon, Nothing, False)
                sprProduct.ActiveSheet.Cells(10, 1).Tag = pLocation.Locationid
                sprProduct.ActiveSheet.Cells(10, 1).Text = pLocation.Description
            Catch
                sprProduct.ActiveSheet.Cells(10, 1).Tag = ""
                sprProduct.ActiveSheet.Cells(10, 1).Text = ""
            End Try
            Try
                Dim taxwhere As String
                ' A positive PurTAXCode selects that active tax directly. Otherwise the active tax
                ' whose rates all equal the caller's is used, with a null Cess counting as 0. For
                ' example, a PurchaseLST of 5 with every other rate 0 builds "LocalSalesTax=5 And
                ' CentralSalesTax=0 And Surcharge=0 And TaxOnMRP=0 And IsNull(Cess,0)=0 And
                ' Inactive=0". A failed lookup leaves row 13 blank for the user to pick.
                If PD.PurTAXCode > 0 Then
                    taxwhere = "TaxCode=" & PD.PurTAXCode & " And " & "[Inactive]=0"
                Else
                    taxwhere = "LocalSalesTax=" & PD.PurchaseLST
                    taxwhere = taxwhere & " And CentralSalesTax=" & PD.PurchaseCST
                    taxwhere = taxwhere & " And Surcharge=" & PD.PurchaseSurcharge
                    taxwhere = taxwhere & " And TaxOnMRP=" & PD.PurchaseTaxOnMRP
                    taxwhere = taxwhere & " And IsNull(Cess,0)=" & PD.PurchaseCess
                    taxwhere = taxwhere & " And Inactive=0"
                End If
                Dim pTax As New Fennoren.DShopaid.Data4Sql.Tax(taxwhere, UserCon, Nothing, False)
                sprProduct.ActiveSheet.Cells(13, 1).Tag = pTax.Taxcode
                sprProduct.ActiveSheet.Cells(13, 1).Text = pTax.Description
            Catch
                sprProduct.ActiveSheet.Cells(13, 1).Tag = ""
                sprProduct.ActiveSheet.Cells(13, 1).Text = ""
            End Try
            If PD.SaleUnit > 0 Then
                sprProduct.ActiveSheet.Cells(14, 1).Text = PD.SaleUnit
            End If
            If PD.SalePrice > 0 Then
                sprProduct.ActiveSheet.Cells(15, 1).Text = PD.SalePrice
            End If
            Try
                Dim taxwhere As String
                ' Same selection as for the purchase tax, using the Sales fields, and the result
                ' goes to row 16.
                If PD.SalesTAXCode > 0 Then
                    taxwhere = "TaxCode=" & PD.SalesTAXCode & " And " & "[Inactive]=0"
                Else
                    taxwhere = "LocalSalesTax=" & PD.SalesLST
                    taxwhere = taxwhere & " And CentralSalesTax=" & PD.SalesCST
                    taxwhere = taxwhere & " And Surcharge=" & PD.SalesSurcharge
                    taxwhere = taxwhere & " And TaxOnMRP=" & PD.SalesTaxOnMRP
                    taxwhere = taxwhere & " And IsNull(Cess,0)=" & PD.SalesCess
                    taxwhere = taxwhere & " And Inactive=0"
                End If

                Dim pTax As New Fennoren.DShopaid.Data4Sql.Tax(taxwhere, UserCon, Nothing, False)
                sprProduct.ActiveSheet.Cells(16, 1).Tag = pTax.Taxcode
                sprProduct.ActiveSheet.Cells(16, 1).Text = pTax.Description
            Catch
                sprProduct.ActiveSheet.Cells(16, 1).Tag = ""
                sprProduct.ActiveSheet.Cells(16, 1).Tag = ""
            End Try
            If PD.MRP > 0 Then
                sprProduct.ActiveSheet.Cells(17, 1).Text = PD.MRP
            End If
            ' With UOMBased at 1, both tax rows and both unit rows are hidden, and btnOk neither
            ' checks nor saves the tax codes.
            UOMBased = Val(GetOptionParameter(TypeOfOption.PickList, "UOMBased", False, False, Nothing, Nothing, Nothing))
            If UOMBased = 1 Then
                sprProduct.ActiveSheet.Rows(16).Visible = False
                sprProduct.ActiveSheet.Rows(13).Visible = False
                sprProduct.ActiveSheet.Rows(11).Visible = False
                sprProduct.ActiveSheet.Rows(14).Visible = False
            End If
            sprProduct.Focus()
        Catch ex As Exception
            DevMessageBox.Show(Me, FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Same close-without-saving steps as the Escape handlers: reset NewProductbatch, give focus
    ''' back to the caller's cell, dispose the form.
    ''' </summary>
    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        NewProductbatch = Nothing
        If Not ActivesprCtrl Is Nothing Then
            ActivesprCtrl.ActiveSheet.SetActiveCell(ActiveRow, ActiveColumn)
            ActivesprCtrl.Focus()
        End If
        Me.Dispose()
    End Sub
    Private Sub sprProduct_CellClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles sprProduct.CellClick
    End Sub

    ''' <summary>
    ''' Closing a combo list sends Tab so that the choice is committed and the cursor moves on. The
    ''' flag is cleared first so that F4 is no longer swallowed.
    ''' </summary>
    Private Sub sprProduct_ComboCloseUp(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles sprProduct.ComboCloseUp
        bDropDown = False
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub sprProduct_ComboDropDown(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles sprProduct.ComboDropDown
        bDropDown = True
    End Sub

    ''' <summary>
    ''' Typing in a lookup row opens the matching suggestion list next to the cell. Rows 5, 6, 10,
    ''' 13, 16, 19, 20, 21 and 24 always do so, and row 1 only when ProductAutoListHelp is 1. Both
    ''' tax rows use the same TAX list. The list is handed sprProduct_KeyPress, so Enter inside it
    ''' runs the same jump logic as Enter in the grid.
    ''' </summary>
    Private Sub sprProduct_EditChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles sprProduct.EditChange
        Try
            If e.Row = 1 Or e.Row = 5 Or e.Row = 6 Or e.Row = 10 Or e.Row = 13 Or e.Row = 16 Or e.Row = 19 Or e.Row = 20 Or e.Row = 21 Or e.Row = 24 Then
                Dim r, i As Integer
                Dim leftPos, topPos, heightPos As Integer
                ' topPos counts visible rows up to and including the active row, starting from -2.
                ' It then subtracts the first row in view, scales by 20 pixels and lifts by 8. For
                ' example, if the active row is the fourth visible row and the view starts at row
                ' 0: topPos is -2+4=2, heightPos is 40 and the list top is 32. Hidden rows are
                ' skipped so that the list lines up with what is drawn.
                topPos = -2
                For r = 0 To sprProduct.ActiveSheet.RowCount - 1
                    If sprProduct.ActiveSheet.Rows(r).Visible Then
                        If r = sprProduct.ActiveSheet.ActiveRowIndex Then
                            topPos = topPos + 1
                            Exit For
                        Else
                            topPos = topPos + 1
                        End If
                    End If
                Next
                heightPos = topPos - sprProduct.GetViewportTopRow(0)
                heightPos = heightPos * 20
                topPos = heightPos - 8
                ' leftPos is the total width of the columns left of the active one, plus the
                ' grid's Left, so the list opens under the value column.
                For i = 0 To sprProduct.ActiveSheet.ActiveColumnIndex - 1
                    leftPos = leftPos + sprProduct.ActiveSheet.Columns(i).Width
                Next
                leftPos = leftPos + sprProduct.Left
                If e.Row = 5 Then
                    ShowAutoSuggestBox4Spread(Me, sprProduct, CShort(topPos), CShort(leftPos), AUTOLISTMASTER.DIVISION, e.Row, False, AddressOf sprProduct_KeyPress, Nothing, Nothing, True, ORIENTATION.VERTICAL, Nothing, Nothing, "", False, TaxType.All)
                ElseIf e.Row = 6 Then
                    ShowAutoSuggestBox4Spread(Me, sprProduct, CShort(topPos), CShort(leftPos), AUTOLISTMASTER.UNITDESC, e.Row, False, AddressOf sprProduct_KeyPress, Nothing, Nothing, True, ORIENTATION.VERTICAL, Nothing, Nothing, "", False, TaxType.All)
                ElseIf e.Row = 10 Then
                    ShowAutoSuggestBox4Spread(Me, sprProduct, CShort(topPos), CShort(leftPos), AUTOLISTMASTER.LOCATION, e.Row, False, AddressOf sprProduct_KeyPress, Nothing, Nothing, True, ORIENTATION.VERTICAL, Nothing, Nothing, "", False, TaxType.All)
                ElseIf e.Row = 13 Then
                    ShowAutoSuggestBox4Spread(Me, sprProduct, CShort(topPos), CShort(leftPos), AUTOLISTMASTER.TAX, e.Row, False, AddressOf sprProduct_KeyPress, Nothing, Nothing, True, ORIENTATION.VERTICAL, Nothing, Nothing, "", False, TaxType.All)
                ElseIf e.Row = 16 Then
                    ShowAutoSuggestBox4Spread(Me, sprProduct, CShort(topPos), CShort(leftPos), AUTOLISTMASTER.TAX, e.Row, False, AddressOf sprProduct_KeyPress, Nothing, Nothing, True, ORIENTATION.VERTICAL, Nothing, Nothing, "", False, TaxType.All)
                ElseIf e.Row = 19 Then
                    ShowAutoSuggestBox4Spread(Me, sprProduct, CShort(topPos), CShort(leftPos), AUTOLISTMASTER.CATEGORYMASTER, e.Row, False, AddressOf sprProduct_KeyPress, Nothing, Nothing, True, ORIENTATION.VERTICAL, Nothing, Nothing, "", False, TaxType.All)
                ElseIf e.Row = 20 Then
                    ShowAutoSuggestBox4Spread(Me, sprProduct, CShort(topPos), CShort(leftPos), AUTOLISTMASTER.SUBCATEGORY, e.Row, False, AddressOf sprProduct_KeyPress, Nothing, Nothing, True, ORIENTATION.VERTICAL, Nothing, Nothing, "", False, TaxType.All)
                ElseIf e.Row = 21 Then
                    ShowAutoSuggestBox4Spread(Me, sprProduct, CShort(topPos), CShort(leftPos), AUTOLISTMASTER.SUBCLASS, e.Row, False, AddressOf sprProduct_KeyPress, Nothing, Nothing, True, ORIENTATION.VERTICAL, Nothing, Nothing, "", False, TaxType.All)

                ElseIf e.Row = 24 Then
                    ShowAutoSuggestBox4Spread(Me, sprProduct, CShort(topPos), CShort(leftPos), AUTOLISTMASTER.PACKING, e.Row, False, AddressOf sprProduct_KeyPress, Nothing, Nothing, True, ORIENTATION.VERTICAL, Nothing, Nothing, "", False, TaxType.All)
                ElseIf e.Row = 1 And ProductAutoListHelp = 1 Then
                    ShowAutoSuggestBox4Spread(Me, sprProduct, CShort(topPos), CShort(leftPos), AUTOLISTMASTER.PRODUCT, e.Row, False, AddressOf sprProduct_KeyPress, Nothing, Nothing, False, ORIENTATION.VERTICAL, Nothing, Nothing, "", False, TaxType.All)
                    ' If the name cell is still empty after the list call and IsShowing is False,
                    ' the cell is reset to a fresh replace-mode edit with Text and Tag cleared,
                    ' and the focus indicator is redrawn.
                    If sprProduct.ActiveSheet.Cells(e.Row, e.Column).Text = "" Then
                        If Not IsShowing Then
                            sprProduct.EditModePermanent = False
                            sprProduct.EditModeReplace = True
                            sprProduct.ActiveSheet.SetActiveCell(e.Row, e.Column)
                            sprProduct.ActiveSheet.Cells(e.Row, e.Column).Text = ""
                            sprProduct.ActiveSheet.Cells(e.Row, e.Column).Text = ""
                            sprProduct.ActiveSheet.Cells(e.Row, e.Column).Tag = ""
                            sprProduct.Focus()
                            Util.SetFocusIndicator(sprProduct)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            DevMessageBox.Show(Me, FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Runs each time the grid gains focus and rereads the Modify PU/SU option. A value of 0 locks
    ''' unit rows 11 and 14, leaving them at the defaults or PD values set by Load.
    ''' </summary>
    Private Sub sprProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles sprProduct.Enter
        Try
            SetFocusIndicator(sprProduct)
            If Val(GetOptionParameter(TypeOfOption.Billing, "Modify PU/SU", False, False, Nothing, Nothing, Nothing)) = 0 Then
                sprProduct.ActiveSheet.Cells(11, 1).Locked = True
                sprProduct.ActiveSheet.Cells(11, 1).CanFocus = False
                sprProduct.ActiveSheet.Cells(14, 1).Locked = True
                sprProduct.ActiveSheet.Cells(14, 1).CanFocus = False
            End If

        Catch ex As Exception
            DevMessageBox.Show(Me, FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' The Apps key opens the lookup list for the active row on demand; rows 1 and 24 have no case
    ''' here. Escape repeats the cancel steps. Exceptions in this handler are dropped without a
    ''' message.
    ''' </summary>
    Private Sub sprProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles sprProduct.KeyDown
        Try
            If e.KeyCode = Keys.Apps Then
                Dim i As Integer
                Dim leftPos, topPos As Integer
                Dim lft As Integer
                Dim spr As FarPoint.Win.Spread.FpSpread = DirectCast(sender, FarPoint.Win.Spread.FpSpread)
                ' Unlike EditChange, this position uses the raw row index, hidden rows included,
                ' at 20.5 pixels per row, offset from the grid's Top. For example, row 5 with the
                ' view at row 0 gives Top+102.5, and the Integer assignment rounds it.
                topPos = sprProduct.ActiveSheet.ActiveRowIndex - sprProduct.GetViewportTopRow(0)
                topPos = sprProduct.Top + (topPos * 20.5)
                lft = topPos
                For i = 0 To sprProduct.ActiveSheet.ActiveColumnIndex - 1
                    leftPos = leftPos + sprProduct.ActiveSheet.Columns(i).Width
                Next
                leftPos = leftPos + sprProduct.Left + 5
                Select Case spr.ActiveSheet.ActiveRowIndex
                    Case 5
                        HandleList(sender, e, True, AUTOLISTMASTER.DIVISION, spr, Nothing, Me, CShort(topPos), CShort(leftPos), 0)
                    Case 6
                        HandleList(sender, e, True, AUTOLISTMASTER.UNITDESC, spr, Nothing, Me, CShort(topPos), CShort(leftPos), 0)
                    Case 10
                        HandleList(sender, e, True, AUTOLISTMASTER.LOCATION, spr, Nothing, Me, CShort(topPos), CShort(leftPos), 0)
                    Case 13
                        HandleList(sender, e, True, AUTOLISTMASTER.TAX, spr, Nothing, Me, CShort(topPos), CShort(leftPos), 0)
                    Case 16
                        HandleList(sender, e, True, AUTOLISTMASTER.TAX, spr, Nothing, Me, CShort(topPos), CShort(leftPos), 0)
                    Case 19
                        HandleList(sender, e, True, AUTOLISTMASTER.CATEGORYMASTER, spr, Nothing, Me, CShort(topPos), CShort(leftPos), 0)
                    Case 20
                        HandleList(sender, e, True, AUTOLISTMASTER.SUBCATEGORY, spr, Nothing, Me, CShort(topPos), CShort(leftPos), 0)
                    Case 21
                        HandleList(sender, e, True, AUTOLISTMASTER.SUBCLASS, spr, Nothing, Me, CShort(topPos), CShort(leftPos), 0)
                End Select
            ElseIf e.KeyCode = Keys.Escape Then
                NewProductbatch = Nothing
                If Not ActivesprCtrl Is Nothing Then
                    ActivesprCtrl.ActiveSheet.SetActiveCell(ActiveRow, ActiveColumn)
                    ActivesprCtrl.Focus()
                End If
                Me.Dispose()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Enter on division, unit, location or tax rows jumps to the next visible row, but only once a
    ''' value has been picked. Other rows get the grid's normal Enter handling.
    ''' </summary>
    Private Sub sprProduct_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles sprProduct.KeyPress
        Try
            If Asc(e.KeyChar) = 13 Then
                Dim i, first As Integer
                If sprProduct.ActiveSheet.ActiveRowIndex = 5 Or sprProduct.ActiveSheet.ActiveRowIndex = 6 Or sprProduct.ActiveSheet.ActiveRowIndex = 10 Or sprProduct.ActiveSheet.ActiveRowIndex = 13 Or sprProduct.ActiveSheet.ActiveRowIndex = 16 Then
                    ' first stays 0 when no later row is visible, and the jump then goes to row 0.
                    For i = sprProduct.ActiveSheet.ActiveRowIndex + 1 To sprProduct.ActiveSheet.RowCount - 1
                        If sprProduct.ActiveSheet.Rows(i).Visible Then
                            first = i
                            Exit For
                        End If
                    Next
                    ' Division row 5 counts as picked when its Tag is non-empty. Unit, location
                    ' and tax rows need a numeric Tag above 0, so text typed without choosing from
                    ' the list keeps the cursor in place.
                    If sprProduct.ActiveSheet.ActiveRowIndex = 5 Or sprProduct.ActiveSheet.ActiveRowIndex = 19 Or sprProduct.ActiveSheet.ActiveRowIndex = 20 Or sprProduct.ActiveSheet.ActiveRowIndex = 21 Then
                        If sprProduct.ActiveSheet.Cells(sprProduct.ActiveSheet.ActiveRowIndex, 1).Tag <> "" Then
                            sprProduct.ActiveSheet.SetActiveCell(first, 1)
                            sprProduct.Focus()
                            KeyCheck = False
                        End If
                    Else
                        If Val(sprProduct.ActiveSheet.Cells(sprProduct.ActiveSheet.ActiveRowIndex, 1).Tag) > 0 Then
                            sprProduct.ActiveSheet.SetActiveCell(first, 1)
                            sprProduct.Focus()
                            KeyCheck = False
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            DevMessageBox.Show(Me, FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub sprProduct_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles sprProduct.KeyUp
        Try
            ' Only column 1 of the last visible row, found by GetLastRowcount, with Tab or Enter
            ' moves on to OK, and only on the second such key-up. The first one only arms
            ' KeyCheck.
            If sprProduct.ActiveSheet.ActiveColumnIndex = 1 And sprProduct.ActiveSheet.ActiveRowIndex = GetLastRowcount(sprProduct) And (e.KeyCode = Keys.Tab Or e.KeyCode = Keys.Enter) Then
                If Not KeyCheck Then
                    KeyCheck = True
                    Exit Sub
                Else
                    btnOk.Focus()
                    KeyCheck = False
                End If
            End If
        Catch ex As Exception
            DevMessageBox.Show(Me, FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the focus indicator that sprProduct_Enter drew.
    ''' </summary>
    Private Sub sprProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles sprProduct.Leave
        Try
            Util.ReSetFocusIndicator(sprProduct)
        Catch ex As Exception
            DevMessageBox.Show(Me, FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the product. It first runs the grid checks, each of which shows a message, activates
    ''' the offending cell and exits before any database work. It then opens a connection and
    ''' transaction and writes the records. Any exception rolls the transaction back and is shown,
    ''' and the Finally always closes the connection. An exit after a duplicate check also rolls
    ''' back first.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim Params As MyParameterCollection
        Dim Tran As IDbTransaction
        Dim Con As IDbConnection
        Dim lastbillno As Integer
        Dim i As Integer
        Dim ExpiryDateAdvCheck As Boolean
        Try
            If sprProduct.ActiveSheet.Cells(1, 1).Text = "" Then
                DevMessageBox.Show("Enter a valid Product Name", "New Product", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                sprProduct.ActiveSheet.SetActiveCell(1, 1)
                sprProduct.Focus()
                Exit Sub
            End If
            ' Column 2 holds the mandatory flag. A non-zero Val there makes an empty value, or for
            ' lookups an empty or zero Tag, block saving.
            If Not Val(sprProduct.ActiveSheet.Cells(2, 2).Text) = 0 Then
                If sprProduct.ActiveSheet.Cells(2, 1).Text = "" Then
                    DevMessageBox.Show("Enter a valid Alternate Product Code", "New Product", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    sprProduct.ActiveSheet.SetActiveCell(2, 1)
                    sprProduct.Focus()
                    Exit Sub
                End If
            End If
            If Not Val(sprProduct.ActiveSheet.Cells(5, 2).Text) = 0 Then
                If sprProduct.ActiveSheet.Cells(5, 1).Text = "" Or sprProduct.ActiveSheet.Cells(5, 1).Tag = "" Then
                    DevMessageBox.Show("Select a valid Division", "New Product", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    sprProduct.ActiveSheet.SetActiveCell(5, 1)
                    sprProduct.Focus()
                    Exit Sub
                End If
            End If
            If Not Val(sprProduct.ActiveSheet.Cells(6, 2).Text) = 0 Then
                If sprProduct.ActiveSheet.Cells(6, 1).Text = "" Or Val(sprProduct.ActiveSheet.Cells(6, 1).Tag) = 0 Then
                    DevMessageBox.Show("Select a valid Unit Description ", "New Product", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    sprProduct.ActiveSheet.SetActiveCell(6, 1)
                    sprProduct.Focus()
                    Exit Sub
                End If
            End If
            ' Load never writes column 2 of rows 19-21, so the sheet's own content there decides
            ' whether category, subcategory and subclass are required.
            If Not Val(sprProduct.ActiveSheet.Cells(19, 2).Text) = 0 Then
                If sprProduct.ActiveSheet.Cells(19, 1).Text = "" Or sprProduct.ActiveSheet.Cells(19, 1).Tag = "" Then
                    DevMessageBox.Show("Select a valid Department", "New Product", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    sprProduct.ActiveSheet.SetActiveCell(19, 2)
                    sprProduct.Focus()
                    Exit Sub
                End If
            End If
            If Not Val(sprProduct.ActiveSheet.Cells(20, 2).Text) = 0 Then
                If sprProduct.ActiveSheet.Cells(20, 1).Text = "" Or sprProduct.ActiveSheet.Cells(20, 1).Tag = "" Then
                    DevMessageBox.Show("Select a valid Class", "New Product", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    sprProduct.ActiveSheet.SetActiveCell(20, 2)
                    sprProduct.Focus()
                    Exit Sub
                End If
            End If
            If Not Val(sprProduct.ActiveSheet.Cells(21, 2).Text) = 0 Then
                If sprProduct.ActiveSheet.Cells(21, 1).Text = "" Or sprProduct.ActiveSheet.Cells(21, 1).Tag = "" Then
                    DevMessageBox.Show("Select a valid SubClass", "New Product", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    sprProduct.ActiveSheet.SetActiveCell(21, 2)
                    sprProduct.Focus()
                    Exit Sub
                End If
            End If
            Dim ReturnExpiryCheck As Boolean
            ' Expiry checks apply only when ReturnExpiryDate_Check is on and an expiry is entered.
            ' They compare against the server date from GetDate, not the local clock.
            ReturnExpiryCheck = GetOptionParameter(TypeOfOption.Product, "ReturnExpiryDate_Check", True, False, Nothing, Nothing, Nothing)
            ExpiryDateAdvCheck = CBool(CLng(Val(GetOptionParameter(TypeOfOption.Product, "Advanced Expiry Check", False, False, Nothing, Nothing, Nothing))))
            Dim ServerGivenTime As Date = GetDate(Nothing, Nothing, "")

            With sprProduct.ActiveSheet
                If ReturnExpiryCheck Then
                    If Not .Cells(9, 1).Text = "" Then
                        If .Cells(9, 1).Value < ServerGivenTime Then
                            DevMessageBox.Show(Me, "Already Expired", "New Product", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                            .SetActiveCell(9, 1)
                            sprProduct.Focus()
                            Exit Sub
                        ElseIf DateDiff(DateInterval.Month, ServerGivenTime, CDate(.Cells(9, 1).Value)) <= -ExpiryDateAdvCheck Then
                            DevMessageBox.Show(Me, "Already Expired", "New Product", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                            .SetActiveCell(9, 1)
                            sprProduct.Focus()
                            Exit Sub
                        End If
                    End If
                End If
            End With
            ' Price checks that run only in FormMode 2. The purchase price must be positive, and
            ' it may not exceed the MRP.
            If FormMode = 2 Then
                If Val(sprProduct.ActiveSheet.Cells(12, 1).Text) <= 0 Then
                    DevMessageBox.Show(Me, "Purchase Price Should be Greater than Zero", "New Product", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    sprProduct.ActiveSheet.SetActiveCell(12, 1)
                    sprProduct.Focus()
                    Exit Sub
                Else
                    Dim DS1 As New DataSet
                    DS1 = Util.GetDataSet4Query("select ParameterValue  from mastersettings where FormID=2 and fieldid=47", UserCon, Nothing)
                    If DS1.Tables.Count > 0 Then
                        If DS1.Tables(0).Rows.Count > 0 Then
                            If Val(DS1.Tables(0).Rows(0).Item("ParameterValue")) = 0 Then
                                ' Compares the price per purchase unit with the sale price,
                                ' treating a unit of 0 as 1 to avoid dividing by zero. For
                                ' example, a purchase price of 120 for 10 units gives 12, which
                                ' fails against a sale price of 10. The check runs only when that
                                ' master setting row exists and is 0.
                                If (Val(sprProduct.ActiveSheet.Cells(12, 1).Text) / IIf(Val(sprProduct.ActiveSheet.Cells(11, 1).Text) = 0, 1, Val(sprProduct.ActiveSheet.Cells(11, 1).Text))) > Val(sprProduct.ActiveSheet.Cells(15, 1).Text) Then
                                    DevMessageBox.Show(Me, "Purchase Price Should be Less than Saleprice ", "New Product", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                                    sprProduct.ActiveSheet.SetActiveCell(12, 1)
                                    sprProduct.Focus()
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If
                    If Val(sprProduct.ActiveSheet.Cells(17, 1).Text) < Val(sprProduct.ActiveSheet.Cells(12, 1).Text) Then
                        DevMessageBox.Show(Me, "MRP must not be less than Purchase Price", "New Product", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        sprProduct.ActiveSheet.SetActiveCell(17, 1)
                        sprProduct.Focus()
                        Exit Sub
                    End If
                End If
            End If
            ' Without UOM, both tax rows need a numeric Tag above 0, which only a lookup choice or
            ' Load's tax match provides.
            If UOMBased = 0 Then
                If Val(sprProduct.ActiveSheet.Cells(13, 1).Tag) = 0 Then
                    DevMessageBox.Show(Me, "Select a Valid Purchase Tax", "New Product", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    sprProduct.ActiveSheet.SetActiveCell(13, 1)
                    sprProduct.Focus()
                    Exit Sub
                End If
                If Val(sprProduct.ActiveSheet.Cells(16, 1).Tag) = 0 Then
                    DevMessageBox.Show(Me, "Select a Valid Sales Tax", "New Product", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    sprProduct.ActiveSheet.SetActiveCell(16, 1)
                    sprProduct.Focus()
                    Exit Sub
                End If
            End If
            If Val(sprProduct.ActiveSheet.Cells(15, 1).Text) <= 0 Then
                DevMessageBox.Show(Me, "Sale Price should be Greater than Zero", "New Product", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                sprProduct.ActiveSheet.SetActiveCell(15, 1)
                sprProduct.Focus()
                Exit Sub
            End If
            If Val(sprProduct.ActiveSheet.Cells(17, 1).Text) < Val(sprProduct.ActiveSheet.Cells(15, 1).Text) Then
                DevMessageBox.Show(Me, "MRP must not be less than salePrice", "New Product", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                sprProduct.ActiveSheet.SetActiveCell(17, 1)
                sprProduct.Focus()
                Exit Sub
            End If
            ' Every insert and update below shares Con and Tran, so a failure anywhere undoes the
            ' product, barcode, batch and stock records together.
            Con = GetConnection()
            Con.Open()

            Tran = Con.BeginTransaction(IsolationLevel.ReadCommitted)
            Dim ProductCode As Integer
            ' A locked code cell means the code is generated now, inside the transaction. An
            ' editable cell means the typed code is used after checking that it is free.
            If sprProduct.ActiveSheet.Cells(0, 1).Locked Then
                ProductCode = Val(Fennoren.DShopaid.Data4Sql.Product.GetLastProductCode(Con, Tran)) + 1
            Else
                ProductCode = Val(sprProduct.ActiveSheet.Cells(0, 1).Text)
                Try
                    ' Constructing Product with a where clause succeeds only when a matching row
                    ' exists, so success means the code is taken. ProductNotFoundException is the
                    ' normal "free" outcome and is swallowed.
                    Dim p As New Fennoren.DShopaid.Data4Sql.Product("ProductCode=" & ProductCode, Con, Tran, False)
                    Tran.Rollback()
                    DevMessageBox.Show(Me, "Already Exists", "New Product", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    sprProduct.ActiveSheet.SetActiveCell(0, 1)
                    sprProduct.Focus()
                    Exit Sub
                Catch ex As Fennoren.DShopaid.ProductNotFoundException

                End Try
            End If
            Try


                ' Alternate code uniqueness is enforced only when
                ' AllowDuplicationAlternateProductCode is off. A found row and
                ' ProductOverflowException are both handled as "already exists", and single quotes
                ' are doubled before building the condition.
                If Not sprProduct.ActiveSheet.Cells(2, 1).Text = "" Then
                    If Not CBool(GetOptionParameter(TypeOfOption.Maintenance, "AllowDuplicationAlternateProductCode", True, False, Nothing, Nothing, Nothing)) Then
                        Dim p As New Fennoren.DShopaid.Data4Sql.Product("AlternateProductCode='" & Replace(sprProduct.ActiveSheet.Cells(2, 1).Text, "'", "''") & "'", Con, Tran, False)
                        Tran.Rollback()
                        DevMessageBox.Show(Me, "Alt. Code Already Exists", "New Product", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        sprProduct.ActiveSheet.SetActiveCell(2, 1)
                        sprProduct.Focus()
                        Exit Sub
                    End If
                End If
            Catch ex As Fennoren.DShopaid.ProductNotFoundException

            Catch ex As Fennoren.DShopaid.ProductOverflowException
                Tran.Rollback()
                DevMessageBox.Show(Me, "Alt. Code Already Exists", "New Product", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                sprProduct.ActiveSheet.SetActiveCell(2, 1)
                sprProduct.Focus()
                Exit Sub
            End Try
            ' Barcode uniqueness is checked only when the barcode row is visible and non-blank.
            ' BarcodeNotFoundException means the barcode is free.
            If sprProduct.ActiveSheet.Rows(18).Visible Then
                If Not Trim(sprProduct.ActiveSheet.Cells(18, 1).Text) = "" Then

                    Try
                        Dim p As New Fennoren.DShopaid.Data4Sql.Barcode("Barcode='" & Replace(sprProduct.ActiveSheet.Cells(18, 1).Text, "'", "''") & "'", Con, Tran, False)
                        Tran.Rollback()
                        DevMessageBox.Show(Me, "BarCode Already Exists", "New Product", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        sprProduct.ActiveSheet.SetActiveCell(18, 1)
                        sprProduct.Focus()
                        Exit Sub
                    Catch ex As Fennoren.DShopaid.BarcodeNotFoundException

                    End Try
                End If
            End If
            Try
                CharCase = Val(GetOptionParameter(TypeOfOption.PickList, "TypeofCharCaseUsedinMasters", True, False, Nothing, Nothing, Nothing))
            Catch ex As Exception
                CharCase = 0
            End Try
            ' The new product is built on the open transaction. Fields whose grid cell is empty,
            ' or whose lookup Tag is empty, are left at the object's own defaults.
            Dim p1 As New Fennoren.DShopaid.Data4Sql.Product(Con, Tran)
            p1.ProductCode = ProductCode
            p1.ProductName = IIf(CharCase = 1, UCase(sprProduct.ActiveSheet.Cells(1, 1).Text), sprProduct.ActiveSheet.Cells(1, 1).Text)

            If Not sprProduct.ActiveSheet.Cells(2, 1).Text = "" Then
                p1.AlternateProductCode = sprProduct.ActiveSheet.Cells(2, 1).Text
            End If
            p1.ScheduleCode = sprProduct.ActiveSheet.Cells(3, 1).Value
            p1.ProductType = sprProduct.ActiveSheet.Cells(4, 1).Value
            If (sprProduct.ActiveSheet.Cells(5, 1).Tag <> "") And (Not sprProduct.ActiveSheet.Cells(5, 1).Text = "") Then
                p1.DivisionCode = sprProduct.ActiveSheet.Cells(5, 1).Tag
            End If
            If Val(sprProduct.ActiveSheet.Cells(6, 1).Tag) > 0 And (Not (sprProduct.ActiveSheet.Cells(6, 1).Text = "")) Then
                p1.UnitDescription = sprProduct.ActiveSheet.Cells(6, 1).Text
            End If
            ' Both units come from row 14, with 0 becoming 1. Row 11 does not feed the product
            ' record.
            With sprProduct.ActiveSheet
                p1.PurchaseUnit = 1
                If Val(.Cells(14, 1).Text) = 0 Then
                    p1.SaleUnit = 1
                Else
                    p1.SaleUnit = Val(.Cells(14, 1).Text)
                    p1.PurchaseUnit = Val(.Cells(14, 1).Text)
                End If
            End With
            p1.PurchasePrice = Val(sprProduct.ActiveSheet.Cells(12, 1).Text)
            p1.SalePrice = Val(sprProduct.ActiveSheet.Cells(15, 1).Text)
            p1.MRP = Val(sprProduct.ActiveSheet.Cells(17, 1).Text)
            ' The creation date is the server date formatted as dd/MM/yy text.
            p1.CreationDate = Format(GetDate(Nothing, Nothing, ""), "dd/MM/yy")
            p1.CreatedbyUser = UserName
            ' This option sets an initial value, but a non-null BatchAndExpiryCompulsory row in
            ' the defaults loop below runs later and overrides it.
            p1.BatchAndExpiryCompulsory = GetOptionParameter(TypeOfOption.Maintenance, "CompulsoryBatchForNewProduct", True, False, Nothing, Nothing, Nothing)
            If (sprProduct.ActiveSheet.Cells(19, 1).Tag <> "") And (Not (sprProduct.ActiveSheet.Cells(19, 1).Text = "")) Then
                p1.CategoryCode = sprProduct.ActiveSheet.Cells(19, 1).Tag
            End If
            If (sprProduct.ActiveSheet.Cells(20, 1).Tag <> "") And (Not (sprProduct.ActiveSheet.Cells(20, 1).Text = "")) Then
                p1.SubCategory = sprProduct.ActiveSheet.Cells(20, 1).Tag
            End If
            If (sprProduct.ActiveSheet.Cells(21, 1).Tag <> "") And (Not (sprProduct.ActiveSheet.Cells(21, 1).Text = "")) Then
                p1.Subclasscode = sprProduct.ActiveSheet.Cells(21, 1).Tag
            End If
            ' The Reports option chooses the target fields for rows 22 and 23. A value of 0 stores
            ' them as the minimum and maximum stock levels; any other value stores them as the
            ' computed min and max.
            If GetOptionParameter(TypeOfOption.Reports, "Min Max Stock in Product Brief", True, False, Nothing, Nothing, Nothing) = 0 Then
                p1.MinimumStockLevel = Val(sprProduct.ActiveSheet.Cells(22, 1).Text)
                p1.MaximumStockLevel = Val(sprProduct.ActiveSheet.Cells(23, 1).Text)
            Else
                p1.ComputedMinStock = Val(sprProduct.ActiveSheet.Cells(22, 1).Text)
                p1.ComputedMaxStock = Val(sprProduct.ActiveSheet.Cells(23, 1).Text)
            End If
            If (sprProduct.ActiveSheet.Cells(24, 1).Tag <> "") And (Not (sprProduct.ActiveSheet.Cells(24, 1).Text = "")) Then
                p1.PackingCode = sprProduct.ActiveSheet.Cells(24, 1).Tag
            End If
            If Not Trim(sprProduct.ActiveSheet.Cells(25, 1).Text) = "" Then
                p1.PackageInformation = sprProduct.ActiveSheet.Cells(25, 1).Text
            End If
            Dim dsDefault As New DataSet
            ' Applies default product flags from the settings procedure. FieldName is matched
            ' case-insensitively through UCase, DBNull values are skipped, and names not listed
            ' are ignored.
            dsDefault = GetDataSet4SP("dsp_GetDefaultvaluesforcombo", Params, UserCon, Nothing)
            For i = 0 To dsDefault.Tables(0).Rows.Count - 1
                Select Case UCase(dsDefault.Tables(0).Rows(i).Item("FieldName"))

                    Case UCase("TaxId")
                        If Not IsDBNull(dsDefault.Tables(0).Rows(i).Item("ParameterValue")) Then
                            p1.TaxId = dsDefault.Tables(0).Rows(i).Item("ParameterValue")
                        End If

                    Case UCase("StockType")
                        If Not IsDBNull(dsDefault.Tables(0).Rows(i).Item("ParameterValue")) Then
                            p1.StockType = dsDefault.Tables(0).Rows(i).Item("ParameterValue")
                        End If

                    Case UCase("AllowFractions")
                        If Not IsDBNull(dsDefault.Tables(0).Rows(i).Item("ParameterValue")) Then
                            p1.AllowFractions = dsDefault.Tables(0).Rows(i).Item("ParameterValue")
                        End If

                    Case UCase("FreeScheme")
                        If Not IsDBNull(dsDefault.Tables(0).Rows(i).Item("ParameterValue")) Then
                            p1.FreeScheme = dsDefault.Tables(0).Rows(i).Item("ParameterValue")
                        End If

                    Case UCase("ProtectedProducts")
                        If Not IsDBNull(dsDefault.Tables(0).Rows(i).Item("ParameterValue")) Then
                            p1.ProtectedProducts = dsDefault.Tables(0).Rows(i).Item("ParameterValue")
                        End If

                    Case UCase("ResaleTaxApplicable")
                        If Not IsDBNull(dsDefault.Tables(0).Rows(i).Item("ParameterValue")) Then
                            p1.ResaleTaxApplicable = dsDefault.Tables(0).Rows(i).Item("ParameterValue")
                        End If

                    Case UCase("UnitBasedBilling")
                        If Not IsDBNull(dsDefault.Tables(0).Rows(i).Item("ParameterValue")) Then
                            p1.UnitBasedBilling = dsDefault.Tables(0).Rows(i).Item("ParameterValue")
                        End If

                    Case UCase("AcceptRate")
                        If Not IsDBNull(dsDefault.Tables(0).Rows(i).Item("ParameterValue")) Then
                            p1.AcceptRate = dsDefault.Tables(0).Rows(i).Item("ParameterValue")
                        End If

                    Case UCase("CashDiscountEligibility")
                        If Not IsDBNull(dsDefault.Tables(0).Rows(i).Item("ParameterValue")) Then
                            p1.CashDiscountEligibility = dsDefault.Tables(0).Rows(i).Item("ParameterValue")
                        End If

                    Case UCase("AllowDirectInward")
                        If Not IsDBNull(dsDefault.Tables(0).Rows(i).Item("ParameterValue")) Then
                            p1.AllowDirectInward = dsDefault.Tables(0).Rows(i).Item("ParameterValue")
                        End If

                    Case UCase("BatchAndExpiryCompulsory")
                        If Not IsDBNull(dsDefault.Tables(0).Rows(i).Item("ParameterValue")) Then
                            p1.BatchAndExpiryCompulsory = dsDefault.Tables(0).Rows(i).Item("ParameterValue")
                        End If

                    Case UCase("DoNotCheckStock")
                        If Not IsDBNull(dsDefault.Tables(0).Rows(i).Item("ParameterValue")) Then
                            p1.DoNotCheckStock = dsDefault.Tables(0).Rows(i).Item("ParameterValue")
                        End If

                    Case UCase("PriceChange")
                        If Not IsDBNull(dsDefault.Tables(0).Rows(i).Item("ParameterValue")) Then
                            p1.PriceChange = dsDefault.Tables(0).Rows(i).Item("ParameterValue")
                        End If

                    Case UCase("CtrlOrDCtrlProduct")
                        If Not IsDBNull(dsDefault.Tables(0).Rows(i).Item("ParameterValue")) Then
                            p1.CtrlOrDCtrlProduct = dsDefault.Tables(0).Rows(i).Item("ParameterValue")
                        End If

                    Case UCase("AllowExpiryClaim")
                        If Not IsDBNull(dsDefault.Tables(0).Rows(i).Item("ParameterValue")) Then
                            p1.AllowExpiryClaim = dsDefault.Tables(0).Rows(i).Item("ParameterValue")
                        End If

                    Case UCase("FreeSchemeBasedon")
                        If Not IsDBNull(dsDefault.Tables(0).Rows(i).Item("ParameterValue")) Then
                            p1.FreeSchemeBasedon = dsDefault.Tables(0).Rows(i).Item("ParameterValue")
                        End If

                    Case UCase("DoNotCheckCostInBill")
                        If Not IsDBNull(dsDefault.Tables(0).Rows(i).Item("ParameterValue")) Then
                            p1.DoNotCheckCostInBill = dsDefault.Tables(0).Rows(i).Item("ParameterValue")
                        End If

                    Case UCase("ProductRemark")
                        If Not IsDBNull(dsDefault.Tables(0).Rows(i).Item("ParameterValue")) Then
                            p1.ProductRemark = dsDefault.Tables(0).Rows(i).Item("ParameterValue")
                        End If

                    Case UCase("IsMatrixProduct")
                        If Not IsDBNull(dsDefault.Tables(0).Rows(i).Item("ParameterValue")) Then
                            p1.IsMatrixProduct = dsDefault.Tables(0).Rows(i).Item("ParameterValue")
                        End If

                    Case UCase("DonotPrintBarcode")
                        If Not IsDBNull(dsDefault.Tables(0).Rows(i).Item("ParameterValue")) Then
                            p1.DonotPrintBarcode = dsDefault.Tables(0).Rows(i).Item("ParameterValue")
                        End If

                    Case UCase("ProductLevelDiscount")
                        If Not IsDBNull(dsDefault.Tables(0).Rows(i).Item("ParameterValue")) Then
                            p1.ProductLevelDiscount = dsDefault.Tables(0).Rows(i).Item("ParameterValue")
                        End If

                    Case UCase("ReworkSalePrice")
                        If Not IsDBNull(dsDefault.Tables(0).Rows(i).Item("ParameterValue")) Then
                            p1.ReworkSalePrice = dsDefault.Tables(0).Rows(i).Item("ParameterValue")
                        End If

                    Case UCase("MultipleInput")
                        If Not IsDBNull(dsDefault.Tables(0).Rows(i).Item("ParameterValue")) Then
                            p1.MultipleInput = dsDefault.Tables(0).Rows(i).Item("ParameterValue")
                        End If

                    Case UCase("AllowNegativeStock")
                        If Not IsDBNull(dsDefault.Tables(0).Rows(i).Item("ParameterValue")) Then
                            p1.AllowNegativeStock = dsDefault.Tables(0).Rows(i).Item("ParameterValue")
                        End If

                    Case UCase("ProductDiscountEligibility")
                        If Not IsDBNull(dsDefault.Tables(0).Rows(i).Item("ParameterValue")) Then
                            p1.ProductDiscountEligibility = dsDefault.Tables(0).Rows(i).Item("ParameterValue")
                        End If

                    Case UCase("HasProductOrderAttribute")
                        If Not IsDBNull(dsDefault.Tables(0).Rows(i).Item("ParameterValue")) Then
                            p1.HasProductOrderAttribute = dsDefault.Tables(0).Rows(i).Item("ParameterValue")
                        End If

                    Case UCase("IsGiftVoucherProducts")
                        If Not IsDBNull(dsDefault.Tables(0).Rows(i).Item("ParameterValue")) Then
                            p1.IsGiftVoucherProducts = dsDefault.Tables(0).Rows(i).Item("ParameterValue")
                        End If

                    Case UCase("AcceptRange4SerialNumber")
                        If Not IsDBNull(dsDefault.Tables(0).Rows(i).Item("ParameterValue")) Then
                            p1.AcceptRange4SerialNumber = dsDefault.Tables(0).Rows(i).Item("ParameterValue")
                        End If

                    Case UCase("BarCodeFromWeighingMachine")
                        If Not IsDBNull(dsDefault.Tables(0).Rows(i).Item("ParameterValue")) Then
                            p1.BarCodeFromWeighingMachine = dsDefault.Tables(0).Rows(i).Item("ParameterValue")
                        End If

                    Case UCase("CheckCostInReturn")
                        If Not IsDBNull(dsDefault.Tables(0).Rows(i).Item("ParameterValue")) Then
                            p1.CheckCostInReturn = dsDefault.Tables(0).Rows(i).Item("ParameterValue")
                        End If

                    Case UCase("RateType")
                        If Not IsDBNull(dsDefault.Tables(0).Rows(i).Item("ParameterValue")) Then
                            p1.RateType = dsDefault.Tables(0).Rows(i).Item("ParameterValue")
                        End If

                    Case UCase("FrequentSaleProduct")
                        If Not IsDBNull(dsDefault.Tables(0).Rows(i).Item("ParameterValue")) Then
                            p1.FrequentSaleProduct = dsDefault.Tables(0).Rows(i).Item("ParameterValue")
                        End If

                    Case UCase("LooseQtyasNewBatch")
                        If Not IsDBNull(dsDefault.Tables(0).Rows(i).Item("ParameterValue")) Then
                            p1.LooseQtyasNewBatch = dsDefault.Tables(0).Rows(i).Item("ParameterValue")
                        End If

                    Case UCase("AllowSlabBilling")
                        If Not IsDBNull(dsDefault.Tables(0).Rows(i).Item("ParameterValue")) Then
                            p1.AllowSlabBilling = dsDefault.Tables(0).Rows(i).Item("ParameterValue")
                        End If

                    Case UCase("ProductTypeForProduction")
                        If Not IsDBNull(dsDefault.Tables(0).Rows(i).Item("ParameterValue")) Then
                            p1.ProductTypeForProduction = dsDefault.Tables(0).Rows(i).Item("ParameterValue")
                        End If

                    Case UCase("DefaultUnitType")
                        If Not IsDBNull(dsDefault.Tables(0).Rows(i).Item("ParameterValue")) Then
                            p1.DefaultUnitType = dsDefault.Tables(0).Rows(i).Item("ParameterValue")
                        End If

                    Case UCase("AcceptRemarksInBill")
                        If Not IsDBNull(dsDefault.Tables(0).Rows(i).Item("ParameterValue")) Then
                            p1.AcceptRemarksInBill = dsDefault.Tables(0).Rows(i).Item("ParameterValue")
                        End If

                    Case UCase("Classification")
                        If Not IsDBNull(dsDefault.Tables(0).Rows(i).Item("ParameterValue")) Then
                            p1.Classification = dsDefault.Tables(0).Rows(i).Item("ParameterValue")
                        End If

                    Case UCase("IsBundle")
                        If Not IsDBNull(dsDefault.Tables(0).Rows(i).Item("ParameterValue")) Then
                            p1.IsBundle = dsDefault.Tables(0).Rows(i).Item("ParameterValue")
                        End If

                    Case UCase("DailyStockEntry")
                        If Not IsDBNull(dsDefault.Tables(0).Rows(i).Item("ParameterValue")) Then
                            p1.DailyStockEntry = dsDefault.Tables(0).Rows(i).Item("ParameterValue")
                        End If


                End Select
            Next
            If UOMBased = 0 Then
                p1.PurchaseTaxCode = Val(sprProduct.ActiveSheet.Cells(13, 1).Tag)
                p1.SalesTaxCode = Val(sprProduct.ActiveSheet.Cells(16, 1).Tag)
            End If
            ' The product is written before ProductTrans, the barcode and the batch, each of which
            ' refers to it by ProductCode.
            p1.Update()
            ' Opening statistics row for the current month, with all stock and value fields zero.
            ' MonthOfStatistics is the server date formatted as the first day of the month.
            Dim trans As New Fennoren.DShopaid.Data4Sql.ProductTrans(Con, Tran)
            trans.ProductCode = ProductCode
            trans.OpeningStock = 0
            trans.MonthOfStatistics = Format(ServerGivenTime, "01/MM/yy")
            trans.StockInHand = 0
            trans.OpeningFreeStock = 0
            trans.OpeningStockValue = 0
            trans.OpeningStockVAT = 0
            trans.Update()
            ' The barcode is stored trimmed, while the earlier uniqueness check used the untrimmed
            ' text.
            If sprProduct.ActiveSheet.Rows(18).Visible Then
                If Not Trim(sprProduct.ActiveSheet.Cells(18, 1).Text) = "" Then

                    Dim bcode As New Fennoren.DShopaid.Data4Sql.Barcode(Con, Tran)
                    bcode.Barcode = Trim(sprProduct.ActiveSheet.Cells(18, 1).Text)
                    bcode.Productcode = ProductCode
                    bcode.CreatedDate = Format(GetDate(Nothing, Nothing, ""), "dd/MM/yy")
                    bcode.CreatedUser = UserName
                    bcode.Update()
                End If
            End If

            ' FormMode 1 writes a real batch. The batch code is the highest existing code plus
            ' one, read inside the same transaction.
            If FormMode = 1 Then
                With sprProduct.ActiveSheet
                    Dim b As New Fennoren.DShopaid.Data4Sql.Batch(Con, Tran)
                    Dim Condition As String
                    b.BatchCode = Fennoren.DShopaid.Data4Sql.Batch.GetLastBatchCode(Con, Tran) + 1
                    b.ProductCode = ProductCode
                    b.BatchDescription = .Cells(8, 1).Text

                    If Not .Cells(9, 1).Text = "" Then
                        b.ExpiryDate = CDate(.Cells(9, 1).Value)
                    End If

                    ' A location Tag that is empty or 0 falls back to the global LocationId.
                    If Val(.Cells(10, 1).Tag) = 0 Then
                        b.LocationId = LocationId
                    Else
                        b.LocationId = .Cells(10, 1).Tag
                    End If
                    ' The batch's purchase price is fixed at 0 here, and both units come from row
                    ' 14, with 0 becoming 1.
                    b.PurchaseUnit = 1
                    b.PurchasePrice = 0
                    b.PurchaseTaxCode = Val(.Cells(13, 1).Tag)
                    If Val(.Cells(14, 1).Text) = 0 Then
                        b.SaleUnit = 1
                    Else
                        b.SaleUnit = Val(.Cells(14, 1).Text)
                        b.PurchaseUnit = Val(.Cells(14, 1).Text)
                    End If
                    b.SalePrice = Val(.Cells(15, 1).Text)
                    b.SalesTaxCode = Val(.Cells(16, 1).Tag)
                    b.MRP = Val(.Cells(17, 1).Text)
                    ' The item cost is assumed to be 85 percent of the sale price. For example, a
                    ' sale price of 200 gives an item cost of 170.
                    b.ItemCost = Val(.Cells(15, 1).Text) * 85 / 100
                    b.IsLocked = False
                    b.ReservedStock = 0
                    ' A positive opening stock in row 7 is recorded as a stock adjustment. It
                    ' raises StockInHand on this month's ProductTrans row, logs a
                    ' ProductSaleInformation entry, and advances the adjustment number series.
                    If Val(.Cells(7, 1).Text) > 0 Then
                        b.Stock = Val(.Cells(7, 1).Text)
                        ' Finds this month's statistics row. If it is missing, CreateProductTrans
                        ' makes it and the lookup is repeated, so trans always refers to a stored
                        ' row before it is changed.
                        Condition = "Productcode = " & ProductCode & " and MonthofStatistics = '" & CDate(Format(ServerGivenTime, "MM/01/yy")) & "'"
                        Try
                            trans = New Fennoren.DShopaid.Data4Sql.ProductTrans(Condition, Con, Tran, True)
                        Catch ex As Fennoren.DShopaid.ProductTransNotFoundException
                            Util.CreateProductTrans(ServerGivenTime, ProductCode, Con, Tran, Nothing, True)
                            trans = New Fennoren.DShopaid.Data4Sql.ProductTrans(Condition, Con, Tran, True)
                        End Try
                        trans.StockInHand = trans.StockInHand + Val(.Cells(7, 1).Text)
                        ' The adjustment number comes from the SA series of terminal 1: last
                        ' number plus one, saved back once the entry is written.
                        Dim NumberSeries As New Fennoren.DShopaid.Data4Sql.NumberSeries4Terminal("TerminalNo=1 and SeriesName='SA'", Con, Tran, True)
                        lastbillno = NumberSeries.LastBillNo + 1
                        Dim ProdSaleInfo As New Fennoren.DShopaid.Data4Sql.ProductSaleInformation(Con, Tran)
                        ProdSaleInfo.SeriesTransID = 16
                        ProdSaleInfo.Terminalnumber = 1
                        ProdSaleInfo.Productcode = b.ProductCode
                        ' The bill text is SA01 followed by the number padded to five digits. For
                        ' example, last number 41 gives 42 and SA0100042.
                        ProdSaleInfo.BNumber = "SA01" & Format(Val(lastbillno), "00000")
                        ProdSaleInfo.BillNumber = Val(lastbillno)
                        ProdSaleInfo.SeriesName = "SA"
                        ProdSaleInfo.Transactiondate = Format(GetDate(Nothing, Nothing, ""), "dd/MM/yy")
                        ProdSaleInfo.Transactiontime = GetDateTime(Nothing, Nothing)
                        ProdSaleInfo.AdjustmentMode = "S"
                        ProdSaleInfo.Quantity = b.Stock
                        ProdSaleInfo.Batchcode = b.BatchCode
                        ProdSaleInfo.Batchdescription = b.BatchDescription
                        ProdSaleInfo.PurchasePrice = b.PurchasePrice
                        ProdSaleInfo.PurchaseTaxCode = b.PurchaseTaxCode
                        ProdSaleInfo.Rate = b.SalePrice
                        ProdSaleInfo.Salestaxcode = b.SalesTaxCode
                        ProdSaleInfo.Purchaseunit = b.PurchaseUnit
                        ProdSaleInfo.Itemcost = b.ItemCost
                        ProdSaleInfo.Saleunit = b.SaleUnit
                        ProdSaleInfo.MRP = b.MRP
                        If ProdSaleInfo.Itemcost > 0 And ProdSaleInfo.Purchaseunit > 0 Then
                            ' The amount is quantity times item cost per purchase unit, and it is
                            ' skipped when either is 0. For example, 5 units at 170 with a unit of
                            ' 1 give 850.
                            ProdSaleInfo.Transactionamount = ProdSaleInfo.Quantity * ProdSaleInfo.Itemcost / ProdSaleInfo.Purchaseunit
                        End If
                        ProdSaleInfo.IsStatisticsUpdated = True
                        ProdSaleInfo.Username = UserName
                        ProdSaleInfo.Update()
                        NumberSeries.LastBillNo = lastbillno
                        NumberSeries.Update()
                        ' The purchase tax's local rate gives the adjustment VAT. For example, 5
                        ' units at 170 with 5 percent give 42.5. The AdjustmentValue added above
                        ' is 850.
                        Dim t As New Fennoren.DShopaid.Data4Sql.Tax("TaxCode=" & b.PurchaseTaxCode, Con, Tran, False)
                        trans.AdjustmentQuantity = trans.AdjustmentQuantity + b.Stock
                        trans.AdjustmentValue = trans.AdjustmentValue + (b.Stock * b.ItemCost)
                        trans.AdjustmentVAT = trans.AdjustmentVAT + (b.Stock * b.ItemCost * (t.Localsalestax / 100))
                        trans.LastAdjustmentDate = GetDate(Con, Tran, "")
                        trans.LastAdjustmentNumber = "SA01" & Format(Val(lastbillno), "00000")
                        trans.LastAdjustmentQuantity = b.Stock
                        trans.LastStockAdjUser = UserName
                        ' The batch stock value uses the ItemCostPercentage option. The batch and
                        ' ProductTrans are then saved, and the month's stock value is recomputed
                        ' for the product.
                        b.UpdateStockValue(GetOptionParameter(TypeOfOption.PickList, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing))

                        b.Update()
                        trans.Update()
                        Fennoren.DShopaid.Data4Sql.ProductTrans.UpdateStockValue(Format(ServerGivenTime, "01/MM/yy"), ProductCode, Con, Tran)
                    Else
                        ' No opening stock: the batch is saved with zero stock and no adjustment
                        ' records.
                        b.Stock = 0
                        b.Update()
                    End If
                End With
            Else
                ' Other modes write no batch. NewProductbatch is reset and filled from the grid,
                ' with empty or 0 units becoming 1, and the global LocationId used when no
                ' location was picked.
                With sprProduct.ActiveSheet
                    NewProductbatch = Nothing
                    NewProductbatch.BatchCode = Fennoren.DShopaid.Data4Sql.Batch.GetLastBatchCode(Con, Tran) + 1
                    NewProductbatch.ProductCode = ProductCode
                    NewProductbatch.BatchDescription = .Cells(8, 1).Text
                    If Not .Cells(9, 1).Text = "" Then
                        NewProductbatch.ExpiryDate = CDate(.Cells(9, 1).Value)
                    End If

                    If Val(.Cells(10, 1).Tag) = 0 Then
                        NewProductbatch.LocationId = LocationId
                    Else
                        NewProductbatch.LocationId = .Cells(10, 1).Tag
                    End If
                    If Val(.Cells(11, 1).Text) = 0 Then
                        NewProductbatch.PurchaseUnit = 1
                    Else
                        NewProductbatch.PurchaseUnit = Val(.Cells(11, 1).Text)
                    End If
                    NewProductbatch.PurchasePrice = Val(.Cells(12, 1).Text)
                    NewProductbatch.PurchaseTax = Val(.Cells(13, 1).Tag)
                    If Val(.Cells(14, 1).Text) = 0 Then
                        NewProductbatch.SaleUnit = 1
                    Else
                        NewProductbatch.SaleUnit = Val(.Cells(14, 1).Text)
                    End If
                    NewProductbatch.SalePrice = Val(.Cells(15, 1).Text)
                    NewProductbatch.SalesTax = Val(.Cells(16, 1).Tag)
                    NewProductbatch.MRP = Val(.Cells(17, 1).Text)
                    NewProductbatch.ItemCost = Val(.Cells(12, 1).Tag)
                End With
            End If
            ' Committed only after every record above succeeded. The confirmation shows the code
            ' actually saved, which may differ from the one Load proposed.
            Tran.Commit()
            DevMessageBox.Show(Me, "Product Added Successfully And Product Code " & ProductCode, "New Product", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            If Not ActivesprCtrl Is Nothing Then
                ActivesprCtrl.ActiveSheet.SetActiveCell(ActiveRow, ActiveColumn)
                ActivesprCtrl.Focus()
            End If
            ' For UOM-based setups, the unit and tax form opens modally for the new product, with
            ' its Productcode passed through ProductUOMWtihTax and FormMode set to 2, before this
            ' form is disposed.
            If Val(GetOptionParameter(TypeOfOption.PickList, "UOMBased", True, False, Nothing, Nothing, Nothing)) = 1 Then
                Dim prodtax As New ProductUOMWtihTax
                prodtax.FormMode = 2
                ProductUOMWtihTax.Productcode = ProductCode
                prodtax.ShowDialog()
            End If
            Me.Dispose()
        Catch ex As Exception
            ' Tran is still Nothing if the failure came before BeginTransaction, such as while
            ' opening the connection.
            If Not Tran Is Nothing Then
                Tran.Rollback()
            End If
            DevMessageBox.Show(Me, FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            ' Runs on every exit, including the early returns after a duplicate is found, so the
            ' connection is closed in each of them.
            If Not Con Is Nothing Then
                If Con.State = ConnectionState.Open Then
                    Con.Close()
                End If
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Returns the index of the last visible row, which is 0 when no row is visible. KeyUp compares
    ''' the active row against it to know when to move on to OK.
    ''' </summary>
    Private Function GetLastRowcount(ByVal sprctrl As FarPoint.Win.Spread.FpSpread) As Integer
        Try
            Dim Row As Integer
            For Row = 0 To sprctrl.ActiveSheet.RowCount - 1
                If sprctrl.ActiveSheet.Rows(Row).Visible Then
                    GetLastRowcount = Row
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Private Sub NewProduct_ResizeBegin(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ResizeBegin
        Me.ResizeRedraw = False

    End Sub

    ''' <summary>
    ''' Checks for a duplicate name on leaving the name row or the alternate code row, but only when
    ''' the AllowDuplication option is 0. A match clears the name, reactivates it and cancels the
    ''' cell move. Outer exceptions are dropped.
    ''' </summary>
    Private Sub sprProduct_LeaveCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles sprProduct.LeaveCell
        Try

            If sprProduct.ActiveSheet.ActiveRowIndex = 1 Then
                With sprProduct.ActiveSheet
                    Try
                        If Val(GetOptionParameter(TypeOfOption.Maintenance, "AllowDuplication", True, False, Nothing, Nothing, Nothing)) = 0 Then
                            If Not .Cells(0, 1).Text = "" Then
                                ' Names are compared with single quotes removed on both sides. For
                                ' example, "Baby's Oil" matches an existing "Babys Oil". The
                                ' leave-row-1 check also requires the code cell to be non-empty.
                                dsprodname = GetDataSet4Query("Select Productcode,Productname From Products where Replace(Productname,'''','')='" & (Replace(.Cells(1, 1).Text, "'", "")) & "'", Nothing)
                                If dsprodname.Tables(0).Rows.Count > 0 Then
                                    DevMessageBox.Show(Me, .Cells(0, 1).Text & " - " & .Cells(1, 1).Value & " Already Exists with Products " & dsprodname.Tables(0).Rows(0).Item("Productcode") & " - " & UCase(dsprodname.Tables(0).Rows(0).Item("Productname")), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    .Cells(1, 1).Text = ""
                                    .SetActiveCell(1, 1)
                                    sprProduct.Focus()
                                    e.Cancel = True
                                    Exit Sub
                                End If
                            End If
                        End If
                    Catch ex As Exception
                        DevMessageBox.Show(Me, .Cells(0, 1).Text & " - " & .Cells(1, 1).Value & " Already Exists with Products " & dsprodname.Tables(0).Rows(0).Item("Productcode") & " - " & UCase(dsprodname.Tables(0).Rows(0).Item("Productname")), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        .Cells(1, 1).Text = ""
                        .SetActiveCell(1, 1)
                        sprProduct.Focus()
                        e.Cancel = True
                        Exit Sub
                    End Try
                End With
            ElseIf sprProduct.ActiveSheet.ActiveRowIndex = 2 Then
                With sprProduct.ActiveSheet
                    Try
                        If Val(GetOptionParameter(TypeOfOption.Maintenance, "AllowDuplication", True, False, Nothing, Nothing, Nothing)) = 0 Then
                            If Not .Cells(1, 1).Text = "" Then
                                dsprodname = GetDataSet4Query("Select Productcode,Productname From Products where Replace(Productname,'''','')='" & (Replace(.Cells(1, 1).Text, "'", "")) & "'", Nothing)
                                If dsprodname.Tables(0).Rows.Count > 0 Then
                                    DevMessageBox.Show(Me, .Cells(0, 1).Text & " - " & .Cells(1, 1).Value & " Already Exists with Products " & dsprodname.Tables(0).Rows(0).Item("Productcode") & " - " & UCase(dsprodname.Tables(0).Rows(0).Item("Productname")), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    .Cells(1, 1).Text = ""
                                    .SetActiveCell(1, 1)
                                    sprProduct.Focus()
                                    e.Cancel = True
                                    Exit Sub
                                End If
                            End If
                        End If
                    Catch ex As Exception
                        DevMessageBox.Show(Me, .Cells(0, 1).Text & " - " & .Cells(1, 1).Value & " Already Exists with Products " & dsprodname.Tables(0).Rows(0).Item("Productcode") & " - " & UCase(dsprodname.Tables(0).Rows(0).Item("Productname")), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        .Cells(1, 1).Text = ""
                        .SetActiveCell(1, 1)
                        sprProduct.Focus()
                        e.Cancel = True
                        Exit Sub
                    End Try
                End With
            End If

        Catch ex As Exception
        End Try
    End Sub

End Class
