' Serves as the abstract base for one record of the CBank table, layered on
' Fennoren.GenericWrapper, with each column held in a private field. Every property getter and
' setter first checks IsAffected and throws NoCurrentCBankException when it is True. A successful
' setter stores the value and also records the column name in DirtyFields and the value in
' AssignmentParams under "@param_<name>". SetFieldValuesToFieldMembers loads the fields from a
' data reader by column name. SetProperties and GetProperties move values in and out by name
' through a Hashtable, and both constructors set Table to "CBank".
Imports System.Data

''' <summary>
''' SerializableAttribute is not inherited, so each concrete subclass needs its own attribute to be
''' serializable.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericCBank
	Inherits Fennoren.GenericWrapper

	'Member variable declarations of CBank table
	Private m_Bankcode As Integer
	Private m_Bankname As String
	Private m_Abbreviation As String
	Private m_Address1 As String
	Private m_Address2 As String
	Private m_Address3 As String
	Private m_Citycode As Integer
	Private m_State As String
	Private m_Pincode As String
	Private m_Phone As String
	Private m_Email As String
	Private m_CreationDate As Date
	Private m_ModifiedDate As Date
	Private m_CreatedbyUser As String
	Private m_ModifiedbyUser As String
	Private m_isActive As Boolean
	Private m_MobileNumber As String
	Private m_OldCode As String
	Private m_BankBranch As String

	Public Property Bankcode() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_Bankcode
			Else
				Throw New NoCurrentCBankException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				' This check runs before any state changes. If "@param_Bankcode" is already in
				' ExpressionParams, the setter throws and leaves the field, DirtyFields and
				' AssignmentParams as they were.
				If Me.ExpressionParams.ContainsKey("@param_Bankcode") Then
					Throw New Fennoren.ExpressionFoundException("Bankcode")
				End If
				m_Bankcode = Value
				' The key and the value are the same name, so setting the property twice
				' overwrites the entry rather than adding a second one. The later value also
				' replaces the earlier one in AssignmentParams.
				Me.DirtyFields("Bankcode") = "Bankcode"
				Me.AssignmentParams("@param_Bankcode") = Value
			Else
				Throw New NoCurrentCBankException()
			End If
		End Set
	End Property
	Public Property Bankname() As String
		Get
			If Not Me.IsAffected Then
				Return m_Bankname
			Else
				Throw New NoCurrentCBankException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_Bankname") Then
					Throw New Fennoren.ExpressionFoundException("Bankname")
				End If
				m_Bankname = Value
				Me.DirtyFields("Bankname") = "Bankname"
				Me.AssignmentParams("@param_Bankname") = Value
			Else
				Throw New NoCurrentCBankException()
			End If
		End Set
	End Property
	Public Property Abbreviation() As String
		Get
			If Not Me.IsAffected Then
				Return m_Abbreviation
			Else
				Throw New NoCurrentCBankException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_Abbreviation") Then
					Throw New Fennoren.ExpressionFoundException("Abbreviation")
				End If
				m_Abbreviation = Value
				Me.DirtyFields("Abbreviation") = "Abbreviation"
				Me.AssignmentParams("@param_Abbreviation") = Value
			Else
				Throw New NoCurrentCBankException()
			End If
		End Set
	End Property
	Public Property Address1() As String
		Get
			If Not Me.IsAffected Then
				Return m_Address1
			Else
				Throw New NoCurrentCBankException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_Address1") Then
					Throw New Fennoren.ExpressionFoundException("Address1")
				End If
				m_Address1 = Value
				Me.DirtyFields("Address1") = "Address1"
				Me.AssignmentParams("@param_Address1") = Value
			Else
				Throw New NoCurrentCBankException()
			End If
		End Set
	End Property
	Public Property Address2() As String
		Get
			If Not Me.IsAffected Then
				Return m_Address2
			Else
				Throw New NoCurrentCBankException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_Address2") Then
					Throw New Fennoren.ExpressionFoundException("Address2")
				End If
				m_Address2 = Value
				Me.DirtyFields("Address2") = "Address2"
				Me.AssignmentParams("@param_Address2") = Value
			Else
				Throw New NoCurrentCBankException()
			End If
		End Set
	End Property
	Public Property Address3() As String
		Get
			If Not Me.IsAffected Then
				Return m_Address3
			Else
				Throw New NoCurrentCBankException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_Address3") Then
					Throw New Fennoren.ExpressionFoundException("Address3")
				End If
				m_Address3 = Value
				Me.DirtyFields("Address3") = "Address3"
				Me.AssignmentParams("@param_Address3") = Value
			Else
				Throw New NoCurrentCBankException()
			End If
		End Set
	End Property
	''' <summary>
	''' The city code is kept as an Integer. A NULL column therefore cannot be told apart from a
	''' stored 0 once loaded.
	''' </summary>
	Public Property Citycode() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_Citycode
			Else
				Throw New NoCurrentCBankException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_Citycode") Then
					Throw New Fennoren.ExpressionFoundException("Citycode")
				End If
				m_Citycode = Value
				Me.DirtyFields("Citycode") = "Citycode"
				Me.AssignmentParams("@param_Citycode") = Value
			Else
				Throw New NoCurrentCBankException()
			End If
		End Set
	End Property
	Public Property State() As String
		Get
			If Not Me.IsAffected Then
				Return m_State
			Else
				Throw New NoCurrentCBankException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_State") Then
					Throw New Fennoren.ExpressionFoundException("State")
				End If
				m_State = Value
				Me.DirtyFields("State") = "State"
				Me.AssignmentParams("@param_State") = Value
			Else
				Throw New NoCurrentCBankException()
			End If
		End Set
	End Property
	Public Property Pincode() As String
		Get
			If Not Me.IsAffected Then
				Return m_Pincode
			Else
				Throw New NoCurrentCBankException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_Pincode") Then
					Throw New Fennoren.ExpressionFoundException("Pincode")
				End If
				m_Pincode = Value
				Me.DirtyFields("Pincode") = "Pincode"
				Me.AssignmentParams("@param_Pincode") = Value
			Else
				Throw New NoCurrentCBankException()
			End If
		End Set
	End Property
	Public Property Phone() As String
		Get
			If Not Me.IsAffected Then
				Return m_Phone
			Else
				Throw New NoCurrentCBankException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_Phone") Then
					Throw New Fennoren.ExpressionFoundException("Phone")
				End If
				m_Phone = Value
				Me.DirtyFields("Phone") = "Phone"
				Me.AssignmentParams("@param_Phone") = Value
			Else
				Throw New NoCurrentCBankException()
			End If
		End Set
	End Property
	Public Property Email() As String
		Get
			If Not Me.IsAffected Then
				Return m_Email
			Else
				Throw New NoCurrentCBankException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_Email") Then
					Throw New Fennoren.ExpressionFoundException("Email")
				End If
				m_Email = Value
				Me.DirtyFields("Email") = "Email"
				Me.AssignmentParams("@param_Email") = Value
			Else
				Throw New NoCurrentCBankException()
			End If
		End Set
	End Property
	''' <summary>
	''' Date fields cannot hold Nothing. An unloaded or NULL CreationDate reads back as Date's
	''' default value rather than failing.
	''' </summary>
	Public Property CreationDate() As Date
		Get
			If Not Me.IsAffected Then
				Return m_CreationDate
			Else
				Throw New NoCurrentCBankException()
			End If
		End Get
		Set(ByVal Value As Date)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_CreationDate") Then
					Throw New Fennoren.ExpressionFoundException("CreationDate")
				End If
				m_CreationDate = Value
				Me.DirtyFields("CreationDate") = "CreationDate"
				Me.AssignmentParams("@param_CreationDate") = Value
			Else
				Throw New NoCurrentCBankException()
			End If
		End Set
	End Property
	Public Property ModifiedDate() As Date
		Get
			If Not Me.IsAffected Then
				Return m_ModifiedDate
			Else
				Throw New NoCurrentCBankException()
			End If
		End Get
		Set(ByVal Value As Date)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_ModifiedDate") Then
					Throw New Fennoren.ExpressionFoundException("ModifiedDate")
				End If
				m_ModifiedDate = Value
				Me.DirtyFields("ModifiedDate") = "ModifiedDate"
				Me.AssignmentParams("@param_ModifiedDate") = Value
			Else
				Throw New NoCurrentCBankException()
			End If
		End Set
	End Property
	Public Property CreatedbyUser() As String
		Get
			If Not Me.IsAffected Then
				Return m_CreatedbyUser
			Else
				Throw New NoCurrentCBankException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
					Throw New Fennoren.ExpressionFoundException("CreatedbyUser")
				End If
				m_CreatedbyUser = Value
				Me.DirtyFields("CreatedbyUser") = "CreatedbyUser"
				Me.AssignmentParams("@param_CreatedbyUser") = Value
			Else
				Throw New NoCurrentCBankException()
			End If
		End Set
	End Property
	Public Property ModifiedbyUser() As String
		Get
			If Not Me.IsAffected Then
				Return m_ModifiedbyUser
			Else
				Throw New NoCurrentCBankException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
					Throw New Fennoren.ExpressionFoundException("ModifiedbyUser")
				End If
				m_ModifiedbyUser = Value
				Me.DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
				Me.AssignmentParams("@param_ModifiedbyUser") = Value
			Else
				Throw New NoCurrentCBankException()
			End If
		End Set
	End Property
	''' <summary>
	''' The Boolean flag has the same limit: a NULL isActive column leaves the field False on a new
	''' object.
	''' </summary>
	Public Property isActive() As Boolean
		Get
			If Not Me.IsAffected Then
				Return m_isActive
			Else
				Throw New NoCurrentCBankException()
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_isActive") Then
					Throw New Fennoren.ExpressionFoundException("isActive")
				End If
				m_isActive = Value
				Me.DirtyFields("isActive") = "isActive"
				Me.AssignmentParams("@param_isActive") = Value
			Else
				Throw New NoCurrentCBankException()
			End If
		End Set
	End Property
	Public Property MobileNumber() As String
		Get
			If Not Me.IsAffected Then
				Return m_MobileNumber
			Else
				Throw New NoCurrentCBankException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_MobileNumber") Then
					Throw New Fennoren.ExpressionFoundException("MobileNumber")
				End If
				m_MobileNumber = Value
				Me.DirtyFields("MobileNumber") = "MobileNumber"
				Me.AssignmentParams("@param_MobileNumber") = Value
			Else
				Throw New NoCurrentCBankException()
			End If
		End Set
	End Property
	Public Property OldCode() As String
		Get
			If Not Me.IsAffected Then
				Return m_OldCode
			Else
				Throw New NoCurrentCBankException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_OldCode") Then
					Throw New Fennoren.ExpressionFoundException("OldCode")
				End If
				m_OldCode = Value
				Me.DirtyFields("OldCode") = "OldCode"
				Me.AssignmentParams("@param_OldCode") = Value
			Else
				Throw New NoCurrentCBankException()
			End If
		End Set
	End Property
	Public Property BankBranch() As String
		Get
			If Not Me.IsAffected Then
				Return m_BankBranch
			Else
				Throw New NoCurrentCBankException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_BankBranch") Then
					Throw New Fennoren.ExpressionFoundException("BankBranch")
				End If
				m_BankBranch = Value
				Me.DirtyFields("BankBranch") = "BankBranch"
				Me.AssignmentParams("@param_BankBranch") = Value
			Else
				Throw New NoCurrentCBankException()
			End If
		End Set
	End Property
	''' <summary>
	''' Table is assigned only after the base constructor returns, and the Transaction argument
	''' defaults to Nothing.
	''' </summary>
	Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Me.Table = "CBank"
	End Sub
	''' <summary>
	''' Condition and IsLockRequired go straight to the base constructor unchanged, and
	''' IsLockRequired defaults to False. Table is then set to "CBank" as in the other constructor.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Me.Table = "CBank"
	End Sub
	''' <summary>
	''' Each column is found with GetOrdinal by name, so the reader's column order does not matter,
	''' but every listed column must be present. Values go into the private fields directly,
	''' bypassing the setters, so loading marks nothing in DirtyFields or AssignmentParams and skips
	''' the IsAffected check. Overridable, so a subclass can replace or extend the mapping.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			' Only non-NULL values are copied. If Bankcode is NULL, m_Bankcode keeps whatever it
			' held before, whether from an earlier load or an assignment.
			If Not (Reader.IsDBNull(Reader.GetOrdinal("Bankcode"))) Then
				' CType converts the boxed value. A column whose type cannot convert to Integer
				' raises InvalidCastException, which the general Catch below handles.
				m_Bankcode = CType(Reader.GetValue(Reader.GetOrdinal("Bankcode")), Integer)
			End If
			If Not (Reader.IsDBNull(Reader.GetOrdinal("Bankname"))) Then
				m_Bankname = CType(Reader.GetValue(Reader.GetOrdinal("Bankname")), String)
			End If
			If Not (Reader.IsDBNull(Reader.GetOrdinal("Abbreviation"))) Then
				m_Abbreviation = CType(Reader.GetValue(Reader.GetOrdinal("Abbreviation")), String)
			End If
			If Not (Reader.IsDBNull(Reader.GetOrdinal("Address1"))) Then
				m_Address1 = CType(Reader.GetValue(Reader.GetOrdinal("Address1")), String)
			End If
			If Not (Reader.IsDBNull(Reader.GetOrdinal("Address2"))) Then
				m_Address2 = CType(Reader.GetValue(Reader.GetOrdinal("Address2")), String)
			End If
			If Not (Reader.IsDBNull(Reader.GetOrdinal("Address3"))) Then
				m_Address3 = CType(Reader.GetValue(Reader.GetOrdinal("Address3")), String)
			End If
			If Not (Reader.IsDBNull(Reader.GetOrdinal("Citycode"))) Then
				m_Citycode = CType(Reader.GetValue(Reader.GetOrdinal("Citycode")), Integer)
			End If
			If Not (Reader.IsDBNull(Reader.GetOrdinal("State"))) Then
				m_State = CType(Reader.GetValue(Reader.GetOrdinal("State")), String)
			End If
			If Not (Reader.IsDBNull(Reader.GetOrdinal("Pincode"))) Then
				m_Pincode = CType(Reader.GetValue(Reader.GetOrdinal("Pincode")), String)
			End If
			If Not (Reader.IsDBNull(Reader.GetOrdinal("Phone"))) Then
				m_Phone = CType(Reader.GetValue(Reader.GetOrdinal("Phone")), String)
			End If
			If Not (Reader.IsDBNull(Reader.GetOrdinal("Email"))) Then
				m_Email = CType(Reader.GetValue(Reader.GetOrdinal("Email")), String)
			End If
			If Not (Reader.IsDBNull(Reader.GetOrdinal("CreationDate"))) Then
				m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), Date)
			End If
			If Not (Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate"))) Then
				m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), Date)
			End If
			If Not (Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser"))) Then
				m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), String)
			End If
			If Not (Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser"))) Then
				m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), String)
			End If
			If Not (Reader.IsDBNull(Reader.GetOrdinal("isActive"))) Then
				m_isActive = CType(Reader.GetValue(Reader.GetOrdinal("isActive")), Boolean)
			End If
			If Not (Reader.IsDBNull(Reader.GetOrdinal("MobileNumber"))) Then
				m_MobileNumber = CType(Reader.GetValue(Reader.GetOrdinal("MobileNumber")), String)
			End If
			If Not (Reader.IsDBNull(Reader.GetOrdinal("OldCode"))) Then
				m_OldCode = CType(Reader.GetValue(Reader.GetOrdinal("OldCode")), String)
			End If
			If Not (Reader.IsDBNull(Reader.GetOrdinal("BankBranch"))) Then
				m_BankBranch = CType(Reader.GetValue(Reader.GetOrdinal("BankBranch")), String)
			End If
		Catch ex As System.IndexOutOfRangeException
			'ex.Message Gives Name of the field 
			Reader.Close()
			' GetOrdinal raises IndexOutOfRangeException for an unknown column name, so this
			' branch reports a missing column in terms of the Table value. The reader is closed
			' first, so the caller cannot keep reading from it after either failure path.
			Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
		Catch exp As Exception
			' Any other failure, such as a cast error, also closes the reader before the exception
			' propagates.
			Reader.Close()
			Throw exp
		End Try
	End Sub

	''' <summary>
	''' Values are written only to DirtyFields and AssignmentParams. The m_ fields, IsAffected and
	''' ExpressionParams are never touched or checked, so the getters still return the old values
	''' afterward. A key need not match any property to be recorded.
	''' </summary>
	Public Sub SetProperties(ByVal PropertyTable As Hashtable)
		Dim strKey As String
		Try
			For Each strKey In PropertyTable.Keys
				' The dirty-field entry and the parameter name below both drop the key's spaces. For
				' a key "Bank name" this records DirtyFields("Bankname") and
				' AssignmentParams("@param_Bankname").
				Me.DirtyFields(Replace(strKey.ToString, " ", "")) = "" & Replace(strKey.ToString, " ", "") & ""
				' Item assignment overwrites an existing parameter of the same name. A key that
				' collapses to the same name as an earlier key, such as "Bank code" and
				' "Bankcode", leaves only the last value enumerated.
				Me.AssignmentParams.Item("@param_" & Replace(strKey.ToString, " ", "")) = PropertyTable(strKey)
			Next
		Catch excp As System.Exception
			Throw excp
		End Try
	End Sub 'SetProperties


	''' <summary>
	''' The table passes its keys in and receives the property values back in place of whatever
	''' values it held. Properties are looked up on the runtime type, so properties declared by a
	''' subclass are found as well.
	''' </summary>
	Public Sub GetProperties(ByRef PropertyTable As Hashtable)
		Dim strKey As String
		Dim objProperty As System.Reflection.PropertyInfo
		Dim RefObj As System.Type
		' The keys are copied into PropertyHolder because writing to PropertyTable while
		' enumerating its own Keys would make the enumerator throw InvalidOperationException.
		Dim PropertyHolder As New Hashtable
		Try
			RefObj = Me.GetType
			For Each strKey In PropertyTable.Keys
				' Add cannot collide here because every key comes from a single Hashtable, where
				' keys are already unique.
				PropertyHolder.Add(strKey, PropertyTable(strKey))
			Next 'strKey
			For Each strKey In PropertyHolder.Keys
				' Spaces are stripped before the lookup, so "Bank name" resolves to Bankname.
				' GetProperty with only a name matches case-sensitively against public properties.
				objProperty = RefObj.GetProperty(Replace(strKey, " ", ""))
				If Not objProperty Is Nothing Then
					' Nothing is the index argument for a non-indexed property. The value is read
					' through the getter, so a getter's NoCurrentCBankException surfaces wrapped
					' in a TargetInvocationException.
					PropertyTable.Item(strKey) = objProperty.GetValue(Me, Nothing)
				Else
					' An unmatched key stops the loop, but keys already handled keep their new
					' values. Because Hashtable enumeration order is unspecified, which entries
					' were updated before the failure is not predictable.
					Throw New PropertyNotFoundException("Property Not Found : " & Replace(strKey, " ", "") & " in type CBank", Replace(strKey, " ", ""), "CBank")
				End If
			Next 'str Key
		Catch excp As System.Exception
			Throw excp
		End Try
	End Sub 'GetProperties

End Class
