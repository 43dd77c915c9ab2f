Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren
Imports Fennoren.DShopaid.Data.GenericDataObjects

#Region "H_PurchaseTrans"
''' <summary>
''' Binds the H_PurchaseTrans record object from GenericH_PurchaseTrans to SQL Server. Each
''' constructor puts a fresh SqlCommand into ActionCommand and sets ConnectionType to MSSQL. The
''' condition constructor also loads exactly one matching row straight away.
''' </summary>
<Serializable()> _
Public Class H_PurchaseTrans
	Inherits GenericH_PurchaseTrans

	''' <summary>
	''' Creates an object bound to the connection and optional transaction without running any
	''' query, so no row is loaded.
	''' </summary>
	Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		MyBase.ActionCommand = New SqlCommand
		MyBase.ConnectionType = DBConnectionType.MSSQL
	End Sub

	''' <summary>
	''' Loads the single row matching Condition during construction, so a constructed object holds
	''' that row's values. The base constructor runs first because the load reads Table, Condition,
	''' Connection, Transaction and IsLockRequired from it. Nothing is passed as the reader because
	''' the override opens its own SqlDataReader.
	''' </summary>
	Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		MyBase.ActionCommand = New SqlCommand
		MyBase.ConnectionType = DBConnectionType.MSSQL
		' The typed exceptions propagate to the caller, who can tell "no row" from "more than one
		' row" from any other database error.
		Try
			SetFieldValuesToFieldMembers(Nothing)
		Catch e As H_PurchaseTransNotFoundException
			Throw e
		Catch e As H_PurchaseTransOverflowException
			Throw e
		Catch e As Exception
			Throw e
		End Try
	End Sub

	''' <exception cref="H_PurchaseTransNotFoundException"></exception>
	''' <exception cref="H_PurchaseTransOverflowException"></exception>
	Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Dim MyItemCmd As SqlCommand = Nothing
		Dim MySQL As String
		Dim MyItemReader As SqlDataReader = Nothing
		Try
			' Worked example: with Table "T", Condition "Id = 5" and locking on, the text becomes
			' "SELECT * FROM T WITH (UPDLOCK) WHERE Id = 5". Condition is pasted in as raw SQL, so
			' it must be a complete predicate. An empty Condition leaves a dangling WHERE, and SQL
			' Server rejects the query with a SqlException.
			If MyBase.IsLockRequired Then
				' UPDLOCK makes SQL Server take update locks on the matched rows. Inside a
				' transaction these are held until it commits or rolls back, blocking other
				' UPDLOCK readers and writers of those rows.
				MySQL = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
			Else
				MySQL = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
			End If
			' CType throws InvalidCastException unless Connection is a SqlConnection and
			' Transaction is a SqlTransaction or Nothing. The connection must already be open for
			' ExecuteReader to succeed.
			MyItemCmd = New SqlCommand(MySQL, CType(MyBase.Connection, SqlConnection))
			MyItemCmd.Transaction = CType(MyBase.Transaction, SqlTransaction)
			MyItemReader = MyItemCmd.ExecuteReader
			' Row-count rule: zero rows throws NotFound, one row copies its columns into the base
			' fields, and two or more rows throw Overflow. In the overflow case the fields are
			' already filled from the first row before the exception leaves.
			If (MyItemReader.HasRows = True) Then
				MyItemReader.Read()
				MyBase.SetFieldValuesToFieldMembers(MyItemReader)
				' A second successful Read is the only duplicate check, and rows beyond the second
				' are never fetched.
				If (MyItemReader.Read = True) Then
					' Closing the reader before throwing frees the connection for the caller's
					' next command.
					MyItemReader.Close()
					MyItemCmd.Dispose()
					Throw New H_PurchaseTransOverflowException(MyBase.Condition)
				End If
				MyItemReader.Close()
				MyItemCmd.Dispose()
				Exit Sub
			Else
				MyItemReader.Close()
				MyItemCmd.Dispose()
				Throw New H_PurchaseTransNotFoundException(MyBase.Condition)
			End If
		Catch e As H_PurchaseTransNotFoundException
			Throw e
		Catch e As H_PurchaseTransOverflowException
			Throw e
		Catch e As Exception
			Throw e
		Finally
			If MyItemReader IsNot Nothing AndAlso MyItemReader.IsClosed = False Then
				MyItemReader.Close()
			End If
			If MyItemCmd IsNot Nothing Then
				MyItemCmd.Dispose()
			End If
		End Try
	End Sub

	''' <exception cref="Exception"></exception>
	Public Shared Sub DeleteAll(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, ByVal Criteria As String)
		' Deletes every H_PurchaseTrans row matching Criteria in one statement. For example,
		' Criteria "Id = 5" gives "Delete From H_PurchaseTrans where Id = 5". The table name is
		' written into the text because the method is Shared and has no instance Table to read. An
		' empty Criteria produces invalid SQL and a SqlException, not a delete of every row.
		Dim MyCmd As SqlCommand
		Try
			MyCmd = New SqlCommand
			With MyCmd
				.Connection = CType(Tempcon, SqlConnection)
				.Transaction = CType(TempTrans, SqlTransaction)
				.CommandText = "Delete From H_PurchaseTrans where " & Criteria
				.CommandType = CommandType.Text
				' A CommandTimeout of zero means no time limit, so a large delete waits until SQL
				' Server finishes or the connection fails.
				.CommandTimeout = 0
			End With
			' The affected-row count returned by ExecuteNonQuery is discarded, so callers cannot
			' learn how many rows were removed.
			MyCmd.ExecuteNonQuery()
			MyCmd.Dispose()
		Catch e As Exception
			Throw e
		End Try
	End Sub

