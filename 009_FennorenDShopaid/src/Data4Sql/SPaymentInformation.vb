Imports Microsoft.VisualBasic
Imports System
Imports System.Data.SqlClient
Imports System.Data

Namespace Data4Sql

''' <summary>
''' Serializable SQL Server version of the payment information record. It sets a SqlCommand and the
''' Sql connection type after each base constructor, loads by a SqlClient query, and offers a shared
''' bulk delete.
''' </summary>
<System.Serializable()> _
Public Class SPaymentInformation
    Inherits GenericSPaymentInformation
    ''' <summary>
    ''' Constructs an unloaded instance using the connection and the optional transaction.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = Fennoren.DBConnectionType.Sql
    End Sub
    ''' <summary>
    ''' Fetches the unique row selected by Condition during construction. It throws
    ''' SPaymentInformationNotFoundException on zero rows and SPaymentInformationOverflowException
    ''' on more than one.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = Fennoren.DBConnectionType.Sql
        Try
            ' Nothing is passed because the override ignores Reader and queries by itself.
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch ex As SPaymentInformationNotFoundException
            Throw ex
        Catch ex As SPaymentInformationOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim CmdString As String
            Dim Command As SqlCommand

            ' Condition forms the entire WHERE clause as given; "InfoId = 7" produces SELECT *
            ' FROM <Table> WHERE InfoId = 7.
            CmdString = "SELECT * FROM " & Me.Table & " WHERE " & Condition
            Command = New SqlCommand(CmdString, Connection)
            ' Binding the transaction lets the command run on a connection that has a transaction
            ' open.
            Command.Transaction = Transaction
            Dim Myreader As SqlDataReader = Command.ExecuteReader()
            If Myreader.HasRows Then
                Myreader.Read()
                MyBase.SetFieldValuesToFieldMembers(Myreader)
                ' Another readable row means the condition was not unique. The first row has
                ' already been copied before the overflow is thrown.
                If Myreader.Read() Then
                    Myreader.Close()
                    Command.Dispose()
                    Throw New SPaymentInformationOverflowException(Condition)
                Else
                    Myreader.Close()
                    Command.Dispose()
                End If
                Return
            Else
                Myreader.Close()
                Command.Dispose()
                ' Zero rows: the not-found exception reports the Condition used.
                Throw New SPaymentInformationNotFoundException(Condition)
            End If

        Catch ex As SPaymentInformationNotFoundException
            Throw ex
        Catch ex As SPaymentInformationOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Removes rows from SPaymentInformation under the supplied transaction. A Nothing Criteria
    ''' deletes the whole table, and any other value limits the delete to matching rows.
    ''' </summary>
    Public Shared Sub DeleteAll(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, Optional ByVal Criteria As String = Nothing)
        Dim Command As SqlCommand
        Dim CommandStr As String
        Try
            CommandStr = "Delete From SPaymentInformation "
            If Criteria IsNot Nothing Then
                ' The filter is joined after " where " as written, e.g. "PaymentId = 4" deletes
                ' only rows whose PaymentId is 4.
                CommandStr &= " where " & Criteria
            End If
            Command = New SqlCommand
            With Command
                .Connection = Tempcon
                .Transaction = TempTrans
                .CommandText = CommandStr
                .CommandType = CommandType.Text
                ' Zero timeout lets the delete run however long it takes.
                .CommandTimeout = 0
            End With
            Command.ExecuteNonQuery()
            Command.Dispose()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class

End Namespace
