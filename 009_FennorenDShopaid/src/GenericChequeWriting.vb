<Serializable()>
Public MustInherit Class GenericChequeWriting
	Inherits GenericWrapper

	Private m_Id As Int32
	Private m_BankCode As Int32
	Private m_ChequeBookID As Int32
	Private m_ChequeNo As Int32
	Private m_ChequeDate As DateTime
	Private m_ChequeAmount As Double
	Private m_ChequeType As Int32
	Private m_PartyType As Int32
	Private m_PartyCode As String
	Private m_PartyName As String
	Private m_TransNo As String
	Private m_TransDate As DateTime
	Private m_SeriesTransId As Int32
	Private m_Status As Byte
	Private m_CancelledDate As DateTime
	Private m_CancelledUser As String
	Private m_ChequeMode As Int32
	Private m_Remarks As String
	Private m_PrintCount As Int32

	''' <summary>
	''' Every property in this class has the same shape: the getter returns the backing field, and
	''' the setter updates the field, the dirty-field entry and the staged parameter together, so
	''' all three stay in step for that column.
	''' </summary>
	Public Property Id() As Int32
		Get
			' While IsAffected is true, neither reading nor writing is allowed, and the exception
			' is raised instead of returning m_Id.
			If Not IsAffected Then
				Return m_Id
			Else
				Throw New NoCurrentChequeWritingException()
			End If
		End Get
		Set(ByVal value As Int32)
			If Not IsAffected Then
				' A column already bound to an expression in ExpressionParams cannot also take a
				' plain value, because both would use the key "@param_Id". The check runs before
				' any state changes, so a rejected assignment leaves m_Id, DirtyFields and
				' AssignmentParams untouched.
				If ExpressionParams.ContainsKey("@param_Id") Then
					Throw New ExpressionFoundException("Id")
				Else
					m_Id = value
					' DirtyFields maps the column name to itself, so assigning Id twice keeps a
					' single entry, and the Item setter on AssignmentParams replaces the earlier
					' staged value. After Id = 5 then Id = 7, m_Id is 7 and "@param_Id" holds 7.
					DirtyFields.Item("Id") = "Id"
					Me.AssignmentParams.Item("@param_Id") = value
				End If
			Else
				Throw New NoCurrentChequeWritingException()
			End If
		End Set
	End Property
	Public Property BankCode() As Int32
		Get
			If Not IsAffected Then
				Return m_BankCode
			Else
				Throw New NoCurrentChequeWritingException()
			End If
		End Get
		Set(ByVal value As Int32)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_BankCode") Then
					Throw New ExpressionFoundException("BankCode")
				Else
					m_BankCode = value
					DirtyFields.Item("BankCode") = "BankCode"
					Me.AssignmentParams.Item("@param_BankCode") = value
				End If
			Else
				Throw New NoCurrentChequeWritingException()
			End If
		End Set
	End Property
	Public Property ChequeBookID() As Int32
		Get
			If Not IsAffected Then
				Return m_ChequeBookID
			Else
				Throw New NoCurrentChequeWritingException()
			End If
		End Get
		Set(ByVal value As Int32)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ChequeBookID") Then
					Throw New ExpressionFoundException("ChequeBookID")
				Else
					m_ChequeBookID = value
					DirtyFields.Item("ChequeBookID") = "ChequeBookID"
					Me.AssignmentParams.Item("@param_ChequeBookID") = value
				End If
			Else
				Throw New NoCurrentChequeWritingException()
			End If
		End Set
	End Property
	Public Property ChequeNo() As Int32
		Get
			If Not IsAffected Then
				Return m_ChequeNo
			Else
				Throw New NoCurrentChequeWritingException()
			End If
		End Get
		Set(ByVal value As Int32)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ChequeNo") Then
					Throw New ExpressionFoundException("ChequeNo")
				Else
					m_ChequeNo = value
					DirtyFields.Item("ChequeNo") = "ChequeNo"
					Me.AssignmentParams.Item("@param_ChequeNo") = value
				End If
			Else
				Throw New NoCurrentChequeWritingException()
			End If
		End Set
	End Property
	''' <summary>
	''' When the ChequeDate column is NULL at load time, m_ChequeDate keeps whatever it held before,
	''' which is DateTime.MinValue on a fresh instance. This getter therefore cannot tell a NULL
	''' column from an unset one.
	''' </summary>
	Public Property ChequeDate() As DateTime
		Get
			If Not IsAffected Then
				Return m_ChequeDate
			Else
				Throw New NoCurrentChequeWritingException()
			End If
		End Get
		Set(ByVal value As DateTime)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ChequeDate") Then
					Throw New ExpressionFoundException("ChequeDate")
				Else
					m_ChequeDate = value
					DirtyFields.Item("ChequeDate") = "ChequeDate"
					Me.AssignmentParams.Item("@param_ChequeDate") = value
				End If
			Else
				Throw New NoCurrentChequeWritingException()
			End If
		End Set
	End Property
	''' <summary>
	''' The value is stored as Double, and SetFieldValuesToFieldMembers converts the column with
	''' CType, so a decimal column value such as 1250.75 arrives as the nearest Double.
	''' </summary>
	Public Property ChequeAmount() As Double
		Get
			If Not IsAffected Then
				Return m_ChequeAmount
			Else
				Throw New NoCurrentChequeWritingException()
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ChequeAmount") Then
					Throw New ExpressionFoundException("ChequeAmount")
				Else
					m_ChequeAmount = value
					DirtyFields.Item("ChequeAmount") = "ChequeAmount"
					Me.AssignmentParams.Item("@param_ChequeAmount") = value
				End If
			Else
				Throw New NoCurrentChequeWritingException()
			End If
		End Set
	End Property
	Public Property ChequeType() As Int32
		Get
			If Not IsAffected Then
				Return m_ChequeType
			Else
				Throw New NoCurrentChequeWritingException()
			End If
		End Get
		Set(ByVal value As Int32)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ChequeType") Then
					Throw New ExpressionFoundException("ChequeType")
				Else
					m_ChequeType = value
					DirtyFields.Item("ChequeType") = "ChequeType"
					Me.AssignmentParams.Item("@param_ChequeType") = value
				End If
			Else
				Throw New NoCurrentChequeWritingException()
			End If
		End Set
	End Property
	Public Property PartyType() As Int32
		Get
			If Not IsAffected Then
				Return m_PartyType
			Else
				Throw New NoCurrentChequeWritingException()
			End If
		End Get
		Set(ByVal value As Int32)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_PartyType") Then
					Throw New ExpressionFoundException("PartyType")
				Else
					m_PartyType = value
					DirtyFields.Item("PartyType") = "PartyType"
					Me.AssignmentParams.Item("@param_PartyType") = value
				End If
			Else
				Throw New NoCurrentChequeWritingException()
			End If
		End Set
	End Property
	''' <summary>
	''' The string properties can return Nothing, both on a fresh instance and after loading a row
	''' whose column is NULL, so callers must not assume an empty string.
	''' </summary>
	Public Property PartyCode() As String
		Get
			If Not IsAffected Then
				Return m_PartyCode
			Else
				Throw New NoCurrentChequeWritingException()
			End If
		End Get
		Set(ByVal value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_PartyCode") Then
					Throw New ExpressionFoundException("PartyCode")
				Else
					m_PartyCode = value
					DirtyFields.Item("PartyCode") = "PartyCode"
					Me.AssignmentParams.Item("@param_PartyCode") = value
				End If
			Else
				Throw New NoCurrentChequeWritingException()
			End If
		End Set
	End Property
	Public Property PartyName() As String
		Get
			If Not IsAffected Then
				Return m_PartyName
			Else
				Throw New NoCurrentChequeWritingException()
			End If
		End Get
		Set(ByVal value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_PartyName") Then
					Throw New ExpressionFoundException("PartyName")
				Else
					m_PartyName = value
					DirtyFields.Item("PartyName") = "PartyName"
					Me.AssignmentParams.Item("@param_PartyName") = value
				End If
			Else
				Throw New NoCurrentChequeWritingException()
			End If
		End Set
	End Property
	Public Property TransNo() As String
		Get
			If Not IsAffected Then
				Return m_TransNo
			Else
				Throw New NoCurrentChequeWritingException()
			End If
		End Get
		Set(ByVal value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_TransNo") Then
					Throw New ExpressionFoundException("TransNo")
				Else
					m_TransNo = value
					DirtyFields.Item("TransNo") = "TransNo"
					Me.AssignmentParams.Item("@param_TransNo") = value
				End If
			Else
				Throw New NoCurrentChequeWritingException()
			End If
		End Set
	End Property
	Public Property TransDate() As DateTime
		Get
			If Not IsAffected Then
				Return m_TransDate
			Else
				Throw New NoCurrentChequeWritingException()
			End If
		End Get
		Set(ByVal value As DateTime)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_TransDate") Then
					Throw New ExpressionFoundException("TransDate")
				Else
					m_TransDate = value
					DirtyFields.Item("TransDate") = "TransDate"
					Me.AssignmentParams.Item("@param_TransDate") = value
				End If
			Else
				Throw New NoCurrentChequeWritingException()
			End If
		End Set
	End Property
	Public Property SeriesTransId() As Int32
		Get
			If Not IsAffected Then
				Return m_SeriesTransId
			Else
				Throw New NoCurrentChequeWritingException()
			End If
		End Get
		Set(ByVal value As Int32)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_SeriesTransId") Then
					Throw New ExpressionFoundException("SeriesTransId")
				Else
					m_SeriesTransId = value
					DirtyFields.Item("SeriesTransId") = "SeriesTransId"
					Me.AssignmentParams.Item("@param_SeriesTransId") = value
				End If
			Else
				Throw New NoCurrentChequeWritingException()
			End If
		End Set
	End Property
	''' <summary>
	''' Status is a Byte, so only 0 through 255 fit. A caller holding an Int32 must convert before
	''' assigning, and a larger value fails in that conversion rather than here.
	''' </summary>
	Public Property Status() As Byte
		Get
			If Not IsAffected Then
				Return m_Status
			Else
				Throw New NoCurrentChequeWritingException()
			End If
		End Get
		Set(ByVal value As Byte)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Status") Then
					Throw New ExpressionFoundException("Status")
				Else
					m_Status = value
					DirtyFields.Item("Status") = "Status"
					Me.AssignmentParams.Item("@param_Status") = value
				End If
			Else
				Throw New NoCurrentChequeWritingException()
			End If
		End Set
	End Property
	''' <summary>
	''' CancelledDate and CancelledUser are independent properties, and nothing here sets one when
	''' the other changes, so callers must assign both.
	''' </summary>
	Public Property CancelledDate() As DateTime
		Get
			If Not IsAffected Then
				Return m_CancelledDate
			Else
				Throw New NoCurrentChequeWritingException()
			End If
		End Get
		Set(ByVal value As DateTime)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_CancelledDate") Then
					Throw New ExpressionFoundException("CancelledDate")
				Else
					m_CancelledDate = value
					DirtyFields.Item("CancelledDate") = "CancelledDate"
					Me.AssignmentParams.Item("@param_CancelledDate") = value
				End If
			Else
				Throw New NoCurrentChequeWritingException()
			End If
		End Set
	End Property
	Public Property CancelledUser() As String
		Get
			If Not IsAffected Then
				Return m_CancelledUser
			Else
				Throw New NoCurrentChequeWritingException()
			End If
		End Get
		Set(ByVal value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_CancelledUser") Then
					Throw New ExpressionFoundException("CancelledUser")
				Else
					m_CancelledUser = value
					DirtyFields.Item("CancelledUser") = "CancelledUser"
					Me.AssignmentParams.Item("@param_CancelledUser") = value
				End If
			Else
				Throw New NoCurrentChequeWritingException()
			End If
		End Set
	End Property
	Public Property ChequeMode() As Int32
		Get
			If Not IsAffected Then
				Return m_ChequeMode
			Else
				Throw New NoCurrentChequeWritingException()
			End If
		End Get
		Set(ByVal value As Int32)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ChequeMode") Then
					Throw New ExpressionFoundException("ChequeMode")
				Else
					m_ChequeMode = value
					DirtyFields.Item("ChequeMode") = "ChequeMode"
					Me.AssignmentParams.Item("@param_ChequeMode") = value
				End If
			Else
				Throw New NoCurrentChequeWritingException()
			End If
		End Set
	End Property
	Public Property Remarks() As String
		Get
			If Not IsAffected Then
				Return m_Remarks
			Else
				Throw New NoCurrentChequeWritingException()
			End If
		End Get
		Set(ByVal value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Remarks") Then
					Throw New ExpressionFoundException("Remarks")
				Else
					m_Remarks = value
					DirtyFields.Item("Remarks") = "Remarks"
					Me.AssignmentParams.Item("@param_Remarks") = value
				End If
			Else
				Throw New NoCurrentChequeWritingException()
			End If
		End Set
	End Property
	''' <summary>
	''' PrintCount changes only through this setter, since the class has no increment helper. A
	''' caller must read the value, add one and assign it back, which marks the column dirty like
	''' any other change.
	''' </summary>
	Public Property PrintCount() As Int32
		Get
			If Not IsAffected Then
				Return m_PrintCount
			Else
				Throw New NoCurrentChequeWritingException()
			End If
		End Get
		Set(ByVal value As Int32)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_PrintCount") Then
					Throw New ExpressionFoundException("PrintCount")
				Else
					m_PrintCount = value
					DirtyFields.Item("PrintCount") = "PrintCount"
					Me.AssignmentParams.Item("@param_PrintCount") = value
				End If
			Else
				Throw New NoCurrentChequeWritingException()
			End If
		End Set
	End Property


	'------------------------- Constructors And Destructors ------------------------- 
	
	Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
		' VB requires MyBase.New to be the first statement, so Table is assigned afterwards, and
		' every instance ends up with Table set to "ChequeWriting" whichever constructor is used.
		MyBase.New(Connection, Transaction)
		Me.Table = "ChequeWriting"
	End Sub
	''' <summary>
	''' Condition, Transaction and IsLockRequired go straight to the base constructor, and this
	''' class adds only the table name. When omitted, Transaction defaults to Nothing and
	''' IsLockRequired to False.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Me.Table = "ChequeWriting"
	End Sub

	'------------------------- Read Methods ------------------------- 
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
		' Fills every m_ field from the reader's current row, column by column from Id through
		' PrintCount. Each column is located by name with GetOrdinal, so the reader must expose
		' all nineteen columns. A missing column throws and leaves the fields assigned before it
		' already changed.
		Try
			' NULL columns are skipped rather than written, so the field keeps its prior value.
			' None of these assignments go through the property setters, so IsAffected,
			' ExpressionParams and DirtyFields are not consulted.
			If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then m_Id = CType(Reader.GetValue(Reader.GetOrdinal("Id")), Int32)
			If Not Reader.IsDBNull(Reader.GetOrdinal("BankCode")) Then m_BankCode = CType(Reader.GetValue(Reader.GetOrdinal("BankCode")), Int32)
			If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeBookID")) Then m_ChequeBookID = CType(Reader.GetValue(Reader.GetOrdinal("ChequeBookID")), Int32)
			If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeNo")) Then m_ChequeNo = CType(Reader.GetValue(Reader.GetOrdinal("ChequeNo")), Int32)
			If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeDate")) Then m_ChequeDate = CType(Reader.GetValue(Reader.GetOrdinal("ChequeDate")), DateTime)
			If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeAmount")) Then m_ChequeAmount = CType(Reader.GetValue(Reader.GetOrdinal("ChequeAmount")), Double)
			If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeType")) Then m_ChequeType = CType(Reader.GetValue(Reader.GetOrdinal("ChequeType")), Int32)
			If Not Reader.IsDBNull(Reader.GetOrdinal("PartyType")) Then m_PartyType = CType(Reader.GetValue(Reader.GetOrdinal("PartyType")), Int32)
			If Not Reader.IsDBNull(Reader.GetOrdinal("PartyCode")) Then m_PartyCode = CType(Reader.GetValue(Reader.GetOrdinal("PartyCode")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("PartyName")) Then m_PartyName = CType(Reader.GetValue(Reader.GetOrdinal("PartyName")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("TransDate")) Then m_TransDate = CType(Reader.GetValue(Reader.GetOrdinal("TransDate")), DateTime)
			If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then m_SeriesTransId = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")), Int32)
			' CType to Byte throws OverflowException if the stored Status is outside 0 to 255, for
			' example 300, which stops the load at this column with the earlier fields already
			' set.
			If Not Reader.IsDBNull(Reader.GetOrdinal("Status")) Then m_Status = CType(Reader.GetValue(Reader.GetOrdinal("Status")), Byte)
			If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledDate")) Then m_CancelledDate = CType(Reader.GetValue(Reader.GetOrdinal("CancelledDate")), DateTime)
			If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledUser")) Then m_CancelledUser = CType(Reader.GetValue(Reader.GetOrdinal("CancelledUser")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeMode")) Then m_ChequeMode = CType(Reader.GetValue(Reader.GetOrdinal("ChequeMode")), Int32)
			If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("PrintCount")) Then m_PrintCount = CType(Reader.GetValue(Reader.GetOrdinal("PrintCount")), Int32)
		Catch ex As Exception
			' The caught exception object is thrown again as is, so callers see the original
			' GetOrdinal, conversion or reader exception type.
			Throw ex
		End Try
	End Sub
End Class
