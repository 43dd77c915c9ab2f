''' <summary>
''' Holds one row of the MProductSaleInformation table as typed private members, each exposed
''' through a property that works only while IsAffected is False and otherwise throws
''' NoCurrentMProductSaleInformationException. Data comes in through SetFieldValuesToFieldMembers,
''' which copies the reader's current row straight into the members without any change tracking.
''' Data goes out through the setters: each one refuses a field already bound in ExpressionParams,
''' then stores the value and records it in DirtyFields and AssignmentParams. Derived classes create
''' an instance through one of the two protected constructors, which hand the connection, the
''' transaction and, in the second, a condition and lock flag to GenericWrapper, and then set Table.
''' The class is Serializable and no member is marked NonSerialized, so every private member here
''' (numbers, Booleans, Strings and Dates) is part of an instance's serialized state.
''' </summary>
<Serializable()> Public MustInherit Class GenericMProductSaleInformation
    Inherits GenericWrapper
    ''' <summary>
    ''' Values loaded from the reader land directly in these members. When a column is NULL, or the
    ''' row was never loaded, the member keeps its default: 0 for numbers, False for Booleans,
    ''' Nothing for Strings, and midnight on 1 January of year 1 for Dates.
    ''' </summary>
    Private m_SeriesTransID As Integer
    Private m_Terminalnumber As Integer
    Private m_Productcode As Integer
    Private m_Producttype As Integer
    Private m_Schedulecode As Integer
    Private m_Productalternatecodes As String
    Private m_Billnumber As Integer
    Private m_BNumber As String
    Private m_SeriesName As String
    Private m_ID As Integer
    Private m_Transactiondate As Date
    ''' <summary>
    ''' Quantities are binary Double values, so 0.1 plus 0.2 gives 0.30000000000000004 rather than
    ''' 0.3. An exact equality test on summed or multiplied quantities can therefore fail even when
    ''' the decimal figures look equal.
    ''' </summary>
    Private m_Quantity As Double
    Private m_Batchcode As Integer
    Private m_Batchdescription As String
    Private m_Expirydate As Date
    Private m_Schemecode As Integer
    Private m_Freequantity As Double
    Private m_FreeProductCode As Integer
    Private m_FreeBatchCode As Integer
    Private m_Taxid As Integer
    Private m_Discountamount As Double
    Private m_Taxamount As Double
    ''' <summary>
    ''' Amounts such as this one are Double, not Decimal. The loader's CType turns a Decimal column
    ''' into the nearest Double, so a stored 0.1 comes back as the Double closest to one tenth, not
    ''' exactly one tenth.
    ''' </summary>
    Private m_Transactionamount As Double
    Private m_Itemcost As Double
    Private m_Transactionvalidity As Integer
    Private m_Transactiontime As Date
    Private m_Adjustmenttype As Integer
    Private m_Remarks As String
    Private m_MRP As Double
    Private m_MRPTotal As Double
    Private m_Discounteligible As Integer
    Private m_Rate As Double
    Private m_Locationid As Integer
    Private m_Purchaseunit As Double
    Private m_Saleunit As Double
    Private m_Dosageinfo As String
    Private m_Wastage As Double
    Private m_Repackqty As Double
    ''' <summary>
    ''' Single, not Double like the other amounts. It holds about 7 significant digits, so 12345.678
    ''' is kept as 12345.68.
    ''' </summary>
    Private m_Cashdiscount As Single
    ''' <summary>
    ''' Salestaxcode and PurchaseTaxCode are two independent Integer members. Loading or setting one
    ''' never reads or touches the other, and each has its own column name and its own queue key.
    ''' </summary>
    Private m_Salestaxcode As Integer
    Private m_PurchaseTaxCode As Integer
    ''' <summary>
    ''' Single, like Cashdiscount, so it has the same 7-digit precision limit.
    ''' </summary>
    Private m_CST As Single
    Private m_Username As String
    Private m_Surchargebeforetax As Double
    Private m_Surchargeaftertax As Double
    Private m_Rstamt As Double
    Private m_TaxonMRP As Double
    Private m_Tngstamount As Double
    Private m_SconST As Double
    Private m_PriceLevel As Integer
    Private m_Billpromotioncode As Integer
    Private m_Otherdiscount As Double
    Private m_Lastadjustmentdate As Date
    Private m_IsTaxInclusive As Boolean
    Private m_IsTaxBeforeDiscount As Boolean
    ''' <summary>
    ''' Kept as text, not as a number. Any arithmetic must parse it first, and an empty or Nothing
    ''' value will not parse.
    ''' </summary>
    Private m_ConversionFactor As String
    Private m_StockNotAffected As Boolean
    Private m_AdjustmentMode As String
    Private m_ReferenceNumber As String
    Private m_ReferenceDate As Date
    Private m_IsStatisticsUpdated As Boolean
    Private m_BulkRate As Double
    Private m_BulkQuantity As Double
    Private m_PurchasePrice As Double
    Private m_RetailerPrice As Double
    Private m_UnitRate As Double
    Private m_ManufacturingDate As Date
    Private m_FreeProductGroupID As Integer
    Private m_FreeTag As Integer
    Private m_FreeVatAmount As Double
    Private m_SalePrice As Double
    Private m_DiscountPercentage As Double
    Private m_MarginPercentage As Double
    Private m_ExciseDuty As Double
    Private m_ManufacturerCode As String
    Private m_DivisionCode As String
    ''' <summary>
    ''' m_SaveTag is an ordinary Integer column here. The loader fills it like any other member, and
    ''' its setter queues it in the same way, so nothing in this class gives it a special meaning.
    ''' </summary>
    Private m_SaveTag As Integer
    Private m_ModificationCount As Integer
    Private m_LooseQuantity As Double
    Private m_DiscountStock As Double
    ''' <summary>
    ''' Byte, so only 0 to 255 fit. A stored value outside that range fails when the row is loaded.
    ''' </summary>
    Private m_AdjustmentId As Byte
    ''' <summary>
    ''' m_ReworkedSalePrice, and m_ReworkedMRP further down, are held apart from m_SalePrice and
    ''' m_MRP. A value written to one member is never mirrored into its counterpart, so each pair
    ''' can hold two different prices at once.
    ''' </summary>
    Private m_ReworkedSalePrice As Double
    Private m_IsDiscountAmount As Boolean
    Private m_FreeStockCheck As Boolean
    Private m_DiscountStockCheck As Boolean
    Private m_CostofSales As Double
    Private m_CSTCode As Integer
    ''' <summary>
    ''' m_TempID is loaded and saved like the other columns, so despite its name it does not stay
    ''' local to the instance once it has been assigned.
    ''' </summary>
    Private m_TempID As Integer
    Private m_IsBatchLocked As Boolean
    Private m_BatchLockReleasedDate As Date
    Private m_BatchLockReleasedUser As String
    Private m_FreeGroupID4Printing As Integer
    Private m_FreeRow As Boolean
    Private m_ReturnQuantity As Double
    Private m_ReturnFreeQuantity As Double
    Private m_RefBillNumber As String
    Private m_RefBillDate As Date
    Private m_SalesManCode As Integer
    Private m_Customertype As Integer
    Private m_ReworkedMRP As Double
    Private m_OrderQty As Double
    Private m_PickListNumber As Integer
    Private m_RackCode As Integer
    Private m_PickListDate As Date
    Private m_GroupPLNumber As Integer

    ''' <summary>
    ''' Every property follows the same pattern. Reads and writes both throw
    ''' NoCurrentMProductSaleInformationException while IsAffected is True, so the refusal covers
    ''' reads too, not only writes.
    ''' </summary>
    Public Property SeriesTransID() As Integer
        Get
            ' The value is returned only when IsAffected is False; otherwise control falls through
            ' to the throw on the next line.
            If Not Me.IsAffected Then Return m_SeriesTransID
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Integer)
            ' The same IsAffected test guards the write path, so a refused write leaves the member
            ' and both change records untouched.
            If Not Me.IsAffected Then
                ' This check comes before the member is changed. A field already bound to an
                ' expression parameter is rejected without altering the member, DirtyFields or
                ' AssignmentParams. The key here must match the AssignmentParams key below
                ' exactly, "@param_" followed by the property name.
                If ExpressionParams.ContainsKey("@param_SeriesTransID") Then Throw New ExpressionFoundException("SeriesTransID")
                ' There is no range or equality check. Any value is stored, and assigning the
                ' current value again still marks the field as changed.
                m_SeriesTransID = Value
                'update change records
                DirtyFields("SeriesTransID") = "SeriesTransID"
                ' The "@param_" key carries the new value for the save. The DirtyFields entry
                ' above only names the field, so both entries are needed for the column to be
                ' written.
                AssignmentParams("@param_SeriesTransID") = Value
            Else
                ' Writing to a record that is not current is refused in the same way as reading
                ' from it.
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    Public Property Terminalnumber() As Integer
        Get
            ' IsAffected is evaluated again on every read. If the flag changes between two reads,
            ' the second read throws even though the first one succeeded, so a caller cannot rely
            ' on an earlier successful read.
            If Not Me.IsAffected Then Return m_Terminalnumber
            ' The exception is created with no arguments. Unlike ExpressionFoundException, it
            ' carries no property name, so the message alone does not show which property was
            ' touched.
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Terminalnumber") Then Throw New ExpressionFoundException("Terminalnumber")
                m_Terminalnumber = Value
                'update change records
                DirtyFields("Terminalnumber") = "Terminalnumber"
                AssignmentParams("@param_Terminalnumber") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer code. A NULL column loads as 0, so 0 cannot be told apart from "not set".
    ''' </summary>
    Public Property Productcode() As Integer
        Get
            If Not Me.IsAffected Then Return m_Productcode
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Productcode") Then Throw New ExpressionFoundException("Productcode")
                m_Productcode = Value
                'update change records
                DirtyFields("Productcode") = "Productcode"
                AssignmentParams("@param_Productcode") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer code. A NULL column loads as 0, the same as an unset value.
    ''' </summary>
    Public Property Producttype() As Integer
        Get
            If Not Me.IsAffected Then Return m_Producttype
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Producttype") Then Throw New ExpressionFoundException("Producttype")
                m_Producttype = Value
                'update change records
                DirtyFields("Producttype") = "Producttype"
                AssignmentParams("@param_Producttype") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer code stored without any lookup or validation. A negative value such as -1 is kept in
    ''' the member and queued exactly as given, and a later load replaces it with whatever the
    ''' column holds.
    ''' </summary>
    Public Property Schedulecode() As Integer
        Get
            If Not Me.IsAffected Then Return m_Schedulecode
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Schedulecode") Then Throw New ExpressionFoundException("Schedulecode")
                m_Schedulecode = Value
                'update change records
                DirtyFields("Schedulecode") = "Schedulecode"
                AssignmentParams("@param_Schedulecode") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String field. A NULL column leaves it as Nothing, not an empty string, so callers must
    ''' handle Nothing.
    ''' </summary>
    Public Property Productalternatecodes() As String
        Get
            ' The getter returns the member's String reference. Strings are immutable, so a caller
            ' cannot change the stored text through the returned value; a change has to go through
            ' the setter and so gets recorded.
            If Not Me.IsAffected Then Return m_Productalternatecodes
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Productalternatecodes") Then Throw New ExpressionFoundException("Productalternatecodes")
                ' Assigning Nothing stores and queues Nothing, while assigning an empty string
                ' stores and queues the empty string. The two values stay distinct here, and
                ' neither is turned into the other.
                m_Productalternatecodes = Value
                'update change records
                DirtyFields("Productalternatecodes") = "Productalternatecodes"
                AssignmentParams("@param_Productalternatecodes") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer field. The column is read through CType, so a decimal column value is rounded to the
    ''' nearest even integer: 2.5 becomes 2 and 3.5 becomes 4.
    ''' </summary>
    Public Property Billnumber() As Integer
        Get
            If Not Me.IsAffected Then Return m_Billnumber
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Billnumber") Then Throw New ExpressionFoundException("Billnumber")
                m_Billnumber = Value
                'update change records
                DirtyFields("Billnumber") = "Billnumber"
                AssignmentParams("@param_Billnumber") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String field, separate from the Integer Billnumber. The two are set and saved independently,
    ''' and nothing here keeps them consistent.
    ''' </summary>
    Public Property BNumber() As String
        Get
            If Not Me.IsAffected Then Return m_BNumber
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_BNumber") Then Throw New ExpressionFoundException("BNumber")
                ' No trimming or length check is applied. Leading or trailing spaces in Value are
                ' kept in the member and in the queued parameter, so " 12" and "12" are different
                ' values here.
                m_BNumber = Value
                'update change records
                DirtyFields("BNumber") = "BNumber"
                AssignmentParams("@param_BNumber") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String property with no link to SeriesTransID. Changing the series name leaves the Integer
    ''' member and its change records as they were, and changing SeriesTransID leaves the name
    ''' unchanged.
    ''' </summary>
    Public Property SeriesName() As String
        Get
            If Not Me.IsAffected Then Return m_SeriesName
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesName") Then Throw New ExpressionFoundException("SeriesName")
                m_SeriesName = Value
                'update change records
                DirtyFields("SeriesName") = "SeriesName"
                AssignmentParams("@param_SeriesName") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    Public Property ID() As Integer
        Get
            If Not Me.IsAffected Then Return m_ID
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ID") Then Throw New ExpressionFoundException("ID")
                m_ID = Value
                'update change records
                DirtyFields("ID") = "ID"
                AssignmentParams("@param_ID") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Date field. A NULL column leaves the default Date value, midnight on 1 January of year 1,
    ''' which a caller may mistake for a real date.
    ''' </summary>
    Public Property Transactiondate() As Date
        Get
            ' Date is a value type, so the caller receives a copy. Changing that copy has no
            ' effect on m_Transactiondate or on the change records.
            If Not Me.IsAffected Then Return m_Transactiondate
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Transactiondate") Then Throw New ExpressionFoundException("Transactiondate")
                ' The whole Date is stored, including its time of day. A value carrying a time of
                ' 14:30 keeps that time in m_Transactiondate and in the queued parameter, because
                ' nothing here cuts it down to the date part.
                m_Transactiondate = Value
                'update change records
                DirtyFields("Transactiondate") = "Transactiondate"
                AssignmentParams("@param_Transactiondate") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double with no sign or range check. Zero, negative values and NaN are all stored and queued
    ''' as given.
    ''' </summary>
    Public Property Quantity() As Double
        Get
            ' Right after a write, the getter returns the newly written value from m_Quantity, not
            ' the value last loaded from the row. The getter reads only the member and does not
            ' consult AssignmentParams.
            If Not Me.IsAffected Then Return m_Quantity
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Quantity") Then Throw New ExpressionFoundException("Quantity")
                m_Quantity = Value
                'update change records
                DirtyFields("Quantity") = "Quantity"
                AssignmentParams("@param_Quantity") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer code. Nothing here checks that it matches Batchdescription or Expirydate; each is
    ''' set and saved on its own.
    ''' </summary>
    Public Property Batchcode() As Integer
        Get
            If Not Me.IsAffected Then Return m_Batchcode
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Batchcode") Then Throw New ExpressionFoundException("Batchcode")
                ' Assigning a batch code does not clear or reload Batchdescription or Expirydate.
                ' After a change of batch, those members keep the values from the previous batch
                ' until they are assigned or reloaded.
                m_Batchcode = Value
                'update change records
                DirtyFields("Batchcode") = "Batchcode"
                AssignmentParams("@param_Batchcode") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String property with no link to Batchcode. Assigning a description neither looks up nor
    ''' changes the code, and an assignment of Nothing is queued as Nothing.
    ''' </summary>
    Public Property Batchdescription() As String
        Get
            If Not Me.IsAffected Then Return m_Batchdescription
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Batchdescription") Then Throw New ExpressionFoundException("Batchdescription")
                m_Batchdescription = Value
                'update change records
                DirtyFields("Batchdescription") = "Batchdescription"
                AssignmentParams("@param_Batchdescription") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Date field with the same default-on-NULL behaviour as Transactiondate.
    ''' </summary>
    Public Property Expirydate() As Date
        Get
            If Not Me.IsAffected Then Return m_Expirydate
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Expirydate") Then Throw New ExpressionFoundException("Expirydate")
                ' No comparison is made with ManufacturingDate or Transactiondate. An expiry
                ' earlier than either of them is stored and queued as given.
                m_Expirydate = Value
                'update change records
                DirtyFields("Expirydate") = "Expirydate"
                AssignmentParams("@param_Expirydate") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    Public Property Schemecode() As Integer
        Get
            If Not Me.IsAffected Then Return m_Schemecode
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Schemecode") Then Throw New ExpressionFoundException("Schemecode")
                m_Schemecode = Value
                'update change records
                DirtyFields("Schemecode") = "Schemecode"
                AssignmentParams("@param_Schemecode") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double with no link to Quantity in this class. A free quantity larger than the sold quantity
    ''' is accepted.
    ''' </summary>
    Public Property Freequantity() As Double
        Get
            If Not Me.IsAffected Then Return m_Freequantity
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Freequantity") Then Throw New ExpressionFoundException("Freequantity")
                ' Negative free quantities are accepted as well. A value of -1 is stored and
                ' queued just as 1 would be.
                m_Freequantity = Value
                'update change records
                DirtyFields("Freequantity") = "Freequantity"
                AssignmentParams("@param_Freequantity") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Set independently of Freequantity and FreeBatchCode. Nothing here requires the three to be
    ''' filled together.
    ''' </summary>
    Public Property FreeProductCode() As Integer
        Get
            If Not Me.IsAffected Then Return m_FreeProductCode
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeProductCode") Then Throw New ExpressionFoundException("FreeProductCode")
                ' Assigning a free product code does not touch Productcode. The sold product and
                ' the free product are two separate Integer members.
                m_FreeProductCode = Value
                'update change records
                DirtyFields("FreeProductCode") = "FreeProductCode"
                AssignmentParams("@param_FreeProductCode") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer property independent of Batchcode. A free batch that is the same as the sold batch,
    ''' or different from it, is accepted in the same way.
    ''' </summary>
    Public Property FreeBatchCode() As Integer
        Get
            If Not Me.IsAffected Then Return m_FreeBatchCode
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeBatchCode") Then Throw New ExpressionFoundException("FreeBatchCode")
                m_FreeBatchCode = Value
                'update change records
                DirtyFields("FreeBatchCode") = "FreeBatchCode"
                AssignmentParams("@param_FreeBatchCode") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer code with no validation. Zero and negative codes are stored and queued like any
    ''' other value, and nothing here matches the code against Salestaxcode or CSTCode.
    ''' </summary>
    Public Property Taxid() As Integer
        Get
            If Not Me.IsAffected Then Return m_Taxid
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Taxid") Then Throw New ExpressionFoundException("Taxid")
                m_Taxid = Value
                'update change records
                DirtyFields("Taxid") = "Taxid"
                AssignmentParams("@param_Taxid") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stored as given. Nothing here recomputes it from DiscountPercentage or IsDiscountAmount.
    ''' </summary>
    Public Property Discountamount() As Double
        Get
            If Not Me.IsAffected Then Return m_Discountamount
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Discountamount") Then Throw New ExpressionFoundException("Discountamount")
                ' Assigning the amount does not flip IsDiscountAmount. A caller that switches
                ' between amount and percentage has to set that flag separately.
                m_Discountamount = Value
                'update change records
                DirtyFields("Discountamount") = "Discountamount"
                AssignmentParams("@param_Discountamount") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stored as given. Nothing here derives it from Taxid, IsTaxInclusive or IsTaxBeforeDiscount.
    ''' </summary>
    Public Property Taxamount() As Double
        Get
            If Not Me.IsAffected Then Return m_Taxamount
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Taxamount") Then Throw New ExpressionFoundException("Taxamount")
                m_Taxamount = Value
                'update change records
                DirtyFields("Taxamount") = "Taxamount"
                AssignmentParams("@param_Taxamount") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stored as given. This class does not recompute it from quantity, rate, discount or tax.
    ''' </summary>
    Public Property Transactionamount() As Double
        Get
            If Not Me.IsAffected Then Return m_Transactionamount
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Transactionamount") Then Throw New ExpressionFoundException("Transactionamount")
                m_Transactionamount = Value
                'update change records
                DirtyFields("Transactionamount") = "Transactionamount"
                AssignmentParams("@param_Transactionamount") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double property. Assigning 0 counts as a change like any other value, so 0 cannot be used to
    ''' mean "leave the stored cost alone"; the member and the queued parameter both become 0.
    ''' </summary>
    Public Property Itemcost() As Double
        Get
            If Not Me.IsAffected Then Return m_Itemcost
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Itemcost") Then Throw New ExpressionFoundException("Itemcost")
                m_Itemcost = Value
                'update change records
                DirtyFields("Itemcost") = "Itemcost"
                AssignmentParams("@param_Itemcost") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer property. Whatever code a caller assigns is kept, because this class defines no set
    ''' of allowed values for it.
    ''' </summary>
    Public Property Transactionvalidity() As Integer
        Get
            If Not Me.IsAffected Then Return m_Transactionvalidity
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Transactionvalidity") Then Throw New ExpressionFoundException("Transactionvalidity")
                m_Transactionvalidity = Value
                'update change records
                DirtyFields("Transactionvalidity") = "Transactionvalidity"
                AssignmentParams("@param_Transactionvalidity") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Date field kept separately from Transactiondate. Both load the default Date value when their
    ''' column is NULL.
    ''' </summary>
    Public Property Transactiontime() As Date
        Get
            If Not Me.IsAffected Then Return m_Transactiontime
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Transactiontime") Then Throw New ExpressionFoundException("Transactiontime")
                ' As with Transactiondate, the full Date is kept. A value whose date part differs
                ' from Transactiondate is not detected or adjusted.
                m_Transactiontime = Value
                'update change records
                DirtyFields("Transactiontime") = "Transactiontime"
                AssignmentParams("@param_Transactiontime") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer property, separate from the Byte AdjustmentId and the String AdjustmentMode. The
    ''' three are loaded from different columns and are set and queued independently, so they can
    ''' disagree.
    ''' </summary>
    Public Property Adjustmenttype() As Integer
        Get
            If Not Me.IsAffected Then Return m_Adjustmenttype
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Adjustmenttype") Then Throw New ExpressionFoundException("Adjustmenttype")
                m_Adjustmenttype = Value
                'update change records
                DirtyFields("Adjustmenttype") = "Adjustmenttype"
                AssignmentParams("@param_Adjustmenttype") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String field. It loads as Nothing when the column is NULL.
    ''' </summary>
    Public Property Remarks() As String
        Get
            If Not Me.IsAffected Then Return m_Remarks
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Remarks") Then Throw New ExpressionFoundException("Remarks")
                ' Text of any length is accepted and queued. No trimming or size limit is applied
                ' in this setter.
                m_Remarks = Value
                'update change records
                DirtyFields("Remarks") = "Remarks"
                AssignmentParams("@param_Remarks") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stored as given. Nothing here keeps MRPTotal consistent with MRP times a quantity.
    ''' </summary>
    Public Property MRP() As Double
        Get
            If Not Me.IsAffected Then Return m_MRP
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_MRP") Then Throw New ExpressionFoundException("MRP")
                ' Assigning MRP does not set ReworkedMRP or TaxonMRP. Each of those has its own
                ' setter and queue key.
                m_MRP = Value
                'update change records
                DirtyFields("MRP") = "MRP"
                AssignmentParams("@param_MRP") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stored as given, with no link to MRP in this class.
    ''' </summary>
    Public Property MRPTotal() As Double
        Get
            If Not Me.IsAffected Then Return m_MRPTotal
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_MRPTotal") Then Throw New ExpressionFoundException("MRPTotal")
                m_MRPTotal = Value
                'update change records
                DirtyFields("MRPTotal") = "MRPTotal"
                AssignmentParams("@param_MRPTotal") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer, not Boolean. Whatever codes the column holds are passed through unchanged.
    ''' </summary>
    Public Property Discounteligible() As Integer
        Get
            If Not Me.IsAffected Then Return m_Discounteligible
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Discounteligible") Then Throw New ExpressionFoundException("Discounteligible")
                ' Assigning a value other than 0 or 1, such as 2, is accepted and queued as 2. The
                ' Integer type places no limit on it.
                m_Discounteligible = Value
                'update change records
                DirtyFields("Discounteligible") = "Discounteligible"
                AssignmentParams("@param_Discounteligible") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double property independent of UnitRate and BulkRate. Each of the three rate members has its
    ''' own column, setter and queued parameter, and changing one leaves the other two as they were.
    ''' </summary>
    Public Property Rate() As Double
        Get
            If Not Me.IsAffected Then Return m_Rate
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Rate") Then Throw New ExpressionFoundException("Rate")
                m_Rate = Value
                'update change records
                DirtyFields("Rate") = "Rate"
                AssignmentParams("@param_Rate") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer property. When the row is loaded, a SmallInt or TinyInt column widens into this
    ''' Integer member through CType without any loss.
    ''' </summary>
    Public Property Locationid() As Integer
        Get
            If Not Me.IsAffected Then Return m_Locationid
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Locationid") Then Throw New ExpressionFoundException("Locationid")
                m_Locationid = Value
                'update change records
                DirtyFields("Locationid") = "Locationid"
                AssignmentParams("@param_Locationid") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double property. It and Saleunit are stored side by side with no ratio computed between
    ''' them, and neither one is tied to the text held in ConversionFactor.
    ''' </summary>
    Public Property Purchaseunit() As Double
        Get
            If Not Me.IsAffected Then Return m_Purchaseunit
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Purchaseunit") Then Throw New ExpressionFoundException("Purchaseunit")
                m_Purchaseunit = Value
                'update change records
                DirtyFields("Purchaseunit") = "Purchaseunit"
                AssignmentParams("@param_Purchaseunit") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double property. A value of 0 is accepted, so any code that divides by Saleunit has to
    ''' handle 0 itself; nothing in this class divides by it.
    ''' </summary>
    Public Property Saleunit() As Double
        Get
            If Not Me.IsAffected Then Return m_Saleunit
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Saleunit") Then Throw New ExpressionFoundException("Saleunit")
                m_Saleunit = Value
                'update change records
                DirtyFields("Saleunit") = "Saleunit"
                AssignmentParams("@param_Saleunit") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String property. Nothing and an empty string are kept as distinct values, both in the member
    ''' and in the queued parameter.
    ''' </summary>
    Public Property Dosageinfo() As String
        Get
            If Not Me.IsAffected Then Return m_Dosageinfo
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Dosageinfo") Then Throw New ExpressionFoundException("Dosageinfo")
                m_Dosageinfo = Value
                'update change records
                DirtyFields("Dosageinfo") = "Dosageinfo"
                AssignmentParams("@param_Dosageinfo") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double property with no link to Quantity or Repackqty. A wastage larger than the quantity is
    ''' accepted and queued as given.
    ''' </summary>
    Public Property Wastage() As Double
        Get
            If Not Me.IsAffected Then Return m_Wastage
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Wastage") Then Throw New ExpressionFoundException("Wastage")
                m_Wastage = Value
                'update change records
                DirtyFields("Wastage") = "Wastage"
                AssignmentParams("@param_Wastage") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double property. The loader converts the column with CType, so a Decimal 2.5 loads as the
    ''' Double 2.5 and an integer column value of 3 loads as 3.0.
    ''' </summary>
    Public Property Repackqty() As Double
        Get
            If Not Me.IsAffected Then Return m_Repackqty
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Repackqty") Then Throw New ExpressionFoundException("Repackqty")
                m_Repackqty = Value
                'update change records
                DirtyFields("Repackqty") = "Repackqty"
                AssignmentParams("@param_Repackqty") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The property type is Single, so a Double value passed in must be narrowed by the caller
    ''' first.
    ''' </summary>
    Public Property Cashdiscount() As Single
        Get
            If Not Me.IsAffected Then Return m_Cashdiscount
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Single)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Cashdiscount") Then Throw New ExpressionFoundException("Cashdiscount")
                m_Cashdiscount = Value
                'update change records
                DirtyFields("Cashdiscount") = "Cashdiscount"
                ' AssignmentParams receives the Single itself. If that value is later widened to
                ' Double, 0.1 shows as about 0.10000000149, because a Single cannot hold one tenth
                ' exactly.
                AssignmentParams("@param_Cashdiscount") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer code. Nothing here compares it with Taxid, PurchaseTaxCode or CSTCode, so any
    ''' combination of these codes is stored.
    ''' </summary>
    Public Property Salestaxcode() As Integer
        Get
            If Not Me.IsAffected Then Return m_Salestaxcode
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Salestaxcode") Then Throw New ExpressionFoundException("Salestaxcode")
                m_Salestaxcode = Value
                'update change records
                DirtyFields("Salestaxcode") = "Salestaxcode"
                AssignmentParams("@param_Salestaxcode") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    Public Property PurchaseTaxCode() As Integer
        Get
            If Not Me.IsAffected Then Return m_PurchaseTaxCode
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchaseTaxCode") Then Throw New ExpressionFoundException("PurchaseTaxCode")
                m_PurchaseTaxCode = Value
                'update change records
                DirtyFields("PurchaseTaxCode") = "PurchaseTaxCode"
                AssignmentParams("@param_PurchaseTaxCode") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The property type is Single, so Double values are narrowed to 7 significant digits before
    ''' they reach here.
    ''' </summary>
    Public Property CST() As Single
        Get
            If Not Me.IsAffected Then Return m_CST
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Single)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CST") Then Throw New ExpressionFoundException("CST")
                m_CST = Value
                'update change records
                DirtyFields("CST") = "CST"
                ' The queued value is the Single itself, so the same widening effect described for
                ' Cashdiscount applies here; 0.1 reads as about 0.10000000149 once widened to
                ' Double.
                AssignmentParams("@param_CST") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String field. It loads as Nothing when the column is NULL.
    ''' </summary>
    Public Property Username() As String
        Get
            If Not Me.IsAffected Then Return m_Username
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Username") Then Throw New ExpressionFoundException("Username")
                ' Any string, including Nothing, is accepted. This class never fills Username by
                ' itself; it changes only when it is assigned or when a row is loaded.
                m_Username = Value
                'update change records
                DirtyFields("Username") = "Username"
                AssignmentParams("@param_Username") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double property. It and Surchargeaftertax are two independent members, and this class adds
    ''' neither of them into Transactionamount or Taxamount.
    ''' </summary>
    Public Property Surchargebeforetax() As Double
        Get
            If Not Me.IsAffected Then Return m_Surchargebeforetax
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Surchargebeforetax") Then Throw New ExpressionFoundException("Surchargebeforetax")
                m_Surchargebeforetax = Value
                'update change records
                DirtyFields("Surchargebeforetax") = "Surchargebeforetax"
                AssignmentParams("@param_Surchargebeforetax") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double property handled exactly like Surchargebeforetax. Both can be nonzero on the same
    ''' row, since nothing here makes the two exclusive.
    ''' </summary>
    Public Property Surchargeaftertax() As Double
        Get
            If Not Me.IsAffected Then Return m_Surchargeaftertax
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Surchargeaftertax") Then Throw New ExpressionFoundException("Surchargeaftertax")
                m_Surchargeaftertax = Value
                'update change records
                DirtyFields("Surchargeaftertax") = "Surchargeaftertax"
                AssignmentParams("@param_Surchargeaftertax") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    Public Property Rstamt() As Double
        Get
            If Not Me.IsAffected Then Return m_Rstamt
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Rstamt") Then Throw New ExpressionFoundException("Rstamt")
                m_Rstamt = Value
                'update change records
                DirtyFields("Rstamt") = "Rstamt"
                AssignmentParams("@param_Rstamt") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double property stored as given. Nothing here computes it from MRP or Taxid, so it does not
    ''' follow changes to either.
    ''' </summary>
    Public Property TaxonMRP() As Double
        Get
            If Not Me.IsAffected Then Return m_TaxonMRP
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_TaxonMRP") Then Throw New ExpressionFoundException("TaxonMRP")
                m_TaxonMRP = Value
                'update change records
                DirtyFields("TaxonMRP") = "TaxonMRP"
                AssignmentParams("@param_TaxonMRP") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double property. A negative amount is accepted and queued as given, since the setter has no
    ''' sign check.
    ''' </summary>
    Public Property Tngstamount() As Double
        Get
            If Not Me.IsAffected Then Return m_Tngstamount
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Tngstamount") Then Throw New ExpressionFoundException("Tngstamount")
                m_Tngstamount = Value
                'update change records
                DirtyFields("Tngstamount") = "Tngstamount"
                AssignmentParams("@param_Tngstamount") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    Public Property SconST() As Double
        Get
            If Not Me.IsAffected Then Return m_SconST
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_SconST") Then Throw New ExpressionFoundException("SconST")
                m_SconST = Value
                'update change records
                DirtyFields("SconST") = "SconST"
                AssignmentParams("@param_SconST") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer property. The level is stored as a number, and no price member in this class is
    ''' recalculated or reselected when it changes.
    ''' </summary>
    Public Property PriceLevel() As Integer
        Get
            If Not Me.IsAffected Then Return m_PriceLevel
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_PriceLevel") Then Throw New ExpressionFoundException("PriceLevel")
                m_PriceLevel = Value
                'update change records
                DirtyFields("PriceLevel") = "PriceLevel"
                AssignmentParams("@param_PriceLevel") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer code, independent of Schemecode. The two are loaded from separate columns, and each
    ''' is set and queued on its own.
    ''' </summary>
    Public Property Billpromotioncode() As Integer
        Get
            If Not Me.IsAffected Then Return m_Billpromotioncode
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Billpromotioncode") Then Throw New ExpressionFoundException("Billpromotioncode")
                m_Billpromotioncode = Value
                'update change records
                DirtyFields("Billpromotioncode") = "Billpromotioncode"
                AssignmentParams("@param_Billpromotioncode") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double property kept apart from Discountamount and Cashdiscount. Setting one leaves the
    ''' others untouched, and this class never adds them together.
    ''' </summary>
    Public Property Otherdiscount() As Double
        Get
            If Not Me.IsAffected Then Return m_Otherdiscount
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Otherdiscount") Then Throw New ExpressionFoundException("Otherdiscount")
                m_Otherdiscount = Value
                'update change records
                DirtyFields("Otherdiscount") = "Otherdiscount"
                AssignmentParams("@param_Otherdiscount") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Date property that is not stamped automatically. Setting Adjustmenttype or AdjustmentMode
    ''' leaves it unchanged unless it is assigned as well.
    ''' </summary>
    Public Property Lastadjustmentdate() As Date
        Get
            If Not Me.IsAffected Then Return m_Lastadjustmentdate
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Lastadjustmentdate") Then Throw New ExpressionFoundException("Lastadjustmentdate")
                m_Lastadjustmentdate = Value
                'update change records
                DirtyFields("Lastadjustmentdate") = "Lastadjustmentdate"
                AssignmentParams("@param_Lastadjustmentdate") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Boolean field. A numeric column is converted with 0 becoming False and any other value
    ''' becoming True.
    ''' </summary>
    Public Property IsTaxInclusive() As Boolean
        Get
            If Not Me.IsAffected Then Return m_IsTaxInclusive
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsTaxInclusive") Then Throw New ExpressionFoundException("IsTaxInclusive")
                m_IsTaxInclusive = Value
                'update change records
                DirtyFields("IsTaxInclusive") = "IsTaxInclusive"
                ' The Boolean itself is queued, not a 0 or 1 code. The loader's numeric conversion
                ' works only in the direction of reading.
                AssignmentParams("@param_IsTaxInclusive") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same Boolean conversion as IsTaxInclusive. Nothing in this class acts on the flag.
    ''' </summary>
    Public Property IsTaxBeforeDiscount() As Boolean
        Get
            If Not Me.IsAffected Then Return m_IsTaxBeforeDiscount
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsTaxBeforeDiscount") Then Throw New ExpressionFoundException("IsTaxBeforeDiscount")
                m_IsTaxBeforeDiscount = Value
                'update change records
                DirtyFields("IsTaxBeforeDiscount") = "IsTaxBeforeDiscount"
                AssignmentParams("@param_IsTaxBeforeDiscount") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String property. A value such as "10" is stored as text and queued as text.
    ''' </summary>
    Public Property ConversionFactor() As String
        Get
            If Not Me.IsAffected Then Return m_ConversionFactor
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ConversionFactor") Then Throw New ExpressionFoundException("ConversionFactor")
                m_ConversionFactor = Value
                'update change records
                DirtyFields("ConversionFactor") = "ConversionFactor"
                ' Queued as the String itself, with no normalising. "10" and "10.0" are queued as
                ' different values even though they would parse to the same number.
                AssignmentParams("@param_ConversionFactor") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Boolean field. It loads as False when the column is NULL, the same as an explicit False.
    ''' </summary>
    Public Property StockNotAffected() As Boolean
        Get
            If Not Me.IsAffected Then Return m_StockNotAffected
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_StockNotAffected") Then Throw New ExpressionFoundException("StockNotAffected")
                m_StockNotAffected = Value
                'update change records
                DirtyFields("StockNotAffected") = "StockNotAffected"
                AssignmentParams("@param_StockNotAffected") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String property. Nothing here limits it to a set of codes, and Nothing is queued as Nothing.
    ''' </summary>
    Public Property AdjustmentMode() As String
        Get
            If Not Me.IsAffected Then Return m_AdjustmentMode
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_AdjustmentMode") Then Throw New ExpressionFoundException("AdjustmentMode")
                m_AdjustmentMode = Value
                'update change records
                DirtyFields("AdjustmentMode") = "AdjustmentMode"
                AssignmentParams("@param_AdjustmentMode") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String property with no link to ReferenceDate or RefBillNumber. The three are set and queued
    ''' separately.
    ''' </summary>
    Public Property ReferenceNumber() As String
        Get
            If Not Me.IsAffected Then Return m_ReferenceNumber
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReferenceNumber") Then Throw New ExpressionFoundException("ReferenceNumber")
                m_ReferenceNumber = Value
                'update change records
                DirtyFields("ReferenceNumber") = "ReferenceNumber"
                AssignmentParams("@param_ReferenceNumber") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Date field. It loads as the default Date value when the column is NULL.
    ''' </summary>
    Public Property ReferenceDate() As Date
        Get
            If Not Me.IsAffected Then Return m_ReferenceDate
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReferenceDate") Then Throw New ExpressionFoundException("ReferenceDate")
                m_ReferenceDate = Value
                'update change records
                DirtyFields("ReferenceDate") = "ReferenceDate"
                AssignmentParams("@param_ReferenceDate") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Boolean flag that this class never sets by itself. It changes only through this setter or
    ''' through a loaded row.
    ''' </summary>
    Public Property IsStatisticsUpdated() As Boolean
        Get
            If Not Me.IsAffected Then Return m_IsStatisticsUpdated
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsStatisticsUpdated") Then Throw New ExpressionFoundException("IsStatisticsUpdated")
                m_IsStatisticsUpdated = Value
                'update change records
                DirtyFields("IsStatisticsUpdated") = "IsStatisticsUpdated"
                AssignmentParams("@param_IsStatisticsUpdated") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double property with a name matching BulkQuantity, but neither one is multiplied into an
    ''' amount or checked against the other here.
    ''' </summary>
    Public Property BulkRate() As Double
        Get
            If Not Me.IsAffected Then Return m_BulkRate
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_BulkRate") Then Throw New ExpressionFoundException("BulkRate")
                m_BulkRate = Value
                'update change records
                DirtyFields("BulkRate") = "BulkRate"
                AssignmentParams("@param_BulkRate") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double property, independent of Quantity and LooseQuantity. The three quantity members can
    ''' hold values that do not agree with one another.
    ''' </summary>
    Public Property BulkQuantity() As Double
        Get
            If Not Me.IsAffected Then Return m_BulkQuantity
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_BulkQuantity") Then Throw New ExpressionFoundException("BulkQuantity")
                m_BulkQuantity = Value
                'update change records
                DirtyFields("BulkQuantity") = "BulkQuantity"
                AssignmentParams("@param_BulkQuantity") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double property. No margin is computed here, so MarginPercentage does not follow changes to
    ''' PurchasePrice or SalePrice.
    ''' </summary>
    Public Property PurchasePrice() As Double
        Get
            If Not Me.IsAffected Then Return m_PurchasePrice
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchasePrice") Then Throw New ExpressionFoundException("PurchasePrice")
                m_PurchasePrice = Value
                'update change records
                DirtyFields("PurchasePrice") = "PurchasePrice"
                AssignmentParams("@param_PurchasePrice") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double property stored as given, separate from SalePrice and PurchasePrice. Changing any one
    ''' of the three leaves the other two unchanged.
    ''' </summary>
    Public Property RetailerPrice() As Double
        Get
            If Not Me.IsAffected Then Return m_RetailerPrice
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_RetailerPrice") Then Throw New ExpressionFoundException("RetailerPrice")
                m_RetailerPrice = Value
                'update change records
                DirtyFields("RetailerPrice") = "RetailerPrice"
                AssignmentParams("@param_RetailerPrice") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double property. A rate of 0 is stored and queued like any other value, so 0 does not mean
    ''' "keep the stored rate".
    ''' </summary>
    Public Property UnitRate() As Double
        Get
            If Not Me.IsAffected Then Return m_UnitRate
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_UnitRate") Then Throw New ExpressionFoundException("UnitRate")
                m_UnitRate = Value
                'update change records
                DirtyFields("UnitRate") = "UnitRate"
                AssignmentParams("@param_UnitRate") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Date property loaded with CType. A column holding both a date and a time keeps both parts in
    ''' the member, and an assigned value keeps its time of day as well.
    ''' </summary>
    Public Property ManufacturingDate() As Date
        Get
            If Not Me.IsAffected Then Return m_ManufacturingDate
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ManufacturingDate") Then Throw New ExpressionFoundException("ManufacturingDate")
                m_ManufacturingDate = Value
                'update change records
                DirtyFields("ManufacturingDate") = "ManufacturingDate"
                AssignmentParams("@param_ManufacturingDate") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer property, independent of FreeGroupID4Printing. The two group numbers are loaded and
    ''' set separately and can hold different values.
    ''' </summary>
    Public Property FreeProductGroupID() As Integer
        Get
            If Not Me.IsAffected Then Return m_FreeProductGroupID
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeProductGroupID") Then Throw New ExpressionFoundException("FreeProductGroupID")
                m_FreeProductGroupID = Value
                'update change records
                DirtyFields("FreeProductGroupID") = "FreeProductGroupID"
                AssignmentParams("@param_FreeProductGroupID") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer property, not Boolean, so values other than 0 and 1 are kept as given. It is set
    ''' separately from the Boolean FreeRow.
    ''' </summary>
    Public Property FreeTag() As Integer
        Get
            If Not Me.IsAffected Then Return m_FreeTag
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeTag") Then Throw New ExpressionFoundException("FreeTag")
                m_FreeTag = Value
                'update change records
                DirtyFields("FreeTag") = "FreeTag"
                AssignmentParams("@param_FreeTag") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double property stored as given. Nothing here derives it from Freequantity or Taxid.
    ''' </summary>
    Public Property FreeVatAmount() As Double
        Get
            If Not Me.IsAffected Then Return m_FreeVatAmount
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeVatAmount") Then Throw New ExpressionFoundException("FreeVatAmount")
                m_FreeVatAmount = Value
                'update change records
                DirtyFields("FreeVatAmount") = "FreeVatAmount"
                AssignmentParams("@param_FreeVatAmount") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double property. Setting it does not update ReworkedSalePrice, MRP or Rate; each of those
    ''' has its own setter.
    ''' </summary>
    Public Property SalePrice() As Double
        Get
            If Not Me.IsAffected Then Return m_SalePrice
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalePrice") Then Throw New ExpressionFoundException("SalePrice")
                m_SalePrice = Value
                'update change records
                DirtyFields("SalePrice") = "SalePrice"
                AssignmentParams("@param_SalePrice") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double with no range check. Values below 0 or above 100 are stored as given.
    ''' </summary>
    Public Property DiscountPercentage() As Double
        Get
            If Not Me.IsAffected Then Return m_DiscountPercentage
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_DiscountPercentage") Then Throw New ExpressionFoundException("DiscountPercentage")
                ' Setting the percentage does not touch MarginPercentage, and no amount member is
                ' recomputed from the new value here.
                m_DiscountPercentage = Value
                'update change records
                DirtyFields("DiscountPercentage") = "DiscountPercentage"
                AssignmentParams("@param_DiscountPercentage") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double with no range check, the same as DiscountPercentage.
    ''' </summary>
    Public Property MarginPercentage() As Double
        Get
            If Not Me.IsAffected Then Return m_MarginPercentage
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_MarginPercentage") Then Throw New ExpressionFoundException("MarginPercentage")
                m_MarginPercentage = Value
                'update change records
                DirtyFields("MarginPercentage") = "MarginPercentage"
                AssignmentParams("@param_MarginPercentage") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double property stored as given. This class does not add it into Taxamount or
    ''' Transactionamount.
    ''' </summary>
    Public Property ExciseDuty() As Double
        Get
            If Not Me.IsAffected Then Return m_ExciseDuty
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ExciseDuty") Then Throw New ExpressionFoundException("ExciseDuty")
                m_ExciseDuty = Value
                'update change records
                DirtyFields("ExciseDuty") = "ExciseDuty"
                AssignmentParams("@param_ExciseDuty") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Held as a String, unlike the Integer codes above, so a code such as "007" keeps its leading
    ''' zeros when stored and when queued.
    ''' </summary>
    Public Property ManufacturerCode() As String
        Get
            If Not Me.IsAffected Then Return m_ManufacturerCode
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ManufacturerCode") Then Throw New ExpressionFoundException("ManufacturerCode")
                m_ManufacturerCode = Value
                'update change records
                DirtyFields("ManufacturerCode") = "ManufacturerCode"
                AssignmentParams("@param_ManufacturerCode") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String code like ManufacturerCode, so leading zeros and letters are kept. Nothing here
    ''' checks it against ManufacturerCode.
    ''' </summary>
    Public Property DivisionCode() As String
        Get
            If Not Me.IsAffected Then Return m_DivisionCode
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_DivisionCode") Then Throw New ExpressionFoundException("DivisionCode")
                m_DivisionCode = Value
                'update change records
                DirtyFields("DivisionCode") = "DivisionCode"
                AssignmentParams("@param_DivisionCode") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Nothing in this class reads SaveTag. It is just another column, loaded from the row and
    ''' recorded in DirtyFields and AssignmentParams when assigned.
    ''' </summary>
    Public Property SaveTag() As Integer
        Get
            If Not Me.IsAffected Then Return m_SaveTag
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_SaveTag") Then Throw New ExpressionFoundException("SaveTag")
                m_SaveTag = Value
                'update change records
                DirtyFields("SaveTag") = "SaveTag"
                AssignmentParams("@param_SaveTag") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is a plain field and does not increase by itself. Only an explicit assignment changes
    ''' it and marks it for saving.
    ''' </summary>
    Public Property ModificationCount() As Integer
        Get
            If Not Me.IsAffected Then Return m_ModificationCount
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModificationCount") Then Throw New ExpressionFoundException("ModificationCount")
                ' Assigning the same count that was loaded still queues it, so writing back an
                ' unchanged count still puts "ModificationCount" into DirtyFields.
                m_ModificationCount = Value
                'update change records
                DirtyFields("ModificationCount") = "ModificationCount"
                AssignmentParams("@param_ModificationCount") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double property kept apart from Quantity. Neither value is derived from the other, so each
    ''' has to be assigned on its own.
    ''' </summary>
    Public Property LooseQuantity() As Double
        Get
            If Not Me.IsAffected Then Return m_LooseQuantity
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_LooseQuantity") Then Throw New ExpressionFoundException("LooseQuantity")
                m_LooseQuantity = Value
                'update change records
                DirtyFields("LooseQuantity") = "LooseQuantity"
                AssignmentParams("@param_LooseQuantity") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double quantity, with a name matching the Boolean DiscountStockCheck. Setting one leaves the
    ''' other unchanged.
    ''' </summary>
    Public Property DiscountStock() As Double
        Get
            If Not Me.IsAffected Then Return m_DiscountStock
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_DiscountStock") Then Throw New ExpressionFoundException("DiscountStock")
                m_DiscountStock = Value
                'update change records
                DirtyFields("DiscountStock") = "DiscountStock"
                AssignmentParams("@param_DiscountStock") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The property takes a Byte, so callers must convert to 0..255 before assigning. A larger
    ''' Integer will not convert.
    ''' </summary>
    Public Property AdjustmentId() As Byte
        Get
            If Not Me.IsAffected Then Return m_AdjustmentId
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Byte)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_AdjustmentId") Then Throw New ExpressionFoundException("AdjustmentId")
                ' The Byte is queued as a Byte, so the value placed in AssignmentParams is already
                ' limited to 0 to 255 by its type.
                m_AdjustmentId = Value
                'update change records
                DirtyFields("AdjustmentId") = "AdjustmentId"
                AssignmentParams("@param_AdjustmentId") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double property. Assigning it leaves SalePrice as it was, so the two can hold different
    ''' values at the same time.
    ''' </summary>
    Public Property ReworkedSalePrice() As Double
        Get
            If Not Me.IsAffected Then Return m_ReworkedSalePrice
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReworkedSalePrice") Then Throw New ExpressionFoundException("ReworkedSalePrice")
                m_ReworkedSalePrice = Value
                'update change records
                DirtyFields("ReworkedSalePrice") = "ReworkedSalePrice"
                AssignmentParams("@param_ReworkedSalePrice") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Boolean flag. This class only stores it; no amount field is adjusted when it changes.
    ''' </summary>
    Public Property IsDiscountAmount() As Boolean
        Get
            If Not Me.IsAffected Then Return m_IsDiscountAmount
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsDiscountAmount") Then Throw New ExpressionFoundException("IsDiscountAmount")
                ' Flipping the flag leaves both Discountamount and DiscountPercentage as they
                ' were. Only the flag's own member and change records are updated.
                m_IsDiscountAmount = Value
                'update change records
                DirtyFields("IsDiscountAmount") = "IsDiscountAmount"
                AssignmentParams("@param_IsDiscountAmount") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Boolean flag stored as given. This class performs no stock check when it is True.
    ''' </summary>
    Public Property FreeStockCheck() As Boolean
        Get
            If Not Me.IsAffected Then Return m_FreeStockCheck
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeStockCheck") Then Throw New ExpressionFoundException("FreeStockCheck")
                m_FreeStockCheck = Value
                'update change records
                DirtyFields("FreeStockCheck") = "FreeStockCheck"
                AssignmentParams("@param_FreeStockCheck") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Boolean flag stored as given. Like FreeStockCheck, it drives no check inside this class.
    ''' </summary>
    Public Property DiscountStockCheck() As Boolean
        Get
            If Not Me.IsAffected Then Return m_DiscountStockCheck
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_DiscountStockCheck") Then Throw New ExpressionFoundException("DiscountStockCheck")
                m_DiscountStockCheck = Value
                'update change records
                DirtyFields("DiscountStockCheck") = "DiscountStockCheck"
                AssignmentParams("@param_DiscountStockCheck") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double property. It is not derived from Itemcost and Quantity here, so it changes only when
    ''' it is assigned or loaded.
    ''' </summary>
    Public Property CostofSales() As Double
        Get
            If Not Me.IsAffected Then Return m_CostofSales
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CostofSales") Then Throw New ExpressionFoundException("CostofSales")
                m_CostofSales = Value
                'update change records
                DirtyFields("CostofSales") = "CostofSales"
                AssignmentParams("@param_CostofSales") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer code, separate from the Single CST amount. The two use different member types and
    ''' different columns.
    ''' </summary>
    Public Property CSTCode() As Integer
        Get
            If Not Me.IsAffected Then Return m_CSTCode
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CSTCode") Then Throw New ExpressionFoundException("CSTCode")
                m_CSTCode = Value
                'update change records
                DirtyFields("CSTCode") = "CSTCode"
                AssignmentParams("@param_CSTCode") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer property handled like any other column. It is loaded from the row and, when
    ''' assigned, marked dirty and queued like the rest.
    ''' </summary>
    Public Property TempID() As Integer
        Get
            If Not Me.IsAffected Then Return m_TempID
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_TempID") Then Throw New ExpressionFoundException("TempID")
                m_TempID = Value
                'update change records
                DirtyFields("TempID") = "TempID"
                AssignmentParams("@param_TempID") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Setting this flag does not also set BatchLockReleasedDate or BatchLockReleasedUser. Each of
    ''' the three is recorded separately.
    ''' </summary>
    Public Property IsBatchLocked() As Boolean
        Get
            If Not Me.IsAffected Then Return m_IsBatchLocked
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsBatchLocked") Then Throw New ExpressionFoundException("IsBatchLocked")
                ' Setting the flag to False does not fill BatchLockReleasedDate with the current
                ' time. That date changes only when it is assigned itself.
                m_IsBatchLocked = Value
                'update change records
                DirtyFields("IsBatchLocked") = "IsBatchLocked"
                AssignmentParams("@param_IsBatchLocked") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Date field. It loads as the default Date value when the column is NULL.
    ''' </summary>
    Public Property BatchLockReleasedDate() As Date
        Get
            If Not Me.IsAffected Then Return m_BatchLockReleasedDate
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchLockReleasedDate") Then Throw New ExpressionFoundException("BatchLockReleasedDate")
                ' Assigning the default Date queues that value as well. The setter does not treat
                ' it as "no date" and does not skip it.
                m_BatchLockReleasedDate = Value
                'update change records
                DirtyFields("BatchLockReleasedDate") = "BatchLockReleasedDate"
                AssignmentParams("@param_BatchLockReleasedDate") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String property. Assigning it does not change IsBatchLocked, and Nothing is kept as Nothing.
    ''' </summary>
    Public Property BatchLockReleasedUser() As String
        Get
            If Not Me.IsAffected Then Return m_BatchLockReleasedUser
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchLockReleasedUser") Then Throw New ExpressionFoundException("BatchLockReleasedUser")
                m_BatchLockReleasedUser = Value
                'update change records
                DirtyFields("BatchLockReleasedUser") = "BatchLockReleasedUser"
                AssignmentParams("@param_BatchLockReleasedUser") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer property held as plain data. No printing takes place in this class, and the value is
    ''' independent of FreeProductGroupID.
    ''' </summary>
    Public Property FreeGroupID4Printing() As Integer
        Get
            If Not Me.IsAffected Then Return m_FreeGroupID4Printing
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeGroupID4Printing") Then Throw New ExpressionFoundException("FreeGroupID4Printing")
                m_FreeGroupID4Printing = Value
                'update change records
                DirtyFields("FreeGroupID4Printing") = "FreeGroupID4Printing"
                AssignmentParams("@param_FreeGroupID4Printing") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Boolean flag with no effect on Freequantity or FreeProductCode in this class. It is stored
    ''' and queued as given.
    ''' </summary>
    Public Property FreeRow() As Boolean
        Get
            If Not Me.IsAffected Then Return m_FreeRow
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeRow") Then Throw New ExpressionFoundException("FreeRow")
                m_FreeRow = Value
                'update change records
                DirtyFields("FreeRow") = "FreeRow"
                AssignmentParams("@param_FreeRow") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double with no check against Quantity. A return larger than the sale is accepted.
    ''' </summary>
    Public Property ReturnQuantity() As Double
        Get
            If Not Me.IsAffected Then Return m_ReturnQuantity
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReturnQuantity") Then Throw New ExpressionFoundException("ReturnQuantity")
                m_ReturnQuantity = Value
                'update change records
                DirtyFields("ReturnQuantity") = "ReturnQuantity"
                AssignmentParams("@param_ReturnQuantity") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double with no check against Freequantity, the same as ReturnQuantity.
    ''' </summary>
    Public Property ReturnFreeQuantity() As Double
        Get
            If Not Me.IsAffected Then Return m_ReturnFreeQuantity
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReturnFreeQuantity") Then Throw New ExpressionFoundException("ReturnFreeQuantity")
                m_ReturnFreeQuantity = Value
                'update change records
                DirtyFields("ReturnFreeQuantity") = "ReturnFreeQuantity"
                AssignmentParams("@param_ReturnFreeQuantity") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String field. It loads as Nothing when the column is NULL and is not checked against
    ''' RefBillDate.
    ''' </summary>
    Public Property RefBillNumber() As String
        Get
            If Not Me.IsAffected Then Return m_RefBillNumber
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_RefBillNumber") Then Throw New ExpressionFoundException("RefBillNumber")
                m_RefBillNumber = Value
                'update change records
                DirtyFields("RefBillNumber") = "RefBillNumber"
                AssignmentParams("@param_RefBillNumber") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Date property set independently of Transactiondate. A reference date later than the
    ''' transaction date is not rejected.
    ''' </summary>
    Public Property RefBillDate() As Date
        Get
            If Not Me.IsAffected Then Return m_RefBillDate
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_RefBillDate") Then Throw New ExpressionFoundException("RefBillDate")
                m_RefBillDate = Value
                'update change records
                DirtyFields("RefBillDate") = "RefBillDate"
                AssignmentParams("@param_RefBillDate") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer code stored as given. A value of 0 is a valid assignment here and is queued like any
    ''' other value.
    ''' </summary>
    Public Property SalesManCode() As Integer
        Get
            If Not Me.IsAffected Then Return m_SalesManCode
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalesManCode") Then Throw New ExpressionFoundException("SalesManCode")
                m_SalesManCode = Value
                'update change records
                DirtyFields("SalesManCode") = "SalesManCode"
                AssignmentParams("@param_SalesManCode") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer property that does not feed PriceLevel or any discount member. Changing it records
    ''' only its own column.
    ''' </summary>
    Public Property Customertype() As Integer
        Get
            If Not Me.IsAffected Then Return m_Customertype
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Customertype") Then Throw New ExpressionFoundException("Customertype")
                m_Customertype = Value
                'update change records
                DirtyFields("Customertype") = "Customertype"
                AssignmentParams("@param_Customertype") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double property separate from MRP and MRPTotal. None of the three is computed from another
    ''' here.
    ''' </summary>
    Public Property ReworkedMRP() As Double
        Get
            If Not Me.IsAffected Then Return m_ReworkedMRP
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReworkedMRP") Then Throw New ExpressionFoundException("ReworkedMRP")
                m_ReworkedMRP = Value
                'update change records
                DirtyFields("ReworkedMRP") = "ReworkedMRP"
                AssignmentParams("@param_ReworkedMRP") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double quantity independent of Quantity. An order quantity different from the sold quantity
    ''' is accepted.
    ''' </summary>
    Public Property OrderQty() As Double
        Get
            If Not Me.IsAffected Then Return m_OrderQty
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_OrderQty") Then Throw New ExpressionFoundException("OrderQty")
                m_OrderQty = Value
                'update change records
                DirtyFields("OrderQty") = "OrderQty"
                AssignmentParams("@param_OrderQty") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer property separate from GroupPLNumber. Both are loaded and assigned on their own.
    ''' </summary>
    Public Property PickListNumber() As Integer
        Get
            If Not Me.IsAffected Then Return m_PickListNumber
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_PickListNumber") Then Throw New ExpressionFoundException("PickListNumber")
                m_PickListNumber = Value
                'update change records
                DirtyFields("PickListNumber") = "PickListNumber"
                AssignmentParams("@param_PickListNumber") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer code stored as given. Nothing here checks it against Locationid.
    ''' </summary>
    Public Property RackCode() As Integer
        Get
            If Not Me.IsAffected Then Return m_RackCode
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_RackCode") Then Throw New ExpressionFoundException("RackCode")
                m_RackCode = Value
                'update change records
                DirtyFields("RackCode") = "RackCode"
                AssignmentParams("@param_RackCode") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Date field. It loads as the default Date value when the column is NULL.
    ''' </summary>
    Public Property PickListDate() As Date
        Get
            If Not Me.IsAffected Then Return m_PickListDate
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_PickListDate") Then Throw New ExpressionFoundException("PickListDate")
                m_PickListDate = Value
                'update change records
                DirtyFields("PickListDate") = "PickListDate"
                AssignmentParams("@param_PickListDate") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    Public Property GroupPLNumber() As Integer
        Get
            If Not Me.IsAffected Then Return m_GroupPLNumber
            Throw New NoCurrentMProductSaleInformationException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_GroupPLNumber") Then Throw New ExpressionFoundException("GroupPLNumber")
                m_GroupPLNumber = Value
                'update change records
                DirtyFields("GroupPLNumber") = "GroupPLNumber"
                AssignmentParams("@param_GroupPLNumber") = Value
            Else
                Throw New NoCurrentMProductSaleInformationException
            End If
        End Set
    End Property
    'Constructor
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        ' This constructor builds a record with no row loaded. Every member starts at its type
        ' default.
        MyBase.New(Connection, Transaction)
        ' The table name is set only after the base constructor has returned.
        MyBase.Table = "MProductSaleInformation"
    End Sub
    ''' <summary>
    ''' Condition is passed to the base constructor unchanged. IsLockRequired defaults to False, so
    ''' no lock is requested unless the caller asks for one.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition, Connection, Transaction and IsLockRequired are passed on in that order. Table
        ' is assigned only after this call returns, so while the base constructor runs it does not
        ' yet hold "MProductSaleInformation".
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' The table name is set after the base constructor has run, the same as in the other
        ' constructor.
        MyBase.Table = "MProductSaleInformation"
    End Sub
    ''' <summary>
    ''' Copies one row into the members. The reader must already be positioned on a row, because
    ''' IsDBNull and GetValue read the current row. Columns are found by name, so their order in the
    ''' query does not matter, but every listed name must be present or GetOrdinal fails. Members
    ''' are written directly, not through the properties, so loading adds nothing to DirtyFields or
    ''' AssignmentParams and ignores IsAffected.
    ''' </summary>
    Protected Overloads Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Columns are read in the order written below. If one fails, the columns after it are not
        ' read, so moving a line changes which members are refreshed before an error.
        Try
            ' A NULL column skips the assignment and leaves the member's previous value. On a
            ' reused instance, that can be a value from an earlier row.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Integer)
            ' Each column name goes through GetOrdinal twice, once for the NULL test and once for
            ' GetValue. Both calls return the same index for the same reader.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Terminalnumber")) Then m_Terminalnumber = CType(Reader.GetValue(Reader.GetOrdinal("Terminalnumber")), Integer)
            ' A text column holding "12" converts to 12 through CType, while text that is not a
            ' number makes CType throw and ends the load at this column.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Productcode")) Then m_Productcode = CType(Reader.GetValue(Reader.GetOrdinal("Productcode")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Producttype")) Then m_Producttype = CType(Reader.GetValue(Reader.GetOrdinal("Producttype")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Schedulecode")) Then m_Schedulecode = CType(Reader.GetValue(Reader.GetOrdinal("Schedulecode")), Integer)
            ' CType to String turns a column that is not text into its text form. A text column is
            ' taken as is, including any trailing spaces the provider returns.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Productalternatecodes")) Then m_Productalternatecodes = CType(Reader.GetValue(Reader.GetOrdinal("Productalternatecodes")), String)
            ' CType converts the boxed value with Visual Basic rules rather than a strict cast, so
            ' an Int16 or Decimal column also loads. A Decimal 7.5 becomes 8, because halves round
            ' to the even integer.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Billnumber")) Then m_Billnumber = CType(Reader.GetValue(Reader.GetOrdinal("Billnumber")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("BNumber")) Then m_BNumber = CType(Reader.GetValue(Reader.GetOrdinal("BNumber")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
            ' A 64-bit value above 2147483647 overflows Integer here and ends the load with the
            ' members read so far already updated.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then m_ID = CType(Reader.GetValue(Reader.GetOrdinal("ID")), Integer)
            ' A non-date column value that CType cannot convert throws here and stops the load.
            ' Members already assigned keep their new values.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Transactiondate")) Then m_Transactiondate = CType(Reader.GetValue(Reader.GetOrdinal("Transactiondate")), Date)
            ' A Decimal column converts to Double. Very long decimals can lose digits beyond about
            ' 15 significant places.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Quantity")) Then m_Quantity = CType(Reader.GetValue(Reader.GetOrdinal("Quantity")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Batchcode")) Then m_Batchcode = CType(Reader.GetValue(Reader.GetOrdinal("Batchcode")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Batchdescription")) Then m_Batchdescription = CType(Reader.GetValue(Reader.GetOrdinal("Batchdescription")), String)
            ' A DateTime column arrives as a Date, and CType passes it through unchanged, time of
            ' day included.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Expirydate")) Then m_Expirydate = CType(Reader.GetValue(Reader.GetOrdinal("Expirydate")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Schemecode")) Then m_Schemecode = CType(Reader.GetValue(Reader.GetOrdinal("Schemecode")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Freequantity")) Then m_Freequantity = CType(Reader.GetValue(Reader.GetOrdinal("Freequantity")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeProductCode")) Then m_FreeProductCode = CType(Reader.GetValue(Reader.GetOrdinal("FreeProductCode")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeBatchCode")) Then m_FreeBatchCode = CType(Reader.GetValue(Reader.GetOrdinal("FreeBatchCode")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Taxid")) Then m_Taxid = CType(Reader.GetValue(Reader.GetOrdinal("Taxid")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Discountamount")) Then m_Discountamount = CType(Reader.GetValue(Reader.GetOrdinal("Discountamount")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Taxamount")) Then m_Taxamount = CType(Reader.GetValue(Reader.GetOrdinal("Taxamount")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Transactionamount")) Then m_Transactionamount = CType(Reader.GetValue(Reader.GetOrdinal("Transactionamount")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Itemcost")) Then m_Itemcost = CType(Reader.GetValue(Reader.GetOrdinal("Itemcost")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Transactionvalidity")) Then m_Transactionvalidity = CType(Reader.GetValue(Reader.GetOrdinal("Transactionvalidity")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Transactiontime")) Then m_Transactiontime = CType(Reader.GetValue(Reader.GetOrdinal("Transactiontime")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Adjustmenttype")) Then m_Adjustmenttype = CType(Reader.GetValue(Reader.GetOrdinal("Adjustmenttype")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then m_MRP = CType(Reader.GetValue(Reader.GetOrdinal("MRP")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("MRPTotal")) Then m_MRPTotal = CType(Reader.GetValue(Reader.GetOrdinal("MRPTotal")), Double)
            ' If the column is a bit column, CType follows the Visual Basic rule for Boolean to
            ' Integer, so True loads as -1 and False as 0.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Discounteligible")) Then m_Discounteligible = CType(Reader.GetValue(Reader.GetOrdinal("Discounteligible")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate")) Then m_Rate = CType(Reader.GetValue(Reader.GetOrdinal("Rate")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Locationid")) Then m_Locationid = CType(Reader.GetValue(Reader.GetOrdinal("Locationid")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Purchaseunit")) Then m_Purchaseunit = CType(Reader.GetValue(Reader.GetOrdinal("Purchaseunit")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Saleunit")) Then m_Saleunit = CType(Reader.GetValue(Reader.GetOrdinal("Saleunit")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Dosageinfo")) Then m_Dosageinfo = CType(Reader.GetValue(Reader.GetOrdinal("Dosageinfo")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Wastage")) Then m_Wastage = CType(Reader.GetValue(Reader.GetOrdinal("Wastage")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Repackqty")) Then m_Repackqty = CType(Reader.GetValue(Reader.GetOrdinal("Repackqty")), Double)
            ' The narrowing to Single happens here, so a stored 12345.678 comes back as 12345.68.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Cashdiscount")) Then m_Cashdiscount = CType(Reader.GetValue(Reader.GetOrdinal("Cashdiscount")), Single)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Salestaxcode")) Then m_Salestaxcode = CType(Reader.GetValue(Reader.GetOrdinal("Salestaxcode")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxCode")) Then m_PurchaseTaxCode = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseTaxCode")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("CST")) Then m_CST = CType(Reader.GetValue(Reader.GetOrdinal("CST")), Single)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Username")) Then m_Username = CType(Reader.GetValue(Reader.GetOrdinal("Username")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Surchargebeforetax")) Then m_Surchargebeforetax = CType(Reader.GetValue(Reader.GetOrdinal("Surchargebeforetax")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Surchargeaftertax")) Then m_Surchargeaftertax = CType(Reader.GetValue(Reader.GetOrdinal("Surchargeaftertax")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rstamt")) Then m_Rstamt = CType(Reader.GetValue(Reader.GetOrdinal("Rstamt")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxonMRP")) Then m_TaxonMRP = CType(Reader.GetValue(Reader.GetOrdinal("TaxonMRP")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Tngstamount")) Then m_Tngstamount = CType(Reader.GetValue(Reader.GetOrdinal("Tngstamount")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("SconST")) Then m_SconST = CType(Reader.GetValue(Reader.GetOrdinal("SconST")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("PriceLevel")) Then m_PriceLevel = CType(Reader.GetValue(Reader.GetOrdinal("PriceLevel")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Billpromotioncode")) Then m_Billpromotioncode = CType(Reader.GetValue(Reader.GetOrdinal("Billpromotioncode")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Otherdiscount")) Then m_Otherdiscount = CType(Reader.GetValue(Reader.GetOrdinal("Otherdiscount")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Lastadjustmentdate")) Then m_Lastadjustmentdate = CType(Reader.GetValue(Reader.GetOrdinal("Lastadjustmentdate")), Date)
            ' A numeric column converts with 0 as False and any nonzero value as True.
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsTaxInclusive")) Then m_IsTaxInclusive = CType(Reader.GetValue(Reader.GetOrdinal("IsTaxInclusive")), Boolean)
            ' A text column holding "True" or "False" also converts. Text that is neither a
            ' Boolean word nor a number makes CType throw.
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsTaxBeforeDiscount")) Then m_IsTaxBeforeDiscount = CType(Reader.GetValue(Reader.GetOrdinal("IsTaxBeforeDiscount")), Boolean)
            ' A numeric column is converted to its text form here, for example 10 becomes "10".
            If Not Reader.IsDBNull(Reader.GetOrdinal("ConversionFactor")) Then m_ConversionFactor = CType(Reader.GetValue(Reader.GetOrdinal("ConversionFactor")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("StockNotAffected")) Then m_StockNotAffected = CType(Reader.GetValue(Reader.GetOrdinal("StockNotAffected")), Boolean)
            If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentMode")) Then m_AdjustmentMode = CType(Reader.GetValue(Reader.GetOrdinal("AdjustmentMode")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) Then m_ReferenceNumber = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceNumber")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) Then m_ReferenceDate = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceDate")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsStatisticsUpdated")) Then m_IsStatisticsUpdated = CType(Reader.GetValue(Reader.GetOrdinal("IsStatisticsUpdated")), Boolean)
            If Not Reader.IsDBNull(Reader.GetOrdinal("BulkRate")) Then m_BulkRate = CType(Reader.GetValue(Reader.GetOrdinal("BulkRate")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("BulkQuantity")) Then m_BulkQuantity = CType(Reader.GetValue(Reader.GetOrdinal("BulkQuantity")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice")) Then m_PurchasePrice = CType(Reader.GetValue(Reader.GetOrdinal("PurchasePrice")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("RetailerPrice")) Then m_RetailerPrice = CType(Reader.GetValue(Reader.GetOrdinal("RetailerPrice")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("UnitRate")) Then m_UnitRate = CType(Reader.GetValue(Reader.GetOrdinal("UnitRate")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ManufacturingDate")) Then m_ManufacturingDate = CType(Reader.GetValue(Reader.GetOrdinal("ManufacturingDate")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeProductGroupID")) Then m_FreeProductGroupID = CType(Reader.GetValue(Reader.GetOrdinal("FreeProductGroupID")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeTag")) Then m_FreeTag = CType(Reader.GetValue(Reader.GetOrdinal("FreeTag")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeVatAmount")) Then m_FreeVatAmount = CType(Reader.GetValue(Reader.GetOrdinal("FreeVatAmount")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalePrice")) Then m_SalePrice = CType(Reader.GetValue(Reader.GetOrdinal("SalePrice")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountPercentage")) Then m_DiscountPercentage = CType(Reader.GetValue(Reader.GetOrdinal("DiscountPercentage")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("MarginPercentage")) Then m_MarginPercentage = CType(Reader.GetValue(Reader.GetOrdinal("MarginPercentage")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExciseDuty")) Then m_ExciseDuty = CType(Reader.GetValue(Reader.GetOrdinal("ExciseDuty")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ManufacturerCode")) Then m_ManufacturerCode = CType(Reader.GetValue(Reader.GetOrdinal("ManufacturerCode")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("SaveTag")) Then m_SaveTag = CType(Reader.GetValue(Reader.GetOrdinal("SaveTag")), Integer)
            ' The stored count is copied as it is. Loading does not add one to it or mark it as
            ' changed.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModificationCount")) Then m_ModificationCount = CType(Reader.GetValue(Reader.GetOrdinal("ModificationCount")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("LooseQuantity")) Then m_LooseQuantity = CType(Reader.GetValue(Reader.GetOrdinal("LooseQuantity")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountStock")) Then m_DiscountStock = CType(Reader.GetValue(Reader.GetOrdinal("DiscountStock")), Double)
            ' A stored 300 does not fit a Byte, so the conversion overflows and the load stops at
            ' this column.
            If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentId")) Then m_AdjustmentId = CType(Reader.GetValue(Reader.GetOrdinal("AdjustmentId")), Byte)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReworkedSalePrice")) Then m_ReworkedSalePrice = CType(Reader.GetValue(Reader.GetOrdinal("ReworkedSalePrice")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsDiscountAmount")) Then m_IsDiscountAmount = CType(Reader.GetValue(Reader.GetOrdinal("IsDiscountAmount")), Boolean)
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStockCheck")) Then m_FreeStockCheck = CType(Reader.GetValue(Reader.GetOrdinal("FreeStockCheck")), Boolean)
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountStockCheck")) Then m_DiscountStockCheck = CType(Reader.GetValue(Reader.GetOrdinal("DiscountStockCheck")), Boolean)
            If Not Reader.IsDBNull(Reader.GetOrdinal("CostofSales")) Then m_CostofSales = CType(Reader.GetValue(Reader.GetOrdinal("CostofSales")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("CSTCode")) Then m_CSTCode = CType(Reader.GetValue(Reader.GetOrdinal("CSTCode")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TempID")) Then m_TempID = CType(Reader.GetValue(Reader.GetOrdinal("TempID")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsBatchLocked")) Then m_IsBatchLocked = CType(Reader.GetValue(Reader.GetOrdinal("IsBatchLocked")), Boolean)
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchLockReleasedDate")) Then m_BatchLockReleasedDate = CType(Reader.GetValue(Reader.GetOrdinal("BatchLockReleasedDate")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchLockReleasedUser")) Then m_BatchLockReleasedUser = CType(Reader.GetValue(Reader.GetOrdinal("BatchLockReleasedUser")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeGroupID4Printing")) Then m_FreeGroupID4Printing = CType(Reader.GetValue(Reader.GetOrdinal("FreeGroupID4Printing")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeRow")) Then m_FreeRow = CType(Reader.GetValue(Reader.GetOrdinal("FreeRow")), Boolean)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnQuantity")) Then m_ReturnQuantity = CType(Reader.GetValue(Reader.GetOrdinal("ReturnQuantity")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnFreeQuantity")) Then m_ReturnFreeQuantity = CType(Reader.GetValue(Reader.GetOrdinal("ReturnFreeQuantity")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("RefBillNumber")) Then m_RefBillNumber = CType(Reader.GetValue(Reader.GetOrdinal("RefBillNumber")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("RefBillDate")) Then m_RefBillDate = CType(Reader.GetValue(Reader.GetOrdinal("RefBillDate")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesManCode")) Then m_SalesManCode = CType(Reader.GetValue(Reader.GetOrdinal("SalesManCode")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Customertype")) Then m_Customertype = CType(Reader.GetValue(Reader.GetOrdinal("Customertype")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReworkedMRP")) Then m_ReworkedMRP = CType(Reader.GetValue(Reader.GetOrdinal("ReworkedMRP")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderQty")) Then m_OrderQty = CType(Reader.GetValue(Reader.GetOrdinal("OrderQty")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("PickListNumber")) Then m_PickListNumber = CType(Reader.GetValue(Reader.GetOrdinal("PickListNumber")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("RackCode")) Then m_RackCode = CType(Reader.GetValue(Reader.GetOrdinal("RackCode")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("PickListDate")) Then m_PickListDate = CType(Reader.GetValue(Reader.GetOrdinal("PickListDate")), Date)
            ' Last column read. Reaching the end without an exception means every listed column
            ' was present and could be converted.
            If Not Reader.IsDBNull(Reader.GetOrdinal("GroupPLNumber")) Then m_GroupPLNumber = CType(Reader.GetValue(Reader.GetOrdinal("GroupPLNumber")), Integer)
        Catch exp As Exception
            ' The exception is passed on to the caller, and the members assigned before the
            ' failing column keep their new values.
            Throw exp
        End Try
    End Sub
End Class
