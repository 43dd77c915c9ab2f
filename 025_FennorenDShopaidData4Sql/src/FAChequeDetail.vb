Imports Fennoren.DShopaid.Data.GenericData
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports Fennoren.DShopaid.Data
Imports Fennoren.DShopaid.Exceptions

''' <summary>
''' Loads GenericFAChequeDetail members from SQL Server. The condition constructor reads exactly one
''' row, and it can take update locks on that row when the caller asks for locking.
''' </summary>
<Serializable()> _
Public Class FAChequeDetail
    Inherits Fennoren.DShopaid.GenericFAChequeDetail

    ''' <summary>
    ''' Initializing the object.
    ''' </summary>
    ''' <param name="Connection"></param>
    ''' <param name="Transaction">This parameter is NULL by default.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' Prepares an object without any query. It switches the base command to SqlCommand and the
        ' connection type to MSSQL.
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL

    End Sub

    ''' <summary>
    ''' Initializing the object.
    ''' </summary>
    ''' <param name="Condition">SQL condition without WHERE clause. Ex. RegNoAlpha = 'A001'</param>
    ''' <param name="Connection"></param>
    ''' <param name="Transaction">This parameter is NULL by default.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL

        Try
            ' Loading happens here at construction. The Reader argument is unused by the override,
            ' which queries on its own. Not-found, overflow and any other error all propagate with
            ' their type unchanged.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As FAChequeDetailNotFoundException
            Throw ex
        Catch ex As FAChequeDetailOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try


    End Sub

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)

        Dim actionCommand As SqlCommand
        Dim sqlQuery As String
        Dim oDR As SqlDataReader
        Try
            ' Use lock as required when retrieving data from sql transactional table
            If IsLockRequired Then
                ' UPDLOCK makes SQL Server take update locks on the rows read. Inside a
                ' transaction those locks last until the transaction ends, so another transaction
                ' asking for the same row waits.
                sqlQuery = "SELECT * FROM " + Table + " WITH (UPDLOCK) WHERE " + Condition
            Else
                sqlQuery = "SELECT * FROM " + Table + " WHERE " + Condition
            End If
            actionCommand = New SqlClient.SqlCommand(sqlQuery, Connection)
            ' The command must carry the caller's transaction. Otherwise SqlClient refuses to
            ' execute it on a connection that has one pending.
            actionCommand.Transaction = Transaction

            oDR = actionCommand.ExecuteReader
            If oDR.HasRows Then
                oDR.Read()
                MyBase.SetFieldValuesToFieldMembers(oDR)
                ' After the first row is copied, a successful second Read shows the condition
                ' matched more than one row. This raises the overflow exception, even though the
                ' members already hold the first row.
                If oDR.Read Then
                    oDR.Close()
                    actionCommand.Dispose()

                    Throw New FAChequeDetailOverflowException(Condition)
                End If

                oDR.Close()
                actionCommand.Dispose()

            Else
                oDR.Close()
                actionCommand.Dispose()

                Throw New FAChequeDetailNotFoundException(Condition)
            End If
        Catch ex As FAChequeDetailNotFoundException
            Throw ex
        Catch ex As FAChequeDetailOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Finally runs on every exit, including a failure inside the base copy. The IsClosed
            ' test skips a reader that the branches above already closed.
            If oDR IsNot Nothing AndAlso Not oDR.IsClosed Then
                oDR.Close()
            End If
            If actionCommand IsNot Nothing Then
                actionCommand.Dispose()
            End If
        End Try

    End Sub

End Class
