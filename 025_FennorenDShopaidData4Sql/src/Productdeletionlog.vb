Imports System.Data.SqlClient
Imports Fennoren.Win.ShopaidExceptions
''' <summary>
''' SQL Server version of the product deletion log entity. The Condition constructor reads one row
''' with no lock hint.
''' </summary>
<Serializable()> _
Public Class Productdeletionlog
    Inherits GenericProductdeletionlog
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Throws ProductdeletionlogNotFoundException when nothing matches and
    ''' ProductdeletionlogOverflowException when several rows match. IsLockRequired reaches the base
    ''' class only.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch eR1 As ProductdeletionlogNotFoundException
            Throw eR1
        Catch eR2 As ProductdeletionlogOverflowException
            Throw eR2
        Catch ei As Exception
            Throw ei
        End Try
    End Sub
    ''' <summary>
    ''' Opens a reader for Table and Condition, maps the first row through the base class, then
    ''' checks for a second row.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim SqlStr As String = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            Dim Command As New SqlClient.SqlCommand(SqlStr, CType(Me.Connection, SqlClient.SqlConnection))
            Command.Transaction = CType(Me.Transaction, SqlClient.SqlTransaction)
            Dim Reader1 As SqlClient.SqlDataReader = Command.ExecuteReader()
            If Reader1.HasRows Then
                Reader1.Read()
                ' If the base mapping throws, the reader and command are released before the bare
                ' Throw passes the same exception on. Otherwise the open reader would keep the
                ' connection busy for later commands.
                Try
                    MyBase.SetFieldValuesToFieldMembers(Reader1)
                Catch
                    Reader1.Close()
                    Command.Dispose()
                    Throw
                End Try
                ' A True Read here means the Condition matched more than one log row.
                If Reader1.Read Then
                    Reader1.Close()
                    Command.Dispose()
                    Throw New ProductdeletionlogOverflowException(Me.Condition)
                End If
                Reader1.Close()
                Command.Dispose()
            Else
                ' Resources are released before the not-found exception, so the caller's
                ' connection is free for its next command.
                Reader1.Close()
                Command.Dispose()
                Throw New ProductdeletionlogNotFoundException(Me.Condition)
            End If
        Catch eR1 As ProductdeletionlogNotFoundException
            Throw eR1
        Catch eR2 As ProductdeletionlogOverflowException
            Throw eR2
        Catch ei As Exception
            Throw ei
        End Try
    End Sub
End Class
