' Keeps one row of the TempSaveDetailforSales table as typed fields on top of GenericWrapper, with
' one guarded property for each column. A row comes in through SetFieldValuesToFieldMembers, which
' copies each non-null column of a data reader into its field. A property setter stores a new
' value and records it in DirtyFields under the column name and in AssignmentParams under an
' "@param_" key, but refuses the change when ExpressionParams already holds that key. Getters and
' setters all throw NoCurrentTempSaveDetailforSalesException while IsAffected is True.
' SetProperties writes DirtyFields and AssignmentParams straight from a Hashtable without touching
' the fields, and GetProperties reads property values back into a caller's Hashtable by
' reflection.
Imports Fennoren

''' <summary>
''' MustInherit with only Protected constructors, so instances come from derived classes. The
''' Serializable attribute covers the private fields declared here, which are all primitives, dates
''' and strings.
''' </summary>
<Serializable()> Public MustInherit Class GenericTempSaveDetailforSales
    Inherits GenericWrapper
    'Fields
    Private m_SeriesTransID As Integer
    ''' <summary>
    ''' Like every Integer field here, this stays 0 on a fresh instance until a non-null column or a
    ''' setter writes it.
    ''' </summary>
    Private m_Terminalnumber As Integer
    Private m_Productcode As Integer
    Private m_Producttype As Integer
    Private m_Schedulecode As Integer
    ''' <summary>
    ''' String fields start as Nothing, not as an empty string, and SetFieldValuesToFieldMembers
    ''' leaves them Nothing when the column is NULL.
    ''' </summary>
    Private m_Productalternatecodes As String
    ''' <summary>
    ''' Integer bill number, kept apart from the String m_BNumber below. The two have different
    ''' DirtyFields keys and different parameter keys.
    ''' </summary>
    Private m_Billnumber As Integer
    Private m_BNumber As String
    Private m_SeriesName As String
    Private m_ID As Integer
    ''' <summary>
    ''' Date fields default to the Date type's minimum value (midnight on 1 January of year 1) when
    ''' no non-null column has been copied in.
    ''' </summary>
    Private m_Transactiondate As Date
    ''' <summary>
    ''' Double fields take whatever numeric type the provider returns and convert it through CType,
    ''' so a Decimal column value of 2.5 is stored as the Double 2.5.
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
    Private m_Transactionamount As Double
    Private m_Itemcost As Double
    Private m_Transactionvalidity As Integer
    Private m_Transactiontime As Date
    Private m_Adjustmenttype As Integer
    Private m_Remarks As String
    Private m_MRP As Double
    Private m_MRPTotal As Double
    ''' <summary>
    ''' Declared Integer rather than Boolean, so a reader value is converted to a number and the
    ''' property exposes that number unchanged.
    ''' </summary>
    Private m_Discounteligible As Integer
    Private m_Rate As Double
    Private m_Locationid As Integer
    Private m_Purchaseunit As Double
    Private m_Saleunit As Double
    Private m_Dosageinfo As String
    Private m_Wastage As Double
    Private m_Repackqty As Double
    ''' <summary>
    ''' Single, not Double, so stored values carry only about seven significant digits and
    ''' GetProperties returns a Single for this key.
    ''' </summary>
    Private m_Cashdiscount As Single
    Private m_Salestaxcode As Integer
    Private m_PurchaseTaxCode As Integer
    ''' <summary>
    ''' Also Single, unlike the Integer m_CSTCode further down; the two back separate properties and
    ''' separate columns.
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
    ''' Kept as text. Nothing in this class parses it into a number.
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
    Private m_SaveTag As Integer
    Private m_ModificationCount As Integer
    Private m_LooseQuantity As Double
    Private m_DiscountStock As Double
    ''' <summary>
    ''' Byte, so only 0 through 255 fit. A larger column value makes the CType in
    ''' SetFieldValuesToFieldMembers throw an overflow exception.
    ''' </summary>
    Private m_AdjustmentId As Byte
    Private m_ReworkedSalePrice As Double
    Private m_IsDiscountAmount As Boolean
    Private m_FreeStockCheck As Boolean
    Private m_DiscountStockCheck As Boolean
    Private m_CostofSales As Double
    Private m_CSTCode As Integer
    ''' <summary>
    ''' Plain Integer like the others. Nothing in this class generates or assigns it except the
    ''' setter, SetFieldValuesToFieldMembers and the base class through reflection-free code paths
    ''' it owns.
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
    Private m_CESSAmount As Double
    Private m_ReasonId As Integer
    ''' <summary>
    ''' Separate from m_IsBatchLocked; each has its own column, property and parameter key.
    ''' </summary>
    Private m_Lockbatch As Boolean
    Private m_DontConsiderInOrder As Boolean
    ''' <summary>
    ''' Byte, with the same 0 to 255 range limit as m_AdjustmentId when read from the database.
    ''' </summary>
    Private m_AlertForNegativeStock As Byte
    Private m_BatchExciseDuty As Double
    Private m_Multi_SalesRep As String
    ''' <summary>
    ''' Backs a public property named Length. GetProperties, which looks names up on the runtime
    ''' type, resolves the key "Length" to that property.
    ''' </summary>
    Private m_Length As Double
    Private m_Breadth As Double
    Private m_NoOfPieces As Double

    'Properties
    Public Property SeriesTransID() As Integer
        Get
            ' The getter answers only while IsAffected is False. Once it is True, every read
            ' throws NoCurrentTempSaveDetailforSalesException instead of returning the held value,
            ' and all the properties below use the same guard. A fresh instance whose
            ' SeriesTransID column was NULL returns 0 here.
            If Not IsAffected Then
                Return m_SeriesTransID
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' The setter checks in a fixed order. IsAffected must be False, then ExpressionParams
            ' must not contain "@param_SeriesTransID", and only then are the field, DirtyFields
            ' and AssignmentParams written. Both checks throw before any write, so a refused set
            ' leaves all three unchanged. Each later setter repeats this order with its own names.
            If Not IsAffected Then
                ' A key in ExpressionParams means this column is already bound to an expression. A
                ' plain value may not replace it, so the setter throws ExpressionFoundException
                ' carrying the bare property name.
                If ExpressionParams.ContainsKey("@param_SeriesTransID") Then
                    Throw New ExpressionFoundException("SeriesTransID")
                End If
                m_SeriesTransID = Value
                ' DirtyFields gets the bare column name as both key and value, and
                ' AssignmentParams gets the "@param_" key with the raw value. SetProperties writes
                ' the same two key shapes, so both routes feed the same entries.
                DirtyFields.Item("SeriesTransID") = "SeriesTransID"
                AssignmentParams.Item("@param_SeriesTransID") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    Public Property Terminalnumber() As Integer
        Get
            If Not IsAffected Then
                Return m_Terminalnumber
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Terminalnumber") Then
                    Throw New ExpressionFoundException("Terminalnumber")
                End If
                m_Terminalnumber = Value
                DirtyFields.Item("Terminalnumber") = "Terminalnumber"
                AssignmentParams.Item("@param_Terminalnumber") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column Productcode. The getter returns the field as last written by the setter or by
    ''' SetFieldValuesToFieldMembers. SetProperties never updates this field, so a value sent only
    ''' through SetProperties does not show up here.
    ''' </summary>
    Public Property Productcode() As Integer
        Get
            If Not IsAffected Then
                Return m_Productcode
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Productcode") Then
                    Throw New ExpressionFoundException("Productcode")
                End If
                m_Productcode = Value
                DirtyFields.Item("Productcode") = "Productcode"
                AssignmentParams.Item("@param_Productcode") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column Producttype. A refused set, because of IsAffected or an ExpressionParams
    ''' entry, keeps the old value, so a caller that catches the exception and reads back still sees
    ''' the earlier number.
    ''' </summary>
    Public Property Producttype() As Integer
        Get
            If Not IsAffected Then
                Return m_Producttype
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Producttype") Then
                    Throw New ExpressionFoundException("Producttype")
                End If
                m_Producttype = Value
                DirtyFields.Item("Producttype") = "Producttype"
                AssignmentParams.Item("@param_Producttype") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    Public Property Schedulecode() As Integer
        Get
            If Not IsAffected Then
                Return m_Schedulecode
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Schedulecode") Then
                    Throw New ExpressionFoundException("Schedulecode")
                End If
                m_Schedulecode = Value
                DirtyFields.Item("Schedulecode") = "Schedulecode"
                AssignmentParams.Item("@param_Schedulecode") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column Productalternatecodes. The setter accepts Nothing and stores it as is in both
    ''' the field and AssignmentParams. The class applies no trimming or length check.
    ''' </summary>
    Public Property Productalternatecodes() As String
        Get
            If Not IsAffected Then
                Return m_Productalternatecodes
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Productalternatecodes") Then
                    Throw New ExpressionFoundException("Productalternatecodes")
                End If
                m_Productalternatecodes = Value
                DirtyFields.Item("Productalternatecodes") = "Productalternatecodes"
                AssignmentParams.Item("@param_Productalternatecodes") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer Billnumber, distinct from the String BNumber and the String RefBillNumber. Each of
    ''' the three has its own field, column and parameter key.
    ''' </summary>
    Public Property Billnumber() As Integer
        Get
            If Not IsAffected Then
                Return m_Billnumber
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Billnumber") Then
                    Throw New ExpressionFoundException("Billnumber")
                End If
                m_Billnumber = Value
                DirtyFields.Item("Billnumber") = "Billnumber"
                AssignmentParams.Item("@param_Billnumber") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    Public Property BNumber() As String
        Get
            If Not IsAffected Then
                Return m_BNumber
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BNumber") Then
                    Throw New ExpressionFoundException("BNumber")
                End If
                m_BNumber = Value
                DirtyFields.Item("BNumber") = "BNumber"
                AssignmentParams.Item("@param_BNumber") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column SeriesName. A NULL in the database leaves the field at its previous content,
    ''' which on a fresh instance is Nothing.
    ''' </summary>
    Public Property SeriesName() As String
        Get
            If Not IsAffected Then
                Return m_SeriesName
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesName") Then
                    Throw New ExpressionFoundException("SeriesName")
                End If
                m_SeriesName = Value
                DirtyFields.Item("SeriesName") = "SeriesName"
                AssignmentParams.Item("@param_SeriesName") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column ID. Writing it through the setter marks "ID" dirty like any other column,
    ''' because the class gives the ID no special handling.
    ''' </summary>
    Public Property ID() As Integer
        Get
            If Not IsAffected Then
                Return m_ID
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ID") Then
                    Throw New ExpressionFoundException("ID")
                End If
                m_ID = Value
                DirtyFields.Item("ID") = "ID"
                AssignmentParams.Item("@param_ID") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date column Transactiondate. When the column is NULL the property returns the Date minimum
    ''' value, not Nothing, since Date is a value type.
    ''' </summary>
    Public Property Transactiondate() As Date
        Get
            If Not IsAffected Then
                Return m_Transactiondate
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Transactiondate") Then
                    Throw New ExpressionFoundException("Transactiondate")
                End If
                m_Transactiondate = Value
                DirtyFields.Item("Transactiondate") = "Transactiondate"
                AssignmentParams.Item("@param_Transactiondate") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column Quantity. The reader value passes through CType, so an Integer 3 from the
    ''' provider comes back as 3.0 and a Decimal 1.25 as 1.25.
    ''' </summary>
    Public Property Quantity() As Double
        Get
            If Not IsAffected Then
                Return m_Quantity
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Quantity") Then
                    Throw New ExpressionFoundException("Quantity")
                End If
                m_Quantity = Value
                DirtyFields.Item("Quantity") = "Quantity"
                AssignmentParams.Item("@param_Quantity") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column Batchcode. It follows the same getter guard and setter order as
    ''' SeriesTransID.
    ''' </summary>
    Public Property Batchcode() As Integer
        Get
            If Not IsAffected Then
                Return m_Batchcode
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Batchcode") Then
                    Throw New ExpressionFoundException("Batchcode")
                End If
                m_Batchcode = Value
                DirtyFields.Item("Batchcode") = "Batchcode"
                AssignmentParams.Item("@param_Batchcode") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column Batchdescription. The value is copied from the reader and is not checked
    ''' against Batchcode.
    ''' </summary>
    Public Property Batchdescription() As String
        Get
            If Not IsAffected Then
                Return m_Batchdescription
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Batchdescription") Then
                    Throw New ExpressionFoundException("Batchdescription")
                End If
                m_Batchdescription = Value
                DirtyFields.Item("Batchdescription") = "Batchdescription"
                AssignmentParams.Item("@param_Batchdescription") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date column Expirydate. A NULL column leaves the Date minimum value, so callers comparing
    ''' dates must treat that value as "no date".
    ''' </summary>
    Public Property Expirydate() As Date
        Get
            If Not IsAffected Then
                Return m_Expirydate
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Expirydate") Then
                    Throw New ExpressionFoundException("Expirydate")
                End If
                m_Expirydate = Value
                DirtyFields.Item("Expirydate") = "Expirydate"
                AssignmentParams.Item("@param_Expirydate") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column Schemecode. Like every Integer here, a reader value too large for Integer
    ''' makes CType throw, which stops the loading of all remaining columns.
    ''' </summary>
    Public Property Schemecode() As Integer
        Get
            If Not IsAffected Then
                Return m_Schemecode
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Schemecode") Then
                    Throw New ExpressionFoundException("Schemecode")
                End If
                m_Schemecode = Value
                DirtyFields.Item("Schemecode") = "Schemecode"
                AssignmentParams.Item("@param_Schemecode") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column Freequantity. It is stored independently of Quantity; no property here adds or
    ''' compares the two.
    ''' </summary>
    Public Property Freequantity() As Double
        Get
            If Not IsAffected Then
                Return m_Freequantity
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Freequantity") Then
                    Throw New ExpressionFoundException("Freequantity")
                End If
                m_Freequantity = Value
                DirtyFields.Item("Freequantity") = "Freequantity"
                AssignmentParams.Item("@param_Freequantity") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    Public Property FreeProductCode() As Integer
        Get
            If Not IsAffected Then
                Return m_FreeProductCode
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeProductCode") Then
                    Throw New ExpressionFoundException("FreeProductCode")
                End If
                m_FreeProductCode = Value
                DirtyFields.Item("FreeProductCode") = "FreeProductCode"
                AssignmentParams.Item("@param_FreeProductCode") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column FreeBatchCode. It has the same guard and bookkeeping as Batchcode but a
    ''' separate field and parameter key.
    ''' </summary>
    Public Property FreeBatchCode() As Integer
        Get
            If Not IsAffected Then
                Return m_FreeBatchCode
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeBatchCode") Then
                    Throw New ExpressionFoundException("FreeBatchCode")
                End If
                m_FreeBatchCode = Value
                DirtyFields.Item("FreeBatchCode") = "FreeBatchCode"
                AssignmentParams.Item("@param_FreeBatchCode") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column Taxid. Only the property name Taxid matches in GetProperties, because
    ''' reflection lookup there is case-sensitive by default and "TaxID" would not resolve.
    ''' </summary>
    Public Property Taxid() As Integer
        Get
            If Not IsAffected Then
                Return m_Taxid
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Taxid") Then
                    Throw New ExpressionFoundException("Taxid")
                End If
                m_Taxid = Value
                DirtyFields.Item("Taxid") = "Taxid"
                AssignmentParams.Item("@param_Taxid") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column Discountamount. The class stores whatever is set and computes nothing from it.
    ''' </summary>
    Public Property Discountamount() As Double
        Get
            If Not IsAffected Then
                Return m_Discountamount
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Discountamount") Then
                    Throw New ExpressionFoundException("Discountamount")
                End If
                m_Discountamount = Value
                DirtyFields.Item("Discountamount") = "Discountamount"
                AssignmentParams.Item("@param_Discountamount") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column Taxamount. It is a stored value only; no property here derives it from rates
    ''' or amounts.
    ''' </summary>
    Public Property Taxamount() As Double
        Get
            If Not IsAffected Then
                Return m_Taxamount
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Taxamount") Then
                    Throw New ExpressionFoundException("Taxamount")
                End If
                m_Taxamount = Value
                DirtyFields.Item("Taxamount") = "Taxamount"
                AssignmentParams.Item("@param_Taxamount") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column Transactionamount. It is held as given, with no relation enforced to Quantity,
    ''' Rate or Discountamount.
    ''' </summary>
    Public Property Transactionamount() As Double
        Get
            If Not IsAffected Then
                Return m_Transactionamount
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Transactionamount") Then
                    Throw New ExpressionFoundException("Transactionamount")
                End If
                m_Transactionamount = Value
                DirtyFields.Item("Transactionamount") = "Transactionamount"
                AssignmentParams.Item("@param_Transactionamount") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column Itemcost. It follows the standard pattern: guarded read, ExpressionParams
    ''' check, then field, dirty name and parameter written in that order.
    ''' </summary>
    Public Property Itemcost() As Double
        Get
            If Not IsAffected Then
                Return m_Itemcost
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Itemcost") Then
                    Throw New ExpressionFoundException("Itemcost")
                End If
                m_Itemcost = Value
                DirtyFields.Item("Itemcost") = "Itemcost"
                AssignmentParams.Item("@param_Itemcost") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column Transactionvalidity, exposed as a plain number rather than a flag.
    ''' </summary>
    Public Property Transactionvalidity() As Integer
        Get
            If Not IsAffected Then
                Return m_Transactionvalidity
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Transactionvalidity") Then
                    Throw New ExpressionFoundException("Transactionvalidity")
                End If
                m_Transactionvalidity = Value
                DirtyFields.Item("Transactionvalidity") = "Transactionvalidity"
                AssignmentParams.Item("@param_Transactionvalidity") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date column Transactiontime, kept in its own Date field apart from Transactiondate. The two
    ''' are loaded and written independently.
    ''' </summary>
    Public Property Transactiontime() As Date
        Get
            If Not IsAffected Then
                Return m_Transactiontime
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Transactiontime") Then
                    Throw New ExpressionFoundException("Transactiontime")
                End If
                m_Transactiontime = Value
                DirtyFields.Item("Transactiontime") = "Transactiontime"
                AssignmentParams.Item("@param_Transactiontime") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column Adjustmenttype, separate from the String AdjustmentMode and the Byte
    ''' AdjustmentId below.
    ''' </summary>
    Public Property Adjustmenttype() As Integer
        Get
            If Not IsAffected Then
                Return m_Adjustmenttype
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Adjustmenttype") Then
                    Throw New ExpressionFoundException("Adjustmenttype")
                End If
                m_Adjustmenttype = Value
                DirtyFields.Item("Adjustmenttype") = "Adjustmenttype"
                AssignmentParams.Item("@param_Adjustmenttype") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column Remarks. If the same instance loads a second row whose Remarks is NULL, the
    ''' field keeps the first row's text, because SetFieldValuesToFieldMembers writes only non-null
    ''' columns.
    ''' </summary>
    Public Property Remarks() As String
        Get
            If Not IsAffected Then
                Return m_Remarks
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Remarks") Then
                    Throw New ExpressionFoundException("Remarks")
                End If
                m_Remarks = Value
                DirtyFields.Item("Remarks") = "Remarks"
                AssignmentParams.Item("@param_Remarks") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    Public Property MRP() As Double
        Get
            If Not IsAffected Then
                Return m_MRP
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MRP") Then
                    Throw New ExpressionFoundException("MRP")
                End If
                m_MRP = Value
                DirtyFields.Item("MRP") = "MRP"
                AssignmentParams.Item("@param_MRP") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column MRPTotal. It is stored on its own; nothing here recomputes it from MRP and
    ''' Quantity.
    ''' </summary>
    Public Property MRPTotal() As Double
        Get
            If Not IsAffected Then
                Return m_MRPTotal
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MRPTotal") Then
                    Throw New ExpressionFoundException("MRPTotal")
                End If
                m_MRPTotal = Value
                DirtyFields.Item("MRPTotal") = "MRPTotal"
                AssignmentParams.Item("@param_MRPTotal") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column Discounteligible, held as a number, not a Boolean. A bit column value passes
    ''' through CType to Integer.
    ''' </summary>
    Public Property Discounteligible() As Integer
        Get
            If Not IsAffected Then
                Return m_Discounteligible
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Discounteligible") Then
                    Throw New ExpressionFoundException("Discounteligible")
                End If
                m_Discounteligible = Value
                DirtyFields.Item("Discounteligible") = "Discounteligible"
                AssignmentParams.Item("@param_Discounteligible") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    Public Property Rate() As Double
        Get
            If Not IsAffected Then
                Return m_Rate
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Rate") Then
                    Throw New ExpressionFoundException("Rate")
                End If
                m_Rate = Value
                DirtyFields.Item("Rate") = "Rate"
                AssignmentParams.Item("@param_Rate") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column Locationid, following the standard guarded pattern.
    ''' </summary>
    Public Property Locationid() As Integer
        Get
            If Not IsAffected Then
                Return m_Locationid
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Locationid") Then
                    Throw New ExpressionFoundException("Locationid")
                End If
                m_Locationid = Value
                DirtyFields.Item("Locationid") = "Locationid"
                AssignmentParams.Item("@param_Locationid") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column Purchaseunit, stored as a Double even when the database holds whole numbers.
    ''' </summary>
    Public Property Purchaseunit() As Double
        Get
            If Not IsAffected Then
                Return m_Purchaseunit
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Purchaseunit") Then
                    Throw New ExpressionFoundException("Purchaseunit")
                End If
                m_Purchaseunit = Value
                DirtyFields.Item("Purchaseunit") = "Purchaseunit"
                AssignmentParams.Item("@param_Purchaseunit") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column Saleunit, kept independent of Purchaseunit. The class does no unit conversion.
    ''' </summary>
    Public Property Saleunit() As Double
        Get
            If Not IsAffected Then
                Return m_Saleunit
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Saleunit") Then
                    Throw New ExpressionFoundException("Saleunit")
                End If
                m_Saleunit = Value
                DirtyFields.Item("Saleunit") = "Saleunit"
                AssignmentParams.Item("@param_Saleunit") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column Dosageinfo. Nothing is stored when the column is NULL, so the field keeps its
    ''' previous text.
    ''' </summary>
    Public Property Dosageinfo() As String
        Get
            If Not IsAffected Then
                Return m_Dosageinfo
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Dosageinfo") Then
                    Throw New ExpressionFoundException("Dosageinfo")
                End If
                m_Dosageinfo = Value
                DirtyFields.Item("Dosageinfo") = "Dosageinfo"
                AssignmentParams.Item("@param_Dosageinfo") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column Wastage, following the standard guarded pattern.
    ''' </summary>
    Public Property Wastage() As Double
        Get
            If Not IsAffected Then
                Return m_Wastage
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Wastage") Then
                    Throw New ExpressionFoundException("Wastage")
                End If
                m_Wastage = Value
                DirtyFields.Item("Wastage") = "Wastage"
                AssignmentParams.Item("@param_Wastage") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    Public Property Repackqty() As Double
        Get
            If Not IsAffected Then
                Return m_Repackqty
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Repackqty") Then
                    Throw New ExpressionFoundException("Repackqty")
                End If
                m_Repackqty = Value
                DirtyFields.Item("Repackqty") = "Repackqty"
                AssignmentParams.Item("@param_Repackqty") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Single column Cashdiscount. A Double passed in must narrow to Single, so 0.1 is held as the
    ''' nearest Single, about 0.100000001. The reader value is narrowed the same way by CType.
    ''' </summary>
    Public Property Cashdiscount() As Single
        Get
            If Not IsAffected Then
                Return m_Cashdiscount
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Single)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Cashdiscount") Then
                    Throw New ExpressionFoundException("Cashdiscount")
                End If
                m_Cashdiscount = Value
                DirtyFields.Item("Cashdiscount") = "Cashdiscount"
                AssignmentParams.Item("@param_Cashdiscount") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column Salestaxcode, separate from PurchaseTaxCode and CSTCode.
    ''' </summary>
    Public Property Salestaxcode() As Integer
        Get
            If Not IsAffected Then
                Return m_Salestaxcode
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Salestaxcode") Then
                    Throw New ExpressionFoundException("Salestaxcode")
                End If
                m_Salestaxcode = Value
                DirtyFields.Item("Salestaxcode") = "Salestaxcode"
                AssignmentParams.Item("@param_Salestaxcode") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column PurchaseTaxCode. The mixed casing in its key must match the property name for
    ''' the reflection lookup in GetProperties.
    ''' </summary>
    Public Property PurchaseTaxCode() As Integer
        Get
            If Not IsAffected Then
                Return m_PurchaseTaxCode
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchaseTaxCode") Then
                    Throw New ExpressionFoundException("PurchaseTaxCode")
                End If
                m_PurchaseTaxCode = Value
                DirtyFields.Item("PurchaseTaxCode") = "PurchaseTaxCode"
                AssignmentParams.Item("@param_PurchaseTaxCode") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Single column CST. It has the same reduced precision as Cashdiscount and is unrelated in
    ''' storage to the Integer CSTCode.
    ''' </summary>
    Public Property CST() As Single
        Get
            If Not IsAffected Then
                Return m_CST
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Single)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CST") Then
                    Throw New ExpressionFoundException("CST")
                End If
                m_CST = Value
                DirtyFields.Item("CST") = "CST"
                AssignmentParams.Item("@param_CST") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column Username. It is only the value written to this row; nothing here reads a
    ''' current user.
    ''' </summary>
    Public Property Username() As String
        Get
            If Not IsAffected Then
                Return m_Username
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Username") Then
                    Throw New ExpressionFoundException("Username")
                End If
                m_Username = Value
                DirtyFields.Item("Username") = "Username"
                AssignmentParams.Item("@param_Username") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column Surchargebeforetax, stored as given.
    ''' </summary>
    Public Property Surchargebeforetax() As Double
        Get
            If Not IsAffected Then
                Return m_Surchargebeforetax
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Surchargebeforetax") Then
                    Throw New ExpressionFoundException("Surchargebeforetax")
                End If
                m_Surchargebeforetax = Value
                DirtyFields.Item("Surchargebeforetax") = "Surchargebeforetax"
                AssignmentParams.Item("@param_Surchargebeforetax") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column Surchargeaftertax. No check is made against Surchargebeforetax.
    ''' </summary>
    Public Property Surchargeaftertax() As Double
        Get
            If Not IsAffected Then
                Return m_Surchargeaftertax
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Surchargeaftertax") Then
                    Throw New ExpressionFoundException("Surchargeaftertax")
                End If
                m_Surchargeaftertax = Value
                DirtyFields.Item("Surchargeaftertax") = "Surchargeaftertax"
                AssignmentParams.Item("@param_Surchargeaftertax") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column Rstamt, following the standard guarded pattern.
    ''' </summary>
    Public Property Rstamt() As Double
        Get
            If Not IsAffected Then
                Return m_Rstamt
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Rstamt") Then
                    Throw New ExpressionFoundException("Rstamt")
                End If
                m_Rstamt = Value
                DirtyFields.Item("Rstamt") = "Rstamt"
                AssignmentParams.Item("@param_Rstamt") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column TaxonMRP. The property name's casing is what GetProperties must receive after
    ''' spaces are removed.
    ''' </summary>
    Public Property TaxonMRP() As Double
        Get
            If Not IsAffected Then
                Return m_TaxonMRP
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TaxonMRP") Then
                    Throw New ExpressionFoundException("TaxonMRP")
                End If
                m_TaxonMRP = Value
                DirtyFields.Item("TaxonMRP") = "TaxonMRP"
                AssignmentParams.Item("@param_TaxonMRP") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column Tngstamount, following the standard guarded pattern.
    ''' </summary>
    Public Property Tngstamount() As Double
        Get
            If Not IsAffected Then
                Return m_Tngstamount
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Tngstamount") Then
                    Throw New ExpressionFoundException("Tngstamount")
                End If
                m_Tngstamount = Value
                DirtyFields.Item("Tngstamount") = "Tngstamount"
                AssignmentParams.Item("@param_Tngstamount") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    Public Property SconST() As Double
        Get
            If Not IsAffected Then
                Return m_SconST
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SconST") Then
                    Throw New ExpressionFoundException("SconST")
                End If
                m_SconST = Value
                DirtyFields.Item("SconST") = "SconST"
                AssignmentParams.Item("@param_SconST") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column PriceLevel. A key of "Price Level" sent to SetProperties maps to the same
    ''' DirtyFields and parameter keys as this setter.
    ''' </summary>
    Public Property PriceLevel() As Integer
        Get
            If Not IsAffected Then
                Return m_PriceLevel
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PriceLevel") Then
                    Throw New ExpressionFoundException("PriceLevel")
                End If
                m_PriceLevel = Value
                DirtyFields.Item("PriceLevel") = "PriceLevel"
                AssignmentParams.Item("@param_PriceLevel") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column Billpromotioncode, following the standard guarded pattern.
    ''' </summary>
    Public Property Billpromotioncode() As Integer
        Get
            If Not IsAffected Then
                Return m_Billpromotioncode
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Billpromotioncode") Then
                    Throw New ExpressionFoundException("Billpromotioncode")
                End If
                m_Billpromotioncode = Value
                DirtyFields.Item("Billpromotioncode") = "Billpromotioncode"
                AssignmentParams.Item("@param_Billpromotioncode") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column Otherdiscount, stored independently of Discountamount and Cashdiscount.
    ''' </summary>
    Public Property Otherdiscount() As Double
        Get
            If Not IsAffected Then
                Return m_Otherdiscount
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Otherdiscount") Then
                    Throw New ExpressionFoundException("Otherdiscount")
                End If
                m_Otherdiscount = Value
                DirtyFields.Item("Otherdiscount") = "Otherdiscount"
                AssignmentParams.Item("@param_Otherdiscount") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date column Lastadjustmentdate. When the column is NULL it defaults to the Date minimum
    ''' value.
    ''' </summary>
    Public Property Lastadjustmentdate() As Date
        Get
            If Not IsAffected Then
                Return m_Lastadjustmentdate
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Lastadjustmentdate") Then
                    Throw New ExpressionFoundException("Lastadjustmentdate")
                End If
                m_Lastadjustmentdate = Value
                DirtyFields.Item("Lastadjustmentdate") = "Lastadjustmentdate"
                AssignmentParams.Item("@param_Lastadjustmentdate") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean column IsTaxInclusive. CType on the reader value turns a numeric value into True
    ''' when it is nonzero and False when it is zero.
    ''' </summary>
    Public Property IsTaxInclusive() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsTaxInclusive
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsTaxInclusive") Then
                    Throw New ExpressionFoundException("IsTaxInclusive")
                End If
                m_IsTaxInclusive = Value
                DirtyFields.Item("IsTaxInclusive") = "IsTaxInclusive"
                AssignmentParams.Item("@param_IsTaxInclusive") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean column IsTaxBeforeDiscount. The class does not relate it to IsTaxInclusive; both are
    ''' plain stored flags.
    ''' </summary>
    Public Property IsTaxBeforeDiscount() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsTaxBeforeDiscount
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsTaxBeforeDiscount") Then
                    Throw New ExpressionFoundException("IsTaxBeforeDiscount")
                End If
                m_IsTaxBeforeDiscount = Value
                DirtyFields.Item("IsTaxBeforeDiscount") = "IsTaxBeforeDiscount"
                AssignmentParams.Item("@param_IsTaxBeforeDiscount") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column ConversionFactor. It is kept as text, so a value such as "10" is never checked
    ''' to be numeric here.
    ''' </summary>
    Public Property ConversionFactor() As String
        Get
            If Not IsAffected Then
                Return m_ConversionFactor
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ConversionFactor") Then
                    Throw New ExpressionFoundException("ConversionFactor")
                End If
                m_ConversionFactor = Value
                DirtyFields.Item("ConversionFactor") = "ConversionFactor"
                AssignmentParams.Item("@param_ConversionFactor") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean column StockNotAffected. On a fresh instance with a NULL column it reads False.
    ''' </summary>
    Public Property StockNotAffected() As Boolean
        Get
            If Not IsAffected Then
                Return m_StockNotAffected
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_StockNotAffected") Then
                    Throw New ExpressionFoundException("StockNotAffected")
                End If
                m_StockNotAffected = Value
                DirtyFields.Item("StockNotAffected") = "StockNotAffected"
                AssignmentParams.Item("@param_StockNotAffected") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column AdjustmentMode, distinct from the Integer Adjustmenttype.
    ''' </summary>
    Public Property AdjustmentMode() As String
        Get
            If Not IsAffected Then
                Return m_AdjustmentMode
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AdjustmentMode") Then
                    Throw New ExpressionFoundException("AdjustmentMode")
                End If
                m_AdjustmentMode = Value
                DirtyFields.Item("AdjustmentMode") = "AdjustmentMode"
                AssignmentParams.Item("@param_AdjustmentMode") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column ReferenceNumber, following the standard guarded pattern.
    ''' </summary>
    Public Property ReferenceNumber() As String
        Get
            If Not IsAffected Then
                Return m_ReferenceNumber
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReferenceNumber") Then
                    Throw New ExpressionFoundException("ReferenceNumber")
                End If
                m_ReferenceNumber = Value
                DirtyFields.Item("ReferenceNumber") = "ReferenceNumber"
                AssignmentParams.Item("@param_ReferenceNumber") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date column ReferenceDate, paired by name with ReferenceNumber but loaded and set
    ''' separately.
    ''' </summary>
    Public Property ReferenceDate() As Date
        Get
            If Not IsAffected Then
                Return m_ReferenceDate
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReferenceDate") Then
                    Throw New ExpressionFoundException("ReferenceDate")
                End If
                m_ReferenceDate = Value
                DirtyFields.Item("ReferenceDate") = "ReferenceDate"
                AssignmentParams.Item("@param_ReferenceDate") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean column IsStatisticsUpdated. Setting it only records the new value for saving;
    ''' nothing here acts on it.
    ''' </summary>
    Public Property IsStatisticsUpdated() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsStatisticsUpdated
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsStatisticsUpdated") Then
                    Throw New ExpressionFoundException("IsStatisticsUpdated")
                End If
                m_IsStatisticsUpdated = Value
                DirtyFields.Item("IsStatisticsUpdated") = "IsStatisticsUpdated"
                AssignmentParams.Item("@param_IsStatisticsUpdated") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column BulkRate, following the standard guarded pattern.
    ''' </summary>
    Public Property BulkRate() As Double
        Get
            If Not IsAffected Then
                Return m_BulkRate
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BulkRate") Then
                    Throw New ExpressionFoundException("BulkRate")
                End If
                m_BulkRate = Value
                DirtyFields.Item("BulkRate") = "BulkRate"
                AssignmentParams.Item("@param_BulkRate") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column BulkQuantity. It has no enforced link to BulkRate or Quantity.
    ''' </summary>
    Public Property BulkQuantity() As Double
        Get
            If Not IsAffected Then
                Return m_BulkQuantity
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BulkQuantity") Then
                    Throw New ExpressionFoundException("BulkQuantity")
                End If
                m_BulkQuantity = Value
                DirtyFields.Item("BulkQuantity") = "BulkQuantity"
                AssignmentParams.Item("@param_BulkQuantity") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column PurchasePrice, following the standard guarded pattern.
    ''' </summary>
    Public Property PurchasePrice() As Double
        Get
            If Not IsAffected Then
                Return m_PurchasePrice
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchasePrice") Then
                    Throw New ExpressionFoundException("PurchasePrice")
                End If
                m_PurchasePrice = Value
                DirtyFields.Item("PurchasePrice") = "PurchasePrice"
                AssignmentParams.Item("@param_PurchasePrice") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column RetailerPrice, stored as given.
    ''' </summary>
    Public Property RetailerPrice() As Double
        Get
            If Not IsAffected Then
                Return m_RetailerPrice
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RetailerPrice") Then
                    Throw New ExpressionFoundException("RetailerPrice")
                End If
                m_RetailerPrice = Value
                DirtyFields.Item("RetailerPrice") = "RetailerPrice"
                AssignmentParams.Item("@param_RetailerPrice") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column UnitRate, separate from Rate and BulkRate, each with its own parameter key.
    ''' </summary>
    Public Property UnitRate() As Double
        Get
            If Not IsAffected Then
                Return m_UnitRate
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_UnitRate") Then
                    Throw New ExpressionFoundException("UnitRate")
                End If
                m_UnitRate = Value
                DirtyFields.Item("UnitRate") = "UnitRate"
                AssignmentParams.Item("@param_UnitRate") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date column ManufacturingDate. The class makes no ordering check against Expirydate.
    ''' </summary>
    Public Property ManufacturingDate() As Date
        Get
            If Not IsAffected Then
                Return m_ManufacturingDate
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ManufacturingDate") Then
                    Throw New ExpressionFoundException("ManufacturingDate")
                End If
                m_ManufacturingDate = Value
                DirtyFields.Item("ManufacturingDate") = "ManufacturingDate"
                AssignmentParams.Item("@param_ManufacturingDate") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column FreeProductGroupID, separate from FreeGroupID4Printing.
    ''' </summary>
    Public Property FreeProductGroupID() As Integer
        Get
            If Not IsAffected Then
                Return m_FreeProductGroupID
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeProductGroupID") Then
                    Throw New ExpressionFoundException("FreeProductGroupID")
                End If
                m_FreeProductGroupID = Value
                DirtyFields.Item("FreeProductGroupID") = "FreeProductGroupID"
                AssignmentParams.Item("@param_FreeProductGroupID") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column FreeTag, following the standard guarded pattern.
    ''' </summary>
    Public Property FreeTag() As Integer
        Get
            If Not IsAffected Then
                Return m_FreeTag
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeTag") Then
                    Throw New ExpressionFoundException("FreeTag")
                End If
                m_FreeTag = Value
                DirtyFields.Item("FreeTag") = "FreeTag"
                AssignmentParams.Item("@param_FreeTag") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column FreeVatAmount, following the standard guarded pattern.
    ''' </summary>
    Public Property FreeVatAmount() As Double
        Get
            If Not IsAffected Then
                Return m_FreeVatAmount
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeVatAmount") Then
                    Throw New ExpressionFoundException("FreeVatAmount")
                End If
                m_FreeVatAmount = Value
                DirtyFields.Item("FreeVatAmount") = "FreeVatAmount"
                AssignmentParams.Item("@param_FreeVatAmount") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column SalePrice. ReworkedSalePrice is a separate stored column, not derived from
    ''' this one.
    ''' </summary>
    Public Property SalePrice() As Double
        Get
            If Not IsAffected Then
                Return m_SalePrice
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalePrice") Then
                    Throw New ExpressionFoundException("SalePrice")
                End If
                m_SalePrice = Value
                DirtyFields.Item("SalePrice") = "SalePrice"
                AssignmentParams.Item("@param_SalePrice") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column DiscountPercentage. It is stored as given, with no range check, so 150 or -5
    ''' is accepted.
    ''' </summary>
    Public Property DiscountPercentage() As Double
        Get
            If Not IsAffected Then
                Return m_DiscountPercentage
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DiscountPercentage") Then
                    Throw New ExpressionFoundException("DiscountPercentage")
                End If
                m_DiscountPercentage = Value
                DirtyFields.Item("DiscountPercentage") = "DiscountPercentage"
                AssignmentParams.Item("@param_DiscountPercentage") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column MarginPercentage, also accepted without a range check.
    ''' </summary>
    Public Property MarginPercentage() As Double
        Get
            If Not IsAffected Then
                Return m_MarginPercentage
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MarginPercentage") Then
                    Throw New ExpressionFoundException("MarginPercentage")
                End If
                m_MarginPercentage = Value
                DirtyFields.Item("MarginPercentage") = "MarginPercentage"
                AssignmentParams.Item("@param_MarginPercentage") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column ExciseDuty, separate from BatchExciseDuty.
    ''' </summary>
    Public Property ExciseDuty() As Double
        Get
            If Not IsAffected Then
                Return m_ExciseDuty
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ExciseDuty") Then
                    Throw New ExpressionFoundException("ExciseDuty")
                End If
                m_ExciseDuty = Value
                DirtyFields.Item("ExciseDuty") = "ExciseDuty"
                AssignmentParams.Item("@param_ExciseDuty") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column ManufacturerCode, held as text even though its name says code.
    ''' </summary>
    Public Property ManufacturerCode() As String
        Get
            If Not IsAffected Then
                Return m_ManufacturerCode
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ManufacturerCode") Then
                    Throw New ExpressionFoundException("ManufacturerCode")
                End If
                m_ManufacturerCode = Value
                DirtyFields.Item("ManufacturerCode") = "ManufacturerCode"
                AssignmentParams.Item("@param_ManufacturerCode") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column DivisionCode, following the standard guarded pattern.
    ''' </summary>
    Public Property DivisionCode() As String
        Get
            If Not IsAffected Then
                Return m_DivisionCode
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DivisionCode") Then
                    Throw New ExpressionFoundException("DivisionCode")
                End If
                m_DivisionCode = Value
                DirtyFields.Item("DivisionCode") = "DivisionCode"
                AssignmentParams.Item("@param_DivisionCode") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column SaveTag. It is stored like any other column; nothing here branches on its
    ''' value.
    ''' </summary>
    Public Property SaveTag() As Integer
        Get
            If Not IsAffected Then
                Return m_SaveTag
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SaveTag") Then
                    Throw New ExpressionFoundException("SaveTag")
                End If
                m_SaveTag = Value
                DirtyFields.Item("SaveTag") = "SaveTag"
                AssignmentParams.Item("@param_SaveTag") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column ModificationCount. The class never increments it; it changes only through the
    ''' setter or a fresh load.
    ''' </summary>
    Public Property ModificationCount() As Integer
        Get
            If Not IsAffected Then
                Return m_ModificationCount
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModificationCount") Then
                    Throw New ExpressionFoundException("ModificationCount")
                End If
                m_ModificationCount = Value
                DirtyFields.Item("ModificationCount") = "ModificationCount"
                AssignmentParams.Item("@param_ModificationCount") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column LooseQuantity, following the standard guarded pattern.
    ''' </summary>
    Public Property LooseQuantity() As Double
        Get
            If Not IsAffected Then
                Return m_LooseQuantity
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LooseQuantity") Then
                    Throw New ExpressionFoundException("LooseQuantity")
                End If
                m_LooseQuantity = Value
                DirtyFields.Item("LooseQuantity") = "LooseQuantity"
                AssignmentParams.Item("@param_LooseQuantity") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column DiscountStock. It is stored apart from the Boolean DiscountStockCheck.
    ''' </summary>
    Public Property DiscountStock() As Double
        Get
            If Not IsAffected Then
                Return m_DiscountStock
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DiscountStock") Then
                    Throw New ExpressionFoundException("DiscountStock")
                End If
                m_DiscountStock = Value
                DirtyFields.Item("DiscountStock") = "DiscountStock"
                AssignmentParams.Item("@param_DiscountStock") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Byte column AdjustmentId. The setter takes only 0 to 255. A larger database value makes
    ''' SetFieldValuesToFieldMembers throw at this column, and the columns after it are not loaded.
    ''' </summary>
    Public Property AdjustmentId() As Byte
        Get
            If Not IsAffected Then
                Return m_AdjustmentId
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AdjustmentId") Then
                    Throw New ExpressionFoundException("AdjustmentId")
                End If
                m_AdjustmentId = Value
                DirtyFields.Item("AdjustmentId") = "AdjustmentId"
                AssignmentParams.Item("@param_AdjustmentId") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column ReworkedSalePrice, following the standard guarded pattern.
    ''' </summary>
    Public Property ReworkedSalePrice() As Double
        Get
            If Not IsAffected Then
                Return m_ReworkedSalePrice
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReworkedSalePrice") Then
                    Throw New ExpressionFoundException("ReworkedSalePrice")
                End If
                m_ReworkedSalePrice = Value
                DirtyFields.Item("ReworkedSalePrice") = "ReworkedSalePrice"
                AssignmentParams.Item("@param_ReworkedSalePrice") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean column IsDiscountAmount. It is held as a flag; nothing in this class uses it to
    ''' interpret Discountamount.
    ''' </summary>
    Public Property IsDiscountAmount() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsDiscountAmount
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsDiscountAmount") Then
                    Throw New ExpressionFoundException("IsDiscountAmount")
                End If
                m_IsDiscountAmount = Value
                DirtyFields.Item("IsDiscountAmount") = "IsDiscountAmount"
                AssignmentParams.Item("@param_IsDiscountAmount") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean column FreeStockCheck, following the standard guarded pattern.
    ''' </summary>
    Public Property FreeStockCheck() As Boolean
        Get
            If Not IsAffected Then
                Return m_FreeStockCheck
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeStockCheck") Then
                    Throw New ExpressionFoundException("FreeStockCheck")
                End If
                m_FreeStockCheck = Value
                DirtyFields.Item("FreeStockCheck") = "FreeStockCheck"
                AssignmentParams.Item("@param_FreeStockCheck") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean column DiscountStockCheck, following the standard guarded pattern.
    ''' </summary>
    Public Property DiscountStockCheck() As Boolean
        Get
            If Not IsAffected Then
                Return m_DiscountStockCheck
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DiscountStockCheck") Then
                    Throw New ExpressionFoundException("DiscountStockCheck")
                End If
                m_DiscountStockCheck = Value
                DirtyFields.Item("DiscountStockCheck") = "DiscountStockCheck"
                AssignmentParams.Item("@param_DiscountStockCheck") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column CostofSales. The lowercase "of" is part of both keys and the property name.
    ''' </summary>
    Public Property CostofSales() As Double
        Get
            If Not IsAffected Then
                Return m_CostofSales
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CostofSales") Then
                    Throw New ExpressionFoundException("CostofSales")
                End If
                m_CostofSales = Value
                DirtyFields.Item("CostofSales") = "CostofSales"
                AssignmentParams.Item("@param_CostofSales") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    Public Property CSTCode() As Integer
        Get
            If Not IsAffected Then
                Return m_CSTCode
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CSTCode") Then
                    Throw New ExpressionFoundException("CSTCode")
                End If
                m_CSTCode = Value
                DirtyFields.Item("CSTCode") = "CSTCode"
                AssignmentParams.Item("@param_CSTCode") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column TempID, following the standard guarded pattern.
    ''' </summary>
    Public Property TempID() As Integer
        Get
            If Not IsAffected Then
                Return m_TempID
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TempID") Then
                    Throw New ExpressionFoundException("TempID")
                End If
                m_TempID = Value
                DirtyFields.Item("TempID") = "TempID"
                AssignmentParams.Item("@param_TempID") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean column IsBatchLocked, separate from Lockbatch.
    ''' </summary>
    Public Property IsBatchLocked() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsBatchLocked
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsBatchLocked") Then
                    Throw New ExpressionFoundException("IsBatchLocked")
                End If
                m_IsBatchLocked = Value
                DirtyFields.Item("IsBatchLocked") = "IsBatchLocked"
                AssignmentParams.Item("@param_IsBatchLocked") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date column BatchLockReleasedDate. It defaults to the Date minimum value when the column is
    ''' NULL.
    ''' </summary>
    Public Property BatchLockReleasedDate() As Date
        Get
            If Not IsAffected Then
                Return m_BatchLockReleasedDate
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchLockReleasedDate") Then
                    Throw New ExpressionFoundException("BatchLockReleasedDate")
                End If
                m_BatchLockReleasedDate = Value
                DirtyFields.Item("BatchLockReleasedDate") = "BatchLockReleasedDate"
                AssignmentParams.Item("@param_BatchLockReleasedDate") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column BatchLockReleasedUser, following the standard guarded pattern.
    ''' </summary>
    Public Property BatchLockReleasedUser() As String
        Get
            If Not IsAffected Then
                Return m_BatchLockReleasedUser
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchLockReleasedUser") Then
                    Throw New ExpressionFoundException("BatchLockReleasedUser")
                End If
                m_BatchLockReleasedUser = Value
                DirtyFields.Item("BatchLockReleasedUser") = "BatchLockReleasedUser"
                AssignmentParams.Item("@param_BatchLockReleasedUser") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column FreeGroupID4Printing. The key "Free Group ID4 Printing" given to
    ''' GetProperties loses its spaces and resolves to this property.
    ''' </summary>
    Public Property FreeGroupID4Printing() As Integer
        Get
            If Not IsAffected Then
                Return m_FreeGroupID4Printing
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeGroupID4Printing") Then
                    Throw New ExpressionFoundException("FreeGroupID4Printing")
                End If
                m_FreeGroupID4Printing = Value
                DirtyFields.Item("FreeGroupID4Printing") = "FreeGroupID4Printing"
                AssignmentParams.Item("@param_FreeGroupID4Printing") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean column FreeRow, following the standard guarded pattern.
    ''' </summary>
    Public Property FreeRow() As Boolean
        Get
            If Not IsAffected Then
                Return m_FreeRow
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeRow") Then
                    Throw New ExpressionFoundException("FreeRow")
                End If
                m_FreeRow = Value
                DirtyFields.Item("FreeRow") = "FreeRow"
                AssignmentParams.Item("@param_FreeRow") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column ReturnQuantity. It is not checked against Quantity.
    ''' </summary>
    Public Property ReturnQuantity() As Double
        Get
            If Not IsAffected Then
                Return m_ReturnQuantity
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReturnQuantity") Then
                    Throw New ExpressionFoundException("ReturnQuantity")
                End If
                m_ReturnQuantity = Value
                DirtyFields.Item("ReturnQuantity") = "ReturnQuantity"
                AssignmentParams.Item("@param_ReturnQuantity") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column ReturnFreeQuantity. It is not checked against Freequantity.
    ''' </summary>
    Public Property ReturnFreeQuantity() As Double
        Get
            If Not IsAffected Then
                Return m_ReturnFreeQuantity
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReturnFreeQuantity") Then
                    Throw New ExpressionFoundException("ReturnFreeQuantity")
                End If
                m_ReturnFreeQuantity = Value
                DirtyFields.Item("ReturnFreeQuantity") = "ReturnFreeQuantity"
                AssignmentParams.Item("@param_ReturnFreeQuantity") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column RefBillNumber, held as text even though Billnumber is an Integer.
    ''' </summary>
    Public Property RefBillNumber() As String
        Get
            If Not IsAffected Then
                Return m_RefBillNumber
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RefBillNumber") Then
                    Throw New ExpressionFoundException("RefBillNumber")
                End If
                m_RefBillNumber = Value
                DirtyFields.Item("RefBillNumber") = "RefBillNumber"
                AssignmentParams.Item("@param_RefBillNumber") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date column RefBillDate. It defaults to the Date minimum value when the column is NULL.
    ''' </summary>
    Public Property RefBillDate() As Date
        Get
            If Not IsAffected Then
                Return m_RefBillDate
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RefBillDate") Then
                    Throw New ExpressionFoundException("RefBillDate")
                End If
                m_RefBillDate = Value
                DirtyFields.Item("RefBillDate") = "RefBillDate"
                AssignmentParams.Item("@param_RefBillDate") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column SalesManCode. It is stored apart from the String Multi_SalesRep.
    ''' </summary>
    Public Property SalesManCode() As Integer
        Get
            If Not IsAffected Then
                Return m_SalesManCode
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalesManCode") Then
                    Throw New ExpressionFoundException("SalesManCode")
                End If
                m_SalesManCode = Value
                DirtyFields.Item("SalesManCode") = "SalesManCode"
                AssignmentParams.Item("@param_SalesManCode") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column Customertype, following the standard guarded pattern.
    ''' </summary>
    Public Property Customertype() As Integer
        Get
            If Not IsAffected Then
                Return m_Customertype
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Customertype") Then
                    Throw New ExpressionFoundException("Customertype")
                End If
                m_Customertype = Value
                DirtyFields.Item("Customertype") = "Customertype"
                AssignmentParams.Item("@param_Customertype") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column ReworkedMRP, stored independently of MRP.
    ''' </summary>
    Public Property ReworkedMRP() As Double
        Get
            If Not IsAffected Then
                Return m_ReworkedMRP
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReworkedMRP") Then
                    Throw New ExpressionFoundException("ReworkedMRP")
                End If
                m_ReworkedMRP = Value
                DirtyFields.Item("ReworkedMRP") = "ReworkedMRP"
                AssignmentParams.Item("@param_ReworkedMRP") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column OrderQty, following the standard guarded pattern.
    ''' </summary>
    Public Property OrderQty() As Double
        Get
            If Not IsAffected Then
                Return m_OrderQty
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OrderQty") Then
                    Throw New ExpressionFoundException("OrderQty")
                End If
                m_OrderQty = Value
                DirtyFields.Item("OrderQty") = "OrderQty"
                AssignmentParams.Item("@param_OrderQty") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    Public Property CESSAmount() As Double
        Get
            If Not IsAffected Then
                Return m_CESSAmount
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CESSAmount") Then
                    Throw New ExpressionFoundException("CESSAmount")
                End If
                m_CESSAmount = Value
                DirtyFields.Item("CESSAmount") = "CESSAmount"
                AssignmentParams.Item("@param_CESSAmount") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column ReasonId, following the standard guarded pattern.
    ''' </summary>
    Public Property ReasonId() As Integer
        Get
            If Not IsAffected Then
                Return m_ReasonId
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReasonId") Then
                    Throw New ExpressionFoundException("ReasonId")
                End If
                m_ReasonId = Value
                DirtyFields.Item("ReasonId") = "ReasonId"
                AssignmentParams.Item("@param_ReasonId") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean column Lockbatch. The lowercase "b" must match in the keys and in the reflection
    ''' lookup in GetProperties.
    ''' </summary>
    Public Property Lockbatch() As Boolean
        Get
            If Not IsAffected Then
                Return m_Lockbatch
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Lockbatch") Then
                    Throw New ExpressionFoundException("Lockbatch")
                End If
                m_Lockbatch = Value
                DirtyFields.Item("Lockbatch") = "Lockbatch"
                AssignmentParams.Item("@param_Lockbatch") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean column DontConsiderInOrder, following the standard guarded pattern.
    ''' </summary>
    Public Property DontConsiderInOrder() As Boolean
        Get
            If Not IsAffected Then
                Return m_DontConsiderInOrder
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DontConsiderInOrder") Then
                    Throw New ExpressionFoundException("DontConsiderInOrder")
                End If
                m_DontConsiderInOrder = Value
                DirtyFields.Item("DontConsiderInOrder") = "DontConsiderInOrder"
                AssignmentParams.Item("@param_DontConsiderInOrder") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Byte column AlertForNegativeStock. It has the same 0 to 255 limit, and the same loading
    ''' abort on overflow, as AdjustmentId.
    ''' </summary>
    Public Property AlertForNegativeStock() As Byte
        Get
            If Not IsAffected Then
                Return m_AlertForNegativeStock
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AlertForNegativeStock") Then
                    Throw New ExpressionFoundException("AlertForNegativeStock")
                End If
                m_AlertForNegativeStock = Value
                DirtyFields.Item("AlertForNegativeStock") = "AlertForNegativeStock"
                AssignmentParams.Item("@param_AlertForNegativeStock") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column BatchExciseDuty, separate from ExciseDuty.
    ''' </summary>
    Public Property BatchExciseDuty() As Double
        Get
            If Not IsAffected Then
                Return m_BatchExciseDuty
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchExciseDuty") Then
                    Throw New ExpressionFoundException("BatchExciseDuty")
                End If
                m_BatchExciseDuty = Value
                DirtyFields.Item("BatchExciseDuty") = "BatchExciseDuty"
                AssignmentParams.Item("@param_BatchExciseDuty") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column Multi_SalesRep. Space removal in SetProperties and GetProperties keeps the
    ''' underscore, so callers must send it in the key.
    ''' </summary>
    Public Property Multi_SalesRep() As String
        Get
            If Not IsAffected Then
                Return m_Multi_SalesRep
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Multi_SalesRep") Then
                    Throw New ExpressionFoundException("Multi_SalesRep")
                End If
                m_Multi_SalesRep = Value
                DirtyFields.Item("Multi_SalesRep") = "Multi_SalesRep"
                AssignmentParams.Item("@param_Multi_SalesRep") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column Length. It is a plain stored measurement property, not a string or collection
    ''' length.
    ''' </summary>
    Public Property Length() As Double
        Get
            If Not IsAffected Then
                Return m_Length
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Length") Then
                    Throw New ExpressionFoundException("Length")
                End If
                m_Length = Value
                DirtyFields.Item("Length") = "Length"
                AssignmentParams.Item("@param_Length") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column Breadth, stored independently of Length.
    ''' </summary>
    Public Property Breadth() As Double
        Get
            If Not IsAffected Then
                Return m_Breadth
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Breadth") Then
                    Throw New ExpressionFoundException("Breadth")
                End If
                m_Breadth = Value
                DirtyFields.Item("Breadth") = "Breadth"
                AssignmentParams.Item("@param_Breadth") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column NoOfPieces. No relation to Length or Breadth is computed here.
    ''' </summary>
    Public Property NoOfPieces() As Double
        Get
            If Not IsAffected Then
                Return m_NoOfPieces
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_NoOfPieces") Then
                    Throw New ExpressionFoundException("NoOfPieces")
                End If
                m_NoOfPieces = Value
                DirtyFields.Item("NoOfPieces") = "NoOfPieces"
                AssignmentParams.Item("@param_NoOfPieces") = Value
            Else
                Throw New NoCurrentTempSaveDetailforSalesException
            End If
        End Set
    End Property


    'Constructor
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        ' The base constructor runs first with the connection and the optional transaction. Only
        ' after it returns is Table set to the name of the table this class maps.
        MyBase.New(Connection, Transaction)
        ' The table name is fixed here, not passed in, so each derived class works against
        ' TempSaveDetailforSales.
        MyBase.Table = "TempSaveDetailforSales"

    End Sub

    ''' <summary>
    ''' Passes a condition string and the locking flag on to the base constructor as well.
    ''' IsLockRequired defaults to False, and Table is set only after the base constructor has
    ''' finished.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.Table = "TempSaveDetailforSales"

    End Sub


    ''' <summary>
    ''' Copies the current row of an open reader into the fields, one column at a time. The caller
    ''' must already have moved the reader onto the row. It writes only the m_ fields, so it neither
    ''' checks IsAffected nor adds entries to DirtyFields or AssignmentParams, and loading leaves
    ''' nothing marked dirty.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        ' The result set must contain every column named below. GetOrdinal throws for a missing
        ' name, and the columns after it are then left unloaded.
        Try

            ' Each line looks up the ordinal by name, skips the column when it is NULL, and
            ' otherwise converts the value with CType. A NULL therefore leaves the field's
            ' previous value, not a reset default.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Terminalnumber")) Then m_Terminalnumber = CType(Reader.GetValue(Reader.GetOrdinal("Terminalnumber")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Productcode")) Then m_Productcode = CType(Reader.GetValue(Reader.GetOrdinal("Productcode")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Producttype")) Then m_Producttype = CType(Reader.GetValue(Reader.GetOrdinal("Producttype")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Schedulecode")) Then m_Schedulecode = CType(Reader.GetValue(Reader.GetOrdinal("Schedulecode")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Productalternatecodes")) Then m_Productalternatecodes = CType(Reader.GetValue(Reader.GetOrdinal("Productalternatecodes")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Billnumber")) Then m_Billnumber = CType(Reader.GetValue(Reader.GetOrdinal("Billnumber")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("BNumber")) Then m_BNumber = CType(Reader.GetValue(Reader.GetOrdinal("BNumber")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then m_ID = CType(Reader.GetValue(Reader.GetOrdinal("ID")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Transactiondate")) Then m_Transactiondate = CType(Reader.GetValue(Reader.GetOrdinal("Transactiondate")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Quantity")) Then m_Quantity = CType(Reader.GetValue(Reader.GetOrdinal("Quantity")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Batchcode")) Then m_Batchcode = CType(Reader.GetValue(Reader.GetOrdinal("Batchcode")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Batchdescription")) Then m_Batchdescription = CType(Reader.GetValue(Reader.GetOrdinal("Batchdescription")), String)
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
            If Not Reader.IsDBNull(Reader.GetOrdinal("Discounteligible")) Then m_Discounteligible = CType(Reader.GetValue(Reader.GetOrdinal("Discounteligible")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate")) Then m_Rate = CType(Reader.GetValue(Reader.GetOrdinal("Rate")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Locationid")) Then m_Locationid = CType(Reader.GetValue(Reader.GetOrdinal("Locationid")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Purchaseunit")) Then m_Purchaseunit = CType(Reader.GetValue(Reader.GetOrdinal("Purchaseunit")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Saleunit")) Then m_Saleunit = CType(Reader.GetValue(Reader.GetOrdinal("Saleunit")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Dosageinfo")) Then m_Dosageinfo = CType(Reader.GetValue(Reader.GetOrdinal("Dosageinfo")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Wastage")) Then m_Wastage = CType(Reader.GetValue(Reader.GetOrdinal("Wastage")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Repackqty")) Then m_Repackqty = CType(Reader.GetValue(Reader.GetOrdinal("Repackqty")), Double)
            ' CType narrows the reader value to Single here and again for CST, so Double values
            ' stored in these columns lose precision on load.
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
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsTaxInclusive")) Then m_IsTaxInclusive = CType(Reader.GetValue(Reader.GetOrdinal("IsTaxInclusive")), Boolean)
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsTaxBeforeDiscount")) Then m_IsTaxBeforeDiscount = CType(Reader.GetValue(Reader.GetOrdinal("IsTaxBeforeDiscount")), Boolean)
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
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModificationCount")) Then m_ModificationCount = CType(Reader.GetValue(Reader.GetOrdinal("ModificationCount")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("LooseQuantity")) Then m_LooseQuantity = CType(Reader.GetValue(Reader.GetOrdinal("LooseQuantity")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountStock")) Then m_DiscountStock = CType(Reader.GetValue(Reader.GetOrdinal("DiscountStock")), Double)
            ' The Byte conversion here, and the one for AlertForNegativeStock, throws when the
            ' stored value is outside 0 to 255.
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
            If Not Reader.IsDBNull(Reader.GetOrdinal("CESSAmount")) Then m_CESSAmount = CType(Reader.GetValue(Reader.GetOrdinal("CESSAmount")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReasonId")) Then m_ReasonId = CType(Reader.GetValue(Reader.GetOrdinal("ReasonId")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Lockbatch")) Then m_Lockbatch = CType(Reader.GetValue(Reader.GetOrdinal("Lockbatch")), Boolean)
            If Not Reader.IsDBNull(Reader.GetOrdinal("DontConsiderInOrder")) Then m_DontConsiderInOrder = CType(Reader.GetValue(Reader.GetOrdinal("DontConsiderInOrder")), Boolean)
            If Not Reader.IsDBNull(Reader.GetOrdinal("AlertForNegativeStock")) Then m_AlertForNegativeStock = CType(Reader.GetValue(Reader.GetOrdinal("AlertForNegativeStock")), Byte)
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchExciseDuty")) Then m_BatchExciseDuty = CType(Reader.GetValue(Reader.GetOrdinal("BatchExciseDuty")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Multi_SalesRep")) Then m_Multi_SalesRep = CType(Reader.GetValue(Reader.GetOrdinal("Multi_SalesRep")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Length")) Then m_Length = CType(Reader.GetValue(Reader.GetOrdinal("Length")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Breadth")) Then m_Breadth = CType(Reader.GetValue(Reader.GetOrdinal("Breadth")), Double)
            ' NoOfPieces is the last column copied. A failure on any earlier line means this field
            ' keeps its old value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("NoOfPieces")) Then m_NoOfPieces = CType(Reader.GetValue(Reader.GetOrdinal("NoOfPieces")), Double)

        Catch myexception As System.Exception
            ' The catch passes the same exception object on to the caller. Fields assigned before
            ' the failing column keep their new values.
            Throw myexception
        End Try
    End Sub

    'Procedure to set the Properties
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        ' Copies each key of PropertyTable into DirtyFields and each value into AssignmentParams,
        ' after stripping spaces from the key. It does not call the property setters, so the m_
        ' fields, the IsAffected guard and the ExpressionParams check are all bypassed. After a
        ' call the getters still return the old values.
        Dim EnumProperty As System.Collections.IEnumerator = Nothing
        Dim value As String
        Try

            ' An empty table runs the loop zero times and changes nothing. A Nothing table fails
            ' here when Keys is read.
            EnumProperty = PropertyTable.Keys.GetEnumerator
            ' The keys are not checked against property names. An unknown key such as "Foo" still
            ' writes DirtyFields "Foo" and "@param_Foo".
            Do While EnumProperty.MoveNext
                value = EnumProperty.Current

                ' The DirtyFields key and the AssignmentParams key on the next line both have the
                ' spaces removed. With the key "Free Tag", DirtyFields gets "FreeTag" and
                ' AssignmentParams gets "@param_FreeTag", the names a setter writes.
                DirtyFields.Item(Replace(value.ToString, " ", "")) = Replace(value.ToString, " ", "") & ""
                ' The value is read from PropertyTable with the original key, spaces included, so
                ' "Free Tag" fetches its own entry before being stored as "@param_FreeTag".
                Me.AssignmentParams.Item("@param_" & Replace(value.ToString, " ", "")) = PropertyTable.Item(value)


            Loop
        Catch myexception As System.Exception
            ' A failure part way through leaves the entries already written in DirtyFields and
            ' AssignmentParams in place.
            Throw myexception
        Finally
            ' The enumerator is disposed only if it implements IDisposable. This runs whether the
            ' loop finishes or throws.
            If TypeOf EnumProperty Is IDisposable Then
                CType(EnumProperty, IDisposable).Dispose()
            End If
        End Try
    End Sub

    'Procedure to get the properties
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        ' Fills each value of PropertyTable with the current value of the property named by its
        ' key, spaces removed. The table is changed in place, so ByRef is not needed for the
        ' result to reach the caller.
        Dim value As String
        Dim CurrentTypeMethodinfo As System.Reflection.PropertyInfo
        Dim CurrentType As System.Type
        Dim PropertyHash As New Hashtable

        Try
            ' Me.GetType gives the runtime type, so properties declared in a derived class can be
            ' found as well as the ones here.
            CurrentType = Me.GetType


            ' Keys are first copied into PropertyHash because the second loop writes into
            ' PropertyTable, and changing a Hashtable while enumerating its own Keys would break
            ' the enumeration.
            For Each value In PropertyTable.Keys
                PropertyHash.Add(value, PropertyTable.Item(value))
            Next


            ' Iterates the copy, so writes into PropertyTable below do not disturb this loop.
            For Each value In PropertyHash.Keys


                ' Spaces are removed before the lookup, so "Sale Price" finds SalePrice.
                ' Reflection matches names case-sensitively by default, so "saleprice" finds
                ' nothing.
                CurrentTypeMethodinfo = CurrentType.GetProperty(Replace(value, " ", ""))

                If Not CurrentTypeMethodinfo Is Nothing Then
                    ' The value comes through the getter, so while IsAffected is True the getter's
                    ' exception surfaces from this call, wrapped by reflection. Keys handled
                    ' before that point already hold their new values.
                    PropertyTable.Item(value) = CurrentTypeMethodinfo.GetValue(Me, Nothing)
                Else
                    ' An unmatched key stops the whole call with PropertyNotFoundException, which
                    ' carries the space-stripped name and the table name. For example, "Free Tag
                    ' X" gives "FreeTagX". Earlier keys stay updated.
                    Throw New PropertyNotFoundException("Property Not Found : " + Replace(value, " ", "") + " in type " & "TempSaveDetailforSales", Replace(value, " ", ""), "TempSaveDetailforSales")
                End If
            Next
        Catch myexception As System.Exception
            ' The catch passes the original exception object on, including
            ' PropertyNotFoundException and any error raised through GetValue.
            Throw myexception
        End Try

    End Sub


End Class
