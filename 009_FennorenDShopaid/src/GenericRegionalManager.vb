Imports System
Imports System.Collections
Imports System.Data
Imports System.Reflection
''------------------------------------------------------------------------
'' <summary> 
'' This object represents the properties and methods of a RegionalManager.
'' </summary>
''------------------------------------------------------------------------
<Serializable()> _
Public MustInherit Class GenericRegionalManager
	Inherits GenericWrapper


	''' <summary>
    ''' Constructor specifyinf Connection and Transaction for setting the connection 
	''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		' The base constructor runs before Table is assigned, so anything it does happens before
		' Table holds "RegionalManager". Both constructors must name the same table.
		MyBase.New(Connection, Transaction)
        Table = "RegionalManager"
	End Sub 'New 

	''' <summary>
    ''' Constructore specifying Condition, Connection, Transaction and regarding of Locking
	''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		' Condition, Transaction and IsLockRequired are passed up unchanged. Table is set only
		' once the base constructor has finished.
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Table = "RegionalManager"
	End Sub 'New

#Region "Field Functions"

	''' <summary>
	''' RManagerCode is an Integer. A NULL column leaves 0 in a fresh object, which cannot be told
	''' apart from a stored 0.
	''' </summary>
	Private m_RManagerCode As Integer
    ''' <summary>
    ''' Reads/ Writes value to field RManagerCode and marks as changed.
    ''' </summary>
    ''' <exception cref=NoCurrentRegionalManagerException>If no RegionalManager is Current</exception>
    Public Property RManagerCode() As Integer
        Get
            ' Reading is refused while IsAffected is True and throws
            ' NoCurrentRegionalManagerException instead. The same rule holds for every property
            ' below.
            If (Not Me.IsAffected) Then
                Return Me.m_RManagerCode
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected) Then
                ' A field bound to an expression in ExpressionParams cannot also take a literal
                ' value. Checking first means a rejected set changes neither m_RManagerCode nor
                ' the save tables.
                If (ExpressionParams.ContainsKey("@param_RManagerCode")) Then
                    Throw New ExpressionFoundException("RManagerCode")
                End If
                Me.m_RManagerCode = Value
                ' Repeated sets overwrite the same entries, so one dirty mark and the last value
                ' remain.
                DirtyFields.Item("RManagerCode") = "RManagerCode"
                ' Parameter names are "@param_" plus the property name exactly. Renaming a
                ' property means renaming its parameter key and its dirty key together, or the
                ' ExpressionParams check stops matching.
                AssignmentParams.Item("@param_RManagerCode") = Value
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Set
    End Property

	''' <summary>
	''' String fields such as this one stay Nothing when loaded from a NULL column.
	''' </summary>
	Private m_RManagerName As String
    ''' <summary>
    ''' Reads/ Writes value to field RManagerName and marks as changed.
    ''' </summary>
    ''' <exception cref=NoCurrentRegionalManagerException>If no RegionalManager is Current</exception>
    Public Property RManagerName() As String
        Get
            If (Not Me.IsAffected) Then
                Return Me.m_RManagerName
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_RManagerName")) Then
                    Throw New ExpressionFoundException("RManagerName")
                End If
                Me.m_RManagerName = Value
                DirtyFields.Item("RManagerName") = "RManagerName"
                AssignmentParams.Item("@param_RManagerName") = Value
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Set
    End Property

	Private m_DivisionCode As String
    ''' <summary>
    ''' Reads/ Writes value to field DivisionCode and marks as changed.
    ''' </summary>
    ''' <exception cref=NoCurrentRegionalManagerException>If no RegionalManager is Current</exception>
    Public Property DivisionCode() As String
        Get
            If (Not Me.IsAffected) Then
                Return Me.m_DivisionCode
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_DivisionCode")) Then
                    Throw New ExpressionFoundException("DivisionCode")
                End If
                Me.m_DivisionCode = Value
                DirtyFields.Item("DivisionCode") = "DivisionCode"
                AssignmentParams.Item("@param_DivisionCode") = Value
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Set
    End Property

	Private m_Address1 As String
    ''' <summary>
    ''' Reads/ Writes value to field Address1 and marks as changed.
    ''' </summary>
    ''' <exception cref=NoCurrentRegionalManagerException>If no RegionalManager is Current</exception>
    Public Property Address1() As String
        Get
            If (Not Me.IsAffected) Then
                Return Me.m_Address1
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Address1")) Then
                    Throw New ExpressionFoundException("Address1")
                End If
                Me.m_Address1 = Value
                DirtyFields.Item("Address1") = "Address1"
                AssignmentParams.Item("@param_Address1") = Value
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Set
    End Property

	Private m_Address2 As String
    ''' <summary>
    ''' Reads/ Writes value to field Address2 and marks as changed.
    ''' </summary>
    ''' <exception cref=NoCurrentRegionalManagerException>If no RegionalManager is Current</exception>
    Public Property Address2() As String
        Get
            If (Not Me.IsAffected) Then
                Return Me.m_Address2
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Address2")) Then
                    Throw New ExpressionFoundException("Address2")
                End If
                Me.m_Address2 = Value
                DirtyFields.Item("Address2") = "Address2"
                AssignmentParams.Item("@param_Address2") = Value
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Set
    End Property

	Private m_Address3 As String
    ''' <summary>
    ''' Reads/ Writes value to field Address3 and marks as changed.
    ''' </summary>
    ''' <exception cref=NoCurrentRegionalManagerException>If no RegionalManager is Current</exception>
    Public Property Address3() As String
        Get
            If (Not Me.IsAffected) Then
                Return Me.m_Address3
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Address3")) Then
                    Throw New ExpressionFoundException("Address3")
                End If
                Me.m_Address3 = Value
                DirtyFields.Item("Address3") = "Address3"
                AssignmentParams.Item("@param_Address3") = Value
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Set
    End Property

	''' <summary>
	''' CityCode is stored as an Integer, unlike the other address parts, which are strings.
	''' </summary>
	Private m_CityCode As Integer
    ''' <summary>
    ''' Reads/ Writes value to field CityCode and marks as changed.
    ''' </summary>
    ''' <exception cref=NoCurrentRegionalManagerException>If no RegionalManager is Current</exception>
    Public Property CityCode() As Integer
        Get
            If (Not Me.IsAffected) Then
                Return Me.m_CityCode
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_CityCode")) Then
                    Throw New ExpressionFoundException("CityCode")
                End If
                Me.m_CityCode = Value
                DirtyFields.Item("CityCode") = "CityCode"
                AssignmentParams.Item("@param_CityCode") = Value
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Set
    End Property

	Private m_State As String
    ''' <summary>
    ''' Reads/ Writes value to field State and marks as changed.
    ''' </summary>
    ''' <exception cref=NoCurrentRegionalManagerException>If no RegionalManager is Current</exception>
    Public Property State() As String
        Get
            If (Not Me.IsAffected) Then
                Return Me.m_State
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_State")) Then
                    Throw New ExpressionFoundException("State")
                End If
                Me.m_State = Value
                DirtyFields.Item("State") = "State"
                AssignmentParams.Item("@param_State") = Value
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Set
    End Property

	''' <summary>
	''' Pincode, Phoneno, Cellno and Emailid are plain strings, and no format check is made on them
	''' here or in SetProperties.
	''' </summary>
	Private m_Pincode As String
    ''' <summary>
    ''' Reads/ Writes value to field Pincode and marks as changed.
    ''' </summary>
    ''' <exception cref=NoCurrentRegionalManagerException>If no RegionalManager is Current</exception>
    Public Property Pincode() As String
        Get
            If (Not Me.IsAffected) Then
                Return Me.m_Pincode
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Pincode")) Then
                    Throw New ExpressionFoundException("Pincode")
                End If
                Me.m_Pincode = Value
                DirtyFields.Item("Pincode") = "Pincode"
                AssignmentParams.Item("@param_Pincode") = Value
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Set
    End Property

	Private m_Phoneno As String
    ''' <summary>
    ''' Reads/ Writes value to field Phoneno and marks as changed.
    ''' </summary>
    ''' <exception cref=NoCurrentRegionalManagerException>If no RegionalManager is Current</exception>
    Public Property Phoneno() As String
        Get
            If (Not Me.IsAffected) Then
                Return Me.m_Phoneno
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Phoneno")) Then
                    Throw New ExpressionFoundException("Phoneno")
                End If
                Me.m_Phoneno = Value
                DirtyFields.Item("Phoneno") = "Phoneno"
                AssignmentParams.Item("@param_Phoneno") = Value
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Set
    End Property

	Private m_Cellno As String
    ''' <summary>
    ''' Reads/ Writes value to field Cellno and marks as changed.
    ''' </summary>
    ''' <exception cref=NoCurrentRegionalManagerException>If no RegionalManager is Current</exception>
    Public Property Cellno() As String
        Get
            If (Not Me.IsAffected) Then
                Return Me.m_Cellno
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Cellno")) Then
                    Throw New ExpressionFoundException("Cellno")
                End If
                Me.m_Cellno = Value
                DirtyFields.Item("Cellno") = "Cellno"
                AssignmentParams.Item("@param_Cellno") = Value
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Set
    End Property

	Private m_Emailid As String
    ''' <summary>
    ''' Reads/ Writes value to field Emailid and marks as changed.
    ''' </summary>
    ''' <exception cref=NoCurrentRegionalManagerException>If no RegionalManager is Current</exception>
    Public Property Emailid() As String
        Get
            If (Not Me.IsAffected) Then
                Return Me.m_Emailid
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Emailid")) Then
                    Throw New ExpressionFoundException("Emailid")
                End If
                Me.m_Emailid = Value
                DirtyFields.Item("Emailid") = "Emailid"
                AssignmentParams.Item("@param_Emailid") = Value
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Set
    End Property

	''' <summary>
	''' A NULL CreationDate on load leaves DateTime.MinValue in a fresh object.
	''' </summary>
	Private m_CreationDate As DateTime
    ''' <summary>
    ''' Reads/ Writes value to field CreationDate and marks as changed.
    ''' </summary>
    ''' <exception cref=NoCurrentRegionalManagerException>If no RegionalManager is Current</exception>
    Public Property CreationDate() As DateTime
        Get
            If (Not Me.IsAffected) Then
                Return Me.m_CreationDate
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If (Not Me.IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_CreationDate")) Then
                    Throw New ExpressionFoundException("CreationDate")
                End If
                Me.m_CreationDate = Value
                DirtyFields.Item("CreationDate") = "CreationDate"
                AssignmentParams.Item("@param_CreationDate") = Value
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Set
    End Property

	Private m_ModifiedDate As DateTime
    ''' <summary>
    ''' Reads/ Writes value to field ModifiedDate and marks as changed.
    ''' </summary>
    ''' <exception cref=NoCurrentRegionalManagerException>If no RegionalManager is Current</exception>
    Public Property ModifiedDate() As DateTime
        Get
            If (Not Me.IsAffected) Then
                Return Me.m_ModifiedDate
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If (Not Me.IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_ModifiedDate")) Then
                    Throw New ExpressionFoundException("ModifiedDate")
                End If
                Me.m_ModifiedDate = Value
                DirtyFields.Item("ModifiedDate") = "ModifiedDate"
                AssignmentParams.Item("@param_ModifiedDate") = Value
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Set
    End Property

	''' <summary>
	''' This name is Createdbyuser with a lower-case "u", unlike CreatedbyUser on ReasonMaster. Name
	''' lookups in GetProperties are case-sensitive, so keys must match this spelling exactly.
	''' </summary>
	Private m_Createdbyuser As String
    ''' <summary>
    ''' Reads/ Writes value to field Createdbyuser and marks as changed.
    ''' </summary>
    ''' <exception cref=NoCurrentRegionalManagerException>If no RegionalManager is Current</exception>
    Public Property Createdbyuser() As String
        Get
            If (Not Me.IsAffected) Then
                Return Me.m_Createdbyuser
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Createdbyuser")) Then
                    Throw New ExpressionFoundException("Createdbyuser")
                End If
                Me.m_Createdbyuser = Value
                DirtyFields.Item("Createdbyuser") = "Createdbyuser"
                AssignmentParams.Item("@param_Createdbyuser") = Value
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Set
    End Property

	Private m_Modifiedbyuser As String
    ''' <summary>
    ''' Reads/ Writes value to field Modifiedbyuser and marks as changed.
    ''' </summary>
    ''' <exception cref=NoCurrentRegionalManagerException>If no RegionalManager is Current</exception>
    Public Property Modifiedbyuser() As String
        Get
            If (Not Me.IsAffected) Then
                Return Me.m_Modifiedbyuser
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Modifiedbyuser")) Then
                    Throw New ExpressionFoundException("Modifiedbyuser")
                End If
                Me.m_Modifiedbyuser = Value
                DirtyFields.Item("Modifiedbyuser") = "Modifiedbyuser"
                AssignmentParams.Item("@param_Modifiedbyuser") = Value
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Set
    End Property

	''' <summary>
	''' Isactive reads False both for a stored False and for a NULL column.
	''' </summary>
	Private m_Isactive As Boolean
    ''' <summary>
    ''' Reads/ Writes value to field Isactive and marks as changed.
    ''' </summary>
    ''' <exception cref=NoCurrentRegionalManagerException>If no RegionalManager is Current</exception>
    Public Property Isactive() As Boolean
        Get
            If (Not Me.IsAffected) Then
                Return Me.m_Isactive
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If (Not Me.IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Isactive")) Then
                    Throw New ExpressionFoundException("Isactive")
                End If
                Me.m_Isactive = Value
                DirtyFields.Item("Isactive") = "Isactive"
                AssignmentParams.Item("@param_Isactive") = Value
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Set
    End Property

#End Region

#Region "FieldMembers Functions for setting the values for all feild members and setting Properties and getting Properties"

	''' <summary>
	''' Every column listed below must be in the result, NULL or not, because GetOrdinal throws on a
	''' missing name. Loading writes the m_ fields only and marks nothing dirty.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			'' set RManagerCode
			If Not Reader.IsDBNull(Reader.GetOrdinal("RManagerCode")) Then
				' CType converts the boxed value, so a wider integer column is narrowed and throws
				' OverflowException when out of Integer range.
				Me.m_RManagerCode = CType(Reader.GetValue(Reader.GetOrdinal("RManagerCode")), Integer)
			End If

			'' set RManagerName
			If Not Reader.IsDBNull(Reader.GetOrdinal("RManagerName")) Then
				Me.m_RManagerName = CType(Reader.GetValue(Reader.GetOrdinal("RManagerName")), String)
			End If

			'' set DivisionCode
			If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then
				Me.m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), String)
			End If

			'' set Address1
			If Not Reader.IsDBNull(Reader.GetOrdinal("Address1")) Then
				Me.m_Address1 = CType(Reader.GetValue(Reader.GetOrdinal("Address1")), String)
			End If

			'' set Address2
			If Not Reader.IsDBNull(Reader.GetOrdinal("Address2")) Then
				Me.m_Address2 = CType(Reader.GetValue(Reader.GetOrdinal("Address2")), String)
			End If

			'' set Address3
			If Not Reader.IsDBNull(Reader.GetOrdinal("Address3")) Then
				Me.m_Address3 = CType(Reader.GetValue(Reader.GetOrdinal("Address3")), String)
			End If

			'' set CityCode
			If Not Reader.IsDBNull(Reader.GetOrdinal("CityCode")) Then
				' The same conversion applies to CityCode. A text column holding digits such as
				' "12" also converts, while non-numeric text throws InvalidCastException.
				Me.m_CityCode = CType(Reader.GetValue(Reader.GetOrdinal("CityCode")), Integer)
			End If

			'' set State
			If Not Reader.IsDBNull(Reader.GetOrdinal("State")) Then
				Me.m_State = CType(Reader.GetValue(Reader.GetOrdinal("State")), String)
			End If

			'' set Pincode
			If Not Reader.IsDBNull(Reader.GetOrdinal("Pincode")) Then
				Me.m_Pincode = CType(Reader.GetValue(Reader.GetOrdinal("Pincode")), String)
			End If

			'' set Phoneno
			If Not Reader.IsDBNull(Reader.GetOrdinal("Phoneno")) Then
				Me.m_Phoneno = CType(Reader.GetValue(Reader.GetOrdinal("Phoneno")), String)
			End If

			'' set Cellno
			If Not Reader.IsDBNull(Reader.GetOrdinal("Cellno")) Then
				Me.m_Cellno = CType(Reader.GetValue(Reader.GetOrdinal("Cellno")), String)
			End If

			'' set Emailid
			If Not Reader.IsDBNull(Reader.GetOrdinal("Emailid")) Then
				Me.m_Emailid = CType(Reader.GetValue(Reader.GetOrdinal("Emailid")), String)
			End If

			'' set CreationDate
			If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
				Me.m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), DateTime)
			End If

			'' set ModifiedDate
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
				Me.m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), DateTime)
			End If

			'' set Createdbyuser
			If Not Reader.IsDBNull(Reader.GetOrdinal("Createdbyuser")) Then
				Me.m_Createdbyuser = CType(Reader.GetValue(Reader.GetOrdinal("Createdbyuser")), String)
			End If

			'' set Modifiedbyuser
			If Not Reader.IsDBNull(Reader.GetOrdinal("Modifiedbyuser")) Then
				Me.m_Modifiedbyuser = CType(Reader.GetValue(Reader.GetOrdinal("Modifiedbyuser")), String)
			End If

			'' set Isactive
			If Not Reader.IsDBNull(Reader.GetOrdinal("Isactive")) Then
				' The Boolean conversion turns a numeric value into True when it is non-zero and
				' False when it is zero.
				Me.m_Isactive = CType(Reader.GetValue(Reader.GetOrdinal("Isactive")), Boolean)
			End If

		Catch ex As Exception
			Throw ex
		End Try
	End Sub 'SetFieldValuesToFieldMembers 

    ''' <summary>
    ''' Use this function to set properties of user defined type
    ''' </summary>
    ''' <param name="PropertyTable">Pass the property table with the property names which you want to change</param> <example>
    ''' <code>
    ''' Dim myPropTable as new Hashtable()
    ''' myPropTable.Add("RManagerCode", "1")
    ''' myPropTable.Add("RManagerName", "Value")
    ''' myPropTable.Add("DivisionCode", "Value")
    ''' myPropTable.Add("Address1", "Value")
    ''' myPropTable.Add("Address2", "Value")
    ''' myPropTable.Add("Address3", "Value")
    ''' myPropTable.Add("CityCode", "1")
    ''' myPropTable.Add("State", "Value")
    ''' myPropTable.Add("Pincode", "Value")
    ''' myPropTable.Add("Phoneno", "Value")
    ''' myPropTable.Add("Cellno", "Value")
    ''' myPropTable.Add("Emailid", "Value")
    ''' myPropTable.Add("CreationDate", "Value")
    ''' myPropTable.Add("ModifiedDate", "Value")
    ''' myPropTable.Add("Createdbyuser", "Value")
    ''' myPropTable.Add("Modifiedbyuser", "Value")
    ''' myPropTable.Add("Isactive", "Value")
    ''' myObject.SetProperties(myPropTable)
    ''' </code>
    ''' </example> 
	Public Sub SetProperties(ByVal PropertyTable As Hashtable)
		Try
			' Keys must be strings. A non-string key throws InvalidCastException on the loop cast,
			' after earlier keys have already been written.
			For Each key As String In PropertyTable.Keys
				' The dirty entry keeps the key as given, spaces included, while the parameter
				' drops them. For example, "City Code" gives dirty key "City Code" and parameter
				' "@param_CityCode".
				DirtyFields.Item(key) = key & ""
				' Values are stored exactly as passed, so "1" for CityCode stays a string here.
				' The m_ fields are not touched and ExpressionParams is not consulted, so the
				' getters keep returning the previously loaded or set values.
				AssignmentParams.Item("@param_" + Replace(key.ToString(), " ", "")) = PropertyTable.Item(key)
			Next

		Catch ex As Exception
			throw ex
		End Try
	End Sub

    ''' <summary>
    ''' Use this functio0n to get the properties of the custom structure 
    ''' </summary>
    ''' <param name="PropertyTable">Name and return type of the properties are expected in the HashTabel to the function. At the end of the funciton the values will be set in the hashtable</param> <example>
    ''' <code>
    ''' Dim myPropTable as new Hashtable()
    ''' myPropTable.Add("RManagerCode", "System.Int32")
    ''' myPropTable.Add("RManagerName", "System.String")
    ''' myPropTable.Add("DivisionCode", "System.String")
    ''' myPropTable.Add("Address1", "System.String")
    ''' myPropTable.Add("Address2", "System.String")
    ''' myPropTable.Add("Address3", "System.String")
    ''' myPropTable.Add("CityCode", "System.Int32")
    ''' myPropTable.Add("State", "System.String")
    ''' myPropTable.Add("Pincode", "System.String")
    ''' myPropTable.Add("Phoneno", "System.String")
    ''' myPropTable.Add("Cellno", "System.String")
    ''' myPropTable.Add("Emailid", "System.String")
    ''' myPropTable.Add("CreationDate", "System.DateTime")
    ''' myPropTable.Add("ModifiedDate", "System.DateTime")
    ''' myPropTable.Add("Createdbyuser", "System.String")
    ''' myPropTable.Add("Modifiedbyuser", "System.String")
    ''' myPropTable.Add("Isactive", "System.Boolean")
    ''' myObject.GetProperties(myPropTable)
    ''' </code>
    ''' </example> 
	Public Sub GetProperties(ByRef PropertyTable As Hashtable)
		Try
			Dim onePropInfo As PropertyInfo
			Dim curType As Type = Me.GetType()
			' The keys are copied first because PropertyTable is written inside the second loop,
			' and changing a Hashtable while enumerating its own Keys throws
			' InvalidOperationException.
			Dim theHashTable As New Hashtable()
			For Each key As String In PropertyTable.Keys
				theHashTable.Add(key, PropertyTable.Item(key))
			Next
			For Each key As String In theHashTable.Keys
				' The lookup uses the runtime type, so properties added by a derived class are
				' found too. Spaces are stripped and the match is case-sensitive, e.g. "Address 1"
				' finds Address1 but "address1" does not.
				onePropInfo = curType.GetProperty(Replace(key, " ", ""))
				If Not onePropInfo Is Nothing Then
					' The type name passed in is ignored and replaced with the current value. An
					' exception thrown by the getter, including NoCurrentRegionalManagerException,
					' arrives wrapped in TargetInvocationException.
					PropertyTable.Item(key) = onePropInfo.GetValue(Me, Nothing)
				Else
					' An unknown key stops the loop, but keys handled before it are already
					' overwritten in PropertyTable. Hashtable order is not defined, so which keys
					' those are cannot be predicted.
					Throw New PropertyNotFoundException("Property Not Found : " + Replace(key, " ", "") & " in type RegionalManager", Replace(key, " ", ""), "RegionalManager")
				End If
			Next
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

#End Region

End Class 'GenericRegionalManager
