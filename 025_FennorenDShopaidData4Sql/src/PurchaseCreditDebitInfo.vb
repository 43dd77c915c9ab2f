Imports Fennoren.DShopaid
Imports System.Data.SqlClient

''' <summary>
''' SQL Server form of GenericPurchaseCreditDebitInfo. Its condition constructor can fall back to a
''' history table named with an "h_" prefix. A shared helper deletes rows by raw criteria.
''' </summary>
<Serializable()> Public Class PurchaseCreditDebitInfo
    Inherits GenericPurchaseCreditDebitInfo
    ''' <summary>
    ''' Creates an unloaded record. Only the SQL Server command and connection type are set.
    ''' </summary>
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlClient.SqlCommand()
        MyBase.ConnectionType = DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' SearchHistory only matters when the live table has no match. It has no effect on the
    ''' Overflow case.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False, Optional ByVal SearchHistory As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlClient.SqlCommand()
        MyBase.ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)

        Catch exc1 As PurchaseCreditDebitInfoNotFoundException
            ' If Table is "X" and no row matches, Table becomes "h_X" and the same Condition is
            ' queried again. Table stays "h_X" on this object afterwards.
            Try
                If SearchHistory Then
                    MyBase.Table = "h_" + MyBase.Table
                    SetFieldValuesToFieldMembers(Nothing)
                Else
                    Throw exc1
                End If
            Catch exc2 As PurchaseCreditDebitInfoNotFoundException
                ' A miss in the history table also reaches the caller as NotFound. An Overflow
                ' from the history query propagates too, because the outer Catch clauses do not
                ' handle exceptions thrown inside a Catch block.
                Throw exc2
            End Try
        Catch exc3 As PurchaseCreditDebitInfoOverflowException
            Throw exc3
        Catch exc4 As System.Exception
            Throw exc4
        End Try
    End Sub

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim sqlcmd As System.Data.SqlClient.SqlCommand
        Dim cmdtext As String
        Dim sqlrdr As System.Data.SqlClient.SqlDataReader
        Try
            ' Uses whatever MyBase.Table holds at call time. After the fallback, both the query
            ' and the lock hint apply to the history table.
            If MyBase.IsLockRequired Then
                cmdtext = "SELECT * FROM " + MyBase.Table + " WITH (UPDLOCK) WHERE " + MyBase.Condition
            Else
                cmdtext = "SELECT * FROM " + MyBase.Table + " WHERE " + MyBase.Condition
            End If
            sqlcmd = New SqlClient.SqlCommand(cmdtext, MyBase.Connection)
            sqlcmd.Transaction = MyBase.Transaction

            sqlrdr = sqlcmd.ExecuteReader
            If sqlrdr.HasRows Then
                sqlrdr.Read()
                MyBase.SetFieldValuesToFieldMembers(sqlrdr)
                ' A second row means Condition is not unique in the table being searched.
                If sqlrdr.Read Then
                    sqlrdr.Close()
                    sqlcmd.Dispose()
                    Throw New PurchaseCreditDebitInfoOverflowException(MyBase.Condition)
                Else
                    sqlrdr.Close()
                    sqlcmd.Dispose()
                End If
            Else
                sqlrdr.Close()
                sqlcmd.Dispose()
                Throw New PurchaseCreditDebitInfoNotFoundException(MyBase.Condition)
            End If
        Catch exc3 As PurchaseCreditDebitInfoNotFoundException
            Throw exc3
        Catch exc4 As PurchaseCreditDebitInfoOverflowException
            Throw exc4
        Catch exc5 As System.Exception
            Throw exc5
        Finally
            ' Closes the reader when the base mapping threw and left it open.
            If sqlrdr IsNot Nothing AndAlso Not sqlrdr.IsClosed Then
                sqlrdr.Close()
            End If

            If sqlcmd IsNot Nothing Then
                sqlcmd.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Deletes every row of PurchaseCreditDebitInfo matching Criteria in one statement. The table
    ''' name is fixed, so history rows are untouched. Tempcon and TempTrans are assigned to
    ''' SqlCommand properties, so they must be SqlClient objects.
    ''' </summary>
    Public Shared Sub DeleteAll(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, ByVal Criteria As String)

        Try
            Dim TempCmd As New SqlClient.SqlCommand
            With TempCmd
                .Connection = Tempcon
                .Transaction = TempTrans
                ' Criteria is raw predicate text appended after "where".
                .CommandText = "Delete From PurchaseCreditDebitInfo where " + Criteria
                .CommandType = CommandType.Text
                ' A timeout of 0 lets the delete run with no time limit.
                .CommandTimeout = 0
            End With

            ' The affected-row count is discarded, so matching no rows is not treated as an error.
            TempCmd.ExecuteNonQuery()
            TempCmd.Dispose()
        Catch exc As Exception
            Throw exc
        End Try
    End Sub
End Class
