' Maps one row of the MPendingSupplierDCDetail table onto typed properties on top of the inherited
' GenericWrapper machinery, and a concrete subclass must supply the rest, since the class is
' MustInherit and its constructors are Protected. Rows come in through
' SetFieldValuesToFieldMembers, which copies reader columns straight into the private backing
' fields. Changes go out through the property setters, which record the changed field name in
' DirtyFields and the new value in AssignmentParams under an "@param_" key. Every getter and
' setter first checks the inherited IsAffected flag and throws
' NoCurrentMPendingSupplierDCDetailException while it is True. A setter also refuses a field that
' already has an entry in ExpressionParams.
#Region " Imports directives "

Imports Fennoren

#End Region

<Serializable()> Public MustInherit Class GenericMPendingSupplierDCDetail
    Inherits GenericWrapper

#Region " Fields "

    ''' <summary>
    ''' Backing fields hold the last loaded or assigned column values; on a new instance they start
    ''' at the type defaults (0, 0.0, False, Nothing, and Date.MinValue for the two Date fields)
    ''' until a reader or a setter fills them.
    ''' </summary>
    Private m_ID As Integer
    Private m_DCNumber As Integer
    Private m_DCDate As Date
    Private m_DCTime As Date
    Private m_SupplierCode As String
    Private m_ProductCode As Integer
    Private m_Quantity As Double
    Private m_BatchCode As Integer
    Private m_BatchDescription As String
    Private m_PurchaseUnit As Integer
    Private m_PurchasePrice As Double
    Private m_PurchaseTaxcode As Integer
    Private m_SaleUnit As Integer
    Private m_SalePrice As Double
    Private m_SaleTaxcode As Integer
    Private m_MRP As Double
    Private m_ReferenceNumber As String
    Private m_ProdDis As Double
    Private m_FreeQty As Double
    Private m_SeriesName As String
    Private m_SeriesTransID As Integer
    Private m_DiscountAmt As Double
    Private m_TransactionValidity As Boolean
    Private m_UserName As String
    Private m_IsStatisticsUpdated As Boolean
    Private m_TotalAmount As Double
    Private m_TotalTax As Double
    Private m_ModifyNumber As Integer

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Builds an instance with no row condition; Table is assigned only after MyBase.New returns,
    ''' so the base constructor runs before this instance names its table.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Every instance of this class and its subclasses points at the same table name, whichever
        ' constructor is used.
        Table = "MPendingSupplierDCDetail"
    End Sub

    ''' <summary>
    ''' Passes the row condition and the lock request through unchanged; IsLockRequired defaults to
    ''' False, so a caller that needs a lock has to ask for one explicitly.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Repeats the table assignment from the other constructor, because each constructor path
        ' has to set it on its own.
        Table = "MPendingSupplierDCDetail"
    End Sub

#End Region


#Region " Properties "

#Region "ID"
    Property ID() As Integer
        Get
            ' The read guard is the same as the write guard, so once IsAffected is True the loaded
            ' values can no longer be read either.
            If Not IsAffected Then
                '---- Return value if the current object is not affected ----
                Return m_ID
            Else
                ' Reading throws instead of returning a stale or default value, so callers cannot
                ' tell a missing row from a zero ID by the return value.
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' IsAffected is tested before ExpressionParams, so on an affected object the NoCurrent
            ' exception is thrown even if an expression also exists for the field.
            If Not IsAffected Then
                '---- Check whether any expression is set for this field ----
                If ExpressionParams.ContainsKey("@param_ID") Then
                    ' The throw comes before any state change, so a rejected assignment leaves
                    ' m_ID, DirtyFields and AssignmentParams exactly as they were.
                    Throw New ExpressionFoundException("ID")
                End If
                ' VB is case-insensitive, so value and Value name the same setter argument.
                Me.m_ID = value
                ' The field name is both key and value; repeated assignments reuse the same key,
                ' so setting ID twice still leaves one entry.
                DirtyFields("ID") = "ID"
                ' The last assigned value wins: ID = 5 followed by ID = 7 leaves
                ' AssignmentParams("@param_ID") at 7.
                AssignmentParams("@param_ID") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Set
    End Property
#End Region

#Region "DCNumber"
    ''' <summary>
    ''' The new value is not compared with the current one, so assigning the value DCNumber already
    ''' holds still marks it dirty and queues it in AssignmentParams.
    ''' </summary>
    Property DCNumber() As Integer
        Get
            If Not IsAffected Then
                '---- Return value if the current object is not affected ----
                Return m_DCNumber
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                '---- Check whether any expression is set for this field ----
                If ExpressionParams.ContainsKey("@param_DCNumber") Then
                    Throw New ExpressionFoundException("DCNumber")
                End If
                Me.m_DCNumber = value
                DirtyFields("DCNumber") = "DCNumber"
                AssignmentParams("@param_DCNumber") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Set
    End Property
#End Region

#Region "DCDate"
    ''' <summary>
    ''' A Date carries a time part as well, and the setter stores whatever it receives without
    ''' truncating it to midnight.
    ''' </summary>
    Property DCDate() As Date
        Get
            If Not IsAffected Then
                '---- Return value if the current object is not affected ----
                Return m_DCDate
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                '---- Check whether any expression is set for this field ----
                If ExpressionParams.ContainsKey("@param_DCDate") Then
                    Throw New ExpressionFoundException("DCDate")
                End If
                Me.m_DCDate = value
                DirtyFields("DCDate") = "DCDate"
                AssignmentParams("@param_DCDate") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Set
    End Property
#End Region

#Region "DCTime"
    ''' <summary>
    ''' DCTime is a separate Date from DCDate; nothing in this class combines the two or keeps them
    ''' consistent.
    ''' </summary>
    Property DCTime() As Date
        Get
            If Not IsAffected Then
                '---- Return value if the current object is not affected ----
                Return m_DCTime
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                '---- Check whether any expression is set for this field ----
                If ExpressionParams.ContainsKey("@param_DCTime") Then
                    Throw New ExpressionFoundException("DCTime")
                End If
                Me.m_DCTime = value
                DirtyFields("DCTime") = "DCTime"
                AssignmentParams("@param_DCTime") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Set
    End Property
#End Region

#Region "SupplierCode"
    ''' <summary>
    ''' No trimming, length check or null check is done, so Nothing or an empty string is stored and
    ''' recorded as dirty like any other value.
    ''' </summary>
    Property SupplierCode() As String
        Get
            If Not IsAffected Then
                '---- Return value if the current object is not affected ----
                Return m_SupplierCode
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                '---- Check whether any expression is set for this field ----
                If ExpressionParams.ContainsKey("@param_SupplierCode") Then
                    Throw New ExpressionFoundException("SupplierCode")
                End If
                Me.m_SupplierCode = value
                DirtyFields("SupplierCode") = "SupplierCode"
                AssignmentParams("@param_SupplierCode") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Set
    End Property
#End Region

#Region "ProductCode"
    ''' <summary>
    ''' Any Integer is accepted, including 0 and negative numbers; nothing here checks it against
    ''' other tables.
    ''' </summary>
    Property ProductCode() As Integer
        Get
            If Not IsAffected Then
                '---- Return value if the current object is not affected ----
                Return m_ProductCode
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                '---- Check whether any expression is set for this field ----
                If ExpressionParams.ContainsKey("@param_ProductCode") Then
                    Throw New ExpressionFoundException("ProductCode")
                End If
                Me.m_ProductCode = value
                DirtyFields("ProductCode") = "ProductCode"
                AssignmentParams("@param_ProductCode") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Set
    End Property
#End Region

#Region "Quantity"
    ''' <summary>
    ''' A fractional Quantity such as 2.5 is kept as a Double, and nothing here ties it to FreeQty
    ''' or TotalAmount.
    ''' </summary>
    Property Quantity() As Double
        Get
            If Not IsAffected Then
                '---- Return value if the current object is not affected ----
                Return m_Quantity
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                '---- Check whether any expression is set for this field ----
                If ExpressionParams.ContainsKey("@param_Quantity") Then
                    Throw New ExpressionFoundException("Quantity")
                End If
                Me.m_Quantity = value
                DirtyFields("Quantity") = "Quantity"
                AssignmentParams("@param_Quantity") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Set
    End Property
#End Region

#Region "BatchCode"
    ''' <summary>
    ''' BatchCode and BatchDescription are set independently; changing one does not mark the other
    ''' dirty.
    ''' </summary>
    Property BatchCode() As Integer
        Get
            If Not IsAffected Then
                '---- Return value if the current object is not affected ----
                Return m_BatchCode
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                '---- Check whether any expression is set for this field ----
                If ExpressionParams.ContainsKey("@param_BatchCode") Then
                    Throw New ExpressionFoundException("BatchCode")
                End If
                Me.m_BatchCode = value
                DirtyFields("BatchCode") = "BatchCode"
                AssignmentParams("@param_BatchCode") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Set
    End Property
#End Region

#Region "BatchDescription"
    ''' <summary>
    ''' Same string handling as SupplierCode: the value is recorded exactly as passed, with Nothing
    ''' allowed.
    ''' </summary>
    Property BatchDescription() As String
        Get
            If Not IsAffected Then
                '---- Return value if the current object is not affected ----
                Return m_BatchDescription
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                '---- Check whether any expression is set for this field ----
                If ExpressionParams.ContainsKey("@param_BatchDescription") Then
                    Throw New ExpressionFoundException("BatchDescription")
                End If
                Me.m_BatchDescription = value
                DirtyFields("BatchDescription") = "BatchDescription"
                AssignmentParams("@param_BatchDescription") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Set
    End Property
#End Region

#Region "PurchaseUnit"
    ''' <summary>
    ''' PurchaseUnit and SaleUnit are separate Integer fields, and no conversion between them is
    ''' done here.
    ''' </summary>
    Property PurchaseUnit() As Integer
        Get
            If Not IsAffected Then
                '---- Return value if the current object is not affected ----
                Return m_PurchaseUnit
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                '---- Check whether any expression is set for this field ----
                If ExpressionParams.ContainsKey("@param_PurchaseUnit") Then
                    Throw New ExpressionFoundException("PurchaseUnit")
                End If
                Me.m_PurchaseUnit = value
                DirtyFields("PurchaseUnit") = "PurchaseUnit"
                AssignmentParams("@param_PurchaseUnit") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Set
    End Property
#End Region

#Region "PurchasePrice"
    ''' <summary>
    ''' PurchasePrice is not checked against SalePrice or MRP, so any combination of prices can be
    ''' stored.
    ''' </summary>
    Property PurchasePrice() As Double
        Get
            If Not IsAffected Then
                '---- Return value if the current object is not affected ----
                Return m_PurchasePrice
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                '---- Check whether any expression is set for this field ----
                If ExpressionParams.ContainsKey("@param_PurchasePrice") Then
                    Throw New ExpressionFoundException("PurchasePrice")
                End If
                Me.m_PurchasePrice = value
                DirtyFields("PurchasePrice") = "PurchasePrice"
                AssignmentParams("@param_PurchasePrice") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Set
    End Property
#End Region

#Region "PurchaseTaxcode"
    ''' <summary>
    ''' The tax code is only an Integer here; no tax is calculated from it in this class.
    ''' </summary>
    Property PurchaseTaxcode() As Integer
        Get
            If Not IsAffected Then
                '---- Return value if the current object is not affected ----
                Return m_PurchaseTaxcode
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                '---- Check whether any expression is set for this field ----
                If ExpressionParams.ContainsKey("@param_PurchaseTaxcode") Then
                    Throw New ExpressionFoundException("PurchaseTaxcode")
                End If
                Me.m_PurchaseTaxcode = value
                DirtyFields("PurchaseTaxcode") = "PurchaseTaxcode"
                AssignmentParams("@param_PurchaseTaxcode") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Set
    End Property
