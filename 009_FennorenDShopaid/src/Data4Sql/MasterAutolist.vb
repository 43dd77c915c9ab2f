Namespace Data4Sql
''' <summary>
''' SQL Server form of GenericMasterAutolist; the Condition constructor requires exactly one
''' matching row.
''' </summary>
<Serializable()> Public Class MasterAutolist
    Inherits GenericMasterAutolist

#Region "Constructors"
    ''' <summary>
    ''' No query runs; only the connection, optional transaction, SqlCommand and connection type are
    ''' set.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.SqlServer
    End Sub

    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
                   Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, _
                   Optional ByVal IsLockRequired As Boolean = False)
        ' The base receives IsLockRequired, but the SELECT built below carries no lock hint.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.SqlServer

        Try
            ' Nothing is passed since the override reads from its own SqlDataReader.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As MasterAutolistNotFoundException
            Throw ex
        Catch ex As MasterAutolistOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim ActionCommand As SqlClient.SqlCommand

            ' This local ActionCommand hides the member of the same name, so the command set in
            ' the constructor is not used for the load.
            ActionCommand = New SqlClient.SqlCommand("SELECT * FROM " & Table & " WHERE " & Condition, CType(Connection, SqlClient.SqlConnection))
            ActionCommand.Transaction = CType(Transaction, SqlClient.SqlTransaction)
            Dim DataReader As SqlClient.SqlDataReader = ActionCommand.ExecuteReader
            If DataReader.HasRows = True Then
                ' Positions on the first row, which HasRows guarantees exists, before the base
                ' mapping copies it.
                DataReader.Read()
                Try
                    MyBase.SetFieldValuesToFieldMembers(DataReader)
                Catch
                    DataReader.Close()
                    ActionCommand.Dispose()
                    Throw
                End Try
                ' A second row makes the Condition ambiguous and triggers
                ' MasterAutolistOverflowException.
                If DataReader.Read Then
                    DataReader.Close()
                    ActionCommand.Dispose()
                    Throw New MasterAutolistOverflowException(Condition)
                End If
                DataReader.Close()
                ActionCommand.Dispose()
            Else
                DataReader.Close()
                ActionCommand.Dispose()
                ' Raised after cleanup when no row matched.
                Throw New MasterAutolistNotFoundException(Condition)
            End If
        Catch ex As MasterAutolistNotFoundException
            Throw ex
        Catch ex As MasterAutolistOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
End Namespace
