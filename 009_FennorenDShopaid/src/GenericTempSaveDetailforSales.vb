Imports System

''' <summary>
''' Record for one row of TempSaveDetailforSales. Only derived types can be created, through the
''' Protected constructors. Serializable requires GenericWrapper and every field type to be
''' serializable as well; all fields here are primitives, String or DateTime.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericTempSaveDetailforSales
    Inherits GenericWrapper

#Region "Property Members"

    ''' <summary>
    ''' Every backing field starts at its type default and is written only by its own property's
    ''' setter or by SetFieldValuesToFieldMembers. Whichever of the two runs last decides what the
    ''' getter returns. Nothing else in this class reads or writes these fields.
    ''' </summary>
    Private m_SeriesTransID As Integer
    Private m_Terminalnumber As Integer
    Private m_Productcode As Integer
    Private m_Producttype As Integer
    Private m_Schedulecode As Integer
    ''' <summary>
    ''' Held as text, not as a numeric or list type. No splitting or parsing of its contents happens
    ''' anywhere in this class.
    ''' </summary>
    Private m_Productalternatecodes As String
    Private m_Billnumber As Integer
    Private m_BNumber As String
    Private m_SeriesName As String
    Private m_ID As Integer
    Private m_Transactiondate As DateTime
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
    ''' One of two Single fields; m_CST is the other, and every other fractional field is Double. An
    ''' expression that mixes it with a Double widens the result to Double, and the Single rounding
    ''' error is carried along into that result.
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
    Private m_Lastadjustmentdate As DateTime
    Private m_IsTaxInclusive As Boolean
    Private m_IsTaxBeforeDiscount As Boolean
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
    Private m_SaveTag As Integer
    Private m_ModificationCount As Integer
    Private m_LooseQuantity As Double
    Private m_DiscountStock As Double
    ''' <summary>
    ''' The only Byte field in the class, so its range is 0 to 255, unlike the Integer fields around
    ''' it.
    ''' </summary>
    Private m_AdjustmentId As Byte
    Private m_ReworkedSalePrice As Double
    Private m_IsDiscountAmount As Boolean
    Private m_FreeStockCheck As Boolean
    Private m_DiscountStockCheck As Boolean
    Private m_CostofSales As Double
    Private m_CSTCode As Integer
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
    Private m_OrderQty As Double


#End Region

