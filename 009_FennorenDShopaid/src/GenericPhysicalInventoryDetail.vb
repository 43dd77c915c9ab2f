Imports System.data
Imports System.xml.serialization

''' <summary>
''' Base for the wrapper of a PhysicalInventoryDetail row. It follows the same property pattern
''' as GenericPhysicalInventory, but throws NoCurrentPhysicalInventoryDetailException while
''' MyBase.IsAffected is True.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericPhysicalInventoryDetail
	Inherits GenericWrapper


#Region " Field Members "

	Private m_ReferenceNo As Integer
	Private m_ProductCode As Integer
	Private m_ProductName As String
	Private m_BatchCode As Integer
	Private m_BatchDescription As String
	Private m_ExpiryDate As DateTime
	Private m_SaleUnit As Integer
	Private m_SaePrice As Double
	Private m_MRP As Double
	Private m_Stock As Double
	Private m_LocationID1 As Integer

#End Region

#Region " Properties "

#Region " Primary key(s) "

#Region " ReferenceNo "


	''' <summary>
	''' ReferenceNo, ProductCode and BatchCode are grouped as the primary key. All three remain
	''' settable and are tracked as dirty like any other field.
	''' </summary>
	Public Property ReferenceNo() As Integer
		Get
			If MyBase.IsAffected = False Then
				Return m_ReferenceNo
			Else
				Throw New NoCurrentPhysicalInventoryDetailException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If MyBase.IsAffected = False Then
				'raise the exception if the sql expression is found for this field
				If MyBase.ExpressionParams.ContainsKey("@param_ReferenceNo") = True Then
					' A registered expression for this column blocks the literal value. The
					' check runs before the member or either dictionary changes.
					Throw New ExpressionFoundException("ReferenceNo")
				Else
					' Keys in DirtyFields and AssignmentParams are fixed strings, so repeated
					' sets replace one entry. Setting an unchanged value still marks the field
					' dirty.
					m_ReferenceNo = Value
					'add this field name to the dirty fields
					MyBase.DirtyFields.Item("ReferenceNo") = "ReferenceNo"
					'add this field to the assignment params
					MyBase.AssignmentParams.Item("@param_ReferenceNo") = Value
				End If
			Else
				Throw New NoCurrentPhysicalInventoryDetailException()
			End If
		End Set
	End Property

#End Region

#Region " ProductCode "


	Public Property ProductCode() As Integer
		Get
			If MyBase.IsAffected = False Then
				Return m_ProductCode
			Else
				Throw New NoCurrentPhysicalInventoryDetailException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If MyBase.IsAffected = False Then
				'raise the exception if the sql expression is found for this field
				If MyBase.ExpressionParams.ContainsKey("@param_ProductCode") = True Then
					Throw New ExpressionFoundException("ProductCode")
				Else
					m_ProductCode = Value
					'add this field name to the dirty fields
					MyBase.DirtyFields.Item("ProductCode") = "ProductCode"
					'add this field to the assignment params
					MyBase.AssignmentParams.Item("@param_ProductCode") = Value
				End If
			Else
				Throw New NoCurrentPhysicalInventoryDetailException()
			End If
		End Set
	End Property

#End Region

#Region " BatchCode "


	Public Property BatchCode() As Integer
		Get
			If MyBase.IsAffected = False Then
				Return m_BatchCode
			Else
				Throw New NoCurrentPhysicalInventoryDetailException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If MyBase.IsAffected = False Then
				'raise the exception if the sql expression is found for this field
				If MyBase.ExpressionParams.ContainsKey("@param_BatchCode") = True Then
					Throw New ExpressionFoundException("BatchCode")
				Else
					m_BatchCode = Value
					'add this field name to the dirty fields
					MyBase.DirtyFields.Item("BatchCode") = "BatchCode"
					'add this field to the assignment params
					MyBase.AssignmentParams.Item("@param_BatchCode") = Value
				End If
			Else
				Throw New NoCurrentPhysicalInventoryDetailException()
			End If
		End Set
	End Property

#End Region

#End Region

#Region " Other fields "

#Region " ProductName "


	Public Property ProductName() As String
		Get
			If MyBase.IsAffected = False Then
				Return m_ProductName
			Else
				Throw New NoCurrentPhysicalInventoryDetailException()
			End If
		End Get
		Set(ByVal Value As String)
			If MyBase.IsAffected = False Then
				'raise the exception if the sql expression is found for this field
				If MyBase.ExpressionParams.ContainsKey("@param_ProductName") = True Then
					Throw New ExpressionFoundException("ProductName")
				Else
					m_ProductName = Value
					'add this field name to the dirty fields
					MyBase.DirtyFields.Item("ProductName") = "ProductName"
					'add this field to the assignment params
					MyBase.AssignmentParams.Item("@param_ProductName") = Value
				End If
			Else
				Throw New NoCurrentPhysicalInventoryDetailException()
			End If
		End Set
	End Property

