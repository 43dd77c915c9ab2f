' Represents a row of the State table as nine typed properties on a GenericWrapper subclass. Each
' setter writes a private field and registers the column in DirtyFields plus a "@param_" entry in
' AssignmentParams, while SetFieldValuesToFieldMembers loads the fields from a data reader without
' touching those collections. Two Hashtable helpers add access by name. SetProperties pushes
' values into the change collections only, while GetProperties reads current values back through
' reflection. Because SetProperties does not update the private fields, a later GetProperties call
' returns the values last loaded or set through the properties, not the ones just passed in. Every
' property read or write throws NoCurrentStateException while IsAffected is set.
Imports Fennoren
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Collections

<System.Serializable()> Public MustInherit Class GenericState
Inherits Fennoren.GenericWrapper

#Region "Field Member && Property Declarations"

	Private m_StateCode As Integer
	''' <summary>
	''' StateCode is an Integer, so it reads as 0 when it has never been assigned and a NULL column
	''' was loaded into a fresh object. The setter follows the same sequence as the string
	''' properties: guard, field write, DirtyFields entry, then AssignmentParams entry.
	''' </summary>
	Public Property StateCode() As Integer
		Get
			If Not IsAffected Then
				StateCode = m_StateCode
			Else
				Throw New NoCurrentStateException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_StateCode") Then Throw New ExpressionFoundException("StateCode")
				m_StateCode = Value
				DirtyFields.Item("StateCode") = "StateCode"
				AssignmentParams.Item("@param_StateCode") = Value
			Else
				Throw New NoCurrentStateException
			End If
		End Set
	End Property

	Private m_StateName As String
	Public Property StateName() As String
		Get
			If Not IsAffected Then
				StateName = m_StateName
			Else
				Throw New NoCurrentStateException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_StateName") Then Throw New ExpressionFoundException("StateName")
				m_StateName = Value
				DirtyFields.Item("StateName") = "StateName"
				AssignmentParams.Item("@param_StateName") = Value
			Else
				Throw New NoCurrentStateException
			End If
		End Set
	End Property

	Private m_Abbreviation As String
	Public Property Abbreviation() As String
		Get
			If Not IsAffected Then
				Abbreviation = m_Abbreviation
			Else
				Throw New NoCurrentStateException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Abbreviation") Then Throw New ExpressionFoundException("Abbreviation")
				m_Abbreviation = Value
				DirtyFields.Item("Abbreviation") = "Abbreviation"
				AssignmentParams.Item("@param_Abbreviation") = Value
			Else
				Throw New NoCurrentStateException
			End If
		End Set
	End Property

	Private m_CreationDate As Date
	''' <summary>
	''' A Date field holds Date.MinValue until it is assigned or loaded from a non-NULL column, so a
	''' caller cannot tell a missing date from that value.
	''' </summary>
	Public Property CreationDate() As Date
		Get
			If Not IsAffected Then
				CreationDate = m_CreationDate
			Else
				Throw New NoCurrentStateException
			End If
		End Get
		Set(ByVal Value As Date)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_CreationDate") Then Throw New ExpressionFoundException("CreationDate")
				m_CreationDate = Value
				DirtyFields.Item("CreationDate") = "CreationDate"
				AssignmentParams.Item("@param_CreationDate") = Value
			Else
				Throw New NoCurrentStateException
			End If
		End Set
	End Property

	Private m_ModifiedDate As Date
	Public Property ModifiedDate() As Date
		Get
			If Not IsAffected Then
				ModifiedDate = m_ModifiedDate
			Else
				Throw New NoCurrentStateException
			End If
		End Get
		Set(ByVal Value As Date)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ModifiedDate") Then Throw New ExpressionFoundException("ModifiedDate")
				m_ModifiedDate = Value
				DirtyFields.Item("ModifiedDate") = "ModifiedDate"
				AssignmentParams.Item("@param_ModifiedDate") = Value
			Else
				Throw New NoCurrentStateException
			End If
		End Set
	End Property

	Private m_CreatedbyUser As String
	Public Property CreatedbyUser() As String
		Get
			If Not IsAffected Then
				CreatedbyUser = m_CreatedbyUser
			Else
				Throw New NoCurrentStateException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then Throw New ExpressionFoundException("CreatedbyUser")
				m_CreatedbyUser = Value
				DirtyFields.Item("CreatedbyUser") = "CreatedbyUser"
				AssignmentParams.Item("@param_CreatedbyUser") = Value
			Else
				Throw New NoCurrentStateException
			End If
		End Set
	End Property

	Private m_ModifiedbyUser As String
	Public Property ModifiedbyUser() As String
		Get
			If Not IsAffected Then
				ModifiedbyUser = m_ModifiedbyUser
			Else
				Throw New NoCurrentStateException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then Throw New ExpressionFoundException("ModifiedbyUser")
				m_ModifiedbyUser = Value
				DirtyFields.Item("ModifiedbyUser") = "ModifiedbyUser"
				AssignmentParams.Item("@param_ModifiedbyUser") = Value
			Else
				Throw New NoCurrentStateException
			End If
		End Set
	End Property

	Private m_isActive As Boolean
	''' <summary>
	''' On a fresh object a NULL isActive column leaves the field at False, so the row reads as
	''' inactive.
	''' </summary>
	Public Property isActive() As Boolean
		Get
			If Not IsAffected Then
				isActive = m_isActive
			Else
				Throw New NoCurrentStateException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_isActive") Then Throw New ExpressionFoundException("isActive")
				m_isActive = Value
				DirtyFields.Item("isActive") = "isActive"
				AssignmentParams.Item("@param_isActive") = Value
			Else
				Throw New NoCurrentStateException
			End If
		End Set
	End Property

	Private m_OldCode As String
	Public Property OldCode() As String
		Get
			If Not IsAffected Then
				OldCode = m_OldCode
			Else
				Throw New NoCurrentStateException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_OldCode") Then Throw New ExpressionFoundException("OldCode")
				m_OldCode = Value
				DirtyFields.Item("OldCode") = "OldCode"
				AssignmentParams.Item("@param_OldCode") = Value
			Else
				Throw New NoCurrentStateException
			End If
		End Set
	End Property

#End Region

#Region "Constructors"
	''' <summary>
	''' As in the other wrappers, Table is set only after the base constructor returns. The
	''' Condition overload forwards its filter, transaction and lock flag unchanged.
	''' </summary>
	Protected Sub New(Connection As IDbConnection, Optional Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Table = "State"
	End Sub

	Protected Sub New(Condition As String, Connection As IDbConnection, Optional Transaction As IDbTransaction = Nothing, Optional IsLockRequired As Boolean =False)
		MyBase.New(Condition, Connection, Transaction,IsLockRequired)
		Table = "State"
	End Sub


#End Region

#Region "Methods & Functions"

	''' <summary>
	''' Same loading rules apply here: lookup is by column name, a NULL leaves the field as it was,
	''' and nothing is marked dirty. CType uses Visual Basic conversion rules on the boxed reader
	''' value. For example, a boxed Decimal 2.6 in StateCode becomes Integer 3 instead of failing.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(Reader As IDataReader)
		Try
			If Not Reader.IsDBNull(Reader.GetOrdinal("StateCode")) Then m_StateCode = CType(Reader.GetValue(Reader.GetOrdinal("StateCode")),Integer)
			If Not Reader.IsDBNull(Reader.GetOrdinal("StateName")) Then m_StateName = CType(Reader.GetValue(Reader.GetOrdinal("StateName")),String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("Abbreviation")) Then m_Abbreviation = CType(Reader.GetValue(Reader.GetOrdinal("Abbreviation")),String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")),Date)
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")),Date)
			If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")),String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")),String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then m_isActive = CType(Reader.GetValue(Reader.GetOrdinal("isActive")),Boolean)
			If Not Reader.IsDBNull(Reader.GetOrdinal("OldCode")) Then m_OldCode = CType(Reader.GetValue(Reader.GetOrdinal("OldCode")),String)
		Catch e As Exception
			Throw e
		End Try
	End Sub

    Sub SetProperties(ByVal PropertyTable As Hashtable)
        Try
            For Each Key As String In PropertyTable.Keys
                DirtyFields.Item(Key) = Key
                AssignmentParams.Item("@param_" & Replace(Key.ToString, " ", "")) = PropertyTable(Key)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills the caller's table in place. Each key, with spaces removed, is looked up as a public
    ''' property of the runtime type, so properties declared in a subclass are found too. The
    ''' property's current value then replaces the table entry. For key "State Code" the lookup
    ''' finds StateCode and stores its boxed Integer. The lookup is case-sensitive, so "statecode"
    ''' is not found.
    ''' </summary>
    Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim o_State As Type
        Dim Property_Info As PropertyInfo
        Dim temphash As New Hashtable
        Try
            o_State = Me.GetType
            ' Keys are copied into temphash first because writing into PropertyTable while
            ' enumerating its own Keys would invalidate the enumerator and throw.
            For Each Key As String In PropertyTable.Keys
                temphash.Add(Key, PropertyTable(Key))
            Next
            For Each Key As String In temphash.Keys
                Property_Info = o_State.GetProperty(Replace(Key, " ", ""))
                If Not Property_Info Is Nothing Then
                    ' A getter that throws, for example while IsAffected is set, reaches the
                    ' caller wrapped in a TargetInvocationException because the call goes through
                    ' reflection.
                    PropertyTable(Key) = Property_Info.GetValue(Me, Nothing)
                Else
                    ' An unknown key stops the loop. Entries processed before it keep their new
                    ' values, and since Hashtable enumeration order is unspecified, which entries
                    ' those are cannot be predicted.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(Key, " ", "") & " in type State", Replace(Key, " ", ""), "State")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region


End Class
