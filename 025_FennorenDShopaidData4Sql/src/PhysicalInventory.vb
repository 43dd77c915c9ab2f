Option Strict On
Option Explicit On
Imports Fennoren.DShopaid.Data
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.SqlClient
''' <summary>
''' SQL Server form of the physical inventory record. It gives the generic base a SqlCommand and the
''' MSSQL connection type.
''' </summary>
<Serializable()> _
Public Class PhysicalInventory
    Inherits GenericPhysicalInventory

    ''' <summary>
    ''' Creates an empty record bound to the connection and optional transaction.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Reads the record as part of construction. The new object holds exactly one row matching
    ''' Condition, or the constructor throws.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
        Try
            ' Nothing is passed since the override opens its own reader.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As PhysicalInventoryNotFoundException
            Throw ex
        Catch ex As PhysicalInventoryOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Condition is appended after WHERE unchanged and must be a T-SQL predicate. With Table T and
    ''' Condition "Id = 8", the text is "SELECT * FROM T WHERE Id = 8", or with "WITH (UPDLOCK)"
    ''' after T when locking is required.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim Command As SqlClient.SqlCommand
        Dim SQLStatement As String
        Dim Rdr As SqlClient.SqlDataReader
        Try
            ' The update lock lets a caller read a row it intends to change while stopping another
            ' session from taking it for change before the transaction ends.
            If MyBase.IsLockRequired Then
                SQLStatement = "SELECT * FROM " + MyBase.Table + " WITH (UPDLOCK) WHERE " + MyBase.Condition
            Else
                SQLStatement = "SELECT * FROM " + MyBase.Table + " WHERE " + MyBase.Condition
            End If
            Command = New SqlClient.SqlCommand(SQLStatement, CType(MyBase.Connection, SqlClient.SqlConnection))
            ' Enlists the command in the caller's transaction, if there is one.
            Command.Transaction = CType(MyBase.Transaction, SqlClient.SqlTransaction)
            Rdr = Command.ExecuteReader
            If Rdr.HasRows Then
                Rdr.Read()
                ' Loads the first row into the fields through the base class.
                MyBase.SetFieldValuesToFieldMembers(Rdr)

                ' A second row means Condition is not unique, and the overflow exception is
                ' raised.
                If Rdr.Read Then
                    Rdr.Close()
                    Command.Dispose()
                    Throw New PhysicalInventoryOverflowException(MyBase.Condition)
                End If
                Rdr.Close()
                Command.Dispose()
            Else
                Rdr.Close()
                Command.Dispose()
                ' No row matched Condition.
                Throw New PhysicalInventoryNotFoundException(MyBase.Condition)
            End If
        Catch ex As PhysicalInventoryNotFoundException
            Throw ex
        Catch ex As PhysicalInventoryOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Cleans up the reader and the command when an exception left them open.
            If Not Rdr Is Nothing AndAlso Rdr.IsClosed = False Then
                Rdr.Close()
            End If
            If Not Command Is Nothing Then
                Command.Dispose()
            End If
        End Try
    End Sub

End Class
