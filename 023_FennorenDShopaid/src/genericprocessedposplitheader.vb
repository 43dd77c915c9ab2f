' Holds one row of the ProcessedPOSplitHeader table as typed fields and tracks which of them a
' caller has changed. It uses the same guard-and-record pattern as GenericProcessedPOSplitDetail,
' but with NoCurrentProcessedPOSplitHeaderException. Getters and setters throw once IsAffected is
' True, and setters also throw ExpressionFoundException when the column already has an "@param_"
' entry in ExpressionParams. An accepted assignment updates the field, DirtyFields and
' AssignmentParams together. SetFieldValuesToFieldMembers loads all seventeen columns from a
' reader without touching that tracking, and the constructors fix the table name after the base
' constructor has run.
Option Strict On
Option Explicit On

Imports Fennoren

''' <summary>
''' Declared MustInherit, so only a derived class can be instantiated, and only such a class can
''' reach the protected constructors and the overridable loader.
''' </summary>
<Serializable()> Public MustInherit Class GenericProcessedPOSplitHeader
	Inherits GenericWrapper

	Private m_PONumber As String
	''' <summary>
	''' The column here is spelled PONumber, with a capital O and N. The DirtyFields and parameter
	''' keys use that exact spelling, which differs from the PoNumber key in the detail class.
	''' </summary>
	Public Property PONumber() As String
		Get
			' IsAffected is read on every access, so a getter that worked earlier throws
			' NoCurrentProcessedPOSplitHeaderException once that flag becomes True.
			If Not IsAffected Then
				Return m_PONumber
			Else
				Throw New NoCurrentProcessedPOSplitHeaderException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				' The setter only checks ExpressionParams and only writes to AssignmentParams.
				' Nothing here removes an ExpressionParams entry, so while one exists it keeps
				' blocking this setter.
				If ExpressionParams.ContainsKey("@param_PONumber") Then
					Throw New ExpressionFoundException("PONumber")
				Else
					m_PONumber = Value
					DirtyFields.Item("PONumber") = "PONumber"
					AssignmentParams("@param_PONumber") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOSplitHeaderException
			End If
		End Set
	End Property

	Private m_PODate As Date
	Public Property PODate() As Date
		Get
			If Not IsAffected Then
				Return m_PODate
			Else
				Throw New NoCurrentProcessedPOSplitHeaderException
			End If
		End Get
		Set(ByVal Value As Date)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_PODate") Then
					Throw New ExpressionFoundException("PODate")
				Else
					m_PODate = Value
					DirtyFields.Item("PODate") = "PODate"
					AssignmentParams("@param_PODate") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOSplitHeaderException
			End If
		End Set
	End Property

	Private m_NoofSplits As Integer
	''' <summary>
	''' Stored as Integer. The loader converts this column with CType, which throws when the stored
	''' value cannot be converted, and the general catch in SetFieldValuesToFieldMembers rethrows
	''' that failure.
	''' </summary>
	Public Property NoofSplits() As Integer
		Get
			If Not IsAffected Then
				Return m_NoofSplits
			Else
				Throw New NoCurrentProcessedPOSplitHeaderException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_NoofSplits") Then
					Throw New ExpressionFoundException("NoofSplits")
				Else
					m_NoofSplits = Value
					DirtyFields.Item("NoofSplits") = "NoofSplits"
					AssignmentParams("@param_NoofSplits") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOSplitHeaderException
			End If
		End Set
	End Property

	Private m_DispatchDate As Date
	''' <summary>
	''' Date is a value type, so when the DispatchDate column is null the getter returns the field's
	''' previous value rather than Nothing. On a fresh instance that is Date's default value, and
	''' callers cannot tell it apart from a null column.
	''' </summary>
	Public Property DispatchDate() As Date
		Get
			If Not IsAffected Then
				Return m_DispatchDate
			Else
				Throw New NoCurrentProcessedPOSplitHeaderException
			End If
		End Get
		Set(ByVal Value As Date)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_DispatchDate") Then
					Throw New ExpressionFoundException("DispatchDate")
				Else
					m_DispatchDate = Value
					DirtyFields.Item("DispatchDate") = "DispatchDate"
					AssignmentParams("@param_DispatchDate") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOSplitHeaderException
			End If
		End Set
	End Property

	Private m_ChequeNo As String
	''' <summary>
	''' A String field stays Nothing when its column is null on a fresh instance, so callers may
	''' receive Nothing rather than an empty string.
	''' </summary>
	Public Property ChequeNo() As String
		Get
			If Not IsAffected Then
				Return m_ChequeNo
			Else
				Throw New NoCurrentProcessedPOSplitHeaderException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ChequeNo") Then
					Throw New ExpressionFoundException("ChequeNo")
				Else
					m_ChequeNo = Value
					DirtyFields.Item("ChequeNo") = "ChequeNo"
					AssignmentParams("@param_ChequeNo") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOSplitHeaderException
			End If
		End Set
	End Property

	Private m_ModeofTransport As String
	Public Property ModeofTransport() As String
		Get
			If Not IsAffected Then
				Return m_ModeofTransport
			Else
				Throw New NoCurrentProcessedPOSplitHeaderException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ModeofTransport") Then
					Throw New ExpressionFoundException("ModeofTransport")
				Else
					m_ModeofTransport = Value
					DirtyFields.Item("ModeofTransport") = "ModeofTransport"
					AssignmentParams("@param_ModeofTransport") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOSplitHeaderException
			End If
		End Set
	End Property

	Private m_GRNNumber As String
	Public Property GRNNumber() As String
		Get
			If Not IsAffected Then
				Return m_GRNNumber
			Else
				Throw New NoCurrentProcessedPOSplitHeaderException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_GRNNumber") Then
					Throw New ExpressionFoundException("GRNNumber")
				Else
					m_GRNNumber = Value
					DirtyFields.Item("GRNNumber") = "GRNNumber"
					AssignmentParams("@param_GRNNumber") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOSplitHeaderException
			End If
		End Set
	End Property

	Private m_GRNDate As Date
	Public Property GRNDate() As Date
		Get
			If Not IsAffected Then
				Return m_GRNDate
			Else
				Throw New NoCurrentProcessedPOSplitHeaderException
			End If
		End Get
		Set(ByVal Value As Date)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_GRNDate") Then
					Throw New ExpressionFoundException("GRNDate")
				Else
					m_GRNDate = Value
					DirtyFields.Item("GRNDate") = "GRNDate"
					AssignmentParams("@param_GRNDate") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOSplitHeaderException
			End If
		End Set
	End Property

	Private m_levels As Integer
	''' <summary>
	''' levels and ratio share names with fields of the detail class, but they are separate fields
	''' on a separate table. No code here copies values between the two.
	''' </summary>
	Public Property levels() As Integer
		Get
			If Not IsAffected Then
				Return m_levels
			Else
				Throw New NoCurrentProcessedPOSplitHeaderException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_levels") Then
					Throw New ExpressionFoundException("levels")
				Else
					m_levels = Value
					DirtyFields.Item("levels") = "levels"
					AssignmentParams("@param_levels") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOSplitHeaderException
			End If
		End Set
	End Property

	Private m_ratio As Double
	Public Property ratio() As Double
		Get
			If Not IsAffected Then
				Return m_ratio
			Else
				Throw New NoCurrentProcessedPOSplitHeaderException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ratio") Then
					Throw New ExpressionFoundException("ratio")
				Else
					m_ratio = Value
					DirtyFields.Item("ratio") = "ratio"
					AssignmentParams("@param_ratio") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOSplitHeaderException
			End If
		End Set
	End Property

	Private m_TotalItems As Double
	''' <summary>
	''' TotalItems is typed Double, so a column value with a fractional part is kept as read.
	''' Putting it into an Integer would need an explicit conversion under Option Strict.
	''' </summary>
	Public Property TotalItems() As Double
		Get
			If Not IsAffected Then
				Return m_TotalItems
			Else
				Throw New NoCurrentProcessedPOSplitHeaderException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_TotalItems") Then
					Throw New ExpressionFoundException("TotalItems")
				Else
					m_TotalItems = Value
					DirtyFields.Item("TotalItems") = "TotalItems"
					AssignmentParams("@param_TotalItems") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOSplitHeaderException
			End If
		End Set
	End Property

	Private m_TotalQty As Double
	Public Property TotalQty() As Double
		Get
			If Not IsAffected Then
				Return m_TotalQty
			Else
				Throw New NoCurrentProcessedPOSplitHeaderException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_TotalQty") Then
					Throw New ExpressionFoundException("TotalQty")
				Else
					m_TotalQty = Value
					DirtyFields.Item("TotalQty") = "TotalQty"
					AssignmentParams("@param_TotalQty") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOSplitHeaderException
			End If
		End Set
	End Property

	Private m_TotalGross As Double
	Public Property TotalGross() As Double
		Get
			If Not IsAffected Then
				Return m_TotalGross
			Else
				Throw New NoCurrentProcessedPOSplitHeaderException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_TotalGross") Then
					Throw New ExpressionFoundException("TotalGross")
				Else
					' For example, TotalGross = 150.0 sets m_TotalGross to 150.0,
					' DirtyFields("TotalGross") to "TotalGross" and
					' AssignmentParams("@param_TotalGross") to 150.0. Assigning 175.0 afterwards
					' overwrites both entries under the same keys.
					m_TotalGross = Value
					DirtyFields.Item("TotalGross") = "TotalGross"
					AssignmentParams("@param_TotalGross") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOSplitHeaderException
			End If
		End Set
	End Property

	Private m_TotalVat As Double
	Public Property TotalVat() As Double
		Get
			If Not IsAffected Then
				Return m_TotalVat
			Else
				Throw New NoCurrentProcessedPOSplitHeaderException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_TotalVat") Then
					Throw New ExpressionFoundException("TotalVat")
				Else
					m_TotalVat = Value
					DirtyFields.Item("TotalVat") = "TotalVat"
					AssignmentParams("@param_TotalVat") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOSplitHeaderException
			End If
		End Set
	End Property

	''' <summary>
	''' The totals are independent fields and no setter recomputes one from the others. TotalNet is
	''' stored exactly as assigned, even when it disagrees with TotalGross and TotalVat.
	''' </summary>
	Private m_TotalNet As Double
	Public Property TotalNet() As Double
		Get
			If Not IsAffected Then
				Return m_TotalNet
			Else
				Throw New NoCurrentProcessedPOSplitHeaderException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_TotalNet") Then
					Throw New ExpressionFoundException("TotalNet")
				Else
					m_TotalNet = Value
					DirtyFields.Item("TotalNet") = "TotalNet"
					AssignmentParams("@param_TotalNet") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOSplitHeaderException
			End If
		End Set
	End Property

	Private m_ProcessedOn As Date
	Public Property ProcessedOn() As Date
		Get
			If Not IsAffected Then
				Return m_ProcessedOn
			Else
				Throw New NoCurrentProcessedPOSplitHeaderException
			End If
		End Get
		Set(ByVal Value As Date)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ProcessedOn") Then
					Throw New ExpressionFoundException("ProcessedOn")
				Else
					m_ProcessedOn = Value
					DirtyFields.Item("ProcessedOn") = "ProcessedOn"
					AssignmentParams("@param_ProcessedOn") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOSplitHeaderException
			End If
		End Set
	End Property

	Private m_TransactionValidity As Boolean
	''' <summary>
	''' A null TransactionValidity column leaves the field at False on a fresh instance, the same
	''' value as a stored false.
	''' </summary>
	Public Property TransactionValidity() As Boolean
		Get
			If Not IsAffected Then
				Return m_TransactionValidity
			Else
				Throw New NoCurrentProcessedPOSplitHeaderException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
					Throw New ExpressionFoundException("TransactionValidity")
				Else
					m_TransactionValidity = Value
					DirtyFields.Item("TransactionValidity") = "TransactionValidity"
					AssignmentParams("@param_TransactionValidity") = Value
				End If
			Else
				Throw New NoCurrentProcessedPOSplitHeaderException
			End If
		End Set
	End Property

	''' <summary>
	''' Table is assigned after MyBase.New returns, so any work done inside the base constructor
	''' runs before Table holds "ProcessedPOSplitHeader".
	''' </summary>
	Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Table = "ProcessedPOSplitHeader"
	End Sub

	''' <summary>
	''' Condition, Connection, Transaction and IsLockRequired go to the base constructor unchanged.
	''' This overload adds only the table name.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Table = "ProcessedPOSplitHeader"
	End Sub

	''' <summary>
	''' Copies the reader's current row into the private fields, skipping DBNull columns so their
	''' fields keep their previous values. Writing the fields directly leaves DirtyFields and
	''' AssignmentParams untouched, so a freshly loaded row counts as unchanged. The reader is
	''' closed only on the error paths; after a successful load it stays open for the caller.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
		' Each column is looked up by name twice, once for the DBNull test and once for the value.
		' The lookups run in field order, so the first missing column stops the load: earlier
		' fields are already set and later ones stay unchanged.
		If Not Reader.IsDBNull(Reader.GetOrdinal("PONumber")) Then m_PONumber = CType(Reader.GetValue(Reader.GetOrdinal("PONumber")), String)
		If Not Reader.IsDBNull(Reader.GetOrdinal("PODate")) Then m_PODate = CType(Reader.GetValue(Reader.GetOrdinal("PODate")), Date)
		If Not Reader.IsDBNull(Reader.GetOrdinal("NoofSplits")) Then m_NoofSplits = CType(Reader.GetValue(Reader.GetOrdinal("NoofSplits")), Integer)
		If Not Reader.IsDBNull(Reader.GetOrdinal("DispatchDate")) Then m_DispatchDate = CType(Reader.GetValue(Reader.GetOrdinal("DispatchDate")), Date)
		If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeNo")) Then m_ChequeNo = CType(Reader.GetValue(Reader.GetOrdinal("ChequeNo")), String)
		If Not Reader.IsDBNull(Reader.GetOrdinal("ModeofTransport")) Then m_ModeofTransport = CType(Reader.GetValue(Reader.GetOrdinal("ModeofTransport")), String)
		If Not Reader.IsDBNull(Reader.GetOrdinal("GRNNumber")) Then m_GRNNumber = CType(Reader.GetValue(Reader.GetOrdinal("GRNNumber")), String)
		If Not Reader.IsDBNull(Reader.GetOrdinal("GRNDate")) Then m_GRNDate = CType(Reader.GetValue(Reader.GetOrdinal("GRNDate")), Date)
		If Not Reader.IsDBNull(Reader.GetOrdinal("levels")) Then m_levels = CType(Reader.GetValue(Reader.GetOrdinal("levels")), Integer)
		If Not Reader.IsDBNull(Reader.GetOrdinal("ratio")) Then m_ratio = CType(Reader.GetValue(Reader.GetOrdinal("ratio")), Double)
		If Not Reader.IsDBNull(Reader.GetOrdinal("TotalItems")) Then m_TotalItems = CType(Reader.GetValue(Reader.GetOrdinal("TotalItems")), Double)
		If Not Reader.IsDBNull(Reader.GetOrdinal("TotalQty")) Then m_TotalQty = CType(Reader.GetValue(Reader.GetOrdinal("TotalQty")), Double)
		If Not Reader.IsDBNull(Reader.GetOrdinal("TotalGross")) Then m_TotalGross = CType(Reader.GetValue(Reader.GetOrdinal("TotalGross")), Double)
		If Not Reader.IsDBNull(Reader.GetOrdinal("TotalVat")) Then m_TotalVat = CType(Reader.GetValue(Reader.GetOrdinal("TotalVat")), Double)
		If Not Reader.IsDBNull(Reader.GetOrdinal("TotalNet")) Then m_TotalNet = CType(Reader.GetValue(Reader.GetOrdinal("TotalNet")), Double)
		If Not Reader.IsDBNull(Reader.GetOrdinal("ProcessedOn")) Then m_ProcessedOn = CType(Reader.GetValue(Reader.GetOrdinal("ProcessedOn")), Date)
		' CType to Boolean converts the stored value at run time, and a value it cannot convert
		' falls to the general catch below.
		If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Boolean)
	Catch ex As System.IndexOutOfRangeException
		' A name the reader does not know makes GetOrdinal throw IndexOutOfRangeException. The
		' reader is closed first, then an ApplicationException is raised with the exception
		' message and the table name.
		Reader.Close()
		Throw New System.ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
	Catch ex As Exception
		' Other exceptions, including failed conversions, also close the reader before being
		' rethrown, so no error path leaves it open.
		Reader.Close()
		Throw ex
	End Try
	End Sub

End Class
