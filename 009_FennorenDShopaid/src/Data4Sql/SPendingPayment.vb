Namespace Data4Sql
''' <summary>
''' Ties the generic SPendingPayment record to SQL Server: the constructors install a SqlCommand and
''' the SqlClient connection type, and the override below loads exactly one row through SqlClient
''' types.
''' </summary>
<Serializable()>Public Class SPendingPayment
	Inherits GenericSPendingPayment

#Region "Constructors"

	''' <summary>
	''' Creates an instance without touching the database; ActionCommand and ConnectionType are
	''' assigned after the base constructor runs, so these SqlClient values are what the object
	''' holds afterwards.
	''' </summary>
	Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
        ActionCommand = New System.Data.SqlClient.SqlCommand
        ConnectionType = DBConnectionType.SqlClient
	End Sub 'New

    ''' <summary>
    ''' Loads the single row matching Condition as part of construction, so a caller only receives
    ''' an object when exactly one row matched; zero rows surface as
    ''' SPendingPaymentNotFoundException and two or more as SPendingPaymentOverflowException.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New System.Data.SqlClient.SqlCommand
        ConnectionType = DBConnectionType.SqlClient
        Try
            ' Nothing is passed because the override builds its own reader from Table and
            ' Condition.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As SPendingPaymentNotFoundException
            Throw ex
        Catch ex As SPendingPaymentOverflowException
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
            ' Condition is pasted verbatim after WHERE, so it must be a complete SQL predicate;
            ' for example "Code = 'X'" yields SELECT * FROM <Table> WHERE Code = 'X'.
            Dim StrSql As String = "SELECT * FROM " & Table & " WHERE " & Condition
            ' The casts need a SqlConnection, or an InvalidCastException is raised; a Nothing
            ' transaction casts to Nothing and the query then runs without one.
            Comm = New System.Data.SqlClient.SqlCommand(StrSql, CType(Connection, System.Data.SqlClient.SqlConnection))
            Comm.Transaction = CType(Transaction, System.Data.SqlClient.SqlTransaction)
            Dim Rdr As System.Data.SqlClient.SqlDataReader = Comm.ExecuteReader()
            ' Zero rows skip this block and end in NotFound; one row is handed to the base loader
            ' and the method returns; a second readable row means the condition was not unique.
            If Rdr.HasRows Then
                Rdr.Read()
                MyBase.SetFieldValuesToFieldMembers(Rdr)
                ' This check runs after the first row has already been loaded into the fields, so
                ' an Overflow leaves the object holding that row's values.
                If Rdr.Read() Then
                    ' The reader is closed before each exit so the connection is free for the next
                    ' command.
                    Rdr.Close()
                    Comm.Dispose()
                    Throw New SPendingPaymentOverflowException(Condition)
                End If
                Rdr.Close()
                Comm.Dispose()
                Exit Sub
            End If
            Rdr.Close()
            Comm.Dispose()
            Throw New SPendingPaymentNotFoundException(Condition)
        Catch ex As SPendingPaymentNotFoundException
            Throw ex
        Catch ex As SPendingPaymentOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Snapshots every current SPendingPayments row into H_SPendingPayments, putting the month
    ''' first, so the history table must list that month column followed by SPendingPayments'
    ''' columns in the same order.
    ''' </summary>
    Public Shared Function CreateTrans(ByVal MonthofStatistics As Date, ByVal TempCon As Data.IDbConnection, Optional ByVal TempTrans As Data.IDbTransaction = Nothing)

        Dim StrSql As String
        Dim Comm As Data.SqlClient.SqlCommand
        Try

            StrSql = "insert into H_SPendingPayments select @MonthofStatistics,* from SPendingPayments"

            Comm = New Data.SqlClient.SqlCommand
            With Comm
                .Connection = TempCon
                If Not TempTrans Is Nothing Then
                    .Transaction = TempTrans
                Else
                End If
                .CommandText = StrSql
                ' .Date strips the time of day, so every row of one snapshot carries the same
                ' midnight value.
                .Parameters.AddWithValue("@MonthofStatistics", MonthofStatistics.Date)
                .CommandType = CommandType.Text
                ' A CommandTimeout of 0 lets the copy run with no time limit, whatever the table
                ' size.
                .CommandTimeout = 0
            End With
            Comm.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        Finally
            If Comm IsNot Nothing Then Comm.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Removes SPendingPayments rows matching Criteria, a raw SQL predicate placed after WHERE;
    ''' when Criteria is Nothing the statement has no WHERE and clears the whole table.
    ''' </summary>
    Public Shared Sub DeleteAll(ByVal Tempcon As System.Data.IDbConnection, ByVal TempTrans As System.Data.IDbTransaction, Optional ByVal Criteria As String = Nothing)

        Dim StrSql As String
        Dim Comm As Data.SqlClient.SqlCommand
        Try
            StrSql = "Delete From SPendingPayments "

            If Criteria IsNot Nothing Then
                StrSql &= " where " & Criteria
            End If

            Comm = New Data.SqlClient.SqlCommand

            With Comm
                .Connection = Tempcon
                ' TempTrans is assigned even when it is Nothing, in which case the delete runs
                ' outside any transaction.
                .Transaction = TempTrans
                .CommandText = StrSql
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With

            Comm.ExecuteNonQuery()
            Comm.Dispose()
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

#End Region

End Class 'SPendingPayment
End Namespace
