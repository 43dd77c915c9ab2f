' Loads one PNetWProduct record and runs supplier-lookup stored procedures over the Connection and
' optional Transaction held by the base class. The condition constructors pass the condition to
' GenericPNetWProduct and then call SetFieldValuesToFieldMembers at once. Constructing with a
' condition therefore either gives an object filled from exactly one row or throws. The
' connection-only constructors load nothing. Each command built here copies Connection and
' Transaction from the base, so it joins the caller's transaction when one was given.
Imports System
Imports System.Data
Imports System.Data.Common
Imports Fennoren
Imports Fennoren.Data
Imports Fennoren.Framework.Core
Namespace Data4Sql
	<Serializable()> _
	Public Class PNetWProduct : Inherits GenericPNetWProduct  
	
	
	#Region "Constructors"
#Region "Primary Key Constructor"
		Public Sub New(Connection As DbConnection)
			Me.New(Connection, Nothing)
		End Sub
		
		''' <summary>
		''' Only prepares ActionCommand and runs no query, so the NotFound and Overflow exceptions
		''' cannot come from this path.
		''' </summary>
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
		''' The lock flag and lock type go only to the base constructor. The row is fetched right
		''' after, so a missing row surfaces here as PNetWProductNotFoundException and a duplicate
		''' as PNetWProductOverflowException.
		''' </summary>
		Public Sub New(Condition As String, Connection As DbConnection, Transaction As DbTransaction, IsLockRequired As Boolean, LockType As DBRowLockType)
			MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
			ActionCommand = CreateCommand()
			Try
				SetFieldValuesToFieldMembers(Nothing)
			Catch g_Ex As PNetWProductNotFoundException
				Throw g_Ex
			Catch g_Ex As PNetWProductOverflowException
				Throw g_Ex
			Catch g_Ex As Exception
				Throw g_Ex
			End Try
		End Sub
#End Region

	#End Region
    
    #Region "Standard Functions"
		''' <summary>
		''' Ignores the Reader argument and runs its own query from CreateSelectQuery, which must
		''' yield exactly one row. Zero rows throw NotFound, and a second successful Read after the
		''' first row is mapped throws Overflow; both carry Condition.
		''' </summary>
		Protected Overrides Sub SetFieldValuesToFieldMembers(Reader As IDataReader)
			Dim g_cmdSelect As DbCommand = Nothing
			Dim g_Rdr As DbDataReader = Nothing
			Try
				g_cmdSelect = CreateCommand()
				With g_cmdSelect
					.CommandText = CreateSelectQuery()
					.Connection = Connection
					.Transaction = Transaction		
				End With
				g_Rdr = g_cmdSelect.ExecuteReader()
				If g_Rdr.HasRows() Then
					g_Rdr.Read()
					MyBase.SetFieldValuesToFieldMembers(g_Rdr)
					' Mapping runs before this check, so on overflow the fields already hold the
					' first row's values when the exception leaves.
					If g_Rdr.Read() Then
						g_Rdr.Close()
						g_cmdSelect.Dispose()
						Throw New PNetWProductOverflowException(Condition)
					End If
					g_Rdr.Close()
					g_cmdSelect.Dispose()
				Else
					g_Rdr.Close()
					g_cmdSelect.Dispose()
					Throw New PNetWProductNotFoundException(Condition)
				End If
			Catch g_Ex As PNetWProductNotFoundException
				Throw g_Ex
			Catch g_Ex As PNetWProductOverflowException
				Throw g_Ex
			Catch g_Ex As Exception
				Throw g_Ex
			Finally
				' Runs on every exit, including an exception inside the base mapping, so reader
				' and command are released even where no explicit Close ran.
				If g_Rdr IsNot Nothing Then g_Rdr.Close()
				If g_cmdSelect IsNot Nothing Then g_cmdSelect.Dispose()
			End Try
		End Sub
	#End Region 
	
	#Region "Procedural Methods"
		''' <summary>
		''' Chooses the procedure by exact match on SupplierType. "All" sends no parameters, "My
		''' Prefered Suppliers" sends only CustomerCode, and any other value sends only
		''' DistrictCode. For example, ("Local", 7, "C1") calls
		''' ssp_GetDistrictWiseSuppliers4WProduct with DistrictCode = 7 and ignores "C1".
		''' </summary>
		Public Function GetSuppliers4WP(DistrictCode As Integer, SupplierType As String, CustomerCode As String) As DataSet
			Dim g_cmd As DbCommand = Nothing
			Dim g_adp As DbDataAdapter = Nothing
			Dim g_DataSet As DataSet = Nothing
			Try
				g_cmd = CreateCommand
				With g_cmd
					.Connection     = Connection
					.Transaction    = Transaction
					.CommandType    = CommandType.StoredProcedure
					If SupplierType = "All" Then
						.CommandText    = "ssp_GetAllSuppliers4WProduct"
					ElseIf SupplierType = "My Prefered Suppliers" Then
						.CommandText    = "ssp_GetPrefSup4WProduct"
						.Parameters.Add(CreateParameter("CustomerCode", CustomerCode))
					Else
						.CommandText    = "ssp_GetDistrictWiseSuppliers4WProduct"
						.Parameters.Add(CreateParameter("DistrictCode", DistrictCode))
					End If
				End With
				g_adp = CreateAdapter(g_cmd)
				g_DataSet = New DataSet()
				' Fill adds one DataTable for each result set the procedure returns, named Table,
				' Table1 and so on.
				g_adp.Fill(g_DataSet)
				Return g_DataSet
			Catch g_Ex As Exception
				Throw g_Ex
			Finally
				g_cmd.Dispose()
				g_adp.Dispose()
				g_DataSet.Dispose()
			End Try
			
		End Function
		
	#End Region
	
	End Class
End Namespace