End Class
#End Region

#Region "H_SaleInformation"
''' <summary>
''' Gives H_SaleInformation records from GenericH_Saleinformation the same SQL Server binding, with
''' their own not-found and overflow exception types and a Shared DeleteAll on the H_SaleInformation
''' table.
''' </summary>
<Serializable()> _
Public Class H_SaleInformation
	Inherits GenericH_Saleinformation

	Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		MyBase.ActionCommand = New SqlCommand
		MyBase.ConnectionType = DBConnectionType.MSSQL
	End Sub

	''' <summary>
	''' A failed load throws out of the constructor, so the caller never receives an
	''' H_SaleInformation object whose row was missing or ambiguous.
	''' </summary>
	Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		MyBase.ActionCommand = New SqlCommand
		MyBase.ConnectionType = DBConnectionType.MSSQL
		Try
			SetFieldValuesToFieldMembers(Nothing)
		Catch e As H_SaleInformationNotFoundException
			Throw e
		Catch e As H_SaleInformationOverflowException
			Throw e
		Catch e As Exception
			Throw e
		End Try
	End Sub

	''' <exception cref="H_SaleInformationNotFoundException"></exception>
	''' <exception cref="H_SaleInformationOverflowException"></exception>
	Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Dim MyItemCmd As SqlCommand = Nothing
		Dim MySQL As String
		Dim MyItemReader As SqlDataReader = Nothing
		Try
			If MyBase.IsLockRequired Then
				MySQL = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
			Else
				MySQL = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
			End If
			MyItemCmd = New SqlCommand(MySQL, CType(MyBase.Connection, SqlConnection))
			MyItemCmd.Transaction = CType(MyBase.Transaction, SqlTransaction)
			MyItemReader = MyItemCmd.ExecuteReader
			' HasRows is tested first so an empty result is reported as not found. The following
			' Read then positions the reader on the row the base method copies.
			If (MyItemReader.HasRows = True) Then
				MyItemReader.Read()
				MyBase.SetFieldValuesToFieldMembers(MyItemReader)
				If (MyItemReader.Read = True) Then
					MyItemReader.Close()
					MyItemCmd.Dispose()
					Throw New H_SaleInformationOverflowException(MyBase.Condition)
				End If
				MyItemReader.Close()
				MyItemCmd.Dispose()
				Exit Sub
			Else
				MyItemReader.Close()
				MyItemCmd.Dispose()
				Throw New H_SaleInformationNotFoundException(MyBase.Condition)
			End If
		Catch e As H_SaleInformationNotFoundException
			Throw e
		Catch e As H_SaleInformationOverflowException
			Throw e
		Catch e As Exception
			Throw e
		Finally
			If MyItemReader IsNot Nothing AndAlso MyItemReader.IsClosed = False Then
				MyItemReader.Close()
			End If
			If MyItemCmd IsNot Nothing Then
				MyItemCmd.Dispose()
			End If
		End Try
	End Sub

	''' <exception cref="Exception"></exception>
	Public Shared Sub DeleteAll(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, ByVal Criteria As String)
		Dim MyCmd As SqlCommand
		Try
			MyCmd = New SqlCommand
			With MyCmd
				.Connection = CType(Tempcon, SqlConnection)
				.Transaction = CType(TempTrans, SqlTransaction)
				' The delete runs inside TempTrans when one is given, so rolling that transaction
				' back restores the rows.
				.CommandText = "Delete From H_SaleInformation where " & Criteria
				.CommandType = CommandType.Text
				.CommandTimeout = 0
			End With
			MyCmd.ExecuteNonQuery()
			MyCmd.Dispose()
		Catch e As Exception
			Throw e
		End Try
	End Sub

