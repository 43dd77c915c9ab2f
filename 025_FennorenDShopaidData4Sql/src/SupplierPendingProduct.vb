''' <summary>
''' Loads one SupplierPendingProduct row from SQL Server into the inherited field members. The
''' conditional constructor passes a caller-supplied WHERE condition to the base class and then runs
''' SetFieldValuesToFieldMembers. That method queries the table, hands the first row to the base
''' mapping and requires exactly one match. No rows raises the not-found exception and a second row
''' raises the overflow exception, each carrying the condition. When IsLockRequired is set, the read
''' takes update locks, which last until the caller's transaction ends.
''' </summary>
<Serializable()>
Public Class SupplierPendingProduct
    Inherits GenericSupplierPendingProduct

    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Runs after the base constructor, replacing ActionCommand with a SQL Server command and
        ' marking the connection type as MSSQL.
        ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub

    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            ' The override ignores its Reader argument and opens its own reader from Condition, so
            ' Nothing is enough here.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As SupplierPendingProductNotFoundException
            Throw ex
        Catch ex As SupplierPendingProductOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim cmd As SqlClient.SqlCommand
        Dim strSQL As String
        Dim SR As SqlClient.SqlDataReader
        Try
            If IsLockRequired Then
                ' UPDLOCK keeps other writers off the selected rows until the enclosing
                ' transaction ends. Without a Transaction, the locks end with the statement.
                strSQL = "SELECT * FROM " & Me.Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                strSQL = "SELECT * FROM " & Me.Table & " WHERE " & Condition
            End If
            cmd = New SqlClient.SqlCommand(strSQL, Connection)
            cmd.Transaction = Transaction
            SR = cmd.ExecuteReader
            If SR.HasRows Then
                SR.Read()
                MyBase.SetFieldValuesToFieldMembers(SR)
                ' A second successful Read means the condition matched more than one row. The
                ' fields already hold the first row when the overflow exception is raised.
                If SR.Read() Then
                    SR.Close()
                    cmd.Dispose()
                    Throw New SupplierPendingProductOverflowException(Condition)
                Else
                    SR.Close()
                    cmd.Dispose()
                End If
            Else
                SR.Close()
                cmd.Dispose()
                Throw New SupplierPendingProductNotFoundException(Condition)
            End If
        Catch ex As SupplierPendingProductNotFoundException
            Throw ex
        Catch ex As SupplierPendingProductOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Runs on every path. It closes a reader that an exception left open and disposes the
            ' command, even if it was already disposed above.
            If SR IsNot Nothing AndAlso Not SR.IsClosed Then SR.Close()
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try
    End Sub

End Class
