Imports Fennoren.Data
Imports System.Data.SqlClient
Namespace Data4Sql
''' <summary>
''' SQL Server binding of GenericCPendingPayment. Beyond the load-one-row pattern shared by these
''' classes, it adds a snapshot copy into a history table.
''' </summary>
<Serializable()> _
Public Class CPendingPayment
    Inherits GenericCPendingPayment
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.SqlConnection
    End Sub
    ''' <summary>
    ''' Loads the row matching Condition straight away, throwing CPendingPaymentNotFoundException or
    ''' CPendingPaymentOverflowException unless exactly one row matches.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
                        Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.SqlConnection
        Try
            ' Nothing is passed since the override ignores Reader.
            SetFieldValuesToFieldMembers(Nothing)
        Catch excNotFound As CPendingPaymentNotFoundException
            Throw (excNotFound)
        Catch excOvf As CPendingPaymentOverflowException
            Throw (excOvf)
        Catch exc As Exception
            Throw (exc)
        End Try
    End Sub
    ''' <summary>
    ''' Runs SELECT * FROM Table WHERE Condition and keeps exactly one row. Zero rows gives
    ''' NotFound. A second row gives Overflow, after the first row has already filled the fields.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim sSql As String = "SELECT * FROM " & Table & " WHERE " & Condition
            Dim cmdSel As New SqlClient.SqlCommand(sSql, Connection)
            Dim rdr As SqlClient.SqlDataReader
            ' Commands on a connection with an open transaction must be given that transaction.
            cmdSel.Transaction = Transaction
            rdr = cmdSel.ExecuteReader
            If rdr.HasRows Then
                rdr.Read()
                MyBase.SetFieldValuesToFieldMembers(rdr)
                ' A further row means more than one match.
                If rdr.Read() Then
                    rdr.Close()
                    cmdSel.Dispose()
                    Throw New CPendingPaymentOverflowException(Condition)
                End If
                rdr.Close()
                cmdSel.Dispose()
            Else
                rdr.Close()
                cmdSel.Dispose()
                Throw New CPendingPaymentNotFoundException(Condition)
            End If
        Catch excNotFound As CPendingPaymentNotFoundException
            Throw (excNotFound)
        Catch excOvf As CPendingPaymentOverflowException
            Throw (excOvf)
        Catch exc As Exception
            Throw (exc)
        End Try
    End Sub
    ''' <summary>
    ''' Copies every row of CPendingPayments into H_CPendingPayments, prefixing each row with
    ''' MonthofStatistics formatted as an 8-character yyyyMMdd string. No column list is given, so
    ''' H_CPendingPayments must have that date column first, followed by columns matching
    ''' CPendingPayments in the same order and count.
    ''' </summary>
    Public Shared Function CreateTrans(ByVal MonthofStatistics As DateTime, _
                                    ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing)
        Dim TempCmd As SqlCommand = Nothing
        Try
            Dim tempsql As String
            ' The invariant culture keeps the digits and the Gregorian calendar fixed whatever the
            ' thread culture. The same literal is stamped on every copied row.
            tempsql = "insert into H_CPendingPayments select '" & MonthofStatistics.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture) & "',* from CPendingPayments"
            TempCmd = New SqlCommand
            With TempCmd
                .Connection = TempCon
                ' The transaction is attached only when one is supplied, so the insert can also
                ' run on its own.
                If Not TempTrans Is Nothing Then .Transaction = TempTrans
                .CommandText = tempsql
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            TempCmd.ExecuteNonQuery()
        Catch Exc As Exception
            Throw (Exc)
        Finally
            ' The command is disposed whether or not the insert failed, and the check covers a
            ' failure before it was created.
            If Not TempCmd Is Nothing Then TempCmd.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Deletes from CPendingPayments. Criteria Nothing clears the table, and otherwise the text is
    ''' used as the WHERE clause. The trailing space in the base text only produces a double space
    ''' before "where".
    ''' </summary>
    Public Shared Sub DeleteAll(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, Optional ByVal Criteria As String = Nothing)
        Dim TempCmd As SqlCommand
        Dim TempSql As String
        Try
            TempSql = "Delete From CPendingPayments "
            If Not Criteria Is Nothing Then
                TempSql = TempSql & " where " & Criteria
            End If
            TempCmd = New SqlCommand
            With TempCmd
                .Connection = Tempcon
                .Transaction = TempTrans
                .CommandText = TempSql
                .CommandType = CommandType.Text
                ' Timeout 0 means wait indefinitely.
                .CommandTimeout = 0
            End With
            TempCmd.ExecuteNonQuery()
            TempCmd.Dispose()
        Catch Exc As Exception
            Throw (Exc)
        End Try
    End Sub
End Class
End Namespace