#End Region

#Region "SaleUnit"
    ''' <summary>
    ''' Marks only SaleUnit dirty; a caller changing unit and price together has to set both
    ''' properties.
    ''' </summary>
    Property SaleUnit() As Integer
        Get
            If Not IsAffected Then
                '---- Return value if the current object is not affected ----
                Return m_SaleUnit
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                '---- Check whether any expression is set for this field ----
                If ExpressionParams.ContainsKey("@param_SaleUnit") Then
                    Throw New ExpressionFoundException("SaleUnit")
                End If
                Me.m_SaleUnit = value
                DirtyFields("SaleUnit") = "SaleUnit"
                AssignmentParams("@param_SaleUnit") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Set
    End Property
#End Region

#Region "SalePrice"
    ''' <summary>
    ''' A negative or zero SalePrice passes straight through; the only conditions that block a set
    ''' are IsAffected and an existing expression.
    ''' </summary>
    Property SalePrice() As Double
        Get
            If Not IsAffected Then
                '---- Return value if the current object is not affected ----
                Return m_SalePrice
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                '---- Check whether any expression is set for this field ----
                If ExpressionParams.ContainsKey("@param_SalePrice") Then
                    Throw New ExpressionFoundException("SalePrice")
                End If
                Me.m_SalePrice = value
                DirtyFields("SalePrice") = "SalePrice"
                AssignmentParams("@param_SalePrice") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Set
    End Property
