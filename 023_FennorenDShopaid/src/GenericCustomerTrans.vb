' Holds one CustomerTrans row as typed members and records which columns a caller changes. Each
' property accessor first checks the inherited IsAffected flag and throws
' NoCurrentCustomerTransException when it is True. A setter then refuses a column that already has
' an entry in ExpressionParams. Otherwise it stores the value, marks the column in DirtyFields and
' puts the value into AssignmentParams under "@param_" plus the column name. The constructors pass
' the connection, transaction and optional condition to the base and then set Table,
' SetFieldValuesToFieldMembers copies a reader row into the backing fields, and SetProperties and
' GetProperties move values by name through a Hashtable after stripping spaces from each key.
Option Strict Off
Option Explicit On

Imports System.Data
Imports System.Data.OleDb
Imports Fennoren.ADODBTransform.ADODBTransform
''' <summary>
''' MustInherit with only Protected constructors, so objects come from a derived type. GetType in
''' GetProperties therefore returns that derived type, not GenericCustomerTrans.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericCustomerTrans
Inherits Fennoren.GenericWrapper
	''' <summary>
	''' Backing fields, one per column, named after the column with an m_ prefix. They are written
	''' by the property setters and by SetFieldValuesToFieldMembers. A field never assigned and
	''' never loaded from a non-null column keeps its type default: 0, Nothing or DateTime.MinValue.
	''' </summary>
	Private m_Customercode As Integer
	Private m_MonthOfStatistics As DateTime
	Private m_OpeningBalance As Double
	Private m_ClosingBalance As Double
	Private m_MonthPurchase As Double
	Private m_YearPurcahase As Double
	Private m_DayPurchase As Double
	''' <summary>
	''' Unlike LastAckDate and LastCusAdjDate, this date is held as a String, so a load converts the
	''' column with CType to String and no date parsing happens here.
	''' </summary>
	Private m_LastBillDate As String
	Private m_LastBillNumber As String
	Private m_LastBillAmount As Double
	''' <summary>
	''' The pending cheque and bill counts are Double, while the pending DC, unadjusted return and
	''' credit/debit note counts further down are Integer. The reader conversion follows each
	''' declared type.
	''' </summary>
	Private m_NoofPendingCheques As Double
	Private m_PendingChequeValues As Double
	Private m_NoofPendingBill As Double
	Private m_Costofsale As Double
	Private m_PointAvaliable As Double
	Private m_PointsCollected As Double
	Private m_OpeningPoints As Double
	Private m_PointsRedeemed As Double
	Private m_TransactionID As Integer
	Private m_NoofPendingDC As Integer
	Private m_PendingDCValue As Double
	Private m_NoOfunAdjustedReturn As Integer
	Private m_UnAdjustedReturnValue As Double
	Private m_NoOfPendingCreditDebitNote As Integer
	Private m_PendingCreditDebitNoteValue As Double
	Private m_DailySalesValue As Double
	Private m_DailySalesVAT As Double
	Private m_MonthlySalesValue As Double
	Private m_MonthlySalesVAT As Double
	Private m_YearlySalesValue As Double
	Private m_YearlySalesVAT As Double
	Private m_PendingAcknowledgementQty As Double
	Private m_PendingAcknowledgementValue As Double
	Private m_LastAckDate As DateTime
	Private m_LastAckNumber As String
	Private m_LastAckValue As Double
	Private m_LastCusAdjDate As DateTime
	Private m_LastCusAdjNumber As String
	Private m_LastCusAdjValue As Double


	
	Public Property Customercode() As Integer
		
		Get
			' Reads are blocked as well as writes, so code that only inspects values must also run
			' while IsAffected is False.
			If Not Me.IsAffected Then
				Return m_Customercode
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Get
		
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				' A column already given as an expression cannot also take a plain value. The
				' check uses the same "@param_" key that this setter writes into AssignmentParams,
				' so both dictionaries share one naming scheme.
				If Me.ExpressionParams.ContainsKey("@param_Customercode") Then
					' The exception carries the bare column name "Customercode", not the "@param_"
					' key.
					Throw New Fennoren.ExpressionFoundException("Customercode")
				Else
					' Field, dirty mark and parameter are updated together. Setting Customercode
					' to 42 leaves m_Customercode = 42, DirtyFields("Customercode") =
					' "Customercode" and AssignmentParams("@param_Customercode") = 42.
					m_Customercode = Value
					Me.DirtyFields("Customercode") = "Customercode"
					Me.AssignmentParams("@param_Customercode") = Value
				End If
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Set
		
	End Property

	
	''' <summary>
	''' DateTime column. If never assigned and never loaded from a non-null column, it reads as
	''' DateTime.MinValue.
	''' </summary>
	Public Property MonthOfStatistics() As DateTime
		
		Get
			If Not Me.IsAffected Then
				Return m_MonthOfStatistics
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Get
		
		Set(ByVal Value As DateTime)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_MonthOfStatistics") Then
					Throw New Fennoren.ExpressionFoundException("MonthOfStatistics")
				Else
					m_MonthOfStatistics = Value
					Me.DirtyFields("MonthOfStatistics") = "MonthOfStatistics"
					Me.AssignmentParams("@param_MonthOfStatistics") = Value
				End If
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Set
		
	End Property

	
	''' <summary>
	''' Balances are plain Doubles set one at a time. Nothing here recomputes ClosingBalance from
	''' OpeningBalance or from any purchase total.
	''' </summary>
	Public Property OpeningBalance() As Double
		
		Get
			If Not Me.IsAffected Then
				Return m_OpeningBalance
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Get
		
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_OpeningBalance") Then
					Throw New Fennoren.ExpressionFoundException("OpeningBalance")
				Else
					m_OpeningBalance = Value
					Me.DirtyFields("OpeningBalance") = "OpeningBalance"
					Me.AssignmentParams("@param_OpeningBalance") = Value
				End If
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Set
		
	End Property

	
	''' <summary>
	''' Like OpeningBalance, this changes only through its own setter or a reader load.
	''' SetProperties marks it dirty without touching m_ClosingBalance.
	''' </summary>
	Public Property ClosingBalance() As Double
		
		Get
			If Not Me.IsAffected Then
				Return m_ClosingBalance
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Get
		
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_ClosingBalance") Then
					Throw New Fennoren.ExpressionFoundException("ClosingBalance")
				Else
					m_ClosingBalance = Value
					Me.DirtyFields("ClosingBalance") = "ClosingBalance"
					Me.AssignmentParams("@param_ClosingBalance") = Value
				End If
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Set
		
	End Property

	
	''' <summary>
	''' MonthPurchase, YearPurcahase and DayPurchase are independent columns. Setting the day total
	''' does not add it to the month or year values.
	''' </summary>
	Public Property MonthPurchase() As Double
		
		Get
			If Not Me.IsAffected Then
				Return m_MonthPurchase
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Get
		
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_MonthPurchase") Then
					Throw New Fennoren.ExpressionFoundException("MonthPurchase")
				Else
					m_MonthPurchase = Value
					Me.DirtyFields("MonthPurchase") = "MonthPurchase"
					Me.AssignmentParams("@param_MonthPurchase") = Value
				End If
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Set
		
	End Property

	
	''' <summary>
	''' The property, column, DirtyFields key and parameter all use the spelling YearPurcahase.
	''' GetProperties resolves that same spelling by reflection, so renaming any one of them breaks
	''' the match.
	''' </summary>
	Public Property YearPurcahase() As Double
		
		Get
			If Not Me.IsAffected Then
				Return m_YearPurcahase
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Get
		
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_YearPurcahase") Then
					Throw New Fennoren.ExpressionFoundException("YearPurcahase")
				Else
					m_YearPurcahase = Value
					Me.DirtyFields("YearPurcahase") = "YearPurcahase"
					Me.AssignmentParams("@param_YearPurcahase") = Value
				End If
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Set
		
	End Property

	
	Public Property DayPurchase() As Double
		
		Get
			If Not Me.IsAffected Then
				Return m_DayPurchase
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Get
		
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_DayPurchase") Then
					Throw New Fennoren.ExpressionFoundException("DayPurchase")
				Else
					m_DayPurchase = Value
					Me.DirtyFields("DayPurchase") = "DayPurchase"
					Me.AssignmentParams("@param_DayPurchase") = Value
				End If
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Set
		
	End Property

	
	''' <summary>
	''' String value, stored as given, including Nothing. No date format check is made on the text.
	''' </summary>
	Public Property LastBillDate() As String
		
		Get
			If Not Me.IsAffected Then
				Return m_LastBillDate
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Get
		
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_LastBillDate") Then
					Throw New Fennoren.ExpressionFoundException("LastBillDate")
				Else
					m_LastBillDate = Value
					Me.DirtyFields("LastBillDate") = "LastBillDate"
					Me.AssignmentParams("@param_LastBillDate") = Value
				End If
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Set
		
	End Property

	
	Public Property LastBillNumber() As String
		
		Get
			If Not Me.IsAffected Then
				Return m_LastBillNumber
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Get
		
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_LastBillNumber") Then
					Throw New Fennoren.ExpressionFoundException("LastBillNumber")
				Else
					m_LastBillNumber = Value
					Me.DirtyFields("LastBillNumber") = "LastBillNumber"
					Me.AssignmentParams("@param_LastBillNumber") = Value
				End If
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Set
		
	End Property

	
	Public Property LastBillAmount() As Double
		
		Get
			If Not Me.IsAffected Then
				Return m_LastBillAmount
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Get
		
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_LastBillAmount") Then
					Throw New Fennoren.ExpressionFoundException("LastBillAmount")
				Else
					m_LastBillAmount = Value
					Me.DirtyFields("LastBillAmount") = "LastBillAmount"
					Me.AssignmentParams("@param_LastBillAmount") = Value
				End If
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Set
		
	End Property

	
	''' <summary>
	''' A count held as Double, so a fractional value such as 2.5 is stored without rounding.
	''' </summary>
	Public Property NoofPendingCheques() As Double
		
		Get
			If Not Me.IsAffected Then
				Return m_NoofPendingCheques
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Get
		
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_NoofPendingCheques") Then
					Throw New Fennoren.ExpressionFoundException("NoofPendingCheques")
				Else
					m_NoofPendingCheques = Value
					Me.DirtyFields("NoofPendingCheques") = "NoofPendingCheques"
					Me.AssignmentParams("@param_NoofPendingCheques") = Value
				End If
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Set
		
	End Property

	
	Public Property PendingChequeValues() As Double
		
		Get
			If Not Me.IsAffected Then
				Return m_PendingChequeValues
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Get
		
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_PendingChequeValues") Then
					Throw New Fennoren.ExpressionFoundException("PendingChequeValues")
				Else
					m_PendingChequeValues = Value
					Me.DirtyFields("PendingChequeValues") = "PendingChequeValues"
					Me.AssignmentParams("@param_PendingChequeValues") = Value
				End If
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Set
		
	End Property

	
	''' <summary>
	''' Also a Double count, matching the reader's CType to Double for this column.
	''' </summary>
	Public Property NoofPendingBill() As Double
		
		Get
			If Not Me.IsAffected Then
				Return m_NoofPendingBill
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Get
		
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_NoofPendingBill") Then
					Throw New Fennoren.ExpressionFoundException("NoofPendingBill")
				Else
					m_NoofPendingBill = Value
					Me.DirtyFields("NoofPendingBill") = "NoofPendingBill"
					Me.AssignmentParams("@param_NoofPendingBill") = Value
				End If
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Set
		
	End Property

	
	''' <summary>
	''' The name uses a lower-case "sale", and GetProperty matches case-sensitively. A key "Cost of
	''' Sale" strips to "CostofSale" and is not found, while "Cost of sale" strips to "Costofsale"
	''' and is.
	''' </summary>
	Public Property Costofsale() As Double
		
		Get
			If Not Me.IsAffected Then
				Return m_Costofsale
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Get
		
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_Costofsale") Then
					Throw New Fennoren.ExpressionFoundException("Costofsale")
				Else
					m_Costofsale = Value
					Me.DirtyFields("Costofsale") = "Costofsale"
					Me.AssignmentParams("@param_Costofsale") = Value
				End If
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Set
		
	End Property

	
	''' <summary>
	''' The spelling PointAvaliable is part of the name. In GetProperties the key "Point Avaliable"
	''' resolves, but "Point Available" throws PropertyNotFoundException.
	''' </summary>
	Public Property PointAvaliable() As Double
		
		Get
			If Not Me.IsAffected Then
				Return m_PointAvaliable
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Get
		
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_PointAvaliable") Then
					Throw New Fennoren.ExpressionFoundException("PointAvaliable")
				Else
					m_PointAvaliable = Value
					Me.DirtyFields("PointAvaliable") = "PointAvaliable"
					Me.AssignmentParams("@param_PointAvaliable") = Value
				End If
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Set
		
	End Property

	
	''' <summary>
	''' PointsCollected, OpeningPoints, PointsRedeemed and PointAvaliable are each set on their own.
	''' No setter keeps them consistent with one another.
	''' </summary>
	Public Property PointsCollected() As Double
		
		Get
			If Not Me.IsAffected Then
				Return m_PointsCollected
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Get
		
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_PointsCollected") Then
					Throw New Fennoren.ExpressionFoundException("PointsCollected")
				Else
					m_PointsCollected = Value
					Me.DirtyFields("PointsCollected") = "PointsCollected"
					Me.AssignmentParams("@param_PointsCollected") = Value
				End If
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Set
		
	End Property

	
	Public Property OpeningPoints() As Double
		
		Get
			If Not Me.IsAffected Then
				Return m_OpeningPoints
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Get
		
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_OpeningPoints") Then
					Throw New Fennoren.ExpressionFoundException("OpeningPoints")
				Else
					m_OpeningPoints = Value
					Me.DirtyFields("OpeningPoints") = "OpeningPoints"
					Me.AssignmentParams("@param_OpeningPoints") = Value
				End If
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Set
		
	End Property

	
	Public Property PointsRedeemed() As Double
		
		Get
			If Not Me.IsAffected Then
				Return m_PointsRedeemed
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Get
		
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_PointsRedeemed") Then
					Throw New Fennoren.ExpressionFoundException("PointsRedeemed")
				Else
					m_PointsRedeemed = Value
					Me.DirtyFields("PointsRedeemed") = "PointsRedeemed"
					Me.AssignmentParams("@param_PointsRedeemed") = Value
				End If
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Set
		
	End Property

	
	''' <summary>
	''' Set like any other column, with the same dirty mark and parameter. Nothing in this class
	''' treats it as a key or refuses to change it.
	''' </summary>
	Public Property TransactionID() As Integer
		
		Get
			If Not Me.IsAffected Then
				Return m_TransactionID
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Get
		
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_TransactionID") Then
					Throw New Fennoren.ExpressionFoundException("TransactionID")
				Else
					m_TransactionID = Value
					Me.DirtyFields("TransactionID") = "TransactionID"
					Me.AssignmentParams("@param_TransactionID") = Value
				End If
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Set
		
	End Property

	
	''' <summary>
	''' Integer count. Under Option Strict Off a caller passing the Double 3.7 gets it rounded to 4
	''' before this setter runs, while SetProperties would queue 3.7 unchanged in AssignmentParams.
	''' </summary>
	Public Property NoofPendingDC() As Integer
		
		Get
			If Not Me.IsAffected Then
				Return m_NoofPendingDC
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Get
		
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_NoofPendingDC") Then
					Throw New Fennoren.ExpressionFoundException("NoofPendingDC")
				Else
					m_NoofPendingDC = Value
					Me.DirtyFields("NoofPendingDC") = "NoofPendingDC"
					Me.AssignmentParams("@param_NoofPendingDC") = Value
				End If
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Set
		
	End Property

	
	Public Property PendingDCValue() As Double
		
		Get
			If Not Me.IsAffected Then
				Return m_PendingDCValue
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Get
		
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_PendingDCValue") Then
					Throw New Fennoren.ExpressionFoundException("PendingDCValue")
				Else
					m_PendingDCValue = Value
					Me.DirtyFields("PendingDCValue") = "PendingDCValue"
					Me.AssignmentParams("@param_PendingDCValue") = Value
				End If
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Set
		
	End Property

	
	''' <summary>
	''' The lower-case "un" after "NoOf" is part of the name. A key "No Of Un Adjusted Return"
	''' strips to "NoOfUnAdjustedReturn" and does not match in GetProperties.
	''' </summary>
	Public Property NoOfunAdjustedReturn() As Integer
		
		Get
			If Not Me.IsAffected Then
				Return m_NoOfunAdjustedReturn
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Get
		
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_NoOfunAdjustedReturn") Then
					Throw New Fennoren.ExpressionFoundException("NoOfunAdjustedReturn")
				Else
					m_NoOfunAdjustedReturn = Value
					Me.DirtyFields("NoOfunAdjustedReturn") = "NoOfunAdjustedReturn"
					Me.AssignmentParams("@param_NoOfunAdjustedReturn") = Value
				End If
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Set
		
	End Property

	
	Public Property UnAdjustedReturnValue() As Double
		
		Get
			If Not Me.IsAffected Then
				Return m_UnAdjustedReturnValue
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Get
		
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_UnAdjustedReturnValue") Then
					Throw New Fennoren.ExpressionFoundException("UnAdjustedReturnValue")
				Else
					m_UnAdjustedReturnValue = Value
					Me.DirtyFields("UnAdjustedReturnValue") = "UnAdjustedReturnValue"
					Me.AssignmentParams("@param_UnAdjustedReturnValue") = Value
				End If
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Set
		
	End Property

	
	''' <summary>
	''' Integer count. The matching amount is the separate Double property
	''' PendingCreditDebitNoteValue.
	''' </summary>
	Public Property NoOfPendingCreditDebitNote() As Integer
		
		Get
			If Not Me.IsAffected Then
				Return m_NoOfPendingCreditDebitNote
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Get
		
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_NoOfPendingCreditDebitNote") Then
					Throw New Fennoren.ExpressionFoundException("NoOfPendingCreditDebitNote")
				Else
					m_NoOfPendingCreditDebitNote = Value
					Me.DirtyFields("NoOfPendingCreditDebitNote") = "NoOfPendingCreditDebitNote"
					Me.AssignmentParams("@param_NoOfPendingCreditDebitNote") = Value
				End If
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Set
		
	End Property

	
	Public Property PendingCreditDebitNoteValue() As Double
		
		Get
			If Not Me.IsAffected Then
				Return m_PendingCreditDebitNoteValue
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Get
		
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_PendingCreditDebitNoteValue") Then
					Throw New Fennoren.ExpressionFoundException("PendingCreditDebitNoteValue")
				Else
					m_PendingCreditDebitNoteValue = Value
					Me.DirtyFields("PendingCreditDebitNoteValue") = "PendingCreditDebitNoteValue"
					Me.AssignmentParams("@param_PendingCreditDebitNoteValue") = Value
				End If
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Set
		
	End Property

	
	''' <summary>
	''' Value and VAT are separate columns at each of the daily, monthly and yearly levels. None is
	''' derived from another here.
	''' </summary>
	Public Property DailySalesValue() As Double
		
		Get
			If Not Me.IsAffected Then
				Return m_DailySalesValue
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Get
		
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_DailySalesValue") Then
					Throw New Fennoren.ExpressionFoundException("DailySalesValue")
				Else
					m_DailySalesValue = Value
					Me.DirtyFields("DailySalesValue") = "DailySalesValue"
					Me.AssignmentParams("@param_DailySalesValue") = Value
				End If
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Set
		
	End Property

	
	Public Property DailySalesVAT() As Double
		
		Get
			If Not Me.IsAffected Then
				Return m_DailySalesVAT
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Get
		
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_DailySalesVAT") Then
					Throw New Fennoren.ExpressionFoundException("DailySalesVAT")
				Else
					m_DailySalesVAT = Value
					Me.DirtyFields("DailySalesVAT") = "DailySalesVAT"
					Me.AssignmentParams("@param_DailySalesVAT") = Value
				End If
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Set
		
	End Property

	
	Public Property MonthlySalesValue() As Double
		
		Get
			If Not Me.IsAffected Then
				Return m_MonthlySalesValue
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Get
		
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_MonthlySalesValue") Then
					Throw New Fennoren.ExpressionFoundException("MonthlySalesValue")
				Else
					m_MonthlySalesValue = Value
					Me.DirtyFields("MonthlySalesValue") = "MonthlySalesValue"
					Me.AssignmentParams("@param_MonthlySalesValue") = Value
				End If
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Set
		
	End Property

	
	Public Property MonthlySalesVAT() As Double
		
		Get
			If Not Me.IsAffected Then
				Return m_MonthlySalesVAT
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Get
		
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_MonthlySalesVAT") Then
					Throw New Fennoren.ExpressionFoundException("MonthlySalesVAT")
				Else
					m_MonthlySalesVAT = Value
					Me.DirtyFields("MonthlySalesVAT") = "MonthlySalesVAT"
					Me.AssignmentParams("@param_MonthlySalesVAT") = Value
				End If
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Set
		
	End Property

	
	Public Property YearlySalesValue() As Double
		
		Get
			If Not Me.IsAffected Then
				Return m_YearlySalesValue
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Get
		
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_YearlySalesValue") Then
					Throw New Fennoren.ExpressionFoundException("YearlySalesValue")
				Else
					m_YearlySalesValue = Value
					Me.DirtyFields("YearlySalesValue") = "YearlySalesValue"
					Me.AssignmentParams("@param_YearlySalesValue") = Value
				End If
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Set
		
	End Property

	
	Public Property YearlySalesVAT() As Double
		
		Get
			If Not Me.IsAffected Then
				Return m_YearlySalesVAT
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Get
		
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_YearlySalesVAT") Then
					Throw New Fennoren.ExpressionFoundException("YearlySalesVAT")
				Else
					m_YearlySalesVAT = Value
					Me.DirtyFields("YearlySalesVAT") = "YearlySalesVAT"
					Me.AssignmentParams("@param_YearlySalesVAT") = Value
				End If
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Set
		
	End Property

	
	''' <summary>
	''' Quantity held as Double. Its amount is the separate PendingAcknowledgementValue column.
	''' </summary>
	Public Property PendingAcknowledgementQty() As Double
		
		Get
			If Not Me.IsAffected Then
				Return m_PendingAcknowledgementQty
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Get
		
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_PendingAcknowledgementQty") Then
					Throw New Fennoren.ExpressionFoundException("PendingAcknowledgementQty")
				Else
					m_PendingAcknowledgementQty = Value
					Me.DirtyFields("PendingAcknowledgementQty") = "PendingAcknowledgementQty"
					Me.AssignmentParams("@param_PendingAcknowledgementQty") = Value
				End If
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Set
		
	End Property

	
	Public Property PendingAcknowledgementValue() As Double
		
		Get
			If Not Me.IsAffected Then
				Return m_PendingAcknowledgementValue
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Get
		
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_PendingAcknowledgementValue") Then
					Throw New Fennoren.ExpressionFoundException("PendingAcknowledgementValue")
				Else
					m_PendingAcknowledgementValue = Value
					Me.DirtyFields("PendingAcknowledgementValue") = "PendingAcknowledgementValue"
					Me.AssignmentParams("@param_PendingAcknowledgementValue") = Value
				End If
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Set
		
	End Property

	
	''' <summary>
	''' DateTime, unlike LastBillDate. Under Option Strict Off a String argument is converted at the
	''' call site, and one that is not a valid date raises InvalidCastException before the setter
	''' body runs.
	''' </summary>
	Public Property LastAckDate() As DateTime
		
		Get
			If Not Me.IsAffected Then
				Return m_LastAckDate
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Get
		
		Set(ByVal Value As DateTime)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_LastAckDate") Then
					Throw New Fennoren.ExpressionFoundException("LastAckDate")
				Else
					m_LastAckDate = Value
					Me.DirtyFields("LastAckDate") = "LastAckDate"
					Me.AssignmentParams("@param_LastAckDate") = Value
				End If
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Set
		
	End Property

	
	Public Property LastAckNumber() As String
		
		Get
			If Not Me.IsAffected Then
				Return m_LastAckNumber
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Get
		
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_LastAckNumber") Then
					Throw New Fennoren.ExpressionFoundException("LastAckNumber")
				Else
					m_LastAckNumber = Value
					Me.DirtyFields("LastAckNumber") = "LastAckNumber"
					Me.AssignmentParams("@param_LastAckNumber") = Value
				End If
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Set
		
	End Property

	
	Public Property LastAckValue() As Double
		
		Get
			If Not Me.IsAffected Then
				Return m_LastAckValue
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Get
		
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_LastAckValue") Then
					Throw New Fennoren.ExpressionFoundException("LastAckValue")
				Else
					m_LastAckValue = Value
					Me.DirtyFields("LastAckValue") = "LastAckValue"
					Me.AssignmentParams("@param_LastAckValue") = Value
				End If
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Set
		
	End Property

	
	''' <summary>
	''' LastCusAdjDate, LastCusAdjNumber and LastCusAdjValue follow the same DateTime, String,
	''' Double layout as the LastAck trio.
	''' </summary>
	Public Property LastCusAdjDate() As DateTime
		
		Get
			If Not Me.IsAffected Then
				Return m_LastCusAdjDate
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Get
		
		Set(ByVal Value As DateTime)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_LastCusAdjDate") Then
					Throw New Fennoren.ExpressionFoundException("LastCusAdjDate")
				Else
					m_LastCusAdjDate = Value
					Me.DirtyFields("LastCusAdjDate") = "LastCusAdjDate"
					Me.AssignmentParams("@param_LastCusAdjDate") = Value
				End If
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Set
		
	End Property

	
	Public Property LastCusAdjNumber() As String
		
		Get
			If Not Me.IsAffected Then
				Return m_LastCusAdjNumber
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Get
		
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_LastCusAdjNumber") Then
					Throw New Fennoren.ExpressionFoundException("LastCusAdjNumber")
				Else
					m_LastCusAdjNumber = Value
					Me.DirtyFields("LastCusAdjNumber") = "LastCusAdjNumber"
					Me.AssignmentParams("@param_LastCusAdjNumber") = Value
				End If
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Set
		
	End Property

	
	''' <summary>
	''' Last column of the set. SetFieldValuesToFieldMembers reads the columns in the same order as
	''' these properties are declared.
	''' </summary>
	Public Property LastCusAdjValue() As Double
		
		Get
			If Not Me.IsAffected Then
				Return m_LastCusAdjValue
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Get
		
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_LastCusAdjValue") Then
					Throw New Fennoren.ExpressionFoundException("LastCusAdjValue")
				Else
					m_LastCusAdjValue = Value
					Me.DirtyFields("LastCusAdjValue") = "LastCusAdjValue"
					Me.AssignmentParams("@param_LastCusAdjValue") = Value
				End If
			Else
				Throw New NoCurrentCustomerTransException
			End If
		End Set
		
	End Property

	
	''' <summary>
	''' Table is assigned only after MyBase.New returns. From then on it holds "CustomerTrans" for
	''' later calls and for the error text built in SetFieldValuesToFieldMembers.
	''' </summary>
	Protected Sub New (ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Me.Table = "CustomerTrans"
	End Sub
	
	''' <summary>
	''' Passes the condition string and lock flag straight to the base. When omitted, Transaction is
	''' Nothing and IsLockRequired is False.
	''' </summary>
	Protected Sub New (ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New (Condition, Connection, Transaction, IsLockRequired)
		Me.Table = "CustomerTrans"
	End Sub
	
	
	''' <summary>
	''' Copies the reader's current row into the backing fields by column name, so the reader must
	''' already be on a row. It bypasses the setters, so IsAffected and ExpressionParams are not
	''' checked and neither DirtyFields nor AssignmentParams gains entries. A loaded object
	''' therefore reports no changed columns until a setter or SetProperties runs.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			' Columns are found by name, so their order in the query does not matter, but every
			' column must be present. GetOrdinal is called twice for each non-null column.
			If Not Reader.IsDBNull(Reader.GetOrdinal("Customercode")) Then
				' CType converts the boxed column value to Integer. A value that cannot be
				' converted raises InvalidCastException, which the general Catch handles.
				m_Customercode = CType(Reader.GetValue(Reader.GetOrdinal("Customercode")), Integer)
			End If
			' A DBNull column leaves the field as it was rather than resetting it. On an object
			' already loaded or assigned, a null column keeps the earlier value.
			If Not Reader.IsDBNull(Reader.GetOrdinal("MonthOfStatistics")) Then
				m_MonthOfStatistics = CType(Reader.GetValue(Reader.GetOrdinal("MonthOfStatistics")), DateTime)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("OpeningBalance")) Then
				' The money columns are converted to Double whatever numeric type the provider
				' returns. A Decimal 12.50 becomes the Double 12.5.
				m_OpeningBalance = CType(Reader.GetValue(Reader.GetOrdinal("OpeningBalance")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ClosingBalance")) Then
				m_ClosingBalance = CType(Reader.GetValue(Reader.GetOrdinal("ClosingBalance")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("MonthPurchase")) Then
				m_MonthPurchase = CType(Reader.GetValue(Reader.GetOrdinal("MonthPurchase")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("YearPurcahase")) Then
				m_YearPurcahase = CType(Reader.GetValue(Reader.GetOrdinal("YearPurcahase")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("DayPurchase")) Then
				m_DayPurchase = CType(Reader.GetValue(Reader.GetOrdinal("DayPurchase")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("LastBillDate")) Then
				' Converted to String to match the declared type, so the load does no date
				' parsing.
				m_LastBillDate = CType(Reader.GetValue(Reader.GetOrdinal("LastBillDate")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("LastBillNumber")) Then
				m_LastBillNumber = CType(Reader.GetValue(Reader.GetOrdinal("LastBillNumber")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("LastBillAmount")) Then
				m_LastBillAmount = CType(Reader.GetValue(Reader.GetOrdinal("LastBillAmount")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("NoofPendingCheques")) Then
				m_NoofPendingCheques = CType(Reader.GetValue(Reader.GetOrdinal("NoofPendingCheques")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("PendingChequeValues")) Then
				m_PendingChequeValues = CType(Reader.GetValue(Reader.GetOrdinal("PendingChequeValues")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("NoofPendingBill")) Then
				m_NoofPendingBill = CType(Reader.GetValue(Reader.GetOrdinal("NoofPendingBill")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Costofsale")) Then
				m_Costofsale = CType(Reader.GetValue(Reader.GetOrdinal("Costofsale")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("PointAvaliable")) Then
				m_PointAvaliable = CType(Reader.GetValue(Reader.GetOrdinal("PointAvaliable")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("PointsCollected")) Then
				m_PointsCollected = CType(Reader.GetValue(Reader.GetOrdinal("PointsCollected")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("OpeningPoints")) Then
				m_OpeningPoints = CType(Reader.GetValue(Reader.GetOrdinal("OpeningPoints")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("PointsRedeemed")) Then
				m_PointsRedeemed = CType(Reader.GetValue(Reader.GetOrdinal("PointsRedeemed")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionID")) Then
				m_TransactionID = CType(Reader.GetValue(Reader.GetOrdinal("TransactionID")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("NoofPendingDC")) Then
				m_NoofPendingDC = CType(Reader.GetValue(Reader.GetOrdinal("NoofPendingDC")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("PendingDCValue")) Then
				m_PendingDCValue = CType(Reader.GetValue(Reader.GetOrdinal("PendingDCValue")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("NoOfunAdjustedReturn")) Then
				m_NoOfunAdjustedReturn = CType(Reader.GetValue(Reader.GetOrdinal("NoOfunAdjustedReturn")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("UnAdjustedReturnValue")) Then
				m_UnAdjustedReturnValue = CType(Reader.GetValue(Reader.GetOrdinal("UnAdjustedReturnValue")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("NoOfPendingCreditDebitNote")) Then
				m_NoOfPendingCreditDebitNote = CType(Reader.GetValue(Reader.GetOrdinal("NoOfPendingCreditDebitNote")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("PendingCreditDebitNoteValue")) Then
				m_PendingCreditDebitNoteValue = CType(Reader.GetValue(Reader.GetOrdinal("PendingCreditDebitNoteValue")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("DailySalesValue")) Then
				m_DailySalesValue = CType(Reader.GetValue(Reader.GetOrdinal("DailySalesValue")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("DailySalesVAT")) Then
				m_DailySalesVAT = CType(Reader.GetValue(Reader.GetOrdinal("DailySalesVAT")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("MonthlySalesValue")) Then
				m_MonthlySalesValue = CType(Reader.GetValue(Reader.GetOrdinal("MonthlySalesValue")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("MonthlySalesVAT")) Then
				m_MonthlySalesVAT = CType(Reader.GetValue(Reader.GetOrdinal("MonthlySalesVAT")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("YearlySalesValue")) Then
				m_YearlySalesValue = CType(Reader.GetValue(Reader.GetOrdinal("YearlySalesValue")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("YearlySalesVAT")) Then
				m_YearlySalesVAT = CType(Reader.GetValue(Reader.GetOrdinal("YearlySalesVAT")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("PendingAcknowledgementQty")) Then
				m_PendingAcknowledgementQty = CType(Reader.GetValue(Reader.GetOrdinal("PendingAcknowledgementQty")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("PendingAcknowledgementValue")) Then
				m_PendingAcknowledgementValue = CType(Reader.GetValue(Reader.GetOrdinal("PendingAcknowledgementValue")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("LastAckDate")) Then
				m_LastAckDate = CType(Reader.GetValue(Reader.GetOrdinal("LastAckDate")), DateTime)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("LastAckNumber")) Then
				m_LastAckNumber = CType(Reader.GetValue(Reader.GetOrdinal("LastAckNumber")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("LastAckValue")) Then
				m_LastAckValue = CType(Reader.GetValue(Reader.GetOrdinal("LastAckValue")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("LastCusAdjDate")) Then
				m_LastCusAdjDate = CType(Reader.GetValue(Reader.GetOrdinal("LastCusAdjDate")), DateTime)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("LastCusAdjNumber")) Then
				m_LastCusAdjNumber = CType(Reader.GetValue(Reader.GetOrdinal("LastCusAdjNumber")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("LastCusAdjValue")) Then
				m_LastCusAdjValue = CType(Reader.GetValue(Reader.GetOrdinal("LastCusAdjValue")), Double)
			End If
		Catch IOOREx As IndexOutOfRangeException
			' For a missing column, IDataReader.GetOrdinal raises IndexOutOfRangeException. The
			' reader is closed, and the new error text is "The Field " plus that exception's
			' message plus " does not exist in table CustomerTrans". Fields copied before the
			' failing column keep their new values.
			Reader.Close()
			Throw New System.ApplicationException("The Field " & IOOREx.Message & " does not exist in table " & Me.Table)
		Catch Ex As Exception
			' Any other failure, such as a failed conversion, also closes the reader before the
			' exception goes to the caller, so the reader cannot be used after either error.
			Reader.Close()
			Throw Ex
		End Try
	End Sub
	
	
	''' <summary>
	''' Takes column values by name from a Hashtable and queues them as assignments without going
	''' through the property setters. Only DirtyFields and AssignmentParams are written; the m_
	''' fields are left alone, so a getter still returns the earlier value. IsAffected and
	''' ExpressionParams are not consulted. Values are queued as given, without conversion to the
	''' column's declared type, and an empty table changes nothing.
	''' </summary>
	Public Sub SetProperties(ByVal PropertyTable As Hashtable)
		Dim key As String
		Try
			' Each key is converted to String for the loop variable under Option Strict Off. A
			' numeric key 5 becomes "5" and is marked dirty under that name, and a key that cannot
			' convert raises InvalidCastException.
			For Each key In PropertyTable.Keys
				' Wrapping the name in empty strings leaves the text unchanged. As in the setters,
				' the stored value equals the column name it is filed under.
				Me.DirtyFields(Replace(key.ToString, " ", "")) = "" & Replace(key.ToString, " ", "") & ""
				' DirtyFields and the parameter name both drop the key's spaces. Key "Opening
				' Balance" marks "OpeningBalance" dirty and fills "@param_OpeningBalance", the same
				' entries the OpeningBalance setter makes.
				Me.AssignmentParams("@param_" & Replace(key.ToString, " ", "")) = PropertyTable(key)
			Next key
		Catch Ex As Exception
			' Entries already made for earlier keys stay in DirtyFields and AssignmentParams when
			' a later key fails.
			Throw Ex
		End Try
	End Sub


    ''' <summary>
    ''' Fills the caller's Hashtable in place. For each key, the space-stripped name is looked up as
    ''' a public property of the runtime type, and the getter's result replaces the value under the
    ''' original, unstripped key. Keys are never added or removed; only their values change.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim key As String
        Dim PropInfo As System.Reflection.PropertyInfo
        Dim CustomerTransype As Type
        ' Holds a copy of the caller's keys and values so that the loop below can write into
        ' PropertyTable.
        Dim tmpTable As New Hashtable
        Try
            ' GetType gives the derived runtime type, so properties declared in a subclass can be
            ' read too.
            CustomerTransype = Me.GetType
            ' Keys are copied to tmpTable first. Assigning PropertyTable(key) while enumerating
            ' PropertyTable.Keys would change the Hashtable during enumeration, and the enumerator
            ' would throw InvalidOperationException.
            For Each key In PropertyTable.Keys
                tmpTable.Add(key, PropertyTable(key))
            Next key
            For Each key In tmpTable.Keys
                ' GetProperty matches case-sensitively. "Opening Balance" finds OpeningBalance,
                ' while "opening balance" strips to "openingbalance" and is not found.
                PropInfo = CustomerTransype.GetProperty(Replace(key, " ", ""))
                If Not PropInfo Is Nothing Then
                    ' GetValue runs the property getter. With IsAffected True, the getter's
                    ' NoCurrentCustomerTransException surfaces wrapped by reflection in a
                    ' TargetInvocationException. With m_ClosingBalance = 1500, the key "Closing
                    ' Balance" ends up holding the boxed Double 1500.0.
                    PropertyTable(key) = PropInfo.GetValue(Me, Nothing)
                Else
                    ' An unknown name stops the loop. Keys processed earlier in the Hashtable's
                    ' unspecified order already hold their new values, while the rest keep what
                    ' the caller put there.
                    Throw New Fennoren.PropertyNotFoundException("Property Not Found : " & Replace(key, " ", "") & " in type CustomerTrans", Replace(key, " ", ""), "CustomerTrans")
                End If
            Next key
        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub

End Class
