' Event handlers for the product unit-of-measure form. Four combo boxes pick units and copy their
' values into the form fields StockUOM, PriceUOM, DPurchaseUOM, DSalesUOM and ReportingUOM, and
' into column 1 of the sprDefaultUOM grid. SprUOM holds a chain of conversion rows of the form "1
' DesUOM = UOMQty Base Unit". Each new row's Base Unit is the previous row's DesUOM, and its Base
' UOM Qty is the running product of quantities. Column positions are looked up by header name
' through Util.GetHeaderIndex and LoadPUOM, and fixed indices 0 to 4 are mixed in. Enter,
' LeaveCell and Delete enforce the chain's uniqueness and quantity rules before rows are added or
' removed.
#Region "Imports"
Imports System.Drawing.Drawing2D
Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data4Sql
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType
#End Region

Partial Public Class ProductUOMWtihTax
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variables"
#End Region

#Region "Event Procedure"

    '' <summary>Moves to the default UOM spread by press enter key </summary>
    Private Sub CboUOM_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboUOM.KeyDown
        Try
            ' Enter only jumps to the first default-UOM cell when SprUOM already has rows, so an
            ' empty unit grid keeps focus in the combo.
            If e.KeyCode = Keys.Enter Then
                If SprUOM.ActiveSheet.RowCount > 0 Then
                    sprDefaultUOM.ActiveSheet.SetActiveCell(0, 1)
                    sprDefaultUOM.Focus()
                End If
            End If
            ' Shift+Tab goes back to CboStockUOM when it is enabled and otherwise falls back to
            ' CboSingleUOM, so focus never lands on a disabled control.
            If e.Shift = True And e.KeyCode = Keys.Tab Then
                If CboStockUOM.Enabled = True Then CboStockUOM.Focus() Else CboSingleUOM.Focus()
            End If
        Catch ex As Exception
            ' Errors are shown as an information box and swallowed, so the key press never takes
            ' the form down.
            XtraMessageBox.Show(Me, Util.FormatErrorMessage(ex, ErrorMsgFormat.Multiline), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    '' <summary>Selects the index when combobox is changed</summary>
    Private Sub CboUOM_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboUOM.SelectedIndexChanged

        Try
            ' Item is a form-level field shared by all three SelectedIndexChanged handlers, and
            ' each handler overwrites it with its own combo's selection.
            Item = CboUOM.SelectedItem
            ' Assigning SelectedItem on the other combos can raise their own SelectedIndexChanged
            ' handlers, so choosing a unit here can also rebuild SprUOM through
            ' CboStockUOM_SelectedIndexChanged.
            CboStockUOM.SelectedItem = Item
            CboPriceUOM.SelectedItem = Item
            CboPriceUOM.SelectedItem = Item
            ' The main unit seeds all three default rows at once, and only this handler writes row
            ' 2; row 0 is later overwritten by the price combo and row 1 by the stock combo.
            sprDefaultUOM.ActiveSheet.Cells(0, 1).Value = Item.Value
            sprDefaultUOM.ActiveSheet.Cells(1, 1).Value = Item.Value
            sprDefaultUOM.ActiveSheet.Cells(2, 1).Value = Item.Value

            ' A single unit choice resets every stored role at once, so the stock, price,
            ' purchase, sales and reporting units start out identical.
            StockUOM = Item.Value
            PriceUOM = Item.Value
            DPurchaseUOM = Item.Value
            DSalesUOM = Item.Value
            ReportingUOM = Item.Value

        Catch ex As Exception
            XtraMessageBox.Show(Me, Util.FormatErrorMessage(ex, ErrorMsgFormat.Multiline), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try


    End Sub

    '' <summary>Moves to cboPriceUOM when press enter key</summary>
    Private Sub CboStockUOM_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStockUOM.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                CboPriceUOM.Focus()
            End If
            If e.Shift = True And e.KeyCode = Keys.Tab Then
                CboSingleUOM.Focus()
            End If
        Catch ex As Exception
            XtraMessageBox.Show(Me, Util.FormatErrorMessage(ex, ErrorMsgFormat.Multiline), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    '' <summary>Selects the index when combobox is changed</summary>
    Private Sub CboStockUOM_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboStockUOM.SelectedIndexChanged
        Try
            Item = CboStockUOM.SelectedItem
            ' The new stock unit becomes the base of the whole conversion chain, so any existing
            ' chain is discarded below.
            StockUOM = Item.Value

            If SprUOM.ActiveSheet.RowCount > 0 Then
                ' Setting RowCount to 0 and then 1 clears every row and leaves one blank seed row,
                ' because conversions built on the old stock unit would no longer hold.
                SprUOM.ActiveSheet.RowCount = 0
                SprUOM.ActiveSheet.RowCount = 1
                SprUOM.ActiveSheet.Cells(0, 0).Text = 1
                SprUOM.ActiveSheet.Cells(0, 2).Text = "="
                ' The seed row reads "1 ? = ? StockUOM", and its Base Unit is locked so the
                ' chain's root cannot be edited away from the stock unit.
                SprUOM.ActiveSheet.Cells(0, Util.GetHeaderIndex("Base Unit", LoadPUOM)).Value = StockUOM
                ' The sales unit follows the stock unit only when an existing grid is reset; if
                ' SprUOM was empty, DSalesUOM keeps its previous value.
                DSalesUOM = StockUOM
                SprUOM.ActiveSheet.Cells(0, Util.GetHeaderIndex("Base Unit", LoadPUOM)).Locked = True
                LoadDesUnit()
            End If
            ' Default row 1 mirrors the stock unit whether or not the grid was reset.
            sprDefaultUOM.ActiveSheet.Cells(1, 1).Value = StockUOM
        Catch ex As Exception
            XtraMessageBox.Show(Me, Util.FormatErrorMessage(ex, ErrorMsgFormat.Multiline), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    '' <summary>Moves  to SprUOm when press enter key </summary>
    Private Sub CboPriceUOM_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPriceUOM.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                ' Enter moves into the first editable cell of SprUOM and unlocks it, so the user
                ' can type the first designated unit straight after picking the price unit.
                If SprUOM.ActiveSheet.Rows.Count > 0 Then
                    SprUOM.ActiveSheet.SetActiveCell(0, 1)
                    SprUOM.Focus()
                    SprUOM.ActiveSheet.Cells(0, 1).Locked = False
                End If
            End If

        Catch ex As Exception
            XtraMessageBox.Show(Me, Util.FormatErrorMessage(ex, ErrorMsgFormat.Multiline), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    '' <summary>Selects the index when combobox is changed</summary>
    Private Sub CboPriceUOM_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboPriceUOM.SelectedIndexChanged
        Try
            Item = CboPriceUOM.SelectedItem
            ' The price unit doubles as the default purchase unit and is shown in default row 0.
            PriceUOM = Item.Value
            DPurchaseUOM = PriceUOM
            sprDefaultUOM.ActiveSheet.Cells(0, 1).Value = PriceUOM
        Catch ex As Exception
            XtraMessageBox.Show(Me, Util.FormatErrorMessage(ex, ErrorMsgFormat.Multiline), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

    '' <summary>Sets the focus indication</summary>
    Private Sub sprUOM_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles SprUOM.Enter
        Try
            ' Focus-indicator failures are ignored because they only affect appearance.
            Util.SetFocusIndicator(SprUOM)

        Catch ex As Exception


        End Try
    End Sub

    '' <summary>Removes the focus indication</summary>
    Private Sub sprUOM_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SprUOM.Leave
        Try
            Util.ReSetFocusIndicator(SprUOM)
        Catch ex As Exception


        End Try
    End Sub

    '' <summary>Sets the editmode permanent to false</summary>
    Private Sub sprUOM_EnterCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EnterCellEventArgs) Handles SprUOM.EnterCell
        Try
            ' Typing into a cell replaces its content instead of appending, which suits the short
            ' numeric and unit entries in this grid.
            SprUOM.EditModePermanent = False
            SprUOM.EditModeReplace = True
        Catch ex As Exception


        End Try
    End Sub

    '' <summary>Deletes the Units If Not Associated with other Unit in Units Info</summary>

    Private Sub sprUOM_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SprUOM.KeyDown
        Try
            Try
                ' The Delete key removes the active conversion row, but only rows that are not
                ' locked; the locked seed row cannot be deleted this way.
                If e.KeyCode = Keys.Delete Then
                    With SprUOM.ActiveSheet
                        If .Rows(.ActiveRowIndex).Locked = False Then
                            Try
                                With SprUOM.ActiveSheet
                                    Dim loopstopping As Integer
                                    Dim I As Integer
                                    Dim K As Integer
                                    Dim Des As Integer
                                    Dim BaseUnit As Integer
                                    Dim CDes, CBase As Integer
                                    Dim SUOM, sPUOM As String
                                    ' The scan refuses deletion when the active row's DesUOM is
                                    ' the Base Unit of another row. For example, if row 0 defines
                                    ' Box = 12 Piece and row 1 defines Carton = 10 Box, deleting
                                    ' row 0 is blocked because Box is row 1's base. The inner K
                                    ' loop repeats the same test and does not change the outcome.
                                    For I = 0 To .Rows.Count - 1
                                        Des = Val(.Cells(I, Util.GetHeaderIndex("DesUOM", LoadPUOM)).Value)
                                        BaseUnit = Val(.Cells(I, Util.GetHeaderIndex("Base Unit", LoadPUOM)).Value)
                                        CDes = Val(.Cells(.ActiveRowIndex, Util.GetHeaderIndex("DesUOM", LoadPUOM)).Value)
                                        CBase = Val(.Cells(.ActiveRowIndex, Util.GetHeaderIndex("Base Unit", LoadPUOM)).Value)
                                        SUOM = .Cells(.ActiveRowIndex, Util.GetHeaderIndex("DesUOM", LoadPUOM)).Text
                                        sPUOM = .Cells(I, Util.GetHeaderIndex("DesUOM", LoadPUOM)).Text
                                        K = 0
                                        For K = 0 To .RowCount - 1
                                            If CDes <> CBase And CDes = BaseUnit And CDes > 0 And Des > 0 And Val(.Cells(.ActiveRowIndex, Util.GetHeaderIndex("UOMQty", LoadPUOM)).Value) > 0 Then
                                                XtraMessageBox.Show(Me, SUOM & " associated with " & sPUOM & ", Can not deleted it", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                .SetActiveCell(.ActiveRowIndex, .ActiveColumnIndex)
                                                SprUOM.Focus()
                                                Exit Sub
                                            End If
                                        Next
                                    Next
                                End With
                                ' After the dependency check, the stored record is located by its
                                ' Id, and the user must confirm before it is deleted from the
                                ' database and removed from the grid.
                                If .Rows(.ActiveRowIndex).Locked = False Then
                                    Dim Id As Integer = Val(.Cells(.ActiveRowIndex, Util.GetHeaderIndex("Id", LoadPUOM)).Value)
                                    Dim ProductUOM As New Fennoren.DShopaid.Data4Sql.ProductUOM("Id=" & Id, Util.UserCon, Nothing, False)
                                    If XtraMessageBox.Show("Do you want to delete?", msgheader, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                                        ProductUOM.Delete()

                                        .Rows(.ActiveRowIndex).Remove()
                                        ' When the last row goes, a locked seed row based on
                                        ' StockUOM is rebuilt, so the grid is never left with no
                                        ' root row.
                                        If .RowCount = 0 Then
                                            .RowCount = 1
                                            .Cells(0, 0).Text = 1
                                            .Cells(0, 2).Text = "="
                                            .Cells(0, Util.GetHeaderIndex("Base Unit", LoadPUOM)).Value = StockUOM
                                            .Cells(0, Util.GetHeaderIndex("Base Unit", LoadPUOM)).Locked = True
                                        End If
                                    End If
                                End If


                            Catch ex As Fennoren.DShopaid.ProductUOMNotFoundException
                                ' When ProductUOMNotFoundException is raised inside the block, the
                                ' row is only removed from the grid, and the same seed row is
                                ' rebuilt if the grid empties.
                                .Rows(.ActiveRowIndex).Remove()
                                If .RowCount = 0 Then
                                    .RowCount = 1
                                    .Cells(0, 0).Text = 1
                                    .Cells(0, 2).Text = "="
                                    .Cells(0, Util.GetHeaderIndex("Base Unit", LoadPUOM)).Value = StockUOM
                                    .Cells(0, Util.GetHeaderIndex("Base Unit", LoadPUOM)).Locked = True


                                End If
                            End Try
                        End If
                    End With
                End If
                ' Shift+Tab returns to the price combo only while the form is in add mode, which
                ' is detected by the update button's caption.
                If btnUpdate.Text = "&Add" And e.Shift = True And e.KeyCode = Keys.Tab Then CboPriceUOM.Focus()

            Catch ex As Exception
                XtraMessageBox.Show(Me, Util.FormatErrorMessage(ex, ErrorMsgFormat.Multiline), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        Catch ex As Exception
            XtraMessageBox.Show(Me, Util.FormatErrorMessage(ex, ErrorMsgFormat.Multiline), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    '' <summary>Moves to productTaxes when Shift+Tab key Pressed Else add product Units in SprUOM</summary>

    Private Sub sprUOM_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SprUOM.KeyUp

        Try
            If e.Shift = True And e.KeyCode = Keys.Tab Then
                ' Shift+Tab hands focus back to the last row, column 1, of the tax grid SprTax
                ' through a shared helper.
                Util.MoveFocus4ShiftTab(SprUOM, SprUOM.ActiveSheet.ActiveRowIndex, SprUOM.ActiveSheet.ActiveColumnIndex, SprTax, SprTax.ActiveSheet.RowCount - 1, 1, e)
            End If

            If e.KeyCode = Keys.Enter Then 'calculation for product unit add product units in sprUOM add auto new rows
                With SprUOM.ActiveSheet
                    If .RowCount > 0 Then
                        ' Enter on column 4 adds a row only when the last row has values in
                        ' columns 1 and 4 and a positive quantity in column 3, so a half-filled
                        ' row never spawns a new one.
                        If .ActiveColumnIndex = 4 And Trim(.Cells(.RowCount - 1, 1).Value) <> Trim("") And Val(.Cells(.RowCount - 1, 3).Text) > 0 And Trim(.Cells(.RowCount - 1, 4).Value) <> Trim("") Then
                            ' Base UOM Qty accumulates down the chain. With one row, it equals
                            ' that row's UOMQty; for a later active row, it is the previous row's
                            ' Base UOM Qty times this UOMQty, so 12 and then 10 gives 120. Editing
                            ' row 0 while several rows exist leaves its Base UOM Qty unchanged.
                            If .RowCount = 1 Then
                                .Cells(.ActiveRowIndex, Util.GetHeaderIndex("Base UOM Qty", LoadPUOM)).Text = .Cells(.ActiveRowIndex, Util.GetHeaderIndex("UOMQty", LoadPUOM)).Text
                            ElseIf .ActiveRowIndex <> 0 Then
                                .Cells(.ActiveRowIndex, Util.GetHeaderIndex("Base UOM Qty", LoadPUOM)).Text = Val(.Cells(.ActiveRowIndex - 1, Util.GetHeaderIndex("Base UOM Qty", LoadPUOM)).Text) * Val(.Cells(.ActiveRowIndex, Util.GetHeaderIndex("UOMQty", LoadPUOM)).Text)
                            End If
                            Dim loopstopping As Integer
                            Dim I As Integer
                            Dim K As Integer
                            Dim Des As Integer
                            Dim BaseUnit As Integer
                            Dim CDes, CBase As Integer
                            Dim iFlag As Integer = 0
                            Dim UOMQty As Integer
                            With SprUOM.ActiveSheet
                                ' The loop rejects the entry by silently keeping the active cell
                                ' focused and exiting, with no message, in two cases. The first is
                                ' when any row's DesUOM equals its own Base Unit while the active
                                ' cell is in the DesUOM or Base Unit column. The second is when
                                ' another row repeats the active DesUOM, or repeats the same Base
                                ' Unit with the same UOMQty.
                                For I = 0 To .Rows.Count - 1
                                    Des = Val(.Cells(I, Util.GetHeaderIndex("DesUOM", LoadPUOM)).Value)
                                    BaseUnit = Val(.Cells(I, Util.GetHeaderIndex("Base Unit", LoadPUOM)).Value)
                                    CDes = Val(.Cells(.ActiveRowIndex, Util.GetHeaderIndex("DesUOM", LoadPUOM)).Value)
                                    CBase = Val(.Cells(.ActiveRowIndex, Util.GetHeaderIndex("Base Unit", LoadPUOM)).Value)
                                    UOMQty = Val(.Cells(I, Util.GetHeaderIndex("UOMQty", LoadPUOM)).Value)
                                    Dim BaseQty As Integer = Val(.Cells(.ActiveRowIndex, Util.GetHeaderIndex("UOMQty", LoadPUOM)).Value)
                                    If .ActiveColumnIndex = Util.GetHeaderIndex("Base Unit", LoadPUOM) Then
                                        If CBase = Des Then
                                            iFlag = 1
                                        End If
                                    End If

                                    If .ActiveColumnIndex = Util.GetHeaderIndex("DesUOM", LoadPUOM) Or .ActiveColumnIndex = Util.GetHeaderIndex("Base Unit", LoadPUOM) Then
                                        If Des = BaseUnit Then
                                            .SetActiveCell(.ActiveRowIndex, .ActiveColumnIndex)
                                            SprUOM.Focus()
                                            Exit Sub
                                        End If
                                    End If
                                    If I <> .ActiveRowIndex Then
                                        If Des = CDes Then
                                            .SetActiveCell(.ActiveRowIndex, .ActiveColumnIndex)
                                            SprUOM.Focus()
                                            Exit Sub
                                        ElseIf BaseUnit = CBase And UOMQty = BaseQty Then
                                            .SetActiveCell(.ActiveRowIndex, .ActiveColumnIndex)
                                            SprUOM.Focus()
                                            Exit Sub
                                        End If
                                    End If
                                Next
                            End With
                            ' A conversion into the Base Unit must have a quantity above 1;
                            ' otherwise focus returns to the UOMQty cell so the user can correct
                            ' it.
                            If .ActiveColumnIndex = Util.GetHeaderIndex("Base Unit", LoadPUOM) Then
                                If Val(.Cells(.ActiveRowIndex, Util.GetHeaderIndex("UOMQty", LoadPUOM)).Value) <= 1 Then
                                    XtraMessageBox.Show(Me, "UOM Qty should be greathan one!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    .SetActiveCell(.ActiveRowIndex, Util.GetHeaderIndex("UOMQty", LoadPUOM))
                                    SprUOM.Focus()
                                    Exit Sub
                                End If
                            End If
                            ' The appended row is pre-filled with "1" and "=" like the seed row,
                            ' and the cursor is placed on its column 1 for the next unit.
                            .RowCount = .RowCount + 1
                            .Cells(.RowCount - 1, 0).Text = 1
                            .Cells(.RowCount - 1, 2).Text = "="
                            .SetActiveCell(.RowCount - 1, 1)
                            SprUOM.Focus()
                            ' A new row's Base Unit is the previous row's DesUOM, which links each
                            ' conversion to the one above it; the StockUOM branch applies only
                            ' when the grid holds a single row.
                            If .RowCount = 1 Then
                                .Cells(.ActiveRowIndex, Util.GetHeaderIndex("Base Unit", LoadPUOM)).Value = StockUOM
                            Else
                                .Cells(.ActiveRowIndex, Util.GetHeaderIndex("Base Unit", LoadPUOM)).Value = Val(.Cells(.ActiveRowIndex - 1, Util.GetHeaderIndex("DesUOM", LoadPUOM)).Value)
                            End If

                        End If

                    End If
                End With
            End If

            ' Ctrl+S saves the grid's current layout under the "ProductUOM" key through
            ' Util.SetSpreadSettings; it saves no unit data.
            If e.Control = True And e.KeyCode = Keys.S Then
                Util.SetSpreadSettings("ProductUOM", LoadPUOM, SprUOM, Util.UserCon, Nothing)
                XtraMessageBox.Show(Me, "Structure Saved Successfully", "ProductUOM", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            XtraMessageBox.Show(Me, Util.FormatErrorMessage(ex, ErrorMsgFormat.Multiline), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    '' <summary>calculation for product unit add DefaultintialValue in DesUOM in SprUOM </summary>
    Private Sub sprUOM_LeaveCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles SprUOM.LeaveCell
        ' Every check below sets e.Cancel so the cursor cannot leave an invalid cell, and any
        ' exception in this validation is ignored.
        Try
            'calculation for product unit add DefaultintialValue in DesUOM in SprUOM 
            With SprUOM.ActiveSheet
                Dim loopstopping As Integer
                Dim K As Integer
                Dim Des As Integer
                Dim BaseUnit As Integer
                Dim CDes, CBase As Integer
                Dim UOMQty, CbaseQty As Integer
                ' Each row is checked against the active row: no row may use the same unit as both
                ' DesUOM and Base Unit, and only positive unit codes count, so blank cells, whose
                ' Val is 0, pass.
                For K = 0 To .Rows.Count - 1
                    Des = Val(.Cells(K, Util.GetHeaderIndex("DesUOM", LoadPUOM)).Value)
                    BaseUnit = Val(.Cells(K, Util.GetHeaderIndex("Base Unit", LoadPUOM)).Value)
                    UOMQty = Val(.Cells(K, Util.GetHeaderIndex("UOMQty", LoadPUOM)).Value)
                    CbaseQty = Val(.Cells(.ActiveRowIndex, Util.GetHeaderIndex("UOMQty", LoadPUOM)).Value)
                    CDes = Val(.Cells(.ActiveRowIndex, Util.GetHeaderIndex("DesUOM", LoadPUOM)).Value)
                    CBase = Val(.Cells(.ActiveRowIndex, Util.GetHeaderIndex("Base Unit", LoadPUOM)).Value)
                    If Des = BaseUnit And Des > 0 Then
                        XtraMessageBox.Show(Me, "Cann't give same Unit for Des and Base!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        .SetActiveCell(.ActiveRowIndex, .ActiveColumnIndex)
                        SprUOM.Focus()
                        e.Cancel = True
                        Exit Sub
                    End If
                    If .ActiveColumnIndex = Util.GetHeaderIndex("DesUOM", LoadPUOM) Or .ActiveColumnIndex = Util.GetHeaderIndex("Base Unit", LoadPUOM) Then
                        If Des = BaseUnit And Des > 0 Then
                            XtraMessageBox.Show(Me, "Cann't give same UOM for Des and Base!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            .SetActiveCell(.ActiveRowIndex, .ActiveColumnIndex)
                            SprUOM.Focus()
                            Exit Sub
                        End If
                    End If
                    ' Another row with the same DesUOM, or with the same Base Unit and UOMQty, is
                    ' reported as "Already Exists!" and the leave is cancelled.
                    If K <> .ActiveRowIndex Then
                        If Des = CDes And Des > 0 Then
                            XtraMessageBox.Show(Me, "Already Exists!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            .SetActiveCell(.ActiveRowIndex, .ActiveColumnIndex)
                            SprUOM.Focus()
                            e.Cancel = True
                            Exit Sub
                        ElseIf BaseUnit = CBase And UOMQty = CbaseQty And BaseUnit > 0 Then
                            XtraMessageBox.Show(Me, "Already Exists!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            .SetActiveCell(.ActiveRowIndex, .ActiveColumnIndex)
                            SprUOM.Focus()
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If

                Next
                ' Leaving the UOMQty column with a value of 1 or less is blocked, because a
                ' conversion of 1 or less would not define a larger unit.
                If .ActiveColumnIndex = Util.GetHeaderIndex("UOMQty", LoadPUOM) Then
                    If Val(.Cells(.ActiveRowIndex, Util.GetHeaderIndex("UOMQty", LoadPUOM)).Value) <= 1 Then
                        XtraMessageBox.Show(Me, "Unit Qty should be greathan one!", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        .SetActiveCell(.ActiveRowIndex, .ActiveColumnIndex)
                        SprUOM.Focus()
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
            End With
        Catch ex As Exception

        End Try
    End Sub

#End Region

End Class
