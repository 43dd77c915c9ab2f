Namespace Data4Sql

<Serializable()> Public Class MenuPermission4Roles
    Inherits Fennoren.DShopaid.Data4generic.GenericMenuPermission4Roles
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
        Catch NotFoundException As Fennoren.DShopaid.Data4Sql.MenuPermission4RolesNotFoundException
            Throw NotFoundException
        Catch OverflowException As Fennoren.DShopaid.Data4Sql.MenuPermission4RolesOverflowException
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

                    ' Throw MenuPermission4RolesOverflowException
                    Throw New MenuPermission4RolesOverflowException(Me.Condition)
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

                ' Throw MenuPermission4RolesNotFoundException
                Throw New MenuPermission4RolesNotFoundException(Me.Condition)
            End If
        Catch NotFoundException As Fennoren.DShopaid.Data4Sql.MenuPermission4RolesNotFoundException
            Throw NotFoundException
        Catch OverflowException As Fennoren.DShopaid.Data4Sql.MenuPermission4RolesOverflowException
            Throw OverflowException
        Catch e As Exception
            Throw e
        End Try
    End Sub
	Public Overloads Shared Function IsMenuValid(ByVal MenuId As Integer ,ByVal TempCon As System.Data.IDbConnection, Optional ByVal TempTrans As system.Data.IDbTransaction=Nothing) as Boolean
	Dim Comm As System.Data.SqlClient.SqlCommand
	Try 
		Comm = New System.Data.SqlClient.SqlCommand
		With Comm
			.Connection = TempCon
			if not TempTrans is nothing then .Transaction = TempTrans
			.CommandText ="if exists (select * from MenuPermission4Roles where Moduleid=0 and menuid=@MenuId) select 1 as status else select 0 as status"
			.Parameters.AddWithValue("@MenuId", MenuId)
			.CommandType = CommandType.Text
			.CommandTimeout = 0
		End With
		IsMenuValid = Comm.ExecuteScalar()
	Catch ex As Exception
		Throw ex
	Finally
		comm.Dispose()
	End Try
End Function
End Class
End Namespace
