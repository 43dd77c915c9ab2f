Imports System.Data.SqlClient
Imports System.Timers
''' <summary>
''' Maps one PendingPoSplitHeader row of thirteen columns. Every property has the same guard: reads
''' and writes throw NoCurrentPendingPoSplitHeaderException while IsAffected is True.
''' </summary>
<System.Serializable()> _
Public MustInherit Class GenericPendingPoSplitHeader : Inherits GenericWrapper

#Region "Field variable(s)"
	''' <summary>
	''' Represents the PONumber field value in the current PendingPoSplitHeader record
	''' </summary>
	Private m_PONumber As System.String
	''' <summary>
	''' Represents the PODate field value in the current PendingPoSplitHeader record
	''' </summary>
	Private m_PODate As System.DateTime
	''' <summary>
	''' Represents the levels field value in the current PendingPoSplitHeader record
	''' </summary>
	Private m_levels As System.Int32
	''' <summary>
	''' Represents the ratio field value in the current PendingPoSplitHeader record
	''' </summary>
	Private m_ratio As System.Double
	''' <summary>
	''' Represents the DispatchDate field value in the current PendingPoSplitHeader record
	''' </summary>
	Private m_DispatchDate As System.DateTime
	''' <summary>
	''' Represents the ChequeNo field value in the current PendingPoSplitHeader record
	''' </summary>
	Private m_ChequeNo As System.String
	''' <summary>
	''' Represents the ModeOfTransport field value in the current PendingPoSplitHeader record
	''' </summary>
	Private m_ModeOfTransport As System.String
	''' <summary>
	''' Represents the TotalItems field value in the current PendingPoSplitHeader record
	''' </summary>
	Private m_TotalItems As System.Double
	''' <summary>
	''' Represents the TotalQty field value in the current PendingPoSplitHeader record
	''' </summary>
	Private m_TotalQty As System.Double
	''' <summary>
	''' Represents the TotalGross field value in the current PendingPoSplitHeader record
	''' </summary>
	Private m_TotalGross As System.Double
	''' <summary>
	''' Represents the TotalVat field value in the current PendingPoSplitHeader record
	''' </summary>
	Private m_TotalVat As System.Double
	''' <summary>
	''' Represents the TotalNet field value in the current PendingPoSplitHeader record
	''' </summary>
	Private m_TotalNet As System.Double
	''' <summary>
	''' Represents the TransactionValidity field value in the current PendingPoSplitHeader record
	''' </summary>
	Private m_TransactionValidity As System.Boolean
#End Region

#Region "Property specifications"
	''' <summary>
	''' Gets or sets the PONumber field in the database table "PendingPoSplitHeader"
	''' </summary>
	Public Property PONumber() As System.String
		Get
			' Reading throws too, not only writing, so the last known values cannot be read once
			' IsAffected is set.
			If Not Me.IsAffected Then
				Return Me.m_PONumber
			Else
				Throw New NoCurrentPendingPoSplitHeaderException
			End If
		End Get
		Set(ByVal Value As System.String)
			If Not Me.IsAffected Then
				' Rejects a plain value for a column that ExpressionParams already binds. The
				' check runs before any member is changed, so a failed set leaves the record as it
				' was.
				If Me.ExpressionParams.ContainsKey("@param_PONumber") Then
					Throw New ExpressionFoundException("PONumber")
				Else
					Me.m_PONumber = Value
					' The change is marked under its column name, and the value is queued under
					' "@param_" plus the same name. Keep both spellings in step when a column is
					' renamed.
					Me.DirtyFields("PONumber") = "PONumber"
                    Me.AssignmentParams("@param_PONumber") = Value
				End If
			Else
				Throw New NoCurrentPendingPoSplitHeaderException
			End If
		End Set
	End Property
	''' <summary>
	''' Gets or sets the PODate field in the database table "PendingPoSplitHeader"
	''' </summary>
	Public Property PODate() As System.DateTime
		Get
			If Not Me.IsAffected Then
				Return Me.m_PODate
			Else
				Throw New NoCurrentPendingPoSplitHeaderException
			End If
		End Get
		Set(ByVal Value As System.DateTime)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_PODate") Then
					Throw New ExpressionFoundException("PODate")
				Else
					Me.m_PODate = Value
					Me.DirtyFields("PODate") = "PODate"
                    ' DateTime is a value type, so setting PODate to Nothing stores
                    ' DateTime.MinValue, and that value is queued as the parameter.
                    Me.AssignmentParams("@param_PODate") = Value
				End If
			Else
				Throw New NoCurrentPendingPoSplitHeaderException
			End If
		End Set
	End Property
	''' <summary>
	''' Gets or sets the levels field in the database table "PendingPoSplitHeader"
	''' </summary>
	Public Property levels() As System.Int32
		Get
			If Not Me.IsAffected Then
				Return Me.m_levels
			Else
				Throw New NoCurrentPendingPoSplitHeaderException
			End If
		End Get
		Set(ByVal Value As System.Int32)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_levels") Then
					Throw New ExpressionFoundException("levels")
				Else
					Me.m_levels = Value
					Me.DirtyFields("levels") = "levels"
                    ' levels is Int32 and ratio is Double. Nothing here ties one to the other or
                    ' limits either range, so 0 and negative values are stored as given.
                    Me.AssignmentParams("@param_levels") = Value
				End If
			Else
				Throw New NoCurrentPendingPoSplitHeaderException
			End If
		End Set
	End Property
	''' <summary>
	''' Gets or sets the ratio field in the database table "PendingPoSplitHeader"
	''' </summary>
	Public Property ratio() As System.Double
		Get
			If Not Me.IsAffected Then
				Return Me.m_ratio
			Else
				Throw New NoCurrentPendingPoSplitHeaderException
			End If
		End Get
		Set(ByVal Value As System.Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_ratio") Then
					Throw New ExpressionFoundException("ratio")
				Else
					Me.m_ratio = Value
					Me.DirtyFields("ratio") = "ratio"
                    ' ratio is held as a binary Double, so a value such as 0.1 is stored
                    ' approximately and may not compare equal to the decimal it came from.
                    Me.AssignmentParams("@param_ratio") = Value
				End If
			Else
				Throw New NoCurrentPendingPoSplitHeaderException
			End If
		End Set
	End Property
	''' <summary>
	''' Gets or sets the DispatchDate field in the database table "PendingPoSplitHeader"
	''' </summary>
	Public Property DispatchDate() As System.DateTime
		Get
			If Not Me.IsAffected Then
				Return Me.m_DispatchDate
			Else
				Throw New NoCurrentPendingPoSplitHeaderException
			End If
		End Get
		Set(ByVal Value As System.DateTime)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_DispatchDate") Then
					Throw New ExpressionFoundException("DispatchDate")
				Else
					Me.m_DispatchDate = Value
					Me.DirtyFields("DispatchDate") = "DispatchDate"
                    ' DispatchDate is independent of PODate, and no ordering between the two dates
                    ' is checked here.
                    Me.AssignmentParams("@param_DispatchDate") = Value
				End If
			Else
				Throw New NoCurrentPendingPoSplitHeaderException
			End If
		End Set
	End Property
	''' <summary>
	''' Gets or sets the ChequeNo field in the database table "PendingPoSplitHeader"
	''' </summary>
	Public Property ChequeNo() As System.String
		Get
			If Not Me.IsAffected Then
				Return Me.m_ChequeNo
			Else
				Throw New NoCurrentPendingPoSplitHeaderException
			End If
		End Get
		Set(ByVal Value As System.String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_ChequeNo") Then
					Throw New ExpressionFoundException("ChequeNo")
				Else
					Me.m_ChequeNo = Value
					Me.DirtyFields("ChequeNo") = "ChequeNo"
                    ' ChequeNo is text, so leading zeros, as in "00123", are kept as written.
                    Me.AssignmentParams("@param_ChequeNo") = Value
				End If
			Else
				Throw New NoCurrentPendingPoSplitHeaderException
			End If
		End Set
	End Property
	''' <summary>
	''' Gets or sets the ModeOfTransport field in the database table "PendingPoSplitHeader"
	''' </summary>
	Public Property ModeOfTransport() As System.String
		Get
			If Not Me.IsAffected Then
				Return Me.m_ModeOfTransport
			Else
				Throw New NoCurrentPendingPoSplitHeaderException
			End If
		End Get
		Set(ByVal Value As System.String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_ModeOfTransport") Then
					Throw New ExpressionFoundException("ModeOfTransport")
				Else
					Me.m_ModeOfTransport = Value
					Me.DirtyFields("ModeOfTransport") = "ModeOfTransport"
                    Me.AssignmentParams("@param_ModeOfTransport") = Value
				End If
			Else
				Throw New NoCurrentPendingPoSplitHeaderException
			End If
		End Set
	End Property
	''' <summary>
	''' Gets or sets the TotalItems field in the database table "PendingPoSplitHeader"
	''' </summary>
	Public Property TotalItems() As System.Double
		Get
			If Not Me.IsAffected Then
				Return Me.m_TotalItems
			Else
				Throw New NoCurrentPendingPoSplitHeaderException
			End If
		End Get
		Set(ByVal Value As System.Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_TotalItems") Then
					Throw New ExpressionFoundException("TotalItems")
				Else
					Me.m_TotalItems = Value
					Me.DirtyFields("TotalItems") = "TotalItems"
                    ' TotalItems is a Double, so a count of 3 is held as 3.0, and fractional
                    ' counts are not rejected.
                    Me.AssignmentParams("@param_TotalItems") = Value
				End If
			Else
				Throw New NoCurrentPendingPoSplitHeaderException
			End If
		End Set
	End Property
	''' <summary>
	''' Gets or sets the TotalQty field in the database table "PendingPoSplitHeader"
	''' </summary>
	Public Property TotalQty() As System.Double
		Get
			If Not Me.IsAffected Then
				Return Me.m_TotalQty
			Else
				Throw New NoCurrentPendingPoSplitHeaderException
			End If
		End Get
		Set(ByVal Value As System.Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_TotalQty") Then
					Throw New ExpressionFoundException("TotalQty")
				Else
					Me.m_TotalQty = Value
					Me.DirtyFields("TotalQty") = "TotalQty"
                    Me.AssignmentParams("@param_TotalQty") = Value
				End If
			Else
				Throw New NoCurrentPendingPoSplitHeaderException
			End If
		End Set
	End Property
	''' <summary>
	''' Gets or sets the TotalGross field in the database table "PendingPoSplitHeader"
	''' </summary>
	Public Property TotalGross() As System.Double
		Get
			If Not Me.IsAffected Then
				Return Me.m_TotalGross
			Else
				Throw New NoCurrentPendingPoSplitHeaderException
			End If
		End Get
		Set(ByVal Value As System.Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_TotalGross") Then
					Throw New ExpressionFoundException("TotalGross")
				Else
					' Each total is stored exactly as given, and none is derived from the others
					' here. After setting TotalGross to 100 and TotalVat to 15, TotalNet keeps its
					' earlier value until it is set itself.
					Me.m_TotalGross = Value
					Me.DirtyFields("TotalGross") = "TotalGross"
                    Me.AssignmentParams("@param_TotalGross") = Value
				End If
			Else
				Throw New NoCurrentPendingPoSplitHeaderException
			End If
		End Set
	End Property
	''' <summary>
	''' Gets or sets the TotalVat field in the database table "PendingPoSplitHeader"
	''' </summary>
	Public Property TotalVat() As System.Double
		Get
			If Not Me.IsAffected Then
				Return Me.m_TotalVat
			Else
				Throw New NoCurrentPendingPoSplitHeaderException
			End If
		End Get
		Set(ByVal Value As System.Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_TotalVat") Then
					Throw New ExpressionFoundException("TotalVat")
				Else
					Me.m_TotalVat = Value
					Me.DirtyFields("TotalVat") = "TotalVat"
                    Me.AssignmentParams("@param_TotalVat") = Value
				End If
			Else
				Throw New NoCurrentPendingPoSplitHeaderException
			End If
		End Set
	End Property
	''' <summary>
	''' Gets or sets the TotalNet field in the database table "PendingPoSplitHeader"
	''' </summary>
	Public Property TotalNet() As System.Double
		Get
			If Not Me.IsAffected Then
				Return Me.m_TotalNet
			Else
				Throw New NoCurrentPendingPoSplitHeaderException
			End If
		End Get
		Set(ByVal Value As System.Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_TotalNet") Then
					Throw New ExpressionFoundException("TotalNet")
				Else
					Me.m_TotalNet = Value
					Me.DirtyFields("TotalNet") = "TotalNet"
                    Me.AssignmentParams("@param_TotalNet") = Value
				End If
			Else
				Throw New NoCurrentPendingPoSplitHeaderException
			End If
		End Set
	End Property
	''' <summary>
	''' Gets or sets the TransactionValidity field in the database table "PendingPoSplitHeader"
	''' </summary>
	Public Property TransactionValidity() As System.Boolean
		Get
			If Not Me.IsAffected Then
				Return Me.m_TransactionValidity
			Else
				Throw New NoCurrentPendingPoSplitHeaderException
			End If
		End Get
		Set(ByVal Value As System.Boolean)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_TransactionValidity") Then
					Throw New ExpressionFoundException("TransactionValidity")
				Else
					' A NULL TransactionValidity is skipped on load and reads as False on a fresh
					' object, the same as a stored False.
					Me.m_TransactionValidity = Value
					Me.DirtyFields("TransactionValidity") = "TransactionValidity"
                    Me.AssignmentParams("@param_TransactionValidity") = Value
				End If
			Else
				Throw New NoCurrentPendingPoSplitHeaderException
			End If
		End Set
	End Property
#End Region

	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.new(Connection, Transaction)
		' Table is set after MyBase.New returns, so the base constructor runs before this class's
		' table name is assigned.
		Me.Table = "PendingPoSplitHeader"
	End Sub

	''' <summary>
	''' Condition, Transaction and IsLockRequired pass to the base constructor unchanged.
	''' Transaction defaults to Nothing and IsLockRequired to False.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.new(Condition, Connection, Transaction, IsLockRequired)
		Me.Table = "PendingPoSplitHeader"
	End Sub

	''' <summary>
	''' Copies the current row into the members without the setters, so loading never marks a column
	''' dirty, queues a parameter or checks IsAffected.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
				' GetOrdinal throws when a name is missing from the result, so the query must
				' select all thirteen columns. A NULL leaves the member untouched.
				If Not Reader.IsDBNull(Reader.GetOrdinal("PONumber")) Then
					Me.m_PONumber = Reader.GetValue(Reader.GetOrdinal("PONumber"))
				End If
				If Not Reader.IsDBNull(Reader.GetOrdinal("PODate")) Then
					Me.m_PODate = Reader.GetValue(Reader.GetOrdinal("PODate"))
				End If
				If Not Reader.IsDBNull(Reader.GetOrdinal("levels")) Then
					' The Object from GetValue is converted at run time. A levels value outside
					' Int32, such as 3000000000, raises OverflowException.
					Me.m_levels = Reader.GetValue(Reader.GetOrdinal("levels"))
				End If
				If Not Reader.IsDBNull(Reader.GetOrdinal("ratio")) Then
					Me.m_ratio = Reader.GetValue(Reader.GetOrdinal("ratio"))
				End If
				If Not Reader.IsDBNull(Reader.GetOrdinal("DispatchDate")) Then
					Me.m_DispatchDate = Reader.GetValue(Reader.GetOrdinal("DispatchDate"))
				End If
				If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeNo")) Then
					Me.m_ChequeNo = Reader.GetValue(Reader.GetOrdinal("ChequeNo"))
				End If
				If Not Reader.IsDBNull(Reader.GetOrdinal("ModeOfTransport")) Then
					Me.m_ModeOfTransport = Reader.GetValue(Reader.GetOrdinal("ModeOfTransport"))
				End If
				If Not Reader.IsDBNull(Reader.GetOrdinal("TotalItems")) Then
					Me.m_TotalItems = Reader.GetValue(Reader.GetOrdinal("TotalItems"))
				End If
				If Not Reader.IsDBNull(Reader.GetOrdinal("TotalQty")) Then
					Me.m_TotalQty = Reader.GetValue(Reader.GetOrdinal("TotalQty"))
				End If
				If Not Reader.IsDBNull(Reader.GetOrdinal("TotalGross")) Then
					Me.m_TotalGross = Reader.GetValue(Reader.GetOrdinal("TotalGross"))
				End If
				If Not Reader.IsDBNull(Reader.GetOrdinal("TotalVat")) Then
					Me.m_TotalVat = Reader.GetValue(Reader.GetOrdinal("TotalVat"))
				End If
				If Not Reader.IsDBNull(Reader.GetOrdinal("TotalNet")) Then
					Me.m_TotalNet = Reader.GetValue(Reader.GetOrdinal("TotalNet"))
				End If
				If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
					Me.m_TransactionValidity = Reader.GetValue(Reader.GetOrdinal("TransactionValidity"))
				End If

		Catch ex As Exception
			Throw ex
		End Try
	End Sub

End Class