End Class
#End Region

#Region "HallMaster"
''' <summary>
''' Gives HallMaster records the same SQL Server binding and one-row load, but the class has no
''' Shared DeleteAll.
''' </summary>
<Serializable()> _
Public Class HallMaster
	Inherits GenericHallMaster

	Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		MyBase.ActionCommand = New SqlCommand
		MyBase.ConnectionType = DBConnectionType.MSSQL
	End Sub

	Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		MyBase.ActionCommand = New SqlCommand
		MyBase.ConnectionType = DBConnectionType.MSSQL
		Try
			SetFieldValuesToFieldMembers(Nothing)
		Catch e As HallMasterNotFoundException
			Throw e
		Catch e As HallMasterOverflowException
			Throw e
		Catch e As Exception
			Throw e
		End Try
	End Sub

	''' <exception cref="HallMasterNotFoundException"></exception>
	''' <exception cref="HallMasterOverflowException"></exception>
	Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Dim MyItemCmd As SqlCommand = Nothing
		Dim MySQL As String
		Dim MyItemReader As SqlDataReader = Nothing
		Try
			' IsLockRequired is the flag given to the condition constructor. When it is false no
			' table hint is added, and the transaction's isolation level alone decides what locks
			' the read takes.
			If MyBase.IsLockRequired Then
				MySQL = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
			Else
				MySQL = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
			End If
			MyItemCmd = New SqlCommand(MySQL, CType(MyBase.Connection, SqlConnection))
			MyItemCmd.Transaction = CType(MyBase.Transaction, SqlTransaction)
			MyItemReader = MyItemCmd.ExecuteReader
			If (MyItemReader.HasRows = True) Then
				MyItemReader.Read()
				MyBase.SetFieldValuesToFieldMembers(MyItemReader)
				If (MyItemReader.Read = True) Then
					MyItemReader.Close()
					MyItemCmd.Dispose()
					' Both exception types are built from Condition, so the thrown object carries
					' the predicate that matched the wrong number of rows.
					Throw New HallMasterOverflowException(MyBase.Condition)
				End If
				MyItemReader.Close()
				MyItemCmd.Dispose()
				Exit Sub
			Else
				MyItemReader.Close()
				MyItemCmd.Dispose()
				Throw New HallMasterNotFoundException(MyBase.Condition)
			End If
		Catch e As HallMasterNotFoundException
			Throw e
		Catch e As HallMasterOverflowException
			Throw e
		Catch e As Exception
			Throw e
		Finally
			If MyItemReader IsNot Nothing AndAlso MyItemReader.IsClosed = False Then
				MyItemReader.Close()
			End If
			If MyItemCmd IsNot Nothing Then
				MyItemCmd.Dispose()
			End If
		End Try
	End Sub

End Class
#End Region

#Region "HouseKeepingLogFile"
''' <summary>
''' Gives HouseKeepingLogFile records the same SQL Server binding and exactly-one-row load as
''' HallMaster, with no Shared DeleteAll.
''' </summary>
<Serializable()> _
Public Class HouseKeepingLogFile
	Inherits GenericHouseKeepingLogFile

	Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		MyBase.ActionCommand = New SqlCommand
		MyBase.ConnectionType = DBConnectionType.MSSQL
	End Sub

	Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		MyBase.ActionCommand = New SqlCommand
		MyBase.ConnectionType = DBConnectionType.MSSQL
		Try
			SetFieldValuesToFieldMembers(Nothing)
		Catch e As HouseKeepingLogFileNotFoundException
			Throw e
		Catch e As HouseKeepingLogFileOverflowException
			Throw e
		Catch e As Exception
			Throw e
		End Try
	End Sub

	''' <exception cref="HouseKeepingLogFileNotFoundException"></exception>
	''' <exception cref="HouseKeepingLogFileOverflowException"></exception>
	Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Dim MyItemCmd As SqlCommand = Nothing
		Dim MySQL As String
		Dim MyItemReader As SqlDataReader = Nothing
		Try
			If MyBase.IsLockRequired Then
				MySQL = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
			Else
				MySQL = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
			End If
			MyItemCmd = New SqlCommand(MySQL, CType(MyBase.Connection, SqlConnection))
			MyItemCmd.Transaction = CType(MyBase.Transaction, SqlTransaction)
			MyItemReader = MyItemCmd.ExecuteReader
			If (MyItemReader.HasRows = True) Then
				MyItemReader.Read()
				' The base method receives the reader already positioned on the first row and maps
				' its columns to fields. This override only chooses the row and enforces the
				' one-row rule.
				MyBase.SetFieldValuesToFieldMembers(MyItemReader)
				If (MyItemReader.Read = True) Then
					MyItemReader.Close()
					MyItemCmd.Dispose()
					Throw New HouseKeepingLogFileOverflowException(MyBase.Condition)
				End If
				MyItemReader.Close()
				MyItemCmd.Dispose()
				Exit Sub
			Else
				MyItemReader.Close()
				MyItemCmd.Dispose()
				Throw New HouseKeepingLogFileNotFoundException(MyBase.Condition)
			End If
		Catch e As HouseKeepingLogFileNotFoundException
			Throw e
		Catch e As HouseKeepingLogFileOverflowException
			Throw e
		Catch e As Exception
			Throw e
		Finally
			If MyItemReader IsNot Nothing AndAlso MyItemReader.IsClosed = False Then
				MyItemReader.Close()
			End If
			If MyItemCmd IsNot Nothing Then
				MyItemCmd.Dispose()
			End If
		End Try
	End Sub

