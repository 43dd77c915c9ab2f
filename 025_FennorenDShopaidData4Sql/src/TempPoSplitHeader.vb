Imports System.Security.Permissions
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Data
Imports Fennoren
Imports Fennoren.Win.Shopaid4Sql

<Serializable()> Partial Public Class TempPoSplitHeader
    Inherits GenericTempPoSplitHeader
    ''' <summary>
    ''' Prepares an instance bound to a connection and an optional transaction without reading a
    ''' row. After the base constructor, ActionCommand becomes a new SqlCommand and the connection
    ''' type becomes MSSQL.
    ''' </summary>
    Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Loads the one header row that matches the raw SQL predicate Condition. IsLockRequired adds
    ''' update locks to that read.
    ''' </summary>
    Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False) 'Initialize the record identified by Condition.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
        Try
            ' The override ignores the Nothing reader and issues its own query. A missing match or
            ' a duplicate match surfaces here as the not-found or overflow exception.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As TempPoSplitHeaderNotFoundException
            Throw ex
        Catch ex As TempPoSplitHeaderOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Selects from the base Table with Condition, copies the first row through the base method,
    ''' then checks that no second row exists. Zero rows throws not-found. Two or more rows throw
    ''' overflow after the first row's values were already copied.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim cmd As SqlCommand
        Dim strSql As String
        Dim sdr As SqlDataReader
        Try
            ' For Condition "PoNo = 3" with locking, the query is SELECT * FROM <table> WITH
            ' (UPDLOCK) WHERE PoNo = 3.
            If Me.IsLockRequired = True Then
                strSql = "SELECT * FROM " & Me.Table & " WITH (UPDLOCK) WHERE " & Me.Condition
            Else
                strSql = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            End If
            cmd = New SqlCommand(strSql, Connection)
            ' Uses the caller's transaction so the read is allowed on a connection that has a
            ' pending transaction.
            cmd.Transaction = Me.Transaction
            sdr = cmd.ExecuteReader()
            If sdr.HasRows = True Then
                sdr.Read()
                MyBase.SetFieldValuesToFieldMembers(sdr)
                ' A successful second Read means the predicate was not unique.
                If sdr.Read() = True Then
                    sdr.Close()
                    cmd.Dispose()
                    Throw New TempPoSplitHeaderOverflowException(Me.Condition)
                Else
                    sdr.Close()
                    cmd.Dispose()
                End If
            Else
                sdr.Close()
                cmd.Dispose()
                Throw New TempPoSplitHeaderNotFoundException(Me.Condition)
            End If
        Catch ex As TempPoSplitHeaderNotFoundException
            Throw ex
        Catch ex As TempPoSplitHeaderOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Closes the reader and disposes the command when an exception skipped the explicit
            ' cleanup in the branches above.
            If sdr IsNot Nothing AndAlso sdr.IsClosed() = False Then
                sdr.Close()
            End If
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Removes rows from the fixed table TempPOSplitHeader and returns what ExecuteNonQuery
    ''' reports.
    ''' </summary>
    Public Shared Function DeleteAll( _
           ByVal TempCon As IDbConnection, _
           Optional ByVal TempTrans As IDbTransaction = Nothing, Optional ByVal Criteria As String = Nothing) As Integer
        Dim command As SqlCommand
        Try
            command = New SqlCommand
            command.Connection = TempCon
            command.Transaction = TempTrans
            ' 0 means no command timeout.
            command.CommandTimeout = 0
            command.CommandType = CommandType.Text

            Dim cmdtext As String
            ' A Nothing Criteria truncates the whole table. Otherwise the text becomes "delete
            ' from TempPOSplitHeader where " followed by Criteria unchanged.
            If Criteria Is Nothing Then
                cmdtext = "Truncate Table TempPOSplitHeader"
            Else
                cmdtext = "delete from TempPOSplitHeader where " & Criteria

            End If

            command.CommandText = cmdtext

            Return command.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        Finally
            If command IsNot Nothing Then
                command.Dispose()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Here Criteria is the entire SQL statement, not a WHERE predicate. The first column of the
    ''' first row it returns comes back as an Integer.
    ''' </summary>
    Public Shared Function CheckExists( _
           ByVal TempCon As IDbConnection, _
           Optional ByVal TempTrans As IDbTransaction = Nothing, Optional ByVal Criteria As String = Nothing) As Integer
        Dim command As SqlCommand
        Try
            command = New SqlCommand
            command.Connection = TempCon
            command.Transaction = TempTrans
            command.CommandTimeout = 0
            command.CommandType = CommandType.Text
            ' A Nothing Criteria leaves the command with no text to run.
            Dim CmdText As String = Criteria


            command.CommandText = CmdText


            ' When the statement yields no rows, ExecuteScalar returns Nothing and CInt turns that
            ' into 0. A value that cannot convert to Integer raises an exception, which is
            ' rethrown.
            Return CInt(command.ExecuteScalar())
        Catch ex As Exception
            Throw ex
        Finally
            If command IsNot Nothing Then
                command.Dispose()
            End If
        End Try
    End Function
End Class
