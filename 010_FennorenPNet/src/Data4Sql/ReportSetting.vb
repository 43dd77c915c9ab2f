' Loads one ReportSetting record through the base class's Connection and optional Transaction. The
' condition constructors give Condition and the lock settings to GenericReportSetting and then
' fetch the row at once. Construction thus fails with ReportSettingNotFoundException for no match
' or ReportSettingOverflowException for several. The connection-only constructors set
' ActionCommand and perform no query.
Imports System
Imports System.Data
Imports System.Data.Common
Imports Fennoren
Imports Fennoren.Data
Imports Fennoren.Framework.Core
Namespace Data4Sql
	<Serializable()> _
	Public Class ReportSetting : Inherits GenericReportSetting  
	
	
	#Region "Constructors"
#Region "Primary Key Constructor"
		Public Sub New(Connection As DbConnection)
			Me.New(Connection, Nothing)
		End Sub
		
		Public Sub New(Connection As DbConnection, Transaction As DbTransaction)
			MyBase.New(Connection, Transaction)
			ActionCommand = CreateCommand()
		End Sub
#End Region

#Region "General Constructor"		
		Public Sub New(Condition As String, Connection As DbConnection)
			Me.New(Condition, Connection, Nothing, False, DBRowLockType.NoLock)
		End Sub

		Public Sub New(Condition As String, Connection As DbConnection, Transaction As DbTransaction)
			Me.New(Condition, Connection, Transaction, False, DBRowLockType.NoLock)
		End Sub

		Public Sub New(Condition As String, Connection As DbConnection, Transaction As DbTransaction, IsLockRequired As Boolean)
			Me.New(Condition, Connection, Transaction, IsLockRequired, DBRowLockType.NoLock)	
		End Sub
		
		''' <summary>
		''' The remaining condition overloads reach this one with a Nothing transaction, False and
		''' NoLock supplied as defaults.
		''' </summary>
		Public Sub New(Condition As String, Connection As DbConnection, Transaction As DbTransaction, IsLockRequired As Boolean, LockType As DBRowLockType)
			MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
			ActionCommand = CreateCommand()
			Try
				SetFieldValuesToFieldMembers(Nothing)
			Catch g_Ex As ReportSettingNotFoundException
				Throw g_Ex
			Catch g_Ex As ReportSettingOverflowException
				Throw g_Ex
			Catch g_Ex As Exception
				Throw g_Ex
			End Try
		End Sub
#End Region

	#End Region
    
    #Region "Standard Functions"
		''' <summary>
		''' Discards the Reader argument and runs CreateSelectQuery on a new command joined to
		''' Transaction. Exactly one row is required: none throws NotFound, two or more throw
		''' Overflow.
		''' </summary>
		Protected Overrides Sub SetFieldValuesToFieldMembers(Reader As IDataReader)
			Try
				Dim g_cmdSelect As DbCommand = CreateCommand()
				With g_cmdSelect
					.CommandText = CreateSelectQuery()
					.Connection = Connection
					.Transaction = Transaction		
				End With
				Dim g_Rdr As DbDataReader = g_cmdSelect.ExecuteReader()
				If g_Rdr.HasRows() Then
					g_Rdr.Read()
					' Releases reader and command before rethrowing any exception from the base
					' mapping, since nothing else would close them.
					Try
						MyBase.SetFieldValuesToFieldMembers(g_Rdr)
					Catch
						g_Rdr.Close()
						g_cmdSelect.Dispose()
						Throw
					End Try
					' A second readable row means the condition matched several records, and the
					' first has already been copied into the fields.
					If g_Rdr.Read() Then
						g_Rdr.Close()
						g_cmdSelect.Dispose()
						Throw New ReportSettingOverflowException(Condition)
					End If
					g_Rdr.Close()
					g_cmdSelect.Dispose()
				Else
					g_Rdr.Close()
					g_cmdSelect.Dispose()
					Throw New ReportSettingNotFoundException(Condition)
				End If
			Catch g_Ex As ReportSettingNotFoundException
				Throw g_Ex
			Catch g_Ex As ReportSettingOverflowException
				Throw g_Ex
			Catch g_Ex As Exception
				Throw g_Ex
			End Try
		End Sub
	#End Region 
	
	End Class
End Namespace
