Imports Fennoren
Imports System.Data.SqlClient
Namespace Data4Sql
<Serializable()> Public Class AreaSalesmanLink
	Inherits Fennoren.DShopaid.GenericAreaSalesmanLink
	Public Sub New(ByVal Connection As IDbConnection, _
		Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)

		ActionCommand = New SqlCommand
		ConnectionType = DBConnectionType.SqlServer
	End Sub

	Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
	 Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

		MyBase.New(Condition, Connection, Transaction, IsLockRequired)

		ActionCommand = New SqlCommand
		ConnectionType = DBConnectionType.SqlServer

		Try
			SetFieldValuesToFieldMembers(Nothing)
		Catch ex As AreaSalesmanLinkNotFoundException
			Throw ex
		Catch ex As AreaSalesmanLinkOverflowException
			Throw ex
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		'===================================
		'   Retrieves a record from database table and
		'   sets values of the retrieved record to fields
		'   and properties that models the record.
		'===================================
		Try
			Dim Sql As String = "SELECT * FROM " & Me.Table & " WHERE " & Condition
			Dim SqlCmd As New SqlCommand(Sql, CType(Connection, SqlConnection))
			SqlCmd.Transaction = CType(Transaction, SqlTransaction)
			Dim DataReader As SqlDataReader

			DataReader = SqlCmd.ExecuteReader

			If DataReader.HasRows = True Then

				'Pseudo-read for Data Overflow checking.
				'In case that the given primary constraint does not guarantee
				'that only one record is produced in the Retrieve db command, this
				'pseudo-read will warn the calling object by throwing  an instance
				'of AreaSalesmanLinkOverflowException.

				DataReader.Read()
				Try
					MyBase.SetFieldValuesToFieldMembers(CType(DataReader, IDataReader))
				Catch
					DataReader.Close()
					SqlCmd.Dispose()
					Throw
				End Try
				If DataReader.Read = True Then
					DataReader.Close()
					SqlCmd.Dispose()
					Throw New AreaSalesmanLinkOverflowException(Condition)
				End If
			Else
				DataReader.Close()
				SqlCmd.Dispose()
				Throw New AreaSalesmanLinkNotFoundException(Condition)
			End If
			DataReader.Close()
			SqlCmd.Dispose()

		Catch ex As AreaSalesmanLinkNotFoundException
			Throw ex
		Catch ex As AreaSalesmanLinkOverflowException
			Throw ex
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

End Class
End Namespace
