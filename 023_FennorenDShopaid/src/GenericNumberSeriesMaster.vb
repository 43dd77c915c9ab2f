' Maps one row of the NumberSeriesMaster table to typed members and queues changed columns for the
' base GenericWrapper class. Each setter stores the value in the private member, adds the column
' name to DirtyFields and puts the value in AssignmentParams under "@param_" plus the column name.
' It refuses any column whose parameter ExpressionParams already holds.
' SetFieldValuesToFieldMembers fills the members from the current row of an open IDataReader
' without recording them as changes. All getters and setters throw
' NoCurrentNumberSeriesMasterException while IsAffected is True.
Imports System.Data
<Serializable()> _
	Public MustInherit Class GenericNumberSeriesMaster : Inherits Fennoren.GenericWrapper
	''' <summary>
	''' Table is set to "NumberSeriesMaster" only once the base constructor has returned.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Table = "NumberSeriesMaster"
	End Sub
	''' <summary>
	''' Condition and IsLockRequired are passed through unchanged, and the base constructor decides
	''' what they select or lock.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Table = "NumberSeriesMaster"
	End Sub
	''' <summary>
	''' Holds 0 until set or loaded. A NULL SeriesID column leaves it unchanged.
	''' </summary>
	Private m_SeriesID As Integer
	Public Property SeriesID() As Integer
		Get
			' The IsAffected test guards every getter and setter here, so the whole object is
			' unreadable and unwritable while it is True.
			If IsAffected = False Then
				Return m_SeriesID
			Else
				Throw New NoCurrentNumberSeriesMasterException
			End If
		End Get
		Set(ByVal Value As Integer)
			If IsAffected = False Then
				' The check runs before the member changes, so a refused set leaves SeriesID,
				' DirtyFields and AssignmentParams untouched.
				If ExpressionParams.ContainsKey("@param_SeriesID") = True Then
					Throw New Fennoren.ExpressionFoundException("SeriesID")
				End If
				m_SeriesID = Value
				DirtyFields.Item("SeriesID") = "SeriesID"
				AssignmentParams.Item("@param_SeriesID") = Value
			Else
				Throw New NoCurrentNumberSeriesMasterException
			End If
		End Set
	End Property
	Private m_TransID As Integer
	Public Property TransID() As Integer
		Get
			If IsAffected = False Then
				Return m_TransID
			Else
				Throw New NoCurrentNumberSeriesMasterException
			End If
		End Get
		Set(ByVal Value As Integer)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_TransID") = True Then
					Throw New Fennoren.ExpressionFoundException("TransID")
				End If
				m_TransID = Value
				DirtyFields.Item("TransID") = "TransID"
				AssignmentParams.Item("@param_TransID") = Value
			Else
				Throw New NoCurrentNumberSeriesMasterException
			End If
		End Set
	End Property
	''' <summary>
	''' TransDescription and Description map to two separate columns. Each is loaded and queued on
	''' its own.
	''' </summary>
	Private m_TransDescription As String
	Public Property TransDescription() As String
		Get
			If IsAffected = False Then
				Return m_TransDescription
			Else
				Throw New NoCurrentNumberSeriesMasterException
			End If
		End Get
		Set(ByVal Value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_TransDescription") = True Then
					Throw New Fennoren.ExpressionFoundException("TransDescription")
				End If
				m_TransDescription = Value
				DirtyFields.Item("TransDescription") = "TransDescription"
				AssignmentParams.Item("@param_TransDescription") = Value
			Else
				Throw New NoCurrentNumberSeriesMasterException
			End If
		End Set
	End Property
	Private m_SeriesName As String
	Public Property SeriesName() As String
		Get
			If IsAffected = False Then
				Return m_SeriesName
			Else
				Throw New NoCurrentNumberSeriesMasterException
			End If
		End Get
		Set(ByVal Value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_SeriesName") = True Then
					Throw New Fennoren.ExpressionFoundException("SeriesName")
				End If
				m_SeriesName = Value
				DirtyFields.Item("SeriesName") = "SeriesName"
				AssignmentParams.Item("@param_SeriesName") = Value
			Else
				Throw New NoCurrentNumberSeriesMasterException
			End If
		End Set
	End Property
	Private m_Description As String
	Public Property Description() As String
		Get
			If IsAffected = False Then
				Return m_Description
			Else
				Throw New NoCurrentNumberSeriesMasterException
			End If
		End Get
		Set(ByVal Value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Description") = True Then
					Throw New Fennoren.ExpressionFoundException("Description")
				End If
				m_Description = Value
				DirtyFields.Item("Description") = "Description"
				AssignmentParams.Item("@param_Description") = Value
			Else
				Throw New NoCurrentNumberSeriesMasterException
			End If
		End Set
	End Property
	Private m_isActive As Boolean
	Public Property isActive() As Boolean
		Get
			If IsAffected = False Then
				Return m_isActive
			Else
				Throw New NoCurrentNumberSeriesMasterException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_isActive") = True Then
					Throw New Fennoren.ExpressionFoundException("isActive")
				End If
				m_isActive = Value
				DirtyFields.Item("isActive") = "isActive"
				AssignmentParams.Item("@param_isActive") = Value
			Else
				Throw New NoCurrentNumberSeriesMasterException
			End If
		End Set
	End Property
	''' <summary>
	''' Copies the reader's current row into the members without touching DirtyFields or
	''' AssignmentParams. A NULL column is skipped and its member keeps its earlier value: 0,
	''' Nothing or False on a fresh object.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			' GetOrdinal throws IndexOutOfRangeException when the reader lacks the column, and the
			' first handler reports it as a missing field of Table.
			If Reader.IsDBNull(Reader.GetOrdinal("SeriesID")) = False Then
				m_SeriesID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesID")), Integer)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("TransID")) = False Then
				m_TransID = CType(Reader.GetValue(Reader.GetOrdinal("TransID")), Integer)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("TransDescription")) = False Then
				m_TransDescription = CType(Reader.GetValue(Reader.GetOrdinal("TransDescription")), String)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) = False Then
				m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("Description")) = False Then
				m_Description = CType(Reader.GetValue(Reader.GetOrdinal("Description")), String)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("isActive")) = False Then
				' CType to Boolean accepts a bit column and also numbers, where any non-zero value
				' gives True. An unconvertible value raises InvalidCastException into the general
				' handler.
				m_isActive = CType(Reader.GetValue(Reader.GetOrdinal("isActive")), Boolean)
			End If
		Catch Ex As IndexOutOfRangeException
			' The reader is closed on both failure paths, so the caller cannot read further from
			' it after this method throws.
			Reader.Close()
			Throw New ApplicationException("The Field " & Ex.Message & " does not exist in table " & Table)
		Catch E As Exception
			Reader.Close()
			Throw E
		End Try
	End Sub
End Class
