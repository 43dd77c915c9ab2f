Imports Fennoren.Data
Imports System.Data.SqlClient
Namespace Data4Sql
''' <summary>
''' SQL Server binding of GenericCreditDebitMaster. It plugs a SqlCommand and the SqlConnection type
''' into the base after the base constructor stores the connection and transaction.
''' </summary>
<Serializable()> _
Public Class CreditDebitMaster
    Inherits GenericCreditDebitMaster
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.SqlConnection
    End Sub
    ''' <summary>
    ''' Reads the matching CreditDebitMaster row during construction. The result is a filled object
    ''' or a NotFound or Overflow exception.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
                        Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.SqlConnection
        Try
            ' The override opens its own reader, so Reader is Nothing.
            SetFieldValuesToFieldMembers(Nothing)
        Catch excNotFound As CreditDebitMasterNotFoundException
            Throw (excNotFound)
        Catch excOvf As CreditDebitMasterOverflowException
            Throw (excOvf)
        Catch exc As Exception
            Throw (exc)
        End Try
    End Sub
    ''' <summary>
    ''' Runs SELECT * FROM Table WHERE Condition and requires exactly one row. Zero rows throws
    ''' NotFound. Two or more rows throw Overflow after the first row's values have been stored.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim sSql As String = "SELECT * FROM " & Table & " WHERE " & Condition
            Dim cmdSel As New SqlClient.SqlCommand(sSql, Connection)
            Dim rdr As SqlClient.SqlDataReader
            ' Commands on a connection inside a local transaction must reference it.
            cmdSel.Transaction = Transaction
            rdr = cmdSel.ExecuteReader
            If rdr.HasRows Then
                rdr.Read()
                Try
                    MyBase.SetFieldValuesToFieldMembers(rdr)
                Catch
                    rdr.Close()
                    cmdSel.Dispose()
                    Throw
                End Try
                ' A second row means the condition is ambiguous.
                If rdr.Read() Then
                    rdr.Close()
                    cmdSel.Dispose()
                    Throw New CreditDebitMasterOverflowException(Condition)
                End If
                rdr.Close()
                cmdSel.Dispose()
            Else
                rdr.Close()
                cmdSel.Dispose()
                Throw New CreditDebitMasterNotFoundException(Condition)
            End If
        Catch excNotFound As CreditDebitMasterNotFoundException
            Throw (excNotFound)
        Catch excOvf As CreditDebitMasterOverflowException
            Throw (excOvf)
        Catch exc As Exception
            Throw (exc)
        End Try
    End Sub
End Class
End Namespace
