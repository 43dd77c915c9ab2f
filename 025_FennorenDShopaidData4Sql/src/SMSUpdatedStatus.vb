Imports System.Data.SqlClient
Imports Fennoren.Fennoren
''' <summary>
''' SqlClient form of the updated-status record. The generic base maps the columns, and this class
''' supplies the SQL Server command and the single-row load.
''' </summary>
<Serializable()> Public Class SMSUpdatedStatus
    Inherits GenericSmsUpdatedStatus
    ''' <summary>
    ''' Creates an instance bound to the connection and optional transaction; no query runs.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Reads the single row selected by Condition, a raw SQL predicate. Leaving IsLockRequired as
    ''' Nothing means False, so the SELECT runs without UPDLOCK.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = Nothing)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.MSSQL

        Try
            ' The reader argument is unused by the override, which runs its own query; its
            ' NotFound and Overflow exceptions propagate to the caller as is.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex1 As Fennoren.DShopaid.SMSUpdatedStatusNotFoundException
            Throw ex1
        Catch ex2 As Fennoren.DShopaid.SMSUpdatedStatusOverflowException
            Throw ex2
        Catch ex3 As Exception
            Throw ex3
        End Try
    End Sub
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim TempCommand As SqlCommand
        Dim SQLString As String
        Dim TempReader As SqlClient.SqlDataReader
        Try
            If Me.IsLockRequired Then
                ' With UPDLOCK, SQL Server keeps update locks on the selected rows for the rest of
                ' the enclosing transaction, which serialises read-then-update sequences on the
                ' same record.
                SQLString = "SELECT * FROM " & Table & " " & "WITH (UPDLOCK) WHERE " & Condition
            Else
                SQLString = "SELECT * FROM " & Table & " " & "WHERE " & Condition
            End If
            TempCommand = New SqlClient.SqlCommand(SQLString, Connection)
            ' Required whenever the connection has a pending local transaction, or SqlClient
            ' rejects the command.
            TempCommand.Transaction = Transaction
            TempReader = TempCommand.ExecuteReader()
            ' If no rows come back, NotFound is thrown. If exactly one comes back, it is mapped
            ' and the method returns. If a second row exists, the first has already been mapped
            ' before Overflow is thrown.
            If TempReader.HasRows Then
                TempReader.Read()
                MyBase.SetFieldValuesToFieldMembers(TempReader)

                If TempReader.Read() Then
                    TempReader.Close()
                    TempCommand.Dispose()
                    Throw New SMSUpdatedStatusOverflowException(Condition)
                End If
                TempReader.Close()
                TempCommand.Dispose()
                Return
            Else
                TempReader.Close()
                TempCommand.Dispose()
                Throw New SMSUpdatedStatusNotFoundException(Condition)
            End If
        Catch ex1 As SMSUpdatedStatusNotFoundException
            Throw ex1
        Catch ex2 As SMSUpdatedStatusOverflowException
            Throw ex2
        Catch ex3 As Exception
            Throw ex3
        Finally
            ' Covers failures in ExecuteReader or in the base mapping, where the Close and Dispose
            ' calls inside the Try never run.
            If TempReader IsNot Nothing AndAlso Not TempReader.IsClosed Then
                TempReader.Close()
            End If
            If TempCommand IsNot Nothing Then
                TempCommand.Dispose()
            End If
        End Try

    End Sub

End Class
