Imports Fennoren.DShopaid.Exceptions

''' <summary>
''' Loads exactly one modified-sale record from SQL Server into the inherited field members when
''' built with a condition. The condition constructor calls the override, which selects from the
''' base class's Table using the raw Condition, optionally under UPDLOCK. The override copies the
''' first row through the base class and throws a not-found or overflow exception for zero or
''' several rows. This class has no history-table fallback.
''' </summary>
<Serializable()> _
Public Class SaleModifiedInformation
    Inherits GenericSaleModifiedInformation

    'Begin ..Constructor.....
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlClient.SqlCommand()
        Me.ConnectionType = DBConnectionType.MSSQL

    End Sub
    ''' <summary>
    ''' Construction reads the database at once, so a missing or duplicated row makes New throw
    ''' SaleModifiedInformationNotFoundException or SaleModifiedInformationOverflowException.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlClient.SqlCommand()
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            ' The override ignores this Nothing argument and opens its own reader.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As SaleModifiedInformationNotFoundException
            Throw ex
        Catch ex As SaleModifiedInformationOverflowException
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
            ' UPDLOCK keeps other sessions from updating or locking the rows read until the
            ' caller's transaction ends.
            If Me.IsLockRequired Then
                CommText = "SELECT * FROM " & Me.Table & " WITH (UPDLOCK) WHERE " & Me.Condition
            Else
                CommText = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            End If
            command = New SqlClient.SqlCommand(CommText, CType(Me.Connection, SqlClient.SqlConnection))
            command.Transaction = CType(Me.Transaction, SqlClient.SqlTransaction)
            dr = command.ExecuteReader

            If dr.HasRows Then
                dr.Read()
                MyBase.SetFieldValuesToFieldMembers(dr)
                ' This check runs after the base copy, so on overflow the fields already hold the
                ' first row's values.
                If dr.Read() Then
                    dr.Close()
                    command.Dispose()
                    Throw New SaleModifiedInformationOverflowException(Me.Condition)
                Else
                    dr.Close()
                    command.Dispose()
                End If
            Else
                dr.Close()
                command.Dispose()
                Throw New SaleModifiedInformationNotFoundException(Me.Condition)
            End If
        Catch ex As SaleModifiedInformationNotFoundException
            Throw ex
        Catch ex As SaleModifiedInformationOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
            If command IsNot Nothing Then command.Dispose()
        End Try
    End Sub

End Class
