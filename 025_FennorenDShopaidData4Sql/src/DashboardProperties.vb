Option Strict On
Imports fennoren.Win.ShopaidExceptions
Imports System.Data.SqlClient
''' <summary>
''' Reads exactly one row of Me.Table into the base class's members over SqlClient, with an
''' SqlCommand as ActionCommand and the connection kind set to MSSQL.
''' </summary>
<Serializable()> Public Class DashboardProperties
    Inherits GenericDashboardProperties

    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' The row is read before the constructor returns: zero matches raise
    ''' DashboardPropertiesNotFoundException and several raise DashboardPropertiesOverflowException.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As DashboardPropertiesNotFoundException
            Throw ex
        Catch ex As DashboardPropertiesOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' Condition is used as raw SQL after WHERE; with Condition "A=1" the text is SELECT *
            ' FROM <Table> WHERE A=1. No lock hint is added.
            Dim sql As String = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            Dim TempCmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(sql, CType(Connection, SqlClient.SqlConnection))
            TempCmd.Transaction = CType(Me.Transaction, SqlClient.SqlTransaction)
            Dim TempReader As SqlClient.SqlDataReader = TempCmd.ExecuteReader
            If TempReader.HasRows Then
                TempReader.Read()
                ' Only the base mapping is guarded: if it throws, the reader and command are
                ' released before the bare Throw passes on the original exception.
                Try
                    MyBase.SetFieldValuesToFieldMembers(TempReader)
                Catch
                    TempReader.Close()
                    TempCmd.Dispose()
                    Throw
                End Try
                ' The reader is closed before the throw so the connection is free for the caller's
                ' next command.
                If TempReader.Read Then
                    TempReader.Close()
                    TempCmd.Dispose()
                    Throw New DashboardPropertiesOverflowException(Me.Condition)
                Else
                    TempReader.Close()
                    TempCmd.Dispose()
                    Exit Sub
                End If
            Else
                TempReader.Close()
                TempCmd.Dispose()
                Throw New DashboardPropertiesNotFoundException(Me.Condition)
            End If
        Catch ex As DashboardPropertiesNotFoundException
            Throw ex
        Catch ex As DashboardPropertiesOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
