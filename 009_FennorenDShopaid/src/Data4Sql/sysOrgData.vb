Imports System.Data.SqlClient
Imports Fennoren
Namespace Data4Sql
''' <summary>
''' Data class for organization database rows on SQL Server.
''' </summary>
<System.Serializable()> _
Public Class sysOrgData
    Inherits GenericSysOrgData
    ''' <summary>
    ''' Leaves the row unloaded; it only installs a SqlCommand and the SqlServer connection type for
    ''' later use.
    ''' </summary>
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New System.Data.SqlClient.SqlCommand
        ConnectionType = DBConnectionType.SqlServer
    End Sub
    ''' <summary>
    ''' Loads the single row matching Condition. Zero matches throw sysOrgDataNotFoundException, and
    ''' several throw sysOrgDataOverflowException.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New System.Data.SqlClient.SqlCommand
        ConnectionType = DBConnectionType.SqlServer
        Try
            ' The override runs its own SELECT, so Nothing is enough here; the NotFound and
            ' Overflow exceptions propagate out of the constructor.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex1 As sysOrgDataNotFoundException
            Throw ex1
        Catch ex2 As sysOrgDataOverflowException
            Throw ex2
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Queries through its own command and ignores Reader. The reader is closed on every path, so
    ''' the shared connection stays usable.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' Table and Condition are concatenated as given, so Condition must be valid SQL after
            ' WHERE, for example "Code = 'A1'".
            Dim ActionStatement As String = "SELECT * FROM " & Table & " WHERE " & Condition
            Dim ActionCommand As New System.Data.SqlClient.SqlCommand(ActionStatement, Connection)
            ActionCommand.Transaction = Transaction
            Dim Reader1 As System.Data.SqlClient.SqlDataReader = ActionCommand.ExecuteReader
            ' HasRows is true when at least one row matched; Read must still be called to move
            ' onto that first row.
            If Reader1.HasRows Then
                Reader1.Read()
                Try
                    ' Any exception from the base copy goes through the inner Catch, which closes
                    ' the reader and command before rethrowing it unchanged.
                    MyBase.SetFieldValuesToFieldMembers(Reader1)
                Catch
                    Reader1.Close()
                    ActionCommand.Dispose()
                    Throw
                End Try
                ' Reaching a second row means duplicates: if Condition matches three rows, the
                ' fields hold the first row's values and sysOrgDataOverflowException is thrown.
                If Reader1.Read Then
                    Reader1.Close()
                    ActionCommand.Dispose()
                    Throw New sysOrgDataOverflowException(Condition)
                End If
                Reader1.Close()
                ActionCommand.Dispose()
            Else
                Reader1.Close()
                ActionCommand.Dispose()
                Throw New sysOrgDataNotFoundException(Condition)
            End If
        Catch ex1 As sysOrgDataNotFoundException
            Throw ex1
        Catch ex2 As sysOrgDataOverflowException
            Throw ex2
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
End Namespace
