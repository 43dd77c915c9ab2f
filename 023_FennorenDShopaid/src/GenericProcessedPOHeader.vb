<Serializable()>
Public MustInherit Class GenericProcessedPOHeader
	Inherits GenericWrapper
#Region "ProcessedPOHeaderfields"
	''' <summary>
	''' These fields hold the last loaded or assigned values. A column that comes back DBNull leaves
	''' its field untouched, so on a fresh object Integer and Double fields read 0, String fields
	''' Nothing, Boolean fields False and DateTime fields DateTime.MinValue.
	''' </summary>
	Private m_SeriesTransId As Integer
	Private m_Series As String
	Private m_SupplierCode As String
	Private m_PONumber As Integer
	''' <summary>
	''' PODate and POTime are separate DateTime fields filled from separate columns, and nothing in
	''' this class combines them.
	''' </summary>
	Private m_PODate As DateTime
	Private m_TransNo As String
	Private m_TotalItems As Integer
	''' <summary>
	''' The quantity and money totals are Doubles; whatever numeric type the column has is converted
	''' by CType when the row is loaded.
	''' </summary>
	Private m_TotalQty As Double
	Private m_TotalGross As Double
	Private m_TotalVat As Double
	Private m_TotalNet As Double
	Private m_Remarks As String
	Private m_UserName As String
	Private m_IsAutoPo As Boolean
	Private m_TransactionValidity As Boolean
	Private m_CancelledDate As DateTime
	Private m_CancelledUser As String
	Private m_ApprovedBy As String
	Private m_POTime As DateTime
	Private m_PrintCount As Integer
	Private m_NoOfSplits As Integer
	Private m_DispatchDate As DateTime
	Private m_ChequeNo As String
	Private m_ModeofTransport As String
	Private m_PoMode As Integer
	Private m_ActualTotalQty As Double
	Private m_ParentPO As String
	Private m_ParentPODate As DateTime
	Private m_ActualNoofSplits As Integer
	Private m_PoReferenceNo As String
	Private m_TempPoReferenceNo As String
	Private m_PoGroupID As Integer
	''' <summary>
	''' CustomerCode is an Integer while SupplierCode is a String, so the CustomerCode column must
	''' convert to Integer through CType or loading throws.
	''' </summary>
	Private m_CustomerCode As Integer
	Private m_CustomerName As String
	Private m_CustomerDeliveryAddress As String
	Private m_PoReferenceDate As DateTime
	Private m_TempPoReferenceDate As DateTime
	Private m_SuppliedType As Integer
	Private m_IsTempNo As Boolean
	Private m_RefGroupNo As String
#End Region

#Region "Populator"
#Region "Properties"
	''' <summary>
	''' Every property below follows the same pattern: a guarded Get that returns the field, and a
	''' guarded Set that writes the field and records the change in two collections.
	''' </summary>
	Public Property SeriesTransId() As Integer
		Get
			' IsAffected is inherited. While it is True, both Get and Set throw
			' NoCurrentProcessedPOHeaderException instead of returning or changing the field, and
			' every property in this class uses this same guard.
			If Not IsAffected Then
				Return m_SeriesTransId
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				' A key "@param_SeriesTransId" already present in ExpressionParams makes the
				' setter throw ExpressionFoundException, and nothing is changed. A field held
				' there cannot also take a literal value through this property.
				If ExpressionParams.ContainsKey("@param_SeriesTransId") Then
					Throw New ExpressionFoundException("SeriesTransId")
				Else
					' The field, the dirty marker and the parameter are written only after both
					' guards pass. For example, setting SeriesTransId = 42 leaves m_SeriesTransId
					' = 42, DirtyFields("SeriesTransId") = "SeriesTransId" and
					' AssignmentParams("@param_SeriesTransId") = 42.
					m_SeriesTransId = Value
					' The property name is both key and value here. SetProperties writes the same
					' key form, so a property marked through a setter and one marked through the
					' Hashtable path look the same.
					DirtyFields.Item("SeriesTransId") = "SeriesTransId"
					' AssignmentParams receives the same value that went into the field. A later
					' assignment writes to the same key again rather than a new one.
					AssignmentParams.Item("@param_SeriesTransId") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Set
	End Property

	''' <summary>
	''' String setters such as this one accept Nothing or an empty string and pass it into
	''' AssignmentParams unchanged; no length or content check is made.
	''' </summary>
	Public Property Series() As String
		Get
			If Not IsAffected Then
				Return m_Series
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Series") Then
					Throw New ExpressionFoundException("Series")
				Else
					m_Series = Value
					DirtyFields.Item("Series") = "Series"
					AssignmentParams.Item("@param_Series") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Set
	End Property

	Public Property SupplierCode() As String
		Get
			If Not IsAffected Then
				Return m_SupplierCode
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_SupplierCode") Then
					Throw New ExpressionFoundException("SupplierCode")
				Else
					m_SupplierCode = Value
					DirtyFields.Item("SupplierCode") = "SupplierCode"
					AssignmentParams.Item("@param_SupplierCode") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Set
	End Property

	''' <summary>
	''' PONumber is an Integer even though ParentPO, which names a related order, is a String.
	''' Values moving between the two need an explicit conversion by the caller.
	''' </summary>
	Public Property PONumber() As Integer
		Get
			If Not IsAffected Then
				Return m_PONumber
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_PONumber") Then
					Throw New ExpressionFoundException("PONumber")
				Else
					m_PONumber = Value
					DirtyFields.Item("PONumber") = "PONumber"
					AssignmentParams.Item("@param_PONumber") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Set
	End Property

	''' <summary>
	''' DateTime values are stored as given, including DateTime.MinValue. The getter cannot tell a
	''' date that was never loaded from one whose column was DBNull.
	''' </summary>
	Public Property PODate() As DateTime
		Get
			If Not IsAffected Then
				Return m_PODate
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Get
		Set(ByVal Value As DateTime)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_PODate") Then
					Throw New ExpressionFoundException("PODate")
				Else
					m_PODate = Value
					DirtyFields.Item("PODate") = "PODate"
					AssignmentParams.Item("@param_PODate") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Set
	End Property

	Public Property TransNo() As String
		Get
			If Not IsAffected Then
				Return m_TransNo
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_TransNo") Then
					Throw New ExpressionFoundException("TransNo")
				Else
					m_TransNo = Value
					DirtyFields.Item("TransNo") = "TransNo"
					AssignmentParams.Item("@param_TransNo") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Set
	End Property

	Public Property TotalItems() As Integer
		Get
			If Not IsAffected Then
				Return m_TotalItems
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_TotalItems") Then
					Throw New ExpressionFoundException("TotalItems")
				Else
					m_TotalItems = Value
					DirtyFields.Item("TotalItems") = "TotalItems"
					AssignmentParams.Item("@param_TotalItems") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Set
	End Property

	''' <summary>
	''' No setter cross-checks the totals. TotalQty, TotalGross, TotalVat and TotalNet are each
	''' assigned on their own, and TotalNet is not recomputed here from TotalGross and TotalVat.
	''' </summary>
	Public Property TotalQty() As Double
		Get
			If Not IsAffected Then
				Return m_TotalQty
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_TotalQty") Then
					Throw New ExpressionFoundException("TotalQty")
				Else
					m_TotalQty = Value
					DirtyFields.Item("TotalQty") = "TotalQty"
					AssignmentParams.Item("@param_TotalQty") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Set
	End Property

	Public Property TotalGross() As Double
		Get
			If Not IsAffected Then
				Return m_TotalGross
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_TotalGross") Then
					Throw New ExpressionFoundException("TotalGross")
				Else
					m_TotalGross = Value
					DirtyFields.Item("TotalGross") = "TotalGross"
					AssignmentParams.Item("@param_TotalGross") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Set
	End Property

	Public Property TotalVat() As Double
		Get
			If Not IsAffected Then
				Return m_TotalVat
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_TotalVat") Then
					Throw New ExpressionFoundException("TotalVat")
				Else
					m_TotalVat = Value
					DirtyFields.Item("TotalVat") = "TotalVat"
					AssignmentParams.Item("@param_TotalVat") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Set
	End Property

	Public Property TotalNet() As Double
		Get
			If Not IsAffected Then
				Return m_TotalNet
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_TotalNet") Then
					Throw New ExpressionFoundException("TotalNet")
				Else
					m_TotalNet = Value
					DirtyFields.Item("TotalNet") = "TotalNet"
					AssignmentParams.Item("@param_TotalNet") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Set
	End Property

	Public Property Remarks() As String
		Get
			If Not IsAffected Then
				Return m_Remarks
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Remarks") Then
					Throw New ExpressionFoundException("Remarks")
				Else
					m_Remarks = Value
					DirtyFields.Item("Remarks") = "Remarks"
					AssignmentParams.Item("@param_Remarks") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Set
	End Property

	Public Property UserName() As String
		Get
			If Not IsAffected Then
				Return m_UserName
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_UserName") Then
					Throw New ExpressionFoundException("UserName")
				Else
					m_UserName = Value
					DirtyFields.Item("UserName") = "UserName"
					AssignmentParams.Item("@param_UserName") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Set
	End Property

	''' <summary>
	''' Boolean properties are guarded like the rest, so even reading a flag such as IsAutoPo throws
	''' while IsAffected is True.
	''' </summary>
	Public Property IsAutoPo() As Boolean
		Get
			If Not IsAffected Then
				Return m_IsAutoPo
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_IsAutoPo") Then
					Throw New ExpressionFoundException("IsAutoPo")
				Else
					m_IsAutoPo = Value
					DirtyFields.Item("IsAutoPo") = "IsAutoPo"
					AssignmentParams.Item("@param_IsAutoPo") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Set
	End Property

	Public Property TransactionValidity() As Boolean
		Get
			If Not IsAffected Then
				Return m_TransactionValidity
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
					Throw New ExpressionFoundException("TransactionValidity")
				Else
					m_TransactionValidity = Value
					DirtyFields.Item("TransactionValidity") = "TransactionValidity"
					AssignmentParams.Item("@param_TransactionValidity") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Set
	End Property

	''' <summary>
	''' Setting CancelledDate does not touch CancelledUser or TransactionValidity. A caller
	''' recording a cancellation must assign each one, and each becomes dirty separately.
	''' </summary>
	Public Property CancelledDate() As DateTime
		Get
			If Not IsAffected Then
				Return m_CancelledDate
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Get
		Set(ByVal Value As DateTime)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_CancelledDate") Then
					Throw New ExpressionFoundException("CancelledDate")
				Else
					m_CancelledDate = Value
					DirtyFields.Item("CancelledDate") = "CancelledDate"
					AssignmentParams.Item("@param_CancelledDate") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Set
	End Property

	Public Property CancelledUser() As String
		Get
			If Not IsAffected Then
				Return m_CancelledUser
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_CancelledUser") Then
					Throw New ExpressionFoundException("CancelledUser")
				Else
					m_CancelledUser = Value
					DirtyFields.Item("CancelledUser") = "CancelledUser"
					AssignmentParams.Item("@param_CancelledUser") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Set
	End Property

	Public Property ApprovedBy() As String
		Get
			If Not IsAffected Then
				Return m_ApprovedBy
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ApprovedBy") Then
					Throw New ExpressionFoundException("ApprovedBy")
				Else
					m_ApprovedBy = Value
					DirtyFields.Item("ApprovedBy") = "ApprovedBy"
					AssignmentParams.Item("@param_ApprovedBy") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Set
	End Property

	Public Property POTime() As DateTime
		Get
			If Not IsAffected Then
				Return m_POTime
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Get
		Set(ByVal Value As DateTime)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_POTime") Then
					Throw New ExpressionFoundException("POTime")
				Else
					m_POTime = Value
					DirtyFields.Item("POTime") = "POTime"
					AssignmentParams.Item("@param_POTime") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Set
	End Property

	''' <summary>
	''' There is no increment helper. Raising the count means reading PrintCount, adding one and
	''' assigning it back, which marks it dirty like any other field.
	''' </summary>
	Public Property PrintCount() As Integer
		Get
			If Not IsAffected Then
				Return m_PrintCount
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_PrintCount") Then
					Throw New ExpressionFoundException("PrintCount")
				Else
					m_PrintCount = Value
					DirtyFields.Item("PrintCount") = "PrintCount"
					AssignmentParams.Item("@param_PrintCount") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Set
	End Property

	Public Property NoOfSplits() As Integer
		Get
			If Not IsAffected Then
				Return m_NoOfSplits
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_NoOfSplits") Then
					Throw New ExpressionFoundException("NoOfSplits")
				Else
					m_NoOfSplits = Value
					DirtyFields.Item("NoOfSplits") = "NoOfSplits"
					AssignmentParams.Item("@param_NoOfSplits") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Set
	End Property

	Public Property DispatchDate() As DateTime
		Get
			If Not IsAffected Then
				Return m_DispatchDate
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Get
		Set(ByVal Value As DateTime)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_DispatchDate") Then
					Throw New ExpressionFoundException("DispatchDate")
				Else
					m_DispatchDate = Value
					DirtyFields.Item("DispatchDate") = "DispatchDate"
					AssignmentParams.Item("@param_DispatchDate") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Set
	End Property

	Public Property ChequeNo() As String
		Get
			If Not IsAffected Then
				Return m_ChequeNo
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ChequeNo") Then
					Throw New ExpressionFoundException("ChequeNo")
				Else
					m_ChequeNo = Value
					DirtyFields.Item("ChequeNo") = "ChequeNo"
					AssignmentParams.Item("@param_ChequeNo") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Set
	End Property

	Public Property ModeofTransport() As String
		Get
			If Not IsAffected Then
				Return m_ModeofTransport
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ModeofTransport") Then
					Throw New ExpressionFoundException("ModeofTransport")
				Else
					m_ModeofTransport = Value
					DirtyFields.Item("ModeofTransport") = "ModeofTransport"
					AssignmentParams.Item("@param_ModeofTransport") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Set
	End Property

	Public Property PoMode() As Integer
		Get
			If Not IsAffected Then
				Return m_PoMode
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_PoMode") Then
					Throw New ExpressionFoundException("PoMode")
				Else
					m_PoMode = Value
					DirtyFields.Item("PoMode") = "PoMode"
					AssignmentParams.Item("@param_PoMode") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Set
	End Property

	''' <summary>
	''' ActualTotalQty is kept apart from TotalQty, and neither setter updates the other. The same
	''' holds for ActualNoofSplits and NoOfSplits.
	''' </summary>
	Public Property ActualTotalQty() As Double
		Get
			If Not IsAffected Then
				Return m_ActualTotalQty
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ActualTotalQty") Then
					Throw New ExpressionFoundException("ActualTotalQty")
				Else
					m_ActualTotalQty = Value
					DirtyFields.Item("ActualTotalQty") = "ActualTotalQty"
					AssignmentParams.Item("@param_ActualTotalQty") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Set
	End Property

	Public Property ParentPO() As String
		Get
			If Not IsAffected Then
				Return m_ParentPO
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ParentPO") Then
					Throw New ExpressionFoundException("ParentPO")
				Else
					m_ParentPO = Value
					DirtyFields.Item("ParentPO") = "ParentPO"
					AssignmentParams.Item("@param_ParentPO") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Set
	End Property

	Public Property ParentPODate() As DateTime
		Get
			If Not IsAffected Then
				Return m_ParentPODate
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Get
		Set(ByVal Value As DateTime)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ParentPODate") Then
					Throw New ExpressionFoundException("ParentPODate")
				Else
					m_ParentPODate = Value
					DirtyFields.Item("ParentPODate") = "ParentPODate"
					AssignmentParams.Item("@param_ParentPODate") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Set
	End Property

	Public Property ActualNoofSplits() As Integer
		Get
			If Not IsAffected Then
				Return m_ActualNoofSplits
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ActualNoofSplits") Then
					Throw New ExpressionFoundException("ActualNoofSplits")
				Else
					m_ActualNoofSplits = Value
					DirtyFields.Item("ActualNoofSplits") = "ActualNoofSplits"
					AssignmentParams.Item("@param_ActualNoofSplits") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Set
	End Property

	Public Property PoReferenceNo() As String
		Get
			If Not IsAffected Then
				Return m_PoReferenceNo
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_PoReferenceNo") Then
					Throw New ExpressionFoundException("PoReferenceNo")
				Else
					m_PoReferenceNo = Value
					DirtyFields.Item("PoReferenceNo") = "PoReferenceNo"
					AssignmentParams.Item("@param_PoReferenceNo") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Set
	End Property

	''' <summary>
	''' IsTempNo, TempPoReferenceNo and PoReferenceNo are independent. Changing IsTempNo neither
	''' copies nor clears either reference number or date.
	''' </summary>
	Public Property TempPoReferenceNo() As String
		Get
			If Not IsAffected Then
				Return m_TempPoReferenceNo
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_TempPoReferenceNo") Then
					Throw New ExpressionFoundException("TempPoReferenceNo")
				Else
					m_TempPoReferenceNo = Value
					DirtyFields.Item("TempPoReferenceNo") = "TempPoReferenceNo"
					AssignmentParams.Item("@param_TempPoReferenceNo") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Set
	End Property

	Public Property PoGroupID() As Integer
		Get
			If Not IsAffected Then
				Return m_PoGroupID
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_PoGroupID") Then
					Throw New ExpressionFoundException("PoGroupID")
				Else
					m_PoGroupID = Value
					DirtyFields.Item("PoGroupID") = "PoGroupID"
					AssignmentParams.Item("@param_PoGroupID") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Set
	End Property

	Public Property CustomerCode() As Integer
		Get
			If Not IsAffected Then
				Return m_CustomerCode
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_CustomerCode") Then
					Throw New ExpressionFoundException("CustomerCode")
				Else
					m_CustomerCode = Value
					DirtyFields.Item("CustomerCode") = "CustomerCode"
					AssignmentParams.Item("@param_CustomerCode") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Set
	End Property

	Public Property CustomerName() As String
		Get
			If Not IsAffected Then
				Return m_CustomerName
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_CustomerName") Then
					Throw New ExpressionFoundException("CustomerName")
				Else
					m_CustomerName = Value
					DirtyFields.Item("CustomerName") = "CustomerName"
					AssignmentParams.Item("@param_CustomerName") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Set
	End Property

	Public Property CustomerDeliveryAddress() As String
		Get
			If Not IsAffected Then
				Return m_CustomerDeliveryAddress
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_CustomerDeliveryAddress") Then
					Throw New ExpressionFoundException("CustomerDeliveryAddress")
				Else
					m_CustomerDeliveryAddress = Value
					DirtyFields.Item("CustomerDeliveryAddress") = "CustomerDeliveryAddress"
					AssignmentParams.Item("@param_CustomerDeliveryAddress") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Set
	End Property

	Public Property PoReferenceDate() As DateTime
		Get
			If Not IsAffected Then
				Return m_PoReferenceDate
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Get
		Set(ByVal Value As DateTime)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_PoReferenceDate") Then
					Throw New ExpressionFoundException("PoReferenceDate")
				Else
					m_PoReferenceDate = Value
					DirtyFields.Item("PoReferenceDate") = "PoReferenceDate"
					AssignmentParams.Item("@param_PoReferenceDate") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Set
	End Property

	Public Property TempPoReferenceDate() As DateTime
		Get
			If Not IsAffected Then
				Return m_TempPoReferenceDate
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Get
		Set(ByVal Value As DateTime)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_TempPoReferenceDate") Then
					Throw New ExpressionFoundException("TempPoReferenceDate")
				Else
					m_TempPoReferenceDate = Value
					DirtyFields.Item("TempPoReferenceDate") = "TempPoReferenceDate"
					AssignmentParams.Item("@param_TempPoReferenceDate") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Set
	End Property

	Public Property SuppliedType() As Integer
		Get
			If Not IsAffected Then
				Return m_SuppliedType
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_SuppliedType") Then
					Throw New ExpressionFoundException("SuppliedType")
				Else
					m_SuppliedType = Value
					DirtyFields.Item("SuppliedType") = "SuppliedType"
					AssignmentParams.Item("@param_SuppliedType") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Set
	End Property

	Public Property IsTempNo() As Boolean
		Get
			If Not IsAffected Then
				Return m_IsTempNo
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_IsTempNo") Then
					Throw New ExpressionFoundException("IsTempNo")
				Else
					m_IsTempNo = Value
					DirtyFields.Item("IsTempNo") = "IsTempNo"
					AssignmentParams.Item("@param_IsTempNo") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Set
	End Property

	''' <summary>
	''' The property name matches the key GetProperties looks up by reflection, so a table key "Ref
	''' Group No" has its spaces stripped and resolves to this property.
	''' </summary>
	Public Property RefGroupNo() As String
		Get
			If Not IsAffected Then
				Return m_RefGroupNo
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_RefGroupNo") Then
					Throw New ExpressionFoundException("RefGroupNo")
				Else
					m_RefGroupNo = Value
					DirtyFields.Item("RefGroupNo") = "RefGroupNo"
					AssignmentParams.Item("@param_RefGroupNo") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOHeaderException
			End If
		End Set
	End Property

#End Region

#Region "Constructors"
	''' <summary>
	''' Table is assigned only after MyBase.New returns, so the base constructor runs before
	''' this class's table name is set. Transaction defaults to Nothing.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Table = "ProcessedPOHeader"
	End Sub

	''' <summary>
	''' The same construction order as the first constructor applies. Condition and IsLockRequired
	''' are handed to the base constructor unchanged, and Table is assigned only after it returns.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Table = "ProcessedPOHeader"
	End Sub
#End Region

#Region "Methods"

	''' <summary>
	''' Loads the current reader row into the private fields. It writes the fields directly and
	''' bypasses the setters, so it checks neither IsAffected nor ExpressionParams and adds nothing
	''' to DirtyFields or AssignmentParams. The reader must already be positioned on a row.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			' Each column is located by name through GetOrdinal, so column order does not matter,
			' but the result set must contain every one of these columns. A missing name makes
			' GetOrdinal throw.
			If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then m_SeriesTransId = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")), Integer)
			If Not Reader.IsDBNull(Reader.GetOrdinal("Series")) Then m_Series = CType(Reader.GetValue(Reader.GetOrdinal("Series")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("PONumber")) Then m_PONumber = CType(Reader.GetValue(Reader.GetOrdinal("PONumber")), Integer)
			' CType converts whatever the provider returns into DateTime. A value that cannot
			' convert raises an exception, which leaves the remaining fields unloaded.
			If Not Reader.IsDBNull(Reader.GetOrdinal("PODate")) Then m_PODate = CType(Reader.GetValue(Reader.GetOrdinal("PODate")), DateTime)
			If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("TotalItems")) Then m_TotalItems = CType(Reader.GetValue(Reader.GetOrdinal("TotalItems")), Integer)
			If Not Reader.IsDBNull(Reader.GetOrdinal("TotalQty")) Then m_TotalQty = CType(Reader.GetValue(Reader.GetOrdinal("TotalQty")), Double)
			If Not Reader.IsDBNull(Reader.GetOrdinal("TotalGross")) Then m_TotalGross = CType(Reader.GetValue(Reader.GetOrdinal("TotalGross")), Double)
			If Not Reader.IsDBNull(Reader.GetOrdinal("TotalVat")) Then m_TotalVat = CType(Reader.GetValue(Reader.GetOrdinal("TotalVat")), Double)
			If Not Reader.IsDBNull(Reader.GetOrdinal("TotalNet")) Then m_TotalNet = CType(Reader.GetValue(Reader.GetOrdinal("TotalNet")), Double)
			If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
			' A bit column arrives as Boolean. A numeric column is converted by CType, where 0
			' becomes False and any other value True.
			If Not Reader.IsDBNull(Reader.GetOrdinal("IsAutoPo")) Then m_IsAutoPo = CType(Reader.GetValue(Reader.GetOrdinal("IsAutoPo")), Boolean)
			If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Boolean)
			If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledDate")) Then m_CancelledDate = CType(Reader.GetValue(Reader.GetOrdinal("CancelledDate")), DateTime)
			If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledUser")) Then m_CancelledUser = CType(Reader.GetValue(Reader.GetOrdinal("CancelledUser")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("ApprovedBy")) Then m_ApprovedBy = CType(Reader.GetValue(Reader.GetOrdinal("ApprovedBy")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("POTime")) Then m_POTime = CType(Reader.GetValue(Reader.GetOrdinal("POTime")), DateTime)
			If Not Reader.IsDBNull(Reader.GetOrdinal("PrintCount")) Then m_PrintCount = CType(Reader.GetValue(Reader.GetOrdinal("PrintCount")), Integer)
			If Not Reader.IsDBNull(Reader.GetOrdinal("NoOfSplits")) Then m_NoOfSplits = CType(Reader.GetValue(Reader.GetOrdinal("NoOfSplits")), Integer)
			If Not Reader.IsDBNull(Reader.GetOrdinal("DispatchDate")) Then m_DispatchDate = CType(Reader.GetValue(Reader.GetOrdinal("DispatchDate")), DateTime)
			If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeNo")) Then m_ChequeNo = CType(Reader.GetValue(Reader.GetOrdinal("ChequeNo")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModeofTransport")) Then m_ModeofTransport = CType(Reader.GetValue(Reader.GetOrdinal("ModeofTransport")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("PoMode")) Then m_PoMode = CType(Reader.GetValue(Reader.GetOrdinal("PoMode")), Integer)
			If Not Reader.IsDBNull(Reader.GetOrdinal("ActualTotalQty")) Then m_ActualTotalQty = CType(Reader.GetValue(Reader.GetOrdinal("ActualTotalQty")), Double)
			If Not Reader.IsDBNull(Reader.GetOrdinal("ParentPO")) Then m_ParentPO = CType(Reader.GetValue(Reader.GetOrdinal("ParentPO")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("ParentPODate")) Then m_ParentPODate = CType(Reader.GetValue(Reader.GetOrdinal("ParentPODate")), DateTime)
			If Not Reader.IsDBNull(Reader.GetOrdinal("ActualNoofSplits")) Then m_ActualNoofSplits = CType(Reader.GetValue(Reader.GetOrdinal("ActualNoofSplits")), Integer)
			If Not Reader.IsDBNull(Reader.GetOrdinal("PoReferenceNo")) Then m_PoReferenceNo = CType(Reader.GetValue(Reader.GetOrdinal("PoReferenceNo")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("TempPoReferenceNo")) Then m_TempPoReferenceNo = CType(Reader.GetValue(Reader.GetOrdinal("TempPoReferenceNo")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("PoGroupID")) Then m_PoGroupID = CType(Reader.GetValue(Reader.GetOrdinal("PoGroupID")), Integer)
			If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then m_CustomerCode = CType(Reader.GetValue(Reader.GetOrdinal("CustomerCode")), Integer)
			If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerName")) Then m_CustomerName = CType(Reader.GetValue(Reader.GetOrdinal("CustomerName")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerDeliveryAddress")) Then m_CustomerDeliveryAddress = CType(Reader.GetValue(Reader.GetOrdinal("CustomerDeliveryAddress")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("PoReferenceDate")) Then m_PoReferenceDate = CType(Reader.GetValue(Reader.GetOrdinal("PoReferenceDate")), DateTime)
			If Not Reader.IsDBNull(Reader.GetOrdinal("TempPoReferenceDate")) Then m_TempPoReferenceDate = CType(Reader.GetValue(Reader.GetOrdinal("TempPoReferenceDate")), DateTime)
			If Not Reader.IsDBNull(Reader.GetOrdinal("SuppliedType")) Then m_SuppliedType = CType(Reader.GetValue(Reader.GetOrdinal("SuppliedType")), Integer)
			If Not Reader.IsDBNull(Reader.GetOrdinal("IsTempNo")) Then m_IsTempNo = CType(Reader.GetValue(Reader.GetOrdinal("IsTempNo")), Boolean)
			' If a conversion fails partway through, the fields read before the failing column
			' already hold the new row's values, while the later ones keep what they had before.
			If Not Reader.IsDBNull(Reader.GetOrdinal("RefGroupNo")) Then m_RefGroupNo = CType(Reader.GetValue(Reader.GetOrdinal("RefGroupNo")), String)
		Catch ex As Exception
			Throw ex
		End Try
	End Sub


	''' <summary>
	''' Marks each key of the table as a pending assignment without going through the property
	''' setters. It therefore skips the IsAffected and ExpressionParams checks and leaves the
	''' private fields, and so the getters, at their old values.
	''' </summary>
	Public Sub SetProperties(ByVal PropertyTable As Hashtable)
		Try
			Dim key As String
			' Hashtable iteration order is unspecified, but each key is written on its own, so the
			' order does not change the outcome. An empty table changes nothing.
			For Each key In PropertyTable.Keys
				' DirtyFields and AssignmentParams both get the key with spaces removed. For a key
				' "Total Qty" that gives DirtyFields("TotalQty") and
				' AssignmentParams("@param_TotalQty"), the names the setters use.
				DirtyFields(Replace(key.ToString, " ", "")) = String.Concat("", Replace(key.ToString, " ", ""), "")
				' The value is passed through unconverted. A caller passing the string "5" under
				' "Total Qty" puts a String into AssignmentParams("@param_TotalQty"), where the
				' TotalQty setter would have stored a Double.
				Me.AssignmentParams(String.Concat("@param_", Replace(key.ToString, " ", ""))) = PropertyTable(key)
			Next
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	''' <summary>
	''' Fills the caller's table in place: each key names a property, with spaces allowed, and its
	''' value is replaced by that property's current value. The keys the caller supplied decide
	''' which properties are read.
	''' </summary>
	Public Sub GetProperties(ByRef PropertyTable As Hashtable)
		Try
			Dim objType As Type = Me.GetType
			Dim key As String

			' The keys are copied first because assigning into PropertyTable while enumerating its
			' own Keys collection changes the Hashtable. The enumeration would then fail with an
			' InvalidOperationException.
			Dim tempTable As New Hashtable
			For Each key In PropertyTable.Keys
				tempTable.Add(key, PropertyTable(key))
			Next
			For Each key In tempTable.Keys
				' GetProperty runs on the runtime type, so properties a derived class adds can be
				' read too. The lookup is case-sensitive: "totalqty" does not find TotalQty.
				Dim prop As Reflection.PropertyInfo = objType.GetProperty(Replace(key, " ", ""))
				If Not prop Is Nothing Then
					' The value is written back under the caller's original key, spaces included.
					' If the getter throws, for instance because IsAffected is set, reflection
					' surfaces it wrapped in a TargetInvocationException.
					PropertyTable(key) = prop.GetValue(Me, Nothing)
				Else
					' Throwing here stops the loop. Keys handled earlier in the iteration already
					' hold their new values, so the caller's table can be left partly updated.
					Throw New PropertyNotFoundException("Property Not Found : " & Replace(key, " ", "") & " in type ProcessedPOHeader", Replace(key, " ", ""), "ProcessedPOHeader")
				End If
			Next
		Catch ex As Exception
			Throw ex
		End Try
	End Sub
#End Region

#End Region

End Class
