<Serializable()> Public MustInherit Class GenericSCheque
Inherits GenericWrapper
	''' <summary>
	''' Backing fields hold the last loaded or assigned value. A column read as DBNull leaves its
	''' field unchanged, so on a fresh object strings stay Nothing, dates stay Date.MinValue and
	''' numbers stay 0.
	''' </summary>
	Private m_VoucherNumber As String
	Private m_VoucherDate As Date
	''' <summary>
	''' Byte fields, here and for TransactionValidity and ChequeProcessMethod, hold only 0 to 255. A
	''' stored column value outside that range makes CByte throw during loading.
	''' </summary>
	Private m_SeriesTransId As Byte
	Private m_SeriesName As String
	Private m_TransNo As String
	Private m_SupplierCode As String
	''' <summary>
	''' m_ChequenNumber and m_ChequeNumber are separate fields, each tied to its own column and its
	''' own parameter key, so a value set on one is never seen through the other.
	''' </summary>
	Private m_ChequenNumber As String
	Private m_ChequeDate As Date
	Private m_OurBankCode As String
	Private m_CollectedDate As Date
	Private m_CollectionStatus As String
	Private m_TransactionValidity As Byte
	Private m_ChequeAmount As Double
	Private m_WithdrawnDate As Date
	Private m_ChequeNumber As String
	Private m_ReconcileNo As Integer
	Private m_ReconcileDate As Date
	Private m_ChequeProcessMethod As Byte
	Private m_WithdrawnUser As String
	Private m_CancelledDate As Date
	Private m_CancelledUser As String
	Private m_ReceiptUser As String
	Private m_BankCharges As Double
	''' <summary>
	''' Every property follows this pattern. The getter returns the backing field, and both
	''' accessors throw NoCurrentSChequeException when IsAffected is True, so IsAffected must be
	''' False before any column can be read or written.
	''' </summary>
	Public Property VoucherNumber() As String
		Get
			If Not IsAffected Then
				Return m_VoucherNumber
			Else
				Throw New NoCurrentSChequeException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				' A column already present in ExpressionParams under the same "@param_" key cannot
				' also take a plain value. The check runs before any state changes, so a rejected
				' set leaves the field, DirtyFields and AssignmentParams untouched.
				If ExpressionParams.ContainsKey("@param_VoucherNumber") Then Throw New ExpressionFoundException("VoucherNumber")
				m_VoucherNumber = Value
				' The entry is written through the indexer with the column name as both key and
				' value. Setting VoucherNumber twice therefore reuses one key, and
				' AssignmentParams ends up holding only the latest value.
				DirtyFields("VoucherNumber") = "VoucherNumber"
				' The key is the column name with the "@param_" prefix, the same string the
				' expression check above looks for, so both maps use one key per column.
				AssignmentParams("@param_VoucherNumber") = Value
			Else
				Throw New NoCurrentSChequeException
			End If
		End Set
	End Property
	''' <summary>
	''' When the column was null or never loaded, the getter returns Date.MinValue rather than
	''' raising an error, so callers cannot tell an empty date from a real one through this property
	''' alone.
	''' </summary>
	Public Property VoucherDate() As Date
		Get
			If Not IsAffected Then
				Return m_VoucherDate
			Else
				Throw New NoCurrentSChequeException
			End If
		End Get
		Set(ByVal Value As Date)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_VoucherDate") Then Throw New ExpressionFoundException("VoucherDate")
				m_VoucherDate = Value
				DirtyFields("VoucherDate") = "VoucherDate"
				AssignmentParams("@param_VoucherDate") = Value
			Else
				Throw New NoCurrentSChequeException
			End If
		End Set
	End Property
	''' <summary>
	''' Because the parameter is Byte, a caller passing an Integer such as 300 fails in the
	''' conversion at the call site, before the setter body runs.
	''' </summary>
	Public Property SeriesTransId() As Byte
		Get
			If Not IsAffected Then
				Return m_SeriesTransId
			Else
				Throw New NoCurrentSChequeException
			End If
		End Get
		Set(ByVal Value As Byte)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_SeriesTransId") Then Throw New ExpressionFoundException("SeriesTransId")
				m_SeriesTransId = Value
				DirtyFields("SeriesTransId") = "SeriesTransId"
				AssignmentParams("@param_SeriesTransId") = Value
			Else
				Throw New NoCurrentSChequeException
			End If
		End Set
	End Property
	Public Property SeriesName() As String
		Get
			If Not IsAffected Then
				Return m_SeriesName
			Else
				Throw New NoCurrentSChequeException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_SeriesName") Then Throw New ExpressionFoundException("SeriesName")
				m_SeriesName = Value
				DirtyFields("SeriesName") = "SeriesName"
				AssignmentParams("@param_SeriesName") = Value
			Else
				Throw New NoCurrentSChequeException
			End If
		End Set
	End Property
	Public Property TransNo() As String
		Get
			If Not IsAffected Then
				Return m_TransNo
			Else
				Throw New NoCurrentSChequeException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_TransNo") Then Throw New ExpressionFoundException("TransNo")
				m_TransNo = Value
				DirtyFields("TransNo") = "TransNo"
				AssignmentParams("@param_TransNo") = Value
			Else
				Throw New NoCurrentSChequeException
			End If
		End Set
	End Property
	Public Property SupplierCode() As String
		Get
			If Not IsAffected Then
				Return m_SupplierCode
			Else
				Throw New NoCurrentSChequeException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_SupplierCode") Then Throw New ExpressionFoundException("SupplierCode")
				m_SupplierCode = Value
				DirtyFields("SupplierCode") = "SupplierCode"
				AssignmentParams("@param_SupplierCode") = Value
			Else
				Throw New NoCurrentSChequeException
			End If
		End Set
	End Property
	Public Property ChequenNumber() As String
		Get
			If Not IsAffected Then
				Return m_ChequenNumber
			Else
				Throw New NoCurrentSChequeException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ChequenNumber") Then Throw New ExpressionFoundException("ChequenNumber")
				m_ChequenNumber = Value
				DirtyFields("ChequenNumber") = "ChequenNumber"
				AssignmentParams("@param_ChequenNumber") = Value
			Else
				Throw New NoCurrentSChequeException
			End If
		End Set
	End Property
	Public Property ChequeDate() As Date
		Get
			If Not IsAffected Then
				Return m_ChequeDate
			Else
				Throw New NoCurrentSChequeException
			End If
		End Get
		Set(ByVal Value As Date)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ChequeDate") Then Throw New ExpressionFoundException("ChequeDate")
				m_ChequeDate = Value
				DirtyFields("ChequeDate") = "ChequeDate"
				AssignmentParams("@param_ChequeDate") = Value
			Else
				Throw New NoCurrentSChequeException
			End If
		End Set
	End Property
	Public Property OurBankCode() As String
		Get
			If Not IsAffected Then
				Return m_OurBankCode
			Else
				Throw New NoCurrentSChequeException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_OurBankCode") Then Throw New ExpressionFoundException("OurBankCode")
				m_OurBankCode = Value
				DirtyFields("OurBankCode") = "OurBankCode"
				AssignmentParams("@param_OurBankCode") = Value
			Else
				Throw New NoCurrentSChequeException
			End If
		End Set
	End Property
	Public Property CollectedDate() As Date
		Get
			If Not IsAffected Then
				Return m_CollectedDate
			Else
				Throw New NoCurrentSChequeException
			End If
		End Get
		Set(ByVal Value As Date)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_CollectedDate") Then Throw New ExpressionFoundException("CollectedDate")
				m_CollectedDate = Value
				DirtyFields("CollectedDate") = "CollectedDate"
				AssignmentParams("@param_CollectedDate") = Value
			Else
				Throw New NoCurrentSChequeException
			End If
		End Set
	End Property
	Public Property CollectionStatus() As String
		Get
			If Not IsAffected Then
				Return m_CollectionStatus
			Else
				Throw New NoCurrentSChequeException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_CollectionStatus") Then Throw New ExpressionFoundException("CollectionStatus")
				m_CollectionStatus = Value
				DirtyFields("CollectionStatus") = "CollectionStatus"
				AssignmentParams("@param_CollectionStatus") = Value
			Else
				Throw New NoCurrentSChequeException
			End If
		End Set
	End Property
	''' <summary>
	''' TransactionValidity is a Byte, like SeriesTransId and ChequeProcessMethod, and follows the
	''' same guard, expression check and recording steps as the text columns.
	''' </summary>
	Public Property TransactionValidity() As Byte
		Get
			If Not IsAffected Then
				Return m_TransactionValidity
			Else
				Throw New NoCurrentSChequeException
			End If
		End Get
		Set(ByVal Value As Byte)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_TransactionValidity") Then Throw New ExpressionFoundException("TransactionValidity")
				m_TransactionValidity = Value
				DirtyFields("TransactionValidity") = "TransactionValidity"
				AssignmentParams("@param_TransactionValidity") = Value
			Else
				Throw New NoCurrentSChequeException
			End If
		End Set
	End Property
	''' <summary>
	''' Amounts are Double, and the exact binary value goes into AssignmentParams. For example, 0.1
	''' + 0.2 assigned here is stored as 0.30000000000000004, not 0.3.
	''' </summary>
	Public Property ChequeAmount() As Double
		Get
			If Not IsAffected Then
				Return m_ChequeAmount
			Else
				Throw New NoCurrentSChequeException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ChequeAmount") Then Throw New ExpressionFoundException("ChequeAmount")
				m_ChequeAmount = Value
				DirtyFields("ChequeAmount") = "ChequeAmount"
				AssignmentParams("@param_ChequeAmount") = Value
			Else
				Throw New NoCurrentSChequeException
			End If
		End Set
	End Property
	Public Property WithdrawnDate() As Date
		Get
			If Not IsAffected Then
				Return m_WithdrawnDate
			Else
				Throw New NoCurrentSChequeException
			End If
		End Get
		Set(ByVal Value As Date)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_WithdrawnDate") Then Throw New ExpressionFoundException("WithdrawnDate")
				m_WithdrawnDate = Value
				DirtyFields("WithdrawnDate") = "WithdrawnDate"
				AssignmentParams("@param_WithdrawnDate") = Value
			Else
				Throw New NoCurrentSChequeException
			End If
		End Set
	End Property
	Public Property ChequeNumber() As String
		Get
			If Not IsAffected Then
				Return m_ChequeNumber
			Else
				Throw New NoCurrentSChequeException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ChequeNumber") Then Throw New ExpressionFoundException("ChequeNumber")
				m_ChequeNumber = Value
				DirtyFields("ChequeNumber") = "ChequeNumber"
				AssignmentParams("@param_ChequeNumber") = Value
			Else
				Throw New NoCurrentSChequeException
			End If
		End Set
	End Property
	''' <summary>
	''' ReconcileNo is the only Integer column. Its value is loaded through CInt, as noted in the
	''' reader method.
	''' </summary>
	Public Property ReconcileNo() As Integer
		Get
			If Not IsAffected Then
				Return m_ReconcileNo
			Else
				Throw New NoCurrentSChequeException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ReconcileNo") Then Throw New ExpressionFoundException("ReconcileNo")
				m_ReconcileNo = Value
				DirtyFields("ReconcileNo") = "ReconcileNo"
				AssignmentParams("@param_ReconcileNo") = Value
			Else
				Throw New NoCurrentSChequeException
			End If
		End Set
	End Property
	Public Property ReconcileDate() As Date
		Get
			If Not IsAffected Then
				Return m_ReconcileDate
			Else
				Throw New NoCurrentSChequeException
			End If
		End Get
		Set(ByVal Value As Date)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ReconcileDate") Then Throw New ExpressionFoundException("ReconcileDate")
				m_ReconcileDate = Value
				DirtyFields("ReconcileDate") = "ReconcileDate"
				AssignmentParams("@param_ReconcileDate") = Value
			Else
				Throw New NoCurrentSChequeException
			End If
		End Set
	End Property
	Public Property ChequeProcessMethod() As Byte
		Get
			If Not IsAffected Then
				Return m_ChequeProcessMethod
			Else
				Throw New NoCurrentSChequeException
			End If
		End Get
		Set(ByVal Value As Byte)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ChequeProcessMethod") Then Throw New ExpressionFoundException("ChequeProcessMethod")
				m_ChequeProcessMethod = Value
				DirtyFields("ChequeProcessMethod") = "ChequeProcessMethod"
				AssignmentParams("@param_ChequeProcessMethod") = Value
			Else
				Throw New NoCurrentSChequeException
			End If
		End Set
	End Property
	Public Property WithdrawnUser() As String
		Get
			If Not IsAffected Then
				Return m_WithdrawnUser
			Else
				Throw New NoCurrentSChequeException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_WithdrawnUser") Then Throw New ExpressionFoundException("WithdrawnUser")
				m_WithdrawnUser = Value
				DirtyFields("WithdrawnUser") = "WithdrawnUser"
				AssignmentParams("@param_WithdrawnUser") = Value
			Else
				Throw New NoCurrentSChequeException
			End If
		End Set
	End Property
	''' <summary>
	''' CancelledDate and CancelledUser are separate columns. Setting one records only that column
	''' in DirtyFields and AssignmentParams.
	''' </summary>
	Public Property CancelledDate() As Date
		Get
			If Not IsAffected Then
				Return m_CancelledDate
			Else
				Throw New NoCurrentSChequeException
			End If
		End Get
		Set(ByVal Value As Date)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_CancelledDate") Then Throw New ExpressionFoundException("CancelledDate")
				m_CancelledDate = Value
				DirtyFields("CancelledDate") = "CancelledDate"
				AssignmentParams("@param_CancelledDate") = Value
			Else
				Throw New NoCurrentSChequeException
			End If
		End Set
	End Property
	Public Property CancelledUser() As String
		Get
			If Not IsAffected Then
				Return m_CancelledUser
			Else
				Throw New NoCurrentSChequeException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_CancelledUser") Then Throw New ExpressionFoundException("CancelledUser")
				m_CancelledUser = Value
				DirtyFields("CancelledUser") = "CancelledUser"
				AssignmentParams("@param_CancelledUser") = Value
			Else
				Throw New NoCurrentSChequeException
			End If
		End Set
	End Property
	Public Property ReceiptUser() As String
		Get
			If Not IsAffected Then
				Return m_ReceiptUser
			Else
				Throw New NoCurrentSChequeException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ReceiptUser") Then Throw New ExpressionFoundException("ReceiptUser")
				m_ReceiptUser = Value
				DirtyFields("ReceiptUser") = "ReceiptUser"
				AssignmentParams("@param_ReceiptUser") = Value
			Else
				Throw New NoCurrentSChequeException
			End If
		End Set
	End Property
	''' <summary>
	''' BankCharges is a Double separate from ChequeAmount. Nothing here combines the two, so any
	''' net figure must be computed by the caller.
	''' </summary>
	Public Property BankCharges() As Double
		Get
			If Not IsAffected Then
				Return m_BankCharges
			Else
				Throw New NoCurrentSChequeException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_BankCharges") Then Throw New ExpressionFoundException("BankCharges")
				m_BankCharges = Value
				DirtyFields("BankCharges") = "BankCharges"
				AssignmentParams("@param_BankCharges") = Value
			Else
				Throw New NoCurrentSChequeException
			End If
		End Set
	End Property
	''' <summary>
	''' Creates a wrapper on the given connection and optional transaction. Table is assigned only
	''' after the base constructor has returned, so it names SCheques from then on.
	''' </summary>
	Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Table = "SCheques"
	End Sub
	''' <summary>
	''' Passes the row-selection condition and the lock flag straight to the base constructor, which
	''' decides how they are applied. Table is again assigned after that call returns.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Table = "SCheques"
	End Sub
	''' <summary>
	''' Copies the reader's current row into the backing fields by column name. It never calls Read,
	''' so the caller must already have positioned the reader on a row. Being Overridable, it lets
	''' derived classes extend the loading, for example to read extra columns.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
		Try
			' GetOrdinal is called twice per column, once for the null test and once for the
			' value. A missing column throws IndexOutOfRangeException, but fields assigned earlier
			' in this sequence keep their new values, so a failure leaves the object partly
			' loaded.
			If Not Reader.IsDBNull(Reader.GetOrdinal("VoucherNumber")) Then
				m_VoucherNumber = CStr(Reader.GetValue(Reader.GetOrdinal("VoucherNumber")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("VoucherDate")) Then
				m_VoucherDate = CDate(Reader.GetValue(Reader.GetOrdinal("VoucherDate")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then
				' CByte throws OverflowException for values above 255 or below 0. The general
				' handler below catches it, closes the reader and rethrows.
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
				' CDbl accepts any numeric column type, so a decimal money column is widened to
				' Double here and may lose digits beyond about 15 significant figures.
				m_ChequeAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("ChequeAmount")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("WithdrawnDate")) Then
				m_WithdrawnDate = CDate(Reader.GetValue(Reader.GetOrdinal("WithdrawnDate")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeNumber")) Then
				m_ChequeNumber = CStr(Reader.GetValue(Reader.GetOrdinal("ChequeNumber")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ReconcileNo")) Then
				' CInt rounds a fractional value to the nearest even integer at .5, so 2.5 loads
				' as 2 and 3.5 as 4.
				m_ReconcileNo = CInt(Reader.GetValue(Reader.GetOrdinal("ReconcileNo")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ReconcileDate")) Then
				m_ReconcileDate = CDate(Reader.GetValue(Reader.GetOrdinal("ReconcileDate")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeProcessMethod")) Then
				m_ChequeProcessMethod = CByte(Reader.GetValue(Reader.GetOrdinal("ChequeProcessMethod")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("WithdrawnUser")) Then
				m_WithdrawnUser = CStr(Reader.GetValue(Reader.GetOrdinal("WithdrawnUser")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledDate")) Then
				m_CancelledDate = CDate(Reader.GetValue(Reader.GetOrdinal("CancelledDate")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledUser")) Then
				m_CancelledUser = CStr(Reader.GetValue(Reader.GetOrdinal("CancelledUser")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ReceiptUser")) Then
				m_ReceiptUser = CStr(Reader.GetValue(Reader.GetOrdinal("ReceiptUser")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("BankCharges")) Then
				m_BankCharges = CDbl(Reader.GetValue(Reader.GetOrdinal("BankCharges")))
			End If
		Catch ex As System.IndexOutOfRangeException
			' The reader is closed on both error paths, so a caller that catches the exception can
			' no longer read rows from it.
			Reader.Close()
			' The new message joins the caught exception's message with Table. The original
			' exception is not passed along as InnerException, so only its message text survives.
			Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
		Catch ex As Exception
			' Any other failure, such as an InvalidCastException or OverflowException from a
			' conversion, also closes the reader before being rethrown.
			Reader.Close()
			Throw ex
		End Try
	End Sub

End Class
