Imports System.Data.SqlClient
Imports Fennoren

<Serializable()> Public Class DivisionGroup
	Inherits GenericDivisionGroup

#Region " Constructors"

	''' <summary>
	''' Sets up an empty SQL Server backed object. No query is issued.
	''' </summary>
	Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		MyBase.ActionCommand = New SqlCommand()
		MyBase.ConnectionType = DBConnectionType.MSSQL
	End Sub

	''' <summary>
	''' Fetches and loads the unique row for Condition. The constructor fails if zero rows or more
	''' than one row match.
	''' </summary>
	Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		MyBase.ActionCommand = New SqlCommand()
		MyBase.ConnectionType = DBConnectionType.MSSQL

		Try
			' Passing Nothing is enough because the override issues its own SELECT.
			Me.SetFieldValuesToFieldMembers(Nothing)
		Catch ex As DivisionGroupNotFoundException
			Throw ex
		Catch ex As DivisionGroupOverflowException
			Throw ex
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

#End Region

	Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Dim DivisionGroupCommand As SqlCommand
		Dim CommandText As String
		Dim DivisionGroupReader As SqlDataReader

		Try
			' For example, with locking requested, Condition "GroupId = 3" yields SELECT * FROM
			' <Table> WITH (UPDLOCK) WHERE GroupId = 3, which keeps the row reserved for update in
			' the current transaction.
			If MyBase.IsLockRequired = True Then
				CommandText = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
			Else
				CommandText = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
			End If

			DivisionGroupCommand = New SqlCommand(CommandText, CType(MyBase.Connection, SqlConnection))
			' Binding the command to the caller's transaction lets it read that transaction's
			' uncommitted changes.
			DivisionGroupCommand.Transaction = CType(MyBase.Transaction, SqlTransaction)
			DivisionGroupReader = DivisionGroupCommand.ExecuteReader()

			If DivisionGroupReader.HasRows = True Then
				DivisionGroupReader.Read()
				' Copies the current row into the field members through the base class mapping.
				MyBase.SetFieldValuesToFieldMembers(DivisionGroupReader)

				' More than one matching row is reported as overflow rather than silently keeping
				' the first.
				If DivisionGroupReader.Read = True Then
					DivisionGroupReader.Close()
					DivisionGroupCommand.Dispose()
					Throw New DivisionGroupOverflowException(MyBase.Condition)
				Else
					DivisionGroupReader.Close()
					DivisionGroupCommand.Dispose()
				End If
			Else
				DivisionGroupReader.Close()
				DivisionGroupCommand.Dispose()
				' No matching row; Condition goes into the exception for the caller.
				Throw New DivisionGroupNotFoundException(MyBase.Condition)
			End If
		Catch ex As DivisionGroupNotFoundException
			Throw ex
		Catch ex As DivisionGroupOverflowException
			Throw ex
		Catch ex As Exception
			Throw ex
		Finally
			' Closes the reader and disposes the command on any path, including a failed query.
			If DivisionGroupReader IsNot Nothing AndAlso DivisionGroupReader.IsClosed = False Then DivisionGroupReader.Close()
			If DivisionGroupCommand IsNot Nothing Then DivisionGroupCommand.Dispose()
		End Try
	End Sub

End Class
