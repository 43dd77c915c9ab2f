Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Data
Imports System.IO
Imports Fennoren
Imports Fennoren.Win.DShop
Imports Fennoren.Win.Shopaid
Imports Fennoren.Win.Shopaid4Sql
Imports System.Data.SqlClient
Imports System.Configuration
Imports Fennoren.Win.DShopaid
Imports Fennoren.Win.DShopaid.Helper

Partial Public Class StockNSale
    Inherits System.Web.Services.WebService

#Region "Schedule"

    ''' <summary>
    ''' Imports a batch of product records into the Products table of a configured database, inside
    ''' one SQL transaction. DeCompress turns the caller's byte array into XML text, a DataSet
    ''' infers a schema from it, and each row of the first table is matched to a stored product by
    ''' ProductCode or becomes a new product. Most columns are copied onto the product only when the
    ''' column exists and the cell is not null, so other properties of an existing product stay as
    ''' loaded before Update saves it. After all rows are saved, unit fields are reset table-wide,
    ''' an import log row is written and the transaction commits. The result is returned as a
    ''' string: SUCCESS, NORECSFOUND, or an exception message followed by the last progress marker.
    ''' </summary>
    <WebMethod()> _
    Public Function UpdateProductsMaster(ByVal ServerIp As String, ByVal Databasename As String, ByVal bytInput() As Byte) As String

        ' Progress marker, reassigned before each risky stage. The catch block appends it to the
        ' error text so the caller can tell which stage failed. If decompression fails, for
        ' example, the result ends with the first marker set below.
        Dim StExc As String = ""
        Dim strResult As String
        Dim strXml As String
        Dim objFile As TextReader
        Dim i As Integer
        Dim objProduct As Fennoren.DShopaid.Data4Sql.Product
        Dim dsXML As DataSet

        Try

            ' The first marker covers decompression and XML parsing. A payload that is not valid
            ' compressed data or not well-formed XML lands in the catch block with this marker.
            StExc = " After Line 904"
            ' Class-level flag shared with the rest of this partial class. It is cleared at the
            ' start of every import, before any data is read.
            SyncDateUpd = False
            ' DeCompress reverses the compression the caller applied and yields the XML as text.
            ' ReadXml then reads it through a StringReader.
            strXml = DeCompress(bytInput)
            objFile = New System.IO.StringReader(strXml)
            dsXML = New DataSet
            ' InferSchema builds tables and columns from the element names in the XML itself.
            ' Which columns exist therefore depends on each payload, which is why every field
            ' below is guarded by Columns.Contains. With InferSchema, column values are normally
            ' inferred as strings.
            dsXML.ReadXml(objFile, XmlReadMode.InferSchema)

            StExc = " After Line 911"

            ' Tables(0) throws when the XML yields no table at all. That exception is caught below
            ' and returned as an error string rather than NORECSFOUND. A table with zero rows
            ' skips the database entirely.
            If dsXML.Tables(0).Rows.Count > 0 Then

                StExc = " After Line 917"
                ' The Databasename argument is a key into appSettings, not a database name used
                ' directly. Its value goes to GetWebConnection. ModCon and Trans are class-level
                ' fields, so every ExecuteQry call and Product object below shares this one
                ' connection and transaction.
                ModCon = GetWebConnection(ConfigurationManager.AppSettings(Databasename))
                ModCon.Open()
                ' Every product update, the unit reset statements and the log insert run in this
                ' transaction. Nothing is kept unless Commit is reached, so a failure on any row
                ' discards all earlier rows in the batch.
                Trans = ModCon.BeginTransaction()


                ' Rows are processed in payload order. If two rows carry the same ProductCode, the
                ' second loads the state that the first saved in this transaction, and its
                ' non-null fields win.
                For i = 0 To dsXML.Tables(0).Rows.Count - 1

                    Try

                        ' Loads the existing product whose ProductCode matches this row. Single
                        ' quotes are doubled before the code is placed in the filter text, so a
                        ' code such as AB'1 becomes 'AB''1'. Any exception other than
                        ' ProductNotFoundException is not caught here and aborts the whole import.
                        objProduct = New Fennoren.DShopaid.Data4Sql.Product("ProductCode = '" & Replace(dsXML.Tables(0).Rows(i).Item("ProductCode").ToString(), "'", "''") & "'", ModCon, Trans, False)

                    Catch ex As Fennoren.DShopaid.ProductNotFoundException

                        ' No product has this code, so a new unsaved Product is bound to the same
                        ' connection and transaction.
                        objProduct = New Fennoren.DShopaid.Data4Sql.Product(ModCon, Trans)
                        ' The raw cell value is assigned here with no quote doubling, because it
                        ' is set as a property and not built into filter text. A null ProductCode
                        ' in the payload would fail on this assignment.
                        objProduct.ProductCode = dsXML.Tables(0).Rows(i).Item("ProductCode")

                    End Try

                    ' From here on, the marker covers the copying of fields from the XML row to
                    ' the product.
                    StExc = " After Line 928"

                    ' The pattern used for most fields: copy the cell only when the column exists
                    ' and holds a value. VB converts the Object returned by Item to the property's
                    ' type, and a value that cannot be converted throws and ends the whole import
                    ' without commit.
                    If dsXML.Tables(0).Columns.Contains("ProductName") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("ProductName")) = False Then
                            objProduct.ProductName = dsXML.Tables(0).Rows(i).Item("ProductName")
                        End If
                    End If

                    If dsXML.Tables(0).Columns.Contains("DivisionCode") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("DivisionCode")) = False Then
                            objProduct.DivisionCode = dsXML.Tables(0).Rows(i).Item("DivisionCode")
                        End If
                    End If

                    If dsXML.Tables(0).Columns.Contains("ManufacturerCode") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("ManufacturerCode")) = False Then
                            objProduct.ManufacturerCode = dsXML.Tables(0).Rows(i).Item("ManufacturerCode")
                        End If
                    End If

                    If dsXML.Tables(0).Columns.Contains("SupplierCode") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("SupplierCode")) = False Then
                            objProduct.SupplierCode = dsXML.Tables(0).Rows(i).Item("SupplierCode")
                        End If
                    End If

                    If dsXML.Tables(0).Columns.Contains("UnitDescription") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("UnitDescription")) = False Then
                            objProduct.UnitDescription = dsXML.Tables(0).Rows(i).Item("UnitDescription")
                        End If
                    End If

                    If dsXML.Tables(0).Columns.Contains("BulkDescription") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("BulkDescription")) = False Then
                            objProduct.BulkDescription = dsXML.Tables(0).Rows(i).Item("BulkDescription")
                        End If
                    End If

                    If dsXML.Tables(0).Columns.Contains("MinimumStockLevel") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("MinimumStockLevel")) = False Then
                            objProduct.MinimumStockLevel = dsXML.Tables(0).Rows(i).Item("MinimumStockLevel")
                        End If
                    End If

                    If dsXML.Tables(0).Columns.Contains("MaximumStockLevel") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("MaximumStockLevel")) = False Then
                            objProduct.MaximumStockLevel = dsXML.Tables(0).Rows(i).Item("MaximumStockLevel")
                        End If
                    End If

                    If dsXML.Tables(0).Columns.Contains("ScheduleCode") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("ScheduleCode")) = False Then
                            objProduct.ScheduleCode = dsXML.Tables(0).Rows(i).Item("ScheduleCode")
                        End If
                    End If

                    ' MRP differs from the plain pattern: a present but null cell forces 0 instead
                    ' of keeping the stored value. If the column is absent, the stored MRP is left
                    ' unchanged.
                    If dsXML.Tables(0).Columns.Contains("MRP") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("MRP")) = False Then
                            objProduct.MRP = dsXML.Tables(0).Rows(i).Item("MRP")
                        Else
                            objProduct.MRP = 0
                        End If
                    End If

                    ' PurchasePrice follows the same rule as MRP: a null cell sets 0, and an
                    ' absent column leaves it unchanged.
                    If dsXML.Tables(0).Columns.Contains("PurchasePrice") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("PurchasePrice")) = False Then
                            objProduct.PurchasePrice = dsXML.Tables(0).Rows(i).Item("PurchasePrice")
                        Else
                            objProduct.PurchasePrice = 0
                        End If
                    End If

                    ' A null PurchaseUnit becomes 1, not 0. A non-null 0 or a negative value is
                    ' stored as sent, and is reset to 1 by the table-wide update after the loop.
                    If dsXML.Tables(0).Columns.Contains("PurchaseUnit") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("PurchaseUnit")) = False Then
                            objProduct.PurchaseUnit = dsXML.Tables(0).Rows(i).Item("PurchaseUnit")
                        Else
                            objProduct.PurchaseUnit = 1
                        End If
                    End If

                    If dsXML.Tables(0).Columns.Contains("PurchaseTaxCode") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("PurchaseTaxCode")) = False Then
                            objProduct.PurchaseTaxCode = dsXML.Tables(0).Rows(i).Item("PurchaseTaxCode")
                        End If
                    End If

                    If dsXML.Tables(0).Columns.Contains("SalePrice") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("SalePrice")) = False Then
                            objProduct.SalePrice = dsXML.Tables(0).Rows(i).Item("SalePrice")
                        End If
                    End If

                    ' SaleUnit uses the same null-to-1 default as PurchaseUnit. For example, a row
                    ' with SaleUnit empty (null) gets 1 here, while a row with SaleUnit 0 is saved
                    ' as 0 and then corrected after the loop.
                    If dsXML.Tables(0).Columns.Contains("SaleUnit") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("SaleUnit")) = False Then
                            objProduct.SaleUnit = dsXML.Tables(0).Rows(i).Item("SaleUnit")
                        Else
                            objProduct.SaleUnit = 1
                        End If
                    End If


                    If dsXML.Tables(0).Columns.Contains("SalesTaxCode") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("SalesTaxCode")) = False Then
                            objProduct.SalesTaxCode = dsXML.Tables(0).Rows(i).Item("SalesTaxCode")
                        End If
                    End If

                    ' isActive is assigned again from the isactive column further down. When both
                    ' spellings resolve to a value, the later assignment is the one Update saves.
                    If dsXML.Tables(0).Columns.Contains("isActive") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("isActive")) = False Then
                            objProduct.isActive = dsXML.Tables(0).Rows(i).Item("isActive")
                        End If
                    End If

                    If dsXML.Tables(0).Columns.Contains("CreatedbyUser") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("CreatedbyUser")) = False Then
                            objProduct.CreatedbyUser = dsXML.Tables(0).Rows(i).Item("CreatedbyUser")
                        End If
                    End If

                    If dsXML.Tables(0).Columns.Contains("CreationDate") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("CreationDate")) = False Then
                            objProduct.CreationDate = dsXML.Tables(0).Rows(i).Item("CreationDate")
                        End If
                    End If

                    If dsXML.Tables(0).Columns.Contains("ModifiedbyUser") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("ModifiedbyUser")) = False Then
                            objProduct.ModifiedbyUser = dsXML.Tables(0).Rows(i).Item("ModifiedbyUser")
                        End If
                    End If

                    If dsXML.Tables(0).Columns.Contains("ModifiedDate") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("ModifiedDate")) = False Then
                            objProduct.ModifiedDate = dsXML.Tables(0).Rows(i).Item("ModifiedDate")
                        End If
                    End If

                    ' AllowExpiryReplacement is assigned a second time from the
                    ' Allowexpiryreplacement column below, so the later block decides the final
                    ' value when both match.
                    If dsXML.Tables(0).Columns.Contains("AllowExpiryReplacement") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("AllowExpiryReplacement")) = False Then
                            objProduct.AllowExpiryReplacement = dsXML.Tables(0).Rows(i).Item("AllowExpiryReplacement")
                        End If
                    End If

                    If dsXML.Tables(0).Columns.Contains("SaleprcieAndMrpCalcPercent") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("SaleprcieAndMrpCalcPercent")) = False Then
                            objProduct.SaleprcieAndMrpCalcPercent = dsXML.Tables(0).Rows(i).Item("SaleprcieAndMrpCalcPercent")
                        End If
                    End If

                    If dsXML.Tables(0).Columns.Contains("ModifierApplicable") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("ModifierApplicable")) = False Then
                            objProduct.ModifierApplicable = dsXML.Tables(0).Rows(i).Item("ModifierApplicable")
                        End If
                    End If

                    If dsXML.Tables(0).Columns.Contains("ModifierType") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("ModifierType")) = False Then
                            objProduct.ModifierType = dsXML.Tables(0).Rows(i).Item("ModifierType")
                        End If
                    End If

                    If dsXML.Tables(0).Columns.Contains("AcceptZeroRate") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("AcceptZeroRate")) = False Then
                            objProduct.AcceptZeroRate = dsXML.Tables(0).Rows(i).Item("AcceptZeroRate")
                        End If
                    End If

                    ' The marker now covers the two flags that are defaulted to False.
                    StExc = " After Line 957"

                    ' ProtectedProducts is always set for every row: the cell value when present,
                    ' otherwise False. This applies both when the cell is null and when the column
                    ' is missing. As a result, a payload without this column clears the flag on
                    ' existing products.
                    If dsXML.Tables(0).Columns.Contains("ProtectedProducts") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("ProtectedProducts")) = False Then
                            objProduct.ProtectedProducts = dsXML.Tables(0).Rows(i).Item("ProtectedProducts")
                        Else
                            objProduct.ProtectedProducts = False
                        End If
                    Else
                        objProduct.ProtectedProducts = False
                    End If

                    StExc = " After Line 967"
                    ' AllowDirectInward uses the same always-set rule as ProtectedProducts. A
                    ' missing column or a null cell sets False.
                    If dsXML.Tables(0).Columns.Contains("AllowDirectInward") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("AllowDirectInward")) = False Then
                            objProduct.AllowDirectInward = dsXML.Tables(0).Rows(i).Item("AllowDirectInward")
                        Else
                            objProduct.AllowDirectInward = False
                        End If
                    Else
                        objProduct.AllowDirectInward = False
                    End If

                    ' The marker covers the remaining fields, most of which use lowercase column
                    ' names.
                    StExc = " After Line 977"

                    If dsXML.Tables(0).Columns.Contains("allowfractions") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("allowfractions")) = False Then
                            objProduct.AllowFractions = dsXML.Tables(0).Rows(i).Item("allowfractions")
                        End If
                    End If

                    If dsXML.Tables(0).Columns.Contains("StockType") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("StockType")) = False Then
                            objProduct.StockType = dsXML.Tables(0).Rows(i).Item("StockType")
                        End If
                    End If

                    If dsXML.Tables(0).Columns.Contains("ProductType") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("ProductType")) = False Then
                            objProduct.ProductType = dsXML.Tables(0).Rows(i).Item("ProductType")
                        End If
                    End If

                    If dsXML.Tables(0).Columns.Contains("taxid") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("taxid")) = False Then
                            objProduct.TaxId = dsXML.Tables(0).Rows(i).Item("taxid")
                        End If
                    End If

                    If dsXML.Tables(0).Columns.Contains("resaletaxapplicable") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("resaletaxapplicable")) = False Then
                            objProduct.ResaleTaxApplicable = dsXML.Tables(0).Rows(i).Item("resaletaxapplicable")
                        End If
                    End If

                    If dsXML.Tables(0).Columns.Contains("freescheme") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("freescheme")) = False Then
                            objProduct.FreeScheme = dsXML.Tables(0).Rows(i).Item("freescheme")
                        End If
                    End If

                    If dsXML.Tables(0).Columns.Contains("cashdiscounteligibility") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("cashdiscounteligibility")) = False Then
                            objProduct.CashDiscountEligibility = dsXML.Tables(0).Rows(i).Item("cashdiscounteligibility")
                        End If
                    End If

                    If dsXML.Tables(0).Columns.Contains("discountperallowinbill") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("discountperallowinbill")) = False Then
                            objProduct.DiscountPerAllowInBill = dsXML.Tables(0).Rows(i).Item("discountperallowinbill")
                        End If
                    End If

                    If dsXML.Tables(0).Columns.Contains("BatchAndExpiryCompulsory") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("BatchAndExpiryCompulsory")) = False Then
                            objProduct.BatchAndExpiryCompulsory = dsXML.Tables(0).Rows(i).Item("BatchAndExpiryCompulsory")
                        End If
                    End If

                    If dsXML.Tables(0).Columns.Contains("unitbasedbilling") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("unitbasedbilling")) = False Then
                            objProduct.UnitBasedBilling = dsXML.Tables(0).Rows(i).Item("unitbasedbilling")
                        End If
                    End If

                    If dsXML.Tables(0).Columns.Contains("donotcheckstock") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("donotcheckstock")) = False Then
                            objProduct.DoNotCheckStock = dsXML.Tables(0).Rows(i).Item("donotcheckstock")
                        End If
                    End If

                    If dsXML.Tables(0).Columns.Contains("acceptrate") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("acceptrate")) = False Then
                            objProduct.AcceptRate = dsXML.Tables(0).Rows(i).Item("acceptrate")
                        End If
                    End If

                    If dsXML.Tables(0).Columns.Contains("ctrlordctrlproduct") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("ctrlordctrlproduct")) = False Then
                            objProduct.CtrlOrDCtrlProduct = dsXML.Tables(0).Rows(i).Item("ctrlordctrlproduct")
                        End If
                    End If

                    ' Second assignment of isActive, here from the lowercase spelling. It
                    ' overrides the earlier isActive block whenever this cell is non-null.
                    If dsXML.Tables(0).Columns.Contains("isactive") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("isactive")) = False Then
                            objProduct.isActive = dsXML.Tables(0).Rows(i).Item("isactive")
                        End If
                    End If

                    If dsXML.Tables(0).Columns.Contains("allowexpiryclaim") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("allowexpiryclaim")) = False Then
                            objProduct.AllowExpiryClaim = dsXML.Tables(0).Rows(i).Item("allowexpiryclaim")
                        End If
                    End If

                    If dsXML.Tables(0).Columns.Contains("freeschemebasedon") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("freeschemebasedon")) = False Then
                            objProduct.FreeSchemeBasedon = dsXML.Tables(0).Rows(i).Item("freeschemebasedon")
                        End If
                    End If

                    If dsXML.Tables(0).Columns.Contains("donotcheckcostinbill") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("donotcheckcostinbill")) = False Then
                            objProduct.DoNotCheckCostInBill = dsXML.Tables(0).Rows(i).Item("donotcheckcostinbill")
                        End If
                    End If

                    If dsXML.Tables(0).Columns.Contains("Computedminstock") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("Computedminstock")) = False Then
                            objProduct.ComputedMinStock = dsXML.Tables(0).Rows(i).Item("Computedminstock")
                        End If
                    End If

                    If dsXML.Tables(0).Columns.Contains("computedmaxstock") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("computedmaxstock")) = False Then
                            objProduct.ComputedMaxStock = dsXML.Tables(0).Rows(i).Item("computedmaxstock")
                        End If
                    End If

                    If dsXML.Tables(0).Columns.Contains("allownegativestock") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("allownegativestock")) = False Then
                            objProduct.AllowNegativeStock = dsXML.Tables(0).Rows(i).Item("allownegativestock")
                        End If
                    End If

                    If dsXML.Tables(0).Columns.Contains("RateGroupcode") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("RateGroupcode")) = False Then
                            objProduct.RateGroupCode = dsXML.Tables(0).Rows(i).Item("RateGroupcode")
                        End If
                    End If

                    ' Repeats AllowExpiryReplacement under another spelling. Being later in the
                    ' sequence, a non-null value here is the one saved.
                    If dsXML.Tables(0).Columns.Contains("Allowexpiryreplacement") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("Allowexpiryreplacement")) = False Then
                            objProduct.AllowExpiryReplacement = dsXML.Tables(0).Rows(i).Item("Allowexpiryreplacement")
                        End If
                    End If

                    If dsXML.Tables(0).Columns.Contains("hasproductorderattribute") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("hasproductorderattribute")) = False Then
                            objProduct.HasProductOrderAttribute = dsXML.Tables(0).Rows(i).Item("hasproductorderattribute")
                        End If
                    End If

                    ' ModifierApplicable is assigned again here, and likewise ModifierType and
                    ' AcceptZeroRate just below. In each case this later block prevails when it
                    ' yields a value.
                    If dsXML.Tables(0).Columns.Contains("modifierapplicable") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("modifierapplicable")) = False Then
                            objProduct.ModifierApplicable = dsXML.Tables(0).Rows(i).Item("modifierapplicable")
                        End If
                    End If

                    If dsXML.Tables(0).Columns.Contains("modifiertype") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("modifiertype")) = False Then
                            objProduct.ModifierType = dsXML.Tables(0).Rows(i).Item("modifiertype")
                        End If
                    End If

                    If dsXML.Tables(0).Columns.Contains("Acceptzerorate") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("Acceptzerorate")) = False Then
                            objProduct.AcceptZeroRate = dsXML.Tables(0).Rows(i).Item("Acceptzerorate")
                        End If
                    End If

                    If dsXML.Tables(0).Columns.Contains("IndentProductGroupCode") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("IndentProductGroupCode")) = False Then
                            objProduct.IndentProductGroupCode = dsXML.Tables(0).Rows(i).Item("IndentProductGroupCode")
                        End If
                    End If


                    If dsXML.Tables(0).Columns.Contains("IsMultiBatch") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("IsMultiBatch")) = False Then
                            objProduct.IsMultiBatch = dsXML.Tables(0).Rows(i).Item("IsMultiBatch")
                        End If
                    End If


                    ' TotalStock is copied only when it is sent. Otherwise the stored figure of an
                    ' existing product is kept, and a new product keeps whatever its constructor
                    ' set.
                    If dsXML.Tables(0).Columns.Contains("TotalStock") = True Then
                        If IsDBNull(dsXML.Tables(0).Rows(i).Item("TotalStock")) = False Then
                            objProduct.TotalStock = dsXML.Tables(0).Rows(i).Item("TotalStock")
                        End If
                    End If


                    ' This marker covers saving the product. A failure inside Update ends the
                    ' loop, and no earlier row is committed.
                    StExc = " After Line 1022 "

                    ' Update receives the product with all the fields gathered above. New products
                    ' were created through the constructor without a filter, and existing ones
                    ' were loaded by code.
                    objProduct.Update()

                    ' Reaching this marker means the row was saved in the transaction. It is still
                    ' not permanent until Commit.
                    StExc = " After Line 1024 "

                Next

                ' These statements run on the whole Products table, not only on the imported
                ' codes. Any SaleUnit that is null, zero or negative becomes 1. For example, 0
                ' becomes 1 and -2 becomes 1, while 3 is left unchanged.
                ExecuteQry(ModCon, CmdType.Text, Trans, "Update Products Set SaleUnit = 1 Where Isnull(Saleunit,0) <= 0", Nothing, Nothing, ExecuteMode.ExecuteNonQuery)
                ' Applies the same rule to PurchaseUnit: null, zero or negative values become 1
                ' across the table.
                ExecuteQry(ModCon, CmdType.Text, Trans, "Update Products Set PurchaseUnit = 1 Where Isnull(PurchaseUnit,0) <= 0", Nothing, Nothing, ExecuteMode.ExecuteNonQuery)
                ' ConvertionFactor is never read from the payload, but it gets the same table-wide
                ' rule: null, zero or negative values become 1.
                ExecuteQry(ModCon, CmdType.Text, Trans, "Update Products Set ConvertionFactor = 1 Where Isnull(ConvertionFactor,0)<= 0", Nothing, Nothing, ExecuteMode.ExecuteNonQuery)
                Dim syncdateTime As DateTime
                Try
                    ' Util.GetDateTime takes the timestamp using the open connection and
                    ' transaction.
                    syncdateTime = Util.GetDateTime(ModCon, Trans)
                Catch ex As Exception
                    ' If that fails, the web server's local clock is used instead, so a failed
                    ' time lookup does not block the import.
                    syncdateTime = Now()
                End Try
                ' Logs the import with ImportDate and SyncDate both set to the same timestamp,
                ' formatted by FormatDateParameter. The insert runs inside the transaction, so the
                ' log row and the product changes are committed or lost together.
                ExecuteQry(ModCon, CmdType.Text, Trans, "Insert into DosStockNsaleImportDetail(ImportedTable,ImportDate,SyncDate) Values('Products','" & FormatDateParameter(syncdateTime) & "','" & FormatDateParameter(syncdateTime) & "')", Nothing, Nothing, ExecuteMode.ExecuteNonQuery)
                ' Commit happens only after every row, the three resets and the log insert
                ' succeed. Any exception before this point leaves the transaction uncommitted.
                Trans.Commit()
                strResult = "SUCCESS"

            Else

                ' The payload parsed but its first table has no rows. No connection was opened and
                ' nothing was written.
                strResult = "NORECSFOUND"

            End If
        Catch exSqlConn As Exception
            ' Every failure, SQL or otherwise, is returned to the caller as text instead of a SOAP
            ' fault. The exception message is followed by the last progress marker reached.
            strResult = exSqlConn.Message.ToString & StExc
        Finally
            ' ModCon is a class-level field, so it is checked before disposal. Disposal runs on
            ' success, on NORECSFOUND and on failure alike.
            If ModCon IsNot Nothing Then
                ModCon.Dispose()
            End If
        End Try
        ' The result is exactly SUCCESS, NORECSFOUND, or an exception message followed by a
        ' progress marker.
        Return strResult
    End Function

#End Region

End Class
