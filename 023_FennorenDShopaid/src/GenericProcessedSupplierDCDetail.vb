Imports System.Data

#Region " GenericProcessedSupplierDCDetail Class "
''' <summary>
''' Base layer for one row of the ProcessedSupplierDCDetail table. Each column has a private field
''' and a property. Setting a property records the column in DirtyFields and its new value in
''' AssignmentParams, and SetFieldValuesToFieldMembers fills the fields from a data reader. The
''' class is MustInherit, so it is only reached through a derived class, and every field type here
''' must stay serializable because of the attribute.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericProcessedSupplierDCDetail
	Inherits Fennoren.GenericWrapper
	'Universal Class for Table ProcessedSupplierDCDetail
	'This class should not be inherited by any class other than the wrapper class ProcessedSupplierDCDetail (which is in WrapperProcessedSupplierDCDetail.vb file)	

#Region "Fields"

#Region "Private Member Variables"

	'Field Member variables
	Private m_ID	As Integer
	''' <summary>
	''' Each field matches a column of the same name, without the "m_" prefix. These names must
	''' agree with the strings passed to GetOrdinal below, or loading fails with the missing-field
	''' message.
	''' </summary>
	Private m_DCNumber	As Integer
	Private m_DCDate	As Date
	''' <summary>
	''' Declared Date, like DCDate. The reader value must be convertible to Date, and a NULL leaves
	''' #1/1/0001#.
	''' </summary>
	Private m_DCTime	As Date
	Private m_GrnNumber	As Integer
	Private m_GrnDate	As Date
	Private m_SupplierCode	As String
	Private m_ProductCode	As Integer
	Private m_Quantity	As Double
	Private m_BatchCode	As Integer
	Private m_BatchDescription	As String
	Private m_PurchaseUnit	As Integer
	Private m_PurchasePrice	As Double
	Private m_PurchaseTaxcode	As Integer
	Private m_SaleUnit	As Integer
	Private m_SalePrice	As Double
	Private m_SaleTaxcode	As Integer
	Private m_MRP	As Double
	Private m_ReferenceNumber	As String
	Private m_ProdDis	As Double
	Private m_FreeQty	As Double
	Private m_SeriesName	As String
	Private m_SeriesTransID	As Integer
	Private m_DiscountAmt	As Double
	Private m_InvoiceSeriesName	As String
	''' <summary>
	''' Declared as Byte, so this column only holds 0 to 255 here, unlike SeriesTransID, which is
	''' Integer.
	''' </summary>
	Private m_InvoiceSeriesTransID	As Byte
	''' <summary>
	''' Stays False until a non-NULL IsStatisticsUpdated value is loaded or assigned.
	''' </summary>
	Private m_IsStatisticsUpdated	As Boolean
	Private m_TotalAmount	As Double
	Private m_TotalTax	As Double
	Private m_TransNo	As String
	Private m_RefNumber	As String
	Private m_RefDate	As Date
	Private m_ExiseDuty	As Double	
	#End Region
	
