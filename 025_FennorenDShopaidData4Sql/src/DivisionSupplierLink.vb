Imports System.Data.SqlClient
Imports Fennoren

<Serializable()> Public Class DivisionSupplierLink
	Inherits GenericDivisionSupplierLink

#Region " Constructors"

	''' <summary>
	''' Prepares an unloaded object with a SqlCommand for actions and the SQL Server connection
	''' type.
	''' </summary>
	Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		MyBase.ActionCommand = New SqlCommand()
		MyBase.ConnectionType = DBConnectionType.MSSQL
	End Sub

	''' <summary>
	''' Reads the matching row during construction, so a successfully built object reflects exactly
	''' one row. Missing or duplicate rows surface as exceptions from this constructor.
	''' </summary>
	Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		MyBase.ActionCommand = New SqlCommand()
		MyBase.ConnectionType = DBConnectionType.MSSQL

		Try
			' Nothing is passed since the override runs its own query.
			Me.SetFieldValuesToFieldMembers(Nothing)
		Catch ex As DivisionSupplierLinkNotFoundException
			Throw ex
		Catch ex As DivisionSupplierLinkOverflowException
			Throw ex
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

#End Region

	Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Dim DivisionSupplierLinkCommand As SqlCommand
		Dim CommandText As String
		Dim DivisionSupplierLinkReader As SqlDataReader

		Try
			' Choosing locking adds UPDLOCK so the row read stays reserved for update in the
			' transaction. For example, Condition "SupplierId = 7" gives SELECT * FROM <Table>
			' WITH (UPDLOCK) WHERE SupplierId = 7, and without locking the hint is dropped.
			If MyBase.IsLockRequired = True Then
				CommandText = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
			Else
				CommandText = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
			End If

			DivisionSupplierLinkCommand = New SqlCommand(CommandText, CType(MyBase.Connection, SqlConnection))
			' A Nothing transaction makes the command run outside any transaction. If the
			' connection has an open transaction, it must be passed in here.
			DivisionSupplierLinkCommand.Transaction = CType(MyBase.Transaction, SqlTransaction)
			DivisionSupplierLinkReader = DivisionSupplierLinkCommand.ExecuteReader()

			If DivisionSupplierLinkReader.HasRows = True Then
				DivisionSupplierLinkReader.Read()
				' The reader is already on the first row, which the base class maps into the field
				' members.
				MyBase.SetFieldValuesToFieldMembers(DivisionSupplierLinkReader)

				' If a second Read succeeds, the condition is not unique. Overflow is thrown with
				' the first row's values already in place.
				If DivisionSupplierLinkReader.Read = True Then
					DivisionSupplierLinkReader.Close()
					DivisionSupplierLinkCommand.Dispose()
					Throw New DivisionSupplierLinkOverflowException(MyBase.Condition)
				Else
					DivisionSupplierLinkReader.Close()
					DivisionSupplierLinkCommand.Dispose()
				End If
			Else
				DivisionSupplierLinkReader.Close()
				DivisionSupplierLinkCommand.Dispose()
				' Zero rows match; nothing is mapped and the condition is reported back.
				Throw New DivisionSupplierLinkNotFoundException(MyBase.Condition)
			End If
		Catch ex As DivisionSupplierLinkNotFoundException
			Throw ex
		Catch ex As DivisionSupplierLinkOverflowException
			Throw ex
		Catch ex As Exception
			Throw ex
		Finally
			' Runs on every exit path. The guards avoid acting on a reader or command that was
			' never created or is already closed.
			If DivisionSupplierLinkReader IsNot Nothing AndAlso DivisionSupplierLinkReader.IsClosed = False Then DivisionSupplierLinkReader.Close()
			If DivisionSupplierLinkCommand IsNot Nothing Then DivisionSupplierLinkCommand.Dispose()
		End Try
	End Sub

End Class
