Option Explicit On
Option Strict Off

Imports System.Collections
Imports Fennoren
Imports System.Data
Imports System.Data.SqlClient


''' <summary>
''' Abstract base for one row of the Productsaleinformation table. Each field has a private
''' backing variable and a public property. Every getter and setter is guarded by IsAffected.
''' Every setter records the change in DirtyFields and AssignmentParams under names built from
''' the property name. The class is marked Serializable, so any field added here must itself be
''' serializable, or serializing an instance fails.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericProductsaleinformation
    Inherits Fennoren.GenericWrapper

#Region " Protected Data Variables "

    ''' <summary>
    ''' Backing fields start at their type defaults: 0 for numbers, False for Boolean, Nothing
    ''' for String and Date.MinValue for Date. SetFieldValuesToFieldMembers skips NULL columns,
    ''' so on a new instance these defaults are what a NULL column leaves behind. A NULL column
    ''' and a stored default value therefore look the same.
    ''' </summary>
    Private m_SeriesTransID As Integer
    ''' <summary>
    ''' Like every backing field here, this is Private, so a derived class can change it only
    ''' through the property and its IsAffected guard, or by letting SetFieldValuesToFieldMembers
    ''' fill it from a reader.
    ''' </summary>
    Private m_Terminalnumber As Integer
    Private m_Productcode As Integer
    Private m_Producttype As Integer
    Private m_Schedulecode As Integer
    ''' <summary>
    ''' String fields start as Nothing. Reading Productalternatecodes on a fresh instance and then
    ''' calling a method on the result, such as Length, throws NullReferenceException.
    ''' </summary>
    Private m_Productalternatecodes As String
    Private m_BillNumber As Integer
    Private m_BNumber As String
    Private m_SeriesName As String
    ''' <summary>
    ''' ID is a Long while the other codes are Integer. It can hold values past
    ''' Integer.MaxValue, for example 3000000000, and copying it into an Integer variable
    ''' elsewhere would overflow for such values.
    ''' </summary>
    Private m_ID As Long
    ''' <summary>
    ''' A Date field holds both a day and a time of day in one value, so a loaded datetime column
    ''' keeps its time part here.
    ''' </summary>
    Private m_Transactiondate As Date
    ''' <summary>
    ''' Quantity and amount fields are Double. Fractions such as 2.5 fit exactly, but many decimal
    ''' fractions are held only as the nearest binary value.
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
    Private m_Discounteligible As Integer
    Private m_Rate As Double
    Private m_Locationid As Integer
    Private m_Purchaseunit As Double
    Private m_Saleunit As Double
    Private m_Dosageinfo As String
    Private m_Wastage As Double
    Private m_Repackqty As Double
    ''' <summary>
    ''' Cashdiscount and CST below are Single, which keeps about seven significant digits. The
    ''' other amounts around them are Double.
    ''' </summary>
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
    ''' <summary>
    ''' ConversionFactor is text, although the unit fields next to it are Double. Any arithmetic
    ''' with it needs the caller to parse it first.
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
    Private m_LooseQuantity As Double
    Private m_DiscountStock As Double
    ''' <summary>
    ''' AdjustmentId is a Byte, so only 0 to 255 fit.
    ''' </summary>
    Private m_AdjustmentId As Byte
    Private m_ReworkedSalePrice As Double
    Private m_IsDiscountAmount As Boolean
    Private m_PickListNumber As Integer
    Private m_RackCode As Integer
    Private m_PickListDate As Date
    Private m_FreeStockCheck As Boolean
    Private m_DiscountStockCheck As Boolean
    Private m_CostOfSales As Double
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
    Private m_CESSAmount As Double
    Private m_ReasonId As Integer
    Private m_Lockbatch As Boolean
    Private m_DontConsiderInOrder As Boolean
    Private m_Classification As Integer
    Private m_IsBilledItem As Boolean
    Private m_BundledTo As Integer
    Private m_LinkedBillItem As Integer
    Private m_StylistCode As Integer
    Private m_DeliveryQuantity As Double
    Private m_BatchExciseDuty As Double
    Private m_ModifierID As Integer
    Private m_ActionCode As Integer
    Private m_ModifierName As String
    Private m_CenVat As Double
    Private m_EduCess As Double
    Private m_SheduCess As Double
    Private m_ExciseDutyCode As Integer
    Private m_Abatement As Double
    Private m_Multi_SalesRep As String
    Private m_Length As Double
    Private m_Breadth As Double
    Private m_NoOfPieces As Double
#End Region
#Region " Public Accessors "

    ''' <summary>
    ''' Every property below follows the same pattern. The getter returns the backing field only
    ''' while IsAffected is False and throws NoCurrentProductSaleInformationException otherwise.
    ''' The setter uses the same guard. It then refuses a field already bound to an expression
    ''' parameter, stores the value, marks the field dirty and records it as an assignment
    ''' parameter.
    ''' </summary>
    Public Property SeriesTransID() As Integer
        Get
            ' IsAffected is read on every access. A value that was readable earlier becomes
            ' unreadable once IsAffected turns True, so copy out anything still needed while
            ' it is False.
            If Me.IsAffected = False Then
                ' Integer is a value type, so the caller gets its own copy. Changing that copy
                ' does not touch m_SeriesTransID and marks nothing dirty.
                Return m_SeriesTransID
            Else
                ' The exception is built without arguments, so unlike ExpressionFoundException in
                ' the setter it does not say which property was read.
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Integer)
            ' When IsAffected is True nothing changes: the backing field, DirtyFields and
            ' AssignmentParams all stay as they were, and the exception reaches the caller.
            If Me.IsAffected = False Then
                ' A field is bound either to an expression or to a plain value, never both. If
                ' an expression is already registered under "@param_SeriesTransID", setting a
                ' plain value throws ExpressionFoundException carrying the field name. This
                ' key must stay identical to the one written to AssignmentParams below.
                If Me.ExpressionParams.ContainsKey("@param_SeriesTransID") = True Then
                    Throw New Fennoren.ExpressionFoundException("SeriesTransID")
                End If
                ' The expression check comes before any assignment, so a rejected set leaves
                ' the object exactly as it was.
                m_SeriesTransID = Value
                ' Both the key and the value stored are the property name. SetProperties and
                ' GetProperties reach these entries by the same name, so renaming a property
                ' means renaming its key strings too. The field is marked dirty even when the
                ' new value equals the old one.
                Me.DirtyFields("SeriesTransID") = "SeriesTransID"
                ' The parameter name is "@param_" followed by the property name with no
                ' spaces, which is the same form SetProperties builds. A value set through
                ' either path lands under the same key, and the later assignment wins.
                Me.AssignmentParams("@param_SeriesTransID") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Under Option Strict Off a caller may pass a Long or a Double. The conversion to Integer
    ''' happens at the call site, before this setter runs: 3000000000 fails with OverflowException,
    ''' and 4.5 arrives as 4.
    ''' </summary>
    Public Property Terminalnumber() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_Terminalnumber
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Terminalnumber") = True Then
                    ' The exception carries the bare property name "Terminalnumber", not the
                    ' "@param_Terminalnumber" key that was found in ExpressionParams.
                    Throw New Fennoren.ExpressionFoundException("Terminalnumber")
                End If
                m_Terminalnumber = Value
                Me.DirtyFields("Terminalnumber") = "Terminalnumber"
                ' The value is stored boxed as an Integer. Anything that later reads this entry
                ' gets an Integer, even if the caller started with a Long or a Double.
                Me.AssignmentParams("@param_Terminalnumber") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Productcode, FreeProductCode and the other code fields are separate Integers. Nothing here
    ''' checks that a code exists elsewhere or that it is positive, so 0 and negative numbers are
    ''' stored and recorded like any other value.
    ''' </summary>
    Public Property Productcode() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_Productcode
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Productcode") = True Then
                    Throw New Fennoren.ExpressionFoundException("Productcode")
                End If
                m_Productcode = Value
                Me.DirtyFields("Productcode") = "Productcode"
                Me.AssignmentParams("@param_Productcode") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Producttype is a plain Integer. The setter does not limit it to any set of known values.
    ''' </summary>
    Public Property Producttype() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_Producttype
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Producttype") = True Then
                    Throw New Fennoren.ExpressionFoundException("Producttype")
                End If
                m_Producttype = Value
                Me.DirtyFields("Producttype") = "Producttype"
                Me.AssignmentParams("@param_Producttype") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting Schedulecode to 0 records an assignment of 0. That is also the value an unloaded
    ''' field holds, so the recorded entry alone cannot tell a real zero from an unset field.
    ''' </summary>
    Public Property Schedulecode() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_Schedulecode
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Schedulecode") = True Then
                    Throw New Fennoren.ExpressionFoundException("Schedulecode")
                End If
                m_Schedulecode = Value
                Me.DirtyFields("Schedulecode") = "Schedulecode"
                Me.AssignmentParams("@param_Schedulecode") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String properties accept Nothing as well as text. The value is stored and recorded as
    ''' given, with no trimming, length check or substitution of an empty string.
    ''' </summary>
    Public Property Productalternatecodes() As String
        Get
            ' The getter returns the String instance held in the field. .NET strings are
            ' immutable, so a caller cannot alter the stored text through the returned reference.
            If Me.IsAffected = False Then
                Return m_Productalternatecodes
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Productalternatecodes") = True Then
                    Throw New Fennoren.ExpressionFoundException("Productalternatecodes")
                End If
                m_Productalternatecodes = Value
                Me.DirtyFields("Productalternatecodes") = "Productalternatecodes"
                ' When Value is Nothing, this entry holds Nothing, not DBNull.Value.
                Me.AssignmentParams("@param_Productalternatecodes") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' BillNumber is an Integer and is independent of BNumber and RefBillNumber, which are
    ''' Strings. Setting one never updates the others.
    ''' </summary>
    Public Property BillNumber() As Integer
        Get
            ' Under Option Strict Off a caller passing the String "00123" gets 123 here, because
            ' the text is converted to Integer at the call site. Leading zeros do not survive this
            ' property.
            If Me.IsAffected = False Then
                Return m_BillNumber
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_BillNumber") = True Then
                    Throw New Fennoren.ExpressionFoundException("BillNumber")
                End If
                m_BillNumber = Value
                Me.DirtyFields("BillNumber") = "BillNumber"
                Me.AssignmentParams("@param_BillNumber") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text is kept exactly as given. "00123" stays "00123" here, while the same digits passed to
    ''' BillNumber become 123.
    ''' </summary>
    Public Property BNumber() As String
        Get
            If Me.IsAffected = False Then
                Return m_BNumber
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_BNumber") = True Then
                    Throw New Fennoren.ExpressionFoundException("BNumber")
                End If
                m_BNumber = Value
                Me.DirtyFields("BNumber") = "BNumber"
                Me.AssignmentParams("@param_BNumber") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' SeriesName is text and SeriesTransID is a number. Setting one leaves the other unchanged.
    ''' </summary>
    Public Property SeriesName() As String
        Get
            If Me.IsAffected = False Then
                Return m_SeriesName
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_SeriesName") = True Then
                    Throw New Fennoren.ExpressionFoundException("SeriesName")
                End If
                m_SeriesName = Value
                Me.DirtyFields("SeriesName") = "SeriesName"
                Me.AssignmentParams("@param_SeriesName") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ID goes through the same dirty and assignment path as every other field. Setting it
    ''' marks it for saving like any ordinary column, with no extra check.
    ''' </summary>
    Public Property ID() As Long
        Get
            If Me.IsAffected = False Then
                Return m_ID
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Long)
            ' The setter accepts any Long, including 0 and negative numbers, and records it like
            ' any other value.
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ID") = True Then
                    Throw New Fennoren.ExpressionFoundException("ID")
                End If
                m_ID = Value
                Me.DirtyFields("ID") = "ID"
                ' The boxed value is a Long even when the caller passed an Integer such as 5,
                ' because the widening happens before the setter runs.
                Me.AssignmentParams("@param_ID") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Transactiondate and Transactiontime are separate Date fields. Setting one does not
    ''' change the other, so callers that need them consistent must set both.
    ''' </summary>
    Public Property Transactiondate() As Date
        Get
            ' The getter returns the full Date, time part included. A caller that wants only the
            ' day must strip the time itself.
            If Me.IsAffected = False Then
                Return m_Transactiondate
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Date)
            ' Under Option Strict Off a String passed in is parsed at the call site using the
            ' current culture, so the same text can give different dates on machines with
            ' different regional settings.
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Transactiondate") = True Then
                    Throw New Fennoren.ExpressionFoundException("Transactiondate")
                End If
                m_Transactiondate = Value
                Me.DirtyFields("Transactiondate") = "Transactiondate"
                ' The recorded Date is exactly the one passed, with its time of day.
                Me.AssignmentParams("@param_Transactiondate") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Quantity is stored as given. Nothing here recomputes amounts, taxes or totals from it. A
    ''' Double accepts fractional quantities such as 2.5.
    ''' </summary>
    Public Property Quantity() As Double
        Get
            ' Zero and negative quantities pass straight through, because neither the getter nor
            ' the setter checks the sign.
            If Me.IsAffected = False Then
                Return m_Quantity
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Quantity") = True Then
                    Throw New Fennoren.ExpressionFoundException("Quantity")
                End If
                m_Quantity = Value
                Me.DirtyFields("Quantity") = "Quantity"
                ' A Double can be NaN or infinity, for example from 0/0 or 1/0 computed by a
                ' caller. Such a value is stored and recorded without complaint.
                Me.AssignmentParams("@param_Quantity") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Batchcode and FreeBatchCode are separate Integers. Giving them the same number links nothing
    ''' in this class.
    ''' </summary>
    Public Property Batchcode() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_Batchcode
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Batchcode") = True Then
                    Throw New Fennoren.ExpressionFoundException("Batchcode")
                End If
                m_Batchcode = Value
                Me.DirtyFields("Batchcode") = "Batchcode"
                Me.AssignmentParams("@param_Batchcode") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    Public Property Batchdescription() As String
        Get
            If Me.IsAffected = False Then
                Return m_Batchdescription
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Batchdescription") = True Then
                    Throw New Fennoren.ExpressionFoundException("Batchdescription")
                End If
                m_Batchdescription = Value
                Me.DirtyFields("Batchdescription") = "Batchdescription"
                Me.AssignmentParams("@param_Batchdescription") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Expirydate is not compared with Transactiondate or ManufacturingDate. An expiry earlier than
    ''' the manufacturing date is accepted.
    ''' </summary>
    Public Property Expirydate() As Date
        Get
            If Me.IsAffected = False Then
                Return m_Expirydate
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Date)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Expirydate") = True Then
                    Throw New Fennoren.ExpressionFoundException("Expirydate")
                End If
                m_Expirydate = Value
                Me.DirtyFields("Expirydate") = "Expirydate"
                Me.AssignmentParams("@param_Expirydate") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Schemecode, Billpromotioncode and FreeTag are independent Integers, and none is checked
    ''' against the others.
    ''' </summary>
    Public Property Schemecode() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_Schemecode
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Schemecode") = True Then
                    Throw New Fennoren.ExpressionFoundException("Schemecode")
                End If
                m_Schemecode = Value
                Me.DirtyFields("Schemecode") = "Schemecode"
                Me.AssignmentParams("@param_Schemecode") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Freequantity is kept apart from Quantity, and no total of the two is computed in this
    ''' class.
    ''' </summary>
    Public Property Freequantity() As Double
        Get
            If Me.IsAffected = False Then
                Return m_Freequantity
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            ' An expression registered under "@param_Freequantity" blocks only this setter.
            ' Quantity has its own key and can still be set.
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Freequantity") = True Then
                    Throw New Fennoren.ExpressionFoundException("Freequantity")
                End If
                m_Freequantity = Value
                Me.DirtyFields("Freequantity") = "Freequantity"
                Me.AssignmentParams("@param_Freequantity") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' FreeProductCode may equal Productcode or differ from it. The two are never compared here.
    ''' </summary>
    Public Property FreeProductCode() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_FreeProductCode
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_FreeProductCode") = True Then
                    Throw New Fennoren.ExpressionFoundException("FreeProductCode")
                End If
                m_FreeProductCode = Value
                Me.DirtyFields("FreeProductCode") = "FreeProductCode"
                Me.AssignmentParams("@param_FreeProductCode") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    Public Property FreeBatchCode() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_FreeBatchCode
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_FreeBatchCode") = True Then
                    Throw New Fennoren.ExpressionFoundException("FreeBatchCode")
                End If
                m_FreeBatchCode = Value
                Me.DirtyFields("FreeBatchCode") = "FreeBatchCode"
                Me.AssignmentParams("@param_FreeBatchCode") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Taxid, Salestaxcode, PurchaseTaxCode, CSTCode and ExciseDutyCode are five separate Integers.
    ''' Changing one changes none of the others and no tax amount.
    ''' </summary>
    Public Property Taxid() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_Taxid
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Taxid") = True Then
                    Throw New Fennoren.ExpressionFoundException("Taxid")
                End If
                m_Taxid = Value
                Me.DirtyFields("Taxid") = "Taxid"
                Me.AssignmentParams("@param_Taxid") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Discountamount, DiscountPercentage and IsDiscountAmount are independent fields. Changing
    ''' one does not update the others.
    ''' </summary>
    Public Property Discountamount() As Double
        Get
            ' Discountamount can be larger than Transactionamount or negative. No comparison
            ' between them is made.
            If Me.IsAffected = False Then
                Return m_Discountamount
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Discountamount") = True Then
                    Throw New Fennoren.ExpressionFoundException("Discountamount")
                End If
                m_Discountamount = Value
                Me.DirtyFields("Discountamount") = "Discountamount"
                Me.AssignmentParams("@param_Discountamount") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Taxamount is not recomputed when Taxid or IsTaxInclusive changes. For Rate 100 and a tax of
    ''' 5 percent it does not become 5 on its own; it keeps whatever was loaded or set.
    ''' </summary>
    Public Property Taxamount() As Double
        Get
            If Me.IsAffected = False Then
                Return m_Taxamount
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Taxamount") = True Then
                    Throw New Fennoren.ExpressionFoundException("Taxamount")
                End If
                m_Taxamount = Value
                Me.DirtyFields("Taxamount") = "Taxamount"
                Me.AssignmentParams("@param_Taxamount") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Transactionamount is stored as given. This class does not derive it from Rate, Quantity,
    ''' Discountamount or Taxamount.
    ''' </summary>
    Public Property Transactionamount() As Double
        Get
            If Me.IsAffected = False Then
                Return m_Transactionamount
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            ' No rounding to currency places happens here. A value such as 12.3456 is stored with
            ' all of its digits.
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Transactionamount") = True Then
                    Throw New Fennoren.ExpressionFoundException("Transactionamount")
                End If
                m_Transactionamount = Value
                Me.DirtyFields("Transactionamount") = "Transactionamount"
                Me.AssignmentParams("@param_Transactionamount") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Itemcost and CostOfSales are separate Doubles. Neither is computed from the other or from
    ''' Quantity.
    ''' </summary>
    Public Property Itemcost() As Double
        Get
            If Me.IsAffected = False Then
                Return m_Itemcost
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Itemcost") = True Then
                    Throw New Fennoren.ExpressionFoundException("Itemcost")
                End If
                m_Itemcost = Value
                Me.DirtyFields("Itemcost") = "Itemcost"
                Me.AssignmentParams("@param_Itemcost") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Transactionvalidity is stored as a plain Integer. The setter does not limit it to 0 and 1 or
    ''' to any other set.
    ''' </summary>
    Public Property Transactionvalidity() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_Transactionvalidity
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Transactionvalidity") = True Then
                    Throw New Fennoren.ExpressionFoundException("Transactionvalidity")
                End If
                m_Transactionvalidity = Value
                Me.DirtyFields("Transactionvalidity") = "Transactionvalidity"
                Me.AssignmentParams("@param_Transactionvalidity") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Transactiontime is a full Date, so a value set here carries a date part too. Comparing two
    ''' Transactiontime values compares the dates as well as the times.
    ''' </summary>
    Public Property Transactiontime() As Date
        Get
            If Me.IsAffected = False Then
                Return m_Transactiontime
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Date)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Transactiontime") = True Then
                    Throw New Fennoren.ExpressionFoundException("Transactiontime")
                End If
                m_Transactiontime = Value
                Me.DirtyFields("Transactiontime") = "Transactiontime"
                Me.AssignmentParams("@param_Transactiontime") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Adjustmenttype is an Integer, AdjustmentMode a String and AdjustmentId a Byte. A value set
    ''' in one is not mirrored in the others.
    ''' </summary>
    Public Property Adjustmenttype() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_Adjustmenttype
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Adjustmenttype") = True Then
                    Throw New Fennoren.ExpressionFoundException("Adjustmenttype")
                End If
                m_Adjustmenttype = Value
                Me.DirtyFields("Adjustmenttype") = "Adjustmenttype"
                Me.AssignmentParams("@param_Adjustmenttype") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' No length limit is applied, so text of any length is stored and recorded as given.
    ''' </summary>
    Public Property Remarks() As String
        Get
            If Me.IsAffected = False Then
                Return m_Remarks
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Remarks") = True Then
                    Throw New Fennoren.ExpressionFoundException("Remarks")
                End If
                m_Remarks = Value
                Me.DirtyFields("Remarks") = "Remarks"
                Me.AssignmentParams("@param_Remarks") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Changing MRP updates neither TaxonMRP nor ReworkedMRP. Each keeps its own loaded or set
    ''' value.
    ''' </summary>
    Public Property MRP() As Double
        Get
            If Me.IsAffected = False Then
                Return m_MRP
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_MRP") = True Then
                    Throw New Fennoren.ExpressionFoundException("MRP")
                End If
                m_MRP = Value
                Me.DirtyFields("MRP") = "MRP"
                Me.AssignmentParams("@param_MRP") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' MRPTotal is not recomputed from MRP and Quantity. For MRP 12.5 and Quantity 4 it does
    ''' not become 50 on its own; it keeps whatever was last loaded or set until it is set
    ''' explicitly.
    ''' </summary>
    Public Property MRPTotal() As Double
        Get
            If Me.IsAffected = False Then
                Return m_MRPTotal
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_MRPTotal") = True Then
                    Throw New Fennoren.ExpressionFoundException("MRPTotal")
                End If
                m_MRPTotal = Value
                Me.DirtyFields("MRPTotal") = "MRPTotal"
                Me.AssignmentParams("@param_MRPTotal") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Discounteligible is an Integer, not a Boolean. Under Option Strict Off a caller passing True
    ''' has it converted to -1, and False to 0.
    ''' </summary>
    Public Property Discounteligible() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_Discounteligible
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Discounteligible") = True Then
                    Throw New Fennoren.ExpressionFoundException("Discounteligible")
                End If
                m_Discounteligible = Value
                Me.DirtyFields("Discounteligible") = "Discounteligible"
                Me.AssignmentParams("@param_Discounteligible") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Rate, UnitRate and BulkRate are three separate Doubles. Setting one leaves the others and
    ''' every amount field unchanged.
    ''' </summary>
    Public Property Rate() As Double
        Get
            If Me.IsAffected = False Then
                Return m_Rate
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Rate") = True Then
                    Throw New Fennoren.ExpressionFoundException("Rate")
                End If
                m_Rate = Value
                Me.DirtyFields("Rate") = "Rate"
                Me.AssignmentParams("@param_Rate") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Locationid is recorded as given. Nothing here checks it against Terminalnumber or any other
    ''' field.
    ''' </summary>
    Public Property Locationid() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_Locationid
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Locationid") = True Then
                    Throw New Fennoren.ExpressionFoundException("Locationid")
                End If
                m_Locationid = Value
                Me.DirtyFields("Locationid") = "Locationid"
                Me.AssignmentParams("@param_Locationid") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Purchaseunit and Saleunit are both Doubles, and no ratio between them is kept.
    ''' ConversionFactor, a String, is not derived from them.
    ''' </summary>
    Public Property Purchaseunit() As Double
        Get
            If Me.IsAffected = False Then
                Return m_Purchaseunit
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Purchaseunit") = True Then
                    Throw New Fennoren.ExpressionFoundException("Purchaseunit")
                End If
                m_Purchaseunit = Value
                Me.DirtyFields("Purchaseunit") = "Purchaseunit"
                Me.AssignmentParams("@param_Purchaseunit") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' A Saleunit of 0 is accepted. Because no division happens in this class, a zero value causes
    ''' no error here.
    ''' </summary>
    Public Property Saleunit() As Double
        Get
            If Me.IsAffected = False Then
                Return m_Saleunit
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Saleunit") = True Then
                    Throw New Fennoren.ExpressionFoundException("Saleunit")
                End If
                m_Saleunit = Value
                Me.DirtyFields("Saleunit") = "Saleunit"
                Me.AssignmentParams("@param_Saleunit") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Dosageinfo is free text and is stored without parsing.
    ''' </summary>
    Public Property Dosageinfo() As String
        Get
            If Me.IsAffected = False Then
                Return m_Dosageinfo
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Dosageinfo") = True Then
                    Throw New Fennoren.ExpressionFoundException("Dosageinfo")
                End If
                m_Dosageinfo = Value
                Me.DirtyFields("Dosageinfo") = "Dosageinfo"
                Me.AssignmentParams("@param_Dosageinfo") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Wastage is an independent Double. Quantity is not reduced by it in this class.
    ''' </summary>
    Public Property Wastage() As Double
        Get
            If Me.IsAffected = False Then
                Return m_Wastage
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Wastage") = True Then
                    Throw New Fennoren.ExpressionFoundException("Wastage")
                End If
                m_Wastage = Value
                Me.DirtyFields("Wastage") = "Wastage"
                Me.AssignmentParams("@param_Wastage") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Repackqty is stored as given and is not tied to Quantity or LooseQuantity.
    ''' </summary>
    Public Property Repackqty() As Double
        Get
            If Me.IsAffected = False Then
                Return m_Repackqty
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Repackqty") = True Then
                    Throw New Fennoren.ExpressionFoundException("Repackqty")
                End If
                m_Repackqty = Value
                Me.DirtyFields("Repackqty") = "Repackqty"
                Me.AssignmentParams("@param_Repackqty") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Cashdiscount is a Single, so a value such as 1234.5678 is held as about 1234.568. Under
    ''' Option Strict Off, a Double passed in from caller code is narrowed silently.
    ''' </summary>
    Public Property Cashdiscount() As Single
        Get
            ' The getter returns a Single. Copied into a Double in caller code, a value loaded as
            ' about 1234.568 shows as 1234.5677490234375, which is the exact binary value the
            ' Single holds.
            If Me.IsAffected = False Then
                Return m_Cashdiscount
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Single)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Cashdiscount") = True Then
                    Throw New Fennoren.ExpressionFoundException("Cashdiscount")
                End If
                m_Cashdiscount = Value
                Me.DirtyFields("Cashdiscount") = "Cashdiscount"
                ' The value is recorded as a boxed Single, so any precision lost when the caller's
                ' value became the Single parameter is already gone from what is recorded.
                Me.AssignmentParams("@param_Cashdiscount") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Salestaxcode and PurchaseTaxCode can both be set on one row. Neither setter clears the
    ''' other.
    ''' </summary>
    Public Property Salestaxcode() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_Salestaxcode
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Salestaxcode") = True Then
                    Throw New Fennoren.ExpressionFoundException("Salestaxcode")
                End If
                m_Salestaxcode = Value
                Me.DirtyFields("Salestaxcode") = "Salestaxcode"
                Me.AssignmentParams("@param_Salestaxcode") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    Public Property PurchaseTaxCode() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_PurchaseTaxCode
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_PurchaseTaxCode") = True Then
                    Throw New Fennoren.ExpressionFoundException("PurchaseTaxCode")
                End If
                m_PurchaseTaxCode = Value
                Me.DirtyFields("PurchaseTaxCode") = "PurchaseTaxCode"
                Me.AssignmentParams("@param_PurchaseTaxCode") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' CST is a Single like Cashdiscount and has the same seven-digit precision. CSTCode
    ''' further down is a separate Integer field.
    ''' </summary>
    Public Property CST() As Single
        Get
            ' CST is a Single amount, while CSTCode is an Integer code. Setting CST leaves CSTCode
            ' unchanged.
            If Me.IsAffected = False Then
                Return m_CST
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Single)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_CST") = True Then
                    Throw New Fennoren.ExpressionFoundException("CST")
                End If
                m_CST = Value
                Me.DirtyFields("CST") = "CST"
                Me.AssignmentParams("@param_CST") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Username is stored as given. This class does not fill it from the current session or from
    ''' the connection.
    ''' </summary>
    Public Property Username() As String
        Get
            If Me.IsAffected = False Then
                Return m_Username
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Username") = True Then
                    Throw New Fennoren.ExpressionFoundException("Username")
                End If
                m_Username = Value
                Me.DirtyFields("Username") = "Username"
                Me.AssignmentParams("@param_Username") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Surchargebeforetax and Surchargeaftertax are two separate Doubles. No code here orders them
    ''' relative to Taxamount or adds them together.
    ''' </summary>
    Public Property Surchargebeforetax() As Double
        Get
            If Me.IsAffected = False Then
                Return m_Surchargebeforetax
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Surchargebeforetax") = True Then
                    Throw New Fennoren.ExpressionFoundException("Surchargebeforetax")
                End If
                m_Surchargebeforetax = Value
                Me.DirtyFields("Surchargebeforetax") = "Surchargebeforetax"
                Me.AssignmentParams("@param_Surchargebeforetax") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    Public Property Surchargeaftertax() As Double
        Get
            If Me.IsAffected = False Then
                Return m_Surchargeaftertax
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Surchargeaftertax") = True Then
                    Throw New Fennoren.ExpressionFoundException("Surchargeaftertax")
                End If
                m_Surchargeaftertax = Value
                Me.DirtyFields("Surchargeaftertax") = "Surchargeaftertax"
                Me.AssignmentParams("@param_Surchargeaftertax") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Rstamt is an independent Double. No other field in this class is computed from it or feeds
    ''' into it.
    ''' </summary>
    Public Property Rstamt() As Double
        Get
            If Me.IsAffected = False Then
                Return m_Rstamt
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Rstamt") = True Then
                    Throw New Fennoren.ExpressionFoundException("Rstamt")
                End If
                m_Rstamt = Value
                Me.DirtyFields("Rstamt") = "Rstamt"
                Me.AssignmentParams("@param_Rstamt") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TaxonMRP is not recomputed from MRP. Both keep their own loaded or set values.
    ''' </summary>
    Public Property TaxonMRP() As Double
        Get
            If Me.IsAffected = False Then
                Return m_TaxonMRP
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_TaxonMRP") = True Then
                    Throw New Fennoren.ExpressionFoundException("TaxonMRP")
                End If
                m_TaxonMRP = Value
                Me.DirtyFields("TaxonMRP") = "TaxonMRP"
                Me.AssignmentParams("@param_TaxonMRP") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Tngstamount is an independent Double and is stored as given.
    ''' </summary>
    Public Property Tngstamount() As Double
        Get
            If Me.IsAffected = False Then
                Return m_Tngstamount
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Tngstamount") = True Then
                    Throw New Fennoren.ExpressionFoundException("Tngstamount")
                End If
                m_Tngstamount = Value
                Me.DirtyFields("Tngstamount") = "Tngstamount"
                Me.AssignmentParams("@param_Tngstamount") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' SconST is an independent Double and is stored as given.
    ''' </summary>
    Public Property SconST() As Double
        Get
            If Me.IsAffected = False Then
                Return m_SconST
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_SconST") = True Then
                    Throw New Fennoren.ExpressionFoundException("SconST")
                End If
                m_SconST = Value
                Me.DirtyFields("SconST") = "SconST"
                Me.AssignmentParams("@param_SconST") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' PriceLevel has no range check, so 0 or -1 is stored and recorded.
    ''' </summary>
    Public Property PriceLevel() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_PriceLevel
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_PriceLevel") = True Then
                    Throw New Fennoren.ExpressionFoundException("PriceLevel")
                End If
                m_PriceLevel = Value
                Me.DirtyFields("PriceLevel") = "PriceLevel"
                Me.AssignmentParams("@param_PriceLevel") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Billpromotioncode is independent of Schemecode. Setting one does not clear the other.
    ''' </summary>
    Public Property Billpromotioncode() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_Billpromotioncode
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Billpromotioncode") = True Then
                    Throw New Fennoren.ExpressionFoundException("Billpromotioncode")
                End If
                m_Billpromotioncode = Value
                Me.DirtyFields("Billpromotioncode") = "Billpromotioncode"
                Me.AssignmentParams("@param_Billpromotioncode") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Otherdiscount, Cashdiscount and Discountamount are three separate fields of two types,
    ''' Double and Single. Nothing here sums them.
    ''' </summary>
    Public Property Otherdiscount() As Double
        Get
            If Me.IsAffected = False Then
                Return m_Otherdiscount
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Otherdiscount") = True Then
                    Throw New Fennoren.ExpressionFoundException("Otherdiscount")
                End If
                m_Otherdiscount = Value
                Me.DirtyFields("Otherdiscount") = "Otherdiscount"
                Me.AssignmentParams("@param_Otherdiscount") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Lastadjustmentdate is not updated when any other field is set. It changes only through this
    ''' setter or a load.
    ''' </summary>
    Public Property Lastadjustmentdate() As Date
        Get
            If Me.IsAffected = False Then
                Return m_Lastadjustmentdate
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Date)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Lastadjustmentdate") = True Then
                    Throw New Fennoren.ExpressionFoundException("Lastadjustmentdate")
                End If
                m_Lastadjustmentdate = Value
                Me.DirtyFields("Lastadjustmentdate") = "Lastadjustmentdate"
                Me.AssignmentParams("@param_Lastadjustmentdate") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' IsTaxInclusive and IsTaxBeforeDiscount are plain flags stored as given. No tax or
    ''' discount figure in this class is recalculated when they change.
    ''' </summary>
    Public Property IsTaxInclusive() As Boolean
        Get
            If Me.IsAffected = False Then
                Return m_IsTaxInclusive
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Boolean)
            ' Under Option Strict Off an Integer passed in is converted at the call site: 0 gives
            ' False and 2 gives True.
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_IsTaxInclusive") = True Then
                    Throw New Fennoren.ExpressionFoundException("IsTaxInclusive")
                End If
                m_IsTaxInclusive = Value
                Me.DirtyFields("IsTaxInclusive") = "IsTaxInclusive"
                ' The value is recorded as a boxed Boolean, so a reader of the entry sees True or
                ' False, not 1 or 0.
                Me.AssignmentParams("@param_IsTaxInclusive") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' IsTaxBeforeDiscount is a plain flag. No discount or tax figure changes when it is set.
    ''' </summary>
    Public Property IsTaxBeforeDiscount() As Boolean
        Get
            If Me.IsAffected = False Then
                Return m_IsTaxBeforeDiscount
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Boolean)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_IsTaxBeforeDiscount") = True Then
                    Throw New Fennoren.ExpressionFoundException("IsTaxBeforeDiscount")
                End If
                m_IsTaxBeforeDiscount = Value
                Me.DirtyFields("IsTaxBeforeDiscount") = "IsTaxBeforeDiscount"
                Me.AssignmentParams("@param_IsTaxBeforeDiscount") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ConversionFactor is a String, not a number. No parsing or range check happens here, so
    ''' any text is accepted and stored.
    ''' </summary>
    Public Property ConversionFactor() As String
        Get
            If Me.IsAffected = False Then
                Return m_ConversionFactor
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As String)
            ' Under Option Strict Off a numeric caller value such as 2.5 is turned into text at
            ' the call site using the current culture, so it may be stored as "2,5" on some
            ' machines.
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ConversionFactor") = True Then
                    Throw New Fennoren.ExpressionFoundException("ConversionFactor")
                End If
                m_ConversionFactor = Value
                Me.DirtyFields("ConversionFactor") = "ConversionFactor"
                Me.AssignmentParams("@param_ConversionFactor") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' StockNotAffected is only stored and marked dirty here. No quantity field in this class
    ''' reacts to it.
    ''' </summary>
    Public Property StockNotAffected() As Boolean
        Get
            ' The getter returns the flag exactly as loaded or set.
            If Me.IsAffected = False Then
                Return m_StockNotAffected
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Boolean)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_StockNotAffected") = True Then
                    Throw New Fennoren.ExpressionFoundException("StockNotAffected")
                End If
                m_StockNotAffected = Value
                Me.DirtyFields("StockNotAffected") = "StockNotAffected"
                Me.AssignmentParams("@param_StockNotAffected") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' AdjustmentMode is free text. The setter does not check it against a list of modes.
    ''' </summary>
    Public Property AdjustmentMode() As String
        Get
            If Me.IsAffected = False Then
                Return m_AdjustmentMode
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_AdjustmentMode") = True Then
                    Throw New Fennoren.ExpressionFoundException("AdjustmentMode")
                End If
                m_AdjustmentMode = Value
                Me.DirtyFields("AdjustmentMode") = "AdjustmentMode"
                Me.AssignmentParams("@param_AdjustmentMode") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ReferenceNumber and RefBillNumber are separate Strings, and ReferenceDate and RefBillDate
    ''' are separate Dates.
    ''' </summary>
    Public Property ReferenceNumber() As String
        Get
            If Me.IsAffected = False Then
                Return m_ReferenceNumber
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ReferenceNumber") = True Then
                    Throw New Fennoren.ExpressionFoundException("ReferenceNumber")
                End If
                m_ReferenceNumber = Value
                Me.DirtyFields("ReferenceNumber") = "ReferenceNumber"
                Me.AssignmentParams("@param_ReferenceNumber") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ReferenceDate is not compared with Transactiondate or RefBillDate.
    ''' </summary>
    Public Property ReferenceDate() As Date
        Get
            If Me.IsAffected = False Then
                Return m_ReferenceDate
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Date)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ReferenceDate") = True Then
                    Throw New Fennoren.ExpressionFoundException("ReferenceDate")
                End If
                m_ReferenceDate = Value
                Me.DirtyFields("ReferenceDate") = "ReferenceDate"
                Me.AssignmentParams("@param_ReferenceDate") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting IsStatisticsUpdated only records the flag. No statistics are touched by this class.
    ''' </summary>
    Public Property IsStatisticsUpdated() As Boolean
        Get
            If Me.IsAffected = False Then
                Return m_IsStatisticsUpdated
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Boolean)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_IsStatisticsUpdated") = True Then
                    Throw New Fennoren.ExpressionFoundException("IsStatisticsUpdated")
                End If
                m_IsStatisticsUpdated = Value
                Me.DirtyFields("IsStatisticsUpdated") = "IsStatisticsUpdated"
                Me.AssignmentParams("@param_IsStatisticsUpdated") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' BulkRate and BulkQuantity are separate from Rate and Quantity. Neither pair is copied
    ''' into the other.
    ''' </summary>
    Public Property BulkRate() As Double
        Get
            If Me.IsAffected = False Then
                Return m_BulkRate
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_BulkRate") = True Then
                    Throw New Fennoren.ExpressionFoundException("BulkRate")
                End If
                m_BulkRate = Value
                Me.DirtyFields("BulkRate") = "BulkRate"
                Me.AssignmentParams("@param_BulkRate") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' BulkQuantity accepts fractions and negatives, because no check is made.
    ''' </summary>
    Public Property BulkQuantity() As Double
        Get
            If Me.IsAffected = False Then
                Return m_BulkQuantity
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_BulkQuantity") = True Then
                    Throw New Fennoren.ExpressionFoundException("BulkQuantity")
                End If
                m_BulkQuantity = Value
                Me.DirtyFields("BulkQuantity") = "BulkQuantity"
                Me.AssignmentParams("@param_BulkQuantity") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' PurchasePrice is stored as given and is not compared with SalePrice or Rate.
    ''' </summary>
    Public Property PurchasePrice() As Double
        Get
            If Me.IsAffected = False Then
                Return m_PurchasePrice
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_PurchasePrice") = True Then
                    Throw New Fennoren.ExpressionFoundException("PurchasePrice")
                End If
                m_PurchasePrice = Value
                Me.DirtyFields("PurchasePrice") = "PurchasePrice"
                Me.AssignmentParams("@param_PurchasePrice") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' RetailerPrice is an independent Double. No price field is derived from it.
    ''' </summary>
    Public Property RetailerPrice() As Double
        Get
            If Me.IsAffected = False Then
                Return m_RetailerPrice
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_RetailerPrice") = True Then
                    Throw New Fennoren.ExpressionFoundException("RetailerPrice")
                End If
                m_RetailerPrice = Value
                Me.DirtyFields("RetailerPrice") = "RetailerPrice"
                Me.AssignmentParams("@param_RetailerPrice") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' UnitRate is not computed from Rate and Saleunit. For Rate 100 and Saleunit 10 it does not
    ''' become 10 on its own.
    ''' </summary>
    Public Property UnitRate() As Double
        Get
            If Me.IsAffected = False Then
                Return m_UnitRate
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_UnitRate") = True Then
                    Throw New Fennoren.ExpressionFoundException("UnitRate")
                End If
                m_UnitRate = Value
                Me.DirtyFields("UnitRate") = "UnitRate"
                Me.AssignmentParams("@param_UnitRate") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ManufacturingDate is not checked against Expirydate.
    ''' </summary>
    Public Property ManufacturingDate() As Date
        Get
            If Me.IsAffected = False Then
                Return m_ManufacturingDate
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Date)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ManufacturingDate") = True Then
                    Throw New Fennoren.ExpressionFoundException("ManufacturingDate")
                End If
                m_ManufacturingDate = Value
                Me.DirtyFields("ManufacturingDate") = "ManufacturingDate"
                Me.AssignmentParams("@param_ManufacturingDate") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' FreeProductGroupID is an independent Integer. FreeProductCode is not looked up from it.
    ''' </summary>
    Public Property FreeProductGroupID() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_FreeProductGroupID
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_FreeProductGroupID") = True Then
                    Throw New Fennoren.ExpressionFoundException("FreeProductGroupID")
                End If
                m_FreeProductGroupID = Value
                Me.DirtyFields("FreeProductGroupID") = "FreeProductGroupID"
                Me.AssignmentParams("@param_FreeProductGroupID") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' FreeTag is stored as a plain Integer. The setter does not limit it to any set of values.
    ''' </summary>
    Public Property FreeTag() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_FreeTag
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_FreeTag") = True Then
                    Throw New Fennoren.ExpressionFoundException("FreeTag")
                End If
                m_FreeTag = Value
                Me.DirtyFields("FreeTag") = "FreeTag"
                Me.AssignmentParams("@param_FreeTag") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' FreeVatAmount is kept apart from Taxamount, and neither is added to the other here.
    ''' </summary>
    Public Property FreeVatAmount() As Double
        Get
            If Me.IsAffected = False Then
                Return m_FreeVatAmount
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_FreeVatAmount") = True Then
                    Throw New Fennoren.ExpressionFoundException("FreeVatAmount")
                End If
                m_FreeVatAmount = Value
                Me.DirtyFields("FreeVatAmount") = "FreeVatAmount"
                Me.AssignmentParams("@param_FreeVatAmount") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' SalePrice is stored as given. ReworkedSalePrice keeps its own value.
    ''' </summary>
    Public Property SalePrice() As Double
        Get
            If Me.IsAffected = False Then
                Return m_SalePrice
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_SalePrice") = True Then
                    Throw New Fennoren.ExpressionFoundException("SalePrice")
                End If
                m_SalePrice = Value
                Me.DirtyFields("SalePrice") = "SalePrice"
                Me.AssignmentParams("@param_SalePrice") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' A percentage is stored as given. Both 15 and 0.15 are accepted, nothing here fixes which
    ''' scale is meant, and Discountamount is not derived from it.
    ''' </summary>
    Public Property DiscountPercentage() As Double
        Get
            If Me.IsAffected = False Then
                Return m_DiscountPercentage
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_DiscountPercentage") = True Then
                    Throw New Fennoren.ExpressionFoundException("DiscountPercentage")
                End If
                m_DiscountPercentage = Value
                Me.DirtyFields("DiscountPercentage") = "DiscountPercentage"
                Me.AssignmentParams("@param_DiscountPercentage") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' MarginPercentage is not computed from SalePrice and PurchasePrice. For SalePrice 120 and
    ''' PurchasePrice 100 it does not become 20 on its own.
    ''' </summary>
    Public Property MarginPercentage() As Double
        Get
            If Me.IsAffected = False Then
                Return m_MarginPercentage
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_MarginPercentage") = True Then
                    Throw New Fennoren.ExpressionFoundException("MarginPercentage")
                End If
                m_MarginPercentage = Value
                Me.DirtyFields("MarginPercentage") = "MarginPercentage"
                Me.AssignmentParams("@param_MarginPercentage") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ExciseDuty and BatchExciseDuty are separate Doubles. Setting one leaves the other unchanged.
    ''' </summary>
    Public Property ExciseDuty() As Double
        Get
            If Me.IsAffected = False Then
                Return m_ExciseDuty
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ExciseDuty") = True Then
                    Throw New Fennoren.ExpressionFoundException("ExciseDuty")
                End If
                m_ExciseDuty = Value
                Me.DirtyFields("ExciseDuty") = "ExciseDuty"
                Me.AssignmentParams("@param_ExciseDuty") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Codes held as text compare as text, so "007" and "7" are different values here.
    ''' </summary>
    Public Property ManufacturerCode() As String
        Get
            If Me.IsAffected = False Then
                Return m_ManufacturerCode
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ManufacturerCode") = True Then
                    Throw New Fennoren.ExpressionFoundException("ManufacturerCode")
                End If
                m_ManufacturerCode = Value
                Me.DirtyFields("ManufacturerCode") = "ManufacturerCode"
                Me.AssignmentParams("@param_ManufacturerCode") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' DivisionCode is free text, kept as given with no trimming or case change.
    ''' </summary>
    Public Property DivisionCode() As String
        Get
            If Me.IsAffected = False Then
                Return m_DivisionCode
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_DivisionCode") = True Then
                    Throw New Fennoren.ExpressionFoundException("DivisionCode")
                End If
                m_DivisionCode = Value
                Me.DirtyFields("DivisionCode") = "DivisionCode"
                Me.AssignmentParams("@param_DivisionCode") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' LooseQuantity is not added to Quantity by this class.
    ''' </summary>
    Public Property LooseQuantity() As Double
        Get
            If Me.IsAffected = False Then
                Return m_LooseQuantity
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_LooseQuantity") = True Then
                    Throw New Fennoren.ExpressionFoundException("LooseQuantity")
                End If
                m_LooseQuantity = Value
                Me.DirtyFields("LooseQuantity") = "LooseQuantity"
                Me.AssignmentParams("@param_LooseQuantity") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' DiscountStock is an independent Double. DiscountStockCheck does not change when it is set.
    ''' </summary>
    Public Property DiscountStock() As Double
        Get
            If Me.IsAffected = False Then
                Return m_DiscountStock
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_DiscountStock") = True Then
                    Throw New Fennoren.ExpressionFoundException("DiscountStock")
                End If
                m_DiscountStock = Value
                Me.DirtyFields("DiscountStock") = "DiscountStock"
                Me.AssignmentParams("@param_DiscountStock") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter takes a Byte, so only 0 to 255 fit. Under Option Strict Off, a caller passing
    ''' an Integer such as 256 gets an OverflowException from the implicit conversion before
    ''' this setter runs.
    ''' </summary>
    Public Property AdjustmentId() As Byte
        Get
            ' The getter returns a Byte, so its value is always between 0 and 255.
            If Me.IsAffected = False Then
                Return m_AdjustmentId
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Byte)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_AdjustmentId") = True Then
                    Throw New Fennoren.ExpressionFoundException("AdjustmentId")
                End If
                m_AdjustmentId = Value
                Me.DirtyFields("AdjustmentId") = "AdjustmentId"
                ' The value is recorded as a boxed Byte. A reader that unboxes it with DirectCast
                ' to Integer fails with InvalidCastException, while CInt converts it.
                Me.AssignmentParams("@param_AdjustmentId") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ReworkedSalePrice is independent of SalePrice, and ReworkedMRP below is independent of
    ''' MRP. Setting a reworked value leaves the original untouched.
    ''' </summary>
    Public Property ReworkedSalePrice() As Double
        Get
            ' ReworkedSalePrice keeps whatever was last loaded or set, even after SalePrice
            ' changes.
            If Me.IsAffected = False Then
                Return m_ReworkedSalePrice
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ReworkedSalePrice") = True Then
                    Throw New Fennoren.ExpressionFoundException("ReworkedSalePrice")
                End If
                m_ReworkedSalePrice = Value
                Me.DirtyFields("ReworkedSalePrice") = "ReworkedSalePrice"
                Me.AssignmentParams("@param_ReworkedSalePrice") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' IsDiscountAmount is a plain flag. Changing it does not convert Discountamount into a
    ''' percentage or back.
    ''' </summary>
    Public Property IsDiscountAmount() As Boolean
        Get
            If Me.IsAffected = False Then
                Return m_IsDiscountAmount
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Boolean)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_IsDiscountAmount") = True Then
                    Throw New Fennoren.ExpressionFoundException("IsDiscountAmount")
                End If
                m_IsDiscountAmount = Value
                Me.DirtyFields("IsDiscountAmount") = "IsDiscountAmount"
                Me.AssignmentParams("@param_IsDiscountAmount") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' PickListNumber and GroupPLNumber are separate Integers, and neither is set from the other.
    ''' </summary>
    Public Property PickListNumber() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_PickListNumber
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_PickListNumber") = True Then
                    Throw New Fennoren.ExpressionFoundException("PickListNumber")
                End If
                m_PickListNumber = Value
                Me.DirtyFields("PickListNumber") = "PickListNumber"
                Me.AssignmentParams("@param_PickListNumber") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' RackCode is stored as given, with no range check.
    ''' </summary>
    Public Property RackCode() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_RackCode
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_RackCode") = True Then
                    Throw New Fennoren.ExpressionFoundException("RackCode")
                End If
                m_RackCode = Value
                Me.DirtyFields("RackCode") = "RackCode"
                Me.AssignmentParams("@param_RackCode") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' PickListDate is not updated when PickListNumber changes.
    ''' </summary>
    Public Property PickListDate() As Date
        Get
            If Me.IsAffected = False Then
                Return m_PickListDate
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Date)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_PickListDate") = True Then
                    Throw New Fennoren.ExpressionFoundException("PickListDate")
                End If
                m_PickListDate = Value
                Me.DirtyFields("PickListDate") = "PickListDate"
                Me.AssignmentParams("@param_PickListDate") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' FreeStockCheck is a plain flag. Freequantity is not validated against stock here.
    ''' </summary>
    Public Property FreeStockCheck() As Boolean
        Get
            If Me.IsAffected = False Then
                Return m_FreeStockCheck
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Boolean)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_FreeStockCheck") = True Then
                    Throw New Fennoren.ExpressionFoundException("FreeStockCheck")
                End If
                m_FreeStockCheck = Value
                Me.DirtyFields("FreeStockCheck") = "FreeStockCheck"
                Me.AssignmentParams("@param_FreeStockCheck") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' DiscountStockCheck is a plain flag. DiscountStock is not validated here.
    ''' </summary>
    Public Property DiscountStockCheck() As Boolean
        Get
            If Me.IsAffected = False Then
                Return m_DiscountStockCheck
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Boolean)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_DiscountStockCheck") = True Then
                    Throw New Fennoren.ExpressionFoundException("DiscountStockCheck")
                End If
                m_DiscountStockCheck = Value
                Me.DirtyFields("DiscountStockCheck") = "DiscountStockCheck"
                Me.AssignmentParams("@param_DiscountStockCheck") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' CostOfSales is not derived from Itemcost and Quantity. For Itemcost 10 and Quantity 3 it
    ''' does not become 30 on its own.
    ''' </summary>
    Public Property CostOfSales() As Double
        Get
            If Me.IsAffected = False Then
                Return m_CostOfSales
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_CostOfSales") = True Then
                    Throw New Fennoren.ExpressionFoundException("CostOfSales")
                End If
                m_CostOfSales = Value
                Me.DirtyFields("CostOfSales") = "CostOfSales"
                Me.AssignmentParams("@param_CostOfSales") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' CSTCode is an Integer code and is independent of the Single CST amount.
    ''' </summary>
    Public Property CSTCode() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_CSTCode
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_CSTCode") = True Then
                    Throw New Fennoren.ExpressionFoundException("CSTCode")
                End If
                m_CSTCode = Value
                Me.DirtyFields("CSTCode") = "CSTCode"
                Me.AssignmentParams("@param_CSTCode") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' GroupPLNumber is stored as given.
    ''' </summary>
    Public Property GroupPLNumber() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_GroupPLNumber
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_GroupPLNumber") = True Then
                    Throw New Fennoren.ExpressionFoundException("GroupPLNumber")
                End If
                m_GroupPLNumber = Value
                Me.DirtyFields("GroupPLNumber") = "GroupPLNumber"
                Me.AssignmentParams("@param_GroupPLNumber") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TempID is an Integer and is independent of the Long ID. Setting one never changes the other.
    ''' </summary>
    Public Property TempID() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_TempID
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_TempID") = True Then
                    Throw New Fennoren.ExpressionFoundException("TempID")
                End If
                m_TempID = Value
                Me.DirtyFields("TempID") = "TempID"
                Me.AssignmentParams("@param_TempID") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' IsBatchLocked, BatchLockReleasedDate, BatchLockReleasedUser and Lockbatch are
    ''' independent fields. Clearing a lock flag does not fill in the release date or user.
    ''' </summary>
    Public Property IsBatchLocked() As Boolean
        Get
            If Me.IsAffected = False Then
                Return m_IsBatchLocked
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Boolean)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_IsBatchLocked") = True Then
                    Throw New Fennoren.ExpressionFoundException("IsBatchLocked")
                End If
                m_IsBatchLocked = Value
                Me.DirtyFields("IsBatchLocked") = "IsBatchLocked"
                Me.AssignmentParams("@param_IsBatchLocked") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' BatchLockReleasedDate is set only through this setter or a load. Changing IsBatchLocked does
    ''' not fill it.
    ''' </summary>
    Public Property BatchLockReleasedDate() As Date
        Get
            If Me.IsAffected = False Then
                Return m_BatchLockReleasedDate
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Date)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_BatchLockReleasedDate") = True Then
                    Throw New Fennoren.ExpressionFoundException("BatchLockReleasedDate")
                End If
                m_BatchLockReleasedDate = Value
                Me.DirtyFields("BatchLockReleasedDate") = "BatchLockReleasedDate"
                Me.AssignmentParams("@param_BatchLockReleasedDate") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' BatchLockReleasedUser is independent of Username. Neither is copied from the other.
    ''' </summary>
    Public Property BatchLockReleasedUser() As String
        Get
            If Me.IsAffected = False Then
                Return m_BatchLockReleasedUser
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_BatchLockReleasedUser") = True Then
                    Throw New Fennoren.ExpressionFoundException("BatchLockReleasedUser")
                End If
                m_BatchLockReleasedUser = Value
                Me.DirtyFields("BatchLockReleasedUser") = "BatchLockReleasedUser"
                Me.AssignmentParams("@param_BatchLockReleasedUser") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' FreeGroupID4Printing is a separate field from FreeProductGroupID. Setting one does not
    ''' copy into the other.
    ''' </summary>
    Public Property FreeGroupID4Printing() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_FreeGroupID4Printing
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_FreeGroupID4Printing") = True Then
                    Throw New Fennoren.ExpressionFoundException("FreeGroupID4Printing")
                End If
                m_FreeGroupID4Printing = Value
                Me.DirtyFields("FreeGroupID4Printing") = "FreeGroupID4Printing"
                Me.AssignmentParams("@param_FreeGroupID4Printing") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' FreeRow is a plain flag. Quantity and Freequantity keep their values whichever way it is
    ''' set.
    ''' </summary>
    Public Property FreeRow() As Boolean
        Get
            If Me.IsAffected = False Then
                Return m_FreeRow
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Boolean)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_FreeRow") = True Then
                    Throw New Fennoren.ExpressionFoundException("FreeRow")
                End If
                m_FreeRow = Value
                Me.DirtyFields("FreeRow") = "FreeRow"
                Me.AssignmentParams("@param_FreeRow") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ReturnQuantity and ReturnFreeQuantity are not checked against Quantity or Freequantity
    ''' here. Any Double is accepted, including a negative one or one larger than the sold
    ''' quantity.
    ''' </summary>
    Public Property ReturnQuantity() As Double
        Get
            If Me.IsAffected = False Then
                Return m_ReturnQuantity
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ReturnQuantity") = True Then
                    Throw New Fennoren.ExpressionFoundException("ReturnQuantity")
                End If
                m_ReturnQuantity = Value
                Me.DirtyFields("ReturnQuantity") = "ReturnQuantity"
                Me.AssignmentParams("@param_ReturnQuantity") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ReturnFreeQuantity is not checked against Freequantity. Any Double is accepted.
    ''' </summary>
    Public Property ReturnFreeQuantity() As Double
        Get
            If Me.IsAffected = False Then
                Return m_ReturnFreeQuantity
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ReturnFreeQuantity") = True Then
                    Throw New Fennoren.ExpressionFoundException("ReturnFreeQuantity")
                End If
                m_ReturnFreeQuantity = Value
                Me.DirtyFields("ReturnFreeQuantity") = "ReturnFreeQuantity"
                Me.AssignmentParams("@param_ReturnFreeQuantity") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' RefBillNumber is text and is not tied to BillNumber or BNumber.
    ''' </summary>
    Public Property RefBillNumber() As String
        Get
            If Me.IsAffected = False Then
                Return m_RefBillNumber
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_RefBillNumber") = True Then
                    Throw New Fennoren.ExpressionFoundException("RefBillNumber")
                End If
                m_RefBillNumber = Value
                Me.DirtyFields("RefBillNumber") = "RefBillNumber"
                Me.AssignmentParams("@param_RefBillNumber") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' RefBillDate is independent of Transactiondate.
    ''' </summary>
    Public Property RefBillDate() As Date
        Get
            If Me.IsAffected = False Then
                Return m_RefBillDate
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Date)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_RefBillDate") = True Then
                    Throw New Fennoren.ExpressionFoundException("RefBillDate")
                End If
                m_RefBillDate = Value
                Me.DirtyFields("RefBillDate") = "RefBillDate"
                Me.AssignmentParams("@param_RefBillDate") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' SalesManCode is independent of StylistCode and Multi_SalesRep.
    ''' </summary>
    Public Property SalesManCode() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_SalesManCode
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_SalesManCode") = True Then
                    Throw New Fennoren.ExpressionFoundException("SalesManCode")
                End If
                m_SalesManCode = Value
                Me.DirtyFields("SalesManCode") = "SalesManCode"
                Me.AssignmentParams("@param_SalesManCode") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Customertype is stored as a plain Integer, with no range check.
    ''' </summary>
    Public Property Customertype() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_Customertype
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Customertype") = True Then
                    Throw New Fennoren.ExpressionFoundException("Customertype")
                End If
                m_Customertype = Value
                Me.DirtyFields("Customertype") = "Customertype"
                Me.AssignmentParams("@param_Customertype") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ReworkedMRP keeps its own value when MRP changes.
    ''' </summary>
    Public Property ReworkedMRP() As Double
        Get
            If Me.IsAffected = False Then
                Return m_ReworkedMRP
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ReworkedMRP") = True Then
                    Throw New Fennoren.ExpressionFoundException("ReworkedMRP")
                End If
                m_ReworkedMRP = Value
                Me.DirtyFields("ReworkedMRP") = "ReworkedMRP"
                Me.AssignmentParams("@param_ReworkedMRP") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' OrderQty is not compared with Quantity or DeliveryQuantity.
    ''' </summary>
    Public Property OrderQty() As Double
        Get
            If Me.IsAffected = False Then
                Return m_OrderQty
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_OrderQty") = True Then
                    Throw New Fennoren.ExpressionFoundException("OrderQty")
                End If
                m_OrderQty = Value
                Me.DirtyFields("OrderQty") = "OrderQty"
                Me.AssignmentParams("@param_OrderQty") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' CESSAmount is kept apart from EduCess and SheduCess, and none of them is summed here.
    ''' </summary>
    Public Property CESSAmount() As Double
        Get
            If Me.IsAffected = False Then
                Return m_CESSAmount
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_CESSAmount") = True Then
                    Throw New Fennoren.ExpressionFoundException("CESSAmount")
                End If
                m_CESSAmount = Value
                Me.DirtyFields("CESSAmount") = "CESSAmount"
                Me.AssignmentParams("@param_CESSAmount") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ReasonId is stored as given, with no range check.
    ''' </summary>
    Public Property ReasonId() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_ReasonId
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ReasonId") = True Then
                    Throw New Fennoren.ExpressionFoundException("ReasonId")
                End If
                m_ReasonId = Value
                Me.DirtyFields("ReasonId") = "ReasonId"
                Me.AssignmentParams("@param_ReasonId") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Lockbatch and IsBatchLocked are two separate Boolean fields that can hold different values.
    ''' </summary>
    Public Property Lockbatch() As Boolean
        Get
            If Me.IsAffected = False Then
                Return m_Lockbatch
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Boolean)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Lockbatch") = True Then
                    Throw New Fennoren.ExpressionFoundException("Lockbatch")
                End If
                m_Lockbatch = Value
                Me.DirtyFields("Lockbatch") = "Lockbatch"
                Me.AssignmentParams("@param_Lockbatch") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' DontConsiderInOrder is a plain flag. OrderQty is not changed when it is set.
    ''' </summary>
    Public Property DontConsiderInOrder() As Boolean
        Get
            If Me.IsAffected = False Then
                Return m_DontConsiderInOrder
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Boolean)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_DontConsiderInOrder") = True Then
                    Throw New Fennoren.ExpressionFoundException("DontConsiderInOrder")
                End If
                m_DontConsiderInOrder = Value
                Me.DirtyFields("DontConsiderInOrder") = "DontConsiderInOrder"
                Me.AssignmentParams("@param_DontConsiderInOrder") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Classification is a plain Integer. No value set is enforced.
    ''' </summary>
    Public Property Classification() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_Classification
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Classification") = True Then
                    Throw New Fennoren.ExpressionFoundException("Classification")
                End If
                m_Classification = Value
                Me.DirtyFields("Classification") = "Classification"
                Me.AssignmentParams("@param_Classification") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' IsBilledItem is a plain flag, independent of BillNumber.
    ''' </summary>
    Public Property IsBilledItem() As Boolean
        Get
            If Me.IsAffected = False Then
                Return m_IsBilledItem
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Boolean)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_IsBilledItem") = True Then
                    Throw New Fennoren.ExpressionFoundException("IsBilledItem")
                End If
                m_IsBilledItem = Value
                Me.DirtyFields("IsBilledItem") = "IsBilledItem"
                Me.AssignmentParams("@param_IsBilledItem") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' BundledTo and LinkedBillItem can hold the same number. Neither is checked against ID or any
    ''' other row.
    ''' </summary>
    Public Property BundledTo() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_BundledTo
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_BundledTo") = True Then
                    Throw New Fennoren.ExpressionFoundException("BundledTo")
                End If
                m_BundledTo = Value
                Me.DirtyFields("BundledTo") = "BundledTo"
                Me.AssignmentParams("@param_BundledTo") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' LinkedBillItem is stored as given.
    ''' </summary>
    Public Property LinkedBillItem() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_LinkedBillItem
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_LinkedBillItem") = True Then
                    Throw New Fennoren.ExpressionFoundException("LinkedBillItem")
                End If
                m_LinkedBillItem = Value
                Me.DirtyFields("LinkedBillItem") = "LinkedBillItem"
                Me.AssignmentParams("@param_LinkedBillItem") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' StylistCode is an independent Integer.
    ''' </summary>
    Public Property StylistCode() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_StylistCode
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_StylistCode") = True Then
                    Throw New Fennoren.ExpressionFoundException("StylistCode")
                End If
                m_StylistCode = Value
                Me.DirtyFields("StylistCode") = "StylistCode"
                Me.AssignmentParams("@param_StylistCode") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' DeliveryQuantity is not checked against Quantity or OrderQty.
    ''' </summary>
    Public Property DeliveryQuantity() As Double
        Get
            If Me.IsAffected = False Then
                Return m_DeliveryQuantity
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_DeliveryQuantity") = True Then
                    Throw New Fennoren.ExpressionFoundException("DeliveryQuantity")
                End If
                m_DeliveryQuantity = Value
                Me.DirtyFields("DeliveryQuantity") = "DeliveryQuantity"
                Me.AssignmentParams("@param_DeliveryQuantity") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' BatchExciseDuty is stored as given and is not added to ExciseDuty.
    ''' </summary>
    Public Property BatchExciseDuty() As Double
        Get
            If Me.IsAffected = False Then
                Return m_BatchExciseDuty
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_BatchExciseDuty") = True Then
                    Throw New Fennoren.ExpressionFoundException("BatchExciseDuty")
                End If
                m_BatchExciseDuty = Value
                Me.DirtyFields("BatchExciseDuty") = "BatchExciseDuty"
                Me.AssignmentParams("@param_BatchExciseDuty") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ModifierID and ModifierName are kept separately. Setting ModifierID does not look up or
    ''' change ModifierName.
    ''' </summary>
    Public Property ModifierID() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_ModifierID
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ModifierID") = True Then
                    Throw New Fennoren.ExpressionFoundException("ModifierID")
                End If
                m_ModifierID = Value
                Me.DirtyFields("ModifierID") = "ModifierID"
                Me.AssignmentParams("@param_ModifierID") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ActionCode is stored as a plain Integer.
    ''' </summary>
    Public Property ActionCode() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_ActionCode
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ActionCode") = True Then
                    Throw New Fennoren.ExpressionFoundException("ActionCode")
                End If
                m_ActionCode = Value
                Me.DirtyFields("ActionCode") = "ActionCode"
                Me.AssignmentParams("@param_ActionCode") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ModifierName is free text, stored as given.
    ''' </summary>
    Public Property ModifierName() As String
        Get
            If Me.IsAffected = False Then
                Return m_ModifierName
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ModifierName") = True Then
                    Throw New Fennoren.ExpressionFoundException("ModifierName")
                End If
                m_ModifierName = Value
                Me.DirtyFields("ModifierName") = "ModifierName"
                Me.AssignmentParams("@param_ModifierName") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' CenVat, EduCess, SheduCess and BatchExciseDuty are stored separately. No combined duty
    ''' total is computed from them in this class.
    ''' </summary>
    Public Property CenVat() As Double
        Get
            If Me.IsAffected = False Then
                Return m_CenVat
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_CenVat") = True Then
                    Throw New Fennoren.ExpressionFoundException("CenVat")
                End If
                m_CenVat = Value
                Me.DirtyFields("CenVat") = "CenVat"
                Me.AssignmentParams("@param_CenVat") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' EduCess is not derived from CenVat. For CenVat 100 it keeps whatever was loaded or set.
    ''' </summary>
    Public Property EduCess() As Double
        Get
            If Me.IsAffected = False Then
                Return m_EduCess
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_EduCess") = True Then
                    Throw New Fennoren.ExpressionFoundException("EduCess")
                End If
                m_EduCess = Value
                Me.DirtyFields("EduCess") = "EduCess"
                Me.AssignmentParams("@param_EduCess") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' SheduCess is not derived from CenVat or EduCess.
    ''' </summary>
    Public Property SheduCess() As Double
        Get
            If Me.IsAffected = False Then
                Return m_SheduCess
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_SheduCess") = True Then
                    Throw New Fennoren.ExpressionFoundException("SheduCess")
                End If
                m_SheduCess = Value
                Me.DirtyFields("SheduCess") = "SheduCess"
                Me.AssignmentParams("@param_SheduCess") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ExciseDutyCode is an Integer code and is independent of the ExciseDuty amount.
    ''' </summary>
    Public Property ExciseDutyCode() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_ExciseDutyCode
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ExciseDutyCode") = True Then
                    Throw New Fennoren.ExpressionFoundException("ExciseDutyCode")
                End If
                m_ExciseDutyCode = Value
                Me.DirtyFields("ExciseDutyCode") = "ExciseDutyCode"
                Me.AssignmentParams("@param_ExciseDutyCode") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Abatement is stored as given. No duty figure is reduced by it in this class.
    ''' </summary>
    Public Property Abatement() As Double
        Get
            If Me.IsAffected = False Then
                Return m_Abatement
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Abatement") = True Then
                    Throw New Fennoren.ExpressionFoundException("Abatement")
                End If
                m_Abatement = Value
                Me.DirtyFields("Abatement") = "Abatement"
                Me.AssignmentParams("@param_Abatement") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Multi_SalesRep is a String kept apart from the Integer SalesManCode. Neither is derived
    ''' from the other.
    ''' </summary>
    Public Property Multi_SalesRep() As String
        Get
            If Me.IsAffected = False Then
                Return m_Multi_SalesRep
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Multi_SalesRep") = True Then
                    Throw New Fennoren.ExpressionFoundException("Multi_SalesRep")
                End If
                m_Multi_SalesRep = Value
                Me.DirtyFields("Multi_SalesRep") = "Multi_SalesRep"
                Me.AssignmentParams("@param_Multi_SalesRep") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Length, Breadth and NoOfPieces are stored as given. No area or total is computed from
    ''' them in this class.
    ''' </summary>
    Public Property Length() As Double
        Get
            ' Length accepts 0 and negative values, because there is no check.
            If Me.IsAffected = False Then
                Return m_Length
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Length") = True Then
                    Throw New Fennoren.ExpressionFoundException("Length")
                End If
                m_Length = Value
                Me.DirtyFields("Length") = "Length"
                Me.AssignmentParams("@param_Length") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Breadth is not multiplied with Length anywhere in this class.
    ''' </summary>
    Public Property Breadth() As Double
        Get
            If Me.IsAffected = False Then
                Return m_Breadth
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Breadth") = True Then
                    Throw New Fennoren.ExpressionFoundException("Breadth")
                End If
                m_Breadth = Value
                Me.DirtyFields("Breadth") = "Breadth"
                Me.AssignmentParams("@param_Breadth") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' NoOfPieces is a Double, so a fractional count such as 2.5 is accepted.
    ''' </summary>
    Public Property NoOfPieces() As Double
        Get
            If Me.IsAffected = False Then
                Return m_NoOfPieces
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_NoOfPieces") = True Then
                    Throw New Fennoren.ExpressionFoundException("NoOfPieces")
                End If
                m_NoOfPieces = Value
                Me.DirtyFields("NoOfPieces") = "NoOfPieces"
                Me.AssignmentParams("@param_NoOfPieces") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentProductSaleInformationException
            End If
        End Set
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Builds an instance tied to a connection and an optional transaction, with no condition.
    ''' VB runs MyBase.New before anything else in the constructor, so Table is still unset
    ''' while the base constructor runs.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' The connection and transaction go to the base unchanged. This class keeps no reference
        ' of its own to either.
        MyBase.New(Connection, Transaction)
        ' The table name is fixed here for every derived class. It must match the table whose
        ' column names SetFieldValuesToFieldMembers reads.
        Me.Table = "Productsaleinformation"
    End Sub

    ''' <summary>
    ''' Builds an instance from a condition string. The condition and IsLockRequired go straight
    ''' to the base constructor, and IsLockRequired defaults to False. This class adds only the
    ''' table name.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition is passed on as given. This class neither builds nor inspects it.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' As in the other constructor, Table is set only after MyBase.New has returned.
        Me.Table = "Productsaleinformation"
    End Sub
