Imports System.Reflection

Imports Fennoren
Imports Fennoren.DALAttributes

''' <summary>
''' Abstract record for one row of the "Groups" table. While IsAffected is true, every property
''' getter and setter throws NoCurrentGroupException.
''' </summary>
<Serializable()>  Public MustInherit Class GenericGroup
	Inherits Fennoren.DALAttributes.GenericWrapper

	#Region " Filed Variables "
	Private m_GroupID As Integer
	Public Property [GroupID]() As Integer
		Get
			If Not IsAffected Then 
				Return m_GroupID
			Else
				Throw New NoCurrentGroupException()
			End If
		End Get
		Set
			If Not IsAffected Then 
				' An expression parameter on this field blocks a plain assignment. The check
				' happens before any state changes.
				If ExpressionParams.ContainsKey("@param_GroupID") Then 
					Throw New ExpressionFoundException("GroupID")
				End If
				m_GroupID = value
				DirtyFields("GroupID") = "GroupID"
				AssignmentParams("@param_GroupID") = value
			Else
				Throw New NoCurrentGroupException()
			End If
		End Set
	End Property
	Private m_Groupname As String
	Public Property [Groupname]() As String
		Get
			If Not IsAffected Then 
				Return m_Groupname
			Else
				Throw New NoCurrentGroupException()
			End If
		End Get
		Set
			If Not IsAffected Then 
				If ExpressionParams.ContainsKey("@param_Groupname") Then 
					Throw New ExpressionFoundException("Groupname")
				End If
				m_Groupname = value
				DirtyFields("Groupname") = "Groupname"
				AssignmentParams("@param_Groupname") = value
			Else
				Throw New NoCurrentGroupException()
			End If
		End Set
	End Property
	Private m_Grouppermissions As String
	Public Property [Grouppermissions]() As String
		Get
			If Not IsAffected Then 
				Return m_Grouppermissions
			Else
				Throw New NoCurrentGroupException()
			End If
		End Get
		Set
			If Not IsAffected Then 
				If ExpressionParams.ContainsKey("@param_Grouppermissions") Then 
					Throw New ExpressionFoundException("Grouppermissions")
				End If
				m_Grouppermissions = value
				DirtyFields("Grouppermissions") = "Grouppermissions"
				AssignmentParams("@param_Grouppermissions") = value
			Else
				Throw New NoCurrentGroupException()
			End If
		End Set
	End Property
	Private m_Modules As String
	Public Property [Modules]() As String
		Get
			If Not IsAffected Then 
				Return m_Modules
			Else
				Throw New NoCurrentGroupException()
			End If
		End Get
		Set
			If Not IsAffected Then 
				If ExpressionParams.ContainsKey("@param_Modules") Then 
					Throw New ExpressionFoundException("Modules")
				End If
				m_Modules = value
				DirtyFields("Modules") = "Modules"
				AssignmentParams("@param_Modules") = value
			Else
				Throw New NoCurrentGroupException()
			End If
		End Set
	End Property
	Private m_Disablegroup As Boolean
	Public Property [Disablegroup]() As Boolean
		Get
			If Not IsAffected Then 
				Return m_Disablegroup
			Else
				Throw New NoCurrentGroupException()
			End If
		End Get
		Set
			If Not IsAffected Then 
				If ExpressionParams.ContainsKey("@param_Disablegroup") Then 
					Throw New ExpressionFoundException("Disablegroup")
				End If
				m_Disablegroup = value
				DirtyFields("Disablegroup") = "Disablegroup"
				AssignmentParams("@param_Disablegroup") = value
			Else
				Throw New NoCurrentGroupException()
			End If
		End Set
	End Property
	Private m_Facpermissions As String
	Public Property [Facpermissions]() As String
		Get
			If Not IsAffected Then 
				Return m_Facpermissions
			Else
				Throw New NoCurrentGroupException()
			End If
		End Get
		Set
			If Not IsAffected Then 
				If ExpressionParams.ContainsKey("@param_Facpermissions") Then 
					Throw New ExpressionFoundException("Facpermissions")
				End If
				m_Facpermissions = value
				DirtyFields("Facpermissions") = "Facpermissions"
				AssignmentParams("@param_Facpermissions") = value
			Else
				Throw New NoCurrentGroupException()
			End If
		End Set
	End Property
	#End Region


	#Region " Constructors "
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Me.Table = "Groups"
	End Sub

	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
							Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Me.Table = "Groups"
	End Sub
	#End Region


	#Region " Overidable Methods "
	''' <summary>
	''' Members are filled directly, so loading marks no field dirty. NULL columns keep the
	''' previous member value, so a NULL Disablegroup reads as False on a fresh instance.
	''' GetOrdinal throws if any listed column is absent.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			If Not Reader.IsDBNull(Reader.GetOrdinal("GroupID")) Then
				m_GroupID = CType(Reader.GetValue(Reader.GetOrdinal("GroupID")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Groupname")) Then
				m_Groupname = CType(Reader.GetValue(Reader.GetOrdinal("Groupname")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Grouppermissions")) Then
				m_Grouppermissions = CType(Reader.GetValue(Reader.GetOrdinal("Grouppermissions")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Modules")) Then
				m_Modules = CType(Reader.GetValue(Reader.GetOrdinal("Modules")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Disablegroup")) Then
				m_Disablegroup = CType(Reader.GetValue(Reader.GetOrdinal("Disablegroup")), Boolean)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Facpermissions")) Then
				m_Facpermissions = CType(Reader.GetValue(Reader.GetOrdinal("Facpermissions")), String)
			End If
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	#End Region

	#Region "Property of a Business Layer's Instance"

	''' -----------------------------------------------------------
	''' <summary>
	''' Set properties of the Business Layer's instance.
	''' </summary>
	''' <param name="PropertyTable">
	''' A <c>Hashtable</c> contains the Properties (as Keys) to set for
	''' that Business Layer's instance.
	''' </param>
	''' -----------------------------------------------------------
	Public Sub SetProperties(ByVal PropertyTable As Hashtable)
		Dim PropertyKey As String
		Try
			' Keys are not checked against property names, and IsAffected and ExpressionParams
			' are not consulted. A member whose name matches the key is updated when the value
			' fits its type. Spaces are stripped only from the parameter key. For example, "Group
			' name" becomes DirtyFields("Group name") and
			' AssignmentParams("@param_Groupname"). An empty table changes nothing.
			For Each PropertyKey In PropertyTable.Keys
				DirtyFields(PropertyKey) = "" & PropertyKey & ""
				AssignmentParams("@param_" & Replace(PropertyKey.ToString, " ", "")) = PropertyTable(PropertyKey)
				Dim memberField As FieldInfo = GetType(GenericGroup).GetField("m_" & Replace(PropertyKey.ToString, " ", ""), BindingFlags.NonPublic Or BindingFlags.Instance)
				If Not memberField Is Nothing AndAlso (PropertyTable(PropertyKey) Is Nothing OrElse memberField.FieldType.IsInstanceOfType(PropertyTable(PropertyKey))) Then
					memberField.SetValue(Me, PropertyTable(PropertyKey))
				End If
			Next
		Catch ex As Exception
			Throw ex
		End Try

	End Sub

	''' -----------------------------------------------------------
	''' <summary>
	''' Get properties of the Business Layer's instance.
	''' </summary>
	''' <param name="PropertyTable">
	''' A <c>Hashtable</c> contains the Properties (as Keys) to get
	''' from the Business Layer's instance.
	''' </param>
	''' -----------------------------------
	''' <remarks>
	'''		Retrieving properties' values from the Business Layer's instance.
	''' 	The generic function is using the Property Name as the Key to search
	''' 	the current instance ( <c>System.Reflection</c>).
	''' 	For each of missing property that cannot be found in the current instance
	''' 	the function will throw a <c>PropertyNotFoundException</c>.
	''' </remarks>
	''' <exception cref="PropertyNotFoundException">
	'''		If one or many of the Properties in the PropertyTable don't exist in the
	'''		Business Layer's instance. 
	'''		This function only throw one exception ; it will not 
	'''		continue to retrieve the other properties should any exception occured.
	''' </exception>
	''' -----------------------------------------------------------
	Public Sub GetProperties(ByRef PropertyTable As Hashtable)
		Dim key As String
		Dim property_t As PropertyInfo
		Dim instanceType As Type
		Dim TemporaryTable As New Hashtable

		Try
			instanceType = Me.GetType
			' The keys are copied first because the loop below writes into PropertyTable.
			' Changing a Hashtable while enumerating its own Keys makes the enumerator throw.
			For Each key In PropertyTable.Keys
				TemporaryTable.Add(key, PropertyTable(key))
			Next
			' Get the properties of Business Layer's instance one by one. Should any
			' exceptions occured, throw the appropriate exceptions.
			For Each key In TemporaryTable.Keys
				' The lookup is case-sensitive and ignores spaces. "Group name" finds
				' Groupname, but "groupname" finds nothing.
				property_t = instanceType.GetProperty(Replace(key, " ", ""))
				If Not property_t Is Nothing Then
					' The value is stored under the caller's original key, spaces included.
					' The getter throws NoCurrentGroupException while IsAffected is true.
					PropertyTable(key) = property_t.GetValue(Me, Nothing)
				Else
					' Entries read before this key have already been overwritten in
					' PropertyTable and remain so. The message always names type "Group",
					' whatever the subclass is.
					Throw (New PropertyNotFoundException("Property Not Found : " & Replace(key, " ", "") & " in type Group", Replace(key, " ", ""), "Group"))
				End If
			Next


		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	#End region

End Class
