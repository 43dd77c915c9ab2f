Imports Fennoren.DShopaid.Data
Imports System.Data.SqlClient

Namespace Data4Sql
<Serializable()>
Public Class SalesCreditDebitInfo
    Inherits GenericSalesCreditDebitinfo



    Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.SqlConnectionType
    End Sub

    ''' <summary>
    ''' SearchHistory adds a fallback. When the main table has no matching row, the lookup is
    ''' retried once against the table name prefixed with "h_". Without the flag, NotFound
    ''' propagates at once. NotFound from the retry also propagates.
    ''' </summary>
    Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False, Optional ByVal SearchHistory As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.SqlConnectionType
        Try
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch ex As SalesCreditDebitInfoNotFoundException
            Try
                If SearchHistory Then
                    ' Table is a member, so it keeps the prefix after the retry. Later operations
                    ' on this object use the history table. For example, a Table of "X" becomes
                    ' "h_X".
                    Table = "h_" & Table
                    Me.SetFieldValuesToFieldMembers(Nothing)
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


    ''' <summary>
    ''' This works the same way as the single-row loader in the other classes. It runs SELECT * over
    ''' Table, maps the first row, and treats a second row as overflow.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim reader0 As SqlDataReader
        Dim Str As String
        Dim Tempcmd As SqlCommand
        Try
            Str = "SELECT * FROM " & Table & " WHERE " & Condition
            Tempcmd = New SqlCommand(Str, Connection)
            ' The command must be enlisted in the open transaction, or SqlClient rejects it.
            Tempcmd.Transaction = Transaction
            reader0 = Tempcmd.ExecuteReader
            If reader0.HasRows Then
                reader0.Read()
                MyBase.SetFieldValuesToFieldMembers(reader0)
                ' A second row means Condition was not unique. The fields already hold the first
                ' row's values.
                If reader0.Read Then
                    reader0.Close()
                    Tempcmd.Dispose()
                    Throw New SalesCreditDebitInfoOverflowException(Condition)
                End If
                reader0.Close()
                Tempcmd.Dispose()
            Else
                reader0.Close()
                Tempcmd.Dispose()
                Throw New SalesCreditDebitInfoNotFoundException(Condition)
            End If
        Catch ex As SalesCreditDebitInfoNotFoundException
            Throw ex
        Catch ex1 As SalesCreditDebitInfoOverflowException
            Throw ex1
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every row that Criteria matches, inside the caller's transaction. Criteria is the
    ''' text after WHERE. This always targets SalesCreditDebitInfo, never the table held by an
    ''' instance, so history rows are untouched.
    ''' </summary>
    Public Shared Sub DeleteAll(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, ByVal Criteria As String)
        Dim Cmd As SqlCommand
        Try
            Cmd = New SqlCommand
            With Cmd
                .Connection = Tempcon
                .Transaction = TempTrans
                .CommandText = "Delete From SalesCreditDebitInfo where " & Criteria
                .CommandType = CommandType.Text
                ' A timeout of 0 lets a large delete run without a time limit.
                .CommandTimeout = 0
            End With
            Cmd.ExecuteNonQuery()
            Cmd.Dispose()
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
End Class
End Namespace
