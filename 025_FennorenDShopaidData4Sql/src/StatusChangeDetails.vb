' Reads one status change details row from SQL Server into the inherited field members. Building
' an instance with a condition triggers the read at once through the overridden
' SetFieldValuesToFieldMembers. That override builds its own query from the base class's Table,
' Condition and lock flag. It runs the query on the shared Connection and Transaction and passes
' column mapping to the base implementation.
Imports System
Imports System.Data
Imports Fennoren.DShopaid.DataModel
Imports Fennoren.Win.ShopaidExceptions
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports Fennoren
<Serializable()> _
Public Class StatusChangeDetails
    Inherits GenericStatusChangeDetails

    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' IsLockRequired matters only during the load below, where it adds an UPDLOCK hint; the base
    ''' class keeps Condition, and that load reuses it.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As StatusChangeDetailsNotFoundException
            Throw ex
        Catch ex As StatusChangeDetailsOverflowException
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
            ' HasRows picks between the not-found path and mapping. A condition that matches no
            ' row throws StatusChangeDetailsNotFoundException, and one matching row is mapped and
            ' returned. With three matching rows, the first is mapped and the overflow exception
            ' is thrown.
            If myreader.HasRows Then
                myreader.Read()
                MyBase.SetFieldValuesToFieldMembers(myreader)
                If myreader.Read() Then
                    myreader.Close()
                    objCmd.Dispose()
                    Throw New StatusChangeDetailsOverflowException(Condition)
                Else
                    myreader.Close()
                    objCmd.Dispose()
                End If
            Else
                myreader.Close()
                objCmd.Dispose()
                Throw New StatusChangeDetailsNotFoundException(Condition)
            End If
        Catch ex As StatusChangeDetailsNotFoundException
            Throw ex
        Catch ex As StatusChangeDetailsOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Runs on every path, including the throws above that happen after the reader was
            ' closed. The IsClosed test prevents a second close, and the command is released even
            ' when ExecuteReader itself fails.
            If Not myreader Is Nothing AndAlso Not myreader.IsClosed Then
                myreader.Close()
            End If
            If Not objCmd Is Nothing Then objCmd.Dispose()
        End Try
    End Sub
End Class
