''' <summary>
''' Reads a single SupplierProductMatch row selected by a caller-supplied WHERE condition and copies
''' it into the inherited field members. The conditional constructor does the read at once. Zero
''' matches raise the not-found exception and two or more raise the overflow exception. The query
''' here never adds update locks, whatever IsLockRequired is.
''' </summary>
<Serializable()>
Public Class SupplierProductMatch
    Inherits GenericSupplierProductMatch

    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub

    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            ' Nothing is enough because the override builds its own reader from Condition.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As SupplierProductMatchNotFoundException
            Throw ex
        Catch ex As SupplierProductMatchOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim strSQL As String
            Dim cmd As SqlClient.SqlCommand
            ' Condition is appended as written, so it must already be valid T-SQL, with any
            ' literals quoted by the caller.
            strSQL = "SELECT * FROM " & Me.Table & " WHERE " & Condition
            cmd = New SqlClient.SqlCommand(strSQL, Connection)
            cmd.Transaction = Transaction
            Dim SR As SqlClient.SqlDataReader = cmd.ExecuteReader
            If SR.HasRows Then
                SR.Read()
                MyBase.SetFieldValuesToFieldMembers(SR)
                ' Only the first row is mapped. A further row shows the match was not unique.
                If SR.Read() Then
                    SR.Close()
                    cmd.Dispose()
                    Throw New SupplierProductMatchOverflowException(Condition)
                Else
                    SR.Close()
                    cmd.Dispose()
                End If
            Else
                SR.Close()
                cmd.Dispose()
                Throw New SupplierProductMatchNotFoundException(Condition)
            End If
        Catch ex As SupplierProductMatchNotFoundException
            Throw ex
        Catch ex As SupplierProductMatchOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
