' Holds one row of the PNetManufacturerwiseStockAndSale table as typed fields with guarded
' property access, on top of the inherited GenericWrapper machinery. Data comes in through
' SetFieldValuesToFieldMembers, which copies reader columns straight into the private fields. Data
' goes out through the property setters, which record each changed field in DirtyFields and its
' value in AssignmentParams under a "p_"-prefixed key. Every accessor first checks the inherited
' IsAffected flag and throws while it is set. A setter also refuses to run when ExpressionParams
' already holds the same "p_" key.
#Region "Namespace Imports"
Imports System.Data.Common
Imports Fennoren
#End Region

#Region "GenericPNetManufacturerwiseStockAndSale"
''' <summary>
''' Being MustInherit with only Protected constructors, this type is used through derived classes.
''' Serializable means its private m_ fields travel with a serialized instance.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericPNetManufacturerwiseStockAndSale
	Inherits GenericWrapper
	
#Region "Property: ManufacturerCode"
	''' <summary>
	''' Backing field. SetFieldValuesToFieldMembers writes it directly, so loading from a reader
	''' does not mark it dirty.
	''' </summary>
	Private m_ManufacturerCode As String
	''' <summary>
	''' Same guard-and-record pattern as the other sixteen properties here. Only the field, the
	''' property name used as the DirtyFields key, and the matching "p_" parameter key differ.
	''' </summary>
	Public Property ManufacturerCode() As String
		Get
			' When IsAffected is True, no value is returned, not even a stale one. Callers must
			' expect NoCurrentPNetManufacturerwiseStockAndSaleException on reads as well as on
			' writes.
			If Not Me.IsAffected Then
				Return m_ManufacturerCode
			Else
				Throw New NoCurrentPNetManufacturerwiseStockAndSaleException()
			End If
		End Get
		Set(value As String)
			If Not Me.IsAffected Then
				' A pending expression for this column and a plain value assignment are mutually
				' exclusive. If "p_ManufacturerCode" is already in ExpressionParams, the setter
				' throws before touching the field, so m_ManufacturerCode, DirtyFields and
				' AssignmentParams all stay unchanged.
				If ExpressionParams.ContainsKey("p_ManufacturerCode") Then
					Throw New Fennoren.ExpressionFoundException("ManufacturerCode")
				Else
					m_ManufacturerCode = value
					' DirtyFields is keyed by the property name and AssignmentParams by the "p_"
					' name. Setting the property twice overwrites the same two keys, so each map
					' ends up with one entry holding the last value.
					DirtyFields("ManufacturerCode") = "ManufacturerCode"
					' Setting "ABC" leaves m_ManufacturerCode = "ABC",
					' DirtyFields("ManufacturerCode") = "ManufacturerCode" and
					' AssignmentParams("p_ManufacturerCode") = "ABC". A null string is stored and
					' recorded the same way.
					AssignmentParams("p_ManufacturerCode") = value
				End If
			Else
				Throw New NoCurrentPNetManufacturerwiseStockAndSaleException()
			End If
		End Set
	End Property
#End Region
	
#Region "Property: ProductCode"
	''' <summary>
	''' Integer column. A NULL in the reader leaves this at its previous value, which is 0 on a
	''' fresh object.
	''' </summary>
	Private m_ProductCode As Integer
	Public Property ProductCode() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_ProductCode
			Else
				Throw New NoCurrentPNetManufacturerwiseStockAndSaleException()
			End If
		End Get
		Set(value As Integer)
			If Not Me.IsAffected Then
				' The ExpressionParams key is the property name with a "p_" prefix. Renaming a
				' property without renaming this literal would let a value assignment coexist with
				' an expression.
				If ExpressionParams.ContainsKey("p_ProductCode") Then
					Throw New Fennoren.ExpressionFoundException("ProductCode")
				Else
					m_ProductCode = value
					DirtyFields("ProductCode") = "ProductCode"
					AssignmentParams("p_ProductCode") = value
				End If
			Else
				Throw New NoCurrentPNetManufacturerwiseStockAndSaleException()
			End If
		End Set
	End Property
#End Region
	
#Region "Property: ProductName"
	Private m_ProductName As String
	Public Property ProductName() As String
		Get
			If Not Me.IsAffected Then
				Return m_ProductName
			Else
				Throw New NoCurrentPNetManufacturerwiseStockAndSaleException()
			End If
		End Get
		Set(value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("p_ProductName") Then
					Throw New Fennoren.ExpressionFoundException("ProductName")
				Else
					m_ProductName = value
					DirtyFields("ProductName") = "ProductName"
					AssignmentParams("p_ProductName") = value
				End If
			Else
				Throw New NoCurrentPNetManufacturerwiseStockAndSaleException()
			End If
		End Set
	End Property
#End Region
	
#Region "Property: OpeningStock"
	''' <summary>
	''' This and the other Double quantity and value fields below are filled by CType from whatever
	''' numeric type the reader returns.
	''' </summary>
	Private m_OpeningStock As Double
	Public Property OpeningStock() As Double
		Get
			If Not Me.IsAffected Then
				Return m_OpeningStock
			Else
				Throw New NoCurrentPNetManufacturerwiseStockAndSaleException()
			End If
		End Get
		Set(value As Double)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("p_OpeningStock") Then
					Throw New Fennoren.ExpressionFoundException("OpeningStock")
				Else
					m_OpeningStock = value
					DirtyFields("OpeningStock") = "OpeningStock"
					AssignmentParams("p_OpeningStock") = value
				End If
			Else
				Throw New NoCurrentPNetManufacturerwiseStockAndSaleException()
			End If
		End Set
	End Property
#End Region
	
#Region "Property: Receipt"
	Private m_Receipt As Double
	Public Property Receipt() As Double
		Get
			If Not Me.IsAffected Then
				Return m_Receipt
			Else
				Throw New NoCurrentPNetManufacturerwiseStockAndSaleException()
			End If
		End Get
		Set(value As Double)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("p_Receipt") Then
					Throw New Fennoren.ExpressionFoundException("Receipt")
				Else
					m_Receipt = value
					DirtyFields("Receipt") = "Receipt"
					AssignmentParams("p_Receipt") = value
				End If
			Else
				Throw New NoCurrentPNetManufacturerwiseStockAndSaleException()
			End If
		End Set
	End Property
#End Region
	
#Region "Property: PrevSale"
	Private m_PrevSale As Double
	Public Property PrevSale() As Double
		Get
			If Not Me.IsAffected Then
				Return m_PrevSale
			Else
				Throw New NoCurrentPNetManufacturerwiseStockAndSaleException()
			End If
		End Get
		Set(value As Double)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("p_PrevSale") Then
					Throw New Fennoren.ExpressionFoundException("PrevSale")
				Else
					m_PrevSale = value
					DirtyFields("PrevSale") = "PrevSale"
					AssignmentParams("p_PrevSale") = value
				End If
			Else
				Throw New NoCurrentPNetManufacturerwiseStockAndSaleException()
			End If
		End Set
	End Property
#End Region
	
#Region "Property: Sales"
	Private m_Sales As Double
	''' <summary>
	''' Setting Sales = 12.5 yields m_Sales = 12.5, DirtyFields("Sales") = "Sales" and
	''' AssignmentParams("p_Sales") = 12.5. If ExpressionParams already contains "p_Sales", the same
	''' call instead throws ExpressionFoundException("Sales") and m_Sales keeps its old value.
	''' </summary>
	Public Property Sales() As Double
		Get
			If Not Me.IsAffected Then
				Return m_Sales
			Else
				Throw New NoCurrentPNetManufacturerwiseStockAndSaleException()
			End If
		End Get
		Set(value As Double)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("p_Sales") Then
					Throw New Fennoren.ExpressionFoundException("Sales")
				Else
					m_Sales = value
					DirtyFields("Sales") = "Sales"
					AssignmentParams("p_Sales") = value
				End If
			Else
				Throw New NoCurrentPNetManufacturerwiseStockAndSaleException()
			End If
		End Set
	End Property
