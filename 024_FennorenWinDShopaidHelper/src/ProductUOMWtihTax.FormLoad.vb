' Prepares the product unit-of-measure and tax form when it loads. It opens the shared connection,
' centers the form, and applies the saved spread settings and header details to the UOM grid. When
' a product code is set, it shows the product name in the label and caption. It then builds one of
' two layouts chosen by FormMode: a locked listing of the product's UOMs, or editable UOM and tax
' grids. Any error is shown in a message box rather than raised.
Imports System.Windows.Forms.Keys
Partial Public Class ProductUOMWtihTax
    Inherits DevExpress.XtraEditors.XtraForm

    ''1 for Normal mode, 2 for update mode.
#Region "DATA SOURCE"
#End Region


    Private Sub ProductUOMWtihTax_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' The opened connection is kept in the field con and is not closed in this method.
            con = Util.GetConnection()
            con.Open()
            u.TB_CenterForm(Me, True, 0, 0, False, Nothing)

            Util.GetSpreadSetting("ProductUOM", SprShowUOM, Util.UserCon)

            LoadPUOM = New Hashtable
            Util.LoadHeaderDetailsinHashTable(LoadPUOM, SprShowUOM)
            ' Val returns 0 for empty or non-numeric text, so a missing product code skips both
            ' layouts and only the default-UOM grid is adjusted below.
            If Val(Productcode) > 0 Then

                Dim prd As New Fennoren.DShopaid.Data4Sql.Product("Productcode=" & Productcode, Util.UserCon, Nothing, False)
                lblProduct.Text = prd.ProductName
                Me.Text = Me.Text & " - " & prd.ProductName & "( " & Productcode & " )"

                ' Mode 1 uses the smaller 575 by 420 size and shows the panel in place of the
                ' group box.
                If FormMode = 1 Then
                    Me.Size = New Size(575, 420)
                    PnlProductUOM.Visible = True
                    GrpProductUOM.Visible = False

                    SprShowUOM.ActiveSheet.Columns(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                    SprShowUOM.ActiveSheet.Columns(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center

                    SprShowTax.ActiveSheet.Columns(0).Locked = True
                    SprShowTax.ActiveSheet.Columns(1).CanFocus = False
                    SprShowTax.ActiveSheet.Columns(0).CanFocus = False
                    Util.ReSetFocusIndicator(SprShowTax)

                    'Added sheet column for controll Cursor movment
                    For i As Integer = 0 To SprShowUOM.ActiveSheet.ColumnCount - 1
                        ' Every column is locked and unfocusable, so the cursor cannot enter the
                        ' listing grid.
                        SprShowUOM.ActiveSheet.Columns(i).Locked = True
                        SprShowUOM.ActiveSheet.Columns(i).CanFocus = False
                    Next
                    Util.ReSetFocusIndicator(SprShowUOM)

                    ' The rows are loaded only after the grid columns have been configured.
                    LoadProductUoM(ProductUOMWtihTax.Productcode)
                ElseIf FormMode = 2 Then


                    Me.Size = New Size(588, 603)
                    PnlProductUOM.Visible = False
                    GrpProductUOM.Visible = True

                    Util.SetCursorMovementForSpread(SprUOM, ORIENTATION.HORIZONTAL)
                    Util.SetCursorMovementForSpread(SprTax, ORIENTATION.VERTICAL)


                    ' Setting RowCount to 0 and then 1 drops any existing rows and leaves a single
                    ' blank row for clearProductUOM to reset.
                    SprUOM.ActiveSheet.RowCount = 0
                    SprUOM.ActiveSheet.RowCount = 1
                    Me.clearProductUOM()

                    ' Rows 0 and 1 hold the tax labels, and column 0 is then made unfocusable, so
                    ' entry happens in column 1.
                    SprTax.ActiveSheet.Cells(0, 0).Text = "Sa&les Tax"
                    SprTax.ActiveSheet.Cells(1, 0).Text = "Purchase Ta&x"
                    SprTax.ActiveSheet.Columns(0).CanFocus = False

                    ' The first row's column 0 is set to 1 and column 2 to "=". Both columns are
                    ' then locked, so only the remaining columns take input.
                    SprUOM.ActiveSheet.Cells(0, 0).Text = 1
                    SprUOM.ActiveSheet.Cells(0, 2).Text = "="

                    SprUOM.ActiveSheet.Columns(0).CanFocus = False
                    SprUOM.ActiveSheet.Columns(0).Locked = True

                    SprUOM.ActiveSheet.Columns(2).CanFocus = False
                    SprUOM.ActiveSheet.Columns(2).Locked = True

                    sprDefaultUOM.ActiveSheet.Columns(0).CanFocus = False
                    sprDefaultUOM.ActiveSheet.Columns(0).Locked = True

                    SprUOM.ActiveSheet.Columns(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                    SprUOM.ActiveSheet.Columns(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center

                    Me.CboLoadUOM()

                    ' Focus starts on the sales tax value cell at row 0, column 1.
                    SprTax.ActiveSheet.SetActiveCell(0, 1)
                    SprTax.Focus()
                End If

            End If

            Util.ReSetFocusIndicator(sprDefaultUOM)
        Catch ex As Exception
            ' Any failure, including a failed connection open, shows the formatted message with an
            ' information icon and leaves the form open.
            DevExpress.XtraEditors.XtraMessageBox.Show(Me, FormatErrorMessage(ex, ErrorMsgFormat.Message), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
End Class