#End Region

#Region "SaleTaxcode"
    Property SaleTaxcode() As Integer
        Get
            If Not IsAffected Then
                '---- Return value if the current object is not affected ----
                Return m_SaleTaxcode
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                '---- Check whether any expression is set for this field ----
                If ExpressionParams.ContainsKey("@param_SaleTaxcode") Then
                    Throw New ExpressionFoundException("SaleTaxcode")
                End If
                Me.m_SaleTaxcode = value
                DirtyFields("SaleTaxcode") = "SaleTaxcode"
                AssignmentParams("@param_SaleTaxcode") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Set
    End Property
#End Region

#Region "MRP"
    ''' <summary>
    ''' MRP is stored as given, and no comparison with SalePrice is made before it is queued.
    ''' </summary>
    Property MRP() As Double
        Get
            If Not IsAffected Then
                '---- Return value if the current object is not affected ----
                Return m_MRP
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                '---- Check whether any expression is set for this field ----
                If ExpressionParams.ContainsKey("@param_MRP") Then
                    Throw New ExpressionFoundException("MRP")
                End If
                Me.m_MRP = value
                DirtyFields("MRP") = "MRP"
                AssignmentParams("@param_MRP") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Set
    End Property
#End Region

#Region "ReferenceNumber"
    ''' <summary>
    ''' ReferenceNumber is a String, unlike the Integer DCNumber, so values with leading zeros or
    ''' letters keep their exact text.
    ''' </summary>
    Property ReferenceNumber() As String
        Get
            If Not IsAffected Then
                '---- Return value if the current object is not affected ----
                Return m_ReferenceNumber
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                '---- Check whether any expression is set for this field ----
                If ExpressionParams.ContainsKey("@param_ReferenceNumber") Then
                    Throw New ExpressionFoundException("ReferenceNumber")
                End If
                Me.m_ReferenceNumber = value
                DirtyFields("ReferenceNumber") = "ReferenceNumber"
                AssignmentParams("@param_ReferenceNumber") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Set
    End Property
#End Region

#Region "ProdDis"
    ''' <summary>
    ''' ProdDis and DiscountAmt are independent Doubles; setting one never recalculates the other.
    ''' </summary>
    Property ProdDis() As Double
        Get
            If Not IsAffected Then
                '---- Return value if the current object is not affected ----
                Return m_ProdDis
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                '---- Check whether any expression is set for this field ----
                If ExpressionParams.ContainsKey("@param_ProdDis") Then
                    Throw New ExpressionFoundException("ProdDis")
                End If
                Me.m_ProdDis = value
                DirtyFields("ProdDis") = "ProdDis"
                AssignmentParams("@param_ProdDis") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Set
    End Property