#End Region

#Region "Protected Member Functions"

    ''' <summary>
    ''' Copies the current row of Reader into the backing fields. It bypasses the property
    ''' setters, so nothing is marked dirty, no assignment parameter is recorded, and neither
    ''' IsAffected nor ExpressionParams is checked. The reader must already be positioned on a
    ''' row. A NULL column leaves its field untouched, so on a reused instance the previous
    ''' value stays rather than going back to the default. The method is Overridable so a
    ''' derived class can read further columns.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        ' The whole load runs inside one Try, so a failure on any column ends the method at that
        ' point.
        Try

            ' GetOrdinal throws IndexOutOfRangeException when a column is absent. Every column
            ' named in this method must therefore be in the result set, even ones the caller
            ' does not use.
            If Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) = False Then
                ' Under Option Strict Off, the Object from GetValue is converted at run time.
                ' Integer targets round fractional values to even, so 2.5 becomes 2 and 3.5
                ' becomes 4. A value outside the Integer range raises OverflowException.
                m_SeriesTransID = Reader.GetValue(Reader.GetOrdinal("SeriesTransID"))
            End If

            ' Each column name is looked up twice, once for the NULL test and once for the read.
            ' The two strings must stay identical, or the test and the read would address
            ' different columns.
            If Reader.IsDBNull(Reader.GetOrdinal("Terminalnumber")) = False Then
                m_Terminalnumber = Reader.GetValue(Reader.GetOrdinal("Terminalnumber"))
            End If

            ' With SqlDataReader, GetOrdinal tries a case-sensitive match first and then a
            ' case-insensitive one, so a result column named "productcode" still matches this
            ' name.
            If Reader.IsDBNull(Reader.GetOrdinal("Productcode")) = False Then
                m_Productcode = Reader.GetValue(Reader.GetOrdinal("Productcode"))
            End If

            ' The order of these blocks decides which fields are already updated when a later
            ' column fails. Moving a block changes that split.
            If Reader.IsDBNull(Reader.GetOrdinal("Producttype")) = False Then
                m_Producttype = Reader.GetValue(Reader.GetOrdinal("Producttype"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("Schedulecode")) = False Then
                m_Schedulecode = Reader.GetValue(Reader.GetOrdinal("Schedulecode"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("Productalternatecodes")) = False Then
                ' String columns are converted with CType. A field skipped because of NULL
                ' stays Nothing, not an empty string.
                m_Productalternatecodes = CType(Reader.GetValue(Reader.GetOrdinal("Productalternatecodes")), String)
            End If

            ' If this column holds text, run-time conversion turns "00123" into 123, and
            ' non-numeric text raises InvalidCastException.
            If Reader.IsDBNull(Reader.GetOrdinal("BillNumber")) = False Then
                m_BillNumber = Reader.GetValue(Reader.GetOrdinal("BillNumber"))
            End If

            ' CType to String gives the text form of a numeric value, so an int column holding 123
            ' loads as "123".
            If Reader.IsDBNull(Reader.GetOrdinal("BNumber")) = False Then
                m_BNumber = CType(Reader.GetValue(Reader.GetOrdinal("BNumber")), String)
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) = False Then
                m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("ID")) = False Then
                ' ID is read into a Long, so values above Integer.MaxValue load without
                ' overflow.
                m_ID = Reader.GetValue(Reader.GetOrdinal("ID"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("Transactiondate")) = False Then
                ' A DateTime from the reader is assigned directly. On a new instance a NULL
                ' leaves Date.MinValue, so a missing date cannot be told apart from that
                ' value.
                m_Transactiondate = Reader.GetValue(Reader.GetOrdinal("Transactiondate"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("Quantity")) = False Then
                ' Double targets accept numeric columns of any width. A decimal such as 0.1
                ' becomes the nearest Double, so sums of loaded amounts can differ slightly
                ' from the same sums done in decimal arithmetic.
                m_Quantity = Reader.GetValue(Reader.GetOrdinal("Quantity"))
            End If

            ' Batchcode follows the same run-time Integer conversion as the codes above it.
            If Reader.IsDBNull(Reader.GetOrdinal("Batchcode")) = False Then
                m_Batchcode = Reader.GetValue(Reader.GetOrdinal("Batchcode"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("Batchdescription")) = False Then
                m_Batchdescription = CType(Reader.GetValue(Reader.GetOrdinal("Batchdescription")), String)
            End If

            ' A date column arrives as DateTime and is stored unchanged. A text column would be
            ' parsed at run time using the current culture.
            If Reader.IsDBNull(Reader.GetOrdinal("Expirydate")) = False Then
                m_Expirydate = Reader.GetValue(Reader.GetOrdinal("Expirydate"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("Schemecode")) = False Then
                m_Schemecode = Reader.GetValue(Reader.GetOrdinal("Schemecode"))
            End If

            ' Freequantity is read independently of Quantity, so a NULL in one column does not
            ' affect the other field.
            If Reader.IsDBNull(Reader.GetOrdinal("Freequantity")) = False Then
                m_Freequantity = Reader.GetValue(Reader.GetOrdinal("Freequantity"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("FreeProductCode")) = False Then
                m_FreeProductCode = Reader.GetValue(Reader.GetOrdinal("FreeProductCode"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("FreeBatchCode")) = False Then
                m_FreeBatchCode = Reader.GetValue(Reader.GetOrdinal("FreeBatchCode"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("Taxid")) = False Then
                m_Taxid = Reader.GetValue(Reader.GetOrdinal("Taxid"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("Discountamount")) = False Then
                m_Discountamount = Reader.GetValue(Reader.GetOrdinal("Discountamount"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("Taxamount")) = False Then
                m_Taxamount = Reader.GetValue(Reader.GetOrdinal("Taxamount"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("Transactionamount")) = False Then
                m_Transactionamount = Reader.GetValue(Reader.GetOrdinal("Transactionamount"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("Itemcost")) = False Then
                m_Itemcost = Reader.GetValue(Reader.GetOrdinal("Itemcost"))
            End If

            ' If this column were a bit, its True would convert to -1 in the Integer field, not to
            ' 1.
            If Reader.IsDBNull(Reader.GetOrdinal("Transactionvalidity")) = False Then
                m_Transactionvalidity = Reader.GetValue(Reader.GetOrdinal("Transactionvalidity"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("Transactiontime")) = False Then
                m_Transactiontime = Reader.GetValue(Reader.GetOrdinal("Transactiontime"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("Adjustmenttype")) = False Then
                m_Adjustmenttype = Reader.GetValue(Reader.GetOrdinal("Adjustmenttype"))
            End If

            ' The text is kept exactly as read. Trailing spaces from a fixed-width char column
            ' stay in the String.
            If Reader.IsDBNull(Reader.GetOrdinal("Remarks")) = False Then
                m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("MRP")) = False Then
                m_MRP = Reader.GetValue(Reader.GetOrdinal("MRP"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("MRPTotal")) = False Then
                m_MRPTotal = Reader.GetValue(Reader.GetOrdinal("MRPTotal"))
            End If

            ' Discounteligible is an Integer field, so a bit column's True loads as -1 and False
            ' as 0.
            If Reader.IsDBNull(Reader.GetOrdinal("Discounteligible")) = False Then
                m_Discounteligible = Reader.GetValue(Reader.GetOrdinal("Discounteligible"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("Rate")) = False Then
                m_Rate = Reader.GetValue(Reader.GetOrdinal("Rate"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("Locationid")) = False Then
                m_Locationid = Reader.GetValue(Reader.GetOrdinal("Locationid"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("Purchaseunit")) = False Then
                m_Purchaseunit = Reader.GetValue(Reader.GetOrdinal("Purchaseunit"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("Saleunit")) = False Then
                m_Saleunit = Reader.GetValue(Reader.GetOrdinal("Saleunit"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("Dosageinfo")) = False Then
                m_Dosageinfo = CType(Reader.GetValue(Reader.GetOrdinal("Dosageinfo")), String)
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("Wastage")) = False Then
                m_Wastage = Reader.GetValue(Reader.GetOrdinal("Wastage"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("Repackqty")) = False Then
                m_Repackqty = Reader.GetValue(Reader.GetOrdinal("Repackqty"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("Cashdiscount")) = False Then
                ' Narrowed to Single at run time, so a stored 1234.5678 loads as about
                ' 1234.568.
                m_Cashdiscount = Reader.GetValue(Reader.GetOrdinal("Cashdiscount"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("Salestaxcode")) = False Then
                m_Salestaxcode = Reader.GetValue(Reader.GetOrdinal("Salestaxcode"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxCode")) = False Then
                m_PurchaseTaxCode = Reader.GetValue(Reader.GetOrdinal("PurchaseTaxCode"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("CST")) = False Then
                ' CST is narrowed to Single in the same way as Cashdiscount.
                m_CST = Reader.GetValue(Reader.GetOrdinal("CST"))
            End If

            ' Username is read like the other text columns, and a NULL leaves the previous text or
            ' Nothing.
            If Reader.IsDBNull(Reader.GetOrdinal("Username")) = False Then
                m_Username = CType(Reader.GetValue(Reader.GetOrdinal("Username")), String)
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("Surchargebeforetax")) = False Then
                m_Surchargebeforetax = Reader.GetValue(Reader.GetOrdinal("Surchargebeforetax"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("Surchargeaftertax")) = False Then
                m_Surchargeaftertax = Reader.GetValue(Reader.GetOrdinal("Surchargeaftertax"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("Rstamt")) = False Then
                m_Rstamt = Reader.GetValue(Reader.GetOrdinal("Rstamt"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("TaxonMRP")) = False Then
                m_TaxonMRP = Reader.GetValue(Reader.GetOrdinal("TaxonMRP"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("Tngstamount")) = False Then
                m_Tngstamount = Reader.GetValue(Reader.GetOrdinal("Tngstamount"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("SconST")) = False Then
                m_SconST = Reader.GetValue(Reader.GetOrdinal("SconST"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("PriceLevel")) = False Then
                m_PriceLevel = Reader.GetValue(Reader.GetOrdinal("PriceLevel"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("Billpromotioncode")) = False Then
                m_Billpromotioncode = Reader.GetValue(Reader.GetOrdinal("Billpromotioncode"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("Otherdiscount")) = False Then
                m_Otherdiscount = Reader.GetValue(Reader.GetOrdinal("Otherdiscount"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("Lastadjustmentdate")) = False Then
                m_Lastadjustmentdate = Reader.GetValue(Reader.GetOrdinal("Lastadjustmentdate"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("IsTaxInclusive")) = False Then
                ' Boolean targets accept a bit column directly. If the column is numeric
                ' instead, any non-zero value becomes True.
                m_IsTaxInclusive = Reader.GetValue(Reader.GetOrdinal("IsTaxInclusive"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("IsTaxBeforeDiscount")) = False Then
                m_IsTaxBeforeDiscount = Reader.GetValue(Reader.GetOrdinal("IsTaxBeforeDiscount"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("ConversionFactor")) = False Then
                m_ConversionFactor = CType(Reader.GetValue(Reader.GetOrdinal("ConversionFactor")), String)
            End If

            ' A text column holding "True" or "False" also converts. Text that is neither a
            ' Boolean word nor a number raises InvalidCastException.
            If Reader.IsDBNull(Reader.GetOrdinal("StockNotAffected")) = False Then
                m_StockNotAffected = Reader.GetValue(Reader.GetOrdinal("StockNotAffected"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("AdjustmentMode")) = False Then
                m_AdjustmentMode = CType(Reader.GetValue(Reader.GetOrdinal("AdjustmentMode")), String)
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) = False Then
                m_ReferenceNumber = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceNumber")), String)
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) = False Then
                m_ReferenceDate = Reader.GetValue(Reader.GetOrdinal("ReferenceDate"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("IsStatisticsUpdated")) = False Then
                m_IsStatisticsUpdated = Reader.GetValue(Reader.GetOrdinal("IsStatisticsUpdated"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("BulkRate")) = False Then
                m_BulkRate = Reader.GetValue(Reader.GetOrdinal("BulkRate"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("BulkQuantity")) = False Then
                m_BulkQuantity = Reader.GetValue(Reader.GetOrdinal("BulkQuantity"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice")) = False Then
                m_PurchasePrice = Reader.GetValue(Reader.GetOrdinal("PurchasePrice"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("RetailerPrice")) = False Then
                m_RetailerPrice = Reader.GetValue(Reader.GetOrdinal("RetailerPrice"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("UnitRate")) = False Then
                m_UnitRate = Reader.GetValue(Reader.GetOrdinal("UnitRate"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("ManufacturingDate")) = False Then
                m_ManufacturingDate = Reader.GetValue(Reader.GetOrdinal("ManufacturingDate"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("FreeProductGroupID")) = False Then
                m_FreeProductGroupID = Reader.GetValue(Reader.GetOrdinal("FreeProductGroupID"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("FreeTag")) = False Then
                m_FreeTag = Reader.GetValue(Reader.GetOrdinal("FreeTag"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("FreeVatAmount")) = False Then
                m_FreeVatAmount = Reader.GetValue(Reader.GetOrdinal("FreeVatAmount"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("SalePrice")) = False Then
                m_SalePrice = Reader.GetValue(Reader.GetOrdinal("SalePrice"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("DiscountPercentage")) = False Then
                m_DiscountPercentage = Reader.GetValue(Reader.GetOrdinal("DiscountPercentage"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("MarginPercentage")) = False Then
                m_MarginPercentage = Reader.GetValue(Reader.GetOrdinal("MarginPercentage"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("ExciseDuty")) = False Then
                m_ExciseDuty = Reader.GetValue(Reader.GetOrdinal("ExciseDuty"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("ManufacturerCode")) = False Then
                m_ManufacturerCode = CType(Reader.GetValue(Reader.GetOrdinal("ManufacturerCode")), String)
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) = False Then
                m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), String)
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("LooseQuantity")) = False Then
                m_LooseQuantity = Reader.GetValue(Reader.GetOrdinal("LooseQuantity"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("DiscountStock")) = False Then
                m_DiscountStock = Reader.GetValue(Reader.GetOrdinal("DiscountStock"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("AdjustmentId")) = False Then
                ' AdjustmentId is narrowed to Byte at run time. A stored value below 0 or
                ' above 255 raises OverflowException and stops the rest of the load.
                m_AdjustmentId = Reader.GetValue(Reader.GetOrdinal("AdjustmentId"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("ReworkedSalePrice")) = False Then
                m_ReworkedSalePrice = Reader.GetValue(Reader.GetOrdinal("ReworkedSalePrice"))
            End If

            ' Loaded from a numeric column, 1 and -1 both read back as True.
            If Reader.IsDBNull(Reader.GetOrdinal("IsDiscountAmount")) = False Then
                m_IsDiscountAmount = Reader.GetValue(Reader.GetOrdinal("IsDiscountAmount"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("PickListNumber")) = False Then
                m_PickListNumber = Reader.GetValue(Reader.GetOrdinal("PickListNumber"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("RackCode")) = False Then
                m_RackCode = Reader.GetValue(Reader.GetOrdinal("RackCode"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("PickListDate")) = False Then
                m_PickListDate = Reader.GetValue(Reader.GetOrdinal("PickListDate"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("FreeStockCheck")) = False Then
                m_FreeStockCheck = Reader.GetValue(Reader.GetOrdinal("FreeStockCheck"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("DiscountStockCheck")) = False Then
                m_DiscountStockCheck = Reader.GetValue(Reader.GetOrdinal("DiscountStockCheck"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("CostOfSales")) = False Then
                m_CostOfSales = Reader.GetValue(Reader.GetOrdinal("CostOfSales"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("CSTCode")) = False Then
                m_CSTCode = Reader.GetValue(Reader.GetOrdinal("CSTCode"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("GroupPLNumber")) = False Then
                m_GroupPLNumber = Reader.GetValue(Reader.GetOrdinal("GroupPLNumber"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("TempID")) = False Then
                m_TempID = Reader.GetValue(Reader.GetOrdinal("TempID"))
            End If

            ' IsBatchLocked and Lockbatch are read from two different columns and may load with
            ' different values.
            If Reader.IsDBNull(Reader.GetOrdinal("IsBatchLocked")) = False Then
                m_IsBatchLocked = Reader.GetValue(Reader.GetOrdinal("IsBatchLocked"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("BatchLockReleasedDate")) = False Then
                m_BatchLockReleasedDate = Reader.GetValue(Reader.GetOrdinal("BatchLockReleasedDate"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("BatchLockReleasedUser")) = False Then
                m_BatchLockReleasedUser = CType(Reader.GetValue(Reader.GetOrdinal("BatchLockReleasedUser")), String)
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("FreeGroupID4Printing")) = False Then
                m_FreeGroupID4Printing = Reader.GetValue(Reader.GetOrdinal("FreeGroupID4Printing"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("FreeRow")) = False Then
                m_FreeRow = Reader.GetValue(Reader.GetOrdinal("FreeRow"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("ReturnQuantity")) = False Then
                m_ReturnQuantity = Reader.GetValue(Reader.GetOrdinal("ReturnQuantity"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("ReturnFreeQuantity")) = False Then
                m_ReturnFreeQuantity = Reader.GetValue(Reader.GetOrdinal("ReturnFreeQuantity"))
            End If

            ' RefBillNumber is read as text, so a numeric column value keeps its digits but
            ' becomes a String.
            If Reader.IsDBNull(Reader.GetOrdinal("RefBillNumber")) = False Then
                m_RefBillNumber = CType(Reader.GetValue(Reader.GetOrdinal("RefBillNumber")), String)
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("RefBillDate")) = False Then
                m_RefBillDate = Reader.GetValue(Reader.GetOrdinal("RefBillDate"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("SalesManCode")) = False Then
                m_SalesManCode = Reader.GetValue(Reader.GetOrdinal("SalesManCode"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("Customertype")) = False Then
                m_Customertype = Reader.GetValue(Reader.GetOrdinal("Customertype"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("ReworkedMRP")) = False Then
                m_ReworkedMRP = Reader.GetValue(Reader.GetOrdinal("ReworkedMRP"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("OrderQty")) = False Then
                m_OrderQty = Reader.GetValue(Reader.GetOrdinal("OrderQty"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("CESSAmount")) = False Then
                m_CESSAmount = Reader.GetValue(Reader.GetOrdinal("CESSAmount"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("ReasonId")) = False Then
                m_ReasonId = Reader.GetValue(Reader.GetOrdinal("ReasonId"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("Lockbatch")) = False Then
                m_Lockbatch = Reader.GetValue(Reader.GetOrdinal("Lockbatch"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("DontConsiderInOrder")) = False Then
                m_DontConsiderInOrder = Reader.GetValue(Reader.GetOrdinal("DontConsiderInOrder"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("Classification")) = False Then
                m_Classification = Reader.GetValue(Reader.GetOrdinal("Classification"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("IsBilledItem")) = False Then
                m_IsBilledItem = Reader.GetValue(Reader.GetOrdinal("IsBilledItem"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("BundledTo")) = False Then
                m_BundledTo = Reader.GetValue(Reader.GetOrdinal("BundledTo"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("LinkedBillItem")) = False Then
                m_LinkedBillItem = Reader.GetValue(Reader.GetOrdinal("LinkedBillItem"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("StylistCode")) = False Then
                m_StylistCode = Reader.GetValue(Reader.GetOrdinal("StylistCode"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("DeliveryQuantity")) = False Then
                m_DeliveryQuantity = Reader.GetValue(Reader.GetOrdinal("DeliveryQuantity"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("BatchExciseDuty")) = False Then
                m_BatchExciseDuty = Reader.GetValue(Reader.GetOrdinal("BatchExciseDuty"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("ModifierID")) = False Then
                m_ModifierID = Reader.GetValue(Reader.GetOrdinal("ModifierID"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("ActionCode")) = False Then
                m_ActionCode = Reader.GetValue(Reader.GetOrdinal("ActionCode"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("ModifierName")) = False Then
                m_ModifierName = CType(Reader.GetValue(Reader.GetOrdinal("ModifierName")), String)
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("CenVat")) = False Then
                m_CenVat = Reader.GetValue(Reader.GetOrdinal("CenVat"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("EduCess")) = False Then
                m_EduCess = Reader.GetValue(Reader.GetOrdinal("EduCess"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("SheduCess")) = False Then
                m_SheduCess = Reader.GetValue(Reader.GetOrdinal("SheduCess"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("ExciseDutyCode")) = False Then
                m_ExciseDutyCode = Reader.GetValue(Reader.GetOrdinal("ExciseDutyCode"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("Abatement")) = False Then
                m_Abatement = Reader.GetValue(Reader.GetOrdinal("Abatement"))
            End If

            ' Multi_SalesRep is read as text and is never split or parsed here.
            If Reader.IsDBNull(Reader.GetOrdinal("Multi_SalesRep")) = False Then
                m_Multi_SalesRep = CType(Reader.GetValue(Reader.GetOrdinal("Multi_SalesRep")), String)
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("Length")) = False Then
                m_Length = Reader.GetValue(Reader.GetOrdinal("Length"))
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("Breadth")) = False Then
                m_Breadth = Reader.GetValue(Reader.GetOrdinal("Breadth"))
            End If

            ' This is the last column. Reaching the end means every field above was either
            ' refreshed from a non-NULL column or left as it was for a NULL one.
            If Reader.IsDBNull(Reader.GetOrdinal("NoOfPieces")) = False Then
                m_NoOfPieces = Reader.GetValue(Reader.GetOrdinal("NoOfPieces"))
            End If

        Catch exception As Exception
            ' Any failure stops at that column. Fields copied before it keep their new values
            ' and the later ones keep their old values, so the instance can hold a mix of
            ' both.
            Throw exception
        End Try
    End Sub

    ''' <summary>
    ''' Applies values from a table keyed by field name, as an alternative to the property
    ''' setters. Only DirtyFields and AssignmentParams change, and the backing fields are not
    ''' touched, so the getters keep returning the previously loaded values after this call.
    ''' Neither IsAffected nor ExpressionParams is checked, and keys are not validated against
    ''' property names. An empty table changes nothing.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        ' Keys are read into a String variable. Under Option Strict Off a non-String key is
        ' converted to its text form, so an Integer key 5 becomes "5", and the lookup
        ' PropertyTable(fldName) then finds no entry and records Nothing.
        Dim fldName As String
        ' Entries recorded before a failure stay in DirtyFields and AssignmentParams. Nothing is
        ' rolled back.
        Try
            ' A Hashtable gives no key order. If an entry fails partway, which other entries
            ' were already applied cannot be predicted.
            For Each fldName In PropertyTable.Keys
                ' The dirty key and the parameter key below both have the name's spaces removed. For
                ' example, "Bill Number" is marked dirty as "BillNumber" and assigned as
                ' "@param_BillNumber".
                Me.DirtyFields(Replace(fldName.ToString, " ", "")) = "" & Replace(fldName.ToString, " ", "") & ""
                ' Only spaces are removed and case is kept. This key form matches the one the
                ' setters use, so a value written here replaces one set earlier through the
                ' matching property, and the reverse is also true.
                Me.AssignmentParams("@param_" & (Replace(fldName.ToString, " ", ""))) = PropertyTable(fldName)
            Next
        Catch exception As Exception
            ' The same exception object is passed on, so callers see its original type.
            Throw exception
        End Try
    End Sub


    ''' <summary>
    ''' Fills the caller's table with current property values, looked up by key name. The keys
    ''' stay exactly as given and only their values are overwritten in the caller's table. An
    ''' empty table comes back unchanged.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        ' Like in SetProperties, keys are handled as Strings.
        Dim fldName As String
        ' Hashtable enumerators fail once the table is written to, and overwriting a value counts
        ' as a write. The loop below therefore walks this copy while it writes into PropertyTable.
        Dim reqHashTable As New Hashtable
        ' The type is taken once and reused for every lookup in the loop.
        Dim reqType As Type
        ' This is reassigned on every pass. When GetProperty returns Nothing, the Else branch
        ' throws before the variable is used.
        Dim reqPropertyInfo As Reflection.PropertyInfo

        ' No entry is restored when a later key fails, so PropertyTable can come back partly
        ' filled.
        Try
            ' GetType returns the runtime type, so properties declared on a derived class are
            ' found as well as the ones here.
            reqType = Me.GetType
            'copy the needed to another hashtable
            For Each fldName In PropertyTable.Keys
                ' Add cannot meet a duplicate here, because the keys come from another Hashtable,
                ' which holds each key only once.
                reqHashTable.Add(fldName, PropertyTable(fldName))
            Next

            'Iterate into the hashtable and get the fields
            For Each fldName In reqHashTable.Keys
                ' Spaces are stripped before the lookup, and Type.GetProperty matches names
                ' case-sensitively. "Bill Number" finds BillNumber, but "billnumber" finds
                ' nothing and ends in PropertyNotFoundException.
                reqPropertyInfo = reqType.GetProperty(Replace(fldName, " ", ""))
                ' GetProperty searches every public property of the runtime type. A key naming an
                ' inherited public property therefore gets a value too, not only the column
                ' properties declared here.
                If Not reqPropertyInfo Is Nothing Then
                    ' The value comes through the public getter. When IsAffected is True, the
                    ' getter's NoCurrentProductSaleInformationException reaches the caller
                    ' wrapped in a TargetInvocationException from reflection. The value
                    ' arrives boxed as the property's own type, for example a boxed Integer,
                    ' and is not converted to the type the caller had stored under that key.
                    PropertyTable(fldName) = reqPropertyInfo.GetValue(Me, Nothing)
                Else
                    ' The first unknown name stops the loop. Entries handled before it, in
                    ' Hashtable order, already hold their new values.
                    Throw New PropertyNotFoundException("Property Not Found : " + Replace(fldName, " ", "") + " in type Productsaleinformation", Replace(fldName, " ", ""), "Productsaleinformation")
                End If
            Next

        Catch exception As Exception
            ' Reflection errors, PropertyNotFoundException and any other failure all leave through
            ' here with their type unchanged.
            Throw exception
        End Try
    End Sub
#End Region

End Class
