Imports FarPoint.Win.Spread

' A grid's column layout chosen in a dialog and kept per screen and grid (SpreadHeaderInfo):
' SpreadColumnsList and sprDisplaysettings, each opened on a grid of a screen.
<Collection("Shop")>
Public Class GridLayoutTests

    ' A screen's grid of code, name and rate columns.
    Private Shared Function Grid(name As String) As FpSpread
        Dim g As New FpSpread With {.Name = name}
        g.Sheets.Add(New SheetView())
        g.ActiveSheet.ColumnCount = 3
        ' These widths, 60, 200 and 80, are the values the saved layouts below report for columns
        ' that were not changed.
        Dim labels = {"Code", "Product Name", "Rate"}, widths = {60.0F, 200.0F, 80.0F}
        For i = 0 To 2
            g.ActiveSheet.Columns(i).Label = labels(i)
            g.ActiveSheet.Columns(i).Width = widths(i)
        Next
        Return g
    End Function

    ''' <summary>
    ''' Reads the single SpreadHeaderInfo row for the module and grid. It joins ColumnIndexes,
    ''' ColumnWidth, VisibleColumn and LockedColumn with " / ", and the test fails here if no row
    ''' was saved.
    ''' </summary>
    Private Shared Function Saved(moduleName As String, grid As String) As String
        Using con = Shop.Db(), cmd As New SqlCommand("SELECT ColumnIndexes, ColumnWidth, VisibleColumn, LockedColumn FROM SpreadHeaderInfo WHERE ModuleName = @p0 AND SpreadName = @p1", con)
            cmd.Parameters.AddWithValue("@p0", moduleName)
            cmd.Parameters.AddWithValue("@p1", grid)
            Using r = cmd.ExecuteReader()
                Assert.True(r.Read(), "no layout saved for " & moduleName)
                ' GetString requires each of the four columns to hold a non-null string.
                Return r.GetString(0) & " / " & r.GetString(1) & " / " & r.GetString(2) & " / " & r.GetString(3)
            End Using
        End Using
    End Function

    <Fact>
    Public Sub SpreadColumnsListSavesTheColumnsShownAndAppliesThem()
        Shop.SignIn()
        Dim moduleName = "Layout " & Shop.NewCode()
        ' The handler runs once ShowDialog below shows the dialog.
        Shop.WhenShown(Of SpreadColumnsList)(
            Sub(f)
                Dim sheet = Shop.Find(Of FpSpread)(f, "SprSpreadHeaders").ActiveSheet
                ' Row 2 is the Rate column, and setting column 3 of that row to False is expected
                ' to hide it. BtnUpdate then saves the layout and applies it.
                sheet.Cells(2, 3).Value = False
                Shop.Click(f, "BtnUpdate")
            End Sub)
        Dim rateShown = Shop.OnUi(Function()
                                      Dim screen As New DevExpress.XtraEditors.XtraForm
                                      Dim g = Grid("sprProducts")
                                      screen.Controls.Add(g)
                                      Dim f As New SpreadColumnsList
                                      ' The two empty Hashtables are the optional tables, and this
                                      ' call loads the grid's columns into the dialog.
                                      f.GetSpreadColumns(screen, moduleName, g, New Hashtable, New Hashtable)
                                      f.ShowDialog()
                                      Return g.ActiveSheet.Columns(2).Visible
                                  End Function)
        ' The saved string holds the labels, widths, visibility flags and locked flags, each list
        ' joined by "|". Only Rate's visibility is 0.
        Assert.Equal("Code|Product Name|Rate / 60|200|80 / 1|1|0 / 0|0|0", Saved(moduleName, "sprProducts"))
        ' Rate's column on the screen's grid is hidden too, so the layout was applied and not only
        ' saved.
        Assert.False(rateShown)
    End Sub

    ' Opened without the optional don't-move and locked tables: the dialog lists the grid's columns.
    <Fact>
    Public Sub SpreadColumnsListOpensWithoutTheOptionalTables()
        Shop.SignIn()
        Dim names = Shop.OnUi(Function()
                                  Dim screen As New DevExpress.XtraEditors.XtraForm
                                  Dim g = Grid("sprProducts")
                                  screen.Controls.Add(g)
                                  Dim f As New SpreadColumnsList
                                  ' This call passes only the three required arguments.
                                  f.GetSpreadColumns(screen, "Layout " & Shop.NewCode(), g)
                                  Dim sheet = Shop.Find(Of FpSpread)(f, "SprSpreadHeaders").ActiveSheet
                                  ' Column 1 of the dialog's grid holds each column's label, in
                                  ' grid order.
                                  Dim r = Enumerable.Range(0, sheet.RowCount).Select(Function(i) sheet.Cells(i, 1).Text).ToList()
                                  ' The dialog is disposed without being shown.
                                  f.Dispose()
                                  Return r
                              End Function)
        Assert.Equal({"Code", "Product Name", "Rate"}, names.ToArray())
    End Sub

    <Fact>
    Public Sub DisplaySettingsSaveTheSelectedColumns()
        Shop.SignIn()
        Dim moduleName = "Display " & Shop.NewCode()
        Shop.WhenShown(Of sprDisplaysettings)(
            Sub(f)
                Dim sheet = Shop.Find(Of FpSpread)(f, "sprsettings").ActiveSheet
                ' Setting column 0 of row 1 (Product Name) to 0 unselects it, and row 2's column 2
                ' gets the width 95 for Rate.
                sheet.Cells(1, 0).Value = 0
                sheet.Cells(2, 2).Text = "95"
                Shop.Click(f, "btnok")
            End Sub)
        Shop.OnUi(Sub()
                      Dim f As New sprDisplaysettings With {.ModuleName = moduleName, .Lockedcol = "1"}
                      f.LaodSprSettings(Grid("sprBill"), "1")
                      f.ShowDialog()
                  End Sub)
        ' The unselected Product Name is saved with width 0 and visibility 0, Rate is saved with
        ' the typed width 95, and Code keeps 60.
        Assert.Equal("Code|Product Name|Rate / 60|0|95 / 1|0|1 / 0|0|0", Saved(moduleName, "sprBill"))
    End Sub

    ' A column unselected, then the rows reordered with Ctrl+Up before Apply: the column stays
    ' unselected.
    <Fact>
    Public Sub DisplaySettingsKeepTheSelectionWhenRowsAreReordered()
        Shop.SignIn()
        Dim moduleName = "Display " & Shop.NewCode()
        Shop.WhenShown(Of sprDisplaysettings)(
            Sub(f)
                Dim g = Shop.Find(Of FpSpread)(f, "sprsettings")
                g.ActiveSheet.Cells(1, 0).Value = 0
                ' Row 2 is made active, and Ctrl+Up is sent to the settings grid through its
                ' protected OnKeyUp, as a key release would arrive.
                g.ActiveSheet.SetActiveCell(2, 0)
                GetType(Control).GetMethod("OnKeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                    Invoke(g, New Object() {New KeyEventArgs(Keys.Control Or Keys.Up)})
                Shop.Click(f, "btnok")
            End Sub)
        Shop.OnUi(Sub()
                      Dim bill = Grid("sprBill")
                      ' The bill grid gets a fourth column, Qty, with width 50, so there are rows
                      ' to reorder around.
                      bill.ActiveSheet.ColumnCount = 4
                      bill.ActiveSheet.Columns(3).Label = "Qty"
                      bill.ActiveSheet.Columns(3).Width = 50
                      Dim f As New sprDisplaysettings With {.ModuleName = moduleName, .Lockedcol = "1"}
                      f.LaodSprSettings(bill, "1")
                      f.ShowDialog()
                  End Sub)
        ' After the reorder, Product Name still has width 0 and visibility 0, and the saved order
        ' lists Qty before Rate.
        Assert.Equal("Code|Product Name|Qty|Rate / 60|0|50|80 / 1|0|1|1 / 0|0|0|0", Saved(moduleName, "sprBill"))
    End Sub

    ' A report layout saved before a column was dropped from the grid still sets the remaining
    ' columns' widths and visibility.
    <Fact>
    Public Sub ReportLayoutSkipsASavedColumnTheGridNoLongerHas()
        Shop.SignIn()
        Dim report = Shop.NewCode()
        Using con = Shop.Db()
            ' The saved layout names a column "Gone", which the grid lacks, between Code and
            ' Product Name, and it marks Rate hidden.
            Using cmd As New SqlCommand("INSERT INTO ReportDisplaysettings (Reportid, DisplayName, SpreadName, ColumnIndexes, ColumnWidth, LockedColumn, VisibleColumn, SetasDefault, ReportMode) " &
                                        "VALUES (@p0, 'Mine', 'sprReport', 'Code|Gone|Product Name|Rate', '60|30|150|90', '0|0|0|0', '1|1|1|0', 1, 'R')", con)
                cmd.Parameters.AddWithValue("@p0", report)
                cmd.ExecuteNonQuery()
            End Using
            Dim result = Shop.OnUi(Function()
                                       Dim g = Grid("sprReport")
                                       ' GetReportSpreadSettingNew returns whether a layout was
                                       ' applied.
                                       Dim applied = Util.GetReportSpreadSettingNew(report, "Mine", "R", g, Util.UserCon)
                                       Return applied & " " & g.ActiveSheet.Columns(1).Width & " " & g.ActiveSheet.Columns(2).Width & " " & g.ActiveSheet.Columns(2).Visible
                                   End Function)
            ' Product Name gets width 150, and Rate gets width 90 and is hidden. The saved values
            ' follow the column labels past the missing column, not their positions.
            Assert.Equal("True 150 90 False", result)
        End Using
    End Sub

    ' A layout saved for a screen's grid is applied by GetSpreadSetting and GetReportSpreadSetting,
    ' and each says it was restored.
    <Fact>
    Public Sub SavedLayoutIsRestoredAndReportedSo()
        Shop.SignIn()
        Dim moduleName = "Restore " & Shop.NewCode()
        ' The saved order puts Rate first and hides Product Name.
        Shop.Exec("INSERT INTO SpreadHeaderInfo (ModuleName, SpreadName, ColumnIndexes, ColumnWidth, LockedColumn, VisibleColumn, CanFocusColumn) " &
                  "VALUES (@p0, 'sprProducts', 'Rate|Code|Product Name', '90|60|150', '0|0|0', '1|1|0', '1|1|1')", moduleName)
        Dim result = Shop.OnUi(Function()
                                   ' Two separate grids are used, so each call starts from the
                                   ' default layout.
                                   Dim g1 = Grid("sprProducts"), g2 = Grid("sprProducts")
                                   Dim restored = Util.GetSpreadSetting(moduleName, g1, Util.UserCon) & " " & Util.GetReportSpreadSetting(moduleName, g2, Util.UserCon)
                                   ' g1's column 0 label shows that the saved order was applied,
                                   ' and g2's column 2 is expected to be hidden.
                                   Return restored & " " & g1.ActiveSheet.Columns(0).Label & " " & g2.ActiveSheet.Columns(2).Visible
                               End Function)
        Assert.Equal("True True Rate False", result)
    End Sub
End Class
