Imports System.data.SqlClient

''' <summary>
''' Ties the inherited CustomerContactDetail record to SQL Server; the Condition constructor reads
''' its single row before returning.
''' </summary>
<Serializable()> _
Public Class CustomerContactDetail
    Inherits GenericCustomerContactDetail

    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub

    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL

        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ce As CustomerContactDetailNotFoundException
            Throw ce
        Catch co As CustomerContactDetailOverflowException
            Throw co
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim SqlCmdText As String

        Try
            ' One expression builds both variants; with IsLockRequired True the text is SELECT *
            ' FROM, the table, WITH (UPDLOCK), WHERE, then Condition.
            SqlCmdText = "SELECT * FROM " & Table & If(IsLockRequired, " WITH (UPDLOCK)", "") & " WHERE " & Condition
            Dim Command = New SqlClient.SqlCommand(SqlCmdText, Connection)
            Command.Transaction = Transaction
            Dim Reader0 = Command.ExecuteReader()

            If Reader0.HasRows Then
                Reader0.Read()
                ' With no Finally in this method, this inner handler is what closes the reader and
                ' command if the base fill throws; the bare Throw passes the original exception on
                ' unchanged.
                Try
                    MyBase.SetFieldValuesToFieldMembers(Reader0)
                Catch
                    Reader0.Close()
                    Command.Dispose()
                    Throw
                End Try

                ' A second row means Condition is not unique;
                ' CustomerContactDetailOverflowException is raised after the base fill has already
                ' run on the first row.
                If Reader0.Read Then
                    Reader0.Close()
                    Command.Dispose()
                    Throw New CustomerContactDetailOverflowException(Condition)
                End If

                Reader0.Close()
                Command.Dispose()
            Else
                ' An empty result is closed out before throwing so no reader stays open on
                ' Connection.
                Reader0.Close()
                Command.Dispose()
                Throw New CustomerContactDetailNotFoundException(Condition)

            End If
        Catch cne As CustomerContactDetailNotFoundException
            Throw cne
        Catch deo As CustomerContactDetailOverflowException
            Throw deo
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


End Class
