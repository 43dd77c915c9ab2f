Option Explicit On 
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren.CommonTypes
Namespace Data4Sql
''' <summary>
''' Loads one customer order row through SqlClient by running its own query and passing the
''' positioned reader to the base class for column mapping.
''' </summary>
<Serializable()> Public Class CustomerOrder
    Inherits GenericCustomerOrder
    ''' <summary>
    ''' Creates an empty order with a new SqlCommand as ActionCommand; no query runs here.
    ''' </summary>
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand
    End Sub
    ''' <summary>
    ''' Runs the lookup at once, so construction fails with the not-found or overflow exception when
    ''' Condition does not match exactly one row.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Condition, Connection, Transaction)
        ActionCommand = New SqlCommand
        Try
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch ex As CustomerOrderNotFoundException
            Throw ex
        Catch ex As CustomerOrderOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' The Reader argument is ignored; a new reader is opened on Table filtered by Condition, and
    ''' the result must be exactly one row.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            Dim Query As String
            Dim Command As SqlCommand
            Dim reader_obj As SqlDataReader
            Query = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            Command = New SqlCommand(Query, CType(Me.Connection, SqlConnection))
            ' The command joins the object's transaction, which SqlClient requires when the
            ' connection has a pending local transaction.
            Command.Transaction = CType(Me.Transaction, SqlTransaction)
            reader_obj = Command.ExecuteReader()
            If reader_obj.HasRows Then
                reader_obj.Read()
                MyBase.SetFieldValuesToFieldMembers(reader_obj)
                ' A second row means Condition was not unique; by then the members already hold
                ' the first row's values, but the exception is still raised.
                If reader_obj.Read Then
                    reader_obj.Close()
                    Command.Dispose()
                    Throw New CustomerOrderOverflowException(Me.Condition)
                End If
                reader_obj.Close()
                Command.Dispose()
            Else
                ' No rows: the reader and command are released before the not-found exception
                ' carries Condition back to the caller.
                reader_obj.Close()
                Command.Dispose()
                Throw New CustomerOrderNotFoundException(Me.Condition)
            End If
        Catch ex As CustomerOrderNotFoundException
            Throw ex
        Catch ex As CustomerOrderOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Sub

End Class
End Namespace
