Option Strict On
Option Explicit On
Imports Fennoren.DShopaid.Data
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.SqlClient
''' <summary>
''' SQL Server form of the petty cash transaction record. It gives the generic base a SqlCommand and
''' the MSSQL connection type.
''' </summary>
<Serializable()> _
Public Class PettyCashTrans
    Inherits GenericPettyCashTrans

    ''' <summary>
    ''' Creates an empty record on the connection and optional transaction.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Loads the single matching row during construction. The constructor throws the not-found or
    ''' overflow exception when there is not exactly one row.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
        Try
            ' Nothing is passed because the override builds its own reader.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As PettyCashTransNotFoundException
            Throw ex
        Catch ex As PettyCashTransOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim Command As SqlClient.SqlCommand
        Dim SQLStatement As String
        Dim Rdr As SqlClient.SqlDataReader
        Try
            ' Condition follows WHERE as raw T-SQL. With Table T and Condition "Id = 4", locking
            ' gives "SELECT * FROM T WITH (UPDLOCK) WHERE Id = 4"; no locking drops the hint.
            SQLStatement = "SELECT * FROM " + MyBase.Table + If(IsLockRequired, " WITH (UPDLOCK)", "") + " WHERE " + MyBase.Condition
            Command = New SqlClient.SqlCommand(SQLStatement, CType(MyBase.Connection, SqlClient.SqlConnection))
            ' Executes within the caller's transaction when one is supplied.
            Command.Transaction = CType(MyBase.Transaction, SqlClient.SqlTransaction)
            Rdr = Command.ExecuteReader
            If Rdr.HasRows Then
                Rdr.Read()
                ' Fills the fields from the first row through the base.
                MyBase.SetFieldValuesToFieldMembers(Rdr)

                ' Detects a non-unique Condition by trying to read a second row.
                If Rdr.Read Then
                    Rdr.Close()
                    Command.Dispose()
                    Throw New PettyCashTransOverflowException(MyBase.Condition)
                End If
                Rdr.Close()
                Command.Dispose()
            Else
                Rdr.Close()
                Command.Dispose()
                ' Zero rows matched.
                Throw New PettyCashTransNotFoundException(MyBase.Condition)
            End If
        Catch ex As PettyCashTransNotFoundException
            Throw ex
        Catch ex As PettyCashTransOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Final cleanup for exception paths; the reader is closed only if it is still open.
            If Not Rdr Is Nothing AndAlso Rdr.IsClosed = False Then
                Rdr.Close()
            End If
            If Not Command Is Nothing Then
                Command.Dispose()
            End If
        End Try
    End Sub
End Class
