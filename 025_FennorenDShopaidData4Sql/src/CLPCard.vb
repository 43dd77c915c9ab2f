Imports System.Data.SqlTypes
Imports System.Data.SqlClient

<Serializable()> Public Class CLPCard
	Inherits GenericCLPCard

	''' <summary>
	''' Provides a constructor to create a new record in the table CLPCard.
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
	''' Provides a constructor to retreive data from the table CLPCard, 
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
		Catch exp As CLPCardNotFoundException
			Throw exp
		Catch exp As CLPCardOverflowException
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

		Try

			Dim cmd As SqlCommand
			Dim strCollectStatement As String

			If MyBase.IsLockRequired Then
				strCollectStatement = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
			Else
				strCollectStatement = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
			End If
			cmd = New SqlCommand(strCollectStatement, MyBase.Connection)
			cmd.Transaction = MyBase.Transaction

			Dim dr As SqlDataReader = cmd.ExecuteReader

			If dr.HasRows Then
				dr.Read()
				MyBase.SetFieldValuesToFieldMembers(dr)
				If dr.Read Then
					dr.Close()
					cmd.Dispose()
					''''''''''''''''''' Throw The Overflow Exception ''''''''''''''''''''''
					Throw New CLPCardOverflowException(MyBase.Condition)
				End If
			Else
				dr.Close()
				cmd.Dispose()
				''''''''''''''''''' Throw The NotFound Exception ''''''''''''''''''''''
				Throw New CLPCardNotFoundException(MyBase.Condition)
			End If
			dr.Close()
			cmd.Dispose()

		Catch exp As CLPCardNotFoundException
			Throw exp
		Catch exp As CLPCardOverflowException
			Throw exp
		Catch exp As Exception
			Throw exp
		End Try

	End Sub

End Class
