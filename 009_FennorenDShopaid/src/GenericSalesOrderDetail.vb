' Represents one SalesOrderDetail row as an abstract record whose sixteen column values live in
' private fields behind typed properties. Values come in from the database through
' SetFieldValuesToFieldMembers, which copies a data reader's non-null columns straight into the
' fields. Values go out through the setters, which store the value and also register the column in
' the inherited DirtyFields and AssignmentParams collections, under the key "@param_" plus the
' column name. Every getter and setter first checks the inherited IsAffected flag and throws
' NoCurrentSalesOrderDetailException when it is true. A setter also refuses a column already
' present in ExpressionParams, so a column gets either a literal assignment or an expression, not
' both.
Option Strict Off
Option Explicit On

Imports Fennoren

#Region "GenericSalesOrderDetail"

''' <summary>
''' Serializable lets the private column fields travel with an instance when it is serialized. The
''' class is MustInherit, so only a derived class can be built, through the protected constructors
''' below.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericSalesOrderDetail
    Inherits GenericWrapper


#Region "Property OrderNumber"

'''<summary>
''' Property OrderNumber As String mapping to database column SalesOrderDetail.OrderNumber
'''</summary>
Private m_OrderNumber As String
Public Property OrderNumber() As String
  Get
    ' Reads are blocked as well as writes whenever IsAffected is true, whatever the field
    ' currently holds.
    If Not Me.IsAffected Then
            Return m_OrderNumber
    Else
      Throw (New NoCurrentSalesOrderDetailException)
    End If
  End Get
  Set(ByVal Value As String)
    ' IsAffected is tested before the ExpressionParams lookup, so on an affected object the
    ' exception is always NoCurrentSalesOrderDetailException and nothing is recorded.
    If Not Me.IsAffected Then
      ' A column already bound to an expression parameter cannot also take a literal value. The
      ' throw comes before the field changes, so the old value survives.
      If Me.ExpressionParams.ContainsKey("@param_OrderNumber") Then
        Throw (New ExpressionFoundException("OrderNumber"))
      End If
      ' The field, the dirty marker and the assignment parameter are written in that order with no
      ' rollback. The column name serves as both key and value in DirtyFields, and the parameter
      ' carries the raw Value, including Nothing.
      m_OrderNumber = Value
      Me.DirtyFields("OrderNumber") = "OrderNumber"
      Me.AssignmentParams("@param_OrderNumber") = Value
    Else
      Throw (New NoCurrentSalesOrderDetailException)
    End If
  End Set
End Property

#End Region


#Region "Property DivisionCode"

'''<summary>
''' Property DivisionCode As String mapping to database column SalesOrderDetail.DivisionCode
'''</summary>
Private m_DivisionCode As String
''' <summary>
''' DivisionCode holds Nothing until it is loaded or set, and a NULL column on load leaves that
''' Nothing in place.
''' </summary>
Public Property DivisionCode() As String
  Get
    If Not Me.IsAffected Then
            Return m_DivisionCode
    Else
      Throw (New NoCurrentSalesOrderDetailException)
    End If
  End Get
  Set(ByVal Value As String)
    If Not Me.IsAffected Then
      If Me.ExpressionParams.ContainsKey("@param_DivisionCode") Then
        Throw (New ExpressionFoundException("DivisionCode"))
      End If
      m_DivisionCode = Value
      Me.DirtyFields("DivisionCode") = "DivisionCode"
      Me.AssignmentParams("@param_DivisionCode") = Value
    Else
      Throw (New NoCurrentSalesOrderDetailException)
    End If
  End Set
End Property

#End Region


#Region "Property ProductCode"

