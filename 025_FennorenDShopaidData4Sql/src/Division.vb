Imports System.Data.SqlClient
Imports Fennoren
''' -----------------------------------------------------------------------------
''' <summary>
''' This class represents the table "Divisions"
''' </summary>
''' -----------------------------------------------------------------------------
<Serializable()> Public Class Division
	Inherits GenericDivision

#Region " Constructors"

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Initializes a new instance of the <see cref="Division" /> class.
	''' </summary>
	''' <param name="Connection">The connection for this instance.</param>
	''' <param name="Transaction">The transaction for this instance.</param>
	''' -----------------------------------------------------------------------------
	Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		MyBase.ActionCommand = New SqlCommand()
		MyBase.ConnectionType = DBConnectionType.MSSQL
	End Sub

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Initializes a new instance of the <see cref="Division" /> class.
	''' </summary>
	''' <param name="Condition">The condition for this instance.</param>
	''' <param name="Connection">The connection for this instance.</param>
	''' <param name="Transaction">The transaction for this instance.</param>
	''' <param name="IsLockRequired">The islockrequired for this instance.</param>
	''' -----------------------------------------------------------------------------
	Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		MyBase.ActionCommand = New SqlCommand()
		MyBase.ConnectionType = DBConnectionType.MSSQL

		Try
			Me.SetFieldValuesToFieldMembers(Nothing)
		Catch ex As DivisionNotFoundException
			Throw ex
		Catch ex As DivisionOverflowException
			Throw ex
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

#End Region

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Sets the field values to field members.
	''' </summary>
	''' <param name="Reader">The reader.</param>
	''' -----------------------------------------------------------------------------
	Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Dim DivisionCommand As SqlCommand
		Dim CommandText As String
		Dim DivisionReader As SqlDataReader

		Try
			If MyBase.IsLockRequired = True Then
				CommandText = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
			Else
				CommandText = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
			End If

			DivisionCommand = New SqlCommand(CommandText, CType(MyBase.Connection, SqlConnection))
			DivisionCommand.Transaction = CType(MyBase.Transaction, SqlTransaction)
			DivisionReader = DivisionCommand.ExecuteReader()

			If DivisionReader.HasRows = True Then
				DivisionReader.Read()
				MyBase.SetFieldValuesToFieldMembers(DivisionReader)

				If DivisionReader.Read = True Then
					DivisionReader.Close()
					DivisionCommand.Dispose()
					Throw New DivisionOverflowException(MyBase.Condition)
				Else
					DivisionReader.Close()
					DivisionCommand.Dispose()
				End If
			Else
				DivisionReader.Close()
				DivisionCommand.Dispose()
				Throw New DivisionNotFoundException(MyBase.Condition)
			End If
		Catch ex As DivisionNotFoundException
			Throw ex
		Catch ex As DivisionOverflowException
			Throw ex
		Catch ex As Exception
			Throw ex
		Finally
			If DivisionReader IsNot Nothing AndAlso DivisionReader.IsClosed = False Then DivisionReader.Close()
			If DivisionCommand IsNot Nothing Then DivisionCommand.Dispose()
		End Try
	End Sub
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Generates the Division transaction entries for the specified month.
	''' </summary>
	''' <param name="MonthofStatistics">The monthof statistics.</param>
	''' <param name="Tempcon">The tempcon.</param>
	''' <param name="TempTrans">The temp trans.</param>
	''' <param name="Criteria">The criteria.</param>
	''' -----------------------------------------------------------------------------
	Public Shared Sub CreateDivisionTrans(ByVal MonthofStatistics As Date, ByVal Tempcon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing, Optional ByVal Criteria As String = Nothing)
		Dim command As SqlCommand
		Dim Sqltext As String

		Try
			Sqltext = "Insert into DivisionTrans(MonthofStatistics,DivisionCode,ManufacturerCode) "
			Sqltext = Sqltext & " Select '" & Format(MonthofStatistics, "yyyyMMdd") & "',Divisions.DivisionCode,Divisions.ManufacturerCode from Divisions"

			If Criteria Is Nothing = False Then
				Sqltext = Sqltext & " where " & Criteria
			End If

			command = New SqlCommand

			With command
				.Connection = CType(Tempcon, SqlConnection)
				If TempTrans Is Nothing = False Then .Transaction = CType(TempTrans, SqlTransaction)
				.CommandText = Sqltext
				.CommandType = CommandType.Text
				.CommandTimeout = 0
			End With

			command.ExecuteNonQuery()
			command.Dispose()

		Catch ex As Exception
			Throw ex
		End Try
	End Sub
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Updates the MFR code in products.
	''' </summary>
	''' <param name="DivCode">The div code.</param>
	''' <param name="MfrCode">The MFR code.</param>
	''' <param name="TempCon">The temp con.</param>
	''' <param name="TempTrans">The temp trans.</param>
	''' -----------------------------------------------------------------------------
	Public Shared Function UpdateMfrCodeinProducts(ByVal DivCode As String, ByVal MfrCode As String, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing)
		Dim command As SqlCommand
		Dim Sqltext As String

		Try
			Sqltext = "Update Products set ManufacturerCode=@MfrCode"
			Sqltext = Sqltext & " where DivisionCode=@DivCode"

			command = New SqlCommand

			With command
				.Connection = CType(TempCon, SqlConnection)
				If TempTrans Is Nothing = False Then .Transaction = CType(TempTrans, SqlTransaction)
				.CommandText = Sqltext
				.CommandType = CommandType.Text
				.CommandTimeout = 0
				.Parameters.AddWithValue("@MfrCode", If(MfrCode, String.Empty))
				.Parameters.AddWithValue("@DivCode", If(DivCode, String.Empty))
			End With

			command.ExecuteNonQuery()
		Catch ex As Exception
			Throw ex
		Finally
			If command IsNot Nothing Then command.Dispose()
		End Try
	End Function
End Class