#End Region
	
#Region "Property: SalesFree"
	Private m_SalesFree As Double
	Public Property SalesFree() As Double
		Get
			If Not Me.IsAffected Then
				Return m_SalesFree
			Else
				Throw New NoCurrentPNetManufacturerwiseStockAndSaleException()
			End If
		End Get
		Set(value As Double)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("p_SalesFree") Then
					Throw New Fennoren.ExpressionFoundException("SalesFree")
				Else
					m_SalesFree = value
					DirtyFields("SalesFree") = "SalesFree"
					AssignmentParams("p_SalesFree") = value
				End If
			Else
				Throw New NoCurrentPNetManufacturerwiseStockAndSaleException()
			End If
		End Set
	End Property
#End Region
	
#Region "Property: Adjustment"
	Private m_Adjustment As Double
	Public Property Adjustment() As Double
		Get
			If Not Me.IsAffected Then
				Return m_Adjustment
			Else
				Throw New NoCurrentPNetManufacturerwiseStockAndSaleException()
			End If
		End Get
		Set(value As Double)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("p_Adjustment") Then
					Throw New Fennoren.ExpressionFoundException("Adjustment")
				Else
					m_Adjustment = value
					DirtyFields("Adjustment") = "Adjustment"
					AssignmentParams("p_Adjustment") = value
				End If
			Else
				Throw New NoCurrentPNetManufacturerwiseStockAndSaleException()
			End If
		End Set
	End Property