#End Region

#Region " BatchDescription "


	Public Property BatchDescription() As String
		Get
			If MyBase.IsAffected = False Then
				Return m_BatchDescription
			Else
				Throw New NoCurrentPhysicalInventoryDetailException()
			End If
		End Get
		Set(ByVal Value As String)
			If MyBase.IsAffected = False Then
				'raise the exception if the sql expression is found for this field
				If MyBase.ExpressionParams.ContainsKey("@param_BatchDescription") = True Then
					Throw New ExpressionFoundException("BatchDescription")
				Else
					m_BatchDescription = Value
					'add this field name to the dirty fields
					MyBase.DirtyFields.Item("BatchDescription") = "BatchDescription"
					'add this field to the assignment params
					MyBase.AssignmentParams.Item("@param_BatchDescription") = Value
				End If
			Else
				Throw New NoCurrentPhysicalInventoryDetailException()
			End If
		End Set
	End Property

#End Region

#Region " ExpiryDate "


	Public Property ExpiryDate() As DateTime
		Get
			If MyBase.IsAffected = False Then
				Return m_ExpiryDate
			Else
				Throw New NoCurrentPhysicalInventoryDetailException()
			End If
		End Get
		Set(ByVal Value As DateTime)
			If MyBase.IsAffected = False Then
				'raise the exception if the sql expression is found for this field
				If MyBase.ExpressionParams.ContainsKey("@param_ExpiryDate") = True Then
					Throw New ExpressionFoundException("ExpiryDate")
				Else
					m_ExpiryDate = Value
					'add this field name to the dirty fields
					MyBase.DirtyFields.Item("ExpiryDate") = "ExpiryDate"
					'add this field to the assignment params
					MyBase.AssignmentParams.Item("@param_ExpiryDate") = Value
				End If
			Else
				Throw New NoCurrentPhysicalInventoryDetailException()
			End If
		End Set
	End Property

#End Region

#Region " SaleUnit "


	Public Property SaleUnit() As Integer
		Get
			If MyBase.IsAffected = False Then
				Return m_SaleUnit
			Else
				Throw New NoCurrentPhysicalInventoryDetailException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If MyBase.IsAffected = False Then
				'raise the exception if the sql expression is found for this field
				If MyBase.ExpressionParams.ContainsKey("@param_SaleUnit") = True Then
					Throw New ExpressionFoundException("SaleUnit")
				Else
					m_SaleUnit = Value
					'add this field name to the dirty fields
					MyBase.DirtyFields.Item("SaleUnit") = "SaleUnit"
					'add this field to the assignment params
					MyBase.AssignmentParams.Item("@param_SaleUnit") = Value
				End If
			Else
				Throw New NoCurrentPhysicalInventoryDetailException()
			End If
		End Set
	End Property

#End Region

#Region " SaePrice "


	Public Property SaePrice() As Double
		Get
			If MyBase.IsAffected = False Then
				Return m_SaePrice
			Else
				Throw New NoCurrentPhysicalInventoryDetailException()
			End If
		End Get
		Set(ByVal Value As Double)
			If MyBase.IsAffected = False Then
				'raise the exception if the sql expression is found for this field
				If MyBase.ExpressionParams.ContainsKey("@param_SaePrice") = True Then
					Throw New ExpressionFoundException("SaePrice")
				Else
					m_SaePrice = Value
					'add this field name to the dirty fields
					MyBase.DirtyFields.Item("SaePrice") = "SaePrice"
					'add this field to the assignment params
					MyBase.AssignmentParams.Item("@param_SaePrice") = Value
				End If
			Else
				Throw New NoCurrentPhysicalInventoryDetailException()
			End If
		End Set
	End Property

#End Region

#Region " MRP "


	Public Property MRP() As Double
		Get
			If MyBase.IsAffected = False Then
				Return m_MRP
			Else
				Throw New NoCurrentPhysicalInventoryDetailException()
			End If
		End Get
		Set(ByVal Value As Double)
			If MyBase.IsAffected = False Then
				'raise the exception if the sql expression is found for this field
				If MyBase.ExpressionParams.ContainsKey("@param_MRP") = True Then
					Throw New ExpressionFoundException("MRP")
				Else
					m_MRP = Value
					'add this field name to the dirty fields
					MyBase.DirtyFields.Item("MRP") = "MRP"
					'add this field to the assignment params
					MyBase.AssignmentParams.Item("@param_MRP") = Value
				End If
			Else
				Throw New NoCurrentPhysicalInventoryDetailException()
			End If
		End Set
	End Property

