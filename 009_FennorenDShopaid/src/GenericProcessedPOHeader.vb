''' <summary>
''' This is a generic class for the table '<b>ProcessedPOHeader</b>'. Classes representing 
''' to this table should derive from here to get access to the basic object navigation and creation 
''' properties. Extending classes should provide extending data behavior.  
''' </summary>
<System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Design","CA1051:DoNotDeclareVisibleInstanceFields")> _
<System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Design","CA1020:AvoidNamespacesWithFewTypes")> _
<Serializable()> _
Public MustInherit Class GenericProcessedPOHeader
	Inherits GenericWrapper

		#Region "Class Members"
		''' <summary>
		''' Each m_ field holds one column of the ProcessedPOHeader row and backs the property of
		''' the same name. It is written either by SetFieldValuesToFieldMembers straight from the
		''' reader or by the matching property setter, and is read only through the getters below.
		''' </summary>
		Private m_SeriesTransId As Integer
		''' <summary>
		''' String fields start as Nothing. They stay Nothing when the row's column is DBNull,
		''' because the loader skips null columns rather than assigning a value.
		''' </summary>
		Private m_Series As String
		Private m_SupplierCode As String
		Private m_PONumber As Integer
		''' <summary>
		''' DateTime fields cannot hold null, so a DBNull date column leaves them at their current
		''' value. For a freshly built object that value is DateTime.MinValue, so callers cannot
		''' tell a null date from that minimum.
		''' </summary>
		Private m_PODate As DateTime
		Private m_TransNo As String
		Private m_TotalItems As Integer
		''' <summary>
		''' Double fields default to 0.0, and a NULL quantity or amount column leaves that value in
		''' place, so zero here can mean either a stored zero or a missing value.
		''' </summary>
		Private m_TotalQty As Double
		Private m_TotalGross As Double
		Private m_TotalVat As Double
		Private m_TotalNet As Double
		Private m_Remarks As String
		Private m_UserName As String
		''' <summary>
		''' Boolean fields default to False, so a NULL flag column reads back as False on a new
		''' object.
		''' </summary>
		Private m_IsAutoPo As Boolean
		Private m_TransactionValidity As Boolean
		Private m_CancelledDate As DateTime
		Private m_CancelledUser As String
		Private m_ApprovedBy As String
		''' <summary>
		''' POTime is kept as its own DateTime apart from PODate; the loader fills each from its own
		''' column and nothing here combines them.
		''' </summary>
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
		#End Region  'Class Members

		#Region "Public Properties"
		Public Property SeriesTransId() As Integer
			Get
				' The getter returns the cached field only when IsAffected is False; otherwise it
				' throws rather than returning the cached value, so callers must handle that state
				' before reading.
				If Not Me.IsAffected Then
					Return m_SeriesTransId
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Get
			Set(ByVal Value As Integer)
				' The setter checks IsAffected before anything else, so in that state neither the
				' field nor the tracking collections are touched.
				If Not Me.IsAffected Then
					' The key checked here is the same "@param_" name used for AssignmentParams
					' below, so this setter never adds a column to AssignmentParams while
					' ExpressionParams holds it. ExpressionFoundException is thrown before any
					' state changes.
					If ExpressionParams.ContainsKey("@param_SeriesTransId") Then
						Throw New ExpressionFoundException("SeriesTransId")
					Else
						' The three writes always happen together: the field caches the value for
						' the getter, DirtyFields records the column name, and AssignmentParams
						' stores the value under its parameter name. For example, setting 42
						' leaves m_SeriesTransId = 42, DirtyFields("SeriesTransId") =
						' "SeriesTransId" and AssignmentParams("@param_SeriesTransId") = 42.
						m_SeriesTransId = Value
						' The column name is used as both key and value, so setting the property
						' repeatedly writes to the same key each time.
						DirtyFields("SeriesTransId") = "SeriesTransId"
						' A later set writes to this same key with the newer value, so the last
						' assignment before the value is used is the one held here.
						AssignmentParams("@param_SeriesTransId") = Value
					End If
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Set
		End Property

		''' <summary>
		''' Series is stored exactly as given. The setter accepts Nothing and records it in
		''' AssignmentParams like any other value, with no trimming or length check.
		''' </summary>
		Public Property Series() As String
			Get
				If Not Me.IsAffected Then
					Return m_Series
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Get
			Set(ByVal Value As String)
				If Not Me.IsAffected Then
					If ExpressionParams.ContainsKey("@param_Series") Then
						Throw New ExpressionFoundException("Series")
					Else
						m_Series = Value
						DirtyFields("Series") = "Series"
						AssignmentParams("@param_Series") = Value
					End If
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Set
		End Property

		''' <summary>
		''' SupplierCode is not looked up or validated here, so any string, including Nothing, is
		''' recorded as a change.
		''' </summary>
		Public Property SupplierCode() As String
			Get
				If Not Me.IsAffected Then
					Return m_SupplierCode
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Get
			Set(ByVal Value As String)
				If Not Me.IsAffected Then
					If ExpressionParams.ContainsKey("@param_SupplierCode") Then
						Throw New ExpressionFoundException("SupplierCode")
					Else
						m_SupplierCode = Value
						DirtyFields("SupplierCode") = "SupplierCode"
						AssignmentParams("@param_SupplierCode") = Value
					End If
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Set
		End Property

		''' <summary>
		''' PONumber is an Integer, so it can never be null through this property; a value of 0
		''' written here is recorded as a change like any other number.
		''' </summary>
		Public Property PONumber() As Integer
			Get
				If Not Me.IsAffected Then
					Return m_PONumber
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Get
			Set(ByVal Value As Integer)
				If Not Me.IsAffected Then
					If ExpressionParams.ContainsKey("@param_PONumber") Then
						Throw New ExpressionFoundException("PONumber")
					Else
						m_PONumber = Value
						DirtyFields("PONumber") = "PONumber"
						AssignmentParams("@param_PONumber") = Value
					End If
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Set
		End Property

		''' <summary>
		''' PODate holds the full DateTime passed in, date and time parts alike. The setter does not
		''' strip the time, and POTime is kept separately.
		''' </summary>
		Public Property PODate() As DateTime
			Get
				If Not Me.IsAffected Then
					Return m_PODate
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Get
			Set(ByVal Value As DateTime)
				If Not Me.IsAffected Then
					If ExpressionParams.ContainsKey("@param_PODate") Then
						Throw New ExpressionFoundException("PODate")
					Else
						m_PODate = Value
						DirtyFields("PODate") = "PODate"
						AssignmentParams("@param_PODate") = Value
					End If
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Set
		End Property

		''' <summary>
		''' TransNo is a String while PONumber is numeric. They are separate columns, and setting
		''' one never changes the other.
		''' </summary>
		Public Property TransNo() As String
			Get
				If Not Me.IsAffected Then
					Return m_TransNo
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Get
			Set(ByVal Value As String)
				If Not Me.IsAffected Then
					If ExpressionParams.ContainsKey("@param_TransNo") Then
						Throw New ExpressionFoundException("TransNo")
					Else
						m_TransNo = Value
						DirtyFields("TransNo") = "TransNo"
						AssignmentParams("@param_TransNo") = Value
					End If
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Set
		End Property

		''' <summary>
		''' TotalItems is not computed from any other field here. It changes only when set directly
		''' or loaded from the reader, so it matches the other totals only if the caller keeps it
		''' so.
		''' </summary>
		Public Property TotalItems() As Integer
			Get
				If Not Me.IsAffected Then
					Return m_TotalItems
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Get
			Set(ByVal Value As Integer)
				If Not Me.IsAffected Then
					If ExpressionParams.ContainsKey("@param_TotalItems") Then
						Throw New ExpressionFoundException("TotalItems")
					Else
						m_TotalItems = Value
						DirtyFields("TotalItems") = "TotalItems"
						AssignmentParams("@param_TotalItems") = Value
					End If
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Set
		End Property

		Public Property TotalQty() As Double
			Get
				If Not Me.IsAffected Then
					Return m_TotalQty
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Get
			Set(ByVal Value As Double)
				If Not Me.IsAffected Then
					If ExpressionParams.ContainsKey("@param_TotalQty") Then
						Throw New ExpressionFoundException("TotalQty")
					Else
						m_TotalQty = Value
						DirtyFields("TotalQty") = "TotalQty"
						AssignmentParams("@param_TotalQty") = Value
					End If
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Set
		End Property

		''' <summary>
		''' TotalGross, TotalVat and TotalNet are independent fields, and nothing here derives one
		''' from the others. Setting TotalGross to 100 and TotalVat to 5 leaves TotalNet unchanged
		''' until it is set too.
		''' </summary>
		Public Property TotalGross() As Double
			Get
				If Not Me.IsAffected Then
					Return m_TotalGross
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Get
			Set(ByVal Value As Double)
				If Not Me.IsAffected Then
					If ExpressionParams.ContainsKey("@param_TotalGross") Then
						Throw New ExpressionFoundException("TotalGross")
					Else
						m_TotalGross = Value
						DirtyFields("TotalGross") = "TotalGross"
						AssignmentParams("@param_TotalGross") = Value
					End If
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Set
		End Property

		Public Property TotalVat() As Double
			Get
				If Not Me.IsAffected Then
					Return m_TotalVat
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Get
			Set(ByVal Value As Double)
				If Not Me.IsAffected Then
					If ExpressionParams.ContainsKey("@param_TotalVat") Then
						Throw New ExpressionFoundException("TotalVat")
					Else
						m_TotalVat = Value
						DirtyFields("TotalVat") = "TotalVat"
						AssignmentParams("@param_TotalVat") = Value
					End If
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Set
		End Property

		''' <summary>
		''' TotalNet defaults to 0.0 when it is never set or when its column is NULL on a new
		''' object.
		''' </summary>
		Public Property TotalNet() As Double
			Get
				If Not Me.IsAffected Then
					Return m_TotalNet
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Get
			Set(ByVal Value As Double)
				If Not Me.IsAffected Then
					If ExpressionParams.ContainsKey("@param_TotalNet") Then
						Throw New ExpressionFoundException("TotalNet")
					Else
						m_TotalNet = Value
						DirtyFields("TotalNet") = "TotalNet"
						AssignmentParams("@param_TotalNet") = Value
					End If
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Set
		End Property

		''' <summary>
		''' Remarks is stored verbatim, and a Nothing value is accepted and marked dirty like any
		''' other.
		''' </summary>
		Public Property Remarks() As String
			Get
				If Not Me.IsAffected Then
					Return m_Remarks
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Get
			Set(ByVal Value As String)
				If Not Me.IsAffected Then
					If ExpressionParams.ContainsKey("@param_Remarks") Then
						Throw New ExpressionFoundException("Remarks")
					Else
						m_Remarks = Value
						DirtyFields("Remarks") = "Remarks"
						AssignmentParams("@param_Remarks") = Value
					End If
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Set
		End Property

		''' <summary>
		''' UserName is only stored here. The class does not fill it in by itself, so callers must
		''' set it explicitly.
		''' </summary>
		Public Property UserName() As String
			Get
				If Not Me.IsAffected Then
					Return m_UserName
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Get
			Set(ByVal Value As String)
				If Not Me.IsAffected Then
					If ExpressionParams.ContainsKey("@param_UserName") Then
						Throw New ExpressionFoundException("UserName")
					Else
						m_UserName = Value
						DirtyFields("UserName") = "UserName"
						AssignmentParams("@param_UserName") = Value
					End If
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Set
		End Property

		''' <summary>
		''' IsAutoPo can record only True or False; a NULL column cannot be represented and loads as
		''' False on a new object.
		''' </summary>
		Public Property IsAutoPo() As Boolean
			Get
				If Not Me.IsAffected Then
					Return m_IsAutoPo
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Get
			Set(ByVal Value As Boolean)
				If Not Me.IsAffected Then
					If ExpressionParams.ContainsKey("@param_IsAutoPo") Then
						Throw New ExpressionFoundException("IsAutoPo")
					Else
						m_IsAutoPo = Value
						DirtyFields("IsAutoPo") = "IsAutoPo"
						AssignmentParams("@param_IsAutoPo") = Value
					End If
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Set
		End Property

		''' <summary>
		''' Reading TransactionValidity while IsAffected is True throws rather than returning False.
		''' </summary>
		Public Property TransactionValidity() As Boolean
			Get
				If Not Me.IsAffected Then
					Return m_TransactionValidity
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Get
			Set(ByVal Value As Boolean)
				If Not Me.IsAffected Then
					If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
						Throw New ExpressionFoundException("TransactionValidity")
					Else
						m_TransactionValidity = Value
						DirtyFields("TransactionValidity") = "TransactionValidity"
						AssignmentParams("@param_TransactionValidity") = Value
					End If
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Set
		End Property

		''' <summary>
		''' CancelledDate and CancelledUser are separate columns, and no link between them is
		''' enforced here; setting one does not set or clear the other.
		''' </summary>
		Public Property CancelledDate() As DateTime
			Get
				If Not Me.IsAffected Then
					Return m_CancelledDate
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Get
			Set(ByVal Value As DateTime)
				If Not Me.IsAffected Then
					If ExpressionParams.ContainsKey("@param_CancelledDate") Then
						Throw New ExpressionFoundException("CancelledDate")
					Else
						m_CancelledDate = Value
						DirtyFields("CancelledDate") = "CancelledDate"
						AssignmentParams("@param_CancelledDate") = Value
					End If
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Set
		End Property

		''' <summary>
		''' CancelledUser is recorded as given, including Nothing.
		''' </summary>
		Public Property CancelledUser() As String
			Get
				If Not Me.IsAffected Then
					Return m_CancelledUser
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Get
			Set(ByVal Value As String)
				If Not Me.IsAffected Then
					If ExpressionParams.ContainsKey("@param_CancelledUser") Then
						Throw New ExpressionFoundException("CancelledUser")
					Else
						m_CancelledUser = Value
						DirtyFields("CancelledUser") = "CancelledUser"
						AssignmentParams("@param_CancelledUser") = Value
					End If
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Set
		End Property

		''' <summary>
		''' The setter does not compare the new value with the old one. ApprovedBy is therefore
		''' marked dirty and placed in AssignmentParams whenever it is set, even to the same value.
		''' </summary>
		Public Property ApprovedBy() As String
			Get
				If Not Me.IsAffected Then
					Return m_ApprovedBy
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Get
			Set(ByVal Value As String)
				If Not Me.IsAffected Then
					If ExpressionParams.ContainsKey("@param_ApprovedBy") Then
						Throw New ExpressionFoundException("ApprovedBy")
					Else
						m_ApprovedBy = Value
						DirtyFields("ApprovedBy") = "ApprovedBy"
						AssignmentParams("@param_ApprovedBy") = Value
					End If
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Set
		End Property

		''' <summary>
		''' POTime stores the whole DateTime it receives, so the date part supplied by the caller is
		''' kept and placed in AssignmentParams unchanged.
		''' </summary>
		Public Property POTime() As DateTime
			Get
				If Not Me.IsAffected Then
					Return m_POTime
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Get
			Set(ByVal Value As DateTime)
				If Not Me.IsAffected Then
					If ExpressionParams.ContainsKey("@param_POTime") Then
						Throw New ExpressionFoundException("POTime")
					Else
						m_POTime = Value
						DirtyFields("POTime") = "POTime"
						AssignmentParams("@param_POTime") = Value
					End If
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Set
		End Property

		Public Property PrintCount() As Integer
			Get
				If Not Me.IsAffected Then
					Return m_PrintCount
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Get
			Set(ByVal Value As Integer)
				If Not Me.IsAffected Then
					If ExpressionParams.ContainsKey("@param_PrintCount") Then
						Throw New ExpressionFoundException("PrintCount")
					Else
						m_PrintCount = Value
						DirtyFields("PrintCount") = "PrintCount"
						AssignmentParams("@param_PrintCount") = Value
					End If
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Set
		End Property

		''' <summary>
		''' NoOfSplits and ActualNoofSplits are separate Integer columns, and neither setter reads
		''' or updates the other.
		''' </summary>
		Public Property NoOfSplits() As Integer
			Get
				If Not Me.IsAffected Then
					Return m_NoOfSplits
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Get
			Set(ByVal Value As Integer)
				If Not Me.IsAffected Then
					If ExpressionParams.ContainsKey("@param_NoOfSplits") Then
						Throw New ExpressionFoundException("NoOfSplits")
					Else
						m_NoOfSplits = Value
						DirtyFields("NoOfSplits") = "NoOfSplits"
						AssignmentParams("@param_NoOfSplits") = Value
					End If
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Set
		End Property

		''' <summary>
		''' DispatchDate follows the DateTime rules above: a NULL column on a new object reads back
		''' as DateTime.MinValue.
		''' </summary>
		Public Property DispatchDate() As DateTime
			Get
				If Not Me.IsAffected Then
					Return m_DispatchDate
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Get
			Set(ByVal Value As DateTime)
				If Not Me.IsAffected Then
					If ExpressionParams.ContainsKey("@param_DispatchDate") Then
						Throw New ExpressionFoundException("DispatchDate")
					Else
						m_DispatchDate = Value
						DirtyFields("DispatchDate") = "DispatchDate"
						AssignmentParams("@param_DispatchDate") = Value
					End If
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Set
		End Property

		''' <summary>
		''' ChequeNo is stored without any format check.
		''' </summary>
		Public Property ChequeNo() As String
			Get
				If Not Me.IsAffected Then
					Return m_ChequeNo
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Get
			Set(ByVal Value As String)
				If Not Me.IsAffected Then
					If ExpressionParams.ContainsKey("@param_ChequeNo") Then
						Throw New ExpressionFoundException("ChequeNo")
					Else
						m_ChequeNo = Value
						DirtyFields("ChequeNo") = "ChequeNo"
						AssignmentParams("@param_ChequeNo") = Value
					End If
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Set
		End Property

		''' <summary>
		''' ModeofTransport is a free string; the setter applies no list of allowed values.
		''' </summary>
		Public Property ModeofTransport() As String
			Get
				If Not Me.IsAffected Then
					Return m_ModeofTransport
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Get
			Set(ByVal Value As String)
				If Not Me.IsAffected Then
					If ExpressionParams.ContainsKey("@param_ModeofTransport") Then
						Throw New ExpressionFoundException("ModeofTransport")
					Else
						m_ModeofTransport = Value
						DirtyFields("ModeofTransport") = "ModeofTransport"
						AssignmentParams("@param_ModeofTransport") = Value
					End If
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Set
		End Property

		''' <summary>
		''' PoMode has no range check here, so any Integer is accepted and recorded.
		''' </summary>
		Public Property PoMode() As Integer
			Get
				If Not Me.IsAffected Then
					Return m_PoMode
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Get
			Set(ByVal Value As Integer)
				If Not Me.IsAffected Then
					If ExpressionParams.ContainsKey("@param_PoMode") Then
						Throw New ExpressionFoundException("PoMode")
					Else
						m_PoMode = Value
						DirtyFields("PoMode") = "PoMode"
						AssignmentParams("@param_PoMode") = Value
					End If
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Set
		End Property

		''' <summary>
		''' ActualTotalQty is kept apart from TotalQty, and the class never compares or copies
		''' between them.
		''' </summary>
		Public Property ActualTotalQty() As Double
			Get
				If Not Me.IsAffected Then
					Return m_ActualTotalQty
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Get
			Set(ByVal Value As Double)
				If Not Me.IsAffected Then
					If ExpressionParams.ContainsKey("@param_ActualTotalQty") Then
						Throw New ExpressionFoundException("ActualTotalQty")
					Else
						m_ActualTotalQty = Value
						DirtyFields("ActualTotalQty") = "ActualTotalQty"
						AssignmentParams("@param_ActualTotalQty") = Value
					End If
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Set
		End Property

		''' <summary>
		''' ParentPO is stored as given, and setting it does not set ParentPODate.
		''' </summary>
		Public Property ParentPO() As String
			Get
				If Not Me.IsAffected Then
					Return m_ParentPO
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Get
			Set(ByVal Value As String)
				If Not Me.IsAffected Then
					If ExpressionParams.ContainsKey("@param_ParentPO") Then
						Throw New ExpressionFoundException("ParentPO")
					Else
						m_ParentPO = Value
						DirtyFields("ParentPO") = "ParentPO"
						AssignmentParams("@param_ParentPO") = Value
					End If
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Set
		End Property

		''' <summary>
		''' ParentPODate follows the DateTime pattern and is independent of ParentPO.
		''' </summary>
		Public Property ParentPODate() As DateTime
			Get
				If Not Me.IsAffected Then
					Return m_ParentPODate
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Get
			Set(ByVal Value As DateTime)
				If Not Me.IsAffected Then
					If ExpressionParams.ContainsKey("@param_ParentPODate") Then
						Throw New ExpressionFoundException("ParentPODate")
					Else
						m_ParentPODate = Value
						DirtyFields("ParentPODate") = "ParentPODate"
						AssignmentParams("@param_ParentPODate") = Value
					End If
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Set
		End Property

		''' <summary>
		''' ActualNoofSplits is spelled the same way in the DirtyFields key, both parameter keys and
		''' the reader's column name.
		''' </summary>
		Public Property ActualNoofSplits() As Integer
			Get
				If Not Me.IsAffected Then
					Return m_ActualNoofSplits
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Get
			Set(ByVal Value As Integer)
				If Not Me.IsAffected Then
					If ExpressionParams.ContainsKey("@param_ActualNoofSplits") Then
						Throw New ExpressionFoundException("ActualNoofSplits")
					Else
						m_ActualNoofSplits = Value
						DirtyFields("ActualNoofSplits") = "ActualNoofSplits"
						AssignmentParams("@param_ActualNoofSplits") = Value
					End If
				Else
					Throw New NoCurrentProcessedPOHeaderException()
				End If
			End Set
		End Property

		#End Region  'Class Properties

		#Region "Generic Object Constructors"
		''' <summary>
		''' The class is MustInherit and its constructors are Protected, so only derived classes
		''' create instances. This overload passes just the connection and optional transaction to
		''' GenericWrapper.
		''' </summary>
		Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
			' The base constructor runs first; Transaction is Nothing when the caller omits it.
			MyBase.New(Connection, Transaction)
			' Table is assigned only after MyBase.New returns, so from the end of construction
			' onward it names "ProcessedPOHeader".
			Me.Table = "ProcessedPOHeader"
		End Sub

		''' <summary>
		''' This overload also passes Condition and IsLockRequired through to GenericWrapper.
		''' IsLockRequired defaults to False and Transaction to Nothing when omitted.
		''' </summary>
		Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
			MyBase.New(Condition, Connection, Transaction, IsLockRequired)
			' As in the other constructor, the table name is fixed here rather than passed in, so
			' every subclass maps to the same table.
			Me.Table = "ProcessedPOHeader"
		End Sub

		#End Region  'Object Constructors

		#Region "Overrideables"

		#Region "SetFieldValuesToFieldMembers"
		''' <summary>
		''' This method sets the values from the data reader to the object fields.
		''' </summary>
		''' <param name="Reader">The <b>IDataReader</b> where the declared 
		''' fields of this object will be getting values from.</param>
		Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
			' Columns are read one at a time in a fixed order. If any lookup or conversion throws,
			' the fields already assigned keep their new values and the later ones keep their
			' previous values.
			Try
				' GetOrdinal finds the column by name, so the result set must contain every column
				' named here, in any order; a missing column makes GetOrdinal throw. The same
				' lookup is repeated for GetValue.
				If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then
					' Fields are assigned directly rather than through the properties. Loading a
					' row therefore bypasses the IsAffected and ExpressionParams checks and adds
					' nothing to DirtyFields or AssignmentParams.
					m_SeriesTransId = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")), Integer)
				End If
				
				If Not Reader.IsDBNull(Reader.GetOrdinal("Series")) Then
					' DBNull never reaches this conversion because of the check above, so a NULL
					' column leaves m_Series unchanged.
					m_Series = CType(Reader.GetValue(Reader.GetOrdinal("Series")), String)
				End If
				
				If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
					m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
				End If
				
				If Not Reader.IsDBNull(Reader.GetOrdinal("PONumber")) Then
					' CType applies Visual Basic conversion rules. A decimal 15 becomes Integer
					' 15, a fractional value is rounded to the nearest integer with ties to even
					' (2.5 gives 2), and a value that cannot convert throws.
					m_PONumber = CType(Reader.GetValue(Reader.GetOrdinal("PONumber")), Integer)
				End If
				
				If Not Reader.IsDBNull(Reader.GetOrdinal("PODate")) Then
					' A NULL PODate keeps the previous value, which is DateTime.MinValue on a new
					' object.
					m_PODate = CType(Reader.GetValue(Reader.GetOrdinal("PODate")), DateTime)
				End If
				
				If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
					m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
				End If
				
				If Not Reader.IsDBNull(Reader.GetOrdinal("TotalItems")) Then
					m_TotalItems = CType(Reader.GetValue(Reader.GetOrdinal("TotalItems")), Integer)
				End If
				
				If Not Reader.IsDBNull(Reader.GetOrdinal("TotalQty")) Then
					' The Double conversion widens integer or decimal columns; for example, a
					' stored 12.50 becomes 12.5.
					m_TotalQty = CType(Reader.GetValue(Reader.GetOrdinal("TotalQty")), Double)
				End If
				
				If Not Reader.IsDBNull(Reader.GetOrdinal("TotalGross")) Then
					m_TotalGross = CType(Reader.GetValue(Reader.GetOrdinal("TotalGross")), Double)
				End If
				
				If Not Reader.IsDBNull(Reader.GetOrdinal("TotalVat")) Then
					m_TotalVat = CType(Reader.GetValue(Reader.GetOrdinal("TotalVat")), Double)
				End If
				
				If Not Reader.IsDBNull(Reader.GetOrdinal("TotalNet")) Then
					m_TotalNet = CType(Reader.GetValue(Reader.GetOrdinal("TotalNet")), Double)
				End If
				
				If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
					m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
				End If
				
				If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
					m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
				End If
				
				If Not Reader.IsDBNull(Reader.GetOrdinal("IsAutoPo")) Then
					' Boolean conversion follows Visual Basic rules, so a numeric value converts
					' to True when it is nonzero and to False when it is zero.
					m_IsAutoPo = CType(Reader.GetValue(Reader.GetOrdinal("IsAutoPo")), Boolean)
				End If
				
				If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
					m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Boolean)
				End If
				
				If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledDate")) Then
					m_CancelledDate = CType(Reader.GetValue(Reader.GetOrdinal("CancelledDate")), DateTime)
				End If
				
				If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledUser")) Then
					m_CancelledUser = CType(Reader.GetValue(Reader.GetOrdinal("CancelledUser")), String)
				End If
				
				If Not Reader.IsDBNull(Reader.GetOrdinal("ApprovedBy")) Then
					m_ApprovedBy = CType(Reader.GetValue(Reader.GetOrdinal("ApprovedBy")), String)
				End If
				
				If Not Reader.IsDBNull(Reader.GetOrdinal("POTime")) Then
					' POTime is read from its own column, and the two date fields are never merged
					' here.
					m_POTime = CType(Reader.GetValue(Reader.GetOrdinal("POTime")), DateTime)
				End If
				
				If Not Reader.IsDBNull(Reader.GetOrdinal("PrintCount")) Then
					' A NULL PrintCount keeps the previous count, which is 0 on a new object.
					m_PrintCount = CType(Reader.GetValue(Reader.GetOrdinal("PrintCount")), Integer)
				End If
				
				If Not Reader.IsDBNull(Reader.GetOrdinal("NoOfSplits")) Then
					m_NoOfSplits = CType(Reader.GetValue(Reader.GetOrdinal("NoOfSplits")), Integer)
				End If
				
				If Not Reader.IsDBNull(Reader.GetOrdinal("DispatchDate")) Then
					m_DispatchDate = CType(Reader.GetValue(Reader.GetOrdinal("DispatchDate")), DateTime)
				End If
				
				If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeNo")) Then
					m_ChequeNo = CType(Reader.GetValue(Reader.GetOrdinal("ChequeNo")), String)
				End If
				
				If Not Reader.IsDBNull(Reader.GetOrdinal("ModeofTransport")) Then
					m_ModeofTransport = CType(Reader.GetValue(Reader.GetOrdinal("ModeofTransport")), String)
				End If
				
				If Not Reader.IsDBNull(Reader.GetOrdinal("PoMode")) Then
					m_PoMode = CType(Reader.GetValue(Reader.GetOrdinal("PoMode")), Integer)
				End If
				
				If Not Reader.IsDBNull(Reader.GetOrdinal("ActualTotalQty")) Then
					m_ActualTotalQty = CType(Reader.GetValue(Reader.GetOrdinal("ActualTotalQty")), Double)
				End If
				
				If Not Reader.IsDBNull(Reader.GetOrdinal("ParentPO")) Then
					m_ParentPO = CType(Reader.GetValue(Reader.GetOrdinal("ParentPO")), String)
				End If
				
				If Not Reader.IsDBNull(Reader.GetOrdinal("ParentPODate")) Then
					m_ParentPODate = CType(Reader.GetValue(Reader.GetOrdinal("ParentPODate")), DateTime)
				End If
				
				If Not Reader.IsDBNull(Reader.GetOrdinal("ActualNoofSplits")) Then
					' ActualNoofSplits is the last column read, so a failure here happens only
					' after every earlier field has been assigned.
					m_ActualNoofSplits = CType(Reader.GetValue(Reader.GetOrdinal("ActualNoofSplits")), Integer)
				End If
				
			Catch ex As Exception
			' The catch passes every exception on to the caller, so a failed read always surfaces
			' there and is never swallowed here.
			Throw ex
			End Try
		End Sub
		#End Region 'SetFieldValuesToFieldMembers

		#End Region  'Overrideables

		#Region "Shared Methods"

		#End Region  'Shared Methods
End Class