'''<summary>
''' Property ProductCode As Integer mapping to database column SalesOrderDetail.ProductCode
'''</summary>
Private m_ProductCode As Integer
''' <summary>
''' ProductCode is an Integer, so an unloaded or NULL column reads back as 0, which cannot be told
''' apart from a stored zero.
''' </summary>
Public Property ProductCode() As Integer
  Get
    If Not Me.IsAffected Then
            Return m_ProductCode
    Else
      Throw (New NoCurrentSalesOrderDetailException)
    End If
  End Get
  Set(ByVal Value As Integer)
    If Not Me.IsAffected Then
      If Me.ExpressionParams.ContainsKey("@param_ProductCode") Then
        Throw (New ExpressionFoundException("ProductCode"))
      End If
      m_ProductCode = Value
      Me.DirtyFields("ProductCode") = "ProductCode"
      Me.AssignmentParams("@param_ProductCode") = Value
    Else
      Throw (New NoCurrentSalesOrderDetailException)
    End If
  End Set
End Property

#End Region


#Region "Property Qty"

'''<summary>
''' Property Qty As Double mapping to database column SalesOrderDetail.Qty
'''</summary>
Private m_Qty As Double
''' <summary>
''' Qty is independent of the amount properties. Setting it to 10 with Rate 5 does not change
''' TransactionAmount, which keeps whatever was last loaded or assigned.
''' </summary>
Public Property Qty() As Double
  Get
    If Not Me.IsAffected Then
            Return m_Qty
    Else
      Throw (New NoCurrentSalesOrderDetailException)
    End If
  End Get
  Set(ByVal Value As Double)
    If Not Me.IsAffected Then
      If Me.ExpressionParams.ContainsKey("@param_Qty") Then
        Throw (New ExpressionFoundException("Qty"))
      End If
      m_Qty = Value
      Me.DirtyFields("Qty") = "Qty"
      Me.AssignmentParams("@param_Qty") = Value
    Else
      Throw (New NoCurrentSalesOrderDetailException)
    End If
  End Set
End Property

#End Region


#Region "Property BatchCode"

'''<summary>
''' Property BatchCode As Integer mapping to database column SalesOrderDetail.BatchCode
'''</summary>
Private m_BatchCode As Integer
''' <summary>
''' BatchCode and BatchDescription are stored separately, and assigning one never touches the other.
''' </summary>
Public Property BatchCode() As Integer
  Get
    If Not Me.IsAffected Then
            Return m_BatchCode
    Else
      Throw (New NoCurrentSalesOrderDetailException)
    End If
  End Get
  Set(ByVal Value As Integer)
    If Not Me.IsAffected Then
      If Me.ExpressionParams.ContainsKey("@param_BatchCode") Then
        Throw (New ExpressionFoundException("BatchCode"))
      End If
      m_BatchCode = Value
      Me.DirtyFields("BatchCode") = "BatchCode"
      Me.AssignmentParams("@param_BatchCode") = Value
    Else
      Throw (New NoCurrentSalesOrderDetailException)
    End If
  End Set
End Property

#End Region


#Region "Property Rate"

'''<summary>
''' Property Rate As Double mapping to database column SalesOrderDetail.Rate
'''</summary>
Private m_Rate As Double
''' <summary>
''' Rate accepts any Double, including negative values, NaN or infinities, because the setter only
''' checks IsAffected and ExpressionParams.
''' </summary>
Public Property Rate() As Double
  Get
    If Not Me.IsAffected Then
            Return m_Rate
    Else
      Throw (New NoCurrentSalesOrderDetailException)
    End If
  End Get
  Set(ByVal Value As Double)
    If Not Me.IsAffected Then
      If Me.ExpressionParams.ContainsKey("@param_Rate") Then
        Throw (New ExpressionFoundException("Rate"))
      End If
      m_Rate = Value
      Me.DirtyFields("Rate") = "Rate"
      Me.AssignmentParams("@param_Rate") = Value
    Else
      Throw (New NoCurrentSalesOrderDetailException)
    End If
  End Set
End Property

#End Region


#Region "Property SaleTaxCode"

'''<summary>
''' Property SaleTaxCode As String mapping to database column SalesOrderDetail.SaleTaxCode
'''</summary>
Private m_SaleTaxCode As String
''' <summary>
''' SaleTaxCode is a String that is not checked against TaxAmount; the reader copies both
''' independently.
''' </summary>
Public Property SaleTaxCode() As String
  Get
    If Not Me.IsAffected Then
            Return m_SaleTaxCode
    Else
      Throw (New NoCurrentSalesOrderDetailException)
    End If
  End Get
  Set(ByVal Value As String)
    If Not Me.IsAffected Then
      If Me.ExpressionParams.ContainsKey("@param_SaleTaxCode") Then
        Throw (New ExpressionFoundException("SaleTaxCode"))
      End If
      m_SaleTaxCode = Value
      Me.DirtyFields("SaleTaxCode") = "SaleTaxCode"
      Me.AssignmentParams("@param_SaleTaxCode") = Value
    Else
      Throw (New NoCurrentSalesOrderDetailException)
    End If
  End Set
End Property

#End Region


#Region "Property Status"

