Namespace Data4Sql

<Serializable()> Public Class Menu4Module
    Inherits Fennoren.DShopaid.Data4generic.GenericMenu4Module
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
        Catch NotFoundException As Fennoren.DShopaid.Data4Sql.Menu4ModuleNotFoundException
            Throw NotFoundException
        Catch OverflowException As Fennoren.DShopaid.Data4Sql.Menu4ModuleOverflowException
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

                    ' Throw Menu4ModuleOverflowException
                    Throw New Menu4ModuleOverflowException(Me.Condition)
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

                ' Throw Menu4ModuleNotFoundException
                Throw New Menu4ModuleNotFoundException(Me.Condition)
            End If
        Catch NotFoundException As Fennoren.DShopaid.Data4Sql.Menu4ModuleNotFoundException
            Throw NotFoundException
        Catch OverflowException As Fennoren.DShopaid.Data4Sql.Menu4ModuleOverflowException
            Throw OverflowException
        Catch e As Exception
            Throw e
        End Try
    End Sub
	Public Overloads Shared Function GetLastCode(ByVal TempCon As System.Data.IDbConnection, ByVal TempTrans As system.Data.IDbTransaction) As Long
	Dim LastCode As Integer
	Dim Comm As System.Data.SqlClient.SqlCommand
	Dim ONReader As System.Data.SqlClient.SqlDataReader
	Try
		Comm = New System.Data.SqlClient.SqlCommand
		With Comm
			.Connection = TempCon
			.Transaction = TempTrans
			.CommandText = "Select Max(moduleId) from Menu4Modules with (updlock)"
			.CommandType = CommandType.Text
			.CommandTimeout = 0
		End With
		ONReader = Comm.ExecuteReader()
		If ONReader.Read() = True Then
			If IsDBNull(ONReader(0)) = False Then
				LastCode = ONReader(0)
			End If
		End If
		ONReader.Close()
		return LastCode
	Catch ex As Exception
		Throw ex
	Finally
		If ONReader IsNot Nothing Then
			ONReader.Close()
		End If
		If Comm IsNot Nothing Then
			Comm.Dispose()
		End If
	End Try
	End Function
End Class
End Namespace
