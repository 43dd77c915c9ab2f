''' <summary>
''' Maps one row of the PivotReportSettings table onto ten properties: one integer id, one Boolean
''' and eight strings. It uses the same GenericWrapper state as the other wrappers. IsAffected gates
''' access, and ExpressionParams blocks plain assignment to fields already bound to an expression.
''' DirtyFields and AssignmentParams collect each assigned column name and its value for the base
''' class. Data arrives from a reader through SetFieldValuesToFieldMembers and leaves through the
''' setters' recorded parameters, with Table set to this table's name. Every accessor throws
''' NoCurrentpivotreportsettingException while IsAffected is true.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericPivotReportSetting
	Inherits GenericWrapper

	''' <summary>
	''' Every field here stays at its type default (0, Nothing or False) until a load or a setter
	''' writes it.
	''' </summary>
	Private m_ReportId As Integer
	Private m_RowArea As String
	Private m_DataArea As String
	Private m_ColumnArea As String
	Private m_FilterArea As String
	Private m_ContributionFields As String
	Private m_IsDefault As Boolean
	Private m_RangeField As String
	Private m_SelectMode As String
	Private m_DefaultValue As String


	Public Property ReportId() As Integer
		Get
			If Not IsAffected Then
				Return m_ReportId
			Else
				Throw New NoCurrentpivotreportsettingException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ReportId") Then _
					Throw New ExpressionFoundException("ReportId")
				m_ReportId = Value
				DirtyFields("ReportId") = "ReportId"
				AssignmentParams("@param_ReportId") = Value
			Else
				Throw New NoCurrentpivotreportsettingException
			End If
		End Set
	End Property

	Public Property RowArea() As String
		Get
			If Not IsAffected Then
				Return m_RowArea
			Else
				Throw New NoCurrentpivotreportsettingException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				' Rejecting here, before the store, keeps the field and both change lists in step:
				' either all three change or none do.
				If ExpressionParams.ContainsKey("@param_RowArea") Then _
					Throw New ExpressionFoundException("RowArea")
				m_RowArea = Value
				DirtyFields("RowArea") = "RowArea"
				AssignmentParams("@param_RowArea") = Value
			Else
				Throw New NoCurrentpivotreportsettingException
			End If
		End Set
	End Property

	Public Property DataArea() As String
		Get
			If Not IsAffected Then
				Return m_DataArea
			Else
				Throw New NoCurrentpivotreportsettingException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_DataArea") Then _
					Throw New ExpressionFoundException("DataArea")
				m_DataArea = Value
				DirtyFields("DataArea") = "DataArea"
				AssignmentParams("@param_DataArea") = Value
			Else
				Throw New NoCurrentpivotreportsettingException
			End If
		End Set
	End Property

	Public Property ColumnArea() As String
		Get
			If Not IsAffected Then
				Return m_ColumnArea
			Else
				Throw New NoCurrentpivotreportsettingException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ColumnArea") Then _
					Throw New ExpressionFoundException("ColumnArea")
				m_ColumnArea = Value
				DirtyFields("ColumnArea") = "ColumnArea"
				AssignmentParams("@param_ColumnArea") = Value
			Else
				Throw New NoCurrentpivotreportsettingException
			End If
		End Set
	End Property

	Public Property FilterArea() As String
		Get
			If Not IsAffected Then
				Return m_FilterArea
			Else
				Throw New NoCurrentpivotreportsettingException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_FilterArea") Then _
					Throw New ExpressionFoundException("FilterArea")
				m_FilterArea = Value
				DirtyFields("FilterArea") = "FilterArea"
				AssignmentParams("@param_FilterArea") = Value
			Else
				Throw New NoCurrentpivotreportsettingException
			End If
		End Set
	End Property

	Public Property ContributionFields() As String
		Get
			If Not IsAffected Then
				Return m_ContributionFields
			Else
				Throw New NoCurrentpivotreportsettingException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ContributionFields") Then _
					Throw New ExpressionFoundException("ContributionFields")
				m_ContributionFields = Value
				DirtyFields("ContributionFields") = "ContributionFields"
				AssignmentParams("@param_ContributionFields") = Value
			Else
				Throw New NoCurrentpivotreportsettingException
			End If
		End Set
	End Property
	''' <summary>
	''' The value is placed in AssignmentParams as a Boolean, not a number, so whatever reads that
	''' parameter receives True or False.
	''' </summary>
	Public Property IsDefault() As Boolean
		Get
			If Not IsAffected Then
				Return m_IsDefault
			Else
				Throw New NoCurrentpivotreportsettingException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_IsDefault") Then _
					Throw New ExpressionFoundException("IsDefault")
				m_IsDefault = Value
				DirtyFields("IsDefault") = "IsDefault"
				AssignmentParams("@param_IsDefault") = Value
			Else
				Throw New NoCurrentpivotreportsettingException
			End If
		End Set
	End Property

	Public Property RangeField() As String
		Get
			If Not IsAffected Then
				Return m_RangeField
			Else
				Throw New NoCurrentpivotreportsettingException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_RangeField") Then _
					Throw New ExpressionFoundException("RangeField")
				m_RangeField = Value
				DirtyFields("RangeField") = "RangeField"
				AssignmentParams("@param_RangeField") = Value
			Else
				Throw New NoCurrentpivotreportsettingException
			End If
		End Set
	End Property

	Public Property SelectMode() As String
		Get
			If Not IsAffected Then
				Return m_SelectMode
			Else
				Throw New NoCurrentpivotreportsettingException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_SelectMode") Then _
					Throw New ExpressionFoundException("SelectMode")
				m_SelectMode = Value
				DirtyFields("SelectMode") = "SelectMode"
				AssignmentParams("@param_SelectMode") = Value
			Else
				Throw New NoCurrentpivotreportsettingException
			End If
		End Set
	End Property

	Public Property DefaultValue() As String
		Get
			If Not IsAffected Then
				Return m_DefaultValue
			Else
				Throw New NoCurrentpivotreportsettingException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_DefaultValue") Then _
					Throw New ExpressionFoundException("DefaultValue")
				m_DefaultValue = Value
				DirtyFields("DefaultValue") = "DefaultValue"
				AssignmentParams("@param_DefaultValue") = Value
			Else
				Throw New NoCurrentpivotreportsettingException
			End If
		End Set
	End Property

	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		' Setting Table after MyBase.New returns means the base constructor runs before this name
		' is assigned.
		Me.Table = "PivotReportSettings"
	End Sub

	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Me.Table = "PivotReportSettings"
	End Sub

	''' <summary>
	''' Loads the reader's current row into the backing fields without going through the setters.
	''' The object is therefore not marked dirty, and ExpressionParams is never consulted. A DBNull
	''' column leaves its field as it was.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			If Not Reader.IsDBNull(Reader.GetOrdinal("ReportId")) Then m_ReportId = CType(Reader.GetValue(Reader.GetOrdinal("ReportId")), Integer)
			' String columns are converted with CType, so a non-string column value is turned into
			' its string form rather than rejected.
			If Not Reader.IsDBNull(Reader.GetOrdinal("RowArea")) Then m_RowArea = CType(Reader.GetValue(Reader.GetOrdinal("RowArea")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("DataArea")) Then m_DataArea = CType(Reader.GetValue(Reader.GetOrdinal("DataArea")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("ColumnArea")) Then m_ColumnArea = CType(Reader.GetValue(Reader.GetOrdinal("ColumnArea")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("FilterArea")) Then m_FilterArea = CType(Reader.GetValue(Reader.GetOrdinal("FilterArea")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("ContributionFields")) Then m_ContributionFields = CType(Reader.GetValue(Reader.GetOrdinal("ContributionFields")), String)
			' CType from Object to Boolean follows VB conversion rules: a numeric column gives
			' False for 0 and True for any other value.
			If Not Reader.IsDBNull(Reader.GetOrdinal("IsDefault")) Then m_IsDefault = CType(Reader.GetValue(Reader.GetOrdinal("IsDefault")), Boolean)
			If Not Reader.IsDBNull(Reader.GetOrdinal("RangeField")) Then m_RangeField = CType(Reader.GetValue(Reader.GetOrdinal("RangeField")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("SelectMode")) Then m_SelectMode = CType(Reader.GetValue(Reader.GetOrdinal("SelectMode")), String)
			' If this or any earlier column fails, the fields already copied stay in place, so a
			' half-filled object is possible when an exception escapes.
			If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultValue")) Then m_DefaultValue = CType(Reader.GetValue(Reader.GetOrdinal("DefaultValue")), String)
		Catch ex As System.IndexOutOfRangeException
			Reader.Close()
			Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Me.Table)
		Catch ex As Exception
			' Any other error, such as a failed conversion, also closes the reader before it is
			' rethrown.
			Reader.Close()
			Throw ex
		End Try
	End Sub
End Class
