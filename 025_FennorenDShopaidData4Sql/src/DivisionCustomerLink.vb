Imports System.Data.SqlClient
Imports Fennoren

<Serializable()> Public Class DivisionCustomerLink
	Inherits GenericDivisionCustomerLink

#Region " Constructors"

	''' <summary>
	''' Creates an empty object that talks to SQL Server and has no row loaded. Fields are filled
	''' later, for example by the base class before an insert.
	''' </summary>
	Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		MyBase.ActionCommand = New SqlCommand()
		MyBase.ConnectionType = DBConnectionType.MSSQL
	End Sub

	''' <summary>
	''' Immediately queries the row for Condition. After it returns, the object mirrors exactly one
	''' database row. IsLockRequired is passed on so the query can lock that row inside the given
	''' transaction.
	''' </summary>
	Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		MyBase.ActionCommand = New SqlCommand()
		MyBase.ConnectionType = DBConnectionType.MSSQL

		Try
			' The query and reader are made inside the override, so the parameter is left as
			' Nothing.
			Me.SetFieldValuesToFieldMembers(Nothing)
		Catch ex As DivisionCustomerLinkNotFoundException
			Throw ex
		Catch ex As DivisionCustomerLinkOverflowException
			Throw ex
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

#End Region

	Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Dim DivisionCustomerLinkCommand As SqlCommand
		Dim CommandText As String
		Dim DivisionCustomerLinkReader As SqlDataReader

		Try
			' Locking matters only inside a transaction. UPDLOCK keeps other writers from changing
			' the row before this transaction commits or rolls back.
			If MyBase.IsLockRequired = True Then
				CommandText = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
			Else
				CommandText = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
			End If

			DivisionCustomerLinkCommand = New SqlCommand(CommandText, CType(MyBase.Connection, SqlConnection))
			' A Nothing transaction casts to Nothing, so the command then runs without one.
			DivisionCustomerLinkCommand.Transaction = CType(MyBase.Transaction, SqlTransaction)
			DivisionCustomerLinkReader = DivisionCustomerLinkCommand.ExecuteReader()

			If DivisionCustomerLinkReader.HasRows = True Then
				DivisionCustomerLinkReader.Read()
				MyBase.SetFieldValuesToFieldMembers(DivisionCustomerLinkReader)

				' Reading a second time checks uniqueness. If it succeeds, the overflow exception
				' is thrown even though the fields were set from the first row.
				If DivisionCustomerLinkReader.Read = True Then
					DivisionCustomerLinkReader.Close()
					DivisionCustomerLinkCommand.Dispose()
					Throw New DivisionCustomerLinkOverflowException(MyBase.Condition)
				Else
					DivisionCustomerLinkReader.Close()
					DivisionCustomerLinkCommand.Dispose()
				End If
			Else
				DivisionCustomerLinkReader.Close()
				DivisionCustomerLinkCommand.Dispose()
				' When the result set is empty, the base mapping is never called.
				Throw New DivisionCustomerLinkNotFoundException(MyBase.Condition)
			End If
		Catch ex As DivisionCustomerLinkNotFoundException
			Throw ex
		Catch ex As DivisionCustomerLinkOverflowException
			Throw ex
		Catch ex As Exception
			Throw ex
		Finally
			' Guarded cleanup that also runs when an exception left the reader open.
			If DivisionCustomerLinkReader IsNot Nothing AndAlso DivisionCustomerLinkReader.IsClosed = False Then DivisionCustomerLinkReader.Close()
			If DivisionCustomerLinkCommand IsNot Nothing Then DivisionCustomerLinkCommand.Dispose()
		End Try
	End Sub

End Class
