<Serializable()> _
Public MustInherit Class GenericPendingSupplierDCDetail
    Inherits GenericWrapper


    '1  [ID] int NOT NULL ,
    Private m_ID As Integer
    '2  [DCNumber] int NOT NULL ,
    Private m_DCNumber As Integer
    '3  [DCDate] datetime NULL ,
    Private m_DCDate As Date
    '4  [DCTime] datetime NULL ,
    Private m_DCTime As Date
    '5  [SupplierCode] nvarchar (50) NULL ,
    Private m_SupplierCode As String
    '6  [ProductCode] int NULL ,
    Private m_ProductCode As Integer
    '7  [Quantity] numeric(18,3) NOT NULL ,
    Private m_Quantity As Double
    '8  [BatchCode] int NOT NULL ,
    Private m_BatchCode As Integer
    '9  [BatchDescription] nvarchar (50) NULL ,
    Private m_BatchDescription As String
    '10 [PurchaseUnit] int NULL ,
    Private m_PurchaseUnit As Integer
    '11 [PurchasePrice] numeric(18,2) NULL ,
    Private m_PurchasePrice As Double
    '12 [PurchaseTaxcode] int NULL ,
    Private m_PurchaseTaxcode As Integer
    '13 [SaleUnit] int NULL ,
    Private m_SaleUnit As Integer
    '14 [SalePrice] numeric(18,2) NULL ,
    Private m_SalePrice As Double
    '15 [SaleTaxcode] int NULL ,
    Private m_SaleTaxcode As Integer
    '16 [MRP] numeric(18,2) NULL ,
    Private m_MRP As Double
    '17 [ReferenceNumber] nvarchar (255) NULL ,
    Private m_ReferenceNumber As String
    '18 [ProdDis] numeric(18,2) NULL ,
    Private m_ProdDis As Double
    '19 [FreeQty] numeric(18,3) NOT NULL ,
    Private m_FreeQty As Double
    '20 [SeriesName] nvarchar (50) NOT NULL ,
    Private m_SeriesName As String
    '21 [SeriesTransID] int NULL ,
    Private m_SeriesTransID As Integer
    '22 [DiscountAmt] numeric(18,2) NULL ,
    Private m_DiscountAmt As Double
    '23 [TransactionValidity] bit NOT NULL ,
    Private m_TransactionValidity As Boolean
    '24 [UserName] nvarchar (50) NULL ,
    Private m_UserName As String
    '25 [IsStatisticsUpdated] bit NOT NULL ,
    Private m_IsStatisticsUpdated As Boolean
    '26 [TotalAmount] numeric(18,2) NULL ,
    Private m_TotalAmount As Double
    '27 [TotalTax] numeric(18,2) NULL ,
    Private m_TotalTax As Double
    '28 [Expirydate] datetime NULL ,
    Private m_Expirydate As Date
    '29 [MainProductCode] int NULL ,
    Private m_MainProductCode As Integer
    '30 [FreeProductCode] int NULL ,
    Private m_FreeProductCode As Integer
    '31 [FreeProductGroupId] int NULL ,
    Private m_FreeProductGroupId As Integer
    '32 [FreeTag] int NULL ,
    Private m_FreeTag As Integer
    '33 [SchemeTag] int NULL ,
    Private m_SchemeTag As Integer
    '34 [FreeVat] numeric(18,2) NULL ,
    Private m_FreeVat As Double
    '35 [TotalNet] numeric(18,2) NULL ,
    Private m_TotalNet As Double
    '36 [Margin] numeric(18,2) NULL ,
    Private m_Margin As Double
    '37 [TransNo] nvarchar (50) NULL ,
    Private m_TransNo As String
    '38 [ExiseDuty] numeric(18,2) NULL 
    Private m_ExiseDuty As Double

    ''' <summary>
    ''' Each of the 38 properties has the same shape as ID: the getter returns the private member,
    ''' and the setter checks state before storing. The notes on ID apply to all of them, and later
    ''' comments only add what differs per column. ID maps the NOT NULL int column of the same name,
    ''' and a new object holds 0 here until a setter or SetFieldValuesToFieldMembers assigns it.
    ''' </summary>
    Public Property ID() As Integer
        Get
            ' While IsAffected is True the getter throws instead of returning, so not even the
            ' stored ID can be read back. Callers must check that flag, or catch the exception,
            ' before reading any property.
            If Not IsAffected Then
                Return m_ID
            Else
                ' The exception is created without arguments, so it does not say which property
                ' was being read when it was thrown.
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' The expression check runs before any assignment. When it throws, the member,
                ' DirtyFields and AssignmentParams are left exactly as they were. This setter
                ' never adds a plain value for a column whose key is already in ExpressionParams.
                If ExpressionParams.ContainsKey("@param_ID") Then
                    Throw New ExpressionFoundException("ID")
                End If
                ' The member is written first, then the two bookkeeping entries. The key written
                ' to AssignmentParams is the same literal tested in ExpressionParams above, so
                ' renaming one without the other would separate the check from the assignment.
                m_ID = Value
                ' DirtyFields is indexed by name rather than appended to, so setting ID twice
                ' leaves a single entry. AssignmentParams is overwritten the same way: setting 5
                ' and then 9 leaves 9 under "@param_ID", matching the member.
                DirtyFields("ID") = "ID"
                AssignmentParams("@param_ID") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' DCNumber maps a NOT NULL int. The loader assigns only non-NULL values, so on every
    ''' successful load this member is overwritten from the row, unlike the NULL-able columns
    ''' further down.
    ''' </summary>
    Public Property DCNumber() As Integer
        Get
            If Not IsAffected Then
                Return m_DCNumber
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DCNumber") Then
                    Throw New ExpressionFoundException("DCNumber")
                End If
                m_DCNumber = Value
                ' No comparison with the old value is made. Assigning the value DCNumber already
                ' holds still marks it dirty and records a parameter.
                DirtyFields("DCNumber") = "DCNumber"
                AssignmentParams("@param_DCNumber") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' DCDate is a NULL-able datetime held in a Date, which cannot be Nothing. A fresh object
    ''' reports DateTime.MinValue until a non-NULL value is loaded or set, and this setter has no
    ''' way to record a NULL.
    ''' </summary>
    Public Property DCDate() As Date
        Get
            If Not IsAffected Then
                Return m_DCDate
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DCDate") Then
                    Throw New ExpressionFoundException("DCDate")
                End If
                ' The whole Date is stored and recorded, time of day included; nothing here trims
                ' it to a calendar day.
                m_DCDate = Value
                DirtyFields("DCDate") = "DCDate"
                AssignmentParams("@param_DCDate") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' DCTime is also a full Date rather than a TimeSpan, so its date part travels with it. Code
    ''' that wants only the time of day must take it from this value itself.
    ''' </summary>
    Public Property DCTime() As Date
        Get
            If Not IsAffected Then
                Return m_DCTime
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DCTime") Then
                    Throw New ExpressionFoundException("DCTime")
                End If
                m_DCTime = Value
                DirtyFields("DCTime") = "DCTime"
                AssignmentParams("@param_DCTime") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' SupplierCode accepts Nothing and strings of any length. The nvarchar(50) size in the column
    ''' note is not checked in this setter, so a longer string is stored and placed into
    ''' AssignmentParams unchanged.
    ''' </summary>
    Public Property SupplierCode() As String
        Get
            If Not IsAffected Then
                Return m_SupplierCode
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SupplierCode") Then
                    Throw New ExpressionFoundException("SupplierCode")
                End If
                m_SupplierCode = Value
                DirtyFields("SupplierCode") = "SupplierCode"
                AssignmentParams("@param_SupplierCode") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' ProductCode is a NULL-able int column but an Integer member. On a fresh object, a NULL from
    ''' the database and a stored 0 both read as 0, and this property cannot tell them apart.
    ''' </summary>
    Public Property ProductCode() As Integer
        Get
            If Not IsAffected Then
                Return m_ProductCode
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductCode") Then
                    Throw New ExpressionFoundException("ProductCode")
                End If
                m_ProductCode = Value
                DirtyFields("ProductCode") = "ProductCode"
                AssignmentParams("@param_ProductCode") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Quantity accepts any Double, including zero and negatives, with no range or scale check. A
    ''' value such as 1.2345 is kept at full precision here even though the column note gives three
    ''' decimals.
    ''' </summary>
    Public Property Quantity() As Double
        Get
            If Not IsAffected Then
                Return m_Quantity
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Quantity") Then
                    Throw New ExpressionFoundException("Quantity")
                End If
                m_Quantity = Value
                DirtyFields("Quantity") = "Quantity"
                AssignmentParams("@param_Quantity") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' BatchCode is NOT NULL, and as an Integer it can never be Nothing. Whatever the caller
    ''' passes, including 0, becomes the recorded parameter value.
    ''' </summary>
    Public Property BatchCode() As Integer
        Get
            If Not IsAffected Then
                Return m_BatchCode
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchCode") Then
                    Throw New ExpressionFoundException("BatchCode")
                End If
                m_BatchCode = Value
                DirtyFields("BatchCode") = "BatchCode"
                AssignmentParams("@param_BatchCode") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Nothing is accepted for BatchDescription and is stored and recorded as given; no
    ''' substitution or trimming happens here.
    ''' </summary>
    Public Property BatchDescription() As String
        Get
            If Not IsAffected Then
                Return m_BatchDescription
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchDescription") Then
                    Throw New ExpressionFoundException("BatchDescription")
                End If
                m_BatchDescription = Value
                DirtyFields("BatchDescription") = "BatchDescription"
                AssignmentParams("@param_BatchDescription") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' PurchaseUnit and SaleUnit are separate integer members. Nothing in this class converts
    ''' between them or checks that they agree.
    ''' </summary>
    Public Property PurchaseUnit() As Integer
        Get
            If Not IsAffected Then
                Return m_PurchaseUnit
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchaseUnit") Then
                    Throw New ExpressionFoundException("PurchaseUnit")
                End If
                m_PurchaseUnit = Value
                DirtyFields("PurchaseUnit") = "PurchaseUnit"
                AssignmentParams("@param_PurchaseUnit") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' PurchasePrice is stored unrounded. Setting 10.456 leaves 10.456 in the member and in
    ''' AssignmentParams; no rounding to the two decimals of the column note happens in this setter.
    ''' </summary>
    Public Property PurchasePrice() As Double
        Get
            If Not IsAffected Then
                Return m_PurchasePrice
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchasePrice") Then
                    Throw New ExpressionFoundException("PurchasePrice")
                End If
                m_PurchasePrice = Value
                DirtyFields("PurchasePrice") = "PurchasePrice"
                AssignmentParams("@param_PurchasePrice") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' PurchaseTaxcode and SaleTaxcode are plain integers with no lookup or validation here, so any
    ''' Integer, including 0 and negatives, is accepted.
    ''' </summary>
    Public Property PurchaseTaxcode() As Integer
        Get
            If Not IsAffected Then
                Return m_PurchaseTaxcode
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchaseTaxcode") Then
                    Throw New ExpressionFoundException("PurchaseTaxcode")
                End If
                m_PurchaseTaxcode = Value
                DirtyFields("PurchaseTaxcode") = "PurchaseTaxcode"
                AssignmentParams("@param_PurchaseTaxcode") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException()
            End If
        End Set
    End Property


    Public Property SaleUnit() As Integer
        Get
            If Not IsAffected Then
                ' Getters return the member directly, with no conversion or default substitution,
                ' so a getter gives back whatever was last loaded or set.
                Return m_SaleUnit
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SaleUnit") Then
                    Throw New ExpressionFoundException("SaleUnit")
                End If
                m_SaleUnit = Value
                DirtyFields("SaleUnit") = "SaleUnit"
                AssignmentParams("@param_SaleUnit") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' SalePrice is independent of PurchasePrice and MRP in this class. No setter compares them or
    ''' recomputes another member when one changes.
    ''' </summary>
    Public Property SalePrice() As Double
        Get
            If Not IsAffected Then
                Return m_SalePrice
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalePrice") Then
                    Throw New ExpressionFoundException("SalePrice")
                End If
                m_SalePrice = Value
                DirtyFields("SalePrice") = "SalePrice"
                AssignmentParams("@param_SalePrice") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException()
            End If
        End Set
    End Property


    Public Property SaleTaxcode() As Integer
        Get
            If Not IsAffected Then
                Return m_SaleTaxcode
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SaleTaxcode") Then
                    ' ExpressionFoundException receives the property name, not the "@param_" key.
                    ' A handler sees "SaleTaxcode" even though the lookup used
                    ' "@param_SaleTaxcode".
                    Throw New ExpressionFoundException("SaleTaxcode")
                End If
                m_SaleTaxcode = Value
                DirtyFields("SaleTaxcode") = "SaleTaxcode"
                AssignmentParams("@param_SaleTaxcode") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' MRP is held as a Double like the other money columns. An amount such as 0.10 is therefore
    ''' kept as the nearest binary Double rather than an exact decimal.
    ''' </summary>
    Public Property MRP() As Double
        Get
            If Not IsAffected Then
                Return m_MRP
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MRP") Then
                    Throw New ExpressionFoundException("MRP")
                End If
                m_MRP = Value
                DirtyFields("MRP") = "MRP"
                AssignmentParams("@param_MRP") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' ReferenceNumber follows the string pattern with a wider nvarchar(255) column. As with
    ''' SupplierCode, no length is checked before the value is recorded.
    ''' </summary>
    Public Property ReferenceNumber() As String
        Get
            If Not IsAffected Then
                Return m_ReferenceNumber
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReferenceNumber") Then
                    Throw New ExpressionFoundException("ReferenceNumber")
                End If
                m_ReferenceNumber = Value
                DirtyFields("ReferenceNumber") = "ReferenceNumber"
                AssignmentParams("@param_ReferenceNumber") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' ProdDis and DiscountAmt are separate Double members with no relationship enforced here.
    ''' Setting one leaves the other, and every total, unchanged.
    ''' </summary>
    Public Property ProdDis() As Double
        Get
            If Not IsAffected Then
                Return m_ProdDis
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProdDis") Then
                    Throw New ExpressionFoundException("ProdDis")
                End If
                m_ProdDis = Value
                DirtyFields("ProdDis") = "ProdDis"
                AssignmentParams("@param_ProdDis") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' FreeQty is a NOT NULL numeric column, so a load always sets it from the row. Quantity and
    ''' FreeQty stay independent values that no code in this class adds together.
    ''' </summary>
    Public Property FreeQty() As Double
        Get
            If Not IsAffected Then
                Return m_FreeQty
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeQty") Then
                    Throw New ExpressionFoundException("FreeQty")
                End If
                m_FreeQty = Value
                DirtyFields("FreeQty") = "FreeQty"
                AssignmentParams("@param_FreeQty") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' The column note marks SeriesName NOT NULL, but this setter accepts Nothing and records it;
    ''' nothing in the setter enforces that rule.
    ''' </summary>
    Public Property SeriesName() As String
        Get
            If Not IsAffected Then
                Return m_SeriesName
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesName") Then
                    Throw New ExpressionFoundException("SeriesName")
                End If
                m_SeriesName = Value
                DirtyFields("SeriesName") = "SeriesName"
                AssignmentParams("@param_SeriesName") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' SeriesTransID is a NULL-able int held in an Integer. A NULL in a loaded row leaves this
    ''' member at its previous value, which is 0 on a fresh object.
    ''' </summary>
    Public Property SeriesTransID() As Integer
        Get
            If Not IsAffected Then
                Return m_SeriesTransID
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesTransID") Then
                    Throw New ExpressionFoundException("SeriesTransID")
                End If
                m_SeriesTransID = Value
                DirtyFields("SeriesTransID") = "SeriesTransID"
                AssignmentParams("@param_SeriesTransID") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException()
            End If
        End Set
    End Property


    Public Property DiscountAmt() As Double
        Get
            If Not IsAffected Then
                Return m_DiscountAmt
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DiscountAmt") Then
                    Throw New ExpressionFoundException("DiscountAmt")
                End If
                m_DiscountAmt = Value
                DirtyFields("DiscountAmt") = "DiscountAmt"
                AssignmentParams("@param_DiscountAmt") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' TransactionValidity maps a NOT NULL bit to a Boolean, so a fresh object reads False until it
    ''' is loaded or set.
    ''' </summary>
    Public Property TransactionValidity() As Boolean
        Get
            If Not IsAffected Then
                Return m_TransactionValidity
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
                    Throw New ExpressionFoundException("TransactionValidity")
                End If
                m_TransactionValidity = Value
                DirtyFields("TransactionValidity") = "TransactionValidity"
                AssignmentParams("@param_TransactionValidity") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' UserName is taken from the caller as given. Nothing in this class fills it from the
    ''' connection or from any other source.
    ''' </summary>
    Public Property UserName() As String
        Get
            If Not IsAffected Then
                Return m_UserName
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw New ExpressionFoundException("UserName")
                End If
                m_UserName = Value
                DirtyFields("UserName") = "UserName"
                AssignmentParams("@param_UserName") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' IsStatisticsUpdated is an ordinary settable flag here. Setting it records a parameter like
    ''' any other column, and no code in this class changes it on its own.
    ''' </summary>
    Public Property IsStatisticsUpdated() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsStatisticsUpdated
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsStatisticsUpdated") Then
                    Throw New ExpressionFoundException("IsStatisticsUpdated")
                End If
                m_IsStatisticsUpdated = Value
                DirtyFields("IsStatisticsUpdated") = "IsStatisticsUpdated"
                AssignmentParams("@param_IsStatisticsUpdated") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' TotalAmount is stored, not computed. Changing Quantity or a price does not update it, so
    ''' callers must set it themselves when it should match.
    ''' </summary>
    Public Property TotalAmount() As Double
        Get
            If Not IsAffected Then
                Return m_TotalAmount
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalAmount") Then
                    Throw New ExpressionFoundException("TotalAmount")
                End If
                m_TotalAmount = Value
                DirtyFields("TotalAmount") = "TotalAmount"
                AssignmentParams("@param_TotalAmount") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' TotalTax has no link to PurchaseTaxcode or SaleTaxcode in this class; each is set and
    ''' recorded on its own.
    ''' </summary>
    Public Property TotalTax() As Double
        Get
            If Not IsAffected Then
                Return m_TotalTax
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalTax") Then
                    Throw New ExpressionFoundException("TotalTax")
                End If
                m_TotalTax = Value
                DirtyFields("TotalTax") = "TotalTax"
                AssignmentParams("@param_TotalTax") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Expirydate has the same NULL handling as DCDate: a NULL in the row leaves the previous Date,
    ''' and the setter always records a concrete Date.
    ''' </summary>
    Public Property Expirydate() As Date
        Get
            If Not IsAffected Then
                Return m_Expirydate
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Expirydate") Then
                    Throw New ExpressionFoundException("Expirydate")
                End If
                m_Expirydate = Value
                DirtyFields("Expirydate") = "Expirydate"
                AssignmentParams("@param_Expirydate") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' MainProductCode, FreeProductCode and FreeProductGroupId are three separate integers. None is
    ''' checked against ProductCode or against each other, so any combination can be stored.
    ''' </summary>
    Public Property MainProductCode() As Integer
        Get
            If Not IsAffected Then
                Return m_MainProductCode
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MainProductCode") Then
                    Throw New ExpressionFoundException("MainProductCode")
                End If
                m_MainProductCode = Value
                DirtyFields("MainProductCode") = "MainProductCode"
                AssignmentParams("@param_MainProductCode") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException()
            End If
        End Set
    End Property


    Public Property FreeProductCode() As Integer
        Get
            If Not IsAffected Then
                Return m_FreeProductCode
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeProductCode") Then
                    Throw New ExpressionFoundException("FreeProductCode")
                End If
                m_FreeProductCode = Value
                DirtyFields("FreeProductCode") = "FreeProductCode"
                AssignmentParams("@param_FreeProductCode") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException()
            End If
        End Set
    End Property


    Public Property FreeProductGroupId() As Integer
        Get
            If Not IsAffected Then
                Return m_FreeProductGroupId
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeProductGroupId") Then
                    Throw New ExpressionFoundException("FreeProductGroupId")
                End If
                m_FreeProductGroupId = Value
                DirtyFields("FreeProductGroupId") = "FreeProductGroupId"
                AssignmentParams("@param_FreeProductGroupId") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' FreeTag and SchemeTag are integers stored without interpretation; this class never branches
    ''' on their values.
    ''' </summary>
    Public Property FreeTag() As Integer
        Get
            If Not IsAffected Then
                Return m_FreeTag
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeTag") Then
                    Throw New ExpressionFoundException("FreeTag")
                End If
                m_FreeTag = Value
                DirtyFields("FreeTag") = "FreeTag"
                AssignmentParams("@param_FreeTag") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException()
            End If
        End Set
    End Property


    Public Property SchemeTag() As Integer
        Get
            If Not IsAffected Then
                Return m_SchemeTag
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SchemeTag") Then
                    Throw New ExpressionFoundException("SchemeTag")
                End If
                m_SchemeTag = Value
                DirtyFields("SchemeTag") = "SchemeTag"
                AssignmentParams("@param_SchemeTag") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' FreeVat is another NULL-able money column held as a Double. A NULL in the row leaves it
    ''' unchanged, and a fresh object reads 0.
    ''' </summary>
    Public Property FreeVat() As Double
        Get
            If Not IsAffected Then
                Return m_FreeVat
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeVat") Then
                    Throw New ExpressionFoundException("FreeVat")
                End If
                m_FreeVat = Value
                DirtyFields("FreeVat") = "FreeVat"
                AssignmentParams("@param_FreeVat") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' TotalNet is not derived from TotalAmount, TotalTax or DiscountAmt here; it keeps exactly the
    ''' last value loaded or set.
    ''' </summary>
    Public Property TotalNet() As Double
        Get
            If Not IsAffected Then
                Return m_TotalNet
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalNet") Then
                    Throw New ExpressionFoundException("TotalNet")
                End If
                m_TotalNet = Value
                DirtyFields("TotalNet") = "TotalNet"
                AssignmentParams("@param_TotalNet") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Margin is independent of SalePrice and PurchasePrice in this class. No formula relating them
    ''' is applied when either changes.
    ''' </summary>
    Public Property Margin() As Double
        Get
            If Not IsAffected Then
                Return m_Margin
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Margin") Then
                    Throw New ExpressionFoundException("Margin")
                End If
                m_Margin = Value
                DirtyFields("Margin") = "Margin"
                AssignmentParams("@param_Margin") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' TransNo is a string column separate from the integer SeriesTransID; the two are never
    ''' compared or copied into each other here.
    ''' </summary>
    Public Property TransNo() As String
        Get
            If Not IsAffected Then
                Return m_TransNo
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransNo") Then
                    Throw New ExpressionFoundException("TransNo")
                End If
                m_TransNo = Value
                DirtyFields("TransNo") = "TransNo"
                AssignmentParams("@param_TransNo") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException()
            End If
        End Set
    End Property


    Public Property ExiseDuty() As Double
        Get
            If Not IsAffected Then
                Return m_ExiseDuty
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ExiseDuty") Then
                    Throw New ExpressionFoundException("ExiseDuty")
                End If
                m_ExiseDuty = Value
                DirtyFields("ExiseDuty") = "ExiseDuty"
                AssignmentParams("@param_ExiseDuty") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Builds an empty wrapper on the given connection and optional transaction. Visual Basic
    ''' requires MyBase.New to be the first statement, so Table is assigned only after the base
    ''' constructor finishes; any code that constructor runs sees Table before this assignment.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "PendingSupplierDCDetail"
    End Sub

    ''' <summary>
    ''' Passes the condition, transaction and lock flag to the base unchanged; this class never
    ''' inspects Condition itself. As in the other constructor, Table is set only after the base
    ''' constructor returns. Both constructors are Protected, so only subclasses can create
    ''' instances.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.new(Condition, Connection, Transaction, IsLockRequired)
        Table = "PendingSupplierDCDetail"
    End Sub


    ''' <summary>
    ''' Copies one row from a reader into the members by writing the private fields directly, so no
    ''' getter or setter runs. Loading does not check IsAffected or ExpressionParams and adds
    ''' nothing to DirtyFields or AssignmentParams. The reader must be positioned on a row and must
    ''' expose all 38 columns under these names, because GetOrdinal throws for a missing column. The
    ''' method is Overridable, so an override that skips MyBase loses all of these assignments.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' Each column is looked up by name twice, once for IsDBNull and once for GetValue. A
            ' NULL skips the assignment, so the member keeps whatever it held before this call; on
            ' an object loaded more than once, a value from an earlier row remains where the
            ' current row has NULL.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then
                ' GetValue returns an Object, which CType converts with Visual Basic runtime
                ' conversion. A compatible numeric type converts; a value that cannot convert
                ' throws InvalidCastException, which reaches the Catch at the end.
                m_ID = CType(Reader.GetValue(Reader.GetOrdinal("ID")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DCNumber")) Then
                m_DCNumber = CType(Reader.GetValue(Reader.GetOrdinal("DCNumber")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DCDate")) Then
                m_DCDate = CType(Reader.GetValue(Reader.GetOrdinal("DCDate")), Date)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DCTime")) Then
                m_DCTime = CType(Reader.GetValue(Reader.GetOrdinal("DCTime")), Date)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
                ' String columns are cast with CType to String. DBNull is filtered out by the test
                ' above, so it never reaches this cast and the member is never set to a DBNull
                ' value.
                m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
                m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), Integer)
            End If

            ' Quantity and the other numeric columns are converted from whatever numeric type the
            ' provider returns into Double. For example, a stored 2.500 becomes 2.5, and long
            ' decimal values become the nearest representable Double.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Quantity")) Then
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

            ' For NOT NULL columns such as SeriesName, the IsDBNull test does not change the
            ' outcome on rows that follow the schema. The loader still uses the same guarded form
            ' for every column.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
                m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then
                m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountAmt")) Then
                m_DiscountAmt = CType(Reader.GetValue(Reader.GetOrdinal("DiscountAmt")), Double)
            End If

            ' The bit column is converted to Boolean: 1 becomes True and 0 becomes False.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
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

            ' A NULL Expirydate leaves m_Expirydate at its prior value, so the Expirydate getter
            ' cannot report that the row had no date.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Expirydate")) Then
                m_Expirydate = CType(Reader.GetValue(Reader.GetOrdinal("Expirydate")), Date)
            End If

            ' MainProductCode, FreeProductCode, FreeProductGroupId, FreeTag and SchemeTag are each
            ' guarded separately, so a NULL in one leaves only that member untouched while the
            ' others still load.
            If Not Reader.IsDBNull(Reader.GetOrdinal("MainProductCode")) Then
                m_MainProductCode = CType(Reader.GetValue(Reader.GetOrdinal("MainProductCode")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeProductCode")) Then
                m_FreeProductCode = CType(Reader.GetValue(Reader.GetOrdinal("FreeProductCode")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeProductGroupId")) Then
                m_FreeProductGroupId = CType(Reader.GetValue(Reader.GetOrdinal("FreeProductGroupId")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeTag")) Then
                m_FreeTag = CType(Reader.GetValue(Reader.GetOrdinal("FreeTag")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SchemeTag")) Then
                m_SchemeTag = CType(Reader.GetValue(Reader.GetOrdinal("SchemeTag")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeVat")) Then
                m_FreeVat = CType(Reader.GetValue(Reader.GetOrdinal("FreeVat")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalNet")) Then
                m_TotalNet = CType(Reader.GetValue(Reader.GetOrdinal("TotalNet")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Margin")) Then
                m_Margin = CType(Reader.GetValue(Reader.GetOrdinal("Margin")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
                m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
            End If

            ' ExiseDuty is the last of the 38 columns read here. A column added to the table needs
            ' its own block here, as well as a private member and a property above, or it will
            ' never be loaded.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExiseDuty")) Then
                m_ExiseDuty = CType(Reader.GetValue(Reader.GetOrdinal("ExiseDuty")), Double)
            End If

        Catch ex As Exception
            ' Any failure, whether a missing column or a failed conversion, goes back to the
            ' caller. Members assigned before the failing column keep their new values, so when
            ' this propagates the object can be left partly loaded.
            Throw ex
        End Try
    End Sub


End Class