#End Region

#Region "FreeQty"
    ''' <summary>
    ''' FreeQty is tracked apart from Quantity; for example, Quantity 10 with FreeQty 2 stays as 10
    ''' and 2, and no total of 12 is formed here.
    ''' </summary>
    Property FreeQty() As Double
        Get
            If Not IsAffected Then
                '---- Return value if the current object is not affected ----
                Return m_FreeQty
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                '---- Check whether any expression is set for this field ----
                If ExpressionParams.ContainsKey("@param_FreeQty") Then
                    Throw New ExpressionFoundException("FreeQty")
                End If
                Me.m_FreeQty = value
                DirtyFields("FreeQty") = "FreeQty"
                AssignmentParams("@param_FreeQty") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Set
    End Property
#End Region

#Region "SeriesName"
    ''' <summary>
    ''' SeriesName and SeriesTransID are separate properties, so changing the series name leaves the
    ''' transaction id untouched and not dirty.
    ''' </summary>
    Property SeriesName() As String
        Get
            If Not IsAffected Then
                '---- Return value if the current object is not affected ----
                Return m_SeriesName
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                '---- Check whether any expression is set for this field ----
                If ExpressionParams.ContainsKey("@param_SeriesName") Then
                    Throw New ExpressionFoundException("SeriesName")
                End If
                Me.m_SeriesName = value
                DirtyFields("SeriesName") = "SeriesName"
                AssignmentParams("@param_SeriesName") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Set
    End Property
