' Holds one TallyLinkDetail row as a serializable abstract base with five guarded column
' properties, reader-based loading and two Hashtable helpers. SetFieldValuesToFieldMembers fills
' the fields from a data reader. Each property setter changes a field and records it in the
' inherited DirtyFields and AssignmentParams collections. SetProperties records changes in those
' collections directly from a Hashtable without touching the fields. GetProperties goes the other
' way, looking up properties by reflection and writing their current field values back into the
' caller's Hashtable, so it does not see pending SetProperties changes.
Imports System
Imports System.Collections
Imports System.Reflection
Imports Fennoren
Imports System.Data

''' <summary>
''' GenericTallyLinkDetail is a representation of a record in the table TallyLinkDetail. 
''' </summary>
<Serializable()> _
	Public MustInherit Class GenericTallyLinkDetail

#Region "Private Variables"
	Inherits GenericWrapper
	Private m_ModuleName As System.String
	Private m_Title As System.String
	Private m_DefaultLedgerName As System.String
	Private m_LedgerName As System.String
	''' <summary>
	''' LinkThis defaults to False, so a NULL column and a stored False both read back as False.
	''' </summary>
	Private m_LinkThis As System.Boolean
#End Region

#Region "Public Properties"
	Public Property ModuleName() As System.String
		Get
			If Not IsAffected Then
				Return m_ModuleName
			Else
				Throw New NoCurrentTallyLinkDetailException()
			End If
		End Get
		Set(ByVal dataValue As System.String)
			If Not isAffected Then
				' A column already present in ExpressionParams under its "@param_" key cannot also
				' be given a plain value; ExpressionFoundException names the column.
				If (ExpressionParams.ContainsKey("@param_ModuleName")) Then
					Throw New ExpressionFoundException("ModuleName")
				Else
					m_ModuleName = dataValue
					DirtyFields.Item("ModuleName") = "ModuleName"
					AssignmentParams.Item("@param_ModuleName") = dataValue
				End If
			Else
				Throw New NoCurrentTallyLinkDetailException()
			End If
		End Set
	End Property
	Public Property Title() As System.String
		Get
			If Not IsAffected Then
				Return m_Title
			Else
				Throw New NoCurrentTallyLinkDetailException()
			End If
		End Get
		Set(ByVal dataValue As System.String)
			If Not isAffected Then
				If (ExpressionParams.ContainsKey("@param_Title")) Then
					Throw New ExpressionFoundException("Title")
				Else
					m_Title = dataValue
					DirtyFields.Item("Title") = "Title"
					AssignmentParams.Item("@param_Title") = dataValue
				End If
			Else
				Throw New NoCurrentTallyLinkDetailException()
			End If
		End Set
	End Property
	Public Property DefaultLedgerName() As System.String
		Get
			If Not IsAffected Then
				Return m_DefaultLedgerName
			Else
				Throw New NoCurrentTallyLinkDetailException()
			End If
		End Get
		Set(ByVal dataValue As System.String)
			If Not isAffected Then
				If (ExpressionParams.ContainsKey("@param_DefaultLedgerName")) Then
					Throw New ExpressionFoundException("DefaultLedgerName")
				Else
					m_DefaultLedgerName = dataValue
					DirtyFields.Item("DefaultLedgerName") = "DefaultLedgerName"
					AssignmentParams.Item("@param_DefaultLedgerName") = dataValue
				End If
			Else
				Throw New NoCurrentTallyLinkDetailException()
			End If
		End Set
	End Property
	Public Property LedgerName() As System.String
		Get
			If Not IsAffected Then
				Return m_LedgerName
			Else
				Throw New NoCurrentTallyLinkDetailException()
			End If
		End Get
		Set(ByVal dataValue As System.String)
			If Not isAffected Then
				If (ExpressionParams.ContainsKey("@param_LedgerName")) Then
					Throw New ExpressionFoundException("LedgerName")
				Else
					m_LedgerName = dataValue
					DirtyFields.Item("LedgerName") = "LedgerName"
					AssignmentParams.Item("@param_LedgerName") = dataValue
				End If
			Else
				Throw New NoCurrentTallyLinkDetailException()
			End If
		End Set
	End Property
	Public Property LinkThis() As System.Boolean
		Get
			If Not IsAffected Then
				Return m_LinkThis
			Else
				Throw New NoCurrentTallyLinkDetailException()
			End If
		End Get
		Set(ByVal dataValue As System.Boolean)
			If Not isAffected Then
				If (ExpressionParams.ContainsKey("@param_LinkThis")) Then
					Throw New ExpressionFoundException("LinkThis")
				Else
					m_LinkThis = dataValue
					DirtyFields.Item("LinkThis") = "LinkThis"
					AssignmentParams.Item("@param_LinkThis") = dataValue
				End If
			Else
				Throw New NoCurrentTallyLinkDetailException()
			End If
		End Set
	End Property

