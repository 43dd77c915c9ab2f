Imports FarPoint.Win.Spread

' A grid row found by product name (FindinSpread) or by its scanned EAN code
' (FindSpreadWithEANCode, Dsp_GetProductCode), through Util's find functions; the grid moves to it.
<Collection("Shop")>
Public Class FindTests

    ' A bill's grid: product code, name, EAN.
    Private Shared Function BillGrid(codes As Integer()) As FpSpread
        Dim g As New FpSpread With {.Name = "sprBillProducts"}
        g.Sheets.Add(New SheetView())
        g.ActiveSheet.ColumnCount = 3
        g.ActiveSheet.Columns(0).Label = "Code"
        g.ActiveSheet.Columns(1).Label = "Product Name"
        g.ActiveSheet.Columns(2).Label = "EAN"
        ' Rows 0 to 2 get the given codes and these names, and the EAN column is left empty.
        Dim names = {"Amoxicillin 250", "Cetirizine 10", "Dolo 650"}
        g.ActiveSheet.RowCount = 3
        For i = 0 To 2
            g.ActiveSheet.Cells(i, 0).Value = codes(i)
            g.ActiveSheet.Cells(i, 1).Value = names(i)
        Next
        Return g
    End Function

    <Fact>
    Public Sub FindInSpreadMovesToTheNamedProduct()
        Shop.SignIn()
        ' The handler is registered before the dialog opens. When FindinSpread is shown, it types
        ' the name into Lookup and clicks BtnFind.
        Shop.WhenShown(Of FindinSpread)(Sub(f)
                                            Shop.Find(Of Control)(f, "Lookup").Text = "Cetirizine 10"
                                            Shop.Click(f, "BtnFind")
                                        End Sub)
        Dim row = Shop.OnUi(Function()
                                Dim g = BillGrid({11, 12, 13})
                                Util.FindProductInSpread(g, 0, 1)
                                Return g.ActiveSheet.ActiveRowIndex
                            End Function)
        ' Cetirizine 10 is in row 1, so the grid's active row must move there.
        Assert.Equal(1, row)
        Assert.Empty(Shop.Messages())
    End Sub

    <Fact>
    Public Sub ScannedEANCodeFindsItsProduct()
        Shop.SignIn()
        Dim code = Shop.NewCode()
        ' The EAN is "890" followed by the code, so it is unique per run.
        Dim ean = "890" & code
        Shop.Exec("INSERT INTO Products (ProductCode, ProductName, isActive) VALUES (@p0, 'Dolo 650', 1)", code)
        ' The barcode row links the EAN to the product code, and uses the code as its ID too.
        Shop.Exec("INSERT INTO Barcode (ID, Barcode, Productcode) VALUES (@p0, @p1, @p0)", code, ean)
        Shop.WhenShown(Of FindSpreadWithEANCode)(Sub(f)
                                                     CType(Shop.Find(Of Control)(f, "OptEAN"), RadioButton).Checked = True
                                                     Shop.Find(Of Control)(f, "txtscaneancode").Text = ean
                                                     Shop.Click(f, "BtnFind")
                                                 End Sub)
        Dim row = Shop.OnUi(Function()
                                ' These codes put the wanted code in row 2, the last row. The
                                ' grid's EAN cells are empty, so a match on row 2 has to come
                                ' through the Barcode row that links the EAN to that code.
                                Dim g = BillGrid({code - 2, code - 1, code})
                                Util.FindProductInSpreadDistinctwithEAN(g, 0, 1, New Hashtable, 1, 2)
                                Return g.ActiveSheet.ActiveRowIndex
                            End Function)
        Assert.Equal(2, row)
        Assert.Empty(Shop.Messages())
    End Sub

    ' With the shop's default find option on the barcode (2), the dialog opens in scan mode and a
    ' scanned EAN code still finds its row.
    <Fact>
    Public Sub ScannedEANCodeFindsItsProductWhenScanIsTheDefault()
        Shop.SignIn()
        Dim code = Shop.NewCode()
        Shop.Exec("INSERT INTO Products (ProductCode, ProductName, isActive) VALUES (@p0, 'Dolo 650', 1)", code)
        Shop.Exec("INSERT INTO Barcode (ID, Barcode, Productcode) VALUES (@p0, @p1, @p0)", code, "890" & code)
        ' The option row sets Default Find Product Option In Stock Correction to '2', and the
        ' Finally deletes it.
        Shop.Exec("INSERT INTO Optionparameter (Optiongroupid, Parameterid, Parameterkey, Parametertype, Parametervalue, IsRoleSpecific, ClientSpecific) " &
                  "VALUES (7, 701, 'Default Find Product Option In Stock Correction', 1, '2', 0, 0)")
        Try
            ' Unlike the previous test, OptEAN is not checked; the EAN is typed straight into
            ' txtscaneancode.
            Shop.WhenShown(Of FindSpreadWithEANCode)(Sub(f)
                                                         Shop.Find(Of Control)(f, "txtscaneancode").Text = "890" & code
                                                         Shop.Click(f, "BtnFind")
                                                     End Sub)
            Dim row = Shop.OnUi(Function()
                                    Dim g = BillGrid({code - 2, code - 1, code})
                                    Util.FindProductInSpreadDistinctwithEAN(g, 0, 1, New Hashtable, 1, 2)
                                    Return g.ActiveSheet.ActiveRowIndex
                                End Function)
            Assert.Equal(2, row)
        Finally
            Shop.Exec("DELETE FROM Optionparameter WHERE Parameterkey = 'Default Find Product Option In Stock Correction'")
        End Try
    End Sub

    ' A scale label whose two-digit prefix (option BarcodeWeighingMc) has a leading zero: "02",
    ' then the five-digit product code, gives the product flagged as weighed.
    <Fact>
    Public Sub ScaleLabelWithALeadingZeroPrefixGivesItsProduct()
        Shop.SignIn()
        ' This keeps the code at five digits, from 10000 to 99999 for a non-negative NewCode. For
        ' example, NewCode 123456 gives 10000 + 33456 = 43456.
        Dim code = 10000 + Shop.NewCode() Mod 90000
        ' Such a code can repeat across runs, so any product already holding it is removed first.
        Shop.Exec("DELETE FROM Products WHERE ProductCode = @p0", code)
        ' BarCodeFromWeighingMachine = 1 flags the product as weighed.
        Shop.Exec("INSERT INTO Products (ProductCode, ProductName, isActive, BarCodeFromWeighingMachine) VALUES (@p0, 'Loose Dates', 1, 1)", code)
        Shop.Exec("INSERT INTO Optionparameter (Optiongroupid, Parameterid, Parameterkey, Parametertype, Parametervalue, IsRoleSpecific, ClientSpecific) " &
                  "VALUES (1, 901, 'BarcodeWeighingMc', 1, '02', 0, 0)")
        Try
            ' The label is "02", then the code, then "012504"; with code 43456 it reads
            ' "0243456012504". The result must be the code itself.
            Dim found = Shop.OnUi(Function() Util.GetBarCodeProduct("02" & code & "012504", Util.UserCon))
            Assert.Equal(code, found)
        Finally
            ' The BarcodeWeighingMc option row is deleted whatever the outcome.
            Shop.Exec("DELETE FROM Optionparameter WHERE Parameterkey = 'BarcodeWeighingMc'")
        End Try
    End Sub
End Class
