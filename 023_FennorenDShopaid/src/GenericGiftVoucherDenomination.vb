Imports System
Imports System.Data.SqlClient
Imports System.Collections

Imports Fennoren


''' <summary>
''' Base for the GiftVoucherDenomination row wrapper; derived classes supply the concrete
''' type. Each property is backed by a private field that is filled from the row. Every
''' property set also records the column name in DirtyFields and the value in
''' AssignmentParams, so a later update includes only the columns that were assigned.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericGiftVoucherDenomination

	Inherits GenericWrapper

#Region "Public Property Declarations"


''' <summary>
''' Property : GVDenominationCode
''' </summary>
''' <returns>m_GVDenominationCode</returns>
''' <remarks></remarks>
Public Property GVDenominationCode() As Integer
Get
	' While IsAffected is true, no property of this class can be read or written. Every
	' getter and setter below throws NoCurrentGiftVoucherDenominationException instead.
	If Not (Me.IsAffected) Then
		Return m_GVDenominationCode
	Else
		Throw New NoCurrentGiftVoucherDenominationException
	End If
End Get
Set (ByVal Value As Integer)
	If Not (Me.IsAffected) Then
		' A column that ExpressionParams has already bound to an expression cannot also
		' take a plain value. In that case the setter throws ExpressionFoundException and
		' leaves the field, DirtyFields and AssignmentParams unchanged.
		If ExpressionParams.ContainsKey("@param_GVDenominationCode") Then
		Throw New ExpressionFoundException("GVDenominationCode")
		Else
			m_GVDenominationCode = Value
			' The key and the value are both the column name. The parameter key is
			' "@param_" plus the same name, which is the pattern SetProperties also
			' builds.
			DirtyFields("GVDenominationCode") = "GVDenominationCode"
			AssignmentParams("@param_GVDenominationCode") = Value
		End If
	Else
		Throw New NoCurrentGiftVoucherDenominationException
	End If
End Set
End Property

''' <summary>
''' Property : GVDenominationName
''' </summary>
''' <returns>m_GVDenominationName</returns>
''' <remarks></remarks>
Public Property GVDenominationName() As String
Get
	If Not (Me.IsAffected) Then
		Return m_GVDenominationName
	Else
		Throw New NoCurrentGiftVoucherDenominationException
	End If
End Get
Set (ByVal Value As String)
	If Not (Me.IsAffected) Then
		If ExpressionParams.ContainsKey("@param_GVDenominationName") Then
		Throw New ExpressionFoundException("GVDenominationName")
		Else
			m_GVDenominationName = Value
			DirtyFields("GVDenominationName") = "GVDenominationName"
			AssignmentParams("@param_GVDenominationName") = Value
		End If
	Else
		Throw New NoCurrentGiftVoucherDenominationException
	End If
End Set
End Property

''' <summary>
''' Property : GVTypeCode
''' </summary>
''' <returns>m_GVTypeCode</returns>
''' <remarks></remarks>
Public Property GVTypeCode() As Integer
Get
	If Not (Me.IsAffected) Then
		Return m_GVTypeCode
	Else
		Throw New NoCurrentGiftVoucherDenominationException
	End If
End Get
Set (ByVal Value As Integer)
	If Not (Me.IsAffected) Then
		If ExpressionParams.ContainsKey("@param_GVTypeCode") Then
		Throw New ExpressionFoundException("GVTypeCode")
		Else
			m_GVTypeCode = Value
			DirtyFields("GVTypeCode") = "GVTypeCode"
			AssignmentParams("@param_GVTypeCode") = Value
		End If
	Else
		Throw New NoCurrentGiftVoucherDenominationException
	End If
End Set
End Property

''' <summary>
''' Property : GVValue
''' </summary>
''' <returns>m_GVValue</returns>
''' <remarks></remarks>
Public Property GVValue() As Double
Get
	If Not (Me.IsAffected) Then
		Return m_GVValue
	Else
		Throw New NoCurrentGiftVoucherDenominationException
	End If
End Get
Set (ByVal Value As Double)
	If Not (Me.IsAffected) Then
		If ExpressionParams.ContainsKey("@param_GVValue") Then
		Throw New ExpressionFoundException("GVValue")
		Else
			m_GVValue = Value
			DirtyFields("GVValue") = "GVValue"
			AssignmentParams("@param_GVValue") = Value
		End If
	Else
		Throw New NoCurrentGiftVoucherDenominationException
	End If
End Set
End Property

''' <summary>
''' Property : ReferenceProductCode
''' </summary>
''' <returns>m_ReferenceProductCode</returns>
''' <remarks></remarks>
Public Property ReferenceProductCode() As Integer
Get
	If Not (Me.IsAffected) Then
		Return m_ReferenceProductCode
	Else
		Throw New NoCurrentGiftVoucherDenominationException
	End If
