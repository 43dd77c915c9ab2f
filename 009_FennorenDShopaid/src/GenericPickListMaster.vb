<Serializable()> _
Public MustInherit Class GenericPickListMaster
	Inherits GenericWrapper


#Region "Field Declarations"
	' Fields
	Private m_LocationId As Integer
	Private m_PLNumber As Integer
	Private m_PLDate As Date
	Private m_PLTime As Date
	''' <summary>
	''' String members stay Nothing until they are set or loaded from a non-NULL column, so callers
	''' must allow for Nothing as well as an empty string.
	''' </summary>
	Private m_UserName As String
	Private m_SalesItems As Integer
	Private m_SalesQuantity As Double
	Private m_SalesGross As Double
	Private m_SalesTax As Double
	Private m_SalesAmount As Double
	Private m_ReturnItems As Integer
	Private m_ReturnQuantity As Double
	Private m_ReturnGross As Double
	Private m_ReturnTax As Double
	Private m_ReturnAmount As Double
	Private m_FreeQty As Integer
	Private m_TotalBills As Integer
	Private m_TotalItems As Integer
	Private m_TotalQuantity As Double
	Private m_TotalGross As Double
	Private m_TotalTax As Double
	Private m_TotalAmount As Double
	Private m_DeliveryDate As Date
	Private m_DeliverySalesRep As Integer
	Private m_IssuedSalesRep As Integer
	Private m_VerifiedBy As String
	Private m_NoOfPrintOuts As Integer
	Private m_LastCopyUser As String
	Private m_PickListRemarks As String
	Private m_BillcancelledRemarks As String
	Private m_BillModifiedRemarks As String
	''' <summary>
	''' Transactionvalidity and LocAssign are Byte and can hold only 0 to 255. The loader converts
	''' them with CByte, which throws outside that range.
	''' </summary>
	Private m_Transactionvalidity As Byte
	Private m_GroupPLNumber As Integer
	Private m_PrintCount As Integer
	Private m_LocAssign As Byte
	Private m_Bills As String
#End Region

