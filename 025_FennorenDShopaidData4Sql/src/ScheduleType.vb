Imports Fennoren.DShopaid.Data
Imports Fennoren.DShopaid
Imports System.Data.SqlClient

<Serializable()> Public Class ScheduleType
    Inherits GenericScheduleType
    ''' <summary>
    ''' Creates an unloaded ScheduleType on the caller's connection and optional transaction; the
    ''' table is not queried.
    ''' </summary>
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Runs the load right away, so the constructor returns only when Condition matches exactly one
    ''' row. Otherwise the not-found or overflow exception reaches the caller.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch NotFoundEx As ScheduleTypeNotFoundException
            Throw NotFoundEx
        Catch OverflowEx As ScheduleTypeOverflowException
            Throw OverflowEx
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Builds and runs its own query from Table and Condition instead of using the Reader argument,
    ''' and passes the first row to the base class to fill the fields.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim SqlCmnd As SqlCommand
        Dim Query As String
        Dim SQLReader As SqlDataReader
        Try
            If Me.IsLockRequired Then
                ' When IsLockRequired is set, UPDLOCK keeps the selected row under an update lock
                ' for the rest of the caller's transaction.
                Query = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                Query = "SELECT * FROM " & Table & " WHERE " & Condition
            End If
            SqlCmnd = New SqlCommand(Query, Connection)
            ' Enlisting the command in the transaction lets it run on a connection that has a
            ' local transaction pending.
            SqlCmnd.Transaction = Transaction
            SQLReader = SqlCmnd.ExecuteReader()
            If SQLReader.HasRows Then
                SQLReader.Read()
                MyBase.SetFieldValuesToFieldMembers(SQLReader)
                ' A second row makes the match ambiguous. The object already holds the first row's
                ' values, but the load is reported as an overflow.
                If SQLReader.Read() Then
                    SQLReader.Close()
                    SqlCmnd.Dispose()
                    Throw New ScheduleTypeOverflowException(Me.Condition)
                End If
                SQLReader.Close()
                SqlCmnd.Dispose()
            Else
                SQLReader.Close()
                SqlCmnd.Dispose()
                Throw New ScheduleTypeNotFoundException(Me.Condition)
            End If
        Catch NotFoundEx As ScheduleTypeNotFoundException
            Throw NotFoundEx
        Catch OverflowEx As ScheduleTypeOverflowException
            Throw OverflowEx
        Catch ex As Exception
            Throw ex
        Finally
            ' The reader is closed only if no branch closed it already, and the command is
            ' disposed only when it was created, so a failure before the query leaves nothing to
            ' release.
            If SQLReader IsNot Nothing AndAlso Not SQLReader.IsClosed Then SQLReader.Close()
            If SqlCmnd IsNot Nothing Then SqlCmnd.Dispose()
        End Try
    End Sub
End Class
