<Serializable()> _
    Public MustInherit Class GenericMonthEndExpiryBatch
    Inherits GenericWrapper

#Region "Private Members"
    ''' <summary>
    ''' Backing field for MonthOfStatistics. Until a set or a non-null column fills it, it holds the
    ''' Date default, midnight on 1 January of year 1, and a DBNull column on load leaves that
    ''' default in place.
    ''' </summary>
    Private m_MonthOfStatistics As Date
    ''' <summary>
    ''' Backing field for BatchCode. It stays 0 until set or loaded, so a 0 read from the property
    ''' cannot be told apart from a column that was DBNull.
    ''' </summary>
    Private m_BatchCode As Integer
    ''' <summary>
    ''' Backing field for ProductCode. Like BatchCode, it is an Integer with a 0 default that a
    ''' DBNull column does not change.
    ''' </summary>
    Private m_ProductCode As Integer
    ''' <summary>
    ''' m_Stock through m_VanStock are Doubles that start at 0.0. Each is written only by its own
    ''' setter or by the column of the same name in SetFieldValuesToFieldMembers.
    ''' </summary>
    Private m_Stock As Double
    Private m_FreeStock As Double
    Private m_DisStock As Double
    Private m_TemporaryStock As Double
    Private m_DCTemporaryStock As Double
    Private m_GodownStock As Double
    Private m_VanStock As Double
    ''' <summary>
    ''' A String field, so it is Nothing rather than an empty string until a set or a non-null
    ''' BatchDescription column gives it a value.
    ''' </summary>
    Private m_BatchDescription As String
    ''' <summary>
    ''' Backing field for ExpiryDate. No code here compares it with MonthOfStatistics or the current
    ''' date; it is stored and returned as given.
    ''' </summary>
    Private m_ExpiryDate As Date
    ''' <summary>
    ''' Tax codes in this class are Integers, while prices and units are Doubles, so PurchaseTaxCode
    ''' and SalesTaxCode are rounded on load if their columns hold fractions.
    ''' </summary>
    Private m_PurchaseTaxCode As Integer
    Private m_PurchasePrice As Double
    Private m_PurchaseUnit As Double
    Private m_SalesTaxCode As Integer
    Private m_SalePrice As Double
    Private m_SaleUnit As Double
    Private m_MRP As Double
    ''' <summary>
    ''' m_TaxAmount through m_PreviousMargin are independent stored Doubles. Nothing in this class
    ''' derives any one of them from the prices or from the others.
    ''' </summary>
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
    ''' <summary>
    ''' SupplierCode and InvoiceNumber are kept as Strings. The loader converts whatever the column
    ''' holds with CType, so a numeric column value still arrives as text.
    ''' </summary>
    Private m_SupplierCode As String
    Private m_InvoiceNumber As String
    ''' <summary>
    ''' InvoiceDate and GrnDate hold the Date default until loaded or set. A DBNull column keeps
    ''' that default rather than producing Nothing.
    ''' </summary>
    Private m_InvoiceDate As Date
    Private m_GrnNumber As Integer
    Private m_GrnDate As Date
    ''' <summary>
    ''' Rate1 and Rate2 are plain Doubles with no defined relation to each other or to the price
    ''' fields in this class.
    ''' </summary>
    Private m_Rate1 As Double
    Private m_Rate2 As Double
    ''' <summary>
    ''' A Boolean that is False by default. A DBNull ConsumerOffer column therefore reads back as
    ''' False.
    ''' </summary>
    Private m_ConsumerOffer As Boolean
    Private m_OfferDescription As String
    ''' <summary>
    ''' The four received and sold dates are stored independently. No ordering, such as first before
    ''' last, is enforced between them.
    ''' </summary>
    Private m_LastReceivedDate As Date
    Private m_LastSaleDate As Date
    Private m_FirstRecivedDate As Date
    Private m_FirstSoldDate As Date
    ''' <summary>
    ''' ExciseDuty, RetailPrice and RetailMargin are stored Doubles. None is recomputed when another
    ''' property changes.
    ''' </summary>
    Private m_ExciseDuty As Double
    Private m_RetailPrice As Double
    Private m_RetailMargin As Double
    Private m_ManufacturingDate As Date
    ''' <summary>
    ''' LocationId is an Integer with a 0 default. SubLocation, the next field, is a separate String
    ''' that starts as Nothing.
    ''' </summary>
    Private m_LocationId As Integer
    Private m_SubLocation As String
    ''' <summary>
    ''' Holds the IsLocked column value only. No accessor in this class reads it, so it does not
    ''' block gets or sets.
    ''' </summary>
    Private m_IsLocked As Boolean
    ''' <summary>
    ''' An Integer, so a fractional ConvFactor column value is rounded by CType on load instead of
    ''' being kept.
    ''' </summary>
    Private m_ConvFactor As Integer
    Private m_FSF As Double
    ''' <summary>
    ''' CSTStkValue and the nine Grs, Tax and Net stock value fields are stored Doubles. Nothing in
    ''' this class adds or multiplies them from Stock or the prices.
    ''' </summary>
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
    ''' <summary>
    ''' Backing field for GenBatchCode. It is an Integer separate from m_BatchCode, and neither
    ''' value is checked against the other.
    ''' </summary>
    Private m_GenBatchCode As Integer
    ''' <summary>
    ''' The adjustment and reference fields are Strings except ReferenceDate. All four are loaded
    ''' and set independently of one another.
    ''' </summary>
    Private m_AdjustmentType As String
    Private m_ReferenceNumber As String
    Private m_ReferenceDate As Date
    Private m_ReferenceType As String
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' Getter and setter share one guard. Both throw NoCurrentMonthEndExpiryBatchException while
    ''' the inherited IsAffected is True, so a caller has to check that flag before touching any
    ''' property of this class.
    ''' </summary>
    Public Property MonthOfStatistics() As Date
        Get
            ' The IsAffected test comes first in every accessor, and the getter returns the field
            ' only when the flag is False.
            If Not Me.IsAffected Then
                Return m_MonthOfStatistics
            Else
                ' The read fails with an exception instead of returning the field's last value, so
                ' a stale value cannot be used while IsAffected is set.
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Date)
            ' The setter repeats the IsAffected guard before looking at ExpressionParams. With
            ' IsAffected True it throws NoCurrentMonthEndExpiryBatchException even when an
            ' expression for this column also exists.
            If Not Me.IsAffected Then
                ' A column takes either a plain value or an expression, never both. The key
                ' checked is the same "@param_" name under which the value would be stored in
                ' AssignmentParams.
                If Me.ExpressionParams.ContainsKey("@param_MonthOfStatistics") Then
                    ' Throwing here leaves m_MonthOfStatistics, DirtyFields and AssignmentParams
                    ' untouched, so a rejected set changes no state.
                    Throw New ExpressionFoundException("MonthOfStatistics")
                Else
                    ' Field, dirty mark and parameter are written together. Setting a Date d
                    ' stores d here, adds the MonthOfStatistics entry to DirtyFields and puts d
                    ' under "@param_MonthOfStatistics".
                    m_MonthOfStatistics = Value
                    ' DirtyFields is written by key, with the property name as both key and value.
                    ' It records which columns were set, not what they were set to.
                    Me.DirtyFields("MonthOfStatistics") = "MonthOfStatistics"
                    ' The value itself is recorded in AssignmentParams under the parameter name.
                    ' The field above only serves later getter calls on this object.
                    Me.AssignmentParams("@param_MonthOfStatistics") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    Public Property BatchCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_BatchCode
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                ' An existing "@param_BatchCode" entry in ExpressionParams makes this set throw
                ' ExpressionFoundException("BatchCode") before anything is stored.
                If Me.ExpressionParams.ContainsKey("@param_BatchCode") Then
                    Throw New ExpressionFoundException("BatchCode")
                Else
                    m_BatchCode = Value
                    Me.DirtyFields("BatchCode") = "BatchCode"
                    Me.AssignmentParams("@param_BatchCode") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A value set here and a value loaded by SetFieldValuesToFieldMembers land in the same field.
    ''' Only the value set here appears in DirtyFields and AssignmentParams.
    ''' </summary>
    Public Property ProductCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_ProductCode
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ProductCode") Then
                    Throw New ExpressionFoundException("ProductCode")
                Else
                    m_ProductCode = Value
                    Me.DirtyFields("ProductCode") = "ProductCode"
                    Me.AssignmentParams("@param_ProductCode") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    Public Property Stock() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Stock
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Stock") Then
                    Throw New ExpressionFoundException("Stock")
                Else
                    m_Stock = Value
                    Me.DirtyFields("Stock") = "Stock"
                    Me.AssignmentParams("@param_Stock") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' FreeStock is kept apart from Stock, and nothing here adds the two, so any total has to be
    ''' formed by callers.
    ''' </summary>
    Public Property FreeStock() As Double
        Get
            If Not Me.IsAffected Then
                Return m_FreeStock
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_FreeStock") Then
                    Throw New ExpressionFoundException("FreeStock")
                Else
                    m_FreeStock = Value
                    Me.DirtyFields("FreeStock") = "FreeStock"
                    Me.AssignmentParams("@param_FreeStock") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Reading DisStock while IsAffected is True throws instead of returning 0, just as every other
    ''' getter in the class does.
    ''' </summary>
    Public Property DisStock() As Double
        Get
            If Not Me.IsAffected Then
                Return m_DisStock
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DisStock") Then
                    Throw New ExpressionFoundException("DisStock")
                Else
                    m_DisStock = Value
                    Me.DirtyFields("DisStock") = "DisStock"
                    Me.AssignmentParams("@param_DisStock") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' TemporaryStock accepts any Double, negative values included. The setter does no range check
    ''' before recording it.
    ''' </summary>
    Public Property TemporaryStock() As Double
        Get
            If Not Me.IsAffected Then
                Return m_TemporaryStock
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TemporaryStock") Then
                    Throw New ExpressionFoundException("TemporaryStock")
                Else
                    m_TemporaryStock = Value
                    Me.DirtyFields("TemporaryStock") = "TemporaryStock"
                    Me.AssignmentParams("@param_TemporaryStock") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' DCTemporaryStock is a separate column from TemporaryStock. Setting one leaves the other's
    ''' field, dirty mark and parameter unchanged.
    ''' </summary>
    Public Property DCTemporaryStock() As Double
        Get
            If Not Me.IsAffected Then
                Return m_DCTemporaryStock
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DCTemporaryStock") Then
                    Throw New ExpressionFoundException("DCTemporaryStock")
                Else
                    m_DCTemporaryStock = Value
                    Me.DirtyFields("DCTemporaryStock") = "DCTemporaryStock"
                    Me.AssignmentParams("@param_DCTemporaryStock") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    Public Property GodownStock() As Double
        Get
            If Not Me.IsAffected Then
                Return m_GodownStock
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_GodownStock") Then
                    Throw New ExpressionFoundException("GodownStock")
                Else
                    m_GodownStock = Value
                    Me.DirtyFields("GodownStock") = "GodownStock"
                    Me.AssignmentParams("@param_GodownStock") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Setting VanStock to 0 still marks the column dirty and records 0, because the setter never
    ''' compares the new value with the current one.
    ''' </summary>
    Public Property VanStock() As Double
        Get
            If Not Me.IsAffected Then
                Return m_VanStock
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_VanStock") Then
                    Throw New ExpressionFoundException("VanStock")
                Else
                    m_VanStock = Value
                    Me.DirtyFields("VanStock") = "VanStock"
                    Me.AssignmentParams("@param_VanStock") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The setter does no null or length check, so Nothing is accepted and stored as Nothing in
    ''' both the field and AssignmentParams.
    ''' </summary>
    Public Property BatchDescription() As String
        Get
            If Not Me.IsAffected Then
                Return m_BatchDescription
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_BatchDescription") Then
                    Throw New ExpressionFoundException("BatchDescription")
                Else
                    m_BatchDescription = Value
                    Me.DirtyFields("BatchDescription") = "BatchDescription"
                    Me.AssignmentParams("@param_BatchDescription") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' No range check applies. A date earlier than MonthOfStatistics, or the Date default itself,
    ''' is stored and recorded as given.
    ''' </summary>
    Public Property ExpiryDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_ExpiryDate
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ExpiryDate") Then
                    Throw New ExpressionFoundException("ExpiryDate")
                Else
                    m_ExpiryDate = Value
                    Me.DirtyFields("ExpiryDate") = "ExpiryDate"
                    Me.AssignmentParams("@param_ExpiryDate") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The Integer tax code is stored as given. Nothing here checks it against any list of valid
    ''' codes.
    ''' </summary>
    Public Property PurchaseTaxCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_PurchaseTaxCode
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_PurchaseTaxCode") Then
                    Throw New ExpressionFoundException("PurchaseTaxCode")
                Else
                    m_PurchaseTaxCode = Value
                    Me.DirtyFields("PurchaseTaxCode") = "PurchaseTaxCode"
                    Me.AssignmentParams("@param_PurchaseTaxCode") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    Public Property PurchasePrice() As Double
        Get
            If Not Me.IsAffected Then
                Return m_PurchasePrice
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_PurchasePrice") Then
                    Throw New ExpressionFoundException("PurchasePrice")
                Else
                    m_PurchasePrice = Value
                    Me.DirtyFields("PurchasePrice") = "PurchasePrice"
                    Me.AssignmentParams("@param_PurchasePrice") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' PurchaseUnit is a Double with the standard guards. It is not linked to ConvFactor or
    ''' SaleUnit in this class.
    ''' </summary>
    Public Property PurchaseUnit() As Double
        Get
            If Not Me.IsAffected Then
                Return m_PurchaseUnit
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_PurchaseUnit") Then
                    Throw New ExpressionFoundException("PurchaseUnit")
                Else
                    m_PurchaseUnit = Value
                    Me.DirtyFields("PurchaseUnit") = "PurchaseUnit"
                    Me.AssignmentParams("@param_PurchaseUnit") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' SalesTaxCode is stored separately from PurchaseTaxCode. Setting one does not copy it to the
    ''' other.
    ''' </summary>
    Public Property SalesTaxCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_SalesTaxCode
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SalesTaxCode") Then
                    Throw New ExpressionFoundException("SalesTaxCode")
                Else
                    m_SalesTaxCode = Value
                    Me.DirtyFields("SalesTaxCode") = "SalesTaxCode"
                    Me.AssignmentParams("@param_SalesTaxCode") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Changing SalePrice does not recompute Margin, MarginOnCost, MarginOnSale or any stock value;
    ''' those keep whatever was loaded or set.
    ''' </summary>
    Public Property SalePrice() As Double
        Get
            If Not Me.IsAffected Then
                Return m_SalePrice
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SalePrice") Then
                    Throw New ExpressionFoundException("SalePrice")
                Else
                    m_SalePrice = Value
                    Me.DirtyFields("SalePrice") = "SalePrice"
                    Me.AssignmentParams("@param_SalePrice") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' SaleUnit is a stored Double with no check against PurchaseUnit or ConvFactor.
    ''' </summary>
    Public Property SaleUnit() As Double
        Get
            If Not Me.IsAffected Then
                Return m_SaleUnit
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SaleUnit") Then
                    Throw New ExpressionFoundException("SaleUnit")
                Else
                    m_SaleUnit = Value
                    Me.DirtyFields("SaleUnit") = "SaleUnit"
                    Me.AssignmentParams("@param_SaleUnit") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' MRP is stored and recorded like the other Doubles. No comparison with SalePrice or
    ''' RetailPrice is made here.
    ''' </summary>
    Public Property MRP() As Double
        Get
            If Not Me.IsAffected Then
                Return m_MRP
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_MRP") Then
                    Throw New ExpressionFoundException("MRP")
                Else
                    m_MRP = Value
                    Me.DirtyFields("MRP") = "MRP"
                    Me.AssignmentParams("@param_MRP") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' TaxAmount is stored, not derived here from SalesTaxCode or SalePrice. A caller that changes
    ''' either of those must also set TaxAmount if it is meant to follow.
    ''' </summary>
    Public Property TaxAmount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_TaxAmount
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TaxAmount") Then
                    Throw New ExpressionFoundException("TaxAmount")
                Else
                    m_TaxAmount = Value
                    Me.DirtyFields("TaxAmount") = "TaxAmount"
                    Me.AssignmentParams("@param_TaxAmount") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' SurchargeBeforeTax and SurchargeAfterTax are independent columns. Neither setter touches the
    ''' other's field or parameter.
    ''' </summary>
    Public Property SurchargeBeforeTax() As Double
        Get
            If Not Me.IsAffected Then
                Return m_SurchargeBeforeTax
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SurchargeBeforeTax") Then
                    Throw New ExpressionFoundException("SurchargeBeforeTax")
                Else
                    m_SurchargeBeforeTax = Value
                    Me.DirtyFields("SurchargeBeforeTax") = "SurchargeBeforeTax"
                    Me.AssignmentParams("@param_SurchargeBeforeTax") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    Public Property SurchargeAfterTax() As Double
        Get
            If Not Me.IsAffected Then
                Return m_SurchargeAfterTax
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SurchargeAfterTax") Then
                    Throw New ExpressionFoundException("SurchargeAfterTax")
                Else
                    m_SurchargeAfterTax = Value
                    Me.DirtyFields("SurchargeAfterTax") = "SurchargeAfterTax"
                    Me.AssignmentParams("@param_SurchargeAfterTax") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ItemCost is stored as given. Nothing here derives it from PurchasePrice, tax or surcharges.
    ''' </summary>
    Public Property ItemCost() As Double
        Get
            If Not Me.IsAffected Then
                Return m_ItemCost
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ItemCost") Then
                    Throw New ExpressionFoundException("ItemCost")
                Else
                    m_ItemCost = Value
                    Me.DirtyFields("ItemCost") = "ItemCost"
                    Me.AssignmentParams("@param_ItemCost") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    Public Property Margin() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Margin
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Margin") Then
                    Throw New ExpressionFoundException("Margin")
                Else
                    m_Margin = Value
                    Me.DirtyFields("Margin") = "Margin"
                    Me.AssignmentParams("@param_Margin") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' MarginOnCost is not computed from ItemCost here. It only carries the value a caller or the
    ''' loaded row supplies.
    ''' </summary>
    Public Property MarginOnCost() As Double
        Get
            If Not Me.IsAffected Then
                Return m_MarginOnCost
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_MarginOnCost") Then
                    Throw New ExpressionFoundException("MarginOnCost")
                Else
                    m_MarginOnCost = Value
                    Me.DirtyFields("MarginOnCost") = "MarginOnCost"
                    Me.AssignmentParams("@param_MarginOnCost") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' MarginOnSale is likewise stored, not computed from SalePrice.
    ''' </summary>
    Public Property MarginOnSale() As Double
        Get
            If Not Me.IsAffected Then
                Return m_MarginOnSale
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_MarginOnSale") Then
                    Throw New ExpressionFoundException("MarginOnSale")
                Else
                    m_MarginOnSale = Value
                    Me.DirtyFields("MarginOnSale") = "MarginOnSale"
                    Me.AssignmentParams("@param_MarginOnSale") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Kept separate from MarginOnCost. Setting either one leaves the other's entries untouched.
    ''' </summary>
    Public Property MarginWithoutFreeOnCost() As Double
        Get
            If Not Me.IsAffected Then
                Return m_MarginWithoutFreeOnCost
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_MarginWithoutFreeOnCost") Then
                    Throw New ExpressionFoundException("MarginWithoutFreeOnCost")
                Else
                    m_MarginWithoutFreeOnCost = Value
                    Me.DirtyFields("MarginWithoutFreeOnCost") = "MarginWithoutFreeOnCost"
                    Me.AssignmentParams("@param_MarginWithoutFreeOnCost") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stored independently of MarginOnSale, with the same set and get rules.
    ''' </summary>
    Public Property MarginWithoutFreeOnSale() As Double
        Get
            If Not Me.IsAffected Then
                Return m_MarginWithoutFreeOnSale
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_MarginWithoutFreeOnSale") Then
                    Throw New ExpressionFoundException("MarginWithoutFreeOnSale")
                Else
                    m_MarginWithoutFreeOnSale = Value
                    Me.DirtyFields("MarginWithoutFreeOnSale") = "MarginWithoutFreeOnSale"
                    Me.AssignmentParams("@param_MarginWithoutFreeOnSale") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' PreviousMargin is not filled from Margin by any code here. Both are set or loaded on their
    ''' own.
    ''' </summary>
    Public Property PreviousMargin() As Double
        Get
            If Not Me.IsAffected Then
                Return m_PreviousMargin
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_PreviousMargin") Then
                    Throw New ExpressionFoundException("PreviousMargin")
                Else
                    m_PreviousMargin = Value
                    Me.DirtyFields("PreviousMargin") = "PreviousMargin"
                    Me.AssignmentParams("@param_PreviousMargin") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stored as a String. Setting an empty string records an empty string, and setting Nothing
    ''' records Nothing.
    ''' </summary>
    Public Property SupplierCode() As String
        Get
            If Not Me.IsAffected Then
                Return m_SupplierCode
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SupplierCode") Then
                    Throw New ExpressionFoundException("SupplierCode")
                Else
                    m_SupplierCode = Value
                    Me.DirtyFields("SupplierCode") = "SupplierCode"
                    Me.AssignmentParams("@param_SupplierCode") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    Public Property InvoiceNumber() As String
        Get
            If Not Me.IsAffected Then
                Return m_InvoiceNumber
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_InvoiceNumber") Then
                    Throw New ExpressionFoundException("InvoiceNumber")
                Else
                    m_InvoiceNumber = Value
                    Me.DirtyFields("InvoiceNumber") = "InvoiceNumber"
                    Me.AssignmentParams("@param_InvoiceNumber") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' InvoiceDate takes any Date. Reading it before a load or set returns the Date default, not
    ''' Nothing.
    ''' </summary>
    Public Property InvoiceDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_InvoiceDate
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_InvoiceDate") Then
                    Throw New ExpressionFoundException("InvoiceDate")
                Else
                    m_InvoiceDate = Value
                    Me.DirtyFields("InvoiceDate") = "InvoiceDate"
                    Me.AssignmentParams("@param_InvoiceDate") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' GrnNumber is an Integer. A loaded column value with a fraction is rounded on the way in.
    ''' </summary>
    Public Property GrnNumber() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_GrnNumber
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_GrnNumber") Then
                    Throw New ExpressionFoundException("GrnNumber")
                Else
                    m_GrnNumber = Value
                    Me.DirtyFields("GrnNumber") = "GrnNumber"
                    Me.AssignmentParams("@param_GrnNumber") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' GrnDate is independent of InvoiceDate. No ordering between them is checked.
    ''' </summary>
    Public Property GrnDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_GrnDate
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_GrnDate") Then
                    Throw New ExpressionFoundException("GrnDate")
                Else
                    m_GrnDate = Value
                    Me.DirtyFields("GrnDate") = "GrnDate"
                    Me.AssignmentParams("@param_GrnDate") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    Public Property Rate1() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Rate1
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Rate1") Then
                    Throw New ExpressionFoundException("Rate1")
                Else
                    m_Rate1 = Value
                    Me.DirtyFields("Rate1") = "Rate1"
                    Me.AssignmentParams("@param_Rate1") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Rate2 is independent of Rate1, so setting one marks only its own column dirty.
    ''' </summary>
    Public Property Rate2() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Rate2
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Rate2") Then
                    Throw New ExpressionFoundException("Rate2")
                Else
                    m_Rate2 = Value
                    Me.DirtyFields("Rate2") = "Rate2"
                    Me.AssignmentParams("@param_Rate2") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Setting False still marks ConsumerOffer dirty and records False. Every assignment is
    ''' recorded, even one equal to the current value.
    ''' </summary>
    Public Property ConsumerOffer() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_ConsumerOffer
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ConsumerOffer") Then
                    Throw New ExpressionFoundException("ConsumerOffer")
                Else
                    m_ConsumerOffer = Value
                    Me.DirtyFields("ConsumerOffer") = "ConsumerOffer"
                    Me.AssignmentParams("@param_ConsumerOffer") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' OfferDescription is stored regardless of ConsumerOffer. No rule here ties the text to the
    ''' flag.
    ''' </summary>
    Public Property OfferDescription() As String
        Get
            If Not Me.IsAffected Then
                Return m_OfferDescription
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_OfferDescription") Then
                    Throw New ExpressionFoundException("OfferDescription")
                Else
                    m_OfferDescription = Value
                    Me.DirtyFields("OfferDescription") = "OfferDescription"
                    Me.AssignmentParams("@param_OfferDescription") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' LastReceivedDate accepts any Date, including one earlier than FirstRecivedDate.
    ''' </summary>
    Public Property LastReceivedDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_LastReceivedDate
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_LastReceivedDate") Then
                    Throw New ExpressionFoundException("LastReceivedDate")
                Else
                    m_LastReceivedDate = Value
                    Me.DirtyFields("LastReceivedDate") = "LastReceivedDate"
                    Me.AssignmentParams("@param_LastReceivedDate") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' LastSaleDate has the same unchecked behaviour, with no comparison to FirstSoldDate.
    ''' </summary>
    Public Property LastSaleDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_LastSaleDate
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_LastSaleDate") Then
                    Throw New ExpressionFoundException("LastSaleDate")
                Else
                    m_LastSaleDate = Value
                    Me.DirtyFields("LastSaleDate") = "LastSaleDate"
                    Me.AssignmentParams("@param_LastSaleDate") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    Public Property FirstRecivedDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_FirstRecivedDate
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_FirstRecivedDate") Then
                    Throw New ExpressionFoundException("FirstRecivedDate")
                Else
                    m_FirstRecivedDate = Value
                    Me.DirtyFields("FirstRecivedDate") = "FirstRecivedDate"
                    Me.AssignmentParams("@param_FirstRecivedDate") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' FirstSoldDate is stored as given, with the same guards as the other dates.
    ''' </summary>
    Public Property FirstSoldDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_FirstSoldDate
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_FirstSoldDate") Then
                    Throw New ExpressionFoundException("FirstSoldDate")
                Else
                    m_FirstSoldDate = Value
                    Me.DirtyFields("FirstSoldDate") = "FirstSoldDate"
                    Me.AssignmentParams("@param_FirstSoldDate") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ExciseDuty is a stored Double. Setting it does not change TaxAmount or ItemCost.
    ''' </summary>
    Public Property ExciseDuty() As Double
        Get
            If Not Me.IsAffected Then
                Return m_ExciseDuty
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ExciseDuty") Then
                    Throw New ExpressionFoundException("ExciseDuty")
                Else
                    m_ExciseDuty = Value
                    Me.DirtyFields("ExciseDuty") = "ExciseDuty"
                    Me.AssignmentParams("@param_ExciseDuty") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' RetailPrice is separate from SalePrice and MRP, and no relation between them is kept here.
    ''' </summary>
    Public Property RetailPrice() As Double
        Get
            If Not Me.IsAffected Then
                Return m_RetailPrice
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_RetailPrice") Then
                    Throw New ExpressionFoundException("RetailPrice")
                Else
                    m_RetailPrice = Value
                    Me.DirtyFields("RetailPrice") = "RetailPrice"
                    Me.AssignmentParams("@param_RetailPrice") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' RetailMargin is stored, not derived here from RetailPrice and ItemCost.
    ''' </summary>
    Public Property RetailMargin() As Double
        Get
            If Not Me.IsAffected Then
                Return m_RetailMargin
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_RetailMargin") Then
                    Throw New ExpressionFoundException("RetailMargin")
                Else
                    m_RetailMargin = Value
                    Me.DirtyFields("RetailMargin") = "RetailMargin"
                    Me.AssignmentParams("@param_RetailMargin") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ManufacturingDate is not compared with ExpiryDate. Either can be set to any Date.
    ''' </summary>
    Public Property ManufacturingDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_ManufacturingDate
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ManufacturingDate") Then
                    Throw New ExpressionFoundException("ManufacturingDate")
                Else
                    m_ManufacturingDate = Value
                    Me.DirtyFields("ManufacturingDate") = "ManufacturingDate"
                    Me.AssignmentParams("@param_ManufacturingDate") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' LocationId is an Integer. A 0 is recorded like any other value when set.
    ''' </summary>
    Public Property LocationId() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_LocationId
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_LocationId") Then
                    Throw New ExpressionFoundException("LocationId")
                Else
                    m_LocationId = Value
                    Me.DirtyFields("LocationId") = "LocationId"
                    Me.AssignmentParams("@param_LocationId") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' SubLocation is free text that may be Nothing. No link to LocationId is checked.
    ''' </summary>
    Public Property SubLocation() As String
        Get
            If Not Me.IsAffected Then
                Return m_SubLocation
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SubLocation") Then
                    Throw New ExpressionFoundException("SubLocation")
                Else
                    m_SubLocation = Value
                    Me.DirtyFields("SubLocation") = "SubLocation"
                    Me.AssignmentParams("@param_SubLocation") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' IsLocked is a plain stored column. Setting it True does not stop later sets of other
    ''' properties, because no accessor here consults it.
    ''' </summary>
    Public Property IsLocked() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_IsLocked
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_IsLocked") Then
                    Throw New ExpressionFoundException("IsLocked")
                Else
                    m_IsLocked = Value
                    Me.DirtyFields("IsLocked") = "IsLocked"
                    Me.AssignmentParams("@param_IsLocked") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ConvFactor is an Integer, so only whole factors can be set through this property. No check
    ''' rejects 0 or a negative value.
    ''' </summary>
    Public Property ConvFactor() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_ConvFactor
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ConvFactor") Then
                    Throw New ExpressionFoundException("ConvFactor")
                Else
                    m_ConvFactor = Value
                    Me.DirtyFields("ConvFactor") = "ConvFactor"
                    Me.AssignmentParams("@param_ConvFactor") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    Public Property FSF() As Double
        Get
            If Not Me.IsAffected Then
                Return m_FSF
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_FSF") Then
                    Throw New ExpressionFoundException("FSF")
                Else
                    m_FSF = Value
                    Me.DirtyFields("FSF") = "FSF"
                    Me.AssignmentParams("@param_FSF") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' CSTStkValue is stored as given. Nothing here computes it from the stock or tax fields.
    ''' </summary>
    Public Property CSTStkValue() As Double
        Get
            If Not Me.IsAffected Then
                Return m_CSTStkValue
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CSTStkValue") Then
                    Throw New ExpressionFoundException("CSTStkValue")
                Else
                    m_CSTStkValue = Value
                    Me.DirtyFields("CSTStkValue") = "CSTStkValue"
                    Me.AssignmentParams("@param_CSTStkValue") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The Grs, Tax and Net stock values share one pattern. Each is set and recorded on its own,
    ''' and no arithmetic links them in this class.
    ''' </summary>
    Public Property GrsStkValueatCost() As Double
        Get
            If Not Me.IsAffected Then
                Return m_GrsStkValueatCost
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_GrsStkValueatCost") Then
                    Throw New ExpressionFoundException("GrsStkValueatCost")
                Else
                    m_GrsStkValueatCost = Value
                    Me.DirtyFields("GrsStkValueatCost") = "GrsStkValueatCost"
                    Me.AssignmentParams("@param_GrsStkValueatCost") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' GrsStkValueatSale is independent of SalePrice and Stock. Updating those does not refresh it.
    ''' </summary>
    Public Property GrsStkValueatSale() As Double
        Get
            If Not Me.IsAffected Then
                Return m_GrsStkValueatSale
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_GrsStkValueatSale") Then
                    Throw New ExpressionFoundException("GrsStkValueatSale")
                Else
                    m_GrsStkValueatSale = Value
                    Me.DirtyFields("GrsStkValueatSale") = "GrsStkValueatSale"
                    Me.AssignmentParams("@param_GrsStkValueatSale") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' GrsStkValueatPurchase follows the same rule with respect to PurchasePrice.
    ''' </summary>
    Public Property GrsStkValueatPurchase() As Double
        Get
            If Not Me.IsAffected Then
                Return m_GrsStkValueatPurchase
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_GrsStkValueatPurchase") Then
                    Throw New ExpressionFoundException("GrsStkValueatPurchase")
                Else
                    m_GrsStkValueatPurchase = Value
                    Me.DirtyFields("GrsStkValueatPurchase") = "GrsStkValueatPurchase"
                    Me.AssignmentParams("@param_GrsStkValueatPurchase") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' TaxStkValueatCost is a stored figure, not computed from the Grs and Net values.
    ''' </summary>
    Public Property TaxStkValueatCost() As Double
        Get
            If Not Me.IsAffected Then
                Return m_TaxStkValueatCost
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TaxStkValueatCost") Then
                    Throw New ExpressionFoundException("TaxStkValueatCost")
                Else
                    m_TaxStkValueatCost = Value
                    Me.DirtyFields("TaxStkValueatCost") = "TaxStkValueatCost"
                    Me.AssignmentParams("@param_TaxStkValueatCost") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    Public Property TaxStkValueatSale() As Double
        Get
            If Not Me.IsAffected Then
                Return m_TaxStkValueatSale
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TaxStkValueatSale") Then
                    Throw New ExpressionFoundException("TaxStkValueatSale")
                Else
                    m_TaxStkValueatSale = Value
                    Me.DirtyFields("TaxStkValueatSale") = "TaxStkValueatSale"
                    Me.AssignmentParams("@param_TaxStkValueatSale") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' TaxStkValueatPurchase is stored separately from the other two tax stock values.
    ''' </summary>
    Public Property TaxStkValueatPurchase() As Double
        Get
            If Not Me.IsAffected Then
                Return m_TaxStkValueatPurchase
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TaxStkValueatPurchase") Then
                    Throw New ExpressionFoundException("TaxStkValueatPurchase")
                Else
                    m_TaxStkValueatPurchase = Value
                    Me.DirtyFields("TaxStkValueatPurchase") = "TaxStkValueatPurchase"
                    Me.AssignmentParams("@param_TaxStkValueatPurchase") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' NetStkValueatCost is not derived here as Grs plus or minus Tax. Whatever is set or loaded is
    ''' kept.
    ''' </summary>
    Public Property NetStkValueatCost() As Double
        Get
            If Not Me.IsAffected Then
                Return m_NetStkValueatCost
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_NetStkValueatCost") Then
                    Throw New ExpressionFoundException("NetStkValueatCost")
                Else
                    m_NetStkValueatCost = Value
                    Me.DirtyFields("NetStkValueatCost") = "NetStkValueatCost"
                    Me.AssignmentParams("@param_NetStkValueatCost") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' NetStkValueatSale is stored as given under the usual guards.
    ''' </summary>
    Public Property NetStkValueatSale() As Double
        Get
            If Not Me.IsAffected Then
                Return m_NetStkValueatSale
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_NetStkValueatSale") Then
                    Throw New ExpressionFoundException("NetStkValueatSale")
                Else
                    m_NetStkValueatSale = Value
                    Me.DirtyFields("NetStkValueatSale") = "NetStkValueatSale"
                    Me.AssignmentParams("@param_NetStkValueatSale") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' NetStkValueatPurchase, like the other Net values, is stored as given.
    ''' </summary>
    Public Property NetStkValueatPurchase() As Double
        Get
            If Not Me.IsAffected Then
                Return m_NetStkValueatPurchase
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_NetStkValueatPurchase") Then
                    Throw New ExpressionFoundException("NetStkValueatPurchase")
                Else
                    m_NetStkValueatPurchase = Value
                    Me.DirtyFields("NetStkValueatPurchase") = "NetStkValueatPurchase"
                    Me.AssignmentParams("@param_NetStkValueatPurchase") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' GenBatchCode is a separate Integer from BatchCode. Setting one does not affect the other.
    ''' </summary>
    Public Property GenBatchCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_GenBatchCode
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_GenBatchCode") Then
                    Throw New ExpressionFoundException("GenBatchCode")
                Else
                    m_GenBatchCode = Value
                    Me.DirtyFields("GenBatchCode") = "GenBatchCode"
                    Me.AssignmentParams("@param_GenBatchCode") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' AdjustmentType is free text. No list of allowed values is checked here.
    ''' </summary>
    Public Property AdjustmentType() As String
        Get
            If Not Me.IsAffected Then
                Return m_AdjustmentType
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_AdjustmentType") Then
                    Throw New ExpressionFoundException("AdjustmentType")
                Else
                    m_AdjustmentType = Value
                    Me.DirtyFields("AdjustmentType") = "AdjustmentType"
                    Me.AssignmentParams("@param_AdjustmentType") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ReferenceNumber is stored as text, and Nothing and an empty string are both accepted.
    ''' </summary>
    Public Property ReferenceNumber() As String
        Get
            If Not Me.IsAffected Then
                Return m_ReferenceNumber
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ReferenceNumber") Then
                    Throw New ExpressionFoundException("ReferenceNumber")
                Else
                    m_ReferenceNumber = Value
                    Me.DirtyFields("ReferenceNumber") = "ReferenceNumber"
                    Me.AssignmentParams("@param_ReferenceNumber") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ReferenceDate defaults to the Date default when never set or when the column is DBNull.
    ''' </summary>
    Public Property ReferenceDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_ReferenceDate
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ReferenceDate") Then
                    Throw New ExpressionFoundException("ReferenceDate")
                Else
                    m_ReferenceDate = Value
                    Me.DirtyFields("ReferenceDate") = "ReferenceDate"
                    Me.AssignmentParams("@param_ReferenceDate") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ReferenceType is the last column handled. Its setter follows the same guard, expression
    ''' check and record steps as every other property.
    ''' </summary>
    Public Property ReferenceType() As String
        Get
            If Not Me.IsAffected Then
                Return m_ReferenceType
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ReferenceType") Then
                    Throw New ExpressionFoundException("ReferenceType")
                Else
                    m_ReferenceType = Value
                    Me.DirtyFields("ReferenceType") = "ReferenceType"
                    Me.AssignmentParams("@param_ReferenceType") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException
            End If
        End Set
    End Property
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Builds an empty wrapper on the given connection. With Transaction left out, the base
    ''' receives Nothing, and every field keeps its type default until it is set or loaded.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' VB requires MyBase.New as the first statement, so the base constructor runs before Table
        ' is assigned.
        MyBase.New(Connection, Transaction)
        ' Every instance is tied to MonthEndExpiryBatches. SetFieldValuesToFieldMembers quotes
        ' this name in its missing-column message.
        Table = "MonthEndExpiryBatches"
    End Sub
    ''' <summary>
    ''' Passes a condition string and a lock flag through unchanged. IsLockRequired defaults to
    ''' False, and this class does nothing else with either value.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Table is set the same way as in the other constructor, so both ways of building the
        ' object name the same table.
        Table = "MonthEndExpiryBatches"
    End Sub
