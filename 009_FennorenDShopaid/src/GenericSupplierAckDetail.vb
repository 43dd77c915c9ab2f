' Maps one row of the SupplierAckDetail table onto typed fields, for use by a derived data-access
' class built on GenericWrapper. Each property getter returns its backing field unless IsAffected
' is True. Each setter makes the same IsAffected check and then confirms that no expression
' parameter of the same name is pending. Only then does it store the value and record it in
' DirtyFields under the column name and in AssignmentParams under an "@param_"-prefixed key.
' SetFieldValuesToFieldMembers runs the other way: it copies non-NULL reader columns straight into
' the fields and leaves both collections untouched. The two protected constructors pass the
' connection, the transaction and the optional condition and lock flag to the base class, and then
' fix Table to "SupplierAckDetail".
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports System.Data

''' <summary>
''' The class is MustInherit and has only Protected constructors, so instances exist only through a
''' derived class. A column value set through a property is held twice: once in its typed m_ field
''' and once as a boxed entry in AssignmentParams.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericSupplierAckDetail
	Inherits GenericWrapper

	''' <summary>
	''' Backing fields for the 43 properties below, one per SupplierAckDetail column. Until a setter
	''' or the loader writes them, numeric fields read as 0, DateTime fields as DateTime.MinValue,
	''' and the five String fields as Nothing.
	''' </summary>
	Private m_SupplierCode As String
	Private m_SeriesTransId As Int32
	Private m_SeriesName As String
	Private m_TransNo As String
	Private m_AckNumber As Int32
	Private m_AckDate As System.DateTime
	Private m_AckTime As System.DateTime
	Private m_ProductCode As Int32
	Private m_BatchCode As Int32
	Private m_BatchDescription As String
	Private m_ExpiryDate As System.DateTime
	Private m_Quantity As Double
	Private m_FreeQty As Double
	Private m_Rate As Double
	Private m_DiscPer As Double
	Private m_DiscAmount As Double
	Private m_OverallDiscount As Double
	Private m_GrossAmount As Double
	Private m_VatAmount As Double
	Private m_TotalAmount As Double
	Private m_Mrp As Double
	Private m_SalePrice As Double
	Private m_SaleUnit As Double
	Private m_PurchaseTaxCode As Int32
	Private m_OverallDiscValue As Double
	''' <summary>
	''' BatchType and RateMode are the only Byte fields. When a row is loaded, CType to Byte throws
	''' OverflowException for a column value outside 0 to 255.
	''' </summary>
	Private m_BatchType As Byte
	Private m_RateMode As Byte
	Private m_LessPercentage As Double
	Private m_AcceptedQty As Double
	Private m_RejectedQty As Double
	Private m_TerminalNumber As Int32
	Private m_Remarks As String
	Private m_AckMode As Int32
	Private m_PurchasePrice As Double
	Private m_SalesTaxCode As Int32
	Private m_GenBatchCode As Int32
	Private m_FSF As Double
	Private m_PurchaseUnit As Double
	Private m_ItemCost As Double
	Private m_ClaimFromDate As System.DateTime
	Private m_ClaimTodate As System.DateTime
	Private m_ID As Int32
	Private m_RejectedGenBatchCode As Int32


	''' <summary>
	''' String column; the setter accepts Nothing or an empty string and stores either as given,
	''' since it checks nothing beyond IsAffected and pending expressions.
	''' </summary>
	Public Property SupplierCode() As String
		Get
			' Reads are refused as well as writes while IsAffected is True, so callers must test
			' that state before touching any property of this class.
			If IsAffected = False Then
				Return m_SupplierCode
			Else
				' Every getter and setter in this class throws this same exception type, so a
				' handler cannot tell from it which property was accessed.
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Get
		Set(ByVal Value As String)
			' IsAffected is tested before the expression check, so when both conditions hold the
			' caller gets NoCurrentSupplierAckDetailException, not ExpressionFoundException.
			If IsAffected = False Then
				' The key is "@param_" plus the property name, e.g. "@param_SupplierCode". A
				' pending expression under that key blocks a plain value assignment to the same
				' column.
				If ExpressionParams.ContainsKey("@param_" & "SupplierCode") Then
					Throw New ExpressionFoundException("SupplierCode")
				Else
					' The field is written only after both checks pass, so a rejected assignment
					' leaves the field, DirtyFields and AssignmentParams exactly as they were.
					m_SupplierCode = Value
					' DirtyFields uses the bare column name as both key and value, while
					' AssignmentParams uses the prefixed name. Every setter writes both, with
					' matching names.
					DirtyFields("SupplierCode") = "SupplierCode"
					' The value is stored boxed under the parameter key. Assigning the same
					' property twice writes the same two keys again, this time with the later
					' value.
					AssignmentParams("@param_" & "SupplierCode") = Value
				End If
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Set
	End Property


	Public Property SeriesTransId() As Int32
		Get
			If IsAffected = False Then
				Return m_SeriesTransId
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Get
		Set(ByVal Value As Int32)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_" & "SeriesTransId") Then
					Throw New ExpressionFoundException("SeriesTransId")
				Else
					m_SeriesTransId = Value
					DirtyFields("SeriesTransId") = "SeriesTransId"
					AssignmentParams("@param_" & "SeriesTransId") = Value
				End If
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Set
	End Property


	''' <summary>
	''' String column; the stored text is queued unchanged, with no trimming or length check applied
	''' here.
	''' </summary>
	Public Property SeriesName() As String
		Get
			If IsAffected = False Then
				Return m_SeriesName
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Get
		Set(ByVal Value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_" & "SeriesName") Then
					Throw New ExpressionFoundException("SeriesName")
				Else
					m_SeriesName = Value
					DirtyFields("SeriesName") = "SeriesName"
					AssignmentParams("@param_" & "SeriesName") = Value
				End If
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Set
	End Property


	''' <summary>
	''' Held as a String. When a row is loaded, CType turns a numeric column value such as 105 into
	''' the text "105".
	''' </summary>
	Public Property TransNo() As String
		Get
			If IsAffected = False Then
				Return m_TransNo
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Get
		Set(ByVal Value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_" & "TransNo") Then
					Throw New ExpressionFoundException("TransNo")
				Else
					m_TransNo = Value
					DirtyFields("TransNo") = "TransNo"
					AssignmentParams("@param_" & "TransNo") = Value
				End If
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Set
	End Property


	Public Property AckNumber() As Int32
		Get
			If IsAffected = False Then
				Return m_AckNumber
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Get
		Set(ByVal Value As Int32)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_" & "AckNumber") Then
					Throw New ExpressionFoundException("AckNumber")
				Else
					m_AckNumber = Value
					DirtyFields("AckNumber") = "AckNumber"
					AssignmentParams("@param_" & "AckNumber") = Value
				End If
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Set
	End Property


	''' <summary>
	''' DateTime value type; on a fresh object the field holds DateTime.MinValue until a setter or
	''' SetFieldValuesToFieldMembers writes it.
	''' </summary>
	Public Property AckDate() As System.DateTime
		Get
			If IsAffected = False Then
				Return m_AckDate
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Get
		Set(ByVal Value As System.DateTime)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_" & "AckDate") Then
					Throw New ExpressionFoundException("AckDate")
				Else
					m_AckDate = Value
					DirtyFields("AckDate") = "AckDate"
					AssignmentParams("@param_" & "AckDate") = Value
				End If
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Set
	End Property


	''' <summary>
	''' Stored and loaded independently of AckDate; setting one never adjusts the other, and nothing
	''' here combines them.
	''' </summary>
	Public Property AckTime() As System.DateTime
		Get
			If IsAffected = False Then
				Return m_AckTime
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Get
		Set(ByVal Value As System.DateTime)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_" & "AckTime") Then
					Throw New ExpressionFoundException("AckTime")
				Else
					m_AckTime = Value
					DirtyFields("AckTime") = "AckTime"
					AssignmentParams("@param_" & "AckTime") = Value
				End If
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Set
	End Property


	Public Property ProductCode() As Int32
		Get
			If IsAffected = False Then
				Return m_ProductCode
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Get
		Set(ByVal Value As Int32)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_" & "ProductCode") Then
					Throw New ExpressionFoundException("ProductCode")
				Else
					m_ProductCode = Value
					DirtyFields("ProductCode") = "ProductCode"
					AssignmentParams("@param_" & "ProductCode") = Value
				End If
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Set
	End Property


	''' <summary>
	''' Separate from GenBatchCode and RejectedGenBatchCode further down. Each has its own field,
	''' dirty entry and parameter key, and none is derived from another in this class.
	''' </summary>
	Public Property BatchCode() As Int32
		Get
			If IsAffected = False Then
				Return m_BatchCode
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Get
		Set(ByVal Value As Int32)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_" & "BatchCode") Then
					Throw New ExpressionFoundException("BatchCode")
				Else
					m_BatchCode = Value
					DirtyFields("BatchCode") = "BatchCode"
					AssignmentParams("@param_" & "BatchCode") = Value
				End If
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Set
	End Property


	''' <summary>
	''' String column handled like the other text properties; Nothing is accepted and queued as is.
	''' </summary>
	Public Property BatchDescription() As String
		Get
			If IsAffected = False Then
				Return m_BatchDescription
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Get
		Set(ByVal Value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_" & "BatchDescription") Then
					Throw New ExpressionFoundException("BatchDescription")
				Else
					m_BatchDescription = Value
					DirtyFields("BatchDescription") = "BatchDescription"
					AssignmentParams("@param_" & "BatchDescription") = Value
				End If
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Set
	End Property


	''' <summary>
	''' Stored as assigned with no range check, so an expiry earlier than AckDate is accepted here.
	''' </summary>
	Public Property ExpiryDate() As System.DateTime
		Get
			If IsAffected = False Then
				Return m_ExpiryDate
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Get
		Set(ByVal Value As System.DateTime)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_" & "ExpiryDate") Then
					Throw New ExpressionFoundException("ExpiryDate")
				Else
					m_ExpiryDate = Value
					DirtyFields("ExpiryDate") = "ExpiryDate"
					AssignmentParams("@param_" & "ExpiryDate") = Value
				End If
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Set
	End Property


	''' <summary>
	''' Double, so fractional amounts such as 2.5 are kept as given. Nothing here relates Quantity
	''' to AcceptedQty, RejectedQty or FreeQty.
	''' </summary>
	Public Property Quantity() As Double
		Get
			If IsAffected = False Then
				Return m_Quantity
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_" & "Quantity") Then
					Throw New ExpressionFoundException("Quantity")
				Else
					m_Quantity = Value
					DirtyFields("Quantity") = "Quantity"
					AssignmentParams("@param_" & "Quantity") = Value
				End If
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Set
	End Property


	''' <summary>
	''' Independent of Quantity in this class. Example: FreeQty = 1 marks only "FreeQty" dirty and
	''' leaves Quantity's entries untouched.
	''' </summary>
	Public Property FreeQty() As Double
		Get
			If IsAffected = False Then
				Return m_FreeQty
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_" & "FreeQty") Then
					Throw New ExpressionFoundException("FreeQty")
				Else
					m_FreeQty = Value
					DirtyFields("FreeQty") = "FreeQty"
					AssignmentParams("@param_" & "FreeQty") = Value
				End If
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Set
	End Property


	''' <summary>
	''' The amount properties from Rate through TotalAmount are plain stores: no property recomputes
	''' another, so any consistency between them is up to the caller.
	''' </summary>
	Public Property Rate() As Double
		Get
			If IsAffected = False Then
				Return m_Rate
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_" & "Rate") Then
					Throw New ExpressionFoundException("Rate")
				Else
					m_Rate = Value
					DirtyFields("Rate") = "Rate"
					AssignmentParams("@param_" & "Rate") = Value
				End If
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Set
	End Property


	''' <summary>
	''' No range check; a value such as 150 or -5 is stored and queued as given.
	''' </summary>
	Public Property DiscPer() As Double
		Get
			If IsAffected = False Then
				Return m_DiscPer
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_" & "DiscPer") Then
					Throw New ExpressionFoundException("DiscPer")
				Else
					m_DiscPer = Value
					DirtyFields("DiscPer") = "DiscPer"
					AssignmentParams("@param_" & "DiscPer") = Value
				End If
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Set
	End Property


	''' <summary>
	''' Not derived from DiscPer or Rate here. Setting DiscPer = 10 leaves DiscAmount and its
	''' AssignmentParams entry unchanged.
	''' </summary>
	Public Property DiscAmount() As Double
		Get
			If IsAffected = False Then
				Return m_DiscAmount
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_" & "DiscAmount") Then
					Throw New ExpressionFoundException("DiscAmount")
				Else
					m_DiscAmount = Value
					DirtyFields("DiscAmount") = "DiscAmount"
					AssignmentParams("@param_" & "DiscAmount") = Value
				End If
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Set
	End Property


	Public Property OverallDiscount() As Double
		Get
			If IsAffected = False Then
				Return m_OverallDiscount
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_" & "OverallDiscount") Then
					Throw New ExpressionFoundException("OverallDiscount")
				Else
					m_OverallDiscount = Value
					DirtyFields("OverallDiscount") = "OverallDiscount"
					AssignmentParams("@param_" & "OverallDiscount") = Value
				End If
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Set
	End Property


	''' <summary>
	''' Stored as given; no code here computes it from Rate and Quantity.
	''' </summary>
	Public Property GrossAmount() As Double
		Get
			If IsAffected = False Then
				Return m_GrossAmount
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_" & "GrossAmount") Then
					Throw New ExpressionFoundException("GrossAmount")
				Else
					m_GrossAmount = Value
					DirtyFields("GrossAmount") = "GrossAmount"
					AssignmentParams("@param_" & "GrossAmount") = Value
				End If
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Set
	End Property


	''' <summary>
	''' Double, set independently of the tax-code properties; changing PurchaseTaxCode does not
	''' touch it.
	''' </summary>
	Public Property VatAmount() As Double
		Get
			If IsAffected = False Then
				Return m_VatAmount
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_" & "VatAmount") Then
					Throw New ExpressionFoundException("VatAmount")
				Else
					m_VatAmount = Value
					DirtyFields("VatAmount") = "VatAmount"
					AssignmentParams("@param_" & "VatAmount") = Value
				End If
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Set
	End Property


	''' <summary>
	''' Not recomputed when GrossAmount, VatAmount or the discount properties change; the caller
	''' sets it explicitly.
	''' </summary>
	Public Property TotalAmount() As Double
		Get
			If IsAffected = False Then
				Return m_TotalAmount
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_" & "TotalAmount") Then
					Throw New ExpressionFoundException("TotalAmount")
				Else
					m_TotalAmount = Value
					DirtyFields("TotalAmount") = "TotalAmount"
					AssignmentParams("@param_" & "TotalAmount") = Value
				End If
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Set
	End Property


	Public Property Mrp() As Double
		Get
			If IsAffected = False Then
				Return m_Mrp
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_" & "Mrp") Then
					Throw New ExpressionFoundException("Mrp")
				Else
					m_Mrp = Value
					DirtyFields("Mrp") = "Mrp"
					AssignmentParams("@param_" & "Mrp") = Value
				End If
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Set
	End Property


	''' <summary>
	''' Independent of PurchasePrice and Mrp; no comparison between them is made here.
	''' </summary>
	Public Property SalePrice() As Double
		Get
			If IsAffected = False Then
				Return m_SalePrice
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_" & "SalePrice") Then
					Throw New ExpressionFoundException("SalePrice")
				Else
					m_SalePrice = Value
					DirtyFields("SalePrice") = "SalePrice"
					AssignmentParams("@param_" & "SalePrice") = Value
				End If
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Set
	End Property


	''' <summary>
	''' Typed Double. A value such as 12 is stored as 12.0 and boxed as a Double in
	''' AssignmentParams.
	''' </summary>
	Public Property SaleUnit() As Double
		Get
			If IsAffected = False Then
				Return m_SaleUnit
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_" & "SaleUnit") Then
					Throw New ExpressionFoundException("SaleUnit")
				Else
					m_SaleUnit = Value
					DirtyFields("SaleUnit") = "SaleUnit"
					AssignmentParams("@param_" & "SaleUnit") = Value
				End If
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Set
	End Property


	''' <summary>
	''' Int32 code, kept separate from SalesTaxCode further down; each is dirty-tracked under its
	''' own name.
	''' </summary>
	Public Property PurchaseTaxCode() As Int32
		Get
			If IsAffected = False Then
				Return m_PurchaseTaxCode
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Get
		Set(ByVal Value As Int32)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_" & "PurchaseTaxCode") Then
					Throw New ExpressionFoundException("PurchaseTaxCode")
				Else
					m_PurchaseTaxCode = Value
					DirtyFields("PurchaseTaxCode") = "PurchaseTaxCode"
					AssignmentParams("@param_" & "PurchaseTaxCode") = Value
				End If
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Set
	End Property


	Public Property OverallDiscValue() As Double
		Get
			If IsAffected = False Then
				Return m_OverallDiscValue
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_" & "OverallDiscValue") Then
					Throw New ExpressionFoundException("OverallDiscValue")
				Else
					m_OverallDiscValue = Value
					DirtyFields("OverallDiscValue") = "OverallDiscValue"
					AssignmentParams("@param_" & "OverallDiscValue") = Value
				End If
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Set
	End Property


	''' <summary>
	''' Byte, so only 0 to 255 fit. Assigning from an Integer variable holding 256 fails in the
	''' caller's conversion before this setter runs.
	''' </summary>
	Public Property BatchType() As Byte
		Get
			If IsAffected = False Then
				Return m_BatchType
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Get
		Set(ByVal Value As Byte)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_" & "BatchType") Then
					Throw New ExpressionFoundException("BatchType")
				Else
					m_BatchType = Value
					DirtyFields("BatchType") = "BatchType"
					AssignmentParams("@param_" & "BatchType") = Value
				End If
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Set
	End Property


	''' <summary>
	''' Byte like BatchType. The setter stores any byte value without checking it against a fixed
	''' set.
	''' </summary>
	Public Property RateMode() As Byte
		Get
			If IsAffected = False Then
				Return m_RateMode
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Get
		Set(ByVal Value As Byte)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_" & "RateMode") Then
					Throw New ExpressionFoundException("RateMode")
				Else
					m_RateMode = Value
					DirtyFields("RateMode") = "RateMode"
					AssignmentParams("@param_" & "RateMode") = Value
				End If
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Set
	End Property


	''' <summary>
	''' Double with no range check, so values above 100 or below 0 are stored unchanged.
	''' </summary>
	Public Property LessPercentage() As Double
		Get
			If IsAffected = False Then
				Return m_LessPercentage
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_" & "LessPercentage") Then
					Throw New ExpressionFoundException("LessPercentage")
				Else
					m_LessPercentage = Value
					DirtyFields("LessPercentage") = "LessPercentage"
					AssignmentParams("@param_" & "LessPercentage") = Value
				End If
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Set
	End Property


	''' <summary>
	''' Not checked against Quantity or RejectedQty. For example, AcceptedQty = 8 with Quantity 5 is
	''' stored as given.
	''' </summary>
	Public Property AcceptedQty() As Double
		Get
			If IsAffected = False Then
				Return m_AcceptedQty
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_" & "AcceptedQty") Then
					Throw New ExpressionFoundException("AcceptedQty")
				Else
					m_AcceptedQty = Value
					DirtyFields("AcceptedQty") = "AcceptedQty"
					AssignmentParams("@param_" & "AcceptedQty") = Value
				End If
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Set
	End Property


	''' <summary>
	''' Independent of AcceptedQty. Setting both to 3 marks two separate dirty names, "AcceptedQty"
	''' and "RejectedQty".
	''' </summary>
	Public Property RejectedQty() As Double
		Get
			If IsAffected = False Then
				Return m_RejectedQty
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_" & "RejectedQty") Then
					Throw New ExpressionFoundException("RejectedQty")
				Else
					m_RejectedQty = Value
					DirtyFields("RejectedQty") = "RejectedQty"
					AssignmentParams("@param_" & "RejectedQty") = Value
				End If
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Set
	End Property


	''' <summary>
	''' Int32 stored and queued like the other integer columns.
	''' </summary>
	Public Property TerminalNumber() As Int32
		Get
			If IsAffected = False Then
				Return m_TerminalNumber
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Get
		Set(ByVal Value As Int32)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_" & "TerminalNumber") Then
					Throw New ExpressionFoundException("TerminalNumber")
				Else
					m_TerminalNumber = Value
					DirtyFields("TerminalNumber") = "TerminalNumber"
					AssignmentParams("@param_" & "TerminalNumber") = Value
				End If
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Set
	End Property


	''' <summary>
	''' String column; long or empty text is stored without any length check in this class.
	''' </summary>
	Public Property Remarks() As String
		Get
			If IsAffected = False Then
				Return m_Remarks
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Get
		Set(ByVal Value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_" & "Remarks") Then
					Throw New ExpressionFoundException("Remarks")
				Else
					m_Remarks = Value
					DirtyFields("Remarks") = "Remarks"
					AssignmentParams("@param_" & "Remarks") = Value
				End If
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Set
	End Property


	''' <summary>
	''' Int32, unlike the Byte-typed BatchType and RateMode, so it accepts the full Int32 range.
	''' </summary>
	Public Property AckMode() As Int32
		Get
			If IsAffected = False Then
				Return m_AckMode
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Get
		Set(ByVal Value As Int32)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_" & "AckMode") Then
					Throw New ExpressionFoundException("AckMode")
				Else
					m_AckMode = Value
					DirtyFields("AckMode") = "AckMode"
					AssignmentParams("@param_" & "AckMode") = Value
				End If
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Set
	End Property


	''' <summary>
	''' Double; not compared with SalePrice or Rate here.
	''' </summary>
	Public Property PurchasePrice() As Double
		Get
			If IsAffected = False Then
				Return m_PurchasePrice
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_" & "PurchasePrice") Then
					Throw New ExpressionFoundException("PurchasePrice")
				Else
					m_PurchasePrice = Value
					DirtyFields("PurchasePrice") = "PurchasePrice"
					AssignmentParams("@param_" & "PurchasePrice") = Value
				End If
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Set
	End Property


	''' <summary>
	''' Int32 code, independent of PurchaseTaxCode.
	''' </summary>
	Public Property SalesTaxCode() As Int32
		Get
			If IsAffected = False Then
				Return m_SalesTaxCode
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Get
		Set(ByVal Value As Int32)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_" & "SalesTaxCode") Then
					Throw New ExpressionFoundException("SalesTaxCode")
				Else
					m_SalesTaxCode = Value
					DirtyFields("SalesTaxCode") = "SalesTaxCode"
					AssignmentParams("@param_" & "SalesTaxCode") = Value
				End If
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Set
	End Property


	Public Property GenBatchCode() As Int32
		Get
			If IsAffected = False Then
				Return m_GenBatchCode
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Get
		Set(ByVal Value As Int32)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_" & "GenBatchCode") Then
					Throw New ExpressionFoundException("GenBatchCode")
				Else
					m_GenBatchCode = Value
					DirtyFields("GenBatchCode") = "GenBatchCode"
					AssignmentParams("@param_" & "GenBatchCode") = Value
				End If
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Set
	End Property


	Public Property FSF() As Double
		Get
			If IsAffected = False Then
				Return m_FSF
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_" & "FSF") Then
					Throw New ExpressionFoundException("FSF")
				Else
					m_FSF = Value
					DirtyFields("FSF") = "FSF"
					AssignmentParams("@param_" & "FSF") = Value
				End If
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Set
	End Property


	''' <summary>
	''' Double stored as given; no conversion against SaleUnit happens here.
	''' </summary>
	Public Property PurchaseUnit() As Double
		Get
			If IsAffected = False Then
				Return m_PurchaseUnit
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_" & "PurchaseUnit") Then
					Throw New ExpressionFoundException("PurchaseUnit")
				Else
					m_PurchaseUnit = Value
					DirtyFields("PurchaseUnit") = "PurchaseUnit"
					AssignmentParams("@param_" & "PurchaseUnit") = Value
				End If
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Set
	End Property


	''' <summary>
	''' Stored, not computed: no code here derives it from PurchasePrice, Rate or the quantity
	''' properties.
	''' </summary>
	Public Property ItemCost() As Double
		Get
			If IsAffected = False Then
				Return m_ItemCost
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_" & "ItemCost") Then
					Throw New ExpressionFoundException("ItemCost")
				Else
					m_ItemCost = Value
					DirtyFields("ItemCost") = "ItemCost"
					AssignmentParams("@param_" & "ItemCost") = Value
				End If
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Set
	End Property


	''' <summary>
	''' No ordering check against ClaimTodate, so a from value later than the to value is accepted.
	''' </summary>
	Public Property ClaimFromDate() As System.DateTime
		Get
			If IsAffected = False Then
				Return m_ClaimFromDate
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Get
		Set(ByVal Value As System.DateTime)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_" & "ClaimFromDate") Then
					Throw New ExpressionFoundException("ClaimFromDate")
				Else
					m_ClaimFromDate = Value
					DirtyFields("ClaimFromDate") = "ClaimFromDate"
					AssignmentParams("@param_" & "ClaimFromDate") = Value
				End If
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Set
	End Property


	Public Property ClaimTodate() As System.DateTime
		Get
			If IsAffected = False Then
				Return m_ClaimTodate
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Get
		Set(ByVal Value As System.DateTime)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_" & "ClaimTodate") Then
					Throw New ExpressionFoundException("ClaimTodate")
				Else
					m_ClaimTodate = Value
					DirtyFields("ClaimTodate") = "ClaimTodate"
					AssignmentParams("@param_" & "ClaimTodate") = Value
				End If
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Set
	End Property


	''' <summary>
	''' Settable and dirty-tracked like every other property; nothing in this class makes it
	''' read-only or treats it as the row key.
	''' </summary>
	Public Property ID() As Int32
		Get
			If IsAffected = False Then
				Return m_ID
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Get
		Set(ByVal Value As Int32)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_" & "ID") Then
					Throw New ExpressionFoundException("ID")
				Else
					m_ID = Value
					DirtyFields("ID") = "ID"
					AssignmentParams("@param_" & "ID") = Value
				End If
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Set
	End Property


	''' <summary>
	''' Last of the 43 properties; its column is also the last one read by
	''' SetFieldValuesToFieldMembers.
	''' </summary>
	Public Property RejectedGenBatchCode() As Int32
		Get
			If IsAffected = False Then
				Return m_RejectedGenBatchCode
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Get
		Set(ByVal Value As Int32)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_" & "RejectedGenBatchCode") Then
					Throw New ExpressionFoundException("RejectedGenBatchCode")
				Else
					m_RejectedGenBatchCode = Value
					DirtyFields("RejectedGenBatchCode") = "RejectedGenBatchCode"
					AssignmentParams("@param_" & "RejectedGenBatchCode") = Value
				End If
			Else
				Throw New NoCurrentSupplierAckDetailException
			End If
		End Set
	End Property


	''' <summary>
	''' Used when no condition is given; the connection and optional transaction go straight to the
	''' GenericWrapper constructor.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(CType(Connection, IDbConnection), CType(Transaction, IDbTransaction))
		' Table is assigned only after MyBase.New returns, so base-constructor code runs before
		' this value is in place. The derived class's constructor body sees it set.
		Table = "SupplierAckDetail"
	End Sub

	''' <summary>
	''' Condition and IsLockRequired are passed unchanged to the base constructor, together with the
	''' connection and transaction; this class does not inspect them. Transaction defaults to
	''' Nothing and IsLockRequired to False.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, CType(Connection, IDbConnection), CType(Transaction, IDbTransaction), IsLockRequired)
		' Same ordering as the other constructor: the table name is fixed after the base
		' constructor has run.
		Table = "SupplierAckDetail"
	End Sub

	''' <summary>
	''' Copies the reader's current row into the backing fields by column name, so column order does
	''' not matter, but all 43 names must be present. GetOrdinal throws for a missing one, and the
	''' copy stops part-way. It bypasses the property setters, so loaded values are not written to
	''' DirtyFields or AssignmentParams, and IsAffected and ExpressionParams are not consulted.
	''' Being Overridable, it can be replaced or extended by a derived class.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try

			' A NULL column is skipped rather than cleared. If the same object is filled from a
			' second row, a NULL there keeps the value from the first row.
			If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
				m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
			End If


			If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then
				' CType on the Object from GetValue uses Visual Basic conversion, so an Int16 or
				' Decimal column still converts. A fractional value is rounded to the nearest
				' integer, with halves going to the even neighbour: 2.5 becomes 2 and 3.5 becomes
				' 4.
				m_SeriesTransId = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")), Int32)
			End If


			If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
				m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
			End If


			If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
				' CType to String also accepts non-text column values and turns them into their
				' text form.
				m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
			End If


			If Not Reader.IsDBNull(Reader.GetOrdinal("AckNumber")) Then
				m_AckNumber = CType(Reader.GetValue(Reader.GetOrdinal("AckNumber")), Int32)
			End If


			If Not Reader.IsDBNull(Reader.GetOrdinal("AckDate")) Then
				' AckDate and the following AckTime are read as two separate DateTime columns;
				' nothing here merges the time part of one into the other.
				m_AckDate = CType(Reader.GetValue(Reader.GetOrdinal("AckDate")), System.DateTime)
			End If


			If Not Reader.IsDBNull(Reader.GetOrdinal("AckTime")) Then
				m_AckTime = CType(Reader.GetValue(Reader.GetOrdinal("AckTime")), System.DateTime)
			End If


			If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
				m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), Int32)
			End If


			If Not Reader.IsDBNull(Reader.GetOrdinal("BatchCode")) Then
				m_BatchCode = CType(Reader.GetValue(Reader.GetOrdinal("BatchCode")), Int32)
			End If


			If Not Reader.IsDBNull(Reader.GetOrdinal("BatchDescription")) Then
				m_BatchDescription = CType(Reader.GetValue(Reader.GetOrdinal("BatchDescription")), String)
			End If


			If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryDate")) Then
				m_ExpiryDate = CType(Reader.GetValue(Reader.GetOrdinal("ExpiryDate")), System.DateTime)
			End If


			If Not Reader.IsDBNull(Reader.GetOrdinal("Quantity")) Then
				' Double columns accept any numeric provider type through CType; a Decimal such as
				' 12.345 becomes the nearest Double.
				m_Quantity = CType(Reader.GetValue(Reader.GetOrdinal("Quantity")), Double)
			End If


			If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) Then
				m_FreeQty = CType(Reader.GetValue(Reader.GetOrdinal("FreeQty")), Double)
			End If


			If Not Reader.IsDBNull(Reader.GetOrdinal("Rate")) Then
				m_Rate = CType(Reader.GetValue(Reader.GetOrdinal("Rate")), Double)
			End If


			If Not Reader.IsDBNull(Reader.GetOrdinal("DiscPer")) Then
				m_DiscPer = CType(Reader.GetValue(Reader.GetOrdinal("DiscPer")), Double)
			End If


			If Not Reader.IsDBNull(Reader.GetOrdinal("DiscAmount")) Then
				m_DiscAmount = CType(Reader.GetValue(Reader.GetOrdinal("DiscAmount")), Double)
			End If


			If Not Reader.IsDBNull(Reader.GetOrdinal("OverallDiscount")) Then
				m_OverallDiscount = CType(Reader.GetValue(Reader.GetOrdinal("OverallDiscount")), Double)
			End If


			If Not Reader.IsDBNull(Reader.GetOrdinal("GrossAmount")) Then
				m_GrossAmount = CType(Reader.GetValue(Reader.GetOrdinal("GrossAmount")), Double)
			End If


			If Not Reader.IsDBNull(Reader.GetOrdinal("VatAmount")) Then
				m_VatAmount = CType(Reader.GetValue(Reader.GetOrdinal("VatAmount")), Double)
			End If


			If Not Reader.IsDBNull(Reader.GetOrdinal("TotalAmount")) Then
				m_TotalAmount = CType(Reader.GetValue(Reader.GetOrdinal("TotalAmount")), Double)
			End If


			If Not Reader.IsDBNull(Reader.GetOrdinal("Mrp")) Then
				m_Mrp = CType(Reader.GetValue(Reader.GetOrdinal("Mrp")), Double)
			End If


			If Not Reader.IsDBNull(Reader.GetOrdinal("SalePrice")) Then
				m_SalePrice = CType(Reader.GetValue(Reader.GetOrdinal("SalePrice")), Double)
			End If


			If Not Reader.IsDBNull(Reader.GetOrdinal("SaleUnit")) Then
				m_SaleUnit = CType(Reader.GetValue(Reader.GetOrdinal("SaleUnit")), Double)
			End If


			If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxCode")) Then
				m_PurchaseTaxCode = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseTaxCode")), Int32)
			End If


			If Not Reader.IsDBNull(Reader.GetOrdinal("OverallDiscValue")) Then
				m_OverallDiscValue = CType(Reader.GetValue(Reader.GetOrdinal("OverallDiscValue")), Double)
			End If


			If Not Reader.IsDBNull(Reader.GetOrdinal("BatchType")) Then
				' An OverflowException from a value outside 0 to 255, e.g. 300, ends the copy
				' here, so every later column stays unread.
				m_BatchType = CType(Reader.GetValue(Reader.GetOrdinal("BatchType")), Byte)
			End If


			If Not Reader.IsDBNull(Reader.GetOrdinal("RateMode")) Then
				m_RateMode = CType(Reader.GetValue(Reader.GetOrdinal("RateMode")), Byte)
			End If


			If Not Reader.IsDBNull(Reader.GetOrdinal("LessPercentage")) Then
				m_LessPercentage = CType(Reader.GetValue(Reader.GetOrdinal("LessPercentage")), Double)
			End If


			If Not Reader.IsDBNull(Reader.GetOrdinal("AcceptedQty")) Then
				m_AcceptedQty = CType(Reader.GetValue(Reader.GetOrdinal("AcceptedQty")), Double)
			End If


			If Not Reader.IsDBNull(Reader.GetOrdinal("RejectedQty")) Then
				m_RejectedQty = CType(Reader.GetValue(Reader.GetOrdinal("RejectedQty")), Double)
			End If


			If Not Reader.IsDBNull(Reader.GetOrdinal("TerminalNumber")) Then
				m_TerminalNumber = CType(Reader.GetValue(Reader.GetOrdinal("TerminalNumber")), Int32)
			End If


			If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
				' Remarks is read like the other strings; a NULL leaves the previous text in
				' place.
				m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
			End If


			If Not Reader.IsDBNull(Reader.GetOrdinal("AckMode")) Then
				m_AckMode = CType(Reader.GetValue(Reader.GetOrdinal("AckMode")), Int32)
			End If


			If Not Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice")) Then
				m_PurchasePrice = CType(Reader.GetValue(Reader.GetOrdinal("PurchasePrice")), Double)
			End If


			If Not Reader.IsDBNull(Reader.GetOrdinal("SalesTaxCode")) Then
				m_SalesTaxCode = CType(Reader.GetValue(Reader.GetOrdinal("SalesTaxCode")), Int32)
			End If


			If Not Reader.IsDBNull(Reader.GetOrdinal("GenBatchCode")) Then
				m_GenBatchCode = CType(Reader.GetValue(Reader.GetOrdinal("GenBatchCode")), Int32)
			End If


			If Not Reader.IsDBNull(Reader.GetOrdinal("FSF")) Then
				m_FSF = CType(Reader.GetValue(Reader.GetOrdinal("FSF")), Double)
			End If


			If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseUnit")) Then
				m_PurchaseUnit = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseUnit")), Double)
			End If


			If Not Reader.IsDBNull(Reader.GetOrdinal("ItemCost")) Then
				m_ItemCost = CType(Reader.GetValue(Reader.GetOrdinal("ItemCost")), Double)
			End If


			If Not Reader.IsDBNull(Reader.GetOrdinal("ClaimFromDate")) Then
				m_ClaimFromDate = CType(Reader.GetValue(Reader.GetOrdinal("ClaimFromDate")), System.DateTime)
			End If


			If Not Reader.IsDBNull(Reader.GetOrdinal("ClaimTodate")) Then
				m_ClaimTodate = CType(Reader.GetValue(Reader.GetOrdinal("ClaimTodate")), System.DateTime)
			End If


			If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then
				' ID is loaded like any other column; this method does not treat it as a key.
				m_ID = CType(Reader.GetValue(Reader.GetOrdinal("ID")), Int32)
			End If


			If Not Reader.IsDBNull(Reader.GetOrdinal("RejectedGenBatchCode")) Then
				m_RejectedGenBatchCode = CType(Reader.GetValue(Reader.GetOrdinal("RejectedGenBatchCode")), Int32)
			End If

		Catch ex As Exception
			' Any failure, including a missing column or a failed conversion, is rethrown to the
			' caller. Fields assigned before the failing column keep their new values.
			Throw ex
		End Try
	End Sub

End Class
