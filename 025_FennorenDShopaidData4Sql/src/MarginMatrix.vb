Imports Fennoren.Win.ShopaidExceptions
Imports Fennoren.DShopaid
''' <summary>
''' Serializable SQL Server version of GenericMarginMatrix whose condition constructor requires
''' exactly one matching row.
''' </summary>
<Serializable()> Public Class MarginMatrix
    Inherits GenericMarginMatrix

    ''' <summary>
    ''' Only base state, a SqlCommand in ActionCommand and the MSSQL connection type are set;
    ''' nothing is queried.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, _
        Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Loads during construction; NotFound (no row), Overflow (several rows) and other errors all
    ''' leave New, so no instance exists unless one row matched.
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
        Catch ex As MarginMatrixNotFoundException
            'NO RECORD FOUND
            Throw ex
        Catch ex As MarginMatrixOverflowException
            'MORE ROWS FOUND
            Throw ex
        Catch ex As Exception
            'SOME INTERNAL EXCEPTION
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Reader is ignored. Unlike the other loaders, no Finally block is used, so every exit path
    ''' closes the reader and disposes the command itself before leaving.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            Dim sqlCom As SqlClient.SqlCommand
            ' Condition is inserted verbatim as the WHERE predicate; WITH (UPDLOCK) is added only
            ' when IsLockRequired is True.
            Dim strSelect As String = "SELECT * FROM " & Me.Table & _
                            If(IsLockRequired, " WITH (UPDLOCK)", "") & " WHERE " & Me.Condition
            sqlCom = New SqlClient.SqlCommand(strSelect, Me.Connection)
            ' SqlCommand needs the connection's pending transaction assigned, and doing so keeps
            ' any update locks until that transaction ends.
            sqlCom.Transaction = Me.Transaction
            Dim dtrReader As SqlClient.SqlDataReader = sqlCom.ExecuteReader
            If dtrReader.HasRows Then
                ' If the base mapping throws, this inner handler closes the reader and command and
                ' rethrows the original exception with Throw, so the connection is not left with
                ' an open reader.
                Try
                    dtrReader.Read()
                    MyBase.SetFieldValuesToFieldMembers(dtrReader)
                Catch
                    dtrReader.Close()
                    sqlCom.Dispose()
                    Throw
                End Try
                ' A further row means the condition matched more than one row; the first row is
                ' already mapped by then.
                If dtrReader.Read Then
                    dtrReader.Close()
                    sqlCom.Dispose()
                    Throw New MarginMatrixOverflowException(Me.Condition)
                Else
                    dtrReader.Close()
                    sqlCom.Dispose()
                End If
            Else
                dtrReader.Close()
                sqlCom.Dispose()
                Throw New MarginMatrixNotFoundException(Me.Condition)
            End If
        Catch ex As MarginMatrixNotFoundException
            'NO RECORD FOUND
            Throw ex
        Catch ex As MarginMatrixOverflowException
            'MORE ROWS FOUND
            Throw ex
        Catch ex As Exception
            'SOME INTERNAL EXCEPTION
            Throw ex
        End Try
    End Sub
End Class