End Class
#End Region

#Region "ImportInformation"
''' <summary>
''' Gives ImportInformation records the SQL Server binding: the condition constructor runs one
''' SELECT and accepts only a single matching row.
''' </summary>
<Serializable()> _
Public Class ImportInformation
	Inherits GenericImportInformation

	Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		MyBase.ActionCommand = New SqlCommand
		MyBase.ConnectionType = DBConnectionType.MSSQL
	End Sub

	Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		MyBase.ActionCommand = New SqlCommand
		MyBase.ConnectionType = DBConnectionType.MSSQL
		Try
			SetFieldValuesToFieldMembers(Nothing)
		Catch e As ImportInformationNotFoundException
			Throw e
		Catch e As ImportInformationOverflowException
			Throw e
		Catch e As Exception
			Throw e
		End Try
	End Sub

	''' <exception cref="ImportInformationNotFoundException"></exception>
	''' <exception cref="ImportInformationOverflowException"></exception>
	Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Dim MyItemCmd As SqlCommand = Nothing
		Dim MySQL As String
		Dim MyItemReader As SqlDataReader = Nothing
		Try
			If MyBase.IsLockRequired Then
				MySQL = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
			Else
				MySQL = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
			End If
			MyItemCmd = New SqlCommand(MySQL, CType(MyBase.Connection, SqlConnection))
			MyItemCmd.Transaction = CType(MyBase.Transaction, SqlTransaction)
			MyItemReader = MyItemCmd.ExecuteReader
			If (MyItemReader.HasRows = True) Then
				MyItemReader.Read()
				' Field values come from the first row even when a second row follows and an
				' overflow exception is then thrown.
				MyBase.SetFieldValuesToFieldMembers(MyItemReader)
				If (MyItemReader.Read = True) Then
					MyItemReader.Close()
					MyItemCmd.Dispose()
					Throw New ImportInformationOverflowException(MyBase.Condition)
				End If
				MyItemReader.Close()
				MyItemCmd.Dispose()
				Exit Sub
			Else
				MyItemReader.Close()
				MyItemCmd.Dispose()
				' Reached only when the SELECT returned no rows at all, whether the table is empty
				' or nothing matches Condition.
				Throw New ImportInformationNotFoundException(MyBase.Condition)
			End If
		Catch e As ImportInformationNotFoundException
			Throw e
		Catch e As ImportInformationOverflowException
			Throw e
		Catch e As Exception
			Throw e
		Finally
			If MyItemReader IsNot Nothing AndAlso MyItemReader.IsClosed = False Then
				MyItemReader.Close()
			End If
			If MyItemCmd IsNot Nothing Then
				MyItemCmd.Dispose()
			End If
		End Try
	End Sub

End Class
#End Region

