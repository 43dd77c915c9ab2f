Imports Fennoren.DShopaid
Imports System.Data.SqlClient

''' <summary>
''' SQL Server form of GenericProformaBillPayments. Constructing it with a condition reads the
''' single matching row and fails when no row or several rows match.
''' </summary>
<Serializable()> Public Class ProformaBillPayments
    Inherits GenericProformaBillPayments
    ''' <summary>
    ''' Builds a record without loading anything. The base only receives a SqlCommand as
    ''' ActionCommand and MSSQL as ConnectionType.
    ''' </summary>
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlClient.SqlCommand()
        MyBase.ConnectionType = DBConnectionType.MSSQL
    End Sub
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlClient.SqlCommand()
        MyBase.ConnectionType = DBConnectionType.MSSQL
        Try
            ' Reader is Nothing because the override runs its own SELECT. If a NotFound or
            ' Overflow exception is raised, the caller gets no constructed object.
            SetFieldValuesToFieldMembers(Nothing)
        Catch exc1 As ProformaBillPaymentsNotFoundException
            Throw exc1
        Catch exc2 As ProformaBillPaymentsOverflowException
            Throw exc2
        Catch exc3 As System.Exception
            Throw exc3
        End Try
    End Sub

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim sqlcmd As System.Data.SqlClient.SqlCommand
        Dim cmdtext As String
        Dim sqlrdr As System.Data.SqlClient.SqlDataReader
        Try
            ' UPDLOCK takes an update lock on the rows read and keeps it until the enclosing
            ' transaction ends. Another session asking for the same lock waits until then.
            If MyBase.IsLockRequired Then
                cmdtext = "SELECT * FROM " + MyBase.Table + " WITH (UPDLOCK) WHERE " + MyBase.Condition
            Else
                cmdtext = "SELECT * FROM " + MyBase.Table + " WHERE " + MyBase.Condition
            End If
            sqlcmd = New SqlClient.SqlCommand(cmdtext, MyBase.Connection)
            ' The command must be enlisted when Connection has an open SqlTransaction, or
            ' SqlClient refuses to run it. A Nothing Transaction runs the query outside any
            ' transaction.
            sqlcmd.Transaction = MyBase.Transaction

            sqlrdr = sqlcmd.ExecuteReader
            If sqlrdr.HasRows Then
                sqlrdr.Read()
                ' A failure inside the base mapping leaves the reader open here. The Finally block
                ' below then closes it.
                MyBase.SetFieldValuesToFieldMembers(sqlrdr)
                ' Exactly one row is the rule. A second row raises Overflow with the condition
                ' text, after the first row's values have already been handed to the base.
                If sqlrdr.Read Then
                    sqlrdr.Close()
                    sqlcmd.Dispose()
                    Throw New ProformaBillPaymentsOverflowException(MyBase.Condition)
                Else
                    sqlrdr.Close()
                    sqlcmd.Dispose()
                End If
            Else
                sqlrdr.Close()
                sqlcmd.Dispose()
                Throw New ProformaBillPaymentsNotFoundException(MyBase.Condition)
            End If
        Catch exc3 As ProformaBillPaymentsNotFoundException
            Throw exc3
        Catch exc4 As ProformaBillPaymentsOverflowException
            Throw exc4
        Catch exc5 As System.Exception
            Throw exc5
        Finally
            ' VB starts these locals as Nothing, so the checks also cover a failure before the
            ' command or reader exists. IsClosed skips readers that were already closed on the
            ' normal paths.
            If sqlrdr IsNot Nothing AndAlso Not sqlrdr.IsClosed Then
                sqlrdr.Close()
            End If

            If sqlcmd IsNot Nothing Then
                sqlcmd.Dispose()
            End If
        End Try
    End Sub
End Class
