<Serializable()> _
Public MustInherit Class GenericPurchaseTrans
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' Backing fields start at their type defaults: 0 for numbers, Nothing for strings, False
    ''' for Booleans and Date.MinValue for dates. The row loader only overwrites a field when
    ''' its column is non-null, so on a fresh instance a null column reads back as these
    ''' defaults.
    ''' </summary>
    Private m_ID As Integer
    ''' <summary>
    ''' Like m_ID, each backing field from here down to m_NewProductGroupId is written by only two
    ''' members: its own property setter and its block in SetFieldValuesToFieldMembers. A getter
    ''' therefore returns whichever of the two wrote last, or the type default if neither has run.
    ''' </summary>
    Private m_Grnnumber As Integer
    ''' <summary>
    ''' Date fields hold a time of day as well as a date, and nothing in this class strips the time.
    ''' A DateTime loaded from the row keeps its hours, minutes and seconds.
    ''' </summary>
    Private m_Grndate As Date
    Private m_Batchcode As Integer
    Private m_Productcode As Integer
    ''' <summary>
    ''' Quantities such as m_Stockreceived are Doubles, so a value like 2.5 is kept as a fraction
    ''' and is not rounded to a whole unit.
    ''' </summary>
    Private m_Stockreceived As Double
    Private m_Purchaseunit As Double
    Private m_Purchaseprice As Double
    Private m_Saleunit As Double
    Private m_Saleprice As Double
    Private m_Totalamount As Double
    Private m_Totaltax As Double
    Private m_TotalNet As Double
    Private m_Batchdescription As String
    Private m_TaxStatus As String
    Private m_Purchasetaxcode As Integer
    Private m_Salestaxcode As Integer
    Private m_Schedulecode As Integer
    Private m_Taxid As Integer
    Private m_Expirydate As Date
    Private m_Itemcost As Double
    Private m_Taxamount As Double
    Private m_MRP As Double
    Private m_Surchargebeforetax As Double
    Private m_Surchargeaftertax As Double
    Private m_Margin As Double
    Private m_MarginOnCost As Double
    Private m_MarginOnSale As Double
    Private m_DiscountAmount As Double
    Private m_DueQty As Double
    Private m_ExiseDuty As Double
    Private m_Lastreceiveddate As Date
    Private m_LastGRNNo As Integer
    Private m_Locationid As Integer
    Private m_Invstatus As String
    Private m_InvoiceSeries As String
    ''' <summary>
    ''' Cstamount is Single while every other amount is Double, so it keeps only about seven
    ''' significant digits.
    ''' </summary>
    Private m_Cstamount As Single
    Private m_TaxonMRP As Double
    Private m_Tngstamount As Double
    Private m_SconST As Double
    Private m_Averagediscount As Double
    Private m_POId As Integer
    ''' <summary>
    ''' ConvFactor is an Integer, unlike the Double unit fields, so it cannot hold a fractional
    ''' factor.
    ''' </summary>
    Private m_ConvFactor As Integer
    Private m_FreeQty As Double
    Private m_RetailPrice As Double
    Private m_ConsumerOffer As String
    Private m_SubLocation As String
    Private m_FSF As Double
    Private m_MfrDate As Date
    ''' <summary>
    ''' The Byte fields hold 0 to 255 only.
    ''' </summary>
    Private m_ReturnType As Byte
    Private m_SeriesTransID As Byte
    Private m_StockAdjust As Boolean
    Private m_StockNotAffected As Boolean
    Private m_StatisticUpdated As Boolean
    Private m_MainProductCode As Integer
    Private m_FreeProductCode As Integer
    Private m_FreeProductGroupId As Integer
    ''' <summary>
    ''' m_ReferenceNumber is text and m_ReferenceDate beside it is a Date. They are loaded and set
    ''' separately, so one can be filled while the other still holds its default.
    ''' </summary>
    Private m_ReferenceNumber As String
    Private m_ReferenceDate As Date
    Private m_TransactionTime As Date
    Private m_TransactionValidity As Boolean
    Private m_TransNo As String
    Private m_ManufacturerCode As String
    Private m_DivisionCode As String
    Private m_SupplierCode As String
    Private m_BulkQty As Double
    Private m_LooseQty As Double
    Private m_FreeTag As Integer
    Private m_SchemeTag As Integer
    Private m_FreeVat As Double
    Private m_Rate1 As Double
    Private m_Rate2 As Double
    Private m_UserName As String
    Private m_IsStatisticsUpdated As Boolean
    Private m_MRPTotal As Double
    Private m_RetailMargin As Double
    Private m_RackCode As Integer
    Private m_FreeSchemeCode As Integer
    Private m_ProductDiscPercent As Double
    Private m_ReferenceType As String
    Private m_OrderQuantity As Double
    Private m_SplitLevel As Byte
    Private m_BatchLocked As Byte
    Private m_BatchReleasedDate As Date
    Private m_BatchReleasedUser As String
    Private m_FreeStockInSchemes As Double
    Private m_DiscountStockInSchemes As Double
    Private m_CESSAmount As Double
    Private m_TradeDiscPercent As Double
    Private m_GiftVoucherRange As String
    Private m_ExpectedOutputQuantity As Double
    Private m_PendingQuantity As Double
    Private m_WastageQuantity As Double
    Private m_BarcodePrinted As Byte
    Private m_OriginalPurchaseUnit As Double
    Private m_OriginalSaleUnit As Double
    Private m_UniqueRefNumber As String
    Private m_UniqueRefDate As Date
    Private m_AdjustedTempStock As Double
    Private m_GiftCardRange As String
    Private m_BatchSerialGroupId As Integer
    Private m_AdditionalCost As Double
    Private m_OriginalItemCost As Double
    ''' <summary>
    ''' This last field matches the last property and the last loader block. Fields, properties and
    ''' loader blocks all follow one shared order, which makes a missing block easy to spot when a
    ''' column is added.
    ''' </summary>
    Private m_NewProductGroupId As Integer

    ''' <summary>
    ''' Every property below repeats this shape. While IsAffected is True, both the getter and
    ''' the setter throw NoCurrentPurchaseTransException, so reads fail as well as writes.
    ''' </summary>
    Public Property ID() As Integer
        Get
            ' Reading after IsAffected turns True throws rather than returning the last stored
            ' value.
            If Not IsAffected Then
                ' m_ID is an Integer, so the caller receives a copy. Changing the returned number
                ' leaves the record untouched; only the setter or a load changes m_ID.
                Return m_ID
            Else
                ' The exception is created with no arguments. Unlike ExpressionFoundException, it
                ' is given no property name, so the exception alone does not say which property
                ' was read.
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' IsAffected is checked before ExpressionParams. An affected record therefore
            ' reports NoCurrentPurchaseTransException even when an expression is also
            ' registered for the field.
            If Not IsAffected Then
                ' A field with an expression under "@param_ID" cannot also take a plain value.
                ' The throw happens before any assignment, so m_ID, DirtyFields and
                ' AssignmentParams stay unchanged.
                If ExpressionParams.ContainsKey("@param_ID") Then
                    ' ExpressionFoundException receives the bare name "ID", not the "@param_ID"
                    ' key that the check looked up. A handler that needs the key has to add the
                    ' prefix itself.
                    Throw New Fennoren.ExpressionFoundException("ID")
                Else
                    ' There is no comparison with the old value, so assigning the same number
                    ' again still marks the field dirty and queues it.
                    m_ID = Value
                    ' The entry's key and value are both the property name, and that name must
                    ' match the reader column exactly.
                    DirtyFields("ID") = "ID"
                    ' The key is "@param_" plus the property name, the same string the
                    ' expression check looks up. If the two strings drift apart, an expression
                    ' and a plain value could both exist for one field.
                    AssignmentParams("@param_ID") = Value
                End If
            Else
                ' This throw comes before the expression lookup, so the new value is dropped
                ' before any of the three writes.
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Grnnumber is an Integer and can hold at most 2,147,483,647. A larger value in the column
    ''' never reaches this field, because the CInt load throws first.
    ''' </summary>
    Public Property Grnnumber() As Integer
        Get
            ' IsAffected is checked on every read. A loop that reads many properties of an
            ' affected record fails on the first property it touches.
            If Not IsAffected Then
                Return m_Grnnumber
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' The expression check runs before m_Grnnumber changes. After
                ' ExpressionFoundException, the getter still returns the previous number.
                If ExpressionParams.ContainsKey("@param_Grnnumber") Then
                    Throw New Fennoren.ExpressionFoundException("Grnnumber")
                Else
                    m_Grnnumber = Value
                    DirtyFields("Grnnumber") = "Grnnumber"
                    ' Assigning 1001 and then 1002 leaves one entry under "@param_Grnnumber",
                    ' holding 1002, because the key is written by index each time rather than
                    ' added.
                    AssignmentParams("@param_Grnnumber") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' A record whose Grndate column was null, or that was never assigned, returns
    ''' Date.MinValue here rather than Nothing, since Date is a value type.
    ''' </summary>
    Public Property Grndate() As Date
        Get
            If Not IsAffected Then
                ' The returned Date carries a time of day. Comparing it with a date-only value
                ' such as Today gives equality only when that time is midnight.
                Return m_Grndate
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Grndate") Then
                    Throw New Fennoren.ExpressionFoundException("Grndate")
                Else
                    m_Grndate = Value
                    DirtyFields("Grndate") = "Grndate"
                    ' In Visual Basic, assigning Nothing to a Date gives Date.MinValue. So Grndate
                    ' = Nothing queues Date.MinValue here, not a database null.
                    AssignmentParams("@param_Grndate") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Batchcode is a plain Integer with no range check, so zero and negative codes are stored
    ''' and queued like any other value.
    ''' </summary>
    Public Property Batchcode() As Integer
        Get
            If Not IsAffected Then
                Return m_Batchcode
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Batchcode") Then
                    ' ExpressionParams still holds the key after this throw. Every retry of the
                    ' plain assignment fails the same way for as long as the key remains.
                    Throw New Fennoren.ExpressionFoundException("Batchcode")
                Else
                    m_Batchcode = Value
                    DirtyFields("Batchcode") = "Batchcode"
                    ' The queued value is the Integer itself. The setter looks nothing up, so an
                    ' unknown batch code is accepted here.
                    AssignmentParams("@param_Batchcode") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Productcode is stored as given. Nothing here checks it against MainProductCode or
    ''' FreeProductCode.
    ''' </summary>
    Public Property Productcode() As Integer
        Get
            If Not IsAffected Then
                Return m_Productcode
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Productcode") Then
                    Throw New Fennoren.ExpressionFoundException("Productcode")
                Else
                    ' The product codes are set separately. Changing Productcode from 10 to 20
                    ' leaves MainProductCode at 10 if it held 10, and only "@param_Productcode" is
                    ' queued.
                    m_Productcode = Value
                    DirtyFields("Productcode") = "Productcode"
                    AssignmentParams("@param_Productcode") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stockreceived is a Double quantity. It accepts fractions, negatives, NaN and infinity,
    ''' because the setter checks only IsAffected and the expression key.
    ''' </summary>
    Public Property Stockreceived() As Double
        Get
            If Not IsAffected Then
                Return m_Stockreceived
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Stockreceived") Then
                    Throw New Fennoren.ExpressionFoundException("Stockreceived")
                Else
                    m_Stockreceived = Value
                    DirtyFields("Stockreceived") = "Stockreceived"
                    ' Setting Stockreceived to 12.5 queues 12.5 under "@param_Stockreceived" and
                    ' marks the field dirty. FreeQty, DueQty and PendingQuantity keep their old
                    ' values.
                    AssignmentParams("@param_Stockreceived") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Purchaseunit is a Double and ConvFactor an Integer. Setting one does not update the
    ''' other, and OriginalPurchaseUnit is also left alone.
    ''' </summary>
    Public Property Purchaseunit() As Double
        Get
            If Not IsAffected Then
                Return m_Purchaseunit
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Purchaseunit") Then
                    Throw New Fennoren.ExpressionFoundException("Purchaseunit")
                Else
                    m_Purchaseunit = Value
                    DirtyFields("Purchaseunit") = "Purchaseunit"
                    ' Changing Purchaseunit from 10 to 12 while ConvFactor stays 10 leaves the two
                    ' fields disagreeing. Nothing in this setter brings them back into line.
                    AssignmentParams("@param_Purchaseunit") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting Purchaseprice does not recompute Totalamount, Itemcost, Margin or any other
    ''' figure; each must be assigned on its own.
    ''' </summary>
    Public Property Purchaseprice() As Double
        Get
            If Not IsAffected Then
                Return m_Purchaseprice
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Purchaseprice") Then
                    Throw New Fennoren.ExpressionFoundException("Purchaseprice")
                Else
                    ' An assigned price of 0 and the 0 of a fresh instance read the same through
                    ' the getter. Only the DirtyFields entry written here tells them apart.
                    m_Purchaseprice = Value
                    DirtyFields("Purchaseprice") = "Purchaseprice"
                    AssignmentParams("@param_Purchaseprice") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Saleunit changes only m_Saleunit, and OriginalSaleUnit keeps whatever it held.
    ''' </summary>
    Public Property Saleunit() As Double
        Get
            If Not IsAffected Then
                Return m_Saleunit
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Saleunit") Then
                    Throw New Fennoren.ExpressionFoundException("Saleunit")
                Else
                    ' Any Double is accepted, including 0. Nothing in this class divides by
                    ' Saleunit, so a zero raises no error here.
                    m_Saleunit = Value
                    DirtyFields("Saleunit") = "Saleunit"
                    AssignmentParams("@param_Saleunit") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Saleprice, RetailPrice and MRP are independent fields, and this class keeps none of them
    ''' in line with the others.
    ''' </summary>
    Public Property Saleprice() As Double
        Get
            If Not IsAffected Then
                Return m_Saleprice
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Saleprice") Then
                    Throw New Fennoren.ExpressionFoundException("Saleprice")
                Else
                    ' Setting Saleprice to 120 while MRP holds 100 is accepted, because the two
                    ' are never compared.
                    m_Saleprice = Value
                    DirtyFields("Saleprice") = "Saleprice"
                    AssignmentParams("@param_Saleprice") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Totalamount is stored as assigned. It is not checked against quantity times price or
    ''' against TotalNet.
    ''' </summary>
    Public Property Totalamount() As Double
        Get
            If Not IsAffected Then
                Return m_Totalamount
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Totalamount") Then
                    Throw New Fennoren.ExpressionFoundException("Totalamount")
                Else
                    ' With Stockreceived 10 and Purchaseprice 5, assigning Totalamount 60 stores
                    ' 60. The product 50 is never worked out here.
                    m_Totalamount = Value
                    DirtyFields("Totalamount") = "Totalamount"
                    AssignmentParams("@param_Totalamount") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Totaltax is not summed here from Taxamount, Cstamount, CESSAmount or the other tax
    ''' fields. Any such relation is up to the code that assigns them.
    ''' </summary>
    Public Property Totaltax() As Double
        Get
            If Not IsAffected Then
                Return m_Totaltax
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Totaltax") Then
                    Throw New Fennoren.ExpressionFoundException("Totaltax")
                Else
                    ' A negative tax such as -3.5 is stored and queued exactly as given. The sign
                    ' is not checked.
                    m_Totaltax = Value
                    DirtyFields("Totaltax") = "Totaltax"
                    AssignmentParams("@param_Totaltax") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TotalNet is not derived inside this class from Totalamount, Totaltax or DiscountAmount;
    ''' whatever is assigned is what gets queued.
    ''' </summary>
    Public Property TotalNet() As Double
        Get
            If Not IsAffected Then
                Return m_TotalNet
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalNet") Then
                    Throw New Fennoren.ExpressionFoundException("TotalNet")
                Else
                    ' With Totalamount 100, Totaltax 18 and DiscountAmount 5, TotalNet still holds
                    ' whatever was last assigned or loaded, not 113.
                    m_TotalNet = Value
                    DirtyFields("TotalNet") = "TotalNet"
                    AssignmentParams("@param_TotalNet") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String fields return Nothing until set or loaded from a non-null column. The setter
    ''' accepts Nothing and queues it like any text.
    ''' </summary>
    Public Property Batchdescription() As String
        Get
            If Not IsAffected Then
                ' The getter hands back the reference held in the field. When that is Nothing, a
                ' caller that reads .Length on the result gets NullReferenceException.
                Return m_Batchdescription
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                ' The expression test looks only at the key, never at the value. An assignment of
                ' Nothing is therefore blocked or accepted exactly like any other text.
                If ExpressionParams.ContainsKey("@param_Batchdescription") Then
                    Throw New Fennoren.ExpressionFoundException("Batchdescription")
                Else
                    ' Strings are immutable, so holding the caller's reference in
                    ' m_Batchdescription cannot be changed from outside. A new value needs another
                    ' call to this setter.
                    m_Batchdescription = Value
                    DirtyFields("Batchdescription") = "Batchdescription"
                    AssignmentParams("@param_Batchdescription") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TaxStatus is free text with no check against a fixed set, and both an empty string and
    ''' Nothing are stored as given.
    ''' </summary>
    Public Property TaxStatus() As String
        Get
            If Not IsAffected Then
                Return m_TaxStatus
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TaxStatus") Then
                    Throw New Fennoren.ExpressionFoundException("TaxStatus")
                Else
                    m_TaxStatus = Value
                    DirtyFields("TaxStatus") = "TaxStatus"
                    ' An empty string and Nothing are queued as different values under
                    ' "@param_TaxStatus". The DirtyFields entry is the same for both.
                    AssignmentParams("@param_TaxStatus") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Purchasetaxcode and Salestaxcode are separate Integer fields. Changing one leaves the
    ''' other, and Taxid, as they were.
    ''' </summary>
    Public Property Purchasetaxcode() As Integer
        Get
            If Not IsAffected Then
                Return m_Purchasetaxcode
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' Purchasetaxcode and Salestaxcode have separate expression keys. An expression
                ' registered for one does not block a plain value for the other.
                If ExpressionParams.ContainsKey("@param_Purchasetaxcode") Then
                    Throw New Fennoren.ExpressionFoundException("Purchasetaxcode")
                Else
                    m_Purchasetaxcode = Value
                    DirtyFields("Purchasetaxcode") = "Purchasetaxcode"
                    AssignmentParams("@param_Purchasetaxcode") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Salestaxcode is loaded with CInt like the other Integer columns, so it shares their
    ''' rounding and overflow rules.
    ''' </summary>
    Public Property Salestaxcode() As Integer
        Get
            If Not IsAffected Then
                Return m_Salestaxcode
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Salestaxcode") Then
                    Throw New Fennoren.ExpressionFoundException("Salestaxcode")
                Else
                    m_Salestaxcode = Value
                    DirtyFields("Salestaxcode") = "Salestaxcode"
                    AssignmentParams("@param_Salestaxcode") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Schedulecode is 0 on a fresh instance and stays 0 when its column is null.
    ''' </summary>
    Public Property Schedulecode() As Integer
        Get
            If Not IsAffected Then
                Return m_Schedulecode
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Schedulecode") Then
                    Throw New Fennoren.ExpressionFoundException("Schedulecode")
                Else
                    m_Schedulecode = Value
                    DirtyFields("Schedulecode") = "Schedulecode"
                    AssignmentParams("@param_Schedulecode") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Taxid reads 0 on a fresh instance and when its column is null. Within this class, only a
    ''' DirtyFields entry separates that 0 from an assigned 0.
    ''' </summary>
    Public Property Taxid() As Integer
        Get
            If Not IsAffected Then
                Return m_Taxid
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Taxid") Then
                    Throw New Fennoren.ExpressionFoundException("Taxid")
                Else
                    m_Taxid = Value
                    DirtyFields("Taxid") = "Taxid"
                    AssignmentParams("@param_Taxid") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' No order is enforced between Expirydate and MfrDate, so an expiry before the manufacture
    ''' date is accepted.
    ''' </summary>
    Public Property Expirydate() As Date
        Get
            If Not IsAffected Then
                Return m_Expirydate
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Expirydate") Then
                    Throw New Fennoren.ExpressionFoundException("Expirydate")
                Else
                    ' Date.MinValue, the value a null column leaves, is stored like any date. It
                    ' compares earlier than every real date, so a test such as Expirydate < Today
                    ' is True for it.
                    m_Expirydate = Value
                    DirtyFields("Expirydate") = "Expirydate"
                    AssignmentParams("@param_Expirydate") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Itemcost and OriginalItemCost are separate fields. Assigning Itemcost leaves
    ''' OriginalItemCost unchanged, and AdditionalCost is not added in.
    ''' </summary>
    Public Property Itemcost() As Double
        Get
            If Not IsAffected Then
                Return m_Itemcost
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Itemcost") Then
                    Throw New Fennoren.ExpressionFoundException("Itemcost")
                Else
                    ' With Itemcost 40 and AdditionalCost 5, the getter still returns 40. The
                    ' total of 45 is never formed here.
                    m_Itemcost = Value
                    DirtyFields("Itemcost") = "Itemcost"
                    AssignmentParams("@param_Itemcost") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Taxamount is a stored Double, not computed here from Itemcost or Taxid.
    ''' </summary>
    Public Property Taxamount() As Double
        Get
            If Not IsAffected Then
                Return m_Taxamount
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Taxamount") Then
                    Throw New Fennoren.ExpressionFoundException("Taxamount")
                Else
                    m_Taxamount = Value
                    DirtyFields("Taxamount") = "Taxamount"
                    AssignmentParams("@param_Taxamount") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' MRP is held as a Double with no rounding, so sums pick up binary error. For example, 0.1
    ''' plus 0.2 gives 0.30000000000000004.
    ''' </summary>
    Public Property MRP() As Double
        Get
            If Not IsAffected Then
                Return m_MRP
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MRP") Then
                    Throw New Fennoren.ExpressionFoundException("MRP")
                Else
                    ' Any rounding to currency places has to happen before assignment. A value
                    ' such as 19.999999 is stored and queued as given.
                    m_MRP = Value
                    DirtyFields("MRP") = "MRP"
                    AssignmentParams("@param_MRP") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Surchargebeforetax and Surchargeaftertax are independent, and neither is derived from
    ''' Taxamount inside this class.
    ''' </summary>
    Public Property Surchargebeforetax() As Double
        Get
            If Not IsAffected Then
                Return m_Surchargebeforetax
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Surchargebeforetax") Then
                    Throw New Fennoren.ExpressionFoundException("Surchargebeforetax")
                Else
                    m_Surchargebeforetax = Value
                    DirtyFields("Surchargebeforetax") = "Surchargebeforetax"
                    AssignmentParams("@param_Surchargebeforetax") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Surchargeaftertax has its own dirty entry and key, so a value set here is queued apart from
    ''' Surchargebeforetax and does not mark that field dirty.
    ''' </summary>
    Public Property Surchargeaftertax() As Double
        Get
            If Not IsAffected Then
                Return m_Surchargeaftertax
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Surchargeaftertax") Then
                    Throw New Fennoren.ExpressionFoundException("Surchargeaftertax")
                Else
                    m_Surchargeaftertax = Value
                    DirtyFields("Surchargeaftertax") = "Surchargeaftertax"
                    AssignmentParams("@param_Surchargeaftertax") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Margin, MarginOnCost, MarginOnSale and RetailMargin are four stored values, and none is
    ''' recalculated when prices change.
    ''' </summary>
    Public Property Margin() As Double
        Get
            If Not IsAffected Then
                Return m_Margin
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Margin") Then
                    Throw New Fennoren.ExpressionFoundException("Margin")
                Else
                    ' If Purchaseprice changes from 80 to 90 while Margin holds 20, Margin stays
                    ' 20 until it is assigned again.
                    m_Margin = Value
                    DirtyFields("Margin") = "Margin"
                    AssignmentParams("@param_Margin") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' MarginOnCost is stored as assigned. This class does not check it against Itemcost or
    ''' Saleprice.
    ''' </summary>
    Public Property MarginOnCost() As Double
        Get
            If Not IsAffected Then
                Return m_MarginOnCost
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MarginOnCost") Then
                    Throw New Fennoren.ExpressionFoundException("MarginOnCost")
                Else
                    ' With Itemcost 80 and Saleprice 100, a MarginOnCost of 25 and one of 30 are
                    ' both accepted. No figure is worked out to compare against.
                    m_MarginOnCost = Value
                    DirtyFields("MarginOnCost") = "MarginOnCost"
                    AssignmentParams("@param_MarginOnCost") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' MarginOnSale has its own dirty entry, so updating Margin does not mark this field dirty.
    ''' </summary>
    Public Property MarginOnSale() As Double
        Get
            If Not IsAffected Then
                Return m_MarginOnSale
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MarginOnSale") Then
                    Throw New Fennoren.ExpressionFoundException("MarginOnSale")
                Else
                    m_MarginOnSale = Value
                    DirtyFields("MarginOnSale") = "MarginOnSale"
                    AssignmentParams("@param_MarginOnSale") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' DiscountAmount is an amount, unlike ProductDiscPercent and TradeDiscPercent, and the
    ''' three are not converted into one another here.
    ''' </summary>
    Public Property DiscountAmount() As Double
        Get
            If Not IsAffected Then
                Return m_DiscountAmount
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DiscountAmount") Then
                    Throw New Fennoren.ExpressionFoundException("DiscountAmount")
                Else
                    ' A DiscountAmount of 10 on a Totalamount of 100 leaves ProductDiscPercent
                    ' unchanged; it is not set to 10.
                    m_DiscountAmount = Value
                    DirtyFields("DiscountAmount") = "DiscountAmount"
                    AssignmentParams("@param_DiscountAmount") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' DueQty accepts negative values, and nothing here ties it to OrderQuantity or
    ''' PendingQuantity.
    ''' </summary>
    Public Property DueQty() As Double
        Get
            If Not IsAffected Then
                Return m_DueQty
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DueQty") Then
                    Throw New Fennoren.ExpressionFoundException("DueQty")
                Else
                    m_DueQty = Value
                    DirtyFields("DueQty") = "DueQty"
                    AssignmentParams("@param_DueQty") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ExiseDuty is spelled the same way in the key, the dirty entry and the reader column.
    ''' Changing the spelling in one place alone breaks the match with the others.
    ''' </summary>
    Public Property ExiseDuty() As Double
        Get
            If Not IsAffected Then
                Return m_ExiseDuty
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ExiseDuty") Then
                    Throw New Fennoren.ExpressionFoundException("ExiseDuty")
                Else
                    m_ExiseDuty = Value
                    DirtyFields("ExiseDuty") = "ExiseDuty"
                    AssignmentParams("@param_ExiseDuty") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Lastreceiveddate is not compared with Grndate, and it returns Date.MinValue when never
    ''' set or null in the row.
    ''' </summary>
    Public Property Lastreceiveddate() As Date
        Get
            If Not IsAffected Then
                Return m_Lastreceiveddate
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Lastreceiveddate") Then
                    Throw New Fennoren.ExpressionFoundException("Lastreceiveddate")
                Else
                    m_Lastreceiveddate = Value
                    DirtyFields("Lastreceiveddate") = "Lastreceiveddate"
                    AssignmentParams("@param_Lastreceiveddate") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' LastGRNNo is stored independently of Grnnumber; assigning one does not copy it to the
    ''' other.
    ''' </summary>
    Public Property LastGRNNo() As Integer
        Get
            If Not IsAffected Then
                Return m_LastGRNNo
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastGRNNo") Then
                    Throw New Fennoren.ExpressionFoundException("LastGRNNo")
                Else
                    m_LastGRNNo = Value
                    DirtyFields("LastGRNNo") = "LastGRNNo"
                    AssignmentParams("@param_LastGRNNo") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Locationid is an Integer and SubLocation a String, and the two are set separately.
    ''' </summary>
    Public Property Locationid() As Integer
        Get
            If Not IsAffected Then
                Return m_Locationid
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Locationid") Then
                    Throw New Fennoren.ExpressionFoundException("Locationid")
                Else
                    ' An assigned Locationid of 0 is marked dirty and queued, but the 0 of a fresh
                    ' instance is neither. The getter returns 0 in both cases.
                    m_Locationid = Value
                    DirtyFields("Locationid") = "Locationid"
                    AssignmentParams("@param_Locationid") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Invstatus is free text, and no fixed set of values is checked here.
    ''' </summary>
    Public Property Invstatus() As String
        Get
            If Not IsAffected Then
                Return m_Invstatus
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Invstatus") Then
                    Throw New Fennoren.ExpressionFoundException("Invstatus")
                Else
                    ' Case and spacing are kept as given. "Open" and "open " are two different
                    ' values to this setter.
                    m_Invstatus = Value
                    DirtyFields("Invstatus") = "Invstatus"
                    AssignmentParams("@param_Invstatus") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' InvoiceSeries is a String, separate from the Byte SeriesTransID, and neither is looked
    ''' up from the other.
    ''' </summary>
    Public Property InvoiceSeries() As String
        Get
            If Not IsAffected Then
                Return m_InvoiceSeries
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_InvoiceSeries") Then
                    Throw New Fennoren.ExpressionFoundException("InvoiceSeries")
                Else
                    m_InvoiceSeries = Value
                    DirtyFields("InvoiceSeries") = "InvoiceSeries"
                    AssignmentParams("@param_InvoiceSeries") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Cstamount is Single, not Double. A caller passing a Double must narrow it first, and
    ''' about seven significant digits survive.
    ''' </summary>
    Public Property Cstamount() As Single
        Get
            If Not IsAffected Then
                Return m_Cstamount
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Single)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Cstamount") Then
                    Throw New Fennoren.ExpressionFoundException("Cstamount")
                Else
                    ' The value is held as Single. If something later widens it to Double, 0.1F
                    ' becomes about 0.100000001490116, not 0.1.
                    m_Cstamount = Value
                    DirtyFields("Cstamount") = "Cstamount"
                    ' AssignmentParams receives the Single itself, so the queued value keeps the
                    ' narrower type instead of being widened to Double.
                    AssignmentParams("@param_Cstamount") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TaxonMRP is a stored Double and is not recomputed when MRP changes.
    ''' </summary>
    Public Property TaxonMRP() As Double
        Get
            If Not IsAffected Then
                Return m_TaxonMRP
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TaxonMRP") Then
                    Throw New Fennoren.ExpressionFoundException("TaxonMRP")
                Else
                    m_TaxonMRP = Value
                    DirtyFields("TaxonMRP") = "TaxonMRP"
                    AssignmentParams("@param_TaxonMRP") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Tngstamount is a Double loaded with CDbl, while Cstamount is a Single loaded with CSng.
    ''' Similar amounts in the two fields can therefore carry different precision.
    ''' </summary>
    Public Property Tngstamount() As Double
        Get
            If Not IsAffected Then
                Return m_Tngstamount
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Tngstamount") Then
                    Throw New Fennoren.ExpressionFoundException("Tngstamount")
                Else
                    m_Tngstamount = Value
                    DirtyFields("Tngstamount") = "Tngstamount"
                    AssignmentParams("@param_Tngstamount") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' SconST has no derived logic. It holds whatever was last assigned through this setter or
    ''' loaded from the SconST column.
    ''' </summary>
    Public Property SconST() As Double
        Get
            If Not IsAffected Then
                Return m_SconST
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SconST") Then
                    Throw New Fennoren.ExpressionFoundException("SconST")
                Else
                    m_SconST = Value
                    DirtyFields("SconST") = "SconST"
                    AssignmentParams("@param_SconST") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Averagediscount is assigned, not averaged here, and nothing accumulates across lines in
    ''' this class.
    ''' </summary>
    Public Property Averagediscount() As Double
        Get
            If Not IsAffected Then
                Return m_Averagediscount
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Averagediscount") Then
                    Throw New Fennoren.ExpressionFoundException("Averagediscount")
                Else
                    m_Averagediscount = Value
                    DirtyFields("Averagediscount") = "Averagediscount"
                    AssignmentParams("@param_Averagediscount") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' POId reads 0 when never set or when its column is null, and this class does not tell
    ''' that apart from a stored 0.
    ''' </summary>
    Public Property POId() As Integer
        Get
            If Not IsAffected Then
                Return m_POId
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_POId") Then
                    Throw New Fennoren.ExpressionFoundException("POId")
                Else
                    ' Any Integer is accepted. A POId of -1 is queued just like a real order
                    ' number.
                    m_POId = Value
                    DirtyFields("POId") = "POId"
                    AssignmentParams("@param_POId") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ConvFactor holds whole numbers only, and a fractional database value is rounded on load:
    ''' 1.5 becomes 2, and 2.5 also becomes 2. Zero is accepted.
    ''' </summary>
    Public Property ConvFactor() As Integer
        Get
            If Not IsAffected Then
                Return m_ConvFactor
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ConvFactor") Then
                    Throw New Fennoren.ExpressionFoundException("ConvFactor")
                Else
                    ' A ConvFactor of 0 is queued like any other number. Dividing a Double
                    ' quantity by it gives infinity, and integer division with \ throws
                    ' DivideByZeroException.
                    m_ConvFactor = Value
                    DirtyFields("ConvFactor") = "ConvFactor"
                    AssignmentParams("@param_ConvFactor") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' FreeQty is a separate figure from Stockreceived, and neither includes the other inside
    ''' this class.
    ''' </summary>
    Public Property FreeQty() As Double
        Get
            If Not IsAffected Then
                Return m_FreeQty
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeQty") Then
                    Throw New Fennoren.ExpressionFoundException("FreeQty")
                Else
                    ' With Stockreceived 10 and FreeQty 2, each getter returns its own number. A
                    ' total of 12 exists only if a caller adds them.
                    m_FreeQty = Value
                    DirtyFields("FreeQty") = "FreeQty"
                    AssignmentParams("@param_FreeQty") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' RetailPrice is stored as assigned, not derived from MRP or RetailMargin.
    ''' </summary>
    Public Property RetailPrice() As Double
        Get
            If Not IsAffected Then
                Return m_RetailPrice
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RetailPrice") Then
                    Throw New Fennoren.ExpressionFoundException("RetailPrice")
                Else
                    ' With MRP 100 and RetailMargin 10, assigning RetailPrice 95 keeps 95. No
                    ' result computed from the other two replaces it.
                    m_RetailPrice = Value
                    DirtyFields("RetailPrice") = "RetailPrice"
                    AssignmentParams("@param_RetailPrice") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ConsumerOffer returns Nothing until set or loaded from a non-null column.
    ''' </summary>
    Public Property ConsumerOffer() As String
        Get
            If Not IsAffected Then
                Return m_ConsumerOffer
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ConsumerOffer") Then
                    Throw New Fennoren.ExpressionFoundException("ConsumerOffer")
                Else
                    m_ConsumerOffer = Value
                    DirtyFields("ConsumerOffer") = "ConsumerOffer"
                    AssignmentParams("@param_ConsumerOffer") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' SubLocation is text stored beside Locationid, with no check tying the two together.
    ''' </summary>
    Public Property SubLocation() As String
        Get
            If Not IsAffected Then
                Return m_SubLocation
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SubLocation") Then
                    Throw New Fennoren.ExpressionFoundException("SubLocation")
                Else
                    m_SubLocation = Value
                    DirtyFields("SubLocation") = "SubLocation"
                    AssignmentParams("@param_SubLocation") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' FSF accepts any Double, and no range is enforced.
    ''' </summary>
    Public Property FSF() As Double
        Get
            If Not IsAffected Then
                Return m_FSF
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FSF") Then
                    Throw New Fennoren.ExpressionFoundException("FSF")
                Else
                    m_FSF = Value
                    DirtyFields("FSF") = "FSF"
                    AssignmentParams("@param_FSF") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' MfrDate reads Date.MinValue when unset, and that value is not told apart from a real
    ''' date here.
    ''' </summary>
    Public Property MfrDate() As Date
        Get
            If Not IsAffected Then
                Return m_MfrDate
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MfrDate") Then
                    Throw New Fennoren.ExpressionFoundException("MfrDate")
                Else
                    m_MfrDate = Value
                    DirtyFields("MfrDate") = "MfrDate"
                    AssignmentParams("@param_MfrDate") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ReturnType is a Byte, 0 to 255. A caller converting a larger number with CByte gets
    ''' OverflowException before this setter runs.
    ''' </summary>
    Public Property ReturnType() As Byte
        Get
            If Not IsAffected Then
                Return m_ReturnType
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReturnType") Then
                    Throw New Fennoren.ExpressionFoundException("ReturnType")
                Else
                    ' This setter only ever sees 0 to 255, because the parameter is a Byte. A
                    ' caller computing 255 + 1 into a Byte gets OverflowException first, since
                    ' Visual Basic checks integer overflow by default.
                    m_ReturnType = Value
                    DirtyFields("ReturnType") = "ReturnType"
                    AssignmentParams("@param_ReturnType") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' SeriesTransID shares the Byte range 0 to 255. The load uses CByte and fails on a column
    ''' value outside that range.
    ''' </summary>
    Public Property SeriesTransID() As Byte
        Get
            If Not IsAffected Then
                Return m_SeriesTransID
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesTransID") Then
                    Throw New Fennoren.ExpressionFoundException("SeriesTransID")
                Else
                    m_SeriesTransID = Value
                    DirtyFields("SeriesTransID") = "SeriesTransID"
                    AssignmentParams("@param_SeriesTransID") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' StockAdjust and StockNotAffected are independent flags; setting one True does not clear
    ''' the other.
    ''' </summary>
    Public Property StockAdjust() As Boolean
        Get
            If Not IsAffected Then
                ' This read throws while IsAffected is True. Code that wants only to test the flag
                ' has to check IsAffected before reading it.
                Return m_StockAdjust
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_StockAdjust") Then
                    Throw New Fennoren.ExpressionFoundException("StockAdjust")
                Else
                    m_StockAdjust = Value
                    DirtyFields("StockAdjust") = "StockAdjust"
                    AssignmentParams("@param_StockAdjust") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' StockNotAffected is False on a fresh instance and stays False when the column is null,
    ''' which looks the same as a stored False.
    ''' </summary>
    Public Property StockNotAffected() As Boolean
        Get
            If Not IsAffected Then
                Return m_StockNotAffected
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_StockNotAffected") Then
                    Throw New Fennoren.ExpressionFoundException("StockNotAffected")
                Else
                    m_StockNotAffected = Value
                    DirtyFields("StockNotAffected") = "StockNotAffected"
                    AssignmentParams("@param_StockNotAffected") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' StatisticUpdated and IsStatisticsUpdated are separate fields with separate keys and
    ''' columns, so updating one leaves the other as it was.
    ''' </summary>
    Public Property StatisticUpdated() As Boolean
        Get
            If Not IsAffected Then
                Return m_StatisticUpdated
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_StatisticUpdated") Then
                    Throw New Fennoren.ExpressionFoundException("StatisticUpdated")
                Else
                    m_StatisticUpdated = Value
                    DirtyFields("StatisticUpdated") = "StatisticUpdated"
                    AssignmentParams("@param_StatisticUpdated") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' MainProductCode, FreeProductCode and Productcode are three separate Integers, and none
    ''' is filled from another here.
    ''' </summary>
    Public Property MainProductCode() As Integer
        Get
            If Not IsAffected Then
                Return m_MainProductCode
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MainProductCode") Then
                    Throw New Fennoren.ExpressionFoundException("MainProductCode")
                Else
                    m_MainProductCode = Value
                    DirtyFields("MainProductCode") = "MainProductCode"
                    AssignmentParams("@param_MainProductCode") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' FreeProductCode reads 0 when unset or null, and nothing distinguishes that from a code
    ''' of 0.
    ''' </summary>
    Public Property FreeProductCode() As Integer
        Get
            If Not IsAffected Then
                Return m_FreeProductCode
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeProductCode") Then
                    Throw New Fennoren.ExpressionFoundException("FreeProductCode")
                Else
                    m_FreeProductCode = Value
                    DirtyFields("FreeProductCode") = "FreeProductCode"
                    AssignmentParams("@param_FreeProductCode") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' FreeProductGroupId and NewProductGroupId are separate fields with their own keys.
    ''' </summary>
    Public Property FreeProductGroupId() As Integer
        Get
            If Not IsAffected Then
                Return m_FreeProductGroupId
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeProductGroupId") Then
                    Throw New Fennoren.ExpressionFoundException("FreeProductGroupId")
                Else
                    m_FreeProductGroupId = Value
                    DirtyFields("FreeProductGroupId") = "FreeProductGroupId"
                    AssignmentParams("@param_FreeProductGroupId") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ReferenceNumber is text and is not parsed, so leading zeros and spaces are kept as
    ''' given.
    ''' </summary>
    Public Property ReferenceNumber() As String
        Get
            If Not IsAffected Then
                Return m_ReferenceNumber
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReferenceNumber") Then
                    Throw New Fennoren.ExpressionFoundException("ReferenceNumber")
                Else
                    m_ReferenceNumber = Value
                    DirtyFields("ReferenceNumber") = "ReferenceNumber"
                    AssignmentParams("@param_ReferenceNumber") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ReferenceDate is not checked against Grndate or UniqueRefDate.
    ''' </summary>
    Public Property ReferenceDate() As Date
        Get
            If Not IsAffected Then
                Return m_ReferenceDate
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReferenceDate") Then
                    Throw New Fennoren.ExpressionFoundException("ReferenceDate")
                Else
                    m_ReferenceDate = Value
                    DirtyFields("ReferenceDate") = "ReferenceDate"
                    AssignmentParams("@param_ReferenceDate") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TransactionTime holds whatever the caller assigns; this class never stamps the current
    ''' time into it.
    ''' </summary>
    Public Property TransactionTime() As Date
        Get
            If Not IsAffected Then
                Return m_TransactionTime
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionTime") Then
                    Throw New Fennoren.ExpressionFoundException("TransactionTime")
                Else
                    ' Date holds no time zone offset. Assigning Now stores the local clock
                    ' reading, and two readings taken in different zones are not adjusted when
                    ' compared.
                    m_TransactionTime = Value
                    DirtyFields("TransactionTime") = "TransactionTime"
                    AssignmentParams("@param_TransactionTime") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TransactionValidity is a plain flag. Setting it False does not block other fields, since
    ''' only IsAffected does that.
    ''' </summary>
    Public Property TransactionValidity() As Boolean
        Get
            If Not IsAffected Then
                Return m_TransactionValidity
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
                    Throw New Fennoren.ExpressionFoundException("TransactionValidity")
                Else
                    m_TransactionValidity = Value
                    DirtyFields("TransactionValidity") = "TransactionValidity"
                    AssignmentParams("@param_TransactionValidity") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TransNo is a String, unlike the Integer Grnnumber, so leading zeros survive.
    ''' </summary>
    Public Property TransNo() As String
        Get
            If Not IsAffected Then
                Return m_TransNo
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransNo") Then
                    Throw New Fennoren.ExpressionFoundException("TransNo")
                Else
                    m_TransNo = Value
                    DirtyFields("TransNo") = "TransNo"
                    AssignmentParams("@param_TransNo") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ManufacturerCode, DivisionCode and SupplierCode are strings, unlike the Integer product
    ''' codes.
    ''' </summary>
    Public Property ManufacturerCode() As String
        Get
            If Not IsAffected Then
                Return m_ManufacturerCode
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ManufacturerCode") Then
                    Throw New Fennoren.ExpressionFoundException("ManufacturerCode")
                Else
                    m_ManufacturerCode = Value
                    DirtyFields("ManufacturerCode") = "ManufacturerCode"
                    AssignmentParams("@param_ManufacturerCode") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' DivisionCode is stored without checking it against ManufacturerCode.
    ''' </summary>
    Public Property DivisionCode() As String
        Get
            If Not IsAffected Then
                Return m_DivisionCode
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DivisionCode") Then
                    Throw New Fennoren.ExpressionFoundException("DivisionCode")
                Else
                    m_DivisionCode = Value
                    DirtyFields("DivisionCode") = "DivisionCode"
                    AssignmentParams("@param_DivisionCode") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' SupplierCode returns Nothing when never assigned or null in the row.
    ''' </summary>
    Public Property SupplierCode() As String
        Get
            If Not IsAffected Then
                Return m_SupplierCode
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SupplierCode") Then
                    Throw New Fennoren.ExpressionFoundException("SupplierCode")
                Else
                    m_SupplierCode = Value
                    DirtyFields("SupplierCode") = "SupplierCode"
                    AssignmentParams("@param_SupplierCode") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' This class does not combine BulkQty and LooseQty with ConvFactor, so any total in one
    ''' unit is worked out elsewhere.
    ''' </summary>
    Public Property BulkQty() As Double
        Get
            If Not IsAffected Then
                Return m_BulkQty
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BulkQty") Then
                    Throw New Fennoren.ExpressionFoundException("BulkQty")
                Else
                    ' With ConvFactor 12, BulkQty 2 and LooseQty 5, the getters return 2 and 5. A
                    ' total of 29 loose units exists only if a caller computes 2 × 12 + 5.
                    m_BulkQty = Value
                    DirtyFields("BulkQty") = "BulkQty"
                    AssignmentParams("@param_BulkQty") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' LooseQty is stored as given, including fractions and negatives.
    ''' </summary>
    Public Property LooseQty() As Double
        Get
            If Not IsAffected Then
                Return m_LooseQty
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LooseQty") Then
                    Throw New Fennoren.ExpressionFoundException("LooseQty")
                Else
                    m_LooseQty = Value
                    DirtyFields("LooseQty") = "LooseQty"
                    AssignmentParams("@param_LooseQty") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' FreeTag accepts any Integer; nothing limits it to a small set of values.
    ''' </summary>
    Public Property FreeTag() As Integer
        Get
            If Not IsAffected Then
                Return m_FreeTag
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeTag") Then
                    Throw New Fennoren.ExpressionFoundException("FreeTag")
                Else
                    m_FreeTag = Value
                    DirtyFields("FreeTag") = "FreeTag"
                    AssignmentParams("@param_FreeTag") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' SchemeTag has its own key and is not tied to FreeSchemeCode here.
    ''' </summary>
    Public Property SchemeTag() As Integer
        Get
            If Not IsAffected Then
                Return m_SchemeTag
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SchemeTag") Then
                    Throw New Fennoren.ExpressionFoundException("SchemeTag")
                Else
                    m_SchemeTag = Value
                    DirtyFields("SchemeTag") = "SchemeTag"
                    AssignmentParams("@param_SchemeTag") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' FreeVat is not derived in this class from FreeQty or Taxamount.
    ''' </summary>
    Public Property FreeVat() As Double
        Get
            If Not IsAffected Then
                Return m_FreeVat
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeVat") Then
                    Throw New Fennoren.ExpressionFoundException("FreeVat")
                Else
                    m_FreeVat = Value
                    DirtyFields("FreeVat") = "FreeVat"
                    AssignmentParams("@param_FreeVat") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Rate1 and Rate2 are separate Doubles, and neither is checked against the other.
    ''' </summary>
    Public Property Rate1() As Double
        Get
            If Not IsAffected Then
                Return m_Rate1
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Rate1") Then
                    Throw New Fennoren.ExpressionFoundException("Rate1")
                Else
                    m_Rate1 = Value
                    DirtyFields("Rate1") = "Rate1"
                    AssignmentParams("@param_Rate1") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    Public Property Rate2() As Double
        Get
            If Not IsAffected Then
                Return m_Rate2
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Rate2") Then
                    Throw New Fennoren.ExpressionFoundException("Rate2")
                Else
                    m_Rate2 = Value
                    DirtyFields("Rate2") = "Rate2"
                    AssignmentParams("@param_Rate2") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' UserName is never filled in automatically; it holds Nothing until assigned or loaded.
    ''' </summary>
    Public Property UserName() As String
        Get
            If Not IsAffected Then
                ' The two outcomes never overlap. Nothing means the field was unset or its column
                ' was null, while an affected record throws instead of returning.
                Return m_UserName
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw New Fennoren.ExpressionFoundException("UserName")
                Else
                    m_UserName = Value
                    DirtyFields("UserName") = "UserName"
                    AssignmentParams("@param_UserName") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' IsStatisticsUpdated is kept apart from StatisticUpdated, so if both should change they
    ''' must be set one by one.
    ''' </summary>
    Public Property IsStatisticsUpdated() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsStatisticsUpdated
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsStatisticsUpdated") Then
                    Throw New Fennoren.ExpressionFoundException("IsStatisticsUpdated")
                Else
                    m_IsStatisticsUpdated = Value
                    DirtyFields("IsStatisticsUpdated") = "IsStatisticsUpdated"
                    AssignmentParams("@param_IsStatisticsUpdated") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' MRPTotal is not recomputed when MRP or any quantity changes.
    ''' </summary>
    Public Property MRPTotal() As Double
        Get
            If Not IsAffected Then
                Return m_MRPTotal
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MRPTotal") Then
                    Throw New Fennoren.ExpressionFoundException("MRPTotal")
                Else
                    ' With MRP 50 and Stockreceived 4, MRPTotal keeps its last value rather than
                    ' becoming 200.
                    m_MRPTotal = Value
                    DirtyFields("MRPTotal") = "MRPTotal"
                    AssignmentParams("@param_MRPTotal") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' RetailMargin is stored apart from Margin and the two margin ratios.
    ''' </summary>
    Public Property RetailMargin() As Double
        Get
            If Not IsAffected Then
                Return m_RetailMargin
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RetailMargin") Then
                    Throw New Fennoren.ExpressionFoundException("RetailMargin")
                Else
                    m_RetailMargin = Value
                    DirtyFields("RetailMargin") = "RetailMargin"
                    AssignmentParams("@param_RetailMargin") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' RackCode reads 0 when unset or when its column is null.
    ''' </summary>
    Public Property RackCode() As Integer
        Get
            If Not IsAffected Then
                Return m_RackCode
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RackCode") Then
                    Throw New Fennoren.ExpressionFoundException("RackCode")
                Else
                    m_RackCode = Value
                    DirtyFields("RackCode") = "RackCode"
                    AssignmentParams("@param_RackCode") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' FreeSchemeCode is stored as given, and no lookup happens on assignment.
    ''' </summary>
    Public Property FreeSchemeCode() As Integer
        Get
            If Not IsAffected Then
                Return m_FreeSchemeCode
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeSchemeCode") Then
                    Throw New Fennoren.ExpressionFoundException("FreeSchemeCode")
                Else
                    m_FreeSchemeCode = Value
                    DirtyFields("FreeSchemeCode") = "FreeSchemeCode"
                    AssignmentParams("@param_FreeSchemeCode") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Percent fields carry no range check, so 150 or -5 are stored as given.
    ''' </summary>
    Public Property ProductDiscPercent() As Double
        Get
            If Not IsAffected Then
                Return m_ProductDiscPercent
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductDiscPercent") Then
                    Throw New Fennoren.ExpressionFoundException("ProductDiscPercent")
                Else
                    m_ProductDiscPercent = Value
                    DirtyFields("ProductDiscPercent") = "ProductDiscPercent"
                    AssignmentParams("@param_ProductDiscPercent") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ReferenceType is free text, and both an empty string and Nothing are accepted.
    ''' </summary>
    Public Property ReferenceType() As String
        Get
            If Not IsAffected Then
                Return m_ReferenceType
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReferenceType") Then
                    Throw New Fennoren.ExpressionFoundException("ReferenceType")
                Else
                    m_ReferenceType = Value
                    DirtyFields("ReferenceType") = "ReferenceType"
                    AssignmentParams("@param_ReferenceType") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' OrderQuantity is stored apart from Stockreceived and DueQty; assigning received stock
    ''' does not lower it.
    ''' </summary>
    Public Property OrderQuantity() As Double
        Get
            If Not IsAffected Then
                Return m_OrderQuantity
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OrderQuantity") Then
                    Throw New Fennoren.ExpressionFoundException("OrderQuantity")
                Else
                    m_OrderQuantity = Value
                    DirtyFields("OrderQuantity") = "OrderQuantity"
                    AssignmentParams("@param_OrderQuantity") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' SplitLevel is a Byte, so 255 is the highest value it can hold.
    ''' </summary>
    Public Property SplitLevel() As Byte
        Get
            If Not IsAffected Then
                Return m_SplitLevel
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SplitLevel") Then
                    Throw New Fennoren.ExpressionFoundException("SplitLevel")
                Else
                    m_SplitLevel = Value
                    DirtyFields("SplitLevel") = "SplitLevel"
                    AssignmentParams("@param_SplitLevel") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' BatchLocked is a Byte, not a Boolean. No guard in this class reads it, so a locked value
    ''' does not stop other fields from being set.
    ''' </summary>
    Public Property BatchLocked() As Byte
        Get
            If Not IsAffected Then
                Return m_BatchLocked
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchLocked") Then
                    Throw New Fennoren.ExpressionFoundException("BatchLocked")
                Else
                    m_BatchLocked = Value
                    DirtyFields("BatchLocked") = "BatchLocked"
                    AssignmentParams("@param_BatchLocked") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' BatchReleasedDate is not set when BatchLocked changes; each must be assigned.
    ''' </summary>
    Public Property BatchReleasedDate() As Date
        Get
            If Not IsAffected Then
                Return m_BatchReleasedDate
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchReleasedDate") Then
                    Throw New Fennoren.ExpressionFoundException("BatchReleasedDate")
                Else
                    m_BatchReleasedDate = Value
                    DirtyFields("BatchReleasedDate") = "BatchReleasedDate"
                    AssignmentParams("@param_BatchReleasedDate") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' BatchReleasedUser is text kept separately from UserName.
    ''' </summary>
    Public Property BatchReleasedUser() As String
        Get
            If Not IsAffected Then
                Return m_BatchReleasedUser
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchReleasedUser") Then
                    Throw New Fennoren.ExpressionFoundException("BatchReleasedUser")
                Else
                    m_BatchReleasedUser = Value
                    DirtyFields("BatchReleasedUser") = "BatchReleasedUser"
                    AssignmentParams("@param_BatchReleasedUser") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' FreeStockInSchemes and DiscountStockInSchemes are stored values, and neither is summed
    ''' here from scheme rows.
    ''' </summary>
    Public Property FreeStockInSchemes() As Double
        Get
            If Not IsAffected Then
                Return m_FreeStockInSchemes
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeStockInSchemes") Then
                    Throw New Fennoren.ExpressionFoundException("FreeStockInSchemes")
                Else
                    m_FreeStockInSchemes = Value
                    DirtyFields("FreeStockInSchemes") = "FreeStockInSchemes"
                    AssignmentParams("@param_FreeStockInSchemes") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' DiscountStockInSchemes accepts any Double, with no check against FreeStockInSchemes.
    ''' </summary>
    Public Property DiscountStockInSchemes() As Double
        Get
            If Not IsAffected Then
                Return m_DiscountStockInSchemes
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DiscountStockInSchemes") Then
                    Throw New Fennoren.ExpressionFoundException("DiscountStockInSchemes")
                Else
                    m_DiscountStockInSchemes = Value
                    DirtyFields("DiscountStockInSchemes") = "DiscountStockInSchemes"
                    AssignmentParams("@param_DiscountStockInSchemes") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' CESSAmount is a Double like most amounts here; only Cstamount is Single.
    ''' </summary>
    Public Property CESSAmount() As Double
        Get
            If Not IsAffected Then
                Return m_CESSAmount
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CESSAmount") Then
                    Throw New Fennoren.ExpressionFoundException("CESSAmount")
                Else
                    m_CESSAmount = Value
                    DirtyFields("CESSAmount") = "CESSAmount"
                    AssignmentParams("@param_CESSAmount") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TradeDiscPercent has no range check, the same as ProductDiscPercent.
    ''' </summary>
    Public Property TradeDiscPercent() As Double
        Get
            If Not IsAffected Then
                Return m_TradeDiscPercent
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TradeDiscPercent") Then
                    Throw New Fennoren.ExpressionFoundException("TradeDiscPercent")
                Else
                    m_TradeDiscPercent = Value
                    DirtyFields("TradeDiscPercent") = "TradeDiscPercent"
                    AssignmentParams("@param_TradeDiscPercent") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' GiftVoucherRange is kept as one string, and this class does not split or validate it.
    ''' </summary>
    Public Property GiftVoucherRange() As String
        Get
            If Not IsAffected Then
                Return m_GiftVoucherRange
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GiftVoucherRange") Then
                    Throw New Fennoren.ExpressionFoundException("GiftVoucherRange")
                Else
                    m_GiftVoucherRange = Value
                    DirtyFields("GiftVoucherRange") = "GiftVoucherRange"
                    AssignmentParams("@param_GiftVoucherRange") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ExpectedOutputQuantity is not compared with WastageQuantity or PendingQuantity.
    ''' </summary>
    Public Property ExpectedOutputQuantity() As Double
        Get
            If Not IsAffected Then
                Return m_ExpectedOutputQuantity
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ExpectedOutputQuantity") Then
                    Throw New Fennoren.ExpressionFoundException("ExpectedOutputQuantity")
                Else
                    m_ExpectedOutputQuantity = Value
                    DirtyFields("ExpectedOutputQuantity") = "ExpectedOutputQuantity"
                    AssignmentParams("@param_ExpectedOutputQuantity") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' PendingQuantity is assigned, not computed from OrderQuantity minus Stockreceived.
    ''' </summary>
    Public Property PendingQuantity() As Double
        Get
            If Not IsAffected Then
                Return m_PendingQuantity
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PendingQuantity") Then
                    Throw New Fennoren.ExpressionFoundException("PendingQuantity")
                Else
                    m_PendingQuantity = Value
                    DirtyFields("PendingQuantity") = "PendingQuantity"
                    AssignmentParams("@param_PendingQuantity") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' WastageQuantity accepts negatives, and nothing here subtracts it from another quantity.
    ''' </summary>
    Public Property WastageQuantity() As Double
        Get
            If Not IsAffected Then
                Return m_WastageQuantity
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_WastageQuantity") Then
                    Throw New Fennoren.ExpressionFoundException("WastageQuantity")
                Else
                    m_WastageQuantity = Value
                    DirtyFields("WastageQuantity") = "WastageQuantity"
                    AssignmentParams("@param_WastageQuantity") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' BarcodePrinted is a Byte rather than a Boolean, so values other than 0 and 1 can be
    ''' stored.
    ''' </summary>
    Public Property BarcodePrinted() As Byte
        Get
            If Not IsAffected Then
                Return m_BarcodePrinted
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BarcodePrinted") Then
                    Throw New Fennoren.ExpressionFoundException("BarcodePrinted")
                Else
                    m_BarcodePrinted = Value
                    DirtyFields("BarcodePrinted") = "BarcodePrinted"
                    AssignmentParams("@param_BarcodePrinted") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' OriginalPurchaseUnit changes only through this setter or the row load; setting
    ''' Purchaseunit does not touch it.
    ''' </summary>
    Public Property OriginalPurchaseUnit() As Double
        Get
            If Not IsAffected Then
                Return m_OriginalPurchaseUnit
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OriginalPurchaseUnit") Then
                    Throw New Fennoren.ExpressionFoundException("OriginalPurchaseUnit")
                Else
                    m_OriginalPurchaseUnit = Value
                    DirtyFields("OriginalPurchaseUnit") = "OriginalPurchaseUnit"
                    AssignmentParams("@param_OriginalPurchaseUnit") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' OriginalSaleUnit changes only through this setter or the row load; setting Saleunit does
    ''' not touch it.
    ''' </summary>
    Public Property OriginalSaleUnit() As Double
        Get
            If Not IsAffected Then
                Return m_OriginalSaleUnit
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OriginalSaleUnit") Then
                    Throw New Fennoren.ExpressionFoundException("OriginalSaleUnit")
                Else
                    m_OriginalSaleUnit = Value
                    DirtyFields("OriginalSaleUnit") = "OriginalSaleUnit"
                    AssignmentParams("@param_OriginalSaleUnit") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nothing here enforces that UniqueRefNumber is unique, so duplicates are stored as given.
    ''' </summary>
    Public Property UniqueRefNumber() As String
        Get
            If Not IsAffected Then
                Return m_UniqueRefNumber
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_UniqueRefNumber") Then
                    Throw New Fennoren.ExpressionFoundException("UniqueRefNumber")
                Else
                    m_UniqueRefNumber = Value
                    DirtyFields("UniqueRefNumber") = "UniqueRefNumber"
                    AssignmentParams("@param_UniqueRefNumber") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' UniqueRefDate reads Date.MinValue when unset or null.
    ''' </summary>
    Public Property UniqueRefDate() As Date
        Get
            If Not IsAffected Then
                Return m_UniqueRefDate
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_UniqueRefDate") Then
                    Throw New Fennoren.ExpressionFoundException("UniqueRefDate")
                Else
                    m_UniqueRefDate = Value
                    DirtyFields("UniqueRefDate") = "UniqueRefDate"
                    AssignmentParams("@param_UniqueRefDate") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' No other setter adjusts AdjustedTempStock; it holds exactly what was last assigned or
    ''' loaded.
    ''' </summary>
    Public Property AdjustedTempStock() As Double
        Get
            If Not IsAffected Then
                Return m_AdjustedTempStock
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AdjustedTempStock") Then
                    Throw New Fennoren.ExpressionFoundException("AdjustedTempStock")
                Else
                    m_AdjustedTempStock = Value
                    DirtyFields("AdjustedTempStock") = "AdjustedTempStock"
                    AssignmentParams("@param_AdjustedTempStock") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' GiftCardRange is a separate string from GiftVoucherRange.
    ''' </summary>
    Public Property GiftCardRange() As String
        Get
            If Not IsAffected Then
                Return m_GiftCardRange
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GiftCardRange") Then
                    Throw New Fennoren.ExpressionFoundException("GiftCardRange")
                Else
                    m_GiftCardRange = Value
                    DirtyFields("GiftCardRange") = "GiftCardRange"
                    AssignmentParams("@param_GiftCardRange") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' BatchSerialGroupId reads 0 when unset, and the class does not tell that apart from a
    ''' stored 0.
    ''' </summary>
    Public Property BatchSerialGroupId() As Integer
        Get
            If Not IsAffected Then
                Return m_BatchSerialGroupId
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchSerialGroupId") Then
                    Throw New Fennoren.ExpressionFoundException("BatchSerialGroupId")
                Else
                    m_BatchSerialGroupId = Value
                    DirtyFields("BatchSerialGroupId") = "BatchSerialGroupId"
                    AssignmentParams("@param_BatchSerialGroupId") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' AdditionalCost is not folded into Itemcost by this class.
    ''' </summary>
    Public Property AdditionalCost() As Double
        Get
            If Not IsAffected Then
                Return m_AdditionalCost
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AdditionalCost") Then
                    Throw New Fennoren.ExpressionFoundException("AdditionalCost")
                Else
                    m_AdditionalCost = Value
                    DirtyFields("AdditionalCost") = "AdditionalCost"
                    AssignmentParams("@param_AdditionalCost") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' OriginalItemCost changes only through this setter or the row load.
    ''' </summary>
    Public Property OriginalItemCost() As Double
        Get
            If Not IsAffected Then
                Return m_OriginalItemCost
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OriginalItemCost") Then
                    Throw New Fennoren.ExpressionFoundException("OriginalItemCost")
                Else
                    m_OriginalItemCost = Value
                    DirtyFields("OriginalItemCost") = "OriginalItemCost"
                    AssignmentParams("@param_OriginalItemCost") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' NewProductGroupId is the last property. A new column needs a field, a property following
    ''' this pattern and a block in SetFieldValuesToFieldMembers, or it is never loaded.
    ''' </summary>
    Public Property NewProductGroupId() As Integer
        Get
            If Not IsAffected Then
                Return m_NewProductGroupId
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_NewProductGroupId") Then
                    Throw New Fennoren.ExpressionFoundException("NewProductGroupId")
                Else
                    m_NewProductGroupId = Value
                    DirtyFields("NewProductGroupId") = "NewProductGroupId"
                    AssignmentParams("@param_NewProductGroupId") = Value
                End If
            Else
                Throw New NoCurrentPurchaseTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Creates a record bound to Connection and, when given, Transaction. Only derived classes
    ''' can call it, since the class is MustInherit and the constructor Protected.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        ' Connection and Transaction go to MyBase.New unchanged. A Nothing transaction is passed
        ' on as Nothing, since this constructor adds no default of its own beyond the Optional
        ' one.
        MyBase.New(Connection, Transaction)
        ' Table is assigned only after MyBase.New has returned, so anything the base
        ' constructor does runs before Table holds "PurchaseTrans".
        Me.Table = "PurchaseTrans"
    End Sub

    ''' <summary>
    ''' Condition and IsLockRequired go straight to the base constructor, which decides what
    ''' they select or lock. Transaction defaults to Nothing and IsLockRequired to False.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' All four arguments are passed on in the order they arrive. A derived class using this
        ' overload decides what is selected only through Condition.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' As in the other constructor, this runs after the base constructor, including any
        ' work it does with Condition.
        Me.Table = "PurchaseTrans"
    End Sub

    ''' <summary>
    ''' Copies the current row from Reader into the backing fields directly, skipping the
    ''' property setters. Nothing is checked against IsAffected or ExpressionParams, and the
    ''' load adds no DirtyFields or AssignmentParams entries. Reader must already be on a row,
    ''' since Read is not called here. Every column named below must be in the result set,
    ''' because GetOrdinal throws IndexOutOfRangeException for a missing name.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)

        ' A failure part way through leaves the fields read so far updated and the rest
        ' untouched; nothing is rolled back.
        Try
            ' A null column is skipped rather than cleared. If an instance is reused for a
            ' second row, it keeps the first row's value wherever the second row is null.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then
                ' CInt rounds a fraction half to even, so 2.5 becomes 2 and 3.5 becomes 4. It
                ' throws OverflowException outside the Integer range, and the same holds for
                ' every CInt below.
                Me.m_ID = CInt(Reader.GetValue(Reader.GetOrdinal("ID")))
            End If
            ' The IsDBNull test has to come before the conversion, because CInt of DBNull.Value
            ' throws InvalidCastException. Without the test, any null column would fail the whole
            ' load. Each block looks up the same name twice, so a misspelt column name fails at
            ' the IsDBNull call.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Grnnumber")) Then
                ' A Grnnumber column holding the text "0042" loads as 42, because CInt parses
                ' numeric text. Text such as "A42" throws InvalidCastException.
                Me.m_Grnnumber = CInt(Reader.GetValue(Reader.GetOrdinal("Grnnumber")))
            End If
            ' If this column is null on a fresh instance, m_Grndate stays Date.MinValue. The
            ' getter cannot tell that apart from a stored Date.MinValue.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Grndate")) Then
                ' CDate takes a DateTime column as is, and would parse a string column using
                ' the current culture.
                Me.m_Grndate = CDate(Reader.GetValue(Reader.GetOrdinal("Grndate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Batchcode")) Then
                ' A bigint Batchcode above 2,147,483,647 throws OverflowException here. ID,
                ' Grnnumber and Grndate, loaded just before, keep their new values.
                Me.m_Batchcode = CInt(Reader.GetValue(Reader.GetOrdinal("Batchcode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Productcode")) Then
                Me.m_Productcode = CInt(Reader.GetValue(Reader.GetOrdinal("Productcode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Stockreceived")) Then
                ' CDbl widens a decimal column to Double, so digits beyond about fifteen
                ' significant ones are lost.
                Me.m_Stockreceived = CDbl(Reader.GetValue(Reader.GetOrdinal("Stockreceived")))
            End If
            ' A REAL column arrives as a Single, and CDbl widens it exactly. A stored 0.1
            ' therefore reads back as about 0.100000001490116, not 0.1.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Purchaseunit")) Then
                Me.m_Purchaseunit = CDbl(Reader.GetValue(Reader.GetOrdinal("Purchaseunit")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Purchaseprice")) Then
                Me.m_Purchaseprice = CDbl(Reader.GetValue(Reader.GetOrdinal("Purchaseprice")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Saleunit")) Then
                Me.m_Saleunit = CDbl(Reader.GetValue(Reader.GetOrdinal("Saleunit")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Saleprice")) Then
                Me.m_Saleprice = CDbl(Reader.GetValue(Reader.GetOrdinal("Saleprice")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Totalamount")) Then
                Me.m_Totalamount = CDbl(Reader.GetValue(Reader.GetOrdinal("Totalamount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Totaltax")) Then
                Me.m_Totaltax = CDbl(Reader.GetValue(Reader.GetOrdinal("Totaltax")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalNet")) Then
                Me.m_TotalNet = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalNet")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Batchdescription")) Then
                ' CStr does not trim, so any padding in the stored text is kept.
                Me.m_Batchdescription = CStr(Reader.GetValue(Reader.GetOrdinal("Batchdescription")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxStatus")) Then
                Me.m_TaxStatus = CStr(Reader.GetValue(Reader.GetOrdinal("TaxStatus")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Purchasetaxcode")) Then
                ' A smallint or tinyint column widens through CInt without loss. Only bigint or
                ' decimal values can overflow or be rounded.
                Me.m_Purchasetaxcode = CInt(Reader.GetValue(Reader.GetOrdinal("Purchasetaxcode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Salestaxcode")) Then
                Me.m_Salestaxcode = CInt(Reader.GetValue(Reader.GetOrdinal("Salestaxcode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Schedulecode")) Then
                Me.m_Schedulecode = CInt(Reader.GetValue(Reader.GetOrdinal("Schedulecode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Taxid")) Then
                Me.m_Taxid = CInt(Reader.GetValue(Reader.GetOrdinal("Taxid")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Expirydate")) Then
                ' CDate applied to a DateTime value copies it as is, time and Kind included. The
                ' field receives exactly what the provider returned.
                Me.m_Expirydate = CDate(Reader.GetValue(Reader.GetOrdinal("Expirydate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Itemcost")) Then
                ' Text that is not a number, such as "n/a", makes CDbl throw InvalidCastException,
                ' and the load stops at this column.
                Me.m_Itemcost = CDbl(Reader.GetValue(Reader.GetOrdinal("Itemcost")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Taxamount")) Then
                Me.m_Taxamount = CDbl(Reader.GetValue(Reader.GetOrdinal("Taxamount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then
                Me.m_MRP = CDbl(Reader.GetValue(Reader.GetOrdinal("MRP")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Surchargebeforetax")) Then
                Me.m_Surchargebeforetax = CDbl(Reader.GetValue(Reader.GetOrdinal("Surchargebeforetax")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Surchargeaftertax")) Then
                Me.m_Surchargeaftertax = CDbl(Reader.GetValue(Reader.GetOrdinal("Surchargeaftertax")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Margin")) Then
                Me.m_Margin = CDbl(Reader.GetValue(Reader.GetOrdinal("Margin")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MarginOnCost")) Then
                Me.m_MarginOnCost = CDbl(Reader.GetValue(Reader.GetOrdinal("MarginOnCost")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MarginOnSale")) Then
                Me.m_MarginOnSale = CDbl(Reader.GetValue(Reader.GetOrdinal("MarginOnSale")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountAmount")) Then
                Me.m_DiscountAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("DiscountAmount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DueQty")) Then
                Me.m_DueQty = CDbl(Reader.GetValue(Reader.GetOrdinal("DueQty")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExiseDuty")) Then
                Me.m_ExiseDuty = CDbl(Reader.GetValue(Reader.GetOrdinal("ExiseDuty")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Lastreceiveddate")) Then
                Me.m_Lastreceiveddate = CDate(Reader.GetValue(Reader.GetOrdinal("Lastreceiveddate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastGRNNo")) Then
                Me.m_LastGRNNo = CInt(Reader.GetValue(Reader.GetOrdinal("LastGRNNo")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Locationid")) Then
                Me.m_Locationid = CInt(Reader.GetValue(Reader.GetOrdinal("Locationid")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Invstatus")) Then
                Me.m_Invstatus = CStr(Reader.GetValue(Reader.GetOrdinal("Invstatus")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceSeries")) Then
                Me.m_InvoiceSeries = CStr(Reader.GetValue(Reader.GetOrdinal("InvoiceSeries")))
            End If
            ' Narrowing to Single does not check the range. A Double above Single.MaxValue, such
            ' as 1E+39, loads as infinity instead of throwing.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Cstamount")) Then
                ' CSng narrows to Single, so a stored 123456.789 reads back as about 123456.8.
                Me.m_Cstamount = CSng(Reader.GetValue(Reader.GetOrdinal("Cstamount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxonMRP")) Then
                Me.m_TaxonMRP = CDbl(Reader.GetValue(Reader.GetOrdinal("TaxonMRP")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Tngstamount")) Then
                Me.m_Tngstamount = CDbl(Reader.GetValue(Reader.GetOrdinal("Tngstamount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SconST")) Then
                Me.m_SconST = CDbl(Reader.GetValue(Reader.GetOrdinal("SconST")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Averagediscount")) Then
                Me.m_Averagediscount = CDbl(Reader.GetValue(Reader.GetOrdinal("Averagediscount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("POId")) Then
                Me.m_POId = CInt(Reader.GetValue(Reader.GetOrdinal("POId")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ConvFactor")) Then
                ' A fractional ConvFactor in the row is rounded here, with 1.5 becoming 2 and
                ' 2.5 also becoming 2.
                Me.m_ConvFactor = CInt(Reader.GetValue(Reader.GetOrdinal("ConvFactor")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) Then
                Me.m_FreeQty = CDbl(Reader.GetValue(Reader.GetOrdinal("FreeQty")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RetailPrice")) Then
                Me.m_RetailPrice = CDbl(Reader.GetValue(Reader.GetOrdinal("RetailPrice")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ConsumerOffer")) Then
                Me.m_ConsumerOffer = CStr(Reader.GetValue(Reader.GetOrdinal("ConsumerOffer")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SubLocation")) Then
                Me.m_SubLocation = CStr(Reader.GetValue(Reader.GetOrdinal("SubLocation")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FSF")) Then
                Me.m_FSF = CDbl(Reader.GetValue(Reader.GetOrdinal("FSF")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MfrDate")) Then
                Me.m_MfrDate = CDate(Reader.GetValue(Reader.GetOrdinal("MfrDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnType")) Then
                ' CByte throws OverflowException outside 0 to 255, and rounds fractions half
                ' to even like CInt.
                Me.m_ReturnType = CByte(Reader.GetValue(Reader.GetOrdinal("ReturnType")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then
                ' A decimal SeriesTransID of 255.5 rounds half to even to 256 and throws
                ' OverflowException. A value of 254.5 rounds to 254 and loads.
                Me.m_SeriesTransID = CByte(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("StockAdjust")) Then
                ' CBool maps any nonzero number to True and zero to False, and a bit column
                ' already arrives as Boolean.
                Me.m_StockAdjust = CBool(Reader.GetValue(Reader.GetOrdinal("StockAdjust")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("StockNotAffected")) Then
                ' A string column holding "True" or "False" converts through CBool, but text such
                ' as "Y" throws InvalidCastException.
                Me.m_StockNotAffected = CBool(Reader.GetValue(Reader.GetOrdinal("StockNotAffected")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("StatisticUpdated")) Then
                Me.m_StatisticUpdated = CBool(Reader.GetValue(Reader.GetOrdinal("StatisticUpdated")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MainProductCode")) Then
                Me.m_MainProductCode = CInt(Reader.GetValue(Reader.GetOrdinal("MainProductCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeProductCode")) Then
                Me.m_FreeProductCode = CInt(Reader.GetValue(Reader.GetOrdinal("FreeProductCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeProductGroupId")) Then
                Me.m_FreeProductGroupId = CInt(Reader.GetValue(Reader.GetOrdinal("FreeProductGroupId")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) Then
                ' A numeric column is turned into text here, so an integer 42 loads as "42".
                Me.m_ReferenceNumber = CStr(Reader.GetValue(Reader.GetOrdinal("ReferenceNumber")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) Then
                Me.m_ReferenceDate = CDate(Reader.GetValue(Reader.GetOrdinal("ReferenceDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionTime")) Then
                Me.m_TransactionTime = CDate(Reader.GetValue(Reader.GetOrdinal("TransactionTime")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
                Me.m_TransactionValidity = CBool(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
                Me.m_TransNo = CStr(Reader.GetValue(Reader.GetOrdinal("TransNo")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ManufacturerCode")) Then
                Me.m_ManufacturerCode = CStr(Reader.GetValue(Reader.GetOrdinal("ManufacturerCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then
                Me.m_DivisionCode = CStr(Reader.GetValue(Reader.GetOrdinal("DivisionCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
                Me.m_SupplierCode = CStr(Reader.GetValue(Reader.GetOrdinal("SupplierCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BulkQty")) Then
                Me.m_BulkQty = CDbl(Reader.GetValue(Reader.GetOrdinal("BulkQty")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LooseQty")) Then
                Me.m_LooseQty = CDbl(Reader.GetValue(Reader.GetOrdinal("LooseQty")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeTag")) Then
                Me.m_FreeTag = CInt(Reader.GetValue(Reader.GetOrdinal("FreeTag")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SchemeTag")) Then
                Me.m_SchemeTag = CInt(Reader.GetValue(Reader.GetOrdinal("SchemeTag")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeVat")) Then
                Me.m_FreeVat = CDbl(Reader.GetValue(Reader.GetOrdinal("FreeVat")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate1")) Then
                Me.m_Rate1 = CDbl(Reader.GetValue(Reader.GetOrdinal("Rate1")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate2")) Then
                Me.m_Rate2 = CDbl(Reader.GetValue(Reader.GetOrdinal("Rate2")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
                Me.m_UserName = CStr(Reader.GetValue(Reader.GetOrdinal("UserName")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsStatisticsUpdated")) Then
                ' A char column holding "1" loads as True, because CBool reads numeric text as a
                ' number, and any nonzero number is True.
                Me.m_IsStatisticsUpdated = CBool(Reader.GetValue(Reader.GetOrdinal("IsStatisticsUpdated")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MRPTotal")) Then
                Me.m_MRPTotal = CDbl(Reader.GetValue(Reader.GetOrdinal("MRPTotal")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RetailMargin")) Then
                Me.m_RetailMargin = CDbl(Reader.GetValue(Reader.GetOrdinal("RetailMargin")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RackCode")) Then
                Me.m_RackCode = CInt(Reader.GetValue(Reader.GetOrdinal("RackCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeSchemeCode")) Then
                Me.m_FreeSchemeCode = CInt(Reader.GetValue(Reader.GetOrdinal("FreeSchemeCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductDiscPercent")) Then
                Me.m_ProductDiscPercent = CDbl(Reader.GetValue(Reader.GetOrdinal("ProductDiscPercent")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceType")) Then
                Me.m_ReferenceType = CStr(Reader.GetValue(Reader.GetOrdinal("ReferenceType")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderQuantity")) Then
                Me.m_OrderQuantity = CDbl(Reader.GetValue(Reader.GetOrdinal("OrderQuantity")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SplitLevel")) Then
                ' SplitLevel has no negative values, so a column value of -1 throws
                ' OverflowException here.
                Me.m_SplitLevel = CByte(Reader.GetValue(Reader.GetOrdinal("SplitLevel")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchLocked")) Then
                ' A bit column arrives as Boolean, and CByte turns True into 255 and False into 0.
                ' A locked batch read from a bit column therefore shows 255, not 1.
                Me.m_BatchLocked = CByte(Reader.GetValue(Reader.GetOrdinal("BatchLocked")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchReleasedDate")) Then
                Me.m_BatchReleasedDate = CDate(Reader.GetValue(Reader.GetOrdinal("BatchReleasedDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchReleasedUser")) Then
                Me.m_BatchReleasedUser = CStr(Reader.GetValue(Reader.GetOrdinal("BatchReleasedUser")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStockInSchemes")) Then
                Me.m_FreeStockInSchemes = CDbl(Reader.GetValue(Reader.GetOrdinal("FreeStockInSchemes")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountStockInSchemes")) Then
                Me.m_DiscountStockInSchemes = CDbl(Reader.GetValue(Reader.GetOrdinal("DiscountStockInSchemes")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CESSAmount")) Then
                Me.m_CESSAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("CESSAmount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TradeDiscPercent")) Then
                Me.m_TradeDiscPercent = CDbl(Reader.GetValue(Reader.GetOrdinal("TradeDiscPercent")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GiftVoucherRange")) Then
                Me.m_GiftVoucherRange = CStr(Reader.GetValue(Reader.GetOrdinal("GiftVoucherRange")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExpectedOutputQuantity")) Then
                Me.m_ExpectedOutputQuantity = CDbl(Reader.GetValue(Reader.GetOrdinal("ExpectedOutputQuantity")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PendingQuantity")) Then
                Me.m_PendingQuantity = CDbl(Reader.GetValue(Reader.GetOrdinal("PendingQuantity")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("WastageQuantity")) Then
                Me.m_WastageQuantity = CDbl(Reader.GetValue(Reader.GetOrdinal("WastageQuantity")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BarcodePrinted")) Then
                ' As with BatchLocked, a Boolean value here becomes 255 or 0, so a reader
                ' expecting 1 for True sees 255.
                Me.m_BarcodePrinted = CByte(Reader.GetValue(Reader.GetOrdinal("BarcodePrinted")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OriginalPurchaseUnit")) Then
                Me.m_OriginalPurchaseUnit = CDbl(Reader.GetValue(Reader.GetOrdinal("OriginalPurchaseUnit")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OriginalSaleUnit")) Then
                Me.m_OriginalSaleUnit = CDbl(Reader.GetValue(Reader.GetOrdinal("OriginalSaleUnit")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("UniqueRefNumber")) Then
                Me.m_UniqueRefNumber = CStr(Reader.GetValue(Reader.GetOrdinal("UniqueRefNumber")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("UniqueRefDate")) Then
                Me.m_UniqueRefDate = CDate(Reader.GetValue(Reader.GetOrdinal("UniqueRefDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustedTempStock")) Then
                Me.m_AdjustedTempStock = CDbl(Reader.GetValue(Reader.GetOrdinal("AdjustedTempStock")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GiftCardRange")) Then
                Me.m_GiftCardRange = CStr(Reader.GetValue(Reader.GetOrdinal("GiftCardRange")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchSerialGroupId")) Then
                Me.m_BatchSerialGroupId = CInt(Reader.GetValue(Reader.GetOrdinal("BatchSerialGroupId")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AdditionalCost")) Then
                Me.m_AdditionalCost = CDbl(Reader.GetValue(Reader.GetOrdinal("AdditionalCost")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OriginalItemCost")) Then
                Me.m_OriginalItemCost = CDbl(Reader.GetValue(Reader.GetOrdinal("OriginalItemCost")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("NewProductGroupId")) Then
                ' This is the last column read. Once it succeeds, every field holds its row value,
                ' or, where the column was null, the value it held before the call.
                Me.m_NewProductGroupId = CInt(Reader.GetValue(Reader.GetOrdinal("NewProductGroupId")))
            End If
        Catch ex As Exception
            ' Any exception from the loads above is thrown again from here. Callers see the same
            ' object, such as IndexOutOfRangeException from GetOrdinal, or OverflowException or
            ' InvalidCastException from a conversion.
            Throw ex
        End Try

    End Sub

End Class
