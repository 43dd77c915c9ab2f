' Gives a derived class typed access to one row of the SMSEvent table and records which columns it
' changes. SetFieldValuesToFieldMembers copies the current row of an IDataReader into the private
' members, skipping NULL columns, and the properties expose those members. Every getter and setter
' first checks the inherited IsAffected flag and throws NoCurrentSMSEventException when it is set.
' A setter also refuses a column that already has an entry in ExpressionParams. Otherwise it
' stores the value, marks the column in DirtyFields and puts the value into AssignmentParams under
' its '@param_' name. Both constructors set the inherited Table to "SMSEvent" after the base
' constructor has run.
Option Explicit On
Option Strict On
Imports System
Imports System.Data
Imports Fennoren

<SerializableAttribute()> _
Public MustInherit Class GenericSMSEvent
	Inherits Fennoren.GenericWrapper
	
	''' <summary>
	''' Members start at their type defaults (0, Nothing, False) and change only through a setter or
	''' SetFieldValuesToFieldMembers; a NULL column read from the database leaves the member
	''' untouched.
	''' </summary>
	Private m_EventCode As Integer
	Private m_EventAbbrevation As String
	Private m_DefaultEventMessage As String
	Private m_StoredProcedure4Events As String
	Private m_HasInputParameter As Boolean
	Private m_QueryParameter As String
	Private m_EventMessages As String
	Private m_EventType As Integer
	Private m_HeaderControls As String
	Private m_HeaderProperties As String
	Private m_HeaderValues As String
	Private m_DefaultHeaderControls As String
	Private m_DefaultHeaderProperties As String
	Private m_DefaultHeaderValues As String
	Private m_AffectsAll As Boolean
	Private m_StoredProcedure4Trigger As String
	Private m_AssignTo As String
	
	''' <summary>
	''' Every property below follows this pattern. The key strings are written out literally and
	''' match the column names read in SetFieldValuesToFieldMembers, so a renamed property has to
	''' keep them in step by hand.
	''' </summary>
	Public Property EventCode() As Integer
		
		Get
			' Reading is blocked the same way as writing: while IsAffected is True the stored
			' value is not returned, even if a row was loaded earlier.
			If (Not Me.IsAffected) Then
				Return m_EventCode
			Else
				Throw New NoCurrentSMSEventException()
			End If
		End Get
		Set
			If (Not Me.IsAffected) Then
				' A column that already has a queued expression cannot also take a plain value.
				' For example, with '@param_EventCode' in ExpressionParams, setting EventCode to 5
				' throws ExpressionFoundException and m_EventCode keeps its old value.
				If (Me.ExpressionParams.ContainsKey("@param_EventCode")) Then
					Throw New ExpressionFoundException("EventCode")
				Else
					' The member is updated before the change is recorded, so the getter returns
					' the new value at once. Both collections are assigned by key rather than
					' added to, so setting the same property a second time writes to the same keys
					' again.
					m_EventCode = value
					Me.DirtyFields("EventCode") = "EventCode"
					Me.AssignmentParams("@param_EventCode") = m_EventCode
				End If
			Else
				Throw New NoCurrentSMSEventException()
			End If
		End Set
	End Property
	
	Public Property EventAbbrevation() As String
		
		Get
			If (Not Me.IsAffected) Then
				Return m_EventAbbrevation
			Else
				Throw New NoCurrentSMSEventException()
			End If
		End Get
		Set
			If (Not Me.IsAffected) Then
				If (Me.ExpressionParams.ContainsKey("@param_EventAbbrevation")) Then
					Throw New ExpressionFoundException("EventAbbrevation")
				Else
					m_EventAbbrevation = value
					Me.DirtyFields("EventAbbrevation") = "EventAbbrevation"
					Me.AssignmentParams("@param_EventAbbrevation") = m_EventAbbrevation
				End If
			Else
				Throw New NoCurrentSMSEventException()
			End If
		End Set
	End Property
	
	Public Property DefaultEventMessage() As String
		
		Get
			If (Not Me.IsAffected) Then
				Return m_DefaultEventMessage
			Else
				Throw New NoCurrentSMSEventException()
			End If
		End Get
		Set
			If (Not Me.IsAffected) Then
				If (Me.ExpressionParams.ContainsKey("@param_DefaultEventMessage")) Then
					Throw New ExpressionFoundException("DefaultEventMessage")
				Else
					m_DefaultEventMessage = value
					Me.DirtyFields("DefaultEventMessage") = "DefaultEventMessage"
					Me.AssignmentParams("@param_DefaultEventMessage") = m_DefaultEventMessage
				End If
			Else
				Throw New NoCurrentSMSEventException()
			End If
		End Set
	End Property
	
	Public Property StoredProcedure4Events() As String
		
		Get
			If (Not Me.IsAffected) Then
				Return m_StoredProcedure4Events
			Else
				Throw New NoCurrentSMSEventException()
			End If
		End Get
		Set
			If (Not Me.IsAffected) Then
				If (Me.ExpressionParams.ContainsKey("@param_StoredProcedure4Events")) Then
					Throw New ExpressionFoundException("StoredProcedure4Events")
				Else
					m_StoredProcedure4Events = value
					Me.DirtyFields("StoredProcedure4Events") = "StoredProcedure4Events"
					Me.AssignmentParams("@param_StoredProcedure4Events") = m_StoredProcedure4Events
				End If
			Else
				Throw New NoCurrentSMSEventException()
			End If
		End Set
	End Property
	
	Public Property HasInputParameter() As Boolean
		
		Get
			If (Not Me.IsAffected) Then
				Return m_HasInputParameter
			Else
				Throw New NoCurrentSMSEventException()
			End If
		End Get
		Set
			If (Not Me.IsAffected) Then
				If (Me.ExpressionParams.ContainsKey("@param_HasInputParameter")) Then
					Throw New ExpressionFoundException("HasInputParameter")
				Else
					m_HasInputParameter = value
					Me.DirtyFields("HasInputParameter") = "HasInputParameter"
					Me.AssignmentParams("@param_HasInputParameter") = m_HasInputParameter
				End If
			Else
				Throw New NoCurrentSMSEventException()
			End If
		End Set
	End Property
	
	Public Property QueryParameter() As String
		
		Get
			If (Not Me.IsAffected) Then
				Return m_QueryParameter
			Else
				Throw New NoCurrentSMSEventException()
			End If
		End Get
		Set
			If (Not Me.IsAffected) Then
				If (Me.ExpressionParams.ContainsKey("@param_QueryParameter")) Then
					Throw New ExpressionFoundException("QueryParameter")
				Else
					m_QueryParameter = value
					Me.DirtyFields("QueryParameter") = "QueryParameter"
					Me.AssignmentParams("@param_QueryParameter") = m_QueryParameter
				End If
			Else
				Throw New NoCurrentSMSEventException()
			End If
		End Set
	End Property
	
	Public Property EventMessages() As String
		
		Get
			If (Not Me.IsAffected) Then
				Return m_EventMessages
			Else
				Throw New NoCurrentSMSEventException()
			End If
		End Get
		Set
			If (Not Me.IsAffected) Then
				If (Me.ExpressionParams.ContainsKey("@param_EventMessages")) Then
					Throw New ExpressionFoundException("EventMessages")
				Else
					m_EventMessages = value
					Me.DirtyFields("EventMessages") = "EventMessages"
					Me.AssignmentParams("@param_EventMessages") = m_EventMessages
				End If
			Else
				Throw New NoCurrentSMSEventException()
			End If
		End Set
	End Property
	
	Public Property EventType() As Integer
		
		Get
			If (Not Me.IsAffected) Then
				Return m_EventType
			Else
				Throw New NoCurrentSMSEventException()
			End If
		End Get
		Set
			If (Not Me.IsAffected) Then
				If (Me.ExpressionParams.ContainsKey("@param_EventType")) Then
					Throw New ExpressionFoundException("EventType")
				Else
					m_EventType = value
					Me.DirtyFields("EventType") = "EventType"
					Me.AssignmentParams("@param_EventType") = m_EventType
				End If
			Else
				Throw New NoCurrentSMSEventException()
			End If
		End Set
	End Property
	
	Public Property HeaderControls() As String
		
		Get
			If (Not Me.IsAffected) Then
				Return m_HeaderControls
			Else
				Throw New NoCurrentSMSEventException()
			End If
		End Get
		Set
			If (Not Me.IsAffected) Then
				If (Me.ExpressionParams.ContainsKey("@param_HeaderControls")) Then
					Throw New ExpressionFoundException("HeaderControls")
				Else
					m_HeaderControls = value
					Me.DirtyFields("HeaderControls") = "HeaderControls"
					Me.AssignmentParams("@param_HeaderControls") = m_HeaderControls
				End If
			Else
				Throw New NoCurrentSMSEventException()
			End If
		End Set
	End Property
	
	Public Property HeaderProperties() As String
		
		Get
			If (Not Me.IsAffected) Then
				Return m_HeaderProperties
			Else
				Throw New NoCurrentSMSEventException()
			End If
		End Get
		Set
			If (Not Me.IsAffected) Then
				If (Me.ExpressionParams.ContainsKey("@param_HeaderProperties")) Then
					Throw New ExpressionFoundException("HeaderProperties")
				Else
					m_HeaderProperties = value
					Me.DirtyFields("HeaderProperties") = "HeaderProperties"
					Me.AssignmentParams("@param_HeaderProperties") = m_HeaderProperties
				End If
			Else
				Throw New NoCurrentSMSEventException()
			End If
		End Set
	End Property
	
	Public Property HeaderValues() As String
		
		Get
			If (Not Me.IsAffected) Then
				Return m_HeaderValues
			Else
				Throw New NoCurrentSMSEventException()
			End If
		End Get
		Set
			If (Not Me.IsAffected) Then
				If (Me.ExpressionParams.ContainsKey("@param_HeaderValues")) Then
					Throw New ExpressionFoundException("HeaderValues")
				Else
					m_HeaderValues = value
					Me.DirtyFields("HeaderValues") = "HeaderValues"
					Me.AssignmentParams("@param_HeaderValues") = m_HeaderValues
				End If
			Else
				Throw New NoCurrentSMSEventException()
			End If
		End Set
	End Property
	
	Public Property DefaultHeaderControls() As String
		
		Get
			If (Not Me.IsAffected) Then
				Return m_DefaultHeaderControls
			Else
				Throw New NoCurrentSMSEventException()
			End If
		End Get
		Set
			If (Not Me.IsAffected) Then
				If (Me.ExpressionParams.ContainsKey("@param_DefaultHeaderControls")) Then
					Throw New ExpressionFoundException("DefaultHeaderControls")
				Else
					m_DefaultHeaderControls = value
					Me.DirtyFields("DefaultHeaderControls") = "DefaultHeaderControls"
					Me.AssignmentParams("@param_DefaultHeaderControls") = m_DefaultHeaderControls
				End If
			Else
				Throw New NoCurrentSMSEventException()
			End If
		End Set
	End Property
	
	Public Property DefaultHeaderProperties() As String
		
		Get
			If (Not Me.IsAffected) Then
				Return m_DefaultHeaderProperties
			Else
				Throw New NoCurrentSMSEventException()
			End If
		End Get
		Set
			If (Not Me.IsAffected) Then
				If (Me.ExpressionParams.ContainsKey("@param_DefaultHeaderProperties")) Then
					Throw New ExpressionFoundException("DefaultHeaderProperties")
				Else
					m_DefaultHeaderProperties = value
					Me.DirtyFields("DefaultHeaderProperties") = "DefaultHeaderProperties"
					Me.AssignmentParams("@param_DefaultHeaderProperties") = m_DefaultHeaderProperties
				End If
			Else
				Throw New NoCurrentSMSEventException()
			End If
		End Set
	End Property
	
	Public Property DefaultHeaderValues() As String
		
		Get
			If (Not Me.IsAffected) Then
				Return m_DefaultHeaderValues
			Else
				Throw New NoCurrentSMSEventException()
			End If
		End Get
		Set
			If (Not Me.IsAffected) Then
				If (Me.ExpressionParams.ContainsKey("@param_DefaultHeaderValues")) Then
					Throw New ExpressionFoundException("DefaultHeaderValues")
				Else
					m_DefaultHeaderValues = value
					Me.DirtyFields("DefaultHeaderValues") = "DefaultHeaderValues"
					Me.AssignmentParams("@param_DefaultHeaderValues") = m_DefaultHeaderValues
				End If
			Else
				Throw New NoCurrentSMSEventException()
			End If
		End Set
	End Property
	
	Public Property AffectsAll() As Boolean
		
		Get
			If (Not Me.IsAffected) Then
				Return m_AffectsAll
			Else
				Throw New NoCurrentSMSEventException()
			End If
		End Get
		Set
			If (Not Me.IsAffected) Then
				If (Me.ExpressionParams.ContainsKey("@param_AffectsAll")) Then
					Throw New ExpressionFoundException("AffectsAll")
				Else
					m_AffectsAll = value
					Me.DirtyFields("AffectsAll") = "AffectsAll"
					Me.AssignmentParams("@param_AffectsAll") = m_AffectsAll
				End If
			Else
				Throw New NoCurrentSMSEventException()
			End If
		End Set
	End Property
	
	Public Property StoredProcedure4Trigger() As String
		
		Get
			If (Not Me.IsAffected) Then
				Return m_StoredProcedure4Trigger
			Else
				Throw New NoCurrentSMSEventException()
			End If
		End Get
		Set
			If (Not Me.IsAffected) Then
				If (Me.ExpressionParams.ContainsKey("@param_StoredProcedure4Trigger")) Then
					Throw New ExpressionFoundException("StoredProcedure4Trigger")
				Else
					m_StoredProcedure4Trigger = value
					Me.DirtyFields("StoredProcedure4Trigger") = "StoredProcedure4Trigger"
					Me.AssignmentParams("@param_StoredProcedure4Trigger") = m_StoredProcedure4Trigger
				End If
			Else
				Throw New NoCurrentSMSEventException()
			End If
		End Set
	End Property
	
	Public Property AssignTo() As String
		
		Get
			If (Not Me.IsAffected) Then
				Return m_AssignTo
			Else
				Throw New NoCurrentSMSEventException()
			End If
		End Get
		Set
			If (Not Me.IsAffected) Then
				If (Me.ExpressionParams.ContainsKey("@param_AssignTo")) Then
					Throw New ExpressionFoundException("AssignTo")
				Else
					m_AssignTo = value
					Me.DirtyFields("AssignTo") = "AssignTo"
					Me.AssignmentParams("@param_AssignTo") = m_AssignTo
				End If
			Else
				Throw New NoCurrentSMSEventException()
			End If
		End Set
	End Property
	
	''' <summary>
	''' Only the connection and optional transaction go to the base. Table is assigned only after
	''' MyBase.New returns, so anything the base constructor does happens before Table is set to
	''' "SMSEvent".
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Me.Table = "SMSEvent"
	End Sub
	
	''' <summary>
	''' Condition and IsLockRequired (default False) are passed through to the base unchanged. As
	''' with the other constructor, Table is set only after the base call.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Me.Table = "SMSEvent"
	End Sub
	
	''' <summary>
	''' Loads the current row of Reader into the members by column name, so column order in the
	''' query does not matter but every listed column must be present. It writes the members
	''' directly, so no IsAffected or ExpressionParams check runs and neither DirtyFields nor
	''' AssignmentParams is touched. The caller must have positioned Reader on a row, and Protected
	''' Overridable lets a derived class extend or replace the load.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			
			' A NULL column leaves its member as it was, so loading a second row into the same
			' instance keeps the first row's value wherever the second is NULL. CType from Object
			' converts at run time: a SMALLINT or DECIMAL column is accepted, and a decimal 2.5
			' becomes 2 because VB rounds halves to even.
			If Not Reader.IsDBNull(Reader.GetOrdinal("EventCode")) Then m_EventCode = CType(Reader.GetValue(Reader.GetOrdinal("EventCode")), Integer)
			
			
			If Not Reader.IsDBNull(Reader.GetOrdinal("EventAbbrevation")) Then m_EventAbbrevation = CType(Reader.GetValue(Reader.GetOrdinal("EventAbbrevation")), String)
			
			
			If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultEventMessage")) Then m_DefaultEventMessage = CType(Reader.GetValue(Reader.GetOrdinal("DefaultEventMessage")), String)
			
			
			If Not Reader.IsDBNull(Reader.GetOrdinal("StoredProcedure4Events")) Then m_StoredProcedure4Events = CType(Reader.GetValue(Reader.GetOrdinal("StoredProcedure4Events")), String)
			
			
			' Numeric values convert with 0 as False and any other number as True. A value with no
			' Boolean conversion raises InvalidCastException, which the general Catch below
			' handles.
			If Not Reader.IsDBNull(Reader.GetOrdinal("HasInputParameter")) Then m_HasInputParameter = CType(Reader.GetValue(Reader.GetOrdinal("HasInputParameter")), Boolean)
			
			
			If Not Reader.IsDBNull(Reader.GetOrdinal("QueryParameter")) Then m_QueryParameter = CType(Reader.GetValue(Reader.GetOrdinal("QueryParameter")), String)
			
			
			If Not Reader.IsDBNull(Reader.GetOrdinal("EventMessages")) Then m_EventMessages = CType(Reader.GetValue(Reader.GetOrdinal("EventMessages")), String)
			
			
			If Not Reader.IsDBNull(Reader.GetOrdinal("EventType")) Then m_EventType = CType(Reader.GetValue(Reader.GetOrdinal("EventType")), Integer)
			
			
			If Not Reader.IsDBNull(Reader.GetOrdinal("HeaderControls")) Then m_HeaderControls = CType(Reader.GetValue(Reader.GetOrdinal("HeaderControls")), String)
			
			
			If Not Reader.IsDBNull(Reader.GetOrdinal("HeaderProperties")) Then m_HeaderProperties = CType(Reader.GetValue(Reader.GetOrdinal("HeaderProperties")), String)
			
			
			If Not Reader.IsDBNull(Reader.GetOrdinal("HeaderValues")) Then m_HeaderValues = CType(Reader.GetValue(Reader.GetOrdinal("HeaderValues")), String)
			
			
			If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultHeaderControls")) Then m_DefaultHeaderControls = CType(Reader.GetValue(Reader.GetOrdinal("DefaultHeaderControls")), String)
			
			
			If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultHeaderProperties")) Then m_DefaultHeaderProperties = CType(Reader.GetValue(Reader.GetOrdinal("DefaultHeaderProperties")), String)
			
			
			If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultHeaderValues")) Then m_DefaultHeaderValues = CType(Reader.GetValue(Reader.GetOrdinal("DefaultHeaderValues")), String)
			
			
			If Not Reader.IsDBNull(Reader.GetOrdinal("AffectsAll")) Then m_AffectsAll = CType(Reader.GetValue(Reader.GetOrdinal("AffectsAll")), Boolean)
			
			
			If Not Reader.IsDBNull(Reader.GetOrdinal("StoredProcedure4Trigger")) Then m_StoredProcedure4Trigger = CType(Reader.GetValue(Reader.GetOrdinal("StoredProcedure4Trigger")), String)
			
			
			' Columns are read in this order, and a failure at any of them leaves the members read
			' before it already updated, so the instance can be partly loaded when an exception
			' escapes.
			If Not Reader.IsDBNull(Reader.GetOrdinal("AssignTo")) Then m_AssignTo = CType(Reader.GetValue(Reader.GetOrdinal("AssignTo")), String)
	
		Catch ex As IndexOutOfRangeException
			' GetOrdinal throws IndexOutOfRangeException for a name the reader does not have. The
			' reader is closed before rethrowing, so the caller cannot read further rows from it.
			' The new message joins the caught exception's message, whose text depends on the data
			' provider, with Table.
			Reader.Close()
			Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Me.Table)
		Catch ex As Exception
			' Any other failure, such as a failed conversion, also closes the reader before the
			' exception propagates.
			Reader.Close()
			Throw ex
			
		End Try
	End Sub
End Class
