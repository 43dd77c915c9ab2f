Option Strict Off
Option Explicit On 
Imports System
Imports System.Data
Imports Fennoren

<System.Serializable()> _
Public MustInherit Class GenericBatchReleasedInformation
	Inherits Fennoren.GenericWrapper

#Region "Field Declarations"

	''' <summary>
	''' Until a setter or the loader writes them, these keep their type defaults: 0 for the two
	''' codes, Nothing for the strings and Date.MinValue for ReleasedDate.
	''' </summary>
	Private m_ProductCode As Integer
	Private m_BatchCode As Integer
	Private m_ReleasedDate As Date
	Private m_ReleasedUser As String
	Private m_Status As String
	Private m_ModuleStatus As String

#End Region

#Region "Properties"

	Public Property ProductCode() As Integer
		Get
			' Once IsAffected is True, reads throw NoCurrentBatchReleasedInformationException just
			' as writes do.
			If Not Me.IsAffected Then
				Return Me.m_ProductCode
			Else
				Throw New Fennoren.DShopaid.NoCurrentBatchReleasedInformationException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				' A field bound to an expression cannot also be given a plain value. The check
				' comes first, so a refused assignment changes nothing.
				If Me.ExpressionParams.ContainsKey("@param_ProductCode") Then
					Throw New Fennoren.ExpressionFoundException("ProductCode")
				End If
				Me.m_ProductCode = Value
				' Keyed by name, so repeated assignment leaves one entry and the last value.
				Me.DirtyFields("ProductCode") = "ProductCode"
				Me.AssignmentParams("@param_ProductCode") = Value
			Else
				Throw New Fennoren.DShopaid.NoCurrentBatchReleasedInformationException
			End If
		End Set
	End Property

	Public Property BatchCode() As Integer
		Get
			If Not Me.IsAffected Then
				Return Me.m_BatchCode
			Else
				Throw New Fennoren.DShopaid.NoCurrentBatchReleasedInformationException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_BatchCode") Then
					Throw New Fennoren.ExpressionFoundException("BatchCode")
				End If
				Me.m_BatchCode = Value
				Me.DirtyFields("BatchCode") = "BatchCode"
				Me.AssignmentParams("@param_BatchCode") = Value
			Else
				Throw New Fennoren.DShopaid.NoCurrentBatchReleasedInformationException
			End If
		End Set
	End Property

	Public Property ReleasedDate() As Date
		Get
			If Not Me.IsAffected Then
				Return Me.m_ReleasedDate
			Else
				Throw New Fennoren.DShopaid.NoCurrentBatchReleasedInformationException
			End If
		End Get
		Set(ByVal Value As Date)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_ReleasedDate") Then
					Throw New Fennoren.ExpressionFoundException("ReleasedDate")
				End If
				Me.m_ReleasedDate = Value
				Me.DirtyFields("ReleasedDate") = "ReleasedDate"
				Me.AssignmentParams("@param_ReleasedDate") = Value
			Else
				Throw New Fennoren.DShopaid.NoCurrentBatchReleasedInformationException
			End If
		End Set
	End Property

	Public Property ReleasedUser() As String
		Get
			If Not Me.IsAffected Then
				Return Me.m_ReleasedUser
			Else
				Throw New Fennoren.DShopaid.NoCurrentBatchReleasedInformationException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_ReleasedUser") Then
					Throw New Fennoren.ExpressionFoundException("ReleasedUser")
				End If
				Me.m_ReleasedUser = Value
				Me.DirtyFields("ReleasedUser") = "ReleasedUser"
				Me.AssignmentParams("@param_ReleasedUser") = Value
			Else
				Throw New Fennoren.DShopaid.NoCurrentBatchReleasedInformationException
			End If
		End Set
	End Property

	Public Property Status() As String
		Get
			If Not Me.IsAffected Then
				Return Me.m_Status
			Else
				Throw New Fennoren.DShopaid.NoCurrentBatchReleasedInformationException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_Status") Then
					Throw New Fennoren.ExpressionFoundException("Status")
				End If
				Me.m_Status = Value
				Me.DirtyFields("Status") = "Status"
				Me.AssignmentParams("@param_Status") = Value
			Else
				Throw New Fennoren.DShopaid.NoCurrentBatchReleasedInformationException
			End If
		End Set
	End Property

	Public Property ModuleStatus() As String
		Get
			If Not Me.IsAffected Then
				Return Me.m_ModuleStatus
			Else
				Throw New Fennoren.DShopaid.NoCurrentBatchReleasedInformationException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_ModuleStatus") Then
					Throw New Fennoren.ExpressionFoundException("ModuleStatus")
				End If
				Me.m_ModuleStatus = Value
				Me.DirtyFields("ModuleStatus") = "ModuleStatus"
				Me.AssignmentParams("@param_ModuleStatus") = Value
			Else
				Throw New Fennoren.DShopaid.NoCurrentBatchReleasedInformationException
			End If
		End Set
	End Property

#End Region

#Region "Methods"

	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		' Table is set once the base constructor has finished. The load error message reads
		' it.
		Me.Table = "BatchReleasedInformation"
	End Sub

	''' <summary>
	''' Condition and IsLockRequired are passed to the base constructor, and this class does not use
	''' them itself.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Me.Table = "BatchReleasedInformation"
	End Sub

	''' <summary>
	''' Copies one row into the fields without marking them dirty. A DBNull column leaves its
	''' field as it was. ProductCode and BatchCode are Integer, so a column value outside
	''' Integer range throws OverflowException during the run-time conversion.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
		Try
			' Columns are read in this order and each field is assigned at once, so a failure part
			' way leaves earlier fields loaded. If ReleasedUser is missing, ProductCode, BatchCode
			' and ReleasedDate already hold the row's values while the rest keep their old ones.
			If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then Me.m_ProductCode = Reader.GetValue(Reader.GetOrdinal("ProductCode"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("BatchCode")) Then Me.m_BatchCode = Reader.GetValue(Reader.GetOrdinal("BatchCode"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("ReleasedDate")) Then Me.m_ReleasedDate = Reader.GetValue(Reader.GetOrdinal("ReleasedDate"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("ReleasedUser")) Then Me.m_ReleasedUser = Reader.GetValue(Reader.GetOrdinal("ReleasedUser"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("Status")) Then Me.m_Status = Reader.GetValue(Reader.GetOrdinal("Status"))
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModuleStatus")) Then Me.m_ModuleStatus = Reader.GetValue(Reader.GetOrdinal("ModuleStatus"))
		Catch e As IndexOutOfRangeException
			' The reader is closed before the replacement exception is built, so the caller gets
			' it back closed and cannot read further rows. The new ApplicationException embeds the
			' reader's own message text, as in "The Field <message> does not exist in table
			' BatchReleasedInformation", and does not keep the original as its inner exception.
			Reader.Close()
			Throw New System.ApplicationException("The Field " & e.Message & " does not exist in table " & Me.Table)
		Catch e As Exception
			' Any other failure also closes the reader before the exception propagates.
			Reader.Close()
			Throw e
		End Try
	End Sub

#End Region

End Class
