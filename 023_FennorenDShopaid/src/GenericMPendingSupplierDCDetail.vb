#Region "Imports"

Imports System
Imports System.Data
Imports System.Management
Imports System.Security.Cryptography
Imports Fennoren.Win.ShopaidExceptions
#End Region

#Region "GenericMPendingSupplierDCDetail"
<Serializable()> Public MustInherit Class GenericMPendingSupplierDCDetail : Inherits GenericWrapper

#Region "Field Members"

    ''' <summary>
    ''' Backing fields start at the type defaults (0, Nothing, False, DateTime.MinValue). A
    ''' value is replaced only by a setter or by a non-NULL column in
    ''' SetFieldValuesToFieldMembers.
    ''' </summary>
    Private m_ID As Integer
    ''' <summary>
    ''' An Integer column of its own; no code here derives it from ID or checks it for uniqueness.
    ''' </summary>
    Private m_DCNumber As Integer
    ''' <summary>
    ''' DateTime.MinValue here can mean three things: no row was loaded, DCDate was NULL on load, or
    ''' MinValue was set on purpose. The field alone cannot tell them apart.
    ''' </summary>
    Private m_DCDate As DateTime
    ''' <summary>
    ''' Kept as a full DateTime, so any date part the column carries is held along with the time of
    ''' day.
    ''' </summary>
    Private m_DCTime As DateTime
    ''' <summary>
    ''' Stays Nothing when the row's SupplierCode is NULL or no row has been loaded, so callers
    ''' must allow for Nothing rather than an empty string.
    ''' </summary>
    Private m_SupplierCode As String
    ''' <summary>
    ''' ProductCode is an Integer and SupplierCode a String, so the two codes go through different
    ''' conversions on load (CInt versus CStr) and have different defaults (0 versus Nothing).
    ''' </summary>
    Private m_ProductCode As Integer
    Private m_Quantity As Double
    Private m_BatchCode As Integer
    ''' <summary>
    ''' Like SupplierCode, this and every other String field stays Nothing after a NULL column or
    ''' when no row has been loaded.
    ''' </summary>
    Private m_BatchDescription As String
    Private m_PurchaseUnit As Integer
    ''' <summary>
    ''' Prices and amounts are Double, so decimal values such as 0.1 are stored as the nearest
    ''' binary fraction, and sums may differ from exact decimal arithmetic in the last digits.
    ''' </summary>
    Private m_PurchasePrice As Double
    ''' <summary>
    ''' Holds only the tax code number; no rate or computed tax is stored with it, and the totals
    ''' are separate fields.
    ''' </summary>
    Private m_PurchaseTaxcode As Integer
    Private m_SaleUnit As Integer
    Private m_SalePrice As Double
    Private m_SaleTaxcode As Integer
    Private m_MRP As Double
    ''' <summary>
    ''' Stored as text, so a value such as "007" keeps its leading zeros when the column is a string
    ''' column.
    ''' </summary>
    Private m_ReferenceNumber As String
    ''' <summary>
    ''' ProdDis and DiscountAmt are independent Double fields; nothing in this class computes one
    ''' from the other or checks that they agree.
    ''' </summary>
    Private m_ProdDis As Double
    Private m_FreeQty As Double
    ''' <summary>
    ''' SeriesName and SeriesTransID are loaded and set separately; changing one does not touch the
    ''' other or its dirty entry.
    ''' </summary>
    Private m_SeriesName As String
    Private m_SeriesTransID As Integer
    Private m_DiscountAmt As Double
    Private m_TransactionValidity As Boolean
    Private m_UserName As String
    Private m_IsStatisticsUpdated As Boolean
    Private m_TotalAmount As Double
    Private m_TotalTax As Double
    Private m_ModifyNumber As Integer
    ''' <summary>
    ''' The three unit-of-measure fields are plain values; nothing here uses them to convert
    ''' Quantity or prices between units.
    ''' </summary>
    Private m_PurchasedUOMCode As Integer
    Private m_PurchasedUOMQty As Double
    Private m_PriceUOMValue As Double

#End Region

