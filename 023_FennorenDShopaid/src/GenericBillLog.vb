Option Strict Off
''' <summary>
''' GenericBillLog.vb - This is an generic persistence class.
''' This class has been declared as MustInherit.You have to inherit
''' this class (e.g. Class BillLog ) and instantiate the inherited class.
''' </summary>

Imports Fennoren.DShopaid.ShopaidResources

''' <summary>
''' Base for a BillLog row. A property may be used only while IsAffected is False; otherwise
''' NoCurrentBillLogException is thrown.
''' </summary>
<Serializable()> Public MustInherit Class GenericBillLog

	Inherits Fennoren.GenericWrapper
	
	
	Private m_BillNumber As String
	
	Private m_Billdate As DateTime
	
	Public Property BillNumber() As String 
		Get
			If Not IsAffected Then
				Return m_BillNumber
			Else
				 Throw New NoCurrentBillLogException()
			End If
		End Get
		Set(ByVal Value As String )
			If Not IsAffected Then
				' Don't allow if expressions are found
				If ExpressionParams.ContainsKey("@param_BillNumber") Then
					' This throws before any state changes, so the member and both tables keep
					' their prior values.
					Throw New ExpressionFoundException("BillNumber")
				End If 
				m_BillNumber = Value
				DirtyFields("BillNumber") = "BillNumber"
				AssignmentParams("@param_BillNumber") = Value
			Else
				Throw New NoCurrentBillLogException()
			End If
		End Set
	End Property
	
	Public Property Billdate() As DateTime 
		Get
			If Not IsAffected Then
				Return m_Billdate
			Else
				 Throw New NoCurrentBillLogException()
			End If
		End Get
		Set(ByVal Value As DateTime )
			If Not IsAffected Then
				' Don't allow if expressions are found
				If ExpressionParams.ContainsKey("@param_Billdate") Then
					Throw New ExpressionFoundException("Billdate")
				End If 
				m_Billdate = Value
				DirtyFields("Billdate") = "Billdate"
				AssignmentParams("@param_Billdate") = Value
			Else
				Throw New NoCurrentBillLogException()
			End If
		End Set
	End Property
	
	
	''' <summary>
	'''Constructor when the connection object is known
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection,Optional ByVal Transaction As IDbTransaction  = Nothing  )
		MyBase.New(Connection,Transaction)
		Table = "BillLog"
	End Sub
	
	''' <summary>
	''' Constructor when the database connection is unknown, condition is applicable only
	''' to primary and unique key fields.
	''' </summary>
	Protected Sub New(ByVal Condition As String,ByVal Connection As IDbConnection,Optional ByVal Transaction As IDbTransaction  = Nothing ,Optional ByVal IsLockRequired As Boolean = False )
		MyBase.New(Condition,Connection,Transaction,IsLockRequired)
		Table = "BillLog"
	End Sub
	
	''' <summary>
	''' Assigns values from a data Reader to field members. This method is used
	''' internally and need not be used in the client code
	''' </summary>
	Protected overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
	
		Try
			' DBNull keeps the prior value, Nothing or DateTime.MinValue on a new object. Loading
			' marks nothing dirty.
			If Not Reader.IsDBNull(Reader.GetOrdinal("BillNumber")) Then
				 m_BillNumber = CType(Reader.GetValue(Reader.GetOrdinal("BillNumber")),String)
			End If
			
			If Not Reader.IsDBNull(Reader.GetOrdinal("Billdate")) Then
				 m_Billdate = CType(Reader.GetValue(Reader.GetOrdinal("Billdate")),DateTime)
			End If
		Catch idx As System.IndexOutOfRangeException
			' The reader is closed on every failure before the error goes on.
			Reader.Close()
			Throw New System.ApplicationException("The Field " + idx.Message + " does not exist in table " + Table)
		Catch ex As Exception
			Reader.Close()
			Throw ex
		End Try	
	End Sub
	
End Class
