Imports Fennoren

''' <summary>
''' Abstract record for one CustomerAckDetail row. Only derived classes can create it, because both
''' constructors are Protected. Each property refuses access while IsAffected is set. It also
''' refuses a value for any field that has an entry in ExpressionParams, and records every accepted
''' value in DirtyFields and AssignmentParams.
''' </summary>
<Serializable()> Public MustInherit Class GenericCustomerAckDetail
    Inherits GenericWrapper
#Region "Fields"
    ''' <summary>
    ''' Private, so a derived class can reach it only through CustomerCode, which applies the
    ''' IsAffected and expression checks. The only other writer is SetFieldValuesToFieldMembers. A
    ''' record built with the connection-only constructor holds 0 here until one of the two runs.
    ''' </summary>
    Private m_CustomerCode As Int32
    ''' <summary>
    ''' Starts at 0. On a record that was never loaded, SeriesTransId reads as 0, which looks the
    ''' same as a stored 0.
    ''' </summary>
    Private m_SeriesTransId As Int32
    ''' <summary>
    ''' Starts as Nothing, not as an empty string. Calling a String member such as Length on
    ''' SeriesName of a fresh record throws NullReferenceException, while VB's = operator still
    ''' treats Nothing as equal to "".
    ''' </summary>
    Private m_SeriesName As String
    ''' <summary>
    ''' Held as text, so a numeric TransNo column is converted on load. A stored 42 becomes the
    ''' string "42".
    ''' </summary>
    Private m_TransNo As String
    ''' <summary>
    ''' AckNumber is a plain Int32. Nothing here makes it unique or increments it between records.
    ''' </summary>
    Private m_AckNumber As Int32
    ''' <summary>
    ''' AckDate and AckTime are both Date, so each holds a full date and time value. Setting one
    ''' does not update the other.
    ''' </summary>
    Private m_AckDate As Date
    ''' <summary>
    ''' Starts as Date.MinValue, midnight on the first day of year 1. It is returned unchanged until
    ''' AckTime is set or loaded from a non-null column.
    ''' </summary>
    Private m_AckTime As Date
    ''' <summary>
    ''' ProductCode is stored only as a number. No lookup or existence check is made when it is set
    ''' or loaded.
    ''' </summary>
    Private m_ProductCode As Int32
    ''' <summary>
    ''' BatchCode and ExpiryBatchCode are separate Int32 fields. Setting one leaves the other as it
    ''' was.
    ''' </summary>
    Private m_BatchCode As Int32
    ''' <summary>
    ''' May stay Nothing after a load when the BatchDescription column is null on a fresh instance.
    ''' </summary>
    Private m_BatchDescription As String
    ''' <summary>
    ''' No comparison with AckDate is made, so an ExpiryDate earlier than AckDate is accepted and
    ''' stored.
    ''' </summary>
    Private m_ExpiryDate As Date
    ''' <summary>
    ''' This and the other Double fields use binary floating point. A value such as 0.1 is kept only
    ''' approximately, and 0.1 + 0.2 gives 0.30000000000000004 rather than 0.3.
    ''' </summary>
    Private m_Quantity As Double
    Private m_FreeQty As Double
    Private m_Rate As Double
    ''' <summary>
    ''' DiscPer and DiscAmount are stored independently. Changing one never recalculates the other.
    ''' </summary>
    Private m_DiscPer As Double
    Private m_DiscAmount As Double
    Private m_OverAllDiscount As Double
    ''' <summary>
    ''' GrossAmount, VatAmount and TotalAmount are three separate fields. No code here derives
    ''' TotalAmount from the other two, so a caller that changes one must set the others itself.
    ''' </summary>
    Private m_GrossAmount As Double
    Private m_VatAmount As Double
    Private m_TotalAmount As Double
    Private m_MRP As Double
    Private m_SalePrice As Double
    Private m_SaleUnit As Double
    ''' <summary>
    ''' PurchaseTaxCode and SalesTaxCode are independent Int32 fields, each with its own dirty entry
    ''' and parameter.
    ''' </summary>
    Private m_PurchaseTaxCode As Int32
    Private m_OverallDiscValue As Double
    ''' <summary>
    ''' BatchType and RateMode are Byte, so they can only hold values from 0 to 255.
    ''' </summary>
    Private m_BatchType As Byte
    ''' <summary>
    ''' Starts at 0, which is also a legal Byte value. A fresh record and a loaded RateMode of 0
    ''' read the same.
    ''' </summary>
    Private m_RateMode As Byte
    Private m_LessPercentage As Double
    Private m_AcceptedQty As Double
    Private m_RejectedQty As Double
    ''' <summary>
    ''' TerminalNumber is an ordinary Int32 column value. Nothing here fills it from the running
    ''' machine.
    ''' </summary>
    Private m_TerminalNumber As Int32
    Private m_Remarks As String
    Private m_PurchasePrice As Double
    Private m_SalesTaxCode As Int32
    ''' <summary>
    ''' Unlike the other code fields, this one is a String, so a value such as "007" keeps its
    ''' leading zeros.
    ''' </summary>
    Private m_SupplierCode As String
    Private m_FSF As Double
    Private m_ItemCost As Double
    Private m_PurchaseUnit As Double
    ''' <summary>
    ''' This is an ordinary column value, separate from the IsAffected flag the properties check.
    ''' The StockAffected setter writes only this field and the two dictionaries, and it does not
    ''' assign IsAffected.
    ''' </summary>
    Private m_StockAffected As Boolean
    Private m_ExpiryBatchCode As Int32
    Private m_IssuedQty As Double
    ''' <summary>
    ''' Starts at 0 on a record built with the connection-only constructor, and keeps that value
    ''' until Id is set or a row with a non-null Id is loaded.
    ''' </summary>
    Private m_Id As Int32
#End Region
#Region "Public Properties"

    ''' <summary>
    ''' Reading CustomerCode makes no database call. It returns m_CustomerCode, which reflects
    ''' whichever came last: a property set or a load.
    ''' </summary>
    Public Property CustomerCode() As Int32
        Get
            ' Reading any property of an affected record throws
            ' NoCurrentCustomerAckDetailException instead of returning the last value. Every
            ' property below follows this same getter and setter pattern.
            If Not IsAffected Then Return (m_CustomerCode) Else Throw New NoCurrentCustomerAckDetailException
        End Get
        Set(ByVal Value As Int32)
            ' The IsAffected check comes first. An affected record therefore rejects every
            ' assignment with NoCurrentCustomerAckDetailException, even for a field that also has
            ' an expression.
            If Not IsAffected Then
                ' A field already bound to an expression under "@param_CustomerCode" cannot also
                ' take a plain value. The exception is thrown before the backing field,
                ' DirtyFields or AssignmentParams are touched, so a rejected set leaves the object
                ' exactly as it was. This key string must stay identical to the one written into
                ' AssignmentParams below, or the guard stops matching.
                If ExpressionParams.ContainsKey("@param_CustomerCode") Then Throw New ExpressionFoundException("CustomerCode")
                ' The new value is not compared with the current one. Assigning the same value
                ' again still marks the field dirty and rewrites its parameter.
                m_CustomerCode = Value
                ' The field name serves as both key and value, so repeated sets write to the same
                ' key each time. The name must match the column read in
                ' SetFieldValuesToFieldMembers.
                DirtyFields.Item("CustomerCode") = "CustomerCode"
                ' The parameter name is "@param_" followed by the property name, and it holds the
                ' typed value as passed in.
                AssignmentParams.Item("@param_CustomerCode") = Value
            Else
                ' Reached only when IsAffected is true. The exception carries no field name,
                ' unlike ExpressionFoundException.
                Throw New NoCurrentCustomerAckDetailException
            End If
        End Set
    End Property
    Public Property SeriesTransId() As Int32
        Get
            ' The getter has no side effects. It never touches DirtyFields or AssignmentParams, so
            ' reading a property does not mark it for saving.
            If Not IsAffected Then Return (m_SeriesTransId) Else Throw New NoCurrentCustomerAckDetailException
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                ' ExpressionFoundException receives the bare property name, not the "@param_" key.
                ' The two strings on this line therefore differ by exactly that prefix.
                If ExpressionParams.ContainsKey("@param_SeriesTransId") Then Throw New ExpressionFoundException("SeriesTransId")
                m_SeriesTransId = Value
                DirtyFields.Item("SeriesTransId") = "SeriesTransId"
                AssignmentParams.Item("@param_SeriesTransId") = Value
            Else
                Throw New NoCurrentCustomerAckDetailException
            End If
        End Set
    End Property
    Public Property SeriesName() As String
        Get
            If Not IsAffected Then Return (m_SeriesName) Else Throw New NoCurrentCustomerAckDetailException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesName") Then Throw New ExpressionFoundException("SeriesName")
                m_SeriesName = Value
                DirtyFields.Item("SeriesName") = "SeriesName"
                AssignmentParams.Item("@param_SeriesName") = Value
            Else
                Throw New NoCurrentCustomerAckDetailException
            End If
        End Set
    End Property
    ''' <summary>
    ''' TransNo follows the same rules as SeriesName. The value is stored as given, with no format
    ''' check.
    ''' </summary>
    Public Property TransNo() As String
        Get
            If Not IsAffected Then Return (m_TransNo) Else Throw New NoCurrentCustomerAckDetailException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransNo") Then Throw New ExpressionFoundException("TransNo")
                m_TransNo = Value
                DirtyFields.Item("TransNo") = "TransNo"
                AssignmentParams.Item("@param_TransNo") = Value
            Else
                Throw New NoCurrentCustomerAckDetailException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Setting AckNumber to its current value still marks it dirty, so an unchanged number can be
    ''' written again.
    ''' </summary>
    Public Property AckNumber() As Int32
        Get
            If Not IsAffected Then Return (m_AckNumber) Else Throw New NoCurrentCustomerAckDetailException
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AckNumber") Then Throw New ExpressionFoundException("AckNumber")
                m_AckNumber = Value
                DirtyFields.Item("AckNumber") = "AckNumber"
                AssignmentParams.Item("@param_AckNumber") = Value
            Else
                Throw New NoCurrentCustomerAckDetailException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A Date assigned here keeps its time of day. Setting AckDate to a value at 10:30 stores 10:30
    ''' as well, and nothing strips it to midnight.
    ''' </summary>
    Public Property AckDate() As Date
        Get
            If Not IsAffected Then Return (m_AckDate) Else Throw New NoCurrentCustomerAckDetailException
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AckDate") Then Throw New ExpressionFoundException("AckDate")
                m_AckDate = Value
                DirtyFields.Item("AckDate") = "AckDate"
                AssignmentParams.Item("@param_AckDate") = Value
            Else
                Throw New NoCurrentCustomerAckDetailException
            End If
        End Set
    End Property
    ''' <summary>
    ''' AckTime carries a full date too. Its date part is whatever the caller or the column
    ''' supplied, and it is not aligned with AckDate.
    ''' </summary>
    Public Property AckTime() As Date
        Get
            If Not IsAffected Then Return (m_AckTime) Else Throw New NoCurrentCustomerAckDetailException
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AckTime") Then Throw New ExpressionFoundException("AckTime")
                m_AckTime = Value
                DirtyFields.Item("AckTime") = "AckTime"
                AssignmentParams.Item("@param_AckTime") = Value
            Else
                Throw New NoCurrentCustomerAckDetailException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A negative or zero ProductCode is stored and marked dirty like any other Int32.
    ''' </summary>
    Public Property ProductCode() As Int32
        Get
            If Not IsAffected Then Return (m_ProductCode) Else Throw New NoCurrentCustomerAckDetailException
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductCode") Then Throw New ExpressionFoundException("ProductCode")
                m_ProductCode = Value
                DirtyFields.Item("ProductCode") = "ProductCode"
                AssignmentParams.Item("@param_ProductCode") = Value
            Else
                Throw New NoCurrentCustomerAckDetailException
            End If
        End Set
    End Property
    Public Property BatchCode() As Int32
        Get
            If Not IsAffected Then Return (m_BatchCode) Else Throw New NoCurrentCustomerAckDetailException
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchCode") Then Throw New ExpressionFoundException("BatchCode")
                m_BatchCode = Value
                DirtyFields.Item("BatchCode") = "BatchCode"
                AssignmentParams.Item("@param_BatchCode") = Value
            Else
                Throw New NoCurrentCustomerAckDetailException
            End If
        End Set
    End Property
    ''' <summary>
    ''' No length limit is applied, so a description longer than the column allows is accepted here.
    ''' </summary>
    Public Property BatchDescription() As String
        Get
            If Not IsAffected Then Return (m_BatchDescription) Else Throw New NoCurrentCustomerAckDetailException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchDescription") Then Throw New ExpressionFoundException("BatchDescription")
                m_BatchDescription = Value
                DirtyFields.Item("BatchDescription") = "BatchDescription"
                AssignmentParams.Item("@param_BatchDescription") = Value
            Else
                Throw New NoCurrentCustomerAckDetailException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Returns Date.MinValue on a fresh record, and also after loading a row whose ExpiryDate
    ''' column was null into a new instance.
    ''' </summary>
    Public Property ExpiryDate() As Date
        Get
            If Not IsAffected Then Return (m_ExpiryDate) Else Throw New NoCurrentCustomerAckDetailException
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ExpiryDate") Then Throw New ExpressionFoundException("ExpiryDate")
                m_ExpiryDate = Value
                DirtyFields.Item("ExpiryDate") = "ExpiryDate"
                AssignmentParams.Item("@param_ExpiryDate") = Value
            Else
                Throw New NoCurrentCustomerAckDetailException
            End If
        End Set
    End Property
    Public Property Quantity() As Double
        Get
            If Not IsAffected Then Return (m_Quantity) Else Throw New NoCurrentCustomerAckDetailException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Quantity") Then Throw New ExpressionFoundException("Quantity")
                m_Quantity = Value
                DirtyFields.Item("Quantity") = "Quantity"
                AssignmentParams.Item("@param_Quantity") = Value
            Else
                Throw New NoCurrentCustomerAckDetailException
            End If
        End Set
    End Property
    ''' <summary>
    ''' FreeQty is neither added to nor compared with Quantity. Both are stored exactly as assigned.
    ''' </summary>
    Public Property FreeQty() As Double
        Get
            If Not IsAffected Then Return (m_FreeQty) Else Throw New NoCurrentCustomerAckDetailException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeQty") Then Throw New ExpressionFoundException("FreeQty")
                m_FreeQty = Value
                DirtyFields.Item("FreeQty") = "FreeQty"
                AssignmentParams.Item("@param_FreeQty") = Value
            Else
                Throw New NoCurrentCustomerAckDetailException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The setter checks only IsAffected and the expression key. Negative values, zero, NaN and
    ''' infinities are all stored as given.
    ''' </summary>
    Public Property Rate() As Double
        Get
            If Not IsAffected Then Return (m_Rate) Else Throw New NoCurrentCustomerAckDetailException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Rate") Then Throw New ExpressionFoundException("Rate")
                m_Rate = Value
                DirtyFields.Item("Rate") = "Rate"
                AssignmentParams.Item("@param_Rate") = Value
            Else
                Throw New NoCurrentCustomerAckDetailException
            End If
        End Set
    End Property
    ''' <summary>
    ''' There is no range check. A DiscPer of 150 is stored as 150 and DiscAmount is not recomputed
    ''' from it.
    ''' </summary>
    Public Property DiscPer() As Double
        Get
            If Not IsAffected Then Return (m_DiscPer) Else Throw New NoCurrentCustomerAckDetailException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DiscPer") Then Throw New ExpressionFoundException("DiscPer")
                m_DiscPer = Value
                DirtyFields.Item("DiscPer") = "DiscPer"
                AssignmentParams.Item("@param_DiscPer") = Value
            Else
                Throw New NoCurrentCustomerAckDetailException
            End If
        End Set
    End Property
    ''' <summary>
    ''' DiscAmount is taken as given, even if it is larger than GrossAmount.
    ''' </summary>
    Public Property DiscAmount() As Double
        Get
            If Not IsAffected Then Return (m_DiscAmount) Else Throw New NoCurrentCustomerAckDetailException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DiscAmount") Then Throw New ExpressionFoundException("DiscAmount")
                m_DiscAmount = Value
                DirtyFields.Item("DiscAmount") = "DiscAmount"
                AssignmentParams.Item("@param_DiscAmount") = Value
            Else
                Throw New NoCurrentCustomerAckDetailException
            End If
        End Set
    End Property
    Public Property OverAllDiscount() As Double
        Get
            If Not IsAffected Then Return (m_OverAllDiscount) Else Throw New NoCurrentCustomerAckDetailException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OverAllDiscount") Then Throw New ExpressionFoundException("OverAllDiscount")
                m_OverAllDiscount = Value
                DirtyFields.Item("OverAllDiscount") = "OverAllDiscount"
                AssignmentParams.Item("@param_OverAllDiscount") = Value
            Else
                Throw New NoCurrentCustomerAckDetailException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Setting GrossAmount does not recalculate VatAmount or TotalAmount.
    ''' </summary>
    Public Property GrossAmount() As Double
        Get
            If Not IsAffected Then Return (m_GrossAmount) Else Throw New NoCurrentCustomerAckDetailException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GrossAmount") Then Throw New ExpressionFoundException("GrossAmount")
                m_GrossAmount = Value
                DirtyFields.Item("GrossAmount") = "GrossAmount"
                AssignmentParams.Item("@param_GrossAmount") = Value
            Else
                Throw New NoCurrentCustomerAckDetailException
            End If
        End Set
    End Property
    ''' <summary>
    ''' VatAmount is not derived from a tax code or rate here. It holds whatever was assigned or
    ''' loaded.
    ''' </summary>
    Public Property VatAmount() As Double
        Get
            If Not IsAffected Then Return (m_VatAmount) Else Throw New NoCurrentCustomerAckDetailException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_VatAmount") Then Throw New ExpressionFoundException("VatAmount")
                m_VatAmount = Value
                DirtyFields.Item("VatAmount") = "VatAmount"
                AssignmentParams.Item("@param_VatAmount") = Value
            Else
                Throw New NoCurrentCustomerAckDetailException
            End If
        End Set
    End Property
    ''' <summary>
    ''' After setting GrossAmount to 100 and VatAmount to 5, TotalAmount still holds its earlier
    ''' value, which is 0 on a fresh record, until it is set explicitly.
    ''' </summary>
    Public Property TotalAmount() As Double
        Get
            If Not IsAffected Then Return (m_TotalAmount) Else Throw New NoCurrentCustomerAckDetailException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalAmount") Then Throw New ExpressionFoundException("TotalAmount")
                m_TotalAmount = Value
                DirtyFields.Item("TotalAmount") = "TotalAmount"
                AssignmentParams.Item("@param_TotalAmount") = Value
            Else
                Throw New NoCurrentCustomerAckDetailException
            End If
        End Set
    End Property
    ''' <summary>
    ''' MRP is not compared with SalePrice or Rate, so any ordering between them is left to the
    ''' caller.
    ''' </summary>
    Public Property MRP() As Double
        Get
            If Not IsAffected Then Return (m_MRP) Else Throw New NoCurrentCustomerAckDetailException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MRP") Then Throw New ExpressionFoundException("MRP")
                m_MRP = Value
                DirtyFields.Item("MRP") = "MRP"
                AssignmentParams.Item("@param_MRP") = Value
            Else
                Throw New NoCurrentCustomerAckDetailException
            End If
        End Set
    End Property
    ''' <summary>
    ''' SalePrice is kept as a Double, so 19.99 is stored as the nearest binary value and not as an
    ''' exact decimal.
    ''' </summary>
    Public Property SalePrice() As Double
        Get
            If Not IsAffected Then Return (m_SalePrice) Else Throw New NoCurrentCustomerAckDetailException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalePrice") Then Throw New ExpressionFoundException("SalePrice")
                m_SalePrice = Value
                DirtyFields.Item("SalePrice") = "SalePrice"
                AssignmentParams.Item("@param_SalePrice") = Value
            Else
                Throw New NoCurrentCustomerAckDetailException
            End If
        End Set
    End Property
    ''' <summary>
    ''' SaleUnit and PurchaseUnit are Doubles, so fractional values such as 0.5 are kept, not
    ''' truncated.
    ''' </summary>
    Public Property SaleUnit() As Double
        Get
            If Not IsAffected Then Return (m_SaleUnit) Else Throw New NoCurrentCustomerAckDetailException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SaleUnit") Then Throw New ExpressionFoundException("SaleUnit")
                m_SaleUnit = Value
                DirtyFields.Item("SaleUnit") = "SaleUnit"
                AssignmentParams.Item("@param_SaleUnit") = Value
            Else
                Throw New NoCurrentCustomerAckDetailException
            End If
        End Set
    End Property
    Public Property PurchaseTaxCode() As Int32
        Get
            If Not IsAffected Then Return (m_PurchaseTaxCode) Else Throw New NoCurrentCustomerAckDetailException
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchaseTaxCode") Then Throw New ExpressionFoundException("PurchaseTaxCode")
                m_PurchaseTaxCode = Value
                DirtyFields.Item("PurchaseTaxCode") = "PurchaseTaxCode"
                AssignmentParams.Item("@param_PurchaseTaxCode") = Value
            Else
                Throw New NoCurrentCustomerAckDetailException
            End If
        End Set
    End Property
    ''' <summary>
    ''' OverallDiscValue is independent of OverAllDiscount. Setting either one leaves the other
    ''' unchanged.
    ''' </summary>
    Public Property OverallDiscValue() As Double
        Get
            If Not IsAffected Then Return (m_OverallDiscValue) Else Throw New NoCurrentCustomerAckDetailException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OverallDiscValue") Then Throw New ExpressionFoundException("OverallDiscValue")
                m_OverallDiscValue = Value
                DirtyFields.Item("OverallDiscValue") = "OverallDiscValue"
                AssignmentParams.Item("@param_OverallDiscValue") = Value
            Else
                Throw New NoCurrentCustomerAckDetailException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The setter takes a Byte, so a caller holding a wider integer has to convert it first, and
    ''' that conversion fails for any value outside 0 to 255.
    ''' </summary>
    Public Property BatchType() As Byte
        Get
            ' The getter returns a Byte. Arithmetic on it in VB widens to a larger type, so
            ' BatchType + 1 for a value of 255 gives 256, not 0.
            If Not IsAffected Then Return (m_BatchType) Else Throw New NoCurrentCustomerAckDetailException
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchType") Then Throw New ExpressionFoundException("BatchType")
                m_BatchType = Value
                DirtyFields.Item("BatchType") = "BatchType"
                AssignmentParams.Item("@param_BatchType") = Value
            Else
                Throw New NoCurrentCustomerAckDetailException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Setting RateMode to 0 is allowed and is marked dirty like any other value. A fresh record
    ''' also reads 0, so the two cases look alike.
    ''' </summary>
    Public Property RateMode() As Byte
        Get
            If Not IsAffected Then Return (m_RateMode) Else Throw New NoCurrentCustomerAckDetailException
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RateMode") Then Throw New ExpressionFoundException("RateMode")
                m_RateMode = Value
                DirtyFields.Item("RateMode") = "RateMode"
                AssignmentParams.Item("@param_RateMode") = Value
            Else
                Throw New NoCurrentCustomerAckDetailException
            End If
        End Set
    End Property
    ''' <summary>
    ''' LessPercentage has no range check. A value of 100 or above is stored unchanged.
    ''' </summary>
    Public Property LessPercentage() As Double
        Get
            If Not IsAffected Then Return (m_LessPercentage) Else Throw New NoCurrentCustomerAckDetailException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LessPercentage") Then Throw New ExpressionFoundException("LessPercentage")
                m_LessPercentage = Value
                DirtyFields.Item("LessPercentage") = "LessPercentage"
                AssignmentParams.Item("@param_LessPercentage") = Value
            Else
                Throw New NoCurrentCustomerAckDetailException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Quantity, FreeQty, AcceptedQty, RejectedQty and IssuedQty are independent Double fields.
    ''' Nothing here ties them together; for example, AcceptedQty plus RejectedQty is not checked
    ''' against Quantity.
    ''' </summary>
    Public Property AcceptedQty() As Double
        Get
            If Not IsAffected Then Return (m_AcceptedQty) Else Throw New NoCurrentCustomerAckDetailException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AcceptedQty") Then Throw New ExpressionFoundException("AcceptedQty")
                m_AcceptedQty = Value
                DirtyFields.Item("AcceptedQty") = "AcceptedQty"
                AssignmentParams.Item("@param_AcceptedQty") = Value
            Else
                Throw New NoCurrentCustomerAckDetailException
            End If
        End Set
    End Property
    ''' <summary>
    ''' With Quantity 10, AcceptedQty 8 and RejectedQty 5, all three are stored as given, and none
    ''' of the setters reports a mismatch.
    ''' </summary>
    Public Property RejectedQty() As Double
        Get
            If Not IsAffected Then Return (m_RejectedQty) Else Throw New NoCurrentCustomerAckDetailException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RejectedQty") Then Throw New ExpressionFoundException("RejectedQty")
                m_RejectedQty = Value
                DirtyFields.Item("RejectedQty") = "RejectedQty"
                AssignmentParams.Item("@param_RejectedQty") = Value
            Else
                Throw New NoCurrentCustomerAckDetailException
            End If
        End Set
    End Property
    ''' <summary>
    ''' TerminalNumber is set only by the caller or by a load. It is never filled in automatically.
    ''' </summary>
    Public Property TerminalNumber() As Int32
        Get
            If Not IsAffected Then Return (m_TerminalNumber) Else Throw New NoCurrentCustomerAckDetailException
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TerminalNumber") Then Throw New ExpressionFoundException("TerminalNumber")
                m_TerminalNumber = Value
                DirtyFields.Item("TerminalNumber") = "TerminalNumber"
                AssignmentParams.Item("@param_TerminalNumber") = Value
            Else
                Throw New NoCurrentCustomerAckDetailException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Strings are stored exactly as given, including Nothing or an empty string. No trimming or
    ''' length check happens here.
    ''' </summary>
    Public Property Remarks() As String
        Get
            ' Returns Nothing on a fresh record, so callers that concatenate or trim Remarks need
            ' to handle that case.
            If Not IsAffected Then Return (m_Remarks) Else Throw New NoCurrentCustomerAckDetailException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Remarks") Then Throw New ExpressionFoundException("Remarks")
                m_Remarks = Value
                DirtyFields.Item("Remarks") = "Remarks"
                AssignmentParams.Item("@param_Remarks") = Value
            Else
                Throw New NoCurrentCustomerAckDetailException
            End If
        End Set
    End Property
    ''' <summary>
    ''' PurchasePrice and ItemCost are separate fields. Neither is calculated from the other here.
    ''' </summary>
    Public Property PurchasePrice() As Double
        Get
            If Not IsAffected Then Return (m_PurchasePrice) Else Throw New NoCurrentCustomerAckDetailException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchasePrice") Then Throw New ExpressionFoundException("PurchasePrice")
                m_PurchasePrice = Value
                DirtyFields.Item("PurchasePrice") = "PurchasePrice"
                AssignmentParams.Item("@param_PurchasePrice") = Value
            Else
                Throw New NoCurrentCustomerAckDetailException
            End If
        End Set
    End Property
    Public Property SalesTaxCode() As Int32
        Get
            If Not IsAffected Then Return (m_SalesTaxCode) Else Throw New NoCurrentCustomerAckDetailException
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalesTaxCode") Then Throw New ExpressionFoundException("SalesTaxCode")
                m_SalesTaxCode = Value
                DirtyFields.Item("SalesTaxCode") = "SalesTaxCode"
                AssignmentParams.Item("@param_SalesTaxCode") = Value
            Else
                Throw New NoCurrentCustomerAckDetailException
            End If
        End Set
    End Property
    ''' <summary>
    ''' An empty string is a distinct value and is stored as such. It is marked dirty just like a
    ''' non-empty code.
    ''' </summary>
    Public Property SupplierCode() As String
        Get
            If Not IsAffected Then Return (m_SupplierCode) Else Throw New NoCurrentCustomerAckDetailException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SupplierCode") Then Throw New ExpressionFoundException("SupplierCode")
                m_SupplierCode = Value
                DirtyFields.Item("SupplierCode") = "SupplierCode"
                AssignmentParams.Item("@param_SupplierCode") = Value
            Else
                Throw New NoCurrentCustomerAckDetailException
            End If
        End Set
    End Property
    Public Property FSF() As Double
        Get
            If Not IsAffected Then Return (m_FSF) Else Throw New NoCurrentCustomerAckDetailException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FSF") Then Throw New ExpressionFoundException("FSF")
                m_FSF = Value
                DirtyFields.Item("FSF") = "FSF"
                AssignmentParams.Item("@param_FSF") = Value
            Else
                Throw New NoCurrentCustomerAckDetailException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ItemCost is stored as assigned. Nothing here multiplies Rate by Quantity to produce it.
    ''' </summary>
    Public Property ItemCost() As Double
        Get
            If Not IsAffected Then Return (m_ItemCost) Else Throw New NoCurrentCustomerAckDetailException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ItemCost") Then Throw New ExpressionFoundException("ItemCost")
                m_ItemCost = Value
                DirtyFields.Item("ItemCost") = "ItemCost"
                AssignmentParams.Item("@param_ItemCost") = Value
            Else
                Throw New NoCurrentCustomerAckDetailException
            End If
        End Set
    End Property
    ''' <summary>
    ''' PurchaseUnit and SaleUnit are not converted into each other. Each keeps its own value.
    ''' </summary>
    Public Property PurchaseUnit() As Double
        Get
            If Not IsAffected Then Return (m_PurchaseUnit) Else Throw New NoCurrentCustomerAckDetailException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchaseUnit") Then Throw New ExpressionFoundException("PurchaseUnit")
                m_PurchaseUnit = Value
                DirtyFields.Item("PurchaseUnit") = "PurchaseUnit"
                AssignmentParams.Item("@param_PurchaseUnit") = Value
            Else
                Throw New NoCurrentCustomerAckDetailException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Setting StockAffected to True does not stop later reads or writes. Only IsAffected does
    ''' that.
    ''' </summary>
    Public Property StockAffected() As Boolean
        Get
            If Not IsAffected Then Return (m_StockAffected) Else Throw New NoCurrentCustomerAckDetailException
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_StockAffected") Then Throw New ExpressionFoundException("StockAffected")
                m_StockAffected = Value
                DirtyFields.Item("StockAffected") = "StockAffected"
                AssignmentParams.Item("@param_StockAffected") = Value
            Else
                Throw New NoCurrentCustomerAckDetailException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ExpiryBatchCode is loaded from its own column and is not taken from BatchCode.
    ''' </summary>
    Public Property ExpiryBatchCode() As Int32
        Get
            If Not IsAffected Then Return (m_ExpiryBatchCode) Else Throw New NoCurrentCustomerAckDetailException
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ExpiryBatchCode") Then Throw New ExpressionFoundException("ExpiryBatchCode")
                m_ExpiryBatchCode = Value
                DirtyFields.Item("ExpiryBatchCode") = "ExpiryBatchCode"
                AssignmentParams.Item("@param_ExpiryBatchCode") = Value
            Else
                Throw New NoCurrentCustomerAckDetailException
            End If
        End Set
    End Property
    ''' <summary>
    ''' IssuedQty is not limited by Quantity or AcceptedQty. A larger value is accepted.
    ''' </summary>
    Public Property IssuedQty() As Double
        Get
            If Not IsAffected Then Return (m_IssuedQty) Else Throw New NoCurrentCustomerAckDetailException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IssuedQty") Then Throw New ExpressionFoundException("IssuedQty")
                m_IssuedQty = Value
                DirtyFields.Item("IssuedQty") = "IssuedQty"
                AssignmentParams.Item("@param_IssuedQty") = Value
            Else
                Throw New NoCurrentCustomerAckDetailException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Id gets no special handling. Like every other field it can be set, is marked dirty and is
    ''' added to AssignmentParams.
    ''' </summary>
    Public Property Id() As Int32
        Get
            ' Like every other getter, this throws once IsAffected is set, so Id cannot be read
            ' back from an affected record either.
            If Not IsAffected Then Return (m_Id) Else Throw New NoCurrentCustomerAckDetailException
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                ' An expression bound under "@param_Id" blocks setting Id, exactly as for any
                ' other field.
                If ExpressionParams.ContainsKey("@param_Id") Then Throw New ExpressionFoundException("Id")
                m_Id = Value
                DirtyFields.Item("Id") = "Id"
                AssignmentParams.Item("@param_Id") = Value
            Else
                Throw New NoCurrentCustomerAckDetailException
            End If
        End Set
    End Property
