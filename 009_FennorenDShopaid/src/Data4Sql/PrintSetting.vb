Namespace Data4Sql

	<Serializable()> Public Class PrintSetting
		Inherits GenericPrintSetting

		Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
			MyBase.New(Connection, Transaction)
			ActionCommand = New SqlClient.SqlCommand
		End Sub

		''' <summary>
		''' Loads the one row matched by Condition immediately; the lock flag handed to the base is
		''' fixed at False here.
		''' </summary>
		Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
			MyBase.New(Condition, Connection, Transaction, False)
			ActionCommand = New SqlClient.SqlCommand
			Try
				' Nothing is passed because the override ignores its Reader argument and opens its
				' own reader, and its not-found and overflow exceptions reach the caller.
				Me.SetFieldValuesToFieldMembers(Nothing)
			Catch ex As PrintSettingNotFoundException
				Throw ex
	  Catch ex As PrintSettingOverflowException
			Throw ex
	  Catch ex As Exception
			Throw ex
	  End Try
	End Sub

	''' <summary>
	''' Needs exactly one row. If there is none, it raises PrintSettingNotFoundException. A second
	''' row raises PrintSettingOverflowException, but only after the base has already copied the
	''' first row into the fields.
	''' </summary>
	Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			Dim Cmd As SqlClient.SqlCommand
			' Condition is appended verbatim, so it must be a full SQL predicate such as SettingNo
			' = 4.
			Dim Sql As String = "SELECT * FROM " & Table & " WHERE " & Condition
			Cmd = CType(New SqlClient.SqlCommand(Sql, Connection), SqlClient.SqlCommand)
			Cmd.Transaction = CType(Transaction, SqlClient.SqlTransaction)
			Dim RdGeneric As SqlClient.SqlDataReader
			RdGeneric = CType(Cmd.ExecuteReader, SqlClient.SqlDataReader)
			If RdGeneric.HasRows Then
				RdGeneric.Read()
				MyBase.SetFieldValuesToFieldMembers(RdGeneric)
				' The base copy used the current row, so a further successful Read means Condition
				' matched more than one row.
				If RdGeneric.Read Then
					RdGeneric.Close()
					Cmd.Dispose()
					Throw New PrintSettingOverflowException(Me.Condition)
				End If
				RdGeneric.Close()
				Cmd.Dispose()
			Else
				RdGeneric.Close()
				Cmd.Dispose()
				Throw New PrintSettingNotFoundException(Me.Condition)
			End If
		Catch ex As PrintSettingNotFoundException
			Throw ex
	  Catch ex As PrintSettingOverflowException
		Throw ex
	  Catch ex As Exception
		Throw ex
	  End Try
	End Sub

	''' <summary>
	''' Returns the rows that dsp_GetPrintSettings yields for ModuleName. The procedure decides the
	''' columns, and a timeout of 0 means no limit.
	''' </summary>
	Public Shared Function GetSettingNames(ByVal ModuleName As String, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing) As DataTable
		Try
			Dim GetSettingsCmd As New SqlClient.SqlCommand
			With GetSettingsCmd
				.Connection = CType(TempCon, SqlClient.SqlConnection)
				.Transaction = CType(TempTrans, SqlClient.SqlTransaction)
				.CommandText = "dsp_GetPrintSettings"
				.CommandType = CommandType.StoredProcedure
				.CommandTimeout = 0
				.Parameters.Add(New SqlClient.SqlParameter("@ModuleName", ModuleName))
			End With

			Dim SettingNames As DataTable
			SettingNames = New DataTable
			Dim da As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(GetSettingsCmd)
			da.Fill(SettingNames)
			Return SettingNames
		Catch ex As Exception
			Throw ex
		End Try
	End Function

	Public Shared Function GetLastSettingNo(ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing) As Integer
		Try
			Dim GetLastSetting As New SqlClient.SqlCommand
			With GetLastSetting
				.Connection = CType(TempCon, SqlClient.SqlConnection)
				.Transaction = CType(TempTrans, SqlClient.SqlTransaction)
				.CommandText = "Select Max(SettingNo) from PrintSettings"
				.CommandType = CommandType.Text
				.CommandTimeout = 0
			End With

			Dim LastSettingNo As Integer
			Dim getLastSettingRdr As SqlClient.SqlDataReader
			getLastSettingRdr = GetLastSetting.ExecuteReader
			' MAX over an empty table returns one NULL row, so LastSettingNo keeps its default of
			' 0; rows with SettingNo 1, 3 and 7 give 7.
			If getLastSettingRdr.Read Then
				If Not IsDBNull(getLastSettingRdr(0)) Then
					LastSettingNo = CInt(getLastSettingRdr(0))
				End If
			End If
			getLastSettingRdr.Close()
			Return LastSettingNo
		Catch ex As Exception
			Throw ex
		End Try
	End Function
	End Class

End Namespace
