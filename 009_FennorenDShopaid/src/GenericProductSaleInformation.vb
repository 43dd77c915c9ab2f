<Serializable()> _
Public MustInherit Class GenericProductSaleInformation
    Inherits GenericWrapper

#Region " Constructors "
    ''' <summary>
    ''' This constructor is used to create a ProductSaleInformation object which will represent a row 
    ''' in the ProductSaleInformation table. Use GenericProductSaleInformation(CONDITION) to initialize a ProductSaleInformation object that actually
    ''' represents an existing row in the ProductSaleInformation table.
    ''' </summary>
    ''' <param name="Connection">The database connection object.</param> 
    ''' <param name="Transaction">The transaction object if it available.</param> 
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        ' VB requires MyBase.New to be the first statement of a constructor, so the table name can
        ' only be assigned once the base constructor has returned. Until a caller sets properties,
        ' every backing field of an object built this way holds its type default: 0 for numbers,
        ' False for flags, Nothing for strings and DateTime.MinValue for dates.
        MyBase.New(Connection, Transaction)
        Table = "ProductSaleInformation"
    End Sub
    ''' <summary>
    ''' Use GenericProductSaleInformation(CONDITION) to initialize a ProductSaleInformation object that actually represents an existing row in the ProductSaleInformation table.
    ''' </summary>
    ''' <param name="Connection">The database connection object.</param>
    ''' <param name="Transaction">The transaction object if it is available.</param> 
    ''' <param name="Condition">
    ''' Use where as the Condition parameter to prefix the where clause in the sql query as follows:
    ''' SELECT * FROM ProductSaleInformation WHERE (where) FOR UPDATE
    ''' <example>"id = 1 order by name"</example>
    ''' </param> 
    ''' <param name="IsLockRequired">Indicates whether this generic class should lock the record.</param>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition, Connection, Transaction and IsLockRequired are passed to the base constructor
        ' unchanged, in that order. As in the other overload, Table can only be assigned after
        ' MyBase.New has returned, because the language allows no statement ahead of the base
        ' call.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "ProductSaleInformation"
    End Sub
#End Region

#Region " Enumerations "
#End Region

#Region " Delegates and Events "
#End Region

#Region " Member Variables "
    ''' <summary>
    ''' Backing fields mirror the table's columns one to one. Being Private, each is written only by
    ''' its own property setter or by SetFieldValuesToFieldMembers, and it starts at its type
    ''' default, so this Integer reads 0 until it is set or loaded.
    ''' </summary>
    Private m_SeriesTransID As Integer
    Private m_Terminalnumber As Integer
    Private m_Productcode As Integer
    Private m_Producttype As Integer
    Private m_Schedulecode As Integer
    ''' <summary>
    ''' String fields start as Nothing, not as an empty string. A NULL column on load leaves them
    ''' Nothing, so callers must test for Nothing before calling string methods on the property's
    ''' result.
    ''' </summary>
    Private m_Productalternatecodes As String
    Private m_BillNumber As Integer
    Private m_BNumber As String
    Private m_SeriesName As String
    Private m_ID As Integer
    ''' <summary>
    ''' DateTime is a value type, so this field cannot hold a database NULL; it starts at
    ''' DateTime.MinValue and keeps that value, or the last loaded date, when the column comes back
    ''' NULL.
    ''' </summary>
    Private m_Transactiondate As DateTime
    ''' <summary>
    ''' Double fields hold quantities and amounts with no rounding, so binary fractions show
    ''' through; for example 0.1 + 0.2 is held as 0.30000000000000004 unless the caller rounds
    ''' first.
    ''' </summary>
    Private m_Quantity As Double
    Private m_Batchcode As Integer
    Private m_Batchdescription As String
    Private m_Expirydate As DateTime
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
    Private m_Transactiontime As DateTime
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
    ''' Single rather than Double, so only about seven significant digits survive, both when
    ''' assigned and when a Double column value is narrowed on load.
    ''' </summary>
    Private m_Cashdiscount As Single
    Private m_Salestaxcode As Integer
    Private m_PurchaseTaxCode As Integer
    ''' <summary>
    ''' Single like m_Cashdiscount; a value such as 0.1 is kept as the nearest float, about
    ''' 0.100000001, and is boxed as a Single when it goes into AssignmentParams.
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
    Private m_Lastadjustmentdate As DateTime
    ''' <summary>
    ''' Boolean fields start False. Because the reader skips NULL columns, a NULL flag on a fresh
    ''' object reads as False, the same as an explicit False.
    ''' </summary>
    Private m_IsTaxInclusive As Boolean
    Private m_IsTaxBeforeDiscount As Boolean
    ''' <summary>
    ''' Held as text, not as a number, so whatever the column contains passes through unparsed;
    ''' turning it into a numeric factor is left to callers.
    ''' </summary>
    Private m_ConversionFactor As String
    Private m_StockNotAffected As Boolean
    Private m_AdjustmentMode As String
    Private m_ReferenceNumber As String
    Private m_ReferenceDate As DateTime
    Private m_IsStatisticsUpdated As Boolean
    Private m_BulkRate As Double
    Private m_BulkQuantity As Double
    Private m_PurchasePrice As Double
    Private m_RetailerPrice As Double
    Private m_UnitRate As Double
    Private m_ManufacturingDate As DateTime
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
    ''' <summary>
    ''' Byte, so only 0 to 255 fit; a wider value from the database makes the load throw instead of
    ''' wrapping.
    ''' </summary>
    Private m_AdjustmentId As Byte
    Private m_ReworkedSalePrice As Double
    Private m_IsDiscountAmount As Boolean
    Private m_PickListNumber As Integer
    Private m_RackCode As Integer
    Private m_PickListDate As DateTime
    Private m_FreeStockCheck As Boolean
    Private m_DiscountStockCheck As Boolean
    Private m_CostOfSales As Double
    Private m_CSTCode As Integer
    Private m_GroupPLNumber As Integer
    Private m_TempID As Integer
    Private m_IsBatchLocked As Boolean
    Private m_BatchLockReleasedDate As DateTime
    Private m_BatchLockReleasedUser As String
    Private m_FreeGroupID4Printing As Integer
    Private m_FreeRow As Boolean
    Private m_ReturnQuantity As Double
    Private m_ReturnFreeQuantity As Double
    Private m_RefBillNumber As String
    Private m_RefBillDate As DateTime
    Private m_SalesManCode As Integer
    Private m_Customertype As Integer
    Private m_ReworkedMRP As Double
    ''' <summary>
    ''' Last backing field; its column is also the last one read by SetFieldValuesToFieldMembers, so
    ''' a failure earlier in that method leaves this field at its previous value.
    ''' </summary>
    Private m_OrderQty As Double
#End Region

