Namespace Data4Sql
''' <summary>
''' Connects GenericStore to SQL Server and adds a helper that seeds monthly StoreTrans rows from
''' the Stores table.
''' </summary>
<Serializable()>Public Class Store
	Inherits GenericStore

#Region "Constructors"

	''' <summary>
	''' Sets up a SqlClient-backed instance; no row is read.
	''' </summary>
	Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
        ActionCommand = New System.Data.SqlClient.SqlCommand
        ConnectionType = DBConnectionType.Sqlclient
	End Sub 'New

    ''' <summary>
    ''' Reads the store matching Condition at once; no match and multiple matches raise different
    ''' exceptions.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New System.Data.SqlClient.SqlCommand
        ConnectionType = DBConnectionType.SqlClient
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As StoreNotFoundException
            Throw ex
        Catch ex As StoreOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub 'New

#End Region

#Region "Methods"
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            Dim Comm As System.Data.SqlClient.SqlCommand
            ' The query is SELECT * FROM <Table> WHERE followed by the caller's Condition exactly
            ' as given.
            Dim StrSql As String = "SELECT * FROM " & Table & " WHERE " & Condition
            Comm = New System.Data.SqlClient.SqlCommand(StrSql, CType(Connection, System.Data.SqlClient.SqlConnection))
            Comm.Transaction = CType(Transaction, System.Data.SqlClient.SqlTransaction)
            Dim Rdr As System.Data.SqlClient.SqlDataReader = Comm.ExecuteReader()
            If Rdr.HasRows Then
                Rdr.Read()
                ' A failure while mapping columns closes the reader and disposes the command
                ' before the bare Throw passes on the original exception.
                Try
                    MyBase.SetFieldValuesToFieldMembers(Rdr)
                Catch
                    Rdr.Close()
                    Comm.Dispose()
                    Throw
                End Try
                ' More than one matching store raises StoreOverflowException after the first row's
                ' values have been loaded.
                If Rdr.Read() Then
                    Rdr.Close()
                    Comm.Dispose()
                    Throw New StoreOverflowException(Condition)
                End If
                Rdr.Close()
                Comm.Dispose()
                Exit Sub
            End If
            Rdr.Close()
            Comm.Dispose()
            ' Raised when the SELECT returned no rows at all.
            Throw New StoreNotFoundException(Condition)
        Catch ex As StoreNotFoundException
            Throw ex
        Catch ex As StoreOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Inserts one StoreTrans row per row in Stores for the given month, filling only
    ''' MonthofStatistics and StoreCode; the other StoreTrans columns receive their database
    ''' defaults or NULL.
    ''' </summary>
    Public Shared Function CreateStoreTrans(ByVal MonthofStatistics As Date, ByVal TempCon As Data.IDbConnection, Optional ByVal TempTrans As Data.IDbTransaction = Nothing)

        Dim StrSql As String
        Dim Comm As Data.SqlClient.SqlCommand
        Try

            ' Nothing in this statement checks for rows already present for that month, so running
            ' it twice for the same month inserts the set twice unless a table constraint rejects
            ' it.
            StrSql = "Insert into StoreTrans (MonthofStatistics,StoreCode) Select @MonthofStatistics,StoreCode from Stores "

            Comm = New Data.SqlClient.SqlCommand
            With Comm
                .Connection = TempCon
                If Not TempTrans Is Nothing Then
                    .Transaction = TempTrans
                Else
                End If
                .CommandText = StrSql
                ' .Date drops the time part; StoreTrans.UpdateinNewTrans later matches on this
                ' value with an exact equality, so both calls must receive the same day for a
                ' month.
                .Parameters.AddWithValue("@MonthofStatistics", MonthofStatistics.Date)
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            Comm.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        Finally
            If Comm IsNot Nothing Then Comm.Dispose()
        End Try

    End Function
#End Region


End Class 'Store
End Namespace
