' Maps one row of the CardTypes table onto typed properties, on top of Fennoren.GenericWrapper,
' and is meant to be subclassed. Every property setter stores the value, records the column in
' DirtyFields and puts the value in AssignmentParams under "@param_" plus the column name.
' SetFieldValuesToFieldMembers loads the private fields from an open reader without touching
' either collection. SetProperties and GetProperties move values in bulk through a Hashtable keyed
' by column name, with spaces ignored. Every getter and setter throws NoCurrentCardTypeException
' while IsAffected is True.
Imports System.Reflection

<Serializable()> _
Public MustInherit Class GenericCardType
	Inherits Fennoren.GenericWrapper

	''' <summary>
	''' Backing field filled either by the setter or by SetFieldValuesToFieldMembers; only the
	''' setter path records it as changed.
	''' </summary>
	Private m_CardType As Integer
	''' <summary>
	''' Pattern shared by every property below: reading or writing fails while IsAffected is True,
	''' and writing also fails once an expression is registered under the same parameter name, so
	''' one column never carries both an expression and a plain value.
	''' </summary>
	Public Property CardType() As Integer
		Get
			If Me.IsAffected = False Then
				Return Me.m_CardType
			Else
				Throw New NoCurrentCardTypeException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_CardType") = True Then
					Throw New Fennoren.ExpressionFoundException("CardType")
				End If
				Me.m_CardType = Value
				' Item assignment overwrites, so setting the property twice leaves one DirtyFields
				' entry and the last value in AssignmentParams.
				Me.DirtyFields.Item("CardType") = "CardType"
				Me.AssignmentParams.Item("@param_CardType") = Value
			Else
				Throw New NoCurrentCardTypeException
			End If

		End Set
	End Property
	Private m_Description As String
	Public Property Description() As String
		Get
			If Me.IsAffected = False Then
				Return Me.m_Description
			Else
				Throw New NoCurrentCardTypeException
			End If
		End Get
		Set(ByVal Value As String)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_Description") = True Then
					Throw New Fennoren.ExpressionFoundException("Description")
				End If
				Me.m_Description = Value
				Me.DirtyFields.Item("Description") = "Description"
				Me.AssignmentParams.Item("@param_Description") = Value
			Else
				Throw New NoCurrentCardTypeException
			End If

		End Set
	End Property
	Private m_CustomerCode As Integer
	Public Property CustomerCode() As Integer
		Get
			If Me.IsAffected = False Then
				Return Me.m_CustomerCode
			Else
				Throw New NoCurrentCardTypeException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_CustomerCode") = True Then
					Throw New Fennoren.ExpressionFoundException("CustomerCode")
				End If
				Me.m_CustomerCode = Value
				Me.DirtyFields.Item("CustomerCode") = "CustomerCode"
				Me.AssignmentParams.Item("@param_CustomerCode") = Value
			Else
				Throw New NoCurrentCardTypeException
			End If

		End Set
	End Property
	''' <summary>
	''' Stays 0 when the column is DBNull on load, because the loader skips null columns instead of
	''' clearing the field.
	''' </summary>
	Private m_ServiceChargeAmount As Double
	Public Property ServiceChargeAmount() As Double
		Get
			If Me.IsAffected = False Then
				Return Me.m_ServiceChargeAmount
			Else
				Throw New NoCurrentCardTypeException
			End If
		End Get
		Set(ByVal Value As Double)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_ServiceChargeAmount") = True Then
					Throw New Fennoren.ExpressionFoundException("ServiceChargeAmount")
				End If
				Me.m_ServiceChargeAmount = Value
				Me.DirtyFields.Item("ServiceChargeAmount") = "ServiceChargeAmount"
				Me.AssignmentParams.Item("@param_ServiceChargeAmount") = Value
			Else
				Throw New NoCurrentCardTypeException
			End If

		End Set
	End Property
	Private m_ServiceChargePercentage As Double
	Public Property ServiceChargePercentage() As Double
		Get
			If Me.IsAffected = False Then
				Return Me.m_ServiceChargePercentage
			Else
				Throw New NoCurrentCardTypeException
			End If
		End Get
		Set(ByVal Value As Double)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_ServiceChargePercentage") = True Then
					Throw New Fennoren.ExpressionFoundException("ServiceChargePercentage")
				End If
				Me.m_ServiceChargePercentage = Value
				Me.DirtyFields.Item("ServiceChargePercentage") = "ServiceChargePercentage"
				Me.AssignmentParams.Item("@param_ServiceChargePercentage") = Value
			Else
				Throw New NoCurrentCardTypeException
			End If

		End Set
	End Property
	Private m_ChargingMethod As Integer
	Public Property ChargingMethod() As Integer
		Get
			If Me.IsAffected = False Then
				Return Me.m_ChargingMethod
			Else
				Throw New NoCurrentCardTypeException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_ChargingMethod") = True Then
					Throw New Fennoren.ExpressionFoundException("ChargingMethod")
				End If
				Me.m_ChargingMethod = Value
				Me.DirtyFields.Item("ChargingMethod") = "ChargingMethod"
				Me.AssignmentParams.Item("@param_ChargingMethod") = Value
			Else
				Throw New NoCurrentCardTypeException
			End If

		End Set
	End Property
	Private m_ChargeModifiable As Integer
	Public Property ChargeModifiable() As Integer
		Get
			If Me.IsAffected = False Then
				Return Me.m_ChargeModifiable
			Else
				Throw New NoCurrentCardTypeException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_ChargeModifiable") = True Then
					Throw New Fennoren.ExpressionFoundException("ChargeModifiable")
				End If
				Me.m_ChargeModifiable = Value
				Me.DirtyFields.Item("ChargeModifiable") = "ChargeModifiable"
				Me.AssignmentParams.Item("@param_ChargeModifiable") = Value
			Else
				Throw New NoCurrentCardTypeException
			End If

		End Set
	End Property
	Private m_CreatedByUser As String
	Public Property CreatedByUser() As String
		Get
			If Me.IsAffected = False Then
				Return Me.m_CreatedByUser
			Else
				Throw New NoCurrentCardTypeException
			End If
		End Get
		Set(ByVal Value As String)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_CreatedByUser") = True Then
					Throw New Fennoren.ExpressionFoundException("CreatedByUser")
				End If
				Me.m_CreatedByUser = Value
				Me.DirtyFields.Item("CreatedByUser") = "CreatedByUser"
				Me.AssignmentParams.Item("@param_CreatedByUser") = Value
			Else
				Throw New NoCurrentCardTypeException
			End If

		End Set
	End Property
	''' <summary>
	''' A DBNull CreationDate on load leaves this at the Date default, 1/1/0001.
	''' </summary>
	Private m_CreationDate As Date
	Public Property CreationDate() As Date
		Get
			If Me.IsAffected = False Then
				Return Me.m_CreationDate
			Else
				Throw New NoCurrentCardTypeException
			End If
		End Get
		Set(ByVal Value As Date)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_CreationDate") = True Then
					Throw New Fennoren.ExpressionFoundException("CreationDate")
				End If
				Me.m_CreationDate = Value
				Me.DirtyFields.Item("CreationDate") = "CreationDate"
				Me.AssignmentParams.Item("@param_CreationDate") = Value
			Else
				Throw New NoCurrentCardTypeException
			End If

		End Set
	End Property
	Private m_ModifiedByUser As String
	Public Property ModifiedByUser() As String
		Get
			If Me.IsAffected = False Then
				Return Me.m_ModifiedByUser
			Else
				Throw New NoCurrentCardTypeException
			End If
		End Get
		Set(ByVal Value As String)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_ModifiedByUser") = True Then
					Throw New Fennoren.ExpressionFoundException("ModifiedByUser")
				End If
				Me.m_ModifiedByUser = Value
				Me.DirtyFields.Item("ModifiedByUser") = "ModifiedByUser"
				Me.AssignmentParams.Item("@param_ModifiedByUser") = Value
			Else
				Throw New NoCurrentCardTypeException
			End If

		End Set
	End Property
	Private m_ModifiedDate As Date
	Public Property ModifiedDate() As Date
		Get
			If Me.IsAffected = False Then
				Return Me.m_ModifiedDate
			Else
				Throw New NoCurrentCardTypeException
			End If
		End Get
		Set(ByVal Value As Date)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_ModifiedDate") = True Then
					Throw New Fennoren.ExpressionFoundException("ModifiedDate")
				End If
				Me.m_ModifiedDate = Value
				Me.DirtyFields.Item("ModifiedDate") = "ModifiedDate"
				Me.AssignmentParams.Item("@param_ModifiedDate") = Value
			Else
				Throw New NoCurrentCardTypeException
			End If

		End Set
	End Property
	''' <summary>
	''' A DBNull IsActive on load leaves this False, indistinguishable from a stored False.
	''' </summary>
	Private m_IsActive As Boolean
	Public Property IsActive() As Boolean
		Get
			If Me.IsAffected = False Then
				Return Me.m_IsActive
			Else
				Throw New NoCurrentCardTypeException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_IsActive") = True Then
					Throw New Fennoren.ExpressionFoundException("IsActive")
				End If
				Me.m_IsActive = Value
				Me.DirtyFields.Item("IsActive") = "IsActive"
				Me.AssignmentParams.Item("@param_IsActive") = Value
			Else
				Throw New NoCurrentCardTypeException
			End If

		End Set
	End Property
	''' <summary>
	''' Table is assigned after the base constructor returns; SetFieldValuesToFieldMembers uses it
	''' in its missing-column message.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Me.Table = "CardTypes"
	End Sub
	''' <summary>
	''' Passes Condition and IsLockRequired straight to the base constructor, then sets Table the
	''' same way as the other constructor.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Me.Table = "CardTypes"
	End Sub


	''' <summary>
	''' Reads the reader's current row by column name; a null column is skipped, so its field keeps
	''' whatever value it held before. Values come back as Object and rely on implicit conversion,
	''' so a column type that cannot convert raises an exception that is handled by the general
	''' Catch below. Derived classes may override this to load extra columns.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			' GetOrdinal raises IndexOutOfRangeException when the column is absent from the result
			' set, which the first Catch turns into a message naming the table.
			If Reader.IsDBNull(Reader.GetOrdinal("CardType")) = False Then
				Me.m_CardType = Reader.GetValue(Reader.GetOrdinal("CardType"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("Description")) = False Then
				Me.m_Description = Reader.GetValue(Reader.GetOrdinal("Description"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) = False Then
				Me.m_CustomerCode = Reader.GetValue(Reader.GetOrdinal("CustomerCode"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("ServiceChargeAmount")) = False Then
				Me.m_ServiceChargeAmount = Reader.GetValue(Reader.GetOrdinal("ServiceChargeAmount"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("ServiceChargePercentage")) = False Then
				Me.m_ServiceChargePercentage = Reader.GetValue(Reader.GetOrdinal("ServiceChargePercentage"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("ChargingMethod")) = False Then
				Me.m_ChargingMethod = Reader.GetValue(Reader.GetOrdinal("ChargingMethod"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("ChargeModifiable")) = False Then
				Me.m_ChargeModifiable = Reader.GetValue(Reader.GetOrdinal("ChargeModifiable"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("CreatedByUser")) = False Then
				Me.m_CreatedByUser = Reader.GetValue(Reader.GetOrdinal("CreatedByUser"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) = False Then
				Me.m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("ModifiedByUser")) = False Then
				Me.m_ModifiedByUser = Reader.GetValue(Reader.GetOrdinal("ModifiedByUser"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) = False Then
				Me.m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("IsActive")) = False Then
				Me.m_IsActive = Reader.GetValue(Reader.GetOrdinal("IsActive"))
			End If

		Catch ERR As IndexOutOfRangeException

			' The reader is closed on every failure path before rethrowing; on success it is left
			' open for the caller to close.
			Reader.Close()
			' The original exception is not attached as InnerException, only its message text.
			Throw New ApplicationException("The Field " + ERR.Message + " does not exist in table " + Me.Table)
		Catch ERR1 As Exception
			Reader.Close()
			Throw ERR1
		End Try
	End Sub

	Public Sub SetProperties(ByVal PropertyTable As Hashtable)
		Dim key As String
		Try
			For Each key In PropertyTable.Keys
				' Concatenating with empty strings leaves the name unchanged, so the entry matches
				' what the setters write.
				Me.DirtyFields.Item(Replace(key.ToString, " ", "")) = "" & Replace(key.ToString, " ", "") & ""
				Me.AssignmentParams.Item("@param_" + Replace(key.ToString, " ", "")) = PropertyTable(key)
			Next
		Catch ERR As Exception
			Throw ERR
		End Try
	End Sub

	''' <summary>
	''' Fills the values of the caller's Hashtable in place: each key, with spaces removed, names a
	''' public property on this object, and that property's current value is written back under the
	''' original key. For example "Card Type" reads CardType and stores it under "Card Type".
	''' </summary>
	Public Sub GetProperties(ByRef PropertyTable As Hashtable)
		Dim key As String
		Dim pi As PropertyInfo
		Dim tp As Type
		Dim htValues As New Hashtable
		Try
			' GetType returns the runtime type, so properties declared by a derived class are
			' found too.
			tp = Me.GetType
			For Each key In PropertyTable.Keys
				' The keys are copied first because writing into PropertyTable while enumerating
				' its own Keys would invalidate the enumerator.
				htValues.Add(key, PropertyTable(key))
			Next
			For Each key In htValues.Keys
				pi = tp.GetProperty(Replace(key, " ", ""))
				If pi IsNot Nothing Then
					' Goes through the property getter, so it throws while IsAffected is True, and
					' reflection wraps that in TargetInvocationException.
					PropertyTable(key) = pi.GetValue(Me, Nothing)
				Else
					' Stops at the first unknown name; entries already processed keep their new
					' values. The message and type argument always say CardType, whatever the
					' runtime type is.
					Throw New Fennoren.PropertyNotFoundException("Property Not Found : " + Replace(key, " ", "") + " in type CardType", Replace(key, " ", ""), "CardType")
				End If

			Next

		Catch ERR As Exception
			Throw ERR
		End Try
	End Sub


End Class