#End Region
	
#Region "Property: ClosingStock"
	''' <summary>
	''' No code here derives ClosingStock from OpeningStock, Receipt, Sales or Adjustment. It is
	''' stored and recorded only as read or assigned.
	''' </summary>
	Private m_ClosingStock As Double
	Public Property ClosingStock() As Double
		Get
			If Not Me.IsAffected Then
				Return m_ClosingStock
			Else
				Throw New NoCurrentPNetManufacturerwiseStockAndSaleException()
			End If
		End Get
		Set(value As Double)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("p_ClosingStock") Then
					Throw New Fennoren.ExpressionFoundException("ClosingStock")
				Else
					m_ClosingStock = value
					DirtyFields("ClosingStock") = "ClosingStock"
					AssignmentParams("p_ClosingStock") = value
				End If
			Else
				Throw New NoCurrentPNetManufacturerwiseStockAndSaleException()
			End If
		End Set
	End Property
#End Region
	
#Region "Property: StockFree"
	Private m_StockFree As Double
	Public Property StockFree() As Double
		Get
			If Not Me.IsAffected Then
				Return m_StockFree
			Else
				Throw New NoCurrentPNetManufacturerwiseStockAndSaleException()
			End If
		End Get
		Set(value As Double)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("p_StockFree") Then
					Throw New Fennoren.ExpressionFoundException("StockFree")
				Else
					m_StockFree = value
					DirtyFields("StockFree") = "StockFree"
					AssignmentParams("p_StockFree") = value
				End If
			Else
				Throw New NoCurrentPNetManufacturerwiseStockAndSaleException()
			End If
		End Set
	End Property
#End Region
	
#Region "Property: StockValue"
	Private m_StockValue As Double
	Public Property StockValue() As Double
		Get
			If Not Me.IsAffected Then
				Return m_StockValue
			Else
				Throw New NoCurrentPNetManufacturerwiseStockAndSaleException()
			End If
		End Get
		Set(value As Double)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("p_StockValue") Then
					Throw New Fennoren.ExpressionFoundException("StockValue")
				Else
					m_StockValue = value
					DirtyFields("StockValue") = "StockValue"
					AssignmentParams("p_StockValue") = value
				End If
			Else
				Throw New NoCurrentPNetManufacturerwiseStockAndSaleException()
			End If
		End Set
	End Property
#End Region
	
#Region "Property: StockValueWithoutTax"
	Private m_StockValueWithoutTax As Double
	Public Property StockValueWithoutTax() As Double
		Get
			If Not Me.IsAffected Then
				Return m_StockValueWithoutTax
			Else
				Throw New NoCurrentPNetManufacturerwiseStockAndSaleException()
			End If
		End Get
		Set(value As Double)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("p_StockValueWithoutTax") Then
					Throw New Fennoren.ExpressionFoundException("StockValueWithoutTax")
				Else
					m_StockValueWithoutTax = value
					DirtyFields("StockValueWithoutTax") = "StockValueWithoutTax"
					AssignmentParams("p_StockValueWithoutTax") = value
				End If
			Else
				Throw New NoCurrentPNetManufacturerwiseStockAndSaleException()
			End If
		End Set
	End Property
#End Region
	
#Region "Property: SaleValue"
	Private m_SaleValue As Double
	Public Property SaleValue() As Double
		Get
			If Not Me.IsAffected Then
				Return m_SaleValue
			Else
				Throw New NoCurrentPNetManufacturerwiseStockAndSaleException()
			End If
		End Get
		Set(value As Double)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("p_SaleValue") Then
					Throw New Fennoren.ExpressionFoundException("SaleValue")
				Else
					m_SaleValue = value
					DirtyFields("SaleValue") = "SaleValue"
					AssignmentParams("p_SaleValue") = value
				End If
			Else
				Throw New NoCurrentPNetManufacturerwiseStockAndSaleException()
			End If
		End Set
	End Property
#End Region
	
