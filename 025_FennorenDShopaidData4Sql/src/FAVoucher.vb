Option Explicit On
Option Strict On
''' <summary>
''' SQL Server form of the generic voucher record; the condition constructor fetches the one row
''' matching Condition, with an optional update lock, and copies it into the fields.
''' </summary>
<Serializable()> _
Public Class FAVoucher
    Inherits GenericFAVoucher

#Region "Constructor"
    ''' <summary>
    ''' Creates an empty record on the connection without touching the database.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Construction fails with the voucher not-found exception when nothing matches and with the
    ''' overflow exception when several rows match, so a built object always carries one row.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch notFound As FAVoucherNotFoundException
            Throw notFound
        Catch overflow As FAVoucherOverflowException
            Throw overflow
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "Methods"
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim sqlCmd As SqlClient.SqlCommand = Nothing
        Dim commandText As String
        Dim sqlReader As SqlClient.SqlDataReader = Nothing
        Try
            ' Condition text becomes the WHERE clause unchanged. IsLockRequired adds WITH
            ' (UPDLOCK), whose lock lasts until the caller's transaction commits or rolls back.
            commandText = "SELECT * FROM " & MyBase.Table & If(IsLockRequired, " WITH (UPDLOCK)", "") & " WHERE " & MyBase.Condition
            sqlCmd = New SqlClient.SqlCommand(commandText, CType(MyBase.Connection, SqlClient.SqlConnection))
            sqlCmd.Transaction = CType(MyBase.Transaction, SqlClient.SqlTransaction)
            sqlReader = sqlCmd.ExecuteReader()
            ' HasRows followed by Read positions the reader on the first row before the base
            ' copies its columns.
            If sqlReader.HasRows Then
                sqlReader.Read()
                MyBase.SetFieldValuesToFieldMembers(sqlReader)
                ' A second successful Read means Condition matched more than one row.
                If sqlReader.Read Then      '--Row cannot be overflow
                    sqlReader.Close()
                    sqlCmd.Dispose()
                    Throw New FAVoucherOverflowException(MyBase.Condition)
                End If
                sqlReader.Close()
                sqlCmd.Dispose()
            Else
                sqlReader.Close()
                sqlCmd.Dispose()
                Throw New FAVoucherNotFoundException(MyBase.Condition)
            End If
        Catch notFound As FAVoucherNotFoundException
            Throw notFound
        Catch overflow As FAVoucherOverflowException
            Throw overflow
        Catch ex As Exception
            Throw ex
        Finally
            ' Also reached when ExecuteReader or the base mapping throws. The IsClosed test skips
            ' a reader that the normal paths already closed.
            If sqlReader IsNot Nothing AndAlso Not sqlReader.IsClosed Then
                sqlReader.Close()
            End If
            If sqlCmd IsNot Nothing Then
                sqlCmd.Dispose()
            End If
        End Try
    End Sub
#End Region

End Class