#End Region

#Region "SeriesTransID"
    ''' <summary>
    ''' SeriesTransID is an ordinary settable Integer like ID; nothing here generates or increments
    ''' it.
    ''' </summary>
    Property SeriesTransID() As Integer
        Get
            If Not IsAffected Then
                '---- Return value if the current object is not affected ----
                Return m_SeriesTransID
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                '---- Check whether any expression is set for this field ----
                If ExpressionParams.ContainsKey("@param_SeriesTransID") Then
                    Throw New ExpressionFoundException("SeriesTransID")
                End If
                Me.m_SeriesTransID = value
                DirtyFields("SeriesTransID") = "SeriesTransID"
                AssignmentParams("@param_SeriesTransID") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Set
    End Property
#End Region

#Region "DiscountAmt"
    ''' <summary>
    ''' DiscountAmt is not derived from ProdDis or the prices; it holds whatever value was last
    ''' loaded or assigned.
    ''' </summary>
    Property DiscountAmt() As Double
        Get
            If Not IsAffected Then
                '---- Return value if the current object is not affected ----
                Return m_DiscountAmt
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                '---- Check whether any expression is set for this field ----
                If ExpressionParams.ContainsKey("@param_DiscountAmt") Then
                    Throw New ExpressionFoundException("DiscountAmt")
                End If
                Me.m_DiscountAmt = value
                DirtyFields("DiscountAmt") = "DiscountAmt"
                AssignmentParams("@param_DiscountAmt") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Set
    End Property
#End Region

#Region "TransactionValidity"
    ''' <summary>
    ''' A fresh instance reports False here until a row or a setter supplies a value, because that
    ''' is the Boolean default.
    ''' </summary>
    Property TransactionValidity() As Boolean
        Get
            If Not IsAffected Then
                '---- Return value if the current object is not affected ----
                Return m_TransactionValidity
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                '---- Check whether any expression is set for this field ----
                If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
                    Throw New ExpressionFoundException("TransactionValidity")
                End If
                Me.m_TransactionValidity = value
                DirtyFields("TransactionValidity") = "TransactionValidity"
                AssignmentParams("@param_TransactionValidity") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Set
    End Property
