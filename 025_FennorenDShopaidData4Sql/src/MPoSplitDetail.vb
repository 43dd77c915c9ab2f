Imports System.Data
Imports Fennoren
Imports System.Data.SqlClient
''' <summary>
''' Connects the MPoSplitDetail record to SQL Server and adds a shared bulk delete for its table.
''' The constructors give the generic base an SqlCommand and the MSSQL connection type. The
''' condition constructor fetches the record at once through the overridden
''' SetFieldValuesToFieldMembers, which selects from Table using the Condition text, optionally with
''' an update lock, and lets the base fill fields from the first row. An empty result raises the
''' not-found exception and a second row raises the overflow exception. DeleteAll removes rows on
''' whatever connection and transaction the caller passes.
''' </summary>
<Serializable()> _
Public Class MPoSplitDetail
Inherits GenericMPoSplitDetail


	Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Me.ActionCommand = New SqlClient.SqlCommand
		Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
	End Sub


	''' <summary>
	''' Condition becomes the WHERE clause of the load query unchanged; IsLockRequired makes that
	''' query lock the row for update.
	''' </summary>
	Public Sub New(Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Me.ActionCommand = New SqlClient.SqlCommand
		Me.ConnectionType = Fennoren.DBConnectionType.MSSQL

		Try

			' Passing Nothing is enough, since the override opens its own reader and never uses
			' its parameter.
			Me.SetFieldValuesToFieldMembers(Nothing)

		Catch x As Fennoren.DShopaid.MPoSplitDetailNotFoundException
			Throw x
		Catch ow As Fennoren.DShopaid.MPoSplitDetailOverflowException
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
			If sqlR.HasRows Then
				sqlR.Read()
				MyBase.SetFieldValuesToFieldMembers(sqlR)
				' Any row beyond the first makes the match ambiguous, so the overflow exception is
				' thrown even though the fields were already set from the first row.
				If sqlR.Read() Then
					sqlR.Close()
					sqlCom.Dispose()
					Throw New Fennoren.DShopaid.MPoSplitDetailOverflowException(Me.Condition)
				End If
				sqlR.Close()
				sqlCom.Dispose()
			Else
				sqlR.Close()
				sqlCom.Dispose()
				Throw New Fennoren.DShopaid.MPoSplitDetailNotFoundException(Me.Condition)
			End If

		Catch x As Fennoren.DShopaid.MPoSplitDetailNotFoundException
			Throw x
		Catch ow As Fennoren.DShopaid.MPoSplitDetailOverflowException
			Throw ow
		Catch ex As Exception
			Throw ex
		Finally
			' Always releases the reader and command; a reader closed in a branch above is skipped
			' by the IsClosed test.
			If Not sqlR Is Nothing AndAlso Not sqlR.IsClosed Then
				sqlR.Close()
			End If
			If Not sqlCom Is Nothing Then
				sqlCom.Dispose()
			End If
		End Try


	End Sub

	''' <summary>
	''' Deletes from MPoSplitDetail and returns ExecuteNonQuery's count. Passing Nothing truncates
	''' the whole table, for which -1 is returned.
	''' </summary>
	Public Shared Function DeleteAll(ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing, Optional ByVal Criteria As String = Nothing) As Integer
		Dim TempCmd As SqlClient.SqlCommand
		Dim CmdStr As String
		Dim RecordsAffected As Integer

		Try
			TempCmd = New SqlClient.SqlCommand
			TempCmd.Connection = TempCon
			TempCmd.Transaction = TempTrans
			' Zero disables the command timeout, so a large delete is not cut off.
			TempCmd.CommandTimeout = 0
			TempCmd.CommandType = CommandType.Text
			If Criteria Is Nothing Then
				CmdStr = "Truncate Table MPoSplitDetail"
			Else
				' Criteria is appended as raw SQL after WHERE; an empty string yields a WHERE with
				' nothing after it, which SQL Server rejects.
				CmdStr = "delete from MPoSplitDetail where " + Criteria
			End If
			TempCmd.CommandText = CmdStr
			RecordsAffected = TempCmd.ExecuteNonQuery
		Catch ex As Exception
			Throw ex
		Finally
			If Not TempCmd Is Nothing Then
				TempCmd.Dispose()
			End If
		End Try
		Return RecordsAffected
	End Function

End Class
