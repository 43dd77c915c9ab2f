' Maps one AreaSalesmanLink row to two integer codes, AreaCode and SalesmanCode, using the same
' guarded-property scheme as the other wrappers: setters record the change in DirtyFields and
' AssignmentParams, and both accessors throw NoCurrentAreaSalesmanLinkException while IsAffected
' is True.
Imports System.Data.SqlClient
<System.Serializable()> _
Partial Public MustInherit Class GenericAreaSalesmanLink
	Inherits GenericWrapper

#Region "Class Member Declarations"
	Private m_AreaCode As Integer
	Private m_SalesmanCode As Integer
#End Region

#Region "Properties"
	Public Property AreaCode() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_AreaCode
			Else
				Throw New NoCurrentAreaSalesmanLinkException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				' Checked first, so an AreaCode already bound in ExpressionParams throws
				' ExpressionFoundException before any state changes.
				If Me.ExpressionParams.ContainsKey("@param_AreaCode") Then
					Throw New ExpressionFoundException("AreaCode")
				End If
				m_AreaCode = Value
				DirtyFields("AreaCode") = "AreaCode"
				AssignmentParams("@param_AreaCode") = Value
			Else
				Throw New NoCurrentAreaSalesmanLinkException
			End If
		End Set
	End Property
	Public Property SalesmanCode() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_SalesmanCode
			Else
				Throw New NoCurrentAreaSalesmanLinkException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_SalesmanCode") Then
					Throw New ExpressionFoundException("SalesmanCode")
				End If
				m_SalesmanCode = Value
				DirtyFields("SalesmanCode") = "SalesmanCode"
				AssignmentParams("@param_SalesmanCode") = Value
			Else
				Throw New NoCurrentAreaSalesmanLinkException
			End If
		End Set
	End Property

#End Region

#Region "Constructor"
	''' <summary>
	''' Table is set to "AreaSalesmanLink" only after the base constructor has run.
	''' </summary>
	Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Me.Table = "AreaSalesmanLink"
	End Sub

	Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Me.Table = "AreaSalesmanLink"
	End Sub

#End Region

#Region "Private Methods"
	''' <Summary>Sets the Field values to the respective Field Members</Summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
		' NULL columns are skipped, so a fresh object with a NULL SalesmanCode keeps 0; a missing
		' column makes GetOrdinal throw, possibly after AreaCode is already set.
		Try
			If Not Reader.IsDBNull(Reader.GetOrdinal("AreaCode")) Then Me.m_AreaCode = CType(Reader.GetValue(Reader.GetOrdinal("AreaCode")), Integer)
			If Not Reader.IsDBNull(Reader.GetOrdinal("SalesmanCode")) Then Me.m_SalesmanCode = CType(Reader.GetValue(Reader.GetOrdinal("SalesmanCode")), Integer)
		Catch Ex As Exception
			Throw Ex
		End Try
	End Sub

#End Region

End Class
