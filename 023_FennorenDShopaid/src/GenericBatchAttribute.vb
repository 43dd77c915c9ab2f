' Maps one row of the "BatchAttribute" table onto an abstract wrapper built on GenericWrapper. The
' six typed properties keep private copies of the columns. While IsAffected is false, each setter
' also records the column in DirtyFields and its value in AssignmentParams under an
' "@param_<Name>" key. When IsAffected is true, every getter and setter throws
' NoCurrentBatchAttributeException. Reader rows come in through SetFieldValuesToFieldMembers,
' Hashtable batches go out through SetProperties, and GetProperties reads values back by
' reflection.
Option Strict Off
Option Explicit On 
Imports System
Imports System.Data
Imports Fennoren
Imports System.Reflection

<System.Serializable()> _
Public MustInherit Class GenericBatchAttribute
	Inherits Fennoren.GenericWrapper

#Region "Field Declarations"

	''' <summary>
	''' Backing values for the typed properties. A column read as NULL leaves its field at its
	''' previous value, or at the type default if it was never set.
	''' </summary>
	Private m_AttributeID As Integer
	Private m_AttributeName As String
	Private m_CreatedDate As Date
	Private m_CreatedUser As String
	Private m_ModifiedDate As Date
	Private m_ModifiedUser As String

#End Region

