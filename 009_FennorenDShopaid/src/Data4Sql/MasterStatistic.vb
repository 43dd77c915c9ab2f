Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports Fennoren.DShopaid.Data

Namespace Data4Sql
''' <summary>
''' SQL Server form of GenericMasterStatistic. Both constructors set ActionCommand to a SqlCommand
''' and ConnectionType to MSSQL. The condition constructor loads exactly one row through the
''' override below.
''' </summary>
<Serializable()> _
Public Class MasterStatistic
    Inherits GenericMasterStatistic

    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Condition is appended unchanged after WHERE, and IsLockRequired is forwarded to the base
    ''' class, defaulting to False. The constructor throws when the condition matches zero rows or
    ''' more than one.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As Fennoren.DShopaid.Data.MasterStatisticNotFoundException
            Throw ex
        Catch ex As MasterStatisticOverflowException
            Throw ex
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Ignores Reader and queries Table with Condition on the base connection and transaction. The
    ''' first row goes to the base mapping. No rows gives MasterStatisticNotFoundException and extra
    ''' rows give MasterStatisticOverflowException, and the reader is closed on every path.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim query As String = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
            Dim cmd As SqlCommand = New SqlCommand(query, MyBase.Connection)
            cmd.Transaction = MyBase.Transaction

            Dim sqlReader As SqlDataReader = cmd.ExecuteReader
            If Not sqlReader.HasRows Then
                sqlReader.Close()
                cmd.Dispose()
                Throw New MasterStatisticNotFoundException(MyBase.Condition)
            End If
            sqlReader.Read()
            Try
                MyBase.SetFieldValuesToFieldMembers(sqlReader)
            Catch
                sqlReader.Close()
                cmd.Dispose()
                Throw
            End Try
            ' A further row means the condition matched several statistics. The first row has
            ' already been copied in when the overflow is raised.
            If sqlReader.Read Then
                sqlReader.Close()
                cmd.Dispose()
                Throw New MasterStatisticOverflowException(MyBase.Condition)
            End If
            sqlReader.Close()
            cmd.Dispose()
        Catch fex As MasterStatisticNotFoundException
            Throw fex
        Catch fex As MasterStatisticOverflowException
            Throw fex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
End Namespace
