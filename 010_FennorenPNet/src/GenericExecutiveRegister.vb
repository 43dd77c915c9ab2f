Imports System
Imports System.Data
Imports System.Reflection

''' <summary>
''' Row wrapper for the ExecutiveRegister table. Setters record each change in DirtyFields and in
''' AssignmentParams under "p_" plus the column name.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericExecutiveRegister
	Inherits GenericWrapper	

	#Region " Member Variables " ' Class Level Data Members	 

		''' <summary>
		''' These fields are Protected, so a subclass can write them directly. Such writes skip
		''' dirty tracking and are not saved.
		''' </summary>
		Protected m_ExecutiveID As System.Int32
		''' <summary>
		''' Each String member holds Nothing until a setter or SetFieldValuesToFieldMembers writes
		''' it, and a NULL column on load does not overwrite it, so a fresh instance that loads a
		''' NULL column still returns Nothing for it.
		''' </summary>
		Protected m_Name As System.String
		Protected m_CompanyName As System.String
		Protected m_Address1 As System.String
		Protected m_Address2 As System.String
		Protected m_Address3 As System.String
		Protected m_City As System.String
		Protected m_Pincode As System.String
		Protected m_EmailID As System.String
		Protected m_PhoneNumber As System.String
		Protected m_Division As System.String
		Protected m_Designation As System.String
		Protected m_UserID As System.String
		Protected m_Password As System.String
		''' <summary>
		''' Until it is loaded or set, m_RegisteredOn holds DateTime's default value,
		''' DateTime.MinValue, and the getter returns that like any other value.
		''' </summary>
		Protected m_RegisteredOn As System.DateTime
		''' <summary>
		''' Until it is loaded or set, m_IsActive holds 0.
		''' </summary>
		Protected m_IsActive As System.Byte

	#End Region ' End of Member Variables 
        	
	#Region " Public Properties " ' Field Properties

		''' <summary>
		''' Every getter and setter throws NoCurrentExecutiveRegisterException once IsAffected is
		''' set. A setter throws ExpressionFoundException when the column already has an entry in
		''' ExpressionParams.
		''' </summary>
		Public Property ExecutiveID() As System.Int32
			Get
				' IsAffected is tested before the field is touched, so once the flag is set even a
				' value already held in memory can no longer be read.
				If Not Me.IsAffected Then
                    Return Me.m_ExecutiveID
                Else
                    Throw New NoCurrentExecutiveRegisterException()
                End If
            End Get
            Set(ByVal Value As System.Int32)
                ' IsAffected is tested before ExpressionParams, so on an affected instance
                ' NoCurrentExecutiveRegisterException is thrown even when the column also has an
                ' expression pending.
                If Not Me.IsAffected Then
                ' ExpressionParams and AssignmentParams use the same "p_" plus column key, which
                ' lets this check find an expression queued for the same column. Only the key's
                ' presence matters here, not the expression's value.
                If Not ExpressionParams.ContainsKey("p_ExecutiveID") Then
                    ' The member, the dirty mark and the parameter are written together, so after
                    ' a successful set the getter, DirtyFields and AssignmentParams agree. Setting
                    ' the same value again still marks the column dirty, and repeated sets keep
                    ' one entry per key holding the last value.
                    Me.m_ExecutiveID = Value
                    DirtyFields("ExecutiveID") = "ExecutiveID"
                    ' The value is queued as given. Unlike SetProperties, the setter does not turn
                    ' an empty or Nothing value into DBNull.
                    AssignmentParams("p_ExecutiveID") = Value
                Else
                    Throw New ExpressionFoundException("ExecutiveID")
                End If
                Else
                    Throw New NoCurrentExecutiveRegisterException()
                End If
            End Set
        End Property
		''' <summary>
		''' Name and every later property repeat the ExecutiveID pattern. Each spells its column in
		''' the ExpressionParams key, the DirtyFields key and value, the AssignmentParams key and
		''' the exception argument, so renaming a column means changing all of these together with
		''' the name read in SetFieldValuesToFieldMembers.
		''' </summary>
		Public Property Name() As System.String
			Get
				If Not Me.IsAffected Then
                    Return Me.m_Name
                Else
                    Throw New NoCurrentExecutiveRegisterException()
                End If
            End Get
            Set(ByVal Value As System.String)
                ' A Nothing string passes through unchanged. No trimming, length or format check
                ' is made on this or any other string property.
                If Not Me.IsAffected Then
                If Not ExpressionParams.ContainsKey("p_Name") Then
                    Me.m_Name = Value
                    DirtyFields("Name") = "Name"
                    AssignmentParams("p_Name") = Value
                Else
                    Throw New ExpressionFoundException("Name")
                End If
                Else
                    Throw New NoCurrentExecutiveRegisterException()
                End If
            End Set
        End Property
		Public Property CompanyName() As System.String
			Get
				If Not Me.IsAffected Then
                    Return Me.m_CompanyName
                Else
                    Throw New NoCurrentExecutiveRegisterException()
                End If
            End Get
            Set(ByVal Value As System.String)
                If Not Me.IsAffected Then
                If Not ExpressionParams.ContainsKey("p_CompanyName") Then
                    Me.m_CompanyName = Value
                    DirtyFields("CompanyName") = "CompanyName"
                    AssignmentParams("p_CompanyName") = Value
                Else
                    Throw New ExpressionFoundException("CompanyName")
                End If
                Else
                    Throw New NoCurrentExecutiveRegisterException()
                End If
            End Set
        End Property
		Public Property Address1() As System.String
			Get
				If Not Me.IsAffected Then
                    Return Me.m_Address1
                Else
                    Throw New NoCurrentExecutiveRegisterException()
                End If
            End Get
            Set(ByVal Value As System.String)
                If Not Me.IsAffected Then
                If Not ExpressionParams.ContainsKey("p_Address1") Then
                    Me.m_Address1 = Value
                    DirtyFields("Address1") = "Address1"
                    AssignmentParams("p_Address1") = Value
                Else
                    Throw New ExpressionFoundException("Address1")
                End If
                Else
                    Throw New NoCurrentExecutiveRegisterException()
                End If
            End Set
        End Property
		''' <summary>
		''' Address1, Address2 and Address3 are tracked separately, so setting one address line
		''' marks only that line dirty and queues only its parameter.
		''' </summary>
		Public Property Address2() As System.String
			Get
				If Not Me.IsAffected Then
                    Return Me.m_Address2
                Else
                    Throw New NoCurrentExecutiveRegisterException()
                End If
            End Get
            Set(ByVal Value As System.String)
                If Not Me.IsAffected Then
                If Not ExpressionParams.ContainsKey("p_Address2") Then
                    Me.m_Address2 = Value
                    DirtyFields("Address2") = "Address2"
                    AssignmentParams("p_Address2") = Value
                Else
                    Throw New ExpressionFoundException("Address2")
                End If
                Else
                    Throw New NoCurrentExecutiveRegisterException()
                End If
            End Set
        End Property
		Public Property Address3() As System.String
			Get
				If Not Me.IsAffected Then
                    Return Me.m_Address3
                Else
                    Throw New NoCurrentExecutiveRegisterException()
                End If
            End Get
            Set(ByVal Value As System.String)
                If Not Me.IsAffected Then
                If Not ExpressionParams.ContainsKey("p_Address3") Then
                    Me.m_Address3 = Value
                    DirtyFields("Address3") = "Address3"
                    AssignmentParams("p_Address3") = Value
                Else
                    Throw New ExpressionFoundException("Address3")
                End If
                Else
                    Throw New NoCurrentExecutiveRegisterException()
                End If
            End Set
        End Property
		Public Property City() As System.String
			Get
				If Not Me.IsAffected Then
                    Return Me.m_City
                Else
                    Throw New NoCurrentExecutiveRegisterException()
                End If
            End Get
            Set(ByVal Value As System.String)
                If Not Me.IsAffected Then
                If Not ExpressionParams.ContainsKey("p_City") Then
                    Me.m_City = Value
                    DirtyFields("City") = "City"
                    AssignmentParams("p_City") = Value
                Else
                    Throw New ExpressionFoundException("City")
                End If
                Else
                    Throw New NoCurrentExecutiveRegisterException()
                End If
            End Set
        End Property
		''' <summary>
		''' Pincode is a String, so leading zeros and any characters are kept exactly as given.
		''' Nothing here checks its form.
		''' </summary>
		Public Property Pincode() As System.String
			Get
				If Not Me.IsAffected Then
                    Return Me.m_Pincode
                Else
                    Throw New NoCurrentExecutiveRegisterException()
                End If
            End Get
            Set(ByVal Value As System.String)
                If Not Me.IsAffected Then
                If Not ExpressionParams.ContainsKey("p_Pincode") Then
                    Me.m_Pincode = Value
                    DirtyFields("Pincode") = "Pincode"
                    AssignmentParams("p_Pincode") = Value
                Else
                    Throw New ExpressionFoundException("Pincode")
                End If
                Else
                    Throw New NoCurrentExecutiveRegisterException()
                End If
            End Set
        End Property
		''' <summary>
		''' EmailID is stored and queued as given, with no format check.
		''' </summary>
		Public Property EmailID() As System.String
			Get
				If Not Me.IsAffected Then
                    Return Me.m_EmailID
                Else
                    Throw New NoCurrentExecutiveRegisterException()
                End If
            End Get
            Set(ByVal Value As System.String)
                If Not Me.IsAffected Then
                If Not ExpressionParams.ContainsKey("p_EmailID") Then
                    Me.m_EmailID = Value
                    DirtyFields("EmailID") = "EmailID"
                    AssignmentParams("p_EmailID") = Value
                Else
                    Throw New ExpressionFoundException("EmailID")
                End If
                Else
                    Throw New NoCurrentExecutiveRegisterException()
                End If
            End Set
        End Property
		Public Property PhoneNumber() As System.String
			Get
				If Not Me.IsAffected Then
                    Return Me.m_PhoneNumber
                Else
                    Throw New NoCurrentExecutiveRegisterException()
                End If
            End Get
            Set(ByVal Value As System.String)
                If Not Me.IsAffected Then
                If Not ExpressionParams.ContainsKey("p_PhoneNumber") Then
                    Me.m_PhoneNumber = Value
                    DirtyFields("PhoneNumber") = "PhoneNumber"
                    AssignmentParams("p_PhoneNumber") = Value
                Else
                    Throw New ExpressionFoundException("PhoneNumber")
                End If
                Else
                    Throw New NoCurrentExecutiveRegisterException()
                End If
            End Set
        End Property
		''' <summary>
		''' Division and Designation are separate columns with separate dirty marks, so changing one
		''' queues nothing for the other.
		''' </summary>
		Public Property Division() As System.String
			Get
				If Not Me.IsAffected Then
                    Return Me.m_Division
                Else
                    Throw New NoCurrentExecutiveRegisterException()
                End If
            End Get
            Set(ByVal Value As System.String)
                If Not Me.IsAffected Then
                If Not ExpressionParams.ContainsKey("p_Division") Then
                    Me.m_Division = Value
                    DirtyFields("Division") = "Division"
                    AssignmentParams("p_Division") = Value
                Else
                    Throw New ExpressionFoundException("Division")
                End If
                Else
                    Throw New NoCurrentExecutiveRegisterException()
                End If
            End Set
        End Property
		Public Property Designation() As System.String
			Get
				If Not Me.IsAffected Then
                    Return Me.m_Designation
                Else
                    Throw New NoCurrentExecutiveRegisterException()
                End If
            End Get
            Set(ByVal Value As System.String)
                If Not Me.IsAffected Then
                If Not ExpressionParams.ContainsKey("p_Designation") Then
                    Me.m_Designation = Value
                    DirtyFields("Designation") = "Designation"
                    AssignmentParams("p_Designation") = Value
                Else
                    Throw New ExpressionFoundException("Designation")
                End If
                Else
                    Throw New NoCurrentExecutiveRegisterException()
                End If
            End Set
        End Property
		Public Property UserID() As System.String
			Get
				If Not Me.IsAffected Then
                    Return Me.m_UserID
                Else
                    Throw New NoCurrentExecutiveRegisterException()
                End If
            End Get
            Set(ByVal Value As System.String)
                If Not Me.IsAffected Then
                If Not ExpressionParams.ContainsKey("p_UserID") Then
                    Me.m_UserID = Value
                    DirtyFields("UserID") = "UserID"
                    AssignmentParams("p_UserID") = Value
                Else
                    Throw New ExpressionFoundException("UserID")
                End If
                Else
                    Throw New NoCurrentExecutiveRegisterException()
                End If
            End Set
        End Property
		''' <summary>
		''' Password is kept in the member and queued in AssignmentParams exactly as passed. This
		''' class applies no transformation to it.
		''' </summary>
		Public Property Password() As System.String
			Get
				If Not Me.IsAffected Then
                    Return Me.m_Password
                Else
                    Throw New NoCurrentExecutiveRegisterException()
                End If
            End Get
            Set(ByVal Value As System.String)
                If Not Me.IsAffected Then
                If Not ExpressionParams.ContainsKey("p_Password") Then
                    Me.m_Password = Value
                    DirtyFields("Password") = "Password"
                    AssignmentParams("p_Password") = Value
                Else
                    Throw New ExpressionFoundException("Password")
                End If
                Else
                    Throw New NoCurrentExecutiveRegisterException()
                End If
            End Set
        End Property
		''' <summary>
		''' Any DateTime, including DateTime.MinValue, is accepted and queued, with no range check.
		''' </summary>
		Public Property RegisteredOn() As System.DateTime
			Get
				If Not Me.IsAffected Then
                    Return Me.m_RegisteredOn
                Else
                    Throw New NoCurrentExecutiveRegisterException()
                End If
            End Get
            Set(ByVal Value As System.DateTime)
                If Not Me.IsAffected Then
                If Not ExpressionParams.ContainsKey("p_RegisteredOn") Then
                    Me.m_RegisteredOn = Value
                    DirtyFields("RegisteredOn") = "RegisteredOn"
                    AssignmentParams("p_RegisteredOn") = Value
                Else
                    Throw New ExpressionFoundException("RegisteredOn")
                End If
                Else
                    Throw New NoCurrentExecutiveRegisterException()
                End If
            End Set
        End Property
		''' <summary>
		''' IsActive is held as a Byte, not a Boolean. Any value from 0 to 255 is accepted as given.
		''' </summary>
		Public Property IsActive() As System.Byte
			Get
				If Not Me.IsAffected Then
                    Return Me.m_IsActive
                Else
                    Throw New NoCurrentExecutiveRegisterException()
                End If
            End Get
            Set(ByVal Value As System.Byte)
                If Not Me.IsAffected Then
                If Not ExpressionParams.ContainsKey("p_IsActive") Then
                    Me.m_IsActive = Value
                    DirtyFields("IsActive") = "IsActive"
                    AssignmentParams("p_IsActive") = Value
                Else
                    Throw New ExpressionFoundException("IsActive")
                End If
                Else
                    Throw New NoCurrentExecutiveRegisterException()
                End If
            End Set
        End Property
	#End Region ' End of Field Properties
	
	#Region " Constructor " 

		''' <summary>
		''' Table names the database table this wrapper reads and writes.
		''' </summary>
		Protected Sub New(ByVal Connection As System.Data.Common.DbConnection, ByVal Transaction As System.Data.Common.DbTransaction)
    		' Table is assigned only after MyBase.New returns, so any work the base constructor
    		' does runs before this constructor names the ExecutiveRegister table.
    		MyBase.New(Connection, Transaction)
			Me.Table = "ExecutiveRegister"
		End Sub 

		''' <summary>
		''' Condition, IsLockRequired and LockType go straight to the base constructor. This class
		''' does not read or keep them itself.
		''' </summary>
		Protected Sub New(ByVal Condition As System.String, ByVal Connection As System.Data.Common.DbConnection, ByVal Transaction As System.Data.Common.DbTransaction, ByVal IsLockRequired As System.Boolean, ByVal LockType As DBRowLockType)
    		MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
			Me.Table = "ExecutiveRegister"
		End Sub 

	#End Region ' End of Constructor 

	#Region " Friend Methods "
    
        ''' <summary>
        ''' Copies the current row into the member fields without marking them dirty. A NULL column
        ''' leaves its member unchanged. A missing column makes GetOrdinal throw.
        ''' </summary>
        Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)    		
			' The method never calls Read, so the caller must already have the reader on a row. On
			' success the reader is left open and positioned as it was received.
			Try    				
				' Columns are found by name, not position, so the select list may order them
				' freely. All sixteen names read below must still be present.
				If Not Reader.IsDBNull(Reader.GetOrdinal("ExecutiveID")) Then
                    ' CType from Object uses Visual Basic conversion, so a numeric column of
                    ' another type converts if it fits. For example, an Int64 value of 42 gives
                    ' 42, while a value above Int32.MaxValue throws OverflowException.
                    Me.m_ExecutiveID = CType(Reader.GetValue(Reader.GetOrdinal("ExecutiveID")), System.Int32)                
				End If
				If Not Reader.IsDBNull(Reader.GetOrdinal("Name")) Then
                    ' A non-string column value is converted to its text form by the same
                    ' conversion rather than failing.
                    Me.m_Name = CType(Reader.GetValue(Reader.GetOrdinal("Name")), System.String)                
				End If
				' Members are assigned one at a time. If a later column fails, the members already
				' copied keep their new values.
				If Not Reader.IsDBNull(Reader.GetOrdinal("CompanyName")) Then
                    Me.m_CompanyName = CType(Reader.GetValue(Reader.GetOrdinal("CompanyName")), System.String)                
				End If
				If Not Reader.IsDBNull(Reader.GetOrdinal("Address1")) Then
                    Me.m_Address1 = CType(Reader.GetValue(Reader.GetOrdinal("Address1")), System.String)                
				End If
				If Not Reader.IsDBNull(Reader.GetOrdinal("Address2")) Then
                    Me.m_Address2 = CType(Reader.GetValue(Reader.GetOrdinal("Address2")), System.String)                
				End If
				If Not Reader.IsDBNull(Reader.GetOrdinal("Address3")) Then
                    Me.m_Address3 = CType(Reader.GetValue(Reader.GetOrdinal("Address3")), System.String)                
				End If
				If Not Reader.IsDBNull(Reader.GetOrdinal("City")) Then
                    Me.m_City = CType(Reader.GetValue(Reader.GetOrdinal("City")), System.String)                
				End If
				If Not Reader.IsDBNull(Reader.GetOrdinal("Pincode")) Then
                    Me.m_Pincode = CType(Reader.GetValue(Reader.GetOrdinal("Pincode")), System.String)                
				End If
				If Not Reader.IsDBNull(Reader.GetOrdinal("EmailID")) Then
                    Me.m_EmailID = CType(Reader.GetValue(Reader.GetOrdinal("EmailID")), System.String)                
				End If
				If Not Reader.IsDBNull(Reader.GetOrdinal("PhoneNumber")) Then
                    Me.m_PhoneNumber = CType(Reader.GetValue(Reader.GetOrdinal("PhoneNumber")), System.String)                
				End If
				If Not Reader.IsDBNull(Reader.GetOrdinal("Division")) Then
                    Me.m_Division = CType(Reader.GetValue(Reader.GetOrdinal("Division")), System.String)                
				End If
				If Not Reader.IsDBNull(Reader.GetOrdinal("Designation")) Then
                    Me.m_Designation = CType(Reader.GetValue(Reader.GetOrdinal("Designation")), System.String)                
				End If
				If Not Reader.IsDBNull(Reader.GetOrdinal("UserID")) Then
                    Me.m_UserID = CType(Reader.GetValue(Reader.GetOrdinal("UserID")), System.String)                
				End If
				If Not Reader.IsDBNull(Reader.GetOrdinal("Password")) Then
                    Me.m_Password = CType(Reader.GetValue(Reader.GetOrdinal("Password")), System.String)                
				End If
				If Not Reader.IsDBNull(Reader.GetOrdinal("RegisteredOn")) Then
                    ' A value that cannot convert to DateTime throws InvalidCastException, which
                    ' reaches the Catch below.
                    Me.m_RegisteredOn = CType(Reader.GetValue(Reader.GetOrdinal("RegisteredOn")), System.DateTime)                
				End If
				If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then
                    ' A value outside 0 to 255 throws OverflowException when converted to Byte.
                    Me.m_IsActive = CType(Reader.GetValue(Reader.GetOrdinal("IsActive")), System.Byte)                
				End If
			Catch exp As System.Exception			
				'--
				'-- We need to close the Reader
				'--
				Reader.Close()
				' The reader is closed before rethrowing, so after a failure the caller gets it
				' back closed.
				Throw exp
			End Try
		End Sub
		
	#End Region ' End of Friend Methods

	#Region " Public Methods "

		''' <summary>
		''' Marks every key in PropertyTable dirty and queues its value for saving. Unlike the
		''' setters, it does not check IsAffected or ExpressionParams and never updates the member
		''' fields, so the getters keep returning the old values.
		''' </summary>
		Public Sub SetProperties(ByVal PropertyTable As System.Collections.Hashtable)
			Dim Key As System.String
			' Entries are handled in Hashtable order, which is not the insertion order. Each key
			' writes only its own entries, so the order does not change the result.
			Try
				' Keys are not checked against the properties. Any key becomes a dirty field and a
				' parameter.
				For Each Key In PropertyTable.Keys
					' The dirty key keeps its spaces but the parameter name drops them. For
					' example, key "Company Name" gives DirtyFields("Company Name") and
					' AssignmentParams("p_CompanyName").
					DirtyFields(Key) = "" & Key & ""
					' A value whose text is empty is queued as DBNull, so an empty string clears
					' the column and a DBNull value stays DBNull. A Nothing value makes ToString
					' throw NullReferenceException.
					If PropertyTable(Key).ToString() <> "" Then
						' For example, {"City", "North"} sets DirtyFields("City") = "City" and
						' AssignmentParams("p_City") = "North", while m_City and the City getter
						' keep their old value.
						AssignmentParams("p_" & Replace(Key.ToString(), " ", "")) = PropertyTable(Key)
					Else
						' For example, {"Address2", ""} sets AssignmentParams("p_Address2") to
						' DBNull.Value, so the column is queued to be cleared.
						AssignmentParams("p_" & Replace(Key.ToString(), " ", "")) = System.DBNull.Value
					End If
				Next
			Catch exp As System.Exception
				' Keys handled before the failing one keep their DirtyFields and AssignmentParams
				' entries, so a failure leaves only part of the changes queued.
				Throw exp
			End Try
		End Sub

		''' <summary>
		''' Fills each value in PropertyTable from the property named by its key with spaces
		''' removed. A key with no matching property keeps the value it already had.
		''' </summary>
		Public Sub GetProperties(ByRef PropertyTable As System.Collections.Hashtable)
			' PropertyTable is ByRef, but only its entries are rewritten. The caller's reference
			' still points at the same Hashtable afterward.
			Dim Key As System.String
			Dim PropInfo As System.Reflection.PropertyInfo
			Dim ObjectType As System.Type
			' KeyTable is only a snapshot used for its keys. Its copied values are never read.
			Dim KeyTable As New System.Collections.Hashtable
			Try
				ObjectType = Me.GetType()
				' The keys are copied first because writing PropertyTable(Key) while enumerating
				' PropertyTable.Keys would make the Hashtable enumerator throw
				' InvalidOperationException.
				For Each Key In PropertyTable.Keys
					' Add cannot meet a duplicate here, because the keys come from another
					' Hashtable, where keys are already unique.
					KeyTable.Add(Key, PropertyTable(Key))
				Next
				For Each Key In KeyTable.Keys
					' GetProperty matches names case-sensitively against the public properties of
					' the runtime type, so properties a subclass adds are found too.
					PropInfo = ObjectType.GetProperty(Replace(Key, " ", ""))
					If Not PropInfo Is Nothing Then
						' If IsAffected is set the getter throws, and reflection passes that on
						' wrapped in TargetInvocationException.
						PropertyTable(Key) = PropInfo.GetValue(Me, Nothing)
					End If
				Next
			Catch exp As System.Exception
				' As in SetProperties, entries written before an exception keep their new values,
				' so the caller may get a partly filled table along with the exception.
				Throw exp
			End Try
		End Sub

	#End Region ' End of Public Methods

End Class
