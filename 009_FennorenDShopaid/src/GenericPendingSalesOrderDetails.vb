Imports System.Data.SqlClient
Imports System.Timers
''' <summary>
''' Each property below reads and writes a private copy of one column. Both the getter and the
''' setter throw NoCurrentPendingSalesOrderDetailsException while IsAffected is True, so check that
''' flag before touching any field.
''' </summary>
<System.Serializable()> _
Public MustInherit Class GenericPendingSalesOrderDetails : Inherits GenericWrapper

#Region "Field variable(s)"
	''' <summary>
	''' Represents the OrderNo field value in the current PendingSalesOrderDetails record
	''' </summary>
	Private m_OrderNo As System.String
	''' <summary>
	''' Represents the OrderDate field value in the current PendingSalesOrderDetails record
	''' </summary>
	Private m_OrderDate As System.DateTime
	''' <summary>
	''' Represents the ProductCode field value in the current PendingSalesOrderDetails record
	''' </summary>
	Private m_ProductCode As System.Int32
	''' <summary>
	''' Represents the OrderQty field value in the current PendingSalesOrderDetails record
	''' </summary>
	Private m_OrderQty As System.Double
	''' <summary>
	''' Represents the PendingOrderQty field value in the current PendingSalesOrderDetails record
	''' </summary>
	Private m_PendingOrderQty As System.Double
	''' <summary>
	''' Represents the ProcessedOrderQty field value in the current PendingSalesOrderDetails record
	''' </summary>
	Private m_ProcessedOrderQty As System.Double
#End Region

#Region "Property specifications"
	''' <summary>
	''' Gets or sets the OrderNo field in the database table "PendingSalesOrderDetails"
	''' </summary>
	Public Property OrderNo() As System.String
		Get
			If Not Me.IsAffected Then
				Return Me.m_OrderNo
			Else
				Throw New NoCurrentPendingSalesOrderDetailsException
			End If
		End Get
		Set(ByVal Value As System.String)
			If Not Me.IsAffected Then
				' A column already bound in ExpressionParams cannot also take a plain value. This
				' key must stay spelled exactly as the AssignmentParams key below, or the guard
				' stops matching.
				If Me.ExpressionParams.ContainsKey("@param_OrderNo") Then
					Throw New ExpressionFoundException("OrderNo")
				Else
					' The member, DirtyFields and AssignmentParams are updated together, so the
					' value held, the column marked changed and the parameter sent agree.
					Me.m_OrderNo = Value
					Me.DirtyFields("OrderNo") = "OrderNo"
                    Me.AssignmentParams("@param_OrderNo") = Value
				End If
			Else
				Throw New NoCurrentPendingSalesOrderDetailsException
			End If
		End Set
	End Property
	''' <summary>
	''' Gets or sets the OrderDate field in the database table "PendingSalesOrderDetails"
	''' </summary>
	Public Property OrderDate() As System.DateTime
		Get
			If Not Me.IsAffected Then
				Return Me.m_OrderDate
			Else
				Throw New NoCurrentPendingSalesOrderDetailsException
			End If
		End Get
		Set(ByVal Value As System.DateTime)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_OrderDate") Then
					Throw New ExpressionFoundException("OrderDate")
				Else
					Me.m_OrderDate = Value
					Me.DirtyFields("OrderDate") = "OrderDate"
                    Me.AssignmentParams("@param_OrderDate") = Value
				End If
			Else
				Throw New NoCurrentPendingSalesOrderDetailsException
			End If
		End Set
	End Property
	''' <summary>
	''' Gets or sets the ProductCode field in the database table "PendingSalesOrderDetails"
	''' </summary>
	Public Property ProductCode() As System.Int32
		Get
			If Not Me.IsAffected Then
				Return Me.m_ProductCode
			Else
				Throw New NoCurrentPendingSalesOrderDetailsException
			End If
		End Get
		Set(ByVal Value As System.Int32)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_ProductCode") Then
					Throw New ExpressionFoundException("ProductCode")
				Else
					Me.m_ProductCode = Value
					Me.DirtyFields("ProductCode") = "ProductCode"
                    Me.AssignmentParams("@param_ProductCode") = Value
				End If
			Else
				Throw New NoCurrentPendingSalesOrderDetailsException
			End If
		End Set
	End Property
	''' <summary>
	''' Gets or sets the OrderQty field in the database table "PendingSalesOrderDetails"
	''' </summary>
	Public Property OrderQty() As System.Double
		Get
			If Not Me.IsAffected Then
				Return Me.m_OrderQty
			Else
				Throw New NoCurrentPendingSalesOrderDetailsException
			End If
		End Get
		Set(ByVal Value As System.Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_OrderQty") Then
					Throw New ExpressionFoundException("OrderQty")
				Else
					Me.m_OrderQty = Value
					Me.DirtyFields("OrderQty") = "OrderQty"
                    Me.AssignmentParams("@param_OrderQty") = Value
				End If
			Else
				Throw New NoCurrentPendingSalesOrderDetailsException
			End If
		End Set
	End Property
	''' <summary>
	''' Gets or sets the PendingOrderQty field in the database table "PendingSalesOrderDetails"
	''' </summary>
	Public Property PendingOrderQty() As System.Double
		Get
			If Not Me.IsAffected Then
				Return Me.m_PendingOrderQty
			Else
				Throw New NoCurrentPendingSalesOrderDetailsException
			End If
		End Get
		Set(ByVal Value As System.Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_PendingOrderQty") Then
					Throw New ExpressionFoundException("PendingOrderQty")
				Else
					Me.m_PendingOrderQty = Value
					Me.DirtyFields("PendingOrderQty") = "PendingOrderQty"
                    Me.AssignmentParams("@param_PendingOrderQty") = Value
				End If
			Else
				Throw New NoCurrentPendingSalesOrderDetailsException
			End If
		End Set
	End Property
	''' <summary>
	''' Gets or sets the ProcessedOrderQty field in the database table "PendingSalesOrderDetails"
	''' </summary>
	Public Property ProcessedOrderQty() As System.Double
		Get
			If Not Me.IsAffected Then
				Return Me.m_ProcessedOrderQty
			Else
				Throw New NoCurrentPendingSalesOrderDetailsException
			End If
		End Get
		Set(ByVal Value As System.Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_ProcessedOrderQty") Then
					Throw New ExpressionFoundException("ProcessedOrderQty")
				Else
					Me.m_ProcessedOrderQty = Value
					Me.DirtyFields("ProcessedOrderQty") = "ProcessedOrderQty"
                    Me.AssignmentParams("@param_ProcessedOrderQty") = Value
				End If
			Else
				Throw New NoCurrentPendingSalesOrderDetailsException
			End If
		End Set
	End Property
#End Region

	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.new(Connection, Transaction)
		' Table is assigned only after MyBase.New has returned, so the base constructor runs
		' before the table name is set.
		Me.Table = "PendingSalesOrderDetails"
	End Sub

	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.new(Condition, Connection, Transaction, IsLockRequired)
		Me.Table = "PendingSalesOrderDetails"
	End Sub

	''' <summary>
	''' Loads the members straight from the current reader row without going through the setters. A
	''' load therefore marks nothing dirty and queues no parameter.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
				' GetOrdinal throws when the column is absent from the result, so every column
				' named here must be selected. A NULL column is skipped and the member keeps its
				' earlier value. On a fresh object that is Nothing for OrderNo, 0 for the numbers
				' and DateTime.MinValue for OrderDate.
				If Not Reader.IsDBNull(Reader.GetOrdinal("OrderNo")) Then
					Me.m_OrderNo = Reader.GetValue(Reader.GetOrdinal("OrderNo"))
				End If
				If Not Reader.IsDBNull(Reader.GetOrdinal("OrderDate")) Then
					' GetValue returns Object, and the assignment converts it at run time. A
					' column value that cannot convert to the member's type throws here.
					Me.m_OrderDate = Reader.GetValue(Reader.GetOrdinal("OrderDate"))
				End If
				If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
					' A stored value outside Int32, such as 3000000000, raises OverflowException
					' on this conversion.
					Me.m_ProductCode = Reader.GetValue(Reader.GetOrdinal("ProductCode"))
				End If
				If Not Reader.IsDBNull(Reader.GetOrdinal("OrderQty")) Then
					Me.m_OrderQty = Reader.GetValue(Reader.GetOrdinal("OrderQty"))
				End If
				If Not Reader.IsDBNull(Reader.GetOrdinal("PendingOrderQty")) Then
					Me.m_PendingOrderQty = Reader.GetValue(Reader.GetOrdinal("PendingOrderQty"))
				End If
				If Not Reader.IsDBNull(Reader.GetOrdinal("ProcessedOrderQty")) Then
					Me.m_ProcessedOrderQty = Reader.GetValue(Reader.GetOrdinal("ProcessedOrderQty"))
				End If

		Catch ex As Exception
			Throw ex
		End Try
	End Sub

End Class