#End Region
#Region "Constructors"
    ''' <summary>
    ''' Builds a record with no row loaded, so every field keeps its type default until it is set or
    ''' loaded. When Transaction is omitted it is passed on as Nothing.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        ' Connection and Transaction go to the base constructor unchanged. No Condition is
        ' involved, so nothing is read for this record here.
        MyBase.New(Connection, Transaction)
        ' Table is assigned after the base constructor returns. It is also the table name quoted
        ' in the missing-column error.
        Table = "CustomerAckDetail"
    End Sub
    ''' <summary>
    ''' Passes the condition, connection, transaction and lock flag unchanged to the base
    ''' constructor. The lock flag defaults to False.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition is passed on as given. Its text is not checked or changed in this class.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Both constructors assign the same table name. A change to it has to be made in both
        ' places.
        Table = "CustomerAckDetail"
    End Sub
#End Region
#Region "Protected Methods"
    ''' <summary>
    ''' Copies one row from the reader straight into the backing fields. It does not go through the
    ''' property setters, so a load adds nothing to DirtyFields or AssignmentParams, skips the
    ''' ExpressionParams check and ignores IsAffected. A freshly loaded object therefore has nothing
    ''' marked for saving until a property is set afterwards.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        ' Every column listed below must exist in the reader's result set, because GetOrdinal
        ' throws IndexOutOfRangeException for a missing name. The assignments run top to bottom.
        ' If one line throws, the fields above it already hold the new row and the fields below it
        ' keep whatever they held before.
        Try
            ' A DBNull column leaves its field untouched rather than resetting it. On a new
            ' instance that means the type default: 0 for numbers, Nothing for strings, False for
            ' StockAffected and Date.MinValue for dates. If the same instance is loaded twice and
            ' the second row has a null here, the value from the first row stays.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then m_CustomerCode = CType(Reader.GetValue(Reader.GetOrdinal("CustomerCode")), Int32)
            ' The method neither calls Read nor closes the reader when it succeeds. The caller
            ' must position the reader on a row first and still owns closing it afterwards. Each
            ' column's ordinal is looked up once for the null test and again for the value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then m_SeriesTransId = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")), Int32)
            ' A non-string column is converted to its text form, so a numeric 7 loads as "7".
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("AckNumber")) Then m_AckNumber = CType(Reader.GetValue(Reader.GetOrdinal("AckNumber")), Int32)
            ' If the column comes back as text, CType parses it as a date using the current
            ' culture. An unparseable value throws InvalidCastException, which goes to the general
            ' handler.
            If Not Reader.IsDBNull(Reader.GetOrdinal("AckDate")) Then m_AckDate = CType(Reader.GetValue(Reader.GetOrdinal("AckDate")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("AckTime")) Then m_AckTime = CType(Reader.GetValue(Reader.GetOrdinal("AckTime")), Date)
            ' CType to Int32 rounds a fractional value to the nearest even integer. A stored 2.5
            ' loads as 2, and 3.5 loads as 4.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), Int32)
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchCode")) Then m_BatchCode = CType(Reader.GetValue(Reader.GetOrdinal("BatchCode")), Int32)
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchDescription")) Then m_BatchDescription = CType(Reader.GetValue(Reader.GetOrdinal("BatchDescription")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryDate")) Then m_ExpiryDate = CType(Reader.GetValue(Reader.GetOrdinal("ExpiryDate")), Date)
            ' Decimal or Single columns are widened to Double here, so a stored decimal 12.50
            ' becomes 12.5. Decimal values with more significant digits than a Double can hold are
            ' rounded.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Quantity")) Then m_Quantity = CType(Reader.GetValue(Reader.GetOrdinal("Quantity")), Double)
            ' A text column holding digits, such as "3", is parsed into 3.0. Non-numeric text
            ' throws InvalidCastException.
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) Then m_FreeQty = CType(Reader.GetValue(Reader.GetOrdinal("FreeQty")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate")) Then m_Rate = CType(Reader.GetValue(Reader.GetOrdinal("Rate")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscPer")) Then m_DiscPer = CType(Reader.GetValue(Reader.GetOrdinal("DiscPer")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscAmount")) Then m_DiscAmount = CType(Reader.GetValue(Reader.GetOrdinal("DiscAmount")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("OverAllDiscount")) Then m_OverAllDiscount = CType(Reader.GetValue(Reader.GetOrdinal("OverAllDiscount")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrossAmount")) Then m_GrossAmount = CType(Reader.GetValue(Reader.GetOrdinal("GrossAmount")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("VatAmount")) Then m_VatAmount = CType(Reader.GetValue(Reader.GetOrdinal("VatAmount")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalAmount")) Then m_TotalAmount = CType(Reader.GetValue(Reader.GetOrdinal("TotalAmount")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then m_MRP = CType(Reader.GetValue(Reader.GetOrdinal("MRP")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalePrice")) Then m_SalePrice = CType(Reader.GetValue(Reader.GetOrdinal("SalePrice")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("SaleUnit")) Then m_SaleUnit = CType(Reader.GetValue(Reader.GetOrdinal("SaleUnit")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxCode")) Then m_PurchaseTaxCode = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseTaxCode")), Int32)
            If Not Reader.IsDBNull(Reader.GetOrdinal("OverallDiscValue")) Then m_OverallDiscValue = CType(Reader.GetValue(Reader.GetOrdinal("OverallDiscValue")), Double)
            ' CType from Object converts at run time, so a wider integer column is accepted as
            ' long as the value fits a Byte. A stored 200 loads as 200, but a stored 300 or -1
            ' raises OverflowException. That exception reaches the general handler below, which
            ' closes the reader. The Int32 fields behave the same way when a 64-bit column holds a
            ' value outside the Int32 range.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchType")) Then m_BatchType = CType(Reader.GetValue(Reader.GetOrdinal("BatchType")), Byte)
            If Not Reader.IsDBNull(Reader.GetOrdinal("RateMode")) Then m_RateMode = CType(Reader.GetValue(Reader.GetOrdinal("RateMode")), Byte)
            If Not Reader.IsDBNull(Reader.GetOrdinal("LessPercentage")) Then m_LessPercentage = CType(Reader.GetValue(Reader.GetOrdinal("LessPercentage")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("AcceptedQty")) Then m_AcceptedQty = CType(Reader.GetValue(Reader.GetOrdinal("AcceptedQty")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("RejectedQty")) Then m_RejectedQty = CType(Reader.GetValue(Reader.GetOrdinal("RejectedQty")), Double)
            ' Any conversion failure on this or a later line leaves the remaining fields from the
            ' previous load or their defaults.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TerminalNumber")) Then m_TerminalNumber = CType(Reader.GetValue(Reader.GetOrdinal("TerminalNumber")), Int32)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice")) Then m_PurchasePrice = CType(Reader.GetValue(Reader.GetOrdinal("PurchasePrice")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesTaxCode")) Then m_SalesTaxCode = CType(Reader.GetValue(Reader.GetOrdinal("SalesTaxCode")), Int32)
            ' A numeric SupplierCode column loads as its text, so a stored 7 becomes "7", without
            ' leading zeros.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("FSF")) Then m_FSF = CType(Reader.GetValue(Reader.GetOrdinal("FSF")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ItemCost")) Then m_ItemCost = CType(Reader.GetValue(Reader.GetOrdinal("ItemCost")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseUnit")) Then m_PurchaseUnit = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseUnit")), Double)
            ' A numeric column is converted as well: 0 loads as False and any other number loads
            ' as True.
            If Not Reader.IsDBNull(Reader.GetOrdinal("StockAffected")) Then m_StockAffected = CType(Reader.GetValue(Reader.GetOrdinal("StockAffected")), Boolean)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryBatchCode")) Then m_ExpiryBatchCode = CType(Reader.GetValue(Reader.GetOrdinal("ExpiryBatchCode")), Int32)
            ' A row with IssuedQty null keeps the earlier IssuedQty when the same instance is
            ' reused for another load.
            If Not Reader.IsDBNull(Reader.GetOrdinal("IssuedQty")) Then m_IssuedQty = CType(Reader.GetValue(Reader.GetOrdinal("IssuedQty")), Double)
            ' Id is loaded last. If any earlier column fails to convert, Id keeps its previous
            ' value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then m_Id = CType(Reader.GetValue(Reader.GetOrdinal("Id")), Int32)
        Catch eiox As System.IndexOutOfRangeException
            ' The reader is closed before the error is raised again. A caller must not read
            ' further rows from it after this method throws.
            Reader.Close()
            ' The caught exception's Message text is inserted into the new message along with the
            ' current Table value. The original IndexOutOfRangeException is not attached as the
            ' inner exception.
            Throw New ApplicationException("The Field " & eiox.Message & " does not exist in table " & Table)
        Catch ex As Exception
            ' This catches conversion failures such as InvalidCastException and OverflowException,
            ' and anything else the reader throws.
            Reader.Close()
            ' The same exception object is thrown again, so callers can still catch it by its
            ' specific type.
            Throw ex
        End Try
    End Sub
#End Region
End Class
