Option Explicit On
Option Strict On
''' <summary>
''' SQL Server form of the generic linked-ledger master record; the condition constructor loads
''' exactly one row matching Condition into the fields.
''' </summary>
<Serializable()> _
Public Class FALinkedLedgerMaster
    Inherits GenericFALinkedLedgerMaster

#Region "Constructor"
    ''' <summary>
    ''' Creates an empty record bound to the connection; no query runs.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
    End Sub

    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
        Try
            ' Runs the single-row load. A missing row or extra rows end construction with the
            ' matching not-found or overflow exception.
            SetFieldValuesToFieldMembers(Nothing)
        Catch notFound As FALinkedLedgerMasterNotFoundException
            Throw notFound
        Catch overflow As FALinkedLedgerMasterOverflowException
            Throw overflow
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "Methods"
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            Dim commandText As String
            ' The If() adds WITH (UPDLOCK) only when IsLockRequired is True, e.g. Condition "Code
            ' = 'A1'" with Table T gives SELECT * FROM T WITH (UPDLOCK) WHERE Code = 'A1'.
            commandText = "SELECT * FROM " & MyBase.Table & If(IsLockRequired, " WITH (UPDLOCK)", "") & " WHERE " & MyBase.Condition
            Dim sqlCmd As New SqlClient.SqlCommand(commandText, CType(MyBase.Connection, SqlClient.SqlConnection))
            sqlCmd.Transaction = CType(MyBase.Transaction, SqlClient.SqlTransaction)
            ' ExecuteReader needs an open connection. The reader and command are then released by
            ' hand on each path below, because no Finally block covers them here.
            Dim sqlReader As SqlClient.SqlDataReader = sqlCmd.ExecuteReader()
            If sqlReader.HasRows Then
                sqlReader.Read()
                ' On a mapping failure the reader and command are closed first, and then plain
                ' Throw passes the original error on.
                Try
                    MyBase.SetFieldValuesToFieldMembers(sqlReader)
                Catch
                    sqlReader.Close()
                    sqlCmd.Dispose()
                    Throw
                End Try
                ' Checked only after the fields take the first row, so an overflow leaves them
                ' holding that row.
                If sqlReader.Read Then      '--Row cannot be overflow
                    sqlReader.Close()
                    sqlCmd.Dispose()
                    Throw New FALinkedLedgerMasterOverflowException(MyBase.Condition)
                End If
                sqlReader.Close()
                sqlCmd.Dispose()
            Else
                sqlReader.Close()
                sqlCmd.Dispose()
                Throw New FALinkedLedgerMasterNotFoundException(MyBase.Condition)
            End If
        Catch notFound As FALinkedLedgerMasterNotFoundException
            Throw notFound
        Catch overflow As FALinkedLedgerMasterOverflowException
            Throw overflow
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

End Class
