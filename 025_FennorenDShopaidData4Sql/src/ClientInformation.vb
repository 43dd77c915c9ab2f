Imports System.Data.SqlTypes
Imports System.Data.SqlClient

<Serializable()> Public Class ClientInformation
	Inherits GenericClientInformation

	''' <summary>
	''' Provides a constructor to create a new record in the table ClientInformation.
	''' </summary>
	''' <param name="Connection">Database connection object.</param>
	''' <param name="Transaction">Database transaction object.</param>
	Public Sub New( _
		ByVal Connection As System.Data.IDbConnection, _
		Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)

		MyBase.New(Connection, Transaction)

		MyBase.ActionCommand = New SqlCommand
		MyBase.ConnectionType = DBConnectionType.MSSQL

	End Sub

	''' <summary>
	''' Provides a constructor to retreive data from the table ClientInformation, 
	''' using the specified Condiiton.
	''' </summary>
	''' <param name="Connection">Database connection object.</param>
	''' <param name="Transaction">Database transaction object.</param>
	''' <param name="Condiiton">SQL condition string.</param>
	Public Sub New( _
		ByVal Condition As String, _
		ByVal Connection As System.Data.IDbConnection, _
		Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, _
		Optional ByVal IsLockRequired As Boolean = False)

		MyBase.New(Condition, Connection, Transaction, IsLockRequired)

		MyBase.ActionCommand = New SqlCommand
		MyBase.ConnectionType = DBConnectionType.MSSQL

		Try :
			Me.SetFieldValuesToFieldMembers(Nothing)
		Catch exp As ClientInformationNotFoundException
			Throw exp
		Catch exp As ClientInformationOverflowException
			Throw exp
		Catch exp As Exception
			Throw exp
		End Try

	End Sub
	''' <summary>
	''' 	Copies the values into the field members from the result 
	''' returned by the SQL query.
	''' </summary>
	''' <param name="Reader"></param>
	Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)

		Dim cmd As SqlCommand
		Dim strCollectStatement As String
		Dim dr As SqlDataReader

		Try

			If Me.IsLockRequired Then
				strCollectStatement = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
			Else
				strCollectStatement = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
			End If
			cmd = New SqlCommand(strCollectStatement, MyBase.Connection)
			cmd.Transaction = MyBase.Transaction

			dr = cmd.ExecuteReader
			If dr.HasRows Then
				dr.Read()
				MyBase.SetFieldValuesToFieldMembers(dr)
				If dr.Read Then
					dr.Close()
					cmd.Dispose()
					Throw New ClientInformationOverflowException(MyBase.Condition)
				End If
			Else
				dr.Close()
				cmd.Dispose()
				Throw New ClientInformationNotFoundException(MyBase.Condition)
			End If
			dr.Close()
			cmd.Dispose()

		Catch exp As ClientInformationNotFoundException
			Throw exp
		Catch exp As ClientInformationOverflowException
			Throw exp
		Catch exp As Exception
			Throw exp
		Finally
			If dr IsNot Nothing AndAlso Not dr.IsClosed Then
				dr.Close()
			End If
			If cmd IsNot Nothing Then
				cmd.Dispose()
			End If
		End Try

	End Sub

	Public Shared Function GetActiveClients(ByVal TempCon As System.Data.IDbConnection) As Integer

		Dim ActiveClients As Integer

		Dim sqlComm As SqlCommand
		Try
			Dim sqlQuery As String
			sqlQuery = "select count(*)as ActiveUsers from Master.dbo.sysprocesses"
			sqlQuery += " inner join ClientInformation"
			sqlQuery += " on ClientInformation.ConnectionId=Master.dbo.sysprocesses.spid"
			sqlQuery += " and ClientInformation.ConnectionTime=Master.dbo.sysprocesses.Login_Time"
			sqlComm = New SqlCommand
			sqlComm.CommandText = sqlQuery
			sqlComm.CommandType = CommandType.Text
			sqlComm.CommandTimeout = 0
			sqlComm.CommandText = sqlQuery
			sqlComm.Connection = TempCon
			ActiveClients = sqlComm.ExecuteScalar
			Return ActiveClients
		Catch exp As Exception
			Throw exp
		Finally
			sqlComm.Dispose()
		End Try

	End Function
End Class
