Imports System.Data.SqlClient
Imports Fennoren.DShopaid.Data.NumberSeriesMasterFields

''' <summary>
''' SQL Server binding for the number series master record; the base type holds the fields and this
''' class loads them by Condition through SqlClient.
''' </summary>
<Serializable()> Public Class NumberSeriesMaster
    Inherits Fennoren.DShopaid.GenericNumberSeriesMaster

    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New System.Data.SqlClient.SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Reads the single matching row at construction; IsLockRequired reaches the base, but the
    ''' query below adds no lock hint. No match raises NumberSeriesMasterNotFoundException, and
    ''' several raise NumberSeriesMasterOverflowException.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New System.Data.SqlClient.SqlCommand
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As NumberSeriesMasterNotFoundException
            Throw ex
        Catch ex As NumberSeriesMasterOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Reader is ignored: the select is built from Table and the raw Condition text, run on the
    ''' stored connection and transaction, and the base maps the first row.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim TempSelectCmd As SqlCommand
        Dim SelectStr As String
        Dim TempReader As SqlDataReader
        Try
            SelectStr = "SELECT * FROM " & Table & " WHERE " & Condition
            TempSelectCmd = New SqlCommand(SelectStr, CType(Connection, SqlConnection))
            ' Attaching the transaction is required by SqlClient whenever the connection has one
            ' pending.
            TempSelectCmd.Transaction = CType(Transaction, SqlTransaction)
            TempReader = TempSelectCmd.ExecuteReader
            If TempReader.HasRows Then
                TempReader.Read()
                MyBase.SetFieldValuesToFieldMembers(TempReader)
                ' A second row means Condition was not unique; the fields already hold the first
                ' row when the overflow exception is raised.
                If TempReader.Read Then
                    TempReader.Close()
                    TempSelectCmd.Dispose()
                    Throw New NumberSeriesMasterOverflowException(Condition)
                Else
                    TempReader.Close()
                    TempSelectCmd.Dispose()
                    Exit Sub
                End If
            Else
                TempReader.Close()
                TempSelectCmd.Dispose()
                Throw New NumberSeriesMasterNotFoundException(Condition)
            End If
        Catch ex As NumberSeriesMasterNotFoundException
            Throw ex
        Catch ex As NumberSeriesMasterOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Releases the reader and command when an exception escapes early, such as from the
            ' base mapping.
            If TempReader IsNot Nothing AndAlso TempReader.IsClosed = False Then TempReader.Close()
            If TempSelectCmd IsNot Nothing Then TempSelectCmd.Dispose()
        End Try
    End Sub

End Class