#Region "Property: SaleValueWithoutTax"
	Private m_SaleValueWithoutTax As Double
	Public Property SaleValueWithoutTax() As Double
		Get
			If Not Me.IsAffected Then
				Return m_SaleValueWithoutTax
			Else
				Throw New NoCurrentPNetManufacturerwiseStockAndSaleException()
			End If
		End Get
		Set(value As Double)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("p_SaleValueWithoutTax") Then
					Throw New Fennoren.ExpressionFoundException("SaleValueWithoutTax")
				Else
					m_SaleValueWithoutTax = value
					DirtyFields("SaleValueWithoutTax") = "SaleValueWithoutTax"
					AssignmentParams("p_SaleValueWithoutTax") = value
				End If
			Else
				Throw New NoCurrentPNetManufacturerwiseStockAndSaleException()
			End If
		End Set
	End Property
#End Region
	
#Region "Property: PendingOrder"
	Private m_PendingOrder As Double
	Public Property PendingOrder() As Double
		Get
			If Not Me.IsAffected Then
				Return m_PendingOrder
			Else
				Throw New NoCurrentPNetManufacturerwiseStockAndSaleException()
			End If
		End Get
		Set(value As Double)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("p_PendingOrder") Then
					Throw New Fennoren.ExpressionFoundException("PendingOrder")
				Else
					m_PendingOrder = value
					DirtyFields("PendingOrder") = "PendingOrder"
					AssignmentParams("p_PendingOrder") = value
				End If
			Else
				Throw New NoCurrentPNetManufacturerwiseStockAndSaleException()
			End If
		End Set
	End Property
#End Region
	
#Region "Property: MonthOfStatistics"
	''' <summary>
	''' Date field. When the column is NULL it keeps its prior value, which is Date's default on a
	''' fresh object.
	''' </summary>
	Private m_MonthOfStatistics As Date
	Public Property MonthOfStatistics() As Date
		Get
			If Not Me.IsAffected Then
				Return m_MonthOfStatistics
			Else
				Throw New NoCurrentPNetManufacturerwiseStockAndSaleException()
			End If
		End Get
		Set(value As Date)
			If Not Me.IsAffected Then
				' Same rule as the other setters: a pending "p_MonthOfStatistics" expression
				' blocks plain assignment.
				If ExpressionParams.ContainsKey("p_MonthOfStatistics") Then
					Throw New Fennoren.ExpressionFoundException("MonthOfStatistics")
				Else
					m_MonthOfStatistics = value
					DirtyFields("MonthOfStatistics") = "MonthOfStatistics"
					AssignmentParams("p_MonthOfStatistics") = value
				End If
			Else
				Throw New NoCurrentPNetManufacturerwiseStockAndSaleException()
			End If
		End Set
	End Property
#End Region
	
