Namespace Data4Sql

<Serializable()> Public Class Menu4Version
    Inherits Fennoren.DShopaid.Data4generic.GenericMenu4Version
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.new(Connection, Transaction)
        Me.ActionCommand = New System.Data.SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.SqlClient
    End Sub
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDBConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Note: Lock is not implemented for generic classes
        MyBase.new(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New System.Data.SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.SqlClient

        ' Set the field values to field members
        Try
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch NotFoundException As Fennoren.DShopaid.Data4Sql.Menu4VersionNotFoundException
            Throw NotFoundException
        Catch OverflowException As Fennoren.DShopaid.Data4Sql.Menu4VersionOverflowException
            Throw OverflowException
        Catch e As Exception
            Throw e
        End Try
    End Sub
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            Dim Comm As System.Data.SqlClient.SqlCommand
            Dim ComStr As String
            Dim Reader1 As System.Data.SqlClient.SqlDataReader

            ' Construct the command string
            ComStr = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition

            ' Create command object
            Comm = New System.Data.SqlClient.SqlCommand(ComStr, Me.Connection)
            Comm.Transaction = Me.Transaction

            ' Execute the query
            Reader1 = Comm.ExecuteReader()

            ' If the reader actually contains something
            If (Reader1.HasRows) Then
                ' Read from the reader object
                Reader1.Read()

                ' Check and set values to the field members
                Try
                    MyBase.SetFieldValuesToFieldMembers(Reader1)
                Catch
                    ' Close the reader
                    Reader1.Close()

                    ' Release the lock on this record
                    Comm.Dispose()
                    Throw
                End Try

                ' Make sure there was exactly one value
                If (Reader1.Read()) Then
                    ' Close the reader
                    Reader1.Close()

                    ' Release the lock on this record
                    Comm.Dispose()

                    ' Throw Menu4VersionOverflowException
                    Throw New Menu4VersionOverflowException(Me.Condition)
                Else
                ' Close the reader
                Reader1.Close()

                ' Release the lock on this record
                Comm.Dispose()
                End If
            Else
                ' Close the reader
                Reader1.Close()

                ' Release the lock on this record
                Comm.Dispose()

                ' Throw Menu4VersionNotFoundException
                Throw New Menu4VersionNotFoundException(Me.Condition)
            End If
        Catch NotFoundException As Fennoren.DShopaid.Data4Sql.Menu4VersionNotFoundException
            Throw NotFoundException
        Catch OverflowException As Fennoren.DShopaid.Data4Sql.Menu4VersionOverflowException
            Throw OverflowException
        Catch e As Exception
            Throw e
        End Try
    End Sub
End Class
End Namespace
