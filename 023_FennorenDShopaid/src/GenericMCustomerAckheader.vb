' Holds one row of the MCustomerAckheader table as typed private fields and tracks which of them a
' caller has changed. Rows are loaded through SetFieldValuesToFieldMembers, which copies reader
' columns straight into the fields. Each property setter updates its field and also records the
' column in DirtyFields and the value in AssignmentParams under an "@param_" key; these
' collections, along with ExpressionParams and IsAffected, come from the GenericWrapper base.
' Getters and setters both throw while IsAffected is True. A setter also throws when
' ExpressionParams already holds an entry for the same column. Subclasses must go through one of
' the two protected constructors, which set Table to the table name once the base constructor has
' run.
Imports Fennoren.ShopaidExceptions

''' <summary>
''' The attribute covers the fields declared here; serializing an instance also requires the
''' GenericWrapper base to be serializable.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericMCustomerAckheader
	Inherits Fennoren.GenericWrapper
	''' <summary>
	''' One private field backs each property below. Each field's name is its column name with an m_
	''' prefix, and SetFieldValuesToFieldMembers reads each column by that same name, so renaming a
	''' field means changing the matching column string in the loader.
	''' </summary>
	Private m_CustomerCode As Integer
	Private m_TransNo As String
	Private m_SeriesTransId As Integer
	Private m_SeriesName As String
	Private m_AckNumber As Integer
	''' <summary>
	''' AckDate and AckTime are kept as two separate Date fields. If either column is NULL on a
	''' fresh instance, the field keeps the Date default of 1/1/0001 00:00.
	''' </summary>
	Private m_AckDate As Date
	Private m_AckTime As Date
	Private m_Quantity As Double
	Private m_AcceptedQty As Double
	Private m_RejectedQty As Double
	Private m_FreeQty As Double
	Private m_GrossAmount As Double
	Private m_VatAmount As Double
	Private m_TotalAmount As Double
	Private m_UserName As String
	Private m_ApprovedBy As String
	''' <summary>
	''' TransactionValidity and RateMode are Bytes, so only 0 to 255 can be held; the loader's CByte
	''' throws for a column value outside that range.
	''' </summary>
	Private m_TransactionValidity As Byte
	Private m_RateMode As Byte
	Private m_LessPercentage As Double
	Private m_DiscAmt As Double
	Private m_OverallDisc As Double
	Private m_ReferenceNumber As String
	Private m_ReferenceDate As Date
	Private m_TerminalNumber As Integer
	Private m_CancellationDate As Date
	Private m_CancelledUser As String
	Private m_PrintCount As Integer
	Private m_SalesManCode As Integer
	Private m_RId As Integer
	Private m_SaveTag As Integer
	Private m_Remarks As String
	''' <summary>
	''' ROD is the only Single field, so it carries fewer significant digits than the Double amounts
	''' and quantities.
	''' </summary>
	Private m_ROD As Single

	''' <summary>
	''' Every property in this class follows this shape, with only the field, column name and type
	''' changing. The getter returns the backing field while IsAffected is False and throws
	''' NoCurrentMCustomerAckHeaderException otherwise. The setter applies two guards before it
	''' changes anything.
	''' </summary>
	Public Property CustomerCode() As Integer
		Get
			' The value returned is whichever came last: the most recent load from a reader or the
			' most recent successful set.
			If (Not IsAffected) Then
				Return m_CustomerCode
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Get
		Set(ByVal Value As Integer)
			' First guard: when IsAffected is True, the setter throws the same exception as the
			' getter and leaves the field, DirtyFields and AssignmentParams untouched.
			If Not IsAffected Then
				' Second guard: a column that already has an entry in ExpressionParams cannot also
				' take a plain value. The throw comes before any write, so a rejected set changes
				' no state.
				If (Me.ExpressionParams.ContainsKey("@param_CustomerCode")) Then
					Throw New ExpressionFoundException("CustomerCode")
				Else
					' The field, the dirty mark and the parameter are updated together. For
					' example, CustomerCode = 15 leaves m_CustomerCode at 15, "CustomerCode" in
					' DirtyFields, and 15 under "@param_CustomerCode" in AssignmentParams.
					m_CustomerCode = Value
					DirtyFields.Item("CustomerCode") = "CustomerCode"
					' The parameter key is "@param_" plus the column name. It must be spelled the
					' same here and in the ExpressionParams check above; otherwise the guard and
					' the assignment would refer to different keys.
					AssignmentParams("@param_CustomerCode") = Value
				End If
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Set
	End Property


	''' <summary>
	''' String setters do no null or length check, so Nothing or an empty string is stored and
	''' queued exactly as passed.
	''' </summary>
	Public Property TransNo() As String
		Get
			If (Not IsAffected) Then
				Return m_TransNo
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_TransNo")) Then
					Throw New ExpressionFoundException("TransNo")
				Else
					m_TransNo = Value
					DirtyFields.Item("TransNo") = "TransNo"
					AssignmentParams("@param_TransNo") = Value
				End If
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Set
	End Property


	''' <summary>
	''' Setting a property to the value it already holds still marks it dirty and re-queues the
	''' parameter, because no setter compares the old and new values.
	''' </summary>
	Public Property SeriesTransId() As Integer
		Get
			If (Not IsAffected) Then
				Return m_SeriesTransId
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_SeriesTransId")) Then
					Throw New ExpressionFoundException("SeriesTransId")
				Else
					m_SeriesTransId = Value
					DirtyFields.Item("SeriesTransId") = "SeriesTransId"
					AssignmentParams("@param_SeriesTransId") = Value
				End If
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Set
	End Property


	Public Property SeriesName() As String
		Get
			If (Not IsAffected) Then
				Return m_SeriesName
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_SeriesName")) Then
					Throw New ExpressionFoundException("SeriesName")
				Else
					m_SeriesName = Value
					DirtyFields.Item("SeriesName") = "SeriesName"
					AssignmentParams("@param_SeriesName") = Value
				End If
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Set
	End Property


	''' <summary>
	''' AckNumber is stored as given; this class neither generates nor checks it for uniqueness.
	''' </summary>
	Public Property AckNumber() As Integer
		Get
			If (Not IsAffected) Then
				Return m_AckNumber
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_AckNumber")) Then
					Throw New ExpressionFoundException("AckNumber")
				Else
					m_AckNumber = Value
					DirtyFields.Item("AckNumber") = "AckNumber"
					AssignmentParams("@param_AckNumber") = Value
				End If
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Set
	End Property


	''' <summary>
	''' Neither AckDate nor AckTime strips the time or date part of the value passed in, so both
	''' hold the full Date as assigned.
	''' </summary>
	Public Property AckDate() As Date
		Get
			If (Not IsAffected) Then
				Return m_AckDate
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Get
		Set(ByVal Value As Date)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_AckDate")) Then
					Throw New ExpressionFoundException("AckDate")
				Else
					m_AckDate = Value
					DirtyFields.Item("AckDate") = "AckDate"
					AssignmentParams("@param_AckDate") = Value
				End If
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Set
	End Property


	Public Property AckTime() As Date
		Get
			If (Not IsAffected) Then
				Return m_AckTime
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Get
		Set(ByVal Value As Date)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_AckTime")) Then
					Throw New ExpressionFoundException("AckTime")
				Else
					m_AckTime = Value
					DirtyFields.Item("AckTime") = "AckTime"
					AssignmentParams("@param_AckTime") = Value
				End If
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Set
	End Property


	''' <summary>
	''' The quantity setters do not check one quantity against another; each is stored and queued on
	''' its own. Quantity 10 with AcceptedQty 7 and RejectedQty 5 is accepted as is.
	''' </summary>
	Public Property Quantity() As Double
		Get
			If (Not IsAffected) Then
				Return m_Quantity
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_Quantity")) Then
					Throw New ExpressionFoundException("Quantity")
				Else
					m_Quantity = Value
					DirtyFields.Item("Quantity") = "Quantity"
					AssignmentParams("@param_Quantity") = Value
				End If
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Set
	End Property


	Public Property AcceptedQty() As Double
		Get
			If (Not IsAffected) Then
				Return m_AcceptedQty
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_AcceptedQty")) Then
					Throw New ExpressionFoundException("AcceptedQty")
				Else
					m_AcceptedQty = Value
					DirtyFields.Item("AcceptedQty") = "AcceptedQty"
					AssignmentParams("@param_AcceptedQty") = Value
				End If
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Set
	End Property


	Public Property RejectedQty() As Double
		Get
			If (Not IsAffected) Then
				Return m_RejectedQty
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_RejectedQty")) Then
					Throw New ExpressionFoundException("RejectedQty")
				Else
					m_RejectedQty = Value
					DirtyFields.Item("RejectedQty") = "RejectedQty"
					AssignmentParams("@param_RejectedQty") = Value
				End If
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Set
	End Property


	Public Property FreeQty() As Double
		Get
			If (Not IsAffected) Then
				Return m_FreeQty
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_FreeQty")) Then
					Throw New ExpressionFoundException("FreeQty")
				Else
					m_FreeQty = Value
					DirtyFields.Item("FreeQty") = "FreeQty"
					AssignmentParams("@param_FreeQty") = Value
				End If
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Set
	End Property


	''' <summary>
	''' GrossAmount, VatAmount and TotalAmount are set independently. TotalAmount is not computed
	''' from the other two anywhere in this class.
	''' </summary>
	Public Property GrossAmount() As Double
		Get
			If (Not IsAffected) Then
				Return m_GrossAmount
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_GrossAmount")) Then
					Throw New ExpressionFoundException("GrossAmount")
				Else
					m_GrossAmount = Value
					DirtyFields.Item("GrossAmount") = "GrossAmount"
					AssignmentParams("@param_GrossAmount") = Value
				End If
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Set
	End Property


	Public Property VatAmount() As Double
		Get
			If (Not IsAffected) Then
				Return m_VatAmount
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_VatAmount")) Then
					Throw New ExpressionFoundException("VatAmount")
				Else
					m_VatAmount = Value
					DirtyFields.Item("VatAmount") = "VatAmount"
					AssignmentParams("@param_VatAmount") = Value
				End If
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Set
	End Property


	Public Property TotalAmount() As Double
		Get
			If (Not IsAffected) Then
				Return m_TotalAmount
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_TotalAmount")) Then
					Throw New ExpressionFoundException("TotalAmount")
				Else
					m_TotalAmount = Value
					DirtyFields.Item("TotalAmount") = "TotalAmount"
					AssignmentParams("@param_TotalAmount") = Value
				End If
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Set
	End Property


	Public Property UserName() As String
		Get
			If (Not IsAffected) Then
				Return m_UserName
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_UserName")) Then
					Throw New ExpressionFoundException("UserName")
				Else
					m_UserName = Value
					DirtyFields.Item("UserName") = "UserName"
					AssignmentParams("@param_UserName") = Value
				End If
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Set
	End Property


	Public Property ApprovedBy() As String
		Get
			If (Not IsAffected) Then
				Return m_ApprovedBy
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_ApprovedBy")) Then
					Throw New ExpressionFoundException("ApprovedBy")
				Else
					m_ApprovedBy = Value
					DirtyFields.Item("ApprovedBy") = "ApprovedBy"
					AssignmentParams("@param_ApprovedBy") = Value
				End If
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Set
	End Property


	''' <summary>
	''' A setter call with a value outside 0 to 255 fails in the caller's conversion to Byte, before
	''' this setter's guards run.
	''' </summary>
	Public Property TransactionValidity() As Byte
		Get
			If (Not IsAffected) Then
				Return m_TransactionValidity
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Get
		Set(ByVal Value As Byte)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_TransactionValidity")) Then
					Throw New ExpressionFoundException("TransactionValidity")
				Else
					m_TransactionValidity = Value
					DirtyFields.Item("TransactionValidity") = "TransactionValidity"
					AssignmentParams("@param_TransactionValidity") = Value
				End If
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Set
	End Property


	Public Property RateMode() As Byte
		Get
			If (Not IsAffected) Then
				Return m_RateMode
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Get
		Set(ByVal Value As Byte)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_RateMode")) Then
					Throw New ExpressionFoundException("RateMode")
				Else
					m_RateMode = Value
					DirtyFields.Item("RateMode") = "RateMode"
					AssignmentParams("@param_RateMode") = Value
				End If
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Set
	End Property


	''' <summary>
	''' No range check is made, so a percentage such as 150 or -5 is stored and queued unchanged.
	''' </summary>
	Public Property LessPercentage() As Double
		Get
			If (Not IsAffected) Then
				Return m_LessPercentage
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_LessPercentage")) Then
					Throw New ExpressionFoundException("LessPercentage")
				Else
					m_LessPercentage = Value
					DirtyFields.Item("LessPercentage") = "LessPercentage"
					AssignmentParams("@param_LessPercentage") = Value
				End If
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Set
	End Property


	Public Property DiscAmt() As Double
		Get
			If (Not IsAffected) Then
				Return m_DiscAmt
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_DiscAmt")) Then
					Throw New ExpressionFoundException("DiscAmt")
				Else
					m_DiscAmt = Value
					DirtyFields.Item("DiscAmt") = "DiscAmt"
					AssignmentParams("@param_DiscAmt") = Value
				End If
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Set
	End Property


	''' <summary>
	''' OverallDisc and DiscAmt are separate fields with separate parameters; setting one does not
	''' change the other.
	''' </summary>
	Public Property OverallDisc() As Double
		Get
			If (Not IsAffected) Then
				Return m_OverallDisc
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_OverallDisc")) Then
					Throw New ExpressionFoundException("OverallDisc")
				Else
					m_OverallDisc = Value
					DirtyFields.Item("OverallDisc") = "OverallDisc"
					AssignmentParams("@param_OverallDisc") = Value
				End If
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Set
	End Property


	Public Property ReferenceNumber() As String
		Get
			If (Not IsAffected) Then
				Return m_ReferenceNumber
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_ReferenceNumber")) Then
					Throw New ExpressionFoundException("ReferenceNumber")
				Else
					m_ReferenceNumber = Value
					DirtyFields.Item("ReferenceNumber") = "ReferenceNumber"
					AssignmentParams("@param_ReferenceNumber") = Value
				End If
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Set
	End Property


	Public Property ReferenceDate() As Date
		Get
			If (Not IsAffected) Then
				Return m_ReferenceDate
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Get
		Set(ByVal Value As Date)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_ReferenceDate")) Then
					Throw New ExpressionFoundException("ReferenceDate")
				Else
					m_ReferenceDate = Value
					DirtyFields.Item("ReferenceDate") = "ReferenceDate"
					AssignmentParams("@param_ReferenceDate") = Value
				End If
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Set
	End Property


	Public Property TerminalNumber() As Integer
		Get
			If (Not IsAffected) Then
				Return m_TerminalNumber
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_TerminalNumber")) Then
					Throw New ExpressionFoundException("TerminalNumber")
				Else
					m_TerminalNumber = Value
					DirtyFields.Item("TerminalNumber") = "TerminalNumber"
					AssignmentParams("@param_TerminalNumber") = Value
				End If
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Set
	End Property


	''' <summary>
	''' CancellationDate and CancelledUser are plain fields like the rest. Setting them only queues
	''' the values, and this class performs no other cancellation step.
	''' </summary>
	Public Property CancellationDate() As Date
		Get
			If (Not IsAffected) Then
				Return m_CancellationDate
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Get
		Set(ByVal Value As Date)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_CancellationDate")) Then
					Throw New ExpressionFoundException("CancellationDate")
				Else
					m_CancellationDate = Value
					DirtyFields.Item("CancellationDate") = "CancellationDate"
					AssignmentParams("@param_CancellationDate") = Value
				End If
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Set
	End Property


	Public Property CancelledUser() As String
		Get
			If (Not IsAffected) Then
				Return m_CancelledUser
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_CancelledUser")) Then
					Throw New ExpressionFoundException("CancelledUser")
				Else
					m_CancelledUser = Value
					DirtyFields.Item("CancelledUser") = "CancelledUser"
					AssignmentParams("@param_CancelledUser") = Value
				End If
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Set
	End Property


	''' <summary>
	''' The setter replaces the count rather than adding to it. PrintCount = PrintCount + 1 passes
	''' the IsAffected check twice (once in the getter, once in the setter) and queues the new
	''' total.
	''' </summary>
	Public Property PrintCount() As Integer
		Get
			If (Not IsAffected) Then
				Return m_PrintCount
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_PrintCount")) Then
					Throw New ExpressionFoundException("PrintCount")
				Else
					m_PrintCount = Value
					DirtyFields.Item("PrintCount") = "PrintCount"
					AssignmentParams("@param_PrintCount") = Value
				End If
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Set
	End Property


	Public Property SalesManCode() As Integer
		Get
			If (Not IsAffected) Then
				Return m_SalesManCode
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_SalesManCode")) Then
					Throw New ExpressionFoundException("SalesManCode")
				Else
					m_SalesManCode = Value
					DirtyFields.Item("SalesManCode") = "SalesManCode"
					AssignmentParams("@param_SalesManCode") = Value
				End If
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Set
	End Property


	''' <summary>
	''' RId goes through the same dirty tracking as every other column; this class gives it no
	''' special key handling.
	''' </summary>
	Public Property RId() As Integer
		Get
			If (Not IsAffected) Then
				Return m_RId
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_RId")) Then
					Throw New ExpressionFoundException("RId")
				Else
					m_RId = Value
					DirtyFields.Item("RId") = "RId"
					AssignmentParams("@param_RId") = Value
				End If
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Set
	End Property


	Public Property SaveTag() As Integer
		Get
			If (Not IsAffected) Then
				Return m_SaveTag
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_SaveTag")) Then
					Throw New ExpressionFoundException("SaveTag")
				Else
					m_SaveTag = Value
					DirtyFields.Item("SaveTag") = "SaveTag"
					AssignmentParams("@param_SaveTag") = Value
				End If
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Set
	End Property


	Public Property Remarks() As String
		Get
			If (Not IsAffected) Then
				Return m_Remarks
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_Remarks")) Then
					Throw New ExpressionFoundException("Remarks")
				Else
					m_Remarks = Value
					DirtyFields.Item("Remarks") = "Remarks"
					AssignmentParams("@param_Remarks") = Value
				End If
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Set
	End Property


	''' <summary>
	''' Assigning a Double to ROD narrows it to Single in the caller, so 1.23456789 is held as about
	''' 1.234568.
	''' </summary>
	Public Property ROD() As Single
		Get
			If (Not IsAffected) Then
				Return m_ROD
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Get
		Set(ByVal Value As Single)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_ROD")) Then
					Throw New ExpressionFoundException("ROD")
				Else
					m_ROD = Value
					DirtyFields.Item("ROD") = "ROD"
					AssignmentParams("@param_ROD") = Value
				End If
			Else
				Throw New NoCurrentMCustomerAckHeaderException
			End If
		End Set
	End Property



	''' <summary>
	''' This constructor passes no condition to the base. Fields keep their type defaults until
	''' SetFieldValuesToFieldMembers fills them.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		' Table is assigned after MyBase.New returns. Later uses in this class, such as the
		' missing-column message in the loader, read this value.
		Table = "MCustomerAckheader"
	End Sub

	''' <summary>
	''' Condition, Transaction and IsLockRequired are passed to the base unchanged; this class does
	''' not inspect them. IsLockRequired defaults to False.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Table = "MCustomerAckheader"
	End Sub

	''' <summary>
	''' Copies the current reader row into the fields by writing the m_ members directly. This
	''' bypasses the setters, so no IsAffected or ExpressionParams check runs and neither
	''' DirtyFields nor AssignmentParams changes. The reader must already be on a row, because this
	''' method never calls Read. Subclasses can override it to read extra columns.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			' Each column is found by name through GetOrdinal, so column order in the query does
			' not matter. A NULL column is skipped, leaving the field at its type default on a
			' fresh instance or at the previous row's value if the same instance loads again.
			If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then m_CustomerCode = CInt(Reader.GetValue(Reader.GetOrdinal("CustomerCode")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then m_TransNo = CStr(Reader.GetValue(Reader.GetOrdinal("TransNo")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then m_SeriesTransId = CInt(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then m_SeriesName = CStr(Reader.GetValue(Reader.GetOrdinal("SeriesName")))
			' CInt rounds a fractional value to the nearest even integer, so a stored 2.5 loads as
			' 2 and 3.5 as 4.
			If Not Reader.IsDBNull(Reader.GetOrdinal("AckNumber")) Then m_AckNumber = CInt(Reader.GetValue(Reader.GetOrdinal("AckNumber")))
			' CDate accepts a Date value as is; a string value would be parsed as text, and text
			' that does not parse ends in the general catch below.
			If Not Reader.IsDBNull(Reader.GetOrdinal("AckDate")) Then m_AckDate = CDate(Reader.GetValue(Reader.GetOrdinal("AckDate")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("AckTime")) Then m_AckTime = CDate(Reader.GetValue(Reader.GetOrdinal("AckTime")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("Quantity")) Then m_Quantity = CDbl(Reader.GetValue(Reader.GetOrdinal("Quantity")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("AcceptedQty")) Then m_AcceptedQty = CDbl(Reader.GetValue(Reader.GetOrdinal("AcceptedQty")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("RejectedQty")) Then m_RejectedQty = CDbl(Reader.GetValue(Reader.GetOrdinal("RejectedQty")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) Then m_FreeQty = CDbl(Reader.GetValue(Reader.GetOrdinal("FreeQty")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("GrossAmount")) Then m_GrossAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("GrossAmount")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("VatAmount")) Then m_VatAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("VatAmount")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("TotalAmount")) Then m_TotalAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalAmount")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then m_UserName = CStr(Reader.GetValue(Reader.GetOrdinal("UserName")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("ApprovedBy")) Then m_ApprovedBy = CStr(Reader.GetValue(Reader.GetOrdinal("ApprovedBy")))
			' A TransactionValidity value of 300 makes CByte throw an OverflowException. That
			' exception is not IndexOutOfRangeException, so the second catch handles it.
			If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then m_TransactionValidity = CByte(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("RateMode")) Then m_RateMode = CByte(Reader.GetValue(Reader.GetOrdinal("RateMode")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("LessPercentage")) Then m_LessPercentage = CDbl(Reader.GetValue(Reader.GetOrdinal("LessPercentage")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("DiscAmt")) Then m_DiscAmt = CDbl(Reader.GetValue(Reader.GetOrdinal("DiscAmt")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("OverallDisc")) Then m_OverallDisc = CDbl(Reader.GetValue(Reader.GetOrdinal("OverallDisc")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) Then m_ReferenceNumber = CStr(Reader.GetValue(Reader.GetOrdinal("ReferenceNumber")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) Then m_ReferenceDate = CDate(Reader.GetValue(Reader.GetOrdinal("ReferenceDate")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("TerminalNumber")) Then m_TerminalNumber = CInt(Reader.GetValue(Reader.GetOrdinal("TerminalNumber")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("CancellationDate")) Then m_CancellationDate = CDate(Reader.GetValue(Reader.GetOrdinal("CancellationDate")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledUser")) Then m_CancelledUser = CStr(Reader.GetValue(Reader.GetOrdinal("CancelledUser")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("PrintCount")) Then m_PrintCount = CInt(Reader.GetValue(Reader.GetOrdinal("PrintCount")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("SalesManCode")) Then m_SalesManCode = CInt(Reader.GetValue(Reader.GetOrdinal("SalesManCode")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("RId")) Then m_RId = CInt(Reader.GetValue(Reader.GetOrdinal("RId")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("SaveTag")) Then m_SaveTag = CInt(Reader.GetValue(Reader.GetOrdinal("SaveTag")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then m_Remarks = CStr(Reader.GetValue(Reader.GetOrdinal("Remarks")))
			' ROD is converted with CSng, so a Double column loses precision as it is narrowed to
			' Single.
			If Not Reader.IsDBNull(Reader.GetOrdinal("ROD")) Then m_ROD = CSng(Reader.GetValue(Reader.GetOrdinal("ROD")))
		Catch ex As IndexOutOfRangeException
			' The reader is closed before the new exception is thrown, so the caller gets back a
			' closed reader in both catch paths.
			Reader.Close()
			' The exception's message is inserted into the text along with the current Table
			' value.
			Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
		Catch ex As Exception
			' Any other failure, such as an OverflowException from CByte or an
			' InvalidCastException from a conversion, also closes the reader and then rethrows the
			' same exception object.
			Reader.Close()
			Throw ex
		End Try
	End Sub

End Class
