' Holds one SPaymentInformation row in memory as typed private fields and exposes each column as a
' guarded property for derived classes to build on. Values arrive in two ways.
' SetFieldValuesToFieldMembers writes the fields directly from a data reader. The property setters
' also record each change in the inherited DirtyFields and AssignmentParams maps, under the column
' name and an "@param_" key. Every getter and setter first checks the inherited IsAffected flag,
' and every setter refuses a column that already has an ExpressionParams entry. The constructors
' pass the connection and optional transaction to GenericWrapper and then set Table.
Option Strict Off
Option Explicit On
Imports Fennoren.ShopaidExceptions.DShopaid


''' <summary>
''' Cannot be created directly because the class is MustInherit and both constructors are Protected,
''' so a derived class supplies the concrete type. The Serializable attribute covers the private
''' fields below, so a serialized instance carries its loaded and assigned column values with it.
''' </summary>
<Serializable()> Public MustInherit Class GenericSPaymentInformation
	Inherits Fennoren.GenericWrapper
	
	''' <summary>
	''' Each field mirrors one column, whose name is the field name without the m_ prefix; the
	''' reader and the matching setter are the only writers shown. Until one of them runs, a field
	''' holds its type's default: Nothing for String, zero for numbers, False for Boolean and
	''' Date.MinValue for Date.
	''' </summary>
	Private m_TransactionNumber As String
	Private m_Inv_Voucher_DateTime As Date
	''' <summary>
	''' Byte holds only 0 to 255, so a stored value outside that range makes the CType in
	''' SetFieldValuesToFieldMembers throw instead of loading.
	''' </summary>
	Private m_SeriesTransID As Byte
	Private m_SeriesName As String
	Private m_TransNo As String
	Private m_InvoiceNo As String
	Private m_InvoiceDate As Date
	Private m_PaidUserCode As String
	Private m_PaidTerminalNumber As Integer
	Private m_TempVoucherNumber As String
	''' <summary>
	''' Amounts are Double, so arithmetic on them is binary floating point; for example 0.1 plus 0.2
	''' as Doubles is not exactly 0.3.
	''' </summary>
	Private m_GrossAmount As Double
	Private m_TaxAmount As Double
	Private m_Inv_Voucher_DiscPercent As Double
	Private m_Inv_Voucher_DiscAmount As Double
	Private m_ExcessShortageAmount As Double
	Private m_Inv_Voucher_Amt As Double
	Private m_PaymentMode As Integer
	Private m_TransactionValidity As Integer
	Private m_Cheque_Card_Number As String
	Private m_Cheque_CardExpiry_Date As Date
	Private m_CardDetails As String
	Private m_SupplierCode As String
	Private m_AreaCode As Integer
	Private m_OtherCredits As Double
	''' <summary>
	''' CancelledDate and CancelledTime are separate Date fields, each loaded from its own column;
	''' nothing here combines them.
	''' </summary>
	Private m_CancelledDate As Date
	Private m_CancelledTime As Date
	Private m_CancelledUser As String
	Private m_CancellationReason As String
	Private m_SalesManCode As String
	''' <summary>
	''' A NULL in either FA status column leaves the flag at False, or at whatever an earlier load
	''' put there, because NULL columns are skipped on load.
	''' </summary>
	Private m_FAUpdatedStatus As Boolean
	Private m_FACancelledStatus As Boolean
	Private m_Inv_Voucher_Time As Date
	Private m_Remarks As String
	Private m_CardType As Byte
	Private m_ShiftNumber As Integer
	Private m_ShiftDate As Date

	
	Public Property TransactionNumber() As String
		Get
			' IsAffected is tested before anything else, so while it is true no column can be read
			' or written through these properties, whatever the fields still hold.
			If not IsAffected Then
				return m_TransactionNumber
			Else
				' The getter throws instead of returning a default, so no caller receives the
				' cached value while IsAffected is set.
				Throw new NoCurrentSPaymentInformationException
			End If
		
		End Get
		Set(ByVal Value As String)
			If not IsAffected Then
				' A column that already has an ExpressionParams entry under the same "@param_" key
				' cannot also take a plain value. The exception fires before the field changes, so
				' a rejected assignment leaves the object as it was.
				If ExpressionParams.ContainsKey("@param_TransactionNumber") Then
					Throw New ExpressionFoundException("TransactionNumber")
				Else
					' The field, the DirtyFields entry and the AssignmentParams entry are written
					' together. The key spellings must match the reader's column name and the
					' "@param_" prefix checked above, or the guard and the recorded change would
					' point at different columns.
					m_TransactionNumber = value
					' Both maps are written through their string indexers, so assigning the same
					' property twice writes the same keys again rather than new ones.
					DirtyFields("TransactionNumber") = "TransactionNumber"
					AssignmentParams("@param_TransactionNumber") = value
				End If
			Else
				Throw new NoCurrentSPaymentInformationException 
			End If
		End Set
	
	End Property
	
	''' <summary>
	''' Separate from Inv_Voucher_Time; setting one leaves the other's field and map entries
	''' untouched.
	''' </summary>
	Public Property Inv_Voucher_DateTime() As Date
		Get
			If not IsAffected Then
				return m_Inv_Voucher_DateTime
			Else
				Throw new NoCurrentSPaymentInformationException
			End If
		
		End Get
		Set(ByVal Value As Date)
			If not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Inv_Voucher_DateTime") Then
					Throw New ExpressionFoundException("Inv_Voucher_DateTime")
				Else
					m_Inv_Voucher_DateTime = value
					DirtyFields("Inv_Voucher_DateTime") = "Inv_Voucher_DateTime"
					AssignmentParams("@param_Inv_Voucher_DateTime") = value
				End If
			Else
				Throw new NoCurrentSPaymentInformationException 
			End If
		End Set
	
	End Property
	
	''' <summary>
	''' The parameter is a Byte, so a caller whose value must be narrowed to Byte, such as 300, gets
	''' an OverflowException before this setter body runs.
	''' </summary>
	Public Property SeriesTransID() As Byte
		Get
			If not IsAffected Then
				return m_SeriesTransID
			Else
				Throw new NoCurrentSPaymentInformationException
			End If
		
		End Get
		Set(ByVal Value As Byte)
			If not IsAffected Then
				If ExpressionParams.ContainsKey("@param_SeriesTransID") Then
					Throw New ExpressionFoundException("SeriesTransID")
				Else
					m_SeriesTransID = value
					DirtyFields("SeriesTransID") = "SeriesTransID"
					AssignmentParams("@param_SeriesTransID") = value
				End If
			Else
				Throw new NoCurrentSPaymentInformationException 
			End If
		End Set
	
	End Property
	
	''' <summary>
	''' Nothing is accepted and recorded like any other string; the setter does no length or
	''' emptiness check.
	''' </summary>
	Public Property SeriesName() As String
		Get
			If not IsAffected Then
				return m_SeriesName
			Else
				Throw new NoCurrentSPaymentInformationException
			End If
		
		End Get
		Set(ByVal Value As String)
			If not IsAffected Then
				If ExpressionParams.ContainsKey("@param_SeriesName") Then
					Throw New ExpressionFoundException("SeriesName")
				Else
					m_SeriesName = value
					DirtyFields("SeriesName") = "SeriesName"
					AssignmentParams("@param_SeriesName") = value
				End If
			Else
				Throw new NoCurrentSPaymentInformationException 
			End If
		End Set
	
	End Property
	
	''' <summary>
	''' TransNo and TransactionNumber are distinct columns with distinct keys; changing one leaves
	''' the other's field and dirty entry as they were.
	''' </summary>
	Public Property TransNo() As String
		Get
			If not IsAffected Then
				return m_TransNo
			Else
				Throw new NoCurrentSPaymentInformationException
			End If
		
		End Get
		Set(ByVal Value As String)
			If not IsAffected Then
				If ExpressionParams.ContainsKey("@param_TransNo") Then
					Throw New ExpressionFoundException("TransNo")
				Else
					m_TransNo = value
					DirtyFields("TransNo") = "TransNo"
					AssignmentParams("@param_TransNo") = value
				End If
			Else
				Throw new NoCurrentSPaymentInformationException 
			End If
		End Set
	
	End Property
	
	''' <summary>
	''' An empty string is stored and marked dirty like any other value, not treated as missing.
	''' </summary>
	Public Property InvoiceNo() As String
		Get
			If not IsAffected Then
				return m_InvoiceNo
			Else
				Throw new NoCurrentSPaymentInformationException
			End If
		
		End Get
		Set(ByVal Value As String)
			If not IsAffected Then
				If ExpressionParams.ContainsKey("@param_InvoiceNo") Then
					Throw New ExpressionFoundException("InvoiceNo")
				Else
					m_InvoiceNo = value
					DirtyFields("InvoiceNo") = "InvoiceNo"
					AssignmentParams("@param_InvoiceNo") = value
				End If
			Else
				Throw new NoCurrentSPaymentInformationException 
			End If
		End Set
	
	End Property
	
	''' <summary>
	''' A Date cannot hold Nothing, so assigning Nothing stores Date.MinValue, and that value is put
	''' into AssignmentParams like a real date.
	''' </summary>
	Public Property InvoiceDate() As Date
		Get
			If not IsAffected Then
				return m_InvoiceDate
			Else
				Throw new NoCurrentSPaymentInformationException
			End If
		
		End Get
		Set(ByVal Value As Date)
			If not IsAffected Then
				If ExpressionParams.ContainsKey("@param_InvoiceDate") Then
					Throw New ExpressionFoundException("InvoiceDate")
				Else
					m_InvoiceDate = value
					DirtyFields("InvoiceDate") = "InvoiceDate"
					AssignmentParams("@param_InvoiceDate") = value
				End If
			Else
				Throw new NoCurrentSPaymentInformationException 
			End If
		End Set
	
	End Property
	
	Public Property PaidUserCode() As String
		Get
			If not IsAffected Then
				return m_PaidUserCode
			Else
				Throw new NoCurrentSPaymentInformationException
			End If
		
		End Get
		Set(ByVal Value As String)
			If not IsAffected Then
				If ExpressionParams.ContainsKey("@param_PaidUserCode") Then
					Throw New ExpressionFoundException("PaidUserCode")
				Else
					m_PaidUserCode = value
					DirtyFields("PaidUserCode") = "PaidUserCode"
					AssignmentParams("@param_PaidUserCode") = value
				End If
			Else
				Throw new NoCurrentSPaymentInformationException 
			End If
		End Set
	
	End Property
	
	''' <summary>
	''' Zero is both the default and a legal value, so a getter result of 0 does not show whether
	''' the column was loaded, NULL or never set.
	''' </summary>
	Public Property PaidTerminalNumber() As Integer
		Get
			If not IsAffected Then
				return m_PaidTerminalNumber
			Else
				Throw new NoCurrentSPaymentInformationException
			End If
		
		End Get
		Set(ByVal Value As Integer)
			If not IsAffected Then
				If ExpressionParams.ContainsKey("@param_PaidTerminalNumber") Then
					Throw New ExpressionFoundException("PaidTerminalNumber")
				Else
					m_PaidTerminalNumber = value
					DirtyFields("PaidTerminalNumber") = "PaidTerminalNumber"
					AssignmentParams("@param_PaidTerminalNumber") = value
				End If
			Else
				Throw new NoCurrentSPaymentInformationException 
			End If
		End Set
	
	End Property
	
	Public Property TempVoucherNumber() As String
		Get
			If not IsAffected Then
				return m_TempVoucherNumber
			Else
				Throw new NoCurrentSPaymentInformationException
			End If
		
		End Get
		Set(ByVal Value As String)
			If not IsAffected Then
				If ExpressionParams.ContainsKey("@param_TempVoucherNumber") Then
					Throw New ExpressionFoundException("TempVoucherNumber")
				Else
					m_TempVoucherNumber = value
					DirtyFields("TempVoucherNumber") = "TempVoucherNumber"
					AssignmentParams("@param_TempVoucherNumber") = value
				End If
			Else
				Throw new NoCurrentSPaymentInformationException 
			End If
		End Set
	
	End Property
	
	Public Property GrossAmount() As Double
		Get
			If not IsAffected Then
				return m_GrossAmount
			Else
				Throw new NoCurrentSPaymentInformationException
			End If
		
		End Get
		Set(ByVal Value As Double)
			If not IsAffected Then
				If ExpressionParams.ContainsKey("@param_GrossAmount") Then
					Throw New ExpressionFoundException("GrossAmount")
				Else
					m_GrossAmount = value
					DirtyFields("GrossAmount") = "GrossAmount"
					AssignmentParams("@param_GrossAmount") = value
				End If
			Else
				Throw new NoCurrentSPaymentInformationException 
			End If
		End Set
	
	End Property
	
	''' <summary>
	''' No relation among GrossAmount, TaxAmount, the discount columns and Inv_Voucher_Amt is
	''' computed or checked here; each is stored exactly as given.
	''' </summary>
	Public Property TaxAmount() As Double
		Get
			If not IsAffected Then
				return m_TaxAmount
			Else
				Throw new NoCurrentSPaymentInformationException
			End If
		
		End Get
		Set(ByVal Value As Double)
			If not IsAffected Then
				If ExpressionParams.ContainsKey("@param_TaxAmount") Then
					Throw New ExpressionFoundException("TaxAmount")
				Else
					m_TaxAmount = value
					DirtyFields("TaxAmount") = "TaxAmount"
					AssignmentParams("@param_TaxAmount") = value
				End If
			Else
				Throw new NoCurrentSPaymentInformationException 
			End If
		End Set
	
	End Property
	
	''' <summary>
	''' The percentage and Inv_Voucher_DiscAmount are independent; setting one does not recalculate
	''' the other.
	''' </summary>
	Public Property Inv_Voucher_DiscPercent() As Double
		Get
			If not IsAffected Then
				return m_Inv_Voucher_DiscPercent
			Else
				Throw new NoCurrentSPaymentInformationException
			End If
		
		End Get
		Set(ByVal Value As Double)
			If not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Inv_Voucher_DiscPercent") Then
					Throw New ExpressionFoundException("Inv_Voucher_DiscPercent")
				Else
					m_Inv_Voucher_DiscPercent = value
					DirtyFields("Inv_Voucher_DiscPercent") = "Inv_Voucher_DiscPercent"
					AssignmentParams("@param_Inv_Voucher_DiscPercent") = value
				End If
			Else
				Throw new NoCurrentSPaymentInformationException 
			End If
		End Set
	
	End Property
	
	Public Property Inv_Voucher_DiscAmount() As Double
		Get
			If not IsAffected Then
				return m_Inv_Voucher_DiscAmount
			Else
				Throw new NoCurrentSPaymentInformationException
			End If
		
		End Get
		Set(ByVal Value As Double)
			If not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Inv_Voucher_DiscAmount") Then
					Throw New ExpressionFoundException("Inv_Voucher_DiscAmount")
				Else
					m_Inv_Voucher_DiscAmount = value
					DirtyFields("Inv_Voucher_DiscAmount") = "Inv_Voucher_DiscAmount"
					AssignmentParams("@param_Inv_Voucher_DiscAmount") = value
				End If
			Else
				Throw new NoCurrentSPaymentInformationException 
			End If
		End Set
	
	End Property
	
	''' <summary>
	''' Negative values are accepted, since no Double setter here applies a range check.
	''' </summary>
	Public Property ExcessShortageAmount() As Double
		Get
			If not IsAffected Then
				return m_ExcessShortageAmount
			Else
				Throw new NoCurrentSPaymentInformationException
			End If
		
		End Get
		Set(ByVal Value As Double)
			If not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ExcessShortageAmount") Then
					Throw New ExpressionFoundException("ExcessShortageAmount")
				Else
					m_ExcessShortageAmount = value
					DirtyFields("ExcessShortageAmount") = "ExcessShortageAmount"
					AssignmentParams("@param_ExcessShortageAmount") = value
				End If
			Else
				Throw new NoCurrentSPaymentInformationException 
			End If
		End Set
	
	End Property
	
	Public Property Inv_Voucher_Amt() As Double
		Get
			If not IsAffected Then
				return m_Inv_Voucher_Amt
			Else
				Throw new NoCurrentSPaymentInformationException
			End If
		
		End Get
		Set(ByVal Value As Double)
			If not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Inv_Voucher_Amt") Then
					Throw New ExpressionFoundException("Inv_Voucher_Amt")
				Else
					m_Inv_Voucher_Amt = value
					DirtyFields("Inv_Voucher_Amt") = "Inv_Voucher_Amt"
					AssignmentParams("@param_Inv_Voucher_Amt") = value
				End If
			Else
				Throw new NoCurrentSPaymentInformationException 
			End If
		End Set
	
	End Property
	
	''' <summary>
	''' Stored as a plain Integer with no validation, so any number is accepted and recorded.
	''' </summary>
	Public Property PaymentMode() As Integer
		Get
			If not IsAffected Then
				return m_PaymentMode
			Else
				Throw new NoCurrentSPaymentInformationException
			End If
		
		End Get
		Set(ByVal Value As Integer)
			If not IsAffected Then
				If ExpressionParams.ContainsKey("@param_PaymentMode") Then
					Throw New ExpressionFoundException("PaymentMode")
				Else
					m_PaymentMode = value
					DirtyFields("PaymentMode") = "PaymentMode"
					AssignmentParams("@param_PaymentMode") = value
				End If
			Else
				Throw new NoCurrentSPaymentInformationException 
			End If
		End Set
	
	End Property
	
	''' <summary>
	''' Loaded with CType like PaymentMode, so a stored integer of another width still loads as long
	''' as it fits in an Integer.
	''' </summary>
	Public Property TransactionValidity() As Integer
		Get
			If not IsAffected Then
				return m_TransactionValidity
			Else
				Throw new NoCurrentSPaymentInformationException
			End If
		
		End Get
		Set(ByVal Value As Integer)
			If not IsAffected Then
				If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
					Throw New ExpressionFoundException("TransactionValidity")
				Else
					m_TransactionValidity = value
					DirtyFields("TransactionValidity") = "TransactionValidity"
					AssignmentParams("@param_TransactionValidity") = value
				End If
			Else
				Throw new NoCurrentSPaymentInformationException 
			End If
		End Set
	
	End Property
	
	''' <summary>
	''' Kept as a String, so leading zeros survive; no format check is done.
	''' </summary>
	Public Property Cheque_Card_Number() As String
		Get
			If not IsAffected Then
				return m_Cheque_Card_Number
			Else
				Throw new NoCurrentSPaymentInformationException
			End If
		
		End Get
		Set(ByVal Value As String)
			If not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Cheque_Card_Number") Then
					Throw New ExpressionFoundException("Cheque_Card_Number")
				Else
					m_Cheque_Card_Number = value
					DirtyFields("Cheque_Card_Number") = "Cheque_Card_Number"
					AssignmentParams("@param_Cheque_Card_Number") = value
				End If
			Else
				Throw new NoCurrentSPaymentInformationException 
			End If
		End Set
	
	End Property
	
	Public Property Cheque_CardExpiry_Date() As Date
		Get
			If not IsAffected Then
				return m_Cheque_CardExpiry_Date
			Else
				Throw new NoCurrentSPaymentInformationException
			End If
		
		End Get
		Set(ByVal Value As Date)
			If not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Cheque_CardExpiry_Date") Then
					Throw New ExpressionFoundException("Cheque_CardExpiry_Date")
				Else
					m_Cheque_CardExpiry_Date = value
					DirtyFields("Cheque_CardExpiry_Date") = "Cheque_CardExpiry_Date"
					AssignmentParams("@param_Cheque_CardExpiry_Date") = value
				End If
			Else
				Throw new NoCurrentSPaymentInformationException 
			End If
		End Set
	
	End Property
	
	Public Property CardDetails() As String
		Get
			If not IsAffected Then
				return m_CardDetails
			Else
				Throw new NoCurrentSPaymentInformationException
			End If
		
		End Get
		Set(ByVal Value As String)
			If not IsAffected Then
				If ExpressionParams.ContainsKey("@param_CardDetails") Then
					Throw New ExpressionFoundException("CardDetails")
				Else
					m_CardDetails = value
					DirtyFields("CardDetails") = "CardDetails"
					AssignmentParams("@param_CardDetails") = value
				End If
			Else
				Throw new NoCurrentSPaymentInformationException 
			End If
		End Set
	
	End Property
	
	Public Property SupplierCode() As String
		Get
			If not IsAffected Then
				return m_SupplierCode
			Else
				Throw new NoCurrentSPaymentInformationException
			End If
		
		End Get
		Set(ByVal Value As String)
			If not IsAffected Then
				If ExpressionParams.ContainsKey("@param_SupplierCode") Then
					Throw New ExpressionFoundException("SupplierCode")
				Else
					m_SupplierCode = value
					DirtyFields("SupplierCode") = "SupplierCode"
					AssignmentParams("@param_SupplierCode") = value
				End If
			Else
				Throw new NoCurrentSPaymentInformationException 
			End If
		End Set
	
	End Property
	
	Public Property AreaCode() As Integer
		Get
			If not IsAffected Then
				return m_AreaCode
			Else
				Throw new NoCurrentSPaymentInformationException
			End If
		
		End Get
		Set(ByVal Value As Integer)
			If not IsAffected Then
				If ExpressionParams.ContainsKey("@param_AreaCode") Then
					Throw New ExpressionFoundException("AreaCode")
				Else
					m_AreaCode = value
					DirtyFields("AreaCode") = "AreaCode"
					AssignmentParams("@param_AreaCode") = value
				End If
			Else
				Throw new NoCurrentSPaymentInformationException 
			End If
		End Set
	
	End Property
	
	Public Property OtherCredits() As Double
		Get
			If not IsAffected Then
				return m_OtherCredits
			Else
				Throw new NoCurrentSPaymentInformationException
			End If
		
		End Get
		Set(ByVal Value As Double)
			If not IsAffected Then
				If ExpressionParams.ContainsKey("@param_OtherCredits") Then
					Throw New ExpressionFoundException("OtherCredits")
				Else
					m_OtherCredits = value
					DirtyFields("OtherCredits") = "OtherCredits"
					AssignmentParams("@param_OtherCredits") = value
				End If
			Else
				Throw new NoCurrentSPaymentInformationException 
			End If
		End Set
	
	End Property
	
	''' <summary>
	''' Setting CancelledDate leaves CancelledTime, CancelledUser and CancellationReason as they
	''' are. Each must be assigned on its own for all four to be recorded.
	''' </summary>
	Public Property CancelledDate() As Date
		Get
			If not IsAffected Then
				return m_CancelledDate
			Else
				Throw new NoCurrentSPaymentInformationException
			End If
		
		End Get
		Set(ByVal Value As Date)
			If not IsAffected Then
				If ExpressionParams.ContainsKey("@param_CancelledDate") Then
					Throw New ExpressionFoundException("CancelledDate")
				Else
					m_CancelledDate = value
					DirtyFields("CancelledDate") = "CancelledDate"
					AssignmentParams("@param_CancelledDate") = value
				End If
			Else
				Throw new NoCurrentSPaymentInformationException 
			End If
		End Set
	
	End Property
	
	Public Property CancelledTime() As Date
		Get
			If not IsAffected Then
				return m_CancelledTime
			Else
				Throw new NoCurrentSPaymentInformationException
			End If
		
		End Get
		Set(ByVal Value As Date)
			If not IsAffected Then
				If ExpressionParams.ContainsKey("@param_CancelledTime") Then
					Throw New ExpressionFoundException("CancelledTime")
				Else
					m_CancelledTime = value
					DirtyFields("CancelledTime") = "CancelledTime"
					AssignmentParams("@param_CancelledTime") = value
				End If
			Else
				Throw new NoCurrentSPaymentInformationException 
			End If
		End Set
	
	End Property
	
	Public Property CancelledUser() As String
		Get
			If not IsAffected Then
				return m_CancelledUser
			Else
				Throw new NoCurrentSPaymentInformationException
			End If
		
		End Get
		Set(ByVal Value As String)
			If not IsAffected Then
				If ExpressionParams.ContainsKey("@param_CancelledUser") Then
					Throw New ExpressionFoundException("CancelledUser")
				Else
					m_CancelledUser = value
					DirtyFields("CancelledUser") = "CancelledUser"
					AssignmentParams("@param_CancelledUser") = value
				End If
			Else
				Throw new NoCurrentSPaymentInformationException 
			End If
		End Set
	
	End Property
	
	Public Property CancellationReason() As String
		Get
			If not IsAffected Then
				return m_CancellationReason
			Else
				Throw new NoCurrentSPaymentInformationException
			End If
		
		End Get
		Set(ByVal Value As String)
			If not IsAffected Then
				If ExpressionParams.ContainsKey("@param_CancellationReason") Then
					Throw New ExpressionFoundException("CancellationReason")
				Else
					m_CancellationReason = value
					DirtyFields("CancellationReason") = "CancellationReason"
					AssignmentParams("@param_CancellationReason") = value
				End If
			Else
				Throw new NoCurrentSPaymentInformationException 
			End If
		End Set
	
	End Property
	
	Public Property SalesManCode() As String
		Get
			If not IsAffected Then
				return m_SalesManCode
			Else
				Throw new NoCurrentSPaymentInformationException
			End If
		
		End Get
		Set(ByVal Value As String)
			If not IsAffected Then
				If ExpressionParams.ContainsKey("@param_SalesManCode") Then
					Throw New ExpressionFoundException("SalesManCode")
				Else
					m_SalesManCode = value
					DirtyFields("SalesManCode") = "SalesManCode"
					AssignmentParams("@param_SalesManCode") = value
				End If
			Else
				Throw new NoCurrentSPaymentInformationException 
			End If
		End Set
	
	End Property
	
	''' <summary>
	''' Assigning False is recorded as a change even though False is the default, because no setter
	''' compares the new value with the old one.
	''' </summary>
	Public Property FAUpdatedStatus() As Boolean
		Get
			If not IsAffected Then
				return m_FAUpdatedStatus
			Else
				Throw new NoCurrentSPaymentInformationException
			End If
		
		End Get
		Set(ByVal Value As Boolean)
			If not IsAffected Then
				If ExpressionParams.ContainsKey("@param_FAUpdatedStatus") Then
					Throw New ExpressionFoundException("FAUpdatedStatus")
				Else
					m_FAUpdatedStatus = value
					DirtyFields("FAUpdatedStatus") = "FAUpdatedStatus"
					AssignmentParams("@param_FAUpdatedStatus") = value
				End If
			Else
				Throw new NoCurrentSPaymentInformationException 
			End If
		End Set
	
	End Property
	
	Public Property FACancelledStatus() As Boolean
		Get
			If not IsAffected Then
				return m_FACancelledStatus
			Else
				Throw new NoCurrentSPaymentInformationException
			End If
		
		End Get
		Set(ByVal Value As Boolean)
			If not IsAffected Then
				If ExpressionParams.ContainsKey("@param_FACancelledStatus") Then
					Throw New ExpressionFoundException("FACancelledStatus")
				Else
					m_FACancelledStatus = value
					DirtyFields("FACancelledStatus") = "FACancelledStatus"
					AssignmentParams("@param_FACancelledStatus") = value
				End If
			Else
				Throw new NoCurrentSPaymentInformationException 
			End If
		End Set
	
	End Property
	
	''' <summary>
	''' Like Inv_Voucher_DateTime this is a full Date. Both its date and time parts are stored
	''' exactly as assigned, with no part cleared.
	''' </summary>
	Public Property Inv_Voucher_Time() As Date
		Get
			If not IsAffected Then
				return m_Inv_Voucher_Time
			Else
				Throw new NoCurrentSPaymentInformationException
			End If
		
		End Get
		Set(ByVal Value As Date)
			If not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Inv_Voucher_Time") Then
					Throw New ExpressionFoundException("Inv_Voucher_Time")
				Else
					m_Inv_Voucher_Time = value
					DirtyFields("Inv_Voucher_Time") = "Inv_Voucher_Time"
					AssignmentParams("@param_Inv_Voucher_Time") = value
				End If
			Else
				Throw new NoCurrentSPaymentInformationException 
			End If
		End Set
	
	End Property
	
	''' <summary>
	''' Takes any string, including Nothing, and records it without trimming.
	''' </summary>
	Public Property Remarks() As String
		Get
			If not IsAffected Then
				return m_Remarks
			Else
				Throw new NoCurrentSPaymentInformationException
			End If
		
		End Get
		Set(ByVal Value As String)
			If not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Remarks") Then
					Throw New ExpressionFoundException("Remarks")
				Else
					m_Remarks = value
					DirtyFields("Remarks") = "Remarks"
					AssignmentParams("@param_Remarks") = value
				End If
			Else
				Throw new NoCurrentSPaymentInformationException 
			End If
		End Set
	
	End Property
	
	''' <summary>
	''' A Byte like SeriesTransID, so on load a stored value above 255 aborts the read rather than
	''' being truncated.
	''' </summary>
	Public Property CardType() As Byte
		Get
			If not IsAffected Then
				return m_CardType
			Else
				Throw new NoCurrentSPaymentInformationException
			End If
		
		End Get
		Set(ByVal Value As Byte)
			If not IsAffected Then
				If ExpressionParams.ContainsKey("@param_CardType") Then
					Throw New ExpressionFoundException("CardType")
				Else
					m_CardType = value
					DirtyFields("CardType") = "CardType"
					AssignmentParams("@param_CardType") = value
				End If
			Else
				Throw new NoCurrentSPaymentInformationException 
			End If
		End Set
	
	End Property
	
	Public Property ShiftNumber() As Integer
		Get
			If not IsAffected Then
				return m_ShiftNumber
			Else
				Throw new NoCurrentSPaymentInformationException
			End If
		
		End Get
		Set(ByVal Value As Integer)
			If not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ShiftNumber") Then
					Throw New ExpressionFoundException("ShiftNumber")
				Else
					m_ShiftNumber = value
					DirtyFields("ShiftNumber") = "ShiftNumber"
					AssignmentParams("@param_ShiftNumber") = value
				End If
			Else
				Throw new NoCurrentSPaymentInformationException 
			End If
		End Set
	
	End Property
	
	''' <summary>
	''' This is the last column property, and its column is also the last one read in
	''' SetFieldValuesToFieldMembers. Adding a column means adding a field, a property and a reader
	''' block with the same spelling in all three.
	''' </summary>
	Public Property ShiftDate() As Date
		Get
			If not IsAffected Then
				return m_ShiftDate
			Else
				Throw new NoCurrentSPaymentInformationException
			End If
		
		End Get
		Set(ByVal Value As Date)
			If not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ShiftDate") Then
					Throw New ExpressionFoundException("ShiftDate")
				Else
					m_ShiftDate = value
					DirtyFields("ShiftDate") = "ShiftDate"
					AssignmentParams("@param_ShiftDate") = value
				End If
			Else
				Throw new NoCurrentSPaymentInformationException 
			End If
		End Set
	
	End Property
	
	''' <summary>
	''' Builds a wrapper over the given connection; Transaction defaults to Nothing. Table is
	''' assigned only after MyBase.New returns, so anything the base constructor does runs before
	''' Table holds "SPaymentInformation".
	''' </summary>
	Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Table = "SPaymentInformation"

	End Sub
	
	''' <summary>
	''' Passes Condition and IsLockRequired unchanged to the base constructor; IsLockRequired
	''' defaults to False. As in the other constructor, Table is set only after the base constructor
	''' has finished.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Table = "SPaymentInformation"

	End Sub
	
	''' <summary>
	''' Copies the reader's current row into the fields by column name without going through the
	''' setters. So loading neither checks IsAffected or ExpressionParams nor adds DirtyFields or
	''' AssignmentParams entries. The reader must already be on a row, and on success it is left
	''' open for the caller. Being Overridable, it can be replaced or extended by a derived class.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
		
		Try
		
			' Columns are found by name through GetOrdinal, so their order in the query does not
			' matter, but every listed column must be present. A NULL column is skipped and its
			' field keeps its prior value, so on an instance loaded twice a NULL in the second row
			' keeps the first row's value.
			If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionNumber")) Then
				' With Option Strict Off, CType converts whatever type the provider returns. A
				' value that cannot convert throws InvalidCastException or OverflowException,
				' which the general Catch below handles.
				m_TransactionNumber  = CType(Reader.GetValue(Reader.GetOrdinal("TransactionNumber")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Inv_Voucher_DateTime")) Then
				m_Inv_Voucher_DateTime  = CType(Reader.GetValue(Reader.GetOrdinal("Inv_Voucher_DateTime")), Date)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then
				' For example, a stored 200 loads as 200, while 256 overflows Byte and stops the
				' load. Columns copied before this one keep their new values.
				m_SeriesTransID  = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Byte)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
				m_SeriesName  = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
				m_TransNo  = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceNo")) Then
				m_InvoiceNo  = CType(Reader.GetValue(Reader.GetOrdinal("InvoiceNo")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceDate")) Then
				m_InvoiceDate  = CType(Reader.GetValue(Reader.GetOrdinal("InvoiceDate")), Date)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("PaidUserCode")) Then
				m_PaidUserCode  = CType(Reader.GetValue(Reader.GetOrdinal("PaidUserCode")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("PaidTerminalNumber")) Then
				m_PaidTerminalNumber  = CType(Reader.GetValue(Reader.GetOrdinal("PaidTerminalNumber")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("TempVoucherNumber")) Then
				m_TempVoucherNumber  = CType(Reader.GetValue(Reader.GetOrdinal("TempVoucherNumber")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("GrossAmount")) Then
				m_GrossAmount  = CType(Reader.GetValue(Reader.GetOrdinal("GrossAmount")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("TaxAmount")) Then
				m_TaxAmount  = CType(Reader.GetValue(Reader.GetOrdinal("TaxAmount")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Inv_Voucher_DiscPercent")) Then
				m_Inv_Voucher_DiscPercent  = CType(Reader.GetValue(Reader.GetOrdinal("Inv_Voucher_DiscPercent")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Inv_Voucher_DiscAmount")) Then
				m_Inv_Voucher_DiscAmount  = CType(Reader.GetValue(Reader.GetOrdinal("Inv_Voucher_DiscAmount")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ExcessShortageAmount")) Then
				m_ExcessShortageAmount  = CType(Reader.GetValue(Reader.GetOrdinal("ExcessShortageAmount")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Inv_Voucher_Amt")) Then
				m_Inv_Voucher_Amt  = CType(Reader.GetValue(Reader.GetOrdinal("Inv_Voucher_Amt")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("PaymentMode")) Then
				m_PaymentMode  = CType(Reader.GetValue(Reader.GetOrdinal("PaymentMode")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
				m_TransactionValidity  = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Cheque_Card_Number")) Then
				m_Cheque_Card_Number  = CType(Reader.GetValue(Reader.GetOrdinal("Cheque_Card_Number")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Cheque_CardExpiry_Date")) Then
				m_Cheque_CardExpiry_Date  = CType(Reader.GetValue(Reader.GetOrdinal("Cheque_CardExpiry_Date")), Date)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("CardDetails")) Then
				m_CardDetails  = CType(Reader.GetValue(Reader.GetOrdinal("CardDetails")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
				m_SupplierCode  = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("AreaCode")) Then
				m_AreaCode  = CType(Reader.GetValue(Reader.GetOrdinal("AreaCode")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("OtherCredits")) Then
				m_OtherCredits  = CType(Reader.GetValue(Reader.GetOrdinal("OtherCredits")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledDate")) Then
				m_CancelledDate  = CType(Reader.GetValue(Reader.GetOrdinal("CancelledDate")), Date)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledTime")) Then
				m_CancelledTime  = CType(Reader.GetValue(Reader.GetOrdinal("CancelledTime")), Date)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledUser")) Then
				m_CancelledUser  = CType(Reader.GetValue(Reader.GetOrdinal("CancelledUser")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("CancellationReason")) Then
				m_CancellationReason  = CType(Reader.GetValue(Reader.GetOrdinal("CancellationReason")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SalesManCode")) Then
				m_SalesManCode  = CType(Reader.GetValue(Reader.GetOrdinal("SalesManCode")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("FAUpdatedStatus")) Then
				' CType to Boolean also accepts numeric values, with any nonzero number becoming
				' True and zero becoming False.
				m_FAUpdatedStatus  = CType(Reader.GetValue(Reader.GetOrdinal("FAUpdatedStatus")), Boolean)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("FACancelledStatus")) Then
				m_FACancelledStatus  = CType(Reader.GetValue(Reader.GetOrdinal("FACancelledStatus")), Boolean)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Inv_Voucher_Time")) Then
				m_Inv_Voucher_Time  = CType(Reader.GetValue(Reader.GetOrdinal("Inv_Voucher_Time")), Date)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
				m_Remarks  = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("CardType")) Then
				m_CardType  = CType(Reader.GetValue(Reader.GetOrdinal("CardType")), Byte)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ShiftNumber")) Then
				m_ShiftNumber  = CType(Reader.GetValue(Reader.GetOrdinal("ShiftNumber")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ShiftDate")) Then
				m_ShiftDate  = CType(Reader.GetValue(Reader.GetOrdinal("ShiftDate")), Date)
			End If
		Catch ex As System.IndexOutOfRangeException

			' GetOrdinal throws IndexOutOfRangeException for a column the reader lacks. The reader
			' is closed, and the error is replaced by an ApplicationException that names the table
			' and embeds the original message text.
			Reader.Close()
			Throw New System.ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
		Catch ex As Exception
			' Any other failure, such as a conversion error, also closes the reader before the
			' exception is thrown again. After any error the caller's reader cannot be read
			' further.
			Reader.Close()
			Throw ex
		End Try
	End Sub
End Class
