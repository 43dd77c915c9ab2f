Imports System.Data.SqlClient


<Serializable()> _
Public Class KotModificationDetail
    Inherits GenericKotModificationDetail

    ''' <summary>
    ''' Attaches the instance to a connection and an optional transaction. No row is read, so the
    ''' field members keep whatever the base constructor gave them.
    ''' </summary>
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' These are assigned after MyBase.New returns, so nothing the base constructor runs can
        ' see the SQL Server command or the MSSQL connection type.
        ActionCommand = New SqlCommand()
        ConnectionType = Fennoren.DBConnectionType.MSSQL
    End Sub


    ''' <summary>
    ''' Fetches exactly one record selected by Condition and fails with the not-found or overflow
    ''' exception when zero rows or several rows match.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand()
        ConnectionType = Fennoren.DBConnectionType.MSSQL

        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch errNotFound As KotModificationDetailNotFoundException
            Throw errNotFound
        Catch errCode As KotModificationDetailOverflowException
            Throw errCode
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' The Reader parameter is ignored. The row comes from a fresh SqlCommand on Connection inside
    ''' Transaction, so it sees that transaction's uncommitted changes.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim tempCom As SqlCommand, Sql As String, tempReader As SqlClient.SqlDataReader

        Try
            ' Condition becomes the whole WHERE clause unchanged, so an empty Condition produces
            ' invalid SQL and ExecuteReader throws.
            Sql = "SELECT * FROM " & Table & " WHERE " & Condition
            tempCom = New SqlClient.SqlCommand(Sql, Connection)
            tempCom.Transaction = Transaction
            tempReader = tempCom.ExecuteReader
            If tempReader.HasRows = True Then
                tempReader.Read()
                ' Only the first row is handed to the base for mapping into the field members.
                MyBase.SetFieldValuesToFieldMembers(tempReader)
                ' Reading again detects a duplicate match. The exception is raised after the
                ' members were already filled, so the caller should discard the object.
                If tempReader.Read = True Then
                    tempReader.Close()
                    tempCom.Dispose()
                    Throw New KotModificationDetailOverflowException(Condition)
                Else
                    tempReader.Close()
                    tempCom.Dispose()
                End If
            Else
                tempReader.Close()
                tempCom.Dispose()
                Throw New KotModificationDetailNotFoundException(Condition)
            End If
        Catch errNotFound As KotModificationDetailNotFoundException
            Throw errNotFound
        Catch OverFlow As KotModificationDetailOverflowException
            Throw OverFlow
        Catch ex As Exception
            Throw ex
        Finally
            ' On the normal paths the reader was closed above, so the IsClosed check keeps it from
            ' closing twice. This block mainly covers unexpected errors.
            If tempReader IsNot Nothing AndAlso tempReader.IsClosed = False Then
                tempReader.Close()
            End If
            If tempCom IsNot Nothing Then
                tempCom.Dispose()
            End If

        End Try

    End Sub

End Class
