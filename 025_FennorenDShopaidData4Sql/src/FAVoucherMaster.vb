Option Explicit On
Option Strict On
''' <summary>
''' SQL Server form of the generic voucher-master record; the condition constructor loads the one
''' row matching Condition, and a shared function reads the highest VoucherId under an update lock.
''' </summary>
<Serializable()> _
Public Class FAVoucherMaster
    Inherits GenericFAVoucherMaster

#Region "Constructor"
    ''' <summary>
    ''' Creates an empty record on the connection; no query runs.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
    End Sub

    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
        Try
            ' Loads the single matching row, so construction fails with the not-found or overflow
            ' exception when Condition matches no row or several.
            SetFieldValuesToFieldMembers(Nothing)
        Catch notFound As FAVoucherMasterNotFoundException
            Throw notFound
        Catch overflow As FAVoucherMasterOverflowException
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
            If MyBase.IsLockRequired Then
                ' Condition is appended verbatim. UPDLOCK keeps the row's update lock until the
                ' transaction ends.
                commandText = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
            Else
                commandText = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
            End If
            sqlCmd = New SqlClient.SqlCommand(commandText, CType(MyBase.Connection, SqlClient.SqlConnection))
            sqlCmd.Transaction = CType(MyBase.Transaction, SqlClient.SqlTransaction)
            sqlReader = sqlCmd.ExecuteReader()
            If sqlReader.HasRows Then
                sqlReader.Read()
                MyBase.SetFieldValuesToFieldMembers(sqlReader)
                ' A second row makes the result ambiguous. The first row's values are already in
                ' the fields at this point.
                If sqlReader.Read Then      '--Row cannot be overflow
                    sqlReader.Close()
                    sqlCmd.Dispose()
                    Throw New FAVoucherMasterOverflowException(MyBase.Condition)
                End If
                sqlReader.Close()
                sqlCmd.Dispose()
            Else
                sqlReader.Close()
                sqlCmd.Dispose()
                Throw New FAVoucherMasterNotFoundException(MyBase.Condition)
            End If
        Catch notFound As FAVoucherMasterNotFoundException
            Throw notFound
        Catch overflow As FAVoucherMasterOverflowException
            Throw overflow
        Catch ex As Exception
            Throw ex
        Finally
            ' Closes whatever a thrown exception left open; readers closed on the normal paths are
            ' skipped.
            If sqlReader IsNot Nothing AndAlso Not sqlReader.IsClosed Then
                sqlReader.Close()
            End If
            If sqlCmd IsNot Nothing Then
                sqlCmd.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns the largest VoucherId in FaVoucherMaster, or 0 when the table is empty; e.g. ids 3,
    ''' 8 and 12 give 12. The caller supplies an open connection and its transaction.
    ''' </summary>
    Public Shared Function GetLastVoucherCode(ByVal TempCon As IDbConnection, ByVal TempTrans As IDbTransaction) As Long
        Dim sqlCmd As SqlClient.SqlCommand = Nothing
        Dim sqlReader As SqlClient.SqlDataReader = Nothing
        Try
            sqlCmd = New SqlClient.SqlCommand
            With sqlCmd
                .Connection = CType(TempCon, SqlClient.SqlConnection)
                .Transaction = CType(TempTrans, SqlClient.SqlTransaction)
                ' Reads the fixed table FaVoucherMaster, not MyBase.Table. Inside a transaction
                ' the update lock makes a second transaction running this query wait until the
                ' first one commits or rolls back.
                .CommandText = "Select Max(VoucherId) from FaVoucherMaster with (updlock)"
                .CommandType = CommandType.Text
                ' A timeout of 0 lets the command wait without limit, including while it is
                ' blocked on the lock.
                .CommandTimeout = 0
            End With
            sqlReader = sqlCmd.ExecuteReader()
            Dim lastVoucherCode As Long
            If sqlReader.Read Then
                ' MAX over no rows yields one row holding NULL, so lastVoucherCode keeps its
                ' default of 0.
                If Not IsDBNull(sqlReader(0)) Then
                    lastVoucherCode = CLng(sqlReader(0))
                End If
            End If
            ' Closed before returning, so the Finally skips the reader and only disposes the
            ' command.
            sqlReader.Close()
            Return lastVoucherCode
        Catch ex As Exception
            Throw ex
        Finally
            If sqlReader IsNot Nothing AndAlso Not sqlReader.IsClosed Then
                sqlReader.Close()
            End If
            If sqlCmd IsNot Nothing Then
                sqlCmd.Dispose()
            End If
        End Try
    End Function
#End Region

End Class
