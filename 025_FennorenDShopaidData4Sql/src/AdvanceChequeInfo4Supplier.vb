Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren.DShopaid.Data
Imports Fennoren.DShopaidExceptions

''' <summary>
''' SQL Server form of GenericAdvanceChequeInfo4Supplier; the second constructor turns a WHERE
''' condition into a loaded record or an exception.
''' </summary>
<Serializable()> Public Class AdvanceChequeInfo4Supplier
    Inherits GenericAdvanceChequeInfo4Supplier

    ''' <summary>
    ''' No query runs here; only the SQL Server command and connection type are set.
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
        Catch ex As AdvanceChequeInfo4SupplierNotFoundException
            Throw ex
        Catch ex As AdvanceChequeInfo4SupplierOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal DataReader As IDataReader)
        Dim cmd As SqlClient.SqlCommand
        Dim reader As SqlClient.SqlDataReader
        Try
            Dim lockphrase As String
            If IsLockRequired Then
                ' The two branches differ only in the UPDLOCK hint, chosen by the IsLockRequired
                ' flag from the constructor.
                lockphrase = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                lockphrase = "SELECT * FROM " & Table & " WHERE " & Condition
            End If

            cmd = New SqlCommand(lockphrase, Connection)
            cmd.Transaction = Transaction
            reader = cmd.ExecuteReader()
            ' HasRows detects an empty result before any Read, and Read then moves onto the first
            ' row for the base to map.
            If reader.HasRows Then
                reader.Read()

                MyBase.SetFieldValuesToFieldMembers(reader)

                ' Example: a condition matching two rows maps the first, then this Read returns
                ' True and AdvanceChequeInfo4SupplierOverflowException is raised.
                If reader.Read() Then
                    reader.Close()
                    cmd.Dispose()
                    Throw New AdvanceChequeInfo4SupplierOverflowException(Condition)
                End If

                reader.Close()
                cmd.Dispose()
            Else
                reader.Close()
                cmd.Dispose()

                Throw New AdvanceChequeInfo4SupplierNotFoundException(Condition)
            End If
        Catch ex As AdvanceChequeInfo4SupplierNotFoundException
            Throw ex
        Catch ex As AdvanceChequeInfo4SupplierOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' A SqlConnection allows one open reader at a time unless multiple active result sets
            ' are enabled, so closing it here keeps the connection usable by later commands even
            ' after a failure.
            If reader IsNot Nothing AndAlso Not reader.IsClosed Then reader.Close()
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try
    End Sub

End Class
