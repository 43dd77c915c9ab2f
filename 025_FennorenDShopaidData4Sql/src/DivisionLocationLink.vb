Imports System.Data.SqlClient
Imports Fennoren

<Serializable()> Public Class DivisionLocationLink
	Inherits GenericDivisionLocationLink

#Region " Constructors"

	''' <summary>
	''' Makes an object with no row loaded; later actions use a SqlCommand on SQL Server.
	''' </summary>
	Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		MyBase.ActionCommand = New SqlCommand()
		MyBase.ConnectionType = DBConnectionType.MSSQL
	End Sub

	''' <summary>
	''' Loads the single row matching Condition as part of construction. Because of this, the
	''' connection must already be open and usable when this constructor is called.
	''' </summary>
	Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		MyBase.ActionCommand = New SqlCommand()
		MyBase.ConnectionType = DBConnectionType.MSSQL

		Try
			' The override ignores its reader argument and queries on its own, so Nothing is
			' passed.
			Me.SetFieldValuesToFieldMembers(Nothing)
		Catch ex As DivisionLocationLinkNotFoundException
			Throw ex
		Catch ex As DivisionLocationLinkOverflowException
			Throw ex
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

#End Region

	Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Dim DivisionLocationLinkCommand As SqlCommand
		Dim CommandText As String
		Dim DivisionLocationLinkReader As SqlDataReader

		Try
			' The UPDLOCK hint takes an update lock on the row read and holds it until the
			' transaction ends. For example, Condition "DivisionId = 1 AND LocationId = 2" gives
			' SELECT * FROM <Table> WITH (UPDLOCK) WHERE DivisionId = 1 AND LocationId = 2.
			If MyBase.IsLockRequired = True Then
				CommandText = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
			Else
				CommandText = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
			End If

			DivisionLocationLinkCommand = New SqlCommand(CommandText, CType(MyBase.Connection, SqlConnection))
			' Connects the query to the caller's transaction. SqlCommand refuses to run on a
			' connection with an open transaction unless this is set.
			DivisionLocationLinkCommand.Transaction = CType(MyBase.Transaction, SqlTransaction)
			DivisionLocationLinkReader = DivisionLocationLinkCommand.ExecuteReader()

			If DivisionLocationLinkReader.HasRows = True Then
				DivisionLocationLinkReader.Read()
				MyBase.SetFieldValuesToFieldMembers(DivisionLocationLinkReader)

				' A second row means the link condition matched more than one record. The
				' exception follows after the first row has already been loaded.
				If DivisionLocationLinkReader.Read = True Then
					DivisionLocationLinkReader.Close()
					DivisionLocationLinkCommand.Dispose()
					Throw New DivisionLocationLinkOverflowException(MyBase.Condition)
				Else
					DivisionLocationLinkReader.Close()
					DivisionLocationLinkCommand.Dispose()
				End If
			Else
				DivisionLocationLinkReader.Close()
				DivisionLocationLinkCommand.Dispose()
				' The result set was empty, so nothing was mapped and the condition is reported.
				Throw New DivisionLocationLinkNotFoundException(MyBase.Condition)
			End If
		Catch ex As DivisionLocationLinkNotFoundException
			Throw ex
		Catch ex As DivisionLocationLinkOverflowException
			Throw ex
		Catch ex As Exception
			Throw ex
		Finally
			' Guarded cleanup for every path, including exceptions thrown before the explicit
			' Close calls.
			If DivisionLocationLinkReader IsNot Nothing AndAlso DivisionLocationLinkReader.IsClosed = False Then DivisionLocationLinkReader.Close()
			If DivisionLocationLinkCommand IsNot Nothing Then DivisionLocationLinkCommand.Dispose()
		End Try
	End Sub

End Class
