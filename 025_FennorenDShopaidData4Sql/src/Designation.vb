Imports System.Data.SqlClient
Imports Fennoren

<Serializable()> Public Class Designation
	Inherits GenericDesignation

#Region " Constructors"

	''' <summary>
	''' Builds an empty object without reading the database; only the SqlCommand for later actions
	''' and the SQL Server connection type are set.
	''' </summary>
	Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		MyBase.ActionCommand = New SqlCommand()
		MyBase.ConnectionType = DBConnectionType.MSSQL
	End Sub

	''' <summary>
	''' Loads the one row matching Condition while the object is being built, so a constructed
	''' object already holds that row's values. A missing row or a duplicate row makes the
	''' constructor throw instead.
	''' </summary>
	Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		MyBase.ActionCommand = New SqlCommand()
		MyBase.ConnectionType = DBConnectionType.MSSQL

		Try
			' Nothing is passed because the override below runs its own query and does not use its
			' reader argument.
			Me.SetFieldValuesToFieldMembers(Nothing)
		Catch ex As DesignationNotFoundException
			Throw ex
		Catch ex As DesignationOverflowException
			Throw ex
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

#End Region

	Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Dim DesignationCommand As SqlCommand
		Dim CommandText As String
		Dim DesignationReader As SqlDataReader

		Try
			' The UPDLOCK hint holds update locks on the row that was read until the transaction
			' ends. For example, Condition "Id = 5" gives SELECT * FROM <Table> WITH (UPDLOCK)
			' WHERE Id = 5.
			If MyBase.IsLockRequired = True Then
				CommandText = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
			Else
				CommandText = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
			End If

			DesignationCommand = New SqlCommand(CommandText, CType(MyBase.Connection, SqlConnection))
			' Needed when the connection has an open transaction, because SqlCommand will not
			' execute on such a connection without it.
			DesignationCommand.Transaction = CType(MyBase.Transaction, SqlTransaction)
			DesignationReader = DesignationCommand.ExecuteReader()

			If DesignationReader.HasRows = True Then
				DesignationReader.Read()
				MyBase.SetFieldValuesToFieldMembers(DesignationReader)

				' A second row means Condition is not unique. The fields already hold the first
				' row's values when the exception is thrown.
				If DesignationReader.Read = True Then
					DesignationReader.Close()
					DesignationCommand.Dispose()
					Throw New DesignationOverflowException(MyBase.Condition)
				Else
					DesignationReader.Close()
					DesignationCommand.Dispose()
				End If
			Else
				DesignationReader.Close()
				DesignationCommand.Dispose()
				Throw New DesignationNotFoundException(MyBase.Condition)
			End If
		Catch ex As DesignationNotFoundException
			Throw ex
		Catch ex As DesignationOverflowException
			Throw ex
		Catch ex As Exception
			Throw ex
		Finally
			' Also runs after a failure in ExecuteReader or in the base mapping, so the reader
			' does not stay open on the connection.
			If DesignationReader IsNot Nothing AndAlso DesignationReader.IsClosed = False Then DesignationReader.Close()
			If DesignationCommand IsNot Nothing Then DesignationCommand.Dispose()
		End Try
	End Sub

End Class
