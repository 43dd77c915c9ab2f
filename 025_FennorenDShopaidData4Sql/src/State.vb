' Loads and represents a state record from SQL Server. The plain constructor only prepares a
' SqlClient action command. The constructor with a condition runs a single-row lookup at once. A
' State built that way either holds the values of exactly one row or is never returned, because a
' not-found or overflow exception escapes.
Imports System
Imports System.Data
Imports Fennoren.DShopaid.DataModel
Imports Fennoren.Win.ShopaidExceptions
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports Fennoren
<Serializable()> _
Public Class State
    Inherits GenericState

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
        Catch ex As StateNotFoundException
            Throw ex
        Catch ex As StateOverflowException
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
                ' Condition is pasted after WHERE exactly as written, so it must be a complete SQL
                ' predicate such as Code = 'X'; Table comes from the base class.
                CommandText = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                CommandText = "SELECT * FROM " & Table & " WHERE " & Condition
            End If
            objCmd = New SqlClient.SqlCommand(CommandText, Connection)
            objCmd.Transaction = Transaction
            ' ExecuteReader needs the connection to be open already. When the connection has a
            ' pending local transaction, that same transaction must be the one assigned above.
            myreader = objCmd.ExecuteReader
            If myreader.HasRows Then
                myreader.Read()
                MyBase.SetFieldValuesToFieldMembers(myreader)
                ' A second successful Read means at least two rows matched; the fields were
                ' already filled from the first row before the overflow exception is thrown.
                If myreader.Read() Then
                    myreader.Close()
                    objCmd.Dispose()
                    Throw New StateOverflowException(Condition)
                Else
                    myreader.Close()
                    objCmd.Dispose()
                End If
            Else
                myreader.Close()
                objCmd.Dispose()
                Throw New StateNotFoundException(Condition)
            End If
        Catch ex As StateNotFoundException
            Throw ex
        Catch ex As StateOverflowException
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
End Class
