Imports Fennoren.DShopaid.Exceptions

''' <summary>
''' Reads a stock balance from SQL Server as the sum of balanceQuantity over all rows of Table that
''' match Condition, rather than loading a single row. The condition constructor calls the override,
''' which passes the one-row aggregate to the base class to fill the fields. A BalanceQuantity still
''' at Integer.MinValue afterwards counts as not found.
''' </summary>
<Serializable()> _
Public Class WarehouseStock
    Inherits GenericWarehouseStock

    'Begin ..Constructor.....
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlClient.SqlCommand()
        Me.ConnectionType = DBConnectionType.MSSQL

    End Sub

    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlClient.SqlCommand()
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As WarehouseStockNotFoundException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    'End ..Constructor.....

    Protected Overloads Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim command As SqlClient.SqlCommand
        Dim CommText As String
        Dim dr As SqlClient.SqlDataReader
        Try
            ' A Nothing condition skips both the query and the not-found check, leaving the fields
            ' as they are.
            If Not Condition Is Nothing Then
                If IsLockRequired Then
                    CommText = "SELECT Sum(balanceQuantity) as BalanceQuantity FROM " & Me.Table & " WITH (UPDLOCK) WHERE " & Me.Condition
                Else
                    CommText = "SELECT Sum(balanceQuantity) as BalanceQuantity From " & Me.Table & " Where " & Condition

                End If
                command = New SqlClient.SqlCommand(CommText, CType(Me.Connection, SqlClient.SqlConnection))
                command.Transaction = CType(Me.Transaction, SqlClient.SqlTransaction)
                dr = command.ExecuteReader
                ' An aggregate without GROUP BY always returns one row, holding NULL when nothing
                ' matches, so HasRows is true even then; the not-found decision rests on the
                ' MinValue test below.
                If dr.HasRows Then
                    dr.Read()
                    MyBase.SetFieldValuesToFieldMembers(dr)

                End If
                dr.Close()
                command.Dispose()

                If BalanceQuantity = Integer.MinValue Then
                    Throw New WarehouseStockNotFoundException(Condition)
                End If
            End If
        Catch ex As WarehouseStockNotFoundException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            If Not dr Is Nothing AndAlso Not dr.IsClosed Then dr.Close()
            If Not command Is Nothing Then command.Dispose()
        End Try
    End Sub

End Class