End Get
Set (ByVal Value As Integer)
	If Not (Me.IsAffected) Then
		If ExpressionParams.ContainsKey("@param_ReferenceProductCode") Then
		Throw New ExpressionFoundException("ReferenceProductCode")
		Else
			m_ReferenceProductCode = Value
			DirtyFields("ReferenceProductCode") = "ReferenceProductCode"
			AssignmentParams("@param_ReferenceProductCode") = Value
		End If
	Else
		Throw New NoCurrentGiftVoucherDenominationException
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
		Throw New NoCurrentGiftVoucherDenominationException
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
		Throw New NoCurrentGiftVoucherDenominationException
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
		Throw New NoCurrentGiftVoucherDenominationException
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
		Throw New NoCurrentGiftVoucherDenominationException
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
		Throw New NoCurrentGiftVoucherDenominationException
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
		Throw New NoCurrentGiftVoucherDenominationException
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
		Throw New NoCurrentGiftVoucherDenominationException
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
		Throw New NoCurrentGiftVoucherDenominationException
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
		Throw New NoCurrentGiftVoucherDenominationException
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
		Throw New NoCurrentGiftVoucherDenominationException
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
		Throw New NoCurrentGiftVoucherDenominationException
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
		Throw New NoCurrentGiftVoucherDenominationException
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
	' Table is assigned only after MyBase.New has returned, so this name is not yet set by
	' this class while the base constructor runs.
	Me.Table = "GiftVoucherDenomination"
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
	Me.Table = "GiftVoucherDenomination"
End Sub

#End Region

#Region "Field Members"


Private m_GVDenominationCode As Integer
Private m_GVDenominationName As String
Private m_GVTypeCode As Integer
Private m_GVValue As Double
Private m_ReferenceProductCode As Integer
Private m_CreationDate As Date
Private m_CreatedbyUser As String
Private m_ModifiedDate As Date
Private m_ModifiedbyUser As String
Private m_MasterId As Integer
Private m_isActive As Boolean

#End Region

#Region "Methods"

''' <summary>
''' Copies one reader row into the fields, looking up each column by the exact name shown. A
''' DBNull column leaves its field as it was: a fresh object keeps the type default (0,
''' Nothing or False), and a reused one keeps its earlier value. Each value is converted
''' implicitly to the field's type.
''' </summary>
Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
	Try
              If Not Reader.IsDBNull(Reader.GetOrdinal("GVDenominationCode")) Then m_GVDenominationCode = Reader.GetValue(Reader.GetOrdinal("GVDenominationCode"))
              If Not Reader.IsDBNull(Reader.GetOrdinal("GVDenominationName")) Then m_GVDenominationName = Reader.GetValue(Reader.GetOrdinal("GVDenominationName"))
              If Not Reader.IsDBNull(Reader.GetOrdinal("GVTypeCode")) Then m_GVTypeCode = Reader.GetValue(Reader.GetOrdinal("GVTypeCode"))
              If Not Reader.IsDBNull(Reader.GetOrdinal("GVValue")) Then m_GVValue = Reader.GetValue(Reader.GetOrdinal("GVValue"))
              If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceProductCode")) Then m_ReferenceProductCode = Reader.GetValue(Reader.GetOrdinal("ReferenceProductCode"))
              If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
              If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then m_CreatedbyUser = Reader.GetValue(Reader.GetOrdinal("CreatedbyUser"))
              If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
              If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then m_ModifiedbyUser = Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser"))
              If Not Reader.IsDBNull(Reader.GetOrdinal("MasterId")) Then m_MasterId = Reader.GetValue(Reader.GetOrdinal("MasterId"))
              If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then m_isActive = Reader.GetValue(Reader.GetOrdinal("isActive"))
	Catch ex As IndexOutOfRangeException
		' GetOrdinal throws IndexOutOfRangeException when a listed column is missing from
		' the reader. The reader is closed before the ApplicationException is raised, and
		' the message combines the exception text with the Table name.
		Reader.Close()
		Throw New ApplicationException("The Field " + ex.Message + " does not exist in table " + [Table])
	Catch ex As Exception
		' Any other failure, such as a value that cannot convert to its field's type, also
		' closes the reader before rethrowing. The caller therefore gets a closed reader
		' on every failure path.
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
' Keys are property names. Spaces are removed from both the DirtyFields key and the
' parameter key: for example, "GV Value" marks DirtyFields("GVValue") and sets
' AssignmentParams("@param_GVValue").
' Only these two tables are written, so the typed fields, and therefore the getters, keep
' their old values. Unlike the property setters, this method checks neither IsAffected nor
' ExpressionParams. An empty table changes nothing.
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
' The caller chooses which properties to read by supplying them as keys, and the incoming
' values are overwritten in place. Each value is read through its property getter, so an
' IsAffected object still throws here.
Dim objectType As Type
Dim key As String
Dim propertyName As String
Dim TempTable As New Hashtable
Dim propertyInfoObj As Reflection.PropertyInfo

Try
	objectType = Me.GetType
	' The keys are copied first because assigning into PropertyTable while enumerating its
	' own Keys would invalidate the enumerator.
	For Each key In PropertyTable.Keys
		TempTable.Add(key, PropertyTable.Item(key))
	Next
	For Each key In TempTable.Keys
		propertyName = key
		' Spaces are stripped only for the lookup; the value is stored back under the
		' original key. GetProperty matches names case-sensitively against the runtime
		' type, so properties added by a derived class are found as well.
		propertyInfoObj = objectType.GetProperty(Replace(propertyName, " ", ""))
		If Not (propertyInfoObj Is Nothing) Then
			PropertyTable.Item(propertyName) = propertyInfoObj.GetValue(Me, Nothing)
		Else
			' An unknown name stops the loop. Keys handled before it already hold their
			' new values, and the remaining keys keep the caller's values.
			Throw New PropertyNotFoundException("Property Not Found : " + Replace(propertyName, " ", "") + " in type GiftVoucherDenomination", Replace(propertyName, " ", ""), "GiftVoucherDenomination")
		End If
	Next
Catch ex As Exception
	Throw ex
End Try

End Sub

#End Region

End Class
