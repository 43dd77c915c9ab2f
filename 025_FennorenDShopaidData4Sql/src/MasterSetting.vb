
''' <summary>
''' Loads one MasterSetting row from SQL Server into the field members inherited from
''' GenericMasterSetting. The condition constructor calls SetFieldValuesToFieldMembers at once; the
''' connection-only constructor only prepares an SqlCommand and leaves the fields unset. The load
''' optionally takes an update lock, requires exactly one matching row, and raises
''' MasterSettingNotFoundException or MasterSettingOverflowException otherwise. Connection and
''' transaction must be SqlClient instances, because they are cast to those types.
''' </summary>
<Serializable()> _
Public Class MasterSetting
    Inherits GenericMasterSetting

#Region "CONSTRUCTOR"
    Public Sub New(ByVal Connection As IDbConnection, _
     Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub
#End Region

    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
    Optional ByVal Transaction As IDbTransaction = Nothing, _
    Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As MasterSettingNotFoundException
            Throw ex
        Catch ex As MasterSettingOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal DataReader As IDataReader)
        Dim com As SqlClient.SqlCommand
        Dim strSQL As String
        Dim reader As SqlClient.SqlDataReader
        Try
            ' For example, Condition "Id = 3" with the lock flag set gives SELECT * FROM <table>
            ' WITH (UPDLOCK) WHERE Id = 3. The update lock then lasts until the enclosing
            ' transaction ends.
            If IsLockRequired Then
                strSQL = "SELECT * FROM " & Me.Table & _
                " WITH (UPDLOCK)" & _
                " WHERE " & Me.Condition
            Else
                strSQL = "SELECT * FROM " & Me.Table & _
                " WHERE " & Me.Condition
            End If

            com = New SqlClient.SqlCommand(strSQL, _
                       CType(Connection, SqlClient.SqlConnection))
            com.Transaction = CType(Me.Transaction, SqlClient.SqlTransaction)

            reader = com.ExecuteReader

            If reader.HasRows() Then
                reader.Read()
                MyBase.SetFieldValuesToFieldMembers(reader)

                ' A second row means the condition matched several records, so the load fails even
                ' though the first row was mapped.
                If reader.Read Then
                    reader.Close()
                    com.Dispose()
                    Throw New MasterSettingOverflowException(Me.Condition)
                End If

                reader.Close()
                com.Dispose()

            Else
                reader.Close()
                com.Dispose()
                Throw New MasterSettingNotFoundException(Me.Condition)

            End If

        Catch ex As MasterSettingNotFoundException
            Throw ex
        Catch ex As MasterSettingOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Covers exceptions raised before the explicit close, such as a failure inside the
            ' base mapper, so the reader and command are still released.
            If reader IsNot Nothing AndAlso Not reader.IsClosed Then
                reader.Close()
            End If
            If com IsNot Nothing Then com.Dispose()

        End Try
    End Sub

End Class
