<Serializable()> _
Public MustInherit Class GenericPivotReportSettingCustomized
	Inherits GenericWrapper

	''' <summary>
	''' Backing fields stay at their type defaults until loaded or set: 0 for Reportid, Nothing for
	''' strings, False for IsDefault and the Date default for ModifiedDate.
	''' </summary>
	Private m_Reportid As Integer
	Private m_FormatName As String
	Private m_RowArea As String
	Private m_DataArea As String
	Private m_ColumnArea As String
	Private m_FilterArea As String
	Private m_UserName As String
	Private m_ModifiedDate As Date
	Private m_ContributionFields As String
	Private m_IsDefault As Boolean
	Private m_RangeField As String
	Private m_SelectMode As String


	Public Property Reportid() As Integer
		Get
			If Not IsAffected Then
				Return m_Reportid
			Else
				Throw New NoCurrentPivotReportsettingCustomizedException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				' ExpressionParams is checked before the store, so a refused value changes
				' nothing. Otherwise the field, DirtyFields and AssignmentParams are updated
				' together.
				If ExpressionParams.ContainsKey("@param_Reportid") Then _
					Throw New ExpressionFoundException("Reportid")
				m_Reportid = Value
				' DirtyFields is keyed by the field name, so setting a property twice leaves one
				' entry. AssignmentParams keeps only the later value: FormatName set to "A" then
				' "B" records "B".
				DirtyFields("Reportid") = "Reportid"
				AssignmentParams("@param_Reportid") = Value
			Else
				Throw New NoCurrentPivotReportsettingCustomizedException
			End If
		End Set
	End Property

	Public Property FormatName() As String
		Get
			If Not IsAffected Then
				Return m_FormatName
			Else
				Throw New NoCurrentPivotReportsettingCustomizedException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_FormatName") Then _
					Throw New ExpressionFoundException("FormatName")
				m_FormatName = Value
				DirtyFields("FormatName") = "FormatName"
				AssignmentParams("@param_FormatName") = Value
			Else
				Throw New NoCurrentPivotReportsettingCustomizedException
			End If
		End Set
	End Property

	Public Property RowArea() As String
		Get
			If Not IsAffected Then
				Return m_RowArea
			Else
				Throw New NoCurrentPivotReportsettingCustomizedException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_RowArea") Then _
					Throw New ExpressionFoundException("RowArea")
				m_RowArea = Value
				DirtyFields("RowArea") = "RowArea"
				AssignmentParams("@param_RowArea") = Value
			Else
				Throw New NoCurrentPivotReportsettingCustomizedException
			End If
		End Set
	End Property

	Public Property DataArea() As String
		Get
			If Not IsAffected Then
				Return m_DataArea
			Else
				Throw New NoCurrentPivotReportsettingCustomizedException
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
				Throw New NoCurrentPivotReportsettingCustomizedException
			End If
		End Set
	End Property

	Public Property ColumnArea() As String
		Get
			If Not IsAffected Then
				Return m_ColumnArea
			Else
				Throw New NoCurrentPivotReportsettingCustomizedException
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
				Throw New NoCurrentPivotReportsettingCustomizedException
			End If
		End Set
	End Property

	Public Property FilterArea() As String
		Get
			If Not IsAffected Then
				Return m_FilterArea
			Else
				Throw New NoCurrentPivotReportsettingCustomizedException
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
				Throw New NoCurrentPivotReportsettingCustomizedException
			End If
		End Set
	End Property

	''' <summary>
	''' Nothing in this class fills UserName automatically; it holds only what was loaded or
	''' assigned.
	''' </summary>
	Public Property UserName() As String
		Get
			If Not IsAffected Then
				Return m_UserName
			Else
				Throw New NoCurrentPivotReportsettingCustomizedException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_UserName") Then _
					Throw New ExpressionFoundException("UserName")
				m_UserName = Value
				DirtyFields("UserName") = "UserName"
				AssignmentParams("@param_UserName") = Value
			Else
				Throw New NoCurrentPivotReportsettingCustomizedException
			End If
		End Set
	End Property

	''' <summary>
	''' ModifiedDate is not refreshed when other properties change. It holds only the loaded value
	''' or one assigned through this setter, and before either it is the Date default value.
	''' </summary>
	Public Property ModifiedDate() As Date
		Get
			If Not IsAffected Then
				Return m_ModifiedDate
			Else
				Throw New NoCurrentPivotReportsettingCustomizedException
			End If
		End Get
		Set(ByVal Value As Date)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ModifiedDate") Then _
					Throw New ExpressionFoundException("ModifiedDate")
				m_ModifiedDate = Value
				DirtyFields("ModifiedDate") = "ModifiedDate"
				' The Date is recorded as given, time part included, so the parameter carries the
				' full value rather than only the day.
				AssignmentParams("@param_ModifiedDate") = Value
			Else
				Throw New NoCurrentPivotReportsettingCustomizedException
			End If
		End Set
	End Property

	Public Property ContributionFields() As String
		Get
			If Not IsAffected Then
				Return m_ContributionFields
			Else
				Throw New NoCurrentPivotReportsettingCustomizedException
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
				Throw New NoCurrentPivotReportsettingCustomizedException
			End If
		End Set
	End Property

	Public Property IsDefault() As Boolean
		Get
			If Not IsAffected Then
				Return m_IsDefault
			Else
				Throw New NoCurrentPivotReportsettingCustomizedException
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
				Throw New NoCurrentPivotReportsettingCustomizedException
			End If
		End Set
	End Property

	Public Property RangeField() As String
		Get
			If Not IsAffected Then
				Return m_RangeField
			Else
				Throw New NoCurrentPivotReportsettingCustomizedException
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
				Throw New NoCurrentPivotReportsettingCustomizedException
			End If
		End Set
	End Property

	Public Property SelectMode() As String
		Get
			If Not IsAffected Then
				Return m_SelectMode
			Else
				Throw New NoCurrentPivotReportsettingCustomizedException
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
				Throw New NoCurrentPivotReportsettingCustomizedException
			End If
		End Set
	End Property

	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		' Table is assigned after MyBase.New returns, so the base constructor runs before Table
		' holds "PivotReportSettingCustomized".
		Me.Table = "PivotReportSettingCustomized"
	End Sub

	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Me.Table = "PivotReportSettingCustomized"
	End Sub

	''' <summary>
	''' Copies the reader's current row directly into the backing fields, bypassing the setters, so
	''' nothing is marked dirty and ExpressionParams is not checked. DBNull columns leave their
	''' fields unchanged: a row with a NULL ModifiedDate keeps the previous date.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			' Each column is looked up by name twice, once for the DBNull test and once for
			' GetValue. A missing name makes GetOrdinal throw IndexOutOfRangeException.
			If Not Reader.IsDBNull(Reader.GetOrdinal("Reportid")) Then m_Reportid = CType(Reader.GetValue(Reader.GetOrdinal("Reportid")), Integer)
			If Not Reader.IsDBNull(Reader.GetOrdinal("FormatName")) Then m_FormatName = CType(Reader.GetValue(Reader.GetOrdinal("FormatName")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("RowArea")) Then m_RowArea = CType(Reader.GetValue(Reader.GetOrdinal("RowArea")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("DataArea")) Then m_DataArea = CType(Reader.GetValue(Reader.GetOrdinal("DataArea")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("ColumnArea")) Then m_ColumnArea = CType(Reader.GetValue(Reader.GetOrdinal("ColumnArea")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("FilterArea")) Then m_FilterArea = CType(Reader.GetValue(Reader.GetOrdinal("FilterArea")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
			' CType converts the reader's value to Date. A value that cannot be converted throws,
			' and the second catch handles it.
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), Date)
			If Not Reader.IsDBNull(Reader.GetOrdinal("ContributionFields")) Then m_ContributionFields = CType(Reader.GetValue(Reader.GetOrdinal("ContributionFields")), String)
			' For a numeric column, 0 becomes False and any other number True under VB's
			' conversion rules.
			If Not Reader.IsDBNull(Reader.GetOrdinal("IsDefault")) Then m_IsDefault = CType(Reader.GetValue(Reader.GetOrdinal("IsDefault")), Boolean)
			If Not Reader.IsDBNull(Reader.GetOrdinal("RangeField")) Then m_RangeField = CType(Reader.GetValue(Reader.GetOrdinal("RangeField")), String)
			' Columns copied before a failing one keep their new values, so the object can be left
			' partly loaded.
			If Not Reader.IsDBNull(Reader.GetOrdinal("SelectMode")) Then m_SelectMode = CType(Reader.GetValue(Reader.GetOrdinal("SelectMode")), String)
		Catch ex As System.IndexOutOfRangeException
			Reader.Close()
			Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Me.Table)
		Catch ex As Exception
			Reader.Close()
			Throw ex
		End Try
	End Sub
End Class
