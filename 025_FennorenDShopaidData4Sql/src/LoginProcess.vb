Option Explicit On
Option Strict On
Imports System.Data.SqlClient

''' <summary>
''' Each instance stands for one row of the base class's Table, loaded from SQL Server during
''' construction and optionally locked for update.
''' </summary>
<Serializable()> _
Public Class LoginProcess
    Inherits Fennoren.DShopaid.GenericLoginProcess

    ' This constructor is requried to create a new Item
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub


    ' This constructor is requried to create an object of an existing item.
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition goes into the WHERE clause exactly as written. Because the row is read inside
        ' New, a Condition matching zero or several rows makes construction throw.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL

        Try
            ' Nothing is passed because the override fetches its own reader and never reads the
            ' argument.
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch e As Fennoren.DShopaid.LoginProcessNotFoundException
            Throw e
        Catch e As Fennoren.DShopaid.LoginProcessOverflowException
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

            ' When IsLockRequired is True, UPDLOCK keeps an update lock on the read row until the
            ' caller's transaction finishes, so two sessions cannot both read the row for update
            ' at once.
            If MyBase.IsLockRequired Then
                cmdText = "SELECT * FROM " & Me.Table & " WITH (UPDLOCK) WHERE " & Me.Condition
            Else
                cmdText = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            End If

            cmd = New SqlClient.SqlCommand(cmdText, CType(Me.Connection, SqlClient.SqlConnection))
            cmd.Transaction = CType(Me.Transaction, SqlClient.SqlTransaction)

            dataReader = cmd.ExecuteReader()

            ' No rows give LoginProcessNotFoundException and one row fills the members. A second
            ' row gives LoginProcessOverflowException, after the first row has already been
            ' copied.
            If dataReader.HasRows Then
                dataReader.Read()
                MyBase.SetFieldValuesToFieldMembers(dataReader)
                If dataReader.Read Then
                    ' The reader is closed first so the connection's single open reader is
                    ' released before the exception reaches the caller.
                    dataReader.Close()
                    cmd.Dispose()
                    Throw New Fennoren.DShopaid.LoginProcessOverflowException(Me.Condition)
                End If
                dataReader.Close()
                cmd.Dispose()
            Else
                dataReader.Close()
                cmd.Dispose()
                Throw New Fennoren.DShopaid.LoginProcessNotFoundException(Me.Condition)
            End If

        Catch e As Fennoren.DShopaid.LoginProcessNotFoundException
            Throw e
        Catch e As Fennoren.DShopaid.LoginProcessOverflowException
            Throw e
        Catch e As Exception
            Throw e
        Finally
            ' The null and IsClosed checks let this cleanup run on any path, including a failure
            ' before a reader or command was created.
            If dataReader IsNot Nothing AndAlso Not dataReader.IsClosed Then
                dataReader.Close()
            End If
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
        End Try

    End Sub


End Class
