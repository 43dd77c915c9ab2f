' Wraps one row of the Color table as a serializable base class on top of Fennoren.GenericWrapper.
' Each typed property keeps a private field, and its setter also records the column in DirtyFields
' and the value in AssignmentParams under an "@param_" key. Both accessors refuse to work once
' IsAffected is true. SetFieldValuesToFieldMembers fills the fields from a reader row,
' SetProperties records assignments by name without touching the fields, and GetProperties reads
' current values back by reflection.
Option Strict Off
Option Explicit On
Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren

<Serializable()>  _
Public MustInherit Class GenericColour
	Inherits Fennoren.GenericWrapper
#Region "Constructor"
 ''' <summary>
 ''' Table is assigned only after the base constructor has returned, so any work the base
 ''' constructor does runs before the name "Color" is in place.
 ''' </summary>
 Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing) 
		MyBase.New(Connection, Transaction)
		Table = "Color"
End Sub

''' <summary>
''' Condition and the lock flag go straight to the base, and Table is again set afterwards.
''' </summary>
Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False) 
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Table = "Color"
End Sub

#End Region
#Region "Properties"
Private m_ColorCode As Integer 
Public Property ColorCode() As Integer 
	Get
	If Not IsAffected Then 
				Return m_ColorCode
	Else
			Throw New NoCurrentColourException			
		End If 
End Get
	Set(ByVal Value As Integer ) 
			If Not isAffected Then 
				If ExpressionParams.ContainsKey("@param_ColorCode") Then 
				Throw New ExpressionFoundException("ColorCode")
				Else
				m_ColorCode = value 
                DirtyFields("ColorCode") = "ColorCode"
				' The parameter name matches the key checked in ExpressionParams above, so this
				' setter cannot give a column both an expression and a plain value.
				AssignmentParams("@param_ColorCode") = Value
				End If 
			Else
					Throw New NoCurrentColourException			
			End If 
	End Set
End Property
Private m_ColorName As String 
Public Property ColorName() As String 
	Get
	If Not IsAffected Then 
				Return m_ColorName
	Else
			Throw New NoCurrentColourException			
		End If 
End Get
	Set(ByVal Value As String ) 
			If Not isAffected Then 
				If ExpressionParams.ContainsKey("@param_ColorName") Then 
				Throw New ExpressionFoundException("ColorName")
				Else
				m_ColorName = value 
                DirtyFields("ColorName") = "ColorName"
				AssignmentParams("@param_ColorName") = Value
				End If 
			Else
					Throw New NoCurrentColourException			
			End If 
	End Set
End Property
Private m_Abbreviation As String 
Public Property Abbreviation() As String 
	Get
	If Not IsAffected Then 
				Return m_Abbreviation
	Else
			Throw New NoCurrentColourException			
		End If 
End Get
	Set(ByVal Value As String ) 
			If Not isAffected Then 
				If ExpressionParams.ContainsKey("@param_Abbreviation") Then 
				Throw New ExpressionFoundException("Abbreviation")
				Else
				m_Abbreviation = value 
                DirtyFields("Abbreviation") = "Abbreviation"
				AssignmentParams("@param_Abbreviation") = Value
				End If 
			Else
					Throw New NoCurrentColourException			
			End If 
	End Set
End Property
''' <summary>
''' Until a value is loaded or set, this holds DateTime's default rather than anything from the
''' database.
''' </summary>
Private m_CreationDate As DateTime 
Public Property CreationDate() As DateTime 
	Get
	If Not IsAffected Then 
				Return m_CreationDate
	Else
			Throw New NoCurrentColourException			
		End If 
End Get
	Set(ByVal Value As DateTime ) 
			If Not isAffected Then 
				If ExpressionParams.ContainsKey("@param_CreationDate") Then 
				Throw New ExpressionFoundException("CreationDate")
				Else
				m_CreationDate = value 
                DirtyFields("CreationDate") = "CreationDate"
				AssignmentParams("@param_CreationDate") = Value
				End If 
			Else
					Throw New NoCurrentColourException			
			End If 
	End Set
End Property
Private m_ModifiedDate As DateTime 
Public Property ModifiedDate() As DateTime 
	Get
	If Not IsAffected Then 
				Return m_ModifiedDate
	Else
			Throw New NoCurrentColourException			
		End If 
End Get
	Set(ByVal Value As DateTime ) 
			If Not isAffected Then 
				If ExpressionParams.ContainsKey("@param_ModifiedDate") Then 
				Throw New ExpressionFoundException("ModifiedDate")
				Else
				m_ModifiedDate = value 
                DirtyFields("ModifiedDate") = "ModifiedDate"
				AssignmentParams("@param_ModifiedDate") = Value
				End If 
			Else
					Throw New NoCurrentColourException			
			End If 
	End Set
End Property
Private m_CreatedbyUser As String 
Public Property CreatedbyUser() As String 
	Get
	If Not IsAffected Then 
				Return m_CreatedbyUser
	Else
			Throw New NoCurrentColourException			
		End If 
End Get
	Set(ByVal Value As String ) 
			If Not isAffected Then 
				If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then 
				Throw New ExpressionFoundException("CreatedbyUser")
				Else
				m_CreatedbyUser = value 
                DirtyFields("CreatedbyUser") = "CreatedbyUser"
				AssignmentParams("@param_CreatedbyUser") = Value
				End If 
			Else
					Throw New NoCurrentColourException			
			End If 
	End Set
End Property
Private m_ModifiedbyUser As String 
Public Property ModifiedbyUser() As String 
	Get
	If Not IsAffected Then 
				Return m_ModifiedbyUser
	Else
			Throw New NoCurrentColourException			
		End If 
End Get
	Set(ByVal Value As String ) 
			If Not isAffected Then 
				If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then 
				Throw New ExpressionFoundException("ModifiedbyUser")
				Else
				m_ModifiedbyUser = value 
                DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
				AssignmentParams("@param_ModifiedbyUser") = Value
				End If 
			Else
					Throw New NoCurrentColourException			
			End If 
	End Set
End Property
Private m_isActive As Boolean 
Public Property isActive() As Boolean 
	Get
	If Not IsAffected Then 
				Return m_isActive
	Else
			Throw New NoCurrentColourException			
		End If 
End Get
	Set(ByVal Value As Boolean ) 
			If Not isAffected Then 
				If ExpressionParams.ContainsKey("@param_isActive") Then 
				Throw New ExpressionFoundException("isActive")
				Else
				m_isActive = value 
                DirtyFields("isActive") = "isActive"
				AssignmentParams("@param_isActive") = Value
				End If 
			Else
					Throw New NoCurrentColourException			
			End If 
	End Set
End Property
#End Region 
#Region "Methods"
''' <summary>
''' Writes straight into the private fields, so reading a row neither marks columns dirty nor adds
''' assignment parameters.
''' </summary>
Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As Data.IDataReader) 
'Called by the generice Function has Next to populate the properties
'Based on the fields returned by FieldMembers 
Try
			' A DBNull column is skipped, leaving the field with whatever it held before; if the
			' same object reads two rows and the second has a null here, the first row's value
			' stays.
			If Not Reader.IsDBNull(Reader.GetOrdinal("ColorCode")) Then 			
	' GetValue returns Object; with Option Strict Off it is converted to the field's type at run
	' time, and a failed conversion falls into the general Catch below.
	m_ColorCode = Reader.GetValue(Reader.GetOrdinal("ColorCode"))
			End If 
			If Not Reader.IsDBNull(Reader.GetOrdinal("ColorName")) Then 			
	m_ColorName = Reader.GetValue(Reader.GetOrdinal("ColorName"))
			End If 
			If Not Reader.IsDBNull(Reader.GetOrdinal("Abbreviation")) Then 			
	m_Abbreviation = Reader.GetValue(Reader.GetOrdinal("Abbreviation"))
			End If 
			If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then 			
	m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
			End If 
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then 			
	m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
			End If 
			If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then 			
	m_CreatedbyUser = Reader.GetValue(Reader.GetOrdinal("CreatedbyUser"))
			End If 
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then 			
	m_ModifiedbyUser = Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser"))
			End If 
			If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then 			
	m_isActive = Reader.GetValue(Reader.GetOrdinal("isActive"))
			End If 
   Catch IndexOutOfRangeException As IndexOutOfRangeException
     ' GetOrdinal raises IndexOutOfRangeException for a column the reader does not return; the
     ' reader is closed before the exception is replaced with one that names the table.
     Reader.Close()
     Throw New ApplicationException("The Field " & IndexOutOfRangeException.Message & " does not exist in table " & table )
   Catch E As Exception
     ' The reader is closed on any other failure too, so the caller must not read from it again.
     Reader.Close()
     Throw E
   End Try
End Sub

''' <summary>
''' Records assignments by name without going through the setters: the private fields are not
''' changed and IsAffected is not checked, so the getters keep returning the old values.
''' </summary>
Public Sub SetProperties(ByVal PropertyTable As Hashtable) 
Dim prop As String 
Try
	For Each prop In PropertyTable.Keys
  ' Spaces are removed from each key, so "Color Name" is handled as ColorName and checked against
  ' "@param_ColorName".
  If ExpressionParams.ContainsKey("@param_" + Replace(prop.ToString ," ","")) Then
	' Keys processed before this one stay recorded in DirtyFields and AssignmentParams when this
	' throws.
	Throw New ExpressionFoundException(Replace(prop.ToString ," ",""))
  End If
  ' Here the dirty entry is the column name wrapped in double-quote characters, unlike the bare
  ' name the property setters store.
  DirtyFields(Replace(prop.ToString ," ","") ) = chr(34) + "" + Replace(prop.ToString ," ","") +  "" + chr(34)
AssignmentParams("@param_" + Replace(prop.ToString ," ","")) = PropertyTable(prop)
	Next
Catch e As Exception
throw e
End Try
End Sub

''' <summary>
''' Fills each key of the passed table with the current value of the property of the same name,
''' spaces removed; the table object itself is updated, not replaced.
''' </summary>
Public Sub GetProperties(ByRef PropertyTable As Hashtable) 
Dim prop As String 
Dim propertyInfo As System.Reflection.PropertyInfo
Dim ObjectType As System.Type 
Dim Properties As New Hashtable 
Try
ObjectType = Me.GetType()
	' Keys are copied into a separate Hashtable first because writing to PropertyTable while
	' enumerating its own Keys would invalidate that enumeration.
	For Each prop In PropertyTable.Keys
  		Properties.Add(prop , PropertyTable(prop))
	Next


For Each prop In Properties.Keys
' GetProperty matches the name case-sensitively, so a key such as "colorname" is not found.
propertyInfo = ObjectType.GetProperty(Replace(prop," ",""))
  If Not propertyInfo Is Nothing Then
		' This runs the getter, so while IsAffected is true it fails with NoCurrentColourException
		' wrapped by reflection.
		PropertyTable(prop) = propertyInfo.GetValue(Me , Nothing)
     Else
		' Stopping at the first unknown key leaves values already written for keys enumerated
		' before it.
		Throw New PropertyNotFoundException("Property Not Found : " + Replace(prop ," ","") + " in type Colour", Replace(prop , " ", ""), "Colour")
    End If 
Next

Catch e As Exception
throw e
End Try
End Sub

#End Region
End Class 
