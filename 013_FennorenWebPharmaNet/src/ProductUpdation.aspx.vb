Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports Fennoren.PNet.Data4Sql
Imports Fennoren.PNet.Data5
Imports System.Data.Common

Imports System.Xml
Imports System.Configuration
Imports Fennoren.PNet
Imports Fennoren.PNet.GenericSaleEnums

Partial Public Class ProductUpdation
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Nothing is prepared on load. All the page's work happens in btnProduct_Click, so a plain
    ''' request, or a postback from another control, changes neither the database nor the label.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    ''' <summary>
    ''' Imports product records from an uploaded XML file. The file is saved beside the page, and
    ''' each /Products/Product element is matched to a stored product by its ProductCode and the
    ''' user code typed on the page. A matched product is updated; otherwise a new PNetProduct is
    ''' filled in. One connection is opened for the whole import, shared by every PNetProduct in the
    ''' loop, and closed in Finally.
    ''' </summary>
    Protected Sub btnProduct_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnProduct.Click
        ' Holds only the file-name part of the upload, with its extension forced to .xml. It never
        ' includes a client-side directory.
        Dim strFileName As String
        ' Full server path of the saved copy. The XML is read back from disk through this path,
        ' not from the upload stream.
        Dim strFilePath As String
        ' Declared outside the Try so the Finally block can reach it. Every PNetProduct built in
        ' the loop receives this same open connection.
        Dim objConnection As DbConnection
        Try
            ' Helper supplies the connection object. Its connection string is replaced on the next
            ' line, so any string it already carried is not used for the import.
            objConnection = Helper.GetConnection
            ' The connection string is read from the appSettings key ConnectionString4SS. If the
            ' key is absent the value is Nothing, Open then throws, and the outer Catch puts that
            ' message in lblMsg.
            objConnection.ConnectionString = ConfigurationManager.AppSettings("ConnectionString4SS")
            ' Opened before the file is examined and kept open across all products, so each lookup
            ' and Update in the loop reuses it. It is closed only in Finally.
            objConnection.Open()
            ' PostedFile is Nothing when the request carried no file field at all. In that case no
            ' branch below runs and the label keeps whatever text it had.
            If Not fileBrowser.PostedFile Is Nothing Then
                ' A submitted file field with no file chosen arrives with ContentLength 0. That
                ' case is answered with "Invalid File" in the Else branch and nothing is saved.
                If fileBrowser.PostedFile.ContentLength <> 0 Then
                    ' GetFileName drops any client path and ChangeExtension forces .xml. For
                    ' example, C:\exports\stock.txt becomes stock.xml, and a name with no
                    ' extension such as items becomes items.xml. The bytes are not inspected, so
                    ' non-XML content only fails later, in Load.
                    strFileName = System.IO.Path.ChangeExtension(System.IO.Path.GetFileName(fileBrowser.FileName), ".xml")
                    ' Server.MapPath("") resolves to the physical folder of the current page, so
                    ' the copy lands next to this page. Two uploads with the same base name target
                    ' the same path.
                    fileBrowser.PostedFile.SaveAs(Server.MapPath("") + "\" + strFileName)
                    ' Built from the same expression as the save target above, so Load reads
                    ' exactly the file that was just written.
                    strFilePath = Server.MapPath("") + "\" + strFileName

                    'Loading the Xml

                    Dim xmlDoc As New XmlDocument()
                    ' With no resolver, DTDs and external entities referenced by the uploaded
                    ' document are not fetched. Loading depends only on the content of the saved
                    ' file itself.
                    xmlDoc.XmlResolver = Nothing
                    ' A file that is not well-formed XML throws here. The outer Catch shows the
                    ' parser's message and no product is read or written.
                    xmlDoc.Load(strFilePath)
                    ' Loop variable; each value it takes is one Product element selected below.
                    Dim Node As System.Xml.XmlNode
                    ' The absolute path requires the root element to be named Products, so Product
                    ' elements nested anywhere else are ignored. A file with no matches yields an
                    ' empty list, the loop body never runs, and lblMsg keeps its previous text.
                    Dim xmlNodeList As XmlNodeList = xmlDoc.SelectNodes("/Products/Product")
                    ' Products are handled in document order, each with its own lookup and its own
                    ' Update call. No transaction spans the loop, so products handled before a
                    ' failure stay saved while later ones are never attempted.
                    For Each Node In xmlNodeList
                        ' Reset for every element, so a filter built for the previous product is
                        ' never carried over.
                        Dim strFilter As String = ""
                        ' An empty element such as <Product/> has no children and is skipped
                        ' without a message. Any element that does have children must contain
                        ' every child element named below. The indexer returns Nothing for a
                        ' missing name, reading InnerText on Nothing throws, and the outer Catch
                        ' then ends the whole import.
                        If Node.HasChildNodes Then
                            ' The lookup key pairs ProductCode from the element with UserCode from
                            ' the page's text box. Doubling single quotes keeps each value inside
                            ' its quoted literal. For ProductCode O'K-12 and user code U7 the
                            ' filter is ProductCode='O''K-12' And UserCode='U7'.
                            strFilter = "ProductCode='" & Node("ProductCode").InnerText.Replace("'", "''") & "'" _
                             & " And " & "UserCode='" & txtUserCode.Text.Replace("'", "''") & "'"

                            ' Only PNetProductNotFoundException is caught here, whether the
                            ' constructor, an assignment or Update raises it. Every other
                            ' exception skips this handler, reaches the outer Catch and stops the
                            ' loop.
                            Try
                                ' The filter overload works against the shared connection. When it
                                ' raises PNetProductNotFoundException, control jumps to the Catch
                                ' branch, which builds a fresh object from the same element.
                                Dim objproduct As PNetProduct = New PNetProduct((strFilter), objConnection)
                                ' Every field follows one rule: empty element text leaves the
                                ' property as loaded, so a blank element never clears a stored
                                ' value. Text made only of spaces is not empty and is assigned as
                                ' it stands.
                                If Not Node("ProductName").InnerText = "" Then
                                    ' Raw InnerText is assigned. Where a property is not of type
                                    ' String, Visual Basic converts the text at this point, and
                                    ' text that cannot be converted throws an exception the inner
                                    ' Catch does not handle.
                                    objproduct.ProductName = (Node("ProductName").InnerText)
                                End If
                                ' If CategoryID is numeric, text such as 12 converts to the number
                                ' 12, while text such as A1 throws and ends the import through the
                                ' outer Catch.
                                If Not Node("CategoryID").InnerText = "" Then
                                    objproduct.CategoryID = (Node("CategoryID").InnerText)
                                End If
                                ' If CreationDate is typed as a date, the text is parsed under the
                                ' server's current culture. So 03/04 may be read as March 4 or
                                ' April 3 depending on that setting.
                                If Not Node("CreationDate").InnerText = "" Then
                                    objproduct.CreationDate = (Node("CreationDate").InnerText)
                                End If
                                ' Manufacturer code and name come from separate elements, so a
                                ' file can change one while the stored value of the other stays as
                                ' it was.
                                If Not Node("ManufacturerCode").InnerText = "" Then
                                    objproduct.ManufacturerCode = (Node("ManufacturerCode").InnerText)
                                End If
                                If Not Node("ManufacturerName").InnerText = "" Then
                                    objproduct.ManufacturerName = (Node("ManufacturerName").InnerText)
                                End If
                                If Not Node("SupplierCode").InnerText = "" Then
                                    objproduct.SupplierCode = (Node("SupplierCode").InnerText)
                                End If
                                ' The alternate supplier codes are passed as one piece of text.
                                ' Any separators inside it are not split or checked here.
                                If Not Node("AlternateSupplierCodes").InnerText = "" Then
                                    objproduct.AlternateSupplierCodes = (Node("AlternateSupplierCodes").InnerText)
                                End If
                                If Not Node("AlternateProductCodes").InnerText = "" Then
                                    objproduct.AlternateProductCodes = (Node("AlternateProductCodes").InnerText)
                                End If
                                If Not Node("UnitDescription").InnerText = "" Then
                                    objproduct.UnitDescription = (Node("UnitDescription").InnerText)
                                End If
                                If Not Node("BulkDescription").InnerText = "" Then
                                    objproduct.BulkDescription = (Node("BulkDescription").InnerText)
                                End If
                                If Not Node("PackageInformation").InnerText = "" Then
                                    objproduct.PackageInformation = (Node("PackageInformation").InnerText)
                                End If
                                If Not Node("Remarks").InnerText = "" Then
                                    objproduct.Remarks = (Node("Remarks").InnerText)
                                End If
                                ' Minimum and maximum stock levels are taken from their own
                                ' elements. A file may supply only one of them, and the other
                                ' keeps its loaded value.
                                If Not Node("MinimumStockLevel").InnerText = "" Then
                                    objproduct.MinimumStockLevel = (Node("MinimumStockLevel").InnerText)
                                End If
                                If Not Node("MaximumStockLevel").InnerText = "" Then
                                    objproduct.MaximumStockLevel = (Node("MaximumStockLevel").InnerText)
                                End If
                                ' The ratio is copied from the file as given rather than worked
                                ' out from the two stock levels assigned just above.
                                If Not Node("MinMaxRatio").InnerText = "" Then
                                    objproduct.MinMaxRatio = (Node("MinMaxRatio").InnerText)
                                End If
                                If Not Node("ProductType").InnerText = "" Then
                                    objproduct.ProductType = (Node("ProductType").InnerText)
                                End If
                                If Not Node("ScheduleCode").InnerText = "" Then
                                    objproduct.ScheduleCode = (Node("ScheduleCode").InnerText)
                                End If
                                If Not Node("TaxID").InnerText = "" Then
                                    objproduct.TaxID = (Node("TaxID").InnerText)
                                End If
                                If Not Node("StandardMargin").InnerText = "" Then
                                    objproduct.StandardMargin = (Node("StandardMargin").InnerText)
                                End If
                                If Not Node("ROPRatio").InnerText = "" Then
                                    objproduct.ROPRatio = (Node("ROPRatio").InnerText)
                                End If
                                If Not Node("CostCentre").InnerText = "" Then
                                    objproduct.CostCentre = (Node("CostCentre").InnerText)
                                End If
                                If Not Node("OrderUnit").InnerText = "" Then
                                    objproduct.OrderUnit = (Node("OrderUnit").InnerText)
                                End If
                                If Not Node("CashDiscountEligibility").InnerText = "" Then
                                    objproduct.CashDiscountEligibility = (Node("CashDiscountEligibility").InnerText)
                                End If
                                If Not Node("FreeScheme").InnerText = "" Then
                                    objproduct.FreeScheme = (Node("FreeScheme").InnerText)
                                End If
                                ' TransactionID, like every field here, is only overwritten when
                                ' the element has text. An import therefore cannot reset it to
                                ' empty through a blank element.
                                If Not Node("TransactionID").InnerText = "" Then
                                    objproduct.TransactionID = (Node("TransactionID").InnerText)
                                End If
                                ' If AllowFractions is Boolean, the texts True and False convert
                                ' regardless of letter case. A numeric text such as 0 or 1
                                ' converts by its value, with zero giving False.
                                If Not Node("AllowFractions").InnerText = "" Then
                                    objproduct.AllowFractions = (Node("AllowFractions").InnerText)
                                End If
                                If Not Node("OldCode").InnerText = "" Then
                                    objproduct.OldCode = (Node("OldCode").InnerText)
                                End If
                                If Not Node("SubLocation").InnerText = "" Then
                                    objproduct.SubLocation = (Node("SubLocation").InnerText)
                                End If
                                If Not Node("StockReceived").InnerText = "" Then
                                    objproduct.StockReceived = (Node("StockReceived").InnerText)
                                End If
                                If Not Node("PurchaseUnit").InnerText = "" Then
                                    objproduct.PurchaseUnit = (Node("PurchaseUnit").InnerText)
                                End If
                                ' If the price is a numeric type, the decimal separator is read
                                ' under the server's culture. So 12.50 and 12,50 can convert
                                ' differently on different servers.
                                If Not Node("PurchasePrice").InnerText = "" Then
                                    objproduct.PurchasePrice = (Node("PurchasePrice").InnerText)
                                End If
                                If Not Node("SaleUnit").InnerText = "" Then
                                    objproduct.SaleUnit = (Node("SaleUnit").InnerText)
                                End If
                                If Not Node("SalePrice").InnerText = "" Then
                                    objproduct.SalePrice = (Node("SalePrice").InnerText)
                                End If
                                If Not Node("OfferType").InnerText = "" Then
                                    objproduct.OfferType = (Node("OfferType").InnerText)
                                End If
                                If Not Node("FreeUnit").InnerText = "" Then
                                    objproduct.FreeUnit = (Node("FreeUnit").InnerText)
                                End If
                                ' TotalAmount and TotalTax are copied from the file. They are not
                                ' computed in this method from price, quantity or tax codes.
                                If Not Node("TotalAmount").InnerText = "" Then
                                    objproduct.TotalAmount = (Node("TotalAmount").InnerText)
                                End If
                                If Not Node("TotalTax").InnerText = "" Then
                                    objproduct.TotalTax = (Node("TotalTax").InnerText)
                                End If
                                If Not Node("BatchDescription").InnerText = "" Then
                                    objproduct.BatchDescription = (Node("BatchDescription").InnerText)
                                End If
                                If Not Node("PurchaseTaxCode").InnerText = "" Then
                                    objproduct.PurchaseTaxCode = (Node("PurchaseTaxCode").InnerText)
                                End If
                                If Not Node("SalesTaxCode").InnerText = "" Then
                                    objproduct.SalesTaxCode = (Node("SalesTaxCode").InnerText)
                                End If
                                ' ExpiryDate follows the same culture-dependent conversion as the
                                ' other date elements if its property is a date type.
                                If Not Node("ExpiryDate").InnerText = "" Then
                                    objproduct.ExpiryDate = (Node("ExpiryDate").InnerText)
                                End If
                                If Not Node("ItemCost").InnerText = "" Then
                                    objproduct.ItemCost = (Node("ItemCost").InnerText)
                                End If
                                If Not Node("TaxAmount").InnerText = "" Then
                                    objproduct.TaxAmount = (Node("TaxAmount").InnerText)
                                End If
                                ' MRP is assigned independently of PurchasePrice and SalePrice. A
                                ' file can change it without touching the prices.
                                If Not Node("MRP").InnerText = "" Then
                                    objproduct.MRP = (Node("MRP").InnerText)
                                End If
                                If Not Node("SurchargeBeforeTax").InnerText = "" Then
                                    objproduct.SurchargeBeforeTax = (Node("SurchargeBeforeTax").InnerText)
                                End If
                                If Not Node("SurchargeAfterTax").InnerText = "" Then
                                    objproduct.SurchargeAfterTax = (Node("SurchargeAfterTax").InnerText)
                                End If
                                If Not Node("Margin").InnerText = "" Then
                                    objproduct.Margin = (Node("Margin").InnerText)
                                End If
                                If Not Node("StockCheckDate").InnerText = "" Then
                                    objproduct.StockCheckDate = (Node("StockCheckDate").InnerText)
                                End If
                                If Not Node("OrderQuantity").InnerText = "" Then
                                    objproduct.OrderQuantity = (Node("OrderQuantity").InnerText)
                                End If
                                If Not Node("MarkForOrder").InnerText = "" Then
                                    objproduct.MarkForOrder = (Node("MarkForOrder").InnerText)
                                End If
                                If Not Node("PackageID").InnerText = "" Then
                                    objproduct.PackageID = (Node("PackageID").InnerText)
                                End If
                                If Not Node("Weight").InnerText = "" Then
                                    objproduct.Weight = (Node("Weight").InnerText)
                                End If
                                If Not Node("UnitOfMeasure").InnerText = "" Then
                                    objproduct.UnitOfMeasure = (Node("UnitOfMeasure").InnerText)
                                End If
                                If Not Node("BookProductCode").InnerText = "" Then
                                    objproduct.BookProductCode = (Node("BookProductCode").InnerText)
                                End If
                                If Not Node("ReSaleTaxApplicable").InnerText = "" Then
                                    objproduct.ReSaleTaxApplicable = (Node("ReSaleTaxApplicable").InnerText)
                                End If
                                If Not Node("CategoryCode").InnerText = "" Then
                                    objproduct.CategoryCode = (Node("CategoryCode").InnerText)
                                End If
                                ' If AutoMinMaxRatio is Boolean, a text such as Yes does not
                                ' convert and throws. The loop then stops and the label shows the
                                ' conversion message.
                                If Not Node("AutoMinMaxRatio").InnerText = "" Then
                                    objproduct.AutoMinMaxRatio = (Node("AutoMinMaxRatio").InnerText)
                                End If
                                If Not Node("AllowDirectInward").InnerText = "" Then
                                    objproduct.AllowDirectInward = (Node("AllowDirectInward").InnerText)
                                End If
                                If Not Node("StockType").InnerText = "" Then
                                    objproduct.StockType = (Node("StockType").InnerText)
                                End If
                                If Not Node("SubCategory").InnerText = "" Then
                                    objproduct.SubCategory = (Node("SubCategory").InnerText)
                                End If
                                If Not Node("StockAdjustmentDate").InnerText = "" Then
                                    objproduct.StockAdjustmentDate = (Node("StockAdjustmentDate").InnerText)
                                End If
                                If Not Node("LPName").InnerText = "" Then
                                    objproduct.LPName = (Node("LPName").InnerText)
                                End If
                                If Not Node("MatchedDate").InnerText = "" Then
                                    objproduct.MatchedDate = (Node("MatchedDate").InnerText)
                                End If
                                If Not Node("ProtectedProducts").InnerText = "" Then
                                    objproduct.ProtectedProducts = (Node("ProtectedProducts").InnerText)
                                End If
                                If Not Node("ProductFullName").InnerText = "" Then
                                    objproduct.ProductFullName = (Node("ProductFullName").InnerText)
                                End If
                                If Not Node("BarCodeDescription").InnerText = "" Then
                                    objproduct.BarCodeDescription = (Node("BarCodeDescription").InnerText)
                                End If
                                If Not Node("TempOrderNo").InnerText = "" Then
                                    objproduct.TempOrderNo = (Node("TempOrderNo").InnerText)
                                End If
                                If Not Node("TempOrderDate").InnerText = "" Then
                                    objproduct.TempOrderDate = (Node("TempOrderDate").InnerText)
                                End If
                                If Not Node("SelectedSupplier").InnerText = "" Then
                                    objproduct.SelectedSupplier = (Node("SelectedSupplier").InnerText)
                                End If
                                ' OrderAllID, SoldProductID and WantedBookID are all set straight
                                ' from the file. This method does not check them against any other
                                ' record.
                                If Not Node("OrderAllID").InnerText = "" Then
                                    objproduct.OrderAllID = (Node("OrderAllID").InnerText)
                                End If
                                If Not Node("SoldProductID").InnerText = "" Then
                                    objproduct.SoldProductID = (Node("SoldProductID").InnerText)
                                End If
                                If Not Node("WantedBookID").InnerText = "" Then
                                    objproduct.WantedBookID = (Node("WantedBookID").InnerText)
                                End If
                                If Not Node("CalculatedOrderQty").InnerText = "" Then
                                    objproduct.CalculatedOrderQty = (Node("CalculatedOrderQty").InnerText)
                                End If
                                If Not Node("BatchandExpiryCompulsory").InnerText = "" Then
                                    objproduct.BatchandExpiryCompulsory = (Node("BatchandExpiryCompulsory").InnerText)
                                End If
                                If Not Node("BatchStockforWantedBook").InnerText = "" Then
                                    objproduct.BatchStockforWantedBook = (Node("BatchStockforWantedBook").InnerText)
                                End If
                                If Not Node("AllID").InnerText = "" Then
                                    objproduct.AllID = (Node("AllID").InnerText)
                                End If
                                If Not Node("CalculatedOrderValue").InnerText = "" Then
                                    objproduct.CalculatedOrderValue = (Node("CalculatedOrderValue").InnerText)
                                End If
                                If Not Node("UnitBasedBilling").InnerText = "" Then
                                    objproduct.UnitBasedBilling = (Node("UnitBasedBilling").InnerText)
                                End If
                                If Not Node("DoNotCheckStock").InnerText = "" Then
                                    objproduct.DoNotCheckStock = (Node("DoNotCheckStock").InnerText)
                                End If
                                If Not Node("AcceptRate").InnerText = "" Then
                                    objproduct.AcceptRate = (Node("AcceptRate").InnerText)
                                End If
                                If Not Node("PriceLevel").InnerText = "" Then
                                    objproduct.PriceLevel = (Node("PriceLevel").InnerText)
                                End If
                                If Not Node("ABCSaleQty").InnerText = "" Then
                                    objproduct.ABCSaleQty = (Node("ABCSaleQty").InnerText)
                                End If
                                If Not Node("ABCSaleValue").InnerText = "" Then
                                    objproduct.ABCSaleValue = (Node("ABCSaleValue").InnerText)
                                End If
                                If Not Node("SkipSupplier").InnerText = "" Then
                                    objproduct.SkipSupplier = (Node("SkipSupplier").InnerText)
                                End If
                                If Not Node("FlexCategoryCode").InnerText = "" Then
                                    objproduct.FlexCategoryCode = (Node("FlexCategoryCode").InnerText)
                                End If
                                ' ModifiedDate is taken from the file when present. This method
                                ' writes no current time of its own into it, so a blank element
                                ' leaves the loaded value in place.
                                If Not Node("ModifiedDate").InnerText = "" Then
                                    objproduct.ModifiedDate = (Node("ModifiedDate").InnerText)
                                End If
                                If Not Node("CreatedbyUser").InnerText = "" Then
                                    objproduct.CreatedbyUser = (Node("CreatedbyUser").InnerText)
                                End If
                                If Not Node("ModifiedbyUser").InnerText = "" Then
                                    objproduct.ModifiedbyUser = (Node("ModifiedbyUser").InnerText)
                                End If
                                If Not Node("ImportedDate").InnerText = "" Then
                                    objproduct.ImportedDate = (Node("ImportedDate").InnerText)
                                End If
                                If Not Node("IsImported").InnerText = "" Then
                                    objproduct.IsImported = (Node("IsImported").InnerText)
                                End If
                                ' This FileName comes from the element's text, not from
                                ' strFileName. The name of the uploaded file is not written to the
                                ' product by this method.
                                If Not Node("FileName").InnerText = "" Then
                                    objproduct.FileName = (Node("FileName").InnerText)
                                End If
                                If Not Node("CommodityCode").InnerText = "" Then
                                    objproduct.CommodityCode = (Node("CommodityCode").InnerText)
                                End If
                                If Not Node("IsExport").InnerText = "" Then
                                    objproduct.IsExport = (Node("IsExport").InnerText)
                                End If
                                If Not Node("ExportDate").InnerText = "" Then
                                    objproduct.ExportDate = (Node("ExportDate").InnerText)
                                End If
                                ' IsInActive is the last field on this path, so every element
                                ' listed above must be present before Update can run.
                                If Not Node("IsInActive").InnerText = "" Then
                                    objproduct.IsInActive = (Node("IsInActive").InnerText)
                                End If
                                ' Saves the loaded product, with the assigned changes, over the
                                ' shared connection. If it raises PNetProductNotFoundException,
                                ' the Catch branch builds a new object from the same element.
                                objproduct.Update()
                                ' Written after every product, so when the loop ends the label
                                ' reflects only that the last handled product got through. An
                                ' empty selection never reaches this line.
                                lblMsg.Text = "Product Updated Successfully"
                            Catch ex As PNetProductNotFoundException

                                ' On this path the object starts from the connection alone, with
                                ' no lookup. Unlike the update path, ProductCode and UserCode are
                                ' taken from the element itself, so the user code typed on the
                                ' page is not applied here.
                                Dim objproduct As New PNetProduct(objConnection)
                                ' If the element's ProductCode is empty, the new object keeps the
                                ' ProductCode it was constructed with. The lookup above still used
                                ' the empty code in its filter.
                                If Not Node("ProductCode").InnerText = "" Then
                                    objproduct.ProductCode = (Node("ProductCode").InnerText)
                                End If
                                ' The page's text box plays no part here. A product created
                                ' through this branch carries whatever UserCode the file gives, or
                                ' none if that element is blank.
                                If Not Node("UserCode").InnerText = "" Then
                                    objproduct.UserCode = (Node("UserCode").InnerText)
                                End If
                                ' UniversalProductCode is read only on this path, so importing
                                ' never changes it for a product found by the lookup. The element
                                ' must still exist whenever this branch runs, or reading it
                                ' throws.
                                If Not Node("UniversalProductCode").InnerText = "" Then
                                    objproduct.UniversalProductCode = (Node("UniversalProductCode").InnerText)
                                End If

                                ' From here the field list and the empty-text rule repeat those of
                                ' the update branch. Blank elements now leave the values of a
                                ' freshly constructed object rather than stored ones.
                                If Not Node("ProductName").InnerText = "" Then
                                    objproduct.ProductName = (Node("ProductName").InnerText)
                                End If
                                If Not Node("CategoryID").InnerText = "" Then
                                    objproduct.CategoryID = (Node("CategoryID").InnerText)
                                End If
                                If Not Node("CreationDate").InnerText = "" Then
                                    objproduct.CreationDate = (Node("CreationDate").InnerText)
                                End If
                                If Not Node("ManufacturerCode").InnerText = "" Then
                                    objproduct.ManufacturerCode = (Node("ManufacturerCode").InnerText)
                                End If
                                If Not Node("ManufacturerName").InnerText = "" Then
                                    objproduct.ManufacturerName = (Node("ManufacturerName").InnerText)
                                End If
                                If Not Node("SupplierCode").InnerText = "" Then
                                    objproduct.SupplierCode = (Node("SupplierCode").InnerText)
                                End If
                                If Not Node("AlternateSupplierCodes").InnerText = "" Then
                                    objproduct.AlternateSupplierCodes = (Node("AlternateSupplierCodes").InnerText)
                                End If
                                If Not Node("AlternateProductCodes").InnerText = "" Then
                                    objproduct.AlternateProductCodes = (Node("AlternateProductCodes").InnerText)
                                End If
                                If Not Node("UnitDescription").InnerText = "" Then
                                    objproduct.UnitDescription = (Node("UnitDescription").InnerText)
                                End If
                                If Not Node("BulkDescription").InnerText = "" Then
                                    objproduct.BulkDescription = (Node("BulkDescription").InnerText)
                                End If
                                If Not Node("PackageInformation").InnerText = "" Then
                                    objproduct.PackageInformation = (Node("PackageInformation").InnerText)
                                End If
                                If Not Node("Remarks").InnerText = "" Then
                                    objproduct.Remarks = (Node("Remarks").InnerText)
                                End If
                                ' As on the update path, the stock levels are taken independently
                                ' of each other from their own elements.
                                If Not Node("MinimumStockLevel").InnerText = "" Then
                                    objproduct.MinimumStockLevel = (Node("MinimumStockLevel").InnerText)
                                End If
                                If Not Node("MaximumStockLevel").InnerText = "" Then
                                    objproduct.MaximumStockLevel = (Node("MaximumStockLevel").InnerText)
                                End If
                                If Not Node("MinMaxRatio").InnerText = "" Then
                                    objproduct.MinMaxRatio = (Node("MinMaxRatio").InnerText)
                                End If
                                If Not Node("ProductType").InnerText = "" Then
                                    objproduct.ProductType = (Node("ProductType").InnerText)
                                End If
                                If Not Node("ScheduleCode").InnerText = "" Then
                                    objproduct.ScheduleCode = (Node("ScheduleCode").InnerText)
                                End If
                                If Not Node("TaxID").InnerText = "" Then
                                    objproduct.TaxID = (Node("TaxID").InnerText)
                                End If
                                If Not Node("StandardMargin").InnerText = "" Then
                                    objproduct.StandardMargin = (Node("StandardMargin").InnerText)
                                End If
                                If Not Node("ROPRatio").InnerText = "" Then
                                    objproduct.ROPRatio = (Node("ROPRatio").InnerText)
                                End If
                                If Not Node("CostCentre").InnerText = "" Then
                                    objproduct.CostCentre = (Node("CostCentre").InnerText)
                                End If
                                If Not Node("OrderUnit").InnerText = "" Then
                                    objproduct.OrderUnit = (Node("OrderUnit").InnerText)
                                End If
                                If Not Node("CashDiscountEligibility").InnerText = "" Then
                                    objproduct.CashDiscountEligibility = (Node("CashDiscountEligibility").InnerText)
                                End If
                                If Not Node("FreeScheme").InnerText = "" Then
                                    objproduct.FreeScheme = (Node("FreeScheme").InnerText)
                                End If
                                If Not Node("TransactionID").InnerText = "" Then
                                    objproduct.TransactionID = (Node("TransactionID").InnerText)
                                End If
                                If Not Node("AllowFractions").InnerText = "" Then
                                    objproduct.AllowFractions = (Node("AllowFractions").InnerText)
                                End If
                                If Not Node("OldCode").InnerText = "" Then
                                    objproduct.OldCode = (Node("OldCode").InnerText)
                                End If
                                If Not Node("SubLocation").InnerText = "" Then
                                    objproduct.SubLocation = (Node("SubLocation").InnerText)
                                End If
                                If Not Node("StockReceived").InnerText = "" Then
                                    objproduct.StockReceived = (Node("StockReceived").InnerText)
                                End If
                                If Not Node("PurchaseUnit").InnerText = "" Then
                                    objproduct.PurchaseUnit = (Node("PurchaseUnit").InnerText)
                                End If
                                ' Conversions here behave as on the update path. An exception
                                ' thrown inside this Catch block reaches the outer handler,
                                ' because the inner Try has no further handler.
                                If Not Node("PurchasePrice").InnerText = "" Then
                                    objproduct.PurchasePrice = (Node("PurchasePrice").InnerText)
                                End If
                                If Not Node("SaleUnit").InnerText = "" Then
                                    objproduct.SaleUnit = (Node("SaleUnit").InnerText)
                                End If
                                If Not Node("SalePrice").InnerText = "" Then
                                    objproduct.SalePrice = (Node("SalePrice").InnerText)
                                End If
                                If Not Node("OfferType").InnerText = "" Then
                                    objproduct.OfferType = (Node("OfferType").InnerText)
                                End If
                                If Not Node("FreeUnit").InnerText = "" Then
                                    objproduct.FreeUnit = (Node("FreeUnit").InnerText)
                                End If
                                If Not Node("TotalAmount").InnerText = "" Then
                                    objproduct.TotalAmount = (Node("TotalAmount").InnerText)
                                End If
                                If Not Node("TotalTax").InnerText = "" Then
                                    objproduct.TotalTax = (Node("TotalTax").InnerText)
                                End If
                                If Not Node("BatchDescription").InnerText = "" Then
                                    objproduct.BatchDescription = (Node("BatchDescription").InnerText)
                                End If
                                If Not Node("PurchaseTaxCode").InnerText = "" Then
                                    objproduct.PurchaseTaxCode = (Node("PurchaseTaxCode").InnerText)
                                End If
                                If Not Node("SalesTaxCode").InnerText = "" Then
                                    objproduct.SalesTaxCode = (Node("SalesTaxCode").InnerText)
                                End If
                                ' Culture-dependent parsing applies to dates on this path too. A
                                ' date that fails to convert stops the import before this product
                                ' is saved.
                                If Not Node("ExpiryDate").InnerText = "" Then
                                    objproduct.ExpiryDate = (Node("ExpiryDate").InnerText)
                                End If
                                If Not Node("ItemCost").InnerText = "" Then
                                    objproduct.ItemCost = (Node("ItemCost").InnerText)
                                End If
                                If Not Node("TaxAmount").InnerText = "" Then
                                    objproduct.TaxAmount = (Node("TaxAmount").InnerText)
                                End If
                                If Not Node("MRP").InnerText = "" Then
                                    objproduct.MRP = (Node("MRP").InnerText)
                                End If
                                If Not Node("SurchargeBeforeTax").InnerText = "" Then
                                    objproduct.SurchargeBeforeTax = (Node("SurchargeBeforeTax").InnerText)
                                End If
                                If Not Node("SurchargeAfterTax").InnerText = "" Then
                                    objproduct.SurchargeAfterTax = (Node("SurchargeAfterTax").InnerText)
                                End If
                                If Not Node("Margin").InnerText = "" Then
                                    objproduct.Margin = (Node("Margin").InnerText)
                                End If
                                If Not Node("StockCheckDate").InnerText = "" Then
                                    objproduct.StockCheckDate = (Node("StockCheckDate").InnerText)
                                End If
                                If Not Node("OrderQuantity").InnerText = "" Then
                                    objproduct.OrderQuantity = (Node("OrderQuantity").InnerText)
                                End If
                                If Not Node("MarkForOrder").InnerText = "" Then
                                    objproduct.MarkForOrder = (Node("MarkForOrder").InnerText)
                                End If
                                If Not Node("PackageID").InnerText = "" Then
                                    objproduct.PackageID = (Node("PackageID").InnerText)
                                End If
                                If Not Node("Weight").InnerText = "" Then
                                    objproduct.Weight = (Node("Weight").InnerText)
                                End If
                                If Not Node("UnitOfMeasure").InnerText = "" Then
                                    objproduct.UnitOfMeasure = (Node("UnitOfMeasure").InnerText)
                                End If
                                If Not Node("BookProductCode").InnerText = "" Then
                                    objproduct.BookProductCode = (Node("BookProductCode").InnerText)
                                End If
                                If Not Node("ReSaleTaxApplicable").InnerText = "" Then
                                    objproduct.ReSaleTaxApplicable = (Node("ReSaleTaxApplicable").InnerText)
                                End If
                                If Not Node("CategoryCode").InnerText = "" Then
                                    objproduct.CategoryCode = (Node("CategoryCode").InnerText)
                                End If
                                If Not Node("AutoMinMaxRatio").InnerText = "" Then
                                    objproduct.AutoMinMaxRatio = (Node("AutoMinMaxRatio").InnerText)
                                End If
                                If Not Node("AllowDirectInward").InnerText = "" Then
                                    objproduct.AllowDirectInward = (Node("AllowDirectInward").InnerText)
                                End If
                                If Not Node("StockType").InnerText = "" Then
                                    objproduct.StockType = (Node("StockType").InnerText)
                                End If
                                If Not Node("SubCategory").InnerText = "" Then
                                    objproduct.SubCategory = (Node("SubCategory").InnerText)
                                End If
                                If Not Node("StockAdjustmentDate").InnerText = "" Then
                                    objproduct.StockAdjustmentDate = (Node("StockAdjustmentDate").InnerText)
                                End If
                                If Not Node("LPName").InnerText = "" Then
                                    objproduct.LPName = (Node("LPName").InnerText)
                                End If
                                If Not Node("MatchedDate").InnerText = "" Then
                                    objproduct.MatchedDate = (Node("MatchedDate").InnerText)
                                End If
                                If Not Node("ProtectedProducts").InnerText = "" Then
                                    objproduct.ProtectedProducts = (Node("ProtectedProducts").InnerText)
                                End If
                                If Not Node("ProductFullName").InnerText = "" Then
                                    objproduct.ProductFullName = (Node("ProductFullName").InnerText)
                                End If
                                If Not Node("BarCodeDescription").InnerText = "" Then
                                    objproduct.BarCodeDescription = (Node("BarCodeDescription").InnerText)
                                End If
                                If Not Node("TempOrderNo").InnerText = "" Then
                                    objproduct.TempOrderNo = (Node("TempOrderNo").InnerText)
                                End If
                                If Not Node("TempOrderDate").InnerText = "" Then
                                    objproduct.TempOrderDate = (Node("TempOrderDate").InnerText)
                                End If
                                If Not Node("SelectedSupplier").InnerText = "" Then
                                    objproduct.SelectedSupplier = (Node("SelectedSupplier").InnerText)
                                End If
                                If Not Node("OrderAllID").InnerText = "" Then
                                    objproduct.OrderAllID = (Node("OrderAllID").InnerText)
                                End If
                                If Not Node("SoldProductID").InnerText = "" Then
                                    objproduct.SoldProductID = (Node("SoldProductID").InnerText)
                                End If
                                If Not Node("WantedBookID").InnerText = "" Then
                                    objproduct.WantedBookID = (Node("WantedBookID").InnerText)
                                End If
                                If Not Node("CalculatedOrderQty").InnerText = "" Then
                                    objproduct.CalculatedOrderQty = (Node("CalculatedOrderQty").InnerText)
                                End If
                                If Not Node("BatchandExpiryCompulsory").InnerText = "" Then
                                    objproduct.BatchandExpiryCompulsory = (Node("BatchandExpiryCompulsory").InnerText)
                                End If
                                If Not Node("BatchStockforWantedBook").InnerText = "" Then
                                    objproduct.BatchStockforWantedBook = (Node("BatchStockforWantedBook").InnerText)
                                End If
                                If Not Node("AllID").InnerText = "" Then
                                    objproduct.AllID = (Node("AllID").InnerText)
                                End If
                                If Not Node("CalculatedOrderValue").InnerText = "" Then
                                    objproduct.CalculatedOrderValue = (Node("CalculatedOrderValue").InnerText)
                                End If
                                If Not Node("UnitBasedBilling").InnerText = "" Then
                                    objproduct.UnitBasedBilling = (Node("UnitBasedBilling").InnerText)
                                End If
                                If Not Node("DoNotCheckStock").InnerText = "" Then
                                    objproduct.DoNotCheckStock = (Node("DoNotCheckStock").InnerText)
                                End If
                                If Not Node("AcceptRate").InnerText = "" Then
                                    objproduct.AcceptRate = (Node("AcceptRate").InnerText)
                                End If
                                If Not Node("PriceLevel").InnerText = "" Then
                                    objproduct.PriceLevel = (Node("PriceLevel").InnerText)
                                End If
                                If Not Node("ABCSaleQty").InnerText = "" Then
                                    objproduct.ABCSaleQty = (Node("ABCSaleQty").InnerText)
                                End If
                                If Not Node("ABCSaleValue").InnerText = "" Then
                                    objproduct.ABCSaleValue = (Node("ABCSaleValue").InnerText)
                                End If
                                If Not Node("SkipSupplier").InnerText = "" Then
                                    objproduct.SkipSupplier = (Node("SkipSupplier").InnerText)
                                End If
                                If Not Node("FlexCategoryCode").InnerText = "" Then
                                    objproduct.FlexCategoryCode = (Node("FlexCategoryCode").InnerText)
                                End If
                                ' No timestamp is supplied by this method for a new product
                                ' either; only the file's text is used when present.
                                If Not Node("ModifiedDate").InnerText = "" Then
                                    objproduct.ModifiedDate = (Node("ModifiedDate").InnerText)
                                End If
                                If Not Node("CreatedbyUser").InnerText = "" Then
                                    objproduct.CreatedbyUser = (Node("CreatedbyUser").InnerText)
                                End If
                                If Not Node("ModifiedbyUser").InnerText = "" Then
                                    objproduct.ModifiedbyUser = (Node("ModifiedbyUser").InnerText)
                                End If
                                If Not Node("ImportedDate").InnerText = "" Then
                                    objproduct.ImportedDate = (Node("ImportedDate").InnerText)
                                End If
                                If Not Node("IsImported").InnerText = "" Then
                                    objproduct.IsImported = (Node("IsImported").InnerText)
                                End If
                                If Not Node("FileName").InnerText = "" Then
                                    objproduct.FileName = (Node("FileName").InnerText)
                                End If
                                If Not Node("CommodityCode").InnerText = "" Then
                                    objproduct.CommodityCode = (Node("CommodityCode").InnerText)
                                End If
                                If Not Node("IsExport").InnerText = "" Then
                                    objproduct.IsExport = (Node("IsExport").InnerText)
                                End If
                                If Not Node("ExportDate").InnerText = "" Then
                                    objproduct.ExportDate = (Node("ExportDate").InnerText)
                                End If
                                ' Like the update path, this branch needs every child element,
                                ' including IsInActive, before Update is reached.
                                If Not Node("IsInActive").InnerText = "" Then
                                    objproduct.IsInActive = (Node("IsInActive").InnerText)
                                End If
                                ' Update is called on the new object as well. How a record built
                                ' without a lookup gets stored is decided inside PNetProduct.
                                objproduct.Update()
                                ' The same text is used on both paths, so the label does not
                                ' distinguish an updated product from one built in this branch.
                                lblMsg.Text = "Product Updated Successfully"
                            End Try
                        End If
                    Next
                Else
                    ' Shown when a file field was submitted with zero bytes. The XML is not loaded
                    ' and no product is touched.
                    lblMsg.Text = "Invalid File"
                End If
            End If


        Catch ex As Exception
            ' The exception's message replaces any success text set earlier in the loop. Products
            ' already handled remain saved, and later elements in the file are not attempted.
            lblMsg.Text = ex.Message
        Finally
            ' Runs after success and after any handled failure alike, closing the single
            ' connection opened at the start of the handler.
            objConnection.Close()
        End Try
    End Sub



End Class
