Imports System.data.sqlclient


<Serializable()> Public Class CustomerMarginBasedScheme
    Inherits Fennoren.DShopaid.GenericCustomerMarginBasedScheme

    ''' <summary>
    ''' Creates an unloaded instance on the given connection and transaction. No query runs here.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub

    Public Sub New(ByVal Condition As String, _
        ByVal Connection As IDbConnection, _
        Optional ByVal Transaction As IDbTransaction = Nothing, _
        Optional ByVal IsLockRequired As Boolean = False)

        ' The base receives Condition and the lock flag before the load below runs, because the
        ' query reads both back through MyBase.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            ' Triggers the immediate single-row load. CustomerMarginBasedSchemeNotFoundException
            ' and CustomerMarginBasedSchemeOverflowException reach the caller unchanged.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As CustomerMarginBasedSchemeNotFoundException
            Throw ex
        Catch ex As CustomerMarginBasedSchemeOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' A null Reader is the only path that loads data. The method then queries the table itself,
    ''' and exactly one matching row is accepted.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If Reader Is Nothing Then
                Dim StringCommandTemp As String
                ' UPDLOCK takes update locks on the rows read and keeps them until the caller's
                ' transaction ends, so other sessions cannot take update locks on those rows in
                ' the meantime. The hint is useful only when Transaction is set.
                If MyBase.IsLockRequired Then
                    StringCommandTemp = "SELECT * FROM " + MyBase.Table + " WITH (UPDLOCK) WHERE " + MyBase.Condition
                Else
                    StringCommandTemp = "SELECT * FROM " + MyBase.Table + " WHERE " + MyBase.Condition
                End If

                ' create command and add parameters
                Dim cmdTemp As New System.Data.SqlClient.SqlCommand(StringCommandTemp, MyBase.Connection)
                ' The command runs inside the caller's transaction. When the connection has a
                ' pending transaction, SqlClient requires this assignment.
                cmdTemp.Transaction = MyBase.Transaction
                Dim readerTemp As System.Data.SqlClient.SqlDataReader = cmdTemp.ExecuteReader()

                ' The Finally block still closes the reader if the base mapping throws partway
                ' through a row. The IsClosed check skips a second close after a branch has
                ' already closed it.
                Try
                    If readerTemp.HasRows Then
                        readerTemp.Read()
                        MyBase.SetFieldValuesToFieldMembers(readerTemp)

                        ' Example: Condition CustomerId = 3 matching two rows fills the fields
                        ' from the first row and then throws the overflow exception on finding the
                        ' second.
                        If readerTemp.Read() Then
                            readerTemp.Close()
                            cmdTemp.Dispose()
                            Throw New CustomerMarginBasedSchemeOverflowException(MyBase.Condition)
                        End If
                        readerTemp.Close()
                        cmdTemp.Dispose()
                    Else
                        readerTemp.Close()
                        cmdTemp.Dispose()
                        Throw New CustomerMarginBasedSchemeNotFoundException(MyBase.Condition)
                    End If
                Finally
                    If readerTemp.IsClosed = False Then readerTemp.Close()
                    cmdTemp.Dispose()
                End Try
            Else
                Throw New CustomerMarginBasedSchemeNotFoundException(MyBase.Condition)
            End If
        Catch ex As CustomerMarginBasedSchemeNotFoundException
            Throw ex
        Catch ex As CustomerMarginBasedSchemeOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ' CUSTOM CODING BEGINS HERE. Do not change this comment; it is put here to mark where code generator last left AddLine += 1.txt
    Public Shared Sub DeleteAll(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, ByVal Criteria As String)
        ' Deletes every CustomerMarginBasedSchemes row that matches Criteria, using the caller's
        ' connection and transaction. The connection must already be open, and Criteria is
        ' inserted as raw SQL after where.
        Try
            Dim command As New SqlCommand
            With command
                .Connection = Tempcon
                .Transaction = TempTrans
                .CommandText = "Delete From CustomerMarginBasedSchemes where " + Criteria
                .CommandType = CommandType.Text
                ' A CommandTimeout of 0 lets SqlClient wait without limit, so a large delete is
                ' not cut off by the default timeout.
                .CommandTimeout = 0
            End With
            ' Any SqlException, such as malformed Criteria, propagates to the caller. Inside a
            ' transaction, the deletion is kept or discarded when the caller commits or rolls
            ' back.
            command.ExecuteNonQuery()
            command.Dispose()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
