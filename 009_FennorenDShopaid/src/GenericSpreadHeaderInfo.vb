' Maps one row of the SpreadHeaderInfo table onto six string properties of an abstract class built
' on GenericWrapper. Each setter stores the value in a private field and also records the change
' in the inherited DirtyFields and AssignmentParams collections. Those entries are keyed by the
' column name and by "@param_" plus that name. SetFieldValuesToFieldMembers fills the private
' fields straight from a data reader without going through the setters, so a loaded row adds
' nothing to those collections. Every property read or write throws
' NoCurrentSpreadHeaderInfoException while the inherited IsAffected flag is set.
Imports Fennoren
Imports System
Imports System.Data
Imports System.Data.SqlClient

<System.Serializable()> Public MustInherit Class GenericSpreadHeaderInfo
Inherits Fennoren.GenericWrapper

#Region "Field Member && Property Declarations"

	Private m_ModuleName As String
	Public Property ModuleName() As String
		Get
			If Not IsAffected Then
				ModuleName = m_ModuleName
			Else
				Throw New NoCurrentSpreadHeaderInfoException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ModuleName") Then Throw New ExpressionFoundException("ModuleName")
				m_ModuleName = Value
				DirtyFields.Item("ModuleName") = "ModuleName"
				AssignmentParams.Item("@param_ModuleName") = Value
			Else
				Throw New NoCurrentSpreadHeaderInfoException
			End If
		End Set
	End Property

	Private m_SpreadName As String
	Public Property SpreadName() As String
		Get
			If Not IsAffected Then
				SpreadName = m_SpreadName
			Else
				Throw New NoCurrentSpreadHeaderInfoException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_SpreadName") Then Throw New ExpressionFoundException("SpreadName")
				m_SpreadName = Value
				DirtyFields.Item("SpreadName") = "SpreadName"
				AssignmentParams.Item("@param_SpreadName") = Value
			Else
				Throw New NoCurrentSpreadHeaderInfoException
			End If
		End Set
	End Property

	Private m_ColumnIndexes As String
	Public Property ColumnIndexes() As String
		Get
			If Not IsAffected Then
				ColumnIndexes = m_ColumnIndexes
			Else
				Throw New NoCurrentSpreadHeaderInfoException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ColumnIndexes") Then Throw New ExpressionFoundException("ColumnIndexes")
				m_ColumnIndexes = Value
				DirtyFields.Item("ColumnIndexes") = "ColumnIndexes"
				AssignmentParams.Item("@param_ColumnIndexes") = Value
			Else
				Throw New NoCurrentSpreadHeaderInfoException
			End If
		End Set
	End Property

	Private m_ColumnWidth As String
	Public Property ColumnWidth() As String
		Get
			If Not IsAffected Then
				ColumnWidth = m_ColumnWidth
			Else
				Throw New NoCurrentSpreadHeaderInfoException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ColumnWidth") Then Throw New ExpressionFoundException("ColumnWidth")
				m_ColumnWidth = Value
				DirtyFields.Item("ColumnWidth") = "ColumnWidth"
				AssignmentParams.Item("@param_ColumnWidth") = Value
			Else
				Throw New NoCurrentSpreadHeaderInfoException
			End If
		End Set
	End Property

	Private m_LockedColumn As String
	Public Property LockedColumn() As String
		Get
			If Not IsAffected Then
				LockedColumn = m_LockedColumn
			Else
				Throw New NoCurrentSpreadHeaderInfoException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_LockedColumn") Then Throw New ExpressionFoundException("LockedColumn")
				m_LockedColumn = Value
				DirtyFields.Item("LockedColumn") = "LockedColumn"
				AssignmentParams.Item("@param_LockedColumn") = Value
			Else
				Throw New NoCurrentSpreadHeaderInfoException
			End If
		End Set
	End Property

	Private m_VisibleColumn As String
	Public Property VisibleColumn() As String
		Get
			If Not IsAffected Then
				VisibleColumn = m_VisibleColumn
			Else
				Throw New NoCurrentSpreadHeaderInfoException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_VisibleColumn") Then Throw New ExpressionFoundException("VisibleColumn")
				m_VisibleColumn = Value
				DirtyFields.Item("VisibleColumn") = "VisibleColumn"
				AssignmentParams.Item("@param_VisibleColumn") = Value
			Else
				Throw New NoCurrentSpreadHeaderInfoException
			End If
		End Set
	End Property

#End Region

#Region "Constructors"
	''' <summary>
	''' Table is assigned only after the base constructor has returned, and both overloads name the
	''' same table. The Condition overload also passes the filter string, the transaction and the
	''' lock flag through unchanged to the base.
	''' </summary>
	Protected Sub New(Connection As IDbConnection, Optional Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Table = "SpreadHeaderInfo"
	End Sub

	Protected Sub New(Condition As String, Connection As IDbConnection, Optional Transaction As IDbTransaction = Nothing, Optional IsLockRequired As Boolean =False)
		MyBase.New(Condition, Connection, Transaction,IsLockRequired)
		Table = "SpreadHeaderInfo"
	End Sub


#End Region

#Region "Methods & Functions"

	''' <summary>
	''' Each column is looked up by name, so a reader lacking any of the six columns makes
	''' GetOrdinal throw, leaving the fields read before it already assigned. A NULL column leaves
	''' its field untouched rather than clearing it. On a fresh object that field stays Nothing, but
	''' on a reused object the previous row's value survives. Because the fields are written
	''' directly, nothing is added to DirtyFields or AssignmentParams.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(Reader As IDataReader)
		Try
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModuleName")) Then m_ModuleName = CType(Reader.GetValue(Reader.GetOrdinal("ModuleName")),String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("SpreadName")) Then m_SpreadName = CType(Reader.GetValue(Reader.GetOrdinal("SpreadName")),String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("ColumnIndexes")) Then m_ColumnIndexes = CType(Reader.GetValue(Reader.GetOrdinal("ColumnIndexes")),String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("ColumnWidth")) Then m_ColumnWidth = CType(Reader.GetValue(Reader.GetOrdinal("ColumnWidth")),String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("LockedColumn")) Then m_LockedColumn = CType(Reader.GetValue(Reader.GetOrdinal("LockedColumn")),String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("VisibleColumn")) Then m_VisibleColumn = CType(Reader.GetValue(Reader.GetOrdinal("VisibleColumn")),String)
		Catch e As Exception
			Throw e
		End Try
	End Sub


#End Region

End Class
