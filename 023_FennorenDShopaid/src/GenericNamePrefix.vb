' Maps one row of the NamePrefix table to typed members and records pending column changes for the
' base GenericWrapper class. Each property setter stores its value in the private member, adds the
' column name to DirtyFields and puts the value in AssignmentParams under "@param_" plus the
' column name. SetProperties queues changes the same way from a Hashtable but leaves the members
' untouched. SetFieldValuesToFieldMembers fills the members from an open IDataReader row, and
' GetProperties reads them back out by reflection. Every getter and setter throws
' NoCurrentNamePrefixException while IsAffected is True.
Imports System.Data
''' <summary>
''' MustInherit, so an instance only comes from a derived class through one of the two Protected
''' constructors.
''' </summary>
<Serializable()> _
	Public MustInherit Class GenericNamePrefix : Inherits Fennoren.GenericWrapper
	''' <summary>
	''' Table is set to "NamePrefix" only after the base constructor has returned, so the base
	''' constructor runs before this assignment.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Table = "NamePrefix"
	End Sub
	''' <summary>
	''' Condition and IsLockRequired go straight to the base constructor, which decides what they
	''' select or lock.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Table = "NamePrefix"
	End Sub
	''' <summary>
	''' Holds 0 until a setter runs or a non-NULL PrefixCode column is loaded.
	''' </summary>
	Private m_PrefixCode As Integer
	Public Property PrefixCode() As Integer
		Get
			' The same IsAffected test opens every getter and setter in this class, so no property
			' can be read or written while it is True.
			If IsAffected = False Then
				Return m_PrefixCode
			Else
				Throw New NoCurrentNamePrefixException
			End If
		End Get
		Set(ByVal Value As Integer)
			If IsAffected = False Then
				' A column already bound to an expression in ExpressionParams cannot also take a
				' plain value. The check runs before anything changes, so a refused set leaves the
				' member, DirtyFields and AssignmentParams as they were.
				If ExpressionParams.ContainsKey("@param_PrefixCode") = True Then
					Throw New Fennoren.ExpressionFoundException("PrefixCode")
				End If
				m_PrefixCode = Value
				DirtyFields.Item("PrefixCode") = "PrefixCode"
				AssignmentParams.Item("@param_PrefixCode") = Value
			Else
				Throw New NoCurrentNamePrefixException
			End If
		End Set
	End Property
	Private m_PrefixName As String
	Public Property PrefixName() As String
		Get
			If IsAffected = False Then
				Return m_PrefixName
			Else
				Throw New NoCurrentNamePrefixException
			End If
		End Get
		Set(ByVal Value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_PrefixName") = True Then
					Throw New Fennoren.ExpressionFoundException("PrefixName")
				End If
				m_PrefixName = Value
				DirtyFields.Item("PrefixName") = "PrefixName"
				AssignmentParams.Item("@param_PrefixName") = Value
			Else
				Throw New NoCurrentNamePrefixException
			End If
		End Set
	End Property
	''' <summary>
	''' Stays at the Date default of midnight, 1 January of year 1, until set or loaded, because a
	''' NULL CreationDate column is skipped on load.
	''' </summary>
	Private m_CreationDate As Date
	Public Property CreationDate() As Date
		Get
			If IsAffected = False Then
				Return m_CreationDate
			Else
				Throw New NoCurrentNamePrefixException
			End If
		End Get
		Set(ByVal Value As Date)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_CreationDate") = True Then
					Throw New Fennoren.ExpressionFoundException("CreationDate")
				End If
				m_CreationDate = Value
				DirtyFields.Item("CreationDate") = "CreationDate"
				AssignmentParams.Item("@param_CreationDate") = Value
			Else
				Throw New NoCurrentNamePrefixException
			End If
		End Set
	End Property
	Private m_ModifiedDate As Date
	Public Property ModifiedDate() As Date
		Get
			If IsAffected = False Then
				Return m_ModifiedDate
			Else
				Throw New NoCurrentNamePrefixException
			End If
		End Get
		Set(ByVal Value As Date)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ModifiedDate") = True Then
					Throw New Fennoren.ExpressionFoundException("ModifiedDate")
				End If
				m_ModifiedDate = Value
				DirtyFields.Item("ModifiedDate") = "ModifiedDate"
				AssignmentParams.Item("@param_ModifiedDate") = Value
			Else
				Throw New NoCurrentNamePrefixException
			End If
		End Set
	End Property
	Private m_CreatedbyUser As String
	Public Property CreatedbyUser() As String
		Get
			If IsAffected = False Then
				Return m_CreatedbyUser
			Else
				Throw New NoCurrentNamePrefixException
			End If
		End Get
		Set(ByVal Value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_CreatedbyUser") = True Then
					Throw New Fennoren.ExpressionFoundException("CreatedbyUser")
				End If
				m_CreatedbyUser = Value
				DirtyFields.Item("CreatedbyUser") = "CreatedbyUser"
				AssignmentParams.Item("@param_CreatedbyUser") = Value
			Else
				Throw New NoCurrentNamePrefixException
			End If
		End Set
	End Property
	Private m_ModifiedbyUser As String
	Public Property ModifiedbyUser() As String
		Get
			If IsAffected = False Then
				Return m_ModifiedbyUser
			Else
				Throw New NoCurrentNamePrefixException
			End If
		End Get
		Set(ByVal Value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ModifiedbyUser") = True Then
					Throw New Fennoren.ExpressionFoundException("ModifiedbyUser")
				End If
				m_ModifiedbyUser = Value
				DirtyFields.Item("ModifiedbyUser") = "ModifiedbyUser"
				AssignmentParams.Item("@param_ModifiedbyUser") = Value
			Else
				Throw New NoCurrentNamePrefixException
			End If
		End Set
	End Property
	Private m_isActive As Boolean
	Public Property isActive() As Boolean
		Get
			If IsAffected = False Then
				Return m_isActive
			Else
				Throw New NoCurrentNamePrefixException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_isActive") = True Then
					Throw New Fennoren.ExpressionFoundException("isActive")
				End If
				m_isActive = Value
				DirtyFields.Item("isActive") = "isActive"
				AssignmentParams.Item("@param_isActive") = Value
			Else
				Throw New NoCurrentNamePrefixException
			End If
		End Set
	End Property
	''' <summary>
	''' Copies the reader's current row into the members without touching DirtyFields or
	''' AssignmentParams, so loaded values are not counted as pending changes. A NULL column is
	''' skipped and its member keeps its earlier value. Reloading into a used object can therefore
	''' leave an old value where the column is now NULL.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			' GetOrdinal throws IndexOutOfRangeException when the reader has no column of that
			' name, and the first handler turns this into a missing-field message.
			If Reader.IsDBNull(Reader.GetOrdinal("PrefixCode")) = False Then
				' CType converts the provider's value. A value that cannot become an Integer
				' raises InvalidCastException, which the general handler catches.
				m_PrefixCode = CType(Reader.GetValue(Reader.GetOrdinal("PrefixCode")), Integer)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("PrefixName")) = False Then
				m_PrefixName = CType(Reader.GetValue(Reader.GetOrdinal("PrefixName")), String)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) = False Then
				m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), Date)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) = False Then
				m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), Date)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) = False Then
				m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), String)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) = False Then
				m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), String)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("isActive")) = False Then
				m_isActive = CType(Reader.GetValue(Reader.GetOrdinal("isActive")), Boolean)
			End If
		Catch Ex As IndexOutOfRangeException
			' The reader is closed on both failure paths, so the caller cannot go on reading rows
			' from it after this method throws.
			Reader.Close()
			Throw New ApplicationException("The Field " & Ex.Message & " does not exist in table " & Table)
		Catch E As Exception
			Reader.Close()
			Throw E
		End Try
	End Sub
	''' <summary>
	''' Each key is marked dirty and its value queued as a parameter without going through the
	''' setters. The private members, the IsAffected test and the ExpressionParams check are all
	''' skipped, and keys are not checked against existing columns. The getters keep returning the
	''' old values after this call.
	''' </summary>
	Public Overloads Sub SetProperties(ByVal PropertyTable As Hashtable)
		Try
			Dim Key As String
			For Each Key In PropertyTable.Keys
				DirtyFields(Replace(Key.ToString(), " ", "")) = "" & Replace(Key.ToString(), " ", "") & ""
				' Spaces are dropped from both the parameter name and the dirty entry. Key "Prefix
				' Name" gives parameter "@param_PrefixName" and dirty entry "PrefixName".
				AssignmentParams.Item("@param_" + Replace(Key.ToString(), " ", "")) = PropertyTable(Key)
			Next
		Catch E As Exception
			Throw E
		End Try
	End Sub
	''' <summary>
	''' Replaces each value in PropertyTable with the current value of the public property its key
	''' names once spaces are removed. An empty table comes back unchanged.
	''' </summary>
	Public Overloads Sub GetProperties(ByRef PropertyTable As Hashtable)
		Try
			Dim Key As String
			Dim ProInf As System.Reflection.PropertyInfo
			Dim SelfType As System.Type
			' The keys are copied into Newhash first because assigning to PropertyTable while
			' enumerating its own Keys invalidates that enumerator.
			Dim Newhash As New Hashtable
			SelfType = Me.GetType
			For Each Key In PropertyTable.Keys
				Newhash.Add(Key, PropertyTable(Key))
			Next
			For Each Key In Newhash.Keys
				' GetProperty on the runtime type also finds properties declared by a derived
				' class. The lookup is case-sensitive, so the key "prefixname" is not found.
				ProInf = SelfType.GetProperty(Replace(Key, " ", ""))
				If ProInf Is Nothing = False Then
					' The value goes through the property getter, so with IsAffected True the
					' NoCurrentNamePrefixException arrives wrapped in a TargetInvocationException.
					' Entries handled before a failure keep their new values.
					PropertyTable.Item(Key) = ProInf.GetValue(Me, Nothing)
				Else
					' The message and the exception always name "NamePrefix" as the type, even
					' when called on a derived class.
					Throw New PropertyNotFoundException("Property Not Found : " + Replace(Key, " ", "") + " in type " & "NamePrefix", Replace(Key, " ", ""), "NamePrefix")
				End If
			Next
		Catch E As Exception
			Throw E
		End Try
	End Sub
End Class
