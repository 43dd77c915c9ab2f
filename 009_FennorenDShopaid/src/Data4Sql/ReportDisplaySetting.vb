Imports System.Data.SqlClient
Imports Fennoren.DShopaid.Data4Sql
Imports System.Data

Namespace Data4Sql
''' <summary>
''' Loads one report display setting row from SQL Server into the members declared by
''' GenericReportDisplaySetting. The conditional constructor switches the inherited action command
''' to SqlClient and then runs the load. The load issues a SELECT built from the base Table and
''' Condition on the instance's connection and transaction, copies the first row through the base
''' class, and rejects any second row. An empty result raises ReportDisplaySettingNotFoundException
''' and several rows raise ReportDisplaySettingOverflowException, each carrying the condition.
''' </summary>
<Serializable()> _
Public Class ReportDisplaySetting
    Inherits GenericReportDisplaySetting

    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.SqlClient

    End Sub
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, _
        Optional ByVal IsLockRequired As Boolean = False)

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.SqlClient
        Try
            ' Because the load runs here, a condition that does not pick out exactly one setting
            ' row makes the constructor throw.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ReportDisplaySettingNotFoundException As ReportDisplaySettingNotFoundException
            Throw ReportDisplaySettingNotFoundException
        Catch ReportDisplaySettingOverflowException As ReportDisplaySettingOverflowException
            Throw ReportDisplaySettingOverflowException
        Catch Exception As Exception
            Throw Exception
        End Try
    End Sub

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        Try

            Dim sql As String = "SELECT * FROM " + Table + " WHERE " + Condition

            Dim command As SqlCommand = New SqlCommand(sql, Connection)
            ' The command carries the instance's transaction so that the query works on a
            ' connection with an open local transaction.
            command.Transaction = Transaction

            Dim Reader1 As SqlDataReader = command.ExecuteReader
            If Reader1.HasRows Then

                ' The reader must sit on a row before the base class copies column values, and
                ' HasRows ensures this Read finds one.
                Reader1.Read()
                Try
                    MyBase.SetFieldValuesToFieldMembers(Reader1)
                Catch
                    Reader1.Close()
                    command.Dispose()
                    Throw
                End Try


                ' A second row means the condition is ambiguous. The members already hold the
                ' first row's values when the overflow is thrown.
                If Reader1.Read() Then

                    Reader1.Close()
                    command.Dispose()
                    Throw New ReportDisplaySettingOverflowException(Condition)

                End If

                Reader1.Close()
                command.Dispose()

            Else

                ' The reader is closed and the command disposed before the not-found exception, so
                ' the connection can still take the caller's next command.
                Reader1.Close()
                command.Dispose()
                Throw New ReportDisplaySettingNotFoundException(Condition)


            End If

        Catch ReportDisplaySettingNotFoundException As ReportDisplaySettingNotFoundException

            Throw ReportDisplaySettingNotFoundException
        Catch ReportDisplaySettingOverflowException As ReportDisplaySettingOverflowException

            Throw ReportDisplaySettingOverflowException
        Catch Exception As Exception
            Throw Exception
        End Try
    End Sub

End Class
End Namespace