#Region " Properties "

    ''' <summary>
    ''' Exposes the SeriesTransID column as an Integer. Every property below repeats the same shape
    ''' with only the column name and type changed: an IsAffected guard on both get and set, a
    ''' refusal when an expression is registered, and then three writes.
    ''' </summary>
    Public Property SeriesTransID() As Integer
        Get
            ' Reads are allowed only while IsAffected is False. Once it turns True the getter
            ' throws instead of returning the cached field, even though the field still holds its
            ' last value.
            If IsAffected = False Then
                Return m_SeriesTransID
            Else
                ' Reads are blocked as well as writes, so no value can be taken from this object
                ' while the flag stays True; callers that need values afterwards must copy them
                ' out first.
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                ' A registered expression takes precedence. If ExpressionParams already holds
                ' @param_SeriesTransID the assignment is refused before any write, so this setter
                ' never adds a plain value beside an expression for the same column.
                If ExpressionParams.ContainsKey("@param_SeriesTransID") Then
                    ' The exception carries the property name, not the parameter key, so a handler
                    ' sees "SeriesTransID" rather than "@param_SeriesTransID".
                    Throw New ExpressionFoundException("SeriesTransID")
                Else
                    ' Field, DirtyFields and AssignmentParams are updated together, so the cached
                    ' value, the set of changed columns and the parameter value stay in step.
                    ' Setting 5 and then 7 leaves 7 in the field and under @param_SeriesTransID,
                    ' because each map is written by key and the second write replaces the first.
                    m_SeriesTransID = Value
                    DirtyFields("SeriesTransID") = "SeriesTransID"
                    AssignmentParams("@param_SeriesTransID") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    Public Property Terminalnumber() As Integer
        Get
            If IsAffected = False Then
                Return m_Terminalnumber
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Terminalnumber") Then
                    Throw New ExpressionFoundException("Terminalnumber")
                Else
                    m_Terminalnumber = Value
                    DirtyFields("Terminalnumber") = "Terminalnumber"
                    AssignmentParams("@param_Terminalnumber") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column. On load, CType converts the provider's value, so a Decimal 12.0 becomes 12
    ''' and a text value "12" is parsed; text that is not a number throws.
    ''' </summary>
    Public Property Productcode() As Integer
        Get
            If IsAffected = False Then
                Return m_Productcode
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Productcode") Then
                    Throw New ExpressionFoundException("Productcode")
                Else
                    m_Productcode = Value
                    DirtyFields("Productcode") = "Productcode"
                    AssignmentParams("@param_Productcode") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column. Because the getter also throws once IsAffected is True, any code that needs
    ''' Producttype afterwards must read it while the flag is still False.
    ''' </summary>
    Public Property Producttype() As Integer
        Get
            If IsAffected = False Then
                Return m_Producttype
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Producttype") Then
                    Throw New ExpressionFoundException("Producttype")
                Else
                    m_Producttype = Value
                    DirtyFields("Producttype") = "Producttype"
                    AssignmentParams("@param_Producttype") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column. A NULL Schedulecode on load leaves the field untouched, so a fresh object
    ''' reports 0 and an object loaded twice keeps the first row's value.
    ''' </summary>
    Public Property Schedulecode() As Integer
        Get
            If IsAffected = False Then
                Return m_Schedulecode
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Schedulecode") Then
                    Throw New ExpressionFoundException("Schedulecode")
                Else
                    m_Schedulecode = Value
                    DirtyFields("Schedulecode") = "Schedulecode"
                    AssignmentParams("@param_Schedulecode") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column. Unlike the value-type properties, this getter can return Nothing: on a fresh
    ''' object, or after a load in which the column was NULL, and nothing has been assigned since.
    ''' </summary>
    Public Property Productalternatecodes() As String
        Get
            If IsAffected = False Then
                Return m_Productalternatecodes
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Productalternatecodes") Then
                    Throw New ExpressionFoundException("Productalternatecodes")
                Else
                    m_Productalternatecodes = Value
                    DirtyFields("Productalternatecodes") = "Productalternatecodes"
                    AssignmentParams("@param_Productalternatecodes") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    Public Property BillNumber() As Integer
        Get
            If IsAffected = False Then
                Return m_BillNumber
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_BillNumber") Then
                    Throw New ExpressionFoundException("BillNumber")
                Else
                    m_BillNumber = Value
                    DirtyFields("BillNumber") = "BillNumber"
                    AssignmentParams("@param_BillNumber") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Separate String column from the Integer BillNumber. Neither setter touches the other field,
    ''' so any agreement between the two must be kept by callers.
    ''' </summary>
    Public Property BNumber() As String
        Get
            If IsAffected = False Then
                Return m_BNumber
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_BNumber") Then
                    Throw New ExpressionFoundException("BNumber")
                Else
                    m_BNumber = Value
                    DirtyFields("BNumber") = "BNumber"
                    AssignmentParams("@param_BNumber") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column. The setter never compares the new value with the old one, so assigning the
    ''' same text again still marks SeriesName dirty and rewrites its parameter.
    ''' </summary>
    Public Property SeriesName() As String
        Get
            If IsAffected = False Then
                Return m_SeriesName
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SeriesName") Then
                    Throw New ExpressionFoundException("SeriesName")
                Else
                    m_SeriesName = Value
                    DirtyFields("SeriesName") = "SeriesName"
                    AssignmentParams("@param_SeriesName") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    Public Property ID() As Integer
        Get
            If IsAffected = False Then
                Return m_ID
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ID") Then
                    Throw New ExpressionFoundException("ID")
                Else
                    m_ID = Value
                    DirtyFields("ID") = "ID"
                    AssignmentParams("@param_ID") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' DateTime column. When the column was NULL and nothing was assigned, the getter returns
    ''' DateTime.MinValue rather than Nothing, because the field is a value type.
    ''' </summary>
    Public Property Transactiondate() As DateTime
        Get
            If IsAffected = False Then
                Return m_Transactiondate
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Transactiondate") Then
                    Throw New ExpressionFoundException("Transactiondate")
                Else
                    m_Transactiondate = Value
                    DirtyFields("Transactiondate") = "Transactiondate"
                    AssignmentParams("@param_Transactiondate") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column. On load CType widens whatever numeric type the provider returns, so a Decimal
    ''' 12.50 becomes the Double 12.5, and a text value such as "3" is parsed rather than rejected.
    ''' </summary>
    Public Property Quantity() As Double
        Get
            If IsAffected = False Then
                Return m_Quantity
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Quantity") Then
                    Throw New ExpressionFoundException("Quantity")
                Else
                    m_Quantity = Value
                    DirtyFields("Quantity") = "Quantity"
                    AssignmentParams("@param_Quantity") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column. A database value beyond the Integer range, such as a 64-bit 3000000000,
    ''' makes CType throw OverflowException on load, and the Catch passes it on to the caller.
    ''' </summary>
    Public Property Batchcode() As Integer
        Get
            If IsAffected = False Then
                Return m_Batchcode
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Batchcode") Then
                    Throw New ExpressionFoundException("Batchcode")
                Else
                    m_Batchcode = Value
                    DirtyFields("Batchcode") = "Batchcode"
                    AssignmentParams("@param_Batchcode") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column. On load, CType turns a non-string value into its text form, so a numeric 42
    ''' arrives as "42" instead of failing.
    ''' </summary>
    Public Property Batchdescription() As String
        Get
            If IsAffected = False Then
                Return m_Batchdescription
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Batchdescription") Then
                    Throw New ExpressionFoundException("Batchdescription")
                Else
                    m_Batchdescription = Value
                    DirtyFields("Batchdescription") = "Batchdescription"
                    AssignmentParams("@param_Batchdescription") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' DateTime column. DirtyFields and AssignmentParams are written by the setter and not by the
    ''' reader method, so loading a row marks neither this column nor any other as dirty.
    ''' </summary>
    Public Property Expirydate() As DateTime
        Get
            If IsAffected = False Then
                Return m_Expirydate
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Expirydate") Then
                    Throw New ExpressionFoundException("Expirydate")
                Else
                    m_Expirydate = Value
                    DirtyFields("Expirydate") = "Expirydate"
                    AssignmentParams("@param_Expirydate") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column. The ExpressionParams test runs before any write, so when
    ''' ExpressionFoundException is thrown the field, DirtyFields and AssignmentParams all keep
    ''' their earlier contents.
    ''' </summary>
    Public Property Schemecode() As Integer
        Get
            If IsAffected = False Then
                Return m_Schemecode
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Schemecode") Then
                    Throw New ExpressionFoundException("Schemecode")
                Else
                    m_Schemecode = Value
                    DirtyFields("Schemecode") = "Schemecode"
                    AssignmentParams("@param_Schemecode") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column. No range or sign check is made, so negative quantities, and even NaN, are
    ''' stored and recorded as given.
    ''' </summary>
    Public Property Freequantity() As Double
        Get
            If IsAffected = False Then
                Return m_Freequantity
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Freequantity") Then
                    Throw New ExpressionFoundException("Freequantity")
                Else
                    m_Freequantity = Value
                    DirtyFields("Freequantity") = "Freequantity"
                    AssignmentParams("@param_Freequantity") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column stored independently of Productcode; nothing in this class ties the free
    ''' product to the sold one.
    ''' </summary>
    Public Property FreeProductCode() As Integer
        Get
            If IsAffected = False Then
                Return m_FreeProductCode
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_FreeProductCode") Then
                    Throw New ExpressionFoundException("FreeProductCode")
                Else
                    m_FreeProductCode = Value
                    DirtyFields("FreeProductCode") = "FreeProductCode"
                    AssignmentParams("@param_FreeProductCode") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    Public Property FreeBatchCode() As Integer
        Get
            If IsAffected = False Then
                Return m_FreeBatchCode
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_FreeBatchCode") Then
                    Throw New ExpressionFoundException("FreeBatchCode")
                Else
                    m_FreeBatchCode = Value
                    DirtyFields("FreeBatchCode") = "FreeBatchCode"
                    AssignmentParams("@param_FreeBatchCode") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column. A NULL Taxid leaves 0 in a fresh object, which callers cannot tell apart
    ''' from a stored 0 through this property.
    ''' </summary>
    Public Property Taxid() As Integer
        Get
            If IsAffected = False Then
                Return m_Taxid
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Taxid") Then
                    Throw New ExpressionFoundException("Taxid")
                Else
                    m_Taxid = Value
                    DirtyFields("Taxid") = "Taxid"
                    AssignmentParams("@param_Taxid") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column kept apart from DiscountPercentage and IsDiscountAmount. This class derives
    ''' none of them from the others, so callers set whichever columns they need.
    ''' </summary>
    Public Property Discountamount() As Double
        Get
            If IsAffected = False Then
                Return m_Discountamount
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Discountamount") Then
                    Throw New ExpressionFoundException("Discountamount")
                Else
                    m_Discountamount = Value
                    DirtyFields("Discountamount") = "Discountamount"
                    AssignmentParams("@param_Discountamount") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column stored exactly as assigned. The setter does not round, so an amount computed
    ''' as 10 * 0.07 goes in as 0.7000000000000001 unless the caller rounds first.
    ''' </summary>
    Public Property Taxamount() As Double
        Get
            If IsAffected = False Then
                Return m_Taxamount
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Taxamount") Then
                    Throw New ExpressionFoundException("Taxamount")
                Else
                    m_Taxamount = Value
                    DirtyFields("Taxamount") = "Taxamount"
                    AssignmentParams("@param_Taxamount") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column. No total is derived here from Quantity, Rate or Taxamount, so it changes only
    ''' when it is set directly or reloaded.
    ''' </summary>
    Public Property Transactionamount() As Double
        Get
            If IsAffected = False Then
                Return m_Transactionamount
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Transactionamount") Then
                    Throw New ExpressionFoundException("Transactionamount")
                Else
                    m_Transactionamount = Value
                    DirtyFields("Transactionamount") = "Transactionamount"
                    AssignmentParams("@param_Transactionamount") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column. A Single returned by the provider widens on load with its binary value
    ''' intact, so 1.1f becomes about 1.10000002384 rather than 1.1.
    ''' </summary>
    Public Property Itemcost() As Double
        Get
            If IsAffected = False Then
                Return m_Itemcost
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Itemcost") Then
                    Throw New ExpressionFoundException("Itemcost")
                Else
                    m_Itemcost = Value
                    DirtyFields("Itemcost") = "Itemcost"
                    AssignmentParams("@param_Itemcost") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column. A Boolean database value converts on load under VB rules, so True gives -1
    ''' and False gives 0.
    ''' </summary>
    Public Property Transactionvalidity() As Integer
        Get
            If IsAffected = False Then
                Return m_Transactionvalidity
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Transactionvalidity") Then
                    Throw New ExpressionFoundException("Transactionvalidity")
                Else
                    m_Transactionvalidity = Value
                    DirtyFields("Transactionvalidity") = "Transactionvalidity"
                    AssignmentParams("@param_Transactionvalidity") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' DateTime column kept apart from Transactiondate. Each is loaded from its own column and
    ''' neither setter alters the other, so any date part held here is whatever this column
    ''' supplied.
    ''' </summary>
    Public Property Transactiontime() As DateTime
        Get
            If IsAffected = False Then
                Return m_Transactiontime
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Transactiontime") Then
                    Throw New ExpressionFoundException("Transactiontime")
                Else
                    m_Transactiontime = Value
                    DirtyFields("Transactiontime") = "Transactiontime"
                    AssignmentParams("@param_Transactiontime") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column, distinct from the String AdjustmentMode and the Byte AdjustmentId; each has
    ''' its own field, dirty entry and parameter key.
    ''' </summary>
    Public Property Adjustmenttype() As Integer
        Get
            If IsAffected = False Then
                Return m_Adjustmenttype
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Adjustmenttype") Then
                    Throw New ExpressionFoundException("Adjustmenttype")
                Else
                    m_Adjustmenttype = Value
                    DirtyFields("Adjustmenttype") = "Adjustmenttype"
                    AssignmentParams("@param_Adjustmenttype") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column. Length is not checked here, so text longer than the column allows reaches
    ''' AssignmentParams unchanged.
    ''' </summary>
    Public Property Remarks() As String
        Get
            If IsAffected = False Then
                Return m_Remarks
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Remarks") Then
                    Throw New ExpressionFoundException("Remarks")
                Else
                    m_Remarks = Value
                    DirtyFields("Remarks") = "Remarks"
                    AssignmentParams("@param_Remarks") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column. ReworkedMRP, MRPTotal and TaxonMRP are not recalculated when MRP changes;
    ''' each keeps its last set or loaded value.
    ''' </summary>
    Public Property MRP() As Double
        Get
            If IsAffected = False Then
                Return m_MRP
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_MRP") Then
                    Throw New ExpressionFoundException("MRP")
                Else
                    m_MRP = Value
                    DirtyFields("MRP") = "MRP"
                    AssignmentParams("@param_MRP") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column. No product of MRP and Quantity is computed here, so MRPTotal keeps its
    ''' previous value when either of those changes.
    ''' </summary>
    Public Property MRPTotal() As Double
        Get
            If IsAffected = False Then
                Return m_MRPTotal
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_MRPTotal") Then
                    Throw New ExpressionFoundException("MRPTotal")
                Else
                    m_MRPTotal = Value
                    DirtyFields("MRPTotal") = "MRPTotal"
                    AssignmentParams("@param_MRPTotal") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column, not Boolean, so values other than 0 and 1 are stored as given; the setter
    ''' does no normalisation.
    ''' </summary>
    Public Property Discounteligible() As Integer
        Get
            If IsAffected = False Then
                Return m_Discounteligible
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Discounteligible") Then
                    Throw New ExpressionFoundException("Discounteligible")
                Else
                    m_Discounteligible = Value
                    DirtyFields("Discounteligible") = "Discounteligible"
                    AssignmentParams("@param_Discounteligible") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column. Assigning Rate alone marks only Rate dirty, so dependent columns such as
    ''' Transactionamount stay as they were unless they are also set.
    ''' </summary>
    Public Property Rate() As Double
        Get
            If IsAffected = False Then
                Return m_Rate
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Rate") Then
                    Throw New ExpressionFoundException("Rate")
                Else
                    m_Rate = Value
                    DirtyFields("Rate") = "Rate"
                    AssignmentParams("@param_Rate") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column. A read after IsAffected turns True throws rather than returning the last
    ''' location.
    ''' </summary>
    Public Property Locationid() As Integer
        Get
            If IsAffected = False Then
                Return m_Locationid
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Locationid") Then
                    Throw New ExpressionFoundException("Locationid")
                Else
                    m_Locationid = Value
                    DirtyFields("Locationid") = "Locationid"
                    AssignmentParams("@param_Locationid") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column. Zero is accepted and stored, so any later division by this unit must guard
    ''' against it.
    ''' </summary>
    Public Property Purchaseunit() As Double
        Get
            If IsAffected = False Then
                Return m_Purchaseunit
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Purchaseunit") Then
                    Throw New ExpressionFoundException("Purchaseunit")
                Else
                    m_Purchaseunit = Value
                    DirtyFields("Purchaseunit") = "Purchaseunit"
                    AssignmentParams("@param_Purchaseunit") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column set independently of Purchaseunit and ConversionFactor, with no check that the
    ''' three agree.
    ''' </summary>
    Public Property Saleunit() As Double
        Get
            If IsAffected = False Then
                Return m_Saleunit
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Saleunit") Then
                    Throw New ExpressionFoundException("Saleunit")
                Else
                    m_Saleunit = Value
                    DirtyFields("Saleunit") = "Saleunit"
                    AssignmentParams("@param_Saleunit") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column. Nothing can be assigned and is recorded in AssignmentParams as Nothing, not
    ''' turned into an empty string.
    ''' </summary>
    Public Property Dosageinfo() As String
        Get
            If IsAffected = False Then
                Return m_Dosageinfo
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Dosageinfo") Then
                    Throw New ExpressionFoundException("Dosageinfo")
                Else
                    m_Dosageinfo = Value
                    DirtyFields("Dosageinfo") = "Dosageinfo"
                    AssignmentParams("@param_Dosageinfo") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column. Like other numeric columns, it reads 0 on a fresh object until it is loaded
    ''' or set, since the field starts at the Double default.
    ''' </summary>
    Public Property Wastage() As Double
        Get
            If IsAffected = False Then
                Return m_Wastage
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Wastage") Then
                    Throw New ExpressionFoundException("Wastage")
                Else
                    m_Wastage = Value
                    DirtyFields("Wastage") = "Wastage"
                    AssignmentParams("@param_Wastage") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column. Fractional quantities such as 0.25 are accepted and marked dirty, because no
    ''' whole-number check is made.
    ''' </summary>
    Public Property Repackqty() As Double
        Get
            If IsAffected = False Then
                Return m_Repackqty
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Repackqty") Then
                    Throw New ExpressionFoundException("Repackqty")
                Else
                    m_Repackqty = Value
                    DirtyFields("Repackqty") = "Repackqty"
                    AssignmentParams("@param_Repackqty") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Single column, so a value such as 12.345678 is kept as roughly 12.34568, and a Double coming
    ''' from the database is narrowed the same way by CType on load.
    ''' </summary>
    Public Property Cashdiscount() As Single
        Get
            If IsAffected = False Then
                Return m_Cashdiscount
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Single)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Cashdiscount") Then
                    Throw New ExpressionFoundException("Cashdiscount")
                Else
                    ' The Single is boxed into AssignmentParams as a Single, so the parameter
                    ' carries the already narrowed value, not the caller's original Double.
                    m_Cashdiscount = Value
                    DirtyFields("Cashdiscount") = "Cashdiscount"
                    AssignmentParams("@param_Cashdiscount") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column kept apart from PurchaseTaxCode and CSTCode, each with its own parameter key
    ''' and dirty entry.
    ''' </summary>
    Public Property Salestaxcode() As Integer
        Get
            If IsAffected = False Then
                Return m_Salestaxcode
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Salestaxcode") Then
                    Throw New ExpressionFoundException("Salestaxcode")
                Else
                    m_Salestaxcode = Value
                    DirtyFields("Salestaxcode") = "Salestaxcode"
                    AssignmentParams("@param_Salestaxcode") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column. The expression test runs only when this setter is called, so an expression
    ''' registered after a plain value was set is not detected here; only later assignments are
    ''' refused.
    ''' </summary>
    Public Property PurchaseTaxCode() As Integer
        Get
            If IsAffected = False Then
                Return m_PurchaseTaxCode
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_PurchaseTaxCode") Then
                    Throw New ExpressionFoundException("PurchaseTaxCode")
                Else
                    m_PurchaseTaxCode = Value
                    DirtyFields("PurchaseTaxCode") = "PurchaseTaxCode"
                    AssignmentParams("@param_PurchaseTaxCode") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Single column holding a figure, separate from the Integer CSTCode; setting one leaves the
    ''' other untouched.
    ''' </summary>
    Public Property CST() As Single
        Get
            If IsAffected = False Then
                Return m_CST
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Single)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CST") Then
                    Throw New ExpressionFoundException("CST")
                Else
                    m_CST = Value
                    DirtyFields("CST") = "CST"
                    AssignmentParams("@param_CST") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column. The setter does not fill this in automatically, so a row carries whatever the
    ''' caller assigns or the column held on load.
    ''' </summary>
    Public Property Username() As String
        Get
            If IsAffected = False Then
                Return m_Username
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Username") Then
                    Throw New ExpressionFoundException("Username")
                Else
                    m_Username = Value
                    DirtyFields("Username") = "Username"
                    AssignmentParams("@param_Username") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column. This class does not apply it to Taxamount or to any total; it only stores the
    ''' number.
    ''' </summary>
    Public Property Surchargebeforetax() As Double
        Get
            If IsAffected = False Then
                Return m_Surchargebeforetax
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Surchargebeforetax") Then
                    Throw New ExpressionFoundException("Surchargebeforetax")
                Else
                    m_Surchargebeforetax = Value
                    DirtyFields("Surchargebeforetax") = "Surchargebeforetax"
                    AssignmentParams("@param_Surchargebeforetax") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column stored independently of Surchargebeforetax, so both can be non-zero at once.
    ''' </summary>
    Public Property Surchargeaftertax() As Double
        Get
            If IsAffected = False Then
                Return m_Surchargeaftertax
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Surchargeaftertax") Then
                    Throw New ExpressionFoundException("Surchargeaftertax")
                Else
                    m_Surchargeaftertax = Value
                    DirtyFields("Surchargeaftertax") = "Surchargeaftertax"
                    AssignmentParams("@param_Surchargeaftertax") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column. The value is boxed when written into AssignmentParams, so a later change to
    ''' the caller's variable does not alter the stored parameter.
    ''' </summary>
    Public Property Rstamt() As Double
        Get
            If IsAffected = False Then
                Return m_Rstamt
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Rstamt") Then
                    Throw New ExpressionFoundException("Rstamt")
                Else
                    m_Rstamt = Value
                    DirtyFields("Rstamt") = "Rstamt"
                    AssignmentParams("@param_Rstamt") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column. A reload overwrites the field only when the column is non-NULL, so a prior
    ''' assignment survives a reload that returns NULL, while DirtyFields still lists it.
    ''' </summary>
    Public Property TaxonMRP() As Double
        Get
            If IsAffected = False Then
                Return m_TaxonMRP
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TaxonMRP") Then
                    Throw New ExpressionFoundException("TaxonMRP")
                Else
                    m_TaxonMRP = Value
                    DirtyFields("TaxonMRP") = "TaxonMRP"
                    AssignmentParams("@param_TaxonMRP") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column following the shared order: IsAffected first, then the ExpressionParams test,
    ''' then the field, DirtyFields and AssignmentParams writes.
    ''' </summary>
    Public Property Tngstamount() As Double
        Get
            If IsAffected = False Then
                Return m_Tngstamount
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Tngstamount") Then
                    Throw New ExpressionFoundException("Tngstamount")
                Else
                    m_Tngstamount = Value
                    DirtyFields("Tngstamount") = "Tngstamount"
                    AssignmentParams("@param_Tngstamount") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column. Any value, including Double.PositiveInfinity, is accepted without a check.
    ''' </summary>
    Public Property SconST() As Double
        Get
            If IsAffected = False Then
                Return m_SconST
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SconST") Then
                    Throw New ExpressionFoundException("SconST")
                Else
                    m_SconST = Value
                    DirtyFields("SconST") = "SconST"
                    AssignmentParams("@param_SconST") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column. No range of levels is enforced, so negative numbers are stored too.
    ''' </summary>
    Public Property PriceLevel() As Integer
        Get
            If IsAffected = False Then
                Return m_PriceLevel
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_PriceLevel") Then
                    Throw New ExpressionFoundException("PriceLevel")
                Else
                    m_PriceLevel = Value
                    DirtyFields("PriceLevel") = "PriceLevel"
                    AssignmentParams("@param_PriceLevel") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column stored without any lookup, so a code with no matching entry is not detected
    ''' in this class.
    ''' </summary>
    Public Property Billpromotioncode() As Integer
        Get
            If IsAffected = False Then
                Return m_Billpromotioncode
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Billpromotioncode") Then
                    Throw New ExpressionFoundException("Billpromotioncode")
                Else
                    m_Billpromotioncode = Value
                    DirtyFields("Billpromotioncode") = "Billpromotioncode"
                    AssignmentParams("@param_Billpromotioncode") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column kept beside Discountamount and Cashdiscount without being added to them here.
    ''' </summary>
    Public Property Otherdiscount() As Double
        Get
            If IsAffected = False Then
                Return m_Otherdiscount
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Otherdiscount") Then
                    Throw New ExpressionFoundException("Otherdiscount")
                Else
                    m_Otherdiscount = Value
                    DirtyFields("Otherdiscount") = "Otherdiscount"
                    AssignmentParams("@param_Otherdiscount") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' DateTime column. Since the field is not Nullable, a NULL cannot be represented: the property
    ''' returns DateTime.MinValue on a fresh object, or the previously loaded date otherwise.
    ''' </summary>
    Public Property Lastadjustmentdate() As DateTime
        Get
            If IsAffected = False Then
                Return m_Lastadjustmentdate
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Lastadjustmentdate") Then
                    Throw New ExpressionFoundException("Lastadjustmentdate")
                Else
                    m_Lastadjustmentdate = Value
                    DirtyFields("Lastadjustmentdate") = "Lastadjustmentdate"
                    AssignmentParams("@param_Lastadjustmentdate") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean column. On load CType maps a numeric value so that 0 gives False and any non-zero
    ''' number, such as 1 or -1, gives True.
    ''' </summary>
    Public Property IsTaxInclusive() As Boolean
        Get
            If IsAffected = False Then
                Return m_IsTaxInclusive
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_IsTaxInclusive") Then
                    Throw New ExpressionFoundException("IsTaxInclusive")
                Else
                    m_IsTaxInclusive = Value
                    DirtyFields("IsTaxInclusive") = "IsTaxInclusive"
                    AssignmentParams("@param_IsTaxInclusive") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean column. This class only stores the flag and performs no tax or discount arithmetic
    ''' that depends on it.
    ''' </summary>
    Public Property IsTaxBeforeDiscount() As Boolean
        Get
            If IsAffected = False Then
                Return m_IsTaxBeforeDiscount
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_IsTaxBeforeDiscount") Then
                    Throw New ExpressionFoundException("IsTaxBeforeDiscount")
                Else
                    m_IsTaxBeforeDiscount = Value
                    DirtyFields("IsTaxBeforeDiscount") = "IsTaxBeforeDiscount"
                    AssignmentParams("@param_IsTaxBeforeDiscount") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column. Values pass through as text with no parsing or validation in the setter or
    ''' the reader.
    ''' </summary>
    Public Property ConversionFactor() As String
        Get
            If IsAffected = False Then
                Return m_ConversionFactor
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ConversionFactor") Then
                    Throw New ExpressionFoundException("ConversionFactor")
                Else
                    m_ConversionFactor = Value
                    DirtyFields("ConversionFactor") = "ConversionFactor"
                    AssignmentParams("@param_ConversionFactor") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean column. It starts False and stays False after a load in which the column is NULL.
    ''' </summary>
    Public Property StockNotAffected() As Boolean
        Get
            If IsAffected = False Then
                Return m_StockNotAffected
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_StockNotAffected") Then
                    Throw New ExpressionFoundException("StockNotAffected")
                Else
                    m_StockNotAffected = Value
                    DirtyFields("StockNotAffected") = "StockNotAffected"
                    AssignmentParams("@param_StockNotAffected") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column. A text value loads unchanged, while a numeric one is converted by CType into
    ''' its text form.
    ''' </summary>
    Public Property AdjustmentMode() As String
        Get
            If IsAffected = False Then
                Return m_AdjustmentMode
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_AdjustmentMode") Then
                    Throw New ExpressionFoundException("AdjustmentMode")
                Else
                    m_AdjustmentMode = Value
                    DirtyFields("AdjustmentMode") = "AdjustmentMode"
                    AssignmentParams("@param_AdjustmentMode") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column. It can be Nothing on a fresh object, since string fields default to Nothing
    ''' rather than to an empty string.
    ''' </summary>
    Public Property ReferenceNumber() As String
        Get
            If IsAffected = False Then
                Return m_ReferenceNumber
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ReferenceNumber") Then
                    Throw New ExpressionFoundException("ReferenceNumber")
                Else
                    m_ReferenceNumber = Value
                    DirtyFields("ReferenceNumber") = "ReferenceNumber"
                    AssignmentParams("@param_ReferenceNumber") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' DateTime column. If the provider returns the value as text, CType parses it using the
    ''' current culture, so the same string can load as different dates on differently configured
    ''' machines.
    ''' </summary>
    Public Property ReferenceDate() As DateTime
        Get
            If IsAffected = False Then
                Return m_ReferenceDate
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ReferenceDate") Then
                    Throw New ExpressionFoundException("ReferenceDate")
                Else
                    m_ReferenceDate = Value
                    DirtyFields("ReferenceDate") = "ReferenceDate"
                    AssignmentParams("@param_ReferenceDate") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean column. A text value of "True" or "False" also loads, because CType parses those
    ''' words; text that is neither a boolean word nor a number throws InvalidCastException.
    ''' </summary>
    Public Property IsStatisticsUpdated() As Boolean
        Get
            If IsAffected = False Then
                Return m_IsStatisticsUpdated
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_IsStatisticsUpdated") Then
                    Throw New ExpressionFoundException("IsStatisticsUpdated")
                Else
                    m_IsStatisticsUpdated = Value
                    DirtyFields("IsStatisticsUpdated") = "IsStatisticsUpdated"
                    AssignmentParams("@param_IsStatisticsUpdated") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column stored without reference to Rate or BulkQuantity.
    ''' </summary>
    Public Property BulkRate() As Double
        Get
            If IsAffected = False Then
                Return m_BulkRate
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_BulkRate") Then
                    Throw New ExpressionFoundException("BulkRate")
                Else
                    m_BulkRate = Value
                    DirtyFields("BulkRate") = "BulkRate"
                    AssignmentParams("@param_BulkRate") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column. No relation to Quantity is checked, so a bulk figure larger than Quantity is
    ''' accepted.
    ''' </summary>
    Public Property BulkQuantity() As Double
        Get
            If IsAffected = False Then
                Return m_BulkQuantity
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_BulkQuantity") Then
                    Throw New ExpressionFoundException("BulkQuantity")
                Else
                    m_BulkQuantity = Value
                    DirtyFields("BulkQuantity") = "BulkQuantity"
                    AssignmentParams("@param_BulkQuantity") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column. A Decimal from the provider is narrowed on load, so digits beyond about
    ''' fifteen significant places are lost.
    ''' </summary>
    Public Property PurchasePrice() As Double
        Get
            If IsAffected = False Then
                Return m_PurchasePrice
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_PurchasePrice") Then
                    Throw New ExpressionFoundException("PurchasePrice")
                Else
                    m_PurchasePrice = Value
                    DirtyFields("PurchasePrice") = "PurchasePrice"
                    AssignmentParams("@param_PurchasePrice") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column stored beside SalePrice and PurchasePrice without any margin or ordering
    ''' check.
    ''' </summary>
    Public Property RetailerPrice() As Double
        Get
            If IsAffected = False Then
                Return m_RetailerPrice
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_RetailerPrice") Then
                    Throw New ExpressionFoundException("RetailerPrice")
                Else
                    m_RetailerPrice = Value
                    DirtyFields("RetailerPrice") = "RetailerPrice"
                    AssignmentParams("@param_RetailerPrice") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column independent of Rate and Saleunit. A unit rate derived from those columns must
    ''' be computed and assigned by the caller.
    ''' </summary>
    Public Property UnitRate() As Double
        Get
            If IsAffected = False Then
                Return m_UnitRate
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_UnitRate") Then
                    Throw New ExpressionFoundException("UnitRate")
                Else
                    m_UnitRate = Value
                    DirtyFields("UnitRate") = "UnitRate"
                    AssignmentParams("@param_UnitRate") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' DateTime column. No ordering against Expirydate is enforced, so a manufacturing date later
    ''' than the expiry date is stored as given.
    ''' </summary>
    Public Property ManufacturingDate() As DateTime
        Get
            If IsAffected = False Then
                Return m_ManufacturingDate
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ManufacturingDate") Then
                    Throw New ExpressionFoundException("ManufacturingDate")
                Else
                    m_ManufacturingDate = Value
                    DirtyFields("ManufacturingDate") = "ManufacturingDate"
                    AssignmentParams("@param_ManufacturingDate") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column. Its value is not checked against FreeTag, FreeGroupID4Printing or any other
    ''' free-item field.
    ''' </summary>
    Public Property FreeProductGroupID() As Integer
        Get
            If IsAffected = False Then
                Return m_FreeProductGroupID
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_FreeProductGroupID") Then
                    Throw New ExpressionFoundException("FreeProductGroupID")
                Else
                    m_FreeProductGroupID = Value
                    DirtyFields("FreeProductGroupID") = "FreeProductGroupID"
                    AssignmentParams("@param_FreeProductGroupID") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column, not Boolean, so the setter accepts any whole number and records it
    ''' unchanged.
    ''' </summary>
    Public Property FreeTag() As Integer
        Get
            If IsAffected = False Then
                Return m_FreeTag
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_FreeTag") Then
                    Throw New ExpressionFoundException("FreeTag")
                Else
                    m_FreeTag = Value
                    DirtyFields("FreeTag") = "FreeTag"
                    AssignmentParams("@param_FreeTag") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column. It is not derived from Freequantity or Taxamount here.
    ''' </summary>
    Public Property FreeVatAmount() As Double
        Get
            If IsAffected = False Then
                Return m_FreeVatAmount
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_FreeVatAmount") Then
                    Throw New ExpressionFoundException("FreeVatAmount")
                Else
                    m_FreeVatAmount = Value
                    DirtyFields("FreeVatAmount") = "FreeVatAmount"
                    AssignmentParams("@param_FreeVatAmount") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column separate from ReworkedSalePrice; changing one leaves the other as it was.
    ''' </summary>
    Public Property SalePrice() As Double
        Get
            If IsAffected = False Then
                Return m_SalePrice
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SalePrice") Then
                    Throw New ExpressionFoundException("SalePrice")
                Else
                    m_SalePrice = Value
                    DirtyFields("SalePrice") = "SalePrice"
                    AssignmentParams("@param_SalePrice") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column with no 0 to 100 range check, so 150 or -5 is stored as given; it is also not
    ''' converted into Discountamount here.
    ''' </summary>
    Public Property DiscountPercentage() As Double
        Get
            If IsAffected = False Then
                Return m_DiscountPercentage
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DiscountPercentage") Then
                    Throw New ExpressionFoundException("DiscountPercentage")
                Else
                    m_DiscountPercentage = Value
                    DirtyFields("DiscountPercentage") = "DiscountPercentage"
                    AssignmentParams("@param_DiscountPercentage") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column. It is not recalculated from SalePrice and PurchasePrice when either of them
    ''' changes.
    ''' </summary>
    Public Property MarginPercentage() As Double
        Get
            If IsAffected = False Then
                Return m_MarginPercentage
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_MarginPercentage") Then
                    Throw New ExpressionFoundException("MarginPercentage")
                Else
                    m_MarginPercentage = Value
                    DirtyFields("MarginPercentage") = "MarginPercentage"
                    AssignmentParams("@param_MarginPercentage") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column. The getter throws when IsAffected is True even though the field still holds
    ''' the last loaded amount.
    ''' </summary>
    Public Property ExciseDuty() As Double
        Get
            If IsAffected = False Then
                Return m_ExciseDuty
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ExciseDuty") Then
                    Throw New ExpressionFoundException("ExciseDuty")
                Else
                    m_ExciseDuty = Value
                    DirtyFields("ExciseDuty") = "ExciseDuty"
                    AssignmentParams("@param_ExciseDuty") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column, although many other codes here are Integer, so a numeric database value loads
    ''' as its text, for example 15 as "15".
    ''' </summary>
    Public Property ManufacturerCode() As String
        Get
            If IsAffected = False Then
                Return m_ManufacturerCode
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ManufacturerCode") Then
                    Throw New ExpressionFoundException("ManufacturerCode")
                Else
                    m_ManufacturerCode = Value
                    DirtyFields("ManufacturerCode") = "ManufacturerCode"
                    AssignmentParams("@param_ManufacturerCode") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column like ManufacturerCode. Leading zeros in a text value such as "007" are kept,
    ''' because no numeric conversion takes place.
    ''' </summary>
    Public Property DivisionCode() As String
        Get
            If IsAffected = False Then
                Return m_DivisionCode
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DivisionCode") Then
                    Throw New ExpressionFoundException("DivisionCode")
                Else
                    m_DivisionCode = Value
                    DirtyFields("DivisionCode") = "DivisionCode"
                    AssignmentParams("@param_DivisionCode") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column independent of Quantity, with no check of one against the other.
    ''' </summary>
    Public Property LooseQuantity() As Double
        Get
            If IsAffected = False Then
                Return m_LooseQuantity
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_LooseQuantity") Then
                    Throw New ExpressionFoundException("LooseQuantity")
                Else
                    m_LooseQuantity = Value
                    DirtyFields("LooseQuantity") = "LooseQuantity"
                    AssignmentParams("@param_LooseQuantity") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column independent of the DiscountStockCheck flag; setting the flag does not alter
    ''' this quantity.
    ''' </summary>
    Public Property DiscountStock() As Double
        Get
            If IsAffected = False Then
                Return m_DiscountStock
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DiscountStock") Then
                    Throw New ExpressionFoundException("DiscountStock")
                Else
                    m_DiscountStock = Value
                    DirtyFields("DiscountStock") = "DiscountStock"
                    AssignmentParams("@param_DiscountStock") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Byte column, so only 0 to 255 fit. On load, a database value of 256 or -1 makes CType throw
    ''' OverflowException, which stops the reader method at this column.
    ''' </summary>
    Public Property AdjustmentId() As Byte
        Get
            If IsAffected = False Then
                Return m_AdjustmentId
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_AdjustmentId") Then
                    Throw New ExpressionFoundException("AdjustmentId")
                Else
                    ' The Byte is boxed into AssignmentParams as a Byte, so the parameter carries
                    ' the same narrow type the field uses.
                    m_AdjustmentId = Value
                    DirtyFields("AdjustmentId") = "AdjustmentId"
                    AssignmentParams("@param_AdjustmentId") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column. It is not filled in from SalePrice when unset, so it stays 0 on a fresh
    ''' object.
    ''' </summary>
    Public Property ReworkedSalePrice() As Double
        Get
            If IsAffected = False Then
                Return m_ReworkedSalePrice
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ReworkedSalePrice") Then
                    Throw New ExpressionFoundException("ReworkedSalePrice")
                Else
                    m_ReworkedSalePrice = Value
                    DirtyFields("ReworkedSalePrice") = "ReworkedSalePrice"
                    AssignmentParams("@param_ReworkedSalePrice") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean column stored beside Discountamount and DiscountPercentage; this class does not
    ''' choose between them based on the flag.
    ''' </summary>
    Public Property IsDiscountAmount() As Boolean
        Get
            If IsAffected = False Then
                Return m_IsDiscountAmount
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_IsDiscountAmount") Then
                    Throw New ExpressionFoundException("IsDiscountAmount")
                Else
                    m_IsDiscountAmount = Value
                    DirtyFields("IsDiscountAmount") = "IsDiscountAmount"
                    AssignmentParams("@param_IsDiscountAmount") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column independent of GroupPLNumber, each with its own field and parameter key.
    ''' </summary>
    Public Property PickListNumber() As Integer
        Get
            If IsAffected = False Then
                Return m_PickListNumber
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_PickListNumber") Then
                    Throw New ExpressionFoundException("PickListNumber")
                Else
                    m_PickListNumber = Value
                    DirtyFields("PickListNumber") = "PickListNumber"
                    AssignmentParams("@param_PickListNumber") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column. A NULL value on load keeps the field's earlier value, as for every other
    ''' column in this class.
    ''' </summary>
    Public Property RackCode() As Integer
        Get
            If IsAffected = False Then
                Return m_RackCode
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_RackCode") Then
                    Throw New ExpressionFoundException("RackCode")
                Else
                    m_RackCode = Value
                    DirtyFields("RackCode") = "RackCode"
                    AssignmentParams("@param_RackCode") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' DateTime column. Since the field is a value type, the setter cannot record a database NULL;
    ''' assigning DateTime.MinValue stores that date instead.
    ''' </summary>
    Public Property PickListDate() As DateTime
        Get
            If IsAffected = False Then
                Return m_PickListDate
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_PickListDate") Then
                    Throw New ExpressionFoundException("PickListDate")
                Else
                    m_PickListDate = Value
                    DirtyFields("PickListDate") = "PickListDate"
                    AssignmentParams("@param_PickListDate") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    Public Property FreeStockCheck() As Boolean
        Get
            If IsAffected = False Then
                Return m_FreeStockCheck
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_FreeStockCheck") Then
                    Throw New ExpressionFoundException("FreeStockCheck")
                Else
                    m_FreeStockCheck = Value
                    DirtyFields("FreeStockCheck") = "FreeStockCheck"
                    AssignmentParams("@param_FreeStockCheck") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean column stored without reading DiscountStock, so the flag and the quantity can
    ''' disagree.
    ''' </summary>
    Public Property DiscountStockCheck() As Boolean
        Get
            If IsAffected = False Then
                Return m_DiscountStockCheck
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DiscountStockCheck") Then
                    Throw New ExpressionFoundException("DiscountStockCheck")
                Else
                    m_DiscountStockCheck = Value
                    DirtyFields("DiscountStockCheck") = "DiscountStockCheck"
                    AssignmentParams("@param_DiscountStockCheck") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column. It is not derived from Itemcost or Quantity here.
    ''' </summary>
    Public Property CostOfSales() As Double
        Get
            If IsAffected = False Then
                Return m_CostOfSales
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CostOfSales") Then
                    Throw New ExpressionFoundException("CostOfSales")
                Else
                    m_CostOfSales = Value
                    DirtyFields("CostOfSales") = "CostOfSales"
                    AssignmentParams("@param_CostOfSales") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer code held separately from the Single CST value; setting one leaves the other
    ''' untouched.
    ''' </summary>
    Public Property CSTCode() As Integer
        Get
            If IsAffected = False Then
                Return m_CSTCode
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CSTCode") Then
                    Throw New ExpressionFoundException("CSTCode")
                Else
                    m_CSTCode = Value
                    DirtyFields("CSTCode") = "CSTCode"
                    AssignmentParams("@param_CSTCode") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column. It reads 0 on a fresh object, which this property cannot distinguish from an
    ''' explicit 0.
    ''' </summary>
    Public Property GroupPLNumber() As Integer
        Get
            If IsAffected = False Then
                Return m_GroupPLNumber
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_GroupPLNumber") Then
                    Throw New ExpressionFoundException("GroupPLNumber")
                Else
                    m_GroupPLNumber = Value
                    DirtyFields("GroupPLNumber") = "GroupPLNumber"
                    AssignmentParams("@param_GroupPLNumber") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    Public Property TempID() As Integer
        Get
            If IsAffected = False Then
                Return m_TempID
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TempID") Then
                    Throw New ExpressionFoundException("TempID")
                Else
                    m_TempID = Value
                    DirtyFields("TempID") = "TempID"
                    AssignmentParams("@param_TempID") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean column. Clearing the flag does not set BatchLockReleasedDate or
    ''' BatchLockReleasedUser; each must be assigned separately.
    ''' </summary>
    Public Property IsBatchLocked() As Boolean
        Get
            If IsAffected = False Then
                Return m_IsBatchLocked
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_IsBatchLocked") Then
                    Throw New ExpressionFoundException("IsBatchLocked")
                Else
                    m_IsBatchLocked = Value
                    DirtyFields("IsBatchLocked") = "IsBatchLocked"
                    AssignmentParams("@param_IsBatchLocked") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' DateTime column. It remains DateTime.MinValue on a fresh object until it is assigned or
    ''' loaded from a non-NULL column.
    ''' </summary>
    Public Property BatchLockReleasedDate() As DateTime
        Get
            If IsAffected = False Then
                Return m_BatchLockReleasedDate
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_BatchLockReleasedDate") Then
                    Throw New ExpressionFoundException("BatchLockReleasedDate")
                Else
                    m_BatchLockReleasedDate = Value
                    DirtyFields("BatchLockReleasedDate") = "BatchLockReleasedDate"
                    AssignmentParams("@param_BatchLockReleasedDate") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column. It is Nothing until it is assigned or loaded from a non-NULL column.
    ''' </summary>
    Public Property BatchLockReleasedUser() As String
        Get
            If IsAffected = False Then
                Return m_BatchLockReleasedUser
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_BatchLockReleasedUser") Then
                    Throw New ExpressionFoundException("BatchLockReleasedUser")
                Else
                    m_BatchLockReleasedUser = Value
                    DirtyFields("BatchLockReleasedUser") = "BatchLockReleasedUser"
                    AssignmentParams("@param_BatchLockReleasedUser") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column stored apart from FreeProductGroupID, with no copying between the two.
    ''' </summary>
    Public Property FreeGroupID4Printing() As Integer
        Get
            If IsAffected = False Then
                Return m_FreeGroupID4Printing
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_FreeGroupID4Printing") Then
                    Throw New ExpressionFoundException("FreeGroupID4Printing")
                Else
                    m_FreeGroupID4Printing = Value
                    DirtyFields("FreeGroupID4Printing") = "FreeGroupID4Printing"
                    AssignmentParams("@param_FreeGroupID4Printing") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean column. Setting it does not change Freequantity or FreeProductCode.
    ''' </summary>
    Public Property FreeRow() As Boolean
        Get
            If IsAffected = False Then
                Return m_FreeRow
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_FreeRow") Then
                    Throw New ExpressionFoundException("FreeRow")
                Else
                    m_FreeRow = Value
                    DirtyFields("FreeRow") = "FreeRow"
                    AssignmentParams("@param_FreeRow") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column. It is not checked against Quantity, so a return larger than the sale is
    ''' stored as given.
    ''' </summary>
    Public Property ReturnQuantity() As Double
        Get
            If IsAffected = False Then
                Return m_ReturnQuantity
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ReturnQuantity") Then
                    Throw New ExpressionFoundException("ReturnQuantity")
                Else
                    m_ReturnQuantity = Value
                    DirtyFields("ReturnQuantity") = "ReturnQuantity"
                    AssignmentParams("@param_ReturnQuantity") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column, likewise not checked against Freequantity.
    ''' </summary>
    Public Property ReturnFreeQuantity() As Double
        Get
            If IsAffected = False Then
                Return m_ReturnFreeQuantity
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ReturnFreeQuantity") Then
                    Throw New ExpressionFoundException("ReturnFreeQuantity")
                Else
                    m_ReturnFreeQuantity = Value
                    DirtyFields("ReturnFreeQuantity") = "ReturnFreeQuantity"
                    AssignmentParams("@param_ReturnFreeQuantity") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column, unlike the Integer BillNumber, so reference numbers that contain letters are
    ''' kept as text.
    ''' </summary>
    Public Property RefBillNumber() As String
        Get
            If IsAffected = False Then
                Return m_RefBillNumber
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_RefBillNumber") Then
                    Throw New ExpressionFoundException("RefBillNumber")
                Else
                    m_RefBillNumber = Value
                    DirtyFields("RefBillNumber") = "RefBillNumber"
                    AssignmentParams("@param_RefBillNumber") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' DateTime column linked to RefBillNumber only by name; each is loaded and set on its own.
    ''' </summary>
    Public Property RefBillDate() As DateTime
        Get
            If IsAffected = False Then
                Return m_RefBillDate
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_RefBillDate") Then
                    Throw New ExpressionFoundException("RefBillDate")
                Else
                    m_RefBillDate = Value
                    DirtyFields("RefBillDate") = "RefBillDate"
                    AssignmentParams("@param_RefBillDate") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column. On load, a 16-bit or 64-bit provider value converts through CType, the
    ''' 64-bit one only if it fits in 32 bits.
    ''' </summary>
    Public Property SalesManCode() As Integer
        Get
            If IsAffected = False Then
                Return m_SalesManCode
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SalesManCode") Then
                    Throw New ExpressionFoundException("SalesManCode")
                Else
                    m_SalesManCode = Value
                    DirtyFields("SalesManCode") = "SalesManCode"
                    AssignmentParams("@param_SalesManCode") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column stored without checking it against PriceLevel or any other column.
    ''' </summary>
    Public Property Customertype() As Integer
        Get
            If IsAffected = False Then
                Return m_Customertype
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Customertype") Then
                    Throw New ExpressionFoundException("Customertype")
                Else
                    m_Customertype = Value
                    DirtyFields("Customertype") = "Customertype"
                    AssignmentParams("@param_Customertype") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column. A change to MRP is not copied into ReworkedMRP, nor the other way round.
    ''' </summary>
    Public Property ReworkedMRP() As Double
        Get
            If IsAffected = False Then
                Return m_ReworkedMRP
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ReworkedMRP") Then
                    Throw New ExpressionFoundException("ReworkedMRP")
                Else
                    m_ReworkedMRP = Value
                    DirtyFields("ReworkedMRP") = "ReworkedMRP"
                    AssignmentParams("@param_ReworkedMRP") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column and the last property. Like the others, it is refreshed by
    ''' SetFieldValuesToFieldMembers only when its column is non-NULL.
    ''' </summary>
    Public Property OrderQty() As Double
        Get
            If IsAffected = False Then
                Return m_OrderQty
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_OrderQty") Then
                    Throw New ExpressionFoundException("OrderQty")
                Else
                    m_OrderQty = Value
                    DirtyFields("OrderQty") = "OrderQty"
                    AssignmentParams("@param_OrderQty") = Value
                End If
            Else
                Throw New NoCurrentProductSaleInformationException()
            End If
        End Set
    End Property
#End Region

#Region " Methods "

    ''' <summary>
    ''' Copies the reader's current row into the backing fields, one named column at a time. The
    ''' reader must already be positioned on a row and must expose every column named below, because
    ''' GetOrdinal throws for a missing name. Fields assigned before such a failure stay assigned,
    ''' and later ones keep their old values. The fields are written directly, bypassing the
    ''' setters, so this neither checks IsAffected nor touches DirtyFields, AssignmentParams or
    ''' ExpressionParams. Being Overridable, it can be replaced by a derived class, and an override
    ''' that skips MyBase leaves these fields unloaded.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        ' Any exception from a column lookup or conversion reaches the caller through the Catch
        ' below; nothing is swallowed, and nothing already assigned is rolled back.
        Try
            ' The ordinal is looked up twice per column, once for the NULL test and once for
            ' GetValue. A NULL column costs one lookup and leaves the field as it was, which is
            ' how earlier values survive a reload.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then
                ' CType to Integer rounds non-integral numbers to the nearest whole number, with
                ' ties going to the even one, so 2.5 loads as 2 and 3.5 as 4.
                m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Terminalnumber")) Then
                m_Terminalnumber = CType(Reader.GetValue(Reader.GetOrdinal("Terminalnumber")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Productcode")) Then
                m_Productcode = CType(Reader.GetValue(Reader.GetOrdinal("Productcode")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Producttype")) Then
                m_Producttype = CType(Reader.GetValue(Reader.GetOrdinal("Producttype")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Schedulecode")) Then
                m_Schedulecode = CType(Reader.GetValue(Reader.GetOrdinal("Schedulecode")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Productalternatecodes")) Then
                ' CType to String converts a non-string value to its text form rather than
                ' failing.
                m_Productalternatecodes = CType(Reader.GetValue(Reader.GetOrdinal("Productalternatecodes")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("BillNumber")) Then
                m_BillNumber = CType(Reader.GetValue(Reader.GetOrdinal("BillNumber")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("BNumber")) Then
                m_BNumber = CType(Reader.GetValue(Reader.GetOrdinal("BNumber")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
                m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then
                m_ID = CType(Reader.GetValue(Reader.GetOrdinal("ID")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Transactiondate")) Then
                ' CType to DateTime takes a provider DateTime directly and parses text using the
                ' current culture; other types throw InvalidCastException.
                m_Transactiondate = CType(Reader.GetValue(Reader.GetOrdinal("Transactiondate")), DateTime)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Quantity")) Then
                ' Decimal and integer column types widen to Double here; very large Decimals lose
                ' precision beyond about fifteen significant digits.
                m_Quantity = CType(Reader.GetValue(Reader.GetOrdinal("Quantity")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Batchcode")) Then
                m_Batchcode = CType(Reader.GetValue(Reader.GetOrdinal("Batchcode")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Batchdescription")) Then
                m_Batchdescription = CType(Reader.GetValue(Reader.GetOrdinal("Batchdescription")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Expirydate")) Then
                m_Expirydate = CType(Reader.GetValue(Reader.GetOrdinal("Expirydate")), DateTime)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Schemecode")) Then
                m_Schemecode = CType(Reader.GetValue(Reader.GetOrdinal("Schemecode")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Freequantity")) Then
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
                m_Discountamount = CType(Reader.GetValue(Reader.GetOrdinal("Discountamount")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Taxamount")) Then
                m_Taxamount = CType(Reader.GetValue(Reader.GetOrdinal("Taxamount")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Transactionamount")) Then
                m_Transactionamount = CType(Reader.GetValue(Reader.GetOrdinal("Transactionamount")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Itemcost")) Then
                m_Itemcost = CType(Reader.GetValue(Reader.GetOrdinal("Itemcost")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Transactionvalidity")) Then
                m_Transactionvalidity = CType(Reader.GetValue(Reader.GetOrdinal("Transactionvalidity")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Transactiontime")) Then
                m_Transactiontime = CType(Reader.GetValue(Reader.GetOrdinal("Transactiontime")), DateTime)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Adjustmenttype")) Then
                m_Adjustmenttype = CType(Reader.GetValue(Reader.GetOrdinal("Adjustmenttype")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
                m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then
                m_MRP = CType(Reader.GetValue(Reader.GetOrdinal("MRP")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MRPTotal")) Then
                m_MRPTotal = CType(Reader.GetValue(Reader.GetOrdinal("MRPTotal")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Discounteligible")) Then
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
                m_Dosageinfo = CType(Reader.GetValue(Reader.GetOrdinal("Dosageinfo")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Wastage")) Then
                m_Wastage = CType(Reader.GetValue(Reader.GetOrdinal("Wastage")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Repackqty")) Then
                m_Repackqty = CType(Reader.GetValue(Reader.GetOrdinal("Repackqty")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Cashdiscount")) Then
                ' Narrowing to Single: a Double value such as 2.123456789 is kept as about
                ' 2.123457.
                m_Cashdiscount = CType(Reader.GetValue(Reader.GetOrdinal("Cashdiscount")), Single)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Salestaxcode")) Then
                m_Salestaxcode = CType(Reader.GetValue(Reader.GetOrdinal("Salestaxcode")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxCode")) Then
                m_PurchaseTaxCode = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseTaxCode")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CST")) Then
                m_CST = CType(Reader.GetValue(Reader.GetOrdinal("CST")), Single)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Username")) Then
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
                m_Lastadjustmentdate = CType(Reader.GetValue(Reader.GetOrdinal("Lastadjustmentdate")), DateTime)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("IsTaxInclusive")) Then
                ' A numeric database value loads as False for 0 and as True for any other number.
                m_IsTaxInclusive = CType(Reader.GetValue(Reader.GetOrdinal("IsTaxInclusive")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("IsTaxBeforeDiscount")) Then
                m_IsTaxBeforeDiscount = CType(Reader.GetValue(Reader.GetOrdinal("IsTaxBeforeDiscount")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ConversionFactor")) Then
                m_ConversionFactor = CType(Reader.GetValue(Reader.GetOrdinal("ConversionFactor")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("StockNotAffected")) Then
                m_StockNotAffected = CType(Reader.GetValue(Reader.GetOrdinal("StockNotAffected")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentMode")) Then
                m_AdjustmentMode = CType(Reader.GetValue(Reader.GetOrdinal("AdjustmentMode")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) Then
                m_ReferenceNumber = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceNumber")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) Then
                m_ReferenceDate = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceDate")), DateTime)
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
                m_ManufacturingDate = CType(Reader.GetValue(Reader.GetOrdinal("ManufacturingDate")), DateTime)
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
                m_ManufacturerCode = CType(Reader.GetValue(Reader.GetOrdinal("ManufacturerCode")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then
                m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("LooseQuantity")) Then
                m_LooseQuantity = CType(Reader.GetValue(Reader.GetOrdinal("LooseQuantity")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountStock")) Then
                m_DiscountStock = CType(Reader.GetValue(Reader.GetOrdinal("DiscountStock")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentId")) Then
                ' A value outside 0 to 255 throws OverflowException here, stopping the load at
                ' this column with every later field left unchanged.
                m_AdjustmentId = CType(Reader.GetValue(Reader.GetOrdinal("AdjustmentId")), Byte)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ReworkedSalePrice")) Then
                m_ReworkedSalePrice = CType(Reader.GetValue(Reader.GetOrdinal("ReworkedSalePrice")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("IsDiscountAmount")) Then
                m_IsDiscountAmount = CType(Reader.GetValue(Reader.GetOrdinal("IsDiscountAmount")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PickListNumber")) Then
                m_PickListNumber = CType(Reader.GetValue(Reader.GetOrdinal("PickListNumber")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("RackCode")) Then
                m_RackCode = CType(Reader.GetValue(Reader.GetOrdinal("RackCode")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PickListDate")) Then
                m_PickListDate = CType(Reader.GetValue(Reader.GetOrdinal("PickListDate")), DateTime)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStockCheck")) Then
                m_FreeStockCheck = CType(Reader.GetValue(Reader.GetOrdinal("FreeStockCheck")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountStockCheck")) Then
                m_DiscountStockCheck = CType(Reader.GetValue(Reader.GetOrdinal("DiscountStockCheck")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CostOfSales")) Then
                m_CostOfSales = CType(Reader.GetValue(Reader.GetOrdinal("CostOfSales")), Double)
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
                m_IsBatchLocked = CType(Reader.GetValue(Reader.GetOrdinal("IsBatchLocked")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchLockReleasedDate")) Then
                m_BatchLockReleasedDate = CType(Reader.GetValue(Reader.GetOrdinal("BatchLockReleasedDate")), DateTime)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchLockReleasedUser")) Then
                m_BatchLockReleasedUser = CType(Reader.GetValue(Reader.GetOrdinal("BatchLockReleasedUser")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeGroupID4Printing")) Then
                m_FreeGroupID4Printing = CType(Reader.GetValue(Reader.GetOrdinal("FreeGroupID4Printing")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeRow")) Then
                m_FreeRow = CType(Reader.GetValue(Reader.GetOrdinal("FreeRow")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnQuantity")) Then
                m_ReturnQuantity = CType(Reader.GetValue(Reader.GetOrdinal("ReturnQuantity")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnFreeQuantity")) Then
                m_ReturnFreeQuantity = CType(Reader.GetValue(Reader.GetOrdinal("ReturnFreeQuantity")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("RefBillNumber")) Then
                m_RefBillNumber = CType(Reader.GetValue(Reader.GetOrdinal("RefBillNumber")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("RefBillDate")) Then
                m_RefBillDate = CType(Reader.GetValue(Reader.GetOrdinal("RefBillDate")), DateTime)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesManCode")) Then
                m_SalesManCode = CType(Reader.GetValue(Reader.GetOrdinal("SalesManCode")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Customertype")) Then
                m_Customertype = CType(Reader.GetValue(Reader.GetOrdinal("Customertype")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ReworkedMRP")) Then
                m_ReworkedMRP = CType(Reader.GetValue(Reader.GetOrdinal("ReworkedMRP")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderQty")) Then
                m_OrderQty = CType(Reader.GetValue(Reader.GetOrdinal("OrderQty")), Double)
            End If

        Catch ex As Exception
            ' Passes the caught exception on to the caller, so a partial load is reported rather
            ' than hidden.
            Throw ex
        End Try
    End Sub
#End Region
End Class
