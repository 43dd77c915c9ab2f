Imports System.Data.SqlClient
Imports Fennoren.DShopaid.Data4Sql
Imports System.Data

Namespace Data4Sql
''' <summary>
''' Reads one range master row through SqlClient and also deletes range rows in bulk. The condition
''' constructor switches the inherited command to SqlClient and loads the row. The load override
''' queries the base Table with the base Condition, requires exactly one match, and lets
''' GenericRangeMaster fill the members from it; otherwise it throws a not-found or overflow
''' exception. DeleteAll is shared and works without an instance: it builds a DELETE on the
''' RangeMaster table from an optional criteria string and runs it on the caller's connection and
''' transaction.
''' </summary>
<Serializable()> _
Public Class RangeMaster
    Inherits GenericRangeMaster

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
            ' The override ignores the Reader parameter and runs its own SELECT, so Nothing is
            ' enough here.
            SetFieldValuesToFieldMembers(Nothing)
        Catch RangeMasterNotFoundException As RangeMasterNotFoundException
            Throw RangeMasterNotFoundException
        Catch RangeMasterOverflowException As RangeMasterOverflowException
            Throw RangeMasterOverflowException
        Catch Exception As Exception
            Throw Exception
        End Try
    End Sub

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        Try

            Dim sql As String = "SELECT * FROM " + Table + " WHERE " + Condition

            Dim command As SqlCommand = New SqlCommand(sql, Connection)
            ' Without this line, a connection that is inside a local transaction would reject the
            ' command.
            command.Transaction = Transaction

            Dim Reader1 As SqlDataReader = command.ExecuteReader
            If Reader1.HasRows Then

                Reader1.Read()
                Try
                    ' The base routine reads columns from the current row, which is why the Read
                    ' above must come first.
                    MyBase.SetFieldValuesToFieldMembers(Reader1)
                Catch
                    Reader1.Close()
                    command.Dispose()
                    Throw
                End Try


                ' Only a single match is accepted. A further row means the condition is not
                ' unique, and the override raises an overflow instead of keeping the first match
                ' silently.
                If Reader1.Read() Then

                    Reader1.Close()
                    command.Dispose()
                    Throw New RangeMasterOverflowException(Condition)

                End If

                Reader1.Close()
                command.Dispose()

            Else

                Reader1.Close()
                command.Dispose()
                Throw New RangeMasterNotFoundException(Condition)


            End If

        Catch RangeMasterNotFoundException As RangeMasterNotFoundException

            Throw RangeMasterNotFoundException
        Catch RangeMasterOverflowException As RangeMasterOverflowException

            Throw RangeMasterOverflowException
        Catch Exception As Exception
            Throw Exception
        End Try
    End Sub


    ''' <summary>
    ''' Tempcon must be a SqlConnection at run time, because it is assigned to
    ''' SqlCommand.Connection, and TempTrans must be either Nothing or a transaction on that same
    ''' connection.
    ''' </summary>
    Public Shared Sub DeleteAll(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, Optional ByVal Criteria As String = "")
        Dim DeleteCommand As SqlCommand
        Dim Statement As String
        Try

            DeleteCommand = New SqlCommand
            With DeleteCommand

                Statement = "Delete From RangeMaster"

                ' An empty Criteria leaves out the WHERE clause and deletes every row. For
                ' example, a Criteria of "X = 1" produces "Delete From RangeMaster where X = 1".
                If Criteria <> "" Then
                    Statement += " where " & Criteria
                End If

                .Connection = Tempcon
                .Transaction = TempTrans
                .CommandText = Statement
                ' A CommandTimeout of zero lets a large delete run without any time limit.
                .CommandTimeout = 0
                .CommandType = CommandType.Text
            End With
            DeleteCommand.ExecuteNonQuery()
            DeleteCommand.Dispose()
        Catch Exception As Exception
            Throw Exception
        End Try
    End Sub

End Class
End Namespace