'''<summary>
''' Property Status As Integer mapping to database column SalesOrderDetail.Status
'''</summary>
Private m_Status As Integer
''' <summary>
''' Status is a plain Integer with no range or transition enforced here, so assigning 0 is recorded
''' as dirty like any other value.
''' </summary>
Public Property Status() As Integer
  Get
    If Not Me.IsAffected Then
            Return m_Status
    Else
      Throw (New NoCurrentSalesOrderDetailException)
    End If
  End Get
  Set(ByVal Value As Integer)
    If Not Me.IsAffected Then
      If Me.ExpressionParams.ContainsKey("@param_Status") Then
        Throw (New ExpressionFoundException("Status"))
      End If
      m_Status = Value
      Me.DirtyFields("Status") = "Status"
      Me.AssignmentParams("@param_Status") = Value
    Else
      Throw (New NoCurrentSalesOrderDetailException)
    End If
  End Set
End Property

#End Region


#Region "Property BatchDescription"

'''<summary>
''' Property BatchDescription As String mapping to database column SalesOrderDetail.BatchDescription
'''</summary>
Private m_BatchDescription As String
''' <summary>
''' Assigning an empty string or Nothing still marks BatchDescription dirty and puts that value into
''' AssignmentParams.
''' </summary>
Public Property BatchDescription() As String
  Get
    If Not Me.IsAffected Then
            Return m_BatchDescription
    Else
      Throw (New NoCurrentSalesOrderDetailException)
    End If
  End Get
  Set(ByVal Value As String)
    If Not Me.IsAffected Then
      If Me.ExpressionParams.ContainsKey("@param_BatchDescription") Then
        Throw (New ExpressionFoundException("BatchDescription"))
      End If
      m_BatchDescription = Value
      Me.DirtyFields("BatchDescription") = "BatchDescription"
      Me.AssignmentParams("@param_BatchDescription") = Value
    Else
      Throw (New NoCurrentSalesOrderDetailException)
    End If
  End Set
End Property

#End Region


#Region "Property TaxAmount"

'''<summary>
''' Property TaxAmount As Double mapping to database column SalesOrderDetail.TaxAmount
'''</summary>
Private m_TaxAmount As Double
''' <summary>
''' TaxAmount is stored as given, not calculated from Rate, Qty or SaleTaxCode.
''' </summary>
Public Property TaxAmount() As Double
  Get
    If Not Me.IsAffected Then
            Return m_TaxAmount
    Else
      Throw (New NoCurrentSalesOrderDetailException)
    End If
  End Get
  Set(ByVal Value As Double)
    If Not Me.IsAffected Then
      If Me.ExpressionParams.ContainsKey("@param_TaxAmount") Then
        Throw (New ExpressionFoundException("TaxAmount"))
      End If
      m_TaxAmount = Value
      Me.DirtyFields("TaxAmount") = "TaxAmount"
      Me.AssignmentParams("@param_TaxAmount") = Value
    Else
      Throw (New NoCurrentSalesOrderDetailException)
    End If
  End Set
End Property

#End Region


#Region "Property TransactionAmount"

'''<summary>
''' Property TransactionAmount As Double mapping to database column SalesOrderDetail.TransactionAmount
'''</summary>
Private m_TransactionAmount As Double
''' <summary>
''' Assigning TransactionAmount the value it already holds still marks it dirty, since the setter
''' does not compare old and new values.
''' </summary>
Public Property TransactionAmount() As Double
  Get
    If Not Me.IsAffected Then
            Return m_TransactionAmount
    Else
      Throw (New NoCurrentSalesOrderDetailException)
    End If
  End Get
  Set(ByVal Value As Double)
    If Not Me.IsAffected Then
      If Me.ExpressionParams.ContainsKey("@param_TransactionAmount") Then
        Throw (New ExpressionFoundException("TransactionAmount"))
      End If
      m_TransactionAmount = Value
      Me.DirtyFields("TransactionAmount") = "TransactionAmount"
      Me.AssignmentParams("@param_TransactionAmount") = Value
    Else
      Throw (New NoCurrentSalesOrderDetailException)
    End If
  End Set
End Property

#End Region


#Region "Property MRP"

'''<summary>
''' Property MRP As Double mapping to database column SalesOrderDetail.MRP
'''</summary>
Private m_MRP As Double
''' <summary>
''' MRP keeps the Double read from its column. A decimal source value is converted on load, so
''' digits beyond Double precision are lost.
''' </summary>
Public Property MRP() As Double
  Get
    If Not Me.IsAffected Then
            Return m_MRP
    Else
      Throw (New NoCurrentSalesOrderDetailException)
    End If
  End Get
  Set(ByVal Value As Double)
    If Not Me.IsAffected Then
      If Me.ExpressionParams.ContainsKey("@param_MRP") Then
        Throw (New ExpressionFoundException("MRP"))
      End If
      m_MRP = Value
      Me.DirtyFields("MRP") = "MRP"
      Me.AssignmentParams("@param_MRP") = Value
    Else
      Throw (New NoCurrentSalesOrderDetailException)
    End If
  End Set