#Region "Property Declarations"
	' Properties

	'''<summary>Holds the value of LocationId field.</summary>
	'''<remarks>This is a mapping of the database column LocationId of type int(11).</remarks>
	Public Property LocationId() As Integer
		Get
			' Reads are refused as well as writes. Once IsAffected is True, every getter and
			' setter in this class throws NoCurrentPickListMasterException, so no value can be
			' read back from a record in that state.
			If IsAffected = False Then 
				Return m_LocationId
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Get
		Set(ByVal Value As Integer)
			If IsAffected = False Then
				' The ExpressionParams check runs before any state changes, so a refused
				' assignment leaves m_LocationId, DirtyFields and AssignmentParams exactly as they
				' were. A column with an entry in ExpressionParams cannot also take a plain value.
				' Every setter below follows the same rule for its own "@param_" key.
				If ExpressionParams.ContainsKey("@param_LocationId") = True Then Throw New ExpressionFoundException("LocationId")
				m_LocationId = Value
				' DirtyFields is keyed by column name, so setting a column twice lists it only
				' once. Assigning the value the column already holds still marks it dirty, because
				' no comparison is made.
				DirtyFields.Item("LocationId") = "LocationId"
				' AssignmentParams keeps only the latest value per key. For example, setting
				' SalesTax to 10 and then to 12 leaves one DirtyFields entry, "SalesTax", and
				' "@param_SalesTax" = 12. This key must be spelled the same as the one checked in
				' ExpressionParams above, or both checks stop matching.
				AssignmentParams.Item("@param_LocationId") = Value
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Set
	End Property

	'''<summary>Holds the value of PLNumber field.</summary>
	'''<remarks>This is a mapping of the database column PLNumber of type int(11).</remarks>
	Public Property PLNumber() As Integer
		Get
			If IsAffected = False Then 
				Return m_PLNumber
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Get
		Set(ByVal Value As Integer)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_PLNumber") = True Then Throw New ExpressionFoundException("PLNumber")
				m_PLNumber = Value
				DirtyFields.Item("PLNumber") = "PLNumber"
				AssignmentParams.Item("@param_PLNumber") = Value
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Set
	End Property

	'''<summary>Holds the value of PLDate field.</summary>
	'''<remarks>This is a mapping of the database column PLDate of type datetime.</remarks>
	Public Property PLDate() As Date
		Get
			If IsAffected = False Then 
				Return m_PLDate
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Get
		Set(ByVal Value As Date)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_PLDate") = True Then Throw New ExpressionFoundException("PLDate")
				' Any Date is accepted, including Date.MinValue. The value is stored without any
				' check against the range of the datetime column.
				m_PLDate = Value
				DirtyFields.Item("PLDate") = "PLDate"
				AssignmentParams.Item("@param_PLDate") = Value
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Set
	End Property

	'''<summary>Holds the value of PLTime field.</summary>
	'''<remarks>This is a mapping of the database column PLTime of type datetime.</remarks>
	Public Property PLTime() As Date
		Get
			If IsAffected = False Then 
				Return m_PLTime
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Get
		Set(ByVal Value As Date)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_PLTime") = True Then Throw New ExpressionFoundException("PLTime")
				' PLTime is a full Date, like PLDate, and is stored and marked dirty separately.
				' Setting one never changes the other.
				m_PLTime = Value
				DirtyFields.Item("PLTime") = "PLTime"
				AssignmentParams.Item("@param_PLTime") = Value
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Set
	End Property

	'''<summary>Holds the value of UserName field.</summary>
	'''<remarks>This is a mapping of the database column UserName of type varchar(50).</remarks>
	Public Property UserName() As String
		Get
			If IsAffected = False Then 
				Return m_UserName
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Get
		Set(ByVal Value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_UserName") = True Then Throw New ExpressionFoundException("UserName")
				' Nothing is accepted and stored as is, in both the member and AssignmentParams.
				' The varchar(50) length is not checked here.
				m_UserName = Value
				DirtyFields.Item("UserName") = "UserName"
				AssignmentParams.Item("@param_UserName") = Value
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Set
	End Property

	'''<summary>Holds the value of SalesItems field.</summary>
	'''<remarks>This is a mapping of the database column SalesItems of type int(11).</remarks>
	Public Property SalesItems() As Integer
		Get
			If IsAffected = False Then 
				Return m_SalesItems
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Get
		Set(ByVal Value As Integer)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_SalesItems") = True Then Throw New ExpressionFoundException("SalesItems")
				m_SalesItems = Value
				DirtyFields.Item("SalesItems") = "SalesItems"
				AssignmentParams.Item("@param_SalesItems") = Value
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Set
	End Property

	'''<summary>Holds the value of SalesQuantity field.</summary>
	'''<remarks>This is a mapping of the database column SalesQuantity of type float.</remarks>
	Public Property SalesQuantity() As Double
		Get
			If IsAffected = False Then 
				Return m_SalesQuantity
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_SalesQuantity") = True Then Throw New ExpressionFoundException("SalesQuantity")
				' The value is kept as a Double to match the float column, and no rounding is
				' applied here. Totals such as TotalQuantity are set independently and are never
				' recomputed from the sales and return figures by this class.
				m_SalesQuantity = Value
				DirtyFields.Item("SalesQuantity") = "SalesQuantity"
				AssignmentParams.Item("@param_SalesQuantity") = Value
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Set
	End Property

	'''<summary>Holds the value of SalesGross field.</summary>
	'''<remarks>This is a mapping of the database column SalesGross of type float.</remarks>
	Public Property SalesGross() As Double
		Get
			If IsAffected = False Then 
				Return m_SalesGross
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_SalesGross") = True Then Throw New ExpressionFoundException("SalesGross")
				m_SalesGross = Value
				DirtyFields.Item("SalesGross") = "SalesGross"
				AssignmentParams.Item("@param_SalesGross") = Value
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Set
	End Property

	'''<summary>Holds the value of SalesTax field.</summary>
	'''<remarks>This is a mapping of the database column SalesTax of type float.</remarks>
	Public Property SalesTax() As Double
		Get
			If IsAffected = False Then 
				Return m_SalesTax
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_SalesTax") = True Then Throw New ExpressionFoundException("SalesTax")
				m_SalesTax = Value
				DirtyFields.Item("SalesTax") = "SalesTax"
				AssignmentParams.Item("@param_SalesTax") = Value
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Set
	End Property

	'''<summary>Holds the value of SalesAmount field.</summary>
	'''<remarks>This is a mapping of the database column SalesAmount of type float.</remarks>
	Public Property SalesAmount() As Double
		Get
			If IsAffected = False Then 
				Return m_SalesAmount
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_SalesAmount") = True Then Throw New ExpressionFoundException("SalesAmount")
				m_SalesAmount = Value
				DirtyFields.Item("SalesAmount") = "SalesAmount"
				AssignmentParams.Item("@param_SalesAmount") = Value
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Set
	End Property

	'''<summary>Holds the value of ReturnItems field.</summary>
	'''<remarks>This is a mapping of the database column ReturnItems of type int(11).</remarks>
	Public Property ReturnItems() As Integer
		Get
			If IsAffected = False Then 
				Return m_ReturnItems
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Get
		Set(ByVal Value As Integer)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ReturnItems") = True Then Throw New ExpressionFoundException("ReturnItems")
				m_ReturnItems = Value
				DirtyFields.Item("ReturnItems") = "ReturnItems"
				AssignmentParams.Item("@param_ReturnItems") = Value
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Set
	End Property

	'''<summary>Holds the value of ReturnQuantity field.</summary>
	'''<remarks>This is a mapping of the database column ReturnQuantity of type float.</remarks>
	Public Property ReturnQuantity() As Double
		Get
			If IsAffected = False Then 
				Return m_ReturnQuantity
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ReturnQuantity") = True Then Throw New ExpressionFoundException("ReturnQuantity")
				m_ReturnQuantity = Value
				DirtyFields.Item("ReturnQuantity") = "ReturnQuantity"
				AssignmentParams.Item("@param_ReturnQuantity") = Value
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Set
	End Property

	'''<summary>Holds the value of ReturnGross field.</summary>
	'''<remarks>This is a mapping of the database column ReturnGross of type float.</remarks>
	Public Property ReturnGross() As Double
		Get
			If IsAffected = False Then 
				Return m_ReturnGross
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ReturnGross") = True Then Throw New ExpressionFoundException("ReturnGross")
				m_ReturnGross = Value
				DirtyFields.Item("ReturnGross") = "ReturnGross"
				AssignmentParams.Item("@param_ReturnGross") = Value
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Set
	End Property

	'''<summary>Holds the value of ReturnTax field.</summary>
	'''<remarks>This is a mapping of the database column ReturnTax of type float.</remarks>
	Public Property ReturnTax() As Double
		Get
			If IsAffected = False Then 
				Return m_ReturnTax
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ReturnTax") = True Then Throw New ExpressionFoundException("ReturnTax")
				m_ReturnTax = Value
				DirtyFields.Item("ReturnTax") = "ReturnTax"
				AssignmentParams.Item("@param_ReturnTax") = Value
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Set
	End Property

	'''<summary>Holds the value of ReturnAmount field.</summary>
	'''<remarks>This is a mapping of the database column ReturnAmount of type float.</remarks>
	Public Property ReturnAmount() As Double
		Get
			If IsAffected = False Then 
				Return m_ReturnAmount
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ReturnAmount") = True Then Throw New ExpressionFoundException("ReturnAmount")
				m_ReturnAmount = Value
				DirtyFields.Item("ReturnAmount") = "ReturnAmount"
				AssignmentParams.Item("@param_ReturnAmount") = Value
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Set
	End Property

	'''<summary>Holds the value of FreeQty field.</summary>
	'''<remarks>This is a mapping of the database column FreeQty of type int(11).</remarks>
	Public Property FreeQty() As Integer
		Get
			If IsAffected = False Then 
				Return m_FreeQty
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Get
		Set(ByVal Value As Integer)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_FreeQty") = True Then Throw New ExpressionFoundException("FreeQty")
				m_FreeQty = Value
				DirtyFields.Item("FreeQty") = "FreeQty"
				AssignmentParams.Item("@param_FreeQty") = Value
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Set
	End Property

	'''<summary>Holds the value of TotalBills field.</summary>
	'''<remarks>This is a mapping of the database column TotalBills of type int(11).</remarks>
	Public Property TotalBills() As Integer
		Get
			If IsAffected = False Then 
				Return m_TotalBills
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Get
		Set(ByVal Value As Integer)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_TotalBills") = True Then Throw New ExpressionFoundException("TotalBills")
				m_TotalBills = Value
				DirtyFields.Item("TotalBills") = "TotalBills"
				AssignmentParams.Item("@param_TotalBills") = Value
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Set
	End Property

	'''<summary>Holds the value of TotalItems field.</summary>
	'''<remarks>This is a mapping of the database column TotalItems of type int(11).</remarks>
	Public Property TotalItems() As Integer
		Get
			If IsAffected = False Then 
				Return m_TotalItems
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Get
		Set(ByVal Value As Integer)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_TotalItems") = True Then Throw New ExpressionFoundException("TotalItems")
				m_TotalItems = Value
				DirtyFields.Item("TotalItems") = "TotalItems"
				AssignmentParams.Item("@param_TotalItems") = Value
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Set
	End Property

	'''<summary>Holds the value of TotalQuantity field.</summary>
	'''<remarks>This is a mapping of the database column TotalQuantity of type float.</remarks>
	Public Property TotalQuantity() As Double
		Get
			If IsAffected = False Then 
				Return m_TotalQuantity
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_TotalQuantity") = True Then Throw New ExpressionFoundException("TotalQuantity")
				m_TotalQuantity = Value
				DirtyFields.Item("TotalQuantity") = "TotalQuantity"
				AssignmentParams.Item("@param_TotalQuantity") = Value
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Set
	End Property

	'''<summary>Holds the value of TotalGross field.</summary>
	'''<remarks>This is a mapping of the database column TotalGross of type float.</remarks>
	Public Property TotalGross() As Double
		Get
			If IsAffected = False Then 
				Return m_TotalGross
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_TotalGross") = True Then Throw New ExpressionFoundException("TotalGross")
				m_TotalGross = Value
				DirtyFields.Item("TotalGross") = "TotalGross"
				AssignmentParams.Item("@param_TotalGross") = Value
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Set
	End Property

	'''<summary>Holds the value of TotalTax field.</summary>
	'''<remarks>This is a mapping of the database column TotalTax of type float.</remarks>
	Public Property TotalTax() As Double
		Get
			If IsAffected = False Then 
				Return m_TotalTax
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_TotalTax") = True Then Throw New ExpressionFoundException("TotalTax")
				m_TotalTax = Value
				DirtyFields.Item("TotalTax") = "TotalTax"
				AssignmentParams.Item("@param_TotalTax") = Value
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Set
	End Property

	'''<summary>Holds the value of TotalAmount field.</summary>
	'''<remarks>This is a mapping of the database column TotalAmount of type float.</remarks>
	Public Property TotalAmount() As Double
		Get
			If IsAffected = False Then 
				Return m_TotalAmount
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_TotalAmount") = True Then Throw New ExpressionFoundException("TotalAmount")
				' TotalAmount is not derived from SalesAmount and ReturnAmount here. Whatever
				' value is assigned is what gets stored and sent.
				m_TotalAmount = Value
				DirtyFields.Item("TotalAmount") = "TotalAmount"
				AssignmentParams.Item("@param_TotalAmount") = Value
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Set
	End Property

	'''<summary>Holds the value of DeliveryDate field.</summary>
	'''<remarks>This is a mapping of the database column DeliveryDate of type datetime.</remarks>
	Public Property DeliveryDate() As Date
		Get
			If IsAffected = False Then 
				Return m_DeliveryDate
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Get
		Set(ByVal Value As Date)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_DeliveryDate") = True Then Throw New ExpressionFoundException("DeliveryDate")
				' DeliveryDate follows the same rules as PLDate: any Date is accepted, and it is
				' marked dirty even when unchanged.
				m_DeliveryDate = Value
				DirtyFields.Item("DeliveryDate") = "DeliveryDate"
				AssignmentParams.Item("@param_DeliveryDate") = Value
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Set
	End Property

	'''<summary>Holds the value of DeliverySalesRep field.</summary>
	'''<remarks>This is a mapping of the database column DeliverySalesRep of type int(11).</remarks>
	Public Property DeliverySalesRep() As Integer
		Get
			If IsAffected = False Then 
				Return m_DeliverySalesRep
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Get
		Set(ByVal Value As Integer)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_DeliverySalesRep") = True Then Throw New ExpressionFoundException("DeliverySalesRep")
				m_DeliverySalesRep = Value
				DirtyFields.Item("DeliverySalesRep") = "DeliverySalesRep"
				AssignmentParams.Item("@param_DeliverySalesRep") = Value
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Set
	End Property

	'''<summary>Holds the value of IssuedSalesRep field.</summary>
	'''<remarks>This is a mapping of the database column IssuedSalesRep of type int(11).</remarks>
	Public Property IssuedSalesRep() As Integer
		Get
			If IsAffected = False Then 
				Return m_IssuedSalesRep
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Get
		Set(ByVal Value As Integer)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_IssuedSalesRep") = True Then Throw New ExpressionFoundException("IssuedSalesRep")
				m_IssuedSalesRep = Value
				DirtyFields.Item("IssuedSalesRep") = "IssuedSalesRep"
				AssignmentParams.Item("@param_IssuedSalesRep") = Value
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Set
	End Property

	'''<summary>Holds the value of VerifiedBy field.</summary>
	'''<remarks>This is a mapping of the database column VerifiedBy of type varchar(50).</remarks>
	Public Property VerifiedBy() As String
		Get
			If IsAffected = False Then 
				Return m_VerifiedBy
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Get
		Set(ByVal Value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_VerifiedBy") = True Then Throw New ExpressionFoundException("VerifiedBy")
				' Nothing is accepted here as well, and the varchar(50) length is not checked.
				m_VerifiedBy = Value
				DirtyFields.Item("VerifiedBy") = "VerifiedBy"
				AssignmentParams.Item("@param_VerifiedBy") = Value
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Set
	End Property

	'''<summary>Holds the value of NoOfPrintOuts field.</summary>
	'''<remarks>This is a mapping of the database column NoOfPrintOuts of type int(11).</remarks>
	Public Property NoOfPrintOuts() As Integer
		Get
			If IsAffected = False Then 
				Return m_NoOfPrintOuts
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Get
		Set(ByVal Value As Integer)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_NoOfPrintOuts") = True Then Throw New ExpressionFoundException("NoOfPrintOuts")
				m_NoOfPrintOuts = Value
				DirtyFields.Item("NoOfPrintOuts") = "NoOfPrintOuts"
				AssignmentParams.Item("@param_NoOfPrintOuts") = Value
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Set
	End Property

	'''<summary>Holds the value of LastCopyUser field.</summary>
	'''<remarks>This is a mapping of the database column LastCopyUser of type varchar(50).</remarks>
	Public Property LastCopyUser() As String
		Get
			If IsAffected = False Then 
				Return m_LastCopyUser
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Get
		Set(ByVal Value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_LastCopyUser") = True Then Throw New ExpressionFoundException("LastCopyUser")
				m_LastCopyUser = Value
				DirtyFields.Item("LastCopyUser") = "LastCopyUser"
				AssignmentParams.Item("@param_LastCopyUser") = Value
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Set
	End Property

	'''<summary>Holds the value of PickListRemarks field.</summary>
	'''<remarks>This is a mapping of the database column PickListRemarks of type text.</remarks>
	Public Property PickListRemarks() As String
		Get
			If IsAffected = False Then 
				Return m_PickListRemarks
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Get
		Set(ByVal Value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_PickListRemarks") = True Then Throw New ExpressionFoundException("PickListRemarks")
				' The text column has no length rule in this setter. Any String, including
				' Nothing, is stored and marked dirty.
				m_PickListRemarks = Value
				DirtyFields.Item("PickListRemarks") = "PickListRemarks"
				AssignmentParams.Item("@param_PickListRemarks") = Value
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Set
	End Property

	'''<summary>Holds the value of BillcancelledRemarks field.</summary>
	'''<remarks>This is a mapping of the database column BillcancelledRemarks of type text.</remarks>
	Public Property BillcancelledRemarks() As String
		Get
			If IsAffected = False Then 
				Return m_BillcancelledRemarks
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Get
		Set(ByVal Value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_BillcancelledRemarks") = True Then Throw New ExpressionFoundException("BillcancelledRemarks")
				m_BillcancelledRemarks = Value
				DirtyFields.Item("BillcancelledRemarks") = "BillcancelledRemarks"
				AssignmentParams.Item("@param_BillcancelledRemarks") = Value
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Set
	End Property

	'''<summary>Holds the value of BillModifiedRemarks field.</summary>
	'''<remarks>This is a mapping of the database column BillModifiedRemarks of type text.</remarks>
	Public Property BillModifiedRemarks() As String
		Get
			If IsAffected = False Then 
				Return m_BillModifiedRemarks
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Get
		Set(ByVal Value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_BillModifiedRemarks") = True Then Throw New ExpressionFoundException("BillModifiedRemarks")
				m_BillModifiedRemarks = Value
				DirtyFields.Item("BillModifiedRemarks") = "BillModifiedRemarks"
				AssignmentParams.Item("@param_BillModifiedRemarks") = Value
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Set
	End Property

	'''<summary>Holds the value of Transactionvalidity field.</summary>
	'''<remarks>This is a mapping of the database column Transactionvalidity of type tinyint(1).</remarks>
	Public Property Transactionvalidity() As Byte
		Get
			If IsAffected = False Then 
				Return m_Transactionvalidity
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Get
		Set(ByVal Value As Byte)
			' The Byte parameter already limits callers to 0 to 255. Wider values have to be
			' converted before they reach this setter.
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Transactionvalidity") = True Then Throw New ExpressionFoundException("Transactionvalidity")
				m_Transactionvalidity = Value
				DirtyFields.Item("Transactionvalidity") = "Transactionvalidity"
				AssignmentParams.Item("@param_Transactionvalidity") = Value
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Set
	End Property

	'''<summary>Holds the value of GroupPLNumber field.</summary>
	'''<remarks>This is a mapping of the database column GroupPLNumber of type int(11).</remarks>
	Public Property GroupPLNumber() As Integer
		Get
			If IsAffected = False Then 
				Return m_GroupPLNumber
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Get
		Set(ByVal Value As Integer)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_GroupPLNumber") = True Then Throw New ExpressionFoundException("GroupPLNumber")
				m_GroupPLNumber = Value
				DirtyFields.Item("GroupPLNumber") = "GroupPLNumber"
				AssignmentParams.Item("@param_GroupPLNumber") = Value
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Set
	End Property

	'''<summary>Holds the value of PrintCount field.</summary>
	'''<remarks>This is a mapping of the database column PrintCount of type int(11).</remarks>
	Public Property PrintCount() As Integer
		Get
			If IsAffected = False Then 
				Return m_PrintCount
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Get
		Set(ByVal Value As Integer)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_PrintCount") = True Then Throw New ExpressionFoundException("PrintCount")
				m_PrintCount = Value
				DirtyFields.Item("PrintCount") = "PrintCount"
				AssignmentParams.Item("@param_PrintCount") = Value
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Set
	End Property

	'''<summary>Holds the value of LocAssign field.</summary>
	'''<remarks>This is a mapping of the database column LocAssign of type tinyint(4).</remarks>
	Public Property LocAssign() As Byte
		Get
			If IsAffected = False Then 
				Return m_LocAssign
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Get
		Set(ByVal Value As Byte)
			' As with Transactionvalidity, only 0 to 255 fit, although the loader may meet values
			' outside that range in the column.
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_LocAssign") = True Then Throw New ExpressionFoundException("LocAssign")
				m_LocAssign = Value
				DirtyFields.Item("LocAssign") = "LocAssign"
				AssignmentParams.Item("@param_LocAssign") = Value
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Set
	End Property

	'''<summary>Holds the value of Bills field.</summary>
	'''<remarks>This is a mapping of the database column Bills of type text.</remarks>
	Public Property Bills() As String
		Get
			If IsAffected = False Then 
				Return m_Bills
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Get
		Set(ByVal Value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Bills") = True Then Throw New ExpressionFoundException("Bills")
				' Bills is held as one String from a text column. The setter stores it whole
				' without inspecting its contents.
				m_Bills = Value
				DirtyFields.Item("Bills") = "Bills"
				AssignmentParams.Item("@param_Bills") = Value
			Else
				Throw New NoCurrentPickListMasterException
			End If
		End Set
	End Property

#End Region

#Region "Constructors"
	' Constructors
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
        ' VB runs MyBase.New before any other statement. Table is therefore set to
        ' "PickListMaster" only after the base constructor returns, and nothing the base
        ' constructor does can see this table name from this class.
        Me.Table = "PickListMaster"
	End Sub

	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Condition, Transaction and IsLockRequired pass through unchanged to the base
        ' constructor. As in the other constructor, Table is assigned only after that call has
        ' finished.
        Me.Table = "PickListMaster"

	End Sub
#End Region

#Region "Protected Methods"
	' This method will take  the current row from
	' the Data Reader and copies the value of each field into the class member-level variable.

	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
	' Reader must already be positioned on a row by a successful Read. Every column named below
	' must be in the result set. If one is missing, GetOrdinal throws partway through, and the
	' members read before it are already overwritten while the rest keep their old values.
	Try
		' Values are copied straight into the members. This skips the IsAffected and
		' ExpressionParams checks and leaves DirtyFields and AssignmentParams untouched, so a load
		' is never reported as a change. A NULL column is skipped, and the member keeps what it
		' held before: on a fresh instance that is 0, Nothing or Date.MinValue.
		If Not Reader.IsDBNull(Reader.GetOrdinal("LocationId")) Then 
			m_LocationId = CInt(Reader.GetValue(Reader.GetOrdinal("LocationId")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("PLNumber")) Then 
			m_PLNumber = CInt(Reader.GetValue(Reader.GetOrdinal("PLNumber")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("PLDate")) Then 
			' The stored value is converted with CDate. A NULL PLDate leaves the previous value in
			' place instead of clearing it.
			m_PLDate = CDate(Reader.GetValue(Reader.GetOrdinal("PLDate")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("PLTime")) Then 
			m_PLTime = CDate(Reader.GetValue(Reader.GetOrdinal("PLTime")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then 
			' CStr of a non-NULL value gives the stored string. An empty string in the column is
			' loaded as empty, not as Nothing.
			m_UserName = CStr(Reader.GetValue(Reader.GetOrdinal("UserName")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("SalesItems")) Then 
			m_SalesItems = CInt(Reader.GetValue(Reader.GetOrdinal("SalesItems")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("SalesQuantity")) Then 
			' Float columns arrive as numeric values and pass through CDbl. A NULL leaves the
			' previous amount in place, not 0, when the instance is reused.
			m_SalesQuantity = CDbl(Reader.GetValue(Reader.GetOrdinal("SalesQuantity")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("SalesGross")) Then 
			m_SalesGross = CDbl(Reader.GetValue(Reader.GetOrdinal("SalesGross")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("SalesTax")) Then 
			m_SalesTax = CDbl(Reader.GetValue(Reader.GetOrdinal("SalesTax")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("SalesAmount")) Then 
			m_SalesAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("SalesAmount")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnItems")) Then 
			m_ReturnItems = CInt(Reader.GetValue(Reader.GetOrdinal("ReturnItems")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnQuantity")) Then 
			m_ReturnQuantity = CDbl(Reader.GetValue(Reader.GetOrdinal("ReturnQuantity")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnGross")) Then 
			m_ReturnGross = CDbl(Reader.GetValue(Reader.GetOrdinal("ReturnGross")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnTax")) Then 
			m_ReturnTax = CDbl(Reader.GetValue(Reader.GetOrdinal("ReturnTax")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnAmount")) Then 
			m_ReturnAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("ReturnAmount")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) Then 
			m_FreeQty = CInt(Reader.GetValue(Reader.GetOrdinal("FreeQty")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("TotalBills")) Then 
			m_TotalBills = CInt(Reader.GetValue(Reader.GetOrdinal("TotalBills")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("TotalItems")) Then 
			m_TotalItems = CInt(Reader.GetValue(Reader.GetOrdinal("TotalItems")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("TotalQuantity")) Then 
			m_TotalQuantity = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalQuantity")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("TotalGross")) Then 
			m_TotalGross = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalGross")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("TotalTax")) Then 
			m_TotalTax = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalTax")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("TotalAmount")) Then 
			m_TotalAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalAmount")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("DeliveryDate")) Then 
			m_DeliveryDate = CDate(Reader.GetValue(Reader.GetOrdinal("DeliveryDate")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("DeliverySalesRep")) Then 
			m_DeliverySalesRep = CInt(Reader.GetValue(Reader.GetOrdinal("DeliverySalesRep")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("IssuedSalesRep")) Then 
			m_IssuedSalesRep = CInt(Reader.GetValue(Reader.GetOrdinal("IssuedSalesRep")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("VerifiedBy")) Then 
			m_VerifiedBy = CStr(Reader.GetValue(Reader.GetOrdinal("VerifiedBy")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("NoOfPrintOuts")) Then 
			' NoOfPrintOuts and PrintCount are loaded independently. The class keeps no rule that
			' ties one to the other.
			m_NoOfPrintOuts = CInt(Reader.GetValue(Reader.GetOrdinal("NoOfPrintOuts")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("LastCopyUser")) Then 
			m_LastCopyUser = CStr(Reader.GetValue(Reader.GetOrdinal("LastCopyUser")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("PickListRemarks")) Then 
			m_PickListRemarks = CStr(Reader.GetValue(Reader.GetOrdinal("PickListRemarks")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("BillcancelledRemarks")) Then 
			m_BillcancelledRemarks = CStr(Reader.GetValue(Reader.GetOrdinal("BillcancelledRemarks")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("BillModifiedRemarks")) Then 
			m_BillModifiedRemarks = CStr(Reader.GetValue(Reader.GetOrdinal("BillModifiedRemarks")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("Transactionvalidity")) Then 
			' CByte accepts only 0 to 255. A negative or larger stored value throws
			' OverflowException, and the columns after this one are not read.
			m_Transactionvalidity = CByte(Reader.GetValue(Reader.GetOrdinal("Transactionvalidity")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("GroupPLNumber")) Then 
			m_GroupPLNumber = CInt(Reader.GetValue(Reader.GetOrdinal("GroupPLNumber")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("PrintCount")) Then 
			m_PrintCount = CInt(Reader.GetValue(Reader.GetOrdinal("PrintCount")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("LocAssign")) Then 
			' The same CByte range applies here. A tinyint column can hold negative values, which
			' throw OverflowException on conversion and stop the load at this column.
			m_LocAssign = CByte(Reader.GetValue(Reader.GetOrdinal("LocAssign")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("Bills")) Then 
			m_Bills = CStr(Reader.GetValue(Reader.GetOrdinal("Bills")))
		End If
		Catch innerException As Exception
			Throw innerException
		End Try
	End Sub

#End Region

End Class
