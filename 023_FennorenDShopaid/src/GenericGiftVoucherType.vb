Imports System
Imports System.Data.SqlClient
Imports System.Collections

Imports Fennoren


''' <summary>
''' Base for the GiftVoucherType row wrapper; derived classes supply the concrete type. It
''' follows the same field-per-column pattern, with dirty tracking through DirtyFields and
''' AssignmentParams.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericGiftVoucherType

	Inherits GenericWrapper

#Region "Public Property Declarations"


''' <summary>
''' Property : GVTypeCode
''' </summary>
''' <returns>m_GVTypeCode</returns>
''' <remarks></remarks>
Public Property GVTypeCode() As Integer
Get
	' Reads and writes are refused while IsAffected is true; each accessor in this class
	' throws NoCurrentGiftVoucherTypeException.
	If Not (Me.IsAffected) Then
		Return m_GVTypeCode
	Else
		Throw New NoCurrentGiftVoucherTypeException
	End If
End Get
Set (ByVal Value As Integer)
	If Not (Me.IsAffected) Then
		' A value is rejected when this column is already bound in ExpressionParams.
		' Nothing is changed before ExpressionFoundException is thrown.
		If ExpressionParams.ContainsKey("@param_GVTypeCode") Then
		Throw New ExpressionFoundException("GVTypeCode")
		Else
			m_GVTypeCode = Value
			' Marking the column dirty and storing the value under "@param_GVTypeCode" are
			' what make this assignment part of a later update.
			DirtyFields("GVTypeCode") = "GVTypeCode"
			AssignmentParams("@param_GVTypeCode") = Value
		End If
	Else
		Throw New NoCurrentGiftVoucherTypeException
	End If
End Set
End Property

''' <summary>
''' Property : GVTypeName
''' </summary>
''' <returns>m_GVTypeName</returns>
''' <remarks></remarks>
Public Property GVTypeName() As String
Get
	If Not (Me.IsAffected) Then
		Return m_GVTypeName
	Else
		Throw New NoCurrentGiftVoucherTypeException
	End If
End Get
Set (ByVal Value As String)
	If Not (Me.IsAffected) Then
		If ExpressionParams.ContainsKey("@param_GVTypeName") Then
		Throw New ExpressionFoundException("GVTypeName")
		Else
			m_GVTypeName = Value
			DirtyFields("GVTypeName") = "GVTypeName"
			AssignmentParams("@param_GVTypeName") = Value
		End If
	Else
		Throw New NoCurrentGiftVoucherTypeException
	End If
End Set
End Property

''' <summary>
''' Property : CreationDate
''' </summary>
''' <returns>m_CreationDate</returns>
''' <remarks></remarks>
Public Property CreationDate() As Date
Get
	If Not (Me.IsAffected) Then
		Return m_CreationDate
	Else
		Throw New NoCurrentGiftVoucherTypeException
	End If
End Get
Set (ByVal Value As Date)
	If Not (Me.IsAffected) Then
		If ExpressionParams.ContainsKey("@param_CreationDate") Then
		Throw New ExpressionFoundException("CreationDate")
		Else
			m_CreationDate = Value
			DirtyFields("CreationDate") = "CreationDate"
			AssignmentParams("@param_CreationDate") = Value
		End If
	Else
		Throw New NoCurrentGiftVoucherTypeException
	End If
End Set
End Property

''' <summary>
''' Property : CreatedbyUser
''' </summary>
''' <returns>m_CreatedbyUser</returns>
''' <remarks></remarks>
Public Property CreatedbyUser() As String
Get
	If Not (Me.IsAffected) Then
		Return m_CreatedbyUser
	Else
		Throw New NoCurrentGiftVoucherTypeException
	End If
End Get
Set (ByVal Value As String)
	If Not (Me.IsAffected) Then
		If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
		Throw New ExpressionFoundException("CreatedbyUser")
		Else
			m_CreatedbyUser = Value
			DirtyFields("CreatedbyUser") = "CreatedbyUser"
			AssignmentParams("@param_CreatedbyUser") = Value
		End If
	Else
		Throw New NoCurrentGiftVoucherTypeException
	End If
End Set
End Property

