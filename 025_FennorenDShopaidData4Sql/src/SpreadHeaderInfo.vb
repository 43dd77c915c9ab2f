' Binds the spread header record to SQL Server. Each instance gets a SqlClient action command. The
' constructor that takes a condition loads exactly one matching row while the object is being
' built. Loading runs its own SELECT on the base connection and transaction and hands the reader,
' positioned on the first row, to the base mapping. A result with no rows, or with more than one
' row, raises a separate exception that carries the condition text.
Imports System
Imports System.Data
Imports Fennoren.DShopaid.DataModel
Imports Fennoren.Win.ShopaidExceptions
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports Fennoren
<Serializable()> _
Public Class SpreadHeaderInfo
    Inherits GenericSpreadHeaderInfo

    ''' <summary>
    ''' Creates an empty instance on the given connection; nothing is read from the database.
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
            ' The override ignores this argument and opens its own reader, so passing Nothing is
            ' expected here.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As SpreadHeaderInfoNotFoundException
            Throw ex
        Catch ex As SpreadHeaderInfoOverflowException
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
            ' UPDLOCK holds an update lock on the read row until the enclosing transaction ends,
            ' so two lockers cannot both read the row for change; without a transaction the lock
            ' ends with the statement.
            If IsLockRequired Then
                CommandText = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                CommandText = "SELECT * FROM " & Table & " WHERE " & Condition
            End If
            objCmd = New SqlClient.SqlCommand(CommandText, Connection)
            objCmd.Transaction = Transaction
            myreader = objCmd.ExecuteReader
            If myreader.HasRows Then
                myreader.Read()
                MyBase.SetFieldValuesToFieldMembers(myreader)
                If myreader.Read() Then
                    myreader.Close()
                    objCmd.Dispose()
                    Throw New SpreadHeaderInfoOverflowException(Condition)
                Else
                    myreader.Close()
                    objCmd.Dispose()
                End If
            Else
                myreader.Close()
                objCmd.Dispose()
                Throw New SpreadHeaderInfoNotFoundException(Condition)
            End If
        Catch ex As SpreadHeaderInfoNotFoundException
            Throw ex
        Catch ex As SpreadHeaderInfoOverflowException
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
