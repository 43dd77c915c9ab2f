Imports System.data.sqlclient


<Serializable()> Public Class CustomerPreferredStylist
    Inherits Fennoren.DShopaid.GenericCustomerPreferredStylist

    ''' <summary>
    ''' Sets up an empty CustomerPreferredStylist on the given connection and optional transaction,
    ''' with a SqlCommand for the base and the connection type set to SQL Server.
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

        ' The base must hold Condition and the lock flag before the load, because both are read
        ' back from MyBase to build the query.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            ' Loads straight away. Construction fails with
            ' CustomerPreferredStylistNotFoundException or
            ' CustomerPreferredStylistOverflowException unless exactly one row matches.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As CustomerPreferredStylistNotFoundException
            Throw ex
        Catch ex As CustomerPreferredStylistOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' Given Nothing, it runs a SELECT on Table with Condition, maps the single row and rejects
    ''' zero or multiple rows. Given a reader, it throws the not-found exception.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If Reader Is Nothing Then
                Dim StringCommandTemp As String

                ' The inline If adds the UPDLOCK hint only when locking is requested. Example:
                ' Table Stylists, Condition Id = 9 and no lock give SELECT * FROM Stylists WHERE
                ' Id = 9.
                StringCommandTemp = "SELECT * FROM " + MyBase.Table + If(MyBase.IsLockRequired, " WITH (UPDLOCK)", "") + " WHERE " + MyBase.Condition

                ' create command and add parameters
                Dim cmdTemp As New System.Data.SqlClient.SqlCommand(StringCommandTemp, MyBase.Connection)
                ' Uses the caller's transaction, so the read and any update lock belong to it.
                cmdTemp.Transaction = MyBase.Transaction
                Dim readerTemp As System.Data.SqlClient.SqlDataReader = cmdTemp.ExecuteReader()

                Try
                    ' An empty result skips to the not-found branch without calling the base
                    ' mapping.
                    If readerTemp.HasRows Then
                        readerTemp.Read()
                        MyBase.SetFieldValuesToFieldMembers(readerTemp)

                        ' True only when a second row exists, meaning Condition is not unique for
                        ' this table.
                        If readerTemp.Read() Then
                            readerTemp.Close()
                            cmdTemp.Dispose()
                            Throw New CustomerPreferredStylistOverflowException(MyBase.Condition)
                        End If
                        readerTemp.Close()
                        cmdTemp.Dispose()
                    Else
                        readerTemp.Close()
                        cmdTemp.Dispose()
                        Throw New CustomerPreferredStylistNotFoundException(MyBase.Condition)
                    End If
                Finally
                    ' Closes the reader even if the base mapping threw. The IsClosed test avoids
                    ' closing it again after the branches above.
                    If readerTemp.IsClosed = False Then readerTemp.Close()
                    cmdTemp.Dispose()
                End Try
            Else
                Throw New CustomerPreferredStylistNotFoundException(MyBase.Condition)
            End If
        Catch ex As CustomerPreferredStylistNotFoundException
            Throw ex
        Catch ex As CustomerPreferredStylistOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
