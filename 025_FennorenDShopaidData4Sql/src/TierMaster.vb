Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports Fennoren.DShopaid.DataExceptions

''' <summary>
''' Serializable SQL Server variant of the base entity; the second constructor loads one row
''' immediately.
''' </summary>
<Serializable()> _
Public Class TierMaster
    Inherits GenericTierMaster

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

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL

        Try
            ' The argument is unused by the override, which runs its own SELECT.
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch nfx As TierMasterNotFoundException
            Throw nfx
        Catch ofx As TierMasterOverflowException
            Throw ofx
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Protected Overrides Sub SetFieldValuesToFieldMembers( _
    ByVal Reader As System.Data.IDataReader)
        Dim sqlreader As SqlDataReader = Nothing
        Try
            Dim sqlcmd As SqlCommand
            Dim strLock As String = ""
            ' strLock adds the UPDLOCK hint only when locking is requested, so a single SQL string
            ' covers both cases.
            If Me.IsLockRequired Then strLock = " WITH (UPDLOCK)"
            ' Condition is inserted verbatim after WHERE and has to be a valid predicate on its
            ' own.
            Dim strSql As String = "SELECT * FROM " + MyBase.Table + strLock + " WHERE " + MyBase.Condition
            sqlcmd = New SqlCommand(strSql, CType(MyBase.Connection, SqlConnection))
            ' A Nothing transaction casts to Nothing, so the query then runs outside any
            ' transaction.
            sqlcmd.Transaction = CType(MyBase.Transaction, SqlTransaction)
            sqlreader = sqlcmd.ExecuteReader
            If sqlreader.HasRows Then
                sqlreader.Read()
                ' The base class copies the current row's columns into the field members.
                MyBase.SetFieldValuesToFieldMembers(sqlreader)

                ' Exactly one row is allowed; when a second exists, the overflow exception is
                ' raised after row one has been copied.
                If sqlreader.Read Then
                    sqlreader.Close()
                    sqlcmd.Dispose()
                    Throw New TierMasterOverflowException(MyBase.Condition)
                End If

                sqlreader.Close()
                sqlcmd.Dispose()

            Else
                sqlreader.Close()
                sqlcmd.Dispose()
                ' Zero matching rows ends in the not-found exception with the condition attached.
                Throw New TierMasterNotFoundException(MyBase.Condition)
            End If
        Catch nfx As TierMasterNotFoundException
            Throw nfx
        Catch ofx As TierMasterOverflowException
            Throw ofx
        Catch ex As Exception
            Throw ex
        Finally
            ' Closes the reader if an exception escaped before the explicit Close calls ran.
            If Not sqlreader Is Nothing AndAlso Not sqlreader.IsClosed Then sqlreader.Close()
        End Try

    End Sub

End Class
