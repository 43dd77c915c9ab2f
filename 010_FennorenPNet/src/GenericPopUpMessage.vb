' Wraps rows of the PopUpMessage table in an abstract, serializable GenericWrapper subclass, with
' creator, modifier and date columns and an IsActive flag beside the message fields. Each getter
' returns its m_ field. Each setter stores the value, records the name in DirtyFields and the
' value in AssignmentParams under "p_" plus the name, and refuses a name already present in
' ExpressionParams. Getters and setters both throw NoCurrentPopUpMessageException while IsAffected
' is true. SetFieldValuesToFieldMembers fills the fields from the current reader row. No
' Hashtable-based SetProperties or GetProperties is defined here, unlike in the other two
' wrappers.
Imports System
Imports System.Data
Imports System.Data.Common

Imports Fennoren

<Serializable()> _
Public MustInherit Class GenericPopUpMessage
	Inherits GenericWrapper

	''' <summary>
	''' Backing fields. IsActive starts as False and the two DateTime fields start as
	''' DateTime.MinValue until a non-NULL column or a setter assigns them.
	''' </summary>
	Protected m_Id As Integer
	Protected m_DivisionCode As String
	Protected m_Subject As String
	Protected m_Message As String
	Protected m_IsActive As Boolean
	Protected m_CreatedBy As String
	Protected m_ModifiedBy As String
	Protected m_CreatedDate As DateTime
	Protected m_ModifiedDate As DateTime

	Public Property [Id]() As Integer
		Get
			If Not IsAffected Then
				Return Me.m_Id
			Else
				Throw (New NoCurrentPopUpMessageException)		
			End If		
		End Get
		Set ( ByVal Value As Integer)
			' The ExpressionParams check comes before any assignment, so a refused write leaves
			' m_Id, DirtyFields and AssignmentParams as they were.
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_Id") Then
					Throw(New ExpressionFoundException("Id"))
				End If
				Me.m_Id = Value
				DirtyFields("Id") = "Id"
				AssignmentParams("p_Id") = Value
			Else
				Throw (New NoCurrentPopUpMessageException)
			End If
		End Set
	End Property

	Public Property [DivisionCode]() As String
		Get
			If Not IsAffected Then
				Return Me.m_DivisionCode
			Else
				Throw (New NoCurrentPopUpMessageException)		
			End If		
		End Get
		Set ( ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_DivisionCode") Then
					Throw(New ExpressionFoundException("DivisionCode"))
				End If
				Me.m_DivisionCode = Value
				DirtyFields("DivisionCode") = "DivisionCode"
				AssignmentParams("p_DivisionCode") = Value
			Else
				Throw (New NoCurrentPopUpMessageException)
			End If
		End Set
	End Property

	Public Property [Subject]() As String
		Get
			If Not IsAffected Then
				Return Me.m_Subject
			Else
				Throw (New NoCurrentPopUpMessageException)		
			End If		
		End Get
		Set ( ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_Subject") Then
					Throw(New ExpressionFoundException("Subject"))
				End If
				Me.m_Subject = Value
				DirtyFields("Subject") = "Subject"
				AssignmentParams("p_Subject") = Value
			Else
				Throw (New NoCurrentPopUpMessageException)
			End If
		End Set
	End Property

	Public Property [Message]() As String
		Get
			If Not IsAffected Then
				Return Me.m_Message
			Else
				Throw (New NoCurrentPopUpMessageException)		
			End If		
		End Get
		Set ( ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_Message") Then
					Throw(New ExpressionFoundException("Message"))
				End If
				Me.m_Message = Value
				DirtyFields("Message") = "Message"
				AssignmentParams("p_Message") = Value
			Else
				Throw (New NoCurrentPopUpMessageException)
			End If
		End Set
	End Property

	''' <summary>
	''' The setter does not compare with the current value. Assigning False to a field that is
	''' already False still marks IsActive dirty and records p_IsActive.
	''' </summary>
	Public Property [IsActive]() As Boolean
		Get
			If Not IsAffected Then
				Return Me.m_IsActive
			Else
				Throw (New NoCurrentPopUpMessageException)		
			End If		
		End Get
		Set ( ByVal Value As Boolean)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_IsActive") Then
					Throw(New ExpressionFoundException("IsActive"))
				End If
				Me.m_IsActive = Value
				DirtyFields("IsActive") = "IsActive"
				AssignmentParams("p_IsActive") = Value
			Else
				Throw (New NoCurrentPopUpMessageException)
			End If
		End Set
	End Property

	Public Property [CreatedBy]() As String
		Get
			If Not IsAffected Then
				Return Me.m_CreatedBy
			Else
				Throw (New NoCurrentPopUpMessageException)		
			End If		
		End Get
		Set ( ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_CreatedBy") Then
					Throw(New ExpressionFoundException("CreatedBy"))
				End If
				Me.m_CreatedBy = Value
				DirtyFields("CreatedBy") = "CreatedBy"
				AssignmentParams("p_CreatedBy") = Value
			Else
				Throw (New NoCurrentPopUpMessageException)
			End If
		End Set
	End Property

	Public Property [ModifiedBy]() As String
		Get
			If Not IsAffected Then
				Return Me.m_ModifiedBy
			Else
				Throw (New NoCurrentPopUpMessageException)		
			End If		
		End Get
		Set ( ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_ModifiedBy") Then
					Throw(New ExpressionFoundException("ModifiedBy"))
				End If
				Me.m_ModifiedBy = Value
				DirtyFields("ModifiedBy") = "ModifiedBy"
				AssignmentParams("p_ModifiedBy") = Value
			Else
				Throw (New NoCurrentPopUpMessageException)
			End If
		End Set
	End Property

	Public Property [CreatedDate]() As DateTime
		Get
			If Not IsAffected Then
				Return Me.m_CreatedDate
			Else
				Throw (New NoCurrentPopUpMessageException)		
			End If		
		End Get
		Set ( ByVal Value As DateTime)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_CreatedDate") Then
					Throw(New ExpressionFoundException("CreatedDate"))
				End If
				Me.m_CreatedDate = Value
				DirtyFields("CreatedDate") = "CreatedDate"
				AssignmentParams("p_CreatedDate") = Value
			Else
				Throw (New NoCurrentPopUpMessageException)
			End If
		End Set
	End Property

	''' <summary>
	''' Nothing here sets ModifiedDate or ModifiedBy automatically; they change only when assigned
	''' through their setters or loaded from a row.
	''' </summary>
	Public Property [ModifiedDate]() As DateTime
		Get
			If Not IsAffected Then
				Return Me.m_ModifiedDate
			Else
				Throw (New NoCurrentPopUpMessageException)		
			End If		
		End Get
		Set ( ByVal Value As DateTime)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_ModifiedDate") Then
					Throw(New ExpressionFoundException("ModifiedDate"))
				End If
				Me.m_ModifiedDate = Value
				DirtyFields("ModifiedDate") = "ModifiedDate"
				AssignmentParams("p_ModifiedDate") = Value
			Else
				Throw (New NoCurrentPopUpMessageException)
			End If
		End Set
	End Property


	''' <summary>
	''' Both arguments are required. Table is assigned after MyBase.New, so it names PopUpMessage
	''' only once the base constructor has finished.
	''' </summary>
	Protected Sub New(ByVal Connection As DbConnection, ByVal Transaction As DbTransaction) 
		MyBase.New(Connection, Transaction)
		Me.Table = "PopUpMessage"
	End Sub 

	''' <summary>
	''' Forwards the selection condition and the lock settings unchanged to the base constructor,
	''' then sets the same table name.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, ByVal IsLockRequired As Boolean, ByVal LockType As DBRowLockType)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
		Me.Table = "PopUpMessage"
	End Sub	

	''' <summary>
	''' Copies each non-NULL column of the reader's current row into its field. A NULL column keeps
	''' the previous value, so an instance loaded twice can carry a ModifiedDate from the earlier
	''' row. No dirty marks or parameters are recorded. On any failure, for example GetOrdinal
	''' throwing for a missing column, the fields read so far are already changed.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		' NOTE: The Reader is closed only when reading the field values fails

		Try
			
			'	Id
			If Not (Reader.IsDBNull(Reader.GetOrdinal("Id")) ) Then
				Me.m_Id  = CType(Reader.GetValue(Reader.GetOrdinal("Id")), Integer)
			End If

			'	DivisionCode
			If Not (Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) ) Then
				Me.m_DivisionCode  = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), String)
			End If

			'	Subject
			If Not (Reader.IsDBNull(Reader.GetOrdinal("Subject")) ) Then
				Me.m_Subject  = CType(Reader.GetValue(Reader.GetOrdinal("Subject")), String)
			End If

			'	Message
			If Not (Reader.IsDBNull(Reader.GetOrdinal("Message")) ) Then
				Me.m_Message  = CType(Reader.GetValue(Reader.GetOrdinal("Message")), String)
			End If

			'	IsActive
			If Not (Reader.IsDBNull(Reader.GetOrdinal("IsActive")) ) Then
				' CType from Object to Boolean also accepts numeric values, turning 1 into True
				' and 0 into False.
				Me.m_IsActive  = CType(Reader.GetValue(Reader.GetOrdinal("IsActive")), Boolean)
			End If

			'	CreatedBy
			If Not (Reader.IsDBNull(Reader.GetOrdinal("CreatedBy")) ) Then
				Me.m_CreatedBy  = CType(Reader.GetValue(Reader.GetOrdinal("CreatedBy")), String)
			End If

			'	ModifiedBy
			If Not (Reader.IsDBNull(Reader.GetOrdinal("ModifiedBy")) ) Then
				Me.m_ModifiedBy  = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedBy")), String)
			End If

			'	CreatedDate
			If Not (Reader.IsDBNull(Reader.GetOrdinal("CreatedDate")) ) Then
				Me.m_CreatedDate  = CType(Reader.GetValue(Reader.GetOrdinal("CreatedDate")), DateTime)
			End If

			'	ModifiedDate
			If Not (Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) ) Then
				Me.m_ModifiedDate  = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), DateTime)
			End If

		Catch ex As Exception			
			Reader.Close()
			Throw (ex)
		End Try

	End Sub


End Class 
