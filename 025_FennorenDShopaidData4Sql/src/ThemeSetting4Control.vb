Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports Fennoren.DShopaid.DataExceptions

''' <summary>
''' Binds the base record type to SQL Server: both constructors install a SqlCommand as
''' ActionCommand and set ConnectionType to MSSQL right after the base constructor runs.
''' </summary>
<Serializable()> _
Public Class ThemeSetting4Control
    Inherits GenericThemeSetting4Control

    Public Sub New( _
    ByVal Connection As System.Data.IDbConnection, _
    Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Loads the record during construction, so the object exists only if the condition matches
    ''' exactly one row; otherwise the not-found or overflow exception reaches the caller.
    ''' </summary>
    Public Sub New( _
    ByVal Condition As String, _
    ByVal Connection As System.Data.IDbConnection, _
    Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, _
    Optional ByVal IsLockRequired As Boolean = False)

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL

        Try
            ' The override below ignores its reader argument and opens its own reader, so Nothing
            ' is passed.
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch nfx As ThemeSetting4ControlNotFoundException
            Throw nfx
        Catch ofx As ThemeSetting4ControlOverflowException
            Throw ofx
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Protected Overrides Sub SetFieldValuesToFieldMembers( _
    ByVal Reader As System.Data.IDataReader)
        Dim sqlcmd As SqlCommand = Nothing
        Dim strSql As String
        Dim sqlreader As SqlDataReader = Nothing
        Try
            ' UPDLOCK keeps update locks on the rows read until the surrounding transaction ends,
            ' so other sessions cannot change them in between.
            If MyBase.IsLockRequired Then
                ' Condition is appended as raw SQL text after WHERE, so it must be a complete,
                ' valid T-SQL predicate.
                strSql = "SELECT * FROM " + MyBase.Table + " WITH (UPDLOCK) WHERE " + MyBase.Condition
            Else
                strSql = "SELECT * FROM " + MyBase.Table + " WHERE " + MyBase.Condition
            End If
            ' The casts need a SqlConnection, and a SqlTransaction when one is given; a Nothing
            ' transaction stays Nothing, so the command runs outside any transaction.
            sqlcmd = New SqlCommand(strSql, CType(MyBase.Connection, SqlConnection))
            sqlcmd.Transaction = CType(MyBase.Transaction, SqlTransaction)
            sqlreader = sqlcmd.ExecuteReader
            If sqlreader.HasRows Then
                sqlreader.Read()
                MyBase.SetFieldValuesToFieldMembers(sqlreader)

                ' A second row means the condition is not unique; the first row's values are
                ' already in the members when the overflow exception is thrown.
                If sqlreader.Read Then
                    sqlreader.Close()
                    sqlcmd.Dispose()
                    Throw New ThemeSetting4ControlOverflowException(MyBase.Condition)
                End If

                sqlreader.Close()
                sqlcmd.Dispose()

            Else
                sqlreader.Close()
                sqlcmd.Dispose()
                Throw New ThemeSetting4ControlNotFoundException(MyBase.Condition)
            End If
        Catch nfx As ThemeSetting4ControlNotFoundException
            Throw nfx
        Catch ofx As ThemeSetting4ControlOverflowException
            Throw ofx
        Catch ex As Exception
            Throw ex
        Finally
            ' Also reached when ExecuteReader or the base mapping throws, which skips the explicit
            ' Close and Dispose calls above.
            If sqlreader IsNot Nothing AndAlso Not sqlreader.IsClosed Then
                sqlreader.Close()
            End If
            If sqlcmd IsNot Nothing Then
                sqlcmd.Dispose()
            End If
        End Try
    End Sub
End Class
