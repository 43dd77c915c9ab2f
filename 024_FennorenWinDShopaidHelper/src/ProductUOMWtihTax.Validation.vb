' Checks and drives a product unit-of-measure form built from three spread grids: a unit grid of
' conversion rows (designated unit, base unit, quantity), a two-row tax grid (sales, then
' purchase) and a default-units grid. validateUOM checks the unit rows against each other and
' against the chosen price unit, then the tax cells, then in add mode the unit selections. The
' ComboCloseUp handler repeats the duplicate and base-unit checks as soon as a combo closes.
' Entering a default-grid cell rebuilds that cell's combo from the unit rows plus the stock and
' price units. Unit-grid columns are found by GetHeaderIndex against LoadPUOM, so every routine
' here depends on the same header names.
#Region "Imports"

Imports DevExpress.XtraEditors
Imports Fennoren.Win.Shopaid
Imports System.Data.SqlClient
Imports Fennoren.Win.Shopaid.StockManager.Windows
Imports Fennoren.Win.Shopaid.SystemManager.Windows
Imports Fennoren.DB
Imports Fennoren.Win.ShopaidExceptions
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Utils
Imports FarPoint.Win
Imports Microsoft.Win32

#End Region

Partial Public Class ProductUOMWtihTax
    Inherits DevExpress.XtraEditors.XtraForm

#Region "'Declarations"

#End Region

