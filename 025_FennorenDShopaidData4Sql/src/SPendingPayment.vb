Imports System.Data.SqlClient
Imports Fennoren.Fennoren
''' <summary>
''' SQL Server data access for pending payments. Besides the single-row load over the generic base,
''' it offers shared methods that copy the whole table into the history table H_SPendingPayments and
''' that delete rows, both run on the caller's connection and transaction.
''' </summary>
<Serializable()> Public Class SPendingPayment
    Inherits GenericSPendingPayment
    ''' <summary>
    ''' Binds a fresh instance to the connection and optional transaction without reading data.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Loads the single row chosen by Condition, raw SQL after WHERE. An omitted IsLockRequired is
    ''' Nothing, that is False, so no UPDLOCK is used.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = Nothing)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.MSSQL
        Try
            ' The override ignores the passed reader and runs its own query; NotFound and Overflow
            ' propagate unchanged.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex1 As Fennoren.DShopaid.SPendingPaymentNotFoundException
            Throw ex1
        Catch ex2 As Fennoren.DShopaid.SPendingPaymentOverflowException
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
            ' UPDLOCK keeps update locks on the rows read until the enclosing transaction
            ' completes, serialising read-then-update on the record.
            If Me.IsLockRequired Then
                SQLString = "SELECT * FROM " & Table & " " & "WITH (UPDLOCK) WHERE " & Condition
            Else
                SQLString = "SELECT * FROM " & Table & " " & "WHERE " & Condition
            End If
            TempCommand = New SqlClient.SqlCommand(SQLString, Connection)
            ' SqlClient requires this when the connection carries a pending local transaction.
            TempCommand.Transaction = Transaction
            TempReader = TempCommand.ExecuteReader()
            ' No rows gives NotFound. One row is mapped and the method returns. With two rows, the
            ' first is mapped and then Overflow is thrown, so fields are already set when the
            ' caller catches it.
            If TempReader.HasRows Then
                TempReader.Read()
                MyBase.SetFieldValuesToFieldMembers(TempReader)

                If TempReader.Read() Then
                    TempReader.Close()
                    TempCommand.Dispose()
                    Throw New SPendingPaymentOverflowException(Condition)
                End If
                TempReader.Close()
                TempCommand.Dispose()
                Return
            Else
                TempReader.Close()
                TempCommand.Dispose()
                Throw New SPendingPaymentNotFoundException(Condition)
            End If
        Catch ex1 As SPendingPaymentNotFoundException
            Throw ex1
        Catch ex2 As SPendingPaymentOverflowException
            Throw ex2
        Catch ex3 As Exception
            Throw ex3
        Finally
            ' Releases the reader and command when ExecuteReader or the base mapping throws before
            ' the explicit cleanup.
            If TempReader IsNot Nothing AndAlso Not TempReader.IsClosed Then
                TempReader.Close()
            End If
            If TempCommand IsNot Nothing Then
                TempCommand.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Snapshots every current row of SPendingPayments into H_SPendingPayments, with
    ''' MonthofStatistics in front of each row as a text literal. The INSERT lists no columns, so
    ''' H_SPendingPayments must begin with that month column and then match the SPendingPayments
    ''' columns in count and order.
    ''' </summary>
    Public Overloads Shared Function CreateTrans(ByVal MonthofStatistics As Date, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing) As Object
        Dim mySQLCmd As SqlClient.SqlCommand
        Dim CMDString As String

        Try

            ' The yyyyMMdd pattern gives a four-digit year, a two-digit month and a two-digit day.
            ' InvariantCulture uses the Gregorian calendar, so the text does not change with the
            ' thread culture's calendar.
            CMDString = "insert into H_SPendingPayments " & _
                        "select '" & MonthofStatistics.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture) & "',* from SPendingPayments"

            mySQLCmd = New SqlClient.SqlCommand
            With mySQLCmd
                .Connection = TempCon
                ' The transaction is attached only when one is supplied, so the copy can also run
                ' on a connection with no open transaction.
                If TempTrans IsNot Nothing Then
                    .Transaction = TempTrans
                End If
                .CommandText = CMDString
                .CommandType = CommandType.Text
                .CommandTimeout = 0 ' No Timeout Value
            End With

            mySQLCmd.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        Finally
            ' Disposes the command on both success and failure; the Nothing check covers an
            ' exception raised before the command was created.
            If mySQLCmd IsNot Nothing Then mySQLCmd.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Deletes from SPendingPayments, the same table CreateTrans copies from, so calling it after
    ''' CreateTrans in one transaction archives and then clears the table. Criteria of Nothing
    ''' removes all rows; any other value is appended after " where ".
    ''' </summary>
    Public Overloads Shared Sub DeleteAll(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, Optional ByVal Criteria As String = Nothing)
        Dim CommandString As String
        Dim mySQLCmd As SqlClient.SqlCommand

        Try

            CommandString = "Delete From SPendingPayments "
            If Criteria IsNot Nothing Then
                CommandString += " where " & Criteria
            End If

            mySQLCmd = New SqlClient.SqlCommand
            With mySQLCmd
                .Connection = Tempcon
                ' Assigned even when Nothing, so TempTrans must match the transaction, if any,
                ' that is open on Tempcon.
                .Transaction = TempTrans
                .CommandText = CommandString
                .CommandType = CommandType.Text
                .CommandTimeout = 0 ' No Timeout Value
            End With

            mySQLCmd.ExecuteNonQuery()
            mySQLCmd.Dispose()
        Catch ex3 As Exception
            Throw ex3
        End Try

    End Sub
End Class