''' <summary>
''' Property : ModifiedDate
''' </summary>
''' <returns>m_ModifiedDate</returns>
''' <remarks></remarks>
Public Property ModifiedDate() As Date
Get
	If Not (Me.IsAffected) Then
		Return m_ModifiedDate
	Else
		Throw New NoCurrentGiftVoucherTypeException
	End If
End Get
Set (ByVal Value As Date)
	If Not (Me.IsAffected) Then
		If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
		Throw New ExpressionFoundException("ModifiedDate")
		Else
			m_ModifiedDate = Value
			DirtyFields("ModifiedDate") = "ModifiedDate"
			AssignmentParams("@param_ModifiedDate") = Value
		End If
	Else
		Throw New NoCurrentGiftVoucherTypeException
	End If
End Set
End Property

''' <summary>
''' Property : ModifiedbyUser
''' </summary>
''' <returns>m_ModifiedbyUser</returns>
''' <remarks></remarks>
Public Property ModifiedbyUser() As String
Get
	If Not (Me.IsAffected) Then
		Return m_ModifiedbyUser
	Else
		Throw New NoCurrentGiftVoucherTypeException
	End If
End Get
Set (ByVal Value As String)
	If Not (Me.IsAffected) Then
		If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
		Throw New ExpressionFoundException("ModifiedbyUser")
		Else
			m_ModifiedbyUser = Value
			DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
			AssignmentParams("@param_ModifiedbyUser") = Value
		End If
	Else
		Throw New NoCurrentGiftVoucherTypeException
	End If
End Set
End Property

''' <summary>
''' Property : MasterId
''' </summary>
''' <returns>m_MasterId</returns>
''' <remarks></remarks>
Public Property MasterId() As Integer
Get
	If Not (Me.IsAffected) Then
		Return m_MasterId
	Else
		Throw New NoCurrentGiftVoucherTypeException
	End If
End Get
Set (ByVal Value As Integer)
	If Not (Me.IsAffected) Then
		If ExpressionParams.ContainsKey("@param_MasterId") Then
		Throw New ExpressionFoundException("MasterId")
		Else
			m_MasterId = Value
			DirtyFields("MasterId") = "MasterId"
			AssignmentParams("@param_MasterId") = Value
		End If
	Else
		Throw New NoCurrentGiftVoucherTypeException
	End If
End Set
End Property

''' <summary>
''' Property : isActive
''' </summary>
''' <returns>m_isActive</returns>
''' <remarks></remarks>
Public Property isActive() As Boolean
Get
	If Not (Me.IsAffected) Then
		Return m_isActive
	Else
		Throw New NoCurrentGiftVoucherTypeException
	End If
End Get
Set (ByVal Value As Boolean)
	If Not (Me.IsAffected) Then
		If ExpressionParams.ContainsKey("@param_isActive") Then
		Throw New ExpressionFoundException("isActive")
		Else
			m_isActive = Value
			DirtyFields("isActive") = "isActive"
			AssignmentParams("@param_isActive") = Value
		End If
	Else
		Throw New NoCurrentGiftVoucherTypeException
	End If
End Set
End Property
#End Region


#Region "Constructors"

''' <summary>
''' Constructor to allow new items for insertion
''' </summary>
''' <param name="Connection">A valid DB Connection to be used</param>
''' <param name="Transaction">A transaction</param>
''' <remarks></remarks>
Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
	MyBase.New(Connection, Transaction)
	' This runs after the base constructor, which therefore does not yet see
	' "GiftVoucherType" set by this class.
	Me.Table = "GiftVoucherType"
End Sub

''' <summary>
''' Constructor to allow selection of items as per supplied condition
''' </summary>
''' <param name="Condition">A WHERE condition conforming to ANSI SQL</param>
''' <param name="Connection">A valid DB Connection to be used</param>
''' <param name="Transaction">A transaction</param>
''' <param name="IsLockRequired">Flag indicating if a lock is necessary for this wrapper object</param>
''' <remarks></remarks>
Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
	MyBase.New(Condition, Connection, Transaction, IsLockRequired)
	Me.Table = "GiftVoucherType"
End Sub

#End Region

#Region "Field Members"


Private m_GVTypeCode As Integer
Private m_GVTypeName As String
Private m_CreationDate As Date
Private m_CreatedbyUser As String
Private m_ModifiedDate As Date
Private m_ModifiedbyUser As String
Private m_MasterId As Integer
Private m_isActive As Boolean

