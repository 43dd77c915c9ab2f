Imports FarPoint.Win.Spread

' A product's units of measure and taxes (ProductUOMWtihTax), opened as the new-product screen
' opens it after saving a product: stock and price unit, one conversion (1 box = 10 strips), sales
' and purchase tax; the product and its conversion are saved.
<Collection("Shop")>
Public Class ProductUomTests

    ''' <summary>
    ''' Picks the item whose NameValuePair value equals the code instead of going by position,
    ''' because the order of the list isn't fixed. Return stops at the first match, and if no item
    ''' has the code it throws, so a missing unit fails the test instead of leaving the previous
    ''' selection.
    ''' </summary>
    Private Shared Sub Choose(combo As DevExpress.XtraEditors.ComboBoxEdit, value As Integer)
        For i = 0 To combo.Properties.Items.Count - 1
            If CInt(CType(combo.Properties.Items(i), NameValuePair).Value) = value Then combo.SelectedIndex = i : Return
        Next
        Throw New InvalidOperationException("no unit " & value)
    End Sub

    <Fact>
    Public Sub UnitsAndTaxesOfTheProductAreSaved()
        Shop.SignIn()
        Dim n = Shop.NewCode()
        ' Strip and VAT 5% share code n, and box and VAT 12.5% share n+1; they sit in different
        ' tables, so the equal numbers don't collide.
        Dim strip = n, box = n + 1, vat5 = n, vat12 = n + 1
        Shop.Exec("INSERT INTO UOM (UOMCode, Description, IsActive) VALUES (@p0, @p1, 1), (@p2, @p3, 1)", strip, "Strip " & n, box, "Box " & n)
        Shop.Exec("INSERT INTO Tax (Taxcode, Description, InActive) VALUES (@p0, 'VAT 5%', 0), (@p1, 'VAT 12.5%', 0)", vat5, vat12)
        Shop.Exec("INSERT INTO Products (ProductCode, ProductName, isActive) VALUES (@p0, 'Crocin 500', 1)", n)
        Shop.WhenShown(Of ProductUOMWtihTax)(
            Sub(f)
                Choose(Shop.Find(Of DevExpress.XtraEditors.ComboBoxEdit)(f, "CboStockUOM"), strip)
                Choose(Shop.Find(Of DevExpress.XtraEditors.ComboBoxEdit)(f, "CboPriceUOM"), strip)
                ' Index 1 is chosen here, and the saved MultipleUOM is expected to be 1.
                Shop.Find(Of DevExpress.XtraEditors.ComboBoxEdit)(f, "CboSingleUOM").SelectedIndex = 1
                Dim uom = Shop.Find(Of FpSpread)(f, "SprUOM").ActiveSheet
                ' The first conversion row takes the box code in column 1 and 10 in column 3. It
                ' is expected to be saved as box over strip (the stock unit), with UOMQty 10 and
                ' BaseUOMQty 10.
                uom.Cells(0, 1).Value = box
                uom.Cells(0, 3).Value = 10
                Dim tax = Shop.Find(Of FpSpread)(f, "SprTax").ActiveSheet
                ' The displayed text goes in Text and the tax code in Tag; row 0's code is
                ' expected as SalesTaxCode and row 1's as PurchaseTaxCode.
                tax.Cells(0, 1).Text = "VAT 5%" : tax.Cells(0, 1).Tag = vat5
                tax.Cells(1, 1).Text = "VAT 12.5%" : tax.Cells(1, 1).Tag = vat12
                Shop.Click(f, "btnUpdate")
            End Sub)
        Shop.OnUi(Sub()
                      ' FormMode 2 and the shared Productcode are set before ShowDialog, since the
                      ' form loads the product when it opens.
                      Dim f As New ProductUOMWtihTax With {.FormMode = 2}
                      ProductUOMWtihTax.Productcode = n
                      f.ShowDialog()
                  End Sub)
        ' Exactly one message box is expected, the save confirmation.
        Assert.Equal({"ProductUOM Updated Successfully"}, Shop.Messages().ToArray())
        Using con = Shop.Db(), cmd As New SqlCommand("SELECT StockUOM, PriceUOM, SalesTaxCode, PurchaseTaxCode, MultipleUOM FROM Products WHERE ProductCode = @p0", con)
            cmd.Parameters.AddWithValue("@p0", n)
            Using r = cmd.ExecuteReader()
                Assert.True(r.Read())
                ' The five columns are read by position and compared as Int32 in the order of the
                ' SELECT.
                Assert.Equal({strip, strip, vat5, vat12, 1}, Enumerable.Range(0, 5).Select(Function(i) Convert.ToInt32(r(i))).ToArray())
            End Using
        End Using
        Using con = Shop.Db(), cmd As New SqlCommand("SELECT DesUOMCode, BaseUOMCode, UOMQty, BaseUOMQty FROM ProductUOM WHERE ProductCode = @p0", con)
            cmd.Parameters.AddWithValue("@p0", n)
            Using r = cmd.ExecuteReader()
                Assert.True(r.Read())
                Assert.Equal({box, strip, 10, 10}, Enumerable.Range(0, 4).Select(Function(i) Convert.ToInt32(r(i))).ToArray())
                ' A second Read returning False proves that only the one conversion row was saved.
                Assert.False(r.Read())
            End Using
        End Using
    End Sub

    ' The only conversion row, not yet saved, deleted with the Delete key: the grid gets back its
    ' seeded row, 1 in the quantity column and the unit column empty.
    <Fact>
    Public Sub DeletingTheOnlyUnsavedUnitRowSeedsTheGridAgain()
        Shop.SignIn()
        Dim n = Shop.NewCode()
        Shop.Exec("INSERT INTO UOM (UOMCode, Description, IsActive) VALUES (@p0, @p1, 1), (@p2, @p3, 1)", n, "Strip " & n, n + 1, "Box " & n)
        Shop.Exec("INSERT INTO Products (ProductCode, ProductName, isActive) VALUES (@p0, 'Crocin 500', 1)", n)
        Dim seeded As String() = Nothing
        Shop.WhenShown(Of ProductUOMWtihTax)(
            Sub(f)
                Choose(Shop.Find(Of DevExpress.XtraEditors.ComboBoxEdit)(f, "CboStockUOM"), n)
                Choose(Shop.Find(Of DevExpress.XtraEditors.ComboBoxEdit)(f, "CboPriceUOM"), n)
                Shop.Find(Of DevExpress.XtraEditors.ComboBoxEdit)(f, "CboSingleUOM").SelectedIndex = 1
                Dim g = Shop.Find(Of FpSpread)(f, "SprUOM")
                g.ActiveSheet.Cells(0, 1).Value = n + 1
                ' Row 0's unit column is made the active cell so the Delete key acts on it.
                g.ActiveSheet.SetActiveCell(0, 1)
                ' OnKeyDown is protected on Control, so it is called through reflection to send
                ' Delete to the grid as a key press would.
                GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                    Invoke(g, New Object() {New KeyEventArgs(Keys.Delete)})
                ' The cells are read before Close, while the grid still exists.
                seeded = {g.ActiveSheet.Cells(0, 0).Text, g.ActiveSheet.Cells(0, 1).Text}
                ' The form is closed without btnUpdate, so nothing is saved and no message box is
                ' expected.
                f.Close()
            End Sub)
        Shop.OnUi(Sub()
                      Dim f As New ProductUOMWtihTax With {.FormMode = 2}
                      ProductUOMWtihTax.Productcode = n
                      f.ShowDialog()
                  End Sub)
        ' The reseeded row holds 1 in the quantity column and nothing in the unit column.
        Assert.Equal({"1", ""}, seeded)
        Assert.Empty(Shop.Messages())
    End Sub
End Class