#Region "FieldAccessorProperties"

	'Access to columns in the current object based on current transaction.

	Public Property ID() As Integer
		Get
			' Reading any column throws while IsAffected is True, even though the field still
			' holds its last value. The getters therefore cannot be used to inspect an object in
			' that state.
			If Not IsAffected Then
				Return m_ID
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Get
		Set(ByVal Value As Integer)
			' The checks run in a fixed order. First IsAffected must be False. Then the column
			' must not already hold an SQL expression. Only after both checks does the value reach
			' the field, so a rejected assignment changes neither the field nor DirtyFields nor
			' AssignmentParams.
			If Not IsAffected Then
				' The key is "@param_" followed by the property name. It must be spelled exactly
				' as in ExpressionParams and AssignmentParams, or this check stops matching and a
				' column could get both a plain value and an expression.
				If ExpressionParams.ContainsKey("@param_ID") Then
					'The current column is involved in an SQL expression assignment while being directly assigned. This ambiguity is undesirable.
					Throw New Fennoren.ExpressionFoundException("ID")
				Else
					' These three steps belong together. Writing m_ID without the two entries
					' below would change the object in memory but leave the column out of what is
					' recorded for saving.
					m_ID = Value
					' DirtyFields is written through its indexer, so setting the same column twice
					' leaves one entry, not two. Assigning the value the column already holds
					' still marks it dirty, because no comparison is made.
					DirtyFields.Item("ID") = "ID"
					' The last assignment wins. For example, setting Quantity to 12.5 and then 15
					' leaves m_Quantity at 15, one "Quantity" entry in DirtyFields, and 15 under
					' "@param_Quantity".
					AssignmentParams("@param_ID") = Value
				End If
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Set
	End Property

	Public Property DCNumber() As Integer
		Get
			If Not IsAffected Then
				Return m_DCNumber
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_DCNumber") Then
					'The current column is involved in an SQL expression assignment while being directly assigned. This ambiguity is undesirable.
					Throw New Fennoren.ExpressionFoundException("DCNumber")
				Else
					m_DCNumber = Value
					DirtyFields.Item("DCNumber") = "DCNumber"
					AssignmentParams("@param_DCNumber") = Value
				End If
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Set
	End Property

	Public Property DCDate() As Date
		Get
			If Not IsAffected Then
				Return m_DCDate
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Get
		Set(ByVal Value As Date)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_DCDate") Then
					'The current column is involved in an SQL expression assignment while being directly assigned. This ambiguity is undesirable.
					Throw New Fennoren.ExpressionFoundException("DCDate")
				Else
					m_DCDate = Value
					DirtyFields.Item("DCDate") = "DCDate"
					AssignmentParams("@param_DCDate") = Value
				End If
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Set
	End Property

	Public Property DCTime() As Date
		Get
			If Not IsAffected Then
				Return m_DCTime
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Get
		Set(ByVal Value As Date)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_DCTime") Then
					'The current column is involved in an SQL expression assignment while being directly assigned. This ambiguity is undesirable.
					Throw New Fennoren.ExpressionFoundException("DCTime")
				Else
					m_DCTime = Value
					DirtyFields.Item("DCTime") = "DCTime"
					AssignmentParams("@param_DCTime") = Value
				End If
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Set
	End Property

	Public Property GrnNumber() As Integer
		Get
			If Not IsAffected Then
				Return m_GrnNumber
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_GrnNumber") Then
					'The current column is involved in an SQL expression assignment while being directly assigned. This ambiguity is undesirable.
					Throw New Fennoren.ExpressionFoundException("GrnNumber")
				Else
					m_GrnNumber = Value
					DirtyFields.Item("GrnNumber") = "GrnNumber"
					AssignmentParams("@param_GrnNumber") = Value
				End If
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Set
	End Property

	Public Property GrnDate() As Date
		Get
			If Not IsAffected Then
				Return m_GrnDate
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Get
		Set(ByVal Value As Date)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_GrnDate") Then
					'The current column is involved in an SQL expression assignment while being directly assigned. This ambiguity is undesirable.
					Throw New Fennoren.ExpressionFoundException("GrnDate")
				Else
					m_GrnDate = Value
					DirtyFields.Item("GrnDate") = "GrnDate"
					AssignmentParams("@param_GrnDate") = Value
				End If
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Set
	End Property

	Public Property SupplierCode() As String
		Get
			If Not IsAffected Then
				Return m_SupplierCode
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_SupplierCode") Then
					'The current column is involved in an SQL expression assignment while being directly assigned. This ambiguity is undesirable.
					Throw New Fennoren.ExpressionFoundException("SupplierCode")
				Else
					m_SupplierCode = Value
					DirtyFields.Item("SupplierCode") = "SupplierCode"
					AssignmentParams("@param_SupplierCode") = Value
				End If
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Set
	End Property

	Public Property ProductCode() As Integer
		Get
			If Not IsAffected Then
				Return m_ProductCode
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ProductCode") Then
					'The current column is involved in an SQL expression assignment while being directly assigned. This ambiguity is undesirable.
					Throw New Fennoren.ExpressionFoundException("ProductCode")
				Else
					m_ProductCode = Value
					DirtyFields.Item("ProductCode") = "ProductCode"
					AssignmentParams("@param_ProductCode") = Value
				End If
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Set
	End Property

	Public Property Quantity() As Double
		Get
			If Not IsAffected Then
				Return m_Quantity
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Quantity") Then
					'The current column is involved in an SQL expression assignment while being directly assigned. This ambiguity is undesirable.
					Throw New Fennoren.ExpressionFoundException("Quantity")
				Else
					m_Quantity = Value
					DirtyFields.Item("Quantity") = "Quantity"
					AssignmentParams("@param_Quantity") = Value
				End If
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Set
	End Property

	Public Property BatchCode() As Integer
		Get
			If Not IsAffected Then
				Return m_BatchCode
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_BatchCode") Then
					'The current column is involved in an SQL expression assignment while being directly assigned. This ambiguity is undesirable.
					Throw New Fennoren.ExpressionFoundException("BatchCode")
				Else
					m_BatchCode = Value
					DirtyFields.Item("BatchCode") = "BatchCode"
					AssignmentParams("@param_BatchCode") = Value
				End If
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Set
	End Property

	Public Property BatchDescription() As String
		Get
			If Not IsAffected Then
				Return m_BatchDescription
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_BatchDescription") Then
					'The current column is involved in an SQL expression assignment while being directly assigned. This ambiguity is undesirable.
					Throw New Fennoren.ExpressionFoundException("BatchDescription")
				Else
					m_BatchDescription = Value
					DirtyFields.Item("BatchDescription") = "BatchDescription"
					AssignmentParams("@param_BatchDescription") = Value
				End If
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Set
	End Property

	Public Property PurchaseUnit() As Integer
		Get
			If Not IsAffected Then
				Return m_PurchaseUnit
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_PurchaseUnit") Then
					'The current column is involved in an SQL expression assignment while being directly assigned. This ambiguity is undesirable.
					Throw New Fennoren.ExpressionFoundException("PurchaseUnit")
				Else
					m_PurchaseUnit = Value
					DirtyFields.Item("PurchaseUnit") = "PurchaseUnit"
					AssignmentParams("@param_PurchaseUnit") = Value
				End If
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Set
	End Property

	Public Property PurchasePrice() As Double
		Get
			If Not IsAffected Then
				Return m_PurchasePrice
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_PurchasePrice") Then
					'The current column is involved in an SQL expression assignment while being directly assigned. This ambiguity is undesirable.
					Throw New Fennoren.ExpressionFoundException("PurchasePrice")
				Else
					m_PurchasePrice = Value
					DirtyFields.Item("PurchasePrice") = "PurchasePrice"
					AssignmentParams("@param_PurchasePrice") = Value
				End If
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Set
	End Property

	Public Property PurchaseTaxcode() As Integer
		Get
			If Not IsAffected Then
				Return m_PurchaseTaxcode
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_PurchaseTaxcode") Then
					'The current column is involved in an SQL expression assignment while being directly assigned. This ambiguity is undesirable.
					Throw New Fennoren.ExpressionFoundException("PurchaseTaxcode")
				Else
					m_PurchaseTaxcode = Value
					DirtyFields.Item("PurchaseTaxcode") = "PurchaseTaxcode"
					AssignmentParams("@param_PurchaseTaxcode") = Value
				End If
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Set
	End Property

	Public Property SaleUnit() As Integer
		Get
			If Not IsAffected Then
				Return m_SaleUnit
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_SaleUnit") Then
					'The current column is involved in an SQL expression assignment while being directly assigned. This ambiguity is undesirable.
					Throw New Fennoren.ExpressionFoundException("SaleUnit")
				Else
					m_SaleUnit = Value
					DirtyFields.Item("SaleUnit") = "SaleUnit"
					AssignmentParams("@param_SaleUnit") = Value
				End If
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Set
	End Property

	Public Property SalePrice() As Double
		Get
			If Not IsAffected Then
				Return m_SalePrice
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_SalePrice") Then
					'The current column is involved in an SQL expression assignment while being directly assigned. This ambiguity is undesirable.
					Throw New Fennoren.ExpressionFoundException("SalePrice")
				Else
					m_SalePrice = Value
					DirtyFields.Item("SalePrice") = "SalePrice"
					AssignmentParams("@param_SalePrice") = Value
				End If
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Set
	End Property

	Public Property SaleTaxcode() As Integer
		Get
			If Not IsAffected Then
				Return m_SaleTaxcode
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_SaleTaxcode") Then
					'The current column is involved in an SQL expression assignment while being directly assigned. This ambiguity is undesirable.
					Throw New Fennoren.ExpressionFoundException("SaleTaxcode")
				Else
					m_SaleTaxcode = Value
					DirtyFields.Item("SaleTaxcode") = "SaleTaxcode"
					AssignmentParams("@param_SaleTaxcode") = Value
				End If
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Set
	End Property

	Public Property MRP() As Double
		Get
			If Not IsAffected Then
				Return m_MRP
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_MRP") Then
					'The current column is involved in an SQL expression assignment while being directly assigned. This ambiguity is undesirable.
					Throw New Fennoren.ExpressionFoundException("MRP")
				Else
					m_MRP = Value
					DirtyFields.Item("MRP") = "MRP"
					AssignmentParams("@param_MRP") = Value
				End If
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Set
	End Property

	Public Property ReferenceNumber() As String
		Get
			If Not IsAffected Then
				Return m_ReferenceNumber
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ReferenceNumber") Then
					'The current column is involved in an SQL expression assignment while being directly assigned. This ambiguity is undesirable.
					Throw New Fennoren.ExpressionFoundException("ReferenceNumber")
				Else
					m_ReferenceNumber = Value
					DirtyFields.Item("ReferenceNumber") = "ReferenceNumber"
					AssignmentParams("@param_ReferenceNumber") = Value
				End If
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Set
	End Property

	Public Property ProdDis() As Double
		Get
			If Not IsAffected Then
				Return m_ProdDis
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ProdDis") Then
					'The current column is involved in an SQL expression assignment while being directly assigned. This ambiguity is undesirable.
					Throw New Fennoren.ExpressionFoundException("ProdDis")
				Else
					m_ProdDis = Value
					DirtyFields.Item("ProdDis") = "ProdDis"
					AssignmentParams("@param_ProdDis") = Value
				End If
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Set
	End Property

	Public Property FreeQty() As Double
		Get
			If Not IsAffected Then
				Return m_FreeQty
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_FreeQty") Then
					'The current column is involved in an SQL expression assignment while being directly assigned. This ambiguity is undesirable.
					Throw New Fennoren.ExpressionFoundException("FreeQty")
				Else
					m_FreeQty = Value
					DirtyFields.Item("FreeQty") = "FreeQty"
					AssignmentParams("@param_FreeQty") = Value
				End If
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Set
	End Property

	Public Property SeriesName() As String
		Get
			If Not IsAffected Then
				Return m_SeriesName
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_SeriesName") Then
					'The current column is involved in an SQL expression assignment while being directly assigned. This ambiguity is undesirable.
					Throw New Fennoren.ExpressionFoundException("SeriesName")
				Else
					m_SeriesName = Value
					DirtyFields.Item("SeriesName") = "SeriesName"
					AssignmentParams("@param_SeriesName") = Value
				End If
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Set
	End Property

	Public Property SeriesTransID() As Integer
		Get
			If Not IsAffected Then
				Return m_SeriesTransID
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_SeriesTransID") Then
					'The current column is involved in an SQL expression assignment while being directly assigned. This ambiguity is undesirable.
					Throw New Fennoren.ExpressionFoundException("SeriesTransID")
				Else
					m_SeriesTransID = Value
					DirtyFields.Item("SeriesTransID") = "SeriesTransID"
					AssignmentParams("@param_SeriesTransID") = Value
				End If
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Set
	End Property

	Public Property DiscountAmt() As Double
		Get
			If Not IsAffected Then
				Return m_DiscountAmt
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_DiscountAmt") Then
					'The current column is involved in an SQL expression assignment while being directly assigned. This ambiguity is undesirable.
					Throw New Fennoren.ExpressionFoundException("DiscountAmt")
				Else
					m_DiscountAmt = Value
					DirtyFields.Item("DiscountAmt") = "DiscountAmt"
					AssignmentParams("@param_DiscountAmt") = Value
				End If
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Set
	End Property

	Public Property InvoiceSeriesName() As String
		Get
			If Not IsAffected Then
				Return m_InvoiceSeriesName
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_InvoiceSeriesName") Then
					'The current column is involved in an SQL expression assignment while being directly assigned. This ambiguity is undesirable.
					Throw New Fennoren.ExpressionFoundException("InvoiceSeriesName")
				Else
					m_InvoiceSeriesName = Value
					DirtyFields.Item("InvoiceSeriesName") = "InvoiceSeriesName"
					AssignmentParams("@param_InvoiceSeriesName") = Value
				End If
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Set
	End Property

	''' <summary>
	''' The setter takes a Byte. A caller holding an Integer has to narrow it before the call, and a
	''' value above 255 fails in that conversion before this property runs.
	''' </summary>
	Public Property InvoiceSeriesTransID() As Byte
		Get
			If Not IsAffected Then
				Return m_InvoiceSeriesTransID
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Get
		Set(ByVal Value As Byte)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_InvoiceSeriesTransID") Then
					'The current column is involved in an SQL expression assignment while being directly assigned. This ambiguity is undesirable.
					Throw New Fennoren.ExpressionFoundException("InvoiceSeriesTransID")
				Else
					m_InvoiceSeriesTransID = Value
					DirtyFields.Item("InvoiceSeriesTransID") = "InvoiceSeriesTransID"
					AssignmentParams("@param_InvoiceSeriesTransID") = Value
				End If
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Set
	End Property

	Public Property IsStatisticsUpdated() As Boolean
		Get
			If Not IsAffected Then
				Return m_IsStatisticsUpdated
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_IsStatisticsUpdated") Then
					'The current column is involved in an SQL expression assignment while being directly assigned. This ambiguity is undesirable.
					Throw New Fennoren.ExpressionFoundException("IsStatisticsUpdated")
				Else
					m_IsStatisticsUpdated = Value
					DirtyFields.Item("IsStatisticsUpdated") = "IsStatisticsUpdated"
					AssignmentParams("@param_IsStatisticsUpdated") = Value
				End If
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Set
	End Property

	Public Property TotalAmount() As Double
		Get
			If Not IsAffected Then
				Return m_TotalAmount
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_TotalAmount") Then
					'The current column is involved in an SQL expression assignment while being directly assigned. This ambiguity is undesirable.
					Throw New Fennoren.ExpressionFoundException("TotalAmount")
				Else
					m_TotalAmount = Value
					DirtyFields.Item("TotalAmount") = "TotalAmount"
					AssignmentParams("@param_TotalAmount") = Value
				End If
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Set
	End Property

	Public Property TotalTax() As Double
		Get
			If Not IsAffected Then
				Return m_TotalTax
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_TotalTax") Then
					'The current column is involved in an SQL expression assignment while being directly assigned. This ambiguity is undesirable.
					Throw New Fennoren.ExpressionFoundException("TotalTax")
				Else
					m_TotalTax = Value
					DirtyFields.Item("TotalTax") = "TotalTax"
					AssignmentParams("@param_TotalTax") = Value
				End If
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Set
	End Property

	Public Property TransNo() As String
		Get
			If Not IsAffected Then
				Return m_TransNo
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_TransNo") Then
					'The current column is involved in an SQL expression assignment while being directly assigned. This ambiguity is undesirable.
					Throw New Fennoren.ExpressionFoundException("TransNo")
				Else
					m_TransNo = Value
					DirtyFields.Item("TransNo") = "TransNo"
					AssignmentParams("@param_TransNo") = Value
				End If
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Set
	End Property

	Public Property RefNumber() As String
		Get
			If Not IsAffected Then
				Return m_RefNumber
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_RefNumber") Then
					'The current column is involved in an SQL expression assignment while being directly assigned. This ambiguity is undesirable.
					Throw New Fennoren.ExpressionFoundException("RefNumber")
				Else
					m_RefNumber = Value
					DirtyFields.Item("RefNumber") = "RefNumber"
					AssignmentParams("@param_RefNumber") = Value
				End If
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Set
	End Property

	Public Property RefDate() As Date
		Get
			If Not IsAffected Then
				Return m_RefDate
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Get
		Set(ByVal Value As Date)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_RefDate") Then
					'The current column is involved in an SQL expression assignment while being directly assigned. This ambiguity is undesirable.
					Throw New Fennoren.ExpressionFoundException("RefDate")
				Else
					m_RefDate = Value
					DirtyFields.Item("RefDate") = "RefDate"
					AssignmentParams("@param_RefDate") = Value
				End If
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Set
	End Property

	Public Property ExiseDuty() As Double
		Get
			If Not IsAffected Then
				Return m_ExiseDuty
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ExiseDuty") Then
					'The current column is involved in an SQL expression assignment while being directly assigned. This ambiguity is undesirable.
					Throw New Fennoren.ExpressionFoundException("ExiseDuty")
				Else
					m_ExiseDuty = Value
					DirtyFields.Item("ExiseDuty") = "ExiseDuty"
					AssignmentParams("@param_ExiseDuty") = Value
				End If
			Else
				'No current ProcessedSupplierDCDetail.
				Throw New NoCurrentProcessedSupplierDCDetailException()
			End If
		End Set
	End Property

