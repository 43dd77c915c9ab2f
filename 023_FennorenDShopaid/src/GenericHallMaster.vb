' Holds one row of the "HallMaster" table as eight typed fields on top of GenericWrapper, and
' turns property writes into pending column assignments. Rows arrive through
' SetFieldValuesToFieldMembers, which fills the private fields from a data reader without marking
' anything changed. Each setter records its column in DirtyFields and its value in
' AssignmentParams under an "@param_" key, for the base class to use later. SetProperties and
' GetProperties do the same by column name from a Hashtable, the latter through reflection on the
' public properties. Every property accessor works only while IsAffected is False.
Imports System.Data
Imports Fennoren

<Serializable()> _
Public MustInherit Class GenericHallMaster
	Inherits GenericWrapper

	''' <summary>
	''' Table is assigned only after MyBase.New returns, so anything the base constructor does runs
	''' before Table holds "HallMaster".
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Table = "HallMaster"
	End Sub

	''' <summary>
	''' Condition, Transaction and IsLockRequired are passed unchanged to the matching base
	''' overload; this class only fixes the table name.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Table = "HallMaster"
	End Sub

	''' <summary>
	''' Filled from the HallCode column; it keeps its previous value, 0 on a fresh instance, when
	''' that column is DBNull.
	''' </summary>
	Private m_HallCode As Integer

	Private m_HallName As String

	Private m_DeliveryType As Integer

	Private m_CreationDate As DateTime

	Private m_ModifiedDate As DateTime

	Private m_CreatedbyUser As String

	Private m_ModifiedbyUser As String

	Private m_isActive As Boolean

	Public Property HallCode() As Integer
		Get
			' Every getter in this class follows this pattern: the field comes back only while
			' IsAffected is False, otherwise NoCurrentHallMasterException is thrown, so no field
			' can be read in that state.
			If Not IsAffected Then
				Return m_HallCode
			Else
				Throw New NoCurrentHallMasterException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				' Every setter follows this pattern: if ExpressionParams already has the same
				' "@param_" key, the write is refused with ExpressionFoundException, so this
				' setter never adds a plain value for a column that already has an entry there.
				If ExpressionParams.ContainsKey("@param_HallCode") Then
					Throw New ExpressionFoundException("HallCode")
				End If
				m_HallCode = Value
				' The column name goes into DirtyFields and the value into AssignmentParams under
				' "@param_" plus the name; setting the same column twice just overwrites both
				' entries.
				DirtyFields("HallCode") = "HallCode"
				AssignmentParams("@param_HallCode") = Value
			Else
				Throw New NoCurrentHallMasterException
			End If
		End Set
	End Property

	Public Property HallName() As String
		Get
			If Not IsAffected Then
				Return m_HallName
			Else
				Throw New NoCurrentHallMasterException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_HallName") Then
					Throw New ExpressionFoundException("HallName")
				End If
				m_HallName = Value
				DirtyFields("HallName") = "HallName"
				AssignmentParams("@param_HallName") = Value
			Else
				Throw New NoCurrentHallMasterException
			End If
		End Set
	End Property

	Public Property DeliveryType() As Integer
		Get
			If Not IsAffected Then
				Return m_DeliveryType
			Else
				Throw New NoCurrentHallMasterException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_DeliveryType") Then
					Throw New ExpressionFoundException("DeliveryType")
				End If
				m_DeliveryType = Value
				DirtyFields("DeliveryType") = "DeliveryType"
				AssignmentParams("@param_DeliveryType") = Value
			Else
				Throw New NoCurrentHallMasterException
			End If
		End Set
	End Property

	Public Property CreationDate() As DateTime
		Get
			If Not IsAffected Then
				Return m_CreationDate
			Else
				Throw New NoCurrentHallMasterException
			End If
		End Get
		Set(ByVal Value As DateTime)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_CreationDate") Then
					Throw New ExpressionFoundException("CreationDate")
				End If
				m_CreationDate = Value
				DirtyFields("CreationDate") = "CreationDate"
				AssignmentParams("@param_CreationDate") = Value
			Else
				Throw New NoCurrentHallMasterException
			End If
		End Set
	End Property

	Public Property ModifiedDate() As DateTime
		Get
			If Not IsAffected Then
				Return m_ModifiedDate
			Else
				Throw New NoCurrentHallMasterException
			End If
		End Get
		Set(ByVal Value As DateTime)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
					Throw New ExpressionFoundException("ModifiedDate")
				End If
				m_ModifiedDate = Value
				DirtyFields("ModifiedDate") = "ModifiedDate"
				AssignmentParams("@param_ModifiedDate") = Value
			Else
				Throw New NoCurrentHallMasterException
			End If
		End Set
	End Property

	Public Property CreatedbyUser() As String
		Get
			If Not IsAffected Then
				Return m_CreatedbyUser
			Else
				Throw New NoCurrentHallMasterException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
					Throw New ExpressionFoundException("CreatedbyUser")
				End If
				m_CreatedbyUser = Value
				DirtyFields("CreatedbyUser") = "CreatedbyUser"
				AssignmentParams("@param_CreatedbyUser") = Value
			Else
				Throw New NoCurrentHallMasterException
			End If
		End Set
	End Property

	Public Property ModifiedbyUser() As String
		Get
			If Not IsAffected Then
				Return m_ModifiedbyUser
			Else
				Throw New NoCurrentHallMasterException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
					Throw New ExpressionFoundException("ModifiedbyUser")
				End If
				m_ModifiedbyUser = Value
				DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
				AssignmentParams("@param_ModifiedbyUser") = Value
			Else
				Throw New NoCurrentHallMasterException
			End If
		End Set
	End Property

	Public Property isActive() As Boolean
		Get
			If Not IsAffected Then
				Return m_isActive
			Else
				Throw New NoCurrentHallMasterException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_isActive") Then
					Throw New ExpressionFoundException("isActive")
				End If
				m_isActive = Value
				DirtyFields("isActive") = "isActive"
				AssignmentParams("@param_isActive") = Value
			Else
				Throw New NoCurrentHallMasterException
			End If
		End Set
	End Property

	''' <summary>
	''' Copies the reader's current row into the backing fields by column name without touching
	''' DirtyFields or AssignmentParams, so loaded values are not queued as changes. The reader must
	''' already be positioned on a row.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			' A column absent from the result set makes GetOrdinal raise IndexOutOfRangeException,
			' which the first handler below turns into a message naming Table.
			If Not Reader.IsDBNull(Reader.GetOrdinal("HallCode")) Then
				m_HallCode = CType(Reader.GetValue(Reader.GetOrdinal("HallCode")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("HallName")) Then
				m_HallName = CType(Reader.GetValue(Reader.GetOrdinal("HallName")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("DeliveryType")) Then
				m_DeliveryType = CType(Reader.GetValue(Reader.GetOrdinal("DeliveryType")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
				m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), DateTime)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
				m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), DateTime)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
				m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
				m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then
				m_isActive = CType(Reader.GetValue(Reader.GetOrdinal("isActive")), Boolean)
			End If
		Catch ex As IndexOutOfRangeException
			Reader.Close()
			Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Me.Table)
		Catch ex As Exception
			Reader.Close()
			Throw ex
		End Try
	End Sub

	Public Sub SetProperties(ByVal PropertyTable As Hashtable)
		Try
			Dim lKey As String
			For Each lKey In PropertyTable.Keys
				DirtyFields(Replace(lKey.ToString, Chr(32), "")) = "" & Replace(lKey.ToString, Chr(32), "") & ""
				AssignmentParams("@param_" & CType(Replace(lKey.ToString, Chr(32), ""), String)) = PropertyTable(lKey)
			Next
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	''' <summary>
	''' Fills in the values of a caller's Hashtable whose keys name properties, matched after
	''' removing spaces as in SetProperties; the original keys, spaces included, are kept and the
	''' table is updated in place.
	''' </summary>
	Public Sub GetProperties(ByRef PropertyTable As Hashtable)
		Try
			' Keys are copied first because assigning into PropertyTable while enumerating its own
			' Keys would invalidate the enumerator.
			Dim ht As New Hashtable
			Dim lKey As String
			For Each lKey In PropertyTable.Keys
				ht.Add(lKey, PropertyTable(lKey))
			Next

			' Me.GetType() gives the runtime subclass, so its added properties can be read too; a
			' getter that throws, as when IsAffected is True, surfaces wrapped in a
			' TargetInvocationException.
			Dim pType As Type = Me.GetType()
			Dim pInfo As Reflection.PropertyInfo

			For Each lKey In ht.Keys
				pInfo = pType.GetProperty(Replace(lKey, Chr(32), ""))
				If Not pInfo Is Nothing Then
					PropertyTable(lKey) = pInfo.GetValue(Me, Nothing)
				Else
					Throw New PropertyNotFoundException("Property Not Found : " & Replace(lKey, Chr(32), "") & " in type HallMaster", Replace(lKey, Chr(32), ""), "HallMaster")
				End If
			Next
		Catch ex As Exception
			Throw ex
		End Try
	End Sub
End Class
