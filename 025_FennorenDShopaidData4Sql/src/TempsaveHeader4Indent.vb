Imports System.Security.Permissions
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Data
Imports Fennoren

<Serializable()> Partial Public Class TempsaveHeader4Indent
    Inherits GenericTempsaveHeader4Indent
    ''' <summary>
    ''' Prepares an unloaded instance for the given connection and optional transaction. After the
    ''' base constructor, ActionCommand and the connection type are set for SQL Server.
    ''' </summary>
    Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Loads the single row matched by Condition, which is placed verbatim after WHERE. The
    ''' IsLockRequired flag is passed to the base constructor.
    ''' </summary>
    Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False) 'Initialize the record identified by Condition.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
        Try
            ' Runs the override, which ignores its Reader argument. A missing row or a duplicate
            ' match makes construction fail with the not-found or overflow exception.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As TempsaveHeader4IndentNotFoundException
            Throw ex
        Catch ex As TempsaveHeader4IndentOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Selects the row from the base Table, copies it through the base method, and requires exactly
    ''' one match. Zero rows throws not-found. A second row throws overflow.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim cmd As SqlCommand
        Dim strSql As String
        Dim sdr As SqlDataReader
        Try
            ' Unlike the other loaders here, this one never adds UPDLOCK, whatever IsLockRequired
            ' holds. Condition "IndentNo = 8" gives SELECT * FROM <table> WHERE IndentNo = 8.
            strSql = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            cmd = New SqlCommand(strSql, Connection)
            ' Uses the caller's transaction, which SqlClient requires when the connection has a
            ' pending one.
            cmd.Transaction = Me.Transaction
            sdr = cmd.ExecuteReader()
            If sdr.HasRows = True Then
                sdr.Read()
                MyBase.SetFieldValuesToFieldMembers(sdr)
                ' A second successful Read means Condition matched more than one row.
                If sdr.Read() = True Then
                    sdr.Close()
                    cmd.Dispose()
                    Throw New TempsaveHeader4IndentOverflowException(Me.Condition)
                Else
                    sdr.Close()
                    cmd.Dispose()
                End If
            Else
                sdr.Close()
                cmd.Dispose()
                Throw New TempsaveHeader4IndentNotFoundException(Me.Condition)
            End If
        Catch ex As TempsaveHeader4IndentNotFoundException
            Throw ex
        Catch ex As TempsaveHeader4IndentOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Closes the reader and disposes the command on any exit where they are still open.
            If sdr IsNot Nothing AndAlso sdr.IsClosed() = False Then
                sdr.Close()
            End If
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
        End Try

    End Sub
End Class
