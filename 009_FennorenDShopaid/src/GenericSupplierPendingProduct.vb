Option Explicit On 

Imports Fennoren
Imports System.Data


<Serializable()> Public MustInherit Class GenericSupplierPendingProduct
    Inherits GenericWrapper

    ''' <summary>
    ''' The value-type members have no null state. Once loaded, a NULL column and a genuine zero
    ''' cannot be told apart. Only the String members can hold Nothing.
    ''' </summary>
    Private m_SupplierCode As Integer
    ''' <summary>
    ''' One of five String members, with BatchDescription, UserName, ReferenceNumber and Remarks.
    ''' Each is loaded with CStr, so a column that is not text still loads. For example, a numeric
    ''' 1234 arrives as the string "1234".
    ''' </summary>
    Private m_AckNumber As String
    ''' <summary>
    ''' One of three Date members, with ExpiryDate and ReferenceDate, all loaded with CDate. A
    ''' date-time column passes straight through. A text column is parsed under the current culture,
    ''' so the same text can load as different dates on machines with different regional settings.
    ''' </summary>
    Private m_AckDate As Date
    ''' <summary>
    ''' One of seven Integer members, with SupplierCode, BatchCode, PurchaseTaxCode, AckMode,
    ''' GenBatchCode and SalesTaxCode, all loaded with CInt. CInt rounds a fractional column value
    ''' half to even, so 7.5 loads as 8 and 6.5 loads as 6. A value outside the Integer range throws
    ''' OverflowException.
    ''' </summary>
    Private m_ProductCode As Integer
    Private m_BatchCode As Integer
    Private m_BatchDescription As String
    Private m_ExpiryDate As Date
    ''' <summary>
    ''' One of twenty Double members, all loaded with CDbl. A Decimal column is converted to the
    ''' nearest Double, so digits beyond about fifteen significant places can be lost on load.
    ''' </summary>
    Private m_Quantity As Double
    Private m_FreeQty As Double
    Private m_Rate As Double
    Private m_DiscPer As Double
    Private m_DiscAmount As Double
    Private m_OverAllDiscount As Double
    Private m_MRP As Double
    Private m_SalePrice As Double
    Private m_SaleUnit As Double
    ''' <summary>
    ''' PurchaseTaxCode and SalesTaxCode are plain Integers here. No lookup checks that the code
    ''' exists when it is set or loaded.
    ''' </summary>
    Private m_PurchaseTaxCode As Integer
    Private m_OverallDiscValue As Double
    ''' <summary>
    ''' One of two Byte members, with RateMode, both loaded with CByte. CByte also rounds half to
    ''' even, so 2.5 loads as 2 and 254.6 loads as 255. A value of 255.5 rounds to 256 and throws
    ''' OverflowException.
    ''' </summary>
    Private m_BatchType As Byte
    Private m_RateMode As Byte
    Private m_LessPercentage As Double
    Private m_UserName As String
    Private m_GrossAmount As Double
    Private m_VatAmount As Double
    Private m_TotalAmount As Double
    Private m_ReferenceNumber As String
    Private m_ReferenceDate As Date
    Private m_AcceptedQty As Double
    Private m_RejectedQty As Double
    Private m_Remarks As String
    Private m_AckMode As Integer
    Private m_GenBatchCode As Integer
    Private m_ItemCost As Double
    Private m_FSF As Double
    Private m_PurchaseUnit As Double
    Private m_PurchasePrice As Double
    ''' <summary>
    ''' The members, the properties and the reads in SetFieldValuesToFieldMembers all follow the
    ''' same column order. Comparing the three lists side by side shows at once when a column is
    ''' present in one place but not in another.
    ''' </summary>
    Private m_SalesTaxCode As Integer

    Public Property SupplierCode() As Integer
        Get
            ' Reads are refused in the same IsAffected state in which the setter refuses
            ' writes. A member is readable and writable only while IsAffected is False.
            If IsAffected Then Throw New NoCurrentSupplierPendingProductException
            ' The getter returns the member directly and touches neither DirtyFields nor
            ' AssignmentParams, so reading a property never marks anything dirty or queues a
            ' parameter.
            Return m_SupplierCode
        End Get
        Set(ByVal Value As Integer)
            ' Both refusals, IsAffected and then the expression binding, come before any
            ' change. A rejected write leaves the member, DirtyFields and AssignmentParams
            ' exactly as they were.
            If Not IsAffected Then
                ' A column already bound to an expression in ExpressionParams cannot also take
                ' a plain value. The key is "@param_" plus the property name, the same string
                ' written to AssignmentParams below, so both must change together.
                If ExpressionParams.ContainsKey("@param_SupplierCode") Then
                    ' The exception is given the bare property name, not the "@param_" key that
                    ' was found in ExpressionParams.
                    Throw New ExpressionFoundException("SupplierCode")
                End If
                ' The new value is not compared with the old one. Assigning the value already
                ' held still marks the field dirty and queues it as a parameter.
                m_SupplierCode = Value
                ' The DirtyFields key and value are the property name. It is also the column
                ' name read in SetFieldValuesToFieldMembers, so renaming a property means
                ' changing all of these strings.
                DirtyFields("SupplierCode") = "SupplierCode"
                ' The key is the same on every call. Setting SupplierCode to 5 and then to 7
                ' writes both values under the one "@param_SupplierCode" key, with 7 written last.
                AssignmentParams.Item("@param_SupplierCode") = Value
            Else : Throw New NoCurrentSupplierPendingProductException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String members accept Nothing and empty strings. No length or content check is made
    ''' before the value is queued.
    ''' </summary>
    Public Property AckNumber() As String
        Get
            ' On a new object, AckNumber returns Nothing when the column was NULL or was never
            ' set. A caller that reads AckNumber.Length at that point gets a
            ' NullReferenceException, not 0.
            If IsAffected Then Throw New NoCurrentSupplierPendingProductException
            Return m_AckNumber
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AckNumber") Then
                    Throw New ExpressionFoundException("AckNumber")
                End If
                m_AckNumber = Value
                DirtyFields("AckNumber") = "AckNumber"
                AssignmentParams.Item("@param_AckNumber") = Value
            Else : Throw New NoCurrentSupplierPendingProductException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Date has no empty state. An AckDate that was never set, or was NULL when loaded, reads
    ''' as 1/1/0001 on a new object.
    ''' </summary>
    Public Property AckDate() As Date
        Get
            If IsAffected Then Throw New NoCurrentSupplierPendingProductException
            Return m_AckDate
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AckDate") Then
                    Throw New ExpressionFoundException("AckDate")
                End If
                ' The Date is stored as passed, time of day included. Nothing here strips the
                ' time, so two AckDate values on the same day can still compare as different.
                m_AckDate = Value
                DirtyFields("AckDate") = "AckDate"
                AssignmentParams.Item("@param_AckDate") = Value
            Else : Throw New NoCurrentSupplierPendingProductException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ProductCode is not checked against BatchCode, GenBatchCode or any list of products here. Any
    ''' Integer, including 0 and negative numbers, is accepted and queued.
    ''' </summary>
    Public Property ProductCode() As Integer
        Get
            If IsAffected Then Throw New NoCurrentSupplierPendingProductException
            Return m_ProductCode
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductCode") Then
                    Throw New ExpressionFoundException("ProductCode")
                End If
                m_ProductCode = Value
                DirtyFields("ProductCode") = "ProductCode"
                AssignmentParams.Item("@param_ProductCode") = Value
            Else : Throw New NoCurrentSupplierPendingProductException
            End If
        End Set
    End Property
    Public Property BatchCode() As Integer
        Get
            If IsAffected Then Throw New NoCurrentSupplierPendingProductException
            Return m_BatchCode
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchCode") Then
                    Throw New ExpressionFoundException("BatchCode")
                End If
                m_BatchCode = Value
                DirtyFields("BatchCode") = "BatchCode"
                AssignmentParams.Item("@param_BatchCode") = Value
            Else : Throw New NoCurrentSupplierPendingProductException
            End If
        End Set
    End Property
    ''' <summary>
    ''' BatchDescription is kept apart from BatchCode and GenBatchCode. Changing any one of them
    ''' never updates the others.
    ''' </summary>
    Public Property BatchDescription() As String
        Get
            If IsAffected Then Throw New NoCurrentSupplierPendingProductException
            Return m_BatchDescription
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchDescription") Then
                    Throw New ExpressionFoundException("BatchDescription")
                End If
                m_BatchDescription = Value
                DirtyFields("BatchDescription") = "BatchDescription"
                AssignmentParams.Item("@param_BatchDescription") = Value
            Else : Throw New NoCurrentSupplierPendingProductException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ExpiryDate is not compared with AckDate or ReferenceDate. An ExpiryDate earlier than AckDate
    ''' is stored and queued as given.
    ''' </summary>
    Public Property ExpiryDate() As Date
        Get
            If IsAffected Then Throw New NoCurrentSupplierPendingProductException
            Return m_ExpiryDate
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ExpiryDate") Then
                    Throw New ExpressionFoundException("ExpiryDate")
                End If
                m_ExpiryDate = Value
                DirtyFields("ExpiryDate") = "ExpiryDate"
                AssignmentParams.Item("@param_ExpiryDate") = Value
            Else : Throw New NoCurrentSupplierPendingProductException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double with no sign or range check, so negative or fractional quantities are stored as
    ''' passed.
    ''' </summary>
    Public Property Quantity() As Double
        Get
            If IsAffected Then Throw New NoCurrentSupplierPendingProductException
            Return m_Quantity
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Quantity") Then
                    Throw New ExpressionFoundException("Quantity")
                End If
                m_Quantity = Value
                DirtyFields("Quantity") = "Quantity"
                ' Because no check is made, the special Double values are accepted too. For
                ' example, 0.0 / 0.0 yields NaN, and that NaN would be stored and queued as the
                ' Quantity.
                AssignmentParams.Item("@param_Quantity") = Value
            Else : Throw New NoCurrentSupplierPendingProductException
            End If
        End Set
    End Property
    ''' <summary>
    ''' FreeQty is kept apart from Quantity. Nothing in this class adds the two together, so
    ''' Quantity 10 with FreeQty 2 stays as 10 and 2, and any combined figure must be worked out by
    ''' the caller.
    ''' </summary>
    Public Property FreeQty() As Double
        Get
            If IsAffected Then Throw New NoCurrentSupplierPendingProductException
            Return m_FreeQty
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeQty") Then
                    Throw New ExpressionFoundException("FreeQty")
                End If
                m_FreeQty = Value
                DirtyFields("FreeQty") = "FreeQty"
                AssignmentParams.Item("@param_FreeQty") = Value
            Else : Throw New NoCurrentSupplierPendingProductException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Amounts are Double, so they carry binary rounding error. For example, 0.1 + 0.2 gives
    ''' 0.30000000000000004, which matters when comparing stored totals for equality.
    ''' </summary>
    Public Property Rate() As Double
        Get
            If IsAffected Then Throw New NoCurrentSupplierPendingProductException
            Return m_Rate
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Rate") Then
                    Throw New ExpressionFoundException("Rate")
                End If
                m_Rate = Value
                DirtyFields("Rate") = "Rate"
                AssignmentParams.Item("@param_Rate") = Value
            Else : Throw New NoCurrentSupplierPendingProductException
            End If
        End Set
    End Property
    ''' <summary>
    ''' DiscPer and DiscAmount are stored separately. Neither is worked out from the other or
    ''' from Rate here.
    ''' </summary>
    Public Property DiscPer() As Double
        Get
            If IsAffected Then Throw New NoCurrentSupplierPendingProductException
            Return m_DiscPer
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DiscPer") Then
                    Throw New ExpressionFoundException("DiscPer")
                End If
                m_DiscPer = Value
                DirtyFields("DiscPer") = "DiscPer"
                AssignmentParams.Item("@param_DiscPer") = Value
            Else : Throw New NoCurrentSupplierPendingProductException
            End If
        End Set
    End Property
    Public Property DiscAmount() As Double
        Get
            If IsAffected Then Throw New NoCurrentSupplierPendingProductException
            Return m_DiscAmount
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DiscAmount") Then
                    Throw New ExpressionFoundException("DiscAmount")
                End If
                m_DiscAmount = Value
                DirtyFields("DiscAmount") = "DiscAmount"
                AssignmentParams.Item("@param_DiscAmount") = Value
            Else : Throw New NoCurrentSupplierPendingProductException
            End If
        End Set
    End Property
    Public Property OverAllDiscount() As Double
        Get
            If IsAffected Then Throw New NoCurrentSupplierPendingProductException
            Return m_OverAllDiscount
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OverAllDiscount") Then
                    Throw New ExpressionFoundException("OverAllDiscount")
                End If
                m_OverAllDiscount = Value
                DirtyFields("OverAllDiscount") = "OverAllDiscount"
                AssignmentParams.Item("@param_OverAllDiscount") = Value
            Else : Throw New NoCurrentSupplierPendingProductException
            End If
        End Set
    End Property
    Public Property MRP() As Double
        Get
            If IsAffected Then Throw New NoCurrentSupplierPendingProductException
            Return m_MRP
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MRP") Then
                    Throw New ExpressionFoundException("MRP")
                End If
                m_MRP = Value
                DirtyFields("MRP") = "MRP"
                AssignmentParams.Item("@param_MRP") = Value
            Else : Throw New NoCurrentSupplierPendingProductException
            End If
        End Set
    End Property
    ''' <summary>
    ''' SalePrice is not compared with MRP or with PurchasePrice here. A SalePrice of 120 with an
    ''' MRP of 100 is stored and queued unchanged.
    ''' </summary>
    Public Property SalePrice() As Double
        Get
            If IsAffected Then Throw New NoCurrentSupplierPendingProductException
            Return m_SalePrice
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalePrice") Then
                    Throw New ExpressionFoundException("SalePrice")
                End If
                m_SalePrice = Value
                DirtyFields("SalePrice") = "SalePrice"
                AssignmentParams.Item("@param_SalePrice") = Value
            Else : Throw New NoCurrentSupplierPendingProductException
            End If
        End Set
    End Property
    ''' <summary>
    ''' SaleUnit is a Double, so fractional values such as 0.5 are kept as given. Nothing here ties
    ''' SaleUnit to PurchaseUnit.
    ''' </summary>
    Public Property SaleUnit() As Double
        Get
            If IsAffected Then Throw New NoCurrentSupplierPendingProductException
            Return m_SaleUnit
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SaleUnit") Then
                    Throw New ExpressionFoundException("SaleUnit")
                End If
                m_SaleUnit = Value
                DirtyFields("SaleUnit") = "SaleUnit"
                AssignmentParams.Item("@param_SaleUnit") = Value
            Else : Throw New NoCurrentSupplierPendingProductException
            End If
        End Set
    End Property
    Public Property PurchaseTaxCode() As Integer
        Get
            If IsAffected Then Throw New NoCurrentSupplierPendingProductException
            Return m_PurchaseTaxCode
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchaseTaxCode") Then
                    Throw New ExpressionFoundException("PurchaseTaxCode")
                End If
                m_PurchaseTaxCode = Value
                DirtyFields("PurchaseTaxCode") = "PurchaseTaxCode"
                AssignmentParams.Item("@param_PurchaseTaxCode") = Value
            Else : Throw New NoCurrentSupplierPendingProductException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A separate member, column and parameter from OverAllDiscount despite the similar name.
    ''' Each spelling is used exactly as written in its strings.
    ''' </summary>
    Public Property OverallDiscValue() As Double
        Get
            If IsAffected Then Throw New NoCurrentSupplierPendingProductException
            Return m_OverallDiscValue
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OverallDiscValue") Then
                    Throw New ExpressionFoundException("OverallDiscValue")
                End If
                m_OverallDiscValue = Value
                DirtyFields("OverallDiscValue") = "OverallDiscValue"
                AssignmentParams.Item("@param_OverallDiscValue") = Value
            Else : Throw New NoCurrentSupplierPendingProductException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte, so a value outside 0 to 255 cannot reach this setter. The narrowing happens at the
    ''' caller, before the IsAffected or expression checks.
    ''' </summary>
    Public Property BatchType() As Byte
        Get
            If IsAffected Then Throw New NoCurrentSupplierPendingProductException
            Return m_BatchType
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchType") Then
                    Throw New ExpressionFoundException("BatchType")
                End If
                m_BatchType = Value
                DirtyFields("BatchType") = "BatchType"
                AssignmentParams.Item("@param_BatchType") = Value
            Else : Throw New NoCurrentSupplierPendingProductException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same Byte range as BatchType. The database column must also fit in 0 to 255 or loading
    ''' fails.
    ''' </summary>
    Public Property RateMode() As Byte
        Get
            If IsAffected Then Throw New NoCurrentSupplierPendingProductException
            Return m_RateMode
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RateMode") Then
                    Throw New ExpressionFoundException("RateMode")
                End If
                m_RateMode = Value
                DirtyFields("RateMode") = "RateMode"
                AssignmentParams.Item("@param_RateMode") = Value
            Else : Throw New NoCurrentSupplierPendingProductException
            End If
        End Set
    End Property
    ''' <summary>
    ''' LessPercentage has no range check, so 150 or -5 is stored and queued as passed. Nothing in
    ''' this class applies it to Rate or to any amount.
    ''' </summary>
    Public Property LessPercentage() As Double
        Get
            If IsAffected Then Throw New NoCurrentSupplierPendingProductException
            Return m_LessPercentage
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LessPercentage") Then
                    Throw New ExpressionFoundException("LessPercentage")
                End If
                m_LessPercentage = Value
                DirtyFields("LessPercentage") = "LessPercentage"
                AssignmentParams.Item("@param_LessPercentage") = Value
            Else : Throw New NoCurrentSupplierPendingProductException
            End If
        End Set
    End Property
    ''' <summary>
    ''' UserName is not filled in by either constructor or by anything else in this class. It stays
    ''' Nothing on a new object until a caller sets it or a non-NULL column is loaded.
    ''' </summary>
    Public Property UserName() As String
        Get
            If IsAffected Then Throw New NoCurrentSupplierPendingProductException
            Return m_UserName
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw New ExpressionFoundException("UserName")
                End If
                m_UserName = Value
                DirtyFields("UserName") = "UserName"
                AssignmentParams.Item("@param_UserName") = Value
            Else : Throw New NoCurrentSupplierPendingProductException
            End If
        End Set
    End Property
    Public Property GrossAmount() As Double
        Get
            If IsAffected Then Throw New NoCurrentSupplierPendingProductException
            Return m_GrossAmount
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GrossAmount") Then
                    Throw New ExpressionFoundException("GrossAmount")
                End If
                m_GrossAmount = Value
                DirtyFields("GrossAmount") = "GrossAmount"
                AssignmentParams.Item("@param_GrossAmount") = Value
            Else : Throw New NoCurrentSupplierPendingProductException
            End If
        End Set
    End Property
    ''' <summary>
    ''' VatAmount is not worked out from PurchaseTaxCode, SalesTaxCode or GrossAmount here. It holds
    ''' whatever was last set or loaded.
    ''' </summary>
    Public Property VatAmount() As Double
        Get
            If IsAffected Then Throw New NoCurrentSupplierPendingProductException
            Return m_VatAmount
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_VatAmount") Then
                    Throw New ExpressionFoundException("VatAmount")
                End If
                m_VatAmount = Value
                DirtyFields("VatAmount") = "VatAmount"
                AssignmentParams.Item("@param_VatAmount") = Value
            Else : Throw New NoCurrentSupplierPendingProductException
            End If
        End Set
    End Property
    ''' <summary>
    ''' GrossAmount, VatAmount and TotalAmount are independent members. Nothing here keeps
    ''' TotalAmount equal to GrossAmount plus VatAmount, so each must be set on its own.
    ''' </summary>
    Public Property TotalAmount() As Double
        Get
            If IsAffected Then Throw New NoCurrentSupplierPendingProductException
            Return m_TotalAmount
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalAmount") Then
                    Throw New ExpressionFoundException("TotalAmount")
                End If
                m_TotalAmount = Value
                DirtyFields("TotalAmount") = "TotalAmount"
                ' A disagreeing total is queued as given. For example, GrossAmount 100 and
                ' VatAmount 18 with a TotalAmount of 110 is stored exactly so.
                AssignmentParams.Item("@param_TotalAmount") = Value
            Else : Throw New NoCurrentSupplierPendingProductException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ReferenceNumber is free text like AckNumber. No format or uniqueness check is made before it
    ''' is queued.
    ''' </summary>
    Public Property ReferenceNumber() As String
        Get
            If IsAffected Then Throw New NoCurrentSupplierPendingProductException
            Return m_ReferenceNumber
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReferenceNumber") Then
                    Throw New ExpressionFoundException("ReferenceNumber")
                End If
                m_ReferenceNumber = Value
                DirtyFields("ReferenceNumber") = "ReferenceNumber"
                AssignmentParams.Item("@param_ReferenceNumber") = Value
            Else : Throw New NoCurrentSupplierPendingProductException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same NULL and unset behaviour as AckDate. ReferenceDate is not checked against AckDate
    ''' here.
    ''' </summary>
    Public Property ReferenceDate() As Date
        Get
            If IsAffected Then Throw New NoCurrentSupplierPendingProductException
            Return m_ReferenceDate
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReferenceDate") Then
                    Throw New ExpressionFoundException("ReferenceDate")
                End If
                m_ReferenceDate = Value
                DirtyFields("ReferenceDate") = "ReferenceDate"
                AssignmentParams.Item("@param_ReferenceDate") = Value
            Else : Throw New NoCurrentSupplierPendingProductException
            End If
        End Set
    End Property
    ''' <summary>
    ''' AcceptedQty and RejectedQty are not checked against Quantity or against each other here.
    ''' For example, 10 received with 8 accepted and 5 rejected is stored as given.
    ''' </summary>
    Public Property AcceptedQty() As Double
        Get
            If IsAffected Then Throw New NoCurrentSupplierPendingProductException
            Return m_AcceptedQty
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AcceptedQty") Then
                    Throw New ExpressionFoundException("AcceptedQty")
                End If
                m_AcceptedQty = Value
                DirtyFields("AcceptedQty") = "AcceptedQty"
                AssignmentParams.Item("@param_AcceptedQty") = Value
            Else : Throw New NoCurrentSupplierPendingProductException
            End If
        End Set
    End Property
    Public Property RejectedQty() As Double
        Get
            If IsAffected Then Throw New NoCurrentSupplierPendingProductException
            Return m_RejectedQty
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RejectedQty") Then
                    Throw New ExpressionFoundException("RejectedQty")
                End If
                m_RejectedQty = Value
                DirtyFields("RejectedQty") = "RejectedQty"
                AssignmentParams.Item("@param_RejectedQty") = Value
            Else : Throw New NoCurrentSupplierPendingProductException
            End If
        End Set
    End Property
    Public Property Remarks() As String
        Get
            If IsAffected Then Throw New NoCurrentSupplierPendingProductException
            Return m_Remarks
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Remarks") Then
                    Throw New ExpressionFoundException("Remarks")
                End If
                m_Remarks = Value
                DirtyFields("Remarks") = "Remarks"
                AssignmentParams.Item("@param_Remarks") = Value
            Else : Throw New NoCurrentSupplierPendingProductException
            End If
        End Set
    End Property
    ''' <summary>
    ''' AckMode takes any Integer, and no set of allowed values is enforced. A value such as 99 is
    ''' stored and queued as given, and it loads back the same way through CInt.
    ''' </summary>
    Public Property AckMode() As Integer
        Get
            If IsAffected Then Throw New NoCurrentSupplierPendingProductException
            Return m_AckMode
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AckMode") Then
                    Throw New ExpressionFoundException("AckMode")
                End If
                m_AckMode = Value
                DirtyFields("AckMode") = "AckMode"
                AssignmentParams.Item("@param_AckMode") = Value
            Else : Throw New NoCurrentSupplierPendingProductException
            End If
        End Set
    End Property
    ''' <summary>
    ''' GenBatchCode and BatchCode are separate members. Setting one does not touch the other.
    ''' </summary>
    Public Property GenBatchCode() As Integer
        Get
            If IsAffected Then Throw New NoCurrentSupplierPendingProductException
            Return m_GenBatchCode
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GenBatchCode") Then
                    Throw New ExpressionFoundException("GenBatchCode")
                End If
                m_GenBatchCode = Value
                DirtyFields("GenBatchCode") = "GenBatchCode"
                AssignmentParams.Item("@param_GenBatchCode") = Value
            Else : Throw New NoCurrentSupplierPendingProductException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ItemCost is stored on its own. It is not derived from PurchasePrice, Rate, the discount
    ''' members or FSF here, so changing any of those leaves ItemCost as it was.
    ''' </summary>
    Public Property ItemCost() As Double
        Get
            If IsAffected Then Throw New NoCurrentSupplierPendingProductException
            Return m_ItemCost
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ItemCost") Then
                    Throw New ExpressionFoundException("ItemCost")
                End If
                m_ItemCost = Value
                DirtyFields("ItemCost") = "ItemCost"
                AssignmentParams.Item("@param_ItemCost") = Value
            Else : Throw New NoCurrentSupplierPendingProductException
            End If
        End Set
    End Property
    Public Property FSF() As Double
        Get
            If IsAffected Then Throw New NoCurrentSupplierPendingProductException
            Return m_FSF
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FSF") Then
                    Throw New ExpressionFoundException("FSF")
                End If
                m_FSF = Value
                DirtyFields("FSF") = "FSF"
                AssignmentParams.Item("@param_FSF") = Value
            Else : Throw New NoCurrentSupplierPendingProductException
            End If
        End Set
    End Property
    ''' <summary>
    ''' PurchaseUnit is a Double like SaleUnit, and the two are independent. Neither is used to
    ''' convert PurchasePrice or SalePrice in this class.
    ''' </summary>
    Public Property PurchaseUnit() As Double
        Get
            If IsAffected Then Throw New NoCurrentSupplierPendingProductException
            Return m_PurchaseUnit
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchaseUnit") Then
                    Throw New ExpressionFoundException("PurchaseUnit")
                End If
                m_PurchaseUnit = Value
                DirtyFields("PurchaseUnit") = "PurchaseUnit"
                AssignmentParams.Item("@param_PurchaseUnit") = Value
            Else : Throw New NoCurrentSupplierPendingProductException
            End If
        End Set
    End Property
    Public Property PurchasePrice() As Double
        Get
            If IsAffected Then Throw New NoCurrentSupplierPendingProductException
            Return m_PurchasePrice
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchasePrice") Then
                    Throw New ExpressionFoundException("PurchasePrice")
                End If
                m_PurchasePrice = Value
                DirtyFields("PurchasePrice") = "PurchasePrice"
                AssignmentParams.Item("@param_PurchasePrice") = Value
            Else : Throw New NoCurrentSupplierPendingProductException
            End If
        End Set
    End Property
    ''' <summary>
    ''' SalesTaxCode is like PurchaseTaxCode: a plain Integer, set and loaded independently of it,
    ''' with no link between the two.
    ''' </summary>
    Public Property SalesTaxCode() As Integer
        Get
            If IsAffected Then Throw New NoCurrentSupplierPendingProductException
            Return m_SalesTaxCode
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalesTaxCode") Then
                    Throw New ExpressionFoundException("SalesTaxCode")
                End If
                m_SalesTaxCode = Value
                DirtyFields("SalesTaxCode") = "SalesTaxCode"
                AssignmentParams.Item("@param_SalesTaxCode") = Value
            Else : Throw New NoCurrentSupplierPendingProductException
            End If
        End Set
    End Property

    ''' <summary>
    ''' MyBase.New must be the first statement. Table is therefore assigned only after the base
    ''' constructor has finished, and nothing the base constructor does sees this table name.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' The connection and the optional transaction go to the base unchanged. This constructor
        ' adds nothing but the table name.
        MyBase.New(Connection, Transaction)
        ' Both constructors set the same table name, and derived classes inherit it unless
        ' they assign Table again.
        Table = "SupplierPendingProducts"
    End Sub
    ''' <summary>
    ''' Condition and IsLockRequired go to the base unchanged. Transaction defaults to Nothing
    ''' and IsLockRequired to False. Table is set afterwards, as in the other constructor.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' The arguments are passed in the same order they are received, with Condition first.
        ' Condition is not read or altered in this class.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "SupplierPendingProducts"
    End Sub

    ''' <summary>
    ''' Copies one row into the members directly, not through the properties. Loading therefore
    ''' adds nothing to DirtyFields or AssignmentParams and skips the ExpressionParams check. It
    ''' is Overridable, so a derived class can read further columns.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' A NULL column is skipped, not cleared, so its member keeps what it already held. On
        ' a new object that is the type default: 0, Nothing, or 1/1/0001 for dates. If the
        ' same object is loaded again, it is the previous row's value.
        Try
            ' GetOrdinal throws when the reader has no column of that name. The query feeding
            ' this reader must return every column read here, even those a caller never uses.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then _
                m_SupplierCode = CInt(Reader.GetValue(Reader.GetOrdinal("SupplierCode")))
            ' Reader must already be on a row, since IsDBNull and GetValue read the current row.
            ' Each column name is resolved twice, once for the IsDBNull test and once for
            ' GetValue, so a rename has to change both strings. An empty string is not DBNull, so
            ' a column holding "" replaces AckNumber with "" instead of leaving the old value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("AckNumber")) Then _
                m_AckNumber = CStr(Reader.GetValue(Reader.GetOrdinal("AckNumber")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("AckDate")) Then _
                m_AckDate = CDate(Reader.GetValue(Reader.GetOrdinal("AckDate")))
            ' A bigint column holding a value above 2147483647 makes CInt throw OverflowException
            ' here. The load then stops at ProductCode, with only SupplierCode, AckNumber and
            ' AckDate already taken from the new row.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then _
                m_ProductCode = CInt(Reader.GetValue(Reader.GetOrdinal("ProductCode")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchCode")) Then _
                m_BatchCode = CInt(Reader.GetValue(Reader.GetOrdinal("BatchCode")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchDescription")) Then _
                m_BatchDescription = CStr(Reader.GetValue(Reader.GetOrdinal("BatchDescription")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryDate")) Then _
                m_ExpiryDate = CDate(Reader.GetValue(Reader.GetOrdinal("ExpiryDate")))
            ' CDbl turns a Decimal 0.1 into the nearest Double, which prints as 0.1 but is not
            ' exactly 0.1. Sums of loaded quantities can therefore drift in the last digits.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Quantity")) Then _
                m_Quantity = CDbl(Reader.GetValue(Reader.GetOrdinal("Quantity")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) Then _
                m_FreeQty = CDbl(Reader.GetValue(Reader.GetOrdinal("FreeQty")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate")) Then _
                m_Rate = CDbl(Reader.GetValue(Reader.GetOrdinal("Rate")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscPer")) Then _
                m_DiscPer = CDbl(Reader.GetValue(Reader.GetOrdinal("DiscPer")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscAmount")) Then _
                m_DiscAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("DiscAmount")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("OverAllDiscount")) Then _
                m_OverAllDiscount = CDbl(Reader.GetValue(Reader.GetOrdinal("OverAllDiscount")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then _
                m_MRP = CDbl(Reader.GetValue(Reader.GetOrdinal("MRP")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalePrice")) Then _
                m_SalePrice = CDbl(Reader.GetValue(Reader.GetOrdinal("SalePrice")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SaleUnit")) Then _
                m_SaleUnit = CDbl(Reader.GetValue(Reader.GetOrdinal("SaleUnit")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxCode")) Then _
                m_PurchaseTaxCode = CInt(Reader.GetValue(Reader.GetOrdinal("PurchaseTaxCode")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("OverallDiscValue")) Then _
                m_OverallDiscValue = CDbl(Reader.GetValue(Reader.GetOrdinal("OverallDiscValue")))
            ' For example, if the BatchType column holds 300, CByte throws here. SupplierCode
            ' through OverallDiscValue already hold the new row, while RateMode and every later
            ' member keep their earlier values.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchType")) Then _
                m_BatchType = CByte(Reader.GetValue(Reader.GetOrdinal("BatchType")))
            ' RateMode is the second and last Byte read. A column of a wider numeric type still
            ' loads, as long as its value rounds into 0 to 255.
            If Not Reader.IsDBNull(Reader.GetOrdinal("RateMode")) Then _
                m_RateMode = CByte(Reader.GetValue(Reader.GetOrdinal("RateMode")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("LessPercentage")) Then _
                m_LessPercentage = CDbl(Reader.GetValue(Reader.GetOrdinal("LessPercentage")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then _
                m_UserName = CStr(Reader.GetValue(Reader.GetOrdinal("UserName")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrossAmount")) Then _
                m_GrossAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("GrossAmount")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("VatAmount")) Then _
                m_VatAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("VatAmount")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalAmount")) Then _
                m_TotalAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalAmount")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) Then _
                m_ReferenceNumber = CStr(Reader.GetValue(Reader.GetOrdinal("ReferenceNumber")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) Then _
                m_ReferenceDate = CDate(Reader.GetValue(Reader.GetOrdinal("ReferenceDate")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("AcceptedQty")) Then _
                m_AcceptedQty = CDbl(Reader.GetValue(Reader.GetOrdinal("AcceptedQty")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("RejectedQty")) Then _
                m_RejectedQty = CDbl(Reader.GetValue(Reader.GetOrdinal("RejectedQty")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then _
                m_Remarks = CStr(Reader.GetValue(Reader.GetOrdinal("Remarks")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("AckMode")) Then _
                m_AckMode = CInt(Reader.GetValue(Reader.GetOrdinal("AckMode")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("GenBatchCode")) Then _
                m_GenBatchCode = CInt(Reader.GetValue(Reader.GetOrdinal("GenBatchCode")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ItemCost")) Then _
                m_ItemCost = CDbl(Reader.GetValue(Reader.GetOrdinal("ItemCost")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("FSF")) Then _
                m_FSF = CDbl(Reader.GetValue(Reader.GetOrdinal("FSF")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseUnit")) Then _
                m_PurchaseUnit = CDbl(Reader.GetValue(Reader.GetOrdinal("PurchaseUnit")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice")) Then _
                m_PurchasePrice = CDbl(Reader.GetValue(Reader.GetOrdinal("PurchasePrice")))
            ' SalesTaxCode is the last column read. Getting past this line means every column
            ' above was found and converted, so the whole row has been copied into the members.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesTaxCode")) Then _
                m_SalesTaxCode = CInt(Reader.GetValue(Reader.GetOrdinal("SalesTaxCode")))
        Catch e As Exception
            ' A failed lookup or conversion stops the copy partway. Members read before it
            ' hold the new row and members after it keep their old values, and the exception
            ' reaches the caller.
            Throw e
        End Try
    End Sub

End Class
