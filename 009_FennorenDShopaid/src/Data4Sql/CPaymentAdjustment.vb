Imports Fennoren.Data
Imports System.Data.SqlClient
Namespace Data4Sql
''' <summary>
''' SQL Server binding of GenericCPaymentAdjustment. Each constructor passes the connection and
''' transaction to the base, then sets ActionCommand to a new SqlCommand and ConnectionType to
''' SqlConnection, so the base's commands are SqlClient commands.
''' </summary>
<Serializable()> _
Public Class CPaymentAdjustment
    Inherits GenericCPaymentAdjustment
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.SqlConnection
    End Sub
    ''' <summary>
    ''' Loads a record as soon as the object is built. Condition is the body of a WHERE clause, and
    ''' the constructor either leaves the fields holding exactly one matching row or throws.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
                        Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.SqlConnection
        Try
            ' Nothing is passed because the override below ignores its Reader argument and opens
            ' its own reader.
            SetFieldValuesToFieldMembers(Nothing)
        Catch excNotFound As CPaymentAdjustmentNotFoundException
            Throw (excNotFound)
        Catch excOvf As CPaymentAdjustmentOverflowException
            Throw (excOvf)
        Catch exc As Exception
            Throw (exc)
        End Try
    End Sub
    ''' <summary>
    ''' Runs "SELECT * FROM &lt;Table&gt; WHERE &lt;Condition&gt;" and requires exactly one match.
    ''' Zero rows throws the NotFound exception. Two or more rows throws the Overflow exception, and
    ''' by then the first row's values have already been copied into the fields.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim sSql As String = "SELECT * FROM " & Table & " WHERE " & Condition
            Dim cmdSel As New SqlClient.SqlCommand(sSql, Connection)
            Dim rdr As SqlClient.SqlDataReader
            ' A command on a connection with a pending local transaction must carry that
            ' transaction, or SqlClient refuses to execute it.
            cmdSel.Transaction = Transaction
            rdr = cmdSel.ExecuteReader
            If rdr.HasRows Then
                ' HasRows only reports that rows exist, and Read moves onto the first row so the
                ' base can read its columns.
                rdr.Read()
                Try
                    MyBase.SetFieldValuesToFieldMembers(rdr)
                Catch
                    rdr.Close()
                    cmdSel.Dispose()
                    Throw
                End Try
                ' A second successful Read means the condition matched more than one row. For
                ' example, a condition that hits two adjustments ends here with the Overflow
                ' exception.
                If rdr.Read() Then
                    rdr.Close()
                    cmdSel.Dispose()
                    Throw New CPaymentAdjustmentOverflowException(Condition)
                End If
                rdr.Close()
                cmdSel.Dispose()
            Else
                rdr.Close()
                cmdSel.Dispose()
                Throw New CPaymentAdjustmentNotFoundException(Condition)
            End If
        Catch excNotFound As CPaymentAdjustmentNotFoundException
            Throw (excNotFound)
        Catch excOvf As CPaymentAdjustmentOverflowException
            Throw (excOvf)
        Catch exc As Exception
            Throw (exc)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes from the CPaymentAdjustment table inside the given transaction. With Criteria left
    ''' as Nothing there is no WHERE clause and every row is removed. Otherwise Criteria is appended
    ''' verbatim after " where ".
    ''' </summary>
    Public Shared Sub DeleteAll(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, Optional ByVal Criteria As String = Nothing)
        Dim TempCmd As SqlCommand
        Dim TempSql As String
        Try
            TempSql = "Delete From CPaymentAdjustment"
            If Not Criteria Is Nothing Then
                TempSql = TempSql & " where " & Criteria
            End If
            TempCmd = New SqlCommand
            With TempCmd
                .Connection = Tempcon
                .Transaction = TempTrans
                .CommandText = TempSql
                .CommandType = CommandType.Text
                ' A CommandTimeout of 0 lets the delete run with no time limit, which matters for
                ' large tables.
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
