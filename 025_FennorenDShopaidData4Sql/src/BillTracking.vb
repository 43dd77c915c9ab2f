Imports System.Data.SqlClient
''' <summary>
''' SQL Server implementation of the generic bill tracking entity. It supplies the single-row load
''' used by the condition constructor.
''' </summary>
<Serializable()> _
Public Class BillTracking
    Inherits Fennoren.DShopaid.GenericBillTracking

#Region "Constructors(Data4Sql.BillTracking)"

    ''' <summary>
    ''' Produces an unloaded tracking object on the given connection and transaction, with no
    ''' database access.
    ''' </summary>
    Public Sub New(ByVal Connection As IDBConnection, Optional ByVal Transaction As IDBTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Loads the tracking row selected by Condition during construction. The constructor throws
    ''' NotFound or Overflow unless exactly one row matches.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDBConnection, Optional ByVal Transaction As IDBTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
        Try
            ' The override reads through its own reader, so the argument is Nothing.
            SetFieldValuesToFieldMembers(Nothing)
        Catch E As BillTrackingNotFoundException
            Throw E
        Catch E As BillTrackingOverflowException
            Throw E
        Catch E As Exception
            Throw E
        End Try
    End Sub

#End Region

    ' Override of the GenericWrapper Function.
    ' Used to retrieve the value of the record that corresponds the unique condition passed to the constructors
    ''' <summary>
    ''' The function retreives the value of the record that correspond to the condition passed to the constructors
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            Dim Command As SqlCommand
            ' No lock hint is added here, whatever IsLockRequired was passed. For table T and
            ' Condition "Id = 2" the text is "SELECT * FROM T WHERE Id = 2", with the condition
            ' inserted as raw SQL.
            Dim Cmd As String = "SELECT * FROM " + MyBase.Table + " WHERE " + MyBase.Condition

            Command = New SqlClient.SqlCommand(Cmd, CType(MyBase.Connection, SqlConnection))
            ' Attaches the caller's transaction, which SqlClient needs when one is open on this
            ' connection.
            Command.Transaction = CType(MyBase.Transaction, SqlTransaction)
            Dim _Reader As SqlDataReader = Command.ExecuteReader
            ' An empty result leads to NotFound. Otherwise row one is handed to the base mapping.
            If _Reader.HasRows = True Then
                _Reader.Read()
                MyBase.SetFieldValuesToFieldMembers(_Reader)

                ' If a second row exists, Overflow is raised after row one has been mapped.
                If _Reader.Read = True Then
                    _Reader.Close()
                    Command.Dispose()
                    Throw New BillTrackingOverflowException(MyBase.Condition)
                End If
                _Reader.Close()
                Command.Dispose()
            Else
                _Reader.Close()
                Command.Dispose()
                Throw New BillTrackingNotFoundException(MyBase.Condition)
            End If

        Catch E As BillTrackingNotFoundException
            Throw E
        Catch E As BillTrackingOverflowException
            Throw E
        Catch E As Exception
            Throw E
        End Try

    End Sub


End Class
