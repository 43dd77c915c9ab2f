Imports Fennoren.Win.ShopaidExceptions

Imports Fennoren.DShopaid
''' <summary>
''' Serializable SQL Server version of GenericManufacturer whose condition constructor loads the
''' single matching row.
''' </summary>
<Serializable()> Public Class Manufacturer
    Inherits GenericManufacturer
    ''' <summary>
    ''' Prepares the object for later use without a query: base state, a SqlCommand in ActionCommand
    ''' and the MSSQL connection type.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, _
         Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Calls the load with Nothing because the override fetches its own data; every exception,
    ''' including NotFound for no row and Overflow for several, leaves the constructor, so no object
    ''' exists unless exactly one row matched.
    ''' </summary>
    Public Sub New(ByVal Condition As String, _
         ByVal Connection As IDbConnection, _
         Optional ByVal Transaction As IDbTransaction = Nothing, _
         Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            Me.SetFieldValuesToFieldMembers(Nothing) 'Data is fetched and uiniqueness is checked
        Catch ex As ManufacturerNotFoundException
            'NO RECORD FOUND
            Throw ex
        Catch ex As ManufacturerOverflowException
            'MORE ROWS FOUND
            Throw ex
        Catch ex As Exception
            'SOME INTERNAL EXCEPTION
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The Reader parameter is unused. 0 rows throws NotFoundException, 1 row is mapped by the
    ''' base, and 2 or more rows map the first row and then throw OverflowException.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim sqlCom As SqlClient.SqlCommand
        Dim strSelect As String
        Dim dtrReader As SqlClient.SqlDataReader
        Try
            If Me.IsLockRequired Then
                ' UPDLOCK takes update locks on the rows read; they outlive this statement only
                ' when Me.Transaction is set. Condition goes in verbatim as the WHERE predicate.
                strSelect = "SELECT * FROM " & Me.Table & " WITH (UPDLOCK)" & _
                " WHERE " & Me.Condition
            Else
                strSelect = "SELECT * FROM " & Me.Table & _
                            " WHERE " & Me.Condition
            End If
            sqlCom = New SqlClient.SqlCommand(strSelect, Me.Connection)
            ' A SqlCommand on a connection with a pending local transaction only executes if that
            ' transaction is assigned.
            sqlCom.Transaction = Me.Transaction
            dtrReader = sqlCom.ExecuteReader
            If dtrReader.HasRows Then
                dtrReader.Read()
                MyBase.SetFieldValuesToFieldMembers(dtrReader)
                ' A second row means Condition is ambiguous.
                If dtrReader.Read Then
                    dtrReader.Close()
                    sqlCom.Dispose()
                    Throw New ManufacturerOverflowException(Me.Condition)
                Else
                    dtrReader.Close()
                    sqlCom.Dispose()
                End If
            Else
                dtrReader.Close()
                sqlCom.Dispose()
                Throw New ManufacturerNotFoundException(Me.Condition)
            End If
        Catch ex As ManufacturerNotFoundException
            'NO RECORD FOUND
            Throw ex
        Catch ex As ManufacturerOverflowException
            'MORE ROWS FOUND
            Throw ex
        Catch ex As Exception
            'SOME INTERNAL EXCEPTION
            Throw ex
        Finally
            ' These cover exceptions raised before the explicit Close calls; the IsClosed test
            ' keeps a closed reader from being closed again, and an open reader would block
            ' further commands on the connection.
            If dtrReader IsNot Nothing AndAlso Not dtrReader.IsClosed Then
                dtrReader.Close()
            End If
            If sqlCom IsNot Nothing Then
                sqlCom.Dispose()
            End If
        End Try
    End Sub

End Class