#End Region

#End Region

#Region "Methods"

#Region "Constructors"

	''' <summary>
	''' Builds an object with no row loaded, which the existing note ties to adding. Transaction is
	''' optional, and Nothing is passed on to the base unchanged.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
		'Mainly called for Add transaction.

		MyBase.New(Connection, Transaction)
		' This assignment runs only after the base constructor has returned. Anything done inside
		' the base constructor runs before Table holds "ProcessedSupplierDCDetail".
		Table = "ProcessedSupplierDCDetail"
	End Sub

	''' <summary>
	''' Condition, Transaction and IsLockRequired are passed straight to the base constructor, and
	''' IsLockRequired defaults to False. The existing note ties this form to editing, deleting and
	''' copying.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		'Used for Edit, Delete and Copy transactions.

		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		' As in the other constructor, Table is set only after the base constructor has finished.
		Table = "ProcessedSupplierDCDetail"
	End Sub

#End Region

	''' <summary>
	''' Copies the current row of Reader into the fields without going through the property setters.
	''' A loaded row therefore marks nothing in DirtyFields and adds nothing to AssignmentParams.
	''' The caller must already have moved Reader onto a row. On success Reader is left open for the
	''' caller to advance or close, and on any failure it is closed here before the exception
	''' leaves.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

		' Columns are read in this order and each field is written as soon as its column converts.
		' If a later column fails, the earlier fields keep their new values and the later ones
		' keep their old ones. A failed load therefore leaves a mix of rows.
		Try
			' A NULL column leaves its field as it was, never reset. On a new object a NULL DCDate
			' stays #1/1/0001#, a NULL Quantity stays 0, and a NULL SupplierCode stays Nothing. If
			' the same object is loaded again, a NULL keeps the value from the earlier row.
			If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then m_ID = Reader.GetValue(Reader.GetOrdinal("ID"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("DCNumber")) Then m_DCNumber = Reader.GetValue(Reader.GetOrdinal("DCNumber"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("DCDate")) Then m_DCDate = Reader.GetValue(Reader.GetOrdinal("DCDate"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("DCTime")) Then m_DCTime = Reader.GetValue(Reader.GetOrdinal("DCTime"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("GrnNumber")) Then m_GrnNumber = Reader.GetValue(Reader.GetOrdinal("GrnNumber"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("GrnDate")) Then m_GrnDate = Reader.GetValue(Reader.GetOrdinal("GrnDate"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then m_SupplierCode = Reader.GetValue(Reader.GetOrdinal("SupplierCode"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then m_ProductCode = Reader.GetValue(Reader.GetOrdinal("ProductCode"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("Quantity")) Then m_Quantity = Reader.GetValue(Reader.GetOrdinal("Quantity"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("BatchCode")) Then m_BatchCode = Reader.GetValue(Reader.GetOrdinal("BatchCode"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("BatchDescription")) Then m_BatchDescription = Reader.GetValue(Reader.GetOrdinal("BatchDescription"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseUnit")) Then m_PurchaseUnit = Reader.GetValue(Reader.GetOrdinal("PurchaseUnit"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice")) Then m_PurchasePrice = Reader.GetValue(Reader.GetOrdinal("PurchasePrice"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxcode")) Then m_PurchaseTaxcode = Reader.GetValue(Reader.GetOrdinal("PurchaseTaxcode"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("SaleUnit")) Then m_SaleUnit = Reader.GetValue(Reader.GetOrdinal("SaleUnit"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("SalePrice")) Then m_SalePrice = Reader.GetValue(Reader.GetOrdinal("SalePrice"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("SaleTaxcode")) Then m_SaleTaxcode = Reader.GetValue(Reader.GetOrdinal("SaleTaxcode"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then m_MRP = Reader.GetValue(Reader.GetOrdinal("MRP"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) Then m_ReferenceNumber = Reader.GetValue(Reader.GetOrdinal("ReferenceNumber"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("ProdDis")) Then m_ProdDis = Reader.GetValue(Reader.GetOrdinal("ProdDis"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) Then m_FreeQty = Reader.GetValue(Reader.GetOrdinal("FreeQty"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then m_SeriesName = Reader.GetValue(Reader.GetOrdinal("SeriesName"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then m_SeriesTransID = Reader.GetValue(Reader.GetOrdinal("SeriesTransID"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountAmt")) Then m_DiscountAmt = Reader.GetValue(Reader.GetOrdinal("DiscountAmt"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceSeriesName")) Then m_InvoiceSeriesName = Reader.GetValue(Reader.GetOrdinal("InvoiceSeriesName"))
			' GetValue returns Object, and the assignment narrows it to Byte. A stored value
			' outside 0 to 255, such as 300, fails the conversion. That failure lands in the
			' general Catch below, not the missing-column Catch.
			If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceSeriesTransID")) Then m_InvoiceSeriesTransID = Reader.GetValue(Reader.GetOrdinal("InvoiceSeriesTransID"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("IsStatisticsUpdated")) Then m_IsStatisticsUpdated = Reader.GetValue(Reader.GetOrdinal("IsStatisticsUpdated"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("TotalAmount")) Then m_TotalAmount = Reader.GetValue(Reader.GetOrdinal("TotalAmount"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("TotalTax")) Then m_TotalTax = Reader.GetValue(Reader.GetOrdinal("TotalTax"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then m_TransNo = Reader.GetValue(Reader.GetOrdinal("TransNo"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("RefNumber")) Then m_RefNumber = Reader.GetValue(Reader.GetOrdinal("RefNumber"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("RefDate")) Then m_RefDate = Reader.GetValue(Reader.GetOrdinal("RefDate"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("ExiseDuty")) Then m_ExiseDuty = Reader.GetValue(Reader.GetOrdinal("ExiseDuty"))
		Catch ex As System.IndexOutOfRangeException
			' GetOrdinal throws IndexOutOfRangeException when the result set has no column of that
			' name. This Catch must stay ahead of the general Catch, or the missing-column message
			' would never be built.
			Reader.Close()
			' The exception's message is placed where the field name is expected, and Table is the
			' name set in the constructors. The original exception is not kept as the inner
			' exception.
			Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
		Catch ex As Exception
			' Covers every other failure, including a column whose value cannot be converted to
			' the field's declared type. Reader is closed first so it is not left open when the
			' caller does not reach its own cleanup.
			Reader.Close()
			Throw ex
		End Try

	End Sub

#End Region

End Class
#End Region 'GenericProcessedSupplierDCDetail Class implementation ends here.
