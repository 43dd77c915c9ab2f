' Holds one row of the CustomerAdjDetail table as typed fields and tracks which columns a caller
' has changed, for the inherited GenericWrapper logic to use. A loaded row flows from an
' IDataReader into the private fields through SetFieldValuesToFieldMembers, which writes the
' fields directly. Caller changes flow the other way through the property setters, which write the
' field and also record the column in DirtyFields and its value in AssignmentParams under
' "@param_" plus the column name. Every accessor first consults the inherited IsAffected flag, and
' every setter also consults the inherited ExpressionParams, so those base members gate all access
' to the row. Subclasses are built only through the two protected constructors, which both set
' Table to "CustomerAdjDetail".
Imports Fennoren.FrameWork.Db

''' <summary>
''' Base implementation of table CustomerAdjDetail. 
''' </summary>
<Serializable()> _
Public MustInherit Class GenericCustomerAdjDetail
	Inherits GenericWrapper


#Region "Fields"

	Private m_SeriesTransId As Integer
	Private m_SeriesName As String
	Private m_TransNo As String
	Private m_AdjustmentNumber As Integer
	''' <summary>
	''' AdjustmentDate and AdjustmentTime are separate DateTime fields, each filled from its own
	''' column; nothing in this class combines them into one value.
	''' </summary>
	Private m_AdjustmentDate As DateTime
	Private m_AdjustmentTime As DateTime
	Private m_ProductCode As Integer
	Private m_BatchCode As Integer
	Private m_BatchDescription As String
	Private m_ExpiryDate As DateTime
	''' <summary>
	''' Quantities, prices and amounts are all Double, so decimal database values pass through
	''' binary floating point on load and may not round-trip exactly.
	''' </summary>
	Private m_Quantity As Double
	Private m_FreeQty As Double
	Private m_AcceptedQuantity As Double
	Private m_AcceptedFreeQty As Double
	Private m_RejectedQuantity As Double
	Private m_RejectedFreeQty As Double
	Private m_Rate As Double
	Private m_DiscPer As Double
	Private m_DiscAmount As Double
	Private m_OverAllDiscount As Double
	Private m_OverallDiscValue As Double
	Private m_GrossAmount As Double
	Private m_VatAmount As Double
	Private m_TotalAmount As Double
	Private m_MRP As Double
	Private m_SalePrice As Double
	Private m_SaleUnit As Double
	Private m_PurchaseTaxCode As Integer
	Private m_CustomerCode As Integer
	''' <summary>
	''' BatchType and RateMode are Byte, so only 0 to 255 fit; a stored value of 300 makes the
	''' conversion in SetFieldValuesToFieldMembers throw an OverflowException.
	''' </summary>
	Private m_BatchType As Byte
	Private m_RateMode As Byte
	Private m_LessPercentage As Double
	Private m_ReferenceNumber As String
	''' <summary>
	''' Unlike the DateTime fields, ReferenceDate is kept as a String, so it is stored and returned
	''' as plain text with no parsing or format check.
	''' </summary>
	Private m_ReferenceDate As String
	Private m_TerminalNumber As Integer
	Private m_ExpiryBatchCode As Integer
	''' <summary>
	''' Id is an ordinary settable column in this class; nothing here treats it as a key or stops a
	''' caller from changing it.
	''' </summary>
	Private m_Id As Integer
	Private m_SalesManCode As Integer
	Private m_Remarks As String
	Private m_SalesTaxCode As Integer
	Private m_PurchasePrice As Double


#End Region


#Region "Property Members"
	''' <summary>
	''' Each column property follows the same pattern. The getter throws
	''' NoCurrentCustomerAdjDetailException whenever the inherited IsAffected flag is true,
	''' otherwise it returns the field. The setter runs two guards and then makes three writes that
	''' must stay in step.
	''' </summary>
	Public Property SeriesTransId() As Integer
		Get
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			Return m_SeriesTransId
		End Get
		Set(ByVal Value As Integer)
			' Both guards run before any write, so a rejected assignment leaves the field,
			' DirtyFields and AssignmentParams all exactly as they were.
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			' A column that already has "@param_SeriesTransId" in ExpressionParams cannot also
			' take a plain value. The exception carries the bare column name, "SeriesTransId", so
			' the caller can tell which column clashed.
			If ExpressionParams.ContainsKey("@param_SeriesTransId") Then Throw New ExpressionFoundException("SeriesTransId")
			m_SeriesTransId = Value
			' DirtyFields is keyed by the column name, and the value is that same name. Because
			' the write is a keyed assignment, setting the same property twice leaves one entry,
			' not two.
			DirtyFields.Item("SeriesTransId") = "SeriesTransId"
			' AssignmentParams keeps only the latest value for each parameter name. For example,
			' setting SeriesTransId to 5 and then to 7 leaves 7 under "@param_SeriesTransId",
			' matching m_SeriesTransId.
			AssignmentParams.Item("@param_SeriesTransId") = Value
		End Set

	End Property
	''' <summary>
	''' The String setters accept Nothing and store it unchanged in both the field and
	''' AssignmentParams; no conversion to DBNull happens in this class.
	''' </summary>
	Public Property SeriesName() As String
		Get
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			Return m_SeriesName
		End Get
		Set(ByVal Value As String)
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			If ExpressionParams.ContainsKey("@param_SeriesName") Then Throw New ExpressionFoundException("SeriesName")
			m_SeriesName = Value
			DirtyFields.Item("SeriesName") = "SeriesName"
			AssignmentParams.Item("@param_SeriesName") = Value
		End Set

	End Property
	''' <summary>
	''' TransNo is text, so a value such as "007" keeps its leading zeros, where an Integer column
	''' would not.
	''' </summary>
	Public Property TransNo() As String
		Get
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			Return m_TransNo
		End Get
		Set(ByVal Value As String)
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			If ExpressionParams.ContainsKey("@param_TransNo") Then Throw New ExpressionFoundException("TransNo")
			m_TransNo = Value
			DirtyFields.Item("TransNo") = "TransNo"
			AssignmentParams.Item("@param_TransNo") = Value
		End Set

	End Property
	Public Property AdjustmentNumber() As Integer
		Get
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			Return m_AdjustmentNumber
		End Get
		Set(ByVal Value As Integer)
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			If ExpressionParams.ContainsKey("@param_AdjustmentNumber") Then Throw New ExpressionFoundException("AdjustmentNumber")
			m_AdjustmentNumber = Value
			DirtyFields.Item("AdjustmentNumber") = "AdjustmentNumber"
			AssignmentParams.Item("@param_AdjustmentNumber") = Value
		End Set

	End Property
	''' <summary>
	''' DateTime is a value type, so reading AdjustmentDate before any load or set returns
	''' DateTime.MinValue rather than Nothing.
	''' </summary>
	Public Property AdjustmentDate() As DateTime
		Get
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			Return m_AdjustmentDate
		End Get
		Set(ByVal Value As DateTime)
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			If ExpressionParams.ContainsKey("@param_AdjustmentDate") Then Throw New ExpressionFoundException("AdjustmentDate")
			m_AdjustmentDate = Value
			DirtyFields.Item("AdjustmentDate") = "AdjustmentDate"
			AssignmentParams.Item("@param_AdjustmentDate") = Value
		End Set

	End Property
	Public Property AdjustmentTime() As DateTime
		Get
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			Return m_AdjustmentTime
		End Get
		Set(ByVal Value As DateTime)
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			If ExpressionParams.ContainsKey("@param_AdjustmentTime") Then Throw New ExpressionFoundException("AdjustmentTime")
			m_AdjustmentTime = Value
			DirtyFields.Item("AdjustmentTime") = "AdjustmentTime"
			AssignmentParams.Item("@param_AdjustmentTime") = Value
		End Set

	End Property
	''' <summary>
	''' The code columns such as ProductCode and BatchCode are plain Integers; the setter does not
	''' check that the code exists anywhere.
	''' </summary>
	Public Property ProductCode() As Integer
		Get
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			Return m_ProductCode
		End Get
		Set(ByVal Value As Integer)
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			If ExpressionParams.ContainsKey("@param_ProductCode") Then Throw New ExpressionFoundException("ProductCode")
			m_ProductCode = Value
			DirtyFields.Item("ProductCode") = "ProductCode"
			AssignmentParams.Item("@param_ProductCode") = Value
		End Set

	End Property
	Public Property BatchCode() As Integer
		Get
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			Return m_BatchCode
		End Get
		Set(ByVal Value As Integer)
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			If ExpressionParams.ContainsKey("@param_BatchCode") Then Throw New ExpressionFoundException("BatchCode")
			m_BatchCode = Value
			DirtyFields.Item("BatchCode") = "BatchCode"
			AssignmentParams.Item("@param_BatchCode") = Value
		End Set

	End Property
	Public Property BatchDescription() As String
		Get
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			Return m_BatchDescription
		End Get
		Set(ByVal Value As String)
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			If ExpressionParams.ContainsKey("@param_BatchDescription") Then Throw New ExpressionFoundException("BatchDescription")
			m_BatchDescription = Value
			DirtyFields.Item("BatchDescription") = "BatchDescription"
			AssignmentParams.Item("@param_BatchDescription") = Value
		End Set

	End Property
	Public Property ExpiryDate() As DateTime
		Get
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			Return m_ExpiryDate
		End Get
		Set(ByVal Value As DateTime)
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			If ExpressionParams.ContainsKey("@param_ExpiryDate") Then Throw New ExpressionFoundException("ExpiryDate")
			m_ExpiryDate = Value
			DirtyFields.Item("ExpiryDate") = "ExpiryDate"
			AssignmentParams.Item("@param_ExpiryDate") = Value
		End Set

	End Property
	''' <summary>
	''' The setter does no range check, so zero or negative quantities are recorded exactly as
	''' given.
	''' </summary>
	Public Property Quantity() As Double
		Get
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			Return m_Quantity
		End Get
		Set(ByVal Value As Double)
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			If ExpressionParams.ContainsKey("@param_Quantity") Then Throw New ExpressionFoundException("Quantity")
			m_Quantity = Value
			DirtyFields.Item("Quantity") = "Quantity"
			AssignmentParams.Item("@param_Quantity") = Value
		End Set

	End Property
	Public Property FreeQty() As Double
		Get
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			Return m_FreeQty
		End Get
		Set(ByVal Value As Double)
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			If ExpressionParams.ContainsKey("@param_FreeQty") Then Throw New ExpressionFoundException("FreeQty")
			m_FreeQty = Value
			DirtyFields.Item("FreeQty") = "FreeQty"
			AssignmentParams.Item("@param_FreeQty") = Value
		End Set

	End Property
	''' <summary>
	''' Accepted and rejected quantities are independent columns. No setter checks that they add up
	''' to Quantity, so Quantity 10 with AcceptedQuantity 6 and RejectedQuantity 6 is kept as is.
	''' </summary>
	Public Property AcceptedQuantity() As Double
		Get
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			Return m_AcceptedQuantity
		End Get
		Set(ByVal Value As Double)
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			If ExpressionParams.ContainsKey("@param_AcceptedQuantity") Then Throw New ExpressionFoundException("AcceptedQuantity")
			m_AcceptedQuantity = Value
			DirtyFields.Item("AcceptedQuantity") = "AcceptedQuantity"
			AssignmentParams.Item("@param_AcceptedQuantity") = Value
		End Set

	End Property
	Public Property AcceptedFreeQty() As Double
		Get
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			Return m_AcceptedFreeQty
		End Get
		Set(ByVal Value As Double)
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			If ExpressionParams.ContainsKey("@param_AcceptedFreeQty") Then Throw New ExpressionFoundException("AcceptedFreeQty")
			m_AcceptedFreeQty = Value
			DirtyFields.Item("AcceptedFreeQty") = "AcceptedFreeQty"
			AssignmentParams.Item("@param_AcceptedFreeQty") = Value
		End Set

	End Property
	Public Property RejectedQuantity() As Double
		Get
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			Return m_RejectedQuantity
		End Get
		Set(ByVal Value As Double)
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			If ExpressionParams.ContainsKey("@param_RejectedQuantity") Then Throw New ExpressionFoundException("RejectedQuantity")
			m_RejectedQuantity = Value
			DirtyFields.Item("RejectedQuantity") = "RejectedQuantity"
			AssignmentParams.Item("@param_RejectedQuantity") = Value
		End Set

	End Property
	Public Property RejectedFreeQty() As Double
		Get
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			Return m_RejectedFreeQty
		End Get
		Set(ByVal Value As Double)
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			If ExpressionParams.ContainsKey("@param_RejectedFreeQty") Then Throw New ExpressionFoundException("RejectedFreeQty")
			m_RejectedFreeQty = Value
			DirtyFields.Item("RejectedFreeQty") = "RejectedFreeQty"
			AssignmentParams.Item("@param_RejectedFreeQty") = Value
		End Set

	End Property
	Public Property Rate() As Double
		Get
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			Return m_Rate
		End Get
		Set(ByVal Value As Double)
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			If ExpressionParams.ContainsKey("@param_Rate") Then Throw New ExpressionFoundException("Rate")
			m_Rate = Value
			DirtyFields.Item("Rate") = "Rate"
			AssignmentParams.Item("@param_Rate") = Value
		End Set

	End Property
	''' <summary>
	''' DiscPer and DiscAmount are set separately. Changing one does not recompute the other, and it
	''' does not recompute GrossAmount, VatAmount or TotalAmount.
	''' </summary>
	Public Property DiscPer() As Double
		Get
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			Return m_DiscPer
		End Get
		Set(ByVal Value As Double)
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			If ExpressionParams.ContainsKey("@param_DiscPer") Then Throw New ExpressionFoundException("DiscPer")
			m_DiscPer = Value
			DirtyFields.Item("DiscPer") = "DiscPer"
			AssignmentParams.Item("@param_DiscPer") = Value
		End Set

	End Property
	Public Property DiscAmount() As Double
		Get
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			Return m_DiscAmount
		End Get
		Set(ByVal Value As Double)
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			If ExpressionParams.ContainsKey("@param_DiscAmount") Then Throw New ExpressionFoundException("DiscAmount")
			m_DiscAmount = Value
			DirtyFields.Item("DiscAmount") = "DiscAmount"
			AssignmentParams.Item("@param_DiscAmount") = Value
		End Set

	End Property
	Public Property OverAllDiscount() As Double
		Get
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			Return m_OverAllDiscount
		End Get
		Set(ByVal Value As Double)
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			If ExpressionParams.ContainsKey("@param_OverAllDiscount") Then Throw New ExpressionFoundException("OverAllDiscount")
			m_OverAllDiscount = Value
			DirtyFields.Item("OverAllDiscount") = "OverAllDiscount"
			AssignmentParams.Item("@param_OverAllDiscount") = Value
		End Set

	End Property
	Public Property OverallDiscValue() As Double
		Get
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			Return m_OverallDiscValue
		End Get
		Set(ByVal Value As Double)
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			If ExpressionParams.ContainsKey("@param_OverallDiscValue") Then Throw New ExpressionFoundException("OverallDiscValue")
			m_OverallDiscValue = Value
			DirtyFields.Item("OverallDiscValue") = "OverallDiscValue"
			AssignmentParams.Item("@param_OverallDiscValue") = Value
		End Set

	End Property
	Public Property GrossAmount() As Double
		Get
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			Return m_GrossAmount
		End Get
		Set(ByVal Value As Double)
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			If ExpressionParams.ContainsKey("@param_GrossAmount") Then Throw New ExpressionFoundException("GrossAmount")
			m_GrossAmount = Value
			DirtyFields.Item("GrossAmount") = "GrossAmount"
			AssignmentParams.Item("@param_GrossAmount") = Value
		End Set

	End Property
	Public Property VatAmount() As Double
		Get
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			Return m_VatAmount
		End Get
		Set(ByVal Value As Double)
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			If ExpressionParams.ContainsKey("@param_VatAmount") Then Throw New ExpressionFoundException("VatAmount")
			m_VatAmount = Value
			DirtyFields.Item("VatAmount") = "VatAmount"
			AssignmentParams.Item("@param_VatAmount") = Value
		End Set

	End Property
	''' <summary>
	''' TotalAmount is stored as given. This class never derives it from GrossAmount, VatAmount or
	''' the discount fields, so the caller must keep these consistent.
	''' </summary>
	Public Property TotalAmount() As Double
		Get
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			Return m_TotalAmount
		End Get
		Set(ByVal Value As Double)
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			If ExpressionParams.ContainsKey("@param_TotalAmount") Then Throw New ExpressionFoundException("TotalAmount")
			m_TotalAmount = Value
			DirtyFields.Item("TotalAmount") = "TotalAmount"
			AssignmentParams.Item("@param_TotalAmount") = Value
		End Set

	End Property
	Public Property MRP() As Double
		Get
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			Return m_MRP
		End Get
		Set(ByVal Value As Double)
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			If ExpressionParams.ContainsKey("@param_MRP") Then Throw New ExpressionFoundException("MRP")
			m_MRP = Value
			DirtyFields.Item("MRP") = "MRP"
			AssignmentParams.Item("@param_MRP") = Value
		End Set

	End Property
	Public Property SalePrice() As Double
		Get
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			Return m_SalePrice
		End Get
		Set(ByVal Value As Double)
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			If ExpressionParams.ContainsKey("@param_SalePrice") Then Throw New ExpressionFoundException("SalePrice")
			m_SalePrice = Value
			DirtyFields.Item("SalePrice") = "SalePrice"
			AssignmentParams.Item("@param_SalePrice") = Value
		End Set

	End Property
	Public Property SaleUnit() As Double
		Get
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			Return m_SaleUnit
		End Get
		Set(ByVal Value As Double)
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			If ExpressionParams.ContainsKey("@param_SaleUnit") Then Throw New ExpressionFoundException("SaleUnit")
			m_SaleUnit = Value
			DirtyFields.Item("SaleUnit") = "SaleUnit"
			AssignmentParams.Item("@param_SaleUnit") = Value
		End Set

	End Property
	Public Property PurchaseTaxCode() As Integer
		Get
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			Return m_PurchaseTaxCode
		End Get
		Set(ByVal Value As Integer)
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			If ExpressionParams.ContainsKey("@param_PurchaseTaxCode") Then Throw New ExpressionFoundException("PurchaseTaxCode")
			m_PurchaseTaxCode = Value
			DirtyFields.Item("PurchaseTaxCode") = "PurchaseTaxCode"
			AssignmentParams.Item("@param_PurchaseTaxCode") = Value
		End Set

	End Property
	Public Property CustomerCode() As Integer
		Get
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			Return m_CustomerCode
		End Get
		Set(ByVal Value As Integer)
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			If ExpressionParams.ContainsKey("@param_CustomerCode") Then Throw New ExpressionFoundException("CustomerCode")
			m_CustomerCode = Value
			DirtyFields.Item("CustomerCode") = "CustomerCode"
			AssignmentParams.Item("@param_CustomerCode") = Value
		End Set

	End Property
	''' <summary>
	''' BatchType takes a Byte, so any value passed in must already fit 0 to 255 before this setter
	''' runs.
	''' </summary>
	Public Property BatchType() As Byte
		Get
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			Return m_BatchType
		End Get
		Set(ByVal Value As Byte)
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			If ExpressionParams.ContainsKey("@param_BatchType") Then Throw New ExpressionFoundException("BatchType")
			m_BatchType = Value
			DirtyFields.Item("BatchType") = "BatchType"
			AssignmentParams.Item("@param_BatchType") = Value
		End Set

	End Property
	Public Property RateMode() As Byte
		Get
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			Return m_RateMode
		End Get
		Set(ByVal Value As Byte)
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			If ExpressionParams.ContainsKey("@param_RateMode") Then Throw New ExpressionFoundException("RateMode")
			m_RateMode = Value
			DirtyFields.Item("RateMode") = "RateMode"
			AssignmentParams.Item("@param_RateMode") = Value
		End Set

	End Property
	Public Property LessPercentage() As Double
		Get
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			Return m_LessPercentage
		End Get
		Set(ByVal Value As Double)
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			If ExpressionParams.ContainsKey("@param_LessPercentage") Then Throw New ExpressionFoundException("LessPercentage")
			m_LessPercentage = Value
			DirtyFields.Item("LessPercentage") = "LessPercentage"
			AssignmentParams.Item("@param_LessPercentage") = Value
		End Set

	End Property
	Public Property ReferenceNumber() As String
		Get
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			Return m_ReferenceNumber
		End Get
		Set(ByVal Value As String)
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			If ExpressionParams.ContainsKey("@param_ReferenceNumber") Then Throw New ExpressionFoundException("ReferenceNumber")
			m_ReferenceNumber = Value
			DirtyFields.Item("ReferenceNumber") = "ReferenceNumber"
			AssignmentParams.Item("@param_ReferenceNumber") = Value
		End Set

	End Property
	''' <summary>
	''' ReferenceDate stays a String through this setter as well, and AssignmentParams receives the
	''' text, not a date.
	''' </summary>
	Public Property ReferenceDate() As String
		Get
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			Return m_ReferenceDate
		End Get
		Set(ByVal Value As String)
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			If ExpressionParams.ContainsKey("@param_ReferenceDate") Then Throw New ExpressionFoundException("ReferenceDate")
			m_ReferenceDate = Value
			DirtyFields.Item("ReferenceDate") = "ReferenceDate"
			AssignmentParams.Item("@param_ReferenceDate") = Value
		End Set

	End Property
	Public Property TerminalNumber() As Integer
		Get
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			Return m_TerminalNumber
		End Get
		Set(ByVal Value As Integer)
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			If ExpressionParams.ContainsKey("@param_TerminalNumber") Then Throw New ExpressionFoundException("TerminalNumber")
			m_TerminalNumber = Value
			DirtyFields.Item("TerminalNumber") = "TerminalNumber"
			AssignmentParams.Item("@param_TerminalNumber") = Value
		End Set

	End Property
	Public Property ExpiryBatchCode() As Integer
		Get
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			Return m_ExpiryBatchCode
		End Get
		Set(ByVal Value As Integer)
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			If ExpressionParams.ContainsKey("@param_ExpiryBatchCode") Then Throw New ExpressionFoundException("ExpiryBatchCode")
			m_ExpiryBatchCode = Value
			DirtyFields.Item("ExpiryBatchCode") = "ExpiryBatchCode"
			AssignmentParams.Item("@param_ExpiryBatchCode") = Value
		End Set

	End Property
	Public Property Id() As Integer
		Get
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			Return m_Id
		End Get
		Set(ByVal Value As Integer)
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			If ExpressionParams.ContainsKey("@param_Id") Then Throw New ExpressionFoundException("Id")
			m_Id = Value
			DirtyFields.Item("Id") = "Id"
			AssignmentParams.Item("@param_Id") = Value
		End Set

	End Property
	Public Property SalesManCode() As Integer
		Get
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			Return m_SalesManCode
		End Get
		Set(ByVal Value As Integer)
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			If ExpressionParams.ContainsKey("@param_SalesManCode") Then Throw New ExpressionFoundException("SalesManCode")
			m_SalesManCode = Value
			DirtyFields.Item("SalesManCode") = "SalesManCode"
			AssignmentParams.Item("@param_SalesManCode") = Value
		End Set

	End Property
	Public Property Remarks() As String
		Get
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			Return m_Remarks
		End Get
		Set(ByVal Value As String)
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			If ExpressionParams.ContainsKey("@param_Remarks") Then Throw New ExpressionFoundException("Remarks")
			m_Remarks = Value
			DirtyFields.Item("Remarks") = "Remarks"
			AssignmentParams.Item("@param_Remarks") = Value
		End Set

	End Property
	Public Property SalesTaxCode() As Integer
		Get
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			Return m_SalesTaxCode
		End Get
		Set(ByVal Value As Integer)
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			If ExpressionParams.ContainsKey("@param_SalesTaxCode") Then Throw New ExpressionFoundException("SalesTaxCode")
			m_SalesTaxCode = Value
			DirtyFields.Item("SalesTaxCode") = "SalesTaxCode"
			AssignmentParams.Item("@param_SalesTaxCode") = Value
		End Set

	End Property
	''' <summary>
	''' PurchasePrice is the last column. It has no link to SalePrice, Rate or MRP, and setting it
	''' changes only its own field and entries.
	''' </summary>
	Public Property PurchasePrice() As Double
		Get
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			Return m_PurchasePrice
		End Get
		Set(ByVal Value As Double)
			If IsAffected Then Throw New NoCurrentCustomerAdjDetailException
			If ExpressionParams.ContainsKey("@param_PurchasePrice") Then Throw New ExpressionFoundException("PurchasePrice")
			m_PurchasePrice = Value
			DirtyFields.Item("PurchasePrice") = "PurchasePrice"
			AssignmentParams.Item("@param_PurchasePrice") = Value
		End Set

	End Property
#End Region


#Region "Constructors"

	''' <summary>
	''' Returns an instance of GenericCustomerAdjDetail class
	''' </summary>
	''' <param name="Connection">IDbConnection object</param>
	''' <param name="Transaction">Transaction object. By default, it is Nothing</param>
	''' <remarks>Created an instance of class GenericCustomerAdjDetail in the context of Transaction object if it is passed</remarks>	
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		' Forwards the connection and the optional transaction to the base class unchanged;
		' Transaction is Nothing when the caller omits it.
		MyBase.New(Connection, Transaction)
		' Table is assigned only after the base constructor returns, so every instance ends with
		' this table name. It must name the same table whose columns SetFieldValuesToFieldMembers
		' reads.
		Table = "CustomerAdjDetail"
	End Sub
	''' <summary>
	''' Returns an instance of the GenericCustomerAdjDetail class
	''' </summary>
	''' <param name="Condition">Condition under which the row is identified in the CustomerAdjDetail table</param>
	''' <param name="Connection">IDbConnection object</param>
	''' <param name="Transaction">Transaction object</param>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		' Condition, Transaction and IsLockRequired go to the base class unchanged. When omitted,
		' IsLockRequired is False and Transaction is Nothing. This class neither builds nor checks
		' the Condition text itself.
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		' Sets the same table name as the other constructor, so both creation paths point at
		' CustomerAdjDetail.
		Table = "CustomerAdjDetail"
	End Sub
#End Region
	''' <summary>
	''' Reads the values after obtaining an object 
	''' </summary>
	''' <param name="Reader">Current DataReader object</param>
	''' <remarks>Reads values from individual columns of a CustomerAdjDetail row, deserializes it to appropriate data type and stores the values to the corresponding member fields</remarks>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		' Copies the reader's current row into the fields, so the reader must already sit on a
		' row. Columns are found by name, so their order in the query does not matter, but all 41
		' names must be present; GetOrdinal fails on a missing name. The method writes the m_
		' fields directly and bypasses the setters, so loading a row runs no IsAffected or
		' ExpressionParams check and adds nothing to DirtyFields or AssignmentParams.
		Try
			' A null column skips the assignment, so the field keeps whatever it held before
			' rather than being reset. For example, if the object held 12 and the row's
			' SeriesTransId is null, 12 remains. CType from Object to Integer rounds fractional
			' values half to even, so 12.5 becomes 12 and 13.5 becomes 14, and a value outside the
			' Integer range throws OverflowException.
			If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then m_SeriesTransId = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")), Integer)
			' CType to String turns a non-string column value into its text form instead of
			' failing.
			If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentNumber")) Then m_AdjustmentNumber = CType(Reader.GetValue(Reader.GetOrdinal("AdjustmentNumber")), Integer)
			' A value that CType cannot turn into a DateTime throws InvalidCastException at this
			' column. Any fields already read above it keep their new values.
			If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentDate")) Then m_AdjustmentDate = CType(Reader.GetValue(Reader.GetOrdinal("AdjustmentDate")), DateTime)
			If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentTime")) Then m_AdjustmentTime = CType(Reader.GetValue(Reader.GetOrdinal("AdjustmentTime")), DateTime)
			If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), Integer)
			If Not Reader.IsDBNull(Reader.GetOrdinal("BatchCode")) Then m_BatchCode = CType(Reader.GetValue(Reader.GetOrdinal("BatchCode")), Integer)
			If Not Reader.IsDBNull(Reader.GetOrdinal("BatchDescription")) Then m_BatchDescription = CType(Reader.GetValue(Reader.GetOrdinal("BatchDescription")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryDate")) Then m_ExpiryDate = CType(Reader.GetValue(Reader.GetOrdinal("ExpiryDate")), DateTime)
			' Numeric columns of any width convert to Double here, so an integer or decimal column
			' can both feed a Double field.
			If Not Reader.IsDBNull(Reader.GetOrdinal("Quantity")) Then m_Quantity = CType(Reader.GetValue(Reader.GetOrdinal("Quantity")), Double)
			If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) Then m_FreeQty = CType(Reader.GetValue(Reader.GetOrdinal("FreeQty")), Double)
			If Not Reader.IsDBNull(Reader.GetOrdinal("AcceptedQuantity")) Then m_AcceptedQuantity = CType(Reader.GetValue(Reader.GetOrdinal("AcceptedQuantity")), Double)
			If Not Reader.IsDBNull(Reader.GetOrdinal("AcceptedFreeQty")) Then m_AcceptedFreeQty = CType(Reader.GetValue(Reader.GetOrdinal("AcceptedFreeQty")), Double)
			If Not Reader.IsDBNull(Reader.GetOrdinal("RejectedQuantity")) Then m_RejectedQuantity = CType(Reader.GetValue(Reader.GetOrdinal("RejectedQuantity")), Double)
			If Not Reader.IsDBNull(Reader.GetOrdinal("RejectedFreeQty")) Then m_RejectedFreeQty = CType(Reader.GetValue(Reader.GetOrdinal("RejectedFreeQty")), Double)
			If Not Reader.IsDBNull(Reader.GetOrdinal("Rate")) Then m_Rate = CType(Reader.GetValue(Reader.GetOrdinal("Rate")), Double)
			If Not Reader.IsDBNull(Reader.GetOrdinal("DiscPer")) Then m_DiscPer = CType(Reader.GetValue(Reader.GetOrdinal("DiscPer")), Double)
			If Not Reader.IsDBNull(Reader.GetOrdinal("DiscAmount")) Then m_DiscAmount = CType(Reader.GetValue(Reader.GetOrdinal("DiscAmount")), Double)
			If Not Reader.IsDBNull(Reader.GetOrdinal("OverAllDiscount")) Then m_OverAllDiscount = CType(Reader.GetValue(Reader.GetOrdinal("OverAllDiscount")), Double)
			If Not Reader.IsDBNull(Reader.GetOrdinal("OverallDiscValue")) Then m_OverallDiscValue = CType(Reader.GetValue(Reader.GetOrdinal("OverallDiscValue")), Double)
			If Not Reader.IsDBNull(Reader.GetOrdinal("GrossAmount")) Then m_GrossAmount = CType(Reader.GetValue(Reader.GetOrdinal("GrossAmount")), Double)
			If Not Reader.IsDBNull(Reader.GetOrdinal("VatAmount")) Then m_VatAmount = CType(Reader.GetValue(Reader.GetOrdinal("VatAmount")), Double)
			If Not Reader.IsDBNull(Reader.GetOrdinal("TotalAmount")) Then m_TotalAmount = CType(Reader.GetValue(Reader.GetOrdinal("TotalAmount")), Double)
			If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then m_MRP = CType(Reader.GetValue(Reader.GetOrdinal("MRP")), Double)
			If Not Reader.IsDBNull(Reader.GetOrdinal("SalePrice")) Then m_SalePrice = CType(Reader.GetValue(Reader.GetOrdinal("SalePrice")), Double)
			If Not Reader.IsDBNull(Reader.GetOrdinal("SaleUnit")) Then m_SaleUnit = CType(Reader.GetValue(Reader.GetOrdinal("SaleUnit")), Double)
			If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxCode")) Then m_PurchaseTaxCode = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseTaxCode")), Integer)
			If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then m_CustomerCode = CType(Reader.GetValue(Reader.GetOrdinal("CustomerCode")), Integer)
			' Byte columns are converted with range checking, so a stored value above 255 throws
			' at this line.
			If Not Reader.IsDBNull(Reader.GetOrdinal("BatchType")) Then m_BatchType = CType(Reader.GetValue(Reader.GetOrdinal("BatchType")), Byte)
			If Not Reader.IsDBNull(Reader.GetOrdinal("RateMode")) Then m_RateMode = CType(Reader.GetValue(Reader.GetOrdinal("RateMode")), Byte)
			If Not Reader.IsDBNull(Reader.GetOrdinal("LessPercentage")) Then m_LessPercentage = CType(Reader.GetValue(Reader.GetOrdinal("LessPercentage")), Double)
			If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) Then m_ReferenceNumber = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceNumber")), String)
			' ReferenceDate is read as text, matching its String field. A date-typed column here
			' would be turned into its string form by CType.
			If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) Then m_ReferenceDate = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceDate")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("TerminalNumber")) Then m_TerminalNumber = CType(Reader.GetValue(Reader.GetOrdinal("TerminalNumber")), Integer)
			If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryBatchCode")) Then m_ExpiryBatchCode = CType(Reader.GetValue(Reader.GetOrdinal("ExpiryBatchCode")), Integer)
			' Id is loaded like every other column and gets no special handling.
			If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then m_Id = CType(Reader.GetValue(Reader.GetOrdinal("Id")), Integer)
			If Not Reader.IsDBNull(Reader.GetOrdinal("SalesManCode")) Then m_SalesManCode = CType(Reader.GetValue(Reader.GetOrdinal("SalesManCode")), Integer)
			If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("SalesTaxCode")) Then m_SalesTaxCode = CType(Reader.GetValue(Reader.GetOrdinal("SalesTaxCode")), Integer)
			' This is the last of the 41 columns. Only when execution reaches past it does the
			' object hold a full copy of the row.
			If Not Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice")) Then m_PurchasePrice = CType(Reader.GetValue(Reader.GetOrdinal("PurchasePrice")), Double)
		Catch Ex As Exception
			' Any failure from a lookup or a conversion propagates to the caller. Fields already
			' assigned earlier in the loop are not rolled back, so the object can be left holding
			' part of the new row and part of the old values.
			Throw Ex
		End Try

	End Sub
End Class
