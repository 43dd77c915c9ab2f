Imports Fennoren.DShopaid.Exceptions


''' <summary>
''' Loads one sales credit/debit record from SQL Server into the inherited field members and can
''' delete such records in bulk. The condition constructor calls the override, which selects from
''' Table using the raw Condition, optionally under UPDLOCK, and requires exactly one row. When
''' SearchHistory is set, a not-found leads to one retry on the "h_" prefixed table. DeleteAll
''' stands apart and works on the caller's connection and transaction.
''' </summary>
<Serializable()> _
Public Class SalesCreditDebitInfo
    Inherits GenericSalesCreditDebitinfo

    'Begin ..Constructor.....
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)

        Me.ActionCommand = New SqlClient.SqlCommand()
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Reads the database during construction. With SearchHistory True, a not-found on the live
    ''' table leads to a second read from "h_" plus Table, and Me.Table keeps that prefix
    ''' afterwards. If the history read also finds nothing, its
    ''' SalesCreditDebitInfoNotFoundException propagates.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False, Optional ByVal SearchHistory As Boolean = False)

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        Me.ActionCommand = New SqlClient.SqlCommand()
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            ' The override ignores this Nothing argument and opens its own reader.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As SalesCreditDebitInfoNotFoundException
            Try
                If SearchHistory Then
                    ' Example: a Table value of SalesCreditDebitInfo becomes
                    ' h_SalesCreditDebitInfo.
                    Me.Table = "h_" & Me.Table
                    SetFieldValuesToFieldMembers(Nothing)
                Else
                    Throw ex
                End If
            Catch ex1 As SalesCreditDebitInfoNotFoundException
                Throw ex1
            End Try
        Catch ex As SaleInformationOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    'End ..Constructor.....

    Protected Overloads Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim command As SqlClient.SqlCommand
        Dim CommText As String
        Dim dr As SqlClient.SqlDataReader
        Try
            If Me.IsLockRequired Then
                CommText = "SELECT * FROM " & Me.Table & " WITH (UPDLOCK) WHERE " & Me.Condition
            Else
                CommText = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            End If
            command = New SqlClient.SqlCommand(CommText, CType(Me.Connection, SqlClient.SqlConnection))
            command.Transaction = CType(Me.Transaction, SqlClient.SqlTransaction)
            dr = command.ExecuteReader

            If dr.HasRows Then
                dr.Read()
                MyBase.SetFieldValuesToFieldMembers(dr)
                ' The extra Read detects a second match after the fields were already filled from
                ' the first row, then raises SalesCreditDebitInfoOverflowException.
                If dr.Read() Then
                    dr.Close()
                    command.Dispose()
                    Throw New SalesCreditDebitInfoOverflowException(Me.Condition)
                Else
                    dr.Close()
                    command.Dispose()
                End If
            Else
                dr.Close()
                command.Dispose()
                Throw New SalesCreditDebitInfoNotFoundException(Me.Condition)
            End If
        Catch ex As SalesCreditDebitInfoNotFoundException
            Throw ex
        Catch ex As SalesCreditDebitInfoOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
            If command IsNot Nothing Then command.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Deletes rows matching the raw Criteria text from SalesCreditDebitInfo alone, leaving any
    ''' history table untouched. It uses the caller's transaction, and a CommandTimeout of 0 removes
    ''' the time limit.
    ''' </summary>
    Public Shared Sub DeleteAll(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, ByVal Criteria As String)
        Dim command As SqlClient.SqlCommand
        Try
            command = New SqlClient.SqlCommand
            With command
                .Connection = CType(Tempcon, SqlClient.SqlConnection)
                .Transaction = CType(TempTrans, SqlClient.SqlTransaction)
                .CommandText = "Delete From SalesCreditDebitInfo where " + Criteria
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            command.ExecuteNonQuery()
            command.Dispose()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
