Imports System.Data.SqlClient
Imports System.Data
Imports Fennoren.DShopaid.Data
Imports Fennoren.DShopaid.Providers
Imports Fennoren.Win.ShopaidExceptions
Imports Fennoren.UI.DBConnector
<Serializable()> _
Public Class OutboxMessage
    Inherits GenericOutboxMessage

#Region "Constructors"

    ''' <summary>
    ''' Creates an empty object of this class that works with the supplied Sql Server connection and transaction.
    ''' The connection type is set to Sql Server.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand()
        Me.ConnectionType = DBConnectionType.MSSQL

    End Sub

    ''' <summary>
    ''' Parameterized constructor, uses the supplied condition to
    ''' load data from table to the members of this class.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand()
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As OutboxMessageNotFoundException
            Throw ex
        Catch ex As OutboxMessageOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' This method loads the values for the fields from the database as per the supplied Condition
    ''' For every field in the table that is represented by the class, a field member is declared to store value of that field
    ''' This methods sets first read values to those members
    ''' </summary>
    ''' <param name="Reader">Not used; the record is read by the Condition</param>
    ''' <remarks>The condition should be according to the dbms type specific coding standards e.g. ORACLE and SQL Server</remarks>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        Dim DataCommand As SqlCommand
        Dim Query As String
        Dim DataConnection As SqlConnection
        Dim DataReader As SqlDataReader
        Dim DataTransaction As SqlTransaction


        Try
            Query = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            DataConnection = DirectCast(Connection, SqlConnection)
            DataCommand = New SqlCommand(Query, DataConnection)
            DataTransaction = DirectCast(Me.Transaction, SqlTransaction)
            DataCommand.Transaction = DataTransaction
            DataReader = DataCommand.ExecuteReader
            If Not (DataReader.HasRows) Then
                DataReader.Close()
                DataCommand.Dispose()

                Throw New OutboxMessageNotFoundException(Me.Condition)
            Else
                DataReader.Read()
                MyBase.SetFieldValuesToFieldMembers(DataReader)
                If (DataReader.Read()) Then

                    DataReader.Close()
                    DataCommand.Dispose()

                    Throw New OutboxMessageOverflowException(Me.Condition)
                End If
                DataReader.Close()
                DataCommand.Dispose()
            End If


        Catch ex As OutboxMessageNotFoundException
            Throw ex
        Catch ex As OutboxMessageOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            If DataReader IsNot Nothing AndAlso DataReader.IsClosed = False Then DataReader.Close()

            If DataCommand IsNot Nothing Then DataCommand.Dispose()
        End Try

    End Sub

End Class
