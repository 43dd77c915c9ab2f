' Holds one row of the MasterStatistics table as typed members on top of GenericWrapper, sharing
' its IsAffected, ExpressionParams, DirtyFields and AssignmentParams state.
' SetFieldValuesToFieldMembers loads members from a reader without marking anything dirty. Each
' property setter and SetProperties record a change three ways: the member, a DirtyFields entry
' named after the property, and an AssignmentParams value keyed "@param_" plus that name. Every
' accessor requires IsAffected to be False, and a field already present in ExpressionParams cannot
' also take a plain value. GetProperties reads values back by property name through reflection.
Imports System
Imports System.Collections
Imports System.Reflection
Imports System.Data
Imports Fennoren
Imports Fennoren.Win.ShopaidExceptions
<Serializable()> _
Public MustInherit Class GenericMasterStatistic
	Inherits Fennoren.GenericWrapper
	' Private member variables
	Private m_FormID As Int32
	''' <summary>
	''' These members, like m_FormID above, mirror the columns of the same name; a NULL column
	''' leaves the member at its previous value.
	''' </summary>
	Private m_FieldID As Int32
	Private m_FieldCaption As String
	Private m_FieldName As String
	Private m_FieldType As Int32
	' public properties
	Public Property FormID() As Int32
		Get
			' Reads and writes are refused with NoCurrentMasterStatisticException while IsAffected
			' is True; the other four properties repeat this guard.
			If Not IsAffected Then
				Return m_FormID
			Else
				Throw New NoCurrentMasterStatisticException
			End If
		End Get
		Set(ByVal Value As Int32)
			If Not IsAffected Then
				' A field already present in ExpressionParams is rejected before anything changes,
				' so it never holds both an expression and a plain value.
				If ExpressionParams.ContainsKey("@param_FormID") Then
					Throw New ExpressionFoundException("FormID")
				Else
					m_FormID = Value
					' The dirty entry and the queued parameter use the property name, here
					' "FormID" and "@param_FormID", the same keys SetProperties builds from a
					' table key.
					DirtyFields("FormID") = "FormID"
					AssignmentParams("@param_FormID") = Value
				End If
			Else
				Throw New NoCurrentMasterStatisticException
			End If
		End Set
	End Property
	Public Property FieldID() As Int32
		Get
			If Not IsAffected Then
				Return m_FieldID
			Else
				Throw New NoCurrentMasterStatisticException
			End If
		End Get
		Set(ByVal Value As Int32)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_FieldID") Then
					Throw New ExpressionFoundException("FieldID")
				Else
					m_FieldID = Value
					DirtyFields("FieldID") = "FieldID"
					AssignmentParams("@param_FieldID") = Value
				End If
			Else
				Throw New NoCurrentMasterStatisticException
			End If
		End Set
	End Property
	Public Property FieldCaption() As String
		Get
			If Not IsAffected Then
				Return m_FieldCaption
			Else
				Throw New NoCurrentMasterStatisticException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_FieldCaption") Then
					Throw New ExpressionFoundException("FieldCaption")
				Else
					m_FieldCaption = Value
					DirtyFields("FieldCaption") = "FieldCaption"
					AssignmentParams("@param_FieldCaption") = Value
				End If
			Else
				Throw New NoCurrentMasterStatisticException
			End If
		End Set
	End Property
	Public Property FieldName() As String
		Get
			If Not IsAffected Then
				Return m_FieldName
			Else
				Throw New NoCurrentMasterStatisticException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_FieldName") Then
					Throw New ExpressionFoundException("FieldName")
				Else
					m_FieldName = Value
					DirtyFields("FieldName") = "FieldName"
					AssignmentParams("@param_FieldName") = Value
				End If
			Else
				Throw New NoCurrentMasterStatisticException
			End If
		End Set
	End Property
	Public Property FieldType() As Int32
		Get
			If Not IsAffected Then
				Return m_FieldType
			Else
				Throw New NoCurrentMasterStatisticException
			End If
		End Get
		Set(ByVal Value As Int32)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_FieldType") Then
					Throw New ExpressionFoundException("FieldType")
				Else
					m_FieldType = Value
					DirtyFields("FieldType") = "FieldType"
					AssignmentParams("@param_FieldType") = Value
				End If
			Else
				Throw New NoCurrentMasterStatisticException
			End If
		End Set
	End Property

	' Constructors
	' constructor with connection
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		' Both constructors set Table after the base constructor runs; the missing-column error
		' below reports this name.
		Me.Table = "MasterStatistics"
	End Sub
	' constructor with condition
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Me.Table = "MasterStatistics"
	End Sub
	''' <summary>
	''' Assigns values to member variables from the data reader
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			' GetOrdinal throws IndexOutOfRangeException for a missing column, handled below;
			' GetValue returns Object, which VB converts implicitly to the member's type.
			If Not Reader.IsDBNull(Reader.GetOrdinal("FormID")) Then m_FormID = Reader.GetValue(Reader.GetOrdinal("FormID"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("FieldID")) Then m_FieldID = Reader.GetValue(Reader.GetOrdinal("FieldID"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("FieldCaption")) Then m_FieldCaption = Reader.GetValue(Reader.GetOrdinal("FieldCaption"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("FieldName")) Then m_FieldName = Reader.GetValue(Reader.GetOrdinal("FieldName"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("FieldType")) Then m_FieldType = Reader.GetValue(Reader.GetOrdinal("FieldType"))

		Catch ex As IndexOutOfRangeException
			' Both handlers close the reader before the exception leaves, so a failed load does
			' not leave it open.
			Reader.Close()
			Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Me.Table)
		Catch ex As Exception
			Reader.Close()
			Throw ex
		End Try
	End Sub
	Public Sub SetProperties(ByVal PropertyTable As Hashtable)

		Dim Key As String
		Dim Info As PropertyInfo
		Try
			' The IsAffected check runs once before the loop rather than per key.
			If IsAffected Then
				Throw New NoCurrentMasterStatisticException
			End If
			For Each Key In PropertyTable.Keys
				' Keys have spaces removed, so "Field Name" addresses FieldName and
				' "@param_FieldName"; if a later key throws, keys already handled stay applied.
				If ExpressionParams.ContainsKey("@param_" & Replace(Key.ToString, " ", "")) Then
					Throw New ExpressionFoundException(Replace(Key.ToString, " ", ""))
				End If
				' A value of the property's type goes through its setter, which also updates the
				' member; any other value is only queued.
				Info = Me.GetType.GetProperty(Replace(Key.ToString, " ", ""))
				If Not Info Is Nothing AndAlso Info.CanWrite AndAlso Info.PropertyType.IsInstanceOfType(PropertyTable(Key)) Then
					Info.SetValue(Me, PropertyTable(Key), Nothing)
				Else
					' For example, key "Form ID" with the string "5" fails IsInstanceOfType for
					' Int32, so DirtyFields("FormID") and "@param_FormID" get "5" while m_FormID
					' keeps its old value; a key naming no property also ends here.
					DirtyFields(Replace(Key.ToString, " ", "")) = "" & Replace(Key.ToString, " ", "") & ""
					AssignmentParams("@param_" & Replace(Key.ToString, " ", "")) = PropertyTable(Key)
				End If
			Next
		Catch ex As Exception
			Throw ex
		End Try
	End Sub
	Public Sub GetProperties(ByRef PropertyTable As Hashtable)
		Dim Key As String
		Dim Info As PropertyInfo
		Dim ClassType As Type
		Dim PropTable As New Hashtable
		Try
			ClassType = Me.GetType
			' Keys are copied to a separate table first because assigning into PropertyTable while
			' enumerating its own Keys would invalidate that enumerator.
			For Each Key In PropertyTable.Keys
				PropTable.Add(Key, PropertyTable(Key))
			Next
			For Each Key In PropTable.Keys
				' Each key, spaces removed, must name a public property of the runtime type, and
				' its getter throws while IsAffected is True.
				Info = ClassType.GetProperty(Replace(Key, " ", ""))
				PropertyTable(Key) = Info.GetValue(Me, Nothing)
			Next
		Catch ex As Exception
			Throw ex
		End Try
	End Sub
End Class
