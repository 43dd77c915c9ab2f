
''' <summary>
''' Loads one MasterImageSetting row from SQL Server into the field members inherited from
''' GenericMasterImageSetting. The connection-only constructor attaches a new SqlCommand and loads
''' nothing. The condition constructor runs SetFieldValuesToFieldMembers immediately, selecting from
''' Me.Table with the stored condition and no lock hint. The single matching row is handed to the
''' base mapper; zero or several matches raise the not-found or overflow exception with the
''' condition text.
''' </summary>
<Serializable()> _
Public Class MasterImageSetting
    Inherits GenericMasterImageSetting

#Region " Constructors  "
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
            ' Passing Nothing is enough because the override opens its own reader; not-found and
            ' overflow exceptions propagate out of the constructor.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex1 As MasterImageSettingNotFoundException
            Throw ex1
        Catch ex2 As MasterImageSettingOverflowException
            Throw ex2
        Catch ex3 As Exception
            Throw ex3
        End Try
    End Sub

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal DataReader As System.Data.IDataReader)
        Try
            Dim com As SqlClient.SqlCommand
            Dim reader As SqlClient.SqlDataReader
            Dim strSQL As String = "SELECT * FROM " & Me.Table & _
                                   " WHERE " & Me.Condition
            com = New SqlClient.SqlCommand(strSQL, CType(Connection, SqlClient.SqlConnection))
            com.Transaction = CType(Me.Transaction, SqlClient.SqlTransaction)
            reader = com.ExecuteReader
            If reader.HasRows() Then
                reader.Read()
                ' A mapping failure would otherwise leave the reader open, since there is no
                ' Finally. Both objects are released before the bare Throw, which keeps the
                ' original stack.
                Try
                    MyBase.SetFieldValuesToFieldMembers(reader)
                Catch
                    reader.Close()
                    com.Dispose()
                    Throw
                End Try
                ' Another readable row means the condition was not unique.
                If reader.Read() Then
                    reader.Close()
                    com.Dispose()
                    Throw New MasterImageSettingOverflowException(Me.Condition)
                End If
                reader.Close()
                com.Dispose()
            Else
                reader.Close()
                com.Dispose()
                Throw New MasterImageSettingNotFoundException(Me.Condition)
            End If

        Catch ex As MasterImageSettingNotFoundException
            Throw ex
        Catch ex As MasterImageSettingOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
