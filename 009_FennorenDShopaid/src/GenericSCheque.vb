' Maps one row of the SCheques table onto typed fields and records edits so they can be written
' back later. Each property reads or writes its private field only while IsAffected is False and
' otherwise throws NoCurrentSChequeException. A setter first refuses a column already bound in
' ExpressionParams. It then stores the value, marks the column in DirtyFields and puts the value
' in AssignmentParams under "@param_" plus the column name. The constructors hand connection,
' transaction, condition and lock flag to GenericWrapper and then set Table.
' SetFieldValuesToFieldMembers fills the fields straight from a reader, bypassing all of that
' bookkeeping.
Imports Fennoren.QueryBuilder

<Serializable()> _
Public MustInherit Class GenericSCheque
	Inherits GenericWrapper
	''' <summary>
	''' The fields back the properties one to one, and each name after "m_" is the exact column name
	''' used by the reader, the DirtyFields key and the parameter key.
	''' </summary>
	Private m_VoucherNumber As String
	Private m_VoucherDate As DateTime
	''' <summary>
	''' Held as Byte, so only 0 to 255 fit, both here and when loaded through CByte.
	''' </summary>
	Private m_SeriesTransId As Byte
	Private m_SeriesName As String
	Private m_TransNo As String
	Private m_SupplierCode As String
	''' <summary>
	''' The spelling ChequenNumber is repeated as column name, DirtyFields key and parameter name,
	''' so renaming it in one place alone breaks the mapping.
	''' </summary>
	Private m_ChequenNumber As String
	Private m_ChequeDate As DateTime
	Private m_OurBankCode As String
	Private m_CollectedDate As DateTime
	Private m_CollectionStatus As String
	Private m_TransactionValidity As Byte
	Private m_ChequeAmount As Double
	Private m_WithdrawnDate As DateTime

	Public Property VoucherNumber() As String
		Get
			' Reads are allowed only while IsAffected is False; otherwise the throw below runs.
			If Not IsAffected Then
				Return m_VoucherNumber
			End If
			Throw New NoCurrentSChequeException()
		End Get
		Set(ByVal value As String)
			If Not IsAffected Then
				' Guards against giving one column both an expression and a plain value. If
				' "@param_VoucherNumber" is already in ExpressionParams, the setter throws
				' ExpressionFoundException("VoucherNumber") and leaves the field, DirtyFields and
				' AssignmentParams unchanged.
				If ExpressionParams.ContainsKey("@param_VoucherNumber") Then
					Throw New ExpressionFoundException("VoucherNumber")
				End If
				m_VoucherNumber = value
				' Key and value are both the column name, so DirtyFields works as a set of changed
				' columns.
				DirtyFields("VoucherNumber") = "VoucherNumber"
				' The key uses the same "@param_" form that ExpressionParams is checked with
				' above, which keeps the two collections comparable.
				AssignmentParams("@param_VoucherNumber") = value
				' Returning here skips the throw that is reached only when IsAffected is True.
				Return
			End If
			Throw New NoCurrentSChequeException()
		End Set
	End Property
	Public Property VoucherDate() As DateTime
		Get
			If Not IsAffected Then
				Return m_VoucherDate
			End If
			Throw New NoCurrentSChequeException()
		End Get
		Set(ByVal value As DateTime)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_VoucherDate") Then
					Throw New ExpressionFoundException("VoucherDate")
				End If
				m_VoucherDate = value
				DirtyFields("VoucherDate") = "VoucherDate"
				AssignmentParams("@param_VoucherDate") = value
				Return
			End If
			Throw New NoCurrentSChequeException()
		End Set
	End Property
	''' <summary>
	''' The Byte type limits assigned values to 0 to 255 at compile or conversion time, before the
	''' setter body runs.
	''' </summary>
	Public Property SeriesTransId() As Byte
		Get
			If Not IsAffected Then
				Return m_SeriesTransId
			End If
			Throw New NoCurrentSChequeException()
		End Get
		Set(ByVal value As Byte)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_SeriesTransId") Then
					Throw New ExpressionFoundException("SeriesTransId")
				End If
				m_SeriesTransId = value
				DirtyFields("SeriesTransId") = "SeriesTransId"
				AssignmentParams("@param_SeriesTransId") = value
				Return
			End If
			Throw New NoCurrentSChequeException()
		End Set
	End Property
	Public Property SeriesName() As String
		Get
			If Not IsAffected Then
				Return m_SeriesName
			End If
			Throw New NoCurrentSChequeException()
		End Get
		Set(ByVal value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_SeriesName") Then
					Throw New ExpressionFoundException("SeriesName")
				End If
				m_SeriesName = value
				DirtyFields("SeriesName") = "SeriesName"
				AssignmentParams("@param_SeriesName") = value
				Return
			End If
			Throw New NoCurrentSChequeException()
		End Set
	End Property
	Public Property TransNo() As String
		Get
			If Not IsAffected Then
				Return m_TransNo
			End If
			Throw New NoCurrentSChequeException()
		End Get
		Set(ByVal value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_TransNo") Then
					Throw New ExpressionFoundException("TransNo")
				End If
				m_TransNo = value
				DirtyFields("TransNo") = "TransNo"
				AssignmentParams("@param_TransNo") = value
				Return
			End If
			Throw New NoCurrentSChequeException()
		End Set
	End Property
	Public Property SupplierCode() As String
		Get
			If Not IsAffected Then
				Return m_SupplierCode
			End If
			Throw New NoCurrentSChequeException()
		End Get
		Set(ByVal value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_SupplierCode") Then
					Throw New ExpressionFoundException("SupplierCode")
				End If
				m_SupplierCode = value
				DirtyFields("SupplierCode") = "SupplierCode"
				AssignmentParams("@param_SupplierCode") = value
				Return
			End If
			Throw New NoCurrentSChequeException()
		End Set
	End Property
	''' <summary>
	''' Follows the same guard, expression check and dirty-marking steps as VoucherNumber.
	''' </summary>
	Public Property ChequenNumber() As String
		Get
			If Not IsAffected Then
				Return m_ChequenNumber
			End If
			Throw New NoCurrentSChequeException()
		End Get
		Set(ByVal value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ChequenNumber") Then
					Throw New ExpressionFoundException("ChequenNumber")
				End If
				m_ChequenNumber = value
				DirtyFields("ChequenNumber") = "ChequenNumber"
				AssignmentParams("@param_ChequenNumber") = value
				Return
			End If
			Throw New NoCurrentSChequeException()
		End Set
	End Property
	''' <summary>
	''' A DateTime field left unloaded, because its column was null or never read, holds
	''' DateTime.MinValue rather than Nothing.
	''' </summary>
	Public Property ChequeDate() As DateTime
		Get
			If Not IsAffected Then
				Return m_ChequeDate
			End If
			Throw New NoCurrentSChequeException()
		End Get
		Set(ByVal value As DateTime)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ChequeDate") Then
					Throw New ExpressionFoundException("ChequeDate")
				End If
				m_ChequeDate = value
				DirtyFields("ChequeDate") = "ChequeDate"
				AssignmentParams("@param_ChequeDate") = value
				Return
			End If
			Throw New NoCurrentSChequeException()
		End Set
	End Property
	Public Property OurBankCode() As String
		Get
			If Not IsAffected Then
				Return m_OurBankCode
			End If
			Throw New NoCurrentSChequeException()
		End Get
		Set(ByVal value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_OurBankCode") Then
					Throw New ExpressionFoundException("OurBankCode")
				End If
				m_OurBankCode = value
				DirtyFields("OurBankCode") = "OurBankCode"
				AssignmentParams("@param_OurBankCode") = value
				Return
			End If
			Throw New NoCurrentSChequeException()
		End Set
	End Property
	Public Property CollectedDate() As DateTime
		Get
			If Not IsAffected Then
				Return m_CollectedDate
			End If
			Throw New NoCurrentSChequeException()
		End Get
		Set(ByVal value As DateTime)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_CollectedDate") Then
					Throw New ExpressionFoundException("CollectedDate")
				End If
				m_CollectedDate = value
				DirtyFields("CollectedDate") = "CollectedDate"
				AssignmentParams("@param_CollectedDate") = value
				Return
			End If
			Throw New NoCurrentSChequeException()
		End Set
	End Property
	Public Property CollectionStatus() As String
		Get
			If Not IsAffected Then
				Return m_CollectionStatus
			End If
			Throw New NoCurrentSChequeException()
		End Get
		Set(ByVal value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_CollectionStatus") Then
					Throw New ExpressionFoundException("CollectionStatus")
				End If
				m_CollectionStatus = value
				DirtyFields("CollectionStatus") = "CollectionStatus"
				AssignmentParams("@param_CollectionStatus") = value
				Return
			End If
			Throw New NoCurrentSChequeException()
		End Set
	End Property
	Public Property TransactionValidity() As Byte
		Get
			If Not IsAffected Then
				Return m_TransactionValidity
			End If
			Throw New NoCurrentSChequeException()
		End Get
		Set(ByVal value As Byte)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
					Throw New ExpressionFoundException("TransactionValidity")
				End If
				m_TransactionValidity = value
				DirtyFields("TransactionValidity") = "TransactionValidity"
				AssignmentParams("@param_TransactionValidity") = value
				Return
			End If
			Throw New NoCurrentSChequeException()
		End Set
	End Property
	''' <summary>
	''' Stored as Double, so a decimal database amount arrives as a binary floating-point value
	''' through CDbl.
	''' </summary>
	Public Property ChequeAmount() As Double
		Get
			If Not IsAffected Then
				Return m_ChequeAmount
			End If
			Throw New NoCurrentSChequeException()
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ChequeAmount") Then
					Throw New ExpressionFoundException("ChequeAmount")
				End If
				m_ChequeAmount = value
				DirtyFields("ChequeAmount") = "ChequeAmount"
				AssignmentParams("@param_ChequeAmount") = value
				Return
			End If
			Throw New NoCurrentSChequeException()
		End Set
	End Property
	''' <summary>
	''' Like the other dates, this stays DateTime.MinValue when the column is null on a newly built
	''' object.
	''' </summary>
	Public Property WithdrawnDate() As DateTime
		Get
			If Not IsAffected Then
				Return m_WithdrawnDate
			End If
			Throw New NoCurrentSChequeException()
		End Get
		Set(ByVal value As DateTime)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_WithdrawnDate") Then
					Throw New ExpressionFoundException("WithdrawnDate")
				End If
				m_WithdrawnDate = value
				DirtyFields("WithdrawnDate") = "WithdrawnDate"
				AssignmentParams("@param_WithdrawnDate") = value
				Return
			End If
			Throw New NoCurrentSChequeException()
		End Set
	End Property
	''' <summary>
	''' Builds a wrapper without a row condition. Table is assigned only after MyBase.New returns,
	''' so the base constructor runs before Table holds "SCheques".
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Table = "SCheques"
	End Sub
	''' <summary>
	''' Passes the row condition and lock flag to the base; IsLockRequired defaults to False when
	''' omitted.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Table = "SCheques"
	End Sub
	''' <summary>
	''' Copies the reader's current row into the fields; it does not call Read, so the caller must
	''' position the reader first. Fields are written directly, so no DirtyFields or
	''' AssignmentParams entries are made and no IsAffected or expression check runs. Each column is
	''' found by name, so a result set lacking any of these columns fails at its GetOrdinal call.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			' Null columns are skipped and the field keeps its earlier value. On a fresh object a
			' null VoucherNumber leaves m_VoucherNumber as Nothing.
			If Not Reader.IsDBNull(Reader.GetOrdinal("VoucherNumber")) Then
				m_VoucherNumber = CStr(Reader.GetValue(Reader.GetOrdinal("VoucherNumber")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("VoucherDate")) Then
				m_VoucherDate = CDate(Reader.GetValue(Reader.GetOrdinal("VoucherDate")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then
				' CByte throws OverflowException for a stored value outside 0 to 255, for example
				' 300.
				m_SeriesTransId = CByte(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
				m_SeriesName = CStr(Reader.GetValue(Reader.GetOrdinal("SeriesName")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
				m_TransNo = CStr(Reader.GetValue(Reader.GetOrdinal("TransNo")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
				m_SupplierCode = CStr(Reader.GetValue(Reader.GetOrdinal("SupplierCode")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ChequenNumber")) Then
				m_ChequenNumber = CStr(Reader.GetValue(Reader.GetOrdinal("ChequenNumber")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeDate")) Then
				m_ChequeDate = CDate(Reader.GetValue(Reader.GetOrdinal("ChequeDate")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("OurBankCode")) Then
				m_OurBankCode = CStr(Reader.GetValue(Reader.GetOrdinal("OurBankCode")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("CollectedDate")) Then
				m_CollectedDate = CDate(Reader.GetValue(Reader.GetOrdinal("CollectedDate")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("CollectionStatus")) Then
				m_CollectionStatus = CStr(Reader.GetValue(Reader.GetOrdinal("CollectionStatus")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
				m_TransactionValidity = CByte(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeAmount")) Then
				' A non-null amount is converted with CDbl whatever numeric type the provider
				' returns.
				m_ChequeAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("ChequeAmount")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("WithdrawnDate")) Then
				m_WithdrawnDate = CDate(Reader.GetValue(Reader.GetOrdinal("WithdrawnDate")))
			End If
		Catch ex As Exception
			' Any lookup or conversion failure reaches the caller as the same exception object.
			' Fields assigned before the failing column keep their new values, because nothing is
			' rolled back.
			Throw ex
		End Try
	End Sub
End Class
