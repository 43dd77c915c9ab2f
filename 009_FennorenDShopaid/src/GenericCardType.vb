' Holds one row of the CardTypes table as typed fields and tracks which of them have changed so
' the inherited wrapper can write them back. Values arrive from a data reader through
' SetFieldValuesToFieldMembers and are read through the property getters. Changes go out through
' the setters, each of which records the column name in DirtyFields and the new value in
' AssignmentParams under an "@param_" key. SetProperties and GetProperties do the same work in
' bulk through a Hashtable keyed by column name. Every getter and setter throws
' NoCurrentCardTypeException once IsAffected is True.
Imports System.Reflection
Imports System.Collections
Imports System.Data
Imports Fennoren

''' <summary>
''' Declared MustInherit, so only a derived class can reach the Protected constructors below.
''' </summary>
<Serializable()> Public MustInherit Class GenericCardType
	Inherits GenericWrapper

	''' <summary>
	''' Each backing field holds the last value read from the reader or assigned through a setter; a
	''' NULL column leaves the field as it was, which on a new instance is the type default (0,
	''' Nothing, Date.MinValue or False).
	''' </summary>
	Private m_CardType As Int32
	Private m_Description As String
	Private m_CustomerCode As Int32
	Private m_ServiceChargeAmount As Double
	Private m_ServiceChargePercentage As Double
	Private m_ChargingMethod As Int32
	Private m_ChargeModifiable As Int32
	Private m_CreatedByUser As String
	Private m_CreationDate As Date
	Private m_ModifiedByUser As String
	Private m_ModifiedDate As Date
	Private m_IsActive As Boolean

	Public Property CardType() As Int32
		Get
			If IsAffected = False Then
				Return m_CardType
			Else
				Throw New NoCurrentCardTypeException
			End If
		End Get
		Set(ByVal Value As Int32)
			If IsAffected = False Then
				' The check runs before anything is written, so a rejected assignment leaves
				' m_CardType, DirtyFields and AssignmentParams unchanged.
				If ExpressionParams.ContainsKey("@param_CardType") _
				Then
					Throw New ExpressionFoundException("CardType")
				Else
					m_CardType = Value
					' Both collections use keyed assignment, so setting CardType to 5 and then to
					' 7 leaves one DirtyFields entry "CardType" and
					' AssignmentParams("@param_CardType") = 7 rather than two entries.
					DirtyFields("CardType") = "CardType"
					AssignmentParams.Item("@param_CardType") = Value
				End If
			Else
				Throw New NoCurrentCardTypeException
			End If
		End Set
	End Property

	Public Property Description() As String
		Get
			If IsAffected = False Then
				Return m_Description
			Else
				Throw New NoCurrentCardTypeException
			End If
		End Get
		Set(ByVal Value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Description") _
				Then
					Throw New ExpressionFoundException("Description")
				Else
					m_Description = Value
					DirtyFields("Description") = "Description"
					AssignmentParams.Item("@param_Description") = Value
				End If
			Else
				Throw New NoCurrentCardTypeException
			End If
		End Set
	End Property

	Public Property CustomerCode() As Int32
		Get
			If IsAffected = False Then
				Return m_CustomerCode
			Else
				Throw New NoCurrentCardTypeException
			End If
		End Get
		Set(ByVal Value As Int32)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_CustomerCode") _
				Then
					Throw New ExpressionFoundException("CustomerCode")
				Else
					m_CustomerCode = Value
					DirtyFields("CustomerCode") = "CustomerCode"
					AssignmentParams.Item("@param_CustomerCode") = Value
				End If
			Else
				Throw New NoCurrentCardTypeException
			End If
		End Set
	End Property

	''' <summary>
	''' The Double is stored as given in both the field and AssignmentParams, with no rounding or
	''' range check, so negative or fractional amounts pass through unchanged.
	''' </summary>
	Public Property ServiceChargeAmount() As Double
		Get
			If IsAffected = False Then
				Return m_ServiceChargeAmount
			Else
				Throw New NoCurrentCardTypeException
			End If
		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ServiceChargeAmount") _
				Then
					Throw New ExpressionFoundException("ServiceChargeAmount")
				Else
					m_ServiceChargeAmount = Value
					DirtyFields("ServiceChargeAmount") = "ServiceChargeAmount"
					AssignmentParams.Item("@param_ServiceChargeAmount") = Value
				End If
			Else
				Throw New NoCurrentCardTypeException
			End If
		End Set
	End Property

	Public Property ServiceChargePercentage() As Double
		Get
			If IsAffected = False Then
				Return m_ServiceChargePercentage
			Else
				Throw New NoCurrentCardTypeException
			End If
		End Get
		Set(ByVal Value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ServiceChargePercentage") _
				Then
					Throw New ExpressionFoundException("ServiceChargePercentage")
				Else
					m_ServiceChargePercentage = Value
					DirtyFields("ServiceChargePercentage") = "ServiceChargePercentage"
					AssignmentParams.Item("@param_ServiceChargePercentage") = Value
				End If
			Else
				Throw New NoCurrentCardTypeException
			End If
		End Set
	End Property

	Public Property ChargingMethod() As Int32
		Get
			If IsAffected = False Then
				Return m_ChargingMethod
			Else
				Throw New NoCurrentCardTypeException
			End If
		End Get
		Set(ByVal Value As Int32)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ChargingMethod") _
				Then
					Throw New ExpressionFoundException("ChargingMethod")
				Else
					m_ChargingMethod = Value
					DirtyFields("ChargingMethod") = "ChargingMethod"
					AssignmentParams.Item("@param_ChargingMethod") = Value
				End If
			Else
				Throw New NoCurrentCardTypeException
			End If
		End Set
	End Property

	Public Property ChargeModifiable() As Int32
		Get
			If IsAffected = False Then
				Return m_ChargeModifiable
			Else
				Throw New NoCurrentCardTypeException
			End If
		End Get
		Set(ByVal Value As Int32)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ChargeModifiable") _
				Then
					Throw New ExpressionFoundException("ChargeModifiable")
				Else
					m_ChargeModifiable = Value
					DirtyFields("ChargeModifiable") = "ChargeModifiable"
					AssignmentParams.Item("@param_ChargeModifiable") = Value
				End If
			Else
				Throw New NoCurrentCardTypeException
			End If
		End Set
	End Property

	Public Property CreatedByUser() As String
		Get
			If IsAffected = False Then
				Return m_CreatedByUser
			Else
				Throw New NoCurrentCardTypeException
			End If
		End Get
		Set(ByVal Value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_CreatedByUser") _
				Then
					Throw New ExpressionFoundException("CreatedByUser")
				Else
					m_CreatedByUser = Value
					DirtyFields("CreatedByUser") = "CreatedByUser"
					AssignmentParams.Item("@param_CreatedByUser") = Value
				End If
			Else
				Throw New NoCurrentCardTypeException
			End If
		End Set
	End Property

	''' <summary>
	''' Returns Date.MinValue until a non-NULL column or a setter assigns it, since that is the
	''' default of an unassigned Date field.
	''' </summary>
	Public Property CreationDate() As Date
		Get
			If IsAffected = False Then
				Return m_CreationDate
			Else
				Throw New NoCurrentCardTypeException
			End If
		End Get
		Set(ByVal Value As Date)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_CreationDate") _
				Then
					Throw New ExpressionFoundException("CreationDate")
				Else
					m_CreationDate = Value
					DirtyFields("CreationDate") = "CreationDate"
					AssignmentParams.Item("@param_CreationDate") = Value
				End If
			Else
				Throw New NoCurrentCardTypeException
			End If
		End Set
	End Property

	Public Property ModifiedByUser() As String
		Get
			If IsAffected = False Then
				Return m_ModifiedByUser
			Else
				Throw New NoCurrentCardTypeException
			End If
		End Get
		Set(ByVal Value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ModifiedByUser") _
				Then
					Throw New ExpressionFoundException("ModifiedByUser")
				Else
					m_ModifiedByUser = Value
					DirtyFields("ModifiedByUser") = "ModifiedByUser"
					AssignmentParams.Item("@param_ModifiedByUser") = Value
				End If
			Else
				Throw New NoCurrentCardTypeException
			End If
		End Set
	End Property

	Public Property ModifiedDate() As Date
		Get
			If IsAffected = False Then
				Return m_ModifiedDate
			Else
				Throw New NoCurrentCardTypeException
			End If
		End Get
		Set(ByVal Value As Date)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ModifiedDate") _
				Then
					Throw New ExpressionFoundException("ModifiedDate")
				Else
					m_ModifiedDate = Value
					DirtyFields("ModifiedDate") = "ModifiedDate"
					AssignmentParams.Item("@param_ModifiedDate") = Value
				End If
			Else
				Throw New NoCurrentCardTypeException
			End If
		End Set
	End Property

	''' <summary>
	''' Same guards as the other properties; the Boolean goes into AssignmentParams exactly as
	''' assigned.
	''' </summary>
	Public Property IsActive() As Boolean
		Get
			If IsAffected = False Then
				Return m_IsActive
			Else
				Throw New NoCurrentCardTypeException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_IsActive") _
				Then
					Throw New ExpressionFoundException("IsActive")
				Else
					m_IsActive = Value
					DirtyFields("IsActive") = "IsActive"
					AssignmentParams.Item("@param_IsActive") = Value
				End If
			Else
				Throw New NoCurrentCardTypeException
			End If
		End Set
	End Property

	
	''' <summary>
	''' Table is set after the base constructor returns, so every later call on the finished object
	''' sees "CardTypes"; this overload passes only the connection and optional transaction.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Me.Table = "CardTypes"
	End Sub

	''' <summary>
	''' Hands the condition, connection, optional transaction and lock flag to the base constructor
	''' unchanged, then sets the table name.
	''' </summary>
	Protected Sub New(ByVal Condition As String, _
		ByVal Connection As IDbConnection, _
		Optional ByVal Transaction As IDbTransaction = Nothing, _
		Optional ByVal IsLockRequired As Boolean = False)

		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Me.Table = "CardTypes"

	End Sub

	''' <summary>
	''' Copies the reader's current row straight into the backing fields, bypassing the setters, so
	''' nothing is added to DirtyFields or AssignmentParams and the IsAffected and ExpressionParams
	''' checks are skipped. Each of the twelve columns is found by name through GetOrdinal, which
	''' throws if the reader lacks it. GetValue returns Object, and the implicit conversion to the
	''' field type throws if the column value cannot convert.
	''' </summary>
	Protected Overloads Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			If Reader.IsDBNull(Reader.GetOrdinal("CardType")) = False Then
				m_CardType = Reader.GetValue(Reader.GetOrdinal("CardType"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("Description")) = False Then
				m_Description = Reader.GetValue(Reader.GetOrdinal("Description"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) = False Then
				m_CustomerCode = Reader.GetValue(Reader.GetOrdinal("CustomerCode"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("ServiceChargeAmount")) = False Then
				m_ServiceChargeAmount = Reader.GetValue(Reader.GetOrdinal("ServiceChargeAmount"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("ServiceChargePercentage")) = False Then
				m_ServiceChargePercentage = Reader.GetValue(Reader.GetOrdinal("ServiceChargePercentage"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("ChargingMethod")) = False Then
				m_ChargingMethod = Reader.GetValue(Reader.GetOrdinal("ChargingMethod"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("ChargeModifiable")) = False Then
				m_ChargeModifiable = Reader.GetValue(Reader.GetOrdinal("ChargeModifiable"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("CreatedByUser")) = False Then
				m_CreatedByUser = Reader.GetValue(Reader.GetOrdinal("CreatedByUser"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) = False Then
				m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("ModifiedByUser")) = False Then
				m_ModifiedByUser = Reader.GetValue(Reader.GetOrdinal("ModifiedByUser"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) = False Then
				m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("IsActive")) = False Then
				m_IsActive = Reader.GetValue(Reader.GetOrdinal("IsActive"))
			End If
		Catch ex As Exception
			' Rethrows whatever a lookup or conversion raised; fields assigned before the failure
			' keep their new values.
			Throw ex
		End Try
	End Sub

	Public Sub SetProperties(ByVal PropertyTable As Hashtable)
		Dim KeyName As String

		Try
			For Each KeyName In PropertyTable.Keys
				'Add to the Dirty Field Collection
				DirtyFields.Item(KeyName) = "" & KeyName & ""
				'Add to Assignment Param Collection
				AssignmentParams.Item("@param_" & Replace(KeyName.ToString, " ", "")) = PropertyTable.Item(KeyName)
			Next
		Catch ex As Exception
			Throw ex
		End Try

	End Sub

	''' <summary>
	''' Fills PropertyTable in place: each key, with spaces removed, is looked up by reflection as a
	''' public property of the runtime type, and its current value replaces whatever the table held,
	''' so key "Card Type" receives the value of CardType.
	''' </summary>
	Public Sub GetProperties(ByRef PropertyTable As Hashtable)
		Dim SetTable As New Hashtable
		Dim KeyName As String
		Dim PropertyInformation As PropertyInfo
		Dim ClassType As Type

		Try
			ClassType = Me.GetType
			' The keys are copied to SetTable first because writing PropertyTable.Item while
			' enumerating PropertyTable.Keys would invalidate the Hashtable enumerator.
			For Each KeyName In PropertyTable.Keys
				SetTable.Add(KeyName, PropertyTable.Item(KeyName))
			Next
			For Each KeyName In SetTable.Keys
				PropertyInformation = ClassType.GetProperty(Replace(KeyName, " ", ""))
				If PropertyInformation Is Nothing = False Then
					' PropertyInfo.GetValue runs the getter, so on an object with IsAffected True
					' the NoCurrentCardTypeException arrives wrapped in a
					' TargetInvocationException.
					PropertyTable.Item(KeyName) = PropertyInformation.GetValue(Me, Nothing)
				Else
					' Stops at the first unknown key; keys already handled in this loop have been
					' overwritten in PropertyTable. The type named in the message is the fixed
					' text "CardType", whatever the runtime type is.
					Throw New PropertyNotFoundException("Property Not Found : " & Replace(KeyName, " ", "") & " in type " & "CardType", Replace(KeyName, " ", ""), "CardType")
				End If
			Next

		Catch ex As Exception
			Throw ex
		End Try
	End Sub

End Class