#Region "Constructors"
	''' <summary>
	''' Passes the connection and optional transaction to the base before naming the table.
	''' </summary>
	Protected Sub New(Connection As DbConnection, Optional Transaction As DbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		' Table is assigned only after MyBase.New returns, so it is not yet set by this class
		' while the base constructor body runs.
		Table = "PNetManufacturerwiseStockAndSale"
	End Sub

	''' <summary>
	''' Forwards the row condition and locking choice unchanged to the base constructor, then sets
	''' the same table name as the other constructor.
	''' </summary>
	Protected Sub New(Condition As String, Connection As DbConnection, Transaction As DbTransaction, IsLockRequired As Boolean, LockType As DBRowLockType)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
		Table = "PNetManufacturerwiseStockAndSale"
	End Sub
#End Region
	
#Region "SetFieldValuesToFieldMembers"
	''' <summary>
	''' Copies one reader row into the backing fields without going through the setters. The
	''' IsAffected and ExpressionParams checks are bypassed, and nothing is added to DirtyFields or
	''' AssignmentParams. Overridable, so a derived class can replace or extend the mapping.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers( Reader As IDataReader)
		Try
			' Each column is looked up by name through GetOrdinal. A result set lacking any of
			' these seventeen column names makes the lookup fail, and the exception leaves the
			' method. Fields set before that point keep their new values.
			Dim nonNullValue As Boolean = Not Reader.IsDBNull(Reader.GetOrdinal("ManufacturerCode"))
               If nonNullValue Then
				' GetOrdinal is called a second time here rather than reused. Column name lookup
				' must therefore resolve to the same ordinal both times.
				m_ManufacturerCode = CType(Reader.GetValue(Reader.GetOrdinal("ManufacturerCode")), String)
               End If
			nonNullValue = Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode"))
               If nonNullValue Then
				' For example, a row with ProductCode = 42 gives m_ProductCode = 42. A NULL
				' ProductCode skips this line and leaves the current value in place.
				m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), Integer)
               End If
			nonNullValue = Not Reader.IsDBNull(Reader.GetOrdinal("ProductName"))
               If nonNullValue Then
				m_ProductName = CType(Reader.GetValue(Reader.GetOrdinal("ProductName")), String)
               End If
			nonNullValue = Not Reader.IsDBNull(Reader.GetOrdinal("OpeningStock"))
               If nonNullValue Then
				' CType to Double accepts any convertible numeric column type. A value that cannot
				' convert raises InvalidCastException, which the Catch below passes on.
				m_OpeningStock = CType(Reader.GetValue(Reader.GetOrdinal("OpeningStock")), Double)
               End If
			nonNullValue = Not Reader.IsDBNull(Reader.GetOrdinal("Receipt"))
               If nonNullValue Then
				m_Receipt = CType(Reader.GetValue(Reader.GetOrdinal("Receipt")), Double)
               End If
			nonNullValue = Not Reader.IsDBNull(Reader.GetOrdinal("PrevSale"))
               If nonNullValue Then
				m_PrevSale = CType(Reader.GetValue(Reader.GetOrdinal("PrevSale")), Double)
               End If
			nonNullValue = Not Reader.IsDBNull(Reader.GetOrdinal("Sales"))
               If nonNullValue Then
				m_Sales = CType(Reader.GetValue(Reader.GetOrdinal("Sales")), Double)
               End If
			nonNullValue = Not Reader.IsDBNull(Reader.GetOrdinal("SalesFree"))
               If nonNullValue Then
				m_SalesFree = CType(Reader.GetValue(Reader.GetOrdinal("SalesFree")), Double)
               End If
			nonNullValue = Not Reader.IsDBNull(Reader.GetOrdinal("Adjustment"))
               If nonNullValue Then
				m_Adjustment = CType(Reader.GetValue(Reader.GetOrdinal("Adjustment")), Double)
               End If
			nonNullValue = Not Reader.IsDBNull(Reader.GetOrdinal("ClosingStock"))
               If nonNullValue Then
				m_ClosingStock = CType(Reader.GetValue(Reader.GetOrdinal("ClosingStock")), Double)
               End If
			nonNullValue = Not Reader.IsDBNull(Reader.GetOrdinal("StockFree"))
               If nonNullValue Then
				m_StockFree = CType(Reader.GetValue(Reader.GetOrdinal("StockFree")), Double)
               End If
			nonNullValue = Not Reader.IsDBNull(Reader.GetOrdinal("StockValue"))
               If nonNullValue Then
				m_StockValue = CType(Reader.GetValue(Reader.GetOrdinal("StockValue")), Double)
               End If
			nonNullValue = Not Reader.IsDBNull(Reader.GetOrdinal("StockValueWithoutTax"))
               If nonNullValue Then
				m_StockValueWithoutTax = CType(Reader.GetValue(Reader.GetOrdinal("StockValueWithoutTax")), Double)
               End If
			nonNullValue = Not Reader.IsDBNull(Reader.GetOrdinal("SaleValue"))
               If nonNullValue Then
				m_SaleValue = CType(Reader.GetValue(Reader.GetOrdinal("SaleValue")), Double)
               End If
			nonNullValue = Not Reader.IsDBNull(Reader.GetOrdinal("SaleValueWithoutTax"))
               If nonNullValue Then
				m_SaleValueWithoutTax = CType(Reader.GetValue(Reader.GetOrdinal("SaleValueWithoutTax")), Double)
               End If
			nonNullValue = Not Reader.IsDBNull(Reader.GetOrdinal("PendingOrder"))
               If nonNullValue Then
				m_PendingOrder = CType(Reader.GetValue(Reader.GetOrdinal("PendingOrder")), Double)
               End If
			nonNullValue = Not Reader.IsDBNull(Reader.GetOrdinal("MonthOfStatistics"))
               If nonNullValue Then
				' The Date conversion happens last. A failure here leaves all sixteen earlier
				' fields already updated from this row.
				m_MonthOfStatistics = CType(Reader.GetValue(Reader.GetOrdinal("MonthOfStatistics")), Date)
               End If
		Catch generatedExceptionName As Exception
			' Rethrows the caught exception object, so callers see the original exception type
			' from GetOrdinal, IsDBNull or the conversions.
			Throw generatedExceptionName
		End Try
	End Sub
#End Region
	
End Class
#End Region
