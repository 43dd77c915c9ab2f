Imports Fennoren.Data
Imports System.Data.SqlClient
Namespace Data4Sql
''' <summary>
''' SQL Server binding of GenericClientInformation. It also counts how many recorded clients still
''' have a live server session.
''' </summary>
<Serializable()> _
Public Class ClientInformation
    Inherits GenericClientInformation
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.SqlConnection
    End Sub
    ''' <summary>
    ''' Reads the single ClientInformation row matching Condition during construction. Zero matches
    ''' throws NotFound and several matches throw Overflow.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
                        Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.SqlConnection
        Try
            ' The override ignores Reader and opens its own.
            SetFieldValuesToFieldMembers(Nothing)
        Catch excNotFound As ClientInformationNotFoundException
            Throw (excNotFound)
        Catch excOvf As ClientInformationOverflowException
            Throw (excOvf)
        Catch exc As Exception
            Throw (exc)
        End Try
    End Sub
    ''' <summary>
    ''' Builds SELECT * FROM Table WHERE Condition and accepts exactly one row, copying the first
    ''' row into the fields before checking for a second.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim sSql As String = "SELECT * FROM " & Table & " WHERE " & Condition
            Dim cmdSel As New SqlClient.SqlCommand(sSql, Connection)
            Dim rdr As SqlClient.SqlDataReader
            ' Required when the connection has a pending transaction.
            cmdSel.Transaction = Transaction
            rdr = cmdSel.ExecuteReader
            If rdr.HasRows Then
                rdr.Read()
                Try
                    MyBase.SetFieldValuesToFieldMembers(rdr)
                Catch
                    rdr.Close()
                    cmdSel.Dispose()
                    Throw
                End Try
                ' Succeeds only when a second row exists, so an ambiguous condition ends in
                ' Overflow.
                If rdr.Read() Then
                    rdr.Close()
                    cmdSel.Dispose()
                    Throw New ClientInformationOverflowException(Condition)
                End If
                rdr.Close()
                cmdSel.Dispose()
            Else
                rdr.Close()
                cmdSel.Dispose()
                Throw New ClientInformationNotFoundException(Condition)
            End If
        Catch excNotFound As ClientInformationNotFoundException
            Throw (excNotFound)
        Catch excOvf As ClientInformationOverflowException
            Throw (excOvf)
        Catch exc As Exception
            Throw (exc)
        End Try
    End Sub
    ''' <summary>
    ''' Counts ClientInformation rows that match a current SQL Server session. A row counts only if
    ''' its ConnectionId equals a session's spid and its ConnectionTime equals that session's
    ''' login_time. A spid reused by a later login therefore does not match an old record. Each
    ''' matching pair is counted, so duplicate ClientInformation rows for one session count more
    ''' than once.
    ''' </summary>
    Public Shared Function GetActiveClients(ByVal TempCon As IDbConnection) As Integer
        Dim TempCmd As SqlCommand
        Try
            Dim tempsql As String
            tempsql = "select count(*)as ActiveUsers from Master.dbo.sysprocesses"
            tempsql = tempsql & " inner join ClientInformation"
            tempsql = tempsql & " on ClientInformation.ConnectionId=Master.dbo.sysprocesses.spid"
            tempsql = tempsql & " and ClientInformation.ConnectionTime=Master.dbo.sysprocesses.Login_Time"

            TempCmd = New SqlCommand
            TempCmd.CommandText = tempsql
            TempCmd.CommandType = CommandType.Text
            TempCmd.CommandTimeout = 0
            TempCmd.CommandText = tempsql
            TempCmd.Connection = TempCon
            ' count(*) comes back as an Object holding an int and is converted implicitly to
            ' Integer. When nothing matches the result is 0.
            Dim Applications As Integer = TempCmd.ExecuteScalar
            Return Applications
        Catch Exc As Exception
            Throw Exc
        Finally
            ' Runs on both the success and the error path, so the command is always released.
            TempCmd.Dispose()
        End Try

    End Function
End Class
End Namespace
