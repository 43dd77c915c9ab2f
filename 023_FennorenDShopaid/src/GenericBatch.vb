''' <summary>
''' Provides base class for Batch class
''' </summary>
''' <remarks>
''' This class is used for inheritance and method overriding only.
''' </remarks>
<Serializable()> _
Public MustInherit Class GenericBatch
    Inherits GenericWrapper

    ''' <summary>
    ''' Each private field backs one public property and one reader column of the same name. Within
    ''' this class, only the setters mark a field dirty, while SetFieldValuesToFieldMembers writes
    ''' the fields directly. A field that is never loaded or assigned keeps the language default: 0
    ''' for Int32 and Double, False for Boolean, Nothing for String and DateTime.MinValue for
    ''' DateTime.
    ''' </summary>
    Private m_BatchCode As Int32
    Private m_ProductCode As Int32
    ''' <summary>
    ''' The Double fields stay at 0 until a non-NULL column value arrives. A NULL Stock column and a
    ''' Stock of 0 therefore look the same through the property.
    ''' </summary>
    Private m_Stock As Double
    Private m_FreeStock As Double
    Private m_DisStock As Double
    Private m_TemporaryStock As Double
    Private m_DCTemporaryStock As Double
    Private m_GodownStock As Double
    Private m_VanStock As Double
    ''' <summary>
    ''' String fields start as Nothing, not as an empty string. A NULL BatchDescription column
    ''' leaves the field Nothing, so readers of the property must allow for Nothing.
    ''' </summary>
    Private m_BatchDescription As String
    ''' <summary>
    ''' A DateTime cannot hold NULL. A NULL ExpiryDate column leaves this field at
    ''' DateTime.MinValue, or at whatever it held before the load, and that value is the only sign
    ''' that the date was absent.
    ''' </summary>
    Private m_ExpiryDate As DateTime
    Private m_PurchaseTaxCode As Int32
    Private m_PurchasePrice As Double
    Private m_PurchaseUnit As Double
    Private m_SalesTaxCode As Int32
    Private m_SalePrice As Double
    Private m_SaleUnit As Double
    Private m_MRP As Double
    Private m_TaxAmount As Double
    Private m_SurchargeBeforeTax As Double
    Private m_SurchargeAfterTax As Double
    Private m_ItemCost As Double
    Private m_Margin As Double
    Private m_MarginOnCost As Double
    Private m_MarginOnSale As Double
    Private m_MarginWithoutFreeOnCost As Double
    Private m_MarginWithoutFreeOnSale As Double
    Private m_PreviousMargin As Double
    Private m_SupplierCode As String
    Private m_InvoiceNumber As String
    Private m_InvoiceDate As DateTime
    Private m_GrnNumber As Int32
    Private m_GrnDate As DateTime
    Private m_Rate1 As Double
    Private m_Rate2 As Double
    ''' <summary>
    ''' Boolean fields are loaded through Visual Basic's Object-to-Boolean conversion. A numeric
    ''' column holding 1 gives True and one holding 0 gives False.
    ''' </summary>
    Private m_ConsumerOffer As Boolean
    Private m_OfferDescription As String
    Private m_LastReceivedDate As DateTime
    Private m_LastSaleDate As DateTime
    Private m_FirstRecivedDate As DateTime
    Private m_FirstSoldDate As DateTime
    Private m_ExciseDuty As Double
    Private m_RetailPrice As Double
    Private m_RetailMargin As Double
    Private m_ManufacturingDate As DateTime
    Private m_LocationId As Int32
    Private m_SubLocation As String
    Private m_IsLocked As Boolean
    ''' <summary>
    ''' ConvFactor is an Int32 while the neighbouring quantities are Double. A fractional column
    ''' value is rounded on load with Visual Basic's banker's rounding: 2.5 becomes 2 and 3.5
    ''' becomes 4.
    ''' </summary>
    Private m_ConvFactor As Int32
    Private m_FSF As Double
    Private m_CSTStkValue As Double
    Private m_GrsStkValueatCost As Double
    Private m_GrsStkValueatSale As Double
    Private m_GrsStkValueatPurchase As Double
    Private m_TaxStkValueatCost As Double
    Private m_TaxStkValueatSale As Double
    Private m_TaxStkValueatPurchase As Double
    Private m_NetStkValueatCost As Double
    Private m_NetStkValueatSale As Double
    Private m_NetStkValueatPurchase As Double
    Private m_RackCode As Int32
    Private m_TempFreeStock As Double
    Private m_TempDisStock As Double
    Private m_BatchId As Int32
    Private m_StockistPrice As Double
    Private m_BatchLockType As Int32
    Private m_Attribute1 As String
    Private m_Attribute2 As String
    Private m_Attribute3 As String
    Private m_Attribute4 As String
    Private m_Attribute5 As String
    Private m_AlphaBatchID As String
    Private m_FreeStockValueatCost As Double
    Private m_FreeStockTaxatCost As Double
    Private m_FreeStockValueatPurchaseprice As Double
    Private m_FreeStockValueatSaleprice As Double
    Private m_FreeStockTaxatPurchaseprice As Double
    Private m_FreeStockTaxatSalePrice As Double
    Private m_ReservedStock As Double
    Private m_ReservedFreeStock As Double
    Private m_ReservedDisStock As Double
    Private m_StockExist As Int32
    Private m_StockCorrection As Int32
    Private m_CountedStock As Double
    Private m_StockDiscrepancy As Double
    Private m_LooseQtyasNewBatch As Boolean
    Private m_WebBatchCode As Int32
    Private m_OriginalRate As Double
    Private m_PriceRevisionCode As Int32
    Private m_AdditionalCost As Double
    Private m_OriginalItemCost As Double
    Private m_ItemCostIncludesTax As Boolean

    Public Property BatchCode() As Int32
        Get
            ' IsAffected comes from GenericWrapper and guards both reading and writing. While it
            ' is True, no value on this object can be read, not even one that was loaded earlier.
            If Not IsAffected Then
                Return m_BatchCode
            End If
            ' Reaching this line means IsAffected was True. Every getter and setter throws the
            ' same NoCurrentBatchException, so the exception type alone does not show which
            ' property was touched.
            Throw New NoCurrentBatchException
        End Get
        Set(value As Int32)
            ' The setter tests IsAffected before anything else. An assignment made while it is
            ' True throws before ExpressionParams, the field, DirtyFields or AssignmentParams are
            ' touched.
            If Not IsAffected Then
                ' If ExpressionParams already holds an entry under this property's parameter key,
                ' a literal value is refused with ExpressionFoundException, which carries the
                ' property name. The check runs before the field is written, so a refused
                ' assignment leaves the old value and the dirty state exactly as they were.
                If ExpressionParams.ContainsKey("@param_BatchCode") Then Throw New ExpressionFoundException("BatchCode")
                ' No comparison with the current value is made. Assigning BatchCode = BatchCode
                ' still passes through every step below and marks the column dirty.
                m_BatchCode = value
                ' DirtyFields uses the column name as both key and value. Assigning the same
                ' property twice writes the same key again, so the set of keys records which
                ' columns were assigned, not how often.
                DirtyFields("BatchCode") = "BatchCode"
                ' AssignmentParams holds the assigned value under the parameter name. A second
                ' assignment to the same property writes the same key, so the entry holds the most
                ' recent value.
                AssignmentParams("@param_BatchCode") = value
            Else
                ' In the setter the IsAffected branch throws rather than ignoring the value. A
                ' caller that assigns while IsAffected is True gets an exception instead of a
                ' silently lost change.
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ProductCode is stored as given. Nothing in this class checks that the number matches any
    ''' existing product row, and changing it touches no other field of the batch.
    ''' </summary>
    Public Property ProductCode() As Int32
        Get
            If Not IsAffected Then
                Return m_ProductCode
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductCode") Then Throw New ExpressionFoundException("ProductCode")
                m_ProductCode = value
                DirtyFields("ProductCode") = "ProductCode"
                AssignmentParams("@param_ProductCode") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stock accepts any Double, including negatives, fractions and NaN, because no range check is
    ''' made. Assigning it leaves FreeStock, DisStock, GodownStock and VanStock untouched, and each
    ''' of those is marked dirty only when assigned itself.
    ''' </summary>
    Public Property Stock() As Double
        Get
            If Not IsAffected Then
                Return m_Stock
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Stock") Then Throw New ExpressionFoundException("Stock")
                m_Stock = value
                DirtyFields("Stock") = "Stock"
                AssignmentParams("@param_Stock") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    Public Property FreeStock() As Double
        Get
            If Not IsAffected Then
                Return m_FreeStock
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeStock") Then Throw New ExpressionFoundException("FreeStock")
                m_FreeStock = value
                DirtyFields("FreeStock") = "FreeStock"
                AssignmentParams("@param_FreeStock") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    Public Property DisStock() As Double
        Get
            If Not IsAffected Then
                Return m_DisStock
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DisStock") Then Throw New ExpressionFoundException("DisStock")
                m_DisStock = value
                DirtyFields("DisStock") = "DisStock"
                AssignmentParams("@param_DisStock") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TemporaryStock and DCTemporaryStock are separate columns with separate parameter keys.
    ''' Setting one never clears or changes the other.
    ''' </summary>
    Public Property TemporaryStock() As Double
        Get
            If Not IsAffected Then
                Return m_TemporaryStock
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TemporaryStock") Then Throw New ExpressionFoundException("TemporaryStock")
                m_TemporaryStock = value
                DirtyFields("TemporaryStock") = "TemporaryStock"
                AssignmentParams("@param_TemporaryStock") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    Public Property DCTemporaryStock() As Double
        Get
            If Not IsAffected Then
                Return m_DCTemporaryStock
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DCTemporaryStock") Then Throw New ExpressionFoundException("DCTemporaryStock")
                m_DCTemporaryStock = value
                DirtyFields("DCTemporaryStock") = "DCTemporaryStock"
                AssignmentParams("@param_DCTemporaryStock") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The getter returns the value held in memory from the last load or assignment. It never
    ''' queries the database, so a change made through another connection after loading is not
    ''' visible here until the row is read again.
    ''' </summary>
    Public Property GodownStock() As Double
        Get
            If Not IsAffected Then
                Return m_GodownStock
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GodownStock") Then Throw New ExpressionFoundException("GodownStock")
                m_GodownStock = value
                DirtyFields("GodownStock") = "GodownStock"
                AssignmentParams("@param_GodownStock") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' VanStock, like GodownStock, is a plain stored Double. No total across the per-location
    ''' figures is derived in this class.
    ''' </summary>
    Public Property VanStock() As Double
        Get
            If Not IsAffected Then
                Return m_VanStock
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_VanStock") Then Throw New ExpressionFoundException("VanStock")
                m_VanStock = value
                DirtyFields("VanStock") = "VanStock"
                AssignmentParams("@param_VanStock") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    Public Property BatchDescription() As String
        Get
            If Not IsAffected Then
                Return m_BatchDescription
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchDescription") Then Throw New ExpressionFoundException("BatchDescription")
                m_BatchDescription = value
                DirtyFields("BatchDescription") = "BatchDescription"
                AssignmentParams("@param_BatchDescription") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ExpiryDate is stored without comparing it to ManufacturingDate or any other date. An
    ''' assigned DateTime.MinValue is kept and marked dirty like any other value.
    ''' </summary>
    Public Property ExpiryDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_ExpiryDate
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ExpiryDate") Then Throw New ExpressionFoundException("ExpiryDate")
                m_ExpiryDate = value
                DirtyFields("ExpiryDate") = "ExpiryDate"
                AssignmentParams("@param_ExpiryDate") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' PurchaseTaxCode is an Int32 stored without validation. It has no link to SalesTaxCode or
    ''' TaxAmount here, so changing it does not recompute any tax figure.
    ''' </summary>
    Public Property PurchaseTaxCode() As Int32
        Get
            If Not IsAffected Then
                Return m_PurchaseTaxCode
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchaseTaxCode") Then Throw New ExpressionFoundException("PurchaseTaxCode")
                m_PurchaseTaxCode = value
                DirtyFields("PurchaseTaxCode") = "PurchaseTaxCode"
                AssignmentParams("@param_PurchaseTaxCode") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' PurchasePrice is independent of ItemCost, OriginalRate and the margin fields. Changing it
    ''' marks only "PurchasePrice" dirty and leaves the derived-looking figures at their old values.
    ''' </summary>
    Public Property PurchasePrice() As Double
        Get
            If Not IsAffected Then
                Return m_PurchasePrice
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchasePrice") Then Throw New ExpressionFoundException("PurchasePrice")
                m_PurchasePrice = value
                DirtyFields("PurchasePrice") = "PurchasePrice"
                AssignmentParams("@param_PurchasePrice") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' PurchaseUnit accepts 0 and negative values as given. Code elsewhere that divides by it gets
    ''' no protection from this setter.
    ''' </summary>
    Public Property PurchaseUnit() As Double
        Get
            If Not IsAffected Then
                Return m_PurchaseUnit
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchaseUnit") Then Throw New ExpressionFoundException("PurchaseUnit")
                m_PurchaseUnit = value
                DirtyFields("PurchaseUnit") = "PurchaseUnit"
                AssignmentParams("@param_PurchaseUnit") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' SalesTaxCode is stored as given. The IsAffected and ExpressionParams guards are its only
    ''' checks, as for every other setter.
    ''' </summary>
    Public Property SalesTaxCode() As Int32
        Get
            If Not IsAffected Then
                Return m_SalesTaxCode
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalesTaxCode") Then Throw New ExpressionFoundException("SalesTaxCode")
                m_SalesTaxCode = value
                DirtyFields("SalesTaxCode") = "SalesTaxCode"
                AssignmentParams("@param_SalesTaxCode") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Changing SalePrice does not update MarginOnSale, RetailMargin, GrsStkValueatSale or
    ''' FreeStockValueatSaleprice. A caller that changes the price and wants those figures to agree
    ''' must assign them too.
    ''' </summary>
    Public Property SalePrice() As Double
        Get
            If Not IsAffected Then
                Return m_SalePrice
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalePrice") Then Throw New ExpressionFoundException("SalePrice")
                m_SalePrice = value
                DirtyFields("SalePrice") = "SalePrice"
                AssignmentParams("@param_SalePrice") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' SaleUnit and PurchaseUnit are separate Doubles. Nothing here converts one to the other or
    ''' checks that either is non-zero.
    ''' </summary>
    Public Property SaleUnit() As Double
        Get
            If Not IsAffected Then
                Return m_SaleUnit
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SaleUnit") Then Throw New ExpressionFoundException("SaleUnit")
                m_SaleUnit = value
                DirtyFields("SaleUnit") = "SaleUnit"
                AssignmentParams("@param_SaleUnit") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' MRP is read and written as a plain Double. No comparison with SalePrice or RetailPrice is
    ''' made, so a sale price above it is accepted.
    ''' </summary>
    Public Property MRP() As Double
        Get
            If Not IsAffected Then
                Return m_MRP
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MRP") Then Throw New ExpressionFoundException("MRP")
                m_MRP = value
                DirtyFields("MRP") = "MRP"
                AssignmentParams("@param_MRP") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TaxAmount is a stored figure, not computed from SalePrice, PurchasePrice or either tax code
    ''' in this class.
    ''' </summary>
    Public Property TaxAmount() As Double
        Get
            If Not IsAffected Then
                Return m_TaxAmount
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TaxAmount") Then Throw New ExpressionFoundException("TaxAmount")
                m_TaxAmount = value
                DirtyFields("TaxAmount") = "TaxAmount"
                AssignmentParams("@param_TaxAmount") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' SurchargeBeforeTax and SurchargeAfterTax are kept as two independent values. Neither is
    ''' added into TaxAmount or ItemCost here.
    ''' </summary>
    Public Property SurchargeBeforeTax() As Double
        Get
            If Not IsAffected Then
                Return m_SurchargeBeforeTax
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SurchargeBeforeTax") Then Throw New ExpressionFoundException("SurchargeBeforeTax")
                m_SurchargeBeforeTax = value
                DirtyFields("SurchargeBeforeTax") = "SurchargeBeforeTax"
                AssignmentParams("@param_SurchargeBeforeTax") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Assigning SurchargeAfterTax marks only its own column. SurchargeBeforeTax keeps its loaded
    ''' value unless it is assigned separately.
    ''' </summary>
    Public Property SurchargeAfterTax() As Double
        Get
            If Not IsAffected Then
                Return m_SurchargeAfterTax
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SurchargeAfterTax") Then Throw New ExpressionFoundException("SurchargeAfterTax")
                m_SurchargeAfterTax = value
                DirtyFields("SurchargeAfterTax") = "SurchargeAfterTax"
                AssignmentParams("@param_SurchargeAfterTax") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ItemCost, OriginalItemCost, AdditionalCost and ItemCostIncludesTax are all separate columns.
    ''' Setting ItemCost neither adds AdditionalCost nor consults the tax flag, so the stored cost
    ''' is exactly the number given.
    ''' </summary>
    Public Property ItemCost() As Double
        Get
            If Not IsAffected Then
                Return m_ItemCost
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ItemCost") Then Throw New ExpressionFoundException("ItemCost")
                m_ItemCost = value
                DirtyFields("ItemCost") = "ItemCost"
                AssignmentParams("@param_ItemCost") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Margin is stored, not derived. After ItemCost or SalePrice changes, the Margin value read
    ''' here is still the one last loaded or assigned.
    ''' </summary>
    Public Property Margin() As Double
        Get
            If Not IsAffected Then
                Return m_Margin
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Margin") Then Throw New ExpressionFoundException("Margin")
                m_Margin = value
                DirtyFields("Margin") = "Margin"
                AssignmentParams("@param_Margin") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' MarginOnCost and MarginOnSale are separate stored numbers. For example, loading ItemCost 80
    ''' and SalePrice 100 does not fill either margin; each comes from its own column.
    ''' </summary>
    Public Property MarginOnCost() As Double
        Get
            If Not IsAffected Then
                Return m_MarginOnCost
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MarginOnCost") Then Throw New ExpressionFoundException("MarginOnCost")
                m_MarginOnCost = value
                DirtyFields("MarginOnCost") = "MarginOnCost"
                AssignmentParams("@param_MarginOnCost") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' MarginOnSale follows the same store-only rule as MarginOnCost. A NULL column leaves it at 0,
    ''' or at its previous value if the object was loaded before.
    ''' </summary>
    Public Property MarginOnSale() As Double
        Get
            If Not IsAffected Then
                Return m_MarginOnSale
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MarginOnSale") Then Throw New ExpressionFoundException("MarginOnSale")
                m_MarginOnSale = value
                DirtyFields("MarginOnSale") = "MarginOnSale"
                AssignmentParams("@param_MarginOnSale") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' MarginWithoutFreeOnCost is not recomputed when FreeStock changes. It holds whatever the
    ''' column or the last assignment gave it.
    ''' </summary>
    Public Property MarginWithoutFreeOnCost() As Double
        Get
            If Not IsAffected Then
                Return m_MarginWithoutFreeOnCost
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MarginWithoutFreeOnCost") Then Throw New ExpressionFoundException("MarginWithoutFreeOnCost")
                m_MarginWithoutFreeOnCost = value
                DirtyFields("MarginWithoutFreeOnCost") = "MarginWithoutFreeOnCost"
                AssignmentParams("@param_MarginWithoutFreeOnCost") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    Public Property MarginWithoutFreeOnSale() As Double
        Get
            If Not IsAffected Then
                Return m_MarginWithoutFreeOnSale
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MarginWithoutFreeOnSale") Then Throw New ExpressionFoundException("MarginWithoutFreeOnSale")
                m_MarginWithoutFreeOnSale = value
                DirtyFields("MarginWithoutFreeOnSale") = "MarginWithoutFreeOnSale"
                AssignmentParams("@param_MarginWithoutFreeOnSale") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Assigning Margin does not copy the old value into PreviousMargin. The two are written only
    ''' by their own setters and their own reader columns.
    ''' </summary>
    Public Property PreviousMargin() As Double
        Get
            If Not IsAffected Then
                Return m_PreviousMargin
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PreviousMargin") Then Throw New ExpressionFoundException("PreviousMargin")
                m_PreviousMargin = value
                DirtyFields("PreviousMargin") = "PreviousMargin"
                AssignmentParams("@param_PreviousMargin") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' SupplierCode is a String, unlike the Int32 ProductCode and BatchCode. On load a numeric
    ''' column is converted to its text form, and a NULL column leaves the field Nothing.
    ''' </summary>
    Public Property SupplierCode() As String
        Get
            If Not IsAffected Then
                Return m_SupplierCode
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SupplierCode") Then Throw New ExpressionFoundException("SupplierCode")
                m_SupplierCode = value
                DirtyFields("SupplierCode") = "SupplierCode"
                AssignmentParams("@param_SupplierCode") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' InvoiceNumber is a String, so a numeric column value is stored as text. Comparisons on it
    ''' elsewhere are text comparisons, not numeric ones.
    ''' </summary>
    Public Property InvoiceNumber() As String
        Get
            If Not IsAffected Then
                Return m_InvoiceNumber
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_InvoiceNumber") Then Throw New ExpressionFoundException("InvoiceNumber")
                m_InvoiceNumber = value
                DirtyFields("InvoiceNumber") = "InvoiceNumber"
                AssignmentParams("@param_InvoiceNumber") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' InvoiceDate is not checked against GrnDate or any other date. A NULL column shows up as
    ''' DateTime.MinValue on a freshly created object.
    ''' </summary>
    Public Property InvoiceDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_InvoiceDate
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_InvoiceDate") Then Throw New ExpressionFoundException("InvoiceDate")
                m_InvoiceDate = value
                DirtyFields("InvoiceDate") = "InvoiceDate"
                AssignmentParams("@param_InvoiceDate") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' GrnNumber is an Int32. A fractional column value would be rounded to even on load, so 4.5
    ''' gives 4 and 5.5 gives 6.
    ''' </summary>
    Public Property GrnNumber() As Int32
        Get
            If Not IsAffected Then
                Return m_GrnNumber
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GrnNumber") Then Throw New ExpressionFoundException("GrnNumber")
                m_GrnNumber = value
                DirtyFields("GrnNumber") = "GrnNumber"
                AssignmentParams("@param_GrnNumber") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' GrnDate is stored independently of GrnNumber. Setting one does not require or change the
    ''' other.
    ''' </summary>
    Public Property GrnDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_GrnDate
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GrnDate") Then Throw New ExpressionFoundException("GrnDate")
                m_GrnDate = value
                DirtyFields("GrnDate") = "GrnDate"
                AssignmentParams("@param_GrnDate") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Rate1 and Rate2 are two separate Doubles with their own keys. Nothing in this class relates
    ''' them to SalePrice or to each other.
    ''' </summary>
    Public Property Rate1() As Double
        Get
            If Not IsAffected Then
                Return m_Rate1
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Rate1") Then Throw New ExpressionFoundException("Rate1")
                m_Rate1 = value
                DirtyFields("Rate1") = "Rate1"
                AssignmentParams("@param_Rate1") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    Public Property Rate2() As Double
        Get
            If Not IsAffected Then
                Return m_Rate2
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Rate2") Then Throw New ExpressionFoundException("Rate2")
                m_Rate2 = value
                DirtyFields("Rate2") = "Rate2"
                AssignmentParams("@param_Rate2") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ConsumerOffer is a Boolean flag stored independently of OfferDescription. Setting it to True
    ''' does not require a description, and clearing it does not erase one.
    ''' </summary>
    Public Property ConsumerOffer() As Boolean
        Get
            If Not IsAffected Then
                Return m_ConsumerOffer
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ConsumerOffer") Then Throw New ExpressionFoundException("ConsumerOffer")
                m_ConsumerOffer = value
                DirtyFields("ConsumerOffer") = "ConsumerOffer"
                AssignmentParams("@param_ConsumerOffer") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' OfferDescription may be Nothing or any text, whatever the value of ConsumerOffer.
    ''' </summary>
    Public Property OfferDescription() As String
        Get
            If Not IsAffected Then
                Return m_OfferDescription
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OfferDescription") Then Throw New ExpressionFoundException("OfferDescription")
                m_OfferDescription = value
                DirtyFields("OfferDescription") = "OfferDescription"
                AssignmentParams("@param_OfferDescription") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' LastReceivedDate is not updated automatically by any stock setter. Changing Stock leaves it
    ''' at its loaded value.
    ''' </summary>
    Public Property LastReceivedDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_LastReceivedDate
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastReceivedDate") Then Throw New ExpressionFoundException("LastReceivedDate")
                m_LastReceivedDate = value
                DirtyFields("LastReceivedDate") = "LastReceivedDate"
                AssignmentParams("@param_LastReceivedDate") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' LastSaleDate, like LastReceivedDate, changes only through its own setter or reader column.
    ''' </summary>
    Public Property LastSaleDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_LastSaleDate
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastSaleDate") Then Throw New ExpressionFoundException("LastSaleDate")
                m_LastSaleDate = value
                DirtyFields("LastSaleDate") = "LastSaleDate"
                AssignmentParams("@param_LastSaleDate") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    Public Property FirstRecivedDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_FirstRecivedDate
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FirstRecivedDate") Then Throw New ExpressionFoundException("FirstRecivedDate")
                m_FirstRecivedDate = value
                DirtyFields("FirstRecivedDate") = "FirstRecivedDate"
                AssignmentParams("@param_FirstRecivedDate") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' FirstSoldDate is not compared with LastSaleDate. An earlier-than-first last sale is stored
    ''' without complaint.
    ''' </summary>
    Public Property FirstSoldDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_FirstSoldDate
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FirstSoldDate") Then Throw New ExpressionFoundException("FirstSoldDate")
                m_FirstSoldDate = value
                DirtyFields("FirstSoldDate") = "FirstSoldDate"
                AssignmentParams("@param_FirstSoldDate") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ExciseDuty is a stored Double and takes no part in TaxAmount or ItemCost within this class.
    ''' </summary>
    Public Property ExciseDuty() As Double
        Get
            If Not IsAffected Then
                Return m_ExciseDuty
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ExciseDuty") Then Throw New ExpressionFoundException("ExciseDuty")
                m_ExciseDuty = value
                DirtyFields("ExciseDuty") = "ExciseDuty"
                AssignmentParams("@param_ExciseDuty") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' RetailPrice is separate from SalePrice and MRP. Each keeps its own value, and assigning one
    ''' does not touch the others.
    ''' </summary>
    Public Property RetailPrice() As Double
        Get
            If Not IsAffected Then
                Return m_RetailPrice
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RetailPrice") Then Throw New ExpressionFoundException("RetailPrice")
                m_RetailPrice = value
                DirtyFields("RetailPrice") = "RetailPrice"
                AssignmentParams("@param_RetailPrice") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' RetailMargin is stored, not derived from RetailPrice and ItemCost. Keeping them consistent
    ''' is left to the code that assigns them.
    ''' </summary>
    Public Property RetailMargin() As Double
        Get
            If Not IsAffected Then
                Return m_RetailMargin
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RetailMargin") Then Throw New ExpressionFoundException("RetailMargin")
                m_RetailMargin = value
                DirtyFields("RetailMargin") = "RetailMargin"
                AssignmentParams("@param_RetailMargin") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ManufacturingDate is not validated against ExpiryDate. Either date can be assigned alone.
    ''' </summary>
    Public Property ManufacturingDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_ManufacturingDate
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ManufacturingDate") Then Throw New ExpressionFoundException("ManufacturingDate")
                m_ManufacturingDate = value
                DirtyFields("ManufacturingDate") = "ManufacturingDate"
                AssignmentParams("@param_ManufacturingDate") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' LocationId is an Int32 with no check against any location table in this class. A NULL column
    ''' leaves it at 0.
    ''' </summary>
    Public Property LocationId() As Int32
        Get
            If Not IsAffected Then
                Return m_LocationId
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LocationId") Then Throw New ExpressionFoundException("LocationId")
                m_LocationId = value
                DirtyFields("LocationId") = "LocationId"
                AssignmentParams("@param_LocationId") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' SubLocation is free text and may be Nothing. It is not tied to LocationId or RackCode here.
    ''' </summary>
    Public Property SubLocation() As String
        Get
            If Not IsAffected Then
                Return m_SubLocation
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SubLocation") Then Throw New ExpressionFoundException("SubLocation")
                m_SubLocation = value
                DirtyFields("SubLocation") = "SubLocation"
                AssignmentParams("@param_SubLocation") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' IsLocked is only a stored flag. No setter in this class refuses an assignment when IsLocked
    ''' is True; the IsAffected check is the only gate on reads and writes.
    ''' </summary>
    Public Property IsLocked() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsLocked
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsLocked") Then Throw New ExpressionFoundException("IsLocked")
                m_IsLocked = value
                DirtyFields("IsLocked") = "IsLocked"
                AssignmentParams("@param_IsLocked") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Assigning ConvFactor from code keeps the exact Int32 given, including 0 or a negative
    ''' number. Only loading from a fractional column involves rounding.
    ''' </summary>
    Public Property ConvFactor() As Int32
        Get
            If Not IsAffected Then
                Return m_ConvFactor
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ConvFactor") Then Throw New ExpressionFoundException("ConvFactor")
                m_ConvFactor = value
                DirtyFields("ConvFactor") = "ConvFactor"
                AssignmentParams("@param_ConvFactor") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    Public Property FSF() As Double
        Get
            If Not IsAffected Then
                Return m_FSF
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FSF") Then Throw New ExpressionFoundException("FSF")
                m_FSF = value
                DirtyFields("FSF") = "FSF"
                AssignmentParams("@param_FSF") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' CSTStkValue is stored like the other stock values. It is not added into any gross, tax or
    ''' net total here.
    ''' </summary>
    Public Property CSTStkValue() As Double
        Get
            If Not IsAffected Then
                Return m_CSTStkValue
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CSTStkValue") Then Throw New ExpressionFoundException("CSTStkValue")
                m_CSTStkValue = value
                DirtyFields("CSTStkValue") = "CSTStkValue"
                AssignmentParams("@param_CSTStkValue") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The gross, tax and net stock values at cost, sale and purchase are nine separate columns.
    ''' Nothing here checks, for example, that NetStkValueatCost equals GrsStkValueatCost plus
    ''' TaxStkValueatCost.
    ''' </summary>
    Public Property GrsStkValueatCost() As Double
        Get
            If Not IsAffected Then
                Return m_GrsStkValueatCost
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GrsStkValueatCost") Then Throw New ExpressionFoundException("GrsStkValueatCost")
                m_GrsStkValueatCost = value
                DirtyFields("GrsStkValueatCost") = "GrsStkValueatCost"
                AssignmentParams("@param_GrsStkValueatCost") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' GrsStkValueatSale is not recalculated from Stock and SalePrice. With Stock 10 and SalePrice
    ''' 5 the property still returns whatever was loaded or assigned, not 50.
    ''' </summary>
    Public Property GrsStkValueatSale() As Double
        Get
            If Not IsAffected Then
                Return m_GrsStkValueatSale
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GrsStkValueatSale") Then Throw New ExpressionFoundException("GrsStkValueatSale")
                m_GrsStkValueatSale = value
                DirtyFields("GrsStkValueatSale") = "GrsStkValueatSale"
                AssignmentParams("@param_GrsStkValueatSale") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' GrsStkValueatPurchase is written only through this setter or its reader column.
    ''' PurchasePrice changes do not reach it.
    ''' </summary>
    Public Property GrsStkValueatPurchase() As Double
        Get
            If Not IsAffected Then
                Return m_GrsStkValueatPurchase
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GrsStkValueatPurchase") Then Throw New ExpressionFoundException("GrsStkValueatPurchase")
                m_GrsStkValueatPurchase = value
                DirtyFields("GrsStkValueatPurchase") = "GrsStkValueatPurchase"
                AssignmentParams("@param_GrsStkValueatPurchase") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TaxStkValueatCost is independent of TaxAmount and of either tax code.
    ''' </summary>
    Public Property TaxStkValueatCost() As Double
        Get
            If Not IsAffected Then
                Return m_TaxStkValueatCost
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TaxStkValueatCost") Then Throw New ExpressionFoundException("TaxStkValueatCost")
                m_TaxStkValueatCost = value
                DirtyFields("TaxStkValueatCost") = "TaxStkValueatCost"
                AssignmentParams("@param_TaxStkValueatCost") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TaxStkValueatSale is stored without reference to SalesTaxCode.
    ''' </summary>
    Public Property TaxStkValueatSale() As Double
        Get
            If Not IsAffected Then
                Return m_TaxStkValueatSale
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TaxStkValueatSale") Then Throw New ExpressionFoundException("TaxStkValueatSale")
                m_TaxStkValueatSale = value
                DirtyFields("TaxStkValueatSale") = "TaxStkValueatSale"
                AssignmentParams("@param_TaxStkValueatSale") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TaxStkValueatPurchase is stored without reference to PurchaseTaxCode.
    ''' </summary>
    Public Property TaxStkValueatPurchase() As Double
        Get
            If Not IsAffected Then
                Return m_TaxStkValueatPurchase
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TaxStkValueatPurchase") Then Throw New ExpressionFoundException("TaxStkValueatPurchase")
                m_TaxStkValueatPurchase = value
                DirtyFields("TaxStkValueatPurchase") = "TaxStkValueatPurchase"
                AssignmentParams("@param_TaxStkValueatPurchase") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' NetStkValueatCost is not derived from the gross and tax values at cost. Each of the three is
    ''' assigned and marked dirty on its own.
    ''' </summary>
    Public Property NetStkValueatCost() As Double
        Get
            If Not IsAffected Then
                Return m_NetStkValueatCost
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_NetStkValueatCost") Then Throw New ExpressionFoundException("NetStkValueatCost")
                m_NetStkValueatCost = value
                DirtyFields("NetStkValueatCost") = "NetStkValueatCost"
                AssignmentParams("@param_NetStkValueatCost") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' NetStkValueatSale follows the same rule as NetStkValueatCost: a stored value that is never
    ''' recomputed in this class.
    ''' </summary>
    Public Property NetStkValueatSale() As Double
        Get
            If Not IsAffected Then
                Return m_NetStkValueatSale
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_NetStkValueatSale") Then Throw New ExpressionFoundException("NetStkValueatSale")
                m_NetStkValueatSale = value
                DirtyFields("NetStkValueatSale") = "NetStkValueatSale"
                AssignmentParams("@param_NetStkValueatSale") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    Public Property NetStkValueatPurchase() As Double
        Get
            If Not IsAffected Then
                Return m_NetStkValueatPurchase
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_NetStkValueatPurchase") Then Throw New ExpressionFoundException("NetStkValueatPurchase")
                m_NetStkValueatPurchase = value
                DirtyFields("NetStkValueatPurchase") = "NetStkValueatPurchase"
                AssignmentParams("@param_NetStkValueatPurchase") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' RackCode is an Int32 and has no link to SubLocation or LocationId in this class.
    ''' </summary>
    Public Property RackCode() As Int32
        Get
            If Not IsAffected Then
                Return m_RackCode
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RackCode") Then Throw New ExpressionFoundException("RackCode")
                m_RackCode = value
                DirtyFields("RackCode") = "RackCode"
                AssignmentParams("@param_RackCode") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TempFreeStock and TempDisStock are separate from FreeStock and DisStock. Moving quantities
    ''' between them is left to calling code.
    ''' </summary>
    Public Property TempFreeStock() As Double
        Get
            If Not IsAffected Then
                Return m_TempFreeStock
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TempFreeStock") Then Throw New ExpressionFoundException("TempFreeStock")
                m_TempFreeStock = value
                DirtyFields("TempFreeStock") = "TempFreeStock"
                AssignmentParams("@param_TempFreeStock") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TempDisStock changes only through its own setter. Assigning DisStock leaves it untouched.
    ''' </summary>
    Public Property TempDisStock() As Double
        Get
            If Not IsAffected Then
                Return m_TempDisStock
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TempDisStock") Then Throw New ExpressionFoundException("TempDisStock")
                m_TempDisStock = value
                DirtyFields("TempDisStock") = "TempDisStock"
                AssignmentParams("@param_TempDisStock") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' BatchId is a separate Int32 column from BatchCode, WebBatchCode and AlphaBatchID. Nothing
    ''' here keeps any of them in step, and each is dirtied only when assigned itself.
    ''' </summary>
    Public Property BatchId() As Int32
        Get
            If Not IsAffected Then
                Return m_BatchId
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchId") Then Throw New ExpressionFoundException("BatchId")
                m_BatchId = value
                DirtyFields("BatchId") = "BatchId"
                AssignmentParams("@param_BatchId") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' StockistPrice is stored beside SalePrice, RetailPrice and MRP, with no ordering check among
    ''' them.
    ''' </summary>
    Public Property StockistPrice() As Double
        Get
            If Not IsAffected Then
                Return m_StockistPrice
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_StockistPrice") Then Throw New ExpressionFoundException("StockistPrice")
                m_StockistPrice = value
                DirtyFields("StockistPrice") = "StockistPrice"
                AssignmentParams("@param_StockistPrice") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' BatchLockType is an Int32 stored as given. Neither it nor IsLocked affects whether the
    ''' setters accept values.
    ''' </summary>
    Public Property BatchLockType() As Int32
        Get
            If Not IsAffected Then
                Return m_BatchLockType
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchLockType") Then Throw New ExpressionFoundException("BatchLockType")
                m_BatchLockType = value
                DirtyFields("BatchLockType") = "BatchLockType"
                AssignmentParams("@param_BatchLockType") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Attribute1 to Attribute5 are free-text columns that may be Nothing. Each has its own key, so
    ''' an expression pending on one does not block assignments to the others.
    ''' </summary>
    Public Property Attribute1() As String
        Get
            If Not IsAffected Then
                Return m_Attribute1
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Attribute1") Then Throw New ExpressionFoundException("Attribute1")
                m_Attribute1 = value
                DirtyFields("Attribute1") = "Attribute1"
                AssignmentParams("@param_Attribute1") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    Public Property Attribute2() As String
        Get
            If Not IsAffected Then
                Return m_Attribute2
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Attribute2") Then Throw New ExpressionFoundException("Attribute2")
                m_Attribute2 = value
                DirtyFields("Attribute2") = "Attribute2"
                AssignmentParams("@param_Attribute2") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Attribute3 is loaded through the Object-to-String conversion, so a numeric column would
    ''' arrive as its text form.
    ''' </summary>
    Public Property Attribute3() As String
        Get
            If Not IsAffected Then
                Return m_Attribute3
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Attribute3") Then Throw New ExpressionFoundException("Attribute3")
                m_Attribute3 = value
                DirtyFields("Attribute3") = "Attribute3"
                AssignmentParams("@param_Attribute3") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Attribute4 is marked dirty on every assignment, even when the text is unchanged.
    ''' </summary>
    Public Property Attribute4() As String
        Get
            If Not IsAffected Then
                Return m_Attribute4
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Attribute4") Then Throw New ExpressionFoundException("Attribute4")
                m_Attribute4 = value
                DirtyFields("Attribute4") = "Attribute4"
                AssignmentParams("@param_Attribute4") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Attribute5 is the last of the free-text attribute columns, and its NULL handling matches the
    ''' others.
    ''' </summary>
    Public Property Attribute5() As String
        Get
            If Not IsAffected Then
                Return m_Attribute5
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Attribute5") Then Throw New ExpressionFoundException("Attribute5")
                m_Attribute5 = value
                DirtyFields("Attribute5") = "Attribute5"
                AssignmentParams("@param_Attribute5") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' AlphaBatchID is a String while BatchCode and BatchId are Int32. Text such as "A12" fits here
    ''' and could not be stored in those numeric fields.
    ''' </summary>
    Public Property AlphaBatchID() As String
        Get
            If Not IsAffected Then
                Return m_AlphaBatchID
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AlphaBatchID") Then Throw New ExpressionFoundException("AlphaBatchID")
                m_AlphaBatchID = value
                DirtyFields("AlphaBatchID") = "AlphaBatchID"
                AssignmentParams("@param_AlphaBatchID") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The six free-stock value and tax figures are stored separately from FreeStock. Changing
    ''' FreeStock does not update FreeStockValueatCost or its neighbours.
    ''' </summary>
    Public Property FreeStockValueatCost() As Double
        Get
            If Not IsAffected Then
                Return m_FreeStockValueatCost
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeStockValueatCost") Then Throw New ExpressionFoundException("FreeStockValueatCost")
                m_FreeStockValueatCost = value
                DirtyFields("FreeStockValueatCost") = "FreeStockValueatCost"
                AssignmentParams("@param_FreeStockValueatCost") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' FreeStockTaxatCost is independent of FreeStockValueatCost. Neither is derived from the other
    ''' here.
    ''' </summary>
    Public Property FreeStockTaxatCost() As Double
        Get
            If Not IsAffected Then
                Return m_FreeStockTaxatCost
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeStockTaxatCost") Then Throw New ExpressionFoundException("FreeStockTaxatCost")
                m_FreeStockTaxatCost = value
                DirtyFields("FreeStockTaxatCost") = "FreeStockTaxatCost"
                AssignmentParams("@param_FreeStockTaxatCost") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The property name FreeStockValueatPurchaseprice uses a lower-case "price", and the column
    ''' and keys match that exact spelling.
    ''' </summary>
    Public Property FreeStockValueatPurchaseprice() As Double
        Get
            If Not IsAffected Then
                Return m_FreeStockValueatPurchaseprice
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeStockValueatPurchaseprice") Then Throw New ExpressionFoundException("FreeStockValueatPurchaseprice")
                m_FreeStockValueatPurchaseprice = value
                DirtyFields("FreeStockValueatPurchaseprice") = "FreeStockValueatPurchaseprice"
                AssignmentParams("@param_FreeStockValueatPurchaseprice") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' FreeStockValueatSaleprice also uses a lower-case "price". A reader column spelled with
    ''' capital P would be looked up by GetOrdinal under the name given here.
    ''' </summary>
    Public Property FreeStockValueatSaleprice() As Double
        Get
            If Not IsAffected Then
                Return m_FreeStockValueatSaleprice
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeStockValueatSaleprice") Then Throw New ExpressionFoundException("FreeStockValueatSaleprice")
                m_FreeStockValueatSaleprice = value
                DirtyFields("FreeStockValueatSaleprice") = "FreeStockValueatSaleprice"
                AssignmentParams("@param_FreeStockValueatSaleprice") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' FreeStockTaxatPurchaseprice is stored as given and is not computed from PurchaseTaxCode.
    ''' </summary>
    Public Property FreeStockTaxatPurchaseprice() As Double
        Get
            If Not IsAffected Then
                Return m_FreeStockTaxatPurchaseprice
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeStockTaxatPurchaseprice") Then Throw New ExpressionFoundException("FreeStockTaxatPurchaseprice")
                m_FreeStockTaxatPurchaseprice = value
                DirtyFields("FreeStockTaxatPurchaseprice") = "FreeStockTaxatPurchaseprice"
                AssignmentParams("@param_FreeStockTaxatPurchaseprice") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    Public Property FreeStockTaxatSalePrice() As Double
        Get
            If Not IsAffected Then
                Return m_FreeStockTaxatSalePrice
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeStockTaxatSalePrice") Then Throw New ExpressionFoundException("FreeStockTaxatSalePrice")
                m_FreeStockTaxatSalePrice = value
                DirtyFields("FreeStockTaxatSalePrice") = "FreeStockTaxatSalePrice"
                AssignmentParams("@param_FreeStockTaxatSalePrice") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ReservedStock is not subtracted from Stock anywhere in this class, and no check stops it
    ''' from exceeding Stock.
    ''' </summary>
    Public Property ReservedStock() As Double
        Get
            If Not IsAffected Then
                Return m_ReservedStock
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReservedStock") Then Throw New ExpressionFoundException("ReservedStock")
                m_ReservedStock = value
                DirtyFields("ReservedStock") = "ReservedStock"
                AssignmentParams("@param_ReservedStock") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ReservedFreeStock is independent of FreeStock and ReservedStock.
    ''' </summary>
    Public Property ReservedFreeStock() As Double
        Get
            If Not IsAffected Then
                Return m_ReservedFreeStock
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReservedFreeStock") Then Throw New ExpressionFoundException("ReservedFreeStock")
                m_ReservedFreeStock = value
                DirtyFields("ReservedFreeStock") = "ReservedFreeStock"
                AssignmentParams("@param_ReservedFreeStock") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ReservedDisStock completes the reserved trio. All three reserved figures are stored values
    ''' without cross-checks.
    ''' </summary>
    Public Property ReservedDisStock() As Double
        Get
            If Not IsAffected Then
                Return m_ReservedDisStock
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReservedDisStock") Then Throw New ExpressionFoundException("ReservedDisStock")
                m_ReservedDisStock = value
                DirtyFields("ReservedDisStock") = "ReservedDisStock"
                AssignmentParams("@param_ReservedDisStock") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' StockExist is an Int32, not a Boolean. Any integer is stored, and nothing here sets it from
    ''' Stock.
    ''' </summary>
    Public Property StockExist() As Int32
        Get
            If Not IsAffected Then
                Return m_StockExist
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_StockExist") Then Throw New ExpressionFoundException("StockExist")
                m_StockExist = value
                DirtyFields("StockExist") = "StockExist"
                AssignmentParams("@param_StockExist") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' StockCorrection is an Int32 stored as given, beside the Double CountedStock and
    ''' StockDiscrepancy.
    ''' </summary>
    Public Property StockCorrection() As Int32
        Get
            If Not IsAffected Then
                Return m_StockCorrection
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_StockCorrection") Then Throw New ExpressionFoundException("StockCorrection")
                m_StockCorrection = value
                DirtyFields("StockCorrection") = "StockCorrection"
                AssignmentParams("@param_StockCorrection") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' CountedStock is stored, and assigning it does not change Stock or StockDiscrepancy.
    ''' </summary>
    Public Property CountedStock() As Double
        Get
            If Not IsAffected Then
                Return m_CountedStock
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CountedStock") Then Throw New ExpressionFoundException("CountedStock")
                m_CountedStock = value
                DirtyFields("CountedStock") = "CountedStock"
                AssignmentParams("@param_CountedStock") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' StockDiscrepancy is not computed as CountedStock minus Stock. With Stock 12 and CountedStock
    ''' 10, it still holds its loaded or assigned value rather than -2.
    ''' </summary>
    Public Property StockDiscrepancy() As Double
        Get
            If Not IsAffected Then
                Return m_StockDiscrepancy
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_StockDiscrepancy") Then Throw New ExpressionFoundException("StockDiscrepancy")
                m_StockDiscrepancy = value
                DirtyFields("StockDiscrepancy") = "StockDiscrepancy"
                AssignmentParams("@param_StockDiscrepancy") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' LooseQtyasNewBatch is a Boolean and is read through the Object-to-Boolean conversion on
    ''' load.
    ''' </summary>
    Public Property LooseQtyasNewBatch() As Boolean
        Get
            If Not IsAffected Then
                Return m_LooseQtyasNewBatch
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LooseQtyasNewBatch") Then Throw New ExpressionFoundException("LooseQtyasNewBatch")
                m_LooseQtyasNewBatch = value
                DirtyFields("LooseQtyasNewBatch") = "LooseQtyasNewBatch"
                AssignmentParams("@param_LooseQtyasNewBatch") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' WebBatchCode is an Int32 separate from BatchCode. A NULL column leaves it at 0.
    ''' </summary>
    Public Property WebBatchCode() As Int32
        Get
            If Not IsAffected Then
                Return m_WebBatchCode
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_WebBatchCode") Then Throw New ExpressionFoundException("WebBatchCode")
                m_WebBatchCode = value
                DirtyFields("WebBatchCode") = "WebBatchCode"
                AssignmentParams("@param_WebBatchCode") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' OriginalRate is not refreshed when PurchasePrice, SalePrice or Rate1 change. It keeps the
    ''' value from its own column or setter.
    ''' </summary>
    Public Property OriginalRate() As Double
        Get
            If Not IsAffected Then
                Return m_OriginalRate
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OriginalRate") Then Throw New ExpressionFoundException("OriginalRate")
                m_OriginalRate = value
                DirtyFields("OriginalRate") = "OriginalRate"
                AssignmentParams("@param_OriginalRate") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' PriceRevisionCode is an Int32 stored without validation, and no price field reads it here.
    ''' </summary>
    Public Property PriceRevisionCode() As Int32
        Get
            If Not IsAffected Then
                Return m_PriceRevisionCode
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PriceRevisionCode") Then Throw New ExpressionFoundException("PriceRevisionCode")
                m_PriceRevisionCode = value
                DirtyFields("PriceRevisionCode") = "PriceRevisionCode"
                AssignmentParams("@param_PriceRevisionCode") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' AdditionalCost is not added into ItemCost by this class, so ItemCost and AdditionalCost are
    ''' read back exactly as stored.
    ''' </summary>
    Public Property AdditionalCost() As Double
        Get
            If Not IsAffected Then
                Return m_AdditionalCost
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AdditionalCost") Then Throw New ExpressionFoundException("AdditionalCost")
                m_AdditionalCost = value
                DirtyFields("AdditionalCost") = "AdditionalCost"
                AssignmentParams("@param_AdditionalCost") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' OriginalItemCost is not copied from ItemCost when ItemCost is assigned. The two diverge only
    ''' through explicit assignments or loads.
    ''' </summary>
    Public Property OriginalItemCost() As Double
        Get
            If Not IsAffected Then
                Return m_OriginalItemCost
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OriginalItemCost") Then Throw New ExpressionFoundException("OriginalItemCost")
                m_OriginalItemCost = value
                DirtyFields("OriginalItemCost") = "OriginalItemCost"
                AssignmentParams("@param_OriginalItemCost") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ItemCostIncludesTax is a flag that no code in this class consults. ItemCost is returned
    ''' unchanged whatever its value.
    ''' </summary>
    Public Property ItemCostIncludesTax() As Boolean
        Get
            If Not IsAffected Then
                Return m_ItemCostIncludesTax
            End If
            Throw New NoCurrentBatchException
        End Get
        Set(value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ItemCostIncludesTax") Then Throw New ExpressionFoundException("ItemCostIncludesTax")
                m_ItemCostIncludesTax = value
                DirtyFields("ItemCostIncludesTax") = "ItemCostIncludesTax"
                AssignmentParams("@param_ItemCostIncludesTax") = value
            Else
                Throw New NoCurrentBatchException
            End If
        End Set
    End Property

    '''<summary>
    ''' Used to create a new Batch wrapper
    '''</summary>
    ''' <param name="Connection">Represents a System.Data.IDbConnection object.</param>
    ''' <param name="Transaction">Represents a System.Data.IDbTransaction object.</param>
    Protected Sub New(Connection As IDbConnection, Optional Transaction As IDbTransaction = Nothing)
        ' The base constructor runs first and receives the connection and the optional
        ' transaction. The table name is assigned only after it returns.
        MyBase.New(Connection, Transaction)
        ' Table is set after MyBase.New, so anything the base constructor does cannot yet see
        ' "Batches" as this object's table. Derived classes inherit this value unless they assign
        ' Table again.
        Table = "Batches"
    End Sub

    ''' <summary>
    ''' This overload passes a condition and a lock flag through to GenericWrapper. IsLockRequired
    ''' defaults to False, and the transaction defaults to Nothing.
    ''' </summary>
    Protected Sub New(Condition As String, Connection As IDbConnection, Optional Transaction As IDbTransaction = Nothing, Optional IsLockRequired As Boolean = False)
        ' Condition, Transaction and IsLockRequired go to the base constructor unchanged; this
        ' class does not inspect Condition.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' As in the other constructor, "Batches" is assigned only after the base constructor has
        ' finished.
        Table = "Batches"
    End Sub

    ''' <summary>
    ''' Copies one reader row into the backing fields, bypassing the setters. Loading therefore
    ''' neither checks IsAffected nor marks DirtyFields nor fills AssignmentParams. Being
    ''' Overridable, a derived class can replace it, or call it and then read extra columns. The
    ''' reader must already be positioned on a row and must expose every column named below.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(Reader As IDataReader)
        ' Any failure inside the block, such as a missing column or a failed conversion, stops the
        ' copy at that column. Fields read before it keep their new values and the rest keep their
        ' old ones.
        Try
            ' Each column is tested for DBNull before reading. A NULL leaves the field as it was,
            ' so when the same object reads a second row, a column that is NULL there keeps the
            ' first row's value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchCode")) Then
                ' GetValue returns an Object that Visual Basic converts implicitly to the field
                ' type. An Int32 field fed a value of 7.5 becomes 8, and one fed 6.5 becomes 6,
                ' because the conversion rounds to even.
                m_BatchCode = Reader.GetValue(Reader.GetOrdinal("BatchCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
                ' GetOrdinal is called twice per column, once for the NULL test and once for the
                ' read. Both calls use the same literal name, which must exist in the result set
                ' or GetOrdinal raises an exception.
                m_ProductCode = Reader.GetValue(Reader.GetOrdinal("ProductCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Stock")) Then
                ' A numeric column value is widened or converted to Double. A stored 12 arrives as
                ' 12.0 and a stored 2.25 stays 2.25.
                m_Stock = Reader.GetValue(Reader.GetOrdinal("Stock"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStock")) Then
                m_FreeStock = Reader.GetValue(Reader.GetOrdinal("FreeStock"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DisStock")) Then
                m_DisStock = Reader.GetValue(Reader.GetOrdinal("DisStock"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TemporaryStock")) Then
                m_TemporaryStock = Reader.GetValue(Reader.GetOrdinal("TemporaryStock"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DCTemporaryStock")) Then
                m_DCTemporaryStock = Reader.GetValue(Reader.GetOrdinal("DCTemporaryStock"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GodownStock")) Then
                m_GodownStock = Reader.GetValue(Reader.GetOrdinal("GodownStock"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("VanStock")) Then
                m_VanStock = Reader.GetValue(Reader.GetOrdinal("VanStock"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchDescription")) Then
                ' The column value is converted to String, so a non-text column would arrive as
                ' its text form rather than raising an error.
                m_BatchDescription = Reader.GetValue(Reader.GetOrdinal("BatchDescription"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryDate")) Then
                ' The value is converted to DateTime. A column that is not a date type would need
                ' a convertible value, and otherwise the conversion fails and stops the copy here.
                m_ExpiryDate = Reader.GetValue(Reader.GetOrdinal("ExpiryDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxCode")) Then
                m_PurchaseTaxCode = Reader.GetValue(Reader.GetOrdinal("PurchaseTaxCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice")) Then
                m_PurchasePrice = Reader.GetValue(Reader.GetOrdinal("PurchasePrice"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseUnit")) Then
                m_PurchaseUnit = Reader.GetValue(Reader.GetOrdinal("PurchaseUnit"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesTaxCode")) Then
                m_SalesTaxCode = Reader.GetValue(Reader.GetOrdinal("SalesTaxCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalePrice")) Then
                m_SalePrice = Reader.GetValue(Reader.GetOrdinal("SalePrice"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SaleUnit")) Then
                m_SaleUnit = Reader.GetValue(Reader.GetOrdinal("SaleUnit"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then
                m_MRP = Reader.GetValue(Reader.GetOrdinal("MRP"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxAmount")) Then
                m_TaxAmount = Reader.GetValue(Reader.GetOrdinal("TaxAmount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SurchargeBeforeTax")) Then
                m_SurchargeBeforeTax = Reader.GetValue(Reader.GetOrdinal("SurchargeBeforeTax"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SurchargeAfterTax")) Then
                m_SurchargeAfterTax = Reader.GetValue(Reader.GetOrdinal("SurchargeAfterTax"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ItemCost")) Then
                m_ItemCost = Reader.GetValue(Reader.GetOrdinal("ItemCost"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Margin")) Then
                m_Margin = Reader.GetValue(Reader.GetOrdinal("Margin"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MarginOnCost")) Then
                m_MarginOnCost = Reader.GetValue(Reader.GetOrdinal("MarginOnCost"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MarginOnSale")) Then
                m_MarginOnSale = Reader.GetValue(Reader.GetOrdinal("MarginOnSale"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MarginWithoutFreeOnCost")) Then
                m_MarginWithoutFreeOnCost = Reader.GetValue(Reader.GetOrdinal("MarginWithoutFreeOnCost"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MarginWithoutFreeOnSale")) Then
                m_MarginWithoutFreeOnSale = Reader.GetValue(Reader.GetOrdinal("MarginWithoutFreeOnSale"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PreviousMargin")) Then
                m_PreviousMargin = Reader.GetValue(Reader.GetOrdinal("PreviousMargin"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
                ' SupplierCode is converted to String even if the column holds a number, matching
                ' the String type of the field.
                m_SupplierCode = Reader.GetValue(Reader.GetOrdinal("SupplierCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceNumber")) Then
                m_InvoiceNumber = Reader.GetValue(Reader.GetOrdinal("InvoiceNumber"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceDate")) Then
                m_InvoiceDate = Reader.GetValue(Reader.GetOrdinal("InvoiceDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrnNumber")) Then
                m_GrnNumber = Reader.GetValue(Reader.GetOrdinal("GrnNumber"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrnDate")) Then
                m_GrnDate = Reader.GetValue(Reader.GetOrdinal("GrnDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate1")) Then
                m_Rate1 = Reader.GetValue(Reader.GetOrdinal("Rate1"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate2")) Then
                m_Rate2 = Reader.GetValue(Reader.GetOrdinal("Rate2"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ConsumerOffer")) Then
                ' The Object-to-Boolean conversion maps a numeric 0 to False and any other number
                ' to True, and parses the texts "True" and "False".
                m_ConsumerOffer = Reader.GetValue(Reader.GetOrdinal("ConsumerOffer"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OfferDescription")) Then
                m_OfferDescription = Reader.GetValue(Reader.GetOrdinal("OfferDescription"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastReceivedDate")) Then
                m_LastReceivedDate = Reader.GetValue(Reader.GetOrdinal("LastReceivedDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastSaleDate")) Then
                m_LastSaleDate = Reader.GetValue(Reader.GetOrdinal("LastSaleDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FirstRecivedDate")) Then
                m_FirstRecivedDate = Reader.GetValue(Reader.GetOrdinal("FirstRecivedDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FirstSoldDate")) Then
                m_FirstSoldDate = Reader.GetValue(Reader.GetOrdinal("FirstSoldDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExciseDuty")) Then
                m_ExciseDuty = Reader.GetValue(Reader.GetOrdinal("ExciseDuty"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RetailPrice")) Then
                m_RetailPrice = Reader.GetValue(Reader.GetOrdinal("RetailPrice"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RetailMargin")) Then
                m_RetailMargin = Reader.GetValue(Reader.GetOrdinal("RetailMargin"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ManufacturingDate")) Then
                m_ManufacturingDate = Reader.GetValue(Reader.GetOrdinal("ManufacturingDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LocationId")) Then
                m_LocationId = Reader.GetValue(Reader.GetOrdinal("LocationId"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SubLocation")) Then
                m_SubLocation = Reader.GetValue(Reader.GetOrdinal("SubLocation"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsLocked")) Then
                ' IsLocked is loaded like any other column. Loading a locked row does not stop
                ' later setters from changing the in-memory values.
                m_IsLocked = Reader.GetValue(Reader.GetOrdinal("IsLocked"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ConvFactor")) Then
                ' ConvFactor goes through the rounding Int32 conversion, so a column value of 2.5
                ' becomes 2.
                m_ConvFactor = Reader.GetValue(Reader.GetOrdinal("ConvFactor"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FSF")) Then
                m_FSF = Reader.GetValue(Reader.GetOrdinal("FSF"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CSTStkValue")) Then
                m_CSTStkValue = Reader.GetValue(Reader.GetOrdinal("CSTStkValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrsStkValueatCost")) Then
                m_GrsStkValueatCost = Reader.GetValue(Reader.GetOrdinal("GrsStkValueatCost"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrsStkValueatSale")) Then
                m_GrsStkValueatSale = Reader.GetValue(Reader.GetOrdinal("GrsStkValueatSale"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrsStkValueatPurchase")) Then
                m_GrsStkValueatPurchase = Reader.GetValue(Reader.GetOrdinal("GrsStkValueatPurchase"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxStkValueatCost")) Then
                m_TaxStkValueatCost = Reader.GetValue(Reader.GetOrdinal("TaxStkValueatCost"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxStkValueatSale")) Then
                m_TaxStkValueatSale = Reader.GetValue(Reader.GetOrdinal("TaxStkValueatSale"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxStkValueatPurchase")) Then
                m_TaxStkValueatPurchase = Reader.GetValue(Reader.GetOrdinal("TaxStkValueatPurchase"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("NetStkValueatCost")) Then
                m_NetStkValueatCost = Reader.GetValue(Reader.GetOrdinal("NetStkValueatCost"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("NetStkValueatSale")) Then
                m_NetStkValueatSale = Reader.GetValue(Reader.GetOrdinal("NetStkValueatSale"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("NetStkValueatPurchase")) Then
                m_NetStkValueatPurchase = Reader.GetValue(Reader.GetOrdinal("NetStkValueatPurchase"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RackCode")) Then
                m_RackCode = Reader.GetValue(Reader.GetOrdinal("RackCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TempFreeStock")) Then
                m_TempFreeStock = Reader.GetValue(Reader.GetOrdinal("TempFreeStock"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TempDisStock")) Then
                m_TempDisStock = Reader.GetValue(Reader.GetOrdinal("TempDisStock"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchId")) Then
                ' BatchId is read after BatchCode and independently of it; a NULL BatchId keeps
                ' its previous value even when BatchCode is present.
                m_BatchId = Reader.GetValue(Reader.GetOrdinal("BatchId"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("StockistPrice")) Then
                m_StockistPrice = Reader.GetValue(Reader.GetOrdinal("StockistPrice"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchLockType")) Then
                m_BatchLockType = Reader.GetValue(Reader.GetOrdinal("BatchLockType"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Attribute1")) Then
                m_Attribute1 = Reader.GetValue(Reader.GetOrdinal("Attribute1"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Attribute2")) Then
                m_Attribute2 = Reader.GetValue(Reader.GetOrdinal("Attribute2"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Attribute3")) Then
                m_Attribute3 = Reader.GetValue(Reader.GetOrdinal("Attribute3"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Attribute4")) Then
                m_Attribute4 = Reader.GetValue(Reader.GetOrdinal("Attribute4"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Attribute5")) Then
                m_Attribute5 = Reader.GetValue(Reader.GetOrdinal("Attribute5"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AlphaBatchID")) Then
                ' AlphaBatchID is converted to String, so a numeric value would arrive as text.
                m_AlphaBatchID = Reader.GetValue(Reader.GetOrdinal("AlphaBatchID"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStockValueatCost")) Then
                m_FreeStockValueatCost = Reader.GetValue(Reader.GetOrdinal("FreeStockValueatCost"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStockTaxatCost")) Then
                m_FreeStockTaxatCost = Reader.GetValue(Reader.GetOrdinal("FreeStockTaxatCost"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStockValueatPurchaseprice")) Then
                m_FreeStockValueatPurchaseprice = Reader.GetValue(Reader.GetOrdinal("FreeStockValueatPurchaseprice"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStockValueatSaleprice")) Then
                m_FreeStockValueatSaleprice = Reader.GetValue(Reader.GetOrdinal("FreeStockValueatSaleprice"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStockTaxatPurchaseprice")) Then
                m_FreeStockTaxatPurchaseprice = Reader.GetValue(Reader.GetOrdinal("FreeStockTaxatPurchaseprice"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStockTaxatSalePrice")) Then
                m_FreeStockTaxatSalePrice = Reader.GetValue(Reader.GetOrdinal("FreeStockTaxatSalePrice"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReservedStock")) Then
                ' ReservedStock and the other reserved figures are read one at a time. A failure
                ' on a later column leaves these already updated.
                m_ReservedStock = Reader.GetValue(Reader.GetOrdinal("ReservedStock"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReservedFreeStock")) Then
                m_ReservedFreeStock = Reader.GetValue(Reader.GetOrdinal("ReservedFreeStock"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReservedDisStock")) Then
                m_ReservedDisStock = Reader.GetValue(Reader.GetOrdinal("ReservedDisStock"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("StockExist")) Then
                m_StockExist = Reader.GetValue(Reader.GetOrdinal("StockExist"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("StockCorrection")) Then
                m_StockCorrection = Reader.GetValue(Reader.GetOrdinal("StockCorrection"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CountedStock")) Then
                m_CountedStock = Reader.GetValue(Reader.GetOrdinal("CountedStock"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("StockDiscrepancy")) Then
                m_StockDiscrepancy = Reader.GetValue(Reader.GetOrdinal("StockDiscrepancy"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LooseQtyasNewBatch")) Then
                m_LooseQtyasNewBatch = Reader.GetValue(Reader.GetOrdinal("LooseQtyasNewBatch"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("WebBatchCode")) Then
                m_WebBatchCode = Reader.GetValue(Reader.GetOrdinal("WebBatchCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OriginalRate")) Then
                m_OriginalRate = Reader.GetValue(Reader.GetOrdinal("OriginalRate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PriceRevisionCode")) Then
                m_PriceRevisionCode = Reader.GetValue(Reader.GetOrdinal("PriceRevisionCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AdditionalCost")) Then
                m_AdditionalCost = Reader.GetValue(Reader.GetOrdinal("AdditionalCost"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OriginalItemCost")) Then
                m_OriginalItemCost = Reader.GetValue(Reader.GetOrdinal("OriginalItemCost"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ItemCostIncludesTax")) Then
                ' This is the final column read. After it, every field whose column was non-NULL
                ' holds the row's value.
                m_ItemCostIncludesTax = Reader.GetValue(Reader.GetOrdinal("ItemCostIncludesTax"))
            End If
        Catch ex As Exception
            ' The exception is rethrown with Throw ex, so callers see the same exception object
            ' and type, but its stack trace now starts in this method rather than at the failing
            ' reader call.
            Throw ex
        End Try
    End Sub

End Class
