' Maps one row of the MonthEndExpiryBatches table onto an abstract record class in which every
' column has a private backing field and a public property. Data comes in through
' SetFieldValuesToFieldMembers, which copies a data reader's current row straight into the fields
' and records nothing as changed. Data goes out through the property setters, which store the
' value, add the column name to DirtyFields and put the value under an "@param_" plus column-name
' key in AssignmentParams. Every getter and setter first checks IsAffected and throws
' NoCurrentMonthEndExpiryBatchException when it is True. Each setter also refuses a column that
' already has an entry in ExpressionParams. IsAffected, DirtyFields, AssignmentParams,
' ExpressionParams and Table are used here without being declared in this class.
Option Strict Off
Option Explicit On

Imports Fennoren
Imports System.Data.SqlClient


''' <summary>
''' Abstract record for one month-end expiry batch row. MustInherit together with the Protected
''' constructors means only a derived class can create an instance. The Serializable attribute makes
''' the m_ backing fields part of the state a formatter that honours SerializableAttribute writes
''' out.
''' </summary>
<Serializable()> _
 Public MustInherit Class GenericMonthEndExpiryBatch
    Inherits GenericWrapper

    ''' <summary>
    ''' The base constructor runs first with the connection and optional transaction, and only then
    ''' is Table set. Any work done inside MyBase.New therefore sees Table as it was before this
    ''' class names its table.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        ' Each CType converts its argument to the type it is already declared as, so both values
        ' reach the base constructor unchanged. Transaction stays Nothing when the caller omits
        ' it.
        MyBase.New(CType(Connection, System.Data.IDbConnection), CType(Transaction, System.Data.IDbTransaction))
        ' Both constructors assign this same literal, so a change to the table name has to be made
        ' in both places.
        Table = "MonthEndExpiryBatches"
    End Sub

    ''' <summary>
    ''' Adds a Condition string and an IsLockRequired flag, which defaults to False, and forwards
    ''' both unchanged to the base constructor. This constructor itself only sets Table afterwards,
    ''' so whatever Condition and IsLockRequired do is decided by the base constructor.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' The argument order differs from the other constructor: Condition comes first and
        ' IsLockRequired last. A derived class that calls this overload must pass them in that
        ' order.
        MyBase.New(Condition, CType(Connection, System.Data.IDbConnection), CType(Transaction, System.Data.IDbTransaction), IsLockRequired)
        Table = "MonthEndExpiryBatches"
    End Sub
#Region "Columns"


