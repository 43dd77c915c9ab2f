Imports Fennoren.DShopaid
Imports System.Data.SqlClient

''' <summary>
''' SQL Server form of GenericProductUOM. The condition constructor loads exactly one row matching a
''' caller-supplied WHERE clause. The overridden loader reports zero rows and more than one row as
''' separate exceptions.
''' </summary>
<Serializable()> Public Class ProductUOM
    Inherits GenericProductUOM
    ''' <summary>
    ''' Creates a record without touching the database. Only the SQL Server command object and
    ''' connection type are set on the base.
    ''' </summary>
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlClient.SqlCommand()
        MyBase.ConnectionType = DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Loads immediately. Condition is raw SQL predicate text, and IsLockRequired adds an update
    ''' lock held until Transaction ends.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlClient.SqlCommand()
        MyBase.ConnectionType = DBConnectionType.MSSQL
        Try
            ' Nothing is passed because the override below ignores its Reader argument and opens
            ' its own reader.
            SetFieldValuesToFieldMembers(Nothing)
        Catch exc1 As ProductUOMNotFoundException
            Throw exc1
        Catch exc2 As ProductUOMOverflowException
            Throw exc2
        Catch exc3 As System.Exception
            Throw exc3
        End Try
    End Sub

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            Dim sqlcmd As System.Data.SqlClient.SqlCommand
            ' With IsLockRequired True, Table "T" and Condition "Id = 5", this yields "SELECT *
            ' FROM T WITH (UPDLOCK) WHERE Id = 5". Condition is appended verbatim, so it must be
            ' valid T-SQL for that table.
            Dim cmdtext As String = "SELECT * FROM " + MyBase.Table + If(MyBase.IsLockRequired, " WITH (UPDLOCK)", "") + " WHERE " + MyBase.Condition
            sqlcmd = New SqlClient.SqlCommand(cmdtext, MyBase.Connection)
            ' SqlClient rejects a command run on a connection with a pending local transaction
            ' unless the command is enlisted in it.
            sqlcmd.Transaction = MyBase.Transaction

            Dim sqlrdr As System.Data.SqlClient.SqlDataReader = sqlcmd.ExecuteReader
            If sqlrdr.HasRows Then
                sqlrdr.Read()
                Try
                    ' If the base mapping fails, the reader is closed and the command disposed
                    ' before the original exception is rethrown. This keeps an open reader from
                    ' blocking the connection.
                    MyBase.SetFieldValuesToFieldMembers(sqlrdr)
                Catch
                    sqlrdr.Close()
                    sqlcmd.Dispose()
                    Throw
                End Try
                ' A second successful Read means Condition matched more than one row. The first
                ' row's values have already been copied in, but the call still fails.
                If sqlrdr.Read Then
                    sqlrdr.Close()
                    sqlcmd.Dispose()
                    Throw New ProductUOMOverflowException(MyBase.Condition)
                Else
                    sqlrdr.Close()
                    sqlcmd.Dispose()
                End If
            Else
                ' Closing before throwing frees the connection, which holds only one open reader
                ' at a time without MARS.
                sqlrdr.Close()
                sqlcmd.Dispose()
                Throw New ProductUOMNotFoundException(MyBase.Condition)
            End If
        Catch exc3 As ProductUOMNotFoundException
            Throw exc3
        Catch exc4 As ProductUOMOverflowException
            Throw exc4
        Catch exc5 As System.Exception
            Throw exc5
        End Try
    End Sub
End Class
