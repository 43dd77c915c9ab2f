Namespace Data4Sql

	<Serializable()> Public Class ProcessedCustomerOrderInfo
		Inherits GenericProcessedCustomerOrderInfo

		Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
			MyBase.New(Connection, Transaction)
			ActionCommand = New SqlClient.SqlCommand
			ConnectionType = DBConnectionType.Shared
		End Sub

		''' <summary>
		''' Reads the single row matched by Condition during construction; IsLockRequired is passed
		''' to the base unchanged.
		''' </summary>
		Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
			MyBase.New(Condition, Connection, Transaction, IsLockRequired)
			ActionCommand = New SqlClient.SqlCommand
			ConnectionType = DBConnectionType.Shared
			Try
				' The override does not use the Reader argument, because it runs its own query.
				Me.SetFieldValuesToFieldMembers(Nothing)
			Catch ex As ProcessedCustomerOrderInfoNotFoundException
				Throw ex
		Catch ex As ProcessedCustomerOrderInfoOverflowException
			Throw ex
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	''' <summary>
	''' Runs SELECT * on Table with Condition as the verbatim WHERE text and demands exactly one
	''' row. Zero rows raise the not-found exception. More than one row raises the overflow
	''' exception, after the first row is already in the fields.
	''' </summary>
	Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			Dim Cmd As SqlClient.SqlCommand
			Dim Sql As String = "SELECT * FROM " & Table & " WHERE " & Condition
			Cmd = CType(New SqlClient.SqlCommand(Sql, Connection), SqlClient.SqlCommand)
			Cmd.Transaction = CType(Transaction, SqlClient.SqlTransaction)
			Dim RdGeneric As SqlClient.SqlDataReader
			RdGeneric = CType(Cmd.ExecuteReader, SqlClient.SqlDataReader)
			If RdGeneric.HasRows Then
				RdGeneric.Read()
				MyBase.SetFieldValuesToFieldMembers(RdGeneric)
				' A second successful Read shows Condition is not unique; the reader is closed
				' before every throw so the connection can run further commands.
				If RdGeneric.Read Then
					RdGeneric.Close()
					Cmd.Dispose()
					Throw New ProcessedCustomerOrderInfoOverflowException(Me.Condition)
				End If
				RdGeneric.Close()
				Cmd.Dispose()
			Else
				RdGeneric.Close()
				Cmd.Dispose()
				Throw New ProcessedCustomerOrderInfoNotFoundException(Me.Condition)
			End If
		Catch ex As ProcessedCustomerOrderInfoNotFoundException
			Throw ex
	  Catch ex As ProcessedCustomerOrderInfoOverflowException
		Throw ex
	  Catch ex As Exception
		Throw ex
	  End Try
	End Sub

	End Class

End Namespace