#Region "Property Definitions"


    ''' <summary>
    ''' Integer. A null column leaves it at 0 on a fresh instance, so a 0 from the getter can mean
    ''' either a stored 0 or a skipped null. The setter never compares the new value with the
    ''' current one, so assigning the value already held still writes both the DirtyFields entry and
    ''' the AssignmentParams entry.
    ''' </summary>
    Public Property [SeriesTransID]() As Integer
        Get
            ' Case Else covers IsAffected = True. Reads are refused in that state as well as
            ' writes, so callers must check IsAffected before touching any property. Every
            ' property below follows this pattern.
            Select Case IsAffected
                Case False
                    ' Returns whichever write came last: the load in SetFieldValuesToFieldMembers
                    ' or a setter call. A load after a set overwrites the field but leaves
                    ' AssignmentParams holding the set value, because the load never touches
                    ' AssignmentParams.
                    Return m_SeriesTransID
                Case Else
                    ' A new exception is built with no arguments each time, so it does not say
                    ' which property was read.
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Integer)
            ' Same gate as the getter. When IsAffected is True, nothing below runs and no
            ' state changes.
            Select Case IsAffected
                Case False
                    ' Checked before anything is assigned, so a refused set leaves the field,
                    ' DirtyFields and AssignmentParams exactly as they were. The key is
                    ' "@param_" plus the property name and must match the key written to
                    ' AssignmentParams below. Every setter in this class keeps that pairing.
                    If ExpressionParams.ContainsKey("@param_SeriesTransID") Then Throw New ExpressionFoundException("SeriesTransID")
                    ' The field is updated before the change is recorded, so the getter
                    ' returns the new value straight away, before any save.
                    m_SeriesTransID = Value
                    ' Written by key, so setting the same property twice replaces its entry
                    ' instead of adding a second one. The key and the value are both the
                    ' property name.
                    DirtyFields("SeriesTransID") = "SeriesTransID"
                    ' The last value set wins: setting 5 and then 7 leaves 7 both here and in
                    ' m_SeriesTransID. No range check is made.
                    AssignmentParams("@param_SeriesTransID") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    Public Property [Terminalnumber]() As Integer
        Get
            Select Case IsAffected
                Case False
                    Return m_Terminalnumber
                Case Else
                    ' Raised for any IsAffected value other than False. No argument is passed, so
                    ' the caller gets no property name from it.
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Integer)
            Select Case IsAffected
                Case False
                    ' The exception receives the bare name "Terminalnumber", without the "@param_"
                    ' prefix that the lookup uses.
                    If ExpressionParams.ContainsKey("@param_Terminalnumber") Then Throw New ExpressionFoundException("Terminalnumber")
                    m_Terminalnumber = Value
                    DirtyFields("Terminalnumber") = "Terminalnumber"
                    AssignmentParams("@param_Terminalnumber") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Integer with no range check, so a zero or negative code is stored and recorded as given.
    ''' Setting Productcode changes nothing in Producttype, Batchcode or FreeProductCode; each of
    ''' these is its own field with its own entries.
    ''' </summary>
    Public Property [Productcode]() As Integer
        Get
            Select Case IsAffected
                Case False
                    Return m_Productcode
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Integer)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_Productcode") Then Throw New ExpressionFoundException("Productcode")
                    m_Productcode = Value
                    DirtyFields("Productcode") = "Productcode"
                    AssignmentParams("@param_Productcode") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Integer. If the reader returns this column as a Boolean, the Visual Basic conversion in the
    ''' load turns True into -1, not 1, and False into 0.
    ''' </summary>
    Public Property [Producttype]() As Integer
        Get
            Select Case IsAffected
                Case False
                    Return m_Producttype
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Integer)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_Producttype") Then Throw New ExpressionFoundException("Producttype")
                    m_Producttype = Value
                    DirtyFields("Producttype") = "Producttype"
                    AssignmentParams("@param_Producttype") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    Public Property [Schedulecode]() As Integer
        Get
            Select Case IsAffected
                Case False
                    Return m_Schedulecode
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Integer)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_Schedulecode") Then Throw New ExpressionFoundException("Schedulecode")
                    m_Schedulecode = Value
                    DirtyFields("Schedulecode") = "Schedulecode"
                    AssignmentParams("@param_Schedulecode") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' String, so the getter can return Nothing. That happens on a fresh instance when the column
    ''' was null, or after the setter was given Nothing. Calling a method on the result without
    ''' checking first then throws NullReferenceException.
    ''' </summary>
    Public Property [Productalternatecodes]() As String
        Get
            Select Case IsAffected
                Case False
                    Return m_Productalternatecodes
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As String)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_Productalternatecodes") Then Throw New ExpressionFoundException("Productalternatecodes")
                    m_Productalternatecodes = Value
                    DirtyFields("Productalternatecodes") = "Productalternatecodes"
                    ' Nothing is stored here as Nothing, and an empty string as an empty string.
                    ' The setter treats both like any other text, and the two stay distinct.
                    AssignmentParams("@param_Productalternatecodes") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Integer, whereas BNumber is a String. The two are loaded and set independently, and nothing
    ''' in this class derives one from the other or checks that they agree.
    ''' </summary>
    Public Property [Billnumber]() As Integer
        Get
            Select Case IsAffected
                Case False
                    Return m_Billnumber
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Integer)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_Billnumber") Then Throw New ExpressionFoundException("Billnumber")
                    m_Billnumber = Value
                    DirtyFields("Billnumber") = "Billnumber"
                    AssignmentParams("@param_Billnumber") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' String held exactly as given, including any leading zeros or spaces, because neither the
    ''' setter nor the load parses or trims it.
    ''' </summary>
    Public Property [BNumber]() As String
        Get
            Select Case IsAffected
                Case False
                    Return m_BNumber
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As String)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_BNumber") Then Throw New ExpressionFoundException("BNumber")
                    m_BNumber = Value
                    DirtyFields("BNumber") = "BNumber"
                    AssignmentParams("@param_BNumber") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' String with no length check in either the setter or the load. A value of any length is
    ''' stored in the field and in AssignmentParams.
    ''' </summary>
    Public Property [SeriesName]() As String
        Get
            Select Case IsAffected
                Case False
                    Return m_SeriesName
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As String)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_SeriesName") Then Throw New ExpressionFoundException("SeriesName")
                    m_SeriesName = Value
                    DirtyFields("SeriesName") = "SeriesName"
                    AssignmentParams("@param_SeriesName") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    Public Property [ID]() As Integer
        Get
            Select Case IsAffected
                Case False
                    Return m_ID
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Integer)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_ID") Then Throw New ExpressionFoundException("ID")
                    m_ID = Value
                    DirtyFields("ID") = "ID"
                    AssignmentParams("@param_ID") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' DateTime, kept separate from Transactiontime. The two are loaded and set independently and
    ''' are never combined here. The setter accepts DateTime.MinValue, so a default date can be
    ''' written back as if it were a real value.
    ''' </summary>
    Public Property [Transactiondate]() As DateTime
        Get
            Select Case IsAffected
                Case False
                    Return m_Transactiondate
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As DateTime)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_Transactiondate") Then Throw New ExpressionFoundException("Transactiondate")
                    m_Transactiondate = Value
                    DirtyFields("Transactiondate") = "Transactiondate"
                    ' The DateTime is stored with its Kind unchanged. No conversion to or from UTC
                    ' happens in this setter.
                    AssignmentParams("@param_Transactiondate") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Double with no sign or range check, so a negative quantity is stored as given. It is never
    ''' compared with Freequantity, ReturnQuantity or OrderQty anywhere in this class.
    ''' </summary>
    Public Property [Quantity]() As Double
        Get
            Select Case IsAffected
                Case False
                    Return m_Quantity
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Double)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_Quantity") Then Throw New ExpressionFoundException("Quantity")
                    m_Quantity = Value
                    DirtyFields("Quantity") = "Quantity"
                    ' Worked example: set Quantity to 2.5, then load a row whose Quantity column
                    ' is 4. The getter now returns 4, but this entry still holds 2.5, because the
                    ' load writes only the field.
                    AssignmentParams("@param_Quantity") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Integer, loaded and set on its own. Changing it does not reload Batchdescription, Expirydate
    ''' or any other field; they keep whatever they held.
    ''' </summary>
    Public Property [Batchcode]() As Integer
        Get
            Select Case IsAffected
                Case False
                    Return m_Batchcode
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Integer)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_Batchcode") Then Throw New ExpressionFoundException("Batchcode")
                    m_Batchcode = Value
                    DirtyFields("Batchcode") = "Batchcode"
                    AssignmentParams("@param_Batchcode") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' String. On a reused instance, a null column keeps the previous row's text, because the load
    ''' skips nulls instead of clearing them. A caller that reuses one object for several rows can
    ''' therefore see a description left over from an earlier row.
    ''' </summary>
    Public Property [Batchdescription]() As String
        Get
            Select Case IsAffected
                Case False
                    Return m_Batchdescription
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As String)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_Batchdescription") Then Throw New ExpressionFoundException("Batchdescription")
                    m_Batchdescription = Value
                    DirtyFields("Batchdescription") = "Batchdescription"
                    AssignmentParams("@param_Batchdescription") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' DateTime. Nothing here compares it with ManufacturingDate, so an expiry earlier than the
    ''' manufacturing date is stored without complaint.
    ''' </summary>
    Public Property [Expirydate]() As DateTime
        Get
            Select Case IsAffected
                Case False
                    Return m_Expirydate
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As DateTime)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_Expirydate") Then Throw New ExpressionFoundException("Expirydate")
                    m_Expirydate = Value
                    DirtyFields("Expirydate") = "Expirydate"
                    AssignmentParams("@param_Expirydate") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Integer. A value of 0 reads the same whether the column held 0 or was null on a fresh
    ''' instance, because the load skips nulls.
    ''' </summary>
    Public Property [Schemecode]() As Integer
        Get
            Select Case IsAffected
                Case False
                    Return m_Schemecode
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Integer)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_Schemecode") Then Throw New ExpressionFoundException("Schemecode")
                    m_Schemecode = Value
                    DirtyFields("Schemecode") = "Schemecode"
                    AssignmentParams("@param_Schemecode") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Double, independent of Quantity: setting one never adjusts the other. ReturnFreeQuantity is
    ''' not checked against it either.
    ''' </summary>
    Public Property [Freequantity]() As Double
        Get
            Select Case IsAffected
                Case False
                    Return m_Freequantity
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Double)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_Freequantity") Then Throw New ExpressionFoundException("Freequantity")
                    m_Freequantity = Value
                    DirtyFields("Freequantity") = "Freequantity"
                    AssignmentParams("@param_Freequantity") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Integer, set apart from Productcode and FreeBatchCode. Assigning it leaves those fields and
    ''' their AssignmentParams entries untouched.
    ''' </summary>
    Public Property [FreeProductCode]() As Integer
        Get
            Select Case IsAffected
                Case False
                    Return m_FreeProductCode
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Integer)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_FreeProductCode") Then Throw New ExpressionFoundException("FreeProductCode")
                    m_FreeProductCode = Value
                    DirtyFields("FreeProductCode") = "FreeProductCode"
                    AssignmentParams("@param_FreeProductCode") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Integer stored as given. No lookup ties it to FreeProductCode, so a free batch code can be
    ''' set while FreeProductCode still reads 0.
    ''' </summary>
    Public Property [FreeBatchCode]() As Integer
        Get
            Select Case IsAffected
                Case False
                    Return m_FreeBatchCode
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Integer)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_FreeBatchCode") Then Throw New ExpressionFoundException("FreeBatchCode")
                    m_FreeBatchCode = Value
                    DirtyFields("FreeBatchCode") = "FreeBatchCode"
                    AssignmentParams("@param_FreeBatchCode") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Integer code, separate from Salestaxcode, PurchaseTaxCode and CSTCode. Setting any one of
    ''' these four changes none of the others.
    ''' </summary>
    Public Property [Taxid]() As Integer
        Get
            Select Case IsAffected
                Case False
                    Return m_Taxid
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Integer)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_Taxid") Then Throw New ExpressionFoundException("Taxid")
                    m_Taxid = Value
                    DirtyFields("Taxid") = "Taxid"
                    AssignmentParams("@param_Taxid") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Double, held separately from DiscountPercentage and Otherdiscount. Setting it recomputes no
    ''' percentage, so after setting only Discountamount the other two keep their old values and
    ''' their old AssignmentParams entries, if any.
    ''' </summary>
    Public Property [Discountamount]() As Double
        Get
            Select Case IsAffected
                Case False
                    Return m_Discountamount
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Double)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_Discountamount") Then Throw New ExpressionFoundException("Discountamount")
                    m_Discountamount = Value
                    DirtyFields("Discountamount") = "Discountamount"
                    AssignmentParams("@param_Discountamount") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Double, stored as given. This class computes no tax: Taxamount is not derived from Rate,
    ''' Quantity or any tax code, and IsTaxInclusive has no effect on it here.
    ''' </summary>
    Public Property [Taxamount]() As Double
        Get
            Select Case IsAffected
                Case False
                    Return m_Taxamount
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Double)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_Taxamount") Then Throw New ExpressionFoundException("Taxamount")
                    m_Taxamount = Value
                    DirtyFields("Taxamount") = "Taxamount"
                    AssignmentParams("@param_Taxamount") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Double. It is not recomputed when Quantity, Rate or Discountamount change. A caller who
    ''' updates those must also set Transactionamount if it is meant to follow them.
    ''' </summary>
    Public Property [Transactionamount]() As Double
        Get
            Select Case IsAffected
                Case False
                    Return m_Transactionamount
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Double)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_Transactionamount") Then Throw New ExpressionFoundException("Transactionamount")
                    m_Transactionamount = Value
                    DirtyFields("Transactionamount") = "Transactionamount"
                    AssignmentParams("@param_Transactionamount") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Double. Double.NaN and infinities pass the setter unchecked. A stored NaN then fails every
    ''' equality test, since NaN = NaN is False, including a comparison with itself.
    ''' </summary>
    Public Property [Itemcost]() As Double
        Get
            Select Case IsAffected
                Case False
                    Return m_Itemcost
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Double)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_Itemcost") Then Throw New ExpressionFoundException("Itemcost")
                    m_Itemcost = Value
                    DirtyFields("Itemcost") = "Itemcost"
                    AssignmentParams("@param_Itemcost") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Integer. Any value, including negatives, is accepted, because no set of allowed values is
    ''' enforced in this class.
    ''' </summary>
    Public Property [Transactionvalidity]() As Integer
        Get
            Select Case IsAffected
                Case False
                    Return m_Transactionvalidity
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Integer)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_Transactionvalidity") Then Throw New ExpressionFoundException("Transactionvalidity")
                    m_Transactionvalidity = Value
                    DirtyFields("Transactionvalidity") = "Transactionvalidity"
                    AssignmentParams("@param_Transactionvalidity") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' DateTime, kept apart from Transactiondate. Both hold a full date and time, and nothing here
    ''' strips the date part from one or the time part from the other.
    ''' </summary>
    Public Property [Transactiontime]() As DateTime
        Get
            Select Case IsAffected
                Case False
                    Return m_Transactiontime
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As DateTime)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_Transactiontime") Then Throw New ExpressionFoundException("Transactiontime")
                    m_Transactiontime = Value
                    DirtyFields("Transactiontime") = "Transactiontime"
                    AssignmentParams("@param_Transactiontime") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Integer, held apart from AdjustmentMode (a String) and AdjustmentId (a Byte). The three are
    ''' loaded and set independently, and no combination is rejected.
    ''' </summary>
    Public Property [Adjustmenttype]() As Integer
        Get
            Select Case IsAffected
                Case False
                    Return m_Adjustmenttype
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Integer)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_Adjustmenttype") Then Throw New ExpressionFoundException("Adjustmenttype")
                    m_Adjustmenttype = Value
                    DirtyFields("Adjustmenttype") = "Adjustmenttype"
                    AssignmentParams("@param_Adjustmenttype") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' String with no length check. An empty string and Nothing are stored as distinct values in
    ''' both the field and AssignmentParams.
    ''' </summary>
    Public Property [Remarks]() As String
        Get
            Select Case IsAffected
                Case False
                    Return m_Remarks
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As String)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_Remarks") Then Throw New ExpressionFoundException("Remarks")
                    m_Remarks = Value
                    DirtyFields("Remarks") = "Remarks"
                    AssignmentParams("@param_Remarks") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Double, separate from MRPTotal and ReworkedMRP. MRPTotal is not computed from MRP and
    ''' Quantity here: setting MRP to 10 with Quantity 3 leaves MRPTotal at whatever it held, not
    ''' 30.
    ''' </summary>
    Public Property [MRP]() As Double
        Get
            Select Case IsAffected
                Case False
                    Return m_MRP
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Double)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_MRP") Then Throw New ExpressionFoundException("MRP")
                    m_MRP = Value
                    DirtyFields("MRP") = "MRP"
                    AssignmentParams("@param_MRP") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Double, stored exactly as set or loaded. No total is summed in this class, so keeping it
    ''' consistent with other fields is the caller's job.
    ''' </summary>
    Public Property [MRPTotal]() As Double
        Get
            Select Case IsAffected
                Case False
                    Return m_MRPTotal
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Double)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_MRPTotal") Then Throw New ExpressionFoundException("MRPTotal")
                    m_MRPTotal = Value
                    DirtyFields("MRPTotal") = "MRPTotal"
                    AssignmentParams("@param_MRPTotal") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Integer rather than Boolean, so values other than 0 and 1 are stored as given. No check
    ''' limits it to a flag-like range.
    ''' </summary>
    Public Property [Discounteligible]() As Integer
        Get
            Select Case IsAffected
                Case False
                    Return m_Discounteligible
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Integer)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_Discounteligible") Then Throw New ExpressionFoundException("Discounteligible")
                    m_Discounteligible = Value
                    DirtyFields("Discounteligible") = "Discounteligible"
                    AssignmentParams("@param_Discounteligible") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Double, separate from UnitRate, BulkRate, SalePrice and ReworkedSalePrice. Setting Rate
    ''' leaves all of those fields and their entries unchanged.
    ''' </summary>
    Public Property [Rate]() As Double
        Get
            Select Case IsAffected
                Case False
                    Return m_Rate
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Double)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_Rate") Then Throw New ExpressionFoundException("Rate")
                    m_Rate = Value
                    DirtyFields("Rate") = "Rate"
                    AssignmentParams("@param_Rate") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Integer. The load looks up the literal "Locationid", so renaming the column makes the whole
    ''' load fail with IndexOutOfRangeException at this point.
    ''' </summary>
    Public Property [Locationid]() As Integer
        Get
            Select Case IsAffected
                Case False
                    Return m_Locationid
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Integer)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_Locationid") Then Throw New ExpressionFoundException("Locationid")
                    m_Locationid = Value
                    DirtyFields("Locationid") = "Locationid"
                    AssignmentParams("@param_Locationid") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Double, independent of Saleunit and ConversionFactor. This class does no arithmetic between
    ''' Purchaseunit, Saleunit and ConversionFactor.
    ''' </summary>
    Public Property [Purchaseunit]() As Double
        Get
            Select Case IsAffected
                Case False
                    Return m_Purchaseunit
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Double)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_Purchaseunit") Then Throw New ExpressionFoundException("Purchaseunit")
                    m_Purchaseunit = Value
                    DirtyFields("Purchaseunit") = "Purchaseunit"
                    AssignmentParams("@param_Purchaseunit") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Double. The setter and the load both accept 0. Code that divides a Double by it gets
    ''' Infinity, or NaN for 0 divided by 0, rather than an exception.
    ''' </summary>
    Public Property [Saleunit]() As Double
        Get
            Select Case IsAffected
                Case False
                    Return m_Saleunit
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Double)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_Saleunit") Then Throw New ExpressionFoundException("Saleunit")
                    m_Saleunit = Value
                    DirtyFields("Saleunit") = "Saleunit"
                    AssignmentParams("@param_Saleunit") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' String held as free text. No format is checked on set or on load.
    ''' </summary>
    Public Property [Dosageinfo]() As String
        Get
            Select Case IsAffected
                Case False
                    Return m_Dosageinfo
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As String)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_Dosageinfo") Then Throw New ExpressionFoundException("Dosageinfo")
                    m_Dosageinfo = Value
                    DirtyFields("Dosageinfo") = "Dosageinfo"
                    AssignmentParams("@param_Dosageinfo") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Double with no sign check. It is not subtracted from Quantity or from any other figure in
    ''' this class.
    ''' </summary>
    Public Property [Wastage]() As Double
        Get
            Select Case IsAffected
                Case False
                    Return m_Wastage
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Double)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_Wastage") Then Throw New ExpressionFoundException("Wastage")
                    m_Wastage = Value
                    DirtyFields("Wastage") = "Wastage"
                    AssignmentParams("@param_Wastage") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Double, stored as given and not linked to Quantity or LooseQuantity here.
    ''' </summary>
    Public Property [Repackqty]() As Double
        Get
            Select Case IsAffected
                Case False
                    Return m_Repackqty
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Double)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_Repackqty") Then Throw New ExpressionFoundException("Repackqty")
                    m_Repackqty = Value
                    DirtyFields("Repackqty") = "Repackqty"
                    AssignmentParams("@param_Repackqty") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Single, not Double. A caller's Double is narrowed before it reaches the setter, keeping
    ''' about seven significant digits: 123456.789 arrives as 123456.7890625.
    ''' </summary>
    Public Property [Cashdiscount]() As Single
        Get
            Select Case IsAffected
                Case False
                    Return m_Cashdiscount
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Single)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_Cashdiscount") Then Throw New ExpressionFoundException("Cashdiscount")
                    m_Cashdiscount = Value
                    DirtyFields("Cashdiscount") = "Cashdiscount"
                    ' The boxed Single goes into AssignmentParams, so whatever reads the entry
                    ' later receives a Single, not a Double.
                    AssignmentParams("@param_Cashdiscount") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Integer code. Nothing is looked up or validated on set, so a code with no matching row
    ''' anywhere else is stored as given.
    ''' </summary>
    Public Property [Salestaxcode]() As Integer
        Get
            Select Case IsAffected
                Case False
                    Return m_Salestaxcode
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Integer)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_Salestaxcode") Then Throw New ExpressionFoundException("Salestaxcode")
                    m_Salestaxcode = Value
                    DirtyFields("Salestaxcode") = "Salestaxcode"
                    AssignmentParams("@param_Salestaxcode") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    Public Property [PurchaseTaxCode]() As Integer
        Get
            Select Case IsAffected
                Case False
                    Return m_PurchaseTaxCode
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Integer)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_PurchaseTaxCode") Then Throw New ExpressionFoundException("PurchaseTaxCode")
                    m_PurchaseTaxCode = Value
                    DirtyFields("PurchaseTaxCode") = "PurchaseTaxCode"
                    AssignmentParams("@param_PurchaseTaxCode") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Single, like Cashdiscount, and held apart from CSTCode, which is an Integer. Setting one
    ''' never changes the other.
    ''' </summary>
    Public Property [CST]() As Single
        Get
            Select Case IsAffected
                Case False
                    Return m_CST
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Single)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_CST") Then Throw New ExpressionFoundException("CST")
                    m_CST = Value
                    DirtyFields("CST") = "CST"
                    AssignmentParams("@param_CST") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' String stored as given. The setter never fills it in by itself, so it stays Nothing on a
    ''' fresh instance unless it is loaded or set.
    ''' </summary>
    Public Property [Username]() As String
        Get
            Select Case IsAffected
                Case False
                    Return m_Username
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As String)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_Username") Then Throw New ExpressionFoundException("Username")
                    m_Username = Value
                    DirtyFields("Username") = "Username"
                    AssignmentParams("@param_Username") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Double, kept apart from Surchargeaftertax. Neither is derived from Taxamount here, and the
    ''' setter accepts any value, including negatives.
    ''' </summary>
    Public Property [Surchargebeforetax]() As Double
        Get
            Select Case IsAffected
                Case False
                    Return m_Surchargebeforetax
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Double)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_Surchargebeforetax") Then Throw New ExpressionFoundException("Surchargebeforetax")
                    m_Surchargebeforetax = Value
                    DirtyFields("Surchargebeforetax") = "Surchargebeforetax"
                    AssignmentParams("@param_Surchargebeforetax") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    Public Property [Surchargeaftertax]() As Double
        Get
            Select Case IsAffected
                Case False
                    Return m_Surchargeaftertax
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Double)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_Surchargeaftertax") Then Throw New ExpressionFoundException("Surchargeaftertax")
                    m_Surchargeaftertax = Value
                    DirtyFields("Surchargeaftertax") = "Surchargeaftertax"
                    AssignmentParams("@param_Surchargeaftertax") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Double loaded from column "Rstamt" and stored as given, with no derivation in this class.
    ''' </summary>
    Public Property [Rstamt]() As Double
        Get
            Select Case IsAffected
                Case False
                    Return m_Rstamt
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Double)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_Rstamt") Then Throw New ExpressionFoundException("Rstamt")
                    m_Rstamt = Value
                    DirtyFields("Rstamt") = "Rstamt"
                    AssignmentParams("@param_Rstamt") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Double, not computed from MRP or Taxamount. Each of the three is set on its own.
    ''' </summary>
    Public Property [TaxonMRP]() As Double
        Get
            Select Case IsAffected
                Case False
                    Return m_TaxonMRP
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Double)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_TaxonMRP") Then Throw New ExpressionFoundException("TaxonMRP")
                    m_TaxonMRP = Value
                    DirtyFields("TaxonMRP") = "TaxonMRP"
                    AssignmentParams("@param_TaxonMRP") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Double, handled like every other Double here: no range check is made, and a null column
    ''' keeps the previous value.
    ''' </summary>
    Public Property [Tngstamount]() As Double
        Get
            Select Case IsAffected
                Case False
                    Return m_Tngstamount
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Double)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_Tngstamount") Then Throw New ExpressionFoundException("Tngstamount")
                    m_Tngstamount = Value
                    DirtyFields("Tngstamount") = "Tngstamount"
                    AssignmentParams("@param_Tngstamount") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    Public Property [SconST]() As Double
        Get
            Select Case IsAffected
                Case False
                    Return m_SconST
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Double)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_SconST") Then Throw New ExpressionFoundException("SconST")
                    m_SconST = Value
                    DirtyFields("SconST") = "SconST"
                    AssignmentParams("@param_SconST") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Integer with no range check. Any Integer, including 0 and negatives, is stored and recorded.
    ''' </summary>
    Public Property [PriceLevel]() As Integer
        Get
            Select Case IsAffected
                Case False
                    Return m_PriceLevel
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Integer)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_PriceLevel") Then Throw New ExpressionFoundException("PriceLevel")
                    m_PriceLevel = Value
                    DirtyFields("PriceLevel") = "PriceLevel"
                    AssignmentParams("@param_PriceLevel") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Integer, separate from Schemecode. Both are plain codes here with no lookup behind them.
    ''' </summary>
    Public Property [Billpromotioncode]() As Integer
        Get
            Select Case IsAffected
                Case False
                    Return m_Billpromotioncode
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Integer)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_Billpromotioncode") Then Throw New ExpressionFoundException("Billpromotioncode")
                    m_Billpromotioncode = Value
                    DirtyFields("Billpromotioncode") = "Billpromotioncode"
                    AssignmentParams("@param_Billpromotioncode") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Double. This class does not add it to Discountamount or Cashdiscount; each discount field is
    ''' stored on its own.
    ''' </summary>
    Public Property [Otherdiscount]() As Double
        Get
            Select Case IsAffected
                Case False
                    Return m_Otherdiscount
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Double)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_Otherdiscount") Then Throw New ExpressionFoundException("Otherdiscount")
                    m_Otherdiscount = Value
                    DirtyFields("Otherdiscount") = "Otherdiscount"
                    AssignmentParams("@param_Otherdiscount") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' DateTime, not updated automatically when any other field changes. Adjustmenttype,
    ''' AdjustmentMode and AdjustmentId can all be set while this field keeps its old value.
    ''' </summary>
    Public Property [Lastadjustmentdate]() As DateTime
        Get
            Select Case IsAffected
                Case False
                    Return m_Lastadjustmentdate
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As DateTime)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_Lastadjustmentdate") Then Throw New ExpressionFoundException("Lastadjustmentdate")
                    m_Lastadjustmentdate = Value
                    DirtyFields("Lastadjustmentdate") = "Lastadjustmentdate"
                    AssignmentParams("@param_Lastadjustmentdate") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Boolean. A null column leaves it False on a fresh instance, so False cannot tell a stored
    ''' false from a missing value. Changing it recalculates no amount here.
    ''' </summary>
    Public Property [IsTaxInclusive]() As Boolean
        Get
            Select Case IsAffected
                Case False
                    Return m_IsTaxInclusive
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Boolean)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_IsTaxInclusive") Then Throw New ExpressionFoundException("IsTaxInclusive")
                    m_IsTaxInclusive = Value
                    DirtyFields("IsTaxInclusive") = "IsTaxInclusive"
                    AssignmentParams("@param_IsTaxInclusive") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Boolean, independent of IsTaxInclusive. All four combinations of the two can be set and are
    ''' stored as given.
    ''' </summary>
    Public Property [IsTaxBeforeDiscount]() As Boolean
        Get
            Select Case IsAffected
                Case False
                    Return m_IsTaxBeforeDiscount
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Boolean)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_IsTaxBeforeDiscount") Then Throw New ExpressionFoundException("IsTaxBeforeDiscount")
                    m_IsTaxBeforeDiscount = Value
                    DirtyFields("IsTaxBeforeDiscount") = "IsTaxBeforeDiscount"
                    AssignmentParams("@param_IsTaxBeforeDiscount") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' String, not a number, so arithmetic needs an explicit conversion by the caller, and that
    ''' conversion fails on text that does not parse. The load turns a numeric column into its text
    ''' form.
    ''' </summary>
    Public Property [ConversionFactor]() As String
        Get
            Select Case IsAffected
                Case False
                    Return m_ConversionFactor
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As String)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_ConversionFactor") Then Throw New ExpressionFoundException("ConversionFactor")
                    m_ConversionFactor = Value
                    DirtyFields("ConversionFactor") = "ConversionFactor"
                    ' Stored as the String given, not as a number, so "1.5" and "1.50" are
                    ' different values in both the field and AssignmentParams.
                    AssignmentParams("@param_ConversionFactor") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Boolean stored as given. Whichever way it is set, this class changes no other field.
    ''' </summary>
    Public Property [StockNotAffected]() As Boolean
        Get
            Select Case IsAffected
                Case False
                    Return m_StockNotAffected
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Boolean)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_StockNotAffected") Then Throw New ExpressionFoundException("StockNotAffected")
                    m_StockNotAffected = Value
                    DirtyFields("StockNotAffected") = "StockNotAffected"
                    AssignmentParams("@param_StockNotAffected") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' String, while Adjustmenttype is an Integer. The two are never checked against each other.
    ''' </summary>
    Public Property [AdjustmentMode]() As String
        Get
            Select Case IsAffected
                Case False
                    Return m_AdjustmentMode
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As String)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_AdjustmentMode") Then Throw New ExpressionFoundException("AdjustmentMode")
                    m_AdjustmentMode = Value
                    DirtyFields("AdjustmentMode") = "AdjustmentMode"
                    AssignmentParams("@param_AdjustmentMode") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' String, separate from RefBillNumber. Both are set and loaded independently.
    ''' </summary>
    Public Property [ReferenceNumber]() As String
        Get
            Select Case IsAffected
                Case False
                    Return m_ReferenceNumber
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As String)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_ReferenceNumber") Then Throw New ExpressionFoundException("ReferenceNumber")
                    m_ReferenceNumber = Value
                    DirtyFields("ReferenceNumber") = "ReferenceNumber"
                    AssignmentParams("@param_ReferenceNumber") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' DateTime, separate from RefBillDate, and not compared with Transactiondate or any other date
    ''' here.
    ''' </summary>
    Public Property [ReferenceDate]() As DateTime
        Get
            Select Case IsAffected
                Case False
                    Return m_ReferenceDate
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As DateTime)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_ReferenceDate") Then Throw New ExpressionFoundException("ReferenceDate")
                    m_ReferenceDate = Value
                    DirtyFields("ReferenceDate") = "ReferenceDate"
                    AssignmentParams("@param_ReferenceDate") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Boolean that this class never sets by itself. It changes only through the setter or a load.
    ''' </summary>
    Public Property [IsStatisticsUpdated]() As Boolean
        Get
            Select Case IsAffected
                Case False
                    Return m_IsStatisticsUpdated
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Boolean)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_IsStatisticsUpdated") Then Throw New ExpressionFoundException("IsStatisticsUpdated")
                    m_IsStatisticsUpdated = Value
                    DirtyFields("IsStatisticsUpdated") = "IsStatisticsUpdated"
                    AssignmentParams("@param_IsStatisticsUpdated") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Double. Neither BulkRate nor BulkQuantity is derived from the other, and nothing here
    ''' switches Rate to BulkRate when some quantity is reached.
    ''' </summary>
    Public Property [BulkRate]() As Double
        Get
            Select Case IsAffected
                Case False
                    Return m_BulkRate
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Double)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_BulkRate") Then Throw New ExpressionFoundException("BulkRate")
                    m_BulkRate = Value
                    DirtyFields("BulkRate") = "BulkRate"
                    AssignmentParams("@param_BulkRate") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Double, stored as given and not compared with Quantity here.
    ''' </summary>
    Public Property [BulkQuantity]() As Double
        Get
            Select Case IsAffected
                Case False
                    Return m_BulkQuantity
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Double)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_BulkQuantity") Then Throw New ExpressionFoundException("BulkQuantity")
                    m_BulkQuantity = Value
                    DirtyFields("BulkQuantity") = "BulkQuantity"
                    AssignmentParams("@param_BulkQuantity") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Double, separate from Itemcost and CostofSales. None of the three is computed from another
    ''' in this class.
    ''' </summary>
    Public Property [PurchasePrice]() As Double
        Get
            Select Case IsAffected
                Case False
                    Return m_PurchasePrice
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Double)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_PurchasePrice") Then Throw New ExpressionFoundException("PurchasePrice")
                    m_PurchasePrice = Value
                    DirtyFields("PurchasePrice") = "PurchasePrice"
                    AssignmentParams("@param_PurchasePrice") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Double stored as given. No relation to SalePrice or MRP is enforced here.
    ''' </summary>
    Public Property [RetailerPrice]() As Double
        Get
            Select Case IsAffected
                Case False
                    Return m_RetailerPrice
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Double)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_RetailerPrice") Then Throw New ExpressionFoundException("RetailerPrice")
                    m_RetailerPrice = Value
                    DirtyFields("RetailerPrice") = "RetailerPrice"
                    AssignmentParams("@param_RetailerPrice") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Double, not derived here from Rate, Saleunit or Purchaseunit.
    ''' </summary>
    Public Property [UnitRate]() As Double
        Get
            Select Case IsAffected
                Case False
                    Return m_UnitRate
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Double)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_UnitRate") Then Throw New ExpressionFoundException("UnitRate")
                    m_UnitRate = Value
                    DirtyFields("UnitRate") = "UnitRate"
                    AssignmentParams("@param_UnitRate") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' DateTime. A null column leaves DateTime.MinValue on a fresh instance. The setter accepts any
    ''' date, including one later than Expirydate.
    ''' </summary>
    Public Property [ManufacturingDate]() As DateTime
        Get
            Select Case IsAffected
                Case False
                    Return m_ManufacturingDate
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As DateTime)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_ManufacturingDate") Then Throw New ExpressionFoundException("ManufacturingDate")
                    m_ManufacturingDate = Value
                    DirtyFields("ManufacturingDate") = "ManufacturingDate"
                    AssignmentParams("@param_ManufacturingDate") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Integer, separate from FreeGroupID4Printing. Setting one never changes the other.
    ''' </summary>
    Public Property [FreeProductGroupID]() As Integer
        Get
            Select Case IsAffected
                Case False
                    Return m_FreeProductGroupID
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Integer)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_FreeProductGroupID") Then Throw New ExpressionFoundException("FreeProductGroupID")
                    m_FreeProductGroupID = Value
                    DirtyFields("FreeProductGroupID") = "FreeProductGroupID"
                    AssignmentParams("@param_FreeProductGroupID") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Integer, not Boolean, unlike FreeRow. Any Integer value is stored and recorded as given.
    ''' </summary>
    Public Property [FreeTag]() As Integer
        Get
            Select Case IsAffected
                Case False
                    Return m_FreeTag
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Integer)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_FreeTag") Then Throw New ExpressionFoundException("FreeTag")
                    m_FreeTag = Value
                    DirtyFields("FreeTag") = "FreeTag"
                    AssignmentParams("@param_FreeTag") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Double, not computed here from Freequantity or any tax field.
    ''' </summary>
    Public Property [FreeVatAmount]() As Double
        Get
            Select Case IsAffected
                Case False
                    Return m_FreeVatAmount
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Double)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_FreeVatAmount") Then Throw New ExpressionFoundException("FreeVatAmount")
                    m_FreeVatAmount = Value
                    DirtyFields("FreeVatAmount") = "FreeVatAmount"
                    AssignmentParams("@param_FreeVatAmount") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Double, distinct from ReworkedSalePrice. Setting SalePrice leaves the reworked value and its
    ''' AssignmentParams entry as they were.
    ''' </summary>
    Public Property [SalePrice]() As Double
        Get
            Select Case IsAffected
                Case False
                    Return m_SalePrice
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Double)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_SalePrice") Then Throw New ExpressionFoundException("SalePrice")
                    m_SalePrice = Value
                    DirtyFields("SalePrice") = "SalePrice"
                    AssignmentParams("@param_SalePrice") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Double with no range check, so 150 or -5 is stored as given. Setting 10 while Rate is 200
    ''' leaves Discountamount unchanged, because this class does no discount arithmetic.
    ''' </summary>
    Public Property [DiscountPercentage]() As Double
        Get
            Select Case IsAffected
                Case False
                    Return m_DiscountPercentage
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Double)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_DiscountPercentage") Then Throw New ExpressionFoundException("DiscountPercentage")
                    m_DiscountPercentage = Value
                    DirtyFields("DiscountPercentage") = "DiscountPercentage"
                    AssignmentParams("@param_DiscountPercentage") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Double, not computed here from PurchasePrice and SalePrice. It holds exactly what was last
    ''' set or loaded.
    ''' </summary>
    Public Property [MarginPercentage]() As Double
        Get
            Select Case IsAffected
                Case False
                    Return m_MarginPercentage
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Double)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_MarginPercentage") Then Throw New ExpressionFoundException("MarginPercentage")
                    m_MarginPercentage = Value
                    DirtyFields("MarginPercentage") = "MarginPercentage"
                    AssignmentParams("@param_MarginPercentage") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Double stored as given. It is not added into Taxamount or Transactionamount in this class.
    ''' </summary>
    Public Property [ExciseDuty]() As Double
        Get
            Select Case IsAffected
                Case False
                    Return m_ExciseDuty
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Double)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_ExciseDuty") Then Throw New ExpressionFoundException("ExciseDuty")
                    m_ExciseDuty = Value
                    DirtyFields("ExciseDuty") = "ExciseDuty"
                    AssignmentParams("@param_ExciseDuty") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' String, unlike most codes here, which are Integer. Because it is stored as text, "007" and
    ''' "7" count as different values.
    ''' </summary>
    Public Property [ManufacturerCode]() As String
        Get
            Select Case IsAffected
                Case False
                    Return m_ManufacturerCode
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As String)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_ManufacturerCode") Then Throw New ExpressionFoundException("ManufacturerCode")
                    m_ManufacturerCode = Value
                    DirtyFields("ManufacturerCode") = "ManufacturerCode"
                    AssignmentParams("@param_ManufacturerCode") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' String held as given. It is not checked against ManufacturerCode or any other field.
    ''' </summary>
    Public Property [DivisionCode]() As String
        Get
            Select Case IsAffected
                Case False
                    Return m_DivisionCode
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As String)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_DivisionCode") Then Throw New ExpressionFoundException("DivisionCode")
                    m_DivisionCode = Value
                    DirtyFields("DivisionCode") = "DivisionCode"
                    AssignmentParams("@param_DivisionCode") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Integer that this class never changes by itself. Only the setter or a load writes it here.
    ''' </summary>
    Public Property [SaveTag]() As Integer
        Get
            Select Case IsAffected
                Case False
                    Return m_SaveTag
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Integer)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_SaveTag") Then Throw New ExpressionFoundException("SaveTag")
                    m_SaveTag = Value
                    DirtyFields("SaveTag") = "SaveTag"
                    AssignmentParams("@param_SaveTag") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Integer that nothing in this class increments. Setting any other property leaves it as it
    ''' was, so a caller who wants it raised must read it and assign the next value, for example
    ''' read 3 and set 4.
    ''' </summary>
    Public Property [ModificationCount]() As Integer
        Get
            Select Case IsAffected
                Case False
                    Return m_ModificationCount
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Integer)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_ModificationCount") Then Throw New ExpressionFoundException("ModificationCount")
                    m_ModificationCount = Value
                    DirtyFields("ModificationCount") = "ModificationCount"
                    AssignmentParams("@param_ModificationCount") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Double, stored as given. It is not added to Quantity or checked against ConversionFactor
    ''' here.
    ''' </summary>
    Public Property [LooseQuantity]() As Double
        Get
            Select Case IsAffected
                Case False
                    Return m_LooseQuantity
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Double)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_LooseQuantity") Then Throw New ExpressionFoundException("LooseQuantity")
                    m_LooseQuantity = Value
                    DirtyFields("LooseQuantity") = "LooseQuantity"
                    AssignmentParams("@param_LooseQuantity") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Double, separate from DiscountStockCheck, which is a Boolean. Setting the flag does not
    ''' change this amount, and setting the amount does not change the flag.
    ''' </summary>
    Public Property [DiscountStock]() As Double
        Get
            Select Case IsAffected
                Case False
                    Return m_DiscountStock
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Double)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_DiscountStock") Then Throw New ExpressionFoundException("DiscountStock")
                    m_DiscountStock = Value
                    DirtyFields("DiscountStock") = "DiscountStock"
                    AssignmentParams("@param_DiscountStock") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Byte, so only 0 to 255 reach the setter. A caller holding an Integer such as 300 must
    ''' convert it first, and under the default overflow checking that conversion throws
    ''' OverflowException before this setter runs.
    ''' </summary>
    Public Property [AdjustmentId]() As Byte
        Get
            Select Case IsAffected
                Case False
                    Return m_AdjustmentId
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Byte)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_AdjustmentId") Then Throw New ExpressionFoundException("AdjustmentId")
                    m_AdjustmentId = Value
                    DirtyFields("AdjustmentId") = "AdjustmentId"
                    ' The value is boxed as a Byte here, so AssignmentParams holds a Byte rather
                    ' than an Integer.
                    AssignmentParams("@param_AdjustmentId") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Double, kept apart from SalePrice. The load fills each from its own column, and neither
    ''' falls back to the other when its column is null.
    ''' </summary>
    Public Property [ReworkedSalePrice]() As Double
        Get
            Select Case IsAffected
                Case False
                    Return m_ReworkedSalePrice
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Double)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_ReworkedSalePrice") Then Throw New ExpressionFoundException("ReworkedSalePrice")
                    m_ReworkedSalePrice = Value
                    DirtyFields("ReworkedSalePrice") = "ReworkedSalePrice"
                    AssignmentParams("@param_ReworkedSalePrice") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Boolean stored as given. This class never uses its value to choose between Discountamount
    ''' and DiscountPercentage.
    ''' </summary>
    Public Property [IsDiscountAmount]() As Boolean
        Get
            Select Case IsAffected
                Case False
                    Return m_IsDiscountAmount
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Boolean)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_IsDiscountAmount") Then Throw New ExpressionFoundException("IsDiscountAmount")
                    m_IsDiscountAmount = Value
                    DirtyFields("IsDiscountAmount") = "IsDiscountAmount"
                    AssignmentParams("@param_IsDiscountAmount") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Boolean with no effect inside this class. Freequantity is stored whether this flag is True
    ''' or False.
    ''' </summary>
    Public Property [FreeStockCheck]() As Boolean
        Get
            Select Case IsAffected
                Case False
                    Return m_FreeStockCheck
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Boolean)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_FreeStockCheck") Then Throw New ExpressionFoundException("FreeStockCheck")
                    m_FreeStockCheck = Value
                    DirtyFields("FreeStockCheck") = "FreeStockCheck"
                    AssignmentParams("@param_FreeStockCheck") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Boolean. Like FreeStockCheck, it is only stored and recorded, and no check runs on it here.
    ''' </summary>
    Public Property [DiscountStockCheck]() As Boolean
        Get
            Select Case IsAffected
                Case False
                    Return m_DiscountStockCheck
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Boolean)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_DiscountStockCheck") Then Throw New ExpressionFoundException("DiscountStockCheck")
                    m_DiscountStockCheck = Value
                    DirtyFields("DiscountStockCheck") = "DiscountStockCheck"
                    AssignmentParams("@param_DiscountStockCheck") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Double, not computed here from Itemcost and Quantity. It holds what was last set or loaded.
    ''' </summary>
    Public Property [CostofSales]() As Double
        Get
            Select Case IsAffected
                Case False
                    Return m_CostofSales
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Double)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_CostofSales") Then Throw New ExpressionFoundException("CostofSales")
                    m_CostofSales = Value
                    DirtyFields("CostofSales") = "CostofSales"
                    AssignmentParams("@param_CostofSales") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Integer code kept beside the Single CST. Setting one never updates the other.
    ''' </summary>
    Public Property [CSTCode]() As Integer
        Get
            Select Case IsAffected
                Case False
                    Return m_CSTCode
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Integer)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_CSTCode") Then Throw New ExpressionFoundException("CSTCode")
                    m_CSTCode = Value
                    DirtyFields("CSTCode") = "CSTCode"
                    AssignmentParams("@param_CSTCode") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Integer, writable like any other field. Nothing here assigns it automatically or keeps it
    ''' unique across instances.
    ''' </summary>
    Public Property [TempID]() As Integer
        Get
            Select Case IsAffected
                Case False
                    Return m_TempID
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Integer)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_TempID") Then Throw New ExpressionFoundException("TempID")
                    m_TempID = Value
                    DirtyFields("TempID") = "TempID"
                    AssignmentParams("@param_TempID") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Boolean. Setting it to False does not fill BatchLockReleasedDate or BatchLockReleasedUser;
    ''' those must be set separately if they are wanted.
    ''' </summary>
    Public Property [IsBatchLocked]() As Boolean
        Get
            Select Case IsAffected
                Case False
                    Return m_IsBatchLocked
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Boolean)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_IsBatchLocked") Then Throw New ExpressionFoundException("IsBatchLocked")
                    m_IsBatchLocked = Value
                    DirtyFields("IsBatchLocked") = "IsBatchLocked"
                    AssignmentParams("@param_IsBatchLocked") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' DateTime. It reads DateTime.MinValue on a fresh instance when the column was null, and
    ''' callers cannot tell that apart from a stored minimum date.
    ''' </summary>
    Public Property [BatchLockReleasedDate]() As DateTime
        Get
            Select Case IsAffected
                Case False
                    Return m_BatchLockReleasedDate
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As DateTime)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_BatchLockReleasedDate") Then Throw New ExpressionFoundException("BatchLockReleasedDate")
                    m_BatchLockReleasedDate = Value
                    DirtyFields("BatchLockReleasedDate") = "BatchLockReleasedDate"
                    AssignmentParams("@param_BatchLockReleasedDate") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' String, separate from Username. Setting one does not copy its value into the other.
    ''' </summary>
    Public Property [BatchLockReleasedUser]() As String
        Get
            Select Case IsAffected
                Case False
                    Return m_BatchLockReleasedUser
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As String)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_BatchLockReleasedUser") Then Throw New ExpressionFoundException("BatchLockReleasedUser")
                    m_BatchLockReleasedUser = Value
                    DirtyFields("BatchLockReleasedUser") = "BatchLockReleasedUser"
                    AssignmentParams("@param_BatchLockReleasedUser") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    Public Property [FreeGroupID4Printing]() As Integer
        Get
            Select Case IsAffected
                Case False
                    Return m_FreeGroupID4Printing
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Integer)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_FreeGroupID4Printing") Then Throw New ExpressionFoundException("FreeGroupID4Printing")
                    m_FreeGroupID4Printing = Value
                    DirtyFields("FreeGroupID4Printing") = "FreeGroupID4Printing"
                    AssignmentParams("@param_FreeGroupID4Printing") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Boolean, independent of FreeTag and Freequantity. Setting it to True does not zero Quantity
    ''' or change any amount here.
    ''' </summary>
    Public Property [FreeRow]() As Boolean
        Get
            Select Case IsAffected
                Case False
                    Return m_FreeRow
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Boolean)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_FreeRow") Then Throw New ExpressionFoundException("FreeRow")
                    m_FreeRow = Value
                    DirtyFields("FreeRow") = "FreeRow"
                    AssignmentParams("@param_FreeRow") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Double, not checked against Quantity, so a return larger than the original quantity is
    ''' stored as given.
    ''' </summary>
    Public Property [ReturnQuantity]() As Double
        Get
            Select Case IsAffected
                Case False
                    Return m_ReturnQuantity
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Double)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_ReturnQuantity") Then Throw New ExpressionFoundException("ReturnQuantity")
                    m_ReturnQuantity = Value
                    DirtyFields("ReturnQuantity") = "ReturnQuantity"
                    AssignmentParams("@param_ReturnQuantity") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Double, not checked against Freequantity or ReturnQuantity here.
    ''' </summary>
    Public Property [ReturnFreeQuantity]() As Double
        Get
            Select Case IsAffected
                Case False
                    Return m_ReturnFreeQuantity
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Double)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_ReturnFreeQuantity") Then Throw New ExpressionFoundException("ReturnFreeQuantity")
                    m_ReturnFreeQuantity = Value
                    DirtyFields("ReturnFreeQuantity") = "ReturnFreeQuantity"
                    AssignmentParams("@param_ReturnFreeQuantity") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' String, whereas Billnumber is an Integer. No conversion or comparison between the two
    ''' happens here.
    ''' </summary>
    Public Property [RefBillNumber]() As String
        Get
            Select Case IsAffected
                Case False
                    Return m_RefBillNumber
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As String)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_RefBillNumber") Then Throw New ExpressionFoundException("RefBillNumber")
                    m_RefBillNumber = Value
                    DirtyFields("RefBillNumber") = "RefBillNumber"
                    AssignmentParams("@param_RefBillNumber") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' DateTime, not compared with Transactiondate, so any date is accepted.
    ''' </summary>
    Public Property [RefBillDate]() As DateTime
        Get
            Select Case IsAffected
                Case False
                    Return m_RefBillDate
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As DateTime)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_RefBillDate") Then Throw New ExpressionFoundException("RefBillDate")
                    m_RefBillDate = Value
                    DirtyFields("RefBillDate") = "RefBillDate"
                    AssignmentParams("@param_RefBillDate") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Integer code stored as given, with no lookup behind it.
    ''' </summary>
    Public Property [SalesManCode]() As Integer
        Get
            Select Case IsAffected
                Case False
                    Return m_SalesManCode
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Integer)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_SalesManCode") Then Throw New ExpressionFoundException("SalesManCode")
                    m_SalesManCode = Value
                    DirtyFields("SalesManCode") = "SalesManCode"
                    AssignmentParams("@param_SalesManCode") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Integer with no range check. Setting it does not change PriceLevel or any rate in this
    ''' class.
    ''' </summary>
    Public Property [Customertype]() As Integer
        Get
            Select Case IsAffected
                Case False
                    Return m_Customertype
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Integer)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_Customertype") Then Throw New ExpressionFoundException("Customertype")
                    m_Customertype = Value
                    DirtyFields("Customertype") = "Customertype"
                    AssignmentParams("@param_Customertype") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Double, kept apart from MRP. A null ReworkedMRP column keeps the previous value; it is not
    ''' filled from MRP.
    ''' </summary>
    Public Property [ReworkedMRP]() As Double
        Get
            Select Case IsAffected
                Case False
                    Return m_ReworkedMRP
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Double)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_ReworkedMRP") Then Throw New ExpressionFoundException("ReworkedMRP")
                    m_ReworkedMRP = Value
                    DirtyFields("ReworkedMRP") = "ReworkedMRP"
                    AssignmentParams("@param_ReworkedMRP") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Double, backing the last column the load reads, so a load that fails on any earlier column
    ''' leaves it at its previous value. It is not compared with Quantity.
    ''' </summary>
    Public Property [OrderQty]() As Double
        Get
            Select Case IsAffected
                Case False
                    Return m_OrderQty
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Get

        Set(ByVal Value As Double)
            Select Case IsAffected
                Case False
                    If ExpressionParams.ContainsKey("@param_OrderQty") Then Throw New ExpressionFoundException("OrderQty")
                    m_OrderQty = Value
                    DirtyFields("OrderQty") = "OrderQty"
                    AssignmentParams("@param_OrderQty") = Value
                Case Else
                    Throw New NoCurrentTempSaveDetailforSalesException()
            End Select
        End Set
    End Property


#End Region

#Region "Constructor"

    ''' <summary>
    ''' Takes a Connection and an optional Transaction, with no Condition. Transaction defaults
    ''' to Nothing.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' The base is built first, and Table is only assigned after it returns.
        MyBase.New(Connection, Transaction)
        ' Both constructors use this table name, so every derived type shares it. It must
        ' match the database table exactly.
        MyBase.Table = "TempSaveDetailforSales"
    End Sub

    ''' <summary>
    ''' Passes Condition, Connection, Transaction and IsLockRequired to the base in that order.
    ''' Callers who omit the optional arguments pass Nothing and False.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition, Transaction and IsLockRequired go to GenericWrapper unchanged. Whatever they
        ' select or lock is decided there, not in this class.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Set after MyBase.New, as in the other constructor, so whatever the base constructor
        ' does with Condition runs before Table holds this name.
        MyBase.Table = "TempSaveDetailforSales"
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Copies one row from Reader into the backing fields, looking up each column by name. It
    ''' writes the fields directly, so none of the setter rules apply: IsAffected is not
    ''' checked, ExpressionParams is not consulted, and nothing is added to DirtyFields or
    ''' AssignmentParams. Every column named below must be present in the reader's result,
    ''' because GetOrdinal throws IndexOutOfRangeException for an unknown name.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' There is no rollback. If a lookup or conversion fails partway, the fields read
        ' before it keep their new values and those after it keep what they held before, so
        ' the object can end up holding a mix of two rows.
        Try
            ' In Visual Basic the = comparison binds tighter than Not, so this reads as Not
            ' (IsDBNull(...) = True), which is the same as Not IsDBNull(...). A null column is
            ' skipped, not cleared. The field keeps its previous value: the type default (0,
            ' False, Nothing or DateTime.MinValue) on a fresh instance, or whatever the last
            ' load or setter left there on a reused one.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) = True Then
                ' CType from Object uses the Visual Basic runtime conversion rather than a
                ' plain unbox, so any column type that converts to Integer is accepted. A
                ' fractional value is rounded to the nearest even integer: 2.5 loads as 2 and
                ' 3.5 as 4. A value outside the Integer range throws OverflowException. The
                ' same holds for every Integer column below.
                m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Integer)
            End If
            ' Each column is located by name twice, once for IsDBNull and once for GetValue. If
            ' the column is renamed, both literals must change together.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Terminalnumber")) = True Then
                m_Terminalnumber = CType(Reader.GetValue(Reader.GetOrdinal("Terminalnumber")), Integer)
            End If
            ' Columns are read in declaration order. If this line fails, SeriesTransID and
            ' Terminalnumber already hold the new row, while Productcode and every field after it
            ' still hold their old values.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Productcode")) = True Then
                m_Productcode = CType(Reader.GetValue(Reader.GetOrdinal("Productcode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Producttype")) = True Then
                m_Producttype = CType(Reader.GetValue(Reader.GetOrdinal("Producttype")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Schedulecode")) = True Then
                m_Schedulecode = CType(Reader.GetValue(Reader.GetOrdinal("Schedulecode")), Integer)
            End If
            ' On a fresh instance, a null column leaves m_Productalternatecodes as Nothing, not as
            ' an empty string.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Productalternatecodes")) = True Then
                ' CType to String also turns a non-text column into its text form instead of
                ' rejecting it.
                m_Productalternatecodes = CType(Reader.GetValue(Reader.GetOrdinal("Productalternatecodes")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Billnumber")) = True Then
                m_Billnumber = CType(Reader.GetValue(Reader.GetOrdinal("Billnumber")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BNumber")) = True Then
                m_BNumber = CType(Reader.GetValue(Reader.GetOrdinal("BNumber")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) = True Then
                m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
            End If
            ' A failed conversion here, such as a value above 2147483647, stops the load with
            ' Transactiondate and every field after it unchanged.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) = True Then
                m_ID = CType(Reader.GetValue(Reader.GetOrdinal("ID")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Transactiondate")) = True Then
                ' DateTime cannot hold Nothing. When this column is null on a fresh instance,
                ' the property reads back DateTime.MinValue, and callers must test for that
                ' value.
                m_Transactiondate = CType(Reader.GetValue(Reader.GetOrdinal("Transactiondate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Quantity")) = True Then
                ' A decimal column converts to the nearest Double, so an amount like 0.1 is
                ' held as a binary approximation. Totals over many lines can differ in the
                ' last digits.
                m_Quantity = CType(Reader.GetValue(Reader.GetOrdinal("Quantity")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Batchcode")) = True Then
                m_Batchcode = CType(Reader.GetValue(Reader.GetOrdinal("Batchcode")), Integer)
            End If
            ' The text is kept exactly as the reader returns it. No trimming happens, so any
            ' trailing spaces in the returned value stay in the field.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Batchdescription")) = True Then
                m_Batchdescription = CType(Reader.GetValue(Reader.GetOrdinal("Batchdescription")), String)
            End If
            ' A DateTime column arrives boxed as a DateTime and converts directly. A text column
            ' would instead be parsed as a date string, and that parse depends on the current
            ' culture.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Expirydate")) = True Then
                m_Expirydate = CType(Reader.GetValue(Reader.GetOrdinal("Expirydate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Schemecode")) = True Then
                m_Schemecode = CType(Reader.GetValue(Reader.GetOrdinal("Schemecode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Freequantity")) = True Then
                m_Freequantity = CType(Reader.GetValue(Reader.GetOrdinal("Freequantity")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeProductCode")) = True Then
                m_FreeProductCode = CType(Reader.GetValue(Reader.GetOrdinal("FreeProductCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeBatchCode")) = True Then
                m_FreeBatchCode = CType(Reader.GetValue(Reader.GetOrdinal("FreeBatchCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Taxid")) = True Then
                m_Taxid = CType(Reader.GetValue(Reader.GetOrdinal("Taxid")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Discountamount")) = True Then
                m_Discountamount = CType(Reader.GetValue(Reader.GetOrdinal("Discountamount")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Taxamount")) = True Then
                m_Taxamount = CType(Reader.GetValue(Reader.GetOrdinal("Taxamount")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Transactionamount")) = True Then
                m_Transactionamount = CType(Reader.GetValue(Reader.GetOrdinal("Transactionamount")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Itemcost")) = True Then
                m_Itemcost = CType(Reader.GetValue(Reader.GetOrdinal("Itemcost")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Transactionvalidity")) = True Then
                m_Transactionvalidity = CType(Reader.GetValue(Reader.GetOrdinal("Transactionvalidity")), Integer)
            End If
            ' If the reader returns a TimeSpan for this column, the conversion to DateTime throws
            ' InvalidCastException, and the fields after it are not loaded.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Transactiontime")) = True Then
                m_Transactiontime = CType(Reader.GetValue(Reader.GetOrdinal("Transactiontime")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Adjustmenttype")) = True Then
                m_Adjustmenttype = CType(Reader.GetValue(Reader.GetOrdinal("Adjustmenttype")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) = True Then
                m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) = True Then
                m_MRP = CType(Reader.GetValue(Reader.GetOrdinal("MRP")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MRPTotal")) = True Then
                m_MRPTotal = CType(Reader.GetValue(Reader.GetOrdinal("MRPTotal")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Discounteligible")) = True Then
                m_Discounteligible = CType(Reader.GetValue(Reader.GetOrdinal("Discounteligible")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate")) = True Then
                m_Rate = CType(Reader.GetValue(Reader.GetOrdinal("Rate")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Locationid")) = True Then
                m_Locationid = CType(Reader.GetValue(Reader.GetOrdinal("Locationid")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Purchaseunit")) = True Then
                m_Purchaseunit = CType(Reader.GetValue(Reader.GetOrdinal("Purchaseunit")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Saleunit")) = True Then
                m_Saleunit = CType(Reader.GetValue(Reader.GetOrdinal("Saleunit")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Dosageinfo")) = True Then
                m_Dosageinfo = CType(Reader.GetValue(Reader.GetOrdinal("Dosageinfo")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Wastage")) = True Then
                m_Wastage = CType(Reader.GetValue(Reader.GetOrdinal("Wastage")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Repackqty")) = True Then
                m_Repackqty = CType(Reader.GetValue(Reader.GetOrdinal("Repackqty")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Cashdiscount")) = True Then
                ' Narrowed to Single, which keeps about seven significant digits. A stored
                ' 1234567.89 becomes 1234567.875, and 0.1 widened back to Double reads
                ' 0.100000001.
                m_Cashdiscount = CType(Reader.GetValue(Reader.GetOrdinal("Cashdiscount")), Single)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Salestaxcode")) = True Then
                m_Salestaxcode = CType(Reader.GetValue(Reader.GetOrdinal("Salestaxcode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxCode")) = True Then
                m_PurchaseTaxCode = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseTaxCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CST")) = True Then
                ' Narrowed to Single like Cashdiscount, so precision beyond about seven
                ' significant digits is lost on every load.
                m_CST = CType(Reader.GetValue(Reader.GetOrdinal("CST")), Single)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Username")) = True Then
                m_Username = CType(Reader.GetValue(Reader.GetOrdinal("Username")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Surchargebeforetax")) = True Then
                m_Surchargebeforetax = CType(Reader.GetValue(Reader.GetOrdinal("Surchargebeforetax")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Surchargeaftertax")) = True Then
                m_Surchargeaftertax = CType(Reader.GetValue(Reader.GetOrdinal("Surchargeaftertax")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rstamt")) = True Then
                m_Rstamt = CType(Reader.GetValue(Reader.GetOrdinal("Rstamt")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxonMRP")) = True Then
                m_TaxonMRP = CType(Reader.GetValue(Reader.GetOrdinal("TaxonMRP")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Tngstamount")) = True Then
                m_Tngstamount = CType(Reader.GetValue(Reader.GetOrdinal("Tngstamount")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SconST")) = True Then
                m_SconST = CType(Reader.GetValue(Reader.GetOrdinal("SconST")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PriceLevel")) = True Then
                m_PriceLevel = CType(Reader.GetValue(Reader.GetOrdinal("PriceLevel")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Billpromotioncode")) = True Then
                m_Billpromotioncode = CType(Reader.GetValue(Reader.GetOrdinal("Billpromotioncode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Otherdiscount")) = True Then
                m_Otherdiscount = CType(Reader.GetValue(Reader.GetOrdinal("Otherdiscount")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Lastadjustmentdate")) = True Then
                m_Lastadjustmentdate = CType(Reader.GetValue(Reader.GetOrdinal("Lastadjustmentdate")), DateTime)
            End If
            ' A bit column arrives as a Boolean and passes through unchanged, while a numeric
            ' column follows the zero-or-non-zero rule.
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsTaxInclusive")) = True Then
                ' Converting a number to Boolean gives False for zero and True for anything
                ' else, so a stored 1 or 2 both load as True.
                m_IsTaxInclusive = CType(Reader.GetValue(Reader.GetOrdinal("IsTaxInclusive")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsTaxBeforeDiscount")) = True Then
                m_IsTaxBeforeDiscount = CType(Reader.GetValue(Reader.GetOrdinal("IsTaxBeforeDiscount")), Boolean)
            End If
            ' Converted to String, so a numeric column such as 12.5 is stored as text, and any
            ' arithmetic on it must convert it back.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ConversionFactor")) = True Then
                m_ConversionFactor = CType(Reader.GetValue(Reader.GetOrdinal("ConversionFactor")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("StockNotAffected")) = True Then
                m_StockNotAffected = CType(Reader.GetValue(Reader.GetOrdinal("StockNotAffected")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentMode")) = True Then
                m_AdjustmentMode = CType(Reader.GetValue(Reader.GetOrdinal("AdjustmentMode")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) = True Then
                m_ReferenceNumber = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceNumber")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) = True Then
                m_ReferenceDate = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceDate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsStatisticsUpdated")) = True Then
                m_IsStatisticsUpdated = CType(Reader.GetValue(Reader.GetOrdinal("IsStatisticsUpdated")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BulkRate")) = True Then
                m_BulkRate = CType(Reader.GetValue(Reader.GetOrdinal("BulkRate")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BulkQuantity")) = True Then
                m_BulkQuantity = CType(Reader.GetValue(Reader.GetOrdinal("BulkQuantity")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice")) = True Then
                m_PurchasePrice = CType(Reader.GetValue(Reader.GetOrdinal("PurchasePrice")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RetailerPrice")) = True Then
                m_RetailerPrice = CType(Reader.GetValue(Reader.GetOrdinal("RetailerPrice")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("UnitRate")) = True Then
                m_UnitRate = CType(Reader.GetValue(Reader.GetOrdinal("UnitRate")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ManufacturingDate")) = True Then
                m_ManufacturingDate = CType(Reader.GetValue(Reader.GetOrdinal("ManufacturingDate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeProductGroupID")) = True Then
                m_FreeProductGroupID = CType(Reader.GetValue(Reader.GetOrdinal("FreeProductGroupID")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeTag")) = True Then
                m_FreeTag = CType(Reader.GetValue(Reader.GetOrdinal("FreeTag")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeVatAmount")) = True Then
                m_FreeVatAmount = CType(Reader.GetValue(Reader.GetOrdinal("FreeVatAmount")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalePrice")) = True Then
                m_SalePrice = CType(Reader.GetValue(Reader.GetOrdinal("SalePrice")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountPercentage")) = True Then
                m_DiscountPercentage = CType(Reader.GetValue(Reader.GetOrdinal("DiscountPercentage")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MarginPercentage")) = True Then
                m_MarginPercentage = CType(Reader.GetValue(Reader.GetOrdinal("MarginPercentage")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExciseDuty")) = True Then
                m_ExciseDuty = CType(Reader.GetValue(Reader.GetOrdinal("ExciseDuty")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ManufacturerCode")) = True Then
                m_ManufacturerCode = CType(Reader.GetValue(Reader.GetOrdinal("ManufacturerCode")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) = True Then
                m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SaveTag")) = True Then
                m_SaveTag = CType(Reader.GetValue(Reader.GetOrdinal("SaveTag")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModificationCount")) = True Then
                m_ModificationCount = CType(Reader.GetValue(Reader.GetOrdinal("ModificationCount")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LooseQuantity")) = True Then
                m_LooseQuantity = CType(Reader.GetValue(Reader.GetOrdinal("LooseQuantity")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountStock")) = True Then
                m_DiscountStock = CType(Reader.GetValue(Reader.GetOrdinal("DiscountStock")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentId")) = True Then
                ' AdjustmentId is a Byte, so only 0 to 255 fit. A column value of 256 or -1
                ' throws OverflowException here and stops the rest of the load.
                m_AdjustmentId = CType(Reader.GetValue(Reader.GetOrdinal("AdjustmentId")), Byte)
            End If
            ' If AdjustmentId just above overflowed, this line and every line after it never run,
            ' so ReworkedSalePrice through OrderQty keep their earlier values.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReworkedSalePrice")) = True Then
                m_ReworkedSalePrice = CType(Reader.GetValue(Reader.GetOrdinal("ReworkedSalePrice")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsDiscountAmount")) = True Then
                m_IsDiscountAmount = CType(Reader.GetValue(Reader.GetOrdinal("IsDiscountAmount")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStockCheck")) = True Then
                m_FreeStockCheck = CType(Reader.GetValue(Reader.GetOrdinal("FreeStockCheck")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountStockCheck")) = True Then
                m_DiscountStockCheck = CType(Reader.GetValue(Reader.GetOrdinal("DiscountStockCheck")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CostofSales")) = True Then
                m_CostofSales = CType(Reader.GetValue(Reader.GetOrdinal("CostofSales")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CSTCode")) = True Then
                m_CSTCode = CType(Reader.GetValue(Reader.GetOrdinal("CSTCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TempID")) = True Then
                m_TempID = CType(Reader.GetValue(Reader.GetOrdinal("TempID")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsBatchLocked")) = True Then
                m_IsBatchLocked = CType(Reader.GetValue(Reader.GetOrdinal("IsBatchLocked")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchLockReleasedDate")) = True Then
                m_BatchLockReleasedDate = CType(Reader.GetValue(Reader.GetOrdinal("BatchLockReleasedDate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchLockReleasedUser")) = True Then
                m_BatchLockReleasedUser = CType(Reader.GetValue(Reader.GetOrdinal("BatchLockReleasedUser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeGroupID4Printing")) = True Then
                m_FreeGroupID4Printing = CType(Reader.GetValue(Reader.GetOrdinal("FreeGroupID4Printing")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeRow")) = True Then
                m_FreeRow = CType(Reader.GetValue(Reader.GetOrdinal("FreeRow")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnQuantity")) = True Then
                m_ReturnQuantity = CType(Reader.GetValue(Reader.GetOrdinal("ReturnQuantity")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnFreeQuantity")) = True Then
                m_ReturnFreeQuantity = CType(Reader.GetValue(Reader.GetOrdinal("ReturnFreeQuantity")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RefBillNumber")) = True Then
                m_RefBillNumber = CType(Reader.GetValue(Reader.GetOrdinal("RefBillNumber")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RefBillDate")) = True Then
                m_RefBillDate = CType(Reader.GetValue(Reader.GetOrdinal("RefBillDate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesManCode")) = True Then
                m_SalesManCode = CType(Reader.GetValue(Reader.GetOrdinal("SalesManCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Customertype")) = True Then
                m_Customertype = CType(Reader.GetValue(Reader.GetOrdinal("Customertype")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReworkedMRP")) = True Then
                m_ReworkedMRP = CType(Reader.GetValue(Reader.GetOrdinal("ReworkedMRP")), Double)
            End If
            ' OrderQty is the last column read. Once this If completes, every field holds either
            ' this row's value or, for a null column, its earlier value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderQty")) = True Then
                m_OrderQty = CType(Reader.GetValue(Reader.GetOrdinal("OrderQty")), Double)
            End If
        Catch ex As Exception
            ' Passes on whatever failed: IndexOutOfRangeException for a missing column, or
            ' InvalidCastException or OverflowException from a conversion. This method never
            ' swallows an error, and the fields already assigned stay as they are.
            Throw ex
        End Try
    End Sub

#End Region

End Class
