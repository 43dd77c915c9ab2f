Imports System.Data.SqlClient
Imports System.Data.SqlTypes

<Serializable()> Public Class Colour
	Inherits GenericColour

	''' <summary>
	''' Provides a constructor to create a new row in the table Colour.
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
	''' Provides a constructor to retreive data from the table Colour, 
	''' using the specified Condiiton.
	''' </summary>
	''' <param name="Connection">DBConnection object.</param>
	''' <param name="Transaction">DBTransaction object. Optional.</param>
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
		Catch exp As ColourNotFoundException
			Throw exp
		Catch exp As ColourOverflowException
			Throw exp
		Catch exp As Exception
			Throw exp
		End Try

	End Sub
	''' <summary>
	''' Copies the values into the field members from the result returned 
	''' by the SQL query.
	''' </summary>
	''' <param name="Reader"> </param>
	Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)

		Try

			Dim cmd As SqlCommand
			Dim strCollectStatement As String

			strCollectStatement = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
			cmd = New SqlCommand(strCollectStatement, MyBase.Connection)
			cmd.Transaction = MyBase.Transaction

			Dim dr As SqlDataReader = cmd.ExecuteReader

			If dr.HasRows Then
				dr.Read()
				Try
					MyBase.SetFieldValuesToFieldMembers(dr)
				Catch
					dr.Close()
					cmd.Dispose()
					Throw
				End Try
				If dr.Read Then
					dr.Close()
					cmd.Dispose()
					''''''''''''''''''' Throw The Overflow Exception ''''''''''''''''''''''
					Throw New ColourOverflowException(MyBase.Condition)
				End If
			Else
				dr.Close()
				cmd.Dispose()
				''''''''''''''''''' Throw The NotFound Exception ''''''''''''''''''''''
				Throw New ColourNotFoundException(MyBase.Condition)
			End If
			dr.Close()
			cmd.Dispose()
		Catch exp As ColourNotFoundException
			Throw exp
		Catch exp As ColourOverflowException
			Throw exp
		Catch exp As Exception
			Throw exp
		End Try

	End Sub

End Class
