#Region "Generated Class"

''' <summary>
''' Holds one row of the PCBatches table as typed fields and records which fields were set, so that
''' only those can be written back. MustInherit with only Protected constructors, so instances exist
''' only as derived classes. The Serializable attribute is not inherited, so each derived class
''' needs its own. Serialization also needs GenericWrapper and every field's type to be
''' serializable.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericPCBatch
    Inherits GenericWrapper

    ''' <summary>
    ''' None of these fields has an initializer. Until a load or a property set, numbers are 0,
    ''' Booleans False, Strings Nothing and Dates the default Date value. A NULL column during
    ''' loading leaves them at that value.
    ''' </summary>
    Private m_ProductCode As Integer
    ''' <summary>
    ''' Kept apart from m_BatchID and m_AlphaBatchID. Each of the three is filled from its own
    ''' column and set through its own property. Nothing in this class derives one from another, so
    ''' changing one leaves the other two as they were.
    ''' </summary>
    Private m_BatchCode As Integer
    ''' <summary>
    ''' Holds the description text as it was loaded or set, with no length limit applied in this
    ''' class. The getter returns this same String reference. Because .NET strings are immutable, a
    ''' caller cannot change the stored text through it.
    ''' </summary>
    Private m_BatchDescription As String
    ''' <summary>
    ''' A Date carries a time of day along with the calendar day. A column value with a time part
    ''' keeps it here. Two expiry values on the same day can therefore still compare as different,
    ''' for example one at 10:00 and one at midnight.
    ''' </summary>
    Private m_ExpiryDate As Date
    ''' <summary>
    ''' Held as a Double, with no rounding to currency places in this class. A price set as 10.005
    ''' reads back as that same Double, not as 10.01.
    ''' </summary>
    Private m_PurchasePrice As Double
    ''' <summary>
    ''' PurchaseUnit and SaleUnit are Doubles, so fractional units such as 0.5 are stored. No rule
    ''' here keeps either of them above zero or ties one to the other.
    ''' </summary>
    Private m_PurchaseUnit As Double
    Private m_MRP As Double
    ''' <summary>
    ''' A plain Integer code. Nothing in this class looks it up or checks that it exists anywhere
    ''' else, so 0, a negative number or any other Integer is stored as given.
    ''' </summary>
    Private m_PurchaseTaxCode As Integer
    Private m_SalePrice As Double
    Private m_SaleUnit As Double
    ''' <summary>
    ''' Independent of m_PurchaseTaxCode. Each has its own column, property, DirtyFields key and
    ''' parameter name. Setting one never marks the other as changed, and loading one never fills
    ''' the other.
    ''' </summary>
    Private m_SalesTaxCode As Integer
    Private m_LocationID As Integer
    Private m_SubLocation As String
    ''' <summary>
    ''' One of four quantity fields, with m_TemporaryStock, m_FreeStock and m_DiscountStock. None is
    ''' computed from the others here. After a load each reads exactly its own column, and a set on
    ''' one leaves the other three as they were.
    ''' </summary>
    Private m_Stock As Double
    Private m_TemporaryStock As Double
    ''' <summary>
    ''' Kept as its own figure. This class never computes it from the prices or tax codes, so it
    ''' changes only through the TaxAmount setter or a load.
    ''' </summary>
    Private m_TaxAmount As Double
    Private m_SurchargeBeforeTax As Double
    Private m_SurchargeAfterTax As Double
    ''' <summary>
    ''' Neither m_ItemCost nor m_Margin is worked out from the prices in this class. For example,
    ''' setting SalePrice to 120 leaves Margin at whatever it held before, which is 0 on an instance
    ''' that was never loaded or set.
    ''' </summary>
    Private m_ItemCost As Double
    Private m_Margin As Double
    ''' <summary>
    ''' One of three separately tracked parts, with m_GRNNumber and m_GRNDate. Setting GRNNumber
    ''' alone puts only "GRNNumber" into DirtyFields, and the series and date are not recorded with
    ''' it.
    ''' </summary>
    Private m_GRNSeries As String
    ''' <summary>
    ''' An Integer, so text such as "007" coming from the column loads as 7 and the leading zeros
    ''' are lost. String fields such as m_InvoiceNumber keep text like that character for character.
    ''' </summary>
    Private m_GRNNumber As Integer
    Private m_GRNDate As Date
    Private m_SupplierCode As String
    ''' <summary>
    ''' A String, so an invoice number with leading zeros or letters, such as "007", is kept
    ''' exactly. No numeric conversion happens on load or set.
    ''' </summary>
    Private m_InvoiceNumber As String
    ''' <summary>
    ''' Kept as a String although every other date in this class is a Date. Comparisons or sorting
    ''' on it are text comparisons, not date comparisons.
    ''' </summary>
    Private m_InvoiceDate As String
    ''' <summary>
    ''' Separate from m_OfferDescription. Setting ConsumerOffer to False leaves any offer
    ''' description text in place, and setting a description does not turn the flag on.
    ''' </summary>
    Private m_ConsumerOffer As Boolean
    Private m_OfferDescription As String
    ''' <summary>
    ''' Written only by its setter and by the load. No other member of this class reads it, so a
    ''' batch marked inactive can still be read, set and loaded like any other.
    ''' </summary>
    Private m_IsActive As Boolean
    ''' <summary>
    ''' None of the receipt and sale dates moves automatically when stock or prices change. Each one
    ''' changes only through its own property or a load.
    ''' </summary>
    Private m_LastReceiveDate As Date
    Private m_LastSaleDate As Date
    Private m_FirstReceivedDate As Date
    Private m_FirstSoldDate As Date
    ''' <summary>
    ''' Not stamped by this class. Creating an instance or setting other properties leaves
    ''' m_CreatedDate as it was unless CreatedDate itself is set.
    ''' </summary>
    Private m_CreatedDate As Date
    ''' <summary>
    ''' Not updated on a change either. Setting Stock, for example, leaves ModifiedDate untouched,
    ''' so it shows a change only if a caller also sets ModifiedDate.
    ''' </summary>
    Private m_ModifiedDate As Date
    Private m_FreeStock As Double
    Private m_DiscountStock As Double
    ''' <summary>
    ''' Read from the BatchID column, which comes among the later columns of the load. A load that
    ''' fails on an earlier column, such as ConsumerOffer, leaves this field unchanged.
    ''' </summary>
    Private m_BatchID As Integer
    ''' <summary>
    ''' The three cost values and the three sale values come from six separate columns. No
    ''' arithmetic links them here, so after a load each reads back exactly what its own column
    ''' held.
    ''' </summary>
    Private m_GrossValueAtCost As Double
    Private m_TaxValueAtCost As Double
    Private m_NetValueAtCost As Double
    Private m_GrossValueAtSale As Double
    Private m_TaxValueAtSale As Double
    Private m_NetValueAtSale As Double
    ''' <summary>
    ''' Spelled "CSTvalueAtCost" with a lower-case v. The column name, the property, the DirtyFields
    ''' key and the parameter name all use that same spelling.
    ''' </summary>
    Private m_CSTvalueAtCost As Double
    ''' <summary>
    ''' No scaling is applied on load or set. A column value of 15 reads back as 15, and a value of
    ''' 0.15 reads back as 0.15.
    ''' </summary>
    Private m_MarginPercentageOnCost As Double
    Private m_MarginPercentageOnSale As Double
    ''' <summary>
    ''' Separate from m_GRNNumber. Loading or setting one leaves the other as it was, so the two can
    ''' hold different numbers at the same time.
    ''' </summary>
    Private m_LastGRNNumber As Integer
    Private m_LastGRNSeries As String
    ''' <summary>
    ''' m_TransferInDate, m_TransferInSeries and m_TransferInNumber are tracked independently. A
    ''' partial set, such as the number alone, records just that one part.
    ''' </summary>
    Private m_TransferInDate As Date
    Private m_TransferInSeries As String
    Private m_TransferInNumber As Integer
    ''' <summary>
    ''' Reading properties does not touch it. It changes only through the LastAccessedDate setter or
    ''' a load, so getting values from the object leaves it as it was.
    ''' </summary>
    Private m_LastAccessedDate As Date
    ''' <summary>
    ''' First of five free-text slots that are handled identically. No meaning is attached to any of
    ''' them in this class, and each is loaded, set and recorded under its own name.
    ''' </summary>
    Private m_Attribute1 As String
    Private m_Attribute2 As String
    Private m_Attribute3 As String
    Private m_Attribute4 As String
    Private m_Attribute5 As String
    ''' <summary>
    ''' Text, unlike the Integer m_BatchID. A column value such as 12 loads here as "12". Text
    ''' comparison then puts "12" before "9", even though 12 is the larger number.
    ''' </summary>
    Private m_AlphaBatchID As String
    ''' <summary>
    ''' m_RefTransferOutDate, m_RefTransferOutSeries and m_RefTransferOutNumber are three
    ''' independent fields. Each is loaded from its own column and recorded under its own parameter
    ''' name.
    ''' </summary>
    Private m_RefTransferOutDate As Date
    Private m_RefTransferOutSeries As String
    Private m_RefTransferOutNumber As Integer
    Private m_ManufacturedDate As Date
    ''' <summary>
    ''' Separate from m_ReceiptFromProductionCentreCode. The two Integer codes have their own
    ''' columns and parameters, and nothing here compares them or copies one into the other.
    ''' </summary>
    Private m_ProductionCentreCode As Integer
    ''' <summary>
    ''' m_IssueDate, m_IssueSeries and m_IssueNumber follow the same split into Date, String and
    ''' Integer as the GRN, transfer and receipt groups. Each of the three is tracked on its own.
    ''' </summary>
    Private m_IssueDate As Date
    Private m_IssueSeries As String
    Private m_IssueNumber As Integer
    Private m_ReceiptFromProductionCentreCode As Integer
    ''' <summary>
    ''' m_ReceiptDate, m_ReceiptSeries and m_ReceiptNumber are the last three fields the load fills.
    ''' Any failure earlier in the load therefore leaves all three unchanged.
    ''' </summary>
    Private m_ReceiptDate As Date
    Private m_ReceiptSeries As String
    Private m_ReceiptNumber As Integer

    Public Property ProductCode() As Integer
        Get
            ' Reading also throws once IsAffected is True. Values loaded or set earlier cannot be
            ' read through the properties in that state. The same check is repeated in every
            ' getter below.
            If Not IsAffected Then
                ' Returns the field directly. An Integer is handed back by value, so a caller
                ' changing the number it received does not change m_ProductCode.
                Return m_ProductCode
            Else
                ' Only IsAffected decides whether reading is allowed. A property that was never
                ' loaded or set still reads back its type default without any error.
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' The IsAffected check comes first. While it is True the setter throws
            ' NoCurrentPCBatchException without looking at ExpressionParams and without recording
            ' anything.
            If Not IsAffected Then
                ' A property that already has an entry in ExpressionParams cannot also take a
                ' plain value. The setter throws ExpressionFoundException and leaves the backing
                ' field, DirtyFields and AssignmentParams unchanged. The key must be "@param_"
                ' followed by the exact property name, here "@param_ProductCode". A key spelled
                ' differently would let the value through.
                If ExpressionParams.ContainsKey("@param_ProductCode") Then
                    ' The exception receives the bare property name, without the "@param_" prefix
                    ' of the key that was found. A handler therefore sees "ProductCode", not
                    ' "@param_ProductCode".
                    Throw New ExpressionFoundException("ProductCode")
                Else
                    ' The backing field is written before the two tracking entries, and nothing
                    ' undoes it. If either tracking write throws, the field already holds the new
                    ' value while the tracking does not record it.
                    m_ProductCode = Value
                    ' DirtyFields is keyed by property name, so setting the same property twice
                    ' leaves a single entry. Setting a property to the value it already holds
                    ' still marks it dirty, because no comparison is made.
                    DirtyFields("ProductCode") = "ProductCode"
                    ' AssignmentParams keeps one value per parameter name. A second assignment
                    ' overwrites the first, so only the last value set before write-back remains.
                    ' For example, setting Stock to 10 and then to 12 leaves "@param_Stock"
                    ' holding 12.
                    AssignmentParams("@param_ProductCode") = Value
                End If
            Else
                ' NoCurrentPCBatchException is created without arguments. Unlike
                ' ExpressionFoundException it carries no property name, so a caller cannot tell
                ' from the exception alone which property was being set.
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    Public Property BatchCode() As Integer
        Get
            ' IsAffected is read afresh on each access and nothing is cached. The same getter can
            ' succeed on one call and throw on the next once IsAffected becomes True.
            If Not IsAffected Then
                Return m_BatchCode
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchCode") Then
                    ' Only this property's own key is checked. An expression registered under
                    ' another key, such as "@param_BatchID", does not stop BatchCode from being
                    ' set.
                    Throw New ExpressionFoundException("BatchCode")
                Else
                    m_BatchCode = Value
                    DirtyFields("BatchCode") = "BatchCode"
                    ' AssignmentParams is written after DirtyFields. If both writes succeed, the
                    ' two collections agree that BatchCode changed. If this write throws,
                    ' DirtyFields already lists BatchCode with no matching value recorded.
                    AssignmentParams("@param_BatchCode") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String setters accept Nothing, an empty string or any length of text. They store and record
    ''' it exactly as given, with no trimming or length check here. Nothing and an empty string are
    ''' kept as different values.
    ''' </summary>
    Public Property BatchDescription() As String
        Get
            If Not IsAffected Then
                Return m_BatchDescription
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchDescription") Then
                    Throw New ExpressionFoundException("BatchDescription")
                Else
                    m_BatchDescription = Value
                    ' The DirtyFields entry holds the property name as both key and value. Setting
                    ' BatchDescription to Nothing still adds it, because only the name is recorded
                    ' here and not the value.
                    DirtyFields("BatchDescription") = "BatchDescription"
                    AssignmentParams("@param_BatchDescription") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Date setters accept any Date, including the default Date value. No ordering is checked
    ''' between related dates in this class, for example expiry against manufacture, or first
    ''' against last receipt.
    ''' </summary>
    Public Property ExpiryDate() As Date
        Get
            If Not IsAffected Then
                ' Date is a value type, so the getter hands back a copy holding both the calendar
                ' day and the time of day.
                Return m_ExpiryDate
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ExpiryDate") Then
                    Throw New ExpressionFoundException("ExpiryDate")
                Else
                    ' Whatever time of day the argument carries is stored with it. A value at
                    ' 14:30 keeps 14:30, and nothing here moves it back to midnight.
                    m_ExpiryDate = Value
                    DirtyFields("ExpiryDate") = "ExpiryDate"
                    ' AssignmentParams receives the same Date as m_ExpiryDate, time part included.
                    ' After this step the recorded value and the value the getter returns match.
                    AssignmentParams("@param_ExpiryDate") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double setters accept any Double, including negative values, NaN and infinity. No link is
    ''' checked between related figures, so prices, margins and the cost and sale value fields can
    ''' be set inconsistently with each other.
    ''' </summary>
    Public Property PurchasePrice() As Double
        Get
            If Not IsAffected Then
                Return m_PurchasePrice
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchasePrice") Then
                    Throw New ExpressionFoundException("PurchasePrice")
                Else
                    ' With IsAffected False and no "@param_PurchasePrice" key, setting 49.99
                    ' stores it and records 49.99 under that key. Had the key been present, the
                    ' same call would have thrown above, and m_PurchasePrice would keep its
                    ' earlier value, say 45.
                    m_PurchasePrice = Value
                    DirtyFields("PurchasePrice") = "PurchasePrice"
                    AssignmentParams("@param_PurchasePrice") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    Public Property PurchaseUnit() As Double
        Get
            If Not IsAffected Then
                ' Returned as stored. This class does no arithmetic between PurchasePrice and
                ' PurchaseUnit, so the two are only ever read and written side by side.
                Return m_PurchaseUnit
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchaseUnit") Then
                    Throw New ExpressionFoundException("PurchaseUnit")
                Else
                    m_PurchaseUnit = Value
                    DirtyFields("PurchaseUnit") = "PurchaseUnit"
                    AssignmentParams("@param_PurchaseUnit") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Set independently of SalePrice and PurchasePrice. A set on any one of the three leaves the
    ''' other two out of DirtyFields and AssignmentParams.
    ''' </summary>
    Public Property MRP() As Double
        Get
            If Not IsAffected Then
                Return m_MRP
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                ' The key tested here, "@param_MRP", is the same text this setter later writes
                ' into AssignmentParams. The expression check and the recorded value therefore
                ' share one name for this property.
                If ExpressionParams.ContainsKey("@param_MRP") Then
                    Throw New ExpressionFoundException("MRP")
                Else
                    m_MRP = Value
                    DirtyFields("MRP") = "MRP"
                    AssignmentParams("@param_MRP") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Any Integer passes. A code of -1 gets through both checks and is stored and recorded like
    ''' any other value.
    ''' </summary>
    Public Property PurchaseTaxCode() As Integer
        Get
            If Not IsAffected Then
                Return m_PurchaseTaxCode
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchaseTaxCode") Then
                    Throw New ExpressionFoundException("PurchaseTaxCode")
                Else
                    m_PurchaseTaxCode = Value
                    DirtyFields("PurchaseTaxCode") = "PurchaseTaxCode"
                    AssignmentParams("@param_PurchaseTaxCode") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Setting SalePrice does not touch Margin, MarginPercentageOnSale or any of the sale value
    ''' fields. Each of those changes only through its own setter or a load.
    ''' </summary>
    Public Property SalePrice() As Double
        Get
            If Not IsAffected Then
                Return m_SalePrice
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalePrice") Then
                    Throw New ExpressionFoundException("SalePrice")
                Else
                    m_SalePrice = Value
                    DirtyFields("SalePrice") = "SalePrice"
                    AssignmentParams("@param_SalePrice") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A SaleUnit of 0 is accepted and stored. The class does no division with it, so a 0 causes no
    ''' error here.
    ''' </summary>
    Public Property SaleUnit() As Double
        Get
            If Not IsAffected Then
                Return m_SaleUnit
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SaleUnit") Then
                    Throw New ExpressionFoundException("SaleUnit")
                Else
                    m_SaleUnit = Value
                    DirtyFields("SaleUnit") = "SaleUnit"
                    AssignmentParams("@param_SaleUnit") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' SalesTaxCode keeps its own value and does not fall back on PurchaseTaxCode when left unset.
    ''' The two Integer codes never read each other.
    ''' </summary>
    Public Property SalesTaxCode() As Integer
        Get
            If Not IsAffected Then
                Return m_SalesTaxCode
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalesTaxCode") Then
                    Throw New ExpressionFoundException("SalesTaxCode")
                Else
                    m_SalesTaxCode = Value
                    DirtyFields("SalesTaxCode") = "SalesTaxCode"
                    AssignmentParams("@param_SalesTaxCode") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Any Integer is stored as the location. Nothing here requires that a location with that
    ''' number exists.
    ''' </summary>
    Public Property LocationID() As Integer
        Get
            If Not IsAffected Then
                Return m_LocationID
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LocationID") Then
                    Throw New ExpressionFoundException("LocationID")
                Else
                    m_LocationID = Value
                    DirtyFields("LocationID") = "LocationID"
                    AssignmentParams("@param_LocationID") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Free text, independent of LocationID. SubLocation can be set before or without LocationID,
    ''' and neither property checks the other.
    ''' </summary>
    Public Property SubLocation() As String
        Get
            If Not IsAffected Then
                Return m_SubLocation
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SubLocation") Then
                    Throw New ExpressionFoundException("SubLocation")
                Else
                    m_SubLocation = Value
                    DirtyFields("SubLocation") = "SubLocation"
                    AssignmentParams("@param_SubLocation") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stock, like TemporaryStock, FreeStock and DiscountStock, accepts negative and fractional
    ''' quantities. Nothing here keeps these quantities consistent with one another.
    ''' </summary>
    Public Property Stock() As Double
        Get
            ' Returns whichever value was written last, by the setter or by a load. The getter
            ' cannot tell which of the two supplied it.
            If Not IsAffected Then
                Return m_Stock
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Stock") Then
                    ' For example, with "@param_Stock" in ExpressionParams and m_Stock at 40,
                    ' setting Stock to 5 throws here. Stock still reads 40, and nothing new is
                    ' recorded.
                    Throw New ExpressionFoundException("Stock")
                Else
                    m_Stock = Value
                    DirtyFields("Stock") = "Stock"
                    AssignmentParams("@param_Stock") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Recorded separately from Stock. Setting Stock to 10 leaves TemporaryStock untouched, and
    ''' setting TemporaryStock leaves Stock untouched.
    ''' </summary>
    Public Property TemporaryStock() As Double
        Get
            If Not IsAffected Then
                Return m_TemporaryStock
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TemporaryStock") Then
                    Throw New ExpressionFoundException("TemporaryStock")
                Else
                    m_TemporaryStock = Value
                    DirtyFields("TemporaryStock") = "TemporaryStock"
                    AssignmentParams("@param_TemporaryStock") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A set marks only "TaxAmount" as dirty. Tax-related value fields such as TaxValueAtCost and
    ''' TaxValueAtSale stay unrecorded unless they are set themselves.
    ''' </summary>
    Public Property TaxAmount() As Double
        Get
            If Not IsAffected Then
                Return m_TaxAmount
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TaxAmount") Then
                    Throw New ExpressionFoundException("TaxAmount")
                Else
                    m_TaxAmount = Value
                    DirtyFields("TaxAmount") = "TaxAmount"
                    AssignmentParams("@param_TaxAmount") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' SurchargeBeforeTax and SurchargeAfterTax are two separate Doubles. Neither property applies
    ''' any order of calculation; each just stores and records the number it is given.
    ''' </summary>
    Public Property SurchargeBeforeTax() As Double
        Get
            If Not IsAffected Then
                Return m_SurchargeBeforeTax
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SurchargeBeforeTax") Then
                    Throw New ExpressionFoundException("SurchargeBeforeTax")
                Else
                    m_SurchargeBeforeTax = Value
                    DirtyFields("SurchargeBeforeTax") = "SurchargeBeforeTax"
                    AssignmentParams("@param_SurchargeBeforeTax") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    Public Property SurchargeAfterTax() As Double
        Get
            If Not IsAffected Then
                Return m_SurchargeAfterTax
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SurchargeAfterTax") Then
                    Throw New ExpressionFoundException("SurchargeAfterTax")
                Else
                    m_SurchargeAfterTax = Value
                    DirtyFields("SurchargeAfterTax") = "SurchargeAfterTax"
                    AssignmentParams("@param_SurchargeAfterTax") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ItemCost is stored as given, including 0 or a negative amount, and is never compared with
    ''' PurchasePrice here.
    ''' </summary>
    Public Property ItemCost() As Double
        Get
            If Not IsAffected Then
                Return m_ItemCost
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ItemCost") Then
                    Throw New ExpressionFoundException("ItemCost")
                Else
                    m_ItemCost = Value
                    DirtyFields("ItemCost") = "ItemCost"
                    AssignmentParams("@param_ItemCost") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Margin, like every Double here, returns NaN if NaN was stored. A NaN never equals anything,
    ''' itself included, so a caller testing Margin = Margin gets False.
    ''' </summary>
    Public Property Margin() As Double
        Get
            If Not IsAffected Then
                Return m_Margin
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Margin") Then
                    Throw New ExpressionFoundException("Margin")
                Else
                    m_Margin = Value
                    DirtyFields("Margin") = "Margin"
                    AssignmentParams("@param_Margin") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    Public Property GRNSeries() As String
        Get
            If Not IsAffected Then
                Return m_GRNSeries
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GRNSeries") Then
                    Throw New ExpressionFoundException("GRNSeries")
                Else
                    m_GRNSeries = Value
                    DirtyFields("GRNSeries") = "GRNSeries"
                    AssignmentParams("@param_GRNSeries") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' GRNNumber takes any Integer, so 0 and negative numbers pass. Nothing here checks it against
    ''' LastGRNNumber either.
    ''' </summary>
    Public Property GRNNumber() As Integer
        Get
            If Not IsAffected Then
                Return m_GRNNumber
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GRNNumber") Then
                    Throw New ExpressionFoundException("GRNNumber")
                Else
                    m_GRNNumber = Value
                    DirtyFields("GRNNumber") = "GRNNumber"
                    AssignmentParams("@param_GRNNumber") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' GRNDate is a real Date, unlike InvoiceDate, so comparisons on it follow calendar order and
    ''' not text order.
    ''' </summary>
    Public Property GRNDate() As Date
        Get
            If Not IsAffected Then
                Return m_GRNDate
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GRNDate") Then
                    Throw New ExpressionFoundException("GRNDate")
                Else
                    m_GRNDate = Value
                    DirtyFields("GRNDate") = "GRNDate"
                    AssignmentParams("@param_GRNDate") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' SupplierCode is a String, although ProductCode and the tax codes are Integers. A code such
    ''' as "0042" is kept with its zeros.
    ''' </summary>
    Public Property SupplierCode() As String
        Get
            If Not IsAffected Then
                Return m_SupplierCode
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SupplierCode") Then
                    Throw New ExpressionFoundException("SupplierCode")
                Else
                    m_SupplierCode = Value
                    DirtyFields("SupplierCode") = "SupplierCode"
                    AssignmentParams("@param_SupplierCode") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' InvoiceNumber and InvoiceDate are both Strings and are set and recorded separately. Neither
    ''' checks the other.
    ''' </summary>
    Public Property InvoiceNumber() As String
        Get
            If Not IsAffected Then
                Return m_InvoiceNumber
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_InvoiceNumber") Then
                    Throw New ExpressionFoundException("InvoiceNumber")
                Else
                    m_InvoiceNumber = Value
                    DirtyFields("InvoiceNumber") = "InvoiceNumber"
                    AssignmentParams("@param_InvoiceNumber") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Takes any text, since the field is a String. A value that is not a date is stored and
    ''' recorded the same as a valid one.
    ''' </summary>
    Public Property InvoiceDate() As String
        Get
            ' The getter returns the text as held. A caller that needs a Date must convert it, and
            ' that conversion can fail for text that is not a date.
            If Not IsAffected Then
                Return m_InvoiceDate
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_InvoiceDate") Then
                    Throw New ExpressionFoundException("InvoiceDate")
                Else
                    ' No parsing happens here. Two values that mean the same day but are written
                    ' in different formats are kept as two different strings and recorded as
                    ' given.
                    m_InvoiceDate = Value
                    DirtyFields("InvoiceDate") = "InvoiceDate"
                    AssignmentParams("@param_InvoiceDate") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Boolean properties are recorded even when set to the value they already hold, exactly like
    ''' the other types. Setting False on a fresh object still marks the property dirty.
    ''' </summary>
    Public Property ConsumerOffer() As Boolean
        Get
            ' Reading ConsumerOffer does not look at OfferDescription. The flag can read True
            ' while the description is Nothing, and the reverse.
            If Not IsAffected Then
                Return m_ConsumerOffer
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ConsumerOffer") Then
                    Throw New ExpressionFoundException("ConsumerOffer")
                Else
                    m_ConsumerOffer = Value
                    DirtyFields("ConsumerOffer") = "ConsumerOffer"
                    ' Recorded as a Boolean, so AssignmentParams holds True or False for this
                    ' property and not a number.
                    AssignmentParams("@param_ConsumerOffer") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    Public Property OfferDescription() As String
        Get
            If Not IsAffected Then
                Return m_OfferDescription
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OfferDescription") Then
                    Throw New ExpressionFoundException("OfferDescription")
                Else
                    m_OfferDescription = Value
                    DirtyFields("OfferDescription") = "OfferDescription"
                    AssignmentParams("@param_OfferDescription") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Setting IsActive to False is a change like any other. It marks "IsActive" dirty and records
    ''' False, and it does not stop later reads or sets on this object.
    ''' </summary>
    Public Property IsActive() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsActive
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsActive") Then
                    Throw New ExpressionFoundException("IsActive")
                Else
                    m_IsActive = Value
                    DirtyFields("IsActive") = "IsActive"
                    AssignmentParams("@param_IsActive") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    Public Property LastReceiveDate() As Date
        Get
            If Not IsAffected Then
                Return m_LastReceiveDate
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastReceiveDate") Then
                    Throw New ExpressionFoundException("LastReceiveDate")
                Else
                    m_LastReceiveDate = Value
                    DirtyFields("LastReceiveDate") = "LastReceiveDate"
                    AssignmentParams("@param_LastReceiveDate") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' LastSaleDate is stored as given, the default Date value included. Setting it does not change
    ''' LastReceiveDate or any stock figure.
    ''' </summary>
    Public Property LastSaleDate() As Date
        Get
            If Not IsAffected Then
                Return m_LastSaleDate
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastSaleDate") Then
                    Throw New ExpressionFoundException("LastSaleDate")
                Else
                    m_LastSaleDate = Value
                    DirtyFields("LastSaleDate") = "LastSaleDate"
                    AssignmentParams("@param_LastSaleDate") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    Public Property FirstReceivedDate() As Date
        Get
            If Not IsAffected Then
                Return m_FirstReceivedDate
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FirstReceivedDate") Then
                    Throw New ExpressionFoundException("FirstReceivedDate")
                Else
                    m_FirstReceivedDate = Value
                    DirtyFields("FirstReceivedDate") = "FirstReceivedDate"
                    AssignmentParams("@param_FirstReceivedDate") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    Public Property FirstSoldDate() As Date
        Get
            If Not IsAffected Then
                Return m_FirstSoldDate
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FirstSoldDate") Then
                    Throw New ExpressionFoundException("FirstSoldDate")
                Else
                    m_FirstSoldDate = Value
                    DirtyFields("FirstSoldDate") = "FirstSoldDate"
                    AssignmentParams("@param_FirstSoldDate") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' CreatedDate can be set like any other property. This class does not make it read-only after
    ''' a load.
    ''' </summary>
    Public Property CreatedDate() As Date
        Get
            If Not IsAffected Then
                Return m_CreatedDate
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedDate") Then
                    Throw New ExpressionFoundException("CreatedDate")
                Else
                    m_CreatedDate = Value
                    DirtyFields("CreatedDate") = "CreatedDate"
                    AssignmentParams("@param_CreatedDate") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    Public Property ModifiedDate() As Date
        Get
            If Not IsAffected Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = Value
                    DirtyFields("ModifiedDate") = "ModifiedDate"
                    AssignmentParams("@param_ModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' FreeStock and DiscountStock can be set without touching Stock. After setting FreeStock to 3,
    ''' the Stock property still reads its earlier value.
    ''' </summary>
    Public Property FreeStock() As Double
        Get
            If Not IsAffected Then
                Return m_FreeStock
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeStock") Then
                    Throw New ExpressionFoundException("FreeStock")
                Else
                    m_FreeStock = Value
                    DirtyFields("FreeStock") = "FreeStock"
                    AssignmentParams("@param_FreeStock") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    Public Property DiscountStock() As Double
        Get
            If Not IsAffected Then
                Return m_DiscountStock
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DiscountStock") Then
                    Throw New ExpressionFoundException("DiscountStock")
                Else
                    m_DiscountStock = Value
                    DirtyFields("DiscountStock") = "DiscountStock"
                    AssignmentParams("@param_DiscountStock") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer setters accept any Integer, including 0 and negative values. Nothing in this class
    ''' treats BatchID or any other field as a key or checks it for uniqueness.
    ''' </summary>
    Public Property BatchID() As Integer
        Get
            ' BatchID passes through the same IsAffected check as the others, so it cannot be read
            ' to identify the row once IsAffected is True.
            If Not IsAffected Then
                Return m_BatchID
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchID") Then
                    Throw New ExpressionFoundException("BatchID")
                Else
                    m_BatchID = Value
                    DirtyFields("BatchID") = "BatchID"
                    AssignmentParams("@param_BatchID") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' GrossValueAtCost marks only its own name dirty. The tax and net values at cost are recorded
    ''' only if they are set as well.
    ''' </summary>
    Public Property GrossValueAtCost() As Double
        Get
            If Not IsAffected Then
                Return m_GrossValueAtCost
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GrossValueAtCost") Then
                    Throw New ExpressionFoundException("GrossValueAtCost")
                Else
                    m_GrossValueAtCost = Value
                    DirtyFields("GrossValueAtCost") = "GrossValueAtCost"
                    AssignmentParams("@param_GrossValueAtCost") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    Public Property TaxValueAtCost() As Double
        Get
            If Not IsAffected Then
                Return m_TaxValueAtCost
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TaxValueAtCost") Then
                    Throw New ExpressionFoundException("TaxValueAtCost")
                Else
                    m_TaxValueAtCost = Value
                    DirtyFields("TaxValueAtCost") = "TaxValueAtCost"
                    AssignmentParams("@param_TaxValueAtCost") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    Public Property NetValueAtCost() As Double
        Get
            If Not IsAffected Then
                Return m_NetValueAtCost
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_NetValueAtCost") Then
                    Throw New ExpressionFoundException("NetValueAtCost")
                Else
                    m_NetValueAtCost = Value
                    DirtyFields("NetValueAtCost") = "NetValueAtCost"
                    AssignmentParams("@param_NetValueAtCost") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    Public Property GrossValueAtSale() As Double
        Get
            If Not IsAffected Then
                Return m_GrossValueAtSale
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GrossValueAtSale") Then
                    Throw New ExpressionFoundException("GrossValueAtSale")
                Else
                    m_GrossValueAtSale = Value
                    DirtyFields("GrossValueAtSale") = "GrossValueAtSale"
                    AssignmentParams("@param_GrossValueAtSale") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    Public Property TaxValueAtSale() As Double
        Get
            If Not IsAffected Then
                Return m_TaxValueAtSale
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TaxValueAtSale") Then
                    Throw New ExpressionFoundException("TaxValueAtSale")
                Else
                    m_TaxValueAtSale = Value
                    DirtyFields("TaxValueAtSale") = "TaxValueAtSale"
                    AssignmentParams("@param_TaxValueAtSale") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    Public Property NetValueAtSale() As Double
        Get
            If Not IsAffected Then
                Return m_NetValueAtSale
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_NetValueAtSale") Then
                    Throw New ExpressionFoundException("NetValueAtSale")
                Else
                    m_NetValueAtSale = Value
                    DirtyFields("NetValueAtSale") = "NetValueAtSale"
                    AssignmentParams("@param_NetValueAtSale") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' CSTvalueAtCost is a separate Double from TaxValueAtCost. Setting one neither changes nor
    ''' records the other.
    ''' </summary>
    Public Property CSTvalueAtCost() As Double
        Get
            If Not IsAffected Then
                Return m_CSTvalueAtCost
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CSTvalueAtCost") Then
                    Throw New ExpressionFoundException("CSTvalueAtCost")
                Else
                    m_CSTvalueAtCost = Value
                    DirtyFields("CSTvalueAtCost") = "CSTvalueAtCost"
                    AssignmentParams("@param_CSTvalueAtCost") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' MarginPercentageOnCost and MarginPercentageOnSale are not computed from Margin. Setting
    ''' Margin leaves both percentages as they were.
    ''' </summary>
    Public Property MarginPercentageOnCost() As Double
        Get
            If Not IsAffected Then
                Return m_MarginPercentageOnCost
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MarginPercentageOnCost") Then
                    Throw New ExpressionFoundException("MarginPercentageOnCost")
                Else
                    m_MarginPercentageOnCost = Value
                    DirtyFields("MarginPercentageOnCost") = "MarginPercentageOnCost"
                    AssignmentParams("@param_MarginPercentageOnCost") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    Public Property MarginPercentageOnSale() As Double
        Get
            If Not IsAffected Then
                Return m_MarginPercentageOnSale
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MarginPercentageOnSale") Then
                    Throw New ExpressionFoundException("MarginPercentageOnSale")
                Else
                    m_MarginPercentageOnSale = Value
                    DirtyFields("MarginPercentageOnSale") = "MarginPercentageOnSale"
                    AssignmentParams("@param_MarginPercentageOnSale") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' LastGRNNumber is its own field. Setting GRNNumber does not copy the value here.
    ''' </summary>
    Public Property LastGRNNumber() As Integer
        Get
            If Not IsAffected Then
                Return m_LastGRNNumber
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastGRNNumber") Then
                    Throw New ExpressionFoundException("LastGRNNumber")
                Else
                    m_LastGRNNumber = Value
                    DirtyFields("LastGRNNumber") = "LastGRNNumber"
                    AssignmentParams("@param_LastGRNNumber") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    Public Property LastGRNSeries() As String
        Get
            If Not IsAffected Then
                Return m_LastGRNSeries
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastGRNSeries") Then
                    Throw New ExpressionFoundException("LastGRNSeries")
                Else
                    m_LastGRNSeries = Value
                    DirtyFields("LastGRNSeries") = "LastGRNSeries"
                    AssignmentParams("@param_LastGRNSeries") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' TransferInDate is stored even when TransferInSeries and TransferInNumber are left unset. The
    ''' three carry no link to each other here.
    ''' </summary>
    Public Property TransferInDate() As Date
        Get
            If Not IsAffected Then
                Return m_TransferInDate
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransferInDate") Then
                    Throw New ExpressionFoundException("TransferInDate")
                Else
                    m_TransferInDate = Value
                    DirtyFields("TransferInDate") = "TransferInDate"
                    AssignmentParams("@param_TransferInDate") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    Public Property TransferInSeries() As String
        Get
            If Not IsAffected Then
                Return m_TransferInSeries
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransferInSeries") Then
                    Throw New ExpressionFoundException("TransferInSeries")
                Else
                    m_TransferInSeries = Value
                    DirtyFields("TransferInSeries") = "TransferInSeries"
                    AssignmentParams("@param_TransferInSeries") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    Public Property TransferInNumber() As Integer
        Get
            If Not IsAffected Then
                Return m_TransferInNumber
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransferInNumber") Then
                    Throw New ExpressionFoundException("TransferInNumber")
                Else
                    m_TransferInNumber = Value
                    DirtyFields("TransferInNumber") = "TransferInNumber"
                    AssignmentParams("@param_TransferInNumber") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    Public Property LastAccessedDate() As Date
        Get
            If Not IsAffected Then
                Return m_LastAccessedDate
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastAccessedDate") Then
                    Throw New ExpressionFoundException("LastAccessedDate")
                Else
                    m_LastAccessedDate = Value
                    DirtyFields("LastAccessedDate") = "LastAccessedDate"
                    AssignmentParams("@param_LastAccessedDate") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    Public Property Attribute1() As String
        Get
            If Not IsAffected Then
                Return m_Attribute1
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Attribute1") Then
                    Throw New ExpressionFoundException("Attribute1")
                Else
                    m_Attribute1 = Value
                    DirtyFields("Attribute1") = "Attribute1"
                    AssignmentParams("@param_Attribute1") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    Public Property Attribute2() As String
        Get
            If Not IsAffected Then
                Return m_Attribute2
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Attribute2") Then
                    Throw New ExpressionFoundException("Attribute2")
                Else
                    m_Attribute2 = Value
                    DirtyFields("Attribute2") = "Attribute2"
                    AssignmentParams("@param_Attribute2") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    Public Property Attribute3() As String
        Get
            If Not IsAffected Then
                Return m_Attribute3
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Attribute3") Then
                    Throw New ExpressionFoundException("Attribute3")
                Else
                    m_Attribute3 = Value
                    DirtyFields("Attribute3") = "Attribute3"
                    AssignmentParams("@param_Attribute3") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    Public Property Attribute4() As String
        Get
            If Not IsAffected Then
                Return m_Attribute4
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Attribute4") Then
                    Throw New ExpressionFoundException("Attribute4")
                Else
                    m_Attribute4 = Value
                    DirtyFields("Attribute4") = "Attribute4"
                    AssignmentParams("@param_Attribute4") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    Public Property Attribute5() As String
        Get
            If Not IsAffected Then
                Return m_Attribute5
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Attribute5") Then
                    Throw New ExpressionFoundException("Attribute5")
                Else
                    m_Attribute5 = Value
                    DirtyFields("Attribute5") = "Attribute5"
                    AssignmentParams("@param_Attribute5") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Held as text and set independently of BatchID. This class does not keep the two in step.
    ''' </summary>
    Public Property AlphaBatchID() As String
        Get
            ' Returns the text form only. A caller that needs a number must convert it, and text
            ' such as "A12" will not convert.
            If Not IsAffected Then
                Return m_AlphaBatchID
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AlphaBatchID") Then
                    Throw New ExpressionFoundException("AlphaBatchID")
                Else
                    m_AlphaBatchID = Value
                    DirtyFields("AlphaBatchID") = "AlphaBatchID"
                    AssignmentParams("@param_AlphaBatchID") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' RefTransferOutDate can be set without the series or number. Each of the three records only
    ''' its own entry.
    ''' </summary>
    Public Property RefTransferOutDate() As Date
        Get
            If Not IsAffected Then
                Return m_RefTransferOutDate
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RefTransferOutDate") Then
                    Throw New ExpressionFoundException("RefTransferOutDate")
                Else
                    m_RefTransferOutDate = Value
                    DirtyFields("RefTransferOutDate") = "RefTransferOutDate"
                    AssignmentParams("@param_RefTransferOutDate") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    Public Property RefTransferOutSeries() As String
        Get
            If Not IsAffected Then
                Return m_RefTransferOutSeries
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RefTransferOutSeries") Then
                    Throw New ExpressionFoundException("RefTransferOutSeries")
                Else
                    m_RefTransferOutSeries = Value
                    DirtyFields("RefTransferOutSeries") = "RefTransferOutSeries"
                    AssignmentParams("@param_RefTransferOutSeries") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    Public Property RefTransferOutNumber() As Integer
        Get
            If Not IsAffected Then
                Return m_RefTransferOutNumber
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RefTransferOutNumber") Then
                    Throw New ExpressionFoundException("RefTransferOutNumber")
                Else
                    m_RefTransferOutNumber = Value
                    DirtyFields("RefTransferOutNumber") = "RefTransferOutNumber"
                    AssignmentParams("@param_RefTransferOutNumber") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    Public Property ManufacturedDate() As Date
        Get
            If Not IsAffected Then
                Return m_ManufacturedDate
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ManufacturedDate") Then
                    Throw New ExpressionFoundException("ManufacturedDate")
                Else
                    m_ManufacturedDate = Value
                    DirtyFields("ManufacturedDate") = "ManufacturedDate"
                    AssignmentParams("@param_ManufacturedDate") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ProductionCentreCode is an Integer code, and 0 passes the checks like any other number.
    ''' </summary>
    Public Property ProductionCentreCode() As Integer
        Get
            If Not IsAffected Then
                Return m_ProductionCentreCode
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductionCentreCode") Then
                    Throw New ExpressionFoundException("ProductionCentreCode")
                Else
                    m_ProductionCentreCode = Value
                    DirtyFields("ProductionCentreCode") = "ProductionCentreCode"
                    AssignmentParams("@param_ProductionCentreCode") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    Public Property IssueDate() As Date
        Get
            If Not IsAffected Then
                Return m_IssueDate
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IssueDate") Then
                    Throw New ExpressionFoundException("IssueDate")
                Else
                    m_IssueDate = Value
                    DirtyFields("IssueDate") = "IssueDate"
                    AssignmentParams("@param_IssueDate") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    Public Property IssueSeries() As String
        Get
            If Not IsAffected Then
                Return m_IssueSeries
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IssueSeries") Then
                    Throw New ExpressionFoundException("IssueSeries")
                Else
                    m_IssueSeries = Value
                    DirtyFields("IssueSeries") = "IssueSeries"
                    AssignmentParams("@param_IssueSeries") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    Public Property IssueNumber() As Integer
        Get
            If Not IsAffected Then
                Return m_IssueNumber
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IssueNumber") Then
                    Throw New ExpressionFoundException("IssueNumber")
                Else
                    m_IssueNumber = Value
                    DirtyFields("IssueNumber") = "IssueNumber"
                    AssignmentParams("@param_IssueNumber") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    Public Property ReceiptFromProductionCentreCode() As Integer
        Get
            If Not IsAffected Then
                Return m_ReceiptFromProductionCentreCode
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReceiptFromProductionCentreCode") Then
                    Throw New ExpressionFoundException("ReceiptFromProductionCentreCode")
                Else
                    m_ReceiptFromProductionCentreCode = Value
                    DirtyFields("ReceiptFromProductionCentreCode") = "ReceiptFromProductionCentreCode"
                    AssignmentParams("@param_ReceiptFromProductionCentreCode") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    Public Property ReceiptDate() As Date
        Get
            If Not IsAffected Then
                Return m_ReceiptDate
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReceiptDate") Then
                    Throw New ExpressionFoundException("ReceiptDate")
                Else
                    m_ReceiptDate = Value
                    DirtyFields("ReceiptDate") = "ReceiptDate"
                    AssignmentParams("@param_ReceiptDate") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    Public Property ReceiptSeries() As String
        Get
            If Not IsAffected Then
                Return m_ReceiptSeries
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReceiptSeries") Then
                    Throw New ExpressionFoundException("ReceiptSeries")
                Else
                    m_ReceiptSeries = Value
                    DirtyFields("ReceiptSeries") = "ReceiptSeries"
                    AssignmentParams("@param_ReceiptSeries") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ReceiptNumber is the last property, and its column is the last one the load reads. A load
    ''' that fails at any earlier column leaves this value as it was.
    ''' </summary>
    Public Property ReceiptNumber() As Integer
        Get
            If Not IsAffected Then
                Return m_ReceiptNumber
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReceiptNumber") Then
                    Throw New ExpressionFoundException("ReceiptNumber")
                Else
                    m_ReceiptNumber = Value
                    DirtyFields("ReceiptNumber") = "ReceiptNumber"
                    AssignmentParams("@param_ReceiptNumber") = Value
                End If
            Else
                Throw New NoCurrentPCBatchException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Table is assigned only after the base constructor has returned. Anything the base
    ''' constructor does that reads Table runs before it names "PCBatches". Transaction defaults to
    ''' Nothing and is passed on unchanged.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        ' In Visual Basic a call to MyBase.New must be the first statement of a constructor. That
        ' is why Table can be given "PCBatches" only after the base class has finished its own
        ' setup.
        MyBase.New(Connection, Transaction)
        ' This name must match the table whose columns SetFieldValuesToFieldMembers reads. It is
        ' also the name reported when a column is missing.
        Me.Table = "PCBatches"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired are passed to the base constructor unchanged, with
    ''' no checks here. IsLockRequired defaults to False.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' The four arguments go straight to the matching base constructor. What Condition means
        ' and how IsLockRequired is used are decided there, not in this class.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Set after the base constructor, as in the other constructor. Work done during base
        ' construction sees Table before it holds "PCBatches".
        Me.Table = "PCBatches"

    End Sub

    ''' <summary>
    ''' Copies the current row of the reader into the backing fields. It writes the m_ fields
    ''' directly, not through the properties. As a result, loading never adds entries to DirtyFields
    ''' or AssignmentParams and never trips the IsAffected or expression checks. A later write-back
    ''' sees only the properties set after the load as changed. The reader must already be
    ''' positioned on a row when this is called. The method is Overridable, so a derived class can
    ''' replace or extend the mapping.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        ' The whole load is one Try block, so the first column that fails stops it and the columns
        ' after it are not read. Fields assigned before the failing column keep their new values,
        ' and the rest keep what they held before. The object is then left holding a mix of old
        ' and new values.
        Try
            ' A NULL column leaves its field untouched rather than resetting it. On a fresh object
            ' a NULL therefore reads back as the type default: 0, False, Nothing or the default
            ' Date value. If the same instance is loaded again, a NULL keeps the value from the
            ' earlier row. Through these properties a NULL cannot be told apart from a stored
            ' zero, False or empty value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
                ' GetValue returns Object, and the assignment relies on Visual Basic's implicit
                ' conversion to the field's type. For Integer fields a fractional column value is
                ' rounded to the nearest even number rather than truncated. For example, 2.5
                ' becomes 2 and 3.5 becomes 4. A value outside the Integer range throws and ends
                ' the load through the general Catch below.
                m_ProductCode = Reader.GetValue(Reader.GetOrdinal("ProductCode"))
            End If
            ' Each column is looked up by name twice, once for IsDBNull and once for GetValue.
            ' Because the lookup is by name, the order of columns in the query does not matter.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchCode")) Then
                m_BatchCode = Reader.GetValue(Reader.GetOrdinal("BatchCode"))
            End If
            ' Columns in the result set that are not named here are never read. A query that
            ' returns extra columns still loads without error.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchDescription")) Then
                m_BatchDescription = Reader.GetValue(Reader.GetOrdinal("BatchDescription"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryDate")) Then
                ' Date fields need a column value convertible to Date. If the column holds text,
                ' it is parsed by the runtime's conversion using the current culture. The same
                ' text can then give a different date, or fail to convert, under different
                ' regional settings.
                m_ExpiryDate = Reader.GetValue(Reader.GetOrdinal("ExpiryDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice")) Then
                ' Double fields take the nearest Double to the column value. A decimal column
                ' value such as 0.1 is held only approximately. Sums of several such fields may
                ' differ from the database's exact figure in the last digits.
                m_PurchasePrice = Reader.GetValue(Reader.GetOrdinal("PurchasePrice"))
            End If
            ' A PurchaseUnit column holding an integer such as 12 loads as the Double 12 exactly,
            ' since whole numbers of that size are held in a Double without error.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseUnit")) Then
                m_PurchaseUnit = Reader.GetValue(Reader.GetOrdinal("PurchaseUnit"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then
                m_MRP = Reader.GetValue(Reader.GetOrdinal("MRP"))
            End If
            ' A text value such as "5" converts to the Integer 5. Text such as "A5" fails to
            ' convert and ends the load through the general Catch.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxCode")) Then
                m_PurchaseTaxCode = Reader.GetValue(Reader.GetOrdinal("PurchaseTaxCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalePrice")) Then
                m_SalePrice = Reader.GetValue(Reader.GetOrdinal("SalePrice"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SaleUnit")) Then
                m_SaleUnit = Reader.GetValue(Reader.GetOrdinal("SaleUnit"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesTaxCode")) Then
                m_SalesTaxCode = Reader.GetValue(Reader.GetOrdinal("SalesTaxCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LocationID")) Then
                m_LocationID = Reader.GetValue(Reader.GetOrdinal("LocationID"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SubLocation")) Then
                ' String fields take the text form of whatever the column holds. A numeric column
                ' therefore loads without error, as its digits.
                m_SubLocation = Reader.GetValue(Reader.GetOrdinal("SubLocation"))
            End If
            ' Stock loads with no check on sign or size. A negative count such as -3 in the column
            ' reads back as -3.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Stock")) Then
                m_Stock = Reader.GetValue(Reader.GetOrdinal("Stock"))
            End If
            ' TemporaryStock is read from its own column right after Stock. A NULL there keeps the
            ' earlier TemporaryStock, even when Stock was just replaced from this row.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TemporaryStock")) Then
                m_TemporaryStock = Reader.GetValue(Reader.GetOrdinal("TemporaryStock"))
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
            ' A Margin column holding text such as "12.5" is parsed using the current culture's
            ' decimal separator. Under a culture that uses a comma, the same text can fail to
            ' convert or give a different number.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Margin")) Then
                m_Margin = Reader.GetValue(Reader.GetOrdinal("Margin"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GRNSeries")) Then
                m_GRNSeries = Reader.GetValue(Reader.GetOrdinal("GRNSeries"))
            End If
            ' GRNNumber follows GRNSeries in the load. If converting GRNNumber fails, GRNSeries
            ' already holds this row's value, and GRNDate still holds its earlier value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("GRNNumber")) Then
                m_GRNNumber = Reader.GetValue(Reader.GetOrdinal("GRNNumber"))
            End If
            ' A date and time column arrives as a DateTime and is stored as it is, time part
            ' included. No time zone conversion is made here.
            If Not Reader.IsDBNull(Reader.GetOrdinal("GRNDate")) Then
                m_GRNDate = Reader.GetValue(Reader.GetOrdinal("GRNDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
                m_SupplierCode = Reader.GetValue(Reader.GetOrdinal("SupplierCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceNumber")) Then
                m_InvoiceNumber = Reader.GetValue(Reader.GetOrdinal("InvoiceNumber"))
            End If
            ' When this column holds a date value, its text form follows the current culture's
            ' date format. The same row can give different strings on machines with different
            ' regional settings, and those strings then compare differently as text.
            If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceDate")) Then
                ' InvoiceDate is read into a String field, unlike every other date in this row.
                ' Whatever the column holds is converted to text by the runtime. No date parsing
                ' or validation happens in this class, so the text is kept exactly as converted.
                m_InvoiceDate = Reader.GetValue(Reader.GetOrdinal("InvoiceDate"))
            End If
            ' Following the load order, if conversion fails here, every column from ProductCode
            ' through InvoiceDate already holds this row's values. OfferDescription and every
            ' field after it still hold what they had before.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ConsumerOffer")) Then
                ' Boolean fields read a numeric column as False only when it is zero. Any other
                ' number, for example 5, reads as True.
                m_ConsumerOffer = Reader.GetValue(Reader.GetOrdinal("ConsumerOffer"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OfferDescription")) Then
                m_OfferDescription = Reader.GetValue(Reader.GetOrdinal("OfferDescription"))
            End If
            ' IsActive loads by the same Boolean conversion as ConsumerOffer. A bit column gives
            ' True or False directly.
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then
                m_IsActive = Reader.GetValue(Reader.GetOrdinal("IsActive"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastReceiveDate")) Then
                m_LastReceiveDate = Reader.GetValue(Reader.GetOrdinal("LastReceiveDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastSaleDate")) Then
                m_LastSaleDate = Reader.GetValue(Reader.GetOrdinal("LastSaleDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FirstReceivedDate")) Then
                m_FirstReceivedDate = Reader.GetValue(Reader.GetOrdinal("FirstReceivedDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FirstSoldDate")) Then
                m_FirstSoldDate = Reader.GetValue(Reader.GetOrdinal("FirstSoldDate"))
            End If
            ' CreatedDate and ModifiedDate are loaded like any other column. The load does not
            ' stamp them with the current time.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedDate")) Then
                m_CreatedDate = Reader.GetValue(Reader.GetOrdinal("CreatedDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStock")) Then
                m_FreeStock = Reader.GetValue(Reader.GetOrdinal("FreeStock"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountStock")) Then
                m_DiscountStock = Reader.GetValue(Reader.GetOrdinal("DiscountStock"))
            End If
            ' BatchID is only read as data here. The load does not use it to find or check the
            ' row; it copies whatever the current reader row holds.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchID")) Then
                m_BatchID = Reader.GetValue(Reader.GetOrdinal("BatchID"))
            End If
            ' The six value columns, from GrossValueAtCost to NetValueAtSale, are read one after
            ' another with no arithmetic between them.
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrossValueAtCost")) Then
                m_GrossValueAtCost = Reader.GetValue(Reader.GetOrdinal("GrossValueAtCost"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxValueAtCost")) Then
                m_TaxValueAtCost = Reader.GetValue(Reader.GetOrdinal("TaxValueAtCost"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("NetValueAtCost")) Then
                m_NetValueAtCost = Reader.GetValue(Reader.GetOrdinal("NetValueAtCost"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrossValueAtSale")) Then
                m_GrossValueAtSale = Reader.GetValue(Reader.GetOrdinal("GrossValueAtSale"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxValueAtSale")) Then
                m_TaxValueAtSale = Reader.GetValue(Reader.GetOrdinal("TaxValueAtSale"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("NetValueAtSale")) Then
                m_NetValueAtSale = Reader.GetValue(Reader.GetOrdinal("NetValueAtSale"))
            End If
            ' Read from the column named "CSTvalueAtCost". A result set that names it differently
            ' fails at GetOrdinal and ends the load through the IndexOutOfRangeException handler.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CSTvalueAtCost")) Then
                m_CSTvalueAtCost = Reader.GetValue(Reader.GetOrdinal("CSTvalueAtCost"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MarginPercentageOnCost")) Then
                m_MarginPercentageOnCost = Reader.GetValue(Reader.GetOrdinal("MarginPercentageOnCost"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MarginPercentageOnSale")) Then
                m_MarginPercentageOnSale = Reader.GetValue(Reader.GetOrdinal("MarginPercentageOnSale"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastGRNNumber")) Then
                m_LastGRNNumber = Reader.GetValue(Reader.GetOrdinal("LastGRNNumber"))
            End If
            ' LastGRNSeries loads next to LastGRNNumber but from a separate column. A NULL in one
            ' does not affect the other.
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastGRNSeries")) Then
                m_LastGRNSeries = Reader.GetValue(Reader.GetOrdinal("LastGRNSeries"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransferInDate")) Then
                m_TransferInDate = Reader.GetValue(Reader.GetOrdinal("TransferInDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransferInSeries")) Then
                m_TransferInSeries = Reader.GetValue(Reader.GetOrdinal("TransferInSeries"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransferInNumber")) Then
                m_TransferInNumber = Reader.GetValue(Reader.GetOrdinal("TransferInNumber"))
            End If
            ' Loaded like the other dates. The load sets this field from the row and does not
            ' replace it with the time of loading.
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastAccessedDate")) Then
                m_LastAccessedDate = Reader.GetValue(Reader.GetOrdinal("LastAccessedDate"))
            End If
            ' The five attribute columns are read in order, Attribute1 to Attribute5. A NULL
            ' leaves just that one slot unchanged.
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
                m_AlphaBatchID = Reader.GetValue(Reader.GetOrdinal("AlphaBatchID"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RefTransferOutDate")) Then
                m_RefTransferOutDate = Reader.GetValue(Reader.GetOrdinal("RefTransferOutDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RefTransferOutSeries")) Then
                m_RefTransferOutSeries = Reader.GetValue(Reader.GetOrdinal("RefTransferOutSeries"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RefTransferOutNumber")) Then
                m_RefTransferOutNumber = Reader.GetValue(Reader.GetOrdinal("RefTransferOutNumber"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ManufacturedDate")) Then
                m_ManufacturedDate = Reader.GetValue(Reader.GetOrdinal("ManufacturedDate"))
            End If
            ' ProductionCentreCode and ReceiptFromProductionCentreCode come from separate columns.
            ' A NULL in one leaves only that field unchanged.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductionCentreCode")) Then
                m_ProductionCentreCode = Reader.GetValue(Reader.GetOrdinal("ProductionCentreCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IssueDate")) Then
                m_IssueDate = Reader.GetValue(Reader.GetOrdinal("IssueDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IssueSeries")) Then
                m_IssueSeries = Reader.GetValue(Reader.GetOrdinal("IssueSeries"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IssueNumber")) Then
                m_IssueNumber = Reader.GetValue(Reader.GetOrdinal("IssueNumber"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReceiptFromProductionCentreCode")) Then
                m_ReceiptFromProductionCentreCode = Reader.GetValue(Reader.GetOrdinal("ReceiptFromProductionCentreCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReceiptDate")) Then
                m_ReceiptDate = Reader.GetValue(Reader.GetOrdinal("ReceiptDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReceiptSeries")) Then
                m_ReceiptSeries = Reader.GetValue(Reader.GetOrdinal("ReceiptSeries"))
            End If
            ' The last column of the load. Reaching the end of the Try block without an exception
            ' means every listed column was found and was either converted or skipped as NULL.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReceiptNumber")) Then
                m_ReceiptNumber = Reader.GetValue(Reader.GetOrdinal("ReceiptNumber"))
            End If
        Catch e As System.IndexOutOfRangeException
            ' The reader is closed before the new exception leaves this method. A caller that
            ' catches the failure therefore gets back a reader that is already closed and cannot
            ' read further rows from it. Anything that needs the reader open must not rely on it
            ' after a failed load.
            Reader.Close()
            ' GetOrdinal throws IndexOutOfRangeException when the result set has no column with
            ' the given name. So a query that leaves out even one of the seventy-one columns read
            ' above fails the whole load here. The exception's own message is spliced between the
            ' two literal parts of the text. Table supplies the table name, which the constructors
            ' set to "PCBatches".
            Throw New System.ApplicationException("The Field " + e.Message + " does not exist in table " + Table)
        Catch e As System.Exception
            ' Every other failure in the load lands here, including conversion errors from the
            ' typed assignments above. For example, an integer column value of 3000000000 read
            ' into an Integer field exceeds 2147483647 and raises an OverflowException. Text that
            ' is not a number, read into a numeric field, raises an InvalidCastException. The
            ' reader is closed the same way before the exception is passed on.
            Reader.Close()
            ' Rethrows the same exception object after closing the reader. The caller sees the
            ' original type, such as OverflowException or InvalidCastException, and not the
            ' ApplicationException used for a missing column.
            Throw e
        End Try

    End Sub

End Class
#End Region 'Generated Class
