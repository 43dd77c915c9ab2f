Imports Fennoren
Imports Fennoren.Win.ShopaidExceptions
''' <summary>
''' Holds one row of the RejectedBatches table as typed fields behind properties. All getters and
''' setters share one gate on IsAffected from the base. Setters also refuse a field that
''' ExpressionParams already drives, and they record each write in DirtyFields and AssignmentParams.
''' Loading goes the other way, from a positioned reader straight into the fields.
''' SerializableAttribute is not inherited, so each concrete subclass needs its own attribute to be
''' serializable. MustInherit and the Protected constructors leave creation to those subclasses.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericRejectedBatch
    Inherits GenericWrapper
#Region "Class data members........"

    ''' <summary>
    ''' The shape of BatchCode repeats for every column below, changing only the type and the name.
    ''' Adding a column therefore takes three edits kept in step: a property with its gate, key
    ''' check and queue entry; a private field; and a read in SetFieldValuesToFieldMembers.
    ''' </summary>
    Public Property BatchCode() As Int32
        Get
            ' The getter is gated as well as the setter. Once IsAffected is True, even a read of
            ' the last loaded value throws, so callers that need a value afterwards must copy it
            ' out first.
            If Not Me.IsAffected Then
                ' A plain field read with no database access, so the value is the one last loaded
                ' or set, even if the row has since changed in the table.
                Return m_BatchCode
            Else
                ' Thrown instead of returning the held field, so a caller cannot mistake a default
                ' or earlier value for the current row.
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Int32)
            ' Same gate as the getter, checked first, so no state changes when IsAffected is True.
            If Not Me.IsAffected Then
                ' A field may be driven either by a literal value or by an expression parameter,
                ' not both. The check comes before the assignment, so a rejected write leaves the
                ' field, DirtyFields and AssignmentParams exactly as they were. The key must be
                ' spelled the same as the one used in AssignmentParams below, or the conflict goes
                ' undetected.
                If Me.ExpressionParams.ContainsKey("@param_BatchCode") Then Throw New ExpressionFoundException("BatchCode")
                ' The new value is not compared with the old one. Writing the value the field
                ' already holds still marks the field dirty and queues it in AssignmentParams.
                m_BatchCode = value
                ' Written by key rather than by Add, so setting the same property several times
                ' writes the same "BatchCode" entry again.
                DirtyFields("BatchCode") = "BatchCode"
                ' Item assignment replaces any earlier value under this key, so only the last
                ' value written is held.
                Me.AssignmentParams.Item("@param_BatchCode") = value
            Else
                ' Created without the property name, unlike ExpressionFoundException above, so a
                ' handler cannot tell from its arguments which property was touched.
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stays 0 until either the setter runs or SetFieldValuesToFieldMembers reads a non-null
    ''' BatchCode column.
    ''' </summary>
    Private m_BatchCode As Int32
    ''' <summary>
    ''' ProductCode takes any Int32, including 0 and negative numbers. Nothing in the class looks up
    ''' a product with this code or ties it to BatchCode.
    ''' </summary>
    Public Property ProductCode() As Int32
        Get
            If Not Me.IsAffected Then
                Return m_ProductCode
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Int32)
            If Not Me.IsAffected Then
                ' The check guards only this write. If an expression for ProductCode is added to
                ' ExpressionParams after a literal was set, nothing here removes the value already
                ' queued in AssignmentParams, so both entries can exist together.
                If Me.ExpressionParams.ContainsKey("@param_ProductCode") Then Throw New ExpressionFoundException("ProductCode")
                m_ProductCode = value
                ' The setter has no path that takes a name out of DirtyFields. Setting ProductCode
                ' from a loaded 7 to 5 and back to 7 leaves it dirty, with 7 queued, just as if it
                ' had really changed.
                DirtyFields("ProductCode") = "ProductCode"
                Me.AssignmentParams.Item("@param_ProductCode") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' SetFieldValuesToFieldMembers writes this field but nothing in it clears DirtyFields or
    ''' AssignmentParams, so a load that follows a set replaces the field while the value queued by
    ''' the setter stays in AssignmentParams.
    ''' </summary>
    Private m_ProductCode As Int32
    ''' <summary>
    ''' Double quantities accept fractions, negatives, NaN and infinities without a check; a Stock
    ''' of -2.5, for instance, is stored and queued as given.
    ''' </summary>
    Public Property Stock() As Double
        Get
            If Not Me.IsAffected Then
                ' The Double comes back unrounded, so figures built from several stock fields can
                ' carry binary error, such as 0.1 + 0.2 giving 0.30000000000000004 rather than
                ' 0.3.
                Return m_Stock
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Stock") Then Throw New ExpressionFoundException("Stock")
                m_Stock = value
                DirtyFields("Stock") = "Stock"
                ' Storing the Double in the Object-typed entry boxes a copy of the number, so a
                ' later change to m_Stock through a load does not reach the queued value; only
                ' another call of this setter replaces it.
                Me.AssignmentParams.Item("@param_Stock") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_Stock As Double
    ''' <summary>
    ''' FreeStock, DisStock, TemporaryStock, DCTemporaryStock, GodownStock and VanStock are separate
    ''' Double fields. None is computed from Stock or from the others, so setting Stock to 10 leaves
    ''' each of them at its earlier value.
    ''' </summary>
    Public Property FreeStock() As Double
        Get
            If Not Me.IsAffected Then
                Return m_FreeStock
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                ' Each property has its own expression key, so an expression on Stock does not
                ' block a literal FreeStock write, and the reverse holds too.
                If Me.ExpressionParams.ContainsKey("@param_FreeStock") Then Throw New ExpressionFoundException("FreeStock")
                m_FreeStock = value
                DirtyFields("FreeStock") = "FreeStock"
                Me.AssignmentParams.Item("@param_FreeStock") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_FreeStock As Double
    Public Property DisStock() As Double
        Get
            If Not Me.IsAffected Then
                Return m_DisStock
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Double)
            ' The gate is tested on each call, so a run of assignments that crosses the point
            ' where IsAffected becomes True stops part way, with the properties set before it
            ' already dirty and queued.
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DisStock") Then Throw New ExpressionFoundException("DisStock")
                m_DisStock = value
                DirtyFields("DisStock") = "DisStock"
                Me.AssignmentParams.Item("@param_DisStock") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_DisStock As Double
    Public Property TemporaryStock() As Double
        Get
            If Not Me.IsAffected Then
                Return m_TemporaryStock
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TemporaryStock") Then Throw New ExpressionFoundException("TemporaryStock")
                m_TemporaryStock = value
                DirtyFields("TemporaryStock") = "TemporaryStock"
                ' The entry holds only the boxed Double under its key; no column type or size is
                ' recorded with it in this class.
                Me.AssignmentParams.Item("@param_TemporaryStock") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_TemporaryStock As Double
    ''' <summary>
    ''' DCTemporaryStock is independent of TemporaryStock; setting one leaves the other's field,
    ''' dirty mark and queued value unchanged.
    ''' </summary>
    Public Property DCTemporaryStock() As Double
        Get
            If Not Me.IsAffected Then
                Return m_DCTemporaryStock
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DCTemporaryStock") Then Throw New ExpressionFoundException("DCTemporaryStock")
                m_DCTemporaryStock = value
                DirtyFields("DCTemporaryStock") = "DCTemporaryStock"
                Me.AssignmentParams.Item("@param_DCTemporaryStock") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_DCTemporaryStock As Double
    Public Property GodownStock() As Double
        Get
            If Not Me.IsAffected Then
                Return m_GodownStock
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_GodownStock") Then Throw New ExpressionFoundException("GodownStock")
                m_GodownStock = value
                DirtyFields("GodownStock") = "GodownStock"
                Me.AssignmentParams.Item("@param_GodownStock") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_GodownStock As Double
    ''' <summary>
    ''' Changing GodownStock never changes VanStock or the reverse. A caller that keeps a total
    ''' across them must set each one, for example going from 50 and 0 to 40 and 10 takes two setter
    ''' calls.
    ''' </summary>
    Public Property VanStock() As Double
        Get
            If Not Me.IsAffected Then
                Return m_VanStock
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_VanStock") Then Throw New ExpressionFoundException("VanStock")
                m_VanStock = value
                DirtyFields("VanStock") = "VanStock"
                Me.AssignmentParams.Item("@param_VanStock") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_VanStock As Double
    ''' <summary>
    ''' String properties accept Nothing and an empty string as they come; neither is rejected here.
    ''' Nothing is stored and placed in AssignmentParams unchanged.
    ''' </summary>
    Public Property BatchDescription() As String
        Get
            If Not Me.IsAffected Then
                ' Returns the reference held in the field. Strings cannot be changed in place, so
                ' a caller cannot alter the stored description through the returned value.
                Return m_BatchDescription
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_BatchDescription") Then Throw New ExpressionFoundException("BatchDescription")
                m_BatchDescription = value
                DirtyFields("BatchDescription") = "BatchDescription"
                ' Nothing here trims the string, limits its length or compares it with a column
                ' size; a long description is queued exactly as given.
                Me.AssignmentParams.Item("@param_BatchDescription") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Starts as Nothing on a new object, so BatchDescription.Length on a record that was neither
    ''' loaded nor set throws NullReferenceException.
    ''' </summary>
    Private m_BatchDescription As String
    ''' <summary>
    ''' Date is a value type, so a date that was never set or loaded reads back as Date.MinValue
    ''' rather than Nothing. Code testing for "no date" has to compare against that value.
    ''' </summary>
    Public Property ExpiryDate() As Date
        Get
            If Not Me.IsAffected Then
                ' Any time of day loaded from the column is kept, so an ExpiryDate holding 18:00
                ' compares as later than the same day taken from Date.Today, which is at midnight.
                Return m_ExpiryDate
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Date)
            If Not Me.IsAffected Then
                ' A Date.MinValue passed here is stored and queued like any other date; the setter
                ' does not read it as an absent date.
                If Me.ExpressionParams.ContainsKey("@param_ExpiryDate") Then Throw New ExpressionFoundException("ExpiryDate")
                m_ExpiryDate = value
                DirtyFields("ExpiryDate") = "ExpiryDate"
                ' The Date is queued with its time part and Kind as they are; no conversion to UTC
                ' and no trimming to the day happens here.
                Me.AssignmentParams.Item("@param_ExpiryDate") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_ExpiryDate As Date
    ''' <summary>
    ''' Stored as given. Nothing here checks it against SalesTaxCode or a tax list, and TaxAmount is
    ''' not recalculated when it changes.
    ''' </summary>
    Public Property PurchaseTaxCode() As Int32
        Get
            If Not Me.IsAffected Then
                Return m_PurchaseTaxCode
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Int32)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_PurchaseTaxCode") Then Throw New ExpressionFoundException("PurchaseTaxCode")
                m_PurchaseTaxCode = value
                DirtyFields("PurchaseTaxCode") = "PurchaseTaxCode"
                Me.AssignmentParams.Item("@param_PurchaseTaxCode") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_PurchaseTaxCode As Int32
    ''' <summary>
    ''' Setting PurchasePrice does not touch ItemCost, TaxAmount or any margin field. Each of these
    ''' figures is stored independently, and the caller must set every one that should change.
    ''' </summary>
    Public Property PurchasePrice() As Double
        Get
            If Not Me.IsAffected Then
                Return m_PurchasePrice
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_PurchasePrice") Then Throw New ExpressionFoundException("PurchasePrice")
                m_PurchasePrice = value
                DirtyFields("PurchasePrice") = "PurchasePrice"
                Me.AssignmentParams.Item("@param_PurchasePrice") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_PurchasePrice As Double
    ''' <summary>
    ''' PurchaseUnit and SaleUnit are Doubles, while ConvFactor is an Int32; no conversion between
    ''' these three happens anywhere in this class.
    ''' </summary>
    Public Property PurchaseUnit() As Double
        Get
            If Not Me.IsAffected Then
                Return m_PurchaseUnit
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_PurchaseUnit") Then Throw New ExpressionFoundException("PurchaseUnit")
                m_PurchaseUnit = value
                DirtyFields("PurchaseUnit") = "PurchaseUnit"
                Me.AssignmentParams.Item("@param_PurchaseUnit") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_PurchaseUnit As Double
    ''' <summary>
    ''' SalesTaxCode and PurchaseTaxCode are separate Int32 fields. Nothing sets one from the other,
    ''' so a record can hold different codes for the two.
    ''' </summary>
    Public Property SalesTaxCode() As Int32
        Get
            If Not Me.IsAffected Then
                Return m_SalesTaxCode
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Int32)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SalesTaxCode") Then Throw New ExpressionFoundException("SalesTaxCode")
                m_SalesTaxCode = value
                DirtyFields("SalesTaxCode") = "SalesTaxCode"
                Me.AssignmentParams.Item("@param_SalesTaxCode") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_SalesTaxCode As Int32
    ''' <summary>
    ''' SalePrice is not compared with MRP, PurchasePrice or RetailPrice, so a SalePrice above MRP
    ''' is stored as given.
    ''' </summary>
    Public Property SalePrice() As Double
        Get
            If Not Me.IsAffected Then
                Return m_SalePrice
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SalePrice") Then Throw New ExpressionFoundException("SalePrice")
                m_SalePrice = value
                DirtyFields("SalePrice") = "SalePrice"
                Me.AssignmentParams.Item("@param_SalePrice") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_SalePrice As Double
    Public Property SaleUnit() As Double
        Get
            If Not Me.IsAffected Then
                Return m_SaleUnit
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SaleUnit") Then Throw New ExpressionFoundException("SaleUnit")
                m_SaleUnit = value
                DirtyFields("SaleUnit") = "SaleUnit"
                Me.AssignmentParams.Item("@param_SaleUnit") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_SaleUnit As Double
    ''' <summary>
    ''' MRP is a Double like the other prices and is stored as set, with no rounding to a fixed
    ''' number of decimal places; 99.999 stays 99.999.
    ''' </summary>
    Public Property MRP() As Double
        Get
            If Not Me.IsAffected Then
                Return m_MRP
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_MRP") Then Throw New ExpressionFoundException("MRP")
                m_MRP = value
                DirtyFields("MRP") = "MRP"
                Me.AssignmentParams.Item("@param_MRP") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_MRP As Double
    ''' <summary>
    ''' TaxAmount is not recalculated from the tax codes or the prices; changing SalesTaxCode leaves
    ''' a loaded TaxAmount exactly as it was.
    ''' </summary>
    Public Property TaxAmount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_TaxAmount
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TaxAmount") Then Throw New ExpressionFoundException("TaxAmount")
                m_TaxAmount = value
                DirtyFields("TaxAmount") = "TaxAmount"
                Me.AssignmentParams.Item("@param_TaxAmount") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_TaxAmount As Double
    ''' <summary>
    ''' SurchargeBeforeTax and SurchargeAfterTax are independent Doubles. The class holds them but
    ''' applies neither to any price or to TaxAmount.
    ''' </summary>
    Public Property SurchargeBeforeTax() As Double
        Get
            If Not Me.IsAffected Then
                Return m_SurchargeBeforeTax
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SurchargeBeforeTax") Then Throw New ExpressionFoundException("SurchargeBeforeTax")
                m_SurchargeBeforeTax = value
                DirtyFields("SurchargeBeforeTax") = "SurchargeBeforeTax"
                Me.AssignmentParams.Item("@param_SurchargeBeforeTax") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_SurchargeBeforeTax As Double
    Public Property SurchargeAfterTax() As Double
        Get
            If Not Me.IsAffected Then
                Return m_SurchargeAfterTax
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SurchargeAfterTax") Then Throw New ExpressionFoundException("SurchargeAfterTax")
                m_SurchargeAfterTax = value
                DirtyFields("SurchargeAfterTax") = "SurchargeAfterTax"
                Me.AssignmentParams.Item("@param_SurchargeAfterTax") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_SurchargeAfterTax As Double
    Public Property ItemCost() As Double
        Get
            If Not Me.IsAffected Then
                Return m_ItemCost
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ItemCost") Then Throw New ExpressionFoundException("ItemCost")
                m_ItemCost = value
                DirtyFields("ItemCost") = "ItemCost"
                Me.AssignmentParams.Item("@param_ItemCost") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_ItemCost As Double
    ''' <summary>
    ''' Margin and the margin fields after it are stored, not derived. Raising SalePrice from 100 to
    ''' 120 keeps a loaded Margin of 20 at 20 until a caller sets it.
    ''' </summary>
    Public Property Margin() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Margin
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Margin") Then Throw New ExpressionFoundException("Margin")
                m_Margin = value
                DirtyFields("Margin") = "Margin"
                Me.AssignmentParams.Item("@param_Margin") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_Margin As Double
    Public Property MarginOnCost() As Double
        Get
            If Not Me.IsAffected Then
                Return m_MarginOnCost
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_MarginOnCost") Then Throw New ExpressionFoundException("MarginOnCost")
                m_MarginOnCost = value
                DirtyFields("MarginOnCost") = "MarginOnCost"
                Me.AssignmentParams.Item("@param_MarginOnCost") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_MarginOnCost As Double
    Public Property MarginOnSale() As Double
        Get
            If Not Me.IsAffected Then
                Return m_MarginOnSale
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_MarginOnSale") Then Throw New ExpressionFoundException("MarginOnSale")
                m_MarginOnSale = value
                DirtyFields("MarginOnSale") = "MarginOnSale"
                Me.AssignmentParams.Item("@param_MarginOnSale") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_MarginOnSale As Double
    Public Property MarginWithoutFreeOnCost() As Double
        Get
            If Not Me.IsAffected Then
                Return m_MarginWithoutFreeOnCost
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_MarginWithoutFreeOnCost") Then Throw New ExpressionFoundException("MarginWithoutFreeOnCost")
                m_MarginWithoutFreeOnCost = value
                DirtyFields("MarginWithoutFreeOnCost") = "MarginWithoutFreeOnCost"
                Me.AssignmentParams.Item("@param_MarginWithoutFreeOnCost") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_MarginWithoutFreeOnCost As Double
    Public Property MarginWithoutFreeOnSale() As Double
        Get
            If Not Me.IsAffected Then
                Return m_MarginWithoutFreeOnSale
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_MarginWithoutFreeOnSale") Then Throw New ExpressionFoundException("MarginWithoutFreeOnSale")
                m_MarginWithoutFreeOnSale = value
                DirtyFields("MarginWithoutFreeOnSale") = "MarginWithoutFreeOnSale"
                Me.AssignmentParams.Item("@param_MarginWithoutFreeOnSale") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_MarginWithoutFreeOnSale As Double
    ''' <summary>
    ''' Nothing copies Margin into PreviousMargin when Margin is set; a caller that keeps the older
    ''' figure must set both.
    ''' </summary>
    Public Property PreviousMargin() As Double
        Get
            If Not Me.IsAffected Then
                Return m_PreviousMargin
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_PreviousMargin") Then Throw New ExpressionFoundException("PreviousMargin")
                m_PreviousMargin = value
                DirtyFields("PreviousMargin") = "PreviousMargin"
                Me.AssignmentParams.Item("@param_PreviousMargin") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_PreviousMargin As Double
    ''' <summary>
    ''' A String code, unlike the Int32 codes above, so "007" and "7" are different values here. A
    ''' numeric column still loads, because CType turns 7 into "7".
    ''' </summary>
    Public Property SupplierCode() As String
        Get
            If Not Me.IsAffected Then
                Return m_SupplierCode
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SupplierCode") Then Throw New ExpressionFoundException("SupplierCode")
                m_SupplierCode = value
                DirtyFields("SupplierCode") = "SupplierCode"
                Me.AssignmentParams.Item("@param_SupplierCode") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_SupplierCode As String
    ''' <summary>
    ''' Held as a String, so letters and leading zeros survive. The setter does not check it against
    ''' SupplierCode or any other field.
    ''' </summary>
    Public Property InvoiceNumber() As String
        Get
            If Not Me.IsAffected Then
                Return m_InvoiceNumber
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_InvoiceNumber") Then Throw New ExpressionFoundException("InvoiceNumber")
                m_InvoiceNumber = value
                DirtyFields("InvoiceNumber") = "InvoiceNumber"
                Me.AssignmentParams.Item("@param_InvoiceNumber") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_InvoiceNumber As String
    ''' <summary>
    ''' The dates are not checked against one another, so an InvoiceDate later than GrnDate, or a
    ''' ReferenceDate before InvoiceDate, is accepted.
    ''' </summary>
    Public Property InvoiceDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_InvoiceDate
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_InvoiceDate") Then Throw New ExpressionFoundException("InvoiceDate")
                m_InvoiceDate = value
                DirtyFields("InvoiceDate") = "InvoiceDate"
                Me.AssignmentParams.Item("@param_InvoiceDate") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_InvoiceDate As Date
    Public Property GrnNumber() As Int32
        Get
            If Not Me.IsAffected Then
                Return m_GrnNumber
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Int32)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_GrnNumber") Then Throw New ExpressionFoundException("GrnNumber")
                m_GrnNumber = value
                DirtyFields("GrnNumber") = "GrnNumber"
                Me.AssignmentParams.Item("@param_GrnNumber") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_GrnNumber As Int32
    Public Property GrnDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_GrnDate
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_GrnDate") Then Throw New ExpressionFoundException("GrnDate")
                m_GrnDate = value
                DirtyFields("GrnDate") = "GrnDate"
                Me.AssignmentParams.Item("@param_GrnDate") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_GrnDate As Date
    ''' <summary>
    ''' Rate1 and Rate2 are plain Doubles. Nothing in this class links them to SalePrice,
    ''' RetailPrice or each other.
    ''' </summary>
    Public Property Rate1() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Rate1
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Rate1") Then Throw New ExpressionFoundException("Rate1")
                m_Rate1 = value
                DirtyFields("Rate1") = "Rate1"
                Me.AssignmentParams.Item("@param_Rate1") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_Rate1 As Double
    Public Property Rate2() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Rate2
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Rate2") Then Throw New ExpressionFoundException("Rate2")
                m_Rate2 = value
                DirtyFields("Rate2") = "Rate2"
                Me.AssignmentParams.Item("@param_Rate2") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_Rate2 As Double
    ''' <summary>
    ''' Boolean fields default to False, so a NULL ConsumerOffer column and a stored False read back
    ''' the same.
    ''' </summary>
    Public Property ConsumerOffer() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_ConsumerOffer
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ConsumerOffer") Then Throw New ExpressionFoundException("ConsumerOffer")
                m_ConsumerOffer = value
                DirtyFields("ConsumerOffer") = "ConsumerOffer"
                ' The Boolean is boxed into AssignmentParams as True or False; how that becomes a
                ' column value is up to the code that builds the command from AssignmentParams.
                Me.AssignmentParams.Item("@param_ConsumerOffer") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_ConsumerOffer As Boolean
    ''' <summary>
    ''' OfferDescription is kept whatever ConsumerOffer holds; setting ConsumerOffer to False does
    ''' not clear it.
    ''' </summary>
    Public Property OfferDescription() As String
        Get
            If Not Me.IsAffected Then
                Return m_OfferDescription
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_OfferDescription") Then Throw New ExpressionFoundException("OfferDescription")
                m_OfferDescription = value
                DirtyFields("OfferDescription") = "OfferDescription"
                Me.AssignmentParams.Item("@param_OfferDescription") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_OfferDescription As String
    ''' <summary>
    ''' LastReceivedDate and LastSaleDate are not moved by any stock or price property here. They
    ''' change only through their own setters or a load.
    ''' </summary>
    Public Property LastReceivedDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_LastReceivedDate
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_LastReceivedDate") Then Throw New ExpressionFoundException("LastReceivedDate")
                m_LastReceivedDate = value
                DirtyFields("LastReceivedDate") = "LastReceivedDate"
                Me.AssignmentParams.Item("@param_LastReceivedDate") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_LastReceivedDate As Date
    Public Property LastSaleDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_LastSaleDate
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_LastSaleDate") Then Throw New ExpressionFoundException("LastSaleDate")
                m_LastSaleDate = value
                DirtyFields("LastSaleDate") = "LastSaleDate"
                Me.AssignmentParams.Item("@param_LastSaleDate") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_LastSaleDate As Date
    ''' <summary>
    ''' The name FirstRecivedDate is used as it stands in four places: the property, the DirtyFields
    ''' key, the parameter key and the column read. Changing any one of these on its own breaks the
    ''' link to the column.
    ''' </summary>
    Public Property FirstRecivedDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_FirstRecivedDate
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_FirstRecivedDate") Then Throw New ExpressionFoundException("FirstRecivedDate")
                m_FirstRecivedDate = value
                DirtyFields("FirstRecivedDate") = "FirstRecivedDate"
                Me.AssignmentParams.Item("@param_FirstRecivedDate") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_FirstRecivedDate As Date
    ''' <summary>
    ''' FirstSoldDate is not filled from LastSaleDate. A first write to LastSaleDate leaves
    ''' FirstSoldDate at Date.MinValue unless a caller sets it too.
    ''' </summary>
    Public Property FirstSoldDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_FirstSoldDate
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_FirstSoldDate") Then Throw New ExpressionFoundException("FirstSoldDate")
                m_FirstSoldDate = value
                DirtyFields("FirstSoldDate") = "FirstSoldDate"
                Me.AssignmentParams.Item("@param_FirstSoldDate") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_FirstSoldDate As Date
    ''' <summary>
    ''' ExciseDuty is held apart from TaxAmount and the surcharges, and none of them adds it in.
    ''' </summary>
    Public Property ExciseDuty() As Double
        Get
            If Not Me.IsAffected Then
                Return m_ExciseDuty
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ExciseDuty") Then Throw New ExpressionFoundException("ExciseDuty")
                m_ExciseDuty = value
                DirtyFields("ExciseDuty") = "ExciseDuty"
                Me.AssignmentParams.Item("@param_ExciseDuty") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_ExciseDuty As Double
    ''' <summary>
    ''' RetailMargin is not derived from RetailPrice and ItemCost. A RetailPrice of 110 over an
    ''' ItemCost of 100 leaves RetailMargin at whatever was set or loaded.
    ''' </summary>
    Public Property RetailPrice() As Double
        Get
            If Not Me.IsAffected Then
                Return m_RetailPrice
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_RetailPrice") Then Throw New ExpressionFoundException("RetailPrice")
                m_RetailPrice = value
                DirtyFields("RetailPrice") = "RetailPrice"
                Me.AssignmentParams.Item("@param_RetailPrice") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_RetailPrice As Double
    Public Property RetailMargin() As Double
        Get
            If Not Me.IsAffected Then
                Return m_RetailMargin
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_RetailMargin") Then Throw New ExpressionFoundException("RetailMargin")
                m_RetailMargin = value
                DirtyFields("RetailMargin") = "RetailMargin"
                Me.AssignmentParams.Item("@param_RetailMargin") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_RetailMargin As Double
    ''' <summary>
    ''' Not compared with ExpiryDate, so a ManufacturingDate after ExpiryDate is stored without
    ''' complaint.
    ''' </summary>
    Public Property ManufacturingDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_ManufacturingDate
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ManufacturingDate") Then Throw New ExpressionFoundException("ManufacturingDate")
                m_ManufacturingDate = value
                DirtyFields("ManufacturingDate") = "ManufacturingDate"
                Me.AssignmentParams.Item("@param_ManufacturingDate") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_ManufacturingDate As Date
    ''' <summary>
    ''' LocationId and SubLocation are set separately, and nothing checks that the SubLocation text
    ''' belongs to the LocationId.
    ''' </summary>
    Public Property LocationId() As Int32
        Get
            If Not Me.IsAffected Then
                Return m_LocationId
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Int32)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_LocationId") Then Throw New ExpressionFoundException("LocationId")
                m_LocationId = value
                DirtyFields("LocationId") = "LocationId"
                Me.AssignmentParams.Item("@param_LocationId") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_LocationId As Int32
    Public Property SubLocation() As String
        Get
            If Not Me.IsAffected Then
                Return m_SubLocation
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SubLocation") Then Throw New ExpressionFoundException("SubLocation")
                m_SubLocation = value
                DirtyFields("SubLocation") = "SubLocation"
                Me.AssignmentParams.Item("@param_SubLocation") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_SubLocation As String
    ''' <summary>
    ''' IsLocked is an ordinary stored column here. Nothing in this class ties it to the
    ''' IsLockRequired argument of the second constructor.
    ''' </summary>
    Public Property IsLocked() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_IsLocked
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_IsLocked") Then Throw New ExpressionFoundException("IsLocked")
                m_IsLocked = value
                DirtyFields("IsLocked") = "IsLocked"
                Me.AssignmentParams.Item("@param_IsLocked") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_IsLocked As Boolean
    ''' <summary>
    ''' ConvFactor is an Int32 while the quantities around it are Double, so a fractional factor
    ''' read from the database is rounded on load; see the conversion in
    ''' SetFieldValuesToFieldMembers.
    ''' </summary>
    Public Property ConvFactor() As Int32
        Get
            If Not Me.IsAffected Then
                Return m_ConvFactor
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Int32)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ConvFactor") Then Throw New ExpressionFoundException("ConvFactor")
                ' The setter accepts 0 and negative factors alike. Nothing in this class rejects
                ' them or applies the factor to any quantity.
                m_ConvFactor = value
                DirtyFields("ConvFactor") = "ConvFactor"
                Me.AssignmentParams.Item("@param_ConvFactor") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_ConvFactor As Int32
    ''' <summary>
    ''' FSF is a Double stored and loaded like the stock figures, and no code here gives it any
    ''' further use.
    ''' </summary>
    Public Property FSF() As Double
        Get
            If Not Me.IsAffected Then
                Return m_FSF
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_FSF") Then Throw New ExpressionFoundException("FSF")
                m_FSF = value
                DirtyFields("FSF") = "FSF"
                Me.AssignmentParams.Item("@param_FSF") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_FSF As Double
    Public Property CSTStkValue() As Double
        Get
            ' CSTStkValue is a Double held apart from the nine gross, tax and net stock values,
            ' and none of them includes it.
            If Not Me.IsAffected Then
                Return m_CSTStkValue
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CSTStkValue") Then Throw New ExpressionFoundException("CSTStkValue")
                m_CSTStkValue = value
                DirtyFields("CSTStkValue") = "CSTStkValue"
                Me.AssignmentParams.Item("@param_CSTStkValue") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_CSTStkValue As Double
    ''' <summary>
    ''' None of the stock value fields are recalculated when Stock, prices or taxes change. They
    ''' hold whatever was last set or loaded.
    ''' </summary>
    Public Property GrsStkValueatCost() As Double
        Get
            If Not Me.IsAffected Then
                Return m_GrsStkValueatCost
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_GrsStkValueatCost") Then Throw New ExpressionFoundException("GrsStkValueatCost")
                m_GrsStkValueatCost = value
                DirtyFields("GrsStkValueatCost") = "GrsStkValueatCost"
                Me.AssignmentParams.Item("@param_GrsStkValueatCost") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_GrsStkValueatCost As Double
    Public Property GrsStkValueatSale() As Double
        Get
            If Not Me.IsAffected Then
                Return m_GrsStkValueatSale
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_GrsStkValueatSale") Then Throw New ExpressionFoundException("GrsStkValueatSale")
                m_GrsStkValueatSale = value
                DirtyFields("GrsStkValueatSale") = "GrsStkValueatSale"
                Me.AssignmentParams.Item("@param_GrsStkValueatSale") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_GrsStkValueatSale As Double
    Public Property GrsStkValueatPurchase() As Double
        Get
            If Not Me.IsAffected Then
                Return m_GrsStkValueatPurchase
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_GrsStkValueatPurchase") Then Throw New ExpressionFoundException("GrsStkValueatPurchase")
                m_GrsStkValueatPurchase = value
                DirtyFields("GrsStkValueatPurchase") = "GrsStkValueatPurchase"
                Me.AssignmentParams.Item("@param_GrsStkValueatPurchase") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_GrsStkValueatPurchase As Double
    ''' <summary>
    ''' Gross, tax and net stock values are nine separate Doubles. Nothing checks that a net figure
    ''' equals gross plus tax, so 100, 12 and 115 are stored as they come.
    ''' </summary>
    Public Property TaxStkValueatCost() As Double
        Get
            If Not Me.IsAffected Then
                Return m_TaxStkValueatCost
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TaxStkValueatCost") Then Throw New ExpressionFoundException("TaxStkValueatCost")
                m_TaxStkValueatCost = value
                DirtyFields("TaxStkValueatCost") = "TaxStkValueatCost"
                Me.AssignmentParams.Item("@param_TaxStkValueatCost") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_TaxStkValueatCost As Double
    Public Property TaxStkValueatSale() As Double
        Get
            If Not Me.IsAffected Then
                Return m_TaxStkValueatSale
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TaxStkValueatSale") Then Throw New ExpressionFoundException("TaxStkValueatSale")
                m_TaxStkValueatSale = value
                DirtyFields("TaxStkValueatSale") = "TaxStkValueatSale"
                Me.AssignmentParams.Item("@param_TaxStkValueatSale") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_TaxStkValueatSale As Double
    Public Property TaxStkValueatPurchase() As Double
        Get
            If Not Me.IsAffected Then
                Return m_TaxStkValueatPurchase
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TaxStkValueatPurchase") Then Throw New ExpressionFoundException("TaxStkValueatPurchase")
                m_TaxStkValueatPurchase = value
                DirtyFields("TaxStkValueatPurchase") = "TaxStkValueatPurchase"
                Me.AssignmentParams.Item("@param_TaxStkValueatPurchase") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_TaxStkValueatPurchase As Double
    Public Property NetStkValueatCost() As Double
        Get
            If Not Me.IsAffected Then
                Return m_NetStkValueatCost
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_NetStkValueatCost") Then Throw New ExpressionFoundException("NetStkValueatCost")
                m_NetStkValueatCost = value
                DirtyFields("NetStkValueatCost") = "NetStkValueatCost"
                Me.AssignmentParams.Item("@param_NetStkValueatCost") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_NetStkValueatCost As Double
    Public Property NetStkValueatSale() As Double
        Get
            If Not Me.IsAffected Then
                Return m_NetStkValueatSale
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_NetStkValueatSale") Then Throw New ExpressionFoundException("NetStkValueatSale")
                m_NetStkValueatSale = value
                DirtyFields("NetStkValueatSale") = "NetStkValueatSale"
                Me.AssignmentParams.Item("@param_NetStkValueatSale") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_NetStkValueatSale As Double
    Public Property NetStkValueatPurchase() As Double
        Get
            If Not Me.IsAffected Then
                Return m_NetStkValueatPurchase
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_NetStkValueatPurchase") Then Throw New ExpressionFoundException("NetStkValueatPurchase")
                m_NetStkValueatPurchase = value
                DirtyFields("NetStkValueatPurchase") = "NetStkValueatPurchase"
                Me.AssignmentParams.Item("@param_NetStkValueatPurchase") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_NetStkValueatPurchase As Double
    ''' <summary>
    ''' GenBatchCode and BatchCode are set independently. Nothing here keeps them in step or checks
    ''' one against the other.
    ''' </summary>
    Public Property GenBatchCode() As Int32
        Get
            If Not Me.IsAffected Then
                Return m_GenBatchCode
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Int32)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_GenBatchCode") Then Throw New ExpressionFoundException("GenBatchCode")
                m_GenBatchCode = value
                DirtyFields("GenBatchCode") = "GenBatchCode"
                Me.AssignmentParams.Item("@param_GenBatchCode") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_GenBatchCode As Int32
    ''' <summary>
    ''' Any text is accepted, with no check against a fixed set of adjustment types; case and spaces
    ''' are kept as given.
    ''' </summary>
    Public Property AdjustmentType() As String
        Get
            If Not Me.IsAffected Then
                Return m_AdjustmentType
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_AdjustmentType") Then Throw New ExpressionFoundException("AdjustmentType")
                m_AdjustmentType = value
                DirtyFields("AdjustmentType") = "AdjustmentType"
                Me.AssignmentParams.Item("@param_AdjustmentType") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_AdjustmentType As String
    Public Property ReferenceNumber() As String
        Get
            If Not Me.IsAffected Then
                Return m_ReferenceNumber
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ReferenceNumber") Then Throw New ExpressionFoundException("ReferenceNumber")
                m_ReferenceNumber = value
                DirtyFields("ReferenceNumber") = "ReferenceNumber"
                Me.AssignmentParams.Item("@param_ReferenceNumber") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_ReferenceNumber As String
    ''' <summary>
    ''' ReferenceNumber, ReferenceDate and ReferenceType are set one at a time, so a record can hold
    ''' a ReferenceNumber while ReferenceDate is still Date.MinValue.
    ''' </summary>
    Public Property ReferenceDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_ReferenceDate
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ReferenceDate") Then Throw New ExpressionFoundException("ReferenceDate")
                m_ReferenceDate = value
                DirtyFields("ReferenceDate") = "ReferenceDate"
                Me.AssignmentParams.Item("@param_ReferenceDate") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    Private m_ReferenceDate As Date
    ''' <summary>
    ''' ReferenceType is free text like AdjustmentType, and the two are not checked against each
    ''' other.
    ''' </summary>
    Public Property ReferenceType() As String
        Get
            If Not Me.IsAffected Then
                Return m_ReferenceType
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ReferenceType") Then Throw New ExpressionFoundException("ReferenceType")
                m_ReferenceType = value
                DirtyFields("ReferenceType") = "ReferenceType"
                Me.AssignmentParams.Item("@param_ReferenceType") = value
            Else
                Throw New NoCurrentRejectedBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The last field pair. SetFieldValuesToFieldMembers reads the columns in the order these
    ''' properties are declared, ending with ReferenceType.
    ''' </summary>
    Private m_ReferenceType As String

