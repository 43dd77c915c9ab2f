Option Strict Off
Option Explicit On 
Imports System
Imports System.Data
Imports System.Data.SqlTypes
Imports Fennoren
Imports System.Reflection

<System.Serializable()> _
Public MustInherit Class GenericBatchAttributeValue
	Inherits Fennoren.GenericWrapper

#Region "Field Declarations"

	''' <summary>
	''' Each field keeps its type default (0, Nothing, False or Date.MinValue) until a setter or
	''' SetFieldValuesToFieldMembers writes it, so a getter on a fresh record returns that default
	''' rather than throwing.
	''' </summary>
	Private m_ID As Integer
	Private m_AttributeID As Integer
	Private m_AttributeValue As String
	Private m_IsActive As Boolean
	Private m_AttributeOrder As Integer
	Private m_CreatedDate As Date
	Private m_CreatedUser As String
	Private m_ModifiedDate As Date
	Private m_ModifiedUser As String
	Private m_CraetedDate As Date
	Private m_abbreviation As String

#End Region

#Region "Properties"

	Public Property ID() As Integer
		Get
			' The getter refuses reads as well as writes once IsAffected is True, so a record in
			' that state cannot even report its ID.
			If Not Me.IsAffected Then
				Return Me.m_ID
			Else
				Throw New Fennoren.DShopaid.NoCurrentBatchAttributeValueException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				' A field already bound to an expression rejects a plain value. The rejection
				' happens before the field or either table is changed.
				If Me.ExpressionParams.ContainsKey("@param_ID") Then
					Throw New Fennoren.ExpressionFoundException("ID")
				End If
				Me.m_ID = Value
				' Setting ID twice leaves one DirtyFields entry and the latest value in
				' AssignmentParams.
				Me.DirtyFields("ID") = "ID"
				Me.AssignmentParams("@param_ID") = Value
			Else
				Throw New Fennoren.DShopaid.NoCurrentBatchAttributeValueException
			End If
		End Set
	End Property

	Public Property AttributeID() As Integer
		Get
			If Not Me.IsAffected Then
				Return Me.m_AttributeID
			Else
				Throw New Fennoren.DShopaid.NoCurrentBatchAttributeValueException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_AttributeID") Then
					Throw New Fennoren.ExpressionFoundException("AttributeID")
				End If
				Me.m_AttributeID = Value
				Me.DirtyFields("AttributeID") = "AttributeID"
				Me.AssignmentParams("@param_AttributeID") = Value
			Else
				Throw New Fennoren.DShopaid.NoCurrentBatchAttributeValueException
			End If
		End Set
	End Property

	Public Property AttributeValue() As String
		Get
			If Not Me.IsAffected Then
				Return Me.m_AttributeValue
			Else
				Throw New Fennoren.DShopaid.NoCurrentBatchAttributeValueException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_AttributeValue") Then
					Throw New Fennoren.ExpressionFoundException("AttributeValue")
				End If
				Me.m_AttributeValue = Value
				Me.DirtyFields("AttributeValue") = "AttributeValue"
				Me.AssignmentParams("@param_AttributeValue") = Value
			Else
				Throw New Fennoren.DShopaid.NoCurrentBatchAttributeValueException
			End If
		End Set
	End Property

	Public Property IsActive() As Boolean
		Get
			If Not Me.IsAffected Then
				Return Me.m_IsActive
			Else
				Throw New Fennoren.DShopaid.NoCurrentBatchAttributeValueException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_IsActive") Then
					Throw New Fennoren.ExpressionFoundException("IsActive")
				End If
				Me.m_IsActive = Value
				' Only the field named here is marked dirty. Other fields keep their dirty
				' state.
				Me.DirtyFields("IsActive") = "IsActive"
				Me.AssignmentParams("@param_IsActive") = Value
			Else
				Throw New Fennoren.DShopaid.NoCurrentBatchAttributeValueException
			End If
		End Set
	End Property

	Public Property AttributeOrder() As Integer
		Get
			If Not Me.IsAffected Then
				Return Me.m_AttributeOrder
			Else
				Throw New Fennoren.DShopaid.NoCurrentBatchAttributeValueException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_AttributeOrder") Then
					Throw New Fennoren.ExpressionFoundException("AttributeOrder")
				End If
				Me.m_AttributeOrder = Value
				Me.DirtyFields("AttributeOrder") = "AttributeOrder"
				Me.AssignmentParams("@param_AttributeOrder") = Value
			Else
				Throw New Fennoren.DShopaid.NoCurrentBatchAttributeValueException
			End If
		End Set
	End Property

	Public Property CreatedDate() As Date
		Get
			If Not Me.IsAffected Then
				Return Me.m_CreatedDate
			Else
				Throw New Fennoren.DShopaid.NoCurrentBatchAttributeValueException
			End If
		End Get
		Set(ByVal Value As Date)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_CreatedDate") Then
					Throw New Fennoren.ExpressionFoundException("CreatedDate")
				End If
				Me.m_CreatedDate = Value
				Me.DirtyFields("CreatedDate") = "CreatedDate"
				Me.AssignmentParams("@param_CreatedDate") = Value
			Else
				Throw New Fennoren.DShopaid.NoCurrentBatchAttributeValueException
			End If
		End Set
	End Property

	Public Property CreatedUser() As String
		Get
			If Not Me.IsAffected Then
				Return Me.m_CreatedUser
			Else
				Throw New Fennoren.DShopaid.NoCurrentBatchAttributeValueException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_CreatedUser") Then
					Throw New Fennoren.ExpressionFoundException("CreatedUser")
				End If
				Me.m_CreatedUser = Value
				Me.DirtyFields("CreatedUser") = "CreatedUser"
				Me.AssignmentParams("@param_CreatedUser") = Value
			Else
				Throw New Fennoren.DShopaid.NoCurrentBatchAttributeValueException
			End If
		End Set
	End Property

	Public Property ModifiedDate() As Date
		Get
			If Not Me.IsAffected Then
				Return Me.m_ModifiedDate
			Else
				Throw New Fennoren.DShopaid.NoCurrentBatchAttributeValueException
			End If
		End Get
		Set(ByVal Value As Date)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_ModifiedDate") Then
					Throw New Fennoren.ExpressionFoundException("ModifiedDate")
				End If
				Me.m_ModifiedDate = Value
				Me.DirtyFields("ModifiedDate") = "ModifiedDate"
				Me.AssignmentParams("@param_ModifiedDate") = Value
			Else
				Throw New Fennoren.DShopaid.NoCurrentBatchAttributeValueException
			End If
		End Set
	End Property

	Public Property ModifiedUser() As String
		Get
			If Not Me.IsAffected Then
				Return Me.m_ModifiedUser
			Else
				Throw New Fennoren.DShopaid.NoCurrentBatchAttributeValueException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_ModifiedUser") Then
					Throw New Fennoren.ExpressionFoundException("ModifiedUser")
				End If
				Me.m_ModifiedUser = Value
				Me.DirtyFields("ModifiedUser") = "ModifiedUser"
				Me.AssignmentParams("@param_ModifiedUser") = Value
			Else
				Throw New Fennoren.DShopaid.NoCurrentBatchAttributeValueException
			End If
		End Set
	End Property

	''' <summary>
	''' CraetedDate is independent of CreatedDate. Setting one marks only its own name dirty,
	''' and both columns are read on load.
	''' </summary>
	Public Property CraetedDate() As Date
		Get
			If Not Me.IsAffected Then
				Return Me.m_CraetedDate
			Else
				Throw New Fennoren.DShopaid.NoCurrentBatchAttributeValueException
			End If
		End Get
		Set(ByVal Value As Date)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_CraetedDate") Then
					Throw New Fennoren.ExpressionFoundException("CraetedDate")
				End If
				Me.m_CraetedDate = Value
				Me.DirtyFields("CraetedDate") = "CraetedDate"
				Me.AssignmentParams("@param_CraetedDate") = Value
			Else
				Throw New Fennoren.DShopaid.NoCurrentBatchAttributeValueException
			End If
		End Set
	End Property

	''' <summary>
	''' GetProperties matches property names case-sensitively, so a key must be spelled
	''' "abbreviation" in lower case.
	''' </summary>
	Public Property abbreviation() As String
		Get
			If Not Me.IsAffected Then
				Return Me.m_abbreviation
			Else
				Throw New Fennoren.DShopaid.NoCurrentBatchAttributeValueException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_abbreviation") Then
					Throw New Fennoren.ExpressionFoundException("abbreviation")
				End If
				Me.m_abbreviation = Value
				Me.DirtyFields("abbreviation") = "abbreviation"
				Me.AssignmentParams("@param_abbreviation") = Value
			Else
				Throw New Fennoren.DShopaid.NoCurrentBatchAttributeValueException
			End If
		End Set
	End Property

#End Region

#Region "Methods"

	''' <summary>
	''' Protected because the class is MustInherit; the connection and the optional transaction go
	''' straight to the GenericWrapper constructor.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		' Table is assigned after the base constructor has run.
		Me.Table = "BatchAttributeValue"
	End Sub

	''' <summary>
	''' Condition and IsLockRequired are handed to the base constructor, and this class reads
	''' neither of them itself.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Me.Table = "BatchAttributeValue"
	End Sub

	''' <summary>
	''' Loads one row into the fields without marking anything dirty. A DBNull column keeps the
	''' field's previous value. Every listed column, including CraetedDate and abbreviation,
	''' must be present in the row. Otherwise GetOrdinal raises IndexOutOfRangeException. That
	''' exception is rethrown without the field-name message used by the other records, and the
	''' reader is not closed here.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
		Try
			' Each column is looked up by name twice, once for the DBNull test and once for the
			' value. Under Option Strict Off the value is converted at run time, so a column value
			' outside Integer range throws OverflowException. Fields are written in this order, so
			' a failure part way leaves earlier fields overwritten: a missing AttributeOrder
			' column leaves ID, AttributeID, AttributeValue and IsActive already loaded.
			If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then Me.m_ID = Reader.GetValue(Reader.GetOrdinal("ID"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("AttributeID")) Then Me.m_AttributeID = Reader.GetValue(Reader.GetOrdinal("AttributeID"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("AttributeValue")) Then Me.m_AttributeValue = Reader.GetValue(Reader.GetOrdinal("AttributeValue"))
			' Under Option Strict Off the column value is converted to Boolean at run time. A
			' value that cannot convert throws during the load.
			If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then Me.m_IsActive = Reader.GetValue(Reader.GetOrdinal("IsActive"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("AttributeOrder")) Then Me.m_AttributeOrder = Reader.GetValue(Reader.GetOrdinal("AttributeOrder"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedDate")) Then Me.m_CreatedDate = Reader.GetValue(Reader.GetOrdinal("CreatedDate"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedUser")) Then Me.m_CreatedUser = Reader.GetValue(Reader.GetOrdinal("CreatedUser"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then Me.m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedUser")) Then Me.m_ModifiedUser = Reader.GetValue(Reader.GetOrdinal("ModifiedUser"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("CraetedDate")) Then Me.m_CraetedDate = Reader.GetValue(Reader.GetOrdinal("CraetedDate"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("abbreviation")) Then Me.m_abbreviation = Reader.GetValue(Reader.GetOrdinal("abbreviation"))
		Catch e As Exception
			Throw e
		End Try
	End Sub

	''' <summary>
	''' Writes straight into DirtyFields and AssignmentParams without checking IsAffected or
	''' ExpressionParams and without updating the private fields. A getter called afterwards
	''' therefore still returns the old field value, while the new one sits in AssignmentParams.
	''' Keys are not checked against the properties, so any name is accepted.
	''' </summary>
	Public Sub SetProperties(ByVal PropertyTable As System.Collections.Hashtable)
		Dim Key As String
		Try
			For Each Key In PropertyTable.Keys
				' Spaces are stripped from the key, so "Attribute Value" becomes
				' DirtyFields("AttributeValue") and "@param_AttributeValue". The empty-string
				' concatenation leaves the name as it is, so the stored value equals the key, just
				' as the setters store it.
				Me.DirtyFields(Replace(Key.ToString, " ", "")) = "" & Replace(Key.ToString, " ", "") & ""
				' The Hashtable value is stored as it is, with no conversion to the property's
				' type.
				Me.AssignmentParams("@param_" & Replace(Key.ToString, " ", "")) = PropertyTable.Item(Key)
			Next
		Catch e As Exception
			Throw e
		End Try
	End Sub

	''' <summary>
	''' Only the values of keys the caller already put in the table are replaced, in place. The
	''' caller supplies the keys and gets the current property values back under those same keys,
	''' spaces included.
	''' </summary>
	Public Sub GetProperties(ByRef PropertyTable As System.Collections.Hashtable)
		Dim Key As String
		Dim TempTable As New System.Collections.Hashtable
		Dim TypeInstance As System.Type
		Dim Member As System.Reflection.PropertyInfo

		Try
			TypeInstance = Me.GetType()
			' Keys are copied to TempTable first, because writing into PropertyTable while
			' enumerating its Keys would invalidate the enumerator.
			For Each Key In PropertyTable.Keys
				TempTable.Add(Key, PropertyTable.Item(Key))
			Next
			For Each Key In TempTable.Keys
				' Reflection on the run-time type also finds properties that a derived class
				' adds.
				Member = TypeInstance.GetProperty(Replace(Key, " ", ""))
				If Not Member Is Nothing Then
					' The value comes from the property getter, so when IsAffected is True the
					' getter's exception arrives here wrapped by reflection in a
					' TargetInvocationException. The result is stored under the original key, so
					' "Attribute Order" receives the AttributeOrder value.
					PropertyTable.Item(Key) = Member.GetValue(Me, Nothing)
				Else
					' A key with no matching public property stops the loop. Entries already
					' updated stay changed, and because Hashtable order is not defined, which
					' entries those are cannot be predicted.
					Throw New PropertyNotFoundException("Property Not Found : " & Replace(Key, " ", "") & " in type " & "BatchAttributeValue", Replace(Key, " ", ""), "BatchAttributeValue")
				End If
			Next
		Catch e As Exception
			Throw e
		End Try
	End Sub

#End Region

End Class