End Property

#End Region


#Region "Property FreeQty"

'''<summary>
''' Property FreeQty As Double mapping to database column SalesOrderDetail.FreeQty
'''</summary>
Private m_FreeQty As Double
''' <summary>
''' FreeQty is a Double like Qty, so fractional quantities such as 0.5 are accepted.
''' </summary>
Public Property FreeQty() As Double
  Get
    If Not Me.IsAffected Then
            Return m_FreeQty
    Else
      Throw (New NoCurrentSalesOrderDetailException)
    End If
  End Get
  Set(ByVal Value As Double)
    If Not Me.IsAffected Then
      If Me.ExpressionParams.ContainsKey("@param_FreeQty") Then
        Throw (New ExpressionFoundException("FreeQty"))
      End If
      m_FreeQty = Value
      Me.DirtyFields("FreeQty") = "FreeQty"
      Me.AssignmentParams("@param_FreeQty") = Value
    Else
      Throw (New NoCurrentSalesOrderDetailException)
    End If
  End Set
End Property

#End Region


#Region "Property DiscAmt"

'''<summary>
''' Property DiscAmt As Double mapping to database column SalesOrderDetail.DiscAmt
'''</summary>
Private m_DiscAmt As Double
''' <summary>
''' DiscAmt and DiscPer are not kept in step with each other.
''' </summary>
Public Property DiscAmt() As Double
  Get
    If Not Me.IsAffected Then
            Return m_DiscAmt
    Else
      Throw (New NoCurrentSalesOrderDetailException)
    End If
  End Get
  Set(ByVal Value As Double)
    If Not Me.IsAffected Then
      If Me.ExpressionParams.ContainsKey("@param_DiscAmt") Then
        Throw (New ExpressionFoundException("DiscAmt"))
      End If
      m_DiscAmt = Value
      Me.DirtyFields("DiscAmt") = "DiscAmt"
      Me.AssignmentParams("@param_DiscAmt") = Value
    Else
      Throw (New NoCurrentSalesOrderDetailException)
    End If
  End Set
End Property

#End Region


#Region "Property DiscPer"

'''<summary>
''' Property DiscPer As Double mapping to database column SalesOrderDetail.DiscPer
'''</summary>
Private m_DiscPer As Double
''' <summary>
''' Setting DiscPer to 10 leaves DiscAmt and TransactionAmount unchanged; any derived amount must be
''' assigned separately.
''' </summary>
Public Property DiscPer() As Double
  Get
    If Not Me.IsAffected Then
            Return m_DiscPer
    Else
      Throw (New NoCurrentSalesOrderDetailException)
    End If
  End Get
  Set(ByVal Value As Double)
    If Not Me.IsAffected Then
      If Me.ExpressionParams.ContainsKey("@param_DiscPer") Then
        Throw (New ExpressionFoundException("DiscPer"))
      End If
      m_DiscPer = Value
      Me.DirtyFields("DiscPer") = "DiscPer"
      Me.AssignmentParams("@param_DiscPer") = Value
    Else
      Throw (New NoCurrentSalesOrderDetailException)
    End If
  End Set
End Property

#End Region


#Region "Property OrderDate"

'''<summary>
''' Property OrderDate As DateTime mapping to database column SalesOrderDetail.OrderDate
'''</summary>
Private m_OrderDate As DateTime
''' <summary>
''' The property is typed Date and the field DateTime, which are the same type in Visual Basic. A
''' value that was never loaded or set is the default DateTime.
''' </summary>
Public Property OrderDate() As Date
  Get
    If Not Me.IsAffected Then
            Return m_OrderDate
    Else
      Throw (New NoCurrentSalesOrderDetailException)
    End If
  End Get
  Set(ByVal Value As Date)
    If Not Me.IsAffected Then
      If Me.ExpressionParams.ContainsKey("@param_OrderDate") Then
        Throw (New ExpressionFoundException("OrderDate"))
      End If
      m_OrderDate = Value
      Me.DirtyFields("OrderDate") = "OrderDate"
      Me.AssignmentParams("@param_OrderDate") = Value
    Else
      Throw (New NoCurrentSalesOrderDetailException)
    End If
  End Set