#End Region

#Region "UserName"
    ''' <summary>
    ''' UserName is not filled automatically; it changes only through this setter or a reader load.
    ''' </summary>
    Property UserName() As String
        Get
            If Not IsAffected Then
                '---- Return value if the current object is not affected ----
                Return m_UserName
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                '---- Check whether any expression is set for this field ----
                If ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw New ExpressionFoundException("UserName")
                End If
                Me.m_UserName = value
                DirtyFields("UserName") = "UserName"
                AssignmentParams("@param_UserName") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Set
    End Property
#End Region

#Region "IsStatisticsUpdated"
    ''' <summary>
    ''' Setting this flag goes through the same dirty tracking as the data fields, so it is queued
    ''' alongside them.
    ''' </summary>
    Property IsStatisticsUpdated() As Boolean
        Get
            If Not IsAffected Then
                '---- Return value if the current object is not affected ----
                Return m_IsStatisticsUpdated
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                '---- Check whether any expression is set for this field ----
                If ExpressionParams.ContainsKey("@param_IsStatisticsUpdated") Then
                    Throw New ExpressionFoundException("IsStatisticsUpdated")
                End If
                Me.m_IsStatisticsUpdated = value
                DirtyFields("IsStatisticsUpdated") = "IsStatisticsUpdated"
                AssignmentParams("@param_IsStatisticsUpdated") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Set
    End Property
#End Region

#Region "TotalAmount"
    ''' <summary>
    ''' TotalAmount is stored, not computed: with Quantity 2 and PurchasePrice 10 it stays at
    ''' whatever it was set to, not 20, unless a caller assigns 20.
    ''' </summary>
    Property TotalAmount() As Double
        Get
            If Not IsAffected Then
                '---- Return value if the current object is not affected ----
                Return m_TotalAmount
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                '---- Check whether any expression is set for this field ----
                If ExpressionParams.ContainsKey("@param_TotalAmount") Then
                    Throw New ExpressionFoundException("TotalAmount")
                End If
                Me.m_TotalAmount = value
                DirtyFields("TotalAmount") = "TotalAmount"
                AssignmentParams("@param_TotalAmount") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Set
    End Property
#End Region

#Region "TotalTax"
    ''' <summary>
    ''' TotalTax is likewise a stored value, and no tax is worked out from the tax codes here.
    ''' </summary>
    Property TotalTax() As Double
        Get
            If Not IsAffected Then
                '---- Return value if the current object is not affected ----
                Return m_TotalTax
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                '---- Check whether any expression is set for this field ----
                If ExpressionParams.ContainsKey("@param_TotalTax") Then
                    Throw New ExpressionFoundException("TotalTax")
                End If
                Me.m_TotalTax = value
                DirtyFields("TotalTax") = "TotalTax"
                AssignmentParams("@param_TotalTax") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Set
    End Property
#End Region

#Region "ModifyNumber"
    ''' <summary>
    ''' ModifyNumber does not count up by itself; it changes only when a caller sets it or a row is
    ''' loaded.
    ''' </summary>
    Property ModifyNumber() As Integer
        Get
            If Not IsAffected Then
                '---- Return value if the current object is not affected ----
                Return m_ModifyNumber
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                '---- Check whether any expression is set for this field ----
                If ExpressionParams.ContainsKey("@param_ModifyNumber") Then
                    Throw New ExpressionFoundException("ModifyNumber")
                End If
                Me.m_ModifyNumber = value
                DirtyFields("ModifyNumber") = "ModifyNumber"
                AssignmentParams("@param_ModifyNumber") = Value
            Else
                Throw New NoCurrentMPendingSupplierDCDetailException
            End If
        End Set
    End Property
#End Region

#End Region