#Region "MonthOfStatistics Column"
    ''' <summary>
    ''' Backing field for MonthOfStatistics. It holds DateTime.MinValue until a setter or the reader
    ''' loader writes it. A DBNull column in the loader leaves it at whatever it held before.
    ''' </summary>
    Private m_MonthOfStatistics As System.DateTime
    ''' <summary>
    ''' Property for the MonthOfStatistics column and the template for every column property below.
    ''' Both accessors are blocked while IsAffected is True. The setter only records the change in
    ''' memory and issues no database command itself.
    ''' </summary>
    Public Property MonthOfStatistics() As System.DateTime
        Get
            ' A read is allowed only while IsAffected is False. The value returned is the
            ' in-memory copy, not a fresh read from the database.
            If Not IsAffected Then
                Return m_MonthOfStatistics
            Else
                ' When IsAffected is True the getter throws instead of returning the field.
                ' Callers must check IsAffected, or handle NoCurrentMonthEndExpiryBatchException,
                ' before reading any column.
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As System.DateTime)
            ' The IsAffected test comes before the expression test. While IsAffected is True, the
            ' caller therefore gets NoCurrentMonthEndExpiryBatchException even for a column that
            ' also has an expression entry.
            If Not IsAffected Then
                ' A column already bound to an expression under its "@param_" key cannot also take
                ' a plain value. The check runs before any state changes, so a rejected set leaves
                ' the field, DirtyFields and AssignmentParams exactly as they were.
                If ExpressionParams.ContainsKey("@param_MonthOfStatistics") Then
                    Throw New ExpressionFoundException("MonthOfStatistics")
                Else
                    ' The field is written first, so the getter returns the new value as soon as
                    ' the set finishes.
                    m_MonthOfStatistics = Value
                    ' The entry is keyed by the column name. Setting the same column twice writes
                    ' the same key again rather than adding a second entry.
                    DirtyFields.Item("MonthOfStatistics") = "MonthOfStatistics"
                    ' The key here is the same "@param_MonthOfStatistics" string the
                    ' ExpressionParams test above looks up. If one string is renamed without the
                    ' other, a column can end up holding both a plain value and an expression.
                    AssignmentParams.Item("@param_MonthOfStatistics") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "BatchCode Column"
    ''' <summary>
    ''' Integer backing field, 0 until loaded or set. On a new instance a DBNull BatchCode leaves 0,
    ''' so a null code and a stored zero look the same through the property.
    ''' </summary>
    Private m_BatchCode As Integer
    Public Property BatchCode() As Integer
        Get
            If Not IsAffected Then
                Return m_BatchCode
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' Example: if ExpressionParams already holds "@param_BatchCode", then BatchCode =
                ' 5 throws ExpressionFoundException("BatchCode") and m_BatchCode keeps its
                ' previous value.
                If ExpressionParams.ContainsKey("@param_BatchCode") Then
                    Throw New ExpressionFoundException("BatchCode")
                Else
                    m_BatchCode = Value
                    DirtyFields.Item("BatchCode") = "BatchCode"
                    AssignmentParams.Item("@param_BatchCode") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "ProductCode Column"
    ''' <summary>
    ''' Integer field filled from the ProductCode column. The loader's CType converts other numeric
    ''' column types, so a stored 42.0 arrives as 42.
    ''' </summary>
    Private m_ProductCode As Integer
    ''' <summary>
    ''' No range check is made. Zero and negative codes are stored and recorded like any other
    ''' value.
    ''' </summary>
    Public Property ProductCode() As Integer
        Get
            If Not IsAffected Then
                Return m_ProductCode
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductCode") Then
                    Throw New ExpressionFoundException("ProductCode")
                Else
                    m_ProductCode = Value
                    DirtyFields.Item("ProductCode") = "ProductCode"
                    AssignmentParams.Item("@param_ProductCode") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "Stock Column"
    ''' <summary>
    ''' Double field for Stock, so fractional quantities such as 12.5 are kept without rounding.
    ''' </summary>
    Private m_Stock As Double
    Public Property Stock() As Double
        Get
            If Not IsAffected Then
                Return m_Stock
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Stock") Then
                    Throw New ExpressionFoundException("Stock")
                Else
                    m_Stock = Value
                    DirtyFields.Item("Stock") = "Stock"
                    AssignmentParams.Item("@param_Stock") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "FreeStock Column"
    ''' <summary>
    ''' FreeStock is independent of Stock. Setting it leaves m_Stock and the "Stock" dirty entry
    ''' untouched, so any relation between the stock columns has to be kept by the caller.
    ''' </summary>
    Private m_FreeStock As Double
    ''' <summary>
    ''' Each set records exactly one column. Assigning FreeStock after Stock leaves two dirty
    ''' entries, "Stock" and "FreeStock", each with its own parameter value.
    ''' </summary>
    Public Property FreeStock() As Double
        Get
            If Not IsAffected Then
                Return m_FreeStock
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeStock") Then
                    Throw New ExpressionFoundException("FreeStock")
                Else
                    m_FreeStock = Value
                    DirtyFields.Item("FreeStock") = "FreeStock"
                    AssignmentParams.Item("@param_FreeStock") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "DisStock Column"
    ''' <summary>
    ''' Double field, 0.0 by default. Negative values are accepted, because neither the setter nor
    ''' the loader checks the sign.
    ''' </summary>
    Private m_DisStock As Double
    Public Property DisStock() As Double
        Get
            If Not IsAffected Then
                Return m_DisStock
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DisStock") Then
                    Throw New ExpressionFoundException("DisStock")
                Else
                    m_DisStock = Value
                    DirtyFields.Item("DisStock") = "DisStock"
                    AssignmentParams.Item("@param_DisStock") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "TemporaryStock Column"
    ''' <summary>
    ''' Double field for TemporaryStock, 0.0 by default. A DBNull column on reload keeps the value
    ''' from the previous row.
    ''' </summary>
    Private m_TemporaryStock As Double
    ''' <summary>
    ''' Nothing in this class compares or validates Double values, so NaN or infinity passes through
    ''' the setter into AssignmentParams unchanged.
    ''' </summary>
    Public Property TemporaryStock() As Double
        Get
            If Not IsAffected Then
                Return m_TemporaryStock
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TemporaryStock") Then
                    Throw New ExpressionFoundException("TemporaryStock")
                Else
                    m_TemporaryStock = Value
                    DirtyFields.Item("TemporaryStock") = "TemporaryStock"
                    AssignmentParams.Item("@param_TemporaryStock") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "DCTemporaryStock Column"
    ''' <summary>
    ''' DCTemporaryStock is a separate column from TemporaryStock. It has its own backing field,
    ''' dirty key and parameter key, and its own name string in the loader.
    ''' </summary>
    Private m_DCTemporaryStock As Double
    Public Property DCTemporaryStock() As Double
        Get
            If Not IsAffected Then
                Return m_DCTemporaryStock
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DCTemporaryStock") Then
                    Throw New ExpressionFoundException("DCTemporaryStock")
                Else
                    m_DCTemporaryStock = Value
                    DirtyFields.Item("DCTemporaryStock") = "DCTemporaryStock"
                    AssignmentParams.Item("@param_DCTemporaryStock") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "GodownStock Column"
    ''' <summary>
    ''' Double field for GodownStock. It starts at 0.0 and changes only through its setter or the
    ''' loader.
    ''' </summary>
    Private m_GodownStock As Double
    ''' <summary>
    ''' Setting GodownStock does not touch Stock, VanStock or any other stock column. No total
    ''' across the stock columns is maintained here.
    ''' </summary>
    Public Property GodownStock() As Double
        Get
            If Not IsAffected Then
                Return m_GodownStock
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GodownStock") Then
                    Throw New ExpressionFoundException("GodownStock")
                Else
                    m_GodownStock = Value
                    DirtyFields.Item("GodownStock") = "GodownStock"
                    AssignmentParams.Item("@param_GodownStock") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "VanStock Column"
    ''' <summary>
    ''' Double field for VanStock. Its default of 0.0 also shows when the column is null on the
    ''' first load.
    ''' </summary>
    Private m_VanStock As Double
    Public Property VanStock() As Double
        Get
            If Not IsAffected Then
                Return m_VanStock
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_VanStock") Then
                    Throw New ExpressionFoundException("VanStock")
                Else
                    m_VanStock = Value
                    DirtyFields.Item("VanStock") = "VanStock"
                    AssignmentParams.Item("@param_VanStock") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "BatchDescription Column"
    ''' <summary>
    ''' String field, Nothing until loaded or set. On a fresh instance a DBNull BatchDescription
    ''' leaves Nothing, not an empty string.
    ''' </summary>
    Private m_BatchDescription As String
    Public Property BatchDescription() As String
        Get
            If Not IsAffected Then
                Return m_BatchDescription
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchDescription") Then
                    Throw New ExpressionFoundException("BatchDescription")
                Else
                    m_BatchDescription = Value
                    DirtyFields.Item("BatchDescription") = "BatchDescription"
                    AssignmentParams.Item("@param_BatchDescription") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "ExpiryDate Column"
    ''' <summary>
    ''' DateTime field. A null ExpiryDate leaves DateTime.MinValue on a fresh instance, so callers
    ''' cannot tell a missing date from MinValue through this property.
    ''' </summary>
    Private m_ExpiryDate As System.DateTime
    ''' <summary>
    ''' The full DateTime, including any time of day, is stored and recorded. Nothing here truncates
    ''' it to a date.
    ''' </summary>
    Public Property ExpiryDate() As System.DateTime
        Get
            If Not IsAffected Then
                Return m_ExpiryDate
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As System.DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ExpiryDate") Then
                    Throw New ExpressionFoundException("ExpiryDate")
                Else
                    m_ExpiryDate = Value
                    DirtyFields.Item("ExpiryDate") = "ExpiryDate"
                    AssignmentParams.Item("@param_ExpiryDate") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "PurchaseTaxCode Column"
    ''' <summary>
    ''' Integer code for the purchase side. It is a separate column from SalesTaxCode, with separate
    ''' keys.
    ''' </summary>
    Private m_PurchaseTaxCode As Integer
    Public Property PurchaseTaxCode() As Integer
        Get
            If Not IsAffected Then
                Return m_PurchaseTaxCode
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchaseTaxCode") Then
                    Throw New ExpressionFoundException("PurchaseTaxCode")
                Else
                    m_PurchaseTaxCode = Value
                    DirtyFields.Item("PurchaseTaxCode") = "PurchaseTaxCode"
                    AssignmentParams.Item("@param_PurchaseTaxCode") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "PurchasePrice Column"
    ''' <summary>
    ''' Double field for PurchasePrice. The value is stored as given, and none of the price, tax or
    ''' margin columns in this class is derived from another.
    ''' </summary>
    Private m_PurchasePrice As Double
    Public Property PurchasePrice() As Double
        Get
            If Not IsAffected Then
                Return m_PurchasePrice
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchasePrice") Then
                    Throw New ExpressionFoundException("PurchasePrice")
                Else
                    m_PurchasePrice = Value
                    DirtyFields.Item("PurchasePrice") = "PurchasePrice"
                    AssignmentParams.Item("@param_PurchasePrice") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "PurchaseUnit Column"
    ''' <summary>
    ''' Double even though the name suggests a count, so a fractional unit such as 0.5 is kept as
    ''' is.
    ''' </summary>
    Private m_PurchaseUnit As Double
    Public Property PurchaseUnit() As Double
        Get
            If Not IsAffected Then
                Return m_PurchaseUnit
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchaseUnit") Then
                    Throw New ExpressionFoundException("PurchaseUnit")
                Else
                    m_PurchaseUnit = Value
                    DirtyFields.Item("PurchaseUnit") = "PurchaseUnit"
                    AssignmentParams.Item("@param_PurchaseUnit") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "SalesTaxCode Column"
    ''' <summary>
    ''' Integer field for SalesTaxCode, 0 by default. A DBNull column on a fresh load leaves 0.
    ''' </summary>
    Private m_SalesTaxCode As Integer
    Public Property SalesTaxCode() As Integer
        Get
            If Not IsAffected Then
                Return m_SalesTaxCode
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalesTaxCode") Then
                    Throw New ExpressionFoundException("SalesTaxCode")
                Else
                    m_SalesTaxCode = Value
                    DirtyFields.Item("SalesTaxCode") = "SalesTaxCode"
                    AssignmentParams.Item("@param_SalesTaxCode") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "SalePrice Column"
    ''' <summary>
    ''' SalePrice is not derived from PurchasePrice or any margin column. Each of them changes only
    ''' through its own setter or the loader.
    ''' </summary>
    Private m_SalePrice As Double
    Public Property SalePrice() As Double
        Get
            If Not IsAffected Then
                Return m_SalePrice
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalePrice") Then
                    Throw New ExpressionFoundException("SalePrice")
                Else
                    m_SalePrice = Value
                    DirtyFields.Item("SalePrice") = "SalePrice"
                    AssignmentParams.Item("@param_SalePrice") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "SaleUnit Column"
    ''' <summary>
    ''' Double field for SaleUnit, paired by name with PurchaseUnit but with no code linking the
    ''' two.
    ''' </summary>
    Private m_SaleUnit As Double
    Public Property SaleUnit() As Double
        Get
            If Not IsAffected Then
                Return m_SaleUnit
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SaleUnit") Then
                    Throw New ExpressionFoundException("SaleUnit")
                Else
                    m_SaleUnit = Value
                    DirtyFields.Item("SaleUnit") = "SaleUnit"
                    AssignmentParams.Item("@param_SaleUnit") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "MRP Column"
    ''' <summary>
    ''' Double field for MRP. No check keeps it above or below SalePrice or RetailPrice.
    ''' </summary>
    Private m_MRP As Double
    Public Property MRP() As Double
        Get
            If Not IsAffected Then
                Return m_MRP
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MRP") Then
                    Throw New ExpressionFoundException("MRP")
                Else
                    m_MRP = Value
                    DirtyFields.Item("MRP") = "MRP"
                    AssignmentParams.Item("@param_MRP") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "TaxAmount Column"
    ''' <summary>
    ''' TaxAmount is a stored value, not one calculated from the tax codes or prices. After changing
    ''' a price, update it separately if it has to stay consistent.
    ''' </summary>
    Private m_TaxAmount As Double
    Public Property TaxAmount() As Double
        Get
            If Not IsAffected Then
                Return m_TaxAmount
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TaxAmount") Then
                    Throw New ExpressionFoundException("TaxAmount")
                Else
                    m_TaxAmount = Value
                    DirtyFields.Item("TaxAmount") = "TaxAmount"
                    AssignmentParams.Item("@param_TaxAmount") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "SurchargeBeforeTax Column"
    ''' <summary>
    ''' Double field for SurchargeBeforeTax, independent of SurchargeAfterTax. Each has its own
    ''' dirty and parameter keys.
    ''' </summary>
    Private m_SurchargeBeforeTax As Double
    Public Property SurchargeBeforeTax() As Double
        Get
            If Not IsAffected Then
                Return m_SurchargeBeforeTax
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SurchargeBeforeTax") Then
                    Throw New ExpressionFoundException("SurchargeBeforeTax")
                Else
                    m_SurchargeBeforeTax = Value
                    DirtyFields.Item("SurchargeBeforeTax") = "SurchargeBeforeTax"
                    AssignmentParams.Item("@param_SurchargeBeforeTax") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "SurchargeAfterTax Column"
    ''' <summary>
    ''' Double field for SurchargeAfterTax, 0.0 until loaded or set.
    ''' </summary>
    Private m_SurchargeAfterTax As Double
    Public Property SurchargeAfterTax() As Double
        Get
            If Not IsAffected Then
                Return m_SurchargeAfterTax
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SurchargeAfterTax") Then
                    Throw New ExpressionFoundException("SurchargeAfterTax")
                Else
                    m_SurchargeAfterTax = Value
                    DirtyFields.Item("SurchargeAfterTax") = "SurchargeAfterTax"
                    AssignmentParams.Item("@param_SurchargeAfterTax") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "ItemCost Column"
    ''' <summary>
    ''' ItemCost is a plain stored value. Changing it leaves Margin and the margin columns below
    ''' untouched, because this class computes none of them.
    ''' </summary>
    Private m_ItemCost As Double
    Public Property ItemCost() As Double
        Get
            If Not IsAffected Then
                Return m_ItemCost
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ItemCost") Then
                    Throw New ExpressionFoundException("ItemCost")
                Else
                    m_ItemCost = Value
                    DirtyFields.Item("ItemCost") = "ItemCost"
                    AssignmentParams.Item("@param_ItemCost") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "Margin Column"
    ''' <summary>
    ''' Double field for Margin, 0.0 by default and read straight from the Margin column.
    ''' </summary>
    Private m_Margin As Double
    Public Property Margin() As Double
        Get
            If Not IsAffected Then
                Return m_Margin
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Margin") Then
                    Throw New ExpressionFoundException("Margin")
                Else
                    m_Margin = Value
                    DirtyFields.Item("Margin") = "Margin"
                    AssignmentParams.Item("@param_Margin") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "MarginOnCost Column"
    ''' <summary>
    ''' Double field for MarginOnCost. Whatever scale the column uses, fraction or percentage, is
    ''' passed through unchanged.
    ''' </summary>
    Private m_MarginOnCost As Double
    Public Property MarginOnCost() As Double
        Get
            If Not IsAffected Then
                Return m_MarginOnCost
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MarginOnCost") Then
                    Throw New ExpressionFoundException("MarginOnCost")
                Else
                    m_MarginOnCost = Value
                    DirtyFields.Item("MarginOnCost") = "MarginOnCost"
                    AssignmentParams.Item("@param_MarginOnCost") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "MarginOnSale Column"
    ''' <summary>
    ''' MarginOnSale is stored separately from MarginOnCost. Setting one never recomputes the other.
    ''' </summary>
    Private m_MarginOnSale As Double
    Public Property MarginOnSale() As Double
        Get
            If Not IsAffected Then
                Return m_MarginOnSale
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MarginOnSale") Then
                    Throw New ExpressionFoundException("MarginOnSale")
                Else
                    m_MarginOnSale = Value
                    DirtyFields.Item("MarginOnSale") = "MarginOnSale"
                    AssignmentParams.Item("@param_MarginOnSale") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "MarginWithoutFreeOnCost Column"
    ''' <summary>
    ''' Double field for MarginWithoutFreeOnCost. It changes only through its setter or the loader,
    ''' like every other column field.
    ''' </summary>
    Private m_MarginWithoutFreeOnCost As Double
    Public Property MarginWithoutFreeOnCost() As Double
        Get
            If Not IsAffected Then
                Return m_MarginWithoutFreeOnCost
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MarginWithoutFreeOnCost") Then
                    Throw New ExpressionFoundException("MarginWithoutFreeOnCost")
                Else
                    m_MarginWithoutFreeOnCost = Value
                    DirtyFields.Item("MarginWithoutFreeOnCost") = "MarginWithoutFreeOnCost"
                    AssignmentParams.Item("@param_MarginWithoutFreeOnCost") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "MarginWithoutFreeOnSale Column"
    ''' <summary>
    ''' Double field for MarginWithoutFreeOnSale, with no link in code to FreeStock or the other
    ''' margin columns.
    ''' </summary>
    Private m_MarginWithoutFreeOnSale As Double
    Public Property MarginWithoutFreeOnSale() As Double
        Get
            If Not IsAffected Then
                Return m_MarginWithoutFreeOnSale
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MarginWithoutFreeOnSale") Then
                    Throw New ExpressionFoundException("MarginWithoutFreeOnSale")
                Else
                    m_MarginWithoutFreeOnSale = Value
                    DirtyFields.Item("MarginWithoutFreeOnSale") = "MarginWithoutFreeOnSale"
                    AssignmentParams.Item("@param_MarginWithoutFreeOnSale") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "PreviousMargin Column"
    ''' <summary>
    ''' PreviousMargin is just another column. Nothing copies Margin into it when Margin is set.
    ''' </summary>
    Private m_PreviousMargin As Double
    Public Property PreviousMargin() As Double
        Get
            If Not IsAffected Then
                Return m_PreviousMargin
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PreviousMargin") Then
                    Throw New ExpressionFoundException("PreviousMargin")
                Else
                    m_PreviousMargin = Value
                    DirtyFields.Item("PreviousMargin") = "PreviousMargin"
                    AssignmentParams.Item("@param_PreviousMargin") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "SupplierCode Column"
    ''' <summary>
    ''' String, unlike the Integer ProductCode. The loader's CType to String turns a numeric column
    ''' value into its text, so 1001 arrives as "1001".
    ''' </summary>
    Private m_SupplierCode As String
    Public Property SupplierCode() As String
        Get
            If Not IsAffected Then
                Return m_SupplierCode
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SupplierCode") Then
                    Throw New ExpressionFoundException("SupplierCode")
                Else
                    m_SupplierCode = Value
                    DirtyFields.Item("SupplierCode") = "SupplierCode"
                    AssignmentParams.Item("@param_SupplierCode") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "InvoiceNumber Column"
    ''' <summary>
    ''' String field for InvoiceNumber, Nothing until loaded or set, so leading zeros in stored text
    ''' are kept.
    ''' </summary>
    Private m_InvoiceNumber As String
    Public Property InvoiceNumber() As String
        Get
            If Not IsAffected Then
                Return m_InvoiceNumber
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_InvoiceNumber") Then
                    Throw New ExpressionFoundException("InvoiceNumber")
                Else
                    m_InvoiceNumber = Value
                    DirtyFields.Item("InvoiceNumber") = "InvoiceNumber"
                    AssignmentParams.Item("@param_InvoiceNumber") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "InvoiceDate Column"
    ''' <summary>
    ''' DateTime field. A null InvoiceDate leaves DateTime.MinValue on a fresh instance.
    ''' </summary>
    Private m_InvoiceDate As System.DateTime
    Public Property InvoiceDate() As System.DateTime
        Get
            If Not IsAffected Then
                Return m_InvoiceDate
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As System.DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_InvoiceDate") Then
                    Throw New ExpressionFoundException("InvoiceDate")
                Else
                    m_InvoiceDate = Value
                    DirtyFields.Item("InvoiceDate") = "InvoiceDate"
                    AssignmentParams.Item("@param_InvoiceDate") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "GrnNumber Column"
    ''' <summary>
    ''' Integer, unlike the String InvoiceNumber. The loader's CType raises InvalidCastException if
    ''' the column holds text that is not a number.
    ''' </summary>
    Private m_GrnNumber As Integer
    Public Property GrnNumber() As Integer
        Get
            If Not IsAffected Then
                Return m_GrnNumber
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GrnNumber") Then
                    Throw New ExpressionFoundException("GrnNumber")
                Else
                    m_GrnNumber = Value
                    DirtyFields.Item("GrnNumber") = "GrnNumber"
                    AssignmentParams.Item("@param_GrnNumber") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "GrnDate Column"
    ''' <summary>
    ''' DateTime field for GrnDate. No check ties it to GrnNumber or InvoiceDate.
    ''' </summary>
    Private m_GrnDate As System.DateTime
    Public Property GrnDate() As System.DateTime
        Get
            If Not IsAffected Then
                Return m_GrnDate
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As System.DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GrnDate") Then
                    Throw New ExpressionFoundException("GrnDate")
                Else
                    m_GrnDate = Value
                    DirtyFields.Item("GrnDate") = "GrnDate"
                    AssignmentParams.Item("@param_GrnDate") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "Rate1 Column"
    ''' <summary>
    ''' Double field for Rate1. Rate1 and Rate2 are separate columns, and setting one never marks
    ''' the other dirty.
    ''' </summary>
    Private m_Rate1 As Double
    Public Property Rate1() As Double
        Get
            If Not IsAffected Then
                Return m_Rate1
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Rate1") Then
                    Throw New ExpressionFoundException("Rate1")
                Else
                    m_Rate1 = Value
                    DirtyFields.Item("Rate1") = "Rate1"
                    AssignmentParams.Item("@param_Rate1") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "Rate2 Column"
    ''' <summary>
    ''' Double field for Rate2, 0.0 by default.
    ''' </summary>
    Private m_Rate2 As Double
    Public Property Rate2() As Double
        Get
            If Not IsAffected Then
                Return m_Rate2
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Rate2") Then
                    Throw New ExpressionFoundException("Rate2")
                Else
                    m_Rate2 = Value
                    DirtyFields.Item("Rate2") = "Rate2"
                    AssignmentParams.Item("@param_Rate2") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "ConsumerOffer Column"
    ''' <summary>
    ''' Boolean field, False by default. A null ConsumerOffer therefore reads as False on a fresh
    ''' instance.
    ''' </summary>
    Private m_ConsumerOffer As Boolean
    Public Property ConsumerOffer() As Boolean
        Get
            If Not IsAffected Then
                Return m_ConsumerOffer
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ConsumerOffer") Then
                    Throw New ExpressionFoundException("ConsumerOffer")
                Else
                    m_ConsumerOffer = Value
                    DirtyFields.Item("ConsumerOffer") = "ConsumerOffer"
                    AssignmentParams.Item("@param_ConsumerOffer") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "OfferDescription Column"
    ''' <summary>
    ''' String field for OfferDescription. It is stored whether or not ConsumerOffer is True,
    ''' because no code relates the two.
    ''' </summary>
    Private m_OfferDescription As String
    Public Property OfferDescription() As String
        Get
            If Not IsAffected Then
                Return m_OfferDescription
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OfferDescription") Then
                    Throw New ExpressionFoundException("OfferDescription")
                Else
                    m_OfferDescription = Value
                    DirtyFields.Item("OfferDescription") = "OfferDescription"
                    AssignmentParams.Item("@param_OfferDescription") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "LastReceivedDate Column"
    ''' <summary>
    ''' DateTime field for LastReceivedDate. Setting it does not change FirstRecivedDate, and no
    ''' ordering between the two dates is checked.
    ''' </summary>
    Private m_LastReceivedDate As System.DateTime
    Public Property LastReceivedDate() As System.DateTime
        Get
            If Not IsAffected Then
                Return m_LastReceivedDate
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As System.DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastReceivedDate") Then
                    Throw New ExpressionFoundException("LastReceivedDate")
                Else
                    m_LastReceivedDate = Value
                    DirtyFields.Item("LastReceivedDate") = "LastReceivedDate"
                    AssignmentParams.Item("@param_LastReceivedDate") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "LastSaleDate Column"
    ''' <summary>
    ''' DateTime field for LastSaleDate, DateTime.MinValue until loaded or set.
    ''' </summary>
    Private m_LastSaleDate As System.DateTime
    Public Property LastSaleDate() As System.DateTime
        Get
            If Not IsAffected Then
                Return m_LastSaleDate
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As System.DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastSaleDate") Then
                    Throw New ExpressionFoundException("LastSaleDate")
                Else
                    m_LastSaleDate = Value
                    DirtyFields.Item("LastSaleDate") = "LastSaleDate"
                    AssignmentParams.Item("@param_LastSaleDate") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "FirstRecivedDate Column"
    ''' <summary>
    ''' The spelling FirstRecivedDate is used for the field, the property, the dirty key, the
    ''' parameter key and the loader's column name. The loader string has to match the result set's
    ''' column name exactly.
    ''' </summary>
    Private m_FirstRecivedDate As System.DateTime
    Public Property FirstRecivedDate() As System.DateTime
        Get
            If Not IsAffected Then
                Return m_FirstRecivedDate
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As System.DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FirstRecivedDate") Then
                    Throw New ExpressionFoundException("FirstRecivedDate")
                Else
                    m_FirstRecivedDate = Value
                    DirtyFields.Item("FirstRecivedDate") = "FirstRecivedDate"
                    AssignmentParams.Item("@param_FirstRecivedDate") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "FirstSoldDate Column"
    ''' <summary>
    ''' DateTime field for FirstSoldDate. No check keeps it before LastSaleDate.
    ''' </summary>
    Private m_FirstSoldDate As System.DateTime
    Public Property FirstSoldDate() As System.DateTime
        Get
            If Not IsAffected Then
                Return m_FirstSoldDate
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As System.DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FirstSoldDate") Then
                    Throw New ExpressionFoundException("FirstSoldDate")
                Else
                    m_FirstSoldDate = Value
                    DirtyFields.Item("FirstSoldDate") = "FirstSoldDate"
                    AssignmentParams.Item("@param_FirstSoldDate") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "ExciseDuty Column"
    ''' <summary>
    ''' Double field for ExciseDuty. It is stored as given and not added into TaxAmount by this
    ''' class.
    ''' </summary>
    Private m_ExciseDuty As Double
    Public Property ExciseDuty() As Double
        Get
            If Not IsAffected Then
                Return m_ExciseDuty
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ExciseDuty") Then
                    Throw New ExpressionFoundException("ExciseDuty")
                Else
                    m_ExciseDuty = Value
                    DirtyFields.Item("ExciseDuty") = "ExciseDuty"
                    AssignmentParams.Item("@param_ExciseDuty") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "RetailPrice Column"
    ''' <summary>
    ''' Double field for RetailPrice, independent of SalePrice and MRP.
    ''' </summary>
    Private m_RetailPrice As Double
    Public Property RetailPrice() As Double
        Get
            If Not IsAffected Then
                Return m_RetailPrice
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RetailPrice") Then
                    Throw New ExpressionFoundException("RetailPrice")
                Else
                    m_RetailPrice = Value
                    DirtyFields.Item("RetailPrice") = "RetailPrice"
                    AssignmentParams.Item("@param_RetailPrice") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "RetailMargin Column"
    ''' <summary>
    ''' Double field for RetailMargin. It is not derived from RetailPrice or ItemCost here.
    ''' </summary>
    Private m_RetailMargin As Double
    Public Property RetailMargin() As Double
        Get
            If Not IsAffected Then
                Return m_RetailMargin
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RetailMargin") Then
                    Throw New ExpressionFoundException("RetailMargin")
                Else
                    m_RetailMargin = Value
                    DirtyFields.Item("RetailMargin") = "RetailMargin"
                    AssignmentParams.Item("@param_RetailMargin") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "ManufacturingDate Column"
    ''' <summary>
    ''' DateTime field. No check relates ManufacturingDate to ExpiryDate, so either can be set to
    ''' any DateTime.
    ''' </summary>
    Private m_ManufacturingDate As System.DateTime
    Public Property ManufacturingDate() As System.DateTime
        Get
            If Not IsAffected Then
                Return m_ManufacturingDate
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As System.DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ManufacturingDate") Then
                    Throw New ExpressionFoundException("ManufacturingDate")
                Else
                    m_ManufacturingDate = Value
                    DirtyFields.Item("ManufacturingDate") = "ManufacturingDate"
                    AssignmentParams.Item("@param_ManufacturingDate") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "LocationId Column"
    ''' <summary>
    ''' Integer field for LocationId, 0 by default. A null column therefore reads as location 0.
    ''' </summary>
    Private m_LocationId As Integer
    Public Property LocationId() As Integer
        Get
            If Not IsAffected Then
                Return m_LocationId
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LocationId") Then
                    Throw New ExpressionFoundException("LocationId")
                Else
                    m_LocationId = Value
                    DirtyFields.Item("LocationId") = "LocationId"
                    AssignmentParams.Item("@param_LocationId") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "SubLocation Column"
    ''' <summary>
    ''' String field for SubLocation, kept apart from LocationId. Changing one does not clear or
    ''' change the other.
    ''' </summary>
    Private m_SubLocation As String
    Public Property SubLocation() As String
        Get
            If Not IsAffected Then
                Return m_SubLocation
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SubLocation") Then
                    Throw New ExpressionFoundException("SubLocation")
                Else
                    m_SubLocation = Value
                    DirtyFields.Item("SubLocation") = "SubLocation"
                    AssignmentParams.Item("@param_SubLocation") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "IsLocked Column"
    ''' <summary>
    ''' Boolean field for the IsLocked column. It is separate from the IsLockRequired constructor
    ''' argument and from IsAffected.
    ''' </summary>
    Private m_IsLocked As Boolean
    ''' <summary>
    ''' IsLocked is only a stored value. Neither this property nor any other accessor in the class
    ''' consults it, so a record with IsLocked True can still be changed through its setters.
    ''' </summary>
    Public Property IsLocked() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsLocked
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsLocked") Then
                    Throw New ExpressionFoundException("IsLocked")
                Else
                    m_IsLocked = Value
                    DirtyFields.Item("IsLocked") = "IsLocked"
                    AssignmentParams.Item("@param_IsLocked") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "ConvFactor Column"
    ''' <summary>
    ''' Integer field. With Option Strict Off, an assignment such as ConvFactor = 2.5 compiles and
    ''' stores 2, while 3.5 stores 4, because Visual Basic rounds halves to the even integer.
    ''' </summary>
    Private m_ConvFactor As Integer
    ''' <summary>
    ''' Values of zero or below are accepted. Anything that divides by ConvFactor has to guard
    ''' against 0 itself.
    ''' </summary>
    Public Property ConvFactor() As Integer
        Get
            If Not IsAffected Then
                Return m_ConvFactor
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ConvFactor") Then
                    Throw New ExpressionFoundException("ConvFactor")
                Else
                    m_ConvFactor = Value
                    DirtyFields.Item("ConvFactor") = "ConvFactor"
                    AssignmentParams.Item("@param_ConvFactor") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "FSF Column"
    ''' <summary>
    ''' Double field for FSF, 0.0 until loaded or set. It is used here only under its own name.
    ''' </summary>
    Private m_FSF As Double
    Public Property FSF() As Double
        Get
            If Not IsAffected Then
                Return m_FSF
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FSF") Then
                    Throw New ExpressionFoundException("FSF")
                Else
                    m_FSF = Value
                    DirtyFields.Item("FSF") = "FSF"
                    AssignmentParams.Item("@param_FSF") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "CSTStkValue Column"
    ''' <summary>
    ''' Double field for CSTStkValue. It is independent of the other stock value columns.
    ''' </summary>
    Private m_CSTStkValue As Double
    Public Property CSTStkValue() As Double
        Get
            If Not IsAffected Then
                Return m_CSTStkValue
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CSTStkValue") Then
                    Throw New ExpressionFoundException("CSTStkValue")
                Else
                    m_CSTStkValue = Value
                    DirtyFields.Item("CSTStkValue") = "CSTStkValue"
                    AssignmentParams.Item("@param_CSTStkValue") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "GrsStkValueatCost Column"
    ''' <summary>
    ''' GrsStkValueatCost, GrsStkValueatSale and GrsStkValueatPurchase are three independent Double
    ''' columns. Setting one leaves the other two as they were.
    ''' </summary>
    Private m_GrsStkValueatCost As Double
    Public Property GrsStkValueatCost() As Double
        Get
            If Not IsAffected Then
                Return m_GrsStkValueatCost
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GrsStkValueatCost") Then
                    Throw New ExpressionFoundException("GrsStkValueatCost")
                Else
                    m_GrsStkValueatCost = Value
                    DirtyFields.Item("GrsStkValueatCost") = "GrsStkValueatCost"
                    AssignmentParams.Item("@param_GrsStkValueatCost") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "GrsStkValueatSale Column"
    ''' <summary>
    ''' Double field for GrsStkValueatSale, 0.0 by default.
    ''' </summary>
    Private m_GrsStkValueatSale As Double
    Public Property GrsStkValueatSale() As Double
        Get
            If Not IsAffected Then
                Return m_GrsStkValueatSale
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GrsStkValueatSale") Then
                    Throw New ExpressionFoundException("GrsStkValueatSale")
                Else
                    m_GrsStkValueatSale = Value
                    DirtyFields.Item("GrsStkValueatSale") = "GrsStkValueatSale"
                    AssignmentParams.Item("@param_GrsStkValueatSale") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "GrsStkValueatPurchase Column"
    ''' <summary>
    ''' Double field for GrsStkValueatPurchase. It is read from the column of the same name.
    ''' </summary>
    Private m_GrsStkValueatPurchase As Double
    Public Property GrsStkValueatPurchase() As Double
        Get
            If Not IsAffected Then
                Return m_GrsStkValueatPurchase
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GrsStkValueatPurchase") Then
                    Throw New ExpressionFoundException("GrsStkValueatPurchase")
                Else
                    m_GrsStkValueatPurchase = Value
                    DirtyFields.Item("GrsStkValueatPurchase") = "GrsStkValueatPurchase"
                    AssignmentParams.Item("@param_GrsStkValueatPurchase") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "TaxStkValueatCost Column"
    ''' <summary>
    ''' The TaxStkValue columns are stored values. Nothing here keeps any sum between them and the
    ''' GrsStkValue or NetStkValue columns.
    ''' </summary>
    Private m_TaxStkValueatCost As Double
    Public Property TaxStkValueatCost() As Double
        Get
            If Not IsAffected Then
                Return m_TaxStkValueatCost
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TaxStkValueatCost") Then
                    Throw New ExpressionFoundException("TaxStkValueatCost")
                Else
                    m_TaxStkValueatCost = Value
                    DirtyFields.Item("TaxStkValueatCost") = "TaxStkValueatCost"
                    AssignmentParams.Item("@param_TaxStkValueatCost") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "TaxStkValueatSale Column"
    ''' <summary>
    ''' Double field for TaxStkValueatSale, 0.0 until loaded or set.
    ''' </summary>
    Private m_TaxStkValueatSale As Double
    Public Property TaxStkValueatSale() As Double
        Get
            If Not IsAffected Then
                Return m_TaxStkValueatSale
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TaxStkValueatSale") Then
                    Throw New ExpressionFoundException("TaxStkValueatSale")
                Else
                    m_TaxStkValueatSale = Value
                    DirtyFields.Item("TaxStkValueatSale") = "TaxStkValueatSale"
                    AssignmentParams.Item("@param_TaxStkValueatSale") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "TaxStkValueatPurchase Column"
    ''' <summary>
    ''' Double field for TaxStkValueatPurchase. A null column leaves the earlier value when the
    ''' object is reloaded.
    ''' </summary>
    Private m_TaxStkValueatPurchase As Double
    Public Property TaxStkValueatPurchase() As Double
        Get
            If Not IsAffected Then
                Return m_TaxStkValueatPurchase
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TaxStkValueatPurchase") Then
                    Throw New ExpressionFoundException("TaxStkValueatPurchase")
                Else
                    m_TaxStkValueatPurchase = Value
                    DirtyFields.Item("TaxStkValueatPurchase") = "TaxStkValueatPurchase"
                    AssignmentParams.Item("@param_TaxStkValueatPurchase") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "NetStkValueatCost Column"
    ''' <summary>
    ''' Double field for NetStkValueatCost. It is not recalculated when the Grs or Tax columns
    ''' change.
    ''' </summary>
    Private m_NetStkValueatCost As Double
    Public Property NetStkValueatCost() As Double
        Get
            If Not IsAffected Then
                Return m_NetStkValueatCost
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_NetStkValueatCost") Then
                    Throw New ExpressionFoundException("NetStkValueatCost")
                Else
                    m_NetStkValueatCost = Value
                    DirtyFields.Item("NetStkValueatCost") = "NetStkValueatCost"
                    AssignmentParams.Item("@param_NetStkValueatCost") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "NetStkValueatSale Column"
    ''' <summary>
    ''' Double field for NetStkValueatSale. It changes only through its setter or the loader.
    ''' </summary>
    Private m_NetStkValueatSale As Double
    Public Property NetStkValueatSale() As Double
        Get
            If Not IsAffected Then
                Return m_NetStkValueatSale
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_NetStkValueatSale") Then
                    Throw New ExpressionFoundException("NetStkValueatSale")
                Else
                    m_NetStkValueatSale = Value
                    DirtyFields.Item("NetStkValueatSale") = "NetStkValueatSale"
                    AssignmentParams.Item("@param_NetStkValueatSale") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "NetStkValueatPurchase Column"
    ''' <summary>
    ''' Double field for NetStkValueatPurchase, the last of the nine stock value columns.
    ''' </summary>
    Private m_NetStkValueatPurchase As Double
    Public Property NetStkValueatPurchase() As Double
        Get
            If Not IsAffected Then
                Return m_NetStkValueatPurchase
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_NetStkValueatPurchase") Then
                    Throw New ExpressionFoundException("NetStkValueatPurchase")
                Else
                    m_NetStkValueatPurchase = Value
                    DirtyFields.Item("NetStkValueatPurchase") = "NetStkValueatPurchase"
                    AssignmentParams.Item("@param_NetStkValueatPurchase") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "GenBatchCode Column"
    ''' <summary>
    ''' Integer field for GenBatchCode. It is separate from BatchCode, and setting one does not
    ''' change the other.
    ''' </summary>
    Private m_GenBatchCode As Integer
    Public Property GenBatchCode() As Integer
        Get
            If Not IsAffected Then
                Return m_GenBatchCode
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GenBatchCode") Then
                    Throw New ExpressionFoundException("GenBatchCode")
                Else
                    m_GenBatchCode = Value
                    DirtyFields.Item("GenBatchCode") = "GenBatchCode"
                    AssignmentParams.Item("@param_GenBatchCode") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "AdjustmentType Column"
    ''' <summary>
    ''' String field for AdjustmentType. Any text, including Nothing, is accepted, because no list
    ''' of allowed values is checked here.
    ''' </summary>
    Private m_AdjustmentType As String
    Public Property AdjustmentType() As String
        Get
            If Not IsAffected Then
                Return m_AdjustmentType
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AdjustmentType") Then
                    Throw New ExpressionFoundException("AdjustmentType")
                Else
                    m_AdjustmentType = Value
                    DirtyFields.Item("AdjustmentType") = "AdjustmentType"
                    AssignmentParams.Item("@param_AdjustmentType") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "ReferenceNumber Column"
    ''' <summary>
    ''' String field for ReferenceNumber, Nothing until loaded or set.
    ''' </summary>
    Private m_ReferenceNumber As String
    Public Property ReferenceNumber() As String
        Get
            If Not IsAffected Then
                Return m_ReferenceNumber
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReferenceNumber") Then
                    Throw New ExpressionFoundException("ReferenceNumber")
                Else
                    m_ReferenceNumber = Value
                    DirtyFields.Item("ReferenceNumber") = "ReferenceNumber"
                    AssignmentParams.Item("@param_ReferenceNumber") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "ReferenceDate Column"
    ''' <summary>
    ''' DateTime field for ReferenceDate. A null column leaves DateTime.MinValue on a fresh
    ''' instance.
    ''' </summary>
    Private m_ReferenceDate As System.DateTime
    Public Property ReferenceDate() As System.DateTime
        Get
            If Not IsAffected Then
                Return m_ReferenceDate
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As System.DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReferenceDate") Then
                    Throw New ExpressionFoundException("ReferenceDate")
                Else
                    m_ReferenceDate = Value
                    DirtyFields.Item("ReferenceDate") = "ReferenceDate"
                    AssignmentParams.Item("@param_ReferenceDate") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#Region "ReferenceType Column"
    ''' <summary>
    ''' String field for ReferenceType. It is stored independently of ReferenceNumber and
    ''' ReferenceDate.
    ''' </summary>
    Private m_ReferenceType As String
    Public Property ReferenceType() As String
        Get
            If Not IsAffected Then
                Return m_ReferenceType
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReferenceType") Then
                    Throw New ExpressionFoundException("ReferenceType")
                Else
                    m_ReferenceType = Value
                    DirtyFields.Item("ReferenceType") = "ReferenceType"
                    AssignmentParams.Item("@param_ReferenceType") = Value
                End If
            Else
                Throw New NoCurrentMonthEndExpiryBatchException()
            End If
        End Set
    End Property
#End Region

#End Region
    ''' <summary>
    ''' Copies the reader's current row into the backing fields. The reader must already be
    ''' positioned on a row, and every column named below must be in its result set, because
    ''' GetOrdinal fails for an unknown name. Fields are written directly, so the IsAffected and
    ''' ExpressionParams checks are skipped and DirtyFields and AssignmentParams are left untouched.
    ''' Being Overridable, a derived class can replace the method or call this version and read more
    ''' columns.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        ' The Try only rethrows, so a failure part-way through leaves the columns before the
        ' failing one with their new values and the rest with their old ones. Earlier assignments
        ' are not rolled back.
        Try
