Imports System.Data.SqlClient
Imports Fennoren

<Serializable()> Public Class DiscountMaster
	Inherits GenericDiscountMaster

#Region " Constructors"

	''' <summary>
	''' Gives an unloaded object whose later actions go through a SqlCommand against SQL Server.
	''' </summary>
	Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		MyBase.ActionCommand = New SqlCommand()
		MyBase.ConnectionType = DBConnectionType.MSSQL
	End Sub

	''' <summary>
	''' Reads the matching row at once. The ActionCommand and ConnectionType are set before the
	''' load, so they are in place even though the load may throw.
	''' </summary>
	Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		MyBase.ActionCommand = New SqlCommand()
		MyBase.ConnectionType = DBConnectionType.MSSQL

		Try
			' The override builds its own reader, so no reader is handed in.
			Me.SetFieldValuesToFieldMembers(Nothing)
		Catch ex As DiscountMasterNotFoundException
			Throw ex
		Catch ex As DiscountMasterOverflowException
			Throw ex
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

#End Region

	Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Dim DiscountMasterCommand As SqlCommand
		Dim CommandText As String
		Dim DiscountMasterReader As SqlDataReader

		Try
			' With IsLockRequired the hint sits between the table name and WHERE. For example,
			' Condition "Code = 'A'" gives SELECT * FROM <Table> WITH (UPDLOCK) WHERE Code = 'A',
			' and without locking the hint is left out.
			CommandText = "SELECT * FROM " & MyBase.Table & If(IsLockRequired, " WITH (UPDLOCK)", "") & " WHERE " & MyBase.Condition

			' The connection must be a SqlConnection, or the cast throws InvalidCastException
			' before any query runs.
			DiscountMasterCommand = New SqlCommand(CommandText, CType(MyBase.Connection, SqlConnection))
			DiscountMasterCommand.Transaction = CType(MyBase.Transaction, SqlTransaction)
			DiscountMasterReader = DiscountMasterCommand.ExecuteReader()

			If DiscountMasterReader.HasRows = True Then
				' Read moves onto the first row, which the base method then copies into the field
				' members.
				DiscountMasterReader.Read()
				MyBase.SetFieldValuesToFieldMembers(DiscountMasterReader)

				' Reading again tells one match apart from many. Exactly one row succeeds, and two
				' or more throw after the first row has been loaded.
				If DiscountMasterReader.Read = True Then
					DiscountMasterReader.Close()
					DiscountMasterCommand.Dispose()
					Throw New DiscountMasterOverflowException(MyBase.Condition)
				Else
					DiscountMasterReader.Close()
					DiscountMasterCommand.Dispose()
				End If
			Else
				DiscountMasterReader.Close()
				DiscountMasterCommand.Dispose()
				' Raised when no row matches, with the failing condition carried in the exception.
				Throw New DiscountMasterNotFoundException(MyBase.Condition)
			End If
		Catch ex As DiscountMasterNotFoundException
			Throw ex
		Catch ex As DiscountMasterOverflowException
			Throw ex
		Catch ex As Exception
			Throw ex
		Finally
			' Cleans up on every exit path. Close and Dispose are guarded, so the earlier explicit
			' calls do no harm here.
			If DiscountMasterReader IsNot Nothing AndAlso DiscountMasterReader.IsClosed = False Then DiscountMasterReader.Close()
			If DiscountMasterCommand IsNot Nothing Then DiscountMasterCommand.Dispose()
		End Try
	End Sub

End Class
