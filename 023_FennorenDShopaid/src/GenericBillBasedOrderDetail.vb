' Maps one row of the BillBasedOrderDetail table onto six typed members, for a derived class to
' instantiate. Each property setter stores its value and also records the column in DirtyFields
' and the value in AssignmentParams under "@param_" plus the column name. The constructors pass
' the connection and transaction, plus an optional condition and lock flag, to the base class,
' then set Table. SetFieldValuesToFieldMembers fills the members from an IDataReader. Every getter
' and setter throws while the inherited IsAffected flag is set.
Option Strict Off
''' <summary>
''' GenericBillBasedOrderDetail.vb - This is an generic persistence class.
''' This class has been declared as MustInherit.You have to inherit
''' this class (e.g. Class BillBasedOrderDetail ) and instantiate the inherited class.
''' </summary>

Imports Fennoren.DShopaid.ShopaidResources

<Serializable()> Public MustInherit Class GenericBillBasedOrderDetail

	Inherits Fennoren.GenericWrapper
	
	
	''' <summary>
	''' Backing members hold the loaded or last assigned values; each keeps its type's default until
	''' a setter or SetFieldValuesToFieldMembers writes it.
	''' </summary>
	Private m_CustomerCode As Integer
	
	Private m_ProductCode As Integer
	
	Private m_PendingOrderQty As Double
	
	Private m_LastBilledDate As DateTime
	
	Private m_LastBilledUser As String
	
	Private m_BillCount As Integer
	
	Public Property CustomerCode() As Integer 
		Get
			' Reads are refused while IsAffected is set, the same check all six properties make,
			' so callers get NoCurrentBillBasedOrderDetailException rather than a value.
			If Not IsAffected Then
				Return m_CustomerCode
			Else
				 Throw New NoCurrentBillBasedOrderDetailException()
			End If
		End Get
		Set(ByVal Value As Integer )
			' A write runs in this order: refuse the column if an expression is already queued for
			' it, store the value, then record the column and its parameter value.
			If Not IsAffected Then
				' Don't allow if expressions are found
				If ExpressionParams.ContainsKey("@param_CustomerCode") Then
					' Once an expression is queued under "@param_CustomerCode", this setter throws
					' ExpressionFoundException naming the column, so a literal value cannot be
					' assigned alongside it.
					Throw New ExpressionFoundException("CustomerCode")
				End If 
				m_CustomerCode = Value
				DirtyFields("CustomerCode") = "CustomerCode"
				AssignmentParams("@param_CustomerCode") = Value
			Else
				Throw New NoCurrentBillBasedOrderDetailException()
			End If
		End Set
	End Property
	
	Public Property ProductCode() As Integer 
		Get
			If Not IsAffected Then
				Return m_ProductCode
			Else
				 Throw New NoCurrentBillBasedOrderDetailException()
			End If
		End Get
		Set(ByVal Value As Integer )
			If Not IsAffected Then
				' Don't allow if expressions are found
				If ExpressionParams.ContainsKey("@param_ProductCode") Then
					Throw New ExpressionFoundException("ProductCode")
				End If 
				m_ProductCode = Value
				DirtyFields("ProductCode") = "ProductCode"
				AssignmentParams("@param_ProductCode") = Value
			Else
				Throw New NoCurrentBillBasedOrderDetailException()
			End If
		End Set
	End Property
	
	Public Property PendingOrderQty() As Double 
		Get
			If Not IsAffected Then
				Return m_PendingOrderQty
			Else
				 Throw New NoCurrentBillBasedOrderDetailException()
			End If
		End Get
		Set(ByVal Value As Double )
			If Not IsAffected Then
				' Don't allow if expressions are found
				If ExpressionParams.ContainsKey("@param_PendingOrderQty") Then
					Throw New ExpressionFoundException("PendingOrderQty")
				End If 
				m_PendingOrderQty = Value
				' Setting PendingOrderQty to 2.5 leaves DirtyFields("PendingOrderQty") =
				' "PendingOrderQty" and AssignmentParams("@param_PendingOrderQty") = 2.5.
				DirtyFields("PendingOrderQty") = "PendingOrderQty"
				AssignmentParams("@param_PendingOrderQty") = Value
			Else
				Throw New NoCurrentBillBasedOrderDetailException()
			End If
		End Set
	End Property
	
	Public Property LastBilledDate() As DateTime 
		Get
			If Not IsAffected Then
				Return m_LastBilledDate
			Else
				 Throw New NoCurrentBillBasedOrderDetailException()
			End If
		End Get
		Set(ByVal Value As DateTime )
			If Not IsAffected Then
				' Don't allow if expressions are found
				If ExpressionParams.ContainsKey("@param_LastBilledDate") Then
					Throw New ExpressionFoundException("LastBilledDate")
				End If 
				m_LastBilledDate = Value
				DirtyFields("LastBilledDate") = "LastBilledDate"
				AssignmentParams("@param_LastBilledDate") = Value
			Else
				Throw New NoCurrentBillBasedOrderDetailException()
			End If
		End Set
	End Property
	
	Public Property LastBilledUser() As String 
		Get
			If Not IsAffected Then
				Return m_LastBilledUser
			Else
				 Throw New NoCurrentBillBasedOrderDetailException()
			End If
		End Get
		Set(ByVal Value As String )
			If Not IsAffected Then
				' Don't allow if expressions are found
				If ExpressionParams.ContainsKey("@param_LastBilledUser") Then
					Throw New ExpressionFoundException("LastBilledUser")
				End If 
				m_LastBilledUser = Value
				DirtyFields("LastBilledUser") = "LastBilledUser"
				AssignmentParams("@param_LastBilledUser") = Value
			Else
				Throw New NoCurrentBillBasedOrderDetailException()
			End If
		End Set
	End Property
	
	Public Property BillCount() As Integer 
		Get
			If Not IsAffected Then
				Return m_BillCount
			Else
				 Throw New NoCurrentBillBasedOrderDetailException()
			End If
		End Get
		Set(ByVal Value As Integer )
			If Not IsAffected Then
				' Don't allow if expressions are found
				If ExpressionParams.ContainsKey("@param_BillCount") Then
					Throw New ExpressionFoundException("BillCount")
				End If 
				m_BillCount = Value
				DirtyFields("BillCount") = "BillCount"
				AssignmentParams("@param_BillCount") = Value
			Else
				Throw New NoCurrentBillBasedOrderDetailException()
			End If
		End Set
	End Property
	
	
	''' <summary>
	'''Constructor when the connection object is known
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection,Optional ByVal Transaction As IDbTransaction  = Nothing  )
		MyBase.New(Connection,Transaction)
		' Table names the database table; it also appears in the missing-column message raised by
		' SetFieldValuesToFieldMembers.
		Table = "BillBasedOrderDetail"
	End Sub
	
	''' <summary>
	''' Constructor when the database connection is unknown, condition is applicable only
	''' to primary and unique key fields.
	''' </summary>
	Protected Sub New(ByVal Condition As String,ByVal Connection As IDbConnection,Optional ByVal Transaction As IDbTransaction  = Nothing ,Optional ByVal IsLockRequired As Boolean = False )
		' Condition, connection, transaction and lock flag all go to the base class unchanged;
		' Table is assigned only after the base constructor returns.
		MyBase.New(Condition,Connection,Transaction,IsLockRequired)
		Table = "BillBasedOrderDetail"
	End Sub
	
	''' <summary>
	''' Assigns values from a data Reader to field members. This method is used
	''' internally and need not be used in the client code
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
	
		Try
			' Each column is copied only when it is not DBNull, so a null column leaves the member
			' unchanged: on a fresh object a null BillCount reads back as 0 and a null
			' LastBilledUser as Nothing.
			If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then
				 m_CustomerCode = CType(Reader.GetValue(Reader.GetOrdinal("CustomerCode")),Integer)
			End If
			
			If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
				 m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")),Integer)
			End If
			
			If Not Reader.IsDBNull(Reader.GetOrdinal("PendingOrderQty")) Then
				 m_PendingOrderQty = CType(Reader.GetValue(Reader.GetOrdinal("PendingOrderQty")),Double)
			End If
			
			If Not Reader.IsDBNull(Reader.GetOrdinal("LastBilledDate")) Then
				 m_LastBilledDate = CType(Reader.GetValue(Reader.GetOrdinal("LastBilledDate")),DateTime)
			End If
			
			If Not Reader.IsDBNull(Reader.GetOrdinal("LastBilledUser")) Then
				 m_LastBilledUser = CType(Reader.GetValue(Reader.GetOrdinal("LastBilledUser")),String)
			End If
			
			If Not Reader.IsDBNull(Reader.GetOrdinal("BillCount")) Then
				 m_BillCount = CType(Reader.GetValue(Reader.GetOrdinal("BillCount")),Integer)
			End If
		Catch idx As System.IndexOutOfRangeException
			' A column name the reader lacks makes GetOrdinal throw IndexOutOfRangeException; the
			' reader is closed, then an ApplicationException is raised from that message and
			' Table.
			Reader.Close()
			Throw New System.ApplicationException("The Field " + idx.Message + " does not exist in table " + Table)
		Catch ex As Exception
			' Any other failure, such as a value CType cannot convert, also closes the reader
			' before the exception goes on to the caller.
			Reader.Close()
			Throw ex
		End Try	
	End Sub
	
End Class
