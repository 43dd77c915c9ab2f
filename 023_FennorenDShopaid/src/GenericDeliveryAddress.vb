' Holds one row of the DeliveryAddress table as typed fields on top of GenericWrapper. Column
' values come in from an IDataReader through SetFieldValuesToFieldMembers, which fills the private
' fields without marking anything as changed. Each property setter stores the new value and
' records the column name in the inherited DirtyFields collection and the value in
' AssignmentParams under "@param_<column>". SetProperties and GetProperties do the same work by
' name through a Hashtable. Every property get and set throws NoCurrentDeliveryaddressException
' while IsAffected is true, and a setter also refuses any column that already has an entry in
' ExpressionParams.
Imports Fennoren
Imports System
Imports System.Data
Imports System.Math
''' <summary>
''' MustInherit, so only a derived class can be created. It supplies these typed columns, while the
''' connection, transaction, Table and the change-tracking collections come from GenericWrapper.
''' </summary>
<Serializable()> Public MustInherit Class GenericDeliveryAddress
	Inherits GenericWrapper
	''' <summary>
	''' The backing fields cache column values. A column that is never loaded or assigned keeps its
	''' .NET default: 0 for numbers, Nothing for strings and 1/1/0001 for dates.
	''' </summary>
	Private m_Customercode As Integer
	Private m_Address1 As String
	Private m_Address2 As String
	Private m_Address3 As String
	Private m_Citycode As Integer
	Private m_Pincode As String
	Private m_StateCode As Integer
	Private m_Countrycode As Integer
	Private m_Contactperson As String
	''' <summary>
	''' The phone number is held as a Long rather than a String, so leading zeros and any non-digit
	''' characters cannot be kept. Pincode, by contrast, is a String.
	''' </summary>
	Private m_Phoneno As Long
	Private m_AddressCount As Integer
	Private m_Id As Integer
	Private m_Creationdate As Date
	Private m_CreateByuser As String
	Private m_Modifieddate As Date
	Private m_Modifiedbyuser As String
	Private m_Fax As String
	Private m_Email As String
	Private m_IsActive As Integer
	''' <summary>
	''' Both constructors pass their arguments to GenericWrapper and then set Table to
	''' "DeliveryAddress", which ties the instance to that table name.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Table = "DeliveryAddress"
	End Sub
	''' <summary>
	''' Condition and IsLockRequired are handed unchanged to the base constructor, and this class
	''' does not use them itself.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Table = "DeliveryAddress"
	End Sub


	Public Property Customercode() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_Customercode
			Else
				Throw New NoCurrentDeliveryaddressException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_Customercode") Then
					Throw New ExpressionFoundException("Customercode")
				Else
					m_Customercode = Value
					DirtyFields.Item("Customercode") = "Customercode"
					AssignmentParams.Item("@param_Customercode") = Value
				End If
			Else
				Throw New NoCurrentDeliveryaddressException
			End If

		End Set
	End Property

	''' <summary>
	''' A Nothing value is stored as it stands and still marks the column dirty. No length or
	''' content check is made before it reaches AssignmentParams.
	''' </summary>
	Public Property Address1() As String
		Get
			If Not Me.IsAffected Then
				Return m_Address1
			Else
				Throw New NoCurrentDeliveryaddressException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_Address1") Then
					Throw New ExpressionFoundException("Address1")
				Else
					m_Address1 = Value
					DirtyFields.Item("Address1") = "Address1"
					AssignmentParams.Item("@param_Address1") = Value
				End If
			Else
				Throw New NoCurrentDeliveryaddressException
			End If

		End Set
	End Property

	Public Property Address2() As String
		Get
			If Not Me.IsAffected Then
				Return m_Address2
			Else
				Throw New NoCurrentDeliveryaddressException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_Address2") Then
					Throw New ExpressionFoundException("Address2")
				Else
					m_Address2 = Value
					DirtyFields.Item("Address2") = "Address2"
					AssignmentParams.Item("@param_Address2") = Value
				End If
			Else
				Throw New NoCurrentDeliveryaddressException
			End If

		End Set
	End Property

	Public Property Address3() As String
		Get
			If Not Me.IsAffected Then
				Return m_Address3
			Else
				Throw New NoCurrentDeliveryaddressException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_Address3") Then
					Throw New ExpressionFoundException("Address3")
				Else
					m_Address3 = Value
					DirtyFields.Item("Address3") = "Address3"
					AssignmentParams.Item("@param_Address3") = Value
				End If
			Else
				Throw New NoCurrentDeliveryaddressException
			End If

		End Set
	End Property

	''' <summary>
	''' Citycode, StateCode and Countrycode are plain Integers with no lookup or range check, so any
	''' value, including 0, is recorded as a change.
	''' </summary>
	Public Property Citycode() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_Citycode
			Else
				Throw New NoCurrentDeliveryaddressException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_Citycode") Then
					Throw New ExpressionFoundException("Citycode")
				Else
					m_Citycode = Value
					DirtyFields.Item("Citycode") = "Citycode"
					AssignmentParams.Item("@param_Citycode") = Value
				End If
			Else
				Throw New NoCurrentDeliveryaddressException
			End If

		End Set
	End Property

	Public Property Pincode() As String
		Get
			If Not Me.IsAffected Then
				Return m_Pincode
			Else
				Throw New NoCurrentDeliveryaddressException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_Pincode") Then
					Throw New ExpressionFoundException("Pincode")
				Else
					m_Pincode = Value
					DirtyFields.Item("Pincode") = "Pincode"
					AssignmentParams.Item("@param_Pincode") = Value
				End If
			Else
				Throw New NoCurrentDeliveryaddressException
			End If

		End Set
	End Property

	Public Property StateCode() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_StateCode
			Else
				Throw New NoCurrentDeliveryaddressException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_StateCode") Then
					Throw New ExpressionFoundException("StateCode")
				Else
					m_StateCode = Value
					DirtyFields.Item("StateCode") = "StateCode"
					AssignmentParams.Item("@param_StateCode") = Value
				End If
			Else
				Throw New NoCurrentDeliveryaddressException
			End If

		End Set
	End Property

	Public Property Countrycode() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_Countrycode
			Else
				Throw New NoCurrentDeliveryaddressException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_Countrycode") Then
					Throw New ExpressionFoundException("Countrycode")
				Else
					m_Countrycode = Value
					DirtyFields.Item("Countrycode") = "Countrycode"
					AssignmentParams.Item("@param_Countrycode") = Value
				End If
			Else
				Throw New NoCurrentDeliveryaddressException
			End If

		End Set
	End Property

	Public Property Contactperson() As String
		Get
			If Not Me.IsAffected Then
				Return m_Contactperson
			Else
				Throw New NoCurrentDeliveryaddressException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_Contactperson") Then
					Throw New ExpressionFoundException("Contactperson")
				Else
					m_Contactperson = Value
					DirtyFields.Item("Contactperson") = "Contactperson"
					AssignmentParams.Item("@param_Contactperson") = Value
				End If
			Else
				Throw New NoCurrentDeliveryaddressException
			End If

		End Set
	End Property

	''' <summary>
	''' Only whole numbers fit here. A value outside the Long range fails when it is converted,
	''' before the setter runs.
	''' </summary>
	Public Property Phoneno() As Long
		Get
			If Not Me.IsAffected Then
				Return m_Phoneno
			Else
				Throw New NoCurrentDeliveryaddressException
			End If
		End Get
		Set(ByVal Value As Long)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_Phoneno") Then
					Throw New ExpressionFoundException("Phoneno")
				Else
					m_Phoneno = Value
					DirtyFields.Item("Phoneno") = "Phoneno"
					AssignmentParams.Item("@param_Phoneno") = Value
				End If
			Else
				Throw New NoCurrentDeliveryaddressException
			End If

		End Set
	End Property

	''' <summary>
	''' AddressCount is an ordinary settable column here. Nothing in this class computes or updates
	''' it from other rows.
	''' </summary>
	Public Property AddressCount() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_AddressCount
			Else
				Throw New NoCurrentDeliveryaddressException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_AddressCount") Then
					Throw New ExpressionFoundException("AddressCount")
				Else
					m_AddressCount = Value
					DirtyFields.Item("AddressCount") = "AddressCount"
					AssignmentParams.Item("@param_AddressCount") = Value
				End If
			Else
				Throw New NoCurrentDeliveryaddressException
			End If

		End Set
	End Property

	''' <summary>
	''' Id goes through the same setter as every other column, so assigning it marks "Id" dirty and
	''' puts it into AssignmentParams like any data value.
	''' </summary>
	Public Property Id() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_Id
			Else
				Throw New NoCurrentDeliveryaddressException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_Id") Then
					Throw New ExpressionFoundException("Id")
				Else
					m_Id = Value
					DirtyFields.Item("Id") = "Id"
					AssignmentParams.Item("@param_Id") = Value
				End If
			Else
				Throw New NoCurrentDeliveryaddressException
			End If

		End Set
	End Property

	''' <summary>
	''' Creationdate, Modifieddate and their user columns are not filled in automatically. They
	''' change only when a caller sets them or when they are loaded from a reader.
	''' </summary>
	Public Property Creationdate() As Date
		Get
			If Not Me.IsAffected Then
				Return m_Creationdate
			Else
				Throw New NoCurrentDeliveryaddressException
			End If
		End Get
		Set(ByVal Value As Date)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_Creationdate") Then
					Throw New ExpressionFoundException("Creationdate")
				Else
					m_Creationdate = Value
					DirtyFields.Item("Creationdate") = "Creationdate"
					AssignmentParams.Item("@param_Creationdate") = Value
				End If
			Else
				Throw New NoCurrentDeliveryaddressException
			End If

		End Set
	End Property

	Public Property CreateByuser() As String
		Get
			If Not Me.IsAffected Then
				Return m_CreateByuser
			Else
				Throw New NoCurrentDeliveryaddressException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_CreateByuser") Then
					Throw New ExpressionFoundException("CreateByuser")
				Else
					m_CreateByuser = Value
					DirtyFields.Item("CreateByuser") = "CreateByuser"
					AssignmentParams.Item("@param_CreateByuser") = Value
				End If
			Else
				Throw New NoCurrentDeliveryaddressException
			End If

		End Set
	End Property

	Public Property Modifieddate() As Date
		Get
			If Not Me.IsAffected Then
				Return m_Modifieddate
			Else
				Throw New NoCurrentDeliveryaddressException
			End If
		End Get
		Set(ByVal Value As Date)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_Modifieddate") Then
					Throw New ExpressionFoundException("Modifieddate")
				Else
					m_Modifieddate = Value
					DirtyFields.Item("Modifieddate") = "Modifieddate"
					AssignmentParams.Item("@param_Modifieddate") = Value
				End If
			Else
				Throw New NoCurrentDeliveryaddressException
			End If

		End Set
	End Property

	Public Property Modifiedbyuser() As String
		Get
			If Not Me.IsAffected Then
				Return m_Modifiedbyuser
			Else
				Throw New NoCurrentDeliveryaddressException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_Modifiedbyuser") Then
					Throw New ExpressionFoundException("Modifiedbyuser")
				Else
					m_Modifiedbyuser = Value
					DirtyFields.Item("Modifiedbyuser") = "Modifiedbyuser"
					AssignmentParams.Item("@param_Modifiedbyuser") = Value
				End If
			Else
				Throw New NoCurrentDeliveryaddressException
			End If

		End Set
	End Property

	Public Property Fax() As String
		Get
			If Not Me.IsAffected Then
				Return m_Fax
			Else
				Throw New NoCurrentDeliveryaddressException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_Fax") Then
					Throw New ExpressionFoundException("Fax")
				Else
					m_Fax = Value
					DirtyFields.Item("Fax") = "Fax"
					AssignmentParams.Item("@param_Fax") = Value
				End If
			Else
				Throw New NoCurrentDeliveryaddressException
			End If

		End Set
	End Property

	Public Property Email() As String
		Get
			If Not Me.IsAffected Then
				Return m_Email
			Else
				Throw New NoCurrentDeliveryaddressException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_Email") Then
					Throw New ExpressionFoundException("Email")
				Else
					m_Email = Value
					DirtyFields.Item("Email") = "Email"
					AssignmentParams.Item("@param_Email") = Value
				End If
			Else
				Throw New NoCurrentDeliveryaddressException
			End If

		End Set
	End Property

	''' <summary>
	''' IsActive is stored as an Integer, not a Boolean, so the setter accepts any number without
	''' limiting it to 0 or 1.
	''' </summary>
	Public Property IsActive() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_IsActive
			Else
				Throw New NoCurrentDeliveryaddressException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_IsActive") Then
					Throw New ExpressionFoundException("IsActive")
				Else
					m_IsActive = Value
					DirtyFields.Item("IsActive") = "IsActive"
					AssignmentParams.Item("@param_IsActive") = Value
				End If
			Else
				Throw New NoCurrentDeliveryaddressException
			End If

		End Set
	End Property

	''' <summary>
	''' Copies one reader row into the backing fields directly rather than through the properties.
	''' Loading therefore adds nothing to DirtyFields or AssignmentParams and ignores IsAffected and
	''' ExpressionParams. GetOrdinal throws on a missing column, so the query behind the reader must
	''' return all nineteen of these columns. A DBNull column is skipped and its field keeps
	''' whatever it held before, which is not reset to a default. Values are converted implicitly to
	''' each field's type, so a column of an incompatible type throws. The method is Overridable so
	''' a derived class can read extra columns.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			If Not (Reader.IsDBNull(Reader.GetOrdinal("Customercode"))) Then
				m_Customercode = Reader.GetValue(Reader.GetOrdinal("Customercode"))
			End If
			If Not (Reader.IsDBNull(Reader.GetOrdinal("Address1"))) Then
				m_Address1 = Reader.GetValue(Reader.GetOrdinal("Address1"))
			End If
			If Not (Reader.IsDBNull(Reader.GetOrdinal("Address2"))) Then
				m_Address2 = Reader.GetValue(Reader.GetOrdinal("Address2"))
			End If
			If Not (Reader.IsDBNull(Reader.GetOrdinal("Address3"))) Then
				m_Address3 = Reader.GetValue(Reader.GetOrdinal("Address3"))
			End If
			If Not (Reader.IsDBNull(Reader.GetOrdinal("Citycode"))) Then
				m_Citycode = Reader.GetValue(Reader.GetOrdinal("Citycode"))
			End If
			If Not (Reader.IsDBNull(Reader.GetOrdinal("Pincode"))) Then
				m_Pincode = Reader.GetValue(Reader.GetOrdinal("Pincode"))
			End If
			If Not (Reader.IsDBNull(Reader.GetOrdinal("StateCode"))) Then
				m_StateCode = Reader.GetValue(Reader.GetOrdinal("StateCode"))
			End If
			If Not (Reader.IsDBNull(Reader.GetOrdinal("Countrycode"))) Then
				m_Countrycode = Reader.GetValue(Reader.GetOrdinal("Countrycode"))
			End If
			If Not (Reader.IsDBNull(Reader.GetOrdinal("Contactperson"))) Then
				m_Contactperson = Reader.GetValue(Reader.GetOrdinal("Contactperson"))
			End If
			If Not (Reader.IsDBNull(Reader.GetOrdinal("Phoneno"))) Then
				m_Phoneno = Reader.GetValue(Reader.GetOrdinal("Phoneno"))
			End If
			If Not (Reader.IsDBNull(Reader.GetOrdinal("AddressCount"))) Then
				m_AddressCount = Reader.GetValue(Reader.GetOrdinal("AddressCount"))
			End If
			If Not (Reader.IsDBNull(Reader.GetOrdinal("Id"))) Then
				m_Id = Reader.GetValue(Reader.GetOrdinal("Id"))
			End If
			If Not (Reader.IsDBNull(Reader.GetOrdinal("Creationdate"))) Then
				m_Creationdate = Reader.GetValue(Reader.GetOrdinal("Creationdate"))
			End If
			If Not (Reader.IsDBNull(Reader.GetOrdinal("CreateByuser"))) Then
				m_CreateByuser = Reader.GetValue(Reader.GetOrdinal("CreateByuser"))
			End If
			If Not (Reader.IsDBNull(Reader.GetOrdinal("Modifieddate"))) Then
				m_Modifieddate = Reader.GetValue(Reader.GetOrdinal("Modifieddate"))
			End If
			If Not (Reader.IsDBNull(Reader.GetOrdinal("Modifiedbyuser"))) Then
				m_Modifiedbyuser = Reader.GetValue(Reader.GetOrdinal("Modifiedbyuser"))
			End If
			If Not (Reader.IsDBNull(Reader.GetOrdinal("Fax"))) Then
				m_Fax = Reader.GetValue(Reader.GetOrdinal("Fax"))
			End If
			If Not (Reader.IsDBNull(Reader.GetOrdinal("Email"))) Then
				m_Email = Reader.GetValue(Reader.GetOrdinal("Email"))
			End If
			If Not (Reader.IsDBNull(Reader.GetOrdinal("IsActive"))) Then
				m_IsActive = Reader.GetValue(Reader.GetOrdinal("IsActive"))
			End If
		Catch ex As Exception
			' The caught exception is thrown again without changes, so a caller sees the same
			' exception GetValue or GetOrdinal raised.
			Throw ex
		End Try
	End Sub

	Public Sub SetProperties(ByVal PropertyTable As Hashtable)
		Dim Key As String
		Try
			For Each Key In PropertyTable.Keys
				DirtyFields.Item(Replace(Key.ToString, " ", "")) = "" & Replace(Key.ToString, " ", "") & ""
				' Spaces are removed from both the DirtyFields key and the parameter name. A key
				' "Contact person" gives the DirtyFields key "Contactperson" and the parameter
				' "@param_Contactperson".
				AssignmentParams.Item("@param_" & Replace(Key.ToString, " ", "")) = PropertyTable.Item(Key)
			Next
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	''' <summary>
	''' Fills the caller's Hashtable in place. For each key, spaces are stripped and the public
	''' property of that name is found through reflection on the runtime type, so properties of a
	''' derived class can be reached too. Its value is then written back under the original key. For
	''' example, the key "Contact person" reads Contactperson and stores the result under "Contact
	''' person". Because the value comes through the property getter, an IsAffected state makes this
	''' throw NoCurrentDeliveryaddressException.
	''' </summary>
	Public Sub GetProperties(ByRef PropertyTable As Hashtable)
		Dim Key As String
		Dim PropertyDictionary As New Hashtable
		Dim ThisType As Type
		Dim PropertyInstance As System.Reflection.PropertyInfo
		Try
			ThisType = Me.GetType()
			' The keys and values are first copied into a separate Hashtable. Assigning into
			' PropertyTable while enumerating its own Keys would invalidate the enumerator.
			For Each Key In PropertyTable.Keys
				PropertyDictionary.Add(Key, PropertyTable.Item(Key))
			Next
			For Each Key In PropertyDictionary.Keys
				' Type.GetProperty with only a name matches case-sensitively and only public
				' properties, so "email" does not find Email.
				PropertyInstance = ThisType.GetProperty(Replace(Key, " ", ""))
				If PropertyInstance Is Nothing = False Then
					PropertyTable.Item(Key) = PropertyInstance.GetValue(Me, Nothing)
				Else
					' The exception is raised partway through the loop, so entries already
					' processed stay overwritten. Hashtable enumeration order is not defined, so
					' which entries those are can vary from run to run.
					Throw New PropertyNotFoundException("Property Not Found : " & Replace(Key, " ", "") & " in type DeliveryAddress", Replace(Key, " ", ""), "DeliveryAddress")
				End If
			Next
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

End Class
