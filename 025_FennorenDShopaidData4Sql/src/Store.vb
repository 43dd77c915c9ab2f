' Ties the store record to SQL Server and seeds monthly store transaction rows. Instances are
' loaded by condition through a single-row SELECT with not-found and overflow checks. The shared
' CreateStoreTrans copies every store code from Stores into StoreTrans under one statistics month.
' Those seeded rows hold only the month and the store code, and StoreTrans.UpdateinNewTrans later
' finds them by exact month value.
Imports System
Imports System.Data
Imports Fennoren.DShopaid.DataModel
Imports Fennoren.Win.ShopaidExceptions
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports Fennoren
<Serializable()> _
Public Class Store
    Inherits GenericStore

    ''' <summary>
    ''' Leaves the instance unloaded; only the command object and the SQL Server connection type are
    ''' set.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub

    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As StoreNotFoundException
            Throw ex
        Catch ex As StoreOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim objCmd As SqlClient.SqlCommand
        Dim CommandText As String
        Dim myreader As SqlClient.SqlDataReader
        Try
            If IsLockRequired Then
                CommandText = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                CommandText = "SELECT * FROM " & Table & " WHERE " & Condition
            End If
            objCmd = New SqlClient.SqlCommand(CommandText, Connection)
            objCmd.Transaction = Transaction
            myreader = objCmd.ExecuteReader
            ' HasRows is checked first because Read on an empty result returns False without
            ' error, which would leave the fields unset and hide the missing row.
            If myreader.HasRows Then
                myreader.Read()
                MyBase.SetFieldValuesToFieldMembers(myreader)
                If myreader.Read() Then
                    myreader.Close()
                    objCmd.Dispose()
                    Throw New StoreOverflowException(Condition)
                Else
                    myreader.Close()
                    objCmd.Dispose()
                End If
            Else
                myreader.Close()
                objCmd.Dispose()
                Throw New StoreNotFoundException(Condition)
            End If
        Catch ex As StoreNotFoundException
            Throw ex
        Catch ex As StoreOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            If Not myreader Is Nothing AndAlso Not myreader.IsClosed Then
                myreader.Close()
            End If
            If Not objCmd Is Nothing Then objCmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Runs a single INSERT ... SELECT, so all stores are added by one statement and SQL Server
    ''' applies it as a whole or not at all.
    ''' </summary>
    Public Shared Function CreateStoreTrans(ByVal MonthofStatistics As DateTime, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing)
        Dim objCmd As New SqlClient.SqlCommand
        Try
            Dim InsertStatement As String = "Insert into StoreTrans (MonthofStatistics,StoreCode) Select @MonthofStatistics,StoreCode from Stores "
            With objCmd
                .Connection = TempCon
                ' The transaction is assigned only when one is given; if the connection has a
                ' pending local transaction and none is passed, ExecuteNonQuery fails.
                If Not TempTrans Is Nothing Then .Transaction = TempTrans
                .CommandText = InsertStatement
                .CommandType = CommandType.Text
                .CommandTimeout = 0
                ' .Date drops the time of day, so a value at 14:30 is stored as midnight of that
                ' day and month values can be compared by equality. The statement does not check
                ' for rows that already exist for that month, so a repeat call adds another row
                ' per store unless a table constraint rejects it.
                .Parameters.AddWithValue("@MonthofStatistics", MonthofStatistics.Date)
            End With
            objCmd.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        Finally
            objCmd.Dispose()
        End Try
    End Function

End Class
