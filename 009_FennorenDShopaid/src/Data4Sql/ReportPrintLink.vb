Imports System.Data.SqlClient
Namespace Data4Sql

    ''' <summary>
    ''' SQL Server form of the report print link record. The inherited members hold the data, and
    ''' both constructors attach a SqlCommand and the SQL client connection type. The condition
    ''' constructor also loads its one matching row right away.
    ''' </summary>
    <Serializable()> _
    Public Class ReportPrintLink

        Inherits GenericReportPrintLink

        '''<summary>
        '''Constructor Setting the Defaults and otherinfo
        '''</summary>
        Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            ' Set after the base constructor has run, so these are the values the object holds
            ' once construction finishes.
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
                ' Loads the row during construction. Nothing is passed because the override opens
                ' its own reader and does not use the argument. A not-found or overflow exception
                ' reaches the caller, and no object is returned.
                SetFieldValuesToFieldMembers(Nothing)

            Catch nfex As ReportPrintLinkNotFoundException
                Throw nfex
            Catch oex As ReportPrintLinkOverflowException
                Throw oex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        Protected Overloads Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
            Try
                Dim Command As SqlClient.SqlCommand
                ' With Condition "LinkId=3" the query becomes SELECT * FROM <Table> WHERE
                ' LinkId=3. Condition is pasted in as SQL text, so it must already be a valid
                ' WHERE expression.
                Dim CommandString As String = "SELECT * FROM " & Table & " WHERE " & Condition
                Command = New SqlClient.SqlCommand(CommandString, Me.Connection)
                Command.Transaction = Me.Transaction
                Dim Reader2 As SqlClient.SqlDataReader = Command.ExecuteReader
                If Reader2.HasRows Then
                    ' Moves onto the first row so the base can copy that row's columns into the
                    ' members.
                    Reader2.Read()
                    Try
                        MyBase.SetFieldValuesToFieldMembers(Reader2)
                    Catch
                        Reader2.Close()
                        Command.Dispose()
                        Throw
                    End Try
                    ' A second row means the condition was not unique. The first row has already
                    ' been copied into the members when the overflow exception is thrown.
                    If Reader2.Read Then
                        Reader2.Close()
                        Command.Dispose()
                        Throw New ReportPrintLinkOverflowException(Condition)
                    End If
                    Reader2.Close()
                    Command.Dispose()
                Else
                    Reader2.Close()
                    Command.Dispose()
                    Throw New ReportPrintLinkNotFoundException(Condition)
                End If
            Catch nfex As ReportPrintLinkNotFoundException
                Throw nfex
            Catch oex As ReportPrintLinkOverflowException
                Throw oex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

    End Class

End Namespace
