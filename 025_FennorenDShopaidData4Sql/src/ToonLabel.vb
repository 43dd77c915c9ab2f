Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports Fennoren.DShopaid.DataExceptions

''' <summary>
''' SQL Server flavour of the base label record, using a SqlCommand and the MSSQL connection type.
''' </summary>
<Serializable()> _
Public Class ToonLabel
    Inherits GenericToonLabel

    Public Sub New( _
    ByVal Connection As System.Data.IDbConnection, _
    Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub

    Public Sub New( _
    ByVal Condition As String, _
    ByVal Connection As System.Data.IDbConnection, _
    Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, _
    Optional ByVal IsLockRequired As Boolean = False)

        ' Loads during construction; the same row rules as the override below apply.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL

        Try
            ' The override builds its own reader, so no reader is supplied here.
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch nfx As ToonLabelNotFoundException
            Throw nfx
        Catch ofx As ToonLabelOverflowException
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
            ' The inline If adds the UPDLOCK hint only when locking is required; for example,
            ' table T with condition X yields SELECT * FROM T WITH (UPDLOCK) WHERE X.
            strSql = "SELECT * FROM " + MyBase.Table + If(MyBase.IsLockRequired, " WITH (UPDLOCK)", "") + " WHERE " + MyBase.Condition
            sqlcmd = New SqlCommand(strSql, CType(MyBase.Connection, SqlConnection))
            ' Joins the caller's transaction if one exists, so the lock hint lasts until that
            ' transaction ends.
            sqlcmd.Transaction = CType(MyBase.Transaction, SqlTransaction)
            sqlreader = sqlcmd.ExecuteReader
            If sqlreader.HasRows Then
                sqlreader.Read()
                MyBase.SetFieldValuesToFieldMembers(sqlreader)

                ' Exactly one row is expected; a second triggers the overflow exception after the
                ' first has been mapped.
                If sqlreader.Read Then
                    sqlreader.Close()
                    sqlcmd.Dispose()
                    Throw New ToonLabelOverflowException(MyBase.Condition)
                End If

                sqlreader.Close()
                sqlcmd.Dispose()

            Else
                sqlreader.Close()
                sqlcmd.Dispose()
                ' An empty result becomes the not-found exception carrying the condition.
                Throw New ToonLabelNotFoundException(MyBase.Condition)
            End If
        Catch nfx As ToonLabelNotFoundException
            Throw nfx
        Catch ofx As ToonLabelOverflowException
            Throw ofx
        Catch ex As Exception
            Throw ex
        Finally
            ' Also reached when ExecuteReader or the mapping throws before the explicit cleanup.
            If sqlreader IsNot Nothing AndAlso Not sqlreader.IsClosed Then
                sqlreader.Close()
            End If
            If sqlcmd IsNot Nothing Then
                sqlcmd.Dispose()
            End If
        End Try
    End Sub

End Class
