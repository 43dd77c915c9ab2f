Imports System.Data.SqlClient
<Serializable()> Public MustInherit Class GenericBrandMaster
	Inherits GenericWrapper
#Region "Data Members"
	'member variable for the Field 'BrandCode'
	Private m_BrandCode As String

	'member variable for the Field 'BrandName'
	Private m_BrandName As String

	'member variable for the Field 'Abbreviation'
	Private m_Abbreviation As String

	'member variable for the Field 'CreationDate'
	Private m_CreationDate As DateTime

	'member variable for the Field 'CreatedbyUser'
	Private m_CreatedbyUser As String

	'member variable for the Field 'ModifiedbyUser'
	Private m_ModifiedbyUser As String

	'member variable for the Field 'ModifiedDate'
	Private m_ModifiedDate As DateTime

	'member variable for the Field 'IsActive'
	Private m_IsActive As Boolean

#End Region

#Region "Constructors"
	''' <summary>
	''' Constructor which takes a Database Connection and Transaction Object
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Table = "BrandMaster"
	End Sub

	''' <summary>
	''' Constructor which takes the Condition, Database Connection and Transaction Object
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Table = "BrandMaster"
	End Sub
#End Region

#Region "Public Properties"
	''' <summary>
	''' Property for Field BrandCode
	''' </summary>
	Public Property BrandCode() As String
		Get
			If Not IsAffected Then
				Return m_BrandCode
			Else
				Throw New NoCurrentBrandMasterException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				Dim param_name As String = "@param_BrandCode"
				If ExpressionParams.ContainsKey(param_name) Then
					Throw New ExpressionFoundException("BrandCode")
				Else
					m_BrandCode = Value
					DirtyFields("BrandCode") = "BrandCode"
					AssignmentParams(param_name) = Value
				End If
			Else
				Throw New NoCurrentBrandMasterException()
			End If
		End Set
	End Property

	''' <summary>
	''' Property for Field BrandName
	''' </summary>
	Public Property BrandName() As String
		Get
			If Not IsAffected Then
				Return m_BrandName
			Else
				Throw New NoCurrentBrandMasterException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				Dim param_name As String = "@param_BrandName"
				If ExpressionParams.ContainsKey(param_name) Then
					Throw New ExpressionFoundException("BrandName")
				Else
					m_BrandName = Value
					DirtyFields("BrandName") = "BrandName"
					AssignmentParams(param_name) = Value
				End If
			Else
				Throw New NoCurrentBrandMasterException()
			End If
		End Set
	End Property

	''' <summary>
	''' Property for Field Abbreviation
	''' </summary>
	Public Property Abbreviation() As String
		Get
			If Not IsAffected Then
				Return m_Abbreviation
			Else
				Throw New NoCurrentBrandMasterException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				Dim param_name As String = "@param_Abbreviation"
				If ExpressionParams.ContainsKey(param_name) Then
					Throw New ExpressionFoundException("Abbreviation")
				Else
					m_Abbreviation = Value
					DirtyFields("Abbreviation") = "Abbreviation"
					AssignmentParams(param_name) = Value
				End If
			Else
				Throw New NoCurrentBrandMasterException()
			End If
		End Set
	End Property

	''' <summary>
	''' Property for Field CreationDate
	''' </summary>
	Public Property CreationDate() As DateTime
		Get
			If Not IsAffected Then
				Return m_CreationDate
			Else
				Throw New NoCurrentBrandMasterException()
			End If
		End Get
		Set(ByVal Value As DateTime)
			If Not IsAffected Then
				Dim param_name As String = "@param_CreationDate"
				If ExpressionParams.ContainsKey(param_name) Then
					Throw New ExpressionFoundException("CreationDate")
				Else
					m_CreationDate = Value
					DirtyFields("CreationDate") = "CreationDate"
					AssignmentParams(param_name) = Value
				End If
			Else
				Throw New NoCurrentBrandMasterException()
			End If
		End Set
	End Property

	''' <summary>
	''' Property for Field CreatedbyUser
	''' </summary>
	Public Property CreatedbyUser() As String
		Get
			If Not IsAffected Then
				Return m_CreatedbyUser
			Else
				Throw New NoCurrentBrandMasterException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				Dim param_name As String = "@param_CreatedbyUser"
				If ExpressionParams.ContainsKey(param_name) Then
					Throw New ExpressionFoundException("CreatedbyUser")
				Else
					m_CreatedbyUser = Value
					DirtyFields("CreatedbyUser") = "CreatedbyUser"
					AssignmentParams(param_name) = Value
				End If
			Else
				Throw New NoCurrentBrandMasterException()
			End If
		End Set
	End Property

	''' <summary>
	''' Property for Field ModifiedbyUser
	''' </summary>
	Public Property ModifiedbyUser() As String
		Get
			If Not IsAffected Then
				Return m_ModifiedbyUser
			Else
				Throw New NoCurrentBrandMasterException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				Dim param_name As String = "@param_ModifiedbyUser"
				If ExpressionParams.ContainsKey(param_name) Then
					Throw New ExpressionFoundException("ModifiedbyUser")
				Else
					m_ModifiedbyUser = Value
					DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
					AssignmentParams(param_name) = Value
				End If
			Else
				Throw New NoCurrentBrandMasterException()
			End If
		End Set
	End Property

	''' <summary>
	''' Property for Field ModifiedDate
	''' </summary>
	Public Property ModifiedDate() As DateTime
		Get
			If Not IsAffected Then
				Return m_ModifiedDate
			Else
				Throw New NoCurrentBrandMasterException()
			End If
		End Get
		Set(ByVal Value As DateTime)
			If Not IsAffected Then
				Dim param_name As String = "@param_ModifiedDate"
				If ExpressionParams.ContainsKey(param_name) Then
					Throw New ExpressionFoundException("ModifiedDate")
				Else
					m_ModifiedDate = Value
					DirtyFields("ModifiedDate") = "ModifiedDate"
					AssignmentParams(param_name) = Value
				End If
			Else
				Throw New NoCurrentBrandMasterException()
			End If
		End Set
	End Property

	''' <summary>
	''' Property for Field IsActive
	''' </summary>
	Public Property IsActive() As Boolean
		Get
			If Not IsAffected Then
				Return m_IsActive
			Else
				Throw New NoCurrentBrandMasterException()
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Not IsAffected Then
				Dim param_name As String = "@param_IsActive"
				If ExpressionParams.ContainsKey(param_name) Then
					Throw New ExpressionFoundException("IsActive")
				Else
					m_IsActive = Value
					DirtyFields("IsActive") = "IsActive"
					AssignmentParams(param_name) = Value
				End If
			Else
				Throw New NoCurrentBrandMasterException()
			End If
		End Set
	End Property

