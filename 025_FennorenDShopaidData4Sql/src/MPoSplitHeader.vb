Imports System.Data.SqlClient
Imports Fennoren
Imports Fennoren.DShopAid.data
Imports Fennoren.DShopAid.Exceptions
Imports Fennoren.DShopaid.Exceptions4Sql

''' <summary>
''' Ties the inherited record handling to SQL Server. Both constructors install a SqlCommand as
''' ActionCommand and mark the connection type as MSSQL.
''' </summary>
<Serializable()> _
Public Class MPoSplitHeader
    Inherits GenericMPoSplitHeader

#Region "Constructors"
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Succeeds only when Condition matches exactly one row. No match raises the not-found
    ''' exception, and more than one match raises the overflow exception; both carry the condition
    ''' text. Nothing is passed as the reader because the override ignores that argument and opens
    ''' its own.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch ex As MPoSplitHeaderNotFoundException
            Throw ex
        Catch ex As MPoSplitHeaderOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "Protected overrides Sub SetFieldValuesToFieldMembers"
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim GetFieldValuesCommand As SqlClient.SqlCommand = Nothing
        Dim strSQLCommand As String
        Dim DataReader As SqlClient.SqlDataReader = Nothing
        Try
            If Me.IsLockRequired = True Then
                ' UPDLOCK makes SQL Server hold update locks on the rows read until the
                ' surrounding transaction ends. This stops another session from taking the same
                ' row for update before this object writes it back.
                strSQLCommand = "SELECT * FROM " & Me.Table & " WITH (UPDLOCK) WHERE " & Me.Condition
            Else
                strSQLCommand = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            End If
            GetFieldValuesCommand = New SqlClient.SqlCommand(strSQLCommand, CType(Me.connection, SqlClient.SqlConnection))
            ' The cast transaction must be the one open on this connection, because SqlCommand
            ' will not run on a connection with a pending local transaction unless that
            ' transaction is assigned.
            GetFieldValuesCommand.Transaction = CType(Me.Transaction, SqlClient.SqlTransaction)
            DataReader = GetFieldValuesCommand.ExecuteReader()
            If (DataReader.HasRows = True) Then
                DataReader.Read()
                MyBase.SetFieldValuesToFieldMembers(DataReader)
                ' The base mapping has already filled the fields from the first row, so a second
                ' row is detected only after that copy, just before the overflow exception is
                ' thrown.
                If DataReader.Read() = True Then
                    DataReader.Close()
                    GetFieldValuesCommand.Dispose()
                    Throw New Fennoren.DShopaid.MPoSplitHeaderOverflowException(Condition)
                End If
                DataReader.Close()
                GetFieldValuesCommand.Dispose()
                Return
            Else
                DataReader.Close()
                GetFieldValuesCommand.Dispose()
                Throw New Fennoren.DShopaid.MPoSplitHeaderNotFoundException(Condition)
            End If
        Catch ex As MPoSplitHeaderNotFoundException
            Throw ex
        Catch ex As MPoSplitHeaderOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Runs on every exit path. It closes the reader only if no branch above has done so;
            ' disposing the command again after an explicit Dispose has no further effect.
            If DataReader IsNot Nothing AndAlso DataReader.IsClosed = False Then DataReader.Close()
            If GetFieldValuesCommand IsNot Nothing Then GetFieldValuesCommand.Dispose()
        End Try
    End Sub
#End Region
#Region "DeleteAll"
    ''' <summary>
    ''' Criteria is appended after WHERE as raw SQL text. Only Nothing selects TRUNCATE, so an empty
    ''' string still takes the DELETE branch.
    ''' </summary>
    Public Shared Function DeleteAll(ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing, Optional ByVal Criteria As String = Nothing) As Int32
        Dim DeleteCommand As SqlCommand = Nothing
        Try
            DeleteCommand = New SqlClient.SqlCommand()
            DeleteCommand.Connection = CType(TempCon, SqlConnection)
            DeleteCommand.Transaction = CType(TempTrans, SqlTransaction)
            DeleteCommand.CommandTimeout = 0
            DeleteCommand.CommandType = CommandType.Text
            If Criteria Is Nothing Then
                DeleteCommand.CommandText = "Truncate Table MPoSplitHeader"
            Else
                DeleteCommand.CommandText = "delete from MPoSplitHeader where " + Criteria
            End If
            ' ADO.NET returns the number of deleted rows for DELETE but -1 for TRUNCATE TABLE, so
            ' after a full clear the result is not a row count.
            Return DeleteCommand.ExecuteNonQuery
        Catch ex As Exception
            Throw ex
        Finally
            If DeleteCommand Is Nothing = False Then
                DeleteCommand.Dispose()
            End If
        End Try
    End Function
#End Region
End Class
