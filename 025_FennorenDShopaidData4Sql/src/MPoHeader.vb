Imports System.Data
Imports Fennoren
Imports System.Data.SqlClient
''' <summary>
''' Supplies the SQL Server form of the MPoHeader record: the constructors set an SqlCommand and the
''' MSSQL connection type on the generic base. The condition constructor loads the one matching row,
''' raising the not-found or overflow exception for zero or several rows. The shared GetLastNumber
''' reads the highest PONumber in MPOHeader under an update lock within the caller's transaction.
''' </summary>
<Serializable()> _
Public Class MPoHeader
Inherits GenericMPoHeader


	Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Me.ActionCommand = New SqlClient.SqlCommand
		Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
	End Sub


	''' <summary>
	''' Condition is the literal text after WHERE in the load query; IsLockRequired chooses the
	''' UPDLOCK form.
	''' </summary>
	Public Sub New(Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Me.ActionCommand = New SqlClient.SqlCommand
		Me.ConnectionType = Fennoren.DBConnectionType.MSSQL

		Try

			Me.SetFieldValuesToFieldMembers(Nothing)

		Catch x As Fennoren.DShopaid.MPoHeaderNotFoundException
			Throw x
		Catch ow As Fennoren.DShopaid.MPoHeaderOverflowException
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
			If Me.IsLockRequired Then
				CommandText = "SELECT * FROM " + Me.Table + " WITH (UPDLOCK) WHERE " + Me.Condition
			Else
				CommandText = "SELECT * FROM " + Me.Table + " WHERE " + Me.Condition
			End If
			sqlCom = New SqlClient.SqlCommand(CommandText, Me.Connection)
			sqlCom.Transaction = Me.Transaction
			sqlR = sqlCom.ExecuteReader
			' Zero rows lead to the not-found exception; otherwise the base reads the first row
			' and a second row triggers the overflow exception.
			If sqlR.HasRows Then
				sqlR.Read()
				MyBase.SetFieldValuesToFieldMembers(sqlR)
				If sqlR.Read() Then
					sqlR.Close()
					sqlCom.Dispose()
					Throw New Fennoren.DShopaid.MPoHeaderOverflowException(Me.Condition)
				End If
				sqlR.Close()
				sqlCom.Dispose()
			Else
				sqlR.Close()
				sqlCom.Dispose()
				Throw New Fennoren.DShopaid.MPoHeaderNotFoundException(Me.Condition)
			End If

		Catch x As Fennoren.DShopaid.MPoHeaderNotFoundException
			Throw x
		Catch ow As Fennoren.DShopaid.MPoHeaderOverflowException
			Throw ow
		Catch ex As Exception
			Throw ex
		Finally
			' Closes the reader and disposes the command however the method exits, skipping a
			' reader that is already closed.
			If Not sqlR Is Nothing AndAlso Not sqlR.IsClosed Then
				sqlR.Close()
			End If
			If Not sqlCom Is Nothing Then
				sqlCom.Dispose()
			End If
		End Try


	End Sub

	''' <summary>
	''' Returns the current maximum PONumber, or 0 when MPOHeader is empty or all values are NULL.
	''' </summary>
	Public Shared Function GetLastNumber(ByVal TempCon As IDbConnection, ByVal TempTrans As IDbTransaction) As Long
		Dim Result As Long
		Dim Cmd As SqlClient.SqlCommand
		Dim LastNumber As Integer

		Try
			Cmd = New SqlClient.SqlCommand
			With Cmd
				.Connection = TempCon
				.Transaction = TempTrans
				' UPDLOCK within TempTrans keeps the scanned rows update-locked until the
				' transaction ends, so another caller taking the same lock waits rather than
				' reading the same maximum.
				.CommandText = "Select isnull(Max(PONumber),0) from MPOHeader with (updlock)"
				.CommandType = CommandType.Text
				.CommandTimeout = 0
			End With

			' The scalar goes through an Integer before widening to Long, so a maximum beyond the
			' Integer range raises an overflow; for example, a maximum of 1045 returns 1045.
			LastNumber = Cmd.ExecuteScalar()
			Result = LastNumber
		Catch ex As Exception
			Throw ex
		Finally
			If Not Cmd Is Nothing Then
				Cmd.Dispose()
			End If
		End Try

		Return Result
	End Function

End Class
