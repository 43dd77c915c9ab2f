Namespace Data4Sql
''' <summary>
''' SQL Server form of GenericMailScheduledInformation: the Condition constructor loads one row, and
''' GetLastCode reads the highest ScheduleId in the table.
''' </summary>
<Serializable()> Public Class MailScheduledInformation
    Inherits GenericMailScheduledInformation

#Region "Constructors"
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.SqlServer
    End Sub


    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
                             Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, _
                             Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.SqlServer

        Try
            ' Runs the single-row load; the override does not use the Reader argument.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As MailScheduledInformationNotFoundException
            Throw ex
        Catch ex As MailScheduledInformationOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim ActionCommand As SqlClient.SqlCommand

            ActionCommand = New SqlClient.SqlCommand("SELECT * FROM " & Table & " WHERE " & Condition, CType(Connection, SqlClient.SqlConnection))
            ActionCommand.Transaction = CType(Transaction, SqlClient.SqlTransaction)
            Dim DataReader As SqlClient.SqlDataReader = ActionCommand.ExecuteReader
            If DataReader.HasRows = True Then
                Try
                    ' Read sits inside this Try, so a failing Read also closes the reader and
                    ' disposes the command before the exception moves on.
                    DataReader.Read()
                    MyBase.SetFieldValuesToFieldMembers(DataReader)
                Catch ex As Exception
                    DataReader.Close()
                    ActionCommand.Dispose()
                    Throw
                End Try
                ' Any second row makes the match ambiguous, so the overflow exception is raised
                ' after the first row has been copied.
                If DataReader.Read Then
                    DataReader.Close()
                    ActionCommand.Dispose()
                    Throw New MailScheduledInformationOverflowException(Condition)
                End If
                DataReader.Close()
                ActionCommand.Dispose()
            Else
                DataReader.Close()
                ActionCommand.Dispose()
                Throw New MailScheduledInformationNotFoundException(Condition)
            End If
        Catch ex As MailScheduledInformationNotFoundException
            Throw ex
        Catch ex As MailScheduledInformationOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns the highest ScheduleId, or 0 when the table is empty; for ids 4, 9 and 12 the result
    ''' is 12.
    ''' </summary>
    Public Shared Function GetLastCode(ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Integer
        Dim LastCode As Integer = 0

        Dim ActionCommand As SqlClient.SqlCommand

        Try
            ActionCommand = New SqlClient.SqlCommand()
            ActionCommand.Connection = CType(Con, SqlClient.SqlConnection)
            ' Without a transaction the command runs on its own, and the update locks last only
            ' for that statement.
            If Not (Trans Is Nothing) Then
                ActionCommand.Transaction = CType(Trans, SqlClient.SqlTransaction)
            End If
            ' IsNull turns the Max of an empty table from NULL into 0, and updLock takes update
            ' locks that, inside a transaction, stay held until it ends, so a second caller doing
            ' the same read in its own transaction waits.
            ActionCommand.CommandText = "select IsNull(Max(ScheduleId),0) as LastId from MailScheduledInformation with (updLock)"
            ActionCommand.CommandType = CommandType.Text
            ' A timeout of 0 makes the command wait without limit, including while it is blocked
            ' on those locks.
            ActionCommand.CommandTimeout = 0

            LastCode = CInt(ActionCommand.ExecuteScalar)

        Catch ex As Exception
            Throw ex
        End Try

        Return LastCode

    End Function
End Class
End Namespace
