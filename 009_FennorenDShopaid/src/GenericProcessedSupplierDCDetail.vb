' Holds one row of the ProcessedSupplierDCDetail table as typed private fields and exposes each
' field through a guarded property, as an abstract base that only subclasses can construct. Every
' getter and setter first checks the inherited IsAffected flag and throws
' NoCurrentProcessedSupplierDCDetailException when it is True. A setter rejects a value when
' ExpressionParams already holds the matching "@param_<Name>" key. Otherwise it stores the value,
' names the field in DirtyFields and puts the value in AssignmentParams under that key.
' SetFieldValuesToFieldMembers fills the fields straight from a data reader and bypasses the
' setters, so loading a row records nothing in DirtyFields or AssignmentParams.
Imports System.Data.OleDb
Imports System.Data

<Serializable()> _
Public MustInherit Class GenericProcessedSupplierDCDetail
	Inherits GenericWrapper

	''' <summary>
	''' There is one backing field per column of the table. The property with the same name, minus
	''' the m_ prefix, reads and writes it, and SetFieldValuesToFieldMembers loads it from the
	''' column of that name. Until a load or a set, each field holds its type's default: 0 for
	''' numbers, False for the Boolean, Nothing for strings and 1/1/0001 for dates.
	''' </summary>
	Private m_ID As Integer
	Private m_DCNumber As Integer
	Private m_DCDate As Date
	Private m_DCTime As Date
	Private m_GrnNumber As Integer
	Private m_GrnDate As Date
	Private m_SupplierCode As String
	Private m_ProductCode As Integer
	Private m_Quantity As Double
	Private m_BatchCode As Integer
	Private m_BatchDescription As String
	Private m_PurchaseUnit As Integer
	Private m_PurchasePrice As Double
	Private m_PurchaseTaxcode As Integer
	Private m_SaleUnit As Integer
	Private m_SalePrice As Double
	Private m_SaleTaxcode As Integer
	Private m_MRP As Double
	Private m_ReferenceNumber As String
	Private m_ProdDis As Double
	Private m_FreeQty As Double
	Private m_SeriesName As String
	Private m_SeriesTransID As Integer
	Private m_DiscountAmt As Double
	Private m_InvoiceSeriesName As String
	''' <summary>
	''' Declared Byte, unlike the other identifiers, so it holds only 0 to 255; a column value
	''' outside that range cannot be converted into it when the row is loaded.
	''' </summary>
	Private m_InvoiceSeriesTransID As Byte
	Private m_IsStatisticsUpdated As Boolean
	Private m_TotalAmount As Double
	Private m_TotalTax As Double
	Private m_TransNo As String
	Private m_RefNumber As String
	Private m_RefDate As Date
	Private m_ExiseDuty As Double

	''' <summary>
	''' Every property here follows the same pattern. Both accessors work only while IsAffected is
	''' False; otherwise they throw NoCurrentProcessedSupplierDCDetailException instead of returning
	''' or keeping a value.
	''' </summary>
	Public Property ID() As Integer
		Get
			If IsAffected = False Then
				Return m_ID
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Get

		Set(ByVal value As Integer)
			' The ExpressionParams check runs before any state changes, so a rejected assignment
			' leaves m_ID, DirtyFields and AssignmentParams as they were; ExpressionFoundException
			' carries the property name, here "ID".
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ID") Then
					Throw New ExpressionFoundException("ID")
				End If

				m_ID = value
				' DirtyFields is keyed and valued by the column name, so setting ID twice writes
				' the same entry again. For example, ID = 5 then ID = 7 leaves m_ID at 7 and 7
				' under "@param_ID".
				DirtyFields("ID") = "ID"
				' The parameter key is the column name prefixed with "@param_", the same key the
				' ExpressionParams check above looks for, which is what ties the two lookups
				' together.
				AssignmentParams("@param_ID") = value
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Set
	End Property

	Public Property DCNumber() As Integer
		Get
			If IsAffected = False Then
				Return m_DCNumber
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Get

		Set(ByVal value As Integer)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_DCNumber") Then
					Throw New ExpressionFoundException("DCNumber")
				End If

				m_DCNumber = value
				DirtyFields("DCNumber") = "DCNumber"
				AssignmentParams("@param_DCNumber") = value
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' A Date property whose setter stores the whole Date value passed in, so any time part it
	''' carries is kept; DCTime is tracked as a separate column under its own key.
	''' </summary>
	Public Property DCDate() As Date
		Get
			If IsAffected = False Then
				Return m_DCDate
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Get

		Set(ByVal value As Date)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_DCDate") Then
					Throw New ExpressionFoundException("DCDate")
				End If

				m_DCDate = value
				DirtyFields("DCDate") = "DCDate"
				AssignmentParams("@param_DCDate") = value
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' Also a Date, kept apart from DCDate: setting one never marks the other dirty, so a caller
	''' that changes both must set both.
	''' </summary>
	Public Property DCTime() As Date
		Get
			If IsAffected = False Then
				Return m_DCTime
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Get

		Set(ByVal value As Date)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_DCTime") Then
					Throw New ExpressionFoundException("DCTime")
				End If

				m_DCTime = value
				DirtyFields("DCTime") = "DCTime"
				AssignmentParams("@param_DCTime") = value
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Set
	End Property

	Public Property GrnNumber() As Integer
		Get
			If IsAffected = False Then
				Return m_GrnNumber
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Get

		Set(ByVal value As Integer)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_GrnNumber") Then
					Throw New ExpressionFoundException("GrnNumber")
				End If

				m_GrnNumber = value
				DirtyFields("GrnNumber") = "GrnNumber"
				AssignmentParams("@param_GrnNumber") = value
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' Returns 1/1/0001 until a value is set or loaded, since a NULL GrnDate column leaves the
	''' field at its default on a fresh object.
	''' </summary>
	Public Property GrnDate() As Date
		Get
			If IsAffected = False Then
				Return m_GrnDate
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Get

		Set(ByVal value As Date)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_GrnDate") Then
					Throw New ExpressionFoundException("GrnDate")
				End If

				m_GrnDate = value
				DirtyFields("GrnDate") = "GrnDate"
				AssignmentParams("@param_GrnDate") = value
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Set
	End Property

	Public Property SupplierCode() As String
		Get
			If IsAffected = False Then
				Return m_SupplierCode
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Get

		Set(ByVal value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_SupplierCode") Then
					Throw New ExpressionFoundException("SupplierCode")
				End If

				m_SupplierCode = value
				DirtyFields("SupplierCode") = "SupplierCode"
				AssignmentParams("@param_SupplierCode") = value
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' An Integer, unlike SupplierCode, which is a String; the same getter and setter guards apply.
	''' </summary>
	Public Property ProductCode() As Integer
		Get
			If IsAffected = False Then
				Return m_ProductCode
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Get

		Set(ByVal value As Integer)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ProductCode") Then
					Throw New ExpressionFoundException("ProductCode")
				End If

				m_ProductCode = value
				DirtyFields("ProductCode") = "ProductCode"
				AssignmentParams("@param_ProductCode") = value
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Set
	End Property

	Public Property Quantity() As Double
		Get
			If IsAffected = False Then
				Return m_Quantity
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Get

		Set(ByVal value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Quantity") Then
					Throw New ExpressionFoundException("Quantity")
				End If

				m_Quantity = value
				DirtyFields("Quantity") = "Quantity"
				AssignmentParams("@param_Quantity") = value
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' Integer column tracked separately from BatchDescription, so changing one does not mark the
	''' other dirty.
	''' </summary>
	Public Property BatchCode() As Integer
		Get
			If IsAffected = False Then
				Return m_BatchCode
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Get

		Set(ByVal value As Integer)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_BatchCode") Then
					Throw New ExpressionFoundException("BatchCode")
				End If

				m_BatchCode = value
				DirtyFields("BatchCode") = "BatchCode"
				AssignmentParams("@param_BatchCode") = value
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Set
	End Property

	Public Property BatchDescription() As String
		Get
			If IsAffected = False Then
				Return m_BatchDescription
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Get

		Set(ByVal value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_BatchDescription") Then
					Throw New ExpressionFoundException("BatchDescription")
				End If

				m_BatchDescription = value
				DirtyFields("BatchDescription") = "BatchDescription"
				AssignmentParams("@param_BatchDescription") = value
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Set
	End Property

	Public Property PurchaseUnit() As Integer
		Get
			If IsAffected = False Then
				Return m_PurchaseUnit
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Get

		Set(ByVal value As Integer)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_PurchaseUnit") Then
					Throw New ExpressionFoundException("PurchaseUnit")
				End If

				m_PurchaseUnit = value
				DirtyFields("PurchaseUnit") = "PurchaseUnit"
				AssignmentParams("@param_PurchaseUnit") = value
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' Double column. No rounding is applied, so the exact Double passed in is what goes into
	''' AssignmentParams.
	''' </summary>
	Public Property PurchasePrice() As Double
		Get
			If IsAffected = False Then
				Return m_PurchasePrice
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Get

		Set(ByVal value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_PurchasePrice") Then
					Throw New ExpressionFoundException("PurchasePrice")
				End If

				m_PurchasePrice = value
				DirtyFields("PurchasePrice") = "PurchasePrice"
				AssignmentParams("@param_PurchasePrice") = value
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Set
	End Property

	Public Property PurchaseTaxcode() As Integer
		Get
			If IsAffected = False Then
				Return m_PurchaseTaxcode
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Get

		Set(ByVal value As Integer)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_PurchaseTaxcode") Then
					Throw New ExpressionFoundException("PurchaseTaxcode")
				End If

				m_PurchaseTaxcode = value
				DirtyFields("PurchaseTaxcode") = "PurchaseTaxcode"
				AssignmentParams("@param_PurchaseTaxcode") = value
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' Integer column, paired by name with PurchaseUnit but stored and tracked independently of it.
	''' </summary>
	Public Property SaleUnit() As Integer
		Get
			If IsAffected = False Then
				Return m_SaleUnit
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Get

		Set(ByVal value As Integer)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_SaleUnit") Then
					Throw New ExpressionFoundException("SaleUnit")
				End If

				m_SaleUnit = value
				DirtyFields("SaleUnit") = "SaleUnit"
				AssignmentParams("@param_SaleUnit") = value
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' Double column. Nothing here relates it to PurchasePrice or MRP, so any consistency between
	''' prices is left to callers.
	''' </summary>
	Public Property SalePrice() As Double
		Get
			If IsAffected = False Then
				Return m_SalePrice
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Get

		Set(ByVal value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_SalePrice") Then
					Throw New ExpressionFoundException("SalePrice")
				End If

				m_SalePrice = value
				DirtyFields("SalePrice") = "SalePrice"
				AssignmentParams("@param_SalePrice") = value
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Set
	End Property

	Public Property SaleTaxcode() As Integer
		Get
			If IsAffected = False Then
				Return m_SaleTaxcode
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Get

		Set(ByVal value As Integer)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_SaleTaxcode") Then
					Throw New ExpressionFoundException("SaleTaxcode")
				End If

				m_SaleTaxcode = value
				DirtyFields("SaleTaxcode") = "SaleTaxcode"
				AssignmentParams("@param_SaleTaxcode") = value
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' Double column. The getter throws whenever IsAffected is True, even though m_MRP still holds
	''' its last value.
	''' </summary>
	Public Property MRP() As Double
		Get
			If IsAffected = False Then
				Return m_MRP
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Get

		Set(ByVal value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_MRP") Then
					Throw New ExpressionFoundException("MRP")
				End If

				m_MRP = value
				DirtyFields("MRP") = "MRP"
				AssignmentParams("@param_MRP") = value
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Set
	End Property

	Public Property ReferenceNumber() As String
		Get
			If IsAffected = False Then
				Return m_ReferenceNumber
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Get

		Set(ByVal value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ReferenceNumber") Then
					Throw New ExpressionFoundException("ReferenceNumber")
				End If

				m_ReferenceNumber = value
				DirtyFields("ReferenceNumber") = "ReferenceNumber"
				AssignmentParams("@param_ReferenceNumber") = value
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Set
	End Property

	Public Property ProdDis() As Double
		Get
			If IsAffected = False Then
				Return m_ProdDis
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Get

		Set(ByVal value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ProdDis") Then
					Throw New ExpressionFoundException("ProdDis")
				End If

				m_ProdDis = value
				DirtyFields("ProdDis") = "ProdDis"
				AssignmentParams("@param_ProdDis") = value
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' Double column kept apart from Quantity; neither setter reads or adjusts the other.
	''' </summary>
	Public Property FreeQty() As Double
		Get
			If IsAffected = False Then
				Return m_FreeQty
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Get

		Set(ByVal value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_FreeQty") Then
					Throw New ExpressionFoundException("FreeQty")
				End If

				m_FreeQty = value
				DirtyFields("FreeQty") = "FreeQty"
				AssignmentParams("@param_FreeQty") = value
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' String column, paired by name with SeriesTransID but set and tracked independently.
	''' </summary>
	Public Property SeriesName() As String
		Get
			If IsAffected = False Then
				Return m_SeriesName
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Get

		Set(ByVal value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_SeriesName") Then
					Throw New ExpressionFoundException("SeriesName")
				End If

				m_SeriesName = value
				DirtyFields("SeriesName") = "SeriesName"
				AssignmentParams("@param_SeriesName") = value
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' An Integer here, whereas InvoiceSeriesTransID below is a Byte, so the two identifiers accept
	''' different ranges.
	''' </summary>
	Public Property SeriesTransID() As Integer
		Get
			If IsAffected = False Then
				Return m_SeriesTransID
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Get

		Set(ByVal value As Integer)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_SeriesTransID") Then
					Throw New ExpressionFoundException("SeriesTransID")
				End If

				m_SeriesTransID = value
				DirtyFields("SeriesTransID") = "SeriesTransID"
				AssignmentParams("@param_SeriesTransID") = value
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' Double column, separate from ProdDis; nothing in this class derives one from the other.
	''' </summary>
	Public Property DiscountAmt() As Double
		Get
			If IsAffected = False Then
				Return m_DiscountAmt
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Get

		Set(ByVal value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_DiscountAmt") Then
					Throw New ExpressionFoundException("DiscountAmt")
				End If

				m_DiscountAmt = value
				DirtyFields("DiscountAmt") = "DiscountAmt"
				AssignmentParams("@param_DiscountAmt") = value
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Set
	End Property

	Public Property InvoiceSeriesName() As String
		Get
			If IsAffected = False Then
				Return m_InvoiceSeriesName
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Get

		Set(ByVal value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_InvoiceSeriesName") Then
					Throw New ExpressionFoundException("InvoiceSeriesName")
				End If

				m_InvoiceSeriesName = value
				DirtyFields("InvoiceSeriesName") = "InvoiceSeriesName"
				AssignmentParams("@param_InvoiceSeriesName") = value
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' Takes and returns a Byte, so callers must pass a value from 0 to 255; a wider value has to
	''' be converted by the caller before the setter is reached.
	''' </summary>
	Public Property InvoiceSeriesTransID() As Byte
		Get
			If IsAffected = False Then
				Return m_InvoiceSeriesTransID
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Get

		Set(ByVal value As Byte)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_InvoiceSeriesTransID") Then
					Throw New ExpressionFoundException("InvoiceSeriesTransID")
				End If

				m_InvoiceSeriesTransID = value
				DirtyFields("InvoiceSeriesTransID") = "InvoiceSeriesTransID"
				AssignmentParams("@param_InvoiceSeriesTransID") = value
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' Boolean column that reads False until set or loaded. Setting it to the value it already has
	''' still marks it dirty, since no setter compares old and new values.
	''' </summary>
	Public Property IsStatisticsUpdated() As Boolean
		Get
			If IsAffected = False Then
				Return m_IsStatisticsUpdated
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Get

		Set(ByVal value As Boolean)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_IsStatisticsUpdated") Then
					Throw New ExpressionFoundException("IsStatisticsUpdated")
				End If

				m_IsStatisticsUpdated = value
				DirtyFields("IsStatisticsUpdated") = "IsStatisticsUpdated"
				AssignmentParams("@param_IsStatisticsUpdated") = value
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' Double column. It is stored as given and is not computed from Quantity, prices or tax
	''' anywhere in this class.
	''' </summary>
	Public Property TotalAmount() As Double
		Get
			If IsAffected = False Then
				Return m_TotalAmount
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Get

		Set(ByVal value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_TotalAmount") Then
					Throw New ExpressionFoundException("TotalAmount")
				End If

				m_TotalAmount = value
				DirtyFields("TotalAmount") = "TotalAmount"
				AssignmentParams("@param_TotalAmount") = value
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' Double column, likewise stored as given rather than derived from the tax codes.
	''' </summary>
	Public Property TotalTax() As Double
		Get
			If IsAffected = False Then
				Return m_TotalTax
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Get

		Set(ByVal value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_TotalTax") Then
					Throw New ExpressionFoundException("TotalTax")
				End If

				m_TotalTax = value
				DirtyFields("TotalTax") = "TotalTax"
				AssignmentParams("@param_TotalTax") = value
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Set
	End Property

	Public Property TransNo() As String
		Get
			If IsAffected = False Then
				Return m_TransNo
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Get

		Set(ByVal value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_TransNo") Then
					Throw New ExpressionFoundException("TransNo")
				End If

				m_TransNo = value
				DirtyFields("TransNo") = "TransNo"
				AssignmentParams("@param_TransNo") = value
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' String column, separate from ReferenceNumber; setting one leaves the other's field and
	''' tracking entries untouched.
	''' </summary>
	Public Property RefNumber() As String
		Get
			If IsAffected = False Then
				Return m_RefNumber
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Get

		Set(ByVal value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_RefNumber") Then
					Throw New ExpressionFoundException("RefNumber")
				End If

				m_RefNumber = value
				DirtyFields("RefNumber") = "RefNumber"
				AssignmentParams("@param_RefNumber") = value
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' Date column. Until a value is set or a non-NULL value is loaded, it reads 1/1/0001.
	''' </summary>
	Public Property RefDate() As Date
		Get
			If IsAffected = False Then
				Return m_RefDate
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Get

		Set(ByVal value As Date)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_RefDate") Then
					Throw New ExpressionFoundException("RefDate")
				End If

				m_RefDate = value
				DirtyFields("RefDate") = "RefDate"
				AssignmentParams("@param_RefDate") = value
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Set
	End Property

	Public Property ExiseDuty() As Double
		Get
			If IsAffected = False Then
				Return m_ExiseDuty
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Get

		Set(ByVal value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ExiseDuty") Then
					Throw New ExpressionFoundException("ExiseDuty")
				End If

				m_ExiseDuty = value
				DirtyFields("ExiseDuty") = "ExiseDuty"
				AssignmentParams("@param_ExiseDuty") = value
			Else
				Throw New NoCurrentProcessedSupplierDCDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' Subclasses use this form to create the wrapper from a connection and an optional
	''' transaction. Table is assigned only after the base constructor returns, so the table name is
	''' in place for every call made on the finished object.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Table = "ProcessedSupplierDCDetail"
	End Sub

	''' <summary>
	''' Passes Condition, the connection, the optional transaction and IsLockRequired straight to
	''' the base constructor unchanged, then sets the same table name as the other constructor.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
		Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, _
			IsLockRequired)
		Table = "ProcessedSupplierDCDetail"
	End Sub

	''' <summary>
	''' Copies the reader's current row into the backing fields, writing the m_ fields directly so
	''' no DirtyFields or AssignmentParams entries are made. The reader must already be positioned
	''' on a row and must expose every column named below, since GetOrdinal throws for a missing
	''' name. A NULL column is skipped, which leaves the field at its earlier value rather than
	''' resetting it.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			' Each column is looked up by name twice, once for the NULL test and once for the
			' read. GetValue returns an Object that is converted implicitly to the field's type,
			' so a value that does not convert fails the load.
			If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then
				m_ID = Reader.GetValue(Reader.GetOrdinal("ID"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("DCNumber")) Then
				m_DCNumber = Reader.GetValue(Reader.GetOrdinal("DCNumber"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("DCDate")) Then
				m_DCDate = Reader.GetValue(Reader.GetOrdinal("DCDate"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("DCTime")) Then
				m_DCTime = Reader.GetValue(Reader.GetOrdinal("DCTime"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("GrnNumber")) Then
				m_GrnNumber = Reader.GetValue(Reader.GetOrdinal("GrnNumber"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("GrnDate")) Then
				m_GrnDate = Reader.GetValue(Reader.GetOrdinal("GrnDate"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
				m_SupplierCode = Reader.GetValue(Reader.GetOrdinal("SupplierCode"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
				m_ProductCode = Reader.GetValue(Reader.GetOrdinal("ProductCode"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("Quantity")) Then
				m_Quantity = Reader.GetValue(Reader.GetOrdinal("Quantity"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("BatchCode")) Then
				m_BatchCode = Reader.GetValue(Reader.GetOrdinal("BatchCode"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("BatchDescription")) Then
				m_BatchDescription = Reader.GetValue(Reader.GetOrdinal("BatchDescription"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseUnit")) Then
				m_PurchaseUnit = Reader.GetValue(Reader.GetOrdinal("PurchaseUnit"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice")) Then
				m_PurchasePrice = Reader.GetValue(Reader.GetOrdinal("PurchasePrice"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxcode")) Then
				m_PurchaseTaxcode = Reader.GetValue(Reader.GetOrdinal("PurchaseTaxcode"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("SaleUnit")) Then
				m_SaleUnit = Reader.GetValue(Reader.GetOrdinal("SaleUnit"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("SalePrice")) Then
				m_SalePrice = Reader.GetValue(Reader.GetOrdinal("SalePrice"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("SaleTaxcode")) Then
				m_SaleTaxcode = Reader.GetValue(Reader.GetOrdinal("SaleTaxcode"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then
				m_MRP = Reader.GetValue(Reader.GetOrdinal("MRP"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) Then
				m_ReferenceNumber = Reader.GetValue(Reader.GetOrdinal("ReferenceNumber"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("ProdDis")) Then
				m_ProdDis = Reader.GetValue(Reader.GetOrdinal("ProdDis"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) Then
				m_FreeQty = Reader.GetValue(Reader.GetOrdinal("FreeQty"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
				m_SeriesName = Reader.GetValue(Reader.GetOrdinal("SeriesName"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then
				m_SeriesTransID = Reader.GetValue(Reader.GetOrdinal("SeriesTransID"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountAmt")) Then
				m_DiscountAmt = Reader.GetValue(Reader.GetOrdinal("DiscountAmt"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceSeriesName")) Then
				m_InvoiceSeriesName = Reader.GetValue(Reader.GetOrdinal("InvoiceSeriesName"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceSeriesTransID")) Then
				' The implicit conversion to Byte fails for column values below 0 or above 255,
				' which ends the load at this column.
				m_InvoiceSeriesTransID = Reader.GetValue(Reader.GetOrdinal("InvoiceSeriesTransID"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("IsStatisticsUpdated")) Then
				m_IsStatisticsUpdated = Reader.GetValue(Reader.GetOrdinal("IsStatisticsUpdated"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("TotalAmount")) Then
				m_TotalAmount = Reader.GetValue(Reader.GetOrdinal("TotalAmount"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("TotalTax")) Then
				m_TotalTax = Reader.GetValue(Reader.GetOrdinal("TotalTax"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
				m_TransNo = Reader.GetValue(Reader.GetOrdinal("TransNo"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("RefNumber")) Then
				m_RefNumber = Reader.GetValue(Reader.GetOrdinal("RefNumber"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("RefDate")) Then
				m_RefDate = Reader.GetValue(Reader.GetOrdinal("RefDate"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("ExiseDuty")) Then
				m_ExiseDuty = Reader.GetValue(Reader.GetOrdinal("ExiseDuty"))
			End If
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

End Class