#Region "Validation"
    ''' <summary>
    ''' Returns True only when every check passes; each failure shows a message, moves focus to the
    ''' offending control or cell and returns False, and the first failure found stops the checks.
    ''' </summary>
    Private Function validateUOM() As Boolean

        ' An exception anywhere in this first block is shown and rejects the form, as the
        ' checks below do, so the tax checks are not reached.
        Try
            Dim sheet As SheetView
            sheet = SprUOM.ActiveSheet
            Dim StockCode As Integer
            ' Item is a shared field overwritten by several routines here; if no price unit is
            ' selected, reading Value throws and the Catch below rejects the form.
            Item = CboPriceUOM.SelectedItem
            StockCode = CInt(Item.Value)
            Dim ExistPriceUOM As Integer = 0
            Dim UOM As Integer
            Dim UomUnit As Integer
            Dim Supplier As Integer
            Dim UOMQty As Integer
            Dim ActiveUOMQty As Integer
            Dim ActiveUOMUom As Integer
            Dim ActiveUOMSup As Integer
            Dim i As Integer
            ' Each unit row is compared with the active row, whose values are re-read on every
            ' pass but stay the same throughout the loop; rows other than the active one are never
            ' compared with each other.
            For i = 0 To sheet.Rows.Count - 1
                ' Val turns an empty cell into 0, so 0 stands for an unset unit or quantity in all
                ' the tests below.
                UOM = Val(sheet.Cells(i, GetHeaderIndex("DesUOM", LoadPUOM)).Value)
                UomUnit = Val(sheet.Cells(i, GetHeaderIndex("Base Unit", LoadPUOM)).Value)
                UOMQty = Val(sheet.Cells(i, GetHeaderIndex("UOMQty", LoadPUOM)).Value)
                ActiveUOMQty = Val(sheet.Cells(sheet.ActiveRowIndex, GetHeaderIndex("UOMQty", LoadPUOM)).Value)
                ActiveUOMUom = Val(sheet.Cells(sheet.ActiveRowIndex, GetHeaderIndex("DesUOM", LoadPUOM)).Value)
                ActiveUOMSup = Val(sheet.Cells(sheet.ActiveRowIndex, GetHeaderIndex("Base Unit", LoadPUOM)).Value)

                ' And binds tighter than Or, so this reads PriceUOM = UOM Or (PriceUOM = UomUnit
                ' And UOMQty > 0); with PriceUOM 5, a row whose designated unit is 5 counts at any
                ' quantity, but a row whose base unit is 5 counts only with a quantity above 0.
                If PriceUOM = UOM Or PriceUOM = UomUnit And UOMQty > 0 Then
                    ExistPriceUOM = 1
                End If
                ' Only the first row is tested for emptiness, and only while CboSingleUOM has its
                ' second entry selected; later empty rows are allowed.
                If i = 0 And UOM = 0 And CboSingleUOM.SelectedIndex = 1 Then
                    XtraMessageBox.Show(Me, "You should enter atleast one UOM!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    sheet.SetActiveCell(i, GetHeaderIndex("DesUOM", LoadPUOM))
                    SprUOM.Focus()
                    Return False
                End If
                ' Quantity is checked only on rows with both units set; a row with designated unit
                ' 3, base unit 2 and quantity 1 is rejected, while a row with no designated unit
                ' is skipped.
                If Val(sheet.Cells(i, GetHeaderIndex("UOMQty", LoadPUOM)).Value) <= 1 And UOM > 0 And UomUnit > 0 Then
                    XtraMessageBox.Show(Me, "UOM Qty should be greathan one!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    sheet.SetActiveCell(i, GetHeaderIndex("UOMQty", LoadPUOM))
                    SprUOM.Focus()
                    Return False
                End If

                ' A duplicate is the same designated unit, or the same base unit with the same
                ' quantity; with the active row on base 2 and quantity 12, another row on base 2
                ' and quantity 12 fails, but base 2 with quantity 6 passes.
                If Not (i = sheet.ActiveRowIndex) Then
                    If UOM = ActiveUOMUom And UOM > 0 Then
                        XtraMessageBox.Show(Me, "Already Exists!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        sheet.SetActiveCell(sheet.ActiveRowIndex, sheet.ActiveColumnIndex)
                        SprUOM.Focus()
                        Return False
                    ElseIf UomUnit = ActiveUOMSup And UOMQty = ActiveUOMQty And UomUnit > 0 Then
                        XtraMessageBox.Show(Me, "Already Exists!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        sheet.SetActiveCell(sheet.ActiveRowIndex, sheet.ActiveColumnIndex)
                        SprUOM.Focus()
                        Return False
                    End If
                End If

            Next
            ' Exit Function without a value makes the function return False, the Boolean default.
            If ExistPriceUOM = 0 And CboSingleUOM.SelectedIndex = 1 Then
                XtraMessageBox.Show(Me, "There is no definition for Price Unit =" & CboPriceUOM.Text, msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                sheet.SetActiveCell(sheet.ActiveRowIndex, sheet.ActiveColumnIndex)
                SprUOM.Focus()
                Exit Function
            End If
            sheet = Nothing
        Catch ex As Exception
            XtraMessageBox.Show(Me, FormatErrorMessage(ex, ErrorMsgFormat.BothHeaderAndMessage), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try
        Try
            ' Column 1 of row 0 holds the sales tax; the cell fails if its text is blank or its
            ' Tag, read as a number, is 0, so text typed without a matching Tag is still rejected.
            If Trim(SprTax.ActiveSheet.Cells(0, 1).Text) = Trim("") Or Val(SprTax.ActiveSheet.Cells(0, 1).Tag) = 0 Then
                XtraMessageBox.Show(Me, "Enter the sales tax", "ProductUOM", MessageBoxButtons.OK, MessageBoxIcon.Information)
                SprTax.ActiveSheet.SetActiveCell(0, 1)
                SprTax.Focus()
                Return False
            End If
            ' Row 1 of the same column holds the purchase tax and follows the same rule.
            If Trim(SprTax.ActiveSheet.Cells(1, 1).Text) = Trim("") Or Val(SprTax.ActiveSheet.Cells(1, 1).Tag) = 0 Then
                XtraMessageBox.Show(Me, "Enter the purchase tax", "ProductUOM", MessageBoxButtons.OK, MessageBoxIcon.Information)
                SprTax.ActiveSheet.SetActiveCell(1, 1)
                SprTax.Focus()
                Return False
            End If
            ' The button caption decides the mode; these unit selections are required only while
            ' it reads Add, so in modify mode a 0 here is not caught.
            If btnUpdate.Text = "&Add" Then

                ' StockUOM, PriceUOM, DPurchaseUOM, DSalesUOM and ReportingUOM are form fields
                ' where 0 means nothing has been chosen.
                If StockUOM = 0 Then
                    XtraMessageBox.Show(Me, "select the Stcok Unit", "ProductUOM", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    CboStockUOM.Focus()
                    Return False
                End If

                If PriceUOM = 0 Then
                    XtraMessageBox.Show(Me, "Select the Price Unit", "ProductUOM", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    CboPriceUOM.Focus()
                    Return False
                End If
                If DPurchaseUOM = 0 Then
                    XtraMessageBox.Show(Me, "Select the default Purchase Unit", "ProductUOM", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' Rows 0, 1 and 2 of the default grid hold the purchase, sales and reporting
                    ' units, so focus goes to the row whose unit is missing.
                    sprDefaultUOM.ActiveSheet.SetActiveCell(0, 1)
                    sprDefaultUOM.Focus()
                    Return False
                End If
                If DSalesUOM = 0 Then
                    XtraMessageBox.Show(Me, "Select the default Sales Unit", "ProductUOM", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    sprDefaultUOM.ActiveSheet.SetActiveCell(1, 1)
                    sprDefaultUOM.Focus()
                    Return False
                End If
                If ReportingUOM = 0 Then
                    XtraMessageBox.Show(Me, "Select the default Reports Unit", "ProductUOM", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    sprDefaultUOM.ActiveSheet.SetActiveCell(2, 1)
                    sprDefaultUOM.Focus()
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            XtraMessageBox.Show(Me, FormatErrorMessage(ex, ErrorMsgFormat.BothHeaderAndMessage), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Leaving the Try here falls through to End Function, so an error in the tax or unit
            ' checks also makes the function return False.
            Exit Try
        End Try
    End Function
#End Region


#Region "Load Designation in spread grid ::LoadDesUnit()"
    ''' <summary>
    ''' Fills column 1 of the unit grid with a combo of active units from the uom table, leaving out
    ''' the stock unit currently selected, so a conversion row cannot name the stock unit as its own
    ''' unit.
    ''' </summary>
    Private Sub LoadDesUnit()
        Try
            Dim ds As DataSet
            Dim da As SqlDataAdapter
            Item = CboStockUOM.SelectedItem
            ds = New DataSet
            ' The stock unit code is converted with CInt before being joined into the query text;
            ' if no stock unit is selected, Item is Nothing and the Catch shows the error.
            ds = GetDataSet4Query("select UOMCode,Description from uom where Isactive=1 and UOMCode<>" & CInt(Item.Value), UserCon, Nothing)

            Dim dt As DataTable
            dt = New DataTable
            dt = ds.Tables(0)
            Dim i As Integer
            ' When the query returns no rows, the column keeps whatever cell type it had before.
            If dt.Rows.Count > 0 Then
                i = 0
                ' The two arrays are parallel: str holds descriptions (column 1) for display, str1
                ' holds codes (column 0), so entry k of each describes the same unit.
                Dim str(dt.Rows.Count - 1) As String
                Dim str1(dt.Rows.Count - 1) As String
                For Each dr As DataRow In dt.Rows
                    str(i) = dr.Item(1)
                    str1(i) = dr.Item(0)
                    i = i + 1
                Next
                Dim UomComboCellType As New ComboBoxCellType
                UomComboCellType.Items = str
                UomComboCellType.ItemData = str1
                ' Setting EditorValue to ItemData makes the cell Value the unit code rather than
                ' its description, which is why the checks read cell values through Val.
                UomComboCellType.EditorValue = EditorValue.ItemData
                UomComboCellType.AutoCompleteMode = AutoCompleteMode.Suggest
                UomComboCellType.AutoSearch = AutoSearch.SingleCharacterGreater
                SprUOM.ActiveSheet.Columns(1).CellType = UomComboCellType
                dt.Dispose()
            End If
        Catch ex As Exception
            XtraMessageBox.Show(Me, FormatErrorMessage(ex, ErrorMsgFormat.BothHeaderAndMessage), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Try
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' On Enter, moves focus through the form; the KeyDown handler below also reacts to Enter, and
    ''' where it sets SuppressKeyPress this handler does not run for that key.
    ''' </summary>
    Private Sub sprTax_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SprTax.KeyPress
        Try
            ' Keys.Enter is 13, the character code of the Enter key, so the KeyChar can be
            ' compared with it after Asc.
            If Asc(e.KeyChar) = Keys.Enter Then
                If btnUpdate.Text = "&Modify" Then
                    If SprTax.ActiveSheet.ActiveRowIndex = 1 And SprTax.ActiveSheet.ActiveColumnIndex = 1 And CboSingleUOM.Text = "Yes" Then
                        SprUOM.ActiveSheet.SetActiveCell(0, 1)
                        SprUOM.Focus()
                    Else
                        CboUOM.Focus()
                    End If
                Else

                End If
                ' This step runs in every mode, moving from the sales cell to the purchase cell.
                If SprTax.ActiveSheet.ActiveRowIndex = 0 And SprTax.ActiveSheet.ActiveColumnIndex = 1 Then
                    SprTax.ActiveSheet.SetActiveCell(1, 1)
                    SprTax.Focus()
                End If
            End If
        Catch ex As Exception
            ' Errors are swallowed without a message, so a failed focus move leaves focus where it
            ' was.
            Exit Try
        End Try
    End Sub
    ''' <summary>
    ''' In modify mode, Enter on the purchase cell goes to the first row of the unit grid when
    ''' CboSingleUOM reads Yes, or to CboUOM when it reads No, and Enter on the sales cell goes to
    ''' the purchase cell; in other modes Enter on the purchase cell goes to CboSingleUOM.
    ''' </summary>
    Private Sub SprTax_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SprTax.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                If btnUpdate.Text = "&Modify" Then
                    If SprTax.ActiveSheet.ActiveRowIndex = 1 And SprTax.ActiveSheet.ActiveColumnIndex = 1 And CboSingleUOM.Text = "Yes" Then
                        SprUOM.ActiveSheet.SetActiveCell(0, 1)
                        SprUOM.Focus()
                    ElseIf SprTax.ActiveSheet.ActiveRowIndex = 1 And SprTax.ActiveSheet.ActiveColumnIndex = 1 And CboSingleUOM.Text = "No" Then
                        CboUOM.Focus()
                    ElseIf SprTax.ActiveSheet.ActiveRowIndex = 0 And SprTax.ActiveSheet.ActiveColumnIndex = 1 Then
                        SprTax.ActiveSheet.SetActiveCell(1, 1)
                        SprTax.Focus()
                        ' Suppressing the key press stops the KeyPress handler from acting on the
                        ' same Enter a second time.
                        e.SuppressKeyPress = True
                    End If
                Else
                    If SprTax.ActiveSheet.ActiveRowIndex = 1 And SprTax.ActiveSheet.ActiveColumnIndex = 1 Then
                        CboSingleUOM.Focus()
                        e.SuppressKeyPress = True
                    End If
                End If
            End If
            If e.KeyCode = Keys.Enter And btnUpdate.Text = "&Modify" Then
            End If

        Catch ex As Exception
            XtraMessageBox.Show(Me, FormatErrorMessage(ex, ErrorMsgFormat.BothHeaderAndMessage), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Try
        End Try
    End Sub

#Region "     SUom UnderPrice Validation"

    ''' <summary>
    ''' Runs each time a combo in the unit grid closes, so a bad unit is caught at once rather than
    ''' only when validateUOM runs.
    ''' </summary>
    Private Sub SprUOM_ComboCloseUp(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles SprUOM.ComboCloseUp
        Try
            Dim sheet As SheetView
            sheet = SprUOM.ActiveSheet
            Dim ExistPriceUOM As Integer = 0
            Dim UOM As Integer
            Dim UomUnit As Integer
            Dim Supplier As Integer
            Dim UOMQty As Integer
            Dim ActiveUOMQty As Integer
            Dim ActiveUOMUom As Integer
            Dim ActiveUOMSup As Integer
            Dim i As Integer
            For i = 0 To sheet.Rows.Count - 1
                UOM = Val(sheet.Cells(i, GetHeaderIndex("DesUOM", LoadPUOM)).Value)
                UomUnit = Val(sheet.Cells(i, GetHeaderIndex("Base Unit", LoadPUOM)).Value)
                UOMQty = Val(sheet.Cells(i, GetHeaderIndex("UOMQty", LoadPUOM)).Value)
                ActiveUOMQty = Val(sheet.Cells(sheet.ActiveRowIndex, GetHeaderIndex("UOMQty", LoadPUOM)).Value)
                ActiveUOMUom = Val(sheet.Cells(sheet.ActiveRowIndex, GetHeaderIndex("DesUOM", LoadPUOM)).Value)
                ActiveUOMSup = Val(sheet.Cells(sheet.ActiveRowIndex, GetHeaderIndex("Base Unit", LoadPUOM)).Value)


                ' When the base-unit column is being edited, the flag is set if any row, the
                ' active one included, has the chosen base unit as its designated unit.
                If sheet.ActiveColumnIndex = GetHeaderIndex("Base Unit", LoadPUOM) Then
                    If ActiveUOMSup = UOM Then

                        ExistPriceUOM = 1

                    End If

                End If

                ' This test covers every row, not only the active one, whenever the edit is in
                ' either unit column; a row whose designated and base units are both 4 is
                ' rejected.
                If sheet.ActiveColumnIndex = GetHeaderIndex("DesUOM", LoadPUOM) Or sheet.ActiveColumnIndex = GetHeaderIndex("Base Unit", LoadPUOM) Then
                    If UOM = UomUnit And UOM > 0 Then
                        XtraMessageBox.Show(Me, "Cann't give same Unit for Conversion and Base Unit!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        sheet.SetActiveCell(sheet.ActiveRowIndex, sheet.ActiveColumnIndex)
                        SprUOM.Focus()
                        Exit Sub
                    End If
                End If


                If Not (i = sheet.ActiveRowIndex) Then
                    If UOM = ActiveUOMUom And UOM > 0 Then
                        XtraMessageBox.Show(Me, "Already Exists!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        sheet.SetActiveCell(sheet.ActiveRowIndex, sheet.ActiveColumnIndex)
                        SprUOM.Focus()
                        Exit Sub
                    ElseIf UomUnit = ActiveUOMSup And UOMQty = ActiveUOMQty And UomUnit > 0 Then
                        XtraMessageBox.Show(Me, "Already Exists!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        sheet.SetActiveCell(sheet.ActiveRowIndex, sheet.ActiveColumnIndex)
                        SprUOM.Focus()
                        Exit Sub
                    End If
                End If
            Next
            ' With the active row on base unit 4, the edit is kept only if some row has designated
            ' unit 4; otherwise the message appears and the value is reset as described below.
            If sheet.ActiveColumnIndex = GetHeaderIndex("Base Unit", LoadPUOM) Then
                If ExistPriceUOM = 0 Then
                    XtraMessageBox.Show(Me, "There is no definition for this Base Unit", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' A rejected base unit is replaced by the column 1 value of the row above, or
                    ' by the stock unit on the first row.
                    If sheet.ActiveRowIndex > 0 Then
                        sheet.Cells(sheet.ActiveRowIndex, sheet.ActiveColumnIndex).Value = sheet.Cells(sheet.ActiveRowIndex - 1, 1).Value
                    Else
                        sheet.Cells(sheet.ActiveRowIndex, sheet.ActiveColumnIndex).Value = StockUOM
                    End If
                    sheet.SetActiveCell(sheet.ActiveRowIndex, sheet.ActiveColumnIndex)
                    SprUOM.Focus()
                    Exit Sub
                End If
            End If
            ' Focus returns to the grid whether or not any rule fired.
            sheet = Nothing
            SprUOM.Focus()
        Catch ex As Exception
            XtraMessageBox.Show(Me, FormatErrorMessage(ex, ErrorMsgFormat.BothHeaderAndMessage), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End Try
    End Sub

#End Region

#Region "set Default Uom"

    ''' <summary>
    ''' The combo is rebuilt for the row entered each time, so it reflects the unit grid as it
    ''' stands at that moment; an error shows only its message text.
    ''' </summary>
    Private Sub sprDefaultUOM_EnterCell(ByVal sender As Object, ByVal e As EnterCellEventArgs) Handles sprDefaultUOM.EnterCell
        Try
            LoadDefaultUOM(e.Row)
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "ProductUOM", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End Try
    End Sub

#Region " Load Units to defalt Grid "

    ''' <summary>
    ''' Does nothing unless CboSingleUOM has its second entry selected, in which case the cell keeps
    ''' its previous cell type.
    ''' </summary>
    Private Sub LoadDefaultUOM(ByVal CurRow As Integer)
        Try
            Dim sheet As SheetView
            Dim DesUOM As Integer
            Dim UomUnit As Integer
            Dim Supplier As Integer
            Dim UOMQty As Integer
            Dim ActiveUOMQty As Integer
            Dim ActiveUOMUom As Integer
            Dim ActiveUOMSup As Integer
            Dim i As Integer
            If CboSingleUOM.SelectedIndex = 1 Then
                sheet = SprUOM.ActiveSheet
                Dim arylist As New ArrayList
                Dim NameArylist As New ArrayList
                Dim Name As String
                For i = 0 To sheet.Rows.Count - 1
                    DesUOM = Val(sheet.Cells(i, GetHeaderIndex("DesUOM", LoadPUOM)).Value) 'DesUnit
                    UomUnit = Val(sheet.Cells(i, GetHeaderIndex("Base Unit", LoadPUOM)).Value) 'Base Unit
                    ActiveUOMUom = Val(sheet.Cells(sheet.ActiveRowIndex, GetHeaderIndex("DesUOM", LoadPUOM)).Value)
                    ActiveUOMSup = Val(sheet.Cells(sheet.ActiveRowIndex, GetHeaderIndex("Base Unit", LoadPUOM)).Value)

                    UOMQty = Val(sheet.Cells(i, GetHeaderIndex("UOMQty", LoadPUOM)).Value) 'UOM Qty
                    ActiveUOMQty = Val(sheet.Cells(sheet.ActiveRowIndex, GetHeaderIndex("UOMQty", LoadPUOM)).Value)
                    ' Only complete rows count: both units set and a quantity above 1, the same
                    ' floor that validateUOM enforces.
                    If (DesUOM > 0 And UomUnit > 0 And UOMQty > 1) Then
                        Name = sheet.Cells(i, GetHeaderIndex("DesUOM", LoadPUOM)).Text
                        ' Units are de-duplicated by display text, not by code, and both lists
                        ' grow together so that entry k of the names matches entry k of the codes.
                        If Not NameArylist.Contains(Name) Then
                            arylist.Add(CStr(DesUOM))
                            NameArylist.Add(Name)
                        End If

                        Name = sheet.Cells(i, GetHeaderIndex("Base Unit", LoadPUOM)).Text
                        If Not NameArylist.Contains(Name) Then
                            arylist.Add(CStr(UomUnit))
                            NameArylist.Add(Name)
                        End If


                    End If
                Next
                ' The stock and price units are always offered, added after the grid units unless
                ' a unit with the same text is already listed; rows (Box, Each, 12) and (Case,
                ' Box, 4) with stock Each and price Box give Box, Each, Case in that order.
                Item = CboStockUOM.SelectedItem
                If Not NameArylist.Contains(Item.Text) Then
                    Name = Item.Text
                    arylist.Add(Item.Value)
                    NameArylist.Add(Name)
                End If

                Item = CboPriceUOM.SelectedItem
                If Not NameArylist.Contains(Item.Text) Then
                    Name = Item.Text
                    arylist.Add(Item.Value)
                    NameArylist.Add(Name)
                End If
                Dim Str() As String = Nothing
                Dim Str1() As String = Nothing
                Dim UomComboCellType As New ComboBoxCellType
                Str = NameArylist.ToArray(GetType(String))
                ' ToArray with String as the element type needs every stored code to be a String;
                ' any other type throws, and the Catch below leaves the cell unchanged.
                Str1 = arylist.ToArray(GetType(String))
                UomComboCellType.Items = Str
                UomComboCellType.ItemData = Str1
                UomComboCellType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
                UomComboCellType.AutoSearch = AutoSearch.SingleCharacterGreater
                ' Only the cell on the entered row gets the new combo; the other rows keep the
                ' lists built when they were last entered.
                sprDefaultUOM.ActiveSheet.Cells(CurRow, 1).CellType = UomComboCellType
                ' Column 1 is unlocked for editing only when the button caption shows Modify or
                ' Add, and locked for any other caption.
                If btnUpdate.Text = "&Modify" Or btnUpdate.Text = "&Add" Then
                    sprDefaultUOM.ActiveSheet.Columns(1).Locked = False
                Else
                    sprDefaultUOM.ActiveSheet.Columns(1).Locked = True
                End If
                sheet = Nothing
            End If
        Catch ex As Exception
            ' Errors end the routine without a message, leaving the default grid as it was.
            Exit Sub
        End Try
    End Sub

#End Region

#End Region

End Class