#End Region

#Region " Stock "


	''' <summary>
	''' Stock is a Double, so fractional quantities such as 2.5 are kept as they are.
	''' </summary>
	Public Property Stock() As Double
		Get
			If MyBase.IsAffected = False Then
				Return m_Stock
			Else
				Throw New NoCurrentPhysicalInventoryDetailException()
			End If
		End Get
		Set(ByVal Value As Double)
			If MyBase.IsAffected = False Then
				'raise the exception if the sql expression is found for this field
				If MyBase.ExpressionParams.ContainsKey("@param_Stock") = True Then
					Throw New ExpressionFoundException("Stock")
				Else
					m_Stock = Value
					'add this field name to the dirty fields
					MyBase.DirtyFields.Item("Stock") = "Stock"
					'add this field to the assignment params
					MyBase.AssignmentParams.Item("@param_Stock") = Value
				End If
			Else
				Throw New NoCurrentPhysicalInventoryDetailException()
			End If
		End Set
	End Property

#End Region

#Region " LocationID1 "


	''' <summary>
	''' LocationID1 is likewise used verbatim as column, dirty field and parameter name.
	''' </summary>
	Public Property LocationID1() As Integer
		Get
			If MyBase.IsAffected = False Then
				Return m_LocationID1
			Else
				Throw New NoCurrentPhysicalInventoryDetailException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If MyBase.IsAffected = False Then
				'raise the exception if the sql expression is found for this field
				If MyBase.ExpressionParams.ContainsKey("@param_LocationID1") = True Then
					Throw New ExpressionFoundException("LocationID1")
				Else
					m_LocationID1 = Value
					'add this field name to the dirty fields
					MyBase.DirtyFields.Item("LocationID1") = "LocationID1"
					'add this field to the assignment params
					MyBase.AssignmentParams.Item("@param_LocationID1") = Value
				End If
			Else
				Throw New NoCurrentPhysicalInventoryDetailException()
			End If
		End Set
	End Property

#End Region

#End Region

#End Region

#Region " Constructors "

	''' <summary>
	''' Table is set only after the base constructor has returned.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		MyBase.Table = "PhysicalInventoryDetail"
	End Sub

	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		MyBase.Table = "PhysicalInventoryDetail"
	End Sub

#End Region

#Region " Methods "

	''' <summary>
	''' Loads the current reader row into the members without going through the setters. Nothing
	''' is marked dirty, and IsAffected and ExpressionParams are not consulted. A NULL column
	''' leaves its member unchanged, and a missing column name makes GetOrdinal fail partway
	''' through.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNo")) Then
				m_ReferenceNo = CInt(Reader.GetValue(Reader.GetOrdinal("ReferenceNo")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
				' CInt rounds a non-integral value to the nearest even number, so 2.5 becomes
				' 2 and 3.5 becomes 4. A value outside the Integer range throws
				' OverflowException.
				m_ProductCode = CInt(Reader.GetValue(Reader.GetOrdinal("ProductCode")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ProductName")) Then
				m_ProductName = CStr(Reader.GetValue(Reader.GetOrdinal("ProductName")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("BatchCode")) Then
				m_BatchCode = CInt(Reader.GetValue(Reader.GetOrdinal("BatchCode")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("BatchDescription")) Then
				m_BatchDescription = CStr(Reader.GetValue(Reader.GetOrdinal("BatchDescription")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryDate")) Then
				m_ExpiryDate = CDate(Reader.GetValue(Reader.GetOrdinal("ExpiryDate")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SaleUnit")) Then
				' SaleUnit is converted with CInt and follows the same rounding and overflow
				' rules as ProductCode.
				m_SaleUnit = CInt(Reader.GetValue(Reader.GetOrdinal("SaleUnit")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SaePrice")) Then
				' CDbl of a decimal column keeps only about 15 to 17 significant digits. A
				' price stored with more digits comes back rounded.
				m_SaePrice = CDbl(Reader.GetValue(Reader.GetOrdinal("SaePrice")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then
				m_MRP = CDbl(Reader.GetValue(Reader.GetOrdinal("MRP")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Stock")) Then
				m_Stock = CDbl(Reader.GetValue(Reader.GetOrdinal("Stock")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("LocationID1")) Then
				m_LocationID1 = CInt(Reader.GetValue(Reader.GetOrdinal("LocationID1")))
			End If
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

#End Region

End Class
