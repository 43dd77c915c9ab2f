''' <summary>
''' One record of the ExpiryBatches table. Setting a property records the change in DirtyFields and
''' AssignmentParams for the base class to use. Loading from a reader fills the members without
''' recording anything. The class is MustInherit and its constructors are Protected, so only derived
''' types create instances. Serializing an instance also needs GenericWrapper to be serializable;
''' the members here are all value types or String.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericExpiryBatch
    Inherits GenericWrapper
    ''' <summary>
    ''' Members hold the last loaded or assigned values. On a new instance they start at the type
    ''' defaults: 0 for numbers, False for Boolean, Nothing for String and #1/1/0001# for Date. They
    ''' stay at those defaults for columns that load as DBNull.
    ''' </summary>
    Private m_BatchCode As Int32
    Private m_ProductCode As Int32
    Private m_Stock As Double
    Private m_FreeStock As Double
    Private m_DisStock As Double
    Private m_TemporaryStock As Double
    Private m_DCTemporaryStock As Double
    Private m_GodownStock As Double
    Private m_VanStock As Double
    Private m_BatchDescription As String
    Private m_ExpiryDate As Date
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
    Private m_InvoiceDate As Date
    Private m_GrnNumber As Int32
    Private m_GrnDate As Date
    Private m_Rate1 As Double
    Private m_Rate2 As Double
    Private m_ConsumerOffer As Boolean
    Private m_OfferDescription As String
    Private m_LastReceivedDate As Date
    Private m_LastSaleDate As Date
    Private m_FirstRecivedDate As Date
    Private m_FirstSoldDate As Date
    Private m_ExciseDuty As Double
    Private m_RetailPrice As Double
    Private m_RetailMargin As Double
    Private m_ManufacturingDate As Date
    Private m_LocationId As Int32
    Private m_SubLocation As String
    Private m_IsLocked As Boolean
    ''' <summary>
    ''' Int32 here, unlike the Double quantities, so the loader rounds this column to a whole
    ''' number.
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
    Private m_GenBatchCode As Int32
    Private m_AdjustmentType As String
    Private m_ReferenceNumber As String
    Private m_ReferenceDate As Date
    Private m_ReferenceType As String
    Public Property [BatchCode]() As Int32
        Get
            ' The check runs on every read, not only after a load, so members loaded earlier
            ' become unreadable as soon as IsAffected turns True.
            If Not (IsAffected) Then
                ' The getter does not look at ExpressionParams. Even when an expression is pending
                ' for BatchCode, reading the property returns the member as last loaded or
                ' assigned, not the expression.
                Return m_BatchCode
            Else
                ' NoCurrentExpiryBatchException is created with no arguments, so it does not say
                ' which property was accessed. Both accessors of every property in this class
                ' throw this same type when IsAffected is True.
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Int32)
            If Not (IsAffected) Then
                ' This check runs before anything is written. A rejected set leaves the member,
                ' DirtyFields and AssignmentParams exactly as they were. A field that already has
                ' an entry under its "@param_" key in ExpressionParams cannot also take a plain
                ' value. Every setter below follows this order.
                If (ExpressionParams.ContainsKey("@param_BatchCode")) Then Throw New ExpressionFoundException("BatchCode")
                ' The new value is not compared with the old one. Assigning the value already held
                ' still marks the field dirty and queues a parameter for it.
                m_BatchCode = value
                ' DirtyFields is keyed by the column name, so setting the same property twice uses
                ' one key, not two entries.
                DirtyFields("BatchCode") = "BatchCode"
                ' The key is "@param_" followed by the column name, the same key tested against
                ' ExpressionParams above. CObj boxes the Int32, so the queued value is a copy, and
                ' later changes to the member do not alter it.
                Me.AssignmentParams("@param_BatchCode") = CObj(value)

            Else
                ' The IsAffected test wraps the ExpressionParams test. A set made while IsAffected
                ' is True therefore throws NoCurrentExpiryBatchException even if an expression is
                ' also queued for the field, and ExpressionFoundException can arise only while
                ' IsAffected is False.
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ProductCode is stored without checking that a product with this code exists. Zero and
    ''' negative codes are accepted and queued as given.
    ''' </summary>
    Public Property [ProductCode]() As Int32
        Get
            If Not (IsAffected) Then
                Return m_ProductCode
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Int32)
            If Not (IsAffected) Then
                ' Example: with "@param_ProductCode" already in ExpressionParams, setting
                ' ProductCode to 7 throws ExpressionFoundException carrying "ProductCode".
                ' m_ProductCode keeps its old value, and neither DirtyFields nor AssignmentParams
                ' gains an entry.
                If (ExpressionParams.ContainsKey("@param_ProductCode")) Then Throw New ExpressionFoundException("ProductCode")
                m_ProductCode = value
                ' The DirtyFields key, the AssignmentParams key, the ExpressionParams key above
                ' and the GetOrdinal name in the loader are four separate literals. Renaming the
                ' column means changing all four, or the setter and the loader stop referring to
                ' the same column.
                DirtyFields("ProductCode") = "ProductCode"
                Me.AssignmentParams("@param_ProductCode") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Only this member changes when Stock is set. The location stocks, margins and stock value
    ''' members are not recomputed, and zero or negative quantities are stored as given.
    ''' </summary>
    Public Property [Stock]() As Double
        Get
            ' The getter writes nothing. It neither marks Stock dirty nor queues a parameter, so
            ' reading a property any number of times leaves DirtyFields and AssignmentParams as
            ' they were.
            If Not (IsAffected) Then
                Return m_Stock
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Double)
            ' Double.NaN and the infinities pass through this setter unchanged and are queued as
            ' given. A NaN read back compares unequal even to itself, so a test such as Stock =
            ' Stock returns False for that value.
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Stock")) Then Throw New ExpressionFoundException("Stock")
                m_Stock = value
                DirtyFields("Stock") = "Stock"
                ' Example: setting Stock to 10 and then to 12 marks "Stock" dirty under one key
                ' and writes "@param_Stock" twice, ending with 12 boxed as Double.
                Me.AssignmentParams("@param_Stock") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' FreeStock, DisStock, TemporaryStock, DCTemporaryStock, GodownStock and VanStock are separate
    ''' members. Nothing here adds them into Stock or checks them against it.
    ''' </summary>
    Public Property [FreeStock]() As Double
        Get
            ' FreeStock is read and written independently of Stock. Right after a load, the two
            ' properties return the two stored columns as they were, not a total or a difference
            ' of them.
            If Not (IsAffected) Then
                Return m_FreeStock
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_FreeStock")) Then Throw New ExpressionFoundException("FreeStock")
                m_FreeStock = value
                DirtyFields("FreeStock") = "FreeStock"
                Me.AssignmentParams("@param_FreeStock") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' DisStock follows the same accessor pattern as the other quantities. A negative value is
    ''' accepted and queued without a range check.
    ''' </summary>
    Public Property [DisStock]() As Double
        Get
            If Not (IsAffected) Then
                Return m_DisStock
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                ' The ExpressionParams test uses the same "@param_DisStock" key that the
                ' AssignmentParams line below writes. Once an expression is present under that
                ' key, this setter refuses to queue a plain value for DisStock.
                If (ExpressionParams.ContainsKey("@param_DisStock")) Then Throw New ExpressionFoundException("DisStock")
                m_DisStock = value
                DirtyFields("DisStock") = "DisStock"
                Me.AssignmentParams("@param_DisStock") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' TemporaryStock and DCTemporaryStock are separate columns with separate keys. Setting one
    ''' adds only its own name to DirtyFields and does not mark the other dirty.
    ''' </summary>
    Public Property [TemporaryStock]() As Double
        Get
            If Not (IsAffected) Then
                Return m_TemporaryStock
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_TemporaryStock")) Then Throw New ExpressionFoundException("TemporaryStock")
                m_TemporaryStock = value
                DirtyFields("TemporaryStock") = "TemporaryStock"
                Me.AssignmentParams("@param_TemporaryStock") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Setting DCTemporaryStock to 0 still marks it dirty and queues a boxed 0.0, because zero is
    ''' not treated as an absent value anywhere in this setter.
    ''' </summary>
    Public Property [DCTemporaryStock]() As Double
        Get
            If Not (IsAffected) Then
                Return m_DCTemporaryStock
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_DCTemporaryStock")) Then Throw New ExpressionFoundException("DCTemporaryStock")
                m_DCTemporaryStock = value
                DirtyFields("DCTemporaryStock") = "DCTemporaryStock"
                Me.AssignmentParams("@param_DCTemporaryStock") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' For a row whose GodownStock column was NULL, loaded into a new instance, the getter returns
    ''' 0, which cannot be told apart from a stored 0.
    ''' </summary>
    Public Property [GodownStock]() As Double
        Get
            If Not (IsAffected) Then
                Return m_GodownStock
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_GodownStock")) Then Throw New ExpressionFoundException("GodownStock")
                m_GodownStock = value
                DirtyFields("GodownStock") = "GodownStock"
                Me.AssignmentParams("@param_GodownStock") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' VanStock is the last of the quantity properties. As with the others, a set made while
    ''' IsAffected is True changes neither the member nor the two collections; it only throws.
    ''' </summary>
    Public Property [VanStock]() As Double
        Get
            If Not (IsAffected) Then
                Return m_VanStock
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_VanStock")) Then Throw New ExpressionFoundException("VanStock")
                m_VanStock = value
                DirtyFields("VanStock") = "VanStock"
                Me.AssignmentParams("@param_VanStock") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A Nothing value is stored and queued as Nothing; this setter does not turn it into DBNull or
    ''' an empty string.
    ''' </summary>
    Public Property [BatchDescription]() As String
        Get
            ' BatchDescription has no length or content check here, so text of any length,
            ' including an empty string, is accepted, stored and queued.
            If Not (IsAffected) Then
                Return m_BatchDescription
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_BatchDescription")) Then Throw New ExpressionFoundException("BatchDescription")
                m_BatchDescription = value
                DirtyFields("BatchDescription") = "BatchDescription"
                ' CObj of a Nothing string gives Nothing, so AssignmentParams can hold Nothing for
                ' any String property.
                Me.AssignmentParams("@param_BatchDescription") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The date is kept with its time part. Nothing here compares it with ManufacturingDate or with
    ''' the current date.
    ''' </summary>
    Public Property [ExpiryDate]() As Date
        Get
            ' A record loaded from a NULL ExpiryDate column into a new instance reads #1/1/0001#.
            ' A caller test such as ExpiryDate < Today is therefore True for that row, as if the
            ' batch had expired.
            If Not (IsAffected) Then
                Return m_ExpiryDate
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Date)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_ExpiryDate")) Then Throw New ExpressionFoundException("ExpiryDate")
                m_ExpiryDate = value
                DirtyFields("ExpiryDate") = "ExpiryDate"
                ' If a caller assigns #1/1/0001# it is queued like any other date, even though the
                ' loader leaves that value for a NULL column.
                Me.AssignmentParams("@param_ExpiryDate") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Tax codes are stored as plain integers; this setter does not look them up.
    ''' </summary>
    Public Property [PurchaseTaxCode]() As Int32
        Get
            ' PurchaseTaxCode and SalesTaxCode are separate Int32 members. Setting one leaves the
            ' other unchanged, and TaxAmount is not recalculated from either.
            If Not (IsAffected) Then
                Return m_PurchaseTaxCode
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Int32)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_PurchaseTaxCode")) Then Throw New ExpressionFoundException("PurchaseTaxCode")
                m_PurchaseTaxCode = value
                DirtyFields("PurchaseTaxCode") = "PurchaseTaxCode"
                Me.AssignmentParams("@param_PurchaseTaxCode") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Prices, taxes, surcharges, ItemCost and the margins are independent members. Setting a price
    ''' leaves the cost and every margin unchanged until they are set too.
    ''' </summary>
    Public Property [PurchasePrice]() As Double
        Get
            ' PurchasePrice is queued as a boxed Double. A value such as 12.345 keeps its binary
            ' approximation and is not rounded to two decimal places here.
            If Not (IsAffected) Then
                Return m_PurchasePrice
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_PurchasePrice")) Then Throw New ExpressionFoundException("PurchasePrice")
                m_PurchasePrice = value
                DirtyFields("PurchasePrice") = "PurchasePrice"
                Me.AssignmentParams("@param_PurchasePrice") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' PurchaseUnit is a Double while ConvFactor is an Int32. The setter does not relate the two,
    ''' so changing either one converts no quantity and no price.
    ''' </summary>
    Public Property [PurchaseUnit]() As Double
        Get
            If Not (IsAffected) Then
                Return m_PurchaseUnit
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_PurchaseUnit")) Then Throw New ExpressionFoundException("PurchaseUnit")
                m_PurchaseUnit = value
                DirtyFields("PurchaseUnit") = "PurchaseUnit"
                Me.AssignmentParams("@param_PurchaseUnit") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' SalesTaxCode accepts 0 and negative values. Nothing here tells a code of 0 apart from a
    ''' column that was NULL on a new instance.
    ''' </summary>
    Public Property [SalesTaxCode]() As Int32
        Get
            If Not (IsAffected) Then
                Return m_SalesTaxCode
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Int32)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_SalesTaxCode")) Then Throw New ExpressionFoundException("SalesTaxCode")
                m_SalesTaxCode = value
                DirtyFields("SalesTaxCode") = "SalesTaxCode"
                Me.AssignmentParams("@param_SalesTaxCode") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' SalePrice is not compared with PurchasePrice or ItemCost, so a sale price below the cost is
    ''' stored and queued like any other value.
    ''' </summary>
    Public Property [SalePrice]() As Double
        Get
            If Not (IsAffected) Then
                Return m_SalePrice
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_SalePrice")) Then Throw New ExpressionFoundException("SalePrice")
                m_SalePrice = value
                DirtyFields("SalePrice") = "SalePrice"
                Me.AssignmentParams("@param_SalePrice") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' SaleUnit, like PurchaseUnit, is a Double and can hold a fraction such as 0.5. The setter
    ''' does not require a whole or positive number.
    ''' </summary>
    Public Property [SaleUnit]() As Double
        Get
            If Not (IsAffected) Then
                Return m_SaleUnit
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_SaleUnit")) Then Throw New ExpressionFoundException("SaleUnit")
                m_SaleUnit = value
                DirtyFields("SaleUnit") = "SaleUnit"
                Me.AssignmentParams("@param_SaleUnit") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' No relation between MRP, SalePrice and RetailPrice is enforced here; each is saved as given.
    ''' </summary>
    Public Property [MRP]() As Double
        Get
            ' The member is written before the parameter is queued. Reading MRP right after a
            ' successful set returns exactly the Double that was assigned, before any save takes
            ' place.
            If Not (IsAffected) Then
                Return m_MRP
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_MRP")) Then Throw New ExpressionFoundException("MRP")
                m_MRP = value
                DirtyFields("MRP") = "MRP"
                Me.AssignmentParams("@param_MRP") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' TaxAmount may be set to a negative number or to zero; the setter has no sign or range check
    ''' and queues the value as given.
    ''' </summary>
    Public Property [TaxAmount]() As Double
        Get
            If Not (IsAffected) Then
                Return m_TaxAmount
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_TaxAmount")) Then Throw New ExpressionFoundException("TaxAmount")
                m_TaxAmount = value
                DirtyFields("TaxAmount") = "TaxAmount"
                Me.AssignmentParams("@param_TaxAmount") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    Public Property [SurchargeBeforeTax]() As Double
        Get
            If Not (IsAffected) Then
                Return m_SurchargeBeforeTax
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_SurchargeBeforeTax")) Then Throw New ExpressionFoundException("SurchargeBeforeTax")
                m_SurchargeBeforeTax = value
                DirtyFields("SurchargeBeforeTax") = "SurchargeBeforeTax"
                Me.AssignmentParams("@param_SurchargeBeforeTax") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A pending expression on SurchargeAfterTax blocks only this setter. SurchargeBeforeTax can
    ''' still be set, because each setter tests only its own key.
    ''' </summary>
    Public Property [SurchargeAfterTax]() As Double
        Get
            If Not (IsAffected) Then
                Return m_SurchargeAfterTax
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_SurchargeAfterTax")) Then Throw New ExpressionFoundException("SurchargeAfterTax")
                m_SurchargeAfterTax = value
                DirtyFields("SurchargeAfterTax") = "SurchargeAfterTax"
                Me.AssignmentParams("@param_SurchargeAfterTax") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The getter returns ItemCost as stored for the row. Nothing here divides it by ConvFactor or
    ''' multiplies it by Stock, so any per-unit or total figure must be worked out by the caller.
    ''' </summary>
    Public Property [ItemCost]() As Double
        Get
            If Not (IsAffected) Then
                Return m_ItemCost
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_ItemCost")) Then Throw New ExpressionFoundException("ItemCost")
                m_ItemCost = value
                DirtyFields("ItemCost") = "ItemCost"
                Me.AssignmentParams("@param_ItemCost") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The margin members are plain stored values. Setting Margin does not copy the old value into
    ''' PreviousMargin or update the other margins.
    ''' </summary>
    Public Property [Margin]() As Double
        Get
            ' PreviousMargin is not updated when Margin is set. To keep the old margin, a caller
            ' must read Margin and assign that value to PreviousMargin before assigning the new
            ' Margin; reversing the two steps copies the new value instead.
            If Not (IsAffected) Then
                Return m_Margin
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Margin")) Then Throw New ExpressionFoundException("Margin")
                m_Margin = value
                DirtyFields("Margin") = "Margin"
                Me.AssignmentParams("@param_Margin") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' MarginOnCost is stored as assigned. No ratio or percentage is calculated here from ItemCost,
    ''' SalePrice or Margin, so it can disagree with them until the caller sets it.
    ''' </summary>
    Public Property [MarginOnCost]() As Double
        Get
            If Not (IsAffected) Then
                Return m_MarginOnCost
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_MarginOnCost")) Then Throw New ExpressionFoundException("MarginOnCost")
                m_MarginOnCost = value
                DirtyFields("MarginOnCost") = "MarginOnCost"
                Me.AssignmentParams("@param_MarginOnCost") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    Public Property [MarginOnSale]() As Double
        Get
            If Not (IsAffected) Then
                Return m_MarginOnSale
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_MarginOnSale")) Then Throw New ExpressionFoundException("MarginOnSale")
                m_MarginOnSale = value
                DirtyFields("MarginOnSale") = "MarginOnSale"
                Me.AssignmentParams("@param_MarginOnSale") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' FreeStock does not feed into this margin here. Changing FreeStock leaves
    ''' MarginWithoutFreeOnCost at its previous value until the property is set.
    ''' </summary>
    Public Property [MarginWithoutFreeOnCost]() As Double
        Get
            If Not (IsAffected) Then
                Return m_MarginWithoutFreeOnCost
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_MarginWithoutFreeOnCost")) Then Throw New ExpressionFoundException("MarginWithoutFreeOnCost")
                m_MarginWithoutFreeOnCost = value
                DirtyFields("MarginWithoutFreeOnCost") = "MarginWithoutFreeOnCost"
                Me.AssignmentParams("@param_MarginWithoutFreeOnCost") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' MarginWithoutFreeOnSale is independent of MarginOnSale. Setting one does not change the
    ''' other or add the other's name to DirtyFields.
    ''' </summary>
    Public Property [MarginWithoutFreeOnSale]() As Double
        Get
            If Not (IsAffected) Then
                Return m_MarginWithoutFreeOnSale
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_MarginWithoutFreeOnSale")) Then Throw New ExpressionFoundException("MarginWithoutFreeOnSale")
                m_MarginWithoutFreeOnSale = value
                DirtyFields("MarginWithoutFreeOnSale") = "MarginWithoutFreeOnSale"
                Me.AssignmentParams("@param_MarginWithoutFreeOnSale") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' PreviousMargin can be set even while Margin is blocked by a pending expression, because each
    ''' setter checks ExpressionParams only for its own key.
    ''' </summary>
    Public Property [PreviousMargin]() As Double
        Get
            If Not (IsAffected) Then
                Return m_PreviousMargin
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_PreviousMargin")) Then Throw New ExpressionFoundException("PreviousMargin")
                m_PreviousMargin = value
                DirtyFields("PreviousMargin") = "PreviousMargin"
                Me.AssignmentParams("@param_PreviousMargin") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' SupplierCode is kept as text exactly as given, with no trimming or change of case, so "ab"
    ''' and "AB" are stored and queued as different values.
    ''' </summary>
    Public Property [SupplierCode]() As String
        Get
            If Not (IsAffected) Then
                Return m_SupplierCode
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_SupplierCode")) Then Throw New ExpressionFoundException("SupplierCode")
                m_SupplierCode = value
                DirtyFields("SupplierCode") = "SupplierCode"
                Me.AssignmentParams("@param_SupplierCode") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' InvoiceNumber accepts both Nothing and an empty string. The two are stored and queued as
    ''' different values, Nothing and "".
    ''' </summary>
    Public Property [InvoiceNumber]() As String
        Get
            If Not (IsAffected) Then
                Return m_InvoiceNumber
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_InvoiceNumber")) Then Throw New ExpressionFoundException("InvoiceNumber")
                m_InvoiceNumber = value
                DirtyFields("InvoiceNumber") = "InvoiceNumber"
                Me.AssignmentParams("@param_InvoiceNumber") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' InvoiceDate, GrnDate and ReferenceDate are not checked against each other or against
    ''' ExpiryDate; any combination of dates is accepted.
    ''' </summary>
    Public Property [InvoiceDate]() As Date
        Get
            If Not (IsAffected) Then
                Return m_InvoiceDate
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Date)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_InvoiceDate")) Then Throw New ExpressionFoundException("InvoiceDate")
                m_InvoiceDate = value
                DirtyFields("InvoiceDate") = "InvoiceDate"
                Me.AssignmentParams("@param_InvoiceDate") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' GrnNumber is Int32, while InvoiceNumber and SupplierCode are String, so a GrnNumber column
    ''' is rounded on load by the Int32 rule.
    ''' </summary>
    Public Property [GrnNumber]() As Int32
        Get
            ' On a new instance GrnNumber reads 0 until a row with a non-NULL GrnNumber is loaded
            ' or the property is set, so 0 does not show whether the column held a value.
            If Not (IsAffected) Then
                Return m_GrnNumber
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Int32)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_GrnNumber")) Then Throw New ExpressionFoundException("GrnNumber")
                m_GrnNumber = value
                DirtyFields("GrnNumber") = "GrnNumber"
                Me.AssignmentParams("@param_GrnNumber") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' GrnDate keeps its time part. A value assigned from Now is stored and queued with its hours,
    ''' minutes and seconds, and compares unequal to the same day at midnight.
    ''' </summary>
    Public Property [GrnDate]() As Date
        Get
            If Not (IsAffected) Then
                Return m_GrnDate
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Date)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_GrnDate")) Then Throw New ExpressionFoundException("GrnDate")
                m_GrnDate = value
                DirtyFields("GrnDate") = "GrnDate"
                Me.AssignmentParams("@param_GrnDate") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Rate1 and Rate2 are separate Doubles with no tie to SalePrice, RetailPrice or MRP in this
    ''' class. Each is stored and queued as given.
    ''' </summary>
    Public Property [Rate1]() As Double
        Get
            If Not (IsAffected) Then
                Return m_Rate1
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Rate1")) Then Throw New ExpressionFoundException("Rate1")
                m_Rate1 = value
                DirtyFields("Rate1") = "Rate1"
                Me.AssignmentParams("@param_Rate1") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Setting Rate1 and then Rate2, or Rate2 and then Rate1, leaves the same keys and values in
    ''' DirtyFields and AssignmentParams, because each setter writes only its own keys.
    ''' </summary>
    Public Property [Rate2]() As Double
        Get
            If Not (IsAffected) Then
                Return m_Rate2
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Rate2")) Then Throw New ExpressionFoundException("Rate2")
                m_Rate2 = value
                DirtyFields("Rate2") = "Rate2"
                Me.AssignmentParams("@param_Rate2") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Setting ConsumerOffer to False does not clear OfferDescription; the two are saved
    ''' independently.
    ''' </summary>
    Public Property [ConsumerOffer]() As Boolean
        Get
            ' The getter returns the stored Boolean. The setter queues a boxed Boolean, not a
            ' number such as 0 or 1.
            If Not (IsAffected) Then
                Return m_ConsumerOffer
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Boolean)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_ConsumerOffer")) Then Throw New ExpressionFoundException("ConsumerOffer")
                m_ConsumerOffer = value
                DirtyFields("ConsumerOffer") = "ConsumerOffer"
                Me.AssignmentParams("@param_ConsumerOffer") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' OfferDescription can be set while ConsumerOffer is False; nothing here requires the offer
    ''' flag to be True before a description is stored.
    ''' </summary>
    Public Property [OfferDescription]() As String
        Get
            If Not (IsAffected) Then
                Return m_OfferDescription
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_OfferDescription")) Then Throw New ExpressionFoundException("OfferDescription")
                m_OfferDescription = value
                DirtyFields("OfferDescription") = "OfferDescription"
                Me.AssignmentParams("@param_OfferDescription") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' LastReceivedDate, LastSaleDate, FirstRecivedDate and FirstSoldDate are not checked against
    ''' each other, so a first date can be later than a last date.
    ''' </summary>
    Public Property [LastReceivedDate]() As Date
        Get
            ' LastReceivedDate reads #1/1/0001# until a non-NULL column is loaded or a value is
            ' set. That value sorts before every other date, so it appears as the earliest one in
            ' a comparison.
            If Not (IsAffected) Then
                Return m_LastReceivedDate
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Date)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_LastReceivedDate")) Then Throw New ExpressionFoundException("LastReceivedDate")
                m_LastReceivedDate = value
                DirtyFields("LastReceivedDate") = "LastReceivedDate"
                Me.AssignmentParams("@param_LastReceivedDate") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The member changes only through this setter or the loader. It can therefore lag behind the
    ''' row in the database until SetFieldValuesToFieldMembers runs again.
    ''' </summary>
    Public Property [LastSaleDate]() As Date
        Get
            If Not (IsAffected) Then
                Return m_LastSaleDate
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Date)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_LastSaleDate")) Then Throw New ExpressionFoundException("LastSaleDate")
                m_LastSaleDate = value
                DirtyFields("LastSaleDate") = "LastSaleDate"
                Me.AssignmentParams("@param_LastSaleDate") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' FirstRecivedDate is spelled the same way in the member, the property, the three keys in its
    ''' setter and the loader's column name. Changing the spelling in one place without the others
    ''' breaks the match between them.
    ''' </summary>
    Public Property [FirstRecivedDate]() As Date
        Get
            If Not (IsAffected) Then
                Return m_FirstRecivedDate
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Date)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_FirstRecivedDate")) Then Throw New ExpressionFoundException("FirstRecivedDate")
                m_FirstRecivedDate = value
                DirtyFields("FirstRecivedDate") = "FirstRecivedDate"
                Me.AssignmentParams("@param_FirstRecivedDate") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The setter queues a boxed Date, never DBNull. A Date cannot hold Nothing, so this property
    ''' cannot queue a NULL for the column.
    ''' </summary>
    Public Property [FirstSoldDate]() As Date
        Get
            If Not (IsAffected) Then
                Return m_FirstSoldDate
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Date)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_FirstSoldDate")) Then Throw New ExpressionFoundException("FirstSoldDate")
                m_FirstSoldDate = value
                DirtyFields("FirstSoldDate") = "FirstSoldDate"
                Me.AssignmentParams("@param_FirstSoldDate") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ExciseDuty is a stored Double, independent of TaxAmount and of the two surcharges; setting
    ''' it leaves them unchanged.
    ''' </summary>
    Public Property [ExciseDuty]() As Double
        Get
            If Not (IsAffected) Then
                Return m_ExciseDuty
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_ExciseDuty")) Then Throw New ExpressionFoundException("ExciseDuty")
                m_ExciseDuty = value
                DirtyFields("ExciseDuty") = "ExciseDuty"
                Me.AssignmentParams("@param_ExciseDuty") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' RetailPrice accepts zero and negative values. After a load it returns the stored value or,
    ''' for a NULL column on a new instance, 0.
    ''' </summary>
    Public Property [RetailPrice]() As Double
        Get
            If Not (IsAffected) Then
                Return m_RetailPrice
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_RetailPrice")) Then Throw New ExpressionFoundException("RetailPrice")
                m_RetailPrice = value
                DirtyFields("RetailPrice") = "RetailPrice"
                Me.AssignmentParams("@param_RetailPrice") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' RetailMargin is not derived from RetailPrice here. Setting RetailPrice leaves RetailMargin
    ''' at its previous value.
    ''' </summary>
    Public Property [RetailMargin]() As Double
        Get
            If Not (IsAffected) Then
                Return m_RetailMargin
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_RetailMargin")) Then Throw New ExpressionFoundException("RetailMargin")
                m_RetailMargin = value
                DirtyFields("RetailMargin") = "RetailMargin"
                Me.AssignmentParams("@param_RetailMargin") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ManufacturingDate and ExpiryDate can both be #1/1/0001# on a new instance. ExpiryDate minus
    ''' ManufacturingDate then gives TimeSpan.Zero, which looks like a real span of zero days.
    ''' </summary>
    Public Property [ManufacturingDate]() As Date
        Get
            If Not (IsAffected) Then
                Return m_ManufacturingDate
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Date)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_ManufacturingDate")) Then Throw New ExpressionFoundException("ManufacturingDate")
                m_ManufacturingDate = value
                DirtyFields("ManufacturingDate") = "ManufacturingDate"
                Me.AssignmentParams("@param_ManufacturingDate") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' LocationId and SubLocation are stored without checking that the location exists.
    ''' </summary>
    Public Property [LocationId]() As Int32
        Get
            ' LocationId and SubLocation are independent. Changing LocationId does not clear
            ' SubLocation, so the old SubLocation stays paired with the new LocationId unless it
            ' is set too.
            If Not (IsAffected) Then
                Return m_LocationId
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Int32)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_LocationId")) Then Throw New ExpressionFoundException("LocationId")
                m_LocationId = value
                DirtyFields("LocationId") = "LocationId"
                Me.AssignmentParams("@param_LocationId") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' SubLocation is a String while LocationId is an Int32. SubLocation accepts Nothing, an empty
    ''' string or any text.
    ''' </summary>
    Public Property [SubLocation]() As String
        Get
            If Not (IsAffected) Then
                Return m_SubLocation
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_SubLocation")) Then Throw New ExpressionFoundException("SubLocation")
                m_SubLocation = value
                DirtyFields("SubLocation") = "SubLocation"
                Me.AssignmentParams("@param_SubLocation") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Setting IsLocked only stores and queues the value. Nothing in this class locks or unlocks a
    ''' row because of it, and reads and writes here do not consult it.
    ''' </summary>
    Public Property [IsLocked]() As Boolean
        Get
            ' The getter is gated by IsAffected, not by the IsLocked value, so a record whose
            ' IsLocked is True can still be read and set through these properties.
            If Not (IsAffected) Then
                Return m_IsLocked
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Boolean)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_IsLocked")) Then Throw New ExpressionFoundException("IsLocked")
                m_IsLocked = value
                DirtyFields("IsLocked") = "IsLocked"
                Me.AssignmentParams("@param_IsLocked") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ConvFactor is Int32 while the quantities are Double, so it cannot hold a fractional factor.
    ''' </summary>
    Public Property [ConvFactor]() As Int32
        Get
            ' ConvFactor accepts 0 and negative values. Nothing in this class divides by it, so
            ' such a value raises no error here.
            If Not (IsAffected) Then
                Return m_ConvFactor
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Int32)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_ConvFactor")) Then Throw New ExpressionFoundException("ConvFactor")
                m_ConvFactor = value
                DirtyFields("ConvFactor") = "ConvFactor"
                Me.AssignmentParams("@param_ConvFactor") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' FSF is a Double, stored and queued as given, and unlike ConvFactor it can hold a fraction.
    ''' </summary>
    Public Property [FSF]() As Double
        Get
            If Not (IsAffected) Then
                Return m_FSF
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_FSF")) Then Throw New ExpressionFoundException("FSF")
                m_FSF = value
                DirtyFields("FSF") = "FSF"
                Me.AssignmentParams("@param_FSF") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The stock value members are stored as given. Nothing here derives them from the quantities
    ''' or prices, so after Stock or a price changes they keep their old values until set.
    ''' </summary>
    Public Property [CSTStkValue]() As Double
        Get
            ' CSTStkValue stands apart from the Grs, Tax and Net groups below. It is read and set
            ' on its own, and setting it marks no other stock value dirty.
            If Not (IsAffected) Then
                Return m_CSTStkValue
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_CSTStkValue")) Then Throw New ExpressionFoundException("CSTStkValue")
                m_CSTStkValue = value
                DirtyFields("CSTStkValue") = "CSTStkValue"
                Me.AssignmentParams("@param_CSTStkValue") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' GrsStkValueatCost, GrsStkValueatSale and GrsStkValueatPurchase are set separately. Updating
    ''' one queues only its own parameter and leaves the other two as they were.
    ''' </summary>
    Public Property [GrsStkValueatCost]() As Double
        Get
            If Not (IsAffected) Then
                Return m_GrsStkValueatCost
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_GrsStkValueatCost")) Then Throw New ExpressionFoundException("GrsStkValueatCost")
                m_GrsStkValueatCost = value
                DirtyFields("GrsStkValueatCost") = "GrsStkValueatCost"
                Me.AssignmentParams("@param_GrsStkValueatCost") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    Public Property [GrsStkValueatSale]() As Double
        Get
            If Not (IsAffected) Then
                Return m_GrsStkValueatSale
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_GrsStkValueatSale")) Then Throw New ExpressionFoundException("GrsStkValueatSale")
                m_GrsStkValueatSale = value
                DirtyFields("GrsStkValueatSale") = "GrsStkValueatSale"
                Me.AssignmentParams("@param_GrsStkValueatSale") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    Public Property [GrsStkValueatPurchase]() As Double
        Get
            If Not (IsAffected) Then
                Return m_GrsStkValueatPurchase
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_GrsStkValueatPurchase")) Then Throw New ExpressionFoundException("GrsStkValueatPurchase")
                m_GrsStkValueatPurchase = value
                DirtyFields("GrsStkValueatPurchase") = "GrsStkValueatPurchase"
                Me.AssignmentParams("@param_GrsStkValueatPurchase") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The three TaxStkValue members follow the same pattern. Setting TaxStkValueatCost does not
    ''' touch GrsStkValueatCost or NetStkValueatCost.
    ''' </summary>
    Public Property [TaxStkValueatCost]() As Double
        Get
            If Not (IsAffected) Then
                Return m_TaxStkValueatCost
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_TaxStkValueatCost")) Then Throw New ExpressionFoundException("TaxStkValueatCost")
                m_TaxStkValueatCost = value
                DirtyFields("TaxStkValueatCost") = "TaxStkValueatCost"
                Me.AssignmentParams("@param_TaxStkValueatCost") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    Public Property [TaxStkValueatSale]() As Double
        Get
            If Not (IsAffected) Then
                Return m_TaxStkValueatSale
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_TaxStkValueatSale")) Then Throw New ExpressionFoundException("TaxStkValueatSale")
                m_TaxStkValueatSale = value
                DirtyFields("TaxStkValueatSale") = "TaxStkValueatSale"
                Me.AssignmentParams("@param_TaxStkValueatSale") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    Public Property [TaxStkValueatPurchase]() As Double
        Get
            If Not (IsAffected) Then
                Return m_TaxStkValueatPurchase
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_TaxStkValueatPurchase")) Then Throw New ExpressionFoundException("TaxStkValueatPurchase")
                m_TaxStkValueatPurchase = value
                DirtyFields("TaxStkValueatPurchase") = "TaxStkValueatPurchase"
                Me.AssignmentParams("@param_TaxStkValueatPurchase") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' NetStkValueatCost is not worked out here from the Grs or Tax figures. If the three must
    ''' agree, the caller has to set all three.
    ''' </summary>
    Public Property [NetStkValueatCost]() As Double
        Get
            If Not (IsAffected) Then
                Return m_NetStkValueatCost
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_NetStkValueatCost")) Then Throw New ExpressionFoundException("NetStkValueatCost")
                m_NetStkValueatCost = value
                DirtyFields("NetStkValueatCost") = "NetStkValueatCost"
                Me.AssignmentParams("@param_NetStkValueatCost") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    Public Property [NetStkValueatSale]() As Double
        Get
            If Not (IsAffected) Then
                Return m_NetStkValueatSale
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_NetStkValueatSale")) Then Throw New ExpressionFoundException("NetStkValueatSale")
                m_NetStkValueatSale = value
                DirtyFields("NetStkValueatSale") = "NetStkValueatSale"
                Me.AssignmentParams("@param_NetStkValueatSale") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' NetStkValueatPurchase is the last stock value property. A failed set here leaves the other
    ''' stock value members and their queued parameters untouched.
    ''' </summary>
    Public Property [NetStkValueatPurchase]() As Double
        Get
            If Not (IsAffected) Then
                Return m_NetStkValueatPurchase
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_NetStkValueatPurchase")) Then Throw New ExpressionFoundException("NetStkValueatPurchase")
                m_NetStkValueatPurchase = value
                DirtyFields("NetStkValueatPurchase") = "NetStkValueatPurchase"
                Me.AssignmentParams("@param_NetStkValueatPurchase") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' GenBatchCode is a separate member from BatchCode; nothing here ties the two together.
    ''' </summary>
    Public Property [GenBatchCode]() As Int32
        Get
            ' GenBatchCode returns 0 until a non-NULL column is loaded or a value is set, just as
            ' BatchCode does.
            If Not (IsAffected) Then
                Return m_GenBatchCode
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Int32)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_GenBatchCode")) Then Throw New ExpressionFoundException("GenBatchCode")
                m_GenBatchCode = value
                DirtyFields("GenBatchCode") = "GenBatchCode"
                Me.AssignmentParams("@param_GenBatchCode") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' AdjustmentType and ReferenceType are free strings; this setter accepts any text, including
    ''' Nothing.
    ''' </summary>
    Public Property [AdjustmentType]() As String
        Get
            ' AdjustmentType returns the text as stored, including any surrounding spaces. The
            ' class compares it with nothing and does not trim it.
            If Not (IsAffected) Then
                Return m_AdjustmentType
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_AdjustmentType")) Then Throw New ExpressionFoundException("AdjustmentType")
                m_AdjustmentType = value
                DirtyFields("AdjustmentType") = "AdjustmentType"
                Me.AssignmentParams("@param_AdjustmentType") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ReferenceNumber is a String, unlike GrnNumber, so values such as "R-12" or "012" keep their
    ''' exact text.
    ''' </summary>
    Public Property [ReferenceNumber]() As String
        Get
            If Not (IsAffected) Then
                Return m_ReferenceNumber
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_ReferenceNumber")) Then Throw New ExpressionFoundException("ReferenceNumber")
                m_ReferenceNumber = value
                DirtyFields("ReferenceNumber") = "ReferenceNumber"
                Me.AssignmentParams("@param_ReferenceNumber") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ReferenceDate follows the same Date handling as the other date properties. A set stores the
    ''' full date and time and queues it as a boxed Date.
    ''' </summary>
    Public Property [ReferenceDate]() As Date
        Get
            If Not (IsAffected) Then
                Return m_ReferenceDate
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As Date)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_ReferenceDate")) Then Throw New ExpressionFoundException("ReferenceDate")
                m_ReferenceDate = value
                DirtyFields("ReferenceDate") = "ReferenceDate"
                Me.AssignmentParams("@param_ReferenceDate") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ReferenceType is the last property. Like AdjustmentType, it is free text that this class
    ''' accepts as given and never compares.
    ''' </summary>
    Public Property [ReferenceType]() As String
        Get
            If Not (IsAffected) Then
                Return m_ReferenceType
            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Get
        Set(ByVal value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_ReferenceType")) Then Throw New ExpressionFoundException("ReferenceType")
                m_ReferenceType = value
                DirtyFields("ReferenceType") = "ReferenceType"
                Me.AssignmentParams("@param_ReferenceType") = CObj(value)

            Else
                Throw New NoCurrentExpiryBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Table is assigned only after MyBase.New returns. Anything the base constructor does runs
    ''' before this class has set its table name.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' Connection and Transaction are passed on unchanged. When Transaction is omitted, Nothing
        ' is passed for it.
        MyBase.New(Connection, Transaction)
        ' The name must match the database table whose columns the loader reads by name.
        Table = "ExpiryBatches"
    End Sub
    ''' <summary>
    ''' Condition and IsLockRequired are passed straight to the base constructor; this class does
    ''' not inspect them. Transaction defaults to Nothing and IsLockRequired to False.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' This overload forwards Condition and IsLockRequired alongside the connection and
        ' transaction, so the base constructor receives four arguments, where the other overload
        ' passes two.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' This repeats the table name set by the other constructor. The two literals must stay
        ' identical, or the two ways of creating an instance would name different tables.
        Table = "ExpiryBatches"
    End Sub

    ''' <summary>
    ''' Copies one row of the reader into the private members. The reader must already be positioned
    ''' on a row, and every column named below must be in it. The members are written directly, not
    ''' through the properties. Loading therefore never checks IsAffected, never marks a field dirty
    ''' and never queues a parameter, so a freshly loaded record has nothing to save until a
    ''' property is set.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Columns are read one after another in this order, with no rollback. If a column fails,
        ' every member before it already holds the new row's value and every member after it keeps
        ' its old value, so the instance is left partly loaded.
        Try
            ' A DBNull column is skipped, not reset. Its member keeps whatever it held before: the
            ' type default on a new instance, or the previous row's value when an instance is
            ' loaded again. GetOrdinal throws for a column name missing from the reader, which
            ' ends the load at that point.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("BatchCode"))) Then m_BatchCode = Reader.GetValue(Reader.GetOrdinal("BatchCode"))
            ' GetValue returns Object, and the assignment converts it implicitly. For Int32
            ' members a fractional number is rounded to even, so 2.5 becomes 2 and 3.5 becomes 4.
            ' A value outside the Int32 range throws OverflowException. The same holds for every
            ' Int32 member below.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ProductCode"))) Then m_ProductCode = Reader.GetValue(Reader.GetOrdinal("ProductCode"))
            ' For Double members a decimal column is converted to Double, so stored amounts with
            ' more than about fifteen significant digits come back approximated. The same holds
            ' for every quantity, price, margin and stock value below.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Stock"))) Then m_Stock = Reader.GetValue(Reader.GetOrdinal("Stock"))
            ' Each column calls GetOrdinal twice, once for IsDBNull and once for GetValue. Columns
            ' are found by name, so their order in the query does not matter, and any extra
            ' columns are ignored.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("FreeStock"))) Then m_FreeStock = Reader.GetValue(Reader.GetOrdinal("FreeStock"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("DisStock"))) Then m_DisStock = Reader.GetValue(Reader.GetOrdinal("DisStock"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("TemporaryStock"))) Then m_TemporaryStock = Reader.GetValue(Reader.GetOrdinal("TemporaryStock"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("DCTemporaryStock"))) Then m_DCTemporaryStock = Reader.GetValue(Reader.GetOrdinal("DCTemporaryStock"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("GodownStock"))) Then m_GodownStock = Reader.GetValue(Reader.GetOrdinal("GodownStock"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("VanStock"))) Then m_VanStock = Reader.GetValue(Reader.GetOrdinal("VanStock"))
            ' For String members a non-text column is converted to its text form. An empty string
            ' is stored as empty, while DBNull leaves the member as it was, usually Nothing on a
            ' new instance.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("BatchDescription"))) Then m_BatchDescription = Reader.GetValue(Reader.GetOrdinal("BatchDescription"))
            ' For Date members a DBNull column leaves #1/1/0001# on a new instance. That value
            ' cannot be told apart from a row that really holds that date.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ExpiryDate"))) Then m_ExpiryDate = Reader.GetValue(Reader.GetOrdinal("ExpiryDate"))
            ' Tax codes load through the Int32 conversion, so a text column holding "05" loads as
            ' 5.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxCode"))) Then m_PurchaseTaxCode = Reader.GetValue(Reader.GetOrdinal("PurchaseTaxCode"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice"))) Then m_PurchasePrice = Reader.GetValue(Reader.GetOrdinal("PurchasePrice"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("PurchaseUnit"))) Then m_PurchaseUnit = Reader.GetValue(Reader.GetOrdinal("PurchaseUnit"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("SalesTaxCode"))) Then m_SalesTaxCode = Reader.GetValue(Reader.GetOrdinal("SalesTaxCode"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("SalePrice"))) Then m_SalePrice = Reader.GetValue(Reader.GetOrdinal("SalePrice"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("SaleUnit"))) Then m_SaleUnit = Reader.GetValue(Reader.GetOrdinal("SaleUnit"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("MRP"))) Then m_MRP = Reader.GetValue(Reader.GetOrdinal("MRP"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("TaxAmount"))) Then m_TaxAmount = Reader.GetValue(Reader.GetOrdinal("TaxAmount"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("SurchargeBeforeTax"))) Then m_SurchargeBeforeTax = Reader.GetValue(Reader.GetOrdinal("SurchargeBeforeTax"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("SurchargeAfterTax"))) Then m_SurchargeAfterTax = Reader.GetValue(Reader.GetOrdinal("SurchargeAfterTax"))
            ' If the ItemCost column holds something that cannot convert to Double, such as
            ' non-numeric text, InvalidCastException stops the load here, after the columns above
            ' it have already been copied.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ItemCost"))) Then m_ItemCost = Reader.GetValue(Reader.GetOrdinal("ItemCost"))
            ' Margin and PreviousMargin are read from their own columns. The loader does not copy
            ' one into the other.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Margin"))) Then m_Margin = Reader.GetValue(Reader.GetOrdinal("Margin"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("MarginOnCost"))) Then m_MarginOnCost = Reader.GetValue(Reader.GetOrdinal("MarginOnCost"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("MarginOnSale"))) Then m_MarginOnSale = Reader.GetValue(Reader.GetOrdinal("MarginOnSale"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("MarginWithoutFreeOnCost"))) Then m_MarginWithoutFreeOnCost = Reader.GetValue(Reader.GetOrdinal("MarginWithoutFreeOnCost"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("MarginWithoutFreeOnSale"))) Then m_MarginWithoutFreeOnSale = Reader.GetValue(Reader.GetOrdinal("MarginWithoutFreeOnSale"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("PreviousMargin"))) Then m_PreviousMargin = Reader.GetValue(Reader.GetOrdinal("PreviousMargin"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("SupplierCode"))) Then m_SupplierCode = Reader.GetValue(Reader.GetOrdinal("SupplierCode"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("InvoiceNumber"))) Then m_InvoiceNumber = Reader.GetValue(Reader.GetOrdinal("InvoiceNumber"))
            ' A text column here is parsed into a Date. Text that does not read as a date throws
            ' InvalidCastException and ends the load at this column.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("InvoiceDate"))) Then m_InvoiceDate = Reader.GetValue(Reader.GetOrdinal("InvoiceDate"))
            ' GrnNumber follows the Int32 rounding rule: a stored 1001.5 loads as 1002, and a
            ' stored 1002.5 also loads as 1002.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("GrnNumber"))) Then m_GrnNumber = Reader.GetValue(Reader.GetOrdinal("GrnNumber"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("GrnDate"))) Then m_GrnDate = Reader.GetValue(Reader.GetOrdinal("GrnDate"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Rate1"))) Then m_Rate1 = Reader.GetValue(Reader.GetOrdinal("Rate1"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Rate2"))) Then m_Rate2 = Reader.GetValue(Reader.GetOrdinal("Rate2"))
            ' For Boolean members a numeric column converts nonzero to True and zero to False. A
            ' text column converts only if it reads as True, False or a number; anything else
            ' throws InvalidCastException.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ConsumerOffer"))) Then m_ConsumerOffer = Reader.GetValue(Reader.GetOrdinal("ConsumerOffer"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("OfferDescription"))) Then m_OfferDescription = Reader.GetValue(Reader.GetOrdinal("OfferDescription"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("LastReceivedDate"))) Then m_LastReceivedDate = Reader.GetValue(Reader.GetOrdinal("LastReceivedDate"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("LastSaleDate"))) Then m_LastSaleDate = Reader.GetValue(Reader.GetOrdinal("LastSaleDate"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("FirstRecivedDate"))) Then m_FirstRecivedDate = Reader.GetValue(Reader.GetOrdinal("FirstRecivedDate"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("FirstSoldDate"))) Then m_FirstSoldDate = Reader.GetValue(Reader.GetOrdinal("FirstSoldDate"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ExciseDuty"))) Then m_ExciseDuty = Reader.GetValue(Reader.GetOrdinal("ExciseDuty"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("RetailPrice"))) Then m_RetailPrice = Reader.GetValue(Reader.GetOrdinal("RetailPrice"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("RetailMargin"))) Then m_RetailMargin = Reader.GetValue(Reader.GetOrdinal("RetailMargin"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ManufacturingDate"))) Then m_ManufacturingDate = Reader.GetValue(Reader.GetOrdinal("ManufacturingDate"))
            ' A LocationId value above 2147483647 throws OverflowException here. The members from
            ' SubLocation onward then keep the values they had before the load began.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("LocationId"))) Then m_LocationId = Reader.GetValue(Reader.GetOrdinal("LocationId"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("SubLocation"))) Then m_SubLocation = Reader.GetValue(Reader.GetOrdinal("SubLocation"))
            ' A numeric IsLocked column loads 1 and -1 alike as True, because any nonzero number
            ' converts to True.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("IsLocked"))) Then m_IsLocked = Reader.GetValue(Reader.GetOrdinal("IsLocked"))
            ' ConvFactor follows the Int32 rounding rule, so a stored 12.5 would load as 12 and a
            ' stored 13.5 as 14.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ConvFactor"))) Then m_ConvFactor = Reader.GetValue(Reader.GetOrdinal("ConvFactor"))
            ' FSF loads as a Double, so a stored 12.5 stays 12.5, unlike ConvFactor on the line
            ' above.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("FSF"))) Then m_FSF = Reader.GetValue(Reader.GetOrdinal("FSF"))
            ' The ten stock value columns load as Doubles, each on its own. The loader does not
            ' check that the Net figures match the Grs and Tax figures.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("CSTStkValue"))) Then m_CSTStkValue = Reader.GetValue(Reader.GetOrdinal("CSTStkValue"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("GrsStkValueatCost"))) Then m_GrsStkValueatCost = Reader.GetValue(Reader.GetOrdinal("GrsStkValueatCost"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("GrsStkValueatSale"))) Then m_GrsStkValueatSale = Reader.GetValue(Reader.GetOrdinal("GrsStkValueatSale"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("GrsStkValueatPurchase"))) Then m_GrsStkValueatPurchase = Reader.GetValue(Reader.GetOrdinal("GrsStkValueatPurchase"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("TaxStkValueatCost"))) Then m_TaxStkValueatCost = Reader.GetValue(Reader.GetOrdinal("TaxStkValueatCost"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("TaxStkValueatSale"))) Then m_TaxStkValueatSale = Reader.GetValue(Reader.GetOrdinal("TaxStkValueatSale"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("TaxStkValueatPurchase"))) Then m_TaxStkValueatPurchase = Reader.GetValue(Reader.GetOrdinal("TaxStkValueatPurchase"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("NetStkValueatCost"))) Then m_NetStkValueatCost = Reader.GetValue(Reader.GetOrdinal("NetStkValueatCost"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("NetStkValueatSale"))) Then m_NetStkValueatSale = Reader.GetValue(Reader.GetOrdinal("NetStkValueatSale"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("NetStkValueatPurchase"))) Then m_NetStkValueatPurchase = Reader.GetValue(Reader.GetOrdinal("NetStkValueatPurchase"))
            ' GenBatchCode follows the Int32 rounding rule with negatives too: -2.5 loads as -2
            ' and -3.5 as -4.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("GenBatchCode"))) Then m_GenBatchCode = Reader.GetValue(Reader.GetOrdinal("GenBatchCode"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("AdjustmentType"))) Then m_AdjustmentType = Reader.GetValue(Reader.GetOrdinal("AdjustmentType"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber"))) Then m_ReferenceNumber = Reader.GetValue(Reader.GetOrdinal("ReferenceNumber"))
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate"))) Then m_ReferenceDate = Reader.GetValue(Reader.GetOrdinal("ReferenceDate"))
            ' ReferenceType is the last column read. Reaching the end of this line means no column
            ' raised an error, although members whose columns were NULL still hold their earlier
            ' values.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ReferenceType"))) Then m_ReferenceType = Reader.GetValue(Reader.GetOrdinal("ReferenceType"))
        Catch FieldTypeMismatch As Exception
            ' By the time this runs, the members read before the failing column have already
            ' changed. A caller that catches this should not treat the instance as holding either
            ' the old row or the new one.
            Throw FieldTypeMismatch
        End Try
    End Sub


End Class