#End Region

#Region "Methods"

''' <summary>
''' Column names must match those listed. A DBNull value skips the assignment, so the field
''' keeps its default or its previous value. Values are converted implicitly to the field
''' types.
''' </summary>
Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
	Try
              If Not Reader.IsDBNull(Reader.GetOrdinal("GVTypeCode")) Then m_GVTypeCode = Reader.GetValue(Reader.GetOrdinal("GVTypeCode"))
              If Not Reader.IsDBNull(Reader.GetOrdinal("GVTypeName")) Then m_GVTypeName = Reader.GetValue(Reader.GetOrdinal("GVTypeName"))
              If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
              If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then m_CreatedbyUser = Reader.GetValue(Reader.GetOrdinal("CreatedbyUser"))
              If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
              If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then m_ModifiedbyUser = Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser"))
              If Not Reader.IsDBNull(Reader.GetOrdinal("MasterId")) Then m_MasterId = Reader.GetValue(Reader.GetOrdinal("MasterId"))
              If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then m_isActive = Reader.GetValue(Reader.GetOrdinal("isActive"))
	Catch ex As IndexOutOfRangeException
		' A missing column makes GetOrdinal throw IndexOutOfRangeException. The reader is
		' closed first, and then the error is reported with the Table name.
		Reader.Close()
		Throw New ApplicationException("The Field " + ex.Message + " does not exist in table " + [Table])
	Catch ex As Exception
		' Every other error, including a failed conversion, also closes the reader before
		' it propagates.
		Reader.Close()
		Throw ex
	End Try
End Sub

''' <summary>
''' Method to set properties of the current wrapper object through a Hashtable
''' </summary>
''' <param name="PropertyTable">The Hashtable that holds the property/value combination</param>
''' <remarks></remarks>
Public Overloads Sub SetProperties(ByVal PropertyTable As Hashtable)
' Only DirtyFields and AssignmentParams are updated; the fields behind the getters are
' not. IsAffected and ExpressionParams are not consulted. A key with spaces loses them
' in both DirtyFields and the parameter name.
Dim key As String
Try
	For Each key In PropertyTable.Keys
		DirtyFields(Replace(key.ToString(), " ", "")) = "" + Replace(key.ToString(), " ", "") + ""
		' change the spaces in the field key to blank before populating. This is done because
		' the hashtable can contain property names with spaces. To avoid parsing errors these spaces
		' need to be removed.
		AssignmentParams("@param_" + Replace(key.ToString(), " ", "")) = PropertyTable.Item(key)
	Next
Catch ex As Exception
	Throw ex
End Try
End Sub


''' <summary>
'''  Method to get properties of the current wrapper object into a Hashtable
''' </summary>
''' <param name="PropertyTable">The Hashtable that receives the property/value combination</param>
''' <remarks></remarks>
Public Overloads Sub GetProperties(ByRef PropertyTable As Hashtable)
Dim objectType As Type
Dim key As String
Dim propertyName As String
Dim TempTable As New Hashtable
Dim propertyInfoObj As Reflection.PropertyInfo

Try
	objectType = Me.GetType
	' The key set is copied because PropertyTable is written to inside the loop that would
	' otherwise enumerate it.
	For Each key In PropertyTable.Keys
		TempTable.Add(key, PropertyTable.Item(key))
	Next
	For Each key In TempTable.Keys
		propertyName = key
		' The lookup uses the name without spaces and is case-sensitive. The value read
		' goes back under the caller's original key.
		propertyInfoObj = objectType.GetProperty(Replace(propertyName, " ", ""))
		If Not (propertyInfoObj Is Nothing) Then
			PropertyTable.Item(propertyName) = propertyInfoObj.GetValue(Me, Nothing)
		Else
			' The first unknown name aborts the loop and leaves PropertyTable partly
			' filled.
			Throw New PropertyNotFoundException("Property Not Found : " + Replace(propertyName, " ", "") + " in type GiftVoucherType", Replace(propertyName, " ", ""), "GiftVoucherType")
		End If
	Next
Catch ex As Exception
	Throw ex
End Try

End Sub

#End Region

End Class