#End Region

#Region "Constructor"
	''' <summary>
	''' Table is set to "TallyLinkDetail" after the GenericWrapper constructor returns. Both
	''' constructors are Protected, so only derived classes create instances.
	''' </summary>
	Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Me.Table = "TallyLinkDetail"
	End Sub
	Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Me.Table = "TallyLinkDetail"
	End Sub

#End Region

#Region "SetProperties and GetProperties"
	''' <summary>
	''' SetProperties is a function that takes a Hashtable of Column_names as keys and sets the properties with the hashtable values
	''' </summary>
	''' <param name="PropertyTable"></param>
	''' <remarks></remarks>
	Public Sub SetProperties(ByVal PropertyTable As System.Collections.Hashtable)
		' Each key is recorded in DirtyFields as it stands, while its AssignmentParams key drops
		' every space. For example, "Ledger Name" with value "Cash" maps DirtyFields("Ledger
		' Name") to "Ledger Name" and AssignmentParams("@param_LedgerName") to "Cash". Unlike the
		' setters, this neither consults IsAffected or ExpressionParams nor changes the m_ fields,
		' so the getters keep returning the old values. Keys must be strings, because the loop
		' variable is String.
		Dim PropertyName As System.String
		Try
			For Each PropertyName In PropertyTable.Keys
				DirtyFields.Item(PropertyName) = "" & PropertyName & ""
				Me.AssignmentParams("@param_" & Replace(PropertyName.ToString, " ", "")) = PropertyTable.Item(PropertyName)
			Next
		Catch ex As System.Exception
			Throw (ex)
		End Try
	End Sub
	''' <summary>
	''' GetProperties is a function that takes a Hashtable  of Column_names as keys, the instance will populate the hashtable values with the respective properties and return it back to the caller.
	''' </summary>
	''' <param name="PropertyTable"></param>
	''' <remarks></remarks>
	Public Sub GetProperties(ByRef PropertyTable As System.Collections.Hashtable)
		Dim PropertyName As System.String
		Dim aProperty As System.Reflection.PropertyInfo
		Dim type As System.Type
		' The keys are copied into ProvidedTable first because assigning to PropertyTable while
		' enumerating its own Keys would invalidate the Hashtable enumerator and throw
		' InvalidOperationException.
		Dim ProvidedTable As New System.Collections.Hashtable
		Try
			type = Me.GetType
			For Each PropertyName In PropertyTable.Keys
				ProvidedTable.Add(PropertyName, PropertyTable.Item(PropertyName))
			Next
			For Each PropertyName In ProvidedTable.Keys
				' Lookup uses the runtime type, so properties of derived classes are found too.
				' Spaces are removed from the key, so "Ledger Name" finds LedgerName, and the
				' match is case-sensitive.
				aProperty = type.GetProperty(Replace(PropertyName, " ", ""))
				If Not aProperty Is Nothing Then
					' The value is written back under the caller's original key, spaces included.
					' If IsAffected is True, the getter's exception arrives wrapped in a
					' TargetInvocationException.
					PropertyTable.Item(PropertyName) = aProperty.GetValue(Me, Nothing)
				Else
					' A key with no matching property stops the loop, and entries handled earlier
					' in the Hashtable's unordered enumeration have already been overwritten.
					Throw New PropertyNotFoundException("Property Not Found : " & Replace(PropertyName, " ", "") & " in type TallyLinkDetail", Replace(PropertyName, " ", ""), "TallyLinkDetail")
				End If
			Next
		Catch ex As System.Exception
			Throw (ex)
		End Try
	End Sub

#End Region

#Region "Set the Field Values to the Field Members - not meant for public access"
	''' <summary>
	''' Loads the five columns from the reader's current row by name, skipping NULLs so each field
	''' keeps its prior value. All five names must be in the result set or GetOrdinal throws, and no
	''' change is recorded in DirtyFields or AssignmentParams.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
		Try
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModuleName")) Then
				m_ModuleName = CType(Reader.GetValue(Reader.GetOrdinal("ModuleName")), System.String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Title")) Then
				m_Title = CType(Reader.GetValue(Reader.GetOrdinal("Title")), System.String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultLedgerName")) Then
				m_DefaultLedgerName = CType(Reader.GetValue(Reader.GetOrdinal("DefaultLedgerName")), System.String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("LedgerName")) Then
				m_LedgerName = CType(Reader.GetValue(Reader.GetOrdinal("LedgerName")), System.String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("LinkThis")) Then
				' CType on the Object uses the Visual Basic runtime conversion, so a numeric value
				' converts to a Boolean, with any nonzero value giving True.
				m_LinkThis = CType(Reader.GetValue(Reader.GetOrdinal("LinkThis")), System.Boolean)
			End If
		Catch ex As System.Exception
			Throw (ex)
		End Try
	End Sub

#End Region

End Class