#End Region

#Region "Protected Methods"
    ''' <summary>
    ''' Copies the reader's current row into the backing fields, one named column at a time. It
    ''' writes the fields directly, so DirtyFields and AssignmentParams stay as they were and loaded
    ''' values are not recorded as assignments. It never calls Read, so the caller must already have
    ''' moved Reader onto a row.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' All column lookups share one Try. The first missing column stops the load, and fields
        ' after it keep their previous values.
        Try
            ' Columns are found by name rather than position, so the SELECT order does not matter.
            ' A DBNull skips the assignment and leaves the prior field value, such as the Date
            ' default on a fresh object.
            If Not Reader.IsDBNull(Reader.GetOrdinal("MonthOfStatistics")) Then
                m_MonthOfStatistics = CType(Reader.GetValue(Reader.GetOrdinal("MonthOfStatistics")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchCode")) Then
                ' CType to Integer uses VB rounding to even, so a boxed Decimal 2.5 becomes 2 and
                ' 3.5 becomes 4. A value beyond the Integer range throws OverflowException, which
                ' the general handler below catches.
                m_BatchCode = CType(Reader.GetValue(Reader.GetOrdinal("BatchCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
                ' ProductCode converts in the same way. An integer-typed column passes through
                ' with no change in value.
                m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Stock")) Then
                ' Any numeric column type converts to Double here; for example, a boxed Decimal
                ' 12.50 becomes 12.5.
                m_Stock = CType(Reader.GetValue(Reader.GetOrdinal("Stock")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStock")) Then
                ' Loading FreeStock does not touch m_Stock. A DBNull FreeStock keeps its old value
                ' even when Stock changes.
                m_FreeStock = CType(Reader.GetValue(Reader.GetOrdinal("FreeStock")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DisStock")) Then
                m_DisStock = CType(Reader.GetValue(Reader.GetOrdinal("DisStock")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TemporaryStock")) Then
                m_TemporaryStock = CType(Reader.GetValue(Reader.GetOrdinal("TemporaryStock")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DCTemporaryStock")) Then
                m_DCTemporaryStock = CType(Reader.GetValue(Reader.GetOrdinal("DCTemporaryStock")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GodownStock")) Then
                m_GodownStock = CType(Reader.GetValue(Reader.GetOrdinal("GodownStock")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("VanStock")) Then
                m_VanStock = CType(Reader.GetValue(Reader.GetOrdinal("VanStock")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchDescription")) Then
                ' CType to String converts non-text values as well, so a numeric column value of
                ' 42 would arrive as "42".
                m_BatchDescription = CType(Reader.GetValue(Reader.GetOrdinal("BatchDescription")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryDate")) Then
                ' A column that already holds a date converts directly. A string column would be
                ' parsed by VB date conversion, and an unparsable value throws into the general
                ' handler.
                m_ExpiryDate = CType(Reader.GetValue(Reader.GetOrdinal("ExpiryDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxCode")) Then
                ' Tax codes load through the same Integer conversion as BatchCode, so fractional
                ' values are rounded to even.
                m_PurchaseTaxCode = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseTaxCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice")) Then
                m_PurchasePrice = CType(Reader.GetValue(Reader.GetOrdinal("PurchasePrice")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseUnit")) Then
                m_PurchaseUnit = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseUnit")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesTaxCode")) Then
                m_SalesTaxCode = CType(Reader.GetValue(Reader.GetOrdinal("SalesTaxCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalePrice")) Then
                m_SalePrice = CType(Reader.GetValue(Reader.GetOrdinal("SalePrice")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SaleUnit")) Then
                m_SaleUnit = CType(Reader.GetValue(Reader.GetOrdinal("SaleUnit")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then
                ' MRP loads like the other Doubles. A DBNull keeps the previous value instead of
                ' setting 0.
                m_MRP = CType(Reader.GetValue(Reader.GetOrdinal("MRP")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxAmount")) Then
                m_TaxAmount = CType(Reader.GetValue(Reader.GetOrdinal("TaxAmount")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SurchargeBeforeTax")) Then
                m_SurchargeBeforeTax = CType(Reader.GetValue(Reader.GetOrdinal("SurchargeBeforeTax")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SurchargeAfterTax")) Then
                m_SurchargeAfterTax = CType(Reader.GetValue(Reader.GetOrdinal("SurchargeAfterTax")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ItemCost")) Then
                m_ItemCost = CType(Reader.GetValue(Reader.GetOrdinal("ItemCost")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Margin")) Then
                m_Margin = CType(Reader.GetValue(Reader.GetOrdinal("Margin")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MarginOnCost")) Then
                m_MarginOnCost = CType(Reader.GetValue(Reader.GetOrdinal("MarginOnCost")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MarginOnSale")) Then
                m_MarginOnSale = CType(Reader.GetValue(Reader.GetOrdinal("MarginOnSale")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MarginWithoutFreeOnCost")) Then
                m_MarginWithoutFreeOnCost = CType(Reader.GetValue(Reader.GetOrdinal("MarginWithoutFreeOnCost")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MarginWithoutFreeOnSale")) Then
                m_MarginWithoutFreeOnSale = CType(Reader.GetValue(Reader.GetOrdinal("MarginWithoutFreeOnSale")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PreviousMargin")) Then
                m_PreviousMargin = CType(Reader.GetValue(Reader.GetOrdinal("PreviousMargin")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
                ' SupplierCode, InvoiceNumber and the other String columns follow the String
                ' conversion described for BatchDescription.
                m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceNumber")) Then
                m_InvoiceNumber = CType(Reader.GetValue(Reader.GetOrdinal("InvoiceNumber")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceDate")) Then
                m_InvoiceDate = CType(Reader.GetValue(Reader.GetOrdinal("InvoiceDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrnNumber")) Then
                m_GrnNumber = CType(Reader.GetValue(Reader.GetOrdinal("GrnNumber")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrnDate")) Then
                m_GrnDate = CType(Reader.GetValue(Reader.GetOrdinal("GrnDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate1")) Then
                m_Rate1 = CType(Reader.GetValue(Reader.GetOrdinal("Rate1")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate2")) Then
                m_Rate2 = CType(Reader.GetValue(Reader.GetOrdinal("Rate2")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ConsumerOffer")) Then
                ' CType to Boolean gives False for a numeric 0 and True for any other number, so
                ' both a bit column and a 0/1 integer column load.
                m_ConsumerOffer = CType(Reader.GetValue(Reader.GetOrdinal("ConsumerOffer")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OfferDescription")) Then
                m_OfferDescription = CType(Reader.GetValue(Reader.GetOrdinal("OfferDescription")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastReceivedDate")) Then
                m_LastReceivedDate = CType(Reader.GetValue(Reader.GetOrdinal("LastReceivedDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastSaleDate")) Then
                m_LastSaleDate = CType(Reader.GetValue(Reader.GetOrdinal("LastSaleDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FirstRecivedDate")) Then
                ' The column name must be spelled FirstRecivedDate in the result set. Otherwise
                ' GetOrdinal fails, and the missing-column handler stops the load here.
                m_FirstRecivedDate = CType(Reader.GetValue(Reader.GetOrdinal("FirstRecivedDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FirstSoldDate")) Then
                m_FirstSoldDate = CType(Reader.GetValue(Reader.GetOrdinal("FirstSoldDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExciseDuty")) Then
                m_ExciseDuty = CType(Reader.GetValue(Reader.GetOrdinal("ExciseDuty")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RetailPrice")) Then
                m_RetailPrice = CType(Reader.GetValue(Reader.GetOrdinal("RetailPrice")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RetailMargin")) Then
                m_RetailMargin = CType(Reader.GetValue(Reader.GetOrdinal("RetailMargin")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ManufacturingDate")) Then
                m_ManufacturingDate = CType(Reader.GetValue(Reader.GetOrdinal("ManufacturingDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LocationId")) Then
                m_LocationId = CType(Reader.GetValue(Reader.GetOrdinal("LocationId")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SubLocation")) Then
                m_SubLocation = CType(Reader.GetValue(Reader.GetOrdinal("SubLocation")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsLocked")) Then
                ' IsLocked uses the same Boolean conversion as ConsumerOffer. Loading it has no
                ' effect on whether the properties can be set afterwards.
                m_IsLocked = CType(Reader.GetValue(Reader.GetOrdinal("IsLocked")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ConvFactor")) Then
                ' ConvFactor rounds to even on load, so a stored 12.5 becomes 12 and 13.5 becomes
                ' 14.
                m_ConvFactor = CType(Reader.GetValue(Reader.GetOrdinal("ConvFactor")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FSF")) Then
                m_FSF = CType(Reader.GetValue(Reader.GetOrdinal("FSF")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CSTStkValue")) Then
                m_CSTStkValue = CType(Reader.GetValue(Reader.GetOrdinal("CSTStkValue")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrsStkValueatCost")) Then
                ' The Grs, Tax and Net stock values load as stored Doubles, each on its own. The
                ' loader does no recomputation.
                m_GrsStkValueatCost = CType(Reader.GetValue(Reader.GetOrdinal("GrsStkValueatCost")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrsStkValueatSale")) Then
                m_GrsStkValueatSale = CType(Reader.GetValue(Reader.GetOrdinal("GrsStkValueatSale")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrsStkValueatPurchase")) Then
                m_GrsStkValueatPurchase = CType(Reader.GetValue(Reader.GetOrdinal("GrsStkValueatPurchase")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxStkValueatCost")) Then
                m_TaxStkValueatCost = CType(Reader.GetValue(Reader.GetOrdinal("TaxStkValueatCost")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxStkValueatSale")) Then
                m_TaxStkValueatSale = CType(Reader.GetValue(Reader.GetOrdinal("TaxStkValueatSale")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxStkValueatPurchase")) Then
                m_TaxStkValueatPurchase = CType(Reader.GetValue(Reader.GetOrdinal("TaxStkValueatPurchase")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("NetStkValueatCost")) Then
                m_NetStkValueatCost = CType(Reader.GetValue(Reader.GetOrdinal("NetStkValueatCost")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("NetStkValueatSale")) Then
                m_NetStkValueatSale = CType(Reader.GetValue(Reader.GetOrdinal("NetStkValueatSale")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("NetStkValueatPurchase")) Then
                m_NetStkValueatPurchase = CType(Reader.GetValue(Reader.GetOrdinal("NetStkValueatPurchase")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GenBatchCode")) Then
                ' GenBatchCode loads with the Integer conversion and is kept apart from
                ' m_BatchCode.
                m_GenBatchCode = CType(Reader.GetValue(Reader.GetOrdinal("GenBatchCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentType")) Then
                m_AdjustmentType = CType(Reader.GetValue(Reader.GetOrdinal("AdjustmentType")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) Then
                m_ReferenceNumber = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceNumber")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) Then
                m_ReferenceDate = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceType")) Then
                ' ReferenceType is the last column read. When every column is present, the method
                ' ends here with all non-null columns copied.
                m_ReferenceType = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceType")), String)
            End If
        Catch ex As System.IndexOutOfRangeException
            ' A column name absent from the result surfaces from GetOrdinal as
            ' IndexOutOfRangeException. The reader is closed before rethrowing, so the caller
            ' cannot read further rows from it.
            Reader.Close()
            ' The message puts ex.Message between fixed text and the Table value. Fields assigned
            ' before the failure keep their new values.
            Throw New System.ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
        Catch ex As System.Exception
            ' Any other failure, such as an invalid cast or an overflow in CType, also closes the
            ' reader before the exception leaves the method.
            Reader.Close()
            Throw ex
        End Try
    End Sub
#End Region

End Class