#End Region


    ''' <summary>
    ''' For a record that is not loaded from a condition. Only the connection and the optional
    ''' transaction go to the base, and Table is set afterwards.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        ' The connection and transaction are handed on as received, Nothing included; this
        ' constructor neither opens the connection nor checks its state.
        MyBase.New(Connection, Transaction)
        ' Table is assigned after MyBase.New returns, so anything the base constructor does runs
        ' before Table holds "RejectedBatches". The same name appears in the error raised when a
        ' column is missing.
        Table = "RejectedBatches"
    End Sub

    ''' <summary>
    ''' Passes the condition and the lock flag straight to the base; no condition text is built or
    ''' checked here. The transaction defaults to Nothing and the lock flag to False.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' As in the first constructor, Table is set only after the base constructor has finished.
        Table = "RejectedBatches"
    End Sub

    ''' <summary>
    ''' Copies one reader row into the private fields and bypasses the property setters. There is no
    ''' IsAffected check, no ExpressionParams check, no DirtyFields entry and no AssignmentParams
    ''' entry, so a loaded record starts with nothing marked changed. The reader must already be
    ''' positioned on a row, because it is not advanced here. The method is Overridable, so a
    ''' derived class can read further columns.
    ''' </summary>
    Protected Overridable Overloads Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Every column listed below must exist in the result set, whether or not its value is
        ' NULL. A missing one ends the whole load through the first Catch.
        Try
            ' A NULL column is skipped, not reset, so the field keeps whatever it held before. On
            ' a new object that is the type's default: 0, Nothing, Date.MinValue or False. On an
            ' object loaded earlier it is the previous row's value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchCode")) Then
                ' CType on an Object converts at run time rather than just unboxing, so a numeric
                ' column of another width still loads. A value outside the Int32 range, such as
                ' 3000000000 from a 64-bit column, throws OverflowException and goes to the second
                ' Catch.
                m_BatchCode = CType(Reader.GetValue(Reader.GetOrdinal("BatchCode")), Int32)
            End If
            ' Each column name is given twice, once to IsDBNull and once to GetValue. Both must
            ' match, or the null test guards one column while the value is read from another.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
                m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), Int32)
            End If
            ' Through CType an integer or decimal column loads as a Double, so a decimal 12.50
            ' becomes 12.5. A text column is parsed with the current culture's number format.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Stock")) Then
                m_Stock = CType(Reader.GetValue(Reader.GetOrdinal("Stock")), Double)
            End If
            ' Without the IsDBNull test, CType(DBNull.Value, Double) would throw
            ' InvalidCastException and end the load at the first NULL column.
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStock")) Then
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
                ' An empty string column is stored as an empty string; only a database NULL leaves
                ' the field untouched.
                m_BatchDescription = CType(Reader.GetValue(Reader.GetOrdinal("BatchDescription")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryDate")) Then
                ' A text column is parsed to a Date under the current culture. A value that does
                ' not parse throws InvalidCastException and ends the load through the second
                ' Catch.
                m_ExpiryDate = CType(Reader.GetValue(Reader.GetOrdinal("ExpiryDate")), Date)
            End If
            ' A text column holding "12" parses to 12. Text such as "A1" throws
            ' InvalidCastException and ends the load through the second Catch.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxCode")) Then
                m_PurchaseTaxCode = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseTaxCode")), Int32)
            End If
            ' A Double column loads without rounding. A Decimal column with more than about 15
            ' significant digits can lose its last digits when turned into a Double.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice")) Then
                m_PurchasePrice = CType(Reader.GetValue(Reader.GetOrdinal("PurchasePrice")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseUnit")) Then
                m_PurchaseUnit = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseUnit")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesTaxCode")) Then
                m_SalesTaxCode = CType(Reader.GetValue(Reader.GetOrdinal("SalesTaxCode")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalePrice")) Then
                m_SalePrice = CType(Reader.GetValue(Reader.GetOrdinal("SalePrice")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SaleUnit")) Then
                m_SaleUnit = CType(Reader.GetValue(Reader.GetOrdinal("SaleUnit")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then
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
            ' Nothing trims the text, so any trailing spaces the column returns stay part of
            ' SupplierCode.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
                m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceNumber")) Then
                m_InvoiceNumber = CType(Reader.GetValue(Reader.GetOrdinal("InvoiceNumber")), String)
            End If
            ' A Date or text column converts. A numeric column, such as one holding a day count,
            ' cannot be turned into a Date by CType and throws InvalidCastException.
            If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceDate")) Then
                m_InvoiceDate = CType(Reader.GetValue(Reader.GetOrdinal("InvoiceDate")), Date)
            End If
            ' A text column such as "12.7" is read as a number first and then rounded to Int32, so
            ' it loads as 13.
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrnNumber")) Then
                m_GrnNumber = CType(Reader.GetValue(Reader.GetOrdinal("GrnNumber")), Int32)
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
                ' A numeric column converts with any non-zero value becoming True and 0 becoming
                ' False.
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
                m_LocationId = CType(Reader.GetValue(Reader.GetOrdinal("LocationId")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SubLocation")) Then
                m_SubLocation = CType(Reader.GetValue(Reader.GetOrdinal("SubLocation")), String)
            End If
            ' Loaded like ConsumerOffer. A text column converts when it holds "True" or "False";
            ' other text such as "Y" throws InvalidCastException.
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsLocked")) Then
                m_IsLocked = CType(Reader.GetValue(Reader.GetOrdinal("IsLocked")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ConvFactor")) Then
                ' The conversion to Int32 rounds a tie to the nearest even integer: a stored 2.5
                ' loads as 2 and 3.5 as 4, while 2.6 loads as 3.
                m_ConvFactor = CType(Reader.GetValue(Reader.GetOrdinal("ConvFactor")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FSF")) Then
                m_FSF = CType(Reader.GetValue(Reader.GetOrdinal("FSF")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CSTStkValue")) Then
                m_CSTStkValue = CType(Reader.GetValue(Reader.GetOrdinal("CSTStkValue")), Double)
            End If
            ' The order of the reads has no effect on a successful load. It only decides which
            ' fields are already filled when a later column is missing or fails to convert.
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrsStkValueatCost")) Then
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
                m_GenBatchCode = CType(Reader.GetValue(Reader.GetOrdinal("GenBatchCode")), Int32)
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
            ' The last column read. When every column exists and converts, the method returns
            ' normally and leaves the reader open and on the same row.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceType")) Then
                m_ReferenceType = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceType")), String)
            End If

        Catch ex As IndexOutOfRangeException
            ' When this runs, the columns before the missing one have already been copied, so the
            ' object holds a mix of new and earlier values. The reader is closed before the new
            ' exception is thrown, so the caller always gets it back closed.
            Reader.Close()
            ' GetOrdinal throws IndexOutOfRangeException for an unknown column name. Its message
            ' goes into the text along with the table name set by the constructor.
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Me.Table)
        Catch ex As Exception
            ' Any other failure, such as a failed conversion or an overflow, also closes the
            ' reader first, so the caller cannot read further rows from it.
            Reader.Close()
            ' The caught exception is thrown again as it is, not wrapped, so callers see the
            ' original type, such as InvalidCastException or OverflowException.
            Throw ex
        End Try
    End Sub
End Class
