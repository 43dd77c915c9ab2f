' Wraps one row of the Groups table with the same per-column pattern: typed backing fields,
' guarded getters and setters that record changes in DirtyFields and AssignmentParams, and
' SetFieldValuesToFieldMembers to load a row from an IDataReader. It adds two reflection-based
' bulk helpers keyed by column name, where spaces in a key are removed to find the member.
' SetProperties writes straight into backing fields declared on GenericGroup, while GetProperties
' reads public properties of the runtime type, so it goes through the IsAffected guard that
' SetProperties skips.
Imports System.Reflection

<Serializable()> _
Public MustInherit Class GenericGroup
	Inherits GenericWrapper

#Region "Instance Members"

	''' <summary>
	''' SetProperties finds these fields by name as "m_" plus the key without spaces, so renaming
	''' one breaks that lookup silently: the key is still recorded, but the field is not set.
	''' </summary>
	Private m_GroupID As Integer
	Private m_Groupname As String
	Private m_Grouppermissions As String
	Private m_Modules As String
	Private m_Disablegroup As Boolean
	Private m_Facpermissions As String

	''' <summary>
	''' GroupID can be set like any other column; the setter gives it no special treatment.
	''' </summary>
	Public Property GroupID() As Integer
		Get
			If IsAffected Then Throw New NoCurrentGroupException
			Return m_GroupID
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
                ' As in every setter, a column with an ExpressionParams entry is rejected before
                ' any state changes.
                If ExpressionParams.ContainsKey("@param_GroupID") Then Throw New Fennoren.ExpressionFoundException("GroupID")
				m_GroupID = Value
				DirtyFields("GroupID") = "GroupID"
				'should contain the right parameter
				AssignmentParams.Item("@param_GroupID") = value
			Else
				Throw New NoCurrentGroupException
			End If
		End Set
	End Property

	Public Property Groupname() As String
		Get
			If IsAffected Then Throw New NoCurrentGroupException
			Return m_Groupname
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Groupname") Then Throw New Fennoren.ExpressionFoundException("Groupname")
				m_Groupname = Value
				DirtyFields("Groupname") = "Groupname"
				'should contain the right parameter
				AssignmentParams.Item("@param_Groupname") = value
			Else
				Throw New NoCurrentGroupException
			End If
		End Set
	End Property

	Public Property Grouppermissions() As String
		Get
			If IsAffected Then Throw New NoCurrentGroupException
			Return m_Grouppermissions
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Grouppermissions") Then Throw New Fennoren.ExpressionFoundException("Grouppermissions")
				m_Grouppermissions = Value
				DirtyFields("Grouppermissions") = "Grouppermissions"
				'should contain the right parameter
				AssignmentParams.Item("@param_Grouppermissions") = value
			Else
				Throw New NoCurrentGroupException
			End If
		End Set
	End Property

	Public Property Modules() As String
		Get
			If IsAffected Then Throw New NoCurrentGroupException
			Return m_Modules
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Modules") Then Throw New Fennoren.ExpressionFoundException("Modules")
				m_Modules = Value
				DirtyFields("Modules") = "Modules"
				'should contain the right parameter
				AssignmentParams.Item("@param_Modules") = value
			Else
				Throw New NoCurrentGroupException
			End If
		End Set
	End Property

	Public Property Disablegroup() As Boolean
		Get
			If IsAffected Then Throw New NoCurrentGroupException
			Return m_Disablegroup
		End Get
		Set(ByVal Value As Boolean)
			If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Disablegroup") Then Throw New Fennoren.ExpressionFoundException("Disablegroup")
				m_Disablegroup = Value
				DirtyFields("Disablegroup") = "Disablegroup"
				'should contain the right parameter
				AssignmentParams.Item("@param_Disablegroup") = value
			Else
				Throw New NoCurrentGroupException
			End If
		End Set
	End Property

	Public Property Facpermissions() As String
		Get
			If IsAffected Then Throw New NoCurrentGroupException
			Return m_Facpermissions
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Facpermissions") Then Throw New Fennoren.ExpressionFoundException("Facpermissions")
				m_Facpermissions = Value
				DirtyFields("Facpermissions") = "Facpermissions"
				'should contain the right parameter
				AssignmentParams.Item("@param_Facpermissions") = value
			Else
				Throw New NoCurrentGroupException
			End If
		End Set
	End Property

#End Region

	''' <summary>
	''' Creates an unloaded wrapper for the Groups table on the given connection and optional
	''' transaction.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		MyBase.Table = "Groups"
	End Sub


	''' <summary>
	''' Table is assigned only after the base constructor, which receives the condition and lock
	''' flag, has returned.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		MyBase.Table = "Groups"
	End Sub

	''' <summary>
	''' Loads the current reader row into the backing fields without marking them dirty. NULL
	''' columns keep their previous value, and a missing column closes the reader and raises
	''' ApplicationException naming the table.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			If Not Reader.IsDBNull(Reader.GetOrdinal("GroupID")) Then
				m_GroupID = Reader.GetValue(Reader.GetOrdinal("GroupID"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("Groupname")) Then
				m_Groupname = Reader.GetValue(Reader.GetOrdinal("Groupname"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("Grouppermissions")) Then
				m_Grouppermissions = Reader.GetValue(Reader.GetOrdinal("Grouppermissions"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("Modules")) Then
				m_Modules = Reader.GetValue(Reader.GetOrdinal("Modules"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("Disablegroup")) Then
				m_Disablegroup = Reader.GetValue(Reader.GetOrdinal("Disablegroup"))
			End If

			If Not Reader.IsDBNull(Reader.GetOrdinal("Facpermissions")) Then
				m_Facpermissions = Reader.GetValue(Reader.GetOrdinal("Facpermissions"))
			End If

		Catch ex As IndexOutOfRangeException
			Reader.Close()
			Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
		Catch ex As Exception
			Reader.Close()
			Throw ex
		End Try
	End Sub


    ''' <summary>
    ''' Bulk assignment from a Hashtable of column names to values. It skips the IsAffected and
    ''' ExpressionParams checks. A backing field whose name matches the key is updated when the
    ''' value fits its type. An empty table changes nothing.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim PropertyName As String

        Try
            Dim PropIter As IEnumerator = PropertyTable.Keys.GetEnumerator()


            While PropIter.MoveNext()
                ' Keys are read as strings. A key like "Group name" becomes "@param_Groupname" and
                ' field m_Groupname below, while DirtyFields keeps the key with its space.
                PropertyName = PropIter.Current

                'complete the corresponding update.
                DirtyFields(PropertyName) = "" + PropertyName + ""

                ' The value goes into AssignmentParams before the field check, so a key with no
                ' matching field, or a value of the wrong type, still reaches the parameters.
                AssignmentParams("@param_" + Replace(PropertyName.ToString(), " ", "")) = PropertyTable(PropertyName)
                ' GetType(GenericGroup) is used rather than the runtime type, so only fields
                ' declared in this class are found; a field added by a subclass is never set.
                Dim memberField As FieldInfo = GetType(GenericGroup).GetField("m_" + Replace(PropertyName.ToString(), " ", ""), BindingFlags.NonPublic Or BindingFlags.Instance)
                ' The value must already have the field's type. An Integer 5 for GroupID is
                ' stored, but a Long 5 or the string "5" is skipped, leaving m_GroupID unchanged
                ' while AssignmentParams still holds the skipped value.
                If Not memberField Is Nothing AndAlso (PropertyTable(PropertyName) Is Nothing OrElse memberField.FieldType.IsInstanceOfType(PropertyTable(PropertyName))) Then
                    memberField.SetValue(Me, PropertyTable(PropertyName))
                End If

            End While
        Catch ex As System.Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Fills each key of PropertyTable with the value of the public property whose name is the key
    ''' without spaces, for example "Group name" read through Groupname. Values come through the
    ''' getters, so while IsAffected is true the reflected call fails, and reflection wraps that
    ''' failure in TargetInvocationException.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim PropertyName As String
        Dim FieldTable As New Hashtable
        Dim pInfo As PropertyInfo
        Dim myType As Type

        Try
            myType = Me.GetType()

            ' Keys are copied to FieldTable first, because writing into PropertyTable while
            ' enumerating its own keys would invalidate the enumerator.
            Dim PropIter As IEnumerator = PropertyTable.Keys.GetEnumerator()
            While PropIter.MoveNext()
                PropertyName = PropIter.Current
                FieldTable.Add(PropertyName, PropertyTable(PropertyName))
            End While

            PropIter = FieldTable.Keys.GetEnumerator()
            While PropIter.MoveNext()
                PropertyName = PropIter.Current
                ' Me.GetType() resolves properties on the runtime type, so properties declared by
                ' a subclass are found too.
                pInfo = myType.GetProperty(Replace(PropertyName, " ", ""))
                If Not pInfo Is Nothing Then
                    PropertyTable(PropertyName) = pInfo.GetValue(Me, Nothing)
                Else
                    ' Hashtable order is not fixed, so which keys were filled before an unknown
                    ' name throws can vary; those values stay in PropertyTable.
                    Throw New PropertyNotFoundException("Property Not Found : " + Replace(PropertyName, " ", "") + " in type Group", Replace(PropertyName, " ", ""), "Group")
                End If
            End While

        Catch ex As System.Exception
            Throw ex
        End Try

    End Sub
End Class
