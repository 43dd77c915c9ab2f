Option Explicit On
Imports System.Data.SqlClient

''' <summary>
''' Each instance stands for one row of the base class's Table. Besides loading by Condition, the
''' class offers two shared queries that read the LiveToHistory table directly and need no instance.
''' </summary>
<Serializable()> _
Public Class LiveToHistory
    Inherits Fennoren.DShopaid.GenericLiveToHistory

    ' This constructor is requried to create a new Item
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ' This constructor is requried to create an object of an existing item.
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition is raw SQL text used as the WHERE clause. The row is fetched during
        ' construction, so a new object already holds its values or the constructor has thrown.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL

        Try
            ' Nothing is passed since the override issues its own query and never reads its Reader
            ' argument.
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch e As Fennoren.DShopaid.LiveToHistoryNotFoundException
            Throw e
        Catch e As Fennoren.DShopaid.LiveToHistoryOverflowException
            Throw e
        Catch e As Exception
            Throw e
        End Try

    End Sub

    ' This method is requried to fill the Item Column values from the database to the object field members
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        Dim cmdText As String
        Dim cmd As SqlClient.SqlCommand
        Dim dataReader As SqlClient.SqlDataReader

        Try

            ' UPDLOCK makes SQL Server take update locks on the matched rows. Inside the caller's
            ' transaction these locks stay until commit or rollback, so another session cannot
            ' lock the same row for update meanwhile.
            If MyBase.IsLockRequired Then
                cmdText = "SELECT * FROM " & Me.Table & " WITH (UPDLOCK) WHERE " & Me.Condition
            Else
                cmdText = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            End If

            cmd = New SqlClient.SqlCommand(cmdText, CType(Me.Connection, SqlClient.SqlConnection))
            cmd.Transaction = CType(Me.Transaction, SqlClient.SqlTransaction)

            dataReader = cmd.ExecuteReader()

            ' Zero rows give NotFound and one row fills the members. A second row gives Overflow,
            ' although the members already hold the first row's values by then.
            If dataReader.HasRows Then
                dataReader.Read()
                MyBase.SetFieldValuesToFieldMembers(dataReader)
                If dataReader.Read Then
                    ' Closing before the throw releases the connection's single open reader for
                    ' the caller's next command.
                    dataReader.Close()
                    cmd.Dispose()
                    Throw New Fennoren.DShopaid.LiveToHistoryOverflowException(Me.Condition)
                End If
                dataReader.Close()
                cmd.Dispose()
            Else
                dataReader.Close()
                cmd.Dispose()
                Throw New Fennoren.DShopaid.LiveToHistoryNotFoundException(Me.Condition)
            End If

        Catch e As Fennoren.DShopaid.LiveToHistoryNotFoundException
            Throw e
        Catch e As Fennoren.DShopaid.LiveToHistoryOverflowException
            Throw e
        Catch e As Exception
            Throw e
        Finally
            ' Finally runs on both the normal and the thrown path, and the IsClosed check skips a
            ' reader that a branch already closed.
            If Not dataReader Is Nothing AndAlso Not dataReader.IsClosed Then
                dataReader.Close()
            End If
            cmd.Dispose()
        End Try

    End Sub


    ''' <summary>
    ''' The returned DataSet's first table holds the row with the largest id. On an empty table the
    ''' subquery yields NULL, "id = NULL" matches nothing, and the table has zero rows.
    ''' </summary>
    Public Shared Function GetLastRecord(ByVal TempCon As System.Data.IDbConnection, Optional ByVal TempTrans As System.Data.IDbTransaction = Nothing) As _
System.Data.DataSet
        Dim cmd As System.Data.SqlClient.SqlCommand
        Dim cmdata As System.Data.SqlClient.SqlDataAdapter
        Dim dtset As System.Data.DataSet
        Try
            cmd = New System.Data.SqlClient.SqlCommand
            cmd.Connection = CType(TempCon, System.Data.SqlClient.SqlConnection)
            ' The transaction is attached only when supplied, because a command on a connection
            ' with a pending transaction must be enlisted in it.
            If Not TempTrans Is Nothing Then cmd.Transaction = CType(TempTrans, System.Data.SqlClient.SqlTransaction)
            cmd.CommandText = "select * from LiveToHistory where id =(select max(id) from LiveToHistory)"
            cmd.CommandType = CommandType.Text
            ' A CommandTimeout of 0 lets the query run with no time limit.
            cmd.CommandTimeout = 0
            cmdata = New System.Data.SqlClient.SqlDataAdapter

            cmdata.SelectCommand = cmd
            dtset = New System.Data.DataSet
            ' Fill opens a closed connection itself and closes it again afterwards, and it leaves
            ' an already open connection open.
            cmdata.Fill(dtset)
            Return dtset
        Catch ex As Exception
            Throw ex
        Finally
            cmd.Dispose()
            cmdata = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Returns the latest ToDate as a String, or an empty string when the table has no rows or
    ''' every ToDate is NULL.
    ''' </summary>
    Public Shared Function GetLastProcessedDate(ByVal TempCon As System.Data.IDbConnection, Optional ByVal TempTrans As System.Data.IDbTransaction = Nothing) As String
        Dim cmd As System.Data.SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader
        Dim ResultSet As String
        Try
            cmd = New SqlClient.SqlCommand
            With cmd
                .Connection = CType(TempCon, SqlClient.SqlConnection)
                If Not TempTrans Is Nothing Then .Transaction = CType(TempTrans, SqlClient.SqlTransaction)
                .CommandText = "select Max(ToDate) from LiveToHistory"
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With

            ' Unlike the adapter's Fill, ExecuteReader requires the connection to be open already.
            dr = cmd.ExecuteReader
            ' An aggregate without GROUP BY returns exactly one row even on an empty table, so the
            ' empty case arrives here as DBNull rather than as a failed Read.
            If dr.Read Then
                If Not IsDBNull(dr(0)) Then
                    ' The column comes back as Object and is converted to its String form by this
                    ' assignment.
                    ResultSet = dr(0)
                Else
                    ResultSet = ""

                End If
            End If


            dr.Close()
            Return ResultSet
        Catch ex As Exception
            Throw ex
        Finally
            If Not dr Is Nothing AndAlso Not dr.IsClosed Then dr.Close()
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try


    End Function

End Class
