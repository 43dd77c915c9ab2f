''' <summary>
''' This class is auto-generated. Please do not alter its code. Instead, derive a class from
''' this one and perform all your customizations in the derived class instead.
''' </summary>
<System.Serializable()> _
Public MustInherit Class GenericCPendingCheque
	Inherits GenericWrapper

#Region " Field Properties "

	''' <summary>
	''' Every field property below follows one pattern. A private member holds the loaded or
	''' assigned value, and it can be read or written only while IsAffected is False.
	''' </summary>
	Private m_ReceiptNumber As Integer
	''' <value>
	''' System.Int32
	''' SQL: int
	''' ADO.NET: SqlDbType.Int
	''' </value>
	''' <returns>
	''' Value stored in the field ReceiptNumber of the currently affected <see cref="CPendingCheque"/> record as Int32.
	''' </returns>
	Public Property ReceiptNumber() As Integer
		Get
			' Reading has no side effects. It never touches DirtyFields or AssignmentParams, and
			' its only failure is the IsAffected check.
			If Not Me.IsAffected Then
				Return m_ReceiptNumber
			Else
				Throw New NoCurrentCPendingChequeException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				' This check runs before anything is changed, so a rejected assignment leaves
				' m_ReceiptNumber, DirtyFields and AssignmentParams as they were. A field can have
				' an expression parameter or a plain value, never both.
				If ExpressionParams.ContainsKey("@param_ReceiptNumber") Then Throw New ExpressionFoundException("ReceiptNumber")
				' The member is updated first, so a later read returns the new value before it has
				' been saved.
				m_ReceiptNumber = Value
				' DirtyFields is keyed by field name, so setting the property twice records it
				' once. Assigning the value it already holds still marks it dirty.
				DirtyFields("ReceiptNumber") = "ReceiptNumber"
				' This key must match the "@param_" key tested in the expression check above.
				' AssignmentParams keeps only the last value assigned.
				Me.AssignmentParams("@param_ReceiptNumber") = Value
			Else
				' Writes are refused under the same condition as reads, so no value can be
				' assigned while IsAffected is True.
				Throw New NoCurrentCPendingChequeException
			End If
		End Set
	End Property

	Private m_ReceiptDate As System.DateTime
	''' <value>
	''' System.DateTime
	''' SQL: datetime
	''' ADO.NET: SqlDbType.DateTime
	''' </value>
	''' <returns>
	''' Value stored in the field ReceiptDate of the currently affected <see cref="CPendingCheque"/> record as System.DateTime.
	''' </returns>
	Public Property ReceiptDate() As System.DateTime
		Get
			If Not Me.IsAffected Then
				Return m_ReceiptDate
			Else
				Throw New NoCurrentCPendingChequeException
			End If
		End Get
		Set(ByVal Value As System.DateTime)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_ReceiptDate") Then Throw New ExpressionFoundException("ReceiptDate")
				m_ReceiptDate = Value
				DirtyFields("ReceiptDate") = "ReceiptDate"
				Me.AssignmentParams("@param_ReceiptDate") = Value
			Else
				Throw New NoCurrentCPendingChequeException
			End If
		End Set
	End Property

	''' <summary>
	''' SQL tinyint spans 0 to 255, the same range as Byte, so any stored value fits the member.
	''' </summary>
	Private m_SeriesTransId As Byte
	''' <value>
	''' System.Byte
	''' SQL: tinyint
	''' ADO.NET: SqlDbType.TinyInt
	''' </value>
	''' <returns>
	''' Value stored in the field SeriesTransId of the currently affected <see cref="CPendingCheque"/> record as Byte.
	''' </returns>
	Public Property SeriesTransId() As Byte
		Get
			If Not Me.IsAffected Then
				Return m_SeriesTransId
			Else
				Throw New NoCurrentCPendingChequeException
			End If
		End Get
		Set(ByVal Value As Byte)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_SeriesTransId") Then Throw New ExpressionFoundException("SeriesTransId")
				m_SeriesTransId = Value
				DirtyFields("SeriesTransId") = "SeriesTransId"
				Me.AssignmentParams("@param_SeriesTransId") = Value
			Else
				Throw New NoCurrentCPendingChequeException
			End If
		End Set
	End Property

	''' <summary>
	''' A Nothing value is stored, marked dirty and added to AssignmentParams like any other string.
	''' </summary>
	Private m_SeriesName As String
	''' <value>
	''' System.String(30)
	''' SQL: varchar(30)
	''' ADO.NET: SqlDbType.VarChar
	''' </value>
	''' <returns>
	''' Value stored in the field SeriesName of the currently affected <see cref="CPendingCheque"/> record as System.String(30).
	''' </returns>
	Public Property SeriesName() As String
		Get
			If Not Me.IsAffected Then
				Return m_SeriesName
			Else
				Throw New NoCurrentCPendingChequeException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_SeriesName") Then Throw New ExpressionFoundException("SeriesName")
				m_SeriesName = Value
				DirtyFields("SeriesName") = "SeriesName"
				Me.AssignmentParams("@param_SeriesName") = Value
			Else
				Throw New NoCurrentCPendingChequeException
			End If
		End Set
	End Property

	Private m_TransNo As String
	''' <value>
	''' System.String(30)
	''' SQL: varchar(30)
	''' ADO.NET: SqlDbType.VarChar
	''' </value>
	''' <returns>
	''' Value stored in the field TransNo of the currently affected <see cref="CPendingCheque"/> record as System.String(30).
	''' </returns>
	Public Property TransNo() As String
		Get
			If Not Me.IsAffected Then
				Return m_TransNo
			Else
				Throw New NoCurrentCPendingChequeException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_TransNo") Then Throw New ExpressionFoundException("TransNo")
				m_TransNo = Value
				DirtyFields("TransNo") = "TransNo"
				Me.AssignmentParams("@param_TransNo") = Value
			Else
				Throw New NoCurrentCPendingChequeException
			End If
		End Set
	End Property

	Private m_CustomerCode As Integer
	''' <value>
	''' System.Int32
	''' SQL: int
	''' ADO.NET: SqlDbType.Int
	''' </value>
	''' <returns>
	''' Value stored in the field CustomerCode of the currently affected <see cref="CPendingCheque"/> record as Int32.
	''' </returns>
	Public Property CustomerCode() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_CustomerCode
			Else
				Throw New NoCurrentCPendingChequeException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_CustomerCode") Then Throw New ExpressionFoundException("CustomerCode")
				m_CustomerCode = Value
				DirtyFields("CustomerCode") = "CustomerCode"
				Me.AssignmentParams("@param_CustomerCode") = Value
			Else
				Throw New NoCurrentCPendingChequeException
			End If
		End Set
	End Property

	Private m_ChequeNumber As String
	''' <value>
	''' System.String(50)
	''' SQL: varchar(50)
	''' ADO.NET: SqlDbType.VarChar
	''' </value>
	''' <returns>
	''' Value stored in the field ChequeNumber of the currently affected <see cref="CPendingCheque"/> record as System.String(50).
	''' </returns>
	Public Property ChequeNumber() As String
		Get
			If Not Me.IsAffected Then
				Return m_ChequeNumber
			Else
				Throw New NoCurrentCPendingChequeException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_ChequeNumber") Then Throw New ExpressionFoundException("ChequeNumber")
				m_ChequeNumber = Value
				DirtyFields("ChequeNumber") = "ChequeNumber"
				Me.AssignmentParams("@param_ChequeNumber") = Value
			Else
				Throw New NoCurrentCPendingChequeException
			End If
		End Set
	End Property

	''' <summary>
	''' Until a record is loaded or a value is assigned, this member holds DateTime.MinValue, the
	''' default for a DateTime.
	''' </summary>
	Private m_ChequeDate As System.DateTime
	''' <value>
	''' System.DateTime
	''' SQL: datetime
	''' ADO.NET: SqlDbType.DateTime
	''' </value>
	''' <returns>
	''' Value stored in the field ChequeDate of the currently affected <see cref="CPendingCheque"/> record as System.DateTime.
	''' </returns>
	Public Property ChequeDate() As System.DateTime
		Get
			If Not Me.IsAffected Then
				Return m_ChequeDate
			Else
				Throw New NoCurrentCPendingChequeException
			End If
		End Get
		Set(ByVal Value As System.DateTime)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_ChequeDate") Then Throw New ExpressionFoundException("ChequeDate")
				m_ChequeDate = Value
				DirtyFields("ChequeDate") = "ChequeDate"
				Me.AssignmentParams("@param_ChequeDate") = Value
			Else
				Throw New NoCurrentCPendingChequeException
			End If
		End Set
	End Property

	Private m_IssuingBankcode As String
	''' <value>
	''' System.String(50)
	''' SQL: varchar(50)
	''' ADO.NET: SqlDbType.VarChar
	''' </value>
	''' <returns>
	''' Value stored in the field IssuingBankcode of the currently affected <see cref="CPendingCheque"/> record as System.String(50).
	''' </returns>
	Public Property IssuingBankcode() As String
		Get
			If Not Me.IsAffected Then
				Return m_IssuingBankcode
			Else
				Throw New NoCurrentCPendingChequeException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_IssuingBankcode") Then Throw New ExpressionFoundException("IssuingBankcode")
				m_IssuingBankcode = Value
				DirtyFields("IssuingBankcode") = "IssuingBankcode"
				Me.AssignmentParams("@param_IssuingBankcode") = Value
			Else
				Throw New NoCurrentCPendingChequeException
			End If
		End Set
	End Property

	Private m_IssuingBankPinCode As String
	''' <value>
	''' System.String(7)
	''' SQL: varchar(7)
	''' ADO.NET: SqlDbType.VarChar
	''' </value>
	''' <returns>
	''' Value stored in the field IssuingBankPinCode of the currently affected <see cref="CPendingCheque"/> record as System.String(7).
	''' </returns>
	Public Property IssuingBankPinCode() As String
		Get
			If Not Me.IsAffected Then
				Return m_IssuingBankPinCode
			Else
				Throw New NoCurrentCPendingChequeException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_IssuingBankPinCode") Then Throw New ExpressionFoundException("IssuingBankPinCode")
				m_IssuingBankPinCode = Value
				DirtyFields("IssuingBankPinCode") = "IssuingBankPinCode"
				Me.AssignmentParams("@param_IssuingBankPinCode") = Value
			Else
				Throw New NoCurrentCPendingChequeException
			End If
		End Set
	End Property

	Private m_IssuingBankStation As String
	''' <value>
	''' System.String(50)
	''' SQL: varchar(50)
	''' ADO.NET: SqlDbType.VarChar
	''' </value>
	''' <returns>
	''' Value stored in the field IssuingBankStation of the currently affected <see cref="CPendingCheque"/> record as System.String(50).
	''' </returns>
	Public Property IssuingBankStation() As String
		Get
			If Not Me.IsAffected Then
				Return m_IssuingBankStation
			Else
				Throw New NoCurrentCPendingChequeException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_IssuingBankStation") Then Throw New ExpressionFoundException("IssuingBankStation")
				m_IssuingBankStation = Value
				DirtyFields("IssuingBankStation") = "IssuingBankStation"
				Me.AssignmentParams("@param_IssuingBankStation") = Value
			Else
				Throw New NoCurrentCPendingChequeException
			End If
		End Set
	End Property

	Private m_CollectingBank As String
	''' <value>
	''' System.String(50)
	''' SQL: varchar(50)
	''' ADO.NET: SqlDbType.VarChar
	''' </value>
	''' <returns>
	''' Value stored in the field CollectingBank of the currently affected <see cref="CPendingCheque"/> record as System.String(50).
	''' </returns>
	Public Property CollectingBank() As String
		Get
			If Not Me.IsAffected Then
				Return m_CollectingBank
			Else
				Throw New NoCurrentCPendingChequeException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_CollectingBank") Then Throw New ExpressionFoundException("CollectingBank")
				m_CollectingBank = Value
				DirtyFields("CollectingBank") = "CollectingBank"
				Me.AssignmentParams("@param_CollectingBank") = Value
			Else
				Throw New NoCurrentCPendingChequeException
			End If
		End Set
	End Property

	Private m_ChequePresentedDate As System.DateTime
	''' <value>
	''' System.DateTime
	''' SQL: datetime
	''' ADO.NET: SqlDbType.DateTime
	''' </value>
	''' <returns>
	''' Value stored in the field ChequePresentedDate of the currently affected <see cref="CPendingCheque"/> record as System.DateTime.
	''' </returns>
	Public Property ChequePresentedDate() As System.DateTime
		Get
			If Not Me.IsAffected Then
				Return m_ChequePresentedDate
			Else
				Throw New NoCurrentCPendingChequeException
			End If
		End Get
		Set(ByVal Value As System.DateTime)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_ChequePresentedDate") Then Throw New ExpressionFoundException("ChequePresentedDate")
				m_ChequePresentedDate = Value
				DirtyFields("ChequePresentedDate") = "ChequePresentedDate"
				Me.AssignmentParams("@param_ChequePresentedDate") = Value
			Else
				Throw New NoCurrentCPendingChequeException
			End If
		End Set
	End Property

	''' <summary>
	''' SQL float and Double are both 64-bit binary floating point, so amounts round-trip unchanged.
	''' Decimal fractions such as 0.10 are held as the nearest binary value.
	''' </summary>
	Private m_ChequeAmount As Double
	''' <value>
	''' System.Double
	''' SQL: float
	''' ADO.NET: SqlDbType.Float
	''' </value>
	''' <returns>
	''' Value stored in the field ChequeAmount of the currently affected <see cref="CPendingCheque"/> record as System.Double.
	''' </returns>
	Public Property ChequeAmount() As Double
		Get
			If Not Me.IsAffected Then
				Return m_ChequeAmount
			Else
				Throw New NoCurrentCPendingChequeException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_ChequeAmount") Then Throw New ExpressionFoundException("ChequeAmount")
				m_ChequeAmount = Value
				DirtyFields("ChequeAmount") = "ChequeAmount"
				Me.AssignmentParams("@param_ChequeAmount") = Value
			Else
				Throw New NoCurrentCPendingChequeException
			End If
		End Set
	End Property

	Private m_CollectingBankCode As String
	''' <value>
	''' System.String(20)
	''' SQL: varchar(20)
	''' ADO.NET: SqlDbType.VarChar
	''' </value>
	''' <returns>
	''' Value stored in the field CollectingBankCode of the currently affected <see cref="CPendingCheque"/> record as System.String(20).
	''' </returns>
	Public Property CollectingBankCode() As String
		Get
			If Not Me.IsAffected Then
				Return m_CollectingBankCode
			Else
				Throw New NoCurrentCPendingChequeException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_CollectingBankCode") Then Throw New ExpressionFoundException("CollectingBankCode")
				m_CollectingBankCode = Value
				DirtyFields("CollectingBankCode") = "CollectingBankCode"
				Me.AssignmentParams("@param_CollectingBankCode") = Value
			Else
				Throw New NoCurrentCPendingChequeException
			End If
		End Set
	End Property

	Private m_IssuingBank As String
	''' <value>
	''' System.String(50)
	''' SQL: varchar(50)
	''' ADO.NET: SqlDbType.VarChar
	''' </value>
	''' <returns>
	''' Value stored in the field IssuingBank of the currently affected <see cref="CPendingCheque"/> record as System.String(50).
	''' </returns>
	Public Property IssuingBank() As String
		Get
			If Not Me.IsAffected Then
				Return m_IssuingBank
			Else
				Throw New NoCurrentCPendingChequeException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_IssuingBank") Then Throw New ExpressionFoundException("IssuingBank")
				m_IssuingBank = Value
				DirtyFields("IssuingBank") = "IssuingBank"
				Me.AssignmentParams("@param_IssuingBank") = Value
			Else
				Throw New NoCurrentCPendingChequeException
			End If
		End Set
	End Property

	Private m_CollectionSManCode As Integer
	''' <value>
	''' System.Int32
	''' SQL: int
	''' ADO.NET: SqlDbType.Int
	''' </value>
	''' <returns>
	''' Value stored in the field CollectionSManCode of the currently affected <see cref="CPendingCheque"/> record as Int32.
	''' </returns>
	Public Property CollectionSManCode() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_CollectionSManCode
			Else
				Throw New NoCurrentCPendingChequeException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_CollectionSManCode") Then Throw New ExpressionFoundException("CollectionSManCode")
				m_CollectionSManCode = Value
				DirtyFields("CollectionSManCode") = "CollectionSManCode"
				Me.AssignmentParams("@param_CollectionSManCode") = Value
			Else
				Throw New NoCurrentCPendingChequeException
			End If
		End Set
	End Property

