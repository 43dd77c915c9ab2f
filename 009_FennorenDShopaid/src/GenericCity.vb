<Serializable()>
Public MustInherit Class GenericCity
	Inherits GenericWrapper


	''' <summary>
	''' These fields start at type defaults (0, Nothing, False, DateTime.MinValue) and change only
	''' through the setters below or SetFieldValuesToFieldMembers.
	''' </summary>
	Private m_CityCode As Integer
	Private m_CityName As String
	Private m_Abbreviation As String
	Private m_CreationDate As DateTime
	Private m_ModifiedDate As DateTime
	Private m_CreatedbyUser As String
	Private m_ModifiedbyUser As String
	Private m_isActive As Boolean
	Private m_OldCode As String
	Private m_StateCode As Integer

	''' <summary>
	''' Every property here follows the same pattern: reading or writing while IsAffected is true
	''' throws. A setter also refuses a column that already holds an expression in ExpressionParams,
	''' and it does so before changing any state.
	''' </summary>
	Public Property CityCode() As Integer
		Get
			If Not IsAffected Then
				Return m_CityCode
			Else
				Throw New NoCurrentCityException()
			End If
		End Get
		Set(ByVal value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_CityCode") Then
					Throw New ExpressionFoundException("CityCode")
				Else
					m_CityCode = value
					DirtyFields.Item("CityCode") = "CityCode"
					Me.AssignmentParams.Item("@param_CityCode") = value
				End If
			Else
				Throw New NoCurrentCityException()
			End If
		End Set
	End Property

	Public Property CityName() As String
		Get
			If Not IsAffected Then
				Return m_CityName
			Else
				Throw New NoCurrentCityException()
			End If
		End Get
		Set(ByVal value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_CityName") Then
					Throw New ExpressionFoundException("CityName")
				Else
					m_CityName = value
					DirtyFields.Item("CityName") = "CityName"
					Me.AssignmentParams.Item("@param_CityName") = value
				End If
			Else
				Throw New NoCurrentCityException()
			End If
		End Set
	End Property

	Public Property Abbreviation() As String
		Get
			If Not IsAffected Then
				Return m_Abbreviation
			Else
				Throw New NoCurrentCityException()
			End If
		End Get
		Set(ByVal value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Abbreviation") Then
					Throw New ExpressionFoundException("Abbreviation")
				Else
					m_Abbreviation = value
					DirtyFields.Item("Abbreviation") = "Abbreviation"
					Me.AssignmentParams.Item("@param_Abbreviation") = value
				End If
			Else
				Throw New NoCurrentCityException()
			End If
		End Set
	End Property

	Public Property CreationDate() As DateTime
		Get
			If Not IsAffected Then
				Return m_CreationDate
			Else
				Throw New NoCurrentCityException()
			End If
		End Get
		Set(ByVal value As DateTime)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_CreationDate") Then
					Throw New ExpressionFoundException("CreationDate")
				Else
					m_CreationDate = value
					DirtyFields.Item("CreationDate") = "CreationDate"
					Me.AssignmentParams.Item("@param_CreationDate") = value
				End If
			Else
				Throw New NoCurrentCityException()
			End If
		End Set
	End Property

	Public Property ModifiedDate() As DateTime
		Get
			If Not IsAffected Then
				Return m_ModifiedDate
			Else
				Throw New NoCurrentCityException()
			End If
		End Get
		Set(ByVal value As DateTime)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
					Throw New ExpressionFoundException("ModifiedDate")
				Else
					m_ModifiedDate = value
					DirtyFields.Item("ModifiedDate") = "ModifiedDate"
					Me.AssignmentParams.Item("@param_ModifiedDate") = value
				End If
			Else
				Throw New NoCurrentCityException()
			End If
		End Set
	End Property

	Public Property CreatedbyUser() As String
		Get
			If Not IsAffected Then
				Return m_CreatedbyUser
			Else
				Throw New NoCurrentCityException()
			End If
		End Get
		Set(ByVal value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
					Throw New ExpressionFoundException("CreatedbyUser")
				Else
					m_CreatedbyUser = value
					DirtyFields.Item("CreatedbyUser") = "CreatedbyUser"
					Me.AssignmentParams.Item("@param_CreatedbyUser") = value
				End If
			Else
				Throw New NoCurrentCityException()
			End If
		End Set
	End Property

	Public Property ModifiedbyUser() As String
		Get
			If Not IsAffected Then
				Return m_ModifiedbyUser
			Else
				Throw New NoCurrentCityException()
			End If
		End Get
		Set(ByVal value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
					Throw New ExpressionFoundException("ModifiedbyUser")
				Else
					m_ModifiedbyUser = value
					DirtyFields.Item("ModifiedbyUser") = "ModifiedbyUser"
					Me.AssignmentParams.Item("@param_ModifiedbyUser") = value
				End If
			Else
				Throw New NoCurrentCityException()
			End If
		End Set
	End Property

	Public Property isActive() As Boolean
		Get
			If Not IsAffected Then
				Return m_isActive
			Else
				Throw New NoCurrentCityException()
			End If
		End Get
		Set(ByVal value As Boolean)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_isActive") Then
					Throw New ExpressionFoundException("isActive")
				Else
					m_isActive = value
					DirtyFields.Item("isActive") = "isActive"
					Me.AssignmentParams.Item("@param_isActive") = value
				End If
			Else
				Throw New NoCurrentCityException()
			End If
		End Set
	End Property

	Public Property OldCode() As String
		Get
			If Not IsAffected Then
				Return m_OldCode
			Else
				Throw New NoCurrentCityException()
			End If
		End Get
		Set(ByVal value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_OldCode") Then
					Throw New ExpressionFoundException("OldCode")
				Else
					m_OldCode = value
					DirtyFields.Item("OldCode") = "OldCode"
					Me.AssignmentParams.Item("@param_OldCode") = value
				End If
			Else
				Throw New NoCurrentCityException()
			End If
		End Set
	End Property

	Public Property StateCode() As Integer
		Get
			If Not IsAffected Then
				Return m_StateCode
			Else
				Throw New NoCurrentCityException()
			End If
		End Get
		Set(ByVal value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_StateCode") Then
					Throw New ExpressionFoundException("StateCode")
				Else
					m_StateCode = value
					DirtyFields.Item("StateCode") = "StateCode"
					Me.AssignmentParams.Item("@param_StateCode") = value
				End If
			Else
				Throw New NoCurrentCityException()
			End If
		End Set
	End Property


	'------------------------- Constructors And Destructors ------------------------- 

	Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
		' VB requires MyBase.New to come first, so Table is set afterwards, and both constructors
		' leave Table as "City".
		MyBase.New(Connection, Transaction)
		Me.Table = "City"
	End Sub
	Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Me.Table = "City"
	End Sub

	'------------------------- Read Methods ------------------------- 
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
		' Reads all ten columns by name, so each must exist in the reader or GetOrdinal throws,
		' and a NULL column leaves its field unchanged.
		Try
			If Not Reader.IsDBNull(Reader.GetOrdinal("CityCode")) Then m_CityCode = CType(Reader.GetValue(Reader.GetOrdinal("CityCode")), Integer)
			If Not Reader.IsDBNull(Reader.GetOrdinal("CityName")) Then m_CityName = CType(Reader.GetValue(Reader.GetOrdinal("CityName")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("Abbreviation")) Then m_Abbreviation = CType(Reader.GetValue(Reader.GetOrdinal("Abbreviation")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), DateTime)
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), DateTime)
			If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), String)
			' CType to Boolean turns a numeric column value of 0 into False and any other number
			' into True.
			If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then m_isActive = CType(Reader.GetValue(Reader.GetOrdinal("isActive")), Boolean)
			If Not Reader.IsDBNull(Reader.GetOrdinal("OldCode")) Then m_OldCode = CType(Reader.GetValue(Reader.GetOrdinal("OldCode")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("StateCode")) Then m_StateCode = CType(Reader.GetValue(Reader.GetOrdinal("StateCode")), Integer)
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	''' <summary>
	''' Stages values directly from a name-keyed table, bypassing the property setters. IsAffected
	''' and ExpressionParams are not checked and the m_ fields are not updated, so getters keep
	''' returning the old values after this call. An empty table changes nothing.
	''' </summary>
	Public Sub SetProperties(ByVal PropertyTable As Hashtable)

		Try
			For Each PropName As String In PropertyTable.Keys
				' The DirtyFields key keeps any spaces in the name, while the parameter key drops
				' them. For key "City Name" with value v, DirtyFields gets "City Name" and
				' AssignmentParams gets "@param_CityName" = v. Every key must be a String, or the
				' For Each conversion throws.
				Me.DirtyFields.Item(PropName) = "" & PropName & ""
				Me.AssignmentParams.Item("@param_" & Replace(PropName.ToString(), " ", "")) = PropertyTable(PropName)
			Next
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	''' <summary>
	''' Replaces each value in PropertyTable with the current value of the property of the same
	''' name, with spaces removed. The property is read by reflection on the runtime type, so
	''' properties declared in a derived class are found too.
	''' </summary>
	Public Sub GetProperties(ByRef PropertyTable As Hashtable)
		Dim PropName As String
		Dim MyProp As System.Reflection.PropertyInfo
		' Keys are copied into IteratorTable first, because writing PropertyTable(PropName) while
		' enumerating PropertyTable.Keys would invalidate that enumerator. The loop walks the copy
		' and writes the original.
		Dim IteratorTable As New Hashtable
		Dim CurrentType As Type
		Try
			CurrentType = Me.GetType()
			For Each PropName In PropertyTable.Keys
				IteratorTable.Add(PropName, PropertyTable(PropName))
			Next
			For Each PropName In IteratorTable.Keys
				MyProp = CurrentType.GetProperty(Replace(PropName, " ", ""))
				If Not MyProp Is Nothing Then
					' GetValue runs the property getter, so while IsAffected is true this throws
					' NoCurrentCityException. For example, key "City Name" looks up CityName and
					' stores m_CityName back under "City Name".
					PropertyTable(PropName) = MyProp.GetValue(Me, Nothing)
				Else
					' An unknown name stops the loop with PropertyNotFoundException. Entries
					' already processed keep their new values, and the rest keep what the caller
					' put in.
					Throw New PropertyNotFoundException("Property Not Found : " & Replace(PropName, " ", "") & " in type City", Replace(PropName, " ", ""), "City")
				End If

			Next
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

End Class
