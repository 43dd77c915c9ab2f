Imports FarPoint.Win.Spread

' The auto-list of a grid cell (Util.ShowAutoSuggestBox4Spread, SpreadList, the AutoList*
' procedures) and its column chooser (FrmColPopUp), in the product screen's division cell; and the
' auto-list of a text box (SpreadList.ShowSpreadList, Util.AutoList).
<Collection("Shop")>
Public Class AutoListTests
    ''' <summary>
    ''' Row of the product grid whose column 1 is the division cell. ProductScreen defaults to it,
    ''' and the tests read the picked text and Tag back from cell (DivisionRow, 1).
    ''' </summary>
    Private Const DivisionRow As Integer = 5

    ' Two divisions whose names start alike: "Zeta<n> Cardio" (code Z<n>A) and "Zeta<n> Derma" (Z<n>B).
    Private Shared Function Divisions() As Integer
        ' NewCode makes both rows unique to this run, and their shared prefix means one more typed
        ' letter tells them apart. With n = 42 the rows are Z42A/Zeta42 Cardio and Z42B/Zeta42
        ' Derma, and typing "Zeta42 C" should leave only the first.
        Dim n = Shop.NewCode()
        Shop.Exec("INSERT INTO Divisions (DivisionCode, DivisionName, isActive) VALUES (@p0, @p1, 1), (@p2, @p3, 1)",
                  "Z" & n & "A", "Zeta" & n & " Cardio", "Z" & n & "B", "Zeta" & n & " Derma")
        ' Only the number is returned, so each test rebuilds the expected codes and names from it.
        Return n
    End Function

    ' The product screen (as its menu item opens it), on its division cell or the row given.
    Private Shared Function ProductScreen(Optional row As Integer = DivisionRow) As FpSpread
        Dim f As New NewProduct With {.MdiParent = Shop.Main}
        f.Show()
        ' DoEvents lets the newly shown form finish loading before its grid is looked up by name.
        Application.DoEvents()
        Dim g = Shop.Find(Of FpSpread)(f, "sprProduct")
        g.Focus()
        ' Column 1 is the cell typed into. The row defaults to the division row, and row 1 is
        ' passed for the product name cell.
        g.ActiveSheet.SetActiveCell(row, 1)
        Return g
    End Function

    ' Typing in the active cell, as a user types: the text goes into the cell's editor.
    Private Shared Sub TypeIn(g As FpSpread, typed As String)
        ' Entering edit mode creates the editor, and DoEvents lets that happen before the editor
        ' is looked for.
        g.EditMode = True
        Application.DoEvents()
        ' The editor is taken as the EditingControl of the first DataGridView among the grid's
        ' child controls, and setting its Text is the typing. The DoEvents that follows processes
        ' whatever the change queued, such as the auto-list opening, before the caller reads the
        ' list.
        g.Controls.OfType(Of DataGridView)().First().EditingControl.Text = typed
        Application.DoEvents()
    End Sub

    ' Clicks the entry of the column chooser's menu with that caption, as the user picks it.
    Private Shared Sub ChooseColumn(popup As FrmColPopUp, caption As String)
        ' The popup menu and each link's menu item are non-public, so they are reached by
        ' reflection on instance members.
        Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Dim menu = CType(GetType(FrmColPopUp).GetProperty("ColPopUp", flags).GetValue(popup), DevExpress.XtraBars.PopupMenu)
        For i = 0 To menu.ItemLinks.Count - 1
            Dim link = menu.ItemLinks(i)
            ' Each bar item link carries a ToolStripMenuItem in its non-public MenuItem field, and
            ' that item's Text is the caption compared.
            Dim item = CType(GetType(DevExpress.XtraBars.BarItemLink).GetField("MenuItem", flags).GetValue(link), ToolStripMenuItem)
            ' Only the first entry with a matching caption is clicked.
            If item.Text = caption Then item.PerformClick() : Return
        Next
        ' This is reached only when no entry has the caption, so a wrong column name fails here
        ' rather than later in an assertion on the listed rows.
        Throw New InvalidOperationException("no column " & caption)
    End Sub

    Private Shared Sub CloseScreens()
        ' The matching forms are copied into a list before closing. Closing removes a form from
        ' Application.OpenForms, which would change the collection while it is being enumerated.
        For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) TypeOf x Is NewProduct OrElse TypeOf x Is SpreadList).ToList()
            f.Close()
        Next
        ' Util.IsShowing is shared state that marks a list as shown. Resetting it keeps one test's
        ' open list from carrying into the next.
        Util.IsShowing = False
    End Sub

    <Fact>
    Public Sub DivisionTypedIsPickedFromItsAutoList()
        Shop.SignIn()
        Dim n = Divisions()
        ' All form work runs inside the Shop.OnUi callback. What it returns comes back as result,
        ' and the assertions run afterwards, outside it.
        Dim result = Shop.OnUi(Function()
                                   Dim g = ProductScreen()
                                   ' Only Cardio's name begins with "Zeta<n> C", so the list
                                   ' should hold that one row.
                                   TypeIn(g, "Zeta" & n & " C")
                                   ' The list shown is the FpAutoList grid of the shared
                                   ' SpreadList form held in MyForms.
                                   Dim list = MyForms.FSpreadList.FpAutoList.ActiveSheet
                                   Dim rows As New List(Of String)
                                   For i = 0 To list.RowCount - 1
                                       ' Each listed row is recorded as "code=name" from its first
                                       ' two columns, which is the form the assertions compare
                                       ' against.
                                       rows.Add(list.Cells(i, 0).Text & "=" & list.Cells(i, 1).Text)
                                   Next
                                   ' Enter (character 13) is passed straight to the list's
                                   ' KeyPress handler, which picks the list's row into the
                                   ' division cell as the key would.
                                   MyForms.FSpreadList.FpAutoList_KeyPress(MyForms.FSpreadList.FpAutoList, New KeyPressEventArgs(ChrW(13)))
                                   ' The rows, the cell's text and its Tag are returned together
                                   ' in one Object array, because the callback returns a single
                                   ' value.
                                   Dim picked = New Object() {rows, g.ActiveSheet.Cells(DivisionRow, 1).Text, g.ActiveSheet.Cells(DivisionRow, 1).Tag}
                                   ' Screens are closed before returning, so they are gone even
                                   ' when an assertion below fails.
                                   CloseScreens()
                                   Return picked
                               End Function)
        Assert.Equal({"Z" & n & "A=Zeta" & n & " Cardio"}, CType(result(0), List(Of String)).ToArray())
        ' The pick puts the name in the cell's text and the code in its Tag.
        Assert.Equal("Zeta" & n & " Cardio", CStr(result(1)))
        Assert.Equal("Z" & n & "A", CStr(result(2)))
    End Sub

    <Fact>
    Public Sub ColumnChosenInThePopUpIsSearched()
        Shop.SignIn()
        Dim n = Divisions()
        Dim result = Shop.OnUi(Function()
                                   Dim g = ProductScreen()
                                   ' the key that opens the column chooser of the cell's list
                                   GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                                       Invoke(g, New Object() {New KeyEventArgs(Keys.Apps)})
                                   ' OnKeyDown is protected, so the Apps key is delivered by
                                   ' reflection. DoEvents then lets the column chooser show before
                                   ' its menu is clicked.
                                   Application.DoEvents()
                                   ChooseColumn(MyForms.FColPopUp, "DivisionCode")
                                   ' With DivisionCode chosen, the typed text is a code. "Z<n>B"
                                   ' matches only the Derma row, and neither name begins with it,
                                   ' so a listed row shows that the code column was searched.
                                   TypeIn(g, "Z" & n & "B")
                                   Dim list = MyForms.FSpreadList.FpAutoList.ActiveSheet
                                   Dim rows As New List(Of String)
                                   For i = 0 To list.RowCount - 1
                                       rows.Add(list.Cells(i, 0).Text & "=" & list.Cells(i, 1).Text)
                                   Next
                                   CloseScreens()
                                   Return rows
                               End Function)
        Assert.Equal({"Z" & n & "B=Zeta" & n & " Derma"}, result.ToArray())
    End Sub

    ' The column chooser of a customer text box with the fixed customer list on: the column
    ' chosen is the one checked when the chooser opens again.
    <Fact>
    Public Sub FixedCustomerListChecksTheColumnChosen()
        Shop.SignIn()
        ' FixedCustomerAutoList is shared. Its value is saved here and put back in the Finally, so
        ' the next test sees it unchanged.
        Dim fixedList = Util.FixedCustomerAutoList
        Try
            Util.FixedCustomerAutoList = True
            Dim checkedItems = Shop.OnUi(Function()
                                             ' A bare XtraForm with one TextEdit is enough for
                                             ' HandleList, which is given the box and the form
                                             ' directly.
                                             Dim screen As New DevExpress.XtraEditors.XtraForm With {.MdiParent = Shop.Main}
                                             Dim box As New DevExpress.XtraEditors.TextEdit
                                             screen.Controls.Add(box)
                                             screen.Show()
                                             Dim openChooser = Sub()
                                                                   ' The Right key through HandleList on the customer
                                                                   ' master opens the column chooser. The same lambda
                                                                   ' is used for both openings, so both go through
                                                                   ' identical arguments.
                                                                   Util.HandleList(box, New KeyEventArgs(Keys.Right), False, AUTOLISTMASTER.CUSTOMER, Nothing, box, screen)
                                                                   Application.DoEvents()
                                                               End Sub
                                             openChooser()
                                             ChooseColumn(MyForms.FColPopUp, "Address1")
                                             ' Opening the chooser a second time is what shows
                                             ' whether the choice of Address1 was kept.
                                             openChooser()
                                             ' The chooser's BarManager is non-public and is read
                                             ' by reflection. The captions of its checked
                                             ' BarCheckItems are the columns marked as chosen.
                                             Dim bars = CType(GetType(FrmColPopUp).GetProperty("BarManager", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(MyForms.FColPopUp), DevExpress.XtraBars.BarManager)
                                             Dim r = bars.Items.OfType(Of DevExpress.XtraBars.BarCheckItem)().Where(Function(i) i.Checked).Select(Function(i) i.Caption).ToList()
                                             MyForms.FColPopUp.Close()
                                             screen.Close()
                                             Return r
                                         End Function)
            ' Exactly one item, Address1, must be checked; any second checked caption also fails.
            Assert.Equal({"Address1"}, checkedItems.ToArray())
        Finally
            Util.FixedCustomerAutoList = fixedList
        End Try
    End Sub

    ' The product name cell, with the option "Product Auto List Help" on: the products whose names
    ' begin with what is typed are listed.
    <Fact>
    Public Sub ProductNameTypedListsTheMatchingProducts()
        Shop.SignIn()
        Dim n = Shop.NewCode()
        ' Two products are inserted: code n named "Qprod<n> Tab" and code n+1 named "Qprod<n+1>".
        ' With n = 42, "Qprod43" does not begin with "Qprod42 T", so only code 42 should be
        ' listed.
        Shop.Exec("INSERT INTO Products (ProductCode, ProductName, isActive) VALUES (@p0, @p1, 1), (@p2, @p3, 1)", n, "Qprod" & n & " Tab", n + 1, "Qprod" & (n + 1))
        ' The option is a row in Optionparameter, and the Finally writes '0' back after the test.
        Shop.Exec("UPDATE Optionparameter SET Parametervalue = '1' WHERE Parameterkey = 'Product Auto List Help'")
        Try
            Dim rows = Shop.OnUi(Function()
                                     ' Row 1 of the product grid is the product name cell.
                                     Dim g = ProductScreen(1)
                                     TypeIn(g, "Qprod" & n & " T")
                                     Dim list = MyForms.FSpreadList.FpAutoList.ActiveSheet
                                     Dim r As New List(Of String)
                                     For i = 0 To list.RowCount - 1
                                         r.Add(list.Cells(i, 0).Text & "=" & list.Cells(i, 1).Text)
                                     Next
                                     CloseScreens()
                                     Return r
                                 End Function)
            Assert.Equal({n & "=Qprod" & n & " Tab"}, rows.ToArray())
        Finally
            Shop.Exec("UPDATE Optionparameter SET Parametervalue = '0' WHERE Parameterkey = 'Product Auto List Help'")
        End Try
    End Sub

    ' FrmSearchIndex's look-up of a grid cell (no screen of 024 calls it: a screen calls it as here).
    <Fact>
    Public Sub SearchIndexListsTheAreasTyped()
        Shop.SignIn()
        Dim n = Shop.NewCode()
        ' One active area is inserted, with a description unique to this run.
        Shop.Exec("INSERT INTO Area (Areacode, Description, isActive) VALUES (@p0, @p1, 1)", n, "Qarea" & n)
        Dim rows = Shop.OnUi(Function()
                                 Dim screen As New DevExpress.XtraEditors.XtraForm With {.MdiParent = Shop.Main}
                                 ' A two-column, one-row grid named sprArea is built directly. Its
                                 ' active cell (0, 1) holds the text before the look-up is called.
                                 Dim g As New FpSpread With {.Name = "sprArea"}
                                 g.Sheets.Add(New SheetView())
                                 g.ActiveSheet.ColumnCount = 2
                                 g.ActiveSheet.RowCount = 1
                                 screen.Controls.Add(g)
                                 screen.Show()
                                 g.ActiveSheet.SetActiveCell(0, 1)
                                 g.ActiveSheet.Cells(0, 1).Text = "Qarea" & n
                                 ' The look-up is called directly with the grid and the AREA
                                 ' master.
                                 FrmSearchIndex.AutoSuggestBox4Spread(g, 0, 0, AUTOLISTMASTER.AREA, 0)
                                 Dim list = MyForms.FSpreadList.FpAutoList.ActiveSheet
                                 Dim r As New List(Of String)
                                 For i = 0 To list.RowCount - 1
                                     r.Add(list.Cells(i, 0).Text & "=" & list.Cells(i, 1).Text)
                                 Next
                                 screen.Close()
                                 ' screen.Close closes only the host form. CloseScreens also
                                 ' closes the SpreadList opened by the look-up and resets
                                 ' IsShowing.
                                 CloseScreens()
                                 Return r
                             End Function)
        Assert.Equal({n & "=Qarea" & n}, rows.ToArray())
    End Sub

    ' SpreadList's product list of a grid cell, asked for with no name: every product is listed.
    <Fact>
    Public Sub ProductListWithNoNameListsTheProducts()
        Shop.SignIn()
        Dim n = Shop.NewCode()
        Shop.Exec("INSERT INTO Products (ProductCode, ProductName, isActive) VALUES (@p0, @p1, 1)", n, "Qlist" & n)
        Dim codes = Shop.OnUi(Function()
                                  Dim screen As New DevExpress.XtraEditors.XtraForm With {.MdiParent = Shop.Main}
                                  Dim g As New FpSpread
                                  g.Sheets.Add(New SheetView())
                                  screen.Controls.Add(g)
                                  screen.Show()
                                  ' A fresh SpreadList is put into MyForms.FSpreadList, so the
                                  ' list read below is the one ShowProdList fills.
                                  MyForms.FSpreadList = New SpreadList
                                  MyForms.FSpreadList.ShowProdList(g, screen, New Hashtable From {{1, 60}, {2, 200}}, 0, 0)
                                  Dim list = MyForms.FSpreadList.FpAutoList.ActiveSheet
                                  ' Only the codes in column 0 are gathered.
                                  Dim r = Enumerable.Range(0, list.RowCount).Select(Function(i) list.Cells(i, 0).Text).ToList()
                                  screen.Close()
                                  CloseScreens()
                                  Return r
                              End Function)
        ' Contains is used rather than Equal because every product is listed, so other products in
        ' the database appear too.
        Assert.Contains(CStr(n), codes)
        ' Shop.Messages must hold nothing after the list is filled.
        Assert.Empty(Shop.Messages())
    End Sub

    ' A product look-up of one organisation among several databases, one more character typed while
    ' the list is open (its rows kept from the first characters): only this organisation's rows.
    <Fact>
    Public Sub OpenProductListTypedOnKeepsToThisOrganisation()
        Shop.SignIn()
        Dim n = Shop.NewCode()
        Dim rows = Shop.OnUi(Function()
                                 ' Util.CommonDb is shared. The previous value is kept and
                                 ' restored in the Finally inside the callback.
                                 Dim databases = Util.CommonDb
                                 Util.CommonDb = {"DShopaid", "Org2", "Org3"}
                                 Try
                                     Dim screen As New DevExpress.XtraEditors.XtraForm With {.MdiParent = Shop.Main}
                                     Dim g As New FpSpread
                                     g.Sheets.Add(New SheetView With {.RowCount = 1, .ColumnCount = 2})
                                     screen.Controls.Add(g)
                                     screen.Show()
                                     g.ActiveSheet.SetActiveCell(0, 1)
                                     g.ActiveSheet.Cells(0, 1).Text = "Qorg" & n & " T"
                                     Dim kept As New DataTable
                                     For Each c In {"Code", "Product Name", "MRP", "Rate", "Stock", "Pack", "OrgDB"}
                                         kept.Columns.Add(c)
                                     Next
                                     ' The two kept rows share one name and differ in code and
                                     ' OrgDB: code n is in DShopaid and code n+1 is in Org2.
                                     kept.Rows.Add(n, "Qorg" & n & " Tab", 10, 9, 5, "10s", "DShopaid")
                                     kept.Rows.Add(n + 1, "Qorg" & n & " Tab", 10, 9, 5, "10s", "Org2")
                                     ' Ds4Autolist holds the rows the open list kept from the
                                     ' first characters. IsShowing = True below marks the list as
                                     ' already shown, so the call works on these rows.
                                     Util.Ds4Autolist = New DataSet
                                     Util.Ds4Autolist.Tables.Add(kept)
                                     MyForms.FSpreadList = New SpreadList
                                     Util.IsShowing = True
                                     Util.ShowAutoSuggestBox4SpreadProduct(screen, g, 0, 0, AUTOLISTMASTER.PRODUCT, 0)
                                     Dim list = MyForms.FSpreadList.FpAutoList.ActiveSheet
                                     Dim r = Enumerable.Range(0, list.RowCount).Select(Function(i) list.Cells(i, 0).Text).ToList()
                                     screen.Close()
                                     CloseScreens()
                                     Return r
                                 Finally
                                     Util.CommonDb = databases
                                 End Try
                             End Function)
        ' Only code n, the DShopaid row, must remain; the Org2 row with code n+1 must be dropped.
        Assert.Equal({CStr(n)}, rows.ToArray())
    End Sub

    ' The older grid-cell look-up (ShowAutoSuggestBox4Spreadold) without AutoCorrect: once the typed
    ' text matches no division, the open list is hidden.
    <Fact>
    Public Sub OldAutoListHidesWhenTheTextMatchesNothing()
        Shop.SignIn()
        Dim n = Divisions()
        Dim shown = Shop.OnUi(Function()
                                  Dim g = ProductScreen()
                                  ' The host form of the product grid is passed to the older
                                  ' look-up.
                                  Dim screen = g.FindForm()
                                  g.ActiveSheet.Cells(DivisionRow, 1).Text = "Zeta" & n & " C"
                                  ' With "Zeta<n> C" the Cardio row matches, so the list is
                                  ' expected to be visible.
                                  Util.ShowAutoSuggestBox4Spreadold(screen, g, 0, 0, AUTOLISTMASTER.DIVISION, DivisionRow, AutoCorrect:=False)
                                  ' The second slot is filled after the second call.
                                  Dim r = {MyForms.FSpreadList.Visible, False}
                                  ' "Zeta<n> X" begins neither division's name, so the same call
                                  ' should now hide the list.
                                  g.ActiveSheet.Cells(DivisionRow, 1).Text = "Zeta" & n & " X"
                                  Util.ShowAutoSuggestBox4Spreadold(screen, g, 0, 0, AUTOLISTMASTER.DIVISION, DivisionRow, AutoCorrect:=False)
                                  r(1) = MyForms.FSpreadList.Visible
                                  CloseScreens()
                                  Return r
                              End Function)
        Assert.Equal({True, False}, shown)
    End Sub

    ' The list opened on a cell is as wide as its grid, which is as wide as its columns.
    <Fact>
    Public Sub AutoListShowsItsColumns()
        Shop.SignIn()
        Dim n = Divisions()
        Dim widths = Shop.OnUi(Function()
                                   Dim g = ProductScreen()
                                   TypeIn(g, "Zeta" & n & " C")
                                   ' The SpreadList form's width and its FpAutoList grid's width
                                   ' are read while the list is open, before CloseScreens.
                                   Dim w = {MyForms.FSpreadList.Width, MyForms.FSpreadList.FpAutoList.Width}
                                   CloseScreens()
                                   Return w
                               End Function)
        ' The grid must have a positive width, and the form must be at least as wide as the grid,
        ' so the form cuts off none of the grid.
        Assert.True(widths(1) > 0, "grid width " & widths(1))
        Assert.True(widths(0) >= widths(1), "form width " & widths(0))
    End Sub
End Class
