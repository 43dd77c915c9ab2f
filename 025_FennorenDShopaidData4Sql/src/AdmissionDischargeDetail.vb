Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren.DShopaid.Data
Imports Fennoren.DShopaidExceptions

''' <summary>
''' SQL Server form of GenericAdmissionDischargeDetail; it differs from the base only in the command
''' type it installs and in how the condition constructor loads its row.
''' </summary>
<Serializable()> Public Class AdmissionDischargeDetail
    Inherits GenericAdmissionDischargeDetail

    ''' <summary>
    ''' Builds an empty object without querying the database.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlClient.SqlCommand()
        ConnectionType = DBConnectionType.MSSQL
    End Sub

    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlClient.SqlCommand()
        ConnectionType = DBConnectionType.MSSQL
        Try
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch ex As AdmissionDischargeDetailNotFoundException
            Throw ex
        Catch ex As AdmissionDischargeDetailOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal DataReader As IDataReader)
        Dim cmd As SqlClient.SqlCommand = Nothing
        Dim reader As SqlClient.SqlDataReader = Nothing
        Try
            ' The If adds the hint only when locking was asked for: Table "T", Condition "ID = 5"
            ' and no lock give "SELECT * FROM T WHERE ID = 5".
            Dim phrase As String = "SELECT * FROM " & Table & If(IsLockRequired, " WITH (UPDLOCK)", "") & " WHERE " & Condition
            cmd = New SqlCommand(phrase, Connection)
            ' SqlClient will not run a command on a connection with a pending local transaction
            ' unless the command is enlisted in that transaction.
            cmd.Transaction = Transaction
            reader = cmd.ExecuteReader()
            If reader.HasRows Then
                reader.Read()

                MyBase.SetFieldValuesToFieldMembers(reader)

                If reader.Read() Then
                    reader.Close()
                    cmd.Dispose()
                    Throw New AdmissionDischargeDetailOverflowException(Condition)
                End If

                reader.Close()
                cmd.Dispose()
            Else
                reader.Close()
                ' Only a result with zero rows reaches this branch, and the reader and command are
                ' released before the exception so nothing stays open on the connection.
                cmd.Dispose()
                Throw New AdmissionDischargeDetailNotFoundException(Condition)
            End If
        Catch ex As AdmissionDischargeDetailNotFoundException
            Throw ex
        Catch ex As AdmissionDischargeDetailOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Runs on every exit, including failures in ExecuteReader or in the base mapping; the
            ' IsClosed check skips a reader already closed above.
            If reader IsNot Nothing AndAlso Not reader.IsClosed Then reader.Close()
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try
    End Sub

End Class
