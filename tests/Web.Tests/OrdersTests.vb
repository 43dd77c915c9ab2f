Imports System.IO
Imports System.Text.RegularExpressions
Imports Xunit

' Product enquiry, equivalence, orders, order copies, wish lists, preferred suppliers and the uploads
' of the PharmaNet site, through xsp4 as a browser uses them. Each test makes its own
' members and products (codes no other run uses) in the database ./run.sh starts.
Public Class OrdersTests

    ''' <summary>
    ''' The fromDate and toDate of the order-copies pages take the day as yyyy-MM-dd.
    ''' </summary>
    Private Shared Function Today() As String
        Return DateTime.Today.ToString("yyyy-MM-dd")
    End Function

    ' A product found by its first letters, then its drugs, unit and MRP.
    <Fact>
    Public Sub ProductEnquiryFindsProductWithItsDrugs()
        Dim code = OrdersDb.NewNumber(), drug = OrdersDb.NewNumber()
        ' AddProduct gives the product the unit description "10 tabs" and no supplier.
        OrdersDb.AddProduct(code, "Enq" & code, 12.5)
        OrdersDb.Exec("INSERT INTO Drugs (DrugCode, DrugName) VALUES (@p0, @p1)", drug, "Paracetamol" & drug)
        OrdersDb.Exec("INSERT INTO DrugProductLink (ProductCode, DrugCode, DrugStrength) VALUES (@p0, @p1, '500mg')", code, drug)
        Dim web As New WebSession

        ' The keyword is the product's whole name, so the suggestion menu must list it. The menu
        ' carries each product's code in data-value.
        Dim menu = web.Get("aspxpages/GetAutoSuggestData.aspx?TextBoxID=ASBProduct&DataType=UniversalProducts&NumMenuItems=10&IncludeMoreMenuItem=true&MoreMenuItemLabel=More&PageNo=1&Keyword=Enq" & code)
        Assert.Contains("data-value=""" & code & """", menu)
        ' The brief answer is three parts joined by "||": the drugs as XML attributes, the unit
        ' description, and the MRP with two decimals (12.5 becomes "12.50").
        Dim brief = web.Get("aspxpages/ShowProductEnquiryBrief.aspx?ProdCode=" & code).Split(New String() {"||"}, StringSplitOptions.None)

        Assert.Equal(3, brief.Length)
        Assert.Contains("DrugName=""Paracetamol" & drug & """ DrugStrength=""500mg""", brief(0))
        Assert.Equal("10 tabs", brief(1))
        Assert.Equal("12.50", brief(2))
    End Sub

    ''' <summary>
    ''' Mode 1 looks up by product code, and Type chooses between same drugs (0) and same drugs and
    ''' strengths (1). No login is needed.
    ''' </summary>
    Private Shared Function EquivalentProducts(code As Integer, type As Integer) As String
        Return New WebSession().Get("aspxpages/ShowProductEquivalence.aspx?Mode=1&Type=" & type & "&PCode=" & code)
    End Function

    ' Three products of the same drugs: two in the same strengths, one in others.
    Private Shared Function AddEquivalents() As Integer()
        Dim codes = {OrdersDb.NewNumber(), OrdersDb.NewNumber(), OrdersDb.NewNumber()}
        ' Two drug codes of five digits each, joined. NewNumber lies between 100000000 and
        ' 999999999, so Mod 100000 gives 0 to 99999; for example 123404321 gives 4321, written
        ' "04321".
        Dim drugs = (OrdersDb.NewNumber() Mod 100000).ToString("00000") & (OrdersDb.NewNumber() Mod 100000).ToString("00000")
        For i = 0 To 2
            ' The first two products share "500mg30mg"; the third has "250mg30mg", so only Type 0
            ' counts it as equivalent.
            OrdersDb.Exec("INSERT INTO UniversalProducts (ProductCode, ProductName, MRP, Drugs, DrugsWithStrength) VALUES (@p0, @p1, 10, @p2, @p3)",
                          codes(i), "Eqv" & codes(i), drugs, If(i < 2, "500mg30mg", "250mg30mg"))
        Next
        Return codes
    End Function

    ' The products made of the same drugs as the one asked about.
    <Fact>
    Public Sub EquivalentProductsHaveTheSameDrugs()
        Dim codes = AddEquivalents()

        ' With Type 0 both other products are listed, and the product asked about is not listed
        ' among its own equivalents.
        Dim page = EquivalentProducts(codes(0), 0)

        Assert.Contains("<td>" & codes(1) & "</td>", page)
        Assert.Contains("<td>" & codes(2) & "</td>", page)
        Assert.DoesNotContain("<td>" & codes(0) & "</td>", page)
    End Sub

    ' Type 1: the same strengths as well.
    <Fact>
    Public Sub EquivalenceOfType1AsksForTheSameStrengths()
        Dim codes = AddEquivalents()

        ' Type 1 also compares strengths, so the 250mg product drops out.
        Dim page = EquivalentProducts(codes(0), 1)

        Assert.Contains("<td>" & codes(1) & "</td>", page)
        Assert.DoesNotContain("<td>" & codes(2) & "</td>", page)
    End Sub

    ' By drugs: they may be entered in any order; their codes go in numeric order, with their strengths.
    <Fact>
    Public Sub EquivalenceByDrugsTakesThemInAnyOrder()
        Dim codes = {OrdersDb.NewNumber(), OrdersDb.NewNumber()}
        ' low is 900 to 998 and high is 1000 to 8999, so as five-digit codes low always comes
        ' first. Drugs is stored low then high, with the strengths in that order: 30mg for low,
        ' 500mg for high.
        Dim low = 900 + OrdersDb.NewNumber() Mod 99, high = 1000 + OrdersDb.NewNumber() Mod 8000   ' as text, high sorts first
        For Each code In codes
            OrdersDb.Exec("INSERT INTO UniversalProducts (ProductCode, ProductName, MRP, Drugs, DrugsWithStrength) VALUES (@p0, @p1, 10, @p2, '30mg500mg')",
                          code, "Eqv" & code, low.ToString("00000") & high.ToString("00000"))
        Next

        ' The drugs are asked for high first, each with its own strength. The page must put them
        ' in code order, pairing each strength with its drug, to match the stored "30mg500mg".
        Dim page = New WebSession().Get("aspxpages/ShowProductEquivalence.aspx?Mode=0&Type=1&Drug1=" & high & "&Strength1=500mg&Drug2=" & low & "&Strength2=30mg")

        Assert.Contains("<td>" & codes(0) & "</td>", page)
        Assert.Contains("<td>" & codes(1) & "</td>", page)
    End Sub

    ' A code that is no number is reported, as text.
    <Fact>
    Public Sub EquivalenceOfABadCodeIsReportedAsText()
        ' "R&D" is escaped so its & does not split the query string. The whole text reaches the
        ' page as the code.
        Dim page = New WebSession().Get("aspxpages/ShowProductEquivalence.aspx?Mode=1&Type=0&PCode=" & Uri.EscapeDataString("R&D"))

        ' The bad code is echoed inside quotes and HTML-encoded.
        Assert.Contains("&quot;R&amp;D&quot;", page)
    End Sub

    ' The retailer orders from its wish list; the order is saved, written to the supplier's
    ' order folder and mailed to the supplier.
    <Fact>
    Public Sub OrderIsSavedWrittenToItsFileAndMailed()
        ' own is kept under a million, so it fits the six-digit code field of the order file. Only
        ' the wholesaler gets a mail address.
        Dim r = OrdersDb.NewCode("R"), w = OrdersDb.NewCode("W"), code = OrdersDb.NewNumber(), own = OrdersDb.NewNumber() Mod 1000000
        OrdersDb.AddMember(r, "Retail " & r, 1, "")
        OrdersDb.AddMember(w, "Wholesale " & w, 2, w.ToLowerInvariant() & "@mailhost.example")
        OrdersDb.AddProduct(code, "Ord" & code, 12.5, w, own, 10)
        ' The wish-list row uses the supplier's own product code, not the universal one.
        OrdersDb.Exec("INSERT INTO PNetWishListProducts (CustomerCode, SupplierCode, ProductCode, ProductName) VALUES (@p0, @p1, @p2, @p3)", r, w, own, "Ord" & code)
        ' The sink is taken before the order is posted, so the mail sent during the post can be
        ' found afterwards.
        Dim mail = SmtpSink.Instance
        Dim web = OrdersDb.LoggedIn(r)
        ' flag=1 lists the suppliers on the retailer's wish list with their item counts.
        Assert.Contains("SupplierCode=""" & w & """ NoofItems=""1""", web.Get("aspxpages/GetOrderList.aspx?flag=1"))
        Dim list = web.Get("aspxpages/GetOrderList.aspx?flag=2&SupplierCode=" & w)
        Assert.Contains("MRP=""12.5"" RetailerPrice=""10""", list)
        ' The list comes back with empty Quantity and ApproxValue. Filling them in turns the list
        ' into the order. TotalValue is later checked as the posted 50, not 4 × retailer price 10
        ' = 40.
        Dim order = list.Replace("Quantity=""""", "Quantity=""4""").Replace("ApproxValue=""""", "ApproxValue=""50""")

        Dim answer = web.PostXml("aspxpages/GetOrderList.aspx?flag=3&SupplierCode=" & w, order)

        ' The wholesaler's first order takes number 1, shown with a PO prefix.
        Assert.Contains("Your Order No is : PO1", answer)
        Dim header = OrdersDb.Rows("SELECT RetailerCode, NoOfItems, TotalValue FROM PNetOrderHeader WHERE SupplierCode = @p0 AND OrderNumber = 1", w)
        Assert.Equal(1, header.Rows.Count)
        Assert.Equal(r, header.Rows(0)("RetailerCode"))
        Assert.Equal(50.0, CDbl(header.Rows(0)("TotalValue")))
        Assert.Equal(4.0, CDbl(OrdersDb.Scalar("SELECT Quantity FROM PNetOrderDetail WHERE SupplierCode = @p0 AND OrderNumber = 1 AND ProductCode = @p1", w, own)))
        ' LastOrderNumber goes from the 0 that AddMember set to 1.
        Assert.Equal(1, CInt(OrdersDb.Scalar("SELECT LastOrderNumber FROM PNetMembers WHERE UserCode = @p0", w)))
        ' The order file is written under the wholesaler's folder and named from the retailer
        ' code, ending .001.txt. Single also asserts there is only one such file.
        Dim file = Directory.GetFiles(Path.Combine(OrdersDb.DataPath(), w, "Recv", "Orders"), r & "*.001.txt").Single()
        ' The lines are retailer, wholesaler, then one line per product: the code zero-padded to
        ' six (4321 becomes "004321"), the name padded to 25, and the quantity right-aligned in
        ' five characters.
        Assert.Equal({r, w, Right("000000" & own, 6) & "|" & ("Ord" & code).PadRight(25) & "|    4|"}, IO.File.ReadAllLines(file))
        Dim sent = mail.MessageTo(w.ToLowerInvariant() & "@mailhost.example")
        ' The mail body holds the product and its quantity as a table row.
        Assert.Contains("<td>Ord" & code & "</td><td>4</td>", sent.Data)
    End Sub

    ' A post with no order in it takes no order number and saves nothing.
    <Fact>
    Public Sub EmptyOrderIsNotTaken()
        Dim r = OrdersDb.NewCode("R"), w = OrdersDb.NewCode("W")
        OrdersDb.AddMember(r, "Retail " & r, 1, "")
        OrdersDb.AddMember(w, "Wholesale " & w, 2, "")
        Dim web = OrdersDb.LoggedIn(r)

        ' An empty body carries no order.
        Dim answer = web.PostXml("aspxpages/GetOrderList.aspx?flag=3&SupplierCode=" & w, "")

        Assert.DoesNotContain("Ordered", answer)
        ' No header is saved and the supplier's LastOrderNumber stays at 0, so no number was used
        ' up.
        Assert.Equal(0, CInt(OrdersDb.Scalar("SELECT COUNT(*) FROM PNetOrderHeader WHERE SupplierCode = @p0", w)))
        Assert.Equal(0, CInt(OrdersDb.Scalar("SELECT LastOrderNumber FROM PNetMembers WHERE UserCode = @p0", w)))
    End Sub

    ' Uploads a purchase-order file (code|quantity|stock|minimum|purchase unit a line) and reads it back.
    Private Shared Function UploadPoFile(web As WebSession, fileName As String, lines As String) As String
        ' Opening the page first supplies the hidden form fields and the action that UploadFile
        ' posts back.
        web.Get("aspxpages/OrderFromPOFile.aspx")
        web.UploadFile("filebrowser", fileName, lines, "btnUpload", "Upload")
        Assert.Contains("Uploaded Successfully", web.Html)
        ' flag=1 reads the uploaded file back as product XML, with each line matched to a
        ' supplier.
        Return web.Get("aspxpages/GetOrderFromPoFile.aspx?flag=1&FileName=" & fileName)
    End Function

    ' The lines of an uploaded purchase-order file go to the retailer's preferred supplier of each
    ' product as one order a supplier; the lines with no supplier go to the retailer's own file.
    <Fact>
    Public Sub PurchaseOrderFileBecomesOrders()
        Dim r = OrdersDb.NewCode("R"), w = OrdersDb.NewCode("W"), stocked = OrdersDb.NewNumber(), other = OrdersDb.NewNumber()
        OrdersDb.AddMember(r, "Retail " & r, 1, "")
        OrdersDb.AddMember(w, "Wholesale " & w, 2, "")
        OrdersDb.AddProduct(stocked, "Po" & stocked, 12.5, w, OrdersDb.NewNumber(), 10)
        OrdersDb.AddProduct(other, "Po" & other, 20)
        OrdersDb.Exec("INSERT INTO PNetPreferedSuppliers (CustomerCode, SupplierCode, OrderPriority) VALUES (@p0, @p1, 1)", r, w)
        Dim web = OrdersDb.LoggedIn(r)
        Dim poFile = "po" & r & ".txt"
        ' The line fields are code|quantity|stock|minimum|purchase unit. Only the first product
        ' has a supplier: the retailer's preferred wholesaler sells it.
        Dim products = UploadPoFile(web, poFile, stocked & "|6|2|5|10" & vbCrLf & other & "|3|0|1|1" & vbCrLf)
        Assert.Contains("ProductCode=""" & stocked & """ Stock=""2"" Minimum=""5"" PurchaseUnit=""10"" Quantity=""6"" SupplierName=""Wholesale " & w & """ SupplierCode=""" & w & """", products)

        ' OrderSupCodeList is "|" followed by the wholesaler code; %7C is the escaped bar.
        Dim answer = web.PostXml("aspxpages/GetOrderFromPoFile.aspx?flag=3&AllSuppliers=checked&OrderSupCodeList=%7C" & w & "&OrderFileName=" & poFile, products)

        Assert.Equal("All Product Ordered Succesfully", answer)
        Dim header = OrdersDb.Rows("SELECT RetailerCode, NoOfItems, TotalValue FROM PNetOrderHeader WHERE SupplierCode = @p0 AND OrderNumber = 1", w)
        Assert.Equal(1, CInt(header.Rows(0)("NoOfItems")))
        ' 75 is 6 × MRP 12.5, so the total is worked from the MRP, not from the retailer price 10.
        Assert.Equal(75.0, CDbl(header.Rows(0)("TotalValue")))
        Assert.Equal(6.0, CDbl(OrdersDb.Scalar("SELECT Quantity FROM PNetOrderDetail WHERE SupplierCode = @p0 AND ProductCode = @p1", w, stocked)))
        Dim orderFile = Directory.GetFiles(Path.Combine(OrdersDb.DataPath(), w, "Recv", "Orders"), r & "*.001.txt").Single()
        Assert.StartsWith(Right("000000" & stocked, 6) & "|Po" & stocked, IO.File.ReadAllLines(orderFile)(2))
        ' The line with no supplier goes to the retailer's own folder, in a file whose name ends
        ' with UN_ and the PO file's name.
        Dim unassigned = Directory.GetFiles(Path.Combine(OrdersDb.DataPath(), r, "Recv", "Orders"), "*UN_po" & r & ".txt").Single()
        ' The unassigned line has the same padded layout as an order line but no trailing bar.
        Assert.Equal({r, Right("000000" & other, 6) & "|" & ("Po" & other).PadRight(25) & "|    3"}, IO.File.ReadAllLines(unassigned))
    End Sub

    ' A line whose product the network does not know is left out of the order.
    <Fact>
    Public Sub UnknownProductOfPoFileIsLeftOut()
        Dim r = OrdersDb.NewCode("R"), known = OrdersDb.NewNumber(), unknown = OrdersDb.NewNumber()
        OrdersDb.AddMember(r, "Retail " & r, 1, "")
        OrdersDb.AddProduct(known, "Po" & known, 5)
        Dim web = OrdersDb.LoggedIn(r)

        ' The unknown code comes first, so the known line after it must still be read.
        Dim products = UploadPoFile(web, "po" & r & ".txt", unknown & "|3|0|1|1" & vbCrLf & known & "|2|0|1|1" & vbCrLf)

        ' Exactly one product element remains, and it is the known one.
        Assert.Single(Regex.Matches(products, "<Product "))
        Assert.Contains("ProductCode=""" & known & """", products)
        Assert.DoesNotContain(CStr(unknown), products)
    End Sub

    ' A line with no preferred supplier has no offer, whatever the line before it had.
    <Fact>
    Public Sub PoFileLineWithoutSupplierHasNoOffer()
        Dim r = OrdersDb.NewCode("R"), w = OrdersDb.NewCode("W"), stocked = OrdersDb.NewNumber(), other = OrdersDb.NewNumber()
        OrdersDb.AddMember(r, "Retail " & r, 1, "")
        OrdersDb.AddMember(w, "Wholesale " & w, 2, "")
        OrdersDb.AddProduct(stocked, "Po" & stocked, 12.5, w, OrdersDb.NewNumber(), 10)
        OrdersDb.AddProduct(other, "Po" & other, 20)
        ' The offer is set on every product of this wholesaler, and so on the stocked one.
        OrdersDb.Exec("UPDATE PNetProducts SET OfferType = '10+1' WHERE UserCode = @p0", w)
        OrdersDb.Exec("INSERT INTO PNetPreferedSuppliers (CustomerCode, SupplierCode, OrderPriority) VALUES (@p0, @p1, 1)", r, w)

        Dim products = UploadPoFile(OrdersDb.LoggedIn(r), "po" & r & ".txt", stocked & "|6|2|5|10" & vbCrLf & other & "|3|0|1|1" & vbCrLf)

        Assert.Contains("SupplierCode=""" & w & """ Offer=""10+1""", products)
        ' The second line, which has no supplier, shows empty supplier and offer attributes, not
        ' those of the line before it.
        Assert.Contains("SupplierCode="""" Offer=""""", products)
    End Sub

    ' A non-member's cart keeps one line a product; a product added again adds to its line.
    <Fact>
    Public Sub NonMemberCartAddsToTheLineOfAProduct()
        Dim web As New WebSession
        web.Get("aspxpages/Order4NonMembers.aspx")

        ' The event argument is name|code|price|quantity; the same product is posted twice, with 4
        ' and then 2.
        web.Post("__EVENTTARGET", "ASPxGridView1", "__EVENTARGUMENT", "Cart product|501|12.5|4")
        web.Post("__EVENTTARGET", "ASPxGridView1", "__EVENTARGUMENT", "Cart product|501|12.5|2")

        Assert.Single(Regex.Matches(web.Html, "<td>Cart product</td>"))
        ' One line with 6 items, valued at 6 × 12.50 = 75.00.
        Assert.Contains("<td>Cart product</td><td>501</td><td>6</td><td>12.50</td><td>75.00</td>", web.Html)
    End Sub

    ' An order shows in the retailer's copies and, with its products, in the wholesaler's.
    <Fact>
    Public Sub OrderCopiesShowTheOrderToBothSides()
        Dim r = OrdersDb.NewCode("R"), w = OrdersDb.NewCode("W")
        OrdersDb.AddMember(r, "Retail " & r, 1, "")
        OrdersDb.AddMember(w, "Wholesale " & w, 2, "")
        ' The order is written straight to the tables as order 7, so no order page is involved.
        OrdersDb.Exec("INSERT INTO PNetOrderHeader (SupplierCode, OrderNumber, OrderDate, RetailerCode, NoOfItems, TotalValue) VALUES (@p0, 7, @p1, @p2, 1, 24)", w, DateTime.Today, r)
        OrdersDb.Exec("INSERT INTO PNetOrderDetail (SupplierCode, OrderNumber, OrderDate, ProductName, ProductCode, ProductMRP, Quantity, PriceToRetailer, ApproxValue) VALUES (@p0, 7, @p1, 'Copy product', 77, 12, 2, 10, 24)", w, DateTime.Today)

        Dim retailer = OrdersDb.LoggedIn(r)
        ' flag=3 is the retailer's list of its orders; chkAll checked with an empty SupplierCode
        ' covers every supplier.
        Dim mine = retailer.Get("aspxpages/GetOrderCopies.aspx?flag=3&fromDate=" & Today() & "&toDate=" & Today() & "&chkAll=checked&SupplierCode=")
        Dim wholesaler = OrdersDb.LoggedIn(w)
        ' flag=1 is the wholesaler's list of orders received, filtered to this customer among
        ' members.
        Dim theirs = wholesaler.Get("aspxpages/GetOrderCopies.aspx?flag=1&fromDate=" & Today() & "&toDate=" & Today() & "&chkAll=&CustomerCode=" & r & "&CustType=Members")
        ' flag=2 gives the products of an order number for the logged-in wholesaler.
        Dim detail = wholesaler.Get("aspxpages/GetOrderCopies.aspx?flag=2&OrderNumber=7")
        Dim copy = retailer.Get("aspxpages/GetOrderCopies.aspx?flag=4&SupCode=" & w & "&OrderNumber=7")
        ' The same copy request from the wholesaler's session, to show a copy is only given to the
        ' order's retailer.
        Dim notTheirs = wholesaler.Get("aspxpages/GetOrderCopies.aspx?flag=4&SupCode=" & w & "&OrderNumber=7")

        Assert.Contains("SupplierCode=""" & w & """ OrderNumber=""7""", mine)
        Assert.Contains("CustomerCode=""" & r & """ OrderNumber=""7""", theirs)
        Assert.Contains("<Product ProductName=""Copy product"" ProductCode=""77"" Quantity=""2"" MRP=""12"" RetailerPrice=""10"" ApproxValue=""24"" />", detail)
        Assert.Contains("<Product ProductName=""Copy product""", copy)
        Assert.DoesNotContain("Copy product", notTheirs)      ' the order is not the wholesaler's as a retailer
    End Sub

    Private Shared Function AddToWishList(web As WebSession, w As String, code As Integer) As String
        ' The product name goes as "Wish " plus the code, with %20 for the space.
        Return web.Get("aspxpages/ProcessWishList.aspx?SupCode=" & w & "&ProdCode=" & code & "&ProdName=Wish%20" & code)
    End Function

    ' A product joins the retailer's wish list for a supplier.
    <Fact>
    Public Sub WishListItemIsAdded()
        Dim r = OrdersDb.NewCode("R"), w = OrdersDb.NewCode("W"), code = OrdersDb.NewNumber()
        OrdersDb.AddMember(r, "Retail " & r, 1, "")
        OrdersDb.AddMember(w, "Wholesale " & w, 2, "")
        Dim web = OrdersDb.LoggedIn(r)

        Dim page = AddToWishList(web, w, code)

        Assert.Contains("<td>" & code & "</td><td>Wish " & code & "</td>", page)
        ' The row is stored under retailer, supplier and the code passed in.
        Assert.Equal("Wish " & code, OrdersDb.Scalar("SELECT ProductName FROM PNetWishListProducts WHERE CustomerCode = @p0 AND SupplierCode = @p1 AND ProductCode = @p2", r, w, code))
    End Sub

    ' A product already on the list is not added twice.
    <Fact>
    Public Sub WishListTakesAProductOnce()
        ' The wholesaler is never registered here; the wish list only stores its code.
        Dim r = OrdersDb.NewCode("R"), w = OrdersDb.NewCode("W"), code = OrdersDb.NewNumber()
        OrdersDb.AddMember(r, "Retail " & r, 1, "")
        Dim web = OrdersDb.LoggedIn(r)
        AddToWishList(web, w, code)

        Dim page = AddToWishList(web, w, code)

        ' A second add of the same product shows a message in an input's value.
        Assert.Contains("value=""This Product Allready in List""", page)
        ' Counting the supplier's whole list, not just this product, shows that no second row was
        ' added.
        Assert.Equal(1, CInt(OrdersDb.Scalar("SELECT COUNT(*) FROM PNetWishListProducts WHERE CustomerCode = @p0 AND SupplierCode = @p1", r, w)))
    End Sub

    Private Shared Function Priorities(r As String) As String
        Dim t = OrdersDb.Rows("SELECT SupplierCode, OrderPriority FROM PNetPreferedSuppliers WHERE CustomerCode = @p0 ORDER BY SupplierCode", r)
        ' Builds "code=priority" pairs ordered by supplier code, with an empty priority for null.
        ' The WA and WB prefixes make a always come before b, for example "WA…=1,WB…=2".
        Return String.Join(",", t.Rows.Cast(Of DataRow)().Select(Function(x) x("SupplierCode") & "=" & If(IsDBNull(x("OrderPriority")), "", x("OrderPriority").ToString())))
    End Function

    ' The retailer picks its preferred suppliers, then puts them in the order it prefers them.
    <Fact>
    Public Sub PreferredSuppliersAreChosenAndOrdered()
        Dim r = OrdersDb.NewCode("R"), a = OrdersDb.NewCode("WA"), b = OrdersDb.NewCode("WB")
        OrdersDb.AddMember(r, "Retail " & r, 1, "")
        OrdersDb.AddMember(a, "Wholesale " & a, 2, "")
        OrdersDb.AddMember(b, "Wholesale " & b, 2, "")
        Dim web = OrdersDb.LoggedIn(r)
        web.Get("aspxpages/PreferedSuppliers.aspx")

        ' The list box value holds one supplier per line as name, tab, code.
        web.Post("ASPxListBox1$items", "Wholesale " & a & vbTab & a & vbLf & "Wholesale " & b & vbTab & b, "btnUpdate", "Update")
        Assert.Contains("Updation Successfully", web.Html)
        ' Choosing suppliers stores them with no priority yet.
        Assert.Equal(a & "=," & b & "=", Priorities(r))
        web.Get("aspxpages/PreferedSuppliersPriority.aspx")
        web.Post("btnPriority", "Priority")
        ' ddlSupplier lists the codes in preferred order, b then a, so b gets 1 and a gets 2.
        web.Post("ddlSupplier", b & "," & a, "btnUpdate", "Update")

        Assert.Contains("Updation Successfully", web.Html)
        Assert.Equal(a & "=2," & b & "=1", Priorities(r))
    End Sub

    ' A supplier added to the list comes last; one already on it is not added again.
    <Fact>
    Public Sub PreferredSupplierAddedOnceAtTheEnd()
        Dim r = OrdersDb.NewCode("R"), a = OrdersDb.NewCode("WA"), b = OrdersDb.NewCode("WB")
        OrdersDb.AddMember(r, "Retail " & r, 1, "")
        OrdersDb.Exec("INSERT INTO PNetPreferedSuppliers (CustomerCode, SupplierCode, OrderPriority) VALUES (@p0, @p1, 1)", r, a)
        Dim web = OrdersDb.LoggedIn(r)

        ' An added supplier takes the next priority after the highest, 2 here.
        Assert.Equal("Added Successfully", web.Get("aspxpages/GetPreferedSuppliers.aspx?flag=2&SupplierCode=" & b))
        ' A supplier already on the list is refused and keeps its priority 1.
        Assert.Equal("This Supplier allready in your list", web.Get("aspxpages/GetPreferedSuppliers.aspx?flag=2&SupplierCode=" & a))

        Assert.Equal(a & "=1," & b & "=2", Priorities(r))
    End Sub

    ' The list opens with the retailer's preferred suppliers, so one added there keeps the others.
    <Fact>
    Public Sub PreferredSuppliersListOpensWithTheChosenOnes()
        Dim r = OrdersDb.NewCode("R"), a = OrdersDb.NewCode("WA"), b = OrdersDb.NewCode("WB")
        OrdersDb.AddMember(r, "Retail " & r, 1, "")
        OrdersDb.AddMember(a, "Wholesale " & a, 2, "")
        OrdersDb.Exec("INSERT INTO PNetPreferedSuppliers (CustomerCode, SupplierCode, OrderPriority) VALUES (@p0, @p1, 1)", r, a)
        Dim web = OrdersDb.LoggedIn(r)
        ' The page opens with the chosen supplier already in the list box field.
        Dim items = PortalDb.FieldValue(web.Get("aspxpages/PreferedSuppliers.aspx"), "ASPxListBox1_items")
        Assert.Equal("Wholesale " & a & vbTab & a, items)

        web.Post("ASPxListBox1$items", items & vbLf & "Wholesale " & b & vbTab & b, "btnUpdate", "Update")

        ' Saving rewrites the list: b is added and a stays, but a's priority 1 is cleared along
        ' with b's.
        Assert.Equal(a & "=," & b & "=", Priorities(r))
    End Sub

    ' A wholesaler's offer file updates the offers of the products it sells.
    <Fact>
    Public Sub OfferUploadUpdatesTheWholesalersOffer()
        Dim w = OrdersDb.NewCode("W"), code = OrdersDb.NewNumber()
        OrdersDb.AddMember(w, "Wholesale " & w, 2, "")
        ' The offer file names the product by its universal code; the wholesaler's own code is 1.
        OrdersDb.Exec("INSERT INTO PNetWProducts (SupplierCode, Productcode, UniversalProductCode, ProductName) VALUES (@p0, 1, @p1, 'Offered')", w, code)
        Dim web = OrdersDb.LoggedIn(w)
        web.Get("aspxpages/OfferUpdation.aspx")

        ' The line gives the code followed by six values, in the order the assertion below reads
        ' them back, with the fifth field 0.
        web.UploadFile("fileBrowser", "offers.txt", code & "|10|1|5|0|Buy 10 get 1|till stock lasts" & vbCrLf, "btnUpdateProduct", "Update Product")

        Assert.Contains("Updation Successfully", web.Html)
        Dim offer = OrdersDb.Rows("SELECT OrderQuantity, FreeQuantity, DiscountPercentage, OfferText, Remarks FROM PNetWProducts WHERE SupplierCode = @p0", w).Rows(0)
        ' Compared as text, so the numeric columns must hold whole values: "10", "1", "5".
        Assert.Equal({"10", "1", "5", "Buy 10 get 1", "till stock lasts"}, offer.ItemArray.Select(Function(v) v.ToString()).ToArray())
    End Sub

    ' A manufacturer master file is stored, and a second one with the same code renames it.
    <Fact>
    Public Sub ManufacturerUploadIsStored()
        Dim code = OrdersDb.NewCode("M")
        Dim web As New WebSession
        ' The same code is uploaded twice without logging in, with a new name the second time.
        For Each name In {"First Pharma", "Second Pharma"}
            web.Get("aspxpages/UpdateData.aspx")
            web.UploadFile("fileBrowser", "mfr.xml", "<DShopAid><Manufacturers><Manufacturercode>" & code & "</Manufacturercode><Manufacturername>" & name &
                           "</Manufacturername></Manufacturers></DShopAid>", "btnMfr", "Mfr")
            Assert.Contains("Manufacturer Updated Successfully", web.Html)
        Next

        Assert.Equal("Second Pharma", OrdersDb.Scalar("SELECT ManufacturerName FROM PNetMfr4SS WHERE ManufacturerCode = @p0", code))
        ' One row holding the second name shows the second upload renamed the manufacturer instead
        ' of adding one.
        Assert.Equal(1, CInt(OrdersDb.Scalar("SELECT COUNT(*) FROM PNetMfr4SS WHERE ManufacturerCode = @p0", code)))
    End Sub

    ' A month's stock and sale uploaded again (its month day-first) replaces the row of that month.
    <Fact>
    Public Sub StockAndSaleUploadedAgainReplacesTheMonth()
        ' Twelve figure elements, each 1, that the upload needs around Sales.
        Dim mfr = OrdersDb.NewCode("M"), figures = String.Concat({"OpeningStock", "Receipt", "PrevSale", "SalesFree", "Adjustment", "ClosingStock", "StockFree",
            "StockValue", "StockValueWithoutTax", "SaleValue", "SaleValueWithoutTax", "PendingOrder"}.Select(Function(f) "<" & f & ">1</" & f & ">"))
        Dim web As New WebSession
        For Each sales In {7, 8}
            web.Get("aspxpages/UpdateData.aspx")
            web.UploadFile("fileBrowser", "ss.xml", "<Manufacturers><Manufacturer><ManufacturerCode>" & mfr & "</ManufacturerCode><ProductCode>5</ProductCode><ProductName>P</ProductName>" &
                           figures & "<Sales>" & sales & "</Sales><MonthOfStatics>01/11/2026</MonthOfStatics></Manufacturer></Manufacturers>", "btnReport", "Report")
            Assert.Contains("Stock and sale are Updated Successfully", web.Html)
        Next

        Dim rows = OrdersDb.Rows("SELECT Sales, MonthOfStatistics FROM PNetManufacturerwiseStockAndSale WHERE ManufacturerCode = @p0", mfr).Rows
        ' The second upload replaced the month's row: one row with Sales 8.
        Assert.Equal(1, rows.Count)
        Assert.Equal(8.0, CDbl(rows(0)("Sales")))
        Assert.Equal(#11/1/2026#, CDate(rows(0)("MonthOfStatistics")))
    End Sub

    ' Each product's drug codes (five digits each, in code order) and strengths are rebuilt from its drug links.
    <Fact>
    Public Sub DrugsOfProductsAreRebuiltFromTheirLinks()
        Dim code = OrdersDb.NewNumber()
        OrdersDb.AddProduct(code, "Drg" & code, 1)
        ' The links are inserted with the higher drug code first, so the rebuild must sort them by
        ' code.
        OrdersDb.Exec("INSERT INTO DrugProductLink (ProductCode, DrugCode, DrugStrength) VALUES (@p0, 345, '30mg'), (@p0, 12, '500mg')", code)
        Dim web As New WebSession
        web.Get("aspxpages/DrugsAndStrength.aspx")

        web.Post("btnDrugs", "Drugs")

        Assert.Contains("Updated Successfully", web.Html)
        Dim row = OrdersDb.Rows("SELECT Drugs, DrugsWithStrength FROM UniversalProducts WHERE ProductCode = @p0", code).Rows(0)
        ' Drug 12 then drug 345, each padded to five digits: "00012" and "00345".
        Assert.Equal("0001200345", row("Drugs"))
        ' The strengths follow the same code order: 500mg for drug 12, then 30mg for drug 345.
        Assert.Equal("500mg30mg", row("DrugsWithStrength"))
    End Sub

    ' The divisions of the site's Divisions.xml are added to the network's divisions.
    <Fact>
    Public Sub DivisionFileIsAdded()
        Dim code = OrdersDb.NewCode("DV")
        ' Two levels above DataPath (PNetData, then App_Data) is the site folder, where the page
        ' reads Divisions.xml.
        Dim site = Path.GetDirectoryName(Path.GetDirectoryName(OrdersDb.DataPath()))
        IO.File.WriteAllText(Path.Combine(site, "Divisions.xml"), "<Divisions><Division><DivisionCode>" & code & "</DivisionCode><DivisionName>Cardio " & code &
                             "</DivisionName><ManufacturerCode>M1</ManufacturerCode></Division></Divisions>")
        Dim web As New WebSession
        web.Get("aspxpages/DivisionUpdation.aspx")

        web.Post("Button1", "Button1")

        Assert.Equal("Cardio " & code, OrdersDb.Scalar("SELECT DivisionName FROM PNetDivisions WHERE DivisionCode = @p0 AND ManufacturerCode = 'M1'", code))
    End Sub

    ' A line of a product the wholesaler does not sell, and a blank line, neither stop the lines
    ' after them nor pass for success.
    <Fact>
    Public Sub OfferUploadGoesOnPastABadLineAndReportsIt()
        Dim w = OrdersDb.NewCode("W"), code = OrdersDb.NewNumber()
        OrdersDb.AddMember(w, "Wholesale " & w, 2, "")
        OrdersDb.Exec("INSERT INTO PNetWProducts (SupplierCode, Productcode, UniversalProductCode, ProductName) VALUES (@p0, 1, @p1, 'Offered')", w, code)
        Dim web = OrdersDb.LoggedIn(w)
        web.Get("aspxpages/OfferUpdation.aspx")

        ' The first line names a product the wholesaler does not sell, the next line is blank, and
        ' only the third is valid.
        web.UploadFile("fileBrowser", "offers.txt", (code + 1) & "|5|0|0|0|Other|none" & vbCrLf & vbCrLf & code & "|10|1|5|0|Buy 10 get 1|till stock lasts" & vbCrLf, "btnUpdateProduct", "Update Product")

        ' OrderQuantity 10 comes from the third line, so the lines before it did not stop the
        ' upload.
        Assert.Equal(10, CInt(OrdersDb.Scalar("SELECT OrderQuantity FROM PNetWProducts WHERE SupplierCode = @p0", w)))
        ' The bad lines keep the page from reporting success.
        Assert.DoesNotContain("Updation Successfully", web.Html)
    End Sub
End Class