#Region "IncentiveSetting"
''' <summary>
''' Gives IncentiveSetting records the SQL Server binding with the same optional UPDLOCK read and
''' exactly-one-row rule.
''' </summary>
<Serializable()> _
Public Class IncentiveSetting
	Inherits GenericIncentiveSetting

	Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		MyBase.ActionCommand = New SqlCommand
		MyBase.ConnectionType = DBConnectionType.MSSQL
	End Sub

	Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		MyBase.ActionCommand = New SqlCommand
		MyBase.ConnectionType = DBConnectionType.MSSQL
		Try
			SetFieldValuesToFieldMembers(Nothing)
		Catch e As IncentiveSettingNotFoundException
			Throw e
		Catch e As IncentiveSettingOverflowException
			Throw e
		Catch e As Exception
			Throw e
		End Try
	End Sub

	''' <exception cref="IncentiveSettingNotFoundException"></exception>
	''' <exception cref="IncentiveSettingOverflowException"></exception>
	Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Dim MyItemCmd As SqlCommand = Nothing
		Dim MySQL As String
		Dim MyItemReader As SqlDataReader = Nothing
		Try
			If MyBase.IsLockRequired Then
				MySQL = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
			Else
				MySQL = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
			End If
			MyItemCmd = New SqlCommand(MySQL, CType(MyBase.Connection, SqlConnection))
			MyItemCmd.Transaction = CType(MyBase.Transaction, SqlTransaction)
			' The command runs on the object's own connection and transaction, so a locked read is
			' only useful while that transaction stays open after construction.
			MyItemReader = MyItemCmd.ExecuteReader
			If (MyItemReader.HasRows = True) Then
				MyItemReader.Read()
				MyBase.SetFieldValuesToFieldMembers(MyItemReader)
				If (MyItemReader.Read = True) Then
					MyItemReader.Close()
					MyItemCmd.Dispose()
					Throw New IncentiveSettingOverflowException(MyBase.Condition)
				End If
				MyItemReader.Close()
				MyItemCmd.Dispose()
				Exit Sub
			Else
				MyItemReader.Close()
				MyItemCmd.Dispose()
				Throw New IncentiveSettingNotFoundException(MyBase.Condition)
			End If
		Catch e As IncentiveSettingNotFoundException
			Throw e
		Catch e As IncentiveSettingOverflowException
			Throw e
		Catch e As Exception
			Throw e
		Finally
			If MyItemReader IsNot Nothing AndAlso MyItemReader.IsClosed = False Then
				MyItemReader.Close()
			End If
			If MyItemCmd IsNot Nothing Then
				MyItemCmd.Dispose()
			End If
		End Try
	End Sub

End Class
#End Region

#Region "IndentInfo"
''' <summary>
''' Gives IndentInfo records the SQL Server binding. Unlike the classes above, its constructors set
''' no ConnectionType, and the condition constructor takes no lock flag.
''' </summary>
<Serializable()> _
Public Class IndentInfo
	Inherits GenericIndentInfo

	Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		MyBase.ActionCommand = New SqlCommand
	End Sub

	''' <summary>
	''' The base constructor receives only Condition, Connection and Transaction, so whether the
	''' SELECT below adds UPDLOCK depends on the IsLockRequired value the base object holds.
	''' </summary>
	Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Condition, Connection, Transaction)
		MyBase.ActionCommand = New SqlCommand
		Try
			SetFieldValuesToFieldMembers(Nothing)
		Catch e As IndentInfoNotFoundException
			Throw e
		Catch e As IndentInfoOverflowException
			Throw e
		Catch e As Exception
			Throw e
		End Try
	End Sub

	''' <exception cref="IndentInfoNotFoundException"></exception>
	''' <exception cref="IndentInfoOverflowException"></exception>
	Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Dim MyItemCmd As SqlCommand = Nothing
		Dim MySQL As String
		Dim MyItemReader As SqlDataReader = Nothing
		Try
			If MyBase.IsLockRequired Then
				MySQL = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
			Else
				MySQL = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
			End If
			MyItemCmd = New SqlCommand(MySQL, CType(MyBase.Connection, SqlConnection))
			MyItemCmd.Transaction = CType(MyBase.Transaction, SqlTransaction)
			MyItemReader = MyItemCmd.ExecuteReader
			If (MyItemReader.HasRows = True) Then
				MyItemReader.Read()
				MyBase.SetFieldValuesToFieldMembers(MyItemReader)
				' A second row means Condition does not identify a single IndentInfo record, and
				' IndentInfoOverflowException reports it after the first row's values are stored.
				If (MyItemReader.Read = True) Then
					MyItemReader.Close()
					MyItemCmd.Dispose()
					Throw New IndentInfoOverflowException(MyBase.Condition)
				End If
				MyItemReader.Close()
				MyItemCmd.Dispose()
				Exit Sub
			Else
				MyItemReader.Close()
				MyItemCmd.Dispose()
				Throw New IndentInfoNotFoundException(MyBase.Condition)
			End If
		Catch e As IndentInfoNotFoundException
			Throw e
		Catch e As IndentInfoOverflowException
			Throw e
		Catch e As Exception
			Throw e
		Finally
			If MyItemReader IsNot Nothing AndAlso MyItemReader.IsClosed = False Then
				MyItemReader.Close()
			End If
			If MyItemCmd IsNot Nothing Then
				MyItemCmd.Dispose()
			End If
		End Try
	End Sub

End Class
#End Region
