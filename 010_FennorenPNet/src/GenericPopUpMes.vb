' Wraps rows of the h_PopUpMessage table in an abstract, serializable GenericWrapper subclass with
' six typed properties. Setters store the value, mark the property in DirtyFields and put the
' value in AssignmentParams under a "p_" key. A setter refuses with ExpressionFoundException when
' ExpressionParams already holds that key, and getters and setters both throw
' NoCurrentPopUpMesException while IsAffected is true. SetFieldValuesToFieldMembers loads the
' fields from a reader row and closes the reader if that fails. SetProperties and GetProperties
' move values by name: empty values become DBNull on the way in, and unknown names are skipped on
' the way out.
Imports System
Imports System.Data
Imports System.Data.Common
Imports System.Collections

Imports Fennoren

<Serializable()> _
Public MustInherit Class GenericPopUpMes
	Inherits GenericWrapper

	''' <summary>
	''' Backing fields. CreatedDate is a DateTime value type, so on an unloaded instance or after a
	''' NULL column it holds DateTime.MinValue rather than Nothing.
	''' </summary>
	Protected m_Id As Integer
	Protected m_DivisionCode As String
	Protected m_Subject As String
	Protected m_Message As String
	Protected m_CreatedDate As DateTime
	Protected m_CreatedBy As String

	''' <summary>
	''' Id has the same guard and bookkeeping as the other properties, so assigning it records p_Id
	''' in AssignmentParams like any other column.
	''' </summary>
	Public Property [Id]() As Integer
		Get
			If Not IsAffected Then
				Return Me.m_Id
			Else
				Throw (New NoCurrentPopUpMesException)		
			End If		
		End Get
		Set ( ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_Id") Then
					Throw(New ExpressionFoundException("Id"))
				End If
				Me.m_Id = Value
				DirtyFields("Id") = "Id"
				AssignmentParams("p_Id") = Value
			Else
				Throw (New NoCurrentPopUpMesException)
			End If
		End Set
	End Property

	Public Property [DivisionCode]() As String
		Get
			If Not IsAffected Then
				Return Me.m_DivisionCode
			Else
				Throw (New NoCurrentPopUpMesException)		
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
				Throw (New NoCurrentPopUpMesException)
			End If
		End Set
	End Property

	Public Property [Subject]() As String
		Get
			If Not IsAffected Then
				Return Me.m_Subject
			Else
				Throw (New NoCurrentPopUpMesException)		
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
				Throw (New NoCurrentPopUpMesException)
			End If
		End Set
	End Property

	Public Property [Message]() As String
		Get
			If Not IsAffected Then
				Return Me.m_Message
			Else
				Throw (New NoCurrentPopUpMesException)		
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
				Throw (New NoCurrentPopUpMesException)
			End If
		End Set
	End Property

	Public Property [CreatedDate]() As DateTime
		Get
			If Not IsAffected Then
				Return Me.m_CreatedDate
			Else
				Throw (New NoCurrentPopUpMesException)		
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
				Throw (New NoCurrentPopUpMesException)
			End If
		End Set
	End Property

	Public Property [CreatedBy]() As String
		Get
			If Not IsAffected Then
				Return Me.m_CreatedBy
			Else
				Throw (New NoCurrentPopUpMesException)		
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
				Throw (New NoCurrentPopUpMesException)
			End If
		End Set
	End Property


	''' <summary>
	''' Unlike the constructor of GenericPNetWProduct, this one requires the transaction argument.
	''' Table is set after the base constructor has run.
	''' </summary>
	Protected Sub New(ByVal Connection As DbConnection, ByVal Transaction As DbTransaction) 
		MyBase.New(Connection, Transaction)
		Me.Table = "h_PopUpMessage"
	End Sub 

	Protected Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, ByVal IsLockRequired As Boolean, ByVal LockType As DBRowLockType)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
		Me.Table = "h_PopUpMessage"
	End Sub	

	''' <summary>
	''' Copies the non-NULL columns of the reader's current row into the fields without marking them
	''' dirty; a NULL column keeps the field's earlier value. If a column is missing or fails to
	''' convert, the fields read before the failure keep their new values and the reader is unusable
	''' for the caller afterwards.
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

			'	CreatedDate
			If Not (Reader.IsDBNull(Reader.GetOrdinal("CreatedDate")) ) Then
				' CType from Object to DateTime throws on a value that cannot be converted, which
				' sends control to the Catch that closes the reader.
				Me.m_CreatedDate  = CType(Reader.GetValue(Reader.GetOrdinal("CreatedDate")), DateTime)
			End If

			'	CreatedBy
			If Not (Reader.IsDBNull(Reader.GetOrdinal("CreatedBy")) ) Then
				Me.m_CreatedBy  = CType(Reader.GetValue(Reader.GetOrdinal("CreatedBy")), String)
			End If

		Catch ex As Exception			
			Reader.Close()
			Throw (ex)
		End Try

	End Sub
	
	''' <summary>
	''' Marks each key as changed and stores its value as the "p_" parameter, with spaces stripped
	''' from the parameter key. The m_ fields and the setters' checks are bypassed.
	''' </summary>
	Public Sub SetProperties( PropertyTable As Hashtable )
		Try
		For Each PropertyName As String in PropertyTable.Keys
			' Add the Name of the modified property to the Dirty Field Hash
			DirtyFields(PropertyName) = "" & PropertyName & ""
			' A value whose ToString is empty, such as "" or DBNull.Value, is stored as
			' DBNull.Value. A Nothing value makes ToString throw NullReferenceException, and the
			' keys handled before it stay recorded.
			If ( PropertyTable(PropertyName).ToString() <> "" ) Then
				AssignmentParams( "p_" + Replace(PropertyName.ToString()," ","") ) = PropertyTable(PropertyName)
			Else
				AssignmentParams( "p_" + Replace(PropertyName.ToString()," ","") ) = DBNull.Value
			End If
		Next
			
		Catch ex As Exception			
			Throw (ex)
		End Try
	End Sub


	''' <summary>
	''' Walks the keys the same way as GenericPNetWProduct does. The keys are copied so that
	''' PropertyTable can be written while the copy is enumerated, and each key, with its spaces
	''' removed, is looked up case-sensitively as a public property.
	''' </summary>
	Public Sub GetProperties( ByRef PropertyTable as Hashtable )
		Dim FoundPropertyTable as New Hashtable()
		Dim EnumeratorObj as IEnumerator
		Dim PropertyName As String 
		Dim PInfo As System.Reflection.PropertyInfo
		Dim ObjType As System.Type
		Try	
		
			ObjType = Me.GetType()
			
			' First copy all the properties that the user supplied into the 
			' found PropertyTable
			EnumeratorObj = PropertyTable.Keys.GetEnumerator()
			
			While (EnumeratorObj.MoveNext())
			
				PropertyName = EnumeratorObj.Current
				FoundPropertyTable.Add(PropertyName, PropertyTable(PropertyName))
			End While

			' call the get on every property that the customer wanted and replace
			' the Original PropertyTable with the list of values that we got from
			' reflection.

			EnumeratorObj = FoundPropertyTable.Keys.GetEnumerator()
			While (EnumeratorObj.MoveNext())
				
				PropertyName = EnumeratorObj.Current
				' Use reflection to get the PropertyInfo object that will 
				' give us the property value. Spaces are removed from the name
				' so that reflection can locate the property.

				PInfo = ObjType.GetProperty(Replace(PropertyName," ",""))	
				' A key with no matching property keeps the value the caller supplied and raises
				' no error. A caller therefore cannot tell a misspelled name from a property whose
				' value equals the input.
				If Not PInfo Is Nothing Then
					' GetValue calls the getter, which throws NoCurrentPopUpMesException while
					' IsAffected is true.
					PropertyTable(PropertyName) = PInfo.GetValue(Me, Nothing)
				End If
			End While
		Catch ex As Exception			
			Throw (ex)
		End Try
	End Sub

End Class 
