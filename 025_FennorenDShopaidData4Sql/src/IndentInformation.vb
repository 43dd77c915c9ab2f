Imports Fennoren
Imports System.Data.SqlClient
Imports Fennoren.Types2
''' <summary>
''' Loads one IndentInformation row by a WHERE condition over SqlClient, optionally retrying in a
''' history table, and offers a bulk delete by criteria.
''' </summary>
<Serializable()> Public Class IndentInformation
    Inherits GenericIndentInformation

#Region "Constructors"
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlCommand()
        MyBase.ConnectionType = DBConnectionType.MSSQL

    End Sub
    ''' <summary>
    ''' SearchHistory only matters when the live table has no match; an Overflow from the first
    ''' lookup is never retried.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False, Optional ByVal SearchHistory As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlCommand()
        MyBase.ConnectionType = DBConnectionType.MSSQL
        Try
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch ex As IndentInformationNotFoundException
            ' On a miss with SearchHistory True, Table gains the prefix "h_" (a Table of "X"
            ' becomes "h_X") and the same Condition runs again. The prefix stays on Table, so
            ' later reads through this object use the history table.
            Try
                If SearchHistory Then
                    Me.Table = "h_" + Me.Table
                    Me.SetFieldValuesToFieldMembers(Nothing)
                Else
                    ' Without SearchHistory the original NotFound goes straight to the caller.
                    Throw ex
                End If
            Catch exp1 As IndentInformationNotFoundException
                Throw exp1
            End Try
        Catch ex As IndentInformationOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim Command As SqlCommand
        Dim Query As String
        Dim Reader4FieldValues As SqlDataReader
        Try
            ' UPDLOCK asks SQL Server for update locks on the rows read, which a surrounding
            ' transaction holds until commit or rollback.
            If MyBase.IsLockRequired Then
                Query = "SELECT * FROM " + MyBase.Table + " WITH (UPDLOCK) WHERE " + MyBase.Condition
            Else
                Query = "SELECT * FROM " + MyBase.Table + " WHERE " + MyBase.Condition
            End If
            Command = New SqlCommand(Query, DirectCast(MyBase.Connection, SqlConnection))
            Command.Transaction = DirectCast(MyBase.Transaction, SqlTransaction)
            Reader4FieldValues = Command.ExecuteReader()
            ' Zero rows gives NotFound. One row fills the fields. More than one fills the fields
            ' from the first row and then throws Overflow.
            If Reader4FieldValues.HasRows Then
                Reader4FieldValues.Read()
                MyBase.SetFieldValuesToFieldMembers(Reader4FieldValues)
                If (Reader4FieldValues.Read()) Then
                    Reader4FieldValues.Close()
                    Command.Dispose()
                    Throw New IndentInformationOverflowException(MyBase.Condition)
                End If
                Reader4FieldValues.Close()
                Command.Dispose()
            Else
                Reader4FieldValues.Close()
                Command.Dispose()
                Throw New IndentInformationNotFoundException(MyBase.Condition)
            End If
        Catch ex As IndentInformationNotFoundException
            Throw ex
        Catch ex As IndentInformationOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            If Reader4FieldValues IsNot Nothing AndAlso Reader4FieldValues.IsClosed = False Then Reader4FieldValues.Close()
            If Command IsNot Nothing Then Command.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Deletes every row of the fixed IndentInformation table matching Criteria in one statement.
    ''' The "h_" table is not touched. Criteria is inserted after WHERE as raw SQL text, and running
    ''' inside TempTrans lets a rollback undo the delete.
    ''' </summary>
    Public Shared Sub DeleteAll(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, ByVal Criteria As String)
        Dim CommandTmp As SqlCommand
        Try
            CommandTmp = New SqlCommand
            With CommandTmp
                .Connection = Tempcon
                .Transaction = TempTrans
                .CommandText = ("Delete From IndentInformation where " + Criteria)
                .CommandType = CommandType.Text
                ' A timeout of 0 means SqlCommand waits without limit, so a large delete is not
                ' cut off.
                .CommandTimeout = 0
            End With
            CommandTmp.ExecuteNonQuery()
            CommandTmp.Dispose()
        Catch ex As Exception
            Throw ex
        Finally
            If CommandTmp IsNot Nothing Then CommandTmp.Dispose()
        End Try

    End Sub
End Class