#Region " Protected Methods "

    '-------------- Set field values to properties ------------
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Writes straight into the backing fields, bypassing the setters, so loading a row skips
        ' IsAffected and ExpressionParams and adds nothing to DirtyFields or AssignmentParams.
        Try
            ' GetOrdinal looks each column up by name, so the reader's result set must contain all
            ' 28 column names or the lookup fails and the load stops partway.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then
                ' A NULL column leaves the field untouched, so on a reused instance the value from
                ' an earlier row or setter survives a NULL in the new row.
                m_ID = CType(Reader.GetValue(Reader.GetOrdinal("ID")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DCNumber")) Then
                ' CType converts the boxed database value; a numeric value outside the Integer
                ' range makes the conversion throw instead of truncating.
                m_DCNumber = CType(Reader.GetValue(Reader.GetOrdinal("DCNumber")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DCDate")) Then
                ' DCDate and DCTime are both read as Date, so each column must hold a value CType
                ' can turn into a Date.
                m_DCDate = CType(Reader.GetValue(Reader.GetOrdinal("DCDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DCTime")) Then
                ' A DCTime column holding only a time of day must still convert to a full Date;
                ' what date part it gets depends on the provider's value.
                m_DCTime = CType(Reader.GetValue(Reader.GetOrdinal("DCTime")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
                ' A non-NULL empty string is copied as an empty string, which is different from a
                ' NULL column, which leaves m_SupplierCode unchanged.
                m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
                m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Quantity")) Then
                ' Double columns can come back as other numeric types, such as Decimal, and CType
                ' widens or converts them to Double.
                m_Quantity = CType(Reader.GetValue(Reader.GetOrdinal("Quantity")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchCode")) Then
                m_BatchCode = CType(Reader.GetValue(Reader.GetOrdinal("BatchCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchDescription")) Then
                m_BatchDescription = CType(Reader.GetValue(Reader.GetOrdinal("BatchDescription")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseUnit")) Then
                m_PurchaseUnit = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseUnit")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice")) Then
                m_PurchasePrice = CType(Reader.GetValue(Reader.GetOrdinal("PurchasePrice")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxcode")) Then
                m_PurchaseTaxcode = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseTaxcode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SaleUnit")) Then
                m_SaleUnit = CType(Reader.GetValue(Reader.GetOrdinal("SaleUnit")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalePrice")) Then
                m_SalePrice = CType(Reader.GetValue(Reader.GetOrdinal("SalePrice")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SaleTaxcode")) Then
                m_SaleTaxcode = CType(Reader.GetValue(Reader.GetOrdinal("SaleTaxcode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then
                m_MRP = CType(Reader.GetValue(Reader.GetOrdinal("MRP")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) Then
                m_ReferenceNumber = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceNumber")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProdDis")) Then
                m_ProdDis = CType(Reader.GetValue(Reader.GetOrdinal("ProdDis")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) Then
                m_FreeQty = CType(Reader.GetValue(Reader.GetOrdinal("FreeQty")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
                m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then
                m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountAmt")) Then
                m_DiscountAmt = CType(Reader.GetValue(Reader.GetOrdinal("DiscountAmt")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
                ' The Boolean columns go through the same CType conversion, so the provider's bit
                ' or numeric value must convert to Boolean.
                m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
                m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsStatisticsUpdated")) Then
                m_IsStatisticsUpdated = CType(Reader.GetValue(Reader.GetOrdinal("IsStatisticsUpdated")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalAmount")) Then
                m_TotalAmount = CType(Reader.GetValue(Reader.GetOrdinal("TotalAmount")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalTax")) Then
                m_TotalTax = CType(Reader.GetValue(Reader.GetOrdinal("TotalTax")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifyNumber")) Then
                ' The last column read; if an earlier column fails, this and any fields after the
                ' failing one keep their old values.
                m_ModifyNumber = CType(Reader.GetValue(Reader.GetOrdinal("ModifyNumber")), Integer)
            End If
        Catch ex As Exception
            ' Any failure from a lookup or conversion is passed on to the caller, so a partly
            ' loaded object can be left behind after an exception.
            Throw ex
        End Try
    End Sub
#End Region
End Class
