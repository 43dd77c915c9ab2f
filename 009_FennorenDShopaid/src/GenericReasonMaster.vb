Imports System
Imports System.Collections
Imports System.Data
Imports System.Reflection
''------------------------------------------------------------------------
'' <summary> 
'' This object represents the properties and methods of a ReasonMaster.
'' </summary>
''------------------------------------------------------------------------
<Serializable()> _
Public MustInherit Class GenericReasonMaster
	Inherits GenericWrapper


	''' <summary>
    ''' Constructor specifyinf Connection and Transaction for setting the connection 
	''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		' The base constructor runs before Table is assigned, so nothing the base constructor does
		' can see "ReasonMaster" here. Both constructors must keep the same table name.
		MyBase.New(Connection, Transaction)
        Table = "ReasonMaster"
	End Sub 'New 

	''' <summary>
    ''' Constructore specifying Condition, Connection, Transaction and regarding of Locking
	''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		' This follows the same order as the other constructor. Condition, Transaction and
		' IsLockRequired go to the base first, and Table is set once it returns.
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Table = "ReasonMaster"
	End Sub 'New

#Region "Field Functions"

	''' <summary>
	''' Each field starts at its type default (0, Nothing, DateTime.MinValue or False) and keeps it
	''' when the matching column is NULL on load.
	''' </summary>
	Private m_Id As Integer
    ''' <summary>
    ''' Reads/ Writes value to field Id and marks as changed.
    ''' </summary>
    ''' <exception cref=NoCurrentReasonMasterException>If no ReasonMaster is Current</exception>
    Public Property Id() As Integer
        Get
            ' Every getter refuses to read while IsAffected is True, so callers must check it
            ' before touching any field.
            If (Not Me.IsAffected) Then
                Return Me.m_Id
            Else
                Throw New NoCurrentReasonMasterException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected) Then
                ' A field already bound to an expression cannot also take a plain value. The check
                ' comes before any write, so a rejected set leaves m_Id, DirtyFields and
                ' AssignmentParams unchanged.
                If (ExpressionParams.ContainsKey("@param_Id")) Then
                    Throw New ExpressionFoundException("Id")
                End If
                Me.m_Id = Value
                ' Item assignment overwrites, so setting the same field twice leaves one dirty
                ' entry and only the last value in AssignmentParams.
                DirtyFields.Item("Id") = "Id"
                ' The parameter key is "@param_" plus the property name exactly, e.g. "@param_Id".
                ' The ExpressionParams check above and SetProperties both build the same form.
                AssignmentParams.Item("@param_Id") = Value
            Else
                Throw New NoCurrentReasonMasterException()
            End If
        End Set
    End Property

	Private m_Reason As String
    ''' <summary>
    ''' Reads/ Writes value to field Reason and marks as changed.
    ''' </summary>
    ''' <exception cref=NoCurrentReasonMasterException>If no ReasonMaster is Current</exception>
    Public Property Reason() As String
        Get
            If (Not Me.IsAffected) Then
                Return Me.m_Reason
            Else
                Throw New NoCurrentReasonMasterException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Reason")) Then
                    Throw New ExpressionFoundException("Reason")
                End If
                Me.m_Reason = Value
                DirtyFields.Item("Reason") = "Reason"
                AssignmentParams.Item("@param_Reason") = Value
            Else
                Throw New NoCurrentReasonMasterException()
            End If
        End Set
    End Property

	Private m_CreatedbyUser As String
    ''' <summary>
    ''' Reads/ Writes value to field CreatedbyUser and marks as changed.
    ''' </summary>
    ''' <exception cref=NoCurrentReasonMasterException>If no ReasonMaster is Current</exception>
    Public Property CreatedbyUser() As String
        Get
            If (Not Me.IsAffected) Then
                Return Me.m_CreatedbyUser
            Else
                Throw New NoCurrentReasonMasterException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_CreatedbyUser")) Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                End If
                Me.m_CreatedbyUser = Value
                DirtyFields.Item("CreatedbyUser") = "CreatedbyUser"
                AssignmentParams.Item("@param_CreatedbyUser") = Value
            Else
                Throw New NoCurrentReasonMasterException()
            End If
        End Set
    End Property

	''' <summary>
	''' A NULL CreationDate on load leaves DateTime.MinValue in a fresh object rather than an empty
	''' value.
	''' </summary>
	Private m_CreationDate As DateTime
    ''' <summary>
    ''' Reads/ Writes value to field CreationDate and marks as changed.
    ''' </summary>
    ''' <exception cref=NoCurrentReasonMasterException>If no ReasonMaster is Current</exception>
    Public Property CreationDate() As DateTime
        Get
            If (Not Me.IsAffected) Then
                Return Me.m_CreationDate
            Else
                Throw New NoCurrentReasonMasterException()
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
                Throw New NoCurrentReasonMasterException()
            End If
        End Set
    End Property

	Private m_ModifiedbyUser As String
    ''' <summary>
    ''' Reads/ Writes value to field ModifiedbyUser and marks as changed.
    ''' </summary>
    ''' <exception cref=NoCurrentReasonMasterException>If no ReasonMaster is Current</exception>
    Public Property ModifiedbyUser() As String
        Get
            If (Not Me.IsAffected) Then
                Return Me.m_ModifiedbyUser
            Else
                Throw New NoCurrentReasonMasterException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_ModifiedbyUser")) Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                End If
                Me.m_ModifiedbyUser = Value
                DirtyFields.Item("ModifiedbyUser") = "ModifiedbyUser"
                AssignmentParams.Item("@param_ModifiedbyUser") = Value
            Else
                Throw New NoCurrentReasonMasterException()
            End If
        End Set
    End Property

	Private m_ModifiedDate As DateTime
    ''' <summary>
    ''' Reads/ Writes value to field ModifiedDate and marks as changed.
    ''' </summary>
    ''' <exception cref=NoCurrentReasonMasterException>If no ReasonMaster is Current</exception>
    Public Property ModifiedDate() As DateTime
        Get
            If (Not Me.IsAffected) Then
                Return Me.m_ModifiedDate
            Else
                Throw New NoCurrentReasonMasterException()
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
                Throw New NoCurrentReasonMasterException()
            End If
        End Set
    End Property

	''' <summary>
	''' isActive reads False both for a stored False and for a NULL column.
	''' </summary>
	Private m_isActive As Boolean
    ''' <summary>
    ''' Reads/ Writes value to field isActive and marks as changed.
    ''' </summary>
    ''' <exception cref=NoCurrentReasonMasterException>If no ReasonMaster is Current</exception>
    Public Property isActive() As Boolean
        Get
            If (Not Me.IsAffected) Then
                Return Me.m_isActive
            Else
                Throw New NoCurrentReasonMasterException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If (Not Me.IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_isActive")) Then
                    Throw New ExpressionFoundException("isActive")
                End If
                Me.m_isActive = Value
                DirtyFields.Item("isActive") = "isActive"
                AssignmentParams.Item("@param_isActive") = Value
            Else
                Throw New NoCurrentReasonMasterException()
            End If
        End Set
    End Property

#End Region

#Region "FieldMembers Functions for setting the values for all feild members and setting Properties and getting Properties"

	''' <summary>
	''' This reads the current row only. Every column named below must be in the result even when
	''' its value is NULL, because GetOrdinal throws on a missing name.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			'' set Id
			If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then
				' CType converts the boxed value rather than only casting it, so a wider integer
				' column is narrowed and throws OverflowException when out of Integer range.
				Me.m_Id = CType(Reader.GetValue(Reader.GetOrdinal("Id")), Integer)
			End If

			'' set Reason
			If Not Reader.IsDBNull(Reader.GetOrdinal("Reason")) Then
				Me.m_Reason = CType(Reader.GetValue(Reader.GetOrdinal("Reason")), String)
			End If

			'' set CreatedbyUser
			If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
				Me.m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), String)
			End If

			'' set CreationDate
			If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
				Me.m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), DateTime)
			End If

			'' set ModifiedbyUser
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
				Me.m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), String)
			End If

			'' set ModifiedDate
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
				Me.m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), DateTime)
			End If

			'' set isActive
			If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then
				' Loading writes the m_ fields directly and never marks DirtyFields, so a freshly
				' loaded row has nothing marked for saving.
				Me.m_isActive = CType(Reader.GetValue(Reader.GetOrdinal("isActive")), Boolean)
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
    ''' myPropTable.Add("Id", "1")
    ''' myPropTable.Add("Reason", "Value")
    ''' myPropTable.Add("CreatedbyUser", "Value")
    ''' myPropTable.Add("CreationDate", "Value")
    ''' myPropTable.Add("ModifiedbyUser", "Value")
    ''' myPropTable.Add("ModifiedDate", "Value")
    ''' myPropTable.Add("isActive", "Value")
    ''' myObject.SetProperties(myPropTable)
    ''' </code>
    ''' </example> 
	Public Sub SetProperties(ByVal PropertyTable As Hashtable)
		Try
			' Keys must be strings. Any other key type throws InvalidCastException when the loop
			' casts it.
			For Each key As String In PropertyTable.Keys
				' The dirty entry keeps the key as given, spaces included, while the parameter
				' name drops them. For example, "Modified Date" gives dirty key "Modified Date"
				' and parameter "@param_ModifiedDate".
				DirtyFields.Item(key) = key & ""
				' Only the save tables change here. The m_ fields keep their old values, so the
				' getters still return them, and values are stored as passed, e.g. the string "1"
				' for Id, without conversion or an ExpressionParams check.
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
    ''' myPropTable.Add("Id", "System.Int32")
    ''' myPropTable.Add("Reason", "System.String")
    ''' myPropTable.Add("CreatedbyUser", "System.String")
    ''' myPropTable.Add("CreationDate", "System.DateTime")
    ''' myPropTable.Add("ModifiedbyUser", "System.String")
    ''' myPropTable.Add("ModifiedDate", "System.DateTime")
    ''' myPropTable.Add("isActive", "System.Boolean")
    ''' myObject.GetProperties(myPropTable)
    ''' </code>
    ''' </example> 
	Public Sub GetProperties(ByRef PropertyTable As Hashtable)
		Try
			Dim onePropInfo As PropertyInfo
			Dim curType As Type = Me.GetType()
			' The keys are copied first because PropertyTable is written inside the loop, and
			' changing a Hashtable while enumerating its own Keys throws
			' InvalidOperationException.
			Dim theHashTable As New Hashtable()
			For Each key As String In PropertyTable.Keys
				theHashTable.Add(key, PropertyTable.Item(key))
			Next
			For Each key As String In theHashTable.Keys
				' The lookup uses the runtime type, so properties of derived classes are found
				' too. Spaces are removed and the match is case-sensitive, so "Createdby User"
				' finds CreatedbyUser but "CreatedByUser" does not.
				onePropInfo = curType.GetProperty(Replace(key, " ", ""))
				If Not onePropInfo Is Nothing Then
					' The value passed in, such as the type name in the example, is ignored and
					' replaced. An exception from the getter arrives wrapped in
					' TargetInvocationException.
					PropertyTable.Item(key) = onePropInfo.GetValue(Me, Nothing)
				Else
					' An unknown key stops the loop, but keys handled before it are already
					' overwritten in PropertyTable. Hashtable order is not defined, so which keys
					' those are cannot be predicted.
					Throw New PropertyNotFoundException("Property Not Found : " + Replace(key, " ", "") & " in type ReasonMaster", Replace(key, " ", ""), "ReasonMaster")
				End If
			Next
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

#End Region

End Class 'GenericReasonMaster
