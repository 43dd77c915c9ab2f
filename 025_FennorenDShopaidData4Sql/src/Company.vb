Imports System.Data.SqlClient
Imports System.Data.SqlTypes

<Serializable()> Public Class Company
	Inherits GenericCompany

	''' <summary>
	''' Provides a constructor to create a new row in the table Company.
	''' </summary>
	''' <param name="Connection">DBConnection object.</param>
	''' <param name="Transaction">DBTransaction object. Optional.</param>
	Public Sub New( _
		ByVal Connection As System.Data.IDbConnection, _
		Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)

		MyBase.New(Connection, Transaction)

		MyBase.ActionCommand = New SqlCommand
		MyBase.ConnectionType = DBConnectionType.MSSQL

	End Sub

	''' <summary>
	''' Provides a constructor to retreive data from the table Company, 
	''' using the specified Condiiton.
	''' </summary>
	''' <param name="Connection">DBConnection object.</param>
	''' <param name="Transaction">DBTransaction object. Optional.</param>
	''' <param name="Condiiton">SQL condition string.</param>
	''' <param name="IsLockRequired">Whether ot not an update lock be applied while reading the record.</param>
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
		Catch exp As CompanyNotFoundException
			Throw exp
		Catch exp As CompanyOverflowException
			Throw exp
		Catch exp As Exception

			Throw exp
		End Try

	End Sub
	''' <summary>
	''' Copies the values into the field members from the result 
	''' returned by the SQL query.
	''' </summary>
	''' <param name="Reader"> </param>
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
					Throw New CompanyOverflowException(MyBase.Condition)
				End If
			Else
				dr.Close()
				cmd.Dispose()
				Throw New CompanyNotFoundException(MyBase.Condition)
			End If
			dr.Close()
			cmd.Dispose()

		Catch exp As CompanyNotFoundException
			Throw exp
		Catch exp As CompanyOverflowException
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

End Class
