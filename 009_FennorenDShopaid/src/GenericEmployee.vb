' Holds one row of the Employee table in typed private fields, exposes each column as a property,
' and records every change in the base wrapper's DirtyFields and AssignmentParams collections. A
' derived class loads values by passing a reader positioned on a row to
' SetFieldValuesToFieldMembers, which fills the fields without marking anything dirty. Property
' setters and SetProperties then queue new values under "@param_" keys, and GetProperties reads
' values back by name through reflection. Every property accessor first checks the base IsAffected
' flag and throws NoCurrentEmployeeException when it is True. Both constructors point the base at
' the "Employee" table.
Imports Fennoren

<Serializable()> _
Public MustInherit Class GenericEmployee : Inherits GenericWrapper

#Region " Field Members "

	''' <summary>
	''' These fields are filled only by a property setter or by SetFieldValuesToFieldMembers, and a
	''' NULL column leaves a field at its previous value. On a fresh object that is Nothing for
	''' strings, 0 for integers, False for isActive and the default Date (midnight, 1 January year
	''' 1) for the dates.
	''' </summary>
	Private m_EmployeeCode                          As String
	Private m_EmployeeName                          As String
	Private m_PrefixCode                          As Integer
	Private m_DesignationCode                          As Integer
	Private m_Address1                          As String
	Private m_Address2                          As String
	Private m_Address3                          As String
	Private m_City                          As String
	Private m_State                          As String
	Private m_Pincode                          As String
	Private m_PhoneNo                          As String
	Private m_CellNo                          As String
	Private m_Emailid                          As String
	Private m_CreationDate                          As Date
	Private m_ModifiedDate                          As Date
	Private m_CreatedbyUser                          As String
	Private m_ModifiedbyUser                          As String
	Private m_isActive                          As Boolean

#End Region

#Region " Properties "

	''' <summary>
	''' Every property below follows this pattern. The getter returns the field only while
	''' IsAffected is False and throws NoCurrentEmployeeException otherwise, so reading a value is
	''' refused in exactly the state where writing is refused.
	''' </summary>
	Public Property EmployeeCode() As String
		Get
			If Not MyBase.IsAffected Then
				Return Me.m_EmployeeCode
			Else
				Throw New NoCurrentEmployeeException()
			End If
		End Get
		Set(ByVal value As String)
			' The checks run in a fixed order: IsAffected, then the ExpressionParams key, then the
			' assignment. A rejected set therefore leaves the field, DirtyFields and
			' AssignmentParams all unchanged.
			If Not MyBase.IsAffected Then
				' A column already bound to an expression under the same "@param_" key cannot also
				' take a plain value, so this setter throws ExpressionFoundException rather than
				' let the two compete.
				If MyBase.ExpressionParams.ContainsKey("@param_EmployeeCode") Then
					Throw New ExpressionFoundException("EmployeeCode")
				End If
				Me.m_EmployeeCode = value
				' DirtyFields uses the column name as both key and value, so setting the same
				' property twice leaves one entry. AssignmentParams is overwritten, so only the
				' last value set is kept, for example "E2" after setting "E1" and then "E2".
				MyBase.DirtyFields("EmployeeCode") = "EmployeeCode"
				MyBase.AssignmentParams("@param_EmployeeCode") = value
			Else
				Throw New NoCurrentEmployeeException()
			End If
		End Set
	End Property

	Public Property EmployeeName() As String
		Get
			If Not MyBase.IsAffected Then
				Return Me.m_EmployeeName
			Else
				Throw New NoCurrentEmployeeException()
			End If
		End Get
		Set(ByVal value As String)
			If Not MyBase.IsAffected Then
				If MyBase.ExpressionParams.ContainsKey("@param_EmployeeName") Then
					Throw New ExpressionFoundException("EmployeeName")
				End If
				Me.m_EmployeeName = value
				MyBase.DirtyFields("EmployeeName") = "EmployeeName"
				MyBase.AssignmentParams("@param_EmployeeName") = value
			Else
				Throw New NoCurrentEmployeeException()
			End If
		End Set
	End Property

	''' <summary>
	''' Because a NULL column is skipped on load, a value of 0 here cannot tell an unset or NULL
	''' PrefixCode from a stored 0. The same holds for DesignationCode.
	''' </summary>
	Public Property PrefixCode() As Integer
		Get
			If Not MyBase.IsAffected Then
				Return Me.m_PrefixCode
			Else
				Throw New NoCurrentEmployeeException()
			End If
		End Get
		Set(ByVal value As Integer)
			If Not MyBase.IsAffected Then
				If MyBase.ExpressionParams.ContainsKey("@param_PrefixCode") Then
					Throw New ExpressionFoundException("PrefixCode")
				End If
				Me.m_PrefixCode = value
				MyBase.DirtyFields("PrefixCode") = "PrefixCode"
				MyBase.AssignmentParams("@param_PrefixCode") = value
			Else
				Throw New NoCurrentEmployeeException()
			End If
		End Set
	End Property

	Public Property DesignationCode() As Integer
		Get
			If Not MyBase.IsAffected Then
				Return Me.m_DesignationCode
			Else
				Throw New NoCurrentEmployeeException()
			End If
		End Get
		Set(ByVal value As Integer)
			If Not MyBase.IsAffected Then
				If MyBase.ExpressionParams.ContainsKey("@param_DesignationCode") Then
					Throw New ExpressionFoundException("DesignationCode")
				End If
				Me.m_DesignationCode = value
				MyBase.DirtyFields("DesignationCode") = "DesignationCode"
				MyBase.AssignmentParams("@param_DesignationCode") = value
			Else
				Throw New NoCurrentEmployeeException()
			End If
		End Set
	End Property

	Public Property Address1() As String
		Get
			If Not MyBase.IsAffected Then
				Return Me.m_Address1
			Else
				Throw New NoCurrentEmployeeException()
			End If
		End Get
		Set(ByVal value As String)
			If Not MyBase.IsAffected Then
				If MyBase.ExpressionParams.ContainsKey("@param_Address1") Then
					Throw New ExpressionFoundException("Address1")
				End If
				Me.m_Address1 = value
				MyBase.DirtyFields("Address1") = "Address1"
				MyBase.AssignmentParams("@param_Address1") = value
			Else
				Throw New NoCurrentEmployeeException()
			End If
		End Set
	End Property

	Public Property Address2() As String
		Get
			If Not MyBase.IsAffected Then
				Return Me.m_Address2
			Else
				Throw New NoCurrentEmployeeException()
			End If
		End Get
		Set(ByVal value As String)
			If Not MyBase.IsAffected Then
				If MyBase.ExpressionParams.ContainsKey("@param_Address2") Then
					Throw New ExpressionFoundException("Address2")
				End If
				Me.m_Address2 = value
				MyBase.DirtyFields("Address2") = "Address2"
				MyBase.AssignmentParams("@param_Address2") = value
			Else
				Throw New NoCurrentEmployeeException()
			End If
		End Set
	End Property

	Public Property Address3() As String
		Get
			If Not MyBase.IsAffected Then
				Return Me.m_Address3
			Else
				Throw New NoCurrentEmployeeException()
			End If
		End Get
		Set(ByVal value As String)
			If Not MyBase.IsAffected Then
				If MyBase.ExpressionParams.ContainsKey("@param_Address3") Then
					Throw New ExpressionFoundException("Address3")
				End If
				Me.m_Address3 = value
				MyBase.DirtyFields("Address3") = "Address3"
				MyBase.AssignmentParams("@param_Address3") = value
			Else
				Throw New NoCurrentEmployeeException()
			End If
		End Set
	End Property

	Public Property City() As String
		Get
			If Not MyBase.IsAffected Then
				Return Me.m_City
			Else
				Throw New NoCurrentEmployeeException()
			End If
		End Get
		Set(ByVal value As String)
			If Not MyBase.IsAffected Then
				If MyBase.ExpressionParams.ContainsKey("@param_City") Then
					Throw New ExpressionFoundException("City")
				End If
				Me.m_City = value
				MyBase.DirtyFields("City") = "City"
				MyBase.AssignmentParams("@param_City") = value
			Else
				Throw New NoCurrentEmployeeException()
			End If
		End Set
	End Property

	Public Property State() As String
		Get
			If Not MyBase.IsAffected Then
				Return Me.m_State
			Else
				Throw New NoCurrentEmployeeException()
			End If
		End Get
		Set(ByVal value As String)
			If Not MyBase.IsAffected Then
				If MyBase.ExpressionParams.ContainsKey("@param_State") Then
					Throw New ExpressionFoundException("State")
				End If
				Me.m_State = value
				MyBase.DirtyFields("State") = "State"
				MyBase.AssignmentParams("@param_State") = value
			Else
				Throw New NoCurrentEmployeeException()
			End If
		End Set
	End Property

	Public Property Pincode() As String
		Get
			If Not MyBase.IsAffected Then
				Return Me.m_Pincode
			Else
				Throw New NoCurrentEmployeeException()
			End If
		End Get
		Set(ByVal value As String)
			If Not MyBase.IsAffected Then
				If MyBase.ExpressionParams.ContainsKey("@param_Pincode") Then
					Throw New ExpressionFoundException("Pincode")
				End If
				Me.m_Pincode = value
				MyBase.DirtyFields("Pincode") = "Pincode"
				MyBase.AssignmentParams("@param_Pincode") = value
			Else
				Throw New NoCurrentEmployeeException()
			End If
		End Set
	End Property

	Public Property PhoneNo() As String
		Get
			If Not MyBase.IsAffected Then
				Return Me.m_PhoneNo
			Else
				Throw New NoCurrentEmployeeException()
			End If
		End Get
		Set(ByVal value As String)
			If Not MyBase.IsAffected Then
				If MyBase.ExpressionParams.ContainsKey("@param_PhoneNo") Then
					Throw New ExpressionFoundException("PhoneNo")
				End If
				Me.m_PhoneNo = value
				MyBase.DirtyFields("PhoneNo") = "PhoneNo"
				MyBase.AssignmentParams("@param_PhoneNo") = value
			Else
				Throw New NoCurrentEmployeeException()
			End If
		End Set
	End Property

	Public Property CellNo() As String
		Get
			If Not MyBase.IsAffected Then
				Return Me.m_CellNo
			Else
				Throw New NoCurrentEmployeeException()
			End If
		End Get
		Set(ByVal value As String)
			If Not MyBase.IsAffected Then
				If MyBase.ExpressionParams.ContainsKey("@param_CellNo") Then
					Throw New ExpressionFoundException("CellNo")
				End If
				Me.m_CellNo = value
				MyBase.DirtyFields("CellNo") = "CellNo"
				MyBase.AssignmentParams("@param_CellNo") = value
			Else
				Throw New NoCurrentEmployeeException()
			End If
		End Set
	End Property

	Public Property Emailid() As String
		Get
			If Not MyBase.IsAffected Then
				Return Me.m_Emailid
			Else
				Throw New NoCurrentEmployeeException()
			End If
		End Get
		Set(ByVal value As String)
			If Not MyBase.IsAffected Then
				If MyBase.ExpressionParams.ContainsKey("@param_Emailid") Then
					Throw New ExpressionFoundException("Emailid")
				End If
				Me.m_Emailid = value
				MyBase.DirtyFields("Emailid") = "Emailid"
				MyBase.AssignmentParams("@param_Emailid") = value
			Else
				Throw New NoCurrentEmployeeException()
			End If
		End Set
	End Property

	''' <summary>
	''' CreationDate, ModifiedDate, CreatedbyUser and ModifiedbyUser are only ever set by callers or
	''' loaded from the reader. Nothing in this class stamps them, so a caller that wants them
	''' written must set them explicitly.
	''' </summary>
	Public Property CreationDate() As Date
		Get
			If Not MyBase.IsAffected Then
				Return Me.m_CreationDate
			Else
				Throw New NoCurrentEmployeeException()
			End If
		End Get
		Set(ByVal value As Date)
			If Not MyBase.IsAffected Then
				If MyBase.ExpressionParams.ContainsKey("@param_CreationDate") Then
					Throw New ExpressionFoundException("CreationDate")
				End If
				Me.m_CreationDate = value
				MyBase.DirtyFields("CreationDate") = "CreationDate"
				MyBase.AssignmentParams("@param_CreationDate") = value
			Else
				Throw New NoCurrentEmployeeException()
			End If
		End Set
	End Property

	Public Property ModifiedDate() As Date
		Get
			If Not MyBase.IsAffected Then
				Return Me.m_ModifiedDate
			Else
				Throw New NoCurrentEmployeeException()
			End If
		End Get
		Set(ByVal value As Date)
			If Not MyBase.IsAffected Then
				If MyBase.ExpressionParams.ContainsKey("@param_ModifiedDate") Then
					Throw New ExpressionFoundException("ModifiedDate")
				End If
				Me.m_ModifiedDate = value
				MyBase.DirtyFields("ModifiedDate") = "ModifiedDate"
				MyBase.AssignmentParams("@param_ModifiedDate") = value
			Else
				Throw New NoCurrentEmployeeException()
			End If
		End Set
	End Property

	Public Property CreatedbyUser() As String
		Get
			If Not MyBase.IsAffected Then
				Return Me.m_CreatedbyUser
			Else
				Throw New NoCurrentEmployeeException()
			End If
		End Get
		Set(ByVal value As String)
			If Not MyBase.IsAffected Then
				If MyBase.ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
					Throw New ExpressionFoundException("CreatedbyUser")
				End If
				Me.m_CreatedbyUser = value
				MyBase.DirtyFields("CreatedbyUser") = "CreatedbyUser"
				MyBase.AssignmentParams("@param_CreatedbyUser") = value
			Else
				Throw New NoCurrentEmployeeException()
			End If
		End Set
	End Property

	Public Property ModifiedbyUser() As String
		Get
			If Not MyBase.IsAffected Then
				Return Me.m_ModifiedbyUser
			Else
				Throw New NoCurrentEmployeeException()
			End If
		End Get
		Set(ByVal value As String)
			If Not MyBase.IsAffected Then
				If MyBase.ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
					Throw New ExpressionFoundException("ModifiedbyUser")
				End If
				Me.m_ModifiedbyUser = value
				MyBase.DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
				MyBase.AssignmentParams("@param_ModifiedbyUser") = value
			Else
				Throw New NoCurrentEmployeeException()
			End If
		End Set
	End Property

	''' <summary>
	''' A NULL isActive column leaves this at False on a fresh object, which reads the same as an
	''' inactive row.
	''' </summary>
	Public Property isActive() As Boolean
		Get
			If Not MyBase.IsAffected Then
				Return Me.m_isActive
			Else
				Throw New NoCurrentEmployeeException()
			End If
		End Get
		Set(ByVal value As Boolean)
			If Not MyBase.IsAffected Then
				If MyBase.ExpressionParams.ContainsKey("@param_isActive") Then
					Throw New ExpressionFoundException("isActive")
				End If
				Me.m_isActive = value
				MyBase.DirtyFields("isActive") = "isActive"
				MyBase.AssignmentParams("@param_isActive") = value
			Else
				Throw New NoCurrentEmployeeException()
			End If
		End Set
	End Property

#End Region

	''' <summary>
	''' Creates a wrapper with no selection condition. Table is assigned only after the base
	''' constructor has returned.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		MyBase.Table = "Employee"
	End Sub

	''' <summary>
	''' Condition, the optional transaction and IsLockRequired are forwarded unchanged to the base,
	''' and Table is again set only after the base constructor has finished.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		MyBase.Table = "Employee"
	End Sub

	''' <summary>
	''' The reader must already be positioned on a row. Columns are looked up by name with
	''' GetOrdinal, so column order does not matter, but a column missing from the result set makes
	''' GetOrdinal throw and stops the copy partway through. The fields assigned up to that point
	''' keep their new values.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			' Skipping NULLs means a reused object keeps stale values for NULL columns instead of
			' clearing them.
			If  ( Not (Reader.IsDBNull(Reader.GetOrdinal("EmployeeCode"))) ) Then
				Me.m_EmployeeCode = CStr(Reader.GetValue(Reader.GetOrdinal("EmployeeCode")))
			End If
			If  ( Not (Reader.IsDBNull(Reader.GetOrdinal("EmployeeName"))) ) Then
				Me.m_EmployeeName = CStr(Reader.GetValue(Reader.GetOrdinal("EmployeeName")))
			End If
			If  ( Not (Reader.IsDBNull(Reader.GetOrdinal("PrefixCode"))) ) Then
				' CInt rounds fractional values to the nearest even integer, so 2.5 becomes 2 and
				' 3.5 becomes 4. A value outside the Int32 range throws OverflowException.
				Me.m_PrefixCode = CInt(Reader.GetValue(Reader.GetOrdinal("PrefixCode")))
			End If
			If  ( Not (Reader.IsDBNull(Reader.GetOrdinal("DesignationCode"))) ) Then
				Me.m_DesignationCode = CInt(Reader.GetValue(Reader.GetOrdinal("DesignationCode")))
			End If
			If  ( Not (Reader.IsDBNull(Reader.GetOrdinal("Address1"))) ) Then
				Me.m_Address1 = CStr(Reader.GetValue(Reader.GetOrdinal("Address1")))
			End If
			If  ( Not (Reader.IsDBNull(Reader.GetOrdinal("Address2"))) ) Then
				Me.m_Address2 = CStr(Reader.GetValue(Reader.GetOrdinal("Address2")))
			End If
			If  ( Not (Reader.IsDBNull(Reader.GetOrdinal("Address3"))) ) Then
				Me.m_Address3 = CStr(Reader.GetValue(Reader.GetOrdinal("Address3")))
			End If
			If  ( Not (Reader.IsDBNull(Reader.GetOrdinal("City"))) ) Then
				Me.m_City = CStr(Reader.GetValue(Reader.GetOrdinal("City")))
			End If
			If  ( Not (Reader.IsDBNull(Reader.GetOrdinal("State"))) ) Then
				Me.m_State = CStr(Reader.GetValue(Reader.GetOrdinal("State")))
			End If
			If  ( Not (Reader.IsDBNull(Reader.GetOrdinal("Pincode"))) ) Then
				Me.m_Pincode = CStr(Reader.GetValue(Reader.GetOrdinal("Pincode")))
			End If
			If  ( Not (Reader.IsDBNull(Reader.GetOrdinal("PhoneNo"))) ) Then
				Me.m_PhoneNo = CStr(Reader.GetValue(Reader.GetOrdinal("PhoneNo")))
			End If
			If  ( Not (Reader.IsDBNull(Reader.GetOrdinal("CellNo"))) ) Then
				Me.m_CellNo = CStr(Reader.GetValue(Reader.GetOrdinal("CellNo")))
			End If
			If  ( Not (Reader.IsDBNull(Reader.GetOrdinal("Emailid"))) ) Then
				Me.m_Emailid = CStr(Reader.GetValue(Reader.GetOrdinal("Emailid")))
			End If
			If  ( Not (Reader.IsDBNull(Reader.GetOrdinal("CreationDate"))) ) Then
				' CDate accepts a date value or a date string in the current culture's format. Any
				' other value raises InvalidCastException.
				Me.m_CreationDate = CDate(Reader.GetValue(Reader.GetOrdinal("CreationDate")))
			End If
			If  ( Not (Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate"))) ) Then
				Me.m_ModifiedDate = CDate(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")))
			End If
			If  ( Not (Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser"))) ) Then
				Me.m_CreatedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")))
			End If
			If  ( Not (Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser"))) ) Then
				Me.m_ModifiedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")))
			End If
			If  ( Not (Reader.IsDBNull(Reader.GetOrdinal("isActive"))) ) Then
				' CBool maps any nonzero number to True and zero to False, and parses the strings
				' "True" and "False". Other strings throw.
				Me.m_isActive = CBool(Reader.GetValue(Reader.GetOrdinal("isActive")))
			End If
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	''' <summary>
	''' Each key is treated as a column name and the value is queued for writing. This bypasses both
	''' the IsAffected and ExpressionParams checks, and it never updates the private fields, so the
	''' getters keep returning the old values. An empty table changes nothing, and keys that match
	''' no column are accepted without complaint.
	''' </summary>
	Public Overloads Sub SetProperties(ByVal PropertyTable As Hashtable)
		Try
			Dim fld As String
			For Each fld In PropertyTable.Keys
				' Spaces are kept in the DirtyFields entry but removed from the parameter name. A
				' key "Employee Name" therefore gives DirtyFields("Employee Name") and
				' AssignmentParams("@param_EmployeeName").
				MyBase.DirtyFields(fld) = "" & fld & ""
				MyBase.AssignmentParams("@param_" & Replace(fld.ToString, " ", "")) = PropertyTable(fld)
			Next
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	''' <summary>
	''' Fills in the values of the keys the caller supplies and leaves the key set unchanged. The
	''' ByRef table is updated in place and not replaced.
	''' </summary>
	Public Overloads Sub GetProperties(ByRef PropertyTable As Hashtable)
		Dim objType As Type = Me.GetType()

		Dim objPropInfo As Reflection.PropertyInfo
		Dim fld As String

		Dim objPropertyTable As New Hashtable

		Try
			' The keys are copied into a separate table first. Assigning to PropertyTable while
			' enumerating its own Keys would make the Hashtable enumerator throw
			' InvalidOperationException.
			For Each fld In PropertyTable.Keys
				objPropertyTable.Add(fld, PropertyTable(fld))
			Next

			For Each fld In objPropertyTable.Keys
				' The property is looked up on the runtime type, so properties added by a derived
				' class are found too. The lookup is case-sensitive, and spaces are stripped so
				' that "Employee Name" resolves to EmployeeName.
				objPropInfo = objType.GetProperty(Replace(fld, " ", "").ToString)
				If objPropInfo Is Nothing = False Then
					' If the getter throws, for example NoCurrentEmployeeException while
					' IsAffected is True, reflection wraps that exception in a
					' TargetInvocationException.
					PropertyTable(fld) = objPropInfo.GetValue(Me, Nothing)
				Else
					' An unknown name stops the loop. Keys already processed keep their new
					' values, and the remaining keys keep whatever the caller passed in.
					Throw New PropertyNotFoundException("Property Not Found : " & Replace(fld, " ", "").ToString & " in type Employee", Replace(fld, " ", "").ToString, "Employee")
				End If
			Next
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

End Class
