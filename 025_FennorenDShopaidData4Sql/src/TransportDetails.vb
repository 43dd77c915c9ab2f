Imports Fennoren.DShopaid.Data
Imports Fennoren.DShopaid.Data.Interfaces
Imports Fennoren.DShopaid.Data.Enumerations
Imports Fennoren.DShopaid.DataExceptions
Imports System.Data.SqlClient

''' <summary>
''' Binds the generic TransportDetails mapping to SQL Server. It supplies a SqlCommand and loads one
''' row selected by a raw WHERE predicate.
''' </summary>
<Serializable()> Public Class TransportDetails
    Inherits GenericTransportDetails
#Region " Constructors "
    ''' <summary>
    ''' Only stores the connection and transaction. The fields are not loaded.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Fetches the matching row immediately. A caller gets either a populated object or
    ''' TransportDetailsNotFoundException or TransportDetailsOverflowException.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            ' The reader argument is unused by the override below, so Nothing is enough.
            SetFieldValuesToFieldMembers(Nothing)
        Catch NotFoundEx As TransportDetailsNotFoundException
            Throw NotFoundEx
        Catch OverflowEx As TransportDetailsOverflowException
            Throw OverflowEx
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
#End Region
#Region " Overrided Public Methods "
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim sqlCom As SqlCommand
        Dim dReader As SqlDataReader
        Try
            Dim StrSelect As String

            ' UPDLOCK holds update locks on the read row until the surrounding transaction ends.
            ' Without a transaction, the lock is released when the statement finishes.
            If IsLockRequired Then
                StrSelect = "SELECT * " & _
                            "FROM " & Table & " WITH (UPDLOCK) "
            Else
                StrSelect = "SELECT * " & _
                            "FROM " & Table & " "
            End If
            ' Condition must be a full SQL predicate. It is appended after "WHERE " unchanged, so
            ' an empty string produces a statement the server rejects.
            StrSelect &= "WHERE " & Condition

            sqlCom = New SqlCommand(StrSelect, CType(Connection, SqlConnection))
            ' Enlisting in the caller's transaction is required when one is pending on the
            ' connection. Nothing leaves the command outside any transaction.
            sqlCom.Transaction = CType(Transaction, SqlTransaction)
            dReader = sqlCom.ExecuteReader()
            ' HasRows distinguishes the not-found case before any Read is attempted.
            If dReader.HasRows Then
                dReader.Read()
                MyBase.SetFieldValuesToFieldMembers(dReader)
                ' A second successful Read means more than one row matched. The exception is
                ' raised after the first row has already been copied into the fields.
                If dReader.Read() Then
                    dReader.Close()
                    sqlCom.Dispose()
                    Throw New TransportDetailsOverflowException(Condition)
                Else
                    dReader.Close()
                    sqlCom.Dispose()
                    Exit Sub
                End If
            Else
                dReader.Close()
                sqlCom.Dispose()
                Throw New TransportDetailsNotFoundException(Condition)
            End If
        Catch NotFoundEx As TransportDetailsNotFoundException
            Throw NotFoundEx
        Catch OverflowEx As TransportDetailsOverflowException
            Throw OverflowEx
        Catch Ex As Exception
            Throw Ex
        Finally
            ' Closes the reader and disposes the command on exception paths that skipped the
            ' explicit cleanup.
            If dReader IsNot Nothing AndAlso Not dReader.IsClosed Then
                dReader.Close()
            End If
            If sqlCom IsNot Nothing Then
                sqlCom.Dispose()
            End If
        End Try
    End Sub
#End Region
End Class
