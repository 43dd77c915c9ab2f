Imports System.Security.Permissions
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Data
Imports Fennoren
Imports Fennoren.Win.Shopaid4Sql

<Serializable()> Partial Public Class TempSaveBillPaymentsforSale
    Inherits GenericTempSaveBillPaymentsforSale
    ''' <summary>
    ''' Prepares an unloaded instance on the given connection and transaction, with a new SqlCommand
    ''' as ActionCommand and MSSQL as the connection type.
    ''' </summary>
    Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Reads the single row matched by the raw SQL predicate Condition during construction.
    ''' IsLockRequired controls update locking.
    ''' </summary>
    Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False) 'Initialize the record identified by Condition.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
        Try
            ' Passes Nothing because the override runs its own query. Not-found and overflow
            ' exceptions propagate out of the constructor with their types kept.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As TempSaveBillPaymentsforSaleNotFoundException
            Throw ex
        Catch ex As TempSaveBillPaymentsforSaleOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Queries the base Table and requires exactly one matching row. The first row is copied
    ''' through the base method. No rows or an extra row raise the not-found or overflow exception.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Both start as Nothing, so the Finally block can test them even when building the command
        ' fails.
        Dim cmd As SqlCommand = Nothing
        Dim sdr As SqlDataReader = Nothing
        Try
            ' The inline If adds " WITH (UPDLOCK)" only when locking is required. With locking and
            ' Condition "Id = 2", this yields SELECT * FROM <table> WITH (UPDLOCK) WHERE Id = 2.
            Dim strSql As String = "SELECT * FROM " & Me.Table & _
                                   If(IsLockRequired, " WITH (UPDLOCK)", "") & _
                                   " WHERE " & Me.Condition
            cmd = New SqlCommand(strSql, Connection)
            cmd.Transaction = Me.Transaction
            sdr = cmd.ExecuteReader()
            If sdr.HasRows = True Then
                sdr.Read()
                MyBase.SetFieldValuesToFieldMembers(sdr)
                ' A second row means Condition is not unique. The field members already hold the
                ' first row when the overflow exception is thrown.
                If sdr.Read() = True Then
                    sdr.Close()
                    cmd.Dispose()
                    Throw New TempSaveBillPaymentsforSaleOverflowException(Me.Condition)
                Else
                    sdr.Close()
                    cmd.Dispose()
                End If
            Else
                sdr.Close()
                cmd.Dispose()
                Throw New TempSaveBillPaymentsforSaleNotFoundException(Me.Condition)
            End If
        Catch ex As TempSaveBillPaymentsforSaleNotFoundException
            Throw ex
        Catch ex As TempSaveBillPaymentsforSaleOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Cleans up when an exception bypassed the explicit Close and Dispose calls.
            If sdr IsNot Nothing AndAlso Not sdr.IsClosed Then sdr.Close()
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try
    End Sub
End Class
