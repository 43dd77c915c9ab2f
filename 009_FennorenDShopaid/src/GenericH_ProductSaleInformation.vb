Option Explicit On 

Imports System.Data
imports Fennoren

''' <summary>
''' Holds one row of H_ProductSaleInformation. The class is MustInherit and both constructors are
''' Protected, so only a subclass can create an instance. A change is recorded only when a value
''' goes through a property setter; loading from a reader records nothing. The attribute makes every
''' private member below part of the serialized state.
''' </summary>
<System.Serializable()> _
Public MustInherit Class GenericH_ProductSaleInformation
    Inherits GenericWrapper
#Region "Private Members"
    ''' <summary>
    ''' Each member holds one column value directly and starts at its type default until a reader
    ''' load or a setter assigns it. Each member must keep the same type as its property and its
    ''' CType in SetFieldValuesToFieldMembers.
    ''' </summary>
    Private m_SeriesTransID As Integer
    Private m_Terminalnumber As Integer
    Private m_Productcode As Integer
    Private m_Producttype As Integer
    Private m_Schedulecode As Integer
    Private m_Productalternatecodes As String
    Private m_BillNumber As Integer
    Private m_BNumber As String
    Private m_SeriesName As String
    Private m_ID As Integer
    Private m_Transactiondate As Date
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
    Private m_Cashdiscount As Single
    Private m_Salestaxcode As Integer
    Private m_PurchaseTaxCode As Integer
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
    Private m_LooseQuantity As Double
    Private m_DiscountStock As Double
    Private m_AdjustmentId As Byte
    Private m_ReworkedSalePrice As Double
    Private m_IsDiscountAmount As Boolean
    Private m_PickListNumber As Integer
    Private m_RackCode As Integer
    Private m_PickListDate As Date
    Private m_FreeStockCheck As Boolean
    Private m_DiscountStockCheck As Boolean
    Private m_CostofSales As Double
    Private m_CSTCode As Integer
    Private m_GroupPLNumber As Integer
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

#End Region

#Region "Public Properties"
    ''' <summary>
    ''' Every property in this region follows this shape: a guarded getter, and a setter that checks
    ''' ExpressionParams, writes the member, then records the change in DirtyFields and
    ''' AssignmentParams. Only assignment through a setter is recorded.
    ''' </summary>
    Public Property SeriesTransID() As Integer
        Get
            ' Reading is refused while IsAffected is True, with the same exception the setter
            ' throws. Once that flag is set, the values cannot be read back through any property,
            ' even though the private members still hold them.
            If Not IsAffected Then
                Return m_SeriesTransID
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            ' The checks run in a fixed order, and each throws before anything changes. While
            ' IsAffected is True the setter always throws. While ExpressionParams holds
            ' "@param_SeriesTransID" a plain value is refused. Only then are the member,
            ' DirtyFields and AssignmentParams written. The value is not compared with the current
            ' one, so assigning the same value again still marks the column dirty.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesTransID") Then
                    Throw New ExpressionFoundException("SeriesTransID")
                Else
                    m_SeriesTransID = Value
                    ' The property name serves as both key and value here, and the same string
                    ' names the column in SetFieldValuesToFieldMembers. Renaming a property means
                    ' changing this string, both "@param_" keys and the reader column name
                    ' together.
                    DirtyFields("SeriesTransID") = "SeriesTransID"
                    ' This key must stay identical to the one tested in ExpressionParams above.
                    ' The ContainsKey guard only covers this column while the two strings match,
                    ' and every other property repeats the same pairing.
                    AssignmentParams("@param_SeriesTransID") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Terminalnumber accepts any Integer, including zero and negative numbers, because the setter
    ''' makes no range check. After a load, a value of 0 may be a stored zero or a NULL column left
    ''' at the type default, and the getter cannot tell the two apart.
    ''' </summary>
    Public Property Terminalnumber() As Integer
        Get
            ' The getter tests only IsAffected. It never consults ExpressionParams, so while an
            ' expression is queued for Terminalnumber it still returns the member's last loaded or
            ' set value, not the expression's result.
            If Not IsAffected Then
                Return m_Terminalnumber
            Else
                ' This exception is built with no arguments, so it does not name the property that
                ' was read. ExpressionFoundException, by contrast, receives the property name.
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            ' IsAffected is the outer test. While it is True, this setter raises
            ' NoCurrentH_ProductSaleInformationException even when ExpressionParams also holds
            ' "@param_Terminalnumber", so that exception wins over ExpressionFoundException.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Terminalnumber") Then
                    ' Only the bare property name is passed, not the "@param_" key. Code that
                    ' catches this and wants the matching ExpressionParams entry must add the
                    ' prefix back.
                    Throw New ExpressionFoundException("Terminalnumber")
                Else
                    m_Terminalnumber = Value
                    ' DirtyFields gets the same string as both key and value. Setting
                    ' Terminalnumber twice overwrites that one entry rather than adding a second,
                    ' so the column is listed once however many times it is set.
                    DirtyFields("Terminalnumber") = "Terminalnumber"
                    ' Assigning by indexer replaces any earlier queued value for this key. After
                    ' setting 3 and then 5, only 5 remains under "@param_Terminalnumber".
                    AssignmentParams("@param_Terminalnumber") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Productcode is held independently of FreeProductCode and Producttype. Setting one never
    ''' changes the others, so keeping them consistent is up to the caller.
    ''' </summary>
    Public Property Productcode() As Integer
        Get
            If Not IsAffected Then
                ' Until a load or a setter writes it, the member holds the Integer default 0.
                Return m_Productcode
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Productcode") Then
                    Throw New ExpressionFoundException("Productcode")
                Else
                    ' No lookup or existence check runs against Value. An Integer that matches no
                    ' product is stored and queued unchanged.
                    m_Productcode = Value
                    DirtyFields("Productcode") = "Productcode"
                    AssignmentParams("@param_Productcode") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Producttype is an Integer stored as given. Nothing in this class limits it to a known set of
    ''' values.
    ''' </summary>
    Public Property Producttype() As Integer
        Get
            If Not IsAffected Then
                Return m_Producttype
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Producttype") Then
                    Throw New ExpressionFoundException("Producttype")
                Else
                    m_Producttype = Value
                    DirtyFields("Producttype") = "Producttype"
                    AssignmentParams("@param_Producttype") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Schedulecode is a plain Integer with no validation. When it is loaded from a fractional
    ''' column, 1.5 becomes 2 and 2.5 also becomes 2, under Visual Basic's round-half-to-even
    ''' conversion.
    ''' </summary>
    Public Property Schedulecode() As Integer
        Get
            If Not IsAffected Then
                Return m_Schedulecode
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Schedulecode") Then
                    Throw New ExpressionFoundException("Schedulecode")
                Else
                    m_Schedulecode = Value
                    DirtyFields("Schedulecode") = "Schedulecode"
                    AssignmentParams("@param_Schedulecode") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Productalternatecodes is kept as one String. Nothing here splits or parses it, so any
    ''' internal separator format is only a convention between callers.
    ''' </summary>
    Public Property Productalternatecodes() As String
        Get
            If Not IsAffected Then
                Return m_Productalternatecodes
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As String)
            ' Nothing passes this check and is stored as Nothing. An empty string "" is stored as
            ' a distinct value, and both are queued in AssignmentParams exactly as given.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Productalternatecodes") Then
                    Throw New ExpressionFoundException("Productalternatecodes")
                Else
                    ' String is a reference type, but .NET strings are immutable, so the member
                    ' cannot change afterwards through the caller's variable.
                    m_Productalternatecodes = Value
                    DirtyFields("Productalternatecodes") = "Productalternatecodes"
                    AssignmentParams("@param_Productalternatecodes") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' BillNumber is an Integer, while RefBillNumber and BNumber are Strings. Copying between them
    ''' needs a conversion, which Visual Basic performs implicitly here because Option Strict is not
    ''' turned on.
    ''' </summary>
    Public Property BillNumber() As Integer
        Get
            If Not IsAffected Then
                Return m_BillNumber
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            ' As in every setter, a refused assignment leaves the member, DirtyFields and
            ' AssignmentParams exactly as they were before the call.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BillNumber") Then
                    Throw New ExpressionFoundException("BillNumber")
                Else
                    m_BillNumber = Value
                    DirtyFields("BillNumber") = "BillNumber"
                    AssignmentParams("@param_BillNumber") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' BNumber is stored as text with no format check. The value loaded from the BNumber column
    ''' keeps any leading or trailing spaces the column returns.
    ''' </summary>
    Public Property BNumber() As String
        Get
            If Not IsAffected Then
                Return m_BNumber
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BNumber") Then
                    Throw New ExpressionFoundException("BNumber")
                Else
                    m_BNumber = Value
                    DirtyFields("BNumber") = "BNumber"
                    AssignmentParams("@param_BNumber") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' SeriesName is a String held independently of SeriesTransID. Changing one does not update or
    ''' validate the other.
    ''' </summary>
    Public Property SeriesName() As String
        Get
            If Not IsAffected Then
                ' After loading a row whose SeriesName is NULL into an instance that already held
                ' a name, this returns the earlier row's name.
                Return m_SeriesName
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesName") Then
                    Throw New ExpressionFoundException("SeriesName")
                Else
                    m_SeriesName = Value
                    DirtyFields("SeriesName") = "SeriesName"
                    AssignmentParams("@param_SeriesName") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ID has no special handling. Its setter changes and marks it dirty exactly like any other
    ''' column.
    ''' </summary>
    Public Property ID() As Integer
        Get
            ' ID is read under the same IsAffected guard as every other column, so it is not
            ' available once that flag is True either.
            If Not IsAffected Then
                Return m_ID
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ID") Then
                    Throw New ExpressionFoundException("ID")
                Else
                    m_ID = Value
                    DirtyFields("ID") = "ID"
                    ' ID is queued in AssignmentParams like any other column, so setting it places
                    ' "@param_ID" among the parameters alongside the rest.
                    AssignmentParams("@param_ID") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Transactiondate and Transactiontime are separate members and columns. Setting one never
    ''' updates the other.
    ''' </summary>
    Public Property Transactiondate() As Date
        Get
            ' Transactiondate returns the full stored Date, including any time of day the column
            ' carried. No truncation to midnight happens in this class.
            If Not IsAffected Then
                Return m_Transactiondate
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Date)
            ' Date is a value type, so the setter stores a copy, and later changes to the caller's
            ' variable do not reach the member.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Transactiondate") Then
                    Throw New ExpressionFoundException("Transactiondate")
                Else
                    m_Transactiondate = Value
                    DirtyFields("Transactiondate") = "Transactiondate"
                    AssignmentParams("@param_Transactiondate") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' No property here derives from another. Changing Quantity leaves Transactionamount,
    ''' Taxamount, Discountamount and MRPTotal as they were until each is set.
    ''' </summary>
    Public Property Quantity() As Double
        Get
            ' Quantity is a Double with no sign check. A negative quantity, NaN or infinity is
            ' stored and queued like any other value.
            If Not IsAffected Then
                Return m_Quantity
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                ' A queued expression for Quantity blocks plain assignment only for this column.
                ' Transactionamount and the other amounts can still be set directly in the same
                ' session.
                If ExpressionParams.ContainsKey("@param_Quantity") Then
                    Throw New ExpressionFoundException("Quantity")
                Else
                    m_Quantity = Value
                    DirtyFields("Quantity") = "Quantity"
                    AssignmentParams("@param_Quantity") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Batchcode is an Integer independent of FreeBatchCode and Batchdescription. Setting the code
    ''' does not refresh the description.
    ''' </summary>
    Public Property Batchcode() As Integer
        Get
            If Not IsAffected Then
                Return m_Batchcode
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Batchcode") Then
                    Throw New ExpressionFoundException("Batchcode")
                Else
                    m_Batchcode = Value
                    DirtyFields("Batchcode") = "Batchcode"
                    AssignmentParams("@param_Batchcode") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Batchdescription is free text. This class keeps it alongside Batchcode but never derives one
    ''' from the other.
    ''' </summary>
    Public Property Batchdescription() As String
        Get
            If Not IsAffected Then
                Return m_Batchdescription
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Batchdescription") Then
                    Throw New ExpressionFoundException("Batchdescription")
                Else
                    m_Batchdescription = Value
                    DirtyFields("Batchdescription") = "Batchdescription"
                    AssignmentParams("@param_Batchdescription") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Expirydate is not compared with ManufacturingDate, so an expiry earlier than the
    ''' manufacturing date is stored without complaint.
    ''' </summary>
    Public Property Expirydate() As Date
        Get
            If Not IsAffected Then
                ' A row loaded with a NULL expiry leaves Date.MinValue on a fresh instance.
                ' Comparing that with today reads as long expired.
                Return m_Expirydate
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Expirydate") Then
                    Throw New ExpressionFoundException("Expirydate")
                Else
                    m_Expirydate = Value
                    DirtyFields("Expirydate") = "Expirydate"
                    AssignmentParams("@param_Expirydate") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Schemecode is a plain Integer with no link to Freequantity or FreeProductCode in this class,
    ''' even where a scheme would drive free goods.
    ''' </summary>
    Public Property Schemecode() As Integer
        Get
            If Not IsAffected Then
                Return m_Schemecode
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Schemecode") Then
                    Throw New ExpressionFoundException("Schemecode")
                Else
                    m_Schemecode = Value
                    DirtyFields("Schemecode") = "Schemecode"
                    AssignmentParams("@param_Schemecode") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Freequantity is tracked separately from Quantity. Neither setter adjusts the other, so a
    ''' total of both must be summed by the caller.
    ''' </summary>
    Public Property Freequantity() As Double
        Get
            If Not IsAffected Then
                Return m_Freequantity
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Freequantity") Then
                    Throw New ExpressionFoundException("Freequantity")
                Else
                    m_Freequantity = Value
                    DirtyFields("Freequantity") = "Freequantity"
                    AssignmentParams("@param_Freequantity") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' FreeProductCode may equal Productcode or differ from it. The class stores both without
    ''' comparing them.
    ''' </summary>
    Public Property FreeProductCode() As Integer
        Get
            If Not IsAffected Then
                Return m_FreeProductCode
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeProductCode") Then
                    Throw New ExpressionFoundException("FreeProductCode")
                Else
                    m_FreeProductCode = Value
                    DirtyFields("FreeProductCode") = "FreeProductCode"
                    AssignmentParams("@param_FreeProductCode") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' FreeBatchCode is independent of Batchcode, and both are plain Integers with no check that
    ''' the batch belongs to the product.
    ''' </summary>
    Public Property FreeBatchCode() As Integer
        Get
            If Not IsAffected Then
                Return m_FreeBatchCode
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeBatchCode") Then
                    Throw New ExpressionFoundException("FreeBatchCode")
                Else
                    m_FreeBatchCode = Value
                    DirtyFields("FreeBatchCode") = "FreeBatchCode"
                    AssignmentParams("@param_FreeBatchCode") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Taxid is kept apart from Salestaxcode, PurchaseTaxCode and CSTCode. None of these setters
    ''' reads or changes the other three.
    ''' </summary>
    Public Property Taxid() As Integer
        Get
            If Not IsAffected Then
                Return m_Taxid
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Taxid") Then
                    Throw New ExpressionFoundException("Taxid")
                Else
                    m_Taxid = Value
                    DirtyFields("Taxid") = "Taxid"
                    AssignmentParams("@param_Taxid") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Discountamount is stored as given. It is not recalculated from DiscountPercentage, and
    ''' IsDiscountAmount does not choose between the two inside this class.
    ''' </summary>
    Public Property Discountamount() As Double
        Get
            If Not IsAffected Then
                Return m_Discountamount
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Discountamount") Then
                    Throw New ExpressionFoundException("Discountamount")
                Else
                    m_Discountamount = Value
                    DirtyFields("Discountamount") = "Discountamount"
                    AssignmentParams("@param_Discountamount") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Taxamount is not derived from Taxid, IsTaxInclusive or IsTaxBeforeDiscount here. Changing
    ''' any of those leaves the stored tax as it was.
    ''' </summary>
    Public Property Taxamount() As Double
        Get
            If Not IsAffected Then
                Return m_Taxamount
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Taxamount") Then
                    Throw New ExpressionFoundException("Taxamount")
                Else
                    m_Taxamount = Value
                    DirtyFields("Taxamount") = "Taxamount"
                    AssignmentParams("@param_Taxamount") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Transactionamount keeps whatever value was last set or loaded. Doubles hold amounts in
    ''' binary, so a sum such as 0.1 + 0.2 stored here reads back as 0.30000000000000004.
    ''' </summary>
    Public Property Transactionamount() As Double
        Get
            If Not IsAffected Then
                Return m_Transactionamount
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Transactionamount") Then
                    Throw New ExpressionFoundException("Transactionamount")
                Else
                    m_Transactionamount = Value
                    DirtyFields("Transactionamount") = "Transactionamount"
                    AssignmentParams("@param_Transactionamount") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Itemcost and CostofSales are separate Doubles. Setting Itemcost does not touch CostofSales.
    ''' </summary>
    Public Property Itemcost() As Double
        Get
            If Not IsAffected Then
                Return m_Itemcost
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Itemcost") Then
                    Throw New ExpressionFoundException("Itemcost")
                Else
                    m_Itemcost = Value
                    DirtyFields("Itemcost") = "Itemcost"
                    AssignmentParams("@param_Itemcost") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Transactionvalidity is an Integer, not a Boolean. Any integer, such as 2 or -1, is stored as
    ''' given, with no mapping to true or false.
    ''' </summary>
    Public Property Transactionvalidity() As Integer
        Get
            If Not IsAffected Then
                Return m_Transactionvalidity
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Transactionvalidity") Then
                    Throw New ExpressionFoundException("Transactionvalidity")
                Else
                    m_Transactionvalidity = Value
                    DirtyFields("Transactionvalidity") = "Transactionvalidity"
                    AssignmentParams("@param_Transactionvalidity") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Transactiontime is a full Date value just like Transactiondate. Its date portion is not
    ''' forced to match Transactiondate.
    ''' </summary>
    Public Property Transactiontime() As Date
        Get
            If Not IsAffected Then
                Return m_Transactiontime
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Transactiontime") Then
                    Throw New ExpressionFoundException("Transactiontime")
                Else
                    m_Transactiontime = Value
                    DirtyFields("Transactiontime") = "Transactiontime"
                    AssignmentParams("@param_Transactiontime") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Adjustmenttype is an Integer, while AdjustmentMode is a String and AdjustmentId is a Byte.
    ''' Each has its own setter and none constrains the others.
    ''' </summary>
    Public Property Adjustmenttype() As Integer
        Get
            If Not IsAffected Then
                Return m_Adjustmenttype
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Adjustmenttype") Then
                    Throw New ExpressionFoundException("Adjustmenttype")
                Else
                    m_Adjustmenttype = Value
                    DirtyFields("Adjustmenttype") = "Adjustmenttype"
                    AssignmentParams("@param_Adjustmenttype") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Remarks has no length limit here. A string longer than the column allows is stored in the
    ''' member and queued, and any limit applies only when the queued value reaches the database.
    ''' </summary>
    Public Property Remarks() As String
        Get
            If Not IsAffected Then
                Return m_Remarks
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Remarks") Then
                    Throw New ExpressionFoundException("Remarks")
                Else
                    m_Remarks = Value
                    DirtyFields("Remarks") = "Remarks"
                    AssignmentParams("@param_Remarks") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' MRP and MRPTotal are stored independently. Nothing in this class recomputes the total when
    ''' MRP or Quantity changes.
    ''' </summary>
    Public Property MRP() As Double
        Get
            If Not IsAffected Then
                Return m_MRP
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MRP") Then
                    Throw New ExpressionFoundException("MRP")
                Else
                    m_MRP = Value
                    DirtyFields("MRP") = "MRP"
                    AssignmentParams("@param_MRP") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' MRPTotal keeps its last value until it is set. With MRP 12.5 and Quantity 4 it is not
    ''' computed as 50 by this class; a caller must assign it.
    ''' </summary>
    Public Property MRPTotal() As Double
        Get
            If Not IsAffected Then
                Return m_MRPTotal
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MRPTotal") Then
                    Throw New ExpressionFoundException("MRPTotal")
                Else
                    m_MRPTotal = Value
                    DirtyFields("MRPTotal") = "MRPTotal"
                    AssignmentParams("@param_MRPTotal") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Discounteligible is an Integer rather than a Boolean, so values other than 0 and 1 are kept
    ''' as they are.
    ''' </summary>
    Public Property Discounteligible() As Integer
        Get
            If Not IsAffected Then
                Return m_Discounteligible
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Discounteligible") Then
                    Throw New ExpressionFoundException("Discounteligible")
                Else
                    m_Discounteligible = Value
                    DirtyFields("Discounteligible") = "Discounteligible"
                    AssignmentParams("@param_Discounteligible") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Rate is independent of UnitRate, BulkRate and SalePrice, and no setter among them propagates
    ''' a change to the others.
    ''' </summary>
    Public Property Rate() As Double
        Get
            If Not IsAffected Then
                Return m_Rate
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Rate") Then
                    Throw New ExpressionFoundException("Rate")
                Else
                    m_Rate = Value
                    DirtyFields("Rate") = "Rate"
                    AssignmentParams("@param_Rate") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Locationid is a plain Integer, and a value of 0 after loading may mean a NULL column left at
    ''' its default.
    ''' </summary>
    Public Property Locationid() As Integer
        Get
            If Not IsAffected Then
                Return m_Locationid
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Locationid") Then
                    Throw New ExpressionFoundException("Locationid")
                Else
                    m_Locationid = Value
                    DirtyFields("Locationid") = "Locationid"
                    AssignmentParams("@param_Locationid") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Purchaseunit and Saleunit are separate Doubles. Nothing here divides one by the other or
    ''' checks that either is nonzero.
    ''' </summary>
    Public Property Purchaseunit() As Double
        Get
            If Not IsAffected Then
                Return m_Purchaseunit
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Purchaseunit") Then
                    Throw New ExpressionFoundException("Purchaseunit")
                Else
                    m_Purchaseunit = Value
                    DirtyFields("Purchaseunit") = "Purchaseunit"
                    AssignmentParams("@param_Purchaseunit") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A Saleunit of 0 is accepted. Any later division by it elsewhere would yield infinity or NaN
    ''' for Doubles rather than throw.
    ''' </summary>
    Public Property Saleunit() As Double
        Get
            If Not IsAffected Then
                Return m_Saleunit
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Saleunit") Then
                    Throw New ExpressionFoundException("Saleunit")
                Else
                    m_Saleunit = Value
                    DirtyFields("Saleunit") = "Saleunit"
                    AssignmentParams("@param_Saleunit") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Dosageinfo is free text stored without parsing.
    ''' </summary>
    Public Property Dosageinfo() As String
        Get
            If Not IsAffected Then
                Return m_Dosageinfo
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Dosageinfo") Then
                    Throw New ExpressionFoundException("Dosageinfo")
                Else
                    m_Dosageinfo = Value
                    DirtyFields("Dosageinfo") = "Dosageinfo"
                    AssignmentParams("@param_Dosageinfo") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Wastage is a Double with no sign check, and it does not reduce Quantity.
    ''' </summary>
    Public Property Wastage() As Double
        Get
            If Not IsAffected Then
                Return m_Wastage
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Wastage") Then
                    Throw New ExpressionFoundException("Wastage")
                Else
                    m_Wastage = Value
                    DirtyFields("Wastage") = "Wastage"
                    AssignmentParams("@param_Wastage") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Repackqty is stored independently of Quantity and LooseQuantity.
    ''' </summary>
    Public Property Repackqty() As Double
        Get
            If Not IsAffected Then
                Return m_Repackqty
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Repackqty") Then
                    Throw New ExpressionFoundException("Repackqty")
                Else
                    m_Repackqty = Value
                    DirtyFields("Repackqty") = "Repackqty"
                    AssignmentParams("@param_Repackqty") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Single, unlike the Double amounts around it. A Double assigned here is narrowed to about
    ''' seven significant digits before it is stored and queued in AssignmentParams.
    ''' </summary>
    Public Property Cashdiscount() As Single
        Get
            If Not IsAffected Then
                Return m_Cashdiscount
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Single)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Cashdiscount") Then
                    Throw New ExpressionFoundException("Cashdiscount")
                Else
                    m_Cashdiscount = Value
                    DirtyFields("Cashdiscount") = "Cashdiscount"
                    ' AssignmentParams receives a boxed Single here, not a Double. Code that reads
                    ' the queued value must unbox it as Single or convert it.
                    AssignmentParams("@param_Cashdiscount") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Salestaxcode is not compared with Taxid or PurchaseTaxCode; the three may hold unrelated
    ''' values.
    ''' </summary>
    Public Property Salestaxcode() As Integer
        Get
            If Not IsAffected Then
                Return m_Salestaxcode
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Salestaxcode") Then
                    Throw New ExpressionFoundException("Salestaxcode")
                Else
                    m_Salestaxcode = Value
                    DirtyFields("Salestaxcode") = "Salestaxcode"
                    AssignmentParams("@param_Salestaxcode") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' PurchaseTaxCode is an Integer with no validation against any tax table in this class.
    ''' </summary>
    Public Property PurchaseTaxCode() As Integer
        Get
            If Not IsAffected Then
                Return m_PurchaseTaxCode
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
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
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Single like Cashdiscount, so a Double assigned here loses precision beyond about seven
    ''' significant digits.
    ''' </summary>
    Public Property CST() As Single
        Get
            If Not IsAffected Then
                Return m_CST
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Single)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CST") Then
                    Throw New ExpressionFoundException("CST")
                Else
                    m_CST = Value
                    DirtyFields("CST") = "CST"
                    ' The queued value is a boxed Single, the same as for Cashdiscount.
                    AssignmentParams("@param_CST") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Username is stored as given. Nothing here fills it from the current session, so it stays
    ''' Nothing unless loaded or set.
    ''' </summary>
    Public Property Username() As String
        Get
            If Not IsAffected Then
                Return m_Username
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Username") Then
                    Throw New ExpressionFoundException("Username")
                Else
                    m_Username = Value
                    DirtyFields("Username") = "Username"
                    AssignmentParams("@param_Username") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Surchargebeforetax and Surchargeaftertax are independent Doubles. Neither is derived from
    ''' Taxamount in this class.
    ''' </summary>
    Public Property Surchargebeforetax() As Double
        Get
            If Not IsAffected Then
                Return m_Surchargebeforetax
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Surchargebeforetax") Then
                    Throw New ExpressionFoundException("Surchargebeforetax")
                Else
                    m_Surchargebeforetax = Value
                    DirtyFields("Surchargebeforetax") = "Surchargebeforetax"
                    AssignmentParams("@param_Surchargebeforetax") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Surchargeaftertax is set only through its own setter or a load; setting Surchargebeforetax
    ''' leaves it unchanged.
    ''' </summary>
    Public Property Surchargeaftertax() As Double
        Get
            If Not IsAffected Then
                Return m_Surchargeaftertax
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Surchargeaftertax") Then
                    Throw New ExpressionFoundException("Surchargeaftertax")
                Else
                    m_Surchargeaftertax = Value
                    DirtyFields("Surchargeaftertax") = "Surchargeaftertax"
                    AssignmentParams("@param_Surchargeaftertax") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Rstamt is a Double with the standard setter shape and no derivation from any other column.
    ''' </summary>
    Public Property Rstamt() As Double
        Get
            If Not IsAffected Then
                Return m_Rstamt
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Rstamt") Then
                    Throw New ExpressionFoundException("Rstamt")
                Else
                    m_Rstamt = Value
                    DirtyFields("Rstamt") = "Rstamt"
                    AssignmentParams("@param_Rstamt") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' TaxonMRP is not recomputed when MRP changes. It keeps its last set or loaded value.
    ''' </summary>
    Public Property TaxonMRP() As Double
        Get
            If Not IsAffected Then
                Return m_TaxonMRP
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TaxonMRP") Then
                    Throw New ExpressionFoundException("TaxonMRP")
                Else
                    m_TaxonMRP = Value
                    DirtyFields("TaxonMRP") = "TaxonMRP"
                    AssignmentParams("@param_TaxonMRP") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Tngstamount is stored as given, with no relation to Taxamount enforced here.
    ''' </summary>
    Public Property Tngstamount() As Double
        Get
            If Not IsAffected Then
                Return m_Tngstamount
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Tngstamount") Then
                    Throw New ExpressionFoundException("Tngstamount")
                Else
                    m_Tngstamount = Value
                    DirtyFields("Tngstamount") = "Tngstamount"
                    AssignmentParams("@param_Tngstamount") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' SconST is a Double kept apart from CST, which is a Single. Mixing the two in arithmetic
    ''' widens the Single and keeps its rounding error.
    ''' </summary>
    Public Property SconST() As Double
        Get
            If Not IsAffected Then
                Return m_SconST
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SconST") Then
                    Throw New ExpressionFoundException("SconST")
                Else
                    m_SconST = Value
                    DirtyFields("SconST") = "SconST"
                    AssignmentParams("@param_SconST") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' PriceLevel is an Integer with no range limit. Selecting a price for that level is not done
    ''' in this class.
    ''' </summary>
    Public Property PriceLevel() As Integer
        Get
            If Not IsAffected Then
                Return m_PriceLevel
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PriceLevel") Then
                    Throw New ExpressionFoundException("PriceLevel")
                Else
                    m_PriceLevel = Value
                    DirtyFields("PriceLevel") = "PriceLevel"
                    AssignmentParams("@param_PriceLevel") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Billpromotioncode is independent of Schemecode; each setter marks only its own column dirty.
    ''' </summary>
    Public Property Billpromotioncode() As Integer
        Get
            If Not IsAffected Then
                Return m_Billpromotioncode
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Billpromotioncode") Then
                    Throw New ExpressionFoundException("Billpromotioncode")
                Else
                    m_Billpromotioncode = Value
                    DirtyFields("Billpromotioncode") = "Billpromotioncode"
                    AssignmentParams("@param_Billpromotioncode") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Otherdiscount is a separate Double. It is not added into Discountamount by this class.
    ''' </summary>
    Public Property Otherdiscount() As Double
        Get
            If Not IsAffected Then
                Return m_Otherdiscount
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Otherdiscount") Then
                    Throw New ExpressionFoundException("Otherdiscount")
                Else
                    m_Otherdiscount = Value
                    DirtyFields("Otherdiscount") = "Otherdiscount"
                    AssignmentParams("@param_Otherdiscount") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Lastadjustmentdate is not updated automatically when any adjustment property changes. It
    ''' moves only when set or loaded.
    ''' </summary>
    Public Property Lastadjustmentdate() As Date
        Get
            If Not IsAffected Then
                Return m_Lastadjustmentdate
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Lastadjustmentdate") Then
                    Throw New ExpressionFoundException("Lastadjustmentdate")
                Else
                    m_Lastadjustmentdate = Value
                    DirtyFields("Lastadjustmentdate") = "Lastadjustmentdate"
                    AssignmentParams("@param_Lastadjustmentdate") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' IsTaxInclusive is a flag only. Flipping it does not recalculate Taxamount or
    ''' Transactionamount.
    ''' </summary>
    Public Property IsTaxInclusive() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsTaxInclusive
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsTaxInclusive") Then
                    Throw New ExpressionFoundException("IsTaxInclusive")
                Else
                    m_IsTaxInclusive = Value
                    DirtyFields("IsTaxInclusive") = "IsTaxInclusive"
                    AssignmentParams("@param_IsTaxInclusive") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' IsTaxBeforeDiscount is stored independently and does not reorder any calculation inside this
    ''' class.
    ''' </summary>
    Public Property IsTaxBeforeDiscount() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsTaxBeforeDiscount
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsTaxBeforeDiscount") Then
                    Throw New ExpressionFoundException("IsTaxBeforeDiscount")
                Else
                    m_IsTaxBeforeDiscount = Value
                    DirtyFields("IsTaxBeforeDiscount") = "IsTaxBeforeDiscount"
                    AssignmentParams("@param_IsTaxBeforeDiscount") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as text both here and when loaded. Any arithmetic with it must parse the string
    ''' first, and Nothing is possible when the column was NULL.
    ''' </summary>
    Public Property ConversionFactor() As String
        Get
            If Not IsAffected Then
                Return m_ConversionFactor
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ConversionFactor") Then
                    Throw New ExpressionFoundException("ConversionFactor")
                Else
                    m_ConversionFactor = Value
                    DirtyFields("ConversionFactor") = "ConversionFactor"
                    AssignmentParams("@param_ConversionFactor") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' StockNotAffected defaults to False on a fresh instance, so a NULL column reads as False
    ''' after loading.
    ''' </summary>
    Public Property StockNotAffected() As Boolean
        Get
            If Not IsAffected Then
                Return m_StockNotAffected
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_StockNotAffected") Then
                    Throw New ExpressionFoundException("StockNotAffected")
                Else
                    m_StockNotAffected = Value
                    DirtyFields("StockNotAffected") = "StockNotAffected"
                    AssignmentParams("@param_StockNotAffected") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' AdjustmentMode is a String, not tied to the Integer Adjustmenttype; any text is accepted.
    ''' </summary>
    Public Property AdjustmentMode() As String
        Get
            If Not IsAffected Then
                Return m_AdjustmentMode
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AdjustmentMode") Then
                    Throw New ExpressionFoundException("AdjustmentMode")
                Else
                    m_AdjustmentMode = Value
                    DirtyFields("AdjustmentMode") = "AdjustmentMode"
                    AssignmentParams("@param_AdjustmentMode") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ReferenceNumber and ReferenceDate are stored separately. Setting one does not require or
    ''' change the other.
    ''' </summary>
    Public Property ReferenceNumber() As String
        Get
            If Not IsAffected Then
                Return m_ReferenceNumber
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReferenceNumber") Then
                    Throw New ExpressionFoundException("ReferenceNumber")
                Else
                    m_ReferenceNumber = Value
                    DirtyFields("ReferenceNumber") = "ReferenceNumber"
                    AssignmentParams("@param_ReferenceNumber") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ReferenceDate starts at Date.MinValue and stays there if never set and the loaded column is
    ''' NULL.
    ''' </summary>
    Public Property ReferenceDate() As Date
        Get
            If Not IsAffected Then
                Return m_ReferenceDate
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReferenceDate") Then
                    Throw New ExpressionFoundException("ReferenceDate")
                Else
                    m_ReferenceDate = Value
                    DirtyFields("ReferenceDate") = "ReferenceDate"
                    AssignmentParams("@param_ReferenceDate") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' IsStatisticsUpdated is a stored flag. Setting it to True does not run any statistics update
    ''' here.
    ''' </summary>
    Public Property IsStatisticsUpdated() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsStatisticsUpdated
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsStatisticsUpdated") Then
                    Throw New ExpressionFoundException("IsStatisticsUpdated")
                Else
                    m_IsStatisticsUpdated = Value
                    DirtyFields("IsStatisticsUpdated") = "IsStatisticsUpdated"
                    AssignmentParams("@param_IsStatisticsUpdated") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' BulkRate is kept apart from Rate and BulkQuantity. Nothing multiplies them or checks that
    ''' both are set together.
    ''' </summary>
    Public Property BulkRate() As Double
        Get
            If Not IsAffected Then
                Return m_BulkRate
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BulkRate") Then
                    Throw New ExpressionFoundException("BulkRate")
                Else
                    m_BulkRate = Value
                    DirtyFields("BulkRate") = "BulkRate"
                    AssignmentParams("@param_BulkRate") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' BulkQuantity is a Double with no relation to Quantity enforced in this class.
    ''' </summary>
    Public Property BulkQuantity() As Double
        Get
            If Not IsAffected Then
                Return m_BulkQuantity
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BulkQuantity") Then
                    Throw New ExpressionFoundException("BulkQuantity")
                Else
                    m_BulkQuantity = Value
                    DirtyFields("BulkQuantity") = "BulkQuantity"
                    AssignmentParams("@param_BulkQuantity") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' PurchasePrice, RetailerPrice and SalePrice are three independent Doubles. MarginPercentage
    ''' is not derived from them here.
    ''' </summary>
    Public Property PurchasePrice() As Double
        Get
            If Not IsAffected Then
                Return m_PurchasePrice
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchasePrice") Then
                    Throw New ExpressionFoundException("PurchasePrice")
                Else
                    m_PurchasePrice = Value
                    DirtyFields("PurchasePrice") = "PurchasePrice"
                    AssignmentParams("@param_PurchasePrice") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' RetailerPrice is stored as given and not compared with MRP.
    ''' </summary>
    Public Property RetailerPrice() As Double
        Get
            If Not IsAffected Then
                Return m_RetailerPrice
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RetailerPrice") Then
                    Throw New ExpressionFoundException("RetailerPrice")
                Else
                    m_RetailerPrice = Value
                    DirtyFields("RetailerPrice") = "RetailerPrice"
                    AssignmentParams("@param_RetailerPrice") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' UnitRate is independent of Rate and is never derived from Transactionamount divided by
    ''' Quantity here.
    ''' </summary>
    Public Property UnitRate() As Double
        Get
            If Not IsAffected Then
                Return m_UnitRate
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_UnitRate") Then
                    Throw New ExpressionFoundException("UnitRate")
                Else
                    m_UnitRate = Value
                    DirtyFields("UnitRate") = "UnitRate"
                    AssignmentParams("@param_UnitRate") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ManufacturingDate is not checked against Expirydate or Transactiondate.
    ''' </summary>
    Public Property ManufacturingDate() As Date
        Get
            If Not IsAffected Then
                Return m_ManufacturingDate
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ManufacturingDate") Then
                    Throw New ExpressionFoundException("ManufacturingDate")
                Else
                    m_ManufacturingDate = Value
                    DirtyFields("ManufacturingDate") = "ManufacturingDate"
                    AssignmentParams("@param_ManufacturingDate") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' FreeProductGroupID, FreeTag and FreeGroupID4Printing are three separate Integers. None of
    ''' their setters updates another.
    ''' </summary>
    Public Property FreeProductGroupID() As Integer
        Get
            If Not IsAffected Then
                Return m_FreeProductGroupID
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeProductGroupID") Then
                    Throw New ExpressionFoundException("FreeProductGroupID")
                Else
                    m_FreeProductGroupID = Value
                    DirtyFields("FreeProductGroupID") = "FreeProductGroupID"
                    AssignmentParams("@param_FreeProductGroupID") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' FreeTag is an Integer, not a Boolean, so any integer value is kept as given.
    ''' </summary>
    Public Property FreeTag() As Integer
        Get
            If Not IsAffected Then
                Return m_FreeTag
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeTag") Then
                    Throw New ExpressionFoundException("FreeTag")
                Else
                    m_FreeTag = Value
                    DirtyFields("FreeTag") = "FreeTag"
                    AssignmentParams("@param_FreeTag") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' FreeVatAmount is not derived from Freequantity or any tax column in this class.
    ''' </summary>
    Public Property FreeVatAmount() As Double
        Get
            If Not IsAffected Then
                Return m_FreeVatAmount
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeVatAmount") Then
                    Throw New ExpressionFoundException("FreeVatAmount")
                Else
                    m_FreeVatAmount = Value
                    DirtyFields("FreeVatAmount") = "FreeVatAmount"
                    AssignmentParams("@param_FreeVatAmount") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' SalePrice and ReworkedSalePrice are stored separately. Setting one leaves the other
    ''' unchanged.
    ''' </summary>
    Public Property SalePrice() As Double
        Get
            If Not IsAffected Then
                Return m_SalePrice
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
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
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' DiscountPercentage is not bounded. Values above 100 or below 0 are stored and queued.
    ''' </summary>
    Public Property DiscountPercentage() As Double
        Get
            If Not IsAffected Then
                Return m_DiscountPercentage
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DiscountPercentage") Then
                    Throw New ExpressionFoundException("DiscountPercentage")
                Else
                    m_DiscountPercentage = Value
                    DirtyFields("DiscountPercentage") = "DiscountPercentage"
                    AssignmentParams("@param_DiscountPercentage") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' MarginPercentage is stored as given and not recomputed from PurchasePrice and SalePrice.
    ''' </summary>
    Public Property MarginPercentage() As Double
        Get
            If Not IsAffected Then
                Return m_MarginPercentage
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MarginPercentage") Then
                    Throw New ExpressionFoundException("MarginPercentage")
                Else
                    m_MarginPercentage = Value
                    DirtyFields("MarginPercentage") = "MarginPercentage"
                    AssignmentParams("@param_MarginPercentage") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ExciseDuty is a separate Double with no derivation in this class.
    ''' </summary>
    Public Property ExciseDuty() As Double
        Get
            If Not IsAffected Then
                Return m_ExciseDuty
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ExciseDuty") Then
                    Throw New ExpressionFoundException("ExciseDuty")
                Else
                    m_ExciseDuty = Value
                    DirtyFields("ExciseDuty") = "ExciseDuty"
                    AssignmentParams("@param_ExciseDuty") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ManufacturerCode is held as text even though several other codes here are Integers. A
    ''' numeric column converts to its string form on load, so 42 reads back as "42".
    ''' </summary>
    Public Property ManufacturerCode() As String
        Get
            If Not IsAffected Then
                Return m_ManufacturerCode
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ManufacturerCode") Then
                    Throw New ExpressionFoundException("ManufacturerCode")
                Else
                    m_ManufacturerCode = Value
                    DirtyFields("ManufacturerCode") = "ManufacturerCode"
                    AssignmentParams("@param_ManufacturerCode") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' DivisionCode is a String like ManufacturerCode, with no check that it belongs to that
    ''' manufacturer.
    ''' </summary>
    Public Property DivisionCode() As String
        Get
            If Not IsAffected Then
                Return m_DivisionCode
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DivisionCode") Then
                    Throw New ExpressionFoundException("DivisionCode")
                Else
                    m_DivisionCode = Value
                    DirtyFields("DivisionCode") = "DivisionCode"
                    AssignmentParams("@param_DivisionCode") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' LooseQuantity is independent of Quantity; neither setter adds to or subtracts from the
    ''' other.
    ''' </summary>
    Public Property LooseQuantity() As Double
        Get
            If Not IsAffected Then
                Return m_LooseQuantity
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LooseQuantity") Then
                    Throw New ExpressionFoundException("LooseQuantity")
                Else
                    m_LooseQuantity = Value
                    DirtyFields("LooseQuantity") = "LooseQuantity"
                    AssignmentParams("@param_LooseQuantity") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' DiscountStock is a Double stored without reference to DiscountStockCheck.
    ''' </summary>
    Public Property DiscountStock() As Double
        Get
            If Not IsAffected Then
                Return m_DiscountStock
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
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
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' As a Byte this property accepts only 0 through 255. Passing an Integer such as 300 throws
    ''' OverflowException at the caller's conversion, before the setter body runs.
    ''' </summary>
    Public Property AdjustmentId() As Byte
        Get
            If Not IsAffected Then
                Return m_AdjustmentId
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AdjustmentId") Then
                    Throw New ExpressionFoundException("AdjustmentId")
                Else
                    m_AdjustmentId = Value
                    DirtyFields("AdjustmentId") = "AdjustmentId"
                    ' The queued value is a boxed Byte, so code reading AssignmentParams gets a
                    ' Byte object rather than an Integer.
                    AssignmentParams("@param_AdjustmentId") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ReworkedSalePrice is stored as given and does not overwrite SalePrice.
    ''' </summary>
    Public Property ReworkedSalePrice() As Double
        Get
            If Not IsAffected Then
                Return m_ReworkedSalePrice
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReworkedSalePrice") Then
                    Throw New ExpressionFoundException("ReworkedSalePrice")
                Else
                    m_ReworkedSalePrice = Value
                    DirtyFields("ReworkedSalePrice") = "ReworkedSalePrice"
                    AssignmentParams("@param_ReworkedSalePrice") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nothing in this class ties this flag to Discountamount or DiscountPercentage. Each is set
    ''' and saved on its own.
    ''' </summary>
    Public Property IsDiscountAmount() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsDiscountAmount
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsDiscountAmount") Then
                    Throw New ExpressionFoundException("IsDiscountAmount")
                Else
                    m_IsDiscountAmount = Value
                    DirtyFields("IsDiscountAmount") = "IsDiscountAmount"
                    AssignmentParams("@param_IsDiscountAmount") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' PickListNumber and GroupPLNumber are separate Integers, and setting one leaves the other as
    ''' it was.
    ''' </summary>
    Public Property PickListNumber() As Integer
        Get
            If Not IsAffected Then
                Return m_PickListNumber
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PickListNumber") Then
                    Throw New ExpressionFoundException("PickListNumber")
                Else
                    m_PickListNumber = Value
                    DirtyFields("PickListNumber") = "PickListNumber"
                    AssignmentParams("@param_PickListNumber") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' RackCode is a plain Integer with no validation.
    ''' </summary>
    Public Property RackCode() As Integer
        Get
            If Not IsAffected Then
                Return m_RackCode
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RackCode") Then
                    Throw New ExpressionFoundException("RackCode")
                Else
                    m_RackCode = Value
                    DirtyFields("RackCode") = "RackCode"
                    AssignmentParams("@param_RackCode") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' PickListDate is independent of PickListNumber; a number may be set while the date stays at
    ''' Date.MinValue.
    ''' </summary>
    Public Property PickListDate() As Date
        Get
            If Not IsAffected Then
                Return m_PickListDate
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PickListDate") Then
                    Throw New ExpressionFoundException("PickListDate")
                Else
                    m_PickListDate = Value
                    DirtyFields("PickListDate") = "PickListDate"
                    AssignmentParams("@param_PickListDate") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' FreeStockCheck and DiscountStockCheck are independent flags. Neither changes Freequantity or
    ''' DiscountStock.
    ''' </summary>
    Public Property FreeStockCheck() As Boolean
        Get
            If Not IsAffected Then
                Return m_FreeStockCheck
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeStockCheck") Then
                    Throw New ExpressionFoundException("FreeStockCheck")
                Else
                    m_FreeStockCheck = Value
                    DirtyFields("FreeStockCheck") = "FreeStockCheck"
                    AssignmentParams("@param_FreeStockCheck") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' DiscountStockCheck defaults to False and is stored as given.
    ''' </summary>
    Public Property DiscountStockCheck() As Boolean
        Get
            If Not IsAffected Then
                Return m_DiscountStockCheck
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DiscountStockCheck") Then
                    Throw New ExpressionFoundException("DiscountStockCheck")
                Else
                    m_DiscountStockCheck = Value
                    DirtyFields("DiscountStockCheck") = "DiscountStockCheck"
                    AssignmentParams("@param_DiscountStockCheck") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' CostofSales is not computed from Itemcost and Quantity in this class.
    ''' </summary>
    Public Property CostofSales() As Double
        Get
            If Not IsAffected Then
                Return m_CostofSales
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CostofSales") Then
                    Throw New ExpressionFoundException("CostofSales")
                Else
                    m_CostofSales = Value
                    DirtyFields("CostofSales") = "CostofSales"
                    AssignmentParams("@param_CostofSales") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' CSTCode is an Integer kept apart from the Single CST. Setting the code does not load a rate
    ''' into CST.
    ''' </summary>
    Public Property CSTCode() As Integer
        Get
            If Not IsAffected Then
                Return m_CSTCode
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CSTCode") Then
                    Throw New ExpressionFoundException("CSTCode")
                Else
                    m_CSTCode = Value
                    DirtyFields("CSTCode") = "CSTCode"
                    AssignmentParams("@param_CSTCode") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' GroupPLNumber is an Integer stored without reference to PickListNumber.
    ''' </summary>
    Public Property GroupPLNumber() As Integer
        Get
            If Not IsAffected Then
                Return m_GroupPLNumber
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GroupPLNumber") Then
                    Throw New ExpressionFoundException("GroupPLNumber")
                Else
                    m_GroupPLNumber = Value
                    DirtyFields("GroupPLNumber") = "GroupPLNumber"
                    AssignmentParams("@param_GroupPLNumber") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    Public Property TempID() As Integer
        Get
            If Not IsAffected Then
                Return m_TempID
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TempID") Then
                    Throw New ExpressionFoundException("TempID")
                Else
                    m_TempID = Value
                    DirtyFields("TempID") = "TempID"
                    AssignmentParams("@param_TempID") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' IsBatchLocked, BatchLockReleasedDate and BatchLockReleasedUser are independent. Clearing the
    ''' lock does not set the release date or user.
    ''' </summary>
    Public Property IsBatchLocked() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsBatchLocked
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsBatchLocked") Then
                    Throw New ExpressionFoundException("IsBatchLocked")
                Else
                    m_IsBatchLocked = Value
                    DirtyFields("IsBatchLocked") = "IsBatchLocked"
                    AssignmentParams("@param_IsBatchLocked") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' BatchLockReleasedDate can be set while IsBatchLocked is still True, since no setter checks
    ''' the other.
    ''' </summary>
    Public Property BatchLockReleasedDate() As Date
        Get
            If Not IsAffected Then
                Return m_BatchLockReleasedDate
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchLockReleasedDate") Then
                    Throw New ExpressionFoundException("BatchLockReleasedDate")
                Else
                    m_BatchLockReleasedDate = Value
                    DirtyFields("BatchLockReleasedDate") = "BatchLockReleasedDate"
                    AssignmentParams("@param_BatchLockReleasedDate") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' BatchLockReleasedUser is free text stored without reference to Username.
    ''' </summary>
    Public Property BatchLockReleasedUser() As String
        Get
            If Not IsAffected Then
                Return m_BatchLockReleasedUser
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchLockReleasedUser") Then
                    Throw New ExpressionFoundException("BatchLockReleasedUser")
                Else
                    m_BatchLockReleasedUser = Value
                    DirtyFields("BatchLockReleasedUser") = "BatchLockReleasedUser"
                    AssignmentParams("@param_BatchLockReleasedUser") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' FreeGroupID4Printing is stored as given and is not copied from FreeProductGroupID.
    ''' </summary>
    Public Property FreeGroupID4Printing() As Integer
        Get
            If Not IsAffected Then
                Return m_FreeGroupID4Printing
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeGroupID4Printing") Then
                    Throw New ExpressionFoundException("FreeGroupID4Printing")
                Else
                    m_FreeGroupID4Printing = Value
                    DirtyFields("FreeGroupID4Printing") = "FreeGroupID4Printing"
                    AssignmentParams("@param_FreeGroupID4Printing") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' FreeRow is a stored flag. It does not clear Quantity or switch which product code is used.
    ''' </summary>
    Public Property FreeRow() As Boolean
        Get
            If Not IsAffected Then
                Return m_FreeRow
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeRow") Then
                    Throw New ExpressionFoundException("FreeRow")
                Else
                    m_FreeRow = Value
                    DirtyFields("FreeRow") = "FreeRow"
                    AssignmentParams("@param_FreeRow") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ReturnQuantity is independent of Quantity, and nothing here stops it from exceeding the sold
    ''' quantity or from being negative.
    ''' </summary>
    Public Property ReturnQuantity() As Double
        Get
            If Not IsAffected Then
                Return m_ReturnQuantity
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReturnQuantity") Then
                    Throw New ExpressionFoundException("ReturnQuantity")
                Else
                    m_ReturnQuantity = Value
                    DirtyFields("ReturnQuantity") = "ReturnQuantity"
                    AssignmentParams("@param_ReturnQuantity") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ReturnFreeQuantity is independent of ReturnQuantity and Freequantity, with no upper or lower
    ''' bound.
    ''' </summary>
    Public Property ReturnFreeQuantity() As Double
        Get
            If Not IsAffected Then
                Return m_ReturnFreeQuantity
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReturnFreeQuantity") Then
                    Throw New ExpressionFoundException("ReturnFreeQuantity")
                Else
                    m_ReturnFreeQuantity = Value
                    DirtyFields("ReturnFreeQuantity") = "ReturnFreeQuantity"
                    AssignmentParams("@param_ReturnFreeQuantity") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' RefBillNumber is a String, unlike the Integer BillNumber. Nothing here checks that it names
    ''' an existing bill.
    ''' </summary>
    Public Property RefBillNumber() As String
        Get
            If Not IsAffected Then
                Return m_RefBillNumber
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RefBillNumber") Then
                    Throw New ExpressionFoundException("RefBillNumber")
                Else
                    m_RefBillNumber = Value
                    DirtyFields("RefBillNumber") = "RefBillNumber"
                    AssignmentParams("@param_RefBillNumber") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' RefBillDate is independent of RefBillNumber and defaults to Date.MinValue.
    ''' </summary>
    Public Property RefBillDate() As Date
        Get
            If Not IsAffected Then
                Return m_RefBillDate
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RefBillDate") Then
                    Throw New ExpressionFoundException("RefBillDate")
                Else
                    m_RefBillDate = Value
                    DirtyFields("RefBillDate") = "RefBillDate"
                    AssignmentParams("@param_RefBillDate") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' SalesManCode is a plain Integer with no validation.
    ''' </summary>
    Public Property SalesManCode() As Integer
        Get
            If Not IsAffected Then
                Return m_SalesManCode
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalesManCode") Then
                    Throw New ExpressionFoundException("SalesManCode")
                Else
                    m_SalesManCode = Value
                    DirtyFields("SalesManCode") = "SalesManCode"
                    AssignmentParams("@param_SalesManCode") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Customertype is an Integer stored as given. It does not select PriceLevel in this class.
    ''' </summary>
    Public Property Customertype() As Integer
        Get
            If Not IsAffected Then
                Return m_Customertype
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Customertype") Then
                    Throw New ExpressionFoundException("Customertype")
                Else
                    m_Customertype = Value
                    DirtyFields("Customertype") = "Customertype"
                    AssignmentParams("@param_Customertype") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ReworkedMRP is separate from MRP; setting it leaves MRP and MRPTotal unchanged.
    ''' </summary>
    Public Property ReworkedMRP() As Double
        Get
            If Not IsAffected Then
                Return m_ReworkedMRP
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReworkedMRP") Then
                    Throw New ExpressionFoundException("ReworkedMRP")
                Else
                    m_ReworkedMRP = Value
                    DirtyFields("ReworkedMRP") = "ReworkedMRP"
                    AssignmentParams("@param_ReworkedMRP") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' OrderQty is independent of Quantity. An order larger or smaller than the quantity sold is
    ''' stored without complaint.
    ''' </summary>
    Public Property OrderQty() As Double
        Get
            If Not IsAffected Then
                Return m_OrderQty
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OrderQty") Then
                    Throw New ExpressionFoundException("OrderQty")
                Else
                    ' This is the last member in the class. Adding a new column means adding a
                    ' member, a property in this same shape and a block in
                    ' SetFieldValuesToFieldMembers together.
                    m_OrderQty = Value
                    DirtyFields("OrderQty") = "OrderQty"
                    AssignmentParams("@param_OrderQty") = Value
                End If
            Else
                Throw New NoCurrentH_ProductSaleInformationException()
            End If
        End Set
    End Property

#End Region

#Region "Constructor"
    ''' <summary>
    ''' This constructor takes no Condition. It passes Connection and the optional Transaction,
    ''' which defaults to Nothing, straight to the base class.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' MyBase.New must be the first statement of a derived constructor, so nothing in this
        ' class can run before the base constructor does.
        MyBase.New(Connection, Transaction)
        ' Table is assigned only after MyBase.New has returned, so the base constructor has
        ' already run without this table name in place.
        Table = "H_ProductSaleInformation"
    End Sub

    ''' <summary>
    ''' Besides the connection and transaction, this constructor passes Condition and
    ''' IsLockRequired, which defaults to False, to the base class.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Condition, Transaction and IsLockRequired pass to the base unchanged. As in the other
        ' constructor, Table is set only after the base constructor has finished.
        Table = "H_ProductSaleInformation"
    End Sub
#End Region
#Region "Protected Methods"
    ''' <summary>
    ''' Copies the reader's current row straight into the private members, bypassing the property
    ''' setters. Loading therefore never adds to DirtyFields or AssignmentParams, and it skips the
    ''' IsAffected and ExpressionParams checks. The reader must already be positioned on a row,
    ''' because this method never calls Read. Every column named here must be in the result set,
    ''' since GetOrdinal throws for a name that is absent.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        ' The columns are copied one at a time in a fixed order. If any GetOrdinal or conversion
        ' throws, the members assigned earlier in this block already hold the new row's values and
        ' the later ones still hold their old values. The exception reaches the caller with the
        ' object half loaded.
        Try
            ' A NULL column is skipped, not cleared, so the member keeps whatever it already held.
            ' On a fresh instance that is the type default: 0, False, Nothing, or Date.MinValue
            ' (1/1/0001). On an instance loaded twice it is the value from the earlier row. Code
            ' reading the properties cannot tell a NULL column from a stored zero or from that
            ' earlier value. The same rule applies to every column below.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then
                ' CType from Object applies Visual Basic conversion rules, not a plain unbox. A
                ' Decimal or Double column is rounded half to even, so 2.5 loads as 2 and 3.5 as
                ' 4. A value beyond the Integer range, such as 2147483648, throws
                ' OverflowException. Every Integer column below converts the same way.
                m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Integer)
            End If

            ' Each column is looked up by name twice, once for the IsDBNull test and once for
            ' GetValue. A missing name throws on the first lookup, before GetValue is reached.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Terminalnumber")) Then
                ' Terminalnumber converts through CType like SeriesTransID above, so a Long column
                ' holding 3000000000 fails with OverflowException.
                m_Terminalnumber = CType(Reader.GetValue(Reader.GetOrdinal("Terminalnumber")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Productcode")) Then
                ' Productcode is written straight into the member, so it does not appear in
                ' DirtyFields after the load.
                m_Productcode = CType(Reader.GetValue(Reader.GetOrdinal("Productcode")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Producttype")) Then
                m_Producttype = CType(Reader.GetValue(Reader.GetOrdinal("Producttype")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Schedulecode")) Then
                m_Schedulecode = CType(Reader.GetValue(Reader.GetOrdinal("Schedulecode")), Integer)
            End If

            ' A String column passes through CType unchanged. A non-string column is turned into
            ' its text form using Visual Basic conversion rules.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Productalternatecodes")) Then
                ' A NULL string column leaves Nothing on a fresh instance, not an empty string, so
                ' callers have to check for Nothing before using the value.
                m_Productalternatecodes = CType(Reader.GetValue(Reader.GetOrdinal("Productalternatecodes")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("BillNumber")) Then
                m_BillNumber = CType(Reader.GetValue(Reader.GetOrdinal("BillNumber")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("BNumber")) Then
                ' A numeric BNumber column would load as its text form, because CType to String
                ' converts rather than rejecting the type.
                m_BNumber = CType(Reader.GetValue(Reader.GetOrdinal("BNumber")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
                m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then
                ' ID is loaded like any other column. There is no check that it is nonzero or
                ' unique.
                m_ID = CType(Reader.GetValue(Reader.GetOrdinal("ID")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Transactiondate")) Then
                ' A NULL date leaves Date.MinValue (1/1/0001) on a fresh instance. That value then
                ' reads back as an ordinary date.
                m_Transactiondate = CType(Reader.GetValue(Reader.GetOrdinal("Transactiondate")), Date)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Quantity")) Then
                ' Decimal columns become Double here, so an amount such as 0.1 is no longer held
                ' exactly. The other Double columns convert the same way.
                m_Quantity = CType(Reader.GetValue(Reader.GetOrdinal("Quantity")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Batchcode")) Then
                ' Batchcode loads without reference to the Batchdescription loaded a few lines
                ' later; the two may come from unrelated values in the row.
                m_Batchcode = CType(Reader.GetValue(Reader.GetOrdinal("Batchcode")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Batchdescription")) Then
                m_Batchdescription = CType(Reader.GetValue(Reader.GetOrdinal("Batchdescription")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Expirydate")) Then
                ' Expirydate is loaded after Transactiondate and before ManufacturingDate. If a
                ' conversion fails between them, only the earlier dates reflect the new row.
                m_Expirydate = CType(Reader.GetValue(Reader.GetOrdinal("Expirydate")), Date)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Schemecode")) Then
                m_Schemecode = CType(Reader.GetValue(Reader.GetOrdinal("Schemecode")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Freequantity")) Then
                ' Freequantity converts to Double in the same way as Quantity.
                m_Freequantity = CType(Reader.GetValue(Reader.GetOrdinal("Freequantity")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeProductCode")) Then
                m_FreeProductCode = CType(Reader.GetValue(Reader.GetOrdinal("FreeProductCode")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeBatchCode")) Then
                m_FreeBatchCode = CType(Reader.GetValue(Reader.GetOrdinal("FreeBatchCode")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Taxid")) Then
                m_Taxid = CType(Reader.GetValue(Reader.GetOrdinal("Taxid")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Discountamount")) Then
                ' Discountamount converts to Double, so a Decimal amount may lose exactness in its
                ' last places.
                m_Discountamount = CType(Reader.GetValue(Reader.GetOrdinal("Discountamount")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Taxamount")) Then
                m_Taxamount = CType(Reader.GetValue(Reader.GetOrdinal("Taxamount")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Transactionamount")) Then
                ' Transactionamount is loaded as stored and is not checked against Quantity times
                ' Rate.
                m_Transactionamount = CType(Reader.GetValue(Reader.GetOrdinal("Transactionamount")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Itemcost")) Then
                m_Itemcost = CType(Reader.GetValue(Reader.GetOrdinal("Itemcost")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Transactionvalidity")) Then
                ' Transactionvalidity loads as Integer. A Boolean column would convert to -1 for
                ' True under Visual Basic rules, not to 1.
                m_Transactionvalidity = CType(Reader.GetValue(Reader.GetOrdinal("Transactionvalidity")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Transactiontime")) Then
                ' A DateTime column unboxes directly. A text column would be parsed using the
                ' current culture's date format.
                m_Transactiontime = CType(Reader.GetValue(Reader.GetOrdinal("Transactiontime")), Date)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Adjustmenttype")) Then
                m_Adjustmenttype = CType(Reader.GetValue(Reader.GetOrdinal("Adjustmenttype")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
                ' Remarks keeps exactly the text returned by the reader, including any padding the
                ' column type adds.
                m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then
                m_MRP = CType(Reader.GetValue(Reader.GetOrdinal("MRP")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MRPTotal")) Then
                ' MRPTotal is loaded as stored, not recomputed from MRP and Quantity.
                m_MRPTotal = CType(Reader.GetValue(Reader.GetOrdinal("MRPTotal")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Discounteligible")) Then
                ' Discounteligible loads as Integer. A bit column holding True becomes -1 under
                ' Visual Basic's Boolean-to-Integer conversion.
                m_Discounteligible = CType(Reader.GetValue(Reader.GetOrdinal("Discounteligible")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate")) Then
                m_Rate = CType(Reader.GetValue(Reader.GetOrdinal("Rate")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Locationid")) Then
                m_Locationid = CType(Reader.GetValue(Reader.GetOrdinal("Locationid")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Purchaseunit")) Then
                m_Purchaseunit = CType(Reader.GetValue(Reader.GetOrdinal("Purchaseunit")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Saleunit")) Then
                m_Saleunit = CType(Reader.GetValue(Reader.GetOrdinal("Saleunit")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Dosageinfo")) Then
                ' Dosageinfo loads as text with no parsing.
                m_Dosageinfo = CType(Reader.GetValue(Reader.GetOrdinal("Dosageinfo")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Wastage")) Then
                m_Wastage = CType(Reader.GetValue(Reader.GetOrdinal("Wastage")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Repackqty")) Then
                m_Repackqty = CType(Reader.GetValue(Reader.GetOrdinal("Repackqty")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Cashdiscount")) Then
                ' Single keeps about seven significant digits. A decimal column value of 2.35
                ' loads as 2.3499999 and keeps that error when it is widened to Double or added to
                ' the Double amounts.
                m_Cashdiscount = CType(Reader.GetValue(Reader.GetOrdinal("Cashdiscount")), Single)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Salestaxcode")) Then
                ' Salestaxcode loads independently of Taxid and PurchaseTaxCode.
                m_Salestaxcode = CType(Reader.GetValue(Reader.GetOrdinal("Salestaxcode")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxCode")) Then
                m_PurchaseTaxCode = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseTaxCode")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CST")) Then
                ' Loaded as Single like Cashdiscount, so the same seven-digit rounding applies
                ' (2.35 becomes 2.3499999).
                m_CST = CType(Reader.GetValue(Reader.GetOrdinal("CST")), Single)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Username")) Then
                ' Username loads from the row and stays Nothing on a fresh instance when the
                ' column is NULL.
                m_Username = CType(Reader.GetValue(Reader.GetOrdinal("Username")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Surchargebeforetax")) Then
                m_Surchargebeforetax = CType(Reader.GetValue(Reader.GetOrdinal("Surchargebeforetax")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Surchargeaftertax")) Then
                m_Surchargeaftertax = CType(Reader.GetValue(Reader.GetOrdinal("Surchargeaftertax")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Rstamt")) Then
                m_Rstamt = CType(Reader.GetValue(Reader.GetOrdinal("Rstamt")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxonMRP")) Then
                m_TaxonMRP = CType(Reader.GetValue(Reader.GetOrdinal("TaxonMRP")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Tngstamount")) Then
                m_Tngstamount = CType(Reader.GetValue(Reader.GetOrdinal("Tngstamount")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SconST")) Then
                m_SconST = CType(Reader.GetValue(Reader.GetOrdinal("SconST")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PriceLevel")) Then
                m_PriceLevel = CType(Reader.GetValue(Reader.GetOrdinal("PriceLevel")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Billpromotioncode")) Then
                m_Billpromotioncode = CType(Reader.GetValue(Reader.GetOrdinal("Billpromotioncode")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Otherdiscount")) Then
                m_Otherdiscount = CType(Reader.GetValue(Reader.GetOrdinal("Otherdiscount")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Lastadjustmentdate")) Then
                ' Lastadjustmentdate loads like the other dates, with Date.MinValue left in place
                ' on a fresh instance when the column is NULL.
                m_Lastadjustmentdate = CType(Reader.GetValue(Reader.GetOrdinal("Lastadjustmentdate")), Date)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("IsTaxInclusive")) Then
                ' A numeric column converts with any nonzero value as True, so 2 loads as True and
                ' only 0 loads as False. The other Boolean columns follow the same rule.
                m_IsTaxInclusive = CType(Reader.GetValue(Reader.GetOrdinal("IsTaxInclusive")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("IsTaxBeforeDiscount")) Then
                ' IsTaxBeforeDiscount follows the same nonzero-is-True conversion as
                ' IsTaxInclusive.
                m_IsTaxBeforeDiscount = CType(Reader.GetValue(Reader.GetOrdinal("IsTaxBeforeDiscount")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ConversionFactor")) Then
                ' ConversionFactor loads as text. A numeric column converts using the current
                ' culture, so 1.5 may load as "1,5" where the comma is the decimal separator.
                m_ConversionFactor = CType(Reader.GetValue(Reader.GetOrdinal("ConversionFactor")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("StockNotAffected")) Then
                ' StockNotAffected converts like the other Booleans, so only 0 loads as False.
                m_StockNotAffected = CType(Reader.GetValue(Reader.GetOrdinal("StockNotAffected")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentMode")) Then
                m_AdjustmentMode = CType(Reader.GetValue(Reader.GetOrdinal("AdjustmentMode")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) Then
                m_ReferenceNumber = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceNumber")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) Then
                ' ReferenceDate loads independently of ReferenceNumber; either may be NULL while
                ' the other is not.
                m_ReferenceDate = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceDate")), Date)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("IsStatisticsUpdated")) Then
                m_IsStatisticsUpdated = CType(Reader.GetValue(Reader.GetOrdinal("IsStatisticsUpdated")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("BulkRate")) Then
                m_BulkRate = CType(Reader.GetValue(Reader.GetOrdinal("BulkRate")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("BulkQuantity")) Then
                m_BulkQuantity = CType(Reader.GetValue(Reader.GetOrdinal("BulkQuantity")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice")) Then
                m_PurchasePrice = CType(Reader.GetValue(Reader.GetOrdinal("PurchasePrice")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("RetailerPrice")) Then
                m_RetailerPrice = CType(Reader.GetValue(Reader.GetOrdinal("RetailerPrice")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("UnitRate")) Then
                m_UnitRate = CType(Reader.GetValue(Reader.GetOrdinal("UnitRate")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ManufacturingDate")) Then
                ' ManufacturingDate is not compared with Expirydate while loading.
                m_ManufacturingDate = CType(Reader.GetValue(Reader.GetOrdinal("ManufacturingDate")), Date)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeProductGroupID")) Then
                m_FreeProductGroupID = CType(Reader.GetValue(Reader.GetOrdinal("FreeProductGroupID")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeTag")) Then
                m_FreeTag = CType(Reader.GetValue(Reader.GetOrdinal("FreeTag")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeVatAmount")) Then
                m_FreeVatAmount = CType(Reader.GetValue(Reader.GetOrdinal("FreeVatAmount")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SalePrice")) Then
                m_SalePrice = CType(Reader.GetValue(Reader.GetOrdinal("SalePrice")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountPercentage")) Then
                m_DiscountPercentage = CType(Reader.GetValue(Reader.GetOrdinal("DiscountPercentage")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MarginPercentage")) Then
                m_MarginPercentage = CType(Reader.GetValue(Reader.GetOrdinal("MarginPercentage")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ExciseDuty")) Then
                m_ExciseDuty = CType(Reader.GetValue(Reader.GetOrdinal("ExciseDuty")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ManufacturerCode")) Then
                ' ManufacturerCode loads as text even from a numeric column.
                m_ManufacturerCode = CType(Reader.GetValue(Reader.GetOrdinal("ManufacturerCode")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then
                m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("LooseQuantity")) Then
                m_LooseQuantity = CType(Reader.GetValue(Reader.GetOrdinal("LooseQuantity")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountStock")) Then
                ' DiscountStock is the last column loaded before AdjustmentId, whose narrow Byte
                ' range can stop the load.
                m_DiscountStock = CType(Reader.GetValue(Reader.GetOrdinal("DiscountStock")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentId")) Then
                ' Byte holds only 0 through 255. A column value of 256 or a negative value throws
                ' OverflowException here and stops the load, leaving the members from
                ' ReworkedSalePrice onward unchanged.
                m_AdjustmentId = CType(Reader.GetValue(Reader.GetOrdinal("AdjustmentId")), Byte)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ReworkedSalePrice")) Then
                ' ReworkedSalePrice and every column after it are reached only if the AdjustmentId
                ' conversion above succeeded.
                m_ReworkedSalePrice = CType(Reader.GetValue(Reader.GetOrdinal("ReworkedSalePrice")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("IsDiscountAmount")) Then
                ' IsDiscountAmount converts with the nonzero-is-True rule used for the other
                ' Booleans.
                m_IsDiscountAmount = CType(Reader.GetValue(Reader.GetOrdinal("IsDiscountAmount")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PickListNumber")) Then
                m_PickListNumber = CType(Reader.GetValue(Reader.GetOrdinal("PickListNumber")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("RackCode")) Then
                m_RackCode = CType(Reader.GetValue(Reader.GetOrdinal("RackCode")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PickListDate")) Then
                m_PickListDate = CType(Reader.GetValue(Reader.GetOrdinal("PickListDate")), Date)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStockCheck")) Then
                m_FreeStockCheck = CType(Reader.GetValue(Reader.GetOrdinal("FreeStockCheck")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountStockCheck")) Then
                m_DiscountStockCheck = CType(Reader.GetValue(Reader.GetOrdinal("DiscountStockCheck")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CostofSales")) Then
                m_CostofSales = CType(Reader.GetValue(Reader.GetOrdinal("CostofSales")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CSTCode")) Then
                m_CSTCode = CType(Reader.GetValue(Reader.GetOrdinal("CSTCode")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("GroupPLNumber")) Then
                m_GroupPLNumber = CType(Reader.GetValue(Reader.GetOrdinal("GroupPLNumber")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TempID")) Then
                m_TempID = CType(Reader.GetValue(Reader.GetOrdinal("TempID")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("IsBatchLocked")) Then
                ' IsBatchLocked loads independently of the release date and user that follow.
                m_IsBatchLocked = CType(Reader.GetValue(Reader.GetOrdinal("IsBatchLocked")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchLockReleasedDate")) Then
                ' BatchLockReleasedDate stays at Date.MinValue on a fresh instance when the column
                ' is NULL, even if IsBatchLocked loaded as False.
                m_BatchLockReleasedDate = CType(Reader.GetValue(Reader.GetOrdinal("BatchLockReleasedDate")), Date)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchLockReleasedUser")) Then
                m_BatchLockReleasedUser = CType(Reader.GetValue(Reader.GetOrdinal("BatchLockReleasedUser")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeGroupID4Printing")) Then
                m_FreeGroupID4Printing = CType(Reader.GetValue(Reader.GetOrdinal("FreeGroupID4Printing")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeRow")) Then
                ' FreeRow converts like the other Booleans.
                m_FreeRow = CType(Reader.GetValue(Reader.GetOrdinal("FreeRow")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnQuantity")) Then
                m_ReturnQuantity = CType(Reader.GetValue(Reader.GetOrdinal("ReturnQuantity")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnFreeQuantity")) Then
                m_ReturnFreeQuantity = CType(Reader.GetValue(Reader.GetOrdinal("ReturnFreeQuantity")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("RefBillNumber")) Then
                ' RefBillNumber loads as text regardless of whether BillNumber was NULL.
                m_RefBillNumber = CType(Reader.GetValue(Reader.GetOrdinal("RefBillNumber")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("RefBillDate")) Then
                m_RefBillDate = CType(Reader.GetValue(Reader.GetOrdinal("RefBillDate")), Date)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesManCode")) Then
                m_SalesManCode = CType(Reader.GetValue(Reader.GetOrdinal("SalesManCode")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Customertype")) Then
                ' Customertype loads as Integer, with the same rounding and overflow behaviour as
                ' the other Integer columns.
                m_Customertype = CType(Reader.GetValue(Reader.GetOrdinal("Customertype")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ReworkedMRP")) Then
                m_ReworkedMRP = CType(Reader.GetValue(Reader.GetOrdinal("ReworkedMRP")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderQty")) Then
                ' This is the last column copied. A failure on any earlier column means this
                ' member is never reached for the current row.
                m_OrderQty = CType(Reader.GetValue(Reader.GetOrdinal("OrderQty")), Double)
            End If

        Catch ex As Exception
            ' The caught exception is thrown again as the same object, so the caller sees the
            ' original exception type and message. No member is reset before it leaves.
            Throw ex

        End Try
    End Sub

#End Region
End Class