#End Region

	''' <summary>
	''' Instantiates a <see cref="GenericCPendingCheque"/> object that encapsulates a
	''' connection to the data source.
	''' </summary>
	''' <param name="Connection">Specifies the connection that is to be
	''' associated with this object.</param>
	''' <param name="Transaction">Specifies the transaction in unison with
	''' which operations of this object are to be performed.</param>
	''' <remarks>
	''' The scope of this object is limited to the table <c>CPendingCheques</c>.
	''' </remarks>
	Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
		' Table is assigned only after MyBase.New returns, so it is still unset while the base
		' constructor runs.
		MyBase.New(Connection, Transaction)
		Table = "CPendingCheques"
	End Sub

	''' <summary>
	''' Instantiates a <see cref="GenericCPendingCheque"/> object that encapsulates
	''' a scope within which affected records are identified.
	''' </summary>
	''' <param name="Condition">Specifies the condition by which the scope of this object is
	''' limited. This must be a valid SQL WHERE clause excluding the keyword WHERE.</param>
	''' <param name="Connection">Specifies the connection that is to be
	''' associated with this object.</param>
	''' <param name="Transaction">Specifies the transaction in unison with
	''' which operations of this object are to be performed.</param>
	''' <param name="IsLockRequired">Specifies whether a lock is required.</param>
	''' <remarks>
	''' The scope of this object is limited to the table <c>CPendingCheques</c> and the
	''' specified <em>Condition</em>.
	''' </remarks>
	Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		' Condition is passed on unchanged, so it must already be the body of a WHERE clause, for
		' example "ReceiptNumber = 5". Table is set after the base constructor here too.
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Table = "CPendingCheques"
	End Sub

	''' <summary>
	''' Copies the current row of Reader straight into the field members without going through the
	''' setters. Loading therefore marks no field dirty, adds no assignment parameters and is not
	''' blocked by IsAffected. Reader must be positioned on a row, and its result set must contain
	''' every column named below.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
		' GetOrdinal fails when a column is missing from the result set. Any exception raised
		' while reading is passed on to the caller, and members read before the failure keep their
		' new values.
		Try
			' Set the value of every field property to its corresponding field member
			If Not Reader.IsDBNull(Reader.GetOrdinal("ReceiptNumber")) Then _
				m_ReceiptNumber = CType(Reader.GetValue(Reader.GetOrdinal("ReceiptNumber")), Integer)

			' A NULL column leaves its member unchanged, so the member keeps its earlier value. On
			' a fresh object that is the type default (0, Nothing or DateTime.MinValue). When the
			' object is reused, it is the value from the previous row.
			If Not Reader.IsDBNull(Reader.GetOrdinal("ReceiptDate")) Then _
				m_ReceiptDate = CType(Reader.GetValue(Reader.GetOrdinal("ReceiptDate")), System.DateTime)

			' CType to Byte succeeds for a tinyint column because GetValue returns a boxed Byte
			' for it.
			If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then _
				m_SeriesTransId = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")), Byte)

			If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then _
				m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)

			If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then _
				m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)

			If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then _
				m_CustomerCode = CType(Reader.GetValue(Reader.GetOrdinal("CustomerCode")), Integer)

			If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeNumber")) Then _
				m_ChequeNumber = CType(Reader.GetValue(Reader.GetOrdinal("ChequeNumber")), String)

			If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeDate")) Then _
				m_ChequeDate = CType(Reader.GetValue(Reader.GetOrdinal("ChequeDate")), System.DateTime)

			If Not Reader.IsDBNull(Reader.GetOrdinal("IssuingBankcode")) Then _
				m_IssuingBankcode = CType(Reader.GetValue(Reader.GetOrdinal("IssuingBankcode")), String)

			If Not Reader.IsDBNull(Reader.GetOrdinal("IssuingBankPinCode")) Then _
				m_IssuingBankPinCode = CType(Reader.GetValue(Reader.GetOrdinal("IssuingBankPinCode")), String)

			If Not Reader.IsDBNull(Reader.GetOrdinal("IssuingBankStation")) Then _
				m_IssuingBankStation = CType(Reader.GetValue(Reader.GetOrdinal("IssuingBankStation")), String)

			If Not Reader.IsDBNull(Reader.GetOrdinal("CollectingBank")) Then _
				m_CollectingBank = CType(Reader.GetValue(Reader.GetOrdinal("CollectingBank")), String)

			If Not Reader.IsDBNull(Reader.GetOrdinal("ChequePresentedDate")) Then _
				m_ChequePresentedDate = CType(Reader.GetValue(Reader.GetOrdinal("ChequePresentedDate")), System.DateTime)

			' With a float column GetValue returns a Double, so this cast does not convert the
			' value.
			If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeAmount")) Then _
				m_ChequeAmount = CType(Reader.GetValue(Reader.GetOrdinal("ChequeAmount")), Double)

			If Not Reader.IsDBNull(Reader.GetOrdinal("CollectingBankCode")) Then _
				m_CollectingBankCode = CType(Reader.GetValue(Reader.GetOrdinal("CollectingBankCode")), String)

			If Not Reader.IsDBNull(Reader.GetOrdinal("IssuingBank")) Then _
				m_IssuingBank = CType(Reader.GetValue(Reader.GetOrdinal("IssuingBank")), String)

			If Not Reader.IsDBNull(Reader.GetOrdinal("CollectionSManCode")) Then _
				m_CollectionSManCode = CType(Reader.GetValue(Reader.GetOrdinal("CollectionSManCode")), Integer)

		Catch ex As Exception
			Throw ex
		End Try
	End Sub

End Class
