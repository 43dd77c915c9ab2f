Option Strict Off
''' <summary>
''' GenericBillbasedOrderProduct.vb - This is an generic persistence class.
''' This class has been declared as MustInherit.You have to inherit
''' this class (e.g. Class BillbasedOrderProduct ) and instantiate the inherited class.
''' </summary>

Imports Fennoren.DShopaid.ShopaidResources

''' <summary>
''' Base for a row of the BillbasedOrderProducts table; the table name is plural, unlike the class.
''' A property may be used only while IsAffected is False. A set records the column for the update.
''' </summary>
<Serializable()> Public MustInherit Class GenericBillbasedOrderProduct

	Inherits Fennoren.GenericWrapper
	
	
	Private m_BNumber As String
	
	Private m_BillDate As DateTime
	
	Private m_ProductCode As Integer
	
	Private m_Quantity As Double
	
	Public Property BNumber() As String 
		Get
			If Not IsAffected Then
				Return m_BNumber
			Else
				 Throw New NoCurrentBillbasedOrderProductException()
			End If
		End Get
		Set(ByVal Value As String )
			If Not IsAffected Then
				' Don't allow if expressions are found
				If ExpressionParams.ContainsKey("@param_BNumber") Then
					' This throws before any state changes, so a rejected set leaves the member
					' and both tables untouched.
					Throw New ExpressionFoundException("BNumber")
				End If 
				m_BNumber = Value
				DirtyFields("BNumber") = "BNumber"
				' Keyed by name, so repeated sets keep one entry with the last value.
				AssignmentParams("@param_BNumber") = Value
			Else
				Throw New NoCurrentBillbasedOrderProductException()
			End If
		End Set
	End Property
	
	Public Property BillDate() As DateTime 
		Get
			If Not IsAffected Then
				Return m_BillDate
			Else
				 Throw New NoCurrentBillbasedOrderProductException()
			End If
		End Get
		Set(ByVal Value As DateTime )
			If Not IsAffected Then
				' Don't allow if expressions are found
				If ExpressionParams.ContainsKey("@param_BillDate") Then
					Throw New ExpressionFoundException("BillDate")
				End If 
				m_BillDate = Value
				DirtyFields("BillDate") = "BillDate"
				AssignmentParams("@param_BillDate") = Value
			Else
				Throw New NoCurrentBillbasedOrderProductException()
			End If
		End Set
	End Property
	
	Public Property ProductCode() As Integer 
		Get
			If Not IsAffected Then
				Return m_ProductCode
			Else
				 Throw New NoCurrentBillbasedOrderProductException()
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
				Throw New NoCurrentBillbasedOrderProductException()
			End If
		End Set
	End Property
	
	Public Property Quantity() As Double 
		Get
			If Not IsAffected Then
				Return m_Quantity
			Else
				 Throw New NoCurrentBillbasedOrderProductException()
			End If
		End Get
		Set(ByVal Value As Double )
			If Not IsAffected Then
				' Don't allow if expressions are found
				If ExpressionParams.ContainsKey("@param_Quantity") Then
					Throw New ExpressionFoundException("Quantity")
				End If 
				m_Quantity = Value
				DirtyFields("Quantity") = "Quantity"
				AssignmentParams("@param_Quantity") = Value
			Else
				Throw New NoCurrentBillbasedOrderProductException()
			End If
		End Set
	End Property
	
	
	''' <summary>
	'''Constructor when the connection object is known
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection,Optional ByVal Transaction As IDbTransaction  = Nothing  )
		MyBase.New(Connection,Transaction)
		Table = "BillbasedOrderProducts"
	End Sub
	
	''' <summary>
	''' Constructor when the database connection is unknown, condition is applicable only
	''' to primary and unique key fields.
	''' </summary>
	Protected Sub New(ByVal Condition As String,ByVal Connection As IDbConnection,Optional ByVal Transaction As IDbTransaction  = Nothing ,Optional ByVal IsLockRequired As Boolean = False )
		MyBase.New(Condition,Connection,Transaction,IsLockRequired)
		Table = "BillbasedOrderProducts"
	End Sub
	
	''' <summary>
	''' Assigns values from a data Reader to field members. This method is used
	''' internally and need not be used in the client code
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
	
		Try
			' DBNull keeps the prior member value, Nothing or 0 on a new object. These direct
			' writes mark nothing dirty.
			If Not Reader.IsDBNull(Reader.GetOrdinal("BNumber")) Then
				 m_BNumber = CType(Reader.GetValue(Reader.GetOrdinal("BNumber")),String)
			End If
			
			If Not Reader.IsDBNull(Reader.GetOrdinal("BillDate")) Then
				 m_BillDate = CType(Reader.GetValue(Reader.GetOrdinal("BillDate")),DateTime)
			End If
			
			If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
				 m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")),Integer)
			End If
			
			If Not Reader.IsDBNull(Reader.GetOrdinal("Quantity")) Then
				 m_Quantity = CType(Reader.GetValue(Reader.GetOrdinal("Quantity")),Double)
			End If
		Catch idx As System.IndexOutOfRangeException
			' A missing column makes GetOrdinal throw IndexOutOfRangeException. The reader is
			' closed on every failure before the error goes on.
			Reader.Close()
			Throw New System.ApplicationException("The Field " + idx.Message + " does not exist in table " + Table)
		Catch ex As Exception
			Reader.Close()
			Throw ex
		End Try	
	End Sub
	
End Class
