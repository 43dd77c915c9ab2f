Option Explicit On 
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren.CommonTypes
Namespace Data4Sql
''' <summary>
''' Loads a single customer rate category row through SqlClient and offers a bulk delete on the
''' CustomerRateCategory table.
''' </summary>
<Serializable()> Public Class CustomerRateCategory
    Inherits GenericCustomerRateCategory
    ''' <summary>
    ''' Starts an unsaved object with a new SqlCommand as ActionCommand and the SqlClient connection
    ''' type.
    ''' </summary>
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.SQLNewClient
    End Sub
    ''' <summary>
    ''' Loads the row matching Condition straight away; the not-found and overflow exceptions from
    ''' the lookup reach the caller.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.SQLNewClient
        Try
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch ex As CustomerRateCategoryNotFoundException
            Throw ex
        Catch ex As CustomerRateCategoryOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Builds "SELECT * FROM Table WHERE Condition" and requires exactly one row; the Reader
    ''' argument is not read.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            Dim Query As String
            Dim Command As SqlCommand
            Dim reader_obj As SqlDataReader
            Query = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            Command = New SqlCommand(Query, CType(Me.Connection, SqlConnection))
            ' The SqlCommand must carry the transaction that is open on the connection, otherwise
            ' SqlClient refuses to run it.
            Command.Transaction = CType(Me.Transaction, SqlTransaction)
            reader_obj = Command.ExecuteReader()
            If reader_obj.HasRows Then
                ' The base method reads from the current row, so the reader is advanced to the
                ' first row before the call.
                reader_obj.Read()
                MyBase.SetFieldValuesToFieldMembers(reader_obj)
                ' For example, a Condition matching two categories loads the first, finds the
                ' second here and raises the overflow exception.
                If reader_obj.Read Then
                    reader_obj.Close()
                    Command.Dispose()
                    Throw New CustomerRateCategoryOverflowException(Me.Condition)
                End If
                reader_obj.Close()
                Command.Dispose()
            Else
                ' With no rows, the reader is closed and the command disposed before the not-found
                ' exception is raised.
                reader_obj.Close()
                Command.Dispose()
                Throw New CustomerRateCategoryNotFoundException(Me.Condition)
            End If
        Catch ex As CustomerRateCategoryNotFoundException
            Throw ex
        Catch ex As CustomerRateCategoryOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Deletes every CustomerRateCategory row matching Condition, inside the given transaction.
    ''' </summary>
    Public Shared Sub DeleteAll(ByVal Tempcon As System.Data.IDbConnection, ByVal TempTrans As System.Data.IDbTransaction, ByVal Condition As String)
        Dim Command As SqlCommand
        Try
            Command = New SqlCommand()
            With Command
                .Connection = CType(Tempcon, SqlConnection)
                .Transaction = CType(TempTrans, SqlTransaction)
                ' Condition is appended as raw SQL after "where", so the caller supplies a full,
                ' correctly quoted condition.
                .CommandText = "Delete From CustomerRateCategory" & " where " & Condition
                .CommandType = CommandType.Text
                ' Zero disables the command timeout, so the delete runs until it finishes.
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
