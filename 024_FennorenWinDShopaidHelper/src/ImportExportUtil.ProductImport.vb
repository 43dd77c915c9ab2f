' Imports a table of product rows into the product master, giving each row its own database
' transaction. ProductImport walks the rows in order. A row whose Productcode matches a stored
' product overwrites that product's fields. An unmatched row creates the product, seeds its
' monthly ProductTrans records, applies configured default field values and adds a first
' zero-stock batch. Columns missing from the table are collected once, on the first row, and
' passed to WriteErrorDescription for the Product and Batch entities. Each row commits on its own,
' so a failure rolls back only the row in progress, logs and shows the error, and ends the import.
Imports System.Data.SqlClient
Imports System.Text
Imports System.Web.Mail
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Excel
Imports DevExpress.XtraEditors
Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data4Sql
Imports Fennoren.Win.DShopaid.InwardCopies
Imports Fennoren.Win.DShopaid.PrintSettings
Imports Fennoren.DShopaid.Constants
Imports Fennoren.Win.DShopaid.Billcopies
Imports Fennoren.Framework
Imports Fennoren.Framework.Collections
Imports Fennoren.Framework.Security
Imports Fennoren.win.DShopaid.Maintainence

Partial Public Class ImportExportUtil

#Region "Product Import"
    ''' <summary>
    ''' Returns True only when every row of dt has been processed and committed, so an empty table
    ''' also gives True because the loop never runs. Transdate must be text that CDate can parse,
    ''' because it is the first month for which new products get ProductTrans records. TransDateTime
    ''' is the last such month and is also passed to every error-logging call. If it is left at its
    ''' default (Date.MinValue), the month range ends before it begins, so no ProductTrans records
    ''' are created or updated.
    ''' </summary>
    Private Function ProductImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction, Optional ByVal TransDateTime As Date = Nothing) As Boolean
        Dim dtmain As DataTable
        ' Holds the transaction for the row being processed. It is begun at the top of each
        ' iteration, committed at the end, then set to Nothing, so the outer handler rolls back
        ' only a transaction that is still open.
        Dim trans1 As IDbTransaction
        Dim PurchaseProduct As Product
        Dim result As Boolean
        Dim ErrInMergeBatch As String
        ' Holds the message from a failed default-value update. It is logged after the row commits
        ' and then cleared, so the same message is never logged twice for later rows.
        Dim ErrInReadDefValues As String = ""
        Dim Ctr As Integer
        ' Collects the names of expected columns that dt lacks, as a comma-terminated list. Names
        ' are appended only while processing the first row, because every row of a DataTable has
        ' the same columns.
        Dim sb As New StringBuilder()
        Dim objBatch As Batch
        ' These two names label the missing-column reports and error-log entries. "Product" covers
        ' the product fields and "Batch" covers the fields of the first batch created for a new
        ' product.
        Dim entity As String = "Product"
        Dim entity1 As String = "Batch"
        Dim ErrProdcode As String
        ErrInMergeBatch = ""
        ' Both are built only while the first row is processed, and only when that row creates a
        ' product. They keep their values across iterations, so the same default UPDATE statement
        ' runs for every later row that inserts a product. If the first row matches an existing
        ' product, they stay empty and no defaults are applied for the whole import.
        Dim defaultInfo As String = ""
        Dim defaultSQl As String = ""
        ErrInReadDefValues = ""
        ' Any exception not handled inside the row loop lands in the outer handler. That handler
        ' ends the import and leaves the rows processed earlier committed.
        Try

            Dim rowcount As Integer = 0

            ' Rows are handled strictly in table order. The first row (rowcount 0) is special:
            ' only it builds and reports the missing-column lists and the default-value statement
            ' that later rows reuse.
            For rowcount = 0 To dt.Rows.Count - 1
                ' One transaction per row keeps a row's product, monthly records, defaults and
                ' batch together. Either all of them commit, or the outer handler rolls them back.
                trans1 = con.BeginTransaction()
                Try
                    ' Loads the stored product whose Productcode equals the row's code. CLng needs
                    ' a numeric code; a non-numeric value raises an exception that the
                    ' ProductNotFoundException handler does not catch, so it ends the import
                    ' through the outer handler. When no product matches, the
                    ' ProductNotFoundException sends control to the insert path below.
                    PurchaseProduct = New Product("Productcode=" & CLng(dt.Rows(rowcount)("Productcode")), con, trans1, False)

                    ' ProductName is read without a Contains check, so dt must have this column. A
                    ' DataRow lookup by an unknown column name throws, which aborts the import. A
                    ' null name leaves the stored name unchanged.
                    If Not (IsDBNull(dt.Rows(rowcount)("ProductName"))) Then
                        PurchaseProduct.ProductName = dt.Rows(rowcount)("ProductName")
                    End If

                    ' Each optional field follows the same rule. If the column exists and the cell
                    ' is not DBNull, the value replaces the stored one. If the cell is null, the
                    ' stored value is kept. If the column is absent, the field is left alone and,
                    ' on the first row only, its name joins the missing-column list.
                    If dt.Columns.Contains("ProductFullName") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("ProductFullName"))) Then
                            PurchaseProduct.ProductFullName = dt.Rows(rowcount)("ProductFullName")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("ProductFullName,")
                        End If
                    End If

                    ' The checks use "manufacturercode" and the reads use "Manufacturercode".
                    ' DataTable column lookups ignore case when there is no exact match, so both
                    ' refer to the same column.
                    If dt.Columns.Contains("manufacturercode") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("manufacturercode"))) Then
                            ' One manufacturer value is written to two properties.
                            ' ManufacturerCode and DivisionCode always end up equal after an
                            ' import row that supplies this column.
                            PurchaseProduct.ManufacturerCode = dt.Rows(rowcount)("Manufacturercode")
                            PurchaseProduct.DivisionCode = dt.Rows(rowcount)("Manufacturercode")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("manufacturercode,")
                        End If
                    End If

                    If dt.Columns.Contains("UnitDescription") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("UnitDescription"))) Then
                            PurchaseProduct.UnitDescription = dt.Rows(rowcount)("UnitDescription")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("UnitDescription,")
                        End If
                    End If

                    If dt.Columns.Contains("ProductType") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("ProductType"))) Then
                            ' The value is assigned without an explicit conversion and relies on
                            ' VB's implicit conversion to the property's type. A cell that cannot
                            ' convert, such as text in a numeric field, throws and aborts the
                            ' import.
                            PurchaseProduct.ProductType = dt.Rows(rowcount)("producttype")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("ProductType,")
                        End If
                    End If

                    If dt.Columns.Contains("ScheduleCode") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("ScheduleCode"))) Then
                            PurchaseProduct.ScheduleCode = dt.Rows(rowcount)("ScheduleCode")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("ScheduleCode,")
                        End If
                    End If

                    If dt.Columns.Contains("CategoryCode") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("CategoryCode"))) Then
                            PurchaseProduct.CategoryCode = dt.Rows(rowcount)("CategoryCode")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("CategoryCode,")
                        End If
                    End If

                    If dt.Columns.Contains("SubCategory") Then
                        If Not (IsDBNull(dt.Rows(rowcount)("SubCategory"))) Then
                            PurchaseProduct.SubCategory = dt.Rows(rowcount)("subCategory")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("SubCategory,")
                        End If
                    End If

                    ' Prices are copied as the cell holds them. A numeric cell or numeric text
                    ' such as "12.50" converts implicitly to the property's type. A
                    ' blank-but-not-null string does not convert and ends the import.
                    If dt.Columns.Contains("PurchasePrice") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("PurchasePrice"))) Then
                            PurchaseProduct.PurchasePrice = dt.Rows(rowcount)("PurchasePrice")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("PurchasePrice,")
                        End If
                    End If

                    If dt.Columns.Contains("PurchaseUnit") Then

                        ' The null check uses "Purchaseunit" while the column test and read use
                        ' "PurchaseUnit". Case-insensitive column lookup makes all three refer to
                        ' the same column.
                        If Not (IsDBNull(dt.Rows(rowcount)("Purchaseunit"))) Then
                            PurchaseProduct.PurchaseUnit = dt.Rows(rowcount)("PurchaseUnit")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("PurchaseUnit,")
                        End If
                    End If

                    If dt.Columns.Contains("PurchaseTaxCode") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("PurchaseTaxCode"))) Then
                            PurchaseProduct.PurchaseTaxCode = dt.Rows(rowcount)("PurchaseTaxCode")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("PurchaseTaxCode,")
                        End If
                    End If

                    If dt.Columns.Contains("SalesPrice") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("SalesPrice"))) Then
                            ' The file's SalesPrice column feeds the SalePrice property, and the
                            ' SalesUnit column below feeds SaleUnit. The column names and property
                            ' names differ only in this way.
                            PurchaseProduct.SalePrice = dt.Rows(rowcount)("SalesPrice")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("SalesPrice,")
                        End If
                    End If

                    If dt.Columns.Contains("SalesUnit") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("SalesUnit"))) Then
                            PurchaseProduct.SaleUnit = dt.Rows(rowcount)("SalesUnit")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("SalesUnit,")
                        End If
                    End If

                    If dt.Columns.Contains("SalesTaxCode") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("SalesTaxcode"))) Then
                            PurchaseProduct.SalesTaxCode = dt.Rows(rowcount)("SalesTaxCode")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("SalesTaxCode,")
                        End If
                    End If

                    If dt.Columns.Contains("mrp") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("mrp"))) Then
                            PurchaseProduct.MRP = dt.Rows(rowcount)("mrp")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("mrp,")
                        End If
                    End If

                    If dt.Columns.Contains("FreeScheme") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("FreeScheme"))) Then
                            PurchaseProduct.FreeScheme = dt.Rows(rowcount)("FreeScheme")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("FreeScheme,")
                        End If
                    End If

                    If dt.Columns.Contains("AllowFractions") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("AllowFractions"))) Then
                            ' Boolean flags in this first group are converted implicitly. Text
                            ' such as "True" or "False", or a number (zero is False, any other
                            ' value is True), all convert. This differs from the later flags,
                            ' which go through Val.
                            PurchaseProduct.AllowFractions = dt.Rows(rowcount)("AllowFractions")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("AllowFractions,")
                        End If
                    End If

                    If dt.Columns.Contains("AllowDirectInward") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("AllowDirectInward"))) Then
                            PurchaseProduct.AllowDirectInward = dt.Rows(rowcount)("AllowDirectInward")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("AllowDirectInward,")
                        End If
                    End If

                    If dt.Columns.Contains("Isactive") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("IsActive"))) Then
                            PurchaseProduct.isActive = dt.Rows(rowcount)("Isactive")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("Isactive,")
                        End If
                    End If

                    If dt.Columns.Contains("CreatedDate") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("CreatedDate"))) Then
                            ' On an existing product this overwrites the stored creation date with
                            ' the file's CreatedDate whenever the cell is not null.
                            PurchaseProduct.CreationDate = dt.Rows(rowcount)("CreatedDate")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("CreatedDate,")
                        End If
                    End If

                    If dt.Columns.Contains("DoNotCheckstock") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("DoNotCheckstock"))) Then
                            PurchaseProduct.DoNotCheckStock = dt.Rows(rowcount)("DoNotCheckStock")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("DoNotCheckstock,")
                        End If
                    End If

                    If dt.Columns.Contains("ProductTypeForProduction") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("ProductTypeForProduction"))) Then
                            PurchaseProduct.ProductTypeForProduction = dt.Rows(rowcount)("ProductTypeForProduction")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("ProductTypeForProduction,")
                        End If
                    End If

                    If dt.Columns.Contains("AlternateProductCodes") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("AlternateProductCodes"))) Then
                            PurchaseProduct.AlternateProductCode = dt.Rows(rowcount)("AlternateProductCodes")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("AlternateProductCodes,")
                        End If
                    End If

                    ' When the loaded product's ProductRemark equals 1, a tilde is put in front of
                    ' whatever name is current at this point. That is the imported name if one was
                    ' supplied, otherwise the stored name.
                    If PurchaseProduct.ProductRemark = 1 Then
                        PurchaseProduct.ProductName = "~" & PurchaseProduct.ProductName
                    End If

                    If dt.Columns.Contains("DailyStockEntry") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("DailyStockEntry"))) Then
                            PurchaseProduct.DailyStockEntry = dt.Rows(rowcount)("DailyStockEntry")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("DailyStockEntry,")
                        End If
                    End If


                    If dt.Columns.Contains("ModifierApplicable") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("ModifierApplicable"))) Then
                            PurchaseProduct.ModifierApplicable = dt.Rows(rowcount)("ModifierApplicable")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("ModifierApplicable,")
                        End If
                    End If

                    If dt.Columns.Contains("ModifierType") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("ModifierType"))) Then
                            PurchaseProduct.ModifierType = dt.Rows(rowcount)("ModifierType")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("ModifierType,")
                        End If
                    End If


                    If dt.Columns.Contains("AcceptZeroRate") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("AcceptZeroRate"))) Then
                            PurchaseProduct.AcceptZeroRate = dt.Rows(rowcount)("AcceptZeroRate")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("AcceptZeroRate,")
                        End If
                    End If

                    If dt.Columns.Contains("CashDiscountEligibility") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("CashDiscountEligibility"))) Then
                            PurchaseProduct.CashDiscountEligibility = dt.Rows(rowcount)("CashDiscountEligibility")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("CashDiscountEligibility,")
                        End If
                    End If

                    If dt.Columns.Contains("Classification") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("Classification"))) Then
                            PurchaseProduct.Classification = dt.Rows(rowcount)("Classification")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("Classification,")
                        End If
                    End If

                    If dt.Columns.Contains("DefaultDiscountPercentage") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("DefaultDiscountPercentage"))) Then
                            PurchaseProduct.DefaultDiscountPercentage = dt.Rows(rowcount)("DefaultDiscountPercentage")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("DefaultDiscountPercentage,")
                        End If
                    End If

                    If dt.Columns.Contains("DiscountPerAllowInBill") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("DiscountPerAllowInBill"))) Then
                            PurchaseProduct.DiscountPerAllowInBill = dt.Rows(rowcount)("DiscountPerAllowInBill")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("DiscountPerAllowInBill,")
                        End If
                    End If

                    If dt.Columns.Contains("IsSingleBatch") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("IsSingleBatch"))) Then
                            PurchaseProduct.IsSingleBatch = dt.Rows(rowcount)("IsSingleBatch")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("IsSingleBatch,")
                        End If
                    End If
                    If dt.Columns.Contains("AcceptRate") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("AcceptRate"))) Then
                            PurchaseProduct.AcceptRate = dt.Rows(rowcount)("AcceptRate")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("AcceptRate,")
                        End If
                    End If

                    If dt.Columns.Contains("SingleBatchBasedOnRate") Then
                        If Not (IsDBNull(dt.Rows(rowcount)("SingleBatchBasedOnRate"))) Then
                            ' Val is used from here on for many numeric fields. It returns a
                            ' Double built from the leading numeric part of the text, so "3 units"
                            ' gives 3 and "abc" or an empty string gives 0, instead of raising an
                            ' error as the implicit conversions above would.
                            PurchaseProduct.SingleBatchBasedOnRate = Val(dt.Rows(rowcount)("SingleBatchBasedOnRate"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("SingleBatchBasedOnRate,")
                        End If
                    End If

                    If dt.Columns.Contains("AcceptWMQty") Then
                        If Not (IsDBNull(dt.Rows(rowcount)("AcceptWMQty"))) Then
                            PurchaseProduct.AcceptWMQty = Val(dt.Rows(rowcount)("AcceptWMQty"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("AcceptWMQty,")
                        End If
                    End If

                    If dt.Columns.Contains("BrandCode") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("BrandCode"))) Then
                            PurchaseProduct.BrandCode = Val(dt.Rows(rowcount)("BrandCode"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("BrandCode,")
                        End If
                    End If

                    If dt.Columns.Contains("IsGiftVoucherProducts") Then
                        If Not (IsDBNull(dt.Rows(rowcount)("IsGiftVoucherProducts"))) Then
                            ' Val followed by a comparison with zero turns the cell into a
                            ' Boolean. For example, "1" or "2" gives True, while "0", "no" or ""
                            ' gives False, because Val of non-numeric text is 0.
                            PurchaseProduct.IsGiftVoucherProducts = Val(dt.Rows(rowcount)("IsGiftVoucherProducts")) <> 0
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("IsGiftVoucherProducts,")
                        End If
                    End If

                    If dt.Columns.Contains("AcceptRange4SerialNumber") Then
                        '@AcceptRange4SerialNumber
                        If Not (IsDBNull(dt.Rows(rowcount)("AcceptRange4SerialNumber"))) Then
                            PurchaseProduct.AcceptRange4SerialNumber = Val(dt.Rows(rowcount)("AcceptRange4SerialNumber")) <> 0
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("AcceptRange4SerialNumber,")
                        End If
                    End If

                    If dt.Columns.Contains("GiftVoucherDenomination") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("GiftVoucherDenomination"))) Then
                            PurchaseProduct.GiftVoucherDenomination = Val(dt.Rows(rowcount)("GiftVoucherDenomination"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("GiftVoucherDenomination,")
                        End If
                    End If

                    If dt.Columns.Contains("GiftCard") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("GiftCard"))) Then
                            PurchaseProduct.GiftCard = Val(dt.Rows(rowcount)("GiftCard"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("GiftCard,")
                        End If
                    End If

                    If dt.Columns.Contains("Strength1") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("Strength1"))) Then
                            ' The Strength1 to Strength5 values are assigned without Val, so they
                            ' keep whatever form the implicit conversion to each property's type
                            ' produces.
                            PurchaseProduct.Strength1 = dt.Rows(rowcount)("Strength1")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("Strength1,")
                        End If
                    End If

                    If dt.Columns.Contains("Strength2") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("Strength2"))) Then
                            PurchaseProduct.Strength2 = dt.Rows(rowcount)("Strength2")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("Strength2,")
                        End If
                    End If

                    If dt.Columns.Contains("Strength3") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("Strength3"))) Then
                            PurchaseProduct.Strength3 = dt.Rows(rowcount)("Strength3")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("Strength3,")
                        End If
                    End If

                    If dt.Columns.Contains("Strength4") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("Strength4"))) Then
                            PurchaseProduct.Strength4 = dt.Rows(rowcount)("Strength4")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("Strength4,")
                        End If
                    End If

                    If dt.Columns.Contains("Strength5") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("Strength5"))) Then
                            PurchaseProduct.Strength5 = dt.Rows(rowcount)("Strength5")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("Strength5,")
                        End If
                    End If

                    If dt.Columns.Contains("SubCategoryII") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("SubCategoryII"))) Then
                            ' The file's SubCategoryII column is stored in the Subclasscode
                            ' property, which is separate from the SubCategory value set above.
                            PurchaseProduct.Subclasscode = dt.Rows(rowcount)("SubCategoryII")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("SubCategoryII,")
                        End If
                    End If

                    If dt.Columns.Contains("Suppliercode") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("Suppliercode"))) Then
                            PurchaseProduct.SupplierCode = dt.Rows(rowcount)("Suppliercode")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("Suppliercode,")
                        End If
                    End If

                    If dt.Columns.Contains("IngredientCode1") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("IngredientCode1"))) Then
                            ' The five ingredient codes are parsed with Val. A code cell holding
                            ' non-numeric text is stored as 0 rather than rejected.
                            PurchaseProduct.IngredientCode1 = Val(dt.Rows(rowcount)("IngredientCode1"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("IngredientCode1,")
                        End If
                    End If

                    If dt.Columns.Contains("IngredientCode2") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("IngredientCode2"))) Then
                            PurchaseProduct.IngredientCode2 = Val(dt.Rows(rowcount)("IngredientCode2"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("IngredientCode2,")
                        End If
                    End If

                    If dt.Columns.Contains("IngredientCode3") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("IngredientCode3"))) Then
                            PurchaseProduct.IngredientCode3 = Val(dt.Rows(rowcount)("IngredientCode3"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("IngredientCode3,")
                        End If
                    End If

                    If dt.Columns.Contains("IngredientCode4") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("IngredientCode4"))) Then
                            PurchaseProduct.IngredientCode4 = Val(dt.Rows(rowcount)("IngredientCode4"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("IngredientCode4,")
                        End If
                    End If

                    If dt.Columns.Contains("IngredientCode5") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("IngredientCode5"))) Then
                            PurchaseProduct.IngredientCode5 = Val(dt.Rows(rowcount)("IngredientCode5"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("IngredientCode5,")
                        End If
                    End If
                    ' Val makes an unparseable order type become 0 instead of stopping the import.
                    If dt.Columns.Contains("OrderType") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("OrderType"))) Then
                            PurchaseProduct.OrderType = Val(dt.Rows(rowcount)("OrderType"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("OrderType,")
                        End If
                    End If

                    If dt.Columns.Contains("OrderType") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("OrderType"))) Then
                            PurchaseProduct.OrderType = Val(dt.Rows(rowcount)("OrderType"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("OrderType,")
                        End If
                    End If

                    If dt.Columns.Contains("StockUOM") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("StockUOM"))) Then
                            ' All the unit-of-measure codes (stock, price, default sale, default
                            ' purchase, reporting, last purchased) are parsed with Val.
                            ' Non-numeric text becomes 0, and a null cell keeps the stored code.
                            PurchaseProduct.StockUOM = Val(dt.Rows(rowcount)("StockUOM"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("StockUOM,")
                        End If
                    End If
                    If dt.Columns.Contains("PriceUOM") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("PriceUOM"))) Then
                            PurchaseProduct.PriceUOM = Val(dt.Rows(rowcount)("PriceUOM"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("PriceUOM,")
                        End If
                    End If

                    If dt.Columns.Contains("DefaultSaleUOM") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("DefaultSaleUOM"))) Then
                            PurchaseProduct.DefaultSaleUOM = Val(dt.Rows(rowcount)("DefaultSaleUOM"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("DefaultSaleUOM,")
                        End If
                    End If

                    If dt.Columns.Contains("DefaultPurchaseUOM") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("DefaultPurchaseUOM"))) Then
                            PurchaseProduct.DefaultPurchaseUOM = Val(dt.Rows(rowcount)("DefaultPurchaseUOM"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("DefaultPurchaseUOM,")
                        End If
                    End If


                    If dt.Columns.Contains("ReportingUOM") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("ReportingUOM"))) Then
                            PurchaseProduct.ReportingUOM = Val(dt.Rows(rowcount)("ReportingUOM"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("ReportingUOM,")
                        End If
                    End If


                    If dt.Columns.Contains("LastPurchasedUOM") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("LastPurchasedUOM"))) Then
                            PurchaseProduct.LastPurchasedUOM = Val(dt.Rows(rowcount)("LastPurchasedUOM"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("LastPurchasedUOM,")
                        End If
                    End If

                    If dt.Columns.Contains("TreatmentCodes") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("TreatmentCodes"))) Then
                            ' Treatment codes are assigned as-is rather than parsed, so a cell
                            ' holding a list of codes is stored unchanged in its text form.
                            PurchaseProduct.TreatmentCodes = dt.Rows(rowcount)("TreatmentCodes")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("TreatmentCodes,")
                        End If
                    End If
                    If dt.Columns.Contains("InsuranceType") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("InsuranceType"))) Then
                            PurchaseProduct.InsuranceType = Val(dt.Rows(rowcount)("InsuranceType"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("InsuranceType,")
                        End If
                    End If

                    If dt.Columns.Contains("InsCoverageGroupCodes") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("InsCoverageGroupCodes"))) Then
                            ' The InsCoverageGroupCodes column feeds the CoverageGroupCodes
                            ' property on this update path.
                            PurchaseProduct.CoverageGroupCodes = dt.Rows(rowcount)("InsCoverageGroupCodes")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("InsCoverageGroupCodes,")
                        End If
                    End If

                    If dt.Columns.Contains("ColorCode") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("ColorCode"))) Then
                            PurchaseProduct.ColorCode = Val(dt.Rows(rowcount)("ColorCode"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("ColorCode,")
                        End If
                    End If
                    If dt.Columns.Contains("GenderCode") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("GenderCode"))) Then
                            PurchaseProduct.GenderCode = Val(dt.Rows(rowcount)("GenderCode"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("GenderCode,")
                        End If
                    End If

                    If dt.Columns.Contains("SizeCode") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("SizeCode"))) Then
                            PurchaseProduct.SizeCode = Val(dt.Rows(rowcount)("SizeCode"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("SizeCode,")
                        End If
                    End If

                    If dt.Columns.Contains("ToonLabelCode") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("ToonLabelCode"))) Then
                            ' The column names carry a Code suffix that the properties lack.
                            ' ToonLabelCode feeds ToonLabel and, below, GarmentTypeCode feeds
                            ' GarmentType.
                            PurchaseProduct.ToonLabel = Val(dt.Rows(rowcount)("ToonLabelCode"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("ToonLabelCode,")
                        End If
                    End If

                    If dt.Columns.Contains("GarmentTypeCode") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("GarmentTypeCode"))) Then
                            PurchaseProduct.GarmentType = Val(dt.Rows(rowcount)("GarmentTypeCode"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("GarmentTypeCode,")
                        End If
                    End If

                    If dt.Columns.Contains("AgeGroup") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("AgeGroup"))) Then
                            PurchaseProduct.AgeGroup = Val(dt.Rows(rowcount)("AgeGroup"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("AgeGroup,")
                        End If
                    End If
                    If dt.Columns.Contains("Season") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("Season"))) Then
                            PurchaseProduct.Season = Val(dt.Rows(rowcount)("Season"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("Season,")
                        End If
                    End If

                    If dt.Columns.Contains("MultipleUOM") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("MultipleUOM"))) Then
                            PurchaseProduct.MultipleUOM = Val(dt.Rows(rowcount)("MultipleUOM"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("MultipleUOM,")
                        End If
                    End If


                    If dt.Columns.Contains("MinimumStockLevel") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("MinimumStockLevel"))) Then
                            ' The minimum and maximum stock levels are parsed independently with
                            ' Val. No ordering between the two is enforced here.
                            PurchaseProduct.MinimumStockLevel = Val(dt.Rows(rowcount)("MinimumStockLevel"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("MinimumStockLevel,")
                        End If
                    End If

                    If dt.Columns.Contains("MaximumStockLevel") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("MaximumStockLevel"))) Then
                            PurchaseProduct.MaximumStockLevel = Val(dt.Rows(rowcount)("MaximumStockLevel"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("MaximumStockLevel,")
                        End If
                    End If

                    If dt.Columns.Contains("MarkDown") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("MarkDown"))) Then
                            ' MarkDown, Markup and Margin are taken straight from the file. None
                            ' of them is derived from the purchase or sale price at this point.
                            PurchaseProduct.MarkDown = Val(dt.Rows(rowcount)("MarkDown"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("MarkDown,")
                        End If
                    End If
                    If dt.Columns.Contains("Markup") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("Markup"))) Then
                            PurchaseProduct.Markup = Val(dt.Rows(rowcount)("Markup"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("Markup,")
                        End If
                    End If
                    If dt.Columns.Contains("Margin") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("Margin"))) Then
                            PurchaseProduct.Margin = Val(dt.Rows(rowcount)("Margin"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("Margin,")
                        End If
                    End If
                    If dt.Columns.Contains("AllowNegativeStock") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("AllowNegativeStock"))) Then
                            ' A null cell keeps the stored setting. Otherwise any non-zero number
                            ' turns negative stock on, and zero or non-numeric text turns it off.
                            PurchaseProduct.AllowNegativeStock = Val(dt.Rows(rowcount)("AllowNegativeStock")) <> 0
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("AllowNegativeStock,")
                        End If
                    End If

                    ' Only the first row reports missing Product columns. The list reflects the
                    ' table's columns, which are the same for every row.
                    If rowcount = 0 Then
                        WriteErrorDescription(sb, entity, con, trans1, TransDateTime)
                    End If

                    ' Writes the changed product within this row's transaction. No batch or
                    ' monthly record is touched for an existing product.
                    PurchaseProduct.Update()
                Catch ex As ProductNotFoundException
                    ' The insert path starts from an empty Product bound to the same connection
                    ' and row transaction. Every field is set from the row below before it is
                    ' saved.
                    PurchaseProduct = New Product(con, trans1)

                    ' For the first row, this starts the missing-column list fresh, so the insert
                    ' path's report lists only the columns this path checks.
                    If rowcount = 0 Then
                        sb = New StringBuilder()
                    End If

                    ' createddate is read without a Contains check, so the insert path needs that
                    ' column. A missing column throws and ends the import.
                    If Not (IsDBNull(dt.Rows(rowcount)("createddate"))) Then

                        ' Uses the cell's text form: Left(…, 4) is taken as the year and Mid(…, 6,
                        ' 2) as the month. For text shaped as a four-digit year, separator,
                        ' two-digit month, a match with TransDateTime's month and year moves the
                        ' starting month to TransDateTime. Text in any other shape gives partial
                        ' or zero numbers from Val and does not match.
                        If (Val(Mid(dt.Rows(rowcount)("createddate"), 6, 2))) = DatePart(DateInterval.Month, TransDateTime) And (Val(Left(dt.Rows(rowcount)("createddate"), 4))) = DatePart(DateInterval.Year, TransDateTime) Then
                            ' Transdate is the ByVal parameter shared by all iterations. Once
                            ' replaced here, every later row that inserts a product also starts
                            ' its monthly records from TransDateTime.
                            Transdate = TransDateTime
                        End If
                    End If

                    ' The monthly loop starts at this date and moves it forward one month per
                    ' pass. Only its month and year matter to the filter built below.
                    Dim mdate As Date = CDate(Transdate)
                    Dim i As Long
                    Dim OpeningBalSQL As String
                    Dim pTrans As ProductTrans
                    Dim OpeningtransNotFoundEx As ProductTransNotFoundException

                    ' DateDiff counts calendar-month boundaries, so the loop covers both end
                    ' months. If Transdate is two months before TransDateTime, DateDiff is 2 and
                    ' three records are handled: the starting month and the two after it. If
                    ' Transdate is later than TransDateTime, the difference is negative and the
                    ' loop does not run.
                    For i = 0 To DateDiff(DateInterval.Month, CDate(Transdate), TransDateTime)
                        Try
                            ' Finds the statistics record for this product and month.
                            ' MonthOfStatistics is matched as the first day of mdate's month,
                            ' formatted month first with a two-digit year; for example, month 3
                            ' gives "03/01/" followed by the year's last two digits.
                            OpeningBalSQL = "ProductCode = " & CLng(dt.Rows(rowcount)("Productcode")) & " And MonthOfStatistics = '" & Format(mdate, "MM/01/yy") & "'"
                            Try
                                ' An existing record for this month is loaded and later saved
                                ' unchanged, so re-importing a product whose monthly records
                                ' already exist does not reset them.
                                pTrans = New Data4Sql.ProductTrans(OpeningBalSQL, con, trans1, True)
                            Catch exNotFound As ProductTransNotFoundException
                                OpeningtransNotFoundEx = exNotFound
                                ' When the month has no record, Util.CreateProductTrans creates
                                ' one. The query is then run again so that pTrans refers to the
                                ' newly created record.
                                Util.CreateProductTrans(mdate, dt.Rows(rowcount)("Productcode"), con, trans1, Nothing, True)
                                pTrans = New Data4Sql.ProductTrans(OpeningBalSQL, con, trans1, True)
                            End Try
                        Catch exTrans As Exception
                            ' Any other failure while finding or creating the month's record falls
                            ' back to a new record whose opening stock, stock in hand, free stock,
                            ' stock value and VAT are all zero.
                            pTrans = New Data4Sql.ProductTrans(con, trans1)
                            pTrans.ProductCode = dt.Rows(rowcount)("Productcode")
                            pTrans.MonthOfStatistics = Format(mdate, "01/MM/yy")
                            pTrans.OpeningStock = 0
                            pTrans.StockInHand = 0
                            pTrans.OpeningFreeStock = 0
                            pTrans.OpeningStockValue = 0
                            pTrans.OpeningStockVAT = 0
                        End Try

                        ' Each month's record is saved before mdate advances. This keeps the
                        ' months written in order, from the first month to the last, within the
                        ' same row transaction.
                        pTrans.Update()
                        mdate = DateAdd(DateInterval.Month, 1, mdate)
                    Next

                    ' The new product takes its code from the row as-is. It is the same code the
                    ' lookup above failed to find, so the new record matches that lookup on the
                    ' next import.
                    PurchaseProduct.ProductCode = dt.Rows(rowcount)("ProductCode")
                    If Not (IsDBNull(dt.Rows(rowcount)("ProductName"))) Then
                        PurchaseProduct.ProductName = dt.Rows(rowcount)("ProductName")
                    End If

                    ' From here the insert path repeats the field mapping of the update path with
                    ' the same rules. Present, non-null cells are copied, null cells leave the new
                    ' product's initial values, and absent columns are listed on the first row.
                    ' The ProductRemark tilde step is not applied to new products.
                    If dt.Columns.Contains("ProductFullName") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("ProductFullName"))) Then
                            PurchaseProduct.ProductFullName = dt.Rows(rowcount)("ProductFullName")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("ProductFullName,")
                        End If
                    End If

                    If dt.Columns.Contains("ManufacturerCode") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("ManufacturerCode"))) Then
                            PurchaseProduct.ManufacturerCode = dt.Rows(rowcount)("ManufacturerCode")
                            PurchaseProduct.DivisionCode = dt.Rows(rowcount)("ManufacturerCode")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("ManufacturerCode,")
                        End If
                    End If

                    If dt.Columns.Contains("UnitDescription") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("UnitDescription"))) Then
                            PurchaseProduct.UnitDescription = dt.Rows(rowcount)("UnitDescription")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("UnitDescription,")
                        End If
                    End If

                    If dt.Columns.Contains("producttype") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("ProductType"))) Then
                            PurchaseProduct.ProductType = dt.Rows(rowcount)("producttype")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("ProductType,")
                        End If
                    End If

                    If dt.Columns.Contains("ScheduleCode") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("ScheduleCode"))) Then
                            PurchaseProduct.ScheduleCode = dt.Rows(rowcount)("ScheduleCode")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("ScheduleCode,")
                        End If
                    End If


                    If dt.Columns.Contains("CategoryCode") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("CategoryCode"))) Then
                            PurchaseProduct.CategoryCode = dt.Rows(rowcount)("CategoryCode")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("CategoryCode,")
                        End If
                    End If

                    ' The column test uses "subCategory"; case-insensitive lookup makes it match a
                    ' column named SubCategory.
                    If dt.Columns.Contains("subCategory") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("SubCategory"))) Then
                            PurchaseProduct.SubCategory = dt.Rows(rowcount)("subCategory")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("SubCategory,")
                        End If
                    End If
                    If dt.Columns.Contains("UnitDescription") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("UnitDescription"))) Then
                            PurchaseProduct.UnitDescription = dt.Rows(rowcount)("UnitDescription")
                        End If
                    End If

                    If dt.Columns.Contains("PurchasePrice") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("PurchasePrice"))) Then
                            PurchaseProduct.PurchasePrice = dt.Rows(rowcount)("PurchasePrice")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("PurchasePrice,")
                        End If
                    End If

                    If dt.Columns.Contains("PurchaseUnit") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("Purchaseunit"))) Then
                            PurchaseProduct.PurchaseUnit = dt.Rows(rowcount)("PurchaseUnit")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("PurchaseUnit,")
                        End If
                    End If

                    If dt.Columns.Contains("PurchaseTaxCode") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("PurchaseTaxCode"))) Then
                            PurchaseProduct.PurchaseTaxCode = dt.Rows(rowcount)("PurchaseTaxCode")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("PurchaseTaxCode,")
                        End If
                    End If

                    If dt.Columns.Contains("SalesPrice") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("SalesPrice"))) Then
                            ' The new product's SalePrice is set here. The batch created further
                            ' down takes its own sale price from the same column, with 0 as its
                            ' fallback.
                            PurchaseProduct.SalePrice = dt.Rows(rowcount)("SalesPrice")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("SalesPrice,")
                        End If
                    End If

                    If dt.Columns.Contains("SalesUnit") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("SalesUnit"))) Then
                            PurchaseProduct.SaleUnit = dt.Rows(rowcount)("SalesUnit")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("SalesUnit,")
                        End If
                    End If

                    If dt.Columns.Contains("SalesTaxCode") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("SalesTaxcode"))) Then
                            PurchaseProduct.SalesTaxCode = dt.Rows(rowcount)("SalesTaxCode")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("SalesTaxCode,")
                        End If
                    End If

                    If dt.Columns.Contains("mrp") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("mrp"))) Then
                            PurchaseProduct.MRP = dt.Rows(rowcount)("mrp")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("mrp,")
                        End If
                    End If

                    If dt.Columns.Contains("FreeScheme") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("FreeScheme"))) Then
                            PurchaseProduct.FreeScheme = dt.Rows(rowcount)("FreeScheme")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("FreeScheme,")
                        End If
                    End If

                    If dt.Columns.Contains("AllowFractions") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("AllowFractions"))) Then
                            PurchaseProduct.AllowFractions = dt.Rows(rowcount)("AllowFractions")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("AllowFractions,")
                        End If
                    End If

                    If dt.Columns.Contains("AllowDirectInward") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("AllowDirectInward"))) Then
                            PurchaseProduct.AllowDirectInward = dt.Rows(rowcount)("AllowDirectInward")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("AllowDirectInward,")
                        End If
                    End If

                    If dt.Columns.Contains("Isactive") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("IsActive"))) Then
                            PurchaseProduct.isActive = dt.Rows(rowcount)("Isactive")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("Isactive,")
                        End If
                    End If

                    If dt.Columns.Contains("CreatedDate") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("CreatedDate"))) Then
                            ' For a new product the creation date comes from the file when
                            ' supplied. Otherwise it keeps whatever initial value the new Product
                            ' holds.
                            PurchaseProduct.CreationDate = dt.Rows(rowcount)("CreatedDate")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("CreatedDate,")
                        End If
                    End If

                    If dt.Columns.Contains("DoNotCheckStock") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("DoNotCheckstock"))) Then
                            PurchaseProduct.DoNotCheckStock = dt.Rows(rowcount)("DoNotCheckStock")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("DoNotCheckstock,")
                        End If
                    End If

                    If dt.Columns.Contains("ProductTypeForProduction") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("ProductTypeForProduction"))) Then
                            PurchaseProduct.ProductTypeForProduction = dt.Rows(rowcount)("ProductTypeForProduction")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("ProductTypeForProduction,")
                        End If
                    End If

                    If dt.Columns.Contains("AlternateProductCodes") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("AlternateProductCodes"))) Then
                            PurchaseProduct.AlternateProductCode = dt.Rows(rowcount)("AlternateProductCodes")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("AlternateProductCodes,")
                        End If
                    End If


                    If dt.Columns.Contains("DailyStockEntry") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("DailyStockEntry"))) Then
                            PurchaseProduct.DailyStockEntry = dt.Rows(rowcount)("DailyStockEntry")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("DailyStockEntry,")
                        End If
                    End If


                    If dt.Columns.Contains("ModifierApplicable") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("ModifierApplicable"))) Then
                            PurchaseProduct.ModifierApplicable = dt.Rows(rowcount)("ModifierApplicable")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("ModifierApplicable,")
                        End If
                    End If

                    If dt.Columns.Contains("ModifierType") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("ModifierType"))) Then
                            PurchaseProduct.ModifierType = dt.Rows(rowcount)("ModifierType")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("ModifierType,")
                        End If
                    End If


                    If dt.Columns.Contains("AcceptZeroRate") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("AcceptZeroRate"))) Then
                            PurchaseProduct.AcceptZeroRate = dt.Rows(rowcount)("AcceptZeroRate")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("AcceptZeroRate,")
                        End If
                    End If

                    If dt.Columns.Contains("CashDiscountEligibility") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("CashDiscountEligibility"))) Then
                            PurchaseProduct.CashDiscountEligibility = dt.Rows(rowcount)("CashDiscountEligibility")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("CashDiscountEligibility,")
                        End If
                    End If

                    If dt.Columns.Contains("Classification") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("Classification"))) Then
                            PurchaseProduct.Classification = dt.Rows(rowcount)("Classification")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("Classification,")
                        End If
                    End If

                    If dt.Columns.Contains("DefaultDiscountPercentage") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("DefaultDiscountPercentage"))) Then
                            PurchaseProduct.DefaultDiscountPercentage = dt.Rows(rowcount)("DefaultDiscountPercentage")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("DefaultDiscountPercentage,")
                        End If
                    End If

                    If dt.Columns.Contains("DiscountPerAllowInBill") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("DiscountPerAllowInBill"))) Then
                            PurchaseProduct.DiscountPerAllowInBill = dt.Rows(rowcount)("DiscountPerAllowInBill")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("DiscountPerAllowInBill,")
                        End If
                    End If

                    If dt.Columns.Contains("IsSingleBatch") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("IsSingleBatch"))) Then
                            PurchaseProduct.IsSingleBatch = dt.Rows(rowcount)("IsSingleBatch")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("IsSingleBatch,")
                        End If
                    End If
                    If dt.Columns.Contains("AcceptRate") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("AcceptRate"))) Then
                            PurchaseProduct.AcceptRate = dt.Rows(rowcount)("AcceptRate")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("AcceptRate,")
                        End If
                    End If

                    If dt.Columns.Contains("SingleBatchBasedOnRate") Then
                        If Not (IsDBNull(dt.Rows(rowcount)("SingleBatchBasedOnRate"))) Then
                            ' As on the update path, Val makes non-numeric text 0 instead of an
                            ' error, for this and the following numeric fields.
                            PurchaseProduct.SingleBatchBasedOnRate = Val(dt.Rows(rowcount)("SingleBatchBasedOnRate"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("SingleBatchBasedOnRate,")
                        End If
                    End If


                    If dt.Columns.Contains("AcceptWMQty") Then
                        If Not (IsDBNull(dt.Rows(rowcount)("AcceptWMQty"))) Then
                            PurchaseProduct.AcceptWMQty = Val(dt.Rows(rowcount)("AcceptWMQty"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("AcceptWMQty,")
                        End If
                    End If

                    If dt.Columns.Contains("BrandCode") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("BrandCode"))) Then
                            PurchaseProduct.BrandCode = Val(dt.Rows(rowcount)("BrandCode"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("BrandCode,")
                        End If
                    End If

                    If dt.Columns.Contains("IsGiftVoucherProducts") Then
                        If Not (IsDBNull(dt.Rows(rowcount)("IsGiftVoucherProducts"))) Then
                            PurchaseProduct.IsGiftVoucherProducts = Val(dt.Rows(rowcount)("IsGiftVoucherProducts")) <> 0
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("IsGiftVoucherProducts,")
                        End If
                    End If

                    If dt.Columns.Contains("AcceptRange4SerialNumber") Then
                        '@AcceptRange4SerialNumber
                        If Not (IsDBNull(dt.Rows(rowcount)("AcceptRange4SerialNumber"))) Then
                            PurchaseProduct.AcceptRange4SerialNumber = Val(dt.Rows(rowcount)("AcceptRange4SerialNumber")) <> 0
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("AcceptRange4SerialNumber,")
                        End If
                    End If

                    If dt.Columns.Contains("GiftVoucherDenomination") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("GiftVoucherDenomination"))) Then
                            PurchaseProduct.GiftVoucherDenomination = Val(dt.Rows(rowcount)("GiftVoucherDenomination"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("GiftVoucherDenomination,")
                        End If
                    End If

                    If dt.Columns.Contains("GiftCard") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("GiftCard"))) Then
                            PurchaseProduct.GiftCard = Val(dt.Rows(rowcount)("GiftCard"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("GiftCard,")
                        End If
                    End If

                    If dt.Columns.Contains("Strength1") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("Strength1"))) Then
                            PurchaseProduct.Strength1 = dt.Rows(rowcount)("Strength1")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("Strength1,")
                        End If
                    End If

                    If dt.Columns.Contains("Strength2") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("Strength2"))) Then
                            PurchaseProduct.Strength2 = dt.Rows(rowcount)("Strength2")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("Strength2,")
                        End If
                    End If

                    If dt.Columns.Contains("Strength3") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("Strength3"))) Then
                            PurchaseProduct.Strength3 = dt.Rows(rowcount)("Strength3")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("Strength3,")
                        End If
                    End If

                    If dt.Columns.Contains("Strength4") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("Strength4"))) Then
                            PurchaseProduct.Strength4 = dt.Rows(rowcount)("Strength4")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("Strength4,")
                        End If
                    End If

                    If dt.Columns.Contains("Strength5") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("Strength5"))) Then
                            PurchaseProduct.Strength5 = dt.Rows(rowcount)("Strength5")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("Strength5,")
                        End If
                    End If

                    If dt.Columns.Contains("SubCategoryII") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("SubCategoryII"))) Then
                            PurchaseProduct.Subclasscode = dt.Rows(rowcount)("SubCategoryII")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("SubCategoryII,")
                        End If
                    End If

                    If dt.Columns.Contains("Suppliercode") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("Suppliercode"))) Then
                            PurchaseProduct.SupplierCode = dt.Rows(rowcount)("Suppliercode")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("Suppliercode,")
                        End If
                    End If

                    If dt.Columns.Contains("IngredientCode1") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("IngredientCode1"))) Then
                            PurchaseProduct.IngredientCode1 = Val(dt.Rows(rowcount)("IngredientCode1"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("IngredientCode1,")
                        End If
                    End If

                    If dt.Columns.Contains("IngredientCode2") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("IngredientCode2"))) Then
                            PurchaseProduct.IngredientCode2 = Val(dt.Rows(rowcount)("IngredientCode2"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("IngredientCode2,")
                        End If
                    End If

                    If dt.Columns.Contains("IngredientCode3") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("IngredientCode3"))) Then
                            PurchaseProduct.IngredientCode3 = Val(dt.Rows(rowcount)("IngredientCode3"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("IngredientCode3,")
                        End If
                    End If

                    If dt.Columns.Contains("IngredientCode4") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("IngredientCode4"))) Then
                            PurchaseProduct.IngredientCode4 = Val(dt.Rows(rowcount)("IngredientCode4"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("IngredientCode4,")
                        End If
                    End If

                    If dt.Columns.Contains("IngredientCode5") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("IngredientCode5"))) Then
                            PurchaseProduct.IngredientCode5 = Val(dt.Rows(rowcount)("IngredientCode5"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("IngredientCode5,")
                        End If
                    End If
                    If dt.Columns.Contains("OrderType") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("OrderType"))) Then
                            ' OrderType is parsed with Val, so unparseable text becomes 0.
                            PurchaseProduct.OrderType = Val(dt.Rows(rowcount)("OrderType"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("OrderType,")
                        End If
                    End If

                    If dt.Columns.Contains("StockUOM") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("StockUOM"))) Then
                            PurchaseProduct.StockUOM = Val(dt.Rows(rowcount)("StockUOM"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("StockUOM,")
                        End If
                    End If
                    If dt.Columns.Contains("PriceUOM") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("PriceUOM"))) Then
                            PurchaseProduct.PriceUOM = Val(dt.Rows(rowcount)("PriceUOM"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("PriceUOM,")
                        End If
                    End If

                    If dt.Columns.Contains("DefaultSaleUOM") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("DefaultSaleUOM"))) Then
                            PurchaseProduct.DefaultSaleUOM = Val(dt.Rows(rowcount)("DefaultSaleUOM"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("DefaultSaleUOM,")
                        End If
                    End If

                    If dt.Columns.Contains("DefaultPurchaseUOM") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("DefaultPurchaseUOM"))) Then
                            PurchaseProduct.DefaultPurchaseUOM = Val(dt.Rows(rowcount)("DefaultPurchaseUOM"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("DefaultPurchaseUOM,")
                        End If
                    End If


                    If dt.Columns.Contains("ReportingUOM") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("ReportingUOM"))) Then
                            PurchaseProduct.ReportingUOM = Val(dt.Rows(rowcount)("ReportingUOM"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("ReportingUOM,")
                        End If
                    End If


                    If dt.Columns.Contains("LastPurchasedUOM") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("LastPurchasedUOM"))) Then
                            PurchaseProduct.LastPurchasedUOM = Val(dt.Rows(rowcount)("LastPurchasedUOM"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("LastPurchasedUOM,")
                        End If
                    End If

                    If dt.Columns.Contains("TreatmentCodes") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("TreatmentCodes"))) Then
                            ' Treatment codes are stored as given, without parsing.
                            PurchaseProduct.TreatmentCodes = dt.Rows(rowcount)("TreatmentCodes")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("TreatmentCodes,")
                        End If
                    End If
                    If dt.Columns.Contains("InsuranceType") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("InsuranceType"))) Then
                            PurchaseProduct.InsuranceType = Val(dt.Rows(rowcount)("InsuranceType"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("InsuranceType,")
                        End If
                    End If

                    If dt.Columns.Contains("InsCoverageGroup") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("InsCoverageGroup"))) Then
                            PurchaseProduct.CoverageGroupCodes = dt.Rows(rowcount)("InsCoverageGroup")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("InsCoverageGroup,")
                        End If
                    End If

                    If dt.Columns.Contains("ColorCode") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("ColorCode"))) Then
                            PurchaseProduct.ColorCode = Val(dt.Rows(rowcount)("ColorCode"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("ColorCode,")
                        End If
                    End If
                    If dt.Columns.Contains("GenderCode") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("GenderCode"))) Then
                            PurchaseProduct.GenderCode = Val(dt.Rows(rowcount)("GenderCode"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("GenderCode,")
                        End If
                    End If

                    If dt.Columns.Contains("SizeCode") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("SizeCode"))) Then
                            PurchaseProduct.SizeCode = Val(dt.Rows(rowcount)("SizeCode"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("SizeCode,")
                        End If
                    End If

                    If dt.Columns.Contains("ToonLabelCode") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("ToonLabelCode"))) Then
                            PurchaseProduct.ToonLabel = Val(dt.Rows(rowcount)("ToonLabelCode"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("ToonLabelCode,")
                        End If
                    End If

                    If dt.Columns.Contains("GarmentTypeCode") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("GarmentTypeCode"))) Then
                            PurchaseProduct.GarmentType = Val(dt.Rows(rowcount)("GarmentTypeCode"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("GarmentTypeCode,")
                        End If
                    End If

                    If dt.Columns.Contains("AgeGroup") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("AgeGroup"))) Then
                            PurchaseProduct.AgeGroup = Val(dt.Rows(rowcount)("AgeGroup"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("AgeGroup,")
                        End If
                    End If
                    If dt.Columns.Contains("Season") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("Season"))) Then
                            PurchaseProduct.Season = Val(dt.Rows(rowcount)("Season"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("Season,")
                        End If
                    End If


                    If dt.Columns.Contains("MultipleUOM") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("MultipleUOM"))) Then
                            PurchaseProduct.MultipleUOM = Val(dt.Rows(rowcount)("MultipleUOM"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("MultipleUOM,")
                        End If
                    End If

                    If dt.Columns.Contains("MinimumStockLevel") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("MinimumStockLevel"))) Then
                            PurchaseProduct.MinimumStockLevel = Val(dt.Rows(rowcount)("MinimumStockLevel"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("MinimumStockLevel,")
                        End If
                    End If

                    If dt.Columns.Contains("MaximumStockLevel") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("MaximumStockLevel"))) Then
                            PurchaseProduct.MaximumStockLevel = Val(dt.Rows(rowcount)("MaximumStockLevel"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("MaximumStockLevel,")
                        End If
                    End If

                    If dt.Columns.Contains("MarkDown") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("MarkDown"))) Then
                            PurchaseProduct.MarkDown = Val(dt.Rows(rowcount)("MarkDown"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("MarkDown,")
                        End If
                    End If
                    If dt.Columns.Contains("Markup") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("Markup"))) Then
                            PurchaseProduct.Markup = Val(dt.Rows(rowcount)("Markup"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("Markup,")
                        End If
                    End If
                    If dt.Columns.Contains("Margin") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("Margin"))) Then
                            PurchaseProduct.Margin = Val(dt.Rows(rowcount)("Margin"))
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("Margin,")
                        End If
                    End If
                    If dt.Columns.Contains("AllowNegativeStock") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("AllowNegativeStock"))) Then
                            ' Zero or non-numeric text turns negative stock off; any other number
                            ' turns it on.
                            PurchaseProduct.AllowNegativeStock = Val(dt.Rows(rowcount)("AllowNegativeStock")) <> 0
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("AllowNegativeStock,")
                        End If
                    End If

                    If rowcount = 0 Then
                        ' Reports the missing Product columns once, then prepares the
                        ' default-value UPDATE. The statement is built only here but reused for
                        ' every later inserted row.
                        WriteErrorDescription(sb, entity, con, trans1, TransDateTime)
                        ' A failure while reading the settings is ignored, so the import goes on
                        ' without defaults, or with whatever part of the list was built before the
                        ' failure.
                        Try
                            Dim dsDef As DataSet
                            defaultInfo = ""


                            ' Reads each field name and value stored in mastersettings for form id
                            ' 2, skipping empty or null values. Each row pairs a Products column
                            ' name with the value to apply.
                            dsDef = Util.GetDataSet4Query("select Fieldname,parametervalue from mastersettings where formid=2 and parametervalue<>'' and parametervalue is not null", con, trans1)
                            If dsDef.Tables.Count > 0 Then
                                If dsDef.Tables(0).Rows.Count > 0 Then
                                    defaultSQl = " Update Products set "
                                    For cntr As Integer = 0 To dsDef.Tables(0).Rows.Count - 1
                                        ' A default is used only for fields the import file does
                                        ' not supply, so a column present in dt always wins over
                                        ' its configured default. The name comparison uses
                                        ' DataTable's case-insensitive Contains.
                                        If Not (dt.Columns.Contains(dsDef.Tables(0).Rows(cntr)(0))) Then
                                            ' The parameter value is inserted into the SQL exactly
                                            ' as stored. It must already be a valid SQL literal
                                            ' for its column, for example quoted text for a
                                            ' character column.
                                            defaultInfo += dsDef.Tables(0).Rows(cntr)(0) & "=" & dsDef.Tables(0).Rows(cntr)(1).ToString() & ","
                                        End If
                                    Next
                                    ' Mid drops the trailing comma. For example, settings A = 5
                                    ' and B = 7 with only B in dt give defaultInfo "A=5," and
                                    ' defaultSQl " Update Products set A=5".
                                    If Len(defaultInfo.Trim()) > 0 Then defaultSQl += Mid(defaultInfo, 1, Len(defaultInfo) - 1)
                                End If
                            End If
                        Catch exdef As Exception

                        End Try
                    End If

                    ' The product must be saved first, because the default UPDATE that follows
                    ' locates the row by its ProductCode and would change nothing if the row did
                    ' not yet exist.
                    PurchaseProduct.Update()

                    Try
                        If Not (defaultInfo = "") Then
                            ' Runs the shared statement for this row's product code, inside the
                            ' row transaction. A failure here is caught so the product and batch
                            ' still commit, and the message is kept for logging after commit.
                            Util.ExecuteQryNSP(con, CmdType.Text, ExecuteMode.ExecuteNonQuery, trans1, defaultSQl & " where ProductCode=" & Val(dt.Rows(rowcount)("Productcode")), Nothing, Nothing)
                        End If
                    Catch Exdef As Exception
                        ErrInReadDefValues = Exdef.Message.ToString()
                    End Try

                    If rowcount = 0 Then
                        ' Clears the list before the batch checks, so the Batch report names only
                        ' the missing batch columns.
                        sb = New StringBuilder()
                    End If
                    ' The new batch code is one more than the value Util.GetLastCode returns for
                    ' the BatchCode column of Batches. If it returns 41, the batch gets code 42.
                    ' The read runs inside this row's transaction, before the batch is saved.
                    Ctr = Util.GetLastCode("Batches", "BatchCode", Nothing, con, trans1)
                    objBatch = New Batch(con, trans1)

                    objBatch.BatchCode = Ctr + 1
                    objBatch.ProductCode = dt.Rows(rowcount)("Productcode")
                    ' The first batch belongs to the current location from Util.LocationId and
                    ' starts with zero stock. Stock only enters through later transactions.
                    objBatch.LocationId = Util.LocationId
                    objBatch.Stock = 0


                    ' Tax codes are copied to the batch only when supplied. Otherwise the batch
                    ' keeps its initial values.
                    If dt.Columns.Contains("SalesTaxCode") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("SalesTaxcode"))) Then
                            objBatch.SalesTaxCode = dt.Rows(rowcount)("SalesTaxCode")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("SalesTaxCode,")
                        End If
                    End If

                    If dt.Columns.Contains("PurchaseTaxCode") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("PurchaseTaxCode"))) Then
                            objBatch.PurchaseTaxCode = dt.Rows(rowcount)("PurchaseTaxCode")
                        End If
                    Else
                        If rowcount = 0 Then
                            sb.Append("PurchaseTaxCode,")
                        End If
                    End If

                    ' Unlike the product fields, batch prices never keep an unset value. A null
                    ' cell or a missing column gives a purchase price of 0, and the sale price and
                    ' MRP below follow the same rule.
                    If dt.Columns.Contains("PurchasePrice") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("PurchasePrice"))) Then
                            objBatch.PurchasePrice = dt.Rows(rowcount)("PurchasePrice")
                        Else
                            objBatch.PurchasePrice = 0
                        End If
                    Else
                        objBatch.PurchasePrice = 0
                        If rowcount = 0 Then
                            sb.Append("PurchasePrice,")
                        End If
                    End If

                    If dt.Columns.Contains("SalesPrice") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("SalesPrice"))) Then
                            objBatch.SalePrice = dt.Rows(rowcount)("SalesPrice")
                        Else
                            objBatch.SalePrice = 0
                        End If
                    Else
                        objBatch.SalePrice = 0
                        If rowcount = 0 Then
                            sb.Append("SalesPrice,")
                        End If
                    End If

                    If dt.Columns.Contains("Mrp") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("Mrp"))) Then
                            objBatch.MRP = dt.Rows(rowcount)("Mrp")
                        Else
                            objBatch.MRP = 0
                        End If
                    Else
                        objBatch.MRP = 0
                        If rowcount = 0 Then
                            sb.Append("Mrp,")
                        End If
                    End If

                    ' Sale and purchase units fall back to 1 rather than 0 when the cell is null
                    ' or the column is missing.
                    If dt.Columns.Contains("SalesUnit") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("SalesUnit"))) Then
                            objBatch.SaleUnit = dt.Rows(rowcount)("SalesUnit")
                        Else
                            objBatch.SaleUnit = 1
                        End If
                    Else
                        objBatch.SaleUnit = 1

                        If rowcount = 0 Then
                            sb.Append("SalesUnit,")
                        End If
                    End If

                    ' The column test and reads use "Purchaseunit"; case-insensitive lookup
                    ' matches a PurchaseUnit column.
                    If dt.Columns.Contains("Purchaseunit") Then

                        If Not (IsDBNull(dt.Rows(rowcount)("Purchaseunit"))) Then
                            objBatch.PurchaseUnit = dt.Rows(rowcount)("Purchaseunit")
                        Else
                            objBatch.PurchaseUnit = 1
                        End If
                    Else
                        objBatch.PurchaseUnit = 1
                        If rowcount = 0 Then
                            sb.Append("Purchaseunit,")
                        End If
                    End If

                    If rowcount = 0 Then
                        ' Reports the missing Batch columns. This happens only when the first row
                        ' creates a product, so an import whose first row updates an existing
                        ' product never writes a Batch report.
                        WriteErrorDescription(sb, entity1, con, trans1, TransDateTime)
                    End If

                    ' Saves the batch in the same transaction as the new product and its monthly
                    ' records, so all three commit or roll back together.
                    objBatch.Update()

                End Try

                PurchaseProduct = Nothing
                ' Commits this row before the next one begins its own transaction. A later failure
                ' therefore cannot undo rows already committed.
                trans1.Commit()
                ' Clearing the reference tells the outer handler that no transaction is open if
                ' the next failure happens before BeginTransaction.
                trans1 = Nothing

                If ErrInMergeBatch <> "" Then
                    Try
                        UpdateErrorDescInSyncErrorLog(con, Nothing, ImportExportUtil.ErrorType.Master, entity, " Unable To Merge Batch , ProductCode - " & ErrInMergeBatch, TransDateTime)
                        ErrInMergeBatch = ""
                    Catch ExErrlog As Exception
                    End Try
                End If
                ' The default-value failure is logged with no transaction, after the row has
                ' committed. Any error while logging is ignored so the import continues, and the
                ' message is cleared so the next row starts clean.
                If ErrInReadDefValues <> "" Then
                    Try
                        UpdateErrorDescInSyncErrorLog(con, Nothing, ImportExportUtil.ErrorType.Master, entity, " Unable To Update Default Values " & ErrInReadDefValues, TransDateTime)
                        ErrInReadDefValues = ""
                    Catch ExErrlog As Exception
                    End Try
                End If

            Next

            ' Set only after the last row commits, so True means every row was imported.
            result = True

        Catch ex As Exception
            ' Logs the formatted error for the Product entity through
            ' UpdateErrorDescInSyncErrorLog, using ErrorType.Master and TransDateTime, before the
            ' open row is rolled back.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ImportExportUtil.ErrorType.Master, entity, Util.FormatErrorMessage(ex, ErrorMsgFormat.DatabaseUpdationFormat), TransDateTime)
            ' Only the row in progress is undone. Rows committed earlier stay in the database, and
            ' rows after the failing one are never processed.
            If trans1 IsNot Nothing Then
                trans1.Rollback()
            End If
            ' Shows the same formatted message to the user with the class's msgheader as the
            ' caption, then reports failure through the return value.
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.DatabaseUpdationFormat), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            result = False
        End Try


        ' Callers get True when all rows committed and False after any failure that stopped the
        ' import partway.
        Return result

    End Function

#End Region

End Class
