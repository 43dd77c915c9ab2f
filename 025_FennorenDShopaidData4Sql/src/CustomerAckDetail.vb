Imports System.data.SqlClient

''' <summary>
''' Binds the inherited CustomerAckDetail record to SQL Server: constructors set a SqlCommand and
''' the MSSQL connection type, and the Condition constructor loads its one row on creation.
''' </summary>
<Serializable()> _
Public Class CustomerAckDetail
    Inherits GenericCustomerAckDetail

    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub

    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL

        Try
            ' Nothing is passed because the override reads through its own command; a Condition
            ' matching no row or several rows fails the constructor here.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ce As CustomerAckDetailNotFoundException
            Throw ce
        Catch co As CustomerAckDetailOverflowException
            Throw co
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim Command As SqlClient.SqlCommand
        Dim SqlCmdText As String
        Dim Reader0 As SqlClient.SqlDataReader

        Try
            ' The only difference between the branches is the UPDLOCK hint, which holds update
            ' locks on the read row until Transaction ends.
            If IsLockRequired Then
                SqlCmdText = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                SqlCmdText = "SELECT * FROM " & Table & " WHERE " & Condition
            End If

            Command = New SqlClient.SqlCommand(SqlCmdText, Connection)
            Command.Transaction = Transaction
            Reader0 = Command.ExecuteReader()

            If Reader0.HasRows Then
                Reader0.Read()
                MyBase.SetFieldValuesToFieldMembers(Reader0)

                ' A second successful Read means Condition was not unique; the overflow exception
                ' is thrown after the base fill has already run on the first row.
                If Reader0.Read Then
                    Reader0.Close()
                    Command.Dispose()
                    Throw New CustomerAckDetailOverflowException(Condition)
                End If

                Reader0.Close()
                Command.Dispose()
            Else
                Reader0.Close()
                Command.Dispose()
                Throw New CustomerAckDetailNotFoundException(Condition)
            End If
        Catch cne As CustomerAckDetailNotFoundException
            Throw cne
        Catch deo As CustomerAckDetailOverflowException
            Throw deo
        Catch ex As Exception
            Throw ex
        Finally
            If Reader0 IsNot Nothing AndAlso Not Reader0.IsClosed Then
                Reader0.Close()
            End If
            If Command IsNot Nothing Then Command.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' With Criteria left as Nothing the whole table is emptied by TRUNCATE; otherwise Criteria is
    ''' used as raw WHERE text in a DELETE and the affected-row count is returned. An empty string
    ''' is not Nothing, so it takes the DELETE branch with an empty WHERE, which SQL Server rejects.
    ''' </summary>
    Public Overloads Shared Function DeleteAll(ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing, Optional ByVal Criteria As String = Nothing) As Integer
        Dim cmd As SqlCommand
        Dim Str As String
        Try
            cmd = New SqlCommand
            With cmd
                .Connection = TempCon
                .Transaction = TempTrans
                ' A timeout of 0 lets the statement run without a time limit, which matters for
                ' large deletes.
                .CommandTimeout = 0
                .CommandType = CommandType.Text
                If Criteria Is Nothing Then
                    Str = "Truncate Table CustomerAckDetail"
                Else
                    Str = "delete from CustomerAckDetail where " & Criteria
                End If
                .CommandText = Str
                Return .ExecuteNonQuery
            End With
        Catch ex As Exception
            Throw ex
        Finally
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
        End Try
    End Function

End Class