#Region "Properties"

    ''' <summary>
    ''' Every property here follows the same pattern. Both get and set throw
    ''' NoCurrentMPendingSupplierDCDetailException while IsAffected is True, so a value can
    ''' neither be read nor changed in that state.
    ''' </summary>
    Public Property ID() As Integer
        Get
            If Not IsAffected Then
                ' Reading never changes DirtyFields or AssignmentParams; only setters queue a
                ' column.
                Return m_ID
            Else
                ' Reads fail under IsAffected just as writes do, so code that only displays values
                ' must test IsAffected first or handle NoCurrentMPendingSupplierDCDetailException.
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            ' IsAffected is tested before the expression check. While IsAffected is True, a set on
            ' a column that has an expression reports NoCurrentMPendingSupplierDCDetailException,
            ' not ExpressionFoundException.
            If Not IsAffected Then
                ' A column already driven by an expression parameter cannot also take a plain
                ' value. The check runs before anything is written, so a rejected set leaves
                ' the field, DirtyFields and AssignmentParams exactly as they were.
                If ExpressionParams.ContainsKey("@param_ID") = True Then
                    Throw New ExpressionFoundException("ID")
                End If
                ' The field changes before the column is queued, so a getter call right after this
                ' set returns Value even though nothing has been written to the database.
                m_ID = Value
                ' DirtyFields is keyed by the property name, so setting it again overwrites
                ' the one entry instead of adding a duplicate. The new value is not compared
                ' with the old one, so assigning the same value still marks the column dirty.
                DirtyFields("ID") = "ID"
                ' The key must be "@param_" followed by the property name. It is the same key
                ' the expression check tests, and that is how the two collections stay
                ' mutually exclusive per column.
                AssignmentParams("@param_ID") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Set
    End Property

    Public Property DCNumber() As Integer
        Get
            If Not IsAffected Then
                Return m_DCNumber
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' The check does not compare Value with the current field, so once an expression
                ' exists for DCNumber every set is rejected, even one that would not change
                ' anything.
                If ExpressionParams.ContainsKey("@param_DCNumber") = True Then
                    Throw New ExpressionFoundException("DCNumber")
                End If
                m_DCNumber = Value
                DirtyFields("DCNumber") = "DCNumber"
                AssignmentParams("@param_DCNumber") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' DCDate and DCTime are separate DateTime columns. Each is stored whole, and no part of
    ''' one is copied into the other here.
    ''' </summary>
    Public Property DCDate() As DateTime
        Get
            ' Returns DateTime.MinValue rather than throwing when no date was loaded; only
            ' IsAffected makes this getter throw.
            If Not IsAffected Then
                Return m_DCDate
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DCDate") = True Then
                    Throw New ExpressionFoundException("DCDate")
                End If
                ' The DateTime is kept whole, including its Kind and any time-of-day part; nothing
                ' truncates it to midnight.
                m_DCDate = Value
                DirtyFields("DCDate") = "DCDate"
                AssignmentParams("@param_DCDate") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Set
    End Property

    Public Property DCTime() As DateTime
        Get
            If Not IsAffected Then
                Return m_DCTime
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DCTime") = True Then
                    Throw New ExpressionFoundException("DCTime")
                End If
                ' Setting DCTime does not queue DCDate again; only DCTime is added to DirtyFields
                ' here.
                m_DCTime = Value
                DirtyFields("DCTime") = "DCTime"
                AssignmentParams("@param_DCTime") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Set
    End Property

    Public Property SupplierCode() As String
        Get
            If Not IsAffected Then
                ' May return Nothing, so a caller must check for Nothing before calling string
                ' methods on the result.
                Return m_SupplierCode
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SupplierCode") = True Then
                    Throw New ExpressionFoundException("SupplierCode")
                End If
                ' Nothing and an empty string are both accepted without checks, and the value goes
                ' into AssignmentParams exactly as given.
                m_SupplierCode = Value
                DirtyFields("SupplierCode") = "SupplierCode"
                AssignmentParams("@param_SupplierCode") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Any Integer is accepted, including 0 and negatives; no lookup confirms that the code refers
    ''' to an existing product.
    ''' </summary>
    Public Property ProductCode() As Integer
        Get
            If Not IsAffected Then
                Return m_ProductCode
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductCode") = True Then
                    Throw New ExpressionFoundException("ProductCode")
                End If
                m_ProductCode = Value
                DirtyFields("ProductCode") = "ProductCode"
                AssignmentParams("@param_ProductCode") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Quantity and FreeQty are Double, so fractional amounts are kept as they are.
    ''' Integer-typed columns such as ProductCode and BatchCode cannot hold them.
    ''' </summary>
    Public Property Quantity() As Double
        Get
            If Not IsAffected Then
                ' Returns the Double as held, with no rounding to a fixed number of decimal
                ' places.
                Return m_Quantity
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Quantity") = True Then
                    Throw New ExpressionFoundException("Quantity")
                End If
                ' NaN, infinity and negative values pass through unchanged, since no range check
                ' runs before the field and AssignmentParams are written.
                m_Quantity = Value
                DirtyFields("Quantity") = "Quantity"
                AssignmentParams("@param_Quantity") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Set
    End Property

    Public Property BatchCode() As Integer
        Get
            If Not IsAffected Then
                Return m_BatchCode
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchCode") = True Then
                    Throw New ExpressionFoundException("BatchCode")
                End If
                ' BatchCode and BatchDescription are queued separately, so setting only the code
                ' leaves the stored description as it was.
                m_BatchCode = Value
                DirtyFields("BatchCode") = "BatchCode"
                AssignmentParams("@param_BatchCode") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Set
    End Property

    Public Property BatchDescription() As String
        Get
            If Not IsAffected Then
                Return m_BatchDescription
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchDescription") = True Then
                    Throw New ExpressionFoundException("BatchDescription")
                End If
                m_BatchDescription = Value
                DirtyFields("BatchDescription") = "BatchDescription"
                AssignmentParams("@param_BatchDescription") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' An Integer like SaleUnit; the two unit columns are independent, and setting one never
    ''' updates the other.
    ''' </summary>
    Public Property PurchaseUnit() As Integer
        Get
            If Not IsAffected Then
                Return m_PurchaseUnit
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchaseUnit") = True Then
                    Throw New ExpressionFoundException("PurchaseUnit")
                End If
                m_PurchaseUnit = Value
                DirtyFields("PurchaseUnit") = "PurchaseUnit"
                AssignmentParams("@param_PurchaseUnit") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Set
    End Property

    Public Property PurchasePrice() As Double
        Get
            If Not IsAffected Then
                Return m_PurchasePrice
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchasePrice") = True Then
                    Throw New ExpressionFoundException("PurchasePrice")
                End If
                ' A negative or zero price is stored as given; nothing checks it against SalePrice
                ' or MRP.
                m_PurchasePrice = Value
                DirtyFields("PurchasePrice") = "PurchasePrice"
                AssignmentParams("@param_PurchasePrice") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Set
    End Property

    Public Property PurchaseTaxcode() As Integer
        Get
            If Not IsAffected Then
                Return m_PurchaseTaxcode
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchaseTaxcode") = True Then
                    Throw New ExpressionFoundException("PurchaseTaxcode")
                End If
                ' Only the code is queued; TotalTax keeps its previous value until it is set too.
                m_PurchaseTaxcode = Value
                DirtyFields("PurchaseTaxcode") = "PurchaseTaxcode"
                AssignmentParams("@param_PurchaseTaxcode") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Set
    End Property

    Public Property SaleUnit() As Integer
        Get
            If Not IsAffected Then
                Return m_SaleUnit
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SaleUnit") = True Then
                    Throw New ExpressionFoundException("SaleUnit")
                End If
                m_SaleUnit = Value
                DirtyFields("SaleUnit") = "SaleUnit"
                AssignmentParams("@param_SaleUnit") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Set
    End Property

    Public Property SalePrice() As Double
        Get
            If Not IsAffected Then
                Return m_SalePrice
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalePrice") = True Then
                    Throw New ExpressionFoundException("SalePrice")
                End If
                ' SalePrice is not compared with MRP, so a sale price of 120 against an MRP of 100
                ' is stored without any error.
                m_SalePrice = Value
                DirtyFields("SalePrice") = "SalePrice"
                AssignmentParams("@param_SalePrice") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Set
    End Property

    Public Property SaleTaxcode() As Integer
        Get
            If Not IsAffected Then
                Return m_SaleTaxcode
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SaleTaxcode") = True Then
                    Throw New ExpressionFoundException("SaleTaxcode")
                End If
                m_SaleTaxcode = Value
                DirtyFields("SaleTaxcode") = "SaleTaxcode"
                AssignmentParams("@param_SaleTaxcode") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Set
    End Property

    Public Property MRP() As Double
        Get
            If Not IsAffected Then
                Return m_MRP
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MRP") = True Then
                    Throw New ExpressionFoundException("MRP")
                End If
                ' Queues only MRP; prices already set on this instance are left untouched.
                m_MRP = Value
                DirtyFields("MRP") = "MRP"
                AssignmentParams("@param_MRP") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Set
    End Property

    Public Property ReferenceNumber() As String
        Get
            If Not IsAffected Then
                Return m_ReferenceNumber
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReferenceNumber") = True Then
                    Throw New ExpressionFoundException("ReferenceNumber")
                End If
                ' Like SupplierCode, Nothing is accepted and placed in AssignmentParams as is.
                m_ReferenceNumber = Value
                DirtyFields("ReferenceNumber") = "ReferenceNumber"
                AssignmentParams("@param_ReferenceNumber") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Set
    End Property

    Public Property ProdDis() As Double
        Get
            If Not IsAffected Then
                Return m_ProdDis
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProdDis") = True Then
                    Throw New ExpressionFoundException("ProdDis")
                End If
                ' ProdDis is stored as passed; DiscountAmt, TotalAmount and TotalTax do not change
                ' when it does.
                m_ProdDis = Value
                DirtyFields("ProdDis") = "ProdDis"
                AssignmentParams("@param_ProdDis") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Set
    End Property

    Public Property FreeQty() As Double
        Get
            If Not IsAffected Then
                Return m_FreeQty
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeQty") = True Then
                    Throw New ExpressionFoundException("FreeQty")
                End If
                ' FreeQty is kept apart from Quantity: setting Quantity to 10 and FreeQty to 2
                ' leaves Quantity at 10, and no combined count is stored.
                m_FreeQty = Value
                DirtyFields("FreeQty") = "FreeQty"
                AssignmentParams("@param_FreeQty") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Set
    End Property

    Public Property SeriesName() As String
        Get
            If Not IsAffected Then
                Return m_SeriesName
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesName") = True Then
                    Throw New ExpressionFoundException("SeriesName")
                End If
                m_SeriesName = Value
                DirtyFields("SeriesName") = "SeriesName"
                AssignmentParams("@param_SeriesName") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Set
    End Property

    Public Property SeriesTransID() As Integer
        Get
            If Not IsAffected Then
                Return m_SeriesTransID
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesTransID") = True Then
                    Throw New ExpressionFoundException("SeriesTransID")
                End If
                ' SeriesTransID is an Integer, and no link to SeriesName is enforced here.
                m_SeriesTransID = Value
                DirtyFields("SeriesTransID") = "SeriesTransID"
                AssignmentParams("@param_SeriesTransID") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Set
    End Property

    Public Property DiscountAmt() As Double
        Get
            If Not IsAffected Then
                Return m_DiscountAmt
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DiscountAmt") = True Then
                    Throw New ExpressionFoundException("DiscountAmt")
                End If
                ' As with ProdDis, changing DiscountAmt does not recalculate TotalAmount.
                m_DiscountAmt = Value
                DirtyFields("DiscountAmt") = "DiscountAmt"
                AssignmentParams("@param_DiscountAmt") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' TransactionValidity is False by default, and it stays False when loaded from a NULL
    ''' column.
    ''' </summary>
    Public Property TransactionValidity() As Boolean
        Get
            If Not IsAffected Then
                Return m_TransactionValidity
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionValidity") = True Then
                    Throw New ExpressionFoundException("TransactionValidity")
                End If
                ' Setting False is still recorded: the column goes into DirtyFields and
                ' AssignmentParams even when the field already held False.
                m_TransactionValidity = Value
                DirtyFields("TransactionValidity") = "TransactionValidity"
                AssignmentParams("@param_TransactionValidity") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Set
    End Property

    Public Property UserName() As String
        Get
            If Not IsAffected Then
                Return m_UserName
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_UserName") = True Then
                    Throw New ExpressionFoundException("UserName")
                End If
                ' Stored as given; nothing here fills it in from the current Windows or database
                ' user.
                m_UserName = Value
                DirtyFields("UserName") = "UserName"
                AssignmentParams("@param_UserName") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Like TransactionValidity, this defaults to False and is left unchanged by a NULL column
    ''' on load.
    ''' </summary>
    Public Property IsStatisticsUpdated() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsStatisticsUpdated
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsStatisticsUpdated") = True Then
                    Throw New ExpressionFoundException("IsStatisticsUpdated")
                End If
                ' Same recording rule as TransactionValidity: assigning the current value still
                ' queues the column.
                m_IsStatisticsUpdated = Value
                DirtyFields("IsStatisticsUpdated") = "IsStatisticsUpdated"
                AssignmentParams("@param_IsStatisticsUpdated") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' TotalAmount and TotalTax are stored as given. Nothing in this class recalculates them
    ''' from Quantity, prices or discounts, so a caller that changes those must set the totals
    ''' too.
    ''' </summary>
    Public Property TotalAmount() As Double
        Get
            If Not IsAffected Then
                Return m_TotalAmount
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalAmount") = True Then
                    Throw New ExpressionFoundException("TotalAmount")
                End If
                ' Example: with Quantity 10 and PurchasePrice 5, this class does not set
                ' TotalAmount to 50. The field keeps its loaded or last assigned value until this
                ' setter runs.
                m_TotalAmount = Value
                DirtyFields("TotalAmount") = "TotalAmount"
                AssignmentParams("@param_TotalAmount") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Set
    End Property

    Public Property TotalTax() As Double
        Get
            If Not IsAffected Then
                Return m_TotalTax
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalTax") = True Then
                    Throw New ExpressionFoundException("TotalTax")
                End If
                ' TotalTax follows the same rule; changing PurchaseTaxcode or SaleTaxcode leaves
                ' it untouched.
                m_TotalTax = Value
                DirtyFields("TotalTax") = "TotalTax"
                AssignmentParams("@param_TotalTax") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Set and marked dirty like any other column. This class does not increment it.
    ''' </summary>
    Public Property ModifyNumber() As Integer
        Get
            If Not IsAffected Then
                Return m_ModifyNumber
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifyNumber") = True Then
                    Throw New ExpressionFoundException("ModifyNumber")
                End If
                ' A loaded ModifyNumber is not queued, because loading bypasses DirtyFields; the
                ' column is queued only after an explicit assignment here.
                m_ModifyNumber = Value
                DirtyFields("ModifyNumber") = "ModifyNumber"
                AssignmentParams("@param_ModifyNumber") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Set
    End Property

    Public Property PurchasedUOMCode() As Integer
        Get
            If Not IsAffected Then
                Return m_PurchasedUOMCode
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchasedUOMCode") = True Then
                    Throw New ExpressionFoundException("PurchasedUOMCode")
                End If
                ' PurchasedUOMCode, PurchasedUOMQty and PriceUOMValue are each queued on their
                ' own; setting one does not mark the others dirty.
                m_PurchasedUOMCode = Value
                DirtyFields("PurchasedUOMCode") = "PurchasedUOMCode"
                AssignmentParams("@param_PurchasedUOMCode") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Set
    End Property

    Public Property PurchasedUOMQty() As Double
        Get
            If Not IsAffected Then
                Return m_PurchasedUOMQty
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchasedUOMQty") = True Then
                    Throw New ExpressionFoundException("PurchasedUOMQty")
                End If
                ' A zero or negative quantity is stored as given; no division or conversion in
                ' this class uses it.
                m_PurchasedUOMQty = Value
                DirtyFields("PurchasedUOMQty") = "PurchasedUOMQty"
                AssignmentParams("@param_PurchasedUOMQty") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Set
    End Property

    Public Property PriceUOMValue() As Double
        Get
            If Not IsAffected Then
                Return m_PriceUOMValue
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PriceUOMValue") = True Then
                    Throw New ExpressionFoundException("PriceUOMValue")
                End If
                ' The last setter in the class. Like the others, it rejects the set before writing
                ' anything if an expression is registered for this column.
                m_PriceUOMValue = Value
                DirtyFields("PriceUOMValue") = "PriceUOMValue"
                AssignmentParams("@param_PriceUOMValue") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException()
            End If
        End Set
    End Property

#End Region

#Region "Protected Constructors"

    ''' <summary>
    ''' Table is assigned after MyBase.New returns. Anything the base constructor does runs
    ''' before Table holds "MPendingSupplierDCDetail".
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' Connection and Transaction go to the base unchanged; Transaction is Nothing when the
        ' caller omits it.
        MyBase.New(Connection, Transaction)
        ' The missing-column error in SetFieldValuesToFieldMembers quotes Table, so this literal
        ' appears in that message.
        Table = "MPendingSupplierDCDetail"
    End Sub

    ''' <summary>
    ''' Passes the filter condition and the lock flag through unchanged. IsLockRequired defaults
    ''' to False, and Table is assigned only after the base constructor finishes.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition is passed on as given, with the lock flag, and is neither quoted nor inspected
        ' here.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Same literal as the other constructor; keeping the two equal makes both creation paths
        ' map the same table.
        Table = "MPendingSupplierDCDetail"
    End Sub

#End Region

#Region "Protected Methods"

    ''' <summary>
    ''' Copies one row from Reader into the backing fields without touching DirtyFields or
    ''' AssignmentParams, so loaded values are not queued as changes. The reader must already be
    ''' positioned on a row. Every column listed below must exist in it.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        ' Columns are read in the order of the field list. If one fails, every field before it
        ' has already been overwritten and every field after it keeps its old value.
        Try
            ' A NULL column is skipped rather than reset. On a reused instance the field keeps
            ' whatever value it held before this load.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then
                ' CInt rounds a non-integer value to the nearest even integer, so 2.5 becomes
                ' 2 and 3.5 becomes 4. It throws OverflowException for values outside the
                ' Integer range.
                m_ID = CInt(Reader.GetValue(Reader.GetOrdinal("ID")))
            End If
            ' Each column does two GetOrdinal lookups by name, one for the NULL test and one for
            ' the read. A misspelt name therefore fails at the first lookup, before the field is
            ' touched.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DCNumber")) Then
                ' CInt also parses string values: a text column holding "12" loads as 12, while
                ' "12a" throws InvalidCastException and reaches the general Catch.
                m_DCNumber = CInt(Reader.GetValue(Reader.GetOrdinal("DCNumber")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DCDate")) Then
                ' CDate accepts a DateTime value directly. A string column would be parsed
                ' using the current culture's date format.
                m_DCDate = CDate(Reader.GetValue(Reader.GetOrdinal("DCDate")))
            End If
            ' If the reader returns a TimeSpan for this column, CDate cannot convert it and throws
            ' InvalidCastException. The general Catch then closes the reader.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DCTime")) Then
                m_DCTime = CDate(Reader.GetValue(Reader.GetOrdinal("DCTime")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
                ' CStr converts non-string values too, so a numeric SupplierCode column such
                ' as 1200 is loaded as "1200".
                m_SupplierCode = CStr(Reader.GetValue(Reader.GetOrdinal("SupplierCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
                ' A value above Integer.MaxValue, such as 3000000000 from a 64-bit column, makes
                ' CInt throw OverflowException, and the columns after it are not loaded.
                m_ProductCode = CInt(Reader.GetValue(Reader.GetOrdinal("ProductCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Quantity")) Then
                ' CDbl widens Decimal and integer columns. A Decimal with more significant
                ' digits than a Double holds, such as 0.1234567890123456789, is rounded.
                m_Quantity = CDbl(Reader.GetValue(Reader.GetOrdinal("Quantity")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchCode")) Then
                m_BatchCode = CInt(Reader.GetValue(Reader.GetOrdinal("BatchCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchDescription")) Then
                ' An empty string column loads as an empty string, not Nothing; only NULL leaves
                ' the field at its old value.
                m_BatchDescription = CStr(Reader.GetValue(Reader.GetOrdinal("BatchDescription")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseUnit")) Then
                m_PurchaseUnit = CInt(Reader.GetValue(Reader.GetOrdinal("PurchaseUnit")))
            End If
            ' A Decimal price of 19.99 becomes the nearest Double, which is not exactly 19.99.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice")) Then
                m_PurchasePrice = CDbl(Reader.GetValue(Reader.GetOrdinal("PurchasePrice")))
            End If
            ' Tax codes, unit codes and batch codes all go through CInt, so a Decimal column value
            ' of 5.0 loads as 5.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxcode")) Then
                m_PurchaseTaxcode = CInt(Reader.GetValue(Reader.GetOrdinal("PurchaseTaxcode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SaleUnit")) Then
                m_SaleUnit = CInt(Reader.GetValue(Reader.GetOrdinal("SaleUnit")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalePrice")) Then
                m_SalePrice = CDbl(Reader.GetValue(Reader.GetOrdinal("SalePrice")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SaleTaxcode")) Then
                m_SaleTaxcode = CInt(Reader.GetValue(Reader.GetOrdinal("SaleTaxcode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then
                m_MRP = CDbl(Reader.GetValue(Reader.GetOrdinal("MRP")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) Then
                ' Uses CStr like SupplierCode, so a numeric reference column holding 42 loads as
                ' "42".
                m_ReferenceNumber = CStr(Reader.GetValue(Reader.GetOrdinal("ReferenceNumber")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProdDis")) Then
                m_ProdDis = CDbl(Reader.GetValue(Reader.GetOrdinal("ProdDis")))
            End If
            ' FreeQty is loaded even when Quantity is NULL, because each column is tested on its
            ' own.
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) Then
                m_FreeQty = CDbl(Reader.GetValue(Reader.GetOrdinal("FreeQty")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
                m_SeriesName = CStr(Reader.GetValue(Reader.GetOrdinal("SeriesName")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then
                m_SeriesTransID = CInt(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountAmt")) Then
                m_DiscountAmt = CDbl(Reader.GetValue(Reader.GetOrdinal("DiscountAmt")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
                ' CBool turns any non-zero number into True and zero into False. A string
                ' column must read "True" or "False", or the conversion throws.
                m_TransactionValidity = CBool(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
                m_UserName = CStr(Reader.GetValue(Reader.GetOrdinal("UserName")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsStatisticsUpdated")) Then
                ' Same conversion rules as TransactionValidity above.
                m_IsStatisticsUpdated = CBool(Reader.GetValue(Reader.GetOrdinal("IsStatisticsUpdated")))
            End If
            ' Totals are loaded as stored; no check compares them with Quantity, prices or
            ' discounts.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalAmount")) Then
                m_TotalAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalAmount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalTax")) Then
                m_TotalTax = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalTax")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifyNumber")) Then
                ' Loading ModifyNumber does not queue it, since this method writes only the
                ' backing field.
                m_ModifyNumber = CInt(Reader.GetValue(Reader.GetOrdinal("ModifyNumber")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchasedUOMCode")) Then
                m_PurchasedUOMCode = CInt(Reader.GetValue(Reader.GetOrdinal("PurchasedUOMCode")))
            End If
            ' PurchasedUOMQty and PriceUOMValue go through CDbl like the prices, so an integer
            ' column holding 12 loads as 12.0.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchasedUOMQty")) Then
                m_PurchasedUOMQty = CDbl(Reader.GetValue(Reader.GetOrdinal("PurchasedUOMQty")))
            End If
            ' On success the method returns without closing or advancing Reader. The caller still
            ' owns it and decides when to call Read again or close it.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PriceUOMValue")) Then
                m_PriceUOMValue = CDbl(Reader.GetValue(Reader.GetOrdinal("PriceUOMValue")))
            End If

        Catch ex As IndexOutOfRangeException
            ' GetOrdinal throws IndexOutOfRangeException for a column name the reader does not
            ' have. The reader is closed before the new exception is raised, so the caller
            ' receives it already closed.
            Reader.Close()
            ' Turns the missing-column failure into an ApplicationException that names Table.
            ' The exception text is built from ex.Message and is not a fixed column name.
            Throw New ApplicationException("The Field " + ex.Message + " does not exist in table " + Table)
        Catch ex As Exception
            ' Any other failure, such as a conversion error from CInt, CDbl or CDate, also
            ' closes the reader before rethrowing. Callers cannot read further rows from it
            ' after a failed load.
            Reader.Close()
            ' The caller receives the original exception object, so its type, such as
            ' InvalidCastException or OverflowException, is kept rather than wrapped. This clause
            ' must stay after the IndexOutOfRangeException clause: VB uses the first Catch that
            ' matches, so a general clause placed first would also take missing-column errors.
            Throw ex
        End Try
    End Sub

#End Region

End Class
#End Region
