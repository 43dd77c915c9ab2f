Imports System.Data
Imports Fennoren
Imports System.Data.SqlClient
''' <summary>
''' Binds the MPendingSupplierDCDetail record from its generic base to SQL Server by installing an
''' SqlCommand as ActionCommand and marking the connection type as MSSQL. The condition constructor
''' loads the record at once through the overridden SetFieldValuesToFieldMembers. That method runs
''' its own SELECT over the base's Table and Condition, and passes the reader, positioned on the
''' first row, to the base method to fill the fields. Exactly one matching row is required; zero or
''' several rows raise the record's not-found or overflow exception.
''' </summary>
<Serializable()> _
Public Class MPendingSupplierDCDetail
Inherits GenericMPendingSupplierDCDetail


	Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Me.ActionCommand = New SqlClient.SqlCommand
		Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
	End Sub


	''' <summary>
	''' Condition is pasted verbatim after WHERE, so it must be a complete SQL predicate;
	''' IsLockRequired makes the read take an update lock.
	''' </summary>
	Public Sub New(Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Me.ActionCommand = New SqlClient.SqlCommand
		Me.ConnectionType = Fennoren.DBConnectionType.MSSQL

		Try

			' Nothing is passed because the override ignores its Reader argument and opens its own
			' reader.
			Me.SetFieldValuesToFieldMembers(Nothing)

		Catch x As Fennoren.DShopaid.MPendingSupplierDCDetailNotFoundException
			Throw x
		Catch ow As Fennoren.DShopaid.MPendingSupplierDCDetailOverflowException
			Throw ow
		Catch ex As Exception
			Throw ex
		End Try

	End Sub


	Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

		Dim sqlCom As SqlClient.SqlCommand
		Dim CommandText As String
		Dim sqlR As SqlClient.SqlDataReader

		Try
			' Inside a transaction, UPDLOCK keeps the matched rows update-locked until that
			' transaction ends, so other locking readers wait.
			If Me.IsLockRequired Then
				CommandText = "SELECT * FROM " + Me.Table + " WITH (UPDLOCK) WHERE " + Me.Condition
			Else
				CommandText = "SELECT * FROM " + Me.Table + " WHERE " + Me.Condition
			End If
			sqlCom = New SqlClient.SqlCommand(CommandText, Me.Connection)
			sqlCom.Transaction = Me.Transaction
			sqlR = sqlCom.ExecuteReader
			If sqlR.HasRows Then
				sqlR.Read()
				MyBase.SetFieldValuesToFieldMembers(sqlR)
				' A second successful Read means the condition matched more than one row; the
				' fields already hold the first row's values when the overflow exception is
				' raised.
				If sqlR.Read() Then
					sqlR.Close()
					sqlCom.Dispose()
					Throw New Fennoren.DShopaid.MPendingSupplierDCDetailOverflowException(Me.Condition)
				End If
				sqlR.Close()
				sqlCom.Dispose()
			Else
				sqlR.Close()
				sqlCom.Dispose()
				Throw New Fennoren.DShopaid.MPendingSupplierDCDetailNotFoundException(Me.Condition)
			End If

		Catch x As Fennoren.DShopaid.MPendingSupplierDCDetailNotFoundException
			Throw x
		Catch ow As Fennoren.DShopaid.MPendingSupplierDCDetailOverflowException
			Throw ow
		Catch ex As Exception
			Throw ex
		Finally
			' Runs on every exit path; the IsClosed check skips a reader that a branch above has
			' already closed.
			If Not sqlR Is Nothing AndAlso Not sqlR.IsClosed Then
				sqlR.Close()
			End If
			If Not sqlCom Is Nothing Then
				sqlCom.Dispose()
			End If
		End Try


	End Sub


End Class