#Region "Get Field Values"
            ' Each line looks the ordinal up by name, tests IsDBNull and only then converts and
            ' assigns. For a DBNull column the field keeps its current value. For example, if one
            ' row filled MonthOfStatistics and the next row loaded into the same object has NULL
            ' there, the earlier month stays.
            If Not Reader.IsDBNull(Reader.GetOrdinal("MonthOfStatistics")) Then m_MonthOfStatistics = CType(Reader.GetValue(Reader.GetOrdinal("MonthOfStatistics")), System.DateTime)
            ' CType to Integer accepts other numeric column types too. A decimal 7.5 becomes 8 and
            ' 6.5 becomes 6, because Visual Basic rounds halves to even, and a value outside the
            ' Integer range raises OverflowException.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchCode")) Then m_BatchCode = CType(Reader.GetValue(Reader.GetOrdinal("BatchCode")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), Integer)
            ' CType to Double widens integer and decimal column values without error. A decimal
            ' such as 0.1 may pick up binary rounding once held as a Double.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Stock")) Then m_Stock = CType(Reader.GetValue(Reader.GetOrdinal("Stock")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStock")) Then m_FreeStock = CType(Reader.GetValue(Reader.GetOrdinal("FreeStock")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("DisStock")) Then m_DisStock = CType(Reader.GetValue(Reader.GetOrdinal("DisStock")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TemporaryStock")) Then m_TemporaryStock = CType(Reader.GetValue(Reader.GetOrdinal("TemporaryStock")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("DCTemporaryStock")) Then m_DCTemporaryStock = CType(Reader.GetValue(Reader.GetOrdinal("DCTemporaryStock")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("GodownStock")) Then m_GodownStock = CType(Reader.GetValue(Reader.GetOrdinal("GodownStock")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("VanStock")) Then m_VanStock = CType(Reader.GetValue(Reader.GetOrdinal("VanStock")), Double)
            ' A non-null string column passes through CType to String unchanged. A null leaves
            ' m_BatchDescription at Nothing on a fresh instance.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchDescription")) Then m_BatchDescription = CType(Reader.GetValue(Reader.GetOrdinal("BatchDescription")), String)
            ' CType to DateTime needs a date value, or a string Visual Basic can parse as a date.
            ' Any other value raises InvalidCastException and ends the load at this column.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryDate")) Then m_ExpiryDate = CType(Reader.GetValue(Reader.GetOrdinal("ExpiryDate")), System.DateTime)
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxCode")) Then m_PurchaseTaxCode = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseTaxCode")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice")) Then m_PurchasePrice = CType(Reader.GetValue(Reader.GetOrdinal("PurchasePrice")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseUnit")) Then m_PurchaseUnit = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseUnit")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesTaxCode")) Then m_SalesTaxCode = CType(Reader.GetValue(Reader.GetOrdinal("SalesTaxCode")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalePrice")) Then m_SalePrice = CType(Reader.GetValue(Reader.GetOrdinal("SalePrice")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("SaleUnit")) Then m_SaleUnit = CType(Reader.GetValue(Reader.GetOrdinal("SaleUnit")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then m_MRP = CType(Reader.GetValue(Reader.GetOrdinal("MRP")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxAmount")) Then m_TaxAmount = CType(Reader.GetValue(Reader.GetOrdinal("TaxAmount")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("SurchargeBeforeTax")) Then m_SurchargeBeforeTax = CType(Reader.GetValue(Reader.GetOrdinal("SurchargeBeforeTax")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("SurchargeAfterTax")) Then m_SurchargeAfterTax = CType(Reader.GetValue(Reader.GetOrdinal("SurchargeAfterTax")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ItemCost")) Then m_ItemCost = CType(Reader.GetValue(Reader.GetOrdinal("ItemCost")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Margin")) Then m_Margin = CType(Reader.GetValue(Reader.GetOrdinal("Margin")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("MarginOnCost")) Then m_MarginOnCost = CType(Reader.GetValue(Reader.GetOrdinal("MarginOnCost")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("MarginOnSale")) Then m_MarginOnSale = CType(Reader.GetValue(Reader.GetOrdinal("MarginOnSale")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("MarginWithoutFreeOnCost")) Then m_MarginWithoutFreeOnCost = CType(Reader.GetValue(Reader.GetOrdinal("MarginWithoutFreeOnCost")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("MarginWithoutFreeOnSale")) Then m_MarginWithoutFreeOnSale = CType(Reader.GetValue(Reader.GetOrdinal("MarginWithoutFreeOnSale")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("PreviousMargin")) Then m_PreviousMargin = CType(Reader.GetValue(Reader.GetOrdinal("PreviousMargin")), Double)
            ' SupplierCode is converted to String. A numeric column value such as 1001 therefore
            ' arrives as the text "1001" instead of failing.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceNumber")) Then m_InvoiceNumber = CType(Reader.GetValue(Reader.GetOrdinal("InvoiceNumber")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceDate")) Then m_InvoiceDate = CType(Reader.GetValue(Reader.GetOrdinal("InvoiceDate")), System.DateTime)
            ' CType to Integer raises InvalidCastException for text that is not numeric. In that
            ' case the load stops here, with the invoice columns above already written.
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrnNumber")) Then m_GrnNumber = CType(Reader.GetValue(Reader.GetOrdinal("GrnNumber")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrnDate")) Then m_GrnDate = CType(Reader.GetValue(Reader.GetOrdinal("GrnDate")), System.DateTime)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate1")) Then m_Rate1 = CType(Reader.GetValue(Reader.GetOrdinal("Rate1")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate2")) Then m_Rate2 = CType(Reader.GetValue(Reader.GetOrdinal("Rate2")), Double)
            ' A bit column arrives as Boolean and passes through. A numeric value converts with 0
            ' giving False and any other number, for example 1, giving True.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ConsumerOffer")) Then m_ConsumerOffer = CType(Reader.GetValue(Reader.GetOrdinal("ConsumerOffer")), Boolean)
            If Not Reader.IsDBNull(Reader.GetOrdinal("OfferDescription")) Then m_OfferDescription = CType(Reader.GetValue(Reader.GetOrdinal("OfferDescription")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastReceivedDate")) Then m_LastReceivedDate = CType(Reader.GetValue(Reader.GetOrdinal("LastReceivedDate")), System.DateTime)
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastSaleDate")) Then m_LastSaleDate = CType(Reader.GetValue(Reader.GetOrdinal("LastSaleDate")), System.DateTime)
            ' The lookup name keeps the spelling FirstRecivedDate. A result set that spells the
            ' column differently makes GetOrdinal fail here.
            If Not Reader.IsDBNull(Reader.GetOrdinal("FirstRecivedDate")) Then m_FirstRecivedDate = CType(Reader.GetValue(Reader.GetOrdinal("FirstRecivedDate")), System.DateTime)
            If Not Reader.IsDBNull(Reader.GetOrdinal("FirstSoldDate")) Then m_FirstSoldDate = CType(Reader.GetValue(Reader.GetOrdinal("FirstSoldDate")), System.DateTime)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExciseDuty")) Then m_ExciseDuty = CType(Reader.GetValue(Reader.GetOrdinal("ExciseDuty")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("RetailPrice")) Then m_RetailPrice = CType(Reader.GetValue(Reader.GetOrdinal("RetailPrice")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("RetailMargin")) Then m_RetailMargin = CType(Reader.GetValue(Reader.GetOrdinal("RetailMargin")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ManufacturingDate")) Then m_ManufacturingDate = CType(Reader.GetValue(Reader.GetOrdinal("ManufacturingDate")), System.DateTime)
            If Not Reader.IsDBNull(Reader.GetOrdinal("LocationId")) Then m_LocationId = CType(Reader.GetValue(Reader.GetOrdinal("LocationId")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("SubLocation")) Then m_SubLocation = CType(Reader.GetValue(Reader.GetOrdinal("SubLocation")), String)
            ' IsLocked is read like any other Boolean column. Loading a True value does not stop
            ' later setter calls, because no accessor looks at m_IsLocked.
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsLocked")) Then m_IsLocked = CType(Reader.GetValue(Reader.GetOrdinal("IsLocked")), Boolean)
            ' The column value is converted with CType, so a decimal 2.5 from the database becomes
            ' 2 and 3.5 becomes 4 under the round-half-to-even rule.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ConvFactor")) Then m_ConvFactor = CType(Reader.GetValue(Reader.GetOrdinal("ConvFactor")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("FSF")) Then m_FSF = CType(Reader.GetValue(Reader.GetOrdinal("FSF")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("CSTStkValue")) Then m_CSTStkValue = CType(Reader.GetValue(Reader.GetOrdinal("CSTStkValue")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrsStkValueatCost")) Then m_GrsStkValueatCost = CType(Reader.GetValue(Reader.GetOrdinal("GrsStkValueatCost")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrsStkValueatSale")) Then m_GrsStkValueatSale = CType(Reader.GetValue(Reader.GetOrdinal("GrsStkValueatSale")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrsStkValueatPurchase")) Then m_GrsStkValueatPurchase = CType(Reader.GetValue(Reader.GetOrdinal("GrsStkValueatPurchase")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxStkValueatCost")) Then m_TaxStkValueatCost = CType(Reader.GetValue(Reader.GetOrdinal("TaxStkValueatCost")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxStkValueatSale")) Then m_TaxStkValueatSale = CType(Reader.GetValue(Reader.GetOrdinal("TaxStkValueatSale")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxStkValueatPurchase")) Then m_TaxStkValueatPurchase = CType(Reader.GetValue(Reader.GetOrdinal("TaxStkValueatPurchase")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("NetStkValueatCost")) Then m_NetStkValueatCost = CType(Reader.GetValue(Reader.GetOrdinal("NetStkValueatCost")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("NetStkValueatSale")) Then m_NetStkValueatSale = CType(Reader.GetValue(Reader.GetOrdinal("NetStkValueatSale")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("NetStkValueatPurchase")) Then m_NetStkValueatPurchase = CType(Reader.GetValue(Reader.GetOrdinal("NetStkValueatPurchase")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("GenBatchCode")) Then m_GenBatchCode = CType(Reader.GetValue(Reader.GetOrdinal("GenBatchCode")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentType")) Then m_AdjustmentType = CType(Reader.GetValue(Reader.GetOrdinal("AdjustmentType")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) Then m_ReferenceNumber = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceNumber")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) Then m_ReferenceDate = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceDate")), System.DateTime)
            ' ReferenceType is the last column read. Adding a column means adding a field, a
            ' property and a line here, all using the same name string as the dirty and parameter
            ' keys.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceType")) Then m_ReferenceType = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceType")), String)
#End Region
        Catch ex As Exception
            ' The rethrown exception is the same object that was caught. Callers see the original
            ' type, such as IndexOutOfRangeException for a missing column name or
            ' InvalidCastException for a failed conversion.
            Throw ex
        End Try
    End Sub
End Class
