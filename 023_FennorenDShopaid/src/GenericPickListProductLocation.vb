''' <summary>
''' Wraps one row of the PickListProductLocation table as five integer properties on top of
''' GenericWrapper. GenericWrapper supplies the shared state these members use: IsAffected,
''' ExpressionParams, DirtyFields, AssignmentParams and Table. Rows come in through
''' SetFieldValuesToFieldMembers, which copies reader columns straight into the backing fields. The
''' public setters change a field and also record it as changed, so later base-class work can see
''' which columns were assigned and with what values. Every get and set is refused while IsAffected
''' is true, so values can be read or changed only while it is false.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericPickListProductLocation
	Inherits GenericWrapper

	Private m_MasterMode As Integer
	Private m_Code As Integer
	Private m_LocationId As Integer
	Private m_RackCode As Integer
	Private m_AutoOrder As Integer


	''' <summary>
	''' Reading or writing any property while IsAffected is true throws
	''' NoCurrentPickListProductLocationException without touching the field. Before any row is
	''' loaded or assigned, the getter returns 0, the Integer default.
	''' </summary>
	Public Property MasterMode() As Integer
		Get
			If Not IsAffected Then
				Return m_MasterMode
			Else
				Throw New NoCurrentPickListProductLocationException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				' The expression check runs before anything is stored. A value refused because
				' "@param_MasterMode" is already in ExpressionParams leaves the field, DirtyFields
				' and AssignmentParams unchanged.
				If ExpressionParams.ContainsKey("@param_MasterMode") Then _
					Throw New ExpressionFoundException("MasterMode")
				m_MasterMode = Value
				' Both collections are keyed by name, so repeated sets keep one entry: setting 5
				' then 7 leaves "MasterMode" once in DirtyFields and 7 under "@param_MasterMode".
				DirtyFields("MasterMode") = "MasterMode"
				AssignmentParams("@param_MasterMode") = Value
			Else
				Throw New NoCurrentPickListProductLocationException
			End If
		End Set
	End Property

	Public Property Code() As Integer
		Get
			If Not IsAffected Then
				Return m_Code
			Else
				Throw New NoCurrentPickListProductLocationException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Code") Then _
					Throw New ExpressionFoundException("Code")
				m_Code = Value
				DirtyFields("Code") = "Code"
				AssignmentParams("@param_Code") = Value
			Else
				Throw New NoCurrentPickListProductLocationException
			End If
		End Set
	End Property

	Public Property LocationId() As Integer
		Get
			If Not IsAffected Then
				Return m_LocationId
			Else
				Throw New NoCurrentPickListProductLocationException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_LocationId") Then _
					Throw New ExpressionFoundException("LocationId")
				m_LocationId = Value
				DirtyFields("LocationId") = "LocationId"
				AssignmentParams("@param_LocationId") = Value
			Else
				Throw New NoCurrentPickListProductLocationException
			End If
		End Set
	End Property

	Public Property RackCode() As Integer
		Get
			If Not IsAffected Then
				Return m_RackCode
			Else
				Throw New NoCurrentPickListProductLocationException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_RackCode") Then _
					Throw New ExpressionFoundException("RackCode")
				m_RackCode = Value
				DirtyFields("RackCode") = "RackCode"
				AssignmentParams("@param_RackCode") = Value
			Else
				Throw New NoCurrentPickListProductLocationException
			End If
		End Set
	End Property

	Public Property AutoOrder() As Integer
		Get
			If Not IsAffected Then
				Return m_AutoOrder
			Else
				Throw New NoCurrentPickListProductLocationException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_AutoOrder") Then _
					Throw New ExpressionFoundException("AutoOrder")
				m_AutoOrder = Value
				DirtyFields("AutoOrder") = "AutoOrder"
				AssignmentParams("@param_AutoOrder") = Value
			Else
				Throw New NoCurrentPickListProductLocationException
			End If
		End Set
	End Property

	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		' Table is assigned only after the base constructor has returned, so anything that
		' constructor does runs before Table holds this name.
		Me.Table = "PickListProductLocation"
	End Sub

	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Me.Table = "PickListProductLocation"
	End Sub

	''' <summary>
	''' Copies the current reader row into the backing fields, one column at a time in declared
	''' order. A column holding DBNull is skipped, and its field keeps whatever it held before, or 0
	''' if it was never set. This bypasses the property setters, so loading marks nothing dirty and
	''' adds no assignment parameters.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			' GetOrdinal throws IndexOutOfRangeException when the reader has no column of that
			' name. Fields set by earlier lines stay overwritten when a later line fails.
			If Not Reader.IsDBNull(Reader.GetOrdinal("MasterMode")) Then m_MasterMode = CType(Reader.GetValue(Reader.GetOrdinal("MasterMode")), Integer)
			If Not Reader.IsDBNull(Reader.GetOrdinal("Code")) Then m_Code = CType(Reader.GetValue(Reader.GetOrdinal("Code")), Integer)
			If Not Reader.IsDBNull(Reader.GetOrdinal("LocationId")) Then m_LocationId = CType(Reader.GetValue(Reader.GetOrdinal("LocationId")), Integer)
			If Not Reader.IsDBNull(Reader.GetOrdinal("RackCode")) Then m_RackCode = CType(Reader.GetValue(Reader.GetOrdinal("RackCode")), Integer)
			If Not Reader.IsDBNull(Reader.GetOrdinal("AutoOrder")) Then m_AutoOrder = CType(Reader.GetValue(Reader.GetOrdinal("AutoOrder")), Integer)
		Catch ex As System.IndexOutOfRangeException
			Reader.Close()
			Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Me.Table)
		Catch ex As Exception
			Reader.Close()
			Throw ex
		End Try
	End Sub
End Class
