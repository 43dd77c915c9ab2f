Imports Fennoren.DShopaid.Data
Imports Fennoren.DShopaidExceptions.Data
''' <summary>
''' Supplies the SQL Server side of the generic base class: a SqlClient command, the MSSQL
''' connection type, and single-row loading by condition with an optional update lock.
''' </summary>
<Serializable()> Public Class VehicleType
    Inherits GenericVehicleType

#Region "Constructors"
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New System.Data.SqlClient.SqlCommand
        ConnectionType = Fennoren.DBConnectionType.MSSQL

    End Sub
    ''' <summary>
    ''' Loads the matching row as part of construction. Missing or duplicate matches reach the
    ''' caller as exceptions instead of producing an object.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)    'this will initalize the local variables and proeprties
        ActionCommand = New System.Data.SqlClient.SqlCommand
        ConnectionType = Fennoren.DBConnectionType.MSSQL
        Try
            ' The override does its own query, so the Reader argument is simply Nothing.
            SetFieldValuesToFieldMembers(Nothing)

        Catch ex As VehicleTypeNotFoundException
            Throw ex
        Catch ex As VehicleTypeOverflowException
            Throw ex
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
#End Region 'constructpors


#Region "BaseClass overridables of Generic vehicle type"

    ''' <summary>
    ''' Reader is not used. The method queries Table with Condition, hands the first row to the base
    ''' class version, and then insists that no second row exists.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim Cmd As System.Data.SqlClient.SqlCommand
        Dim SqlString As String
        Dim ORdr As System.Data.SqlClient.SqlDataReader
        Try
            ' The inline If adds the hint only when IsLockRequired is True. For example, Condition
            ' "Id = 3" with a lock gives SELECT * FROM <Table> WITH (UPDLOCK) WHERE Id = 3, and
            ' without a lock the hint is omitted.
            SqlString = "SELECT * FROM " & Table & If(IsLockRequired, " WITH (UPDLOCK)", "") & " WHERE " & Condition
            Cmd = New System.Data.SqlClient.SqlCommand(SqlString, Connection)
            ' Setting Transaction keeps the read inside the caller's transaction, which is also
            ' how an UPDLOCK stays held until that transaction ends.
            Cmd.Transaction = Transaction
            ORdr = Cmd.ExecuteReader
            If ORdr.HasRows = True Then
                ORdr.Read()
                MyBase.SetFieldValuesToFieldMembers(ORdr)
                ' Reading again after the base class call finds any extra match. One extra row is
                ' enough to throw the overflow exception with Condition.
                If ORdr.Read = True Then
                    ORdr.Close()
                    Cmd.Dispose()
                    Throw New VehicleTypeOverflowException(Condition)
                End If
                ORdr.Close()
                Cmd.Dispose()
            Else
                ORdr.Close()
                Cmd.Dispose()
                ' No rows matched, so the not-found exception carries Condition to the caller.
                Throw New VehicleTypeNotFoundException(Condition)
            End If

        Catch ex As VehicleTypeNotFoundException
            Throw ex
        Catch ex As VehicleTypeOverflowException
            Throw ex
        Catch ex As System.Exception
            Throw ex
        Finally
            ' This catches the cases where an exception arrived before the explicit Close and
            ' Dispose calls ran.
            If ORdr IsNot Nothing AndAlso ORdr.IsClosed = False Then
                ORdr.Close()
            End If
            If Cmd IsNot Nothing Then
                Cmd.Dispose()
            End If

        End Try
    End Sub
#End Region
End Class