#Region "Properties"

	''' <summary>
	''' The properties below all follow the same pattern: check IsAffected, refuse a direct value
	''' where an expression parameter exists, store the value, then mark it dirty and queue its
	''' parameter.
	''' </summary>
	Public Property AttributeID() As Integer
		Get
			If Not Me.IsAffected Then
				Return Me.m_AttributeID
			Else
				Throw New Fennoren.DShopaid.NoCurrentBatchAttributeException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				' A column already bound to an expression in ExpressionParams cannot also take a
				' plain value, so the setter throws ExpressionFoundException before changing
				' anything.
				If Me.ExpressionParams.ContainsKey("@param_AttributeID") Then
					Throw New Fennoren.ExpressionFoundException("AttributeID")
				End If
				Me.m_AttributeID = Value
				' DirtyFields is keyed and valued by the bare column name. Setting the same
				' property twice overwrites the entry, so each column is listed once.
				Me.DirtyFields("AttributeID") = "AttributeID"
				Me.AssignmentParams("@param_AttributeID") = Value
			Else
				Throw New Fennoren.DShopaid.NoCurrentBatchAttributeException
			End If
		End Set
	End Property

	Public Property AttributeName() As String
		Get
			If Not Me.IsAffected Then
				Return Me.m_AttributeName
			Else
				Throw New Fennoren.DShopaid.NoCurrentBatchAttributeException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_AttributeName") Then
					Throw New Fennoren.ExpressionFoundException("AttributeName")
				End If
				Me.m_AttributeName = Value
				Me.DirtyFields("AttributeName") = "AttributeName"
				Me.AssignmentParams("@param_AttributeName") = Value
			Else
				Throw New Fennoren.DShopaid.NoCurrentBatchAttributeException
			End If
		End Set
	End Property

	Public Property CreatedDate() As Date
		Get
			If Not Me.IsAffected Then
				Return Me.m_CreatedDate
			Else
				Throw New Fennoren.DShopaid.NoCurrentBatchAttributeException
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
				Throw New Fennoren.DShopaid.NoCurrentBatchAttributeException
			End If
		End Set
	End Property

	Public Property CreatedUser() As String
		Get
			If Not Me.IsAffected Then
				Return Me.m_CreatedUser
			Else
				Throw New Fennoren.DShopaid.NoCurrentBatchAttributeException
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
				Throw New Fennoren.DShopaid.NoCurrentBatchAttributeException
			End If
		End Set
	End Property

	Public Property ModifiedDate() As Date
		Get
			If Not Me.IsAffected Then
				Return Me.m_ModifiedDate
			Else
				Throw New Fennoren.DShopaid.NoCurrentBatchAttributeException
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
				Throw New Fennoren.DShopaid.NoCurrentBatchAttributeException
			End If
		End Set
	End Property

	Public Property ModifiedUser() As String
		Get
			If Not Me.IsAffected Then
				Return Me.m_ModifiedUser
			Else
				Throw New Fennoren.DShopaid.NoCurrentBatchAttributeException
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
				Throw New Fennoren.DShopaid.NoCurrentBatchAttributeException
			End If
		End Set
	End Property

#End Region

#Region "Methods"

	''' <summary>
	''' Table is assigned after the base constructor returns. SetFieldValuesToFieldMembers uses it
	''' in its error message.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Me.Table = "BatchAttribute"
	End Sub

	''' <summary>
	''' Passes the row condition and the lock flag straight through to GenericWrapper, then names
	''' the table.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Me.Table = "BatchAttribute"
	End Sub

	''' <summary>
	''' GetOrdinal throws IndexOutOfRangeException for a column the reader lacks, and that
	''' exception's message becomes the column part of the ApplicationException text. In both catch
	''' branches the reader is closed before the rethrow.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
		Try
			' Option Strict Off lets the Object from GetValue convert implicitly to the field's
			' type. A value that cannot convert falls to the general catch.
			If Not Reader.IsDBNull(Reader.GetOrdinal("AttributeID")) Then Me.m_AttributeID = Reader.GetValue(Reader.GetOrdinal("AttributeID"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("AttributeName")) Then Me.m_AttributeName = Reader.GetValue(Reader.GetOrdinal("AttributeName"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedDate")) Then Me.m_CreatedDate = Reader.GetValue(Reader.GetOrdinal("CreatedDate"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedUser")) Then Me.m_CreatedUser = Reader.GetValue(Reader.GetOrdinal("CreatedUser"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then Me.m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedUser")) Then Me.m_ModifiedUser = Reader.GetValue(Reader.GetOrdinal("ModifiedUser"))
		Catch e As IndexOutOfRangeException
			Reader.Close()
			Throw New System.ApplicationException("The Field " & e.Message & " does not exist in table " & Me.Table)
		Catch e As Exception
			Reader.Close()
			Throw e
		End Try
	End Sub

	Public Sub SetProperties(ByVal PropertyTable As System.Collections.Hashtable)
		Dim Key As String
		Try
			For Each Key In PropertyTable.Keys
				Me.DirtyFields(Replace(Key.ToString, " ", "")) = "" & Replace(Key.ToString, " ", "") & ""
				Me.AssignmentParams("@param_" & Replace(Key.ToString, " ", "")) = PropertyTable.Item(Key)
			Next
		Catch e As Exception
			Throw e
		End Try
	End Sub

	Public Sub GetProperties(ByRef PropertyTable As System.Collections.Hashtable)
		Dim Key As String
		' Keys are copied into TempTable first because writing PropertyTable.Item while
		' enumerating PropertyTable.Keys would invalidate the enumerator.
		Dim TempTable As New System.Collections.Hashtable
		Dim TypeInstance As System.Type
		Dim Member As System.Reflection.PropertyInfo

		Try
			TypeInstance = Me.GetType()
			For Each Key In PropertyTable.Keys
				TempTable.Add(Key, PropertyTable.Item(Key))
			Next
			For Each Key In TempTable.Keys
				' GetProperty on the runtime type also finds properties declared by derived
				' classes. Each value goes through its getter, so IsAffected guards still apply,
				' wrapped by reflection in TargetInvocationException.
				Member = TypeInstance.GetProperty(Replace(Key, " ", ""))
				If Not Member Is Nothing Then
					PropertyTable.Item(Key) = Member.GetValue(Me, Nothing)
				Else
					' Entries updated before an unknown key is reached stay updated when this
					' exception is thrown.
					Throw New PropertyNotFoundException("Property Not Found : " & Replace(Key, " ", "") & " in type " & "BatchAttribute", Replace(Key, " ", ""), "BatchAttribute")
				End If
			Next
		Catch e As Exception
			Throw e
		End Try
	End Sub

#End Region

End Class