#End Region

#Region "Protected/Internal Methods"
	''' <summary>
	''' Sets the values in Database to the field variables
	''' </summary>
	''' <param name="Reader"> IDataReader from which the resultset is read </param>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			'set the values to the data members
			If Not Reader.IsDBNull(Reader.GetOrdinal("BrandCode")) Then m_BrandCode = CType(Reader.GetValue(Reader.GetOrdinal("BrandCode")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("BrandName")) Then m_BrandName = CType(Reader.GetValue(Reader.GetOrdinal("BrandName")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("Abbreviation")) Then m_Abbreviation = CType(Reader.GetValue(Reader.GetOrdinal("Abbreviation")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), DateTime)
			If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), DateTime)
			If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then m_IsActive = CType(Reader.GetValue(Reader.GetOrdinal("IsActive")), Boolean)
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

#End Region

#Region "Public Methods"
	''' <summary>
	''' This method is used to set the property values to the current object in manipulation.
	''' </summary>
	''' <param name="PropertyTable">PropertyTable in key,value pairs</param>
	Public Sub SetProperties(ByVal PropertyTable As System.Collections.Hashtable)
		Try
			Dim Key As String
			For Each Key In PropertyTable.Keys
				Dim Property_Info As System.Reflection.PropertyInfo = Me.GetType().GetProperty(Replace(Key, " ", ""))
				If Not Property_Info Is Nothing AndAlso Property_Info.CanWrite AndAlso Property_Info.PropertyType.IsInstanceOfType(PropertyTable(Key)) Then
					Property_Info.SetValue(Me, PropertyTable(Key), Nothing)
				Else
					If ExpressionParams.ContainsKey("@param_" & Replace(Key.ToString(), " ", "")) Then
						Throw New ExpressionFoundException(Replace(Key.ToString(), " ", ""))
					End If
					DirtyFields(Key) = "" & Key & ""
					AssignmentParams("@param_" & Replace(Key.ToString(), " ", "")) = PropertyTable(Key)
				End If
			Next
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	''' <summary>
	''' Returns the object propeties into the hash table passed as
	''' </summary>
	''' <param name="PropertyTable">Hashtable that has to be filled with values and passed</param>
	''' <remarks>The hash table that is passed with keys will be filled with values</remarks>
	Public Sub GetProperties(ByRef PropertyTable As System.Collections.Hashtable)
		Dim InputTable As New Hashtable()
		Dim key As String
		Try
			Dim ObjType As Type = Me.GetType()
			For Each key In PropertyTable.Keys
				InputTable.Add(key, PropertyTable(key))
			Next
			For Each key In InputTable.Keys
				Dim Property_Info As System.Reflection.PropertyInfo = ObjType.GetProperty(Replace(key, " ", ""))
				If Not Property_Info Is Nothing Then
					PropertyTable(key) = Property_Info.GetValue(Me, Nothing)
				Else
					Throw New PropertyNotFoundException("Property Not Found : " & Replace(key, " ", "") & " in type BrandMaster", Replace(key, " ", ""), "BrandMaster")
				End If
			Next
		Catch ex As Exception
			Throw ex
		End Try
	End Sub
#End Region

End Class
