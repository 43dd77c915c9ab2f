' Loads one sysOrgData row from SQL Server into the inherited field members. The conditional
' constructor stores the caller's WHERE condition through the base class and then runs
' SetFieldValuesToFieldMembers. That method selects from the table, optionally under update locks,
' maps the first row and requires that no second row follows. No match raises the not-found
' exception and several matches raise the overflow exception, each carrying the condition.
Imports System.Data.SqlClient


Imports Fennoren.Win.Shopaid.Data

<Serializable()>
Public Class sysOrgData
    Inherits GenericSysOrgData
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub

    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            ' The reader argument is unused by the override, which builds its own query from
            ' Condition.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As sysOrgDataNotFoundException
            Throw ex
        Catch ex As sysOrgDataOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim cmd As SqlCommand
        Dim strSQL As String
        Dim SR As SqlDataReader
        Try


            If IsLockRequired Then
                ' With IsLockRequired, UPDLOCK holds update locks on the matched rows until the
                ' caller's transaction ends.
                strSQL = "SELECT * FROM " & Me.Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                strSQL = "SELECT * FROM " & Me.Table & " WHERE " & Condition
            End If
            cmd = New SqlCommand(strSQL, Connection)
            cmd.Transaction = Transaction
            SR = cmd.ExecuteReader

            If SR.HasRows Then
                SR.Read()
                MyBase.SetFieldValuesToFieldMembers(SR)
                ' Fields already hold the first row. A second successful Read shows the condition
                ' matched more than one row.
                If SR.Read() Then
                    SR.Close()
                    cmd.Dispose()
                    Throw New sysOrgDataOverflowException(Condition)
                Else
                    SR.Close()
                    cmd.Dispose()
                End If
            Else
                SR.Close()
                cmd.Dispose()
                Throw New sysOrgDataNotFoundException(Condition)
            End If
        Catch ex As sysOrgDataNotFoundException
            Throw ex
        Catch ex As sysOrgDataOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Runs on every path, closing a reader that an exception left open and disposing the
            ' command.
            If SR IsNot Nothing AndAlso Not SR.IsClosed Then SR.Close()
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try
    End Sub
End Class
