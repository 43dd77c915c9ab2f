Imports System.Data.SqlClient
Namespace Data4Sql

    ''' <summary>
    ''' SQL Server form of the reports setting record. The constructors attach a SqlCommand and the
    ''' SQL client connection type, and the condition constructor loads exactly one row. The class
    ''' also has a shared lookup of the highest report id and a per-instance listing of the
    ''' ReportAction rows for this setting's ReportId.
    ''' </summary>
    <Serializable()> _
    Public Class ReportsSetting

        Inherits GenericReportsSetting

        '''<summary>
        '''Constructor Setting the Defaults and otherinfo
        '''</summary>
        Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            Me.ActionCommand = New SqlClient.SqlCommand
            Me.ConnectionType = DBConnectionType.Sql_Client
        End Sub

        '''<summary>
        '''Constructor, With Condition
        '''</summary>
        Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            Me.ActionCommand = New SqlClient.SqlCommand
            Me.ConnectionType = DBConnectionType.Sql_Client
            Try
                ' Runs the single-row load at construction. Any failure, including not-found and
                ' overflow, means the caller gets no object.
                SetFieldValuesToFieldMembers(Nothing)

            Catch nfex As ReportsSettingNotFoundException
                Throw nfex
            Catch oex As ReportsSettingOverflowException
                Throw oex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        Protected Overloads Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
            Try
                Dim Command As SqlClient.SqlCommand
                ' Condition is joined as SQL text, so "ReportId=5" gives SELECT * FROM <Table>
                ' WHERE ReportId=5.
                Dim CommandString As String = "SELECT * FROM " & Table & " WHERE " & Condition
                Command = New SqlClient.SqlCommand(CommandString, Me.Connection)
                Command.Transaction = Me.Transaction
                Dim Reader2 As SqlClient.SqlDataReader = Command.ExecuteReader
                If Reader2.HasRows Then
                    ' Positions the reader on the first row before the base copies its columns
                    ' into the members.
                    Reader2.Read()
                    MyBase.SetFieldValuesToFieldMembers(Reader2)
                    ' If a second row exists, the condition matched more than one record. The
                    ' members already hold the first row when the overflow exception is raised.
                    If Reader2.Read Then
                        Reader2.Close()
                        Command.Dispose()
                        Throw New ReportsSettingOverflowException(Condition)
                    End If
                    Reader2.Close()
                    Command.Dispose()
                Else
                    ' With no rows, the reader and command are closed before the not-found
                    ' exception is raised, so the connection is free for the next command.
                    Reader2.Close()
                    Command.Dispose()
                    Throw New ReportsSettingNotFoundException(Condition)
                End If
            Catch nfex As ReportsSettingNotFoundException
                Throw nfex
            Catch oex As ReportsSettingOverflowException
                Throw oex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Returns the highest Report Id, or 0 when there is none
        ''' </summary>
        Shared Function GetLastReportId(ByVal Con As System.Data.IDbConnection, Optional ByVal Trans As System.Data.IDbTransaction = Nothing) As Integer
            ' Reads MAX(ReportId) from ReportSSettings. isnull turns the NULL of an empty table
            ' into 0, so ids 1, 4 and 7 give 7, and no rows give 0.
            Dim ObjCom As SqlClient.SqlCommand
            Dim LastId As Integer = 0
            Try
                ObjCom = New SqlClient.SqlCommand
                ObjCom.Connection = Con
                ' The transaction is attached only when one is supplied, so callers can also run
                ' this outside a transaction.
                If Trans IsNot Nothing Then
                    ObjCom.Transaction = Trans
                End If
                ObjCom.CommandText = "select isnull(Max(ReportId),0) as LastId from ReportSSettings"
                ObjCom.CommandType = CommandType.Text
                ' A timeout of 0 lets the query wait with no time limit.
                ObjCom.CommandTimeout = 0
                ' ExecuteScalar returns an Object, which is converted to Integer on assignment.
                LastId = ObjCom.ExecuteScalar
            Catch ex As Exception
                Throw ex
            End Try
            Return LastId
        End Function

        ''' <summary>
        ''' Returns all actions of the current report
        ''' </summary>
        Public Function GetAllReportAction() As DataTable
            ' Lists every ReportAction row for this object's ReportId as a new DataTable. It uses
            ' the object's own connection and transaction, so it sees uncommitted changes made in
            ' that transaction.
            Dim Adapter As SqlClient.SqlDataAdapter
            Dim ObjCom As SqlClient.SqlCommand
            Dim dtAction As DataTable
            Try
                ObjCom = New SqlClient.SqlCommand
                With ObjCom
                    .Connection = Me.Connection
                    .Transaction = Me.Transaction
                    ' ReportId is inlined as text, so ReportId 12 gives WHERE ReportId=12.
                    .CommandText = "SELECT * FROM ReportAction WHERE ReportId=" & ReportId & ""
                    .CommandType = CommandType.Text
                    .CommandTimeout = 0
                End With
                dtAction = New DataTable
                Adapter = New SqlClient.SqlDataAdapter(ObjCom)
                Adapter.Fill(dtAction)
                ' The Finally block still disposes the command and adapter after the return value
                ' is set.
                Return dtAction
            Catch ex As Exception
                Throw ex
            Finally
                ObjCom.Dispose()
                Adapter.Dispose()
            End Try
        End Function

    End Class

End Namespace