End Property

#End Region


#Region "Constructors"

    ''' <summary>
    ''' Table is set only after the base constructor returns, so whatever MyBase.New runs happens
    ''' before the table name is assigned.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
  Me.Table = "SalesOrderDetail"
End Sub

    ''' <summary>
    ''' Passes Condition and IsLockRequired (which defaults to False) to the base constructor
    ''' unchanged. As with the other overload, Table is assigned afterwards.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
  Me.Table = "SalesOrderDetail"
End Sub

#End Region


#Region "Methods"

''' <summary>
''' Writes directly into the fields and bypasses the setters. Loading a row therefore creates no
''' dirty markers or assignment parameters, and skips the IsAffected and ExpressionParams checks.
''' All sixteen columns must exist in the reader's current row, because GetOrdinal is called for
''' each name. A NULL column leaves the field holding its previous value rather than resetting it.
''' </summary>
Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

  Try
    ' Each column name is resolved by GetOrdinal twice, once for the null test and once for the
    ' read.
    If Not Reader.IsDBNull(Reader.GetOrdinal("OrderNumber")) Then
      m_OrderNumber = CType(Reader.GetValue(Reader.GetOrdinal("OrderNumber")), String)
    End If
    If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then
      m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), String)
    End If
    If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
      ' With Option Strict Off, CType converts other numeric column types. A decimal 12.6 becomes
      ' 13, a decimal 12.5 becomes 12 under round-half-to-even, and a value beyond the Integer
      ' range raises OverflowException.
      m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), Integer)
    End If
    If Not Reader.IsDBNull(Reader.GetOrdinal("Qty")) Then
      m_Qty = CType(Reader.GetValue(Reader.GetOrdinal("Qty")), Double)
    End If
    If Not Reader.IsDBNull(Reader.GetOrdinal("BatchCode")) Then
      m_BatchCode = CType(Reader.GetValue(Reader.GetOrdinal("BatchCode")), Integer)
    End If
    If Not Reader.IsDBNull(Reader.GetOrdinal("Rate")) Then
      m_Rate = CType(Reader.GetValue(Reader.GetOrdinal("Rate")), Double)
    End If
    If Not Reader.IsDBNull(Reader.GetOrdinal("SaleTaxCode")) Then
      m_SaleTaxCode = CType(Reader.GetValue(Reader.GetOrdinal("SaleTaxCode")), String)
    End If
    If Not Reader.IsDBNull(Reader.GetOrdinal("Status")) Then
      m_Status = CType(Reader.GetValue(Reader.GetOrdinal("Status")), Integer)
    End If
    If Not Reader.IsDBNull(Reader.GetOrdinal("BatchDescription")) Then
      m_BatchDescription = CType(Reader.GetValue(Reader.GetOrdinal("BatchDescription")), String)
    End If
    If Not Reader.IsDBNull(Reader.GetOrdinal("TaxAmount")) Then
      m_TaxAmount = CType(Reader.GetValue(Reader.GetOrdinal("TaxAmount")), Double)
    End If
    If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionAmount")) Then
      m_TransactionAmount = CType(Reader.GetValue(Reader.GetOrdinal("TransactionAmount")), Double)
    End If
    If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then
      m_MRP = CType(Reader.GetValue(Reader.GetOrdinal("MRP")), Double)
    End If
    If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) Then
      m_FreeQty = CType(Reader.GetValue(Reader.GetOrdinal("FreeQty")), Double)
    End If
    If Not Reader.IsDBNull(Reader.GetOrdinal("DiscAmt")) Then
      m_DiscAmt = CType(Reader.GetValue(Reader.GetOrdinal("DiscAmt")), Double)
    End If
    If Not Reader.IsDBNull(Reader.GetOrdinal("DiscPer")) Then
      m_DiscPer = CType(Reader.GetValue(Reader.GetOrdinal("DiscPer")), Double)
    End If
    If Not Reader.IsDBNull(Reader.GetOrdinal("OrderDate")) Then
      ' CType to DateTime accepts a date column directly. A string column would instead be parsed
      ' under the current culture.
      m_OrderDate = CType(Reader.GetValue(Reader.GetOrdinal("OrderDate")), DateTime)
    End If
  Catch ex As Exception
    ' Any failure propagates to the caller. Fields copied before the failing column keep their new
    ' values, so the object can end up holding a partly loaded row.
    Throw (ex)
  End Try
End Sub


#End Region
End Class

#End Region
