Imports System.Data.SqlClient
Imports System.Data

''' <summary>
''' Provides the SQL Server binding for the payment-adjustment approval record. It follows the same
''' pattern: the command type is injected at construction and a single-row fetch enforces a unique
''' match on Condition.
''' </summary>
<Serializable()> _
Public Class CPaymentAdjustmentforApproval
    Inherits GenericCPaymentAdjustmentforApproval

#Region "Constructors And Destructors"

    ''' <summary>
    ''' Sets up an unloaded instance. No query runs, so Condition is not needed here.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Runs the fetch immediately. The instance is returned only if Condition matches exactly one
    ''' row in the inherited Table.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
        Try
            ' The Reader argument is unused by the override, which builds its own query.
            SetFieldValuesToFieldMembers(Nothing)
        Catch objCPaymentAdjustmentforApprovalNotFoundException As CPaymentAdjustmentforApprovalNotFoundException
            Throw objCPaymentAdjustmentforApprovalNotFoundException
        Catch objCPaymentAdjustmentforApprovalOverflowException As CPaymentAdjustmentforApprovalOverflowException
            Throw objCPaymentAdjustmentforApprovalOverflowException
        Catch objException As Exception
            Throw objException
        End Try
    End Sub

#End Region

#Region "Methods Used For Fetching The Data"
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim objReader As SqlClient.SqlDataReader = Nothing
        Dim strSelect As String
        Dim objCommand As SqlCommand = Nothing
        Try
            ' UPDLOCK stops other sessions from taking update locks on the matched row until the
            ' caller's transaction ends. Without a Transaction, the lock is released when the
            ' statement finishes.
            If MyBase.IsLockRequired = True Then
                strSelect = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
            Else
                strSelect = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
            End If
            objCommand = New SqlCommand(strSelect, MyBase.Connection)
            objCommand.Transaction = MyBase.Transaction
            objReader = objCommand.ExecuteReader
            ' HasRows separates the empty case from the found case before anything is read. The
            ' first Read positions the reader on the row that the base call consumes.
            If objReader.HasRows Then
                objReader.Read()
                MyBase.SetFieldValuesToFieldMembers(objReader)
                ' The row count is checked after the first row has already been copied. Two or
                ' more matches therefore raise the overflow exception rather than silently using
                ' the first row.
                If objReader.Read() Then
                    objReader.Close()
                    objCommand.Dispose()
                    Throw New CPaymentAdjustmentforApprovalOverflowException(MyBase.Condition)
                End If
                objReader.Close()
                objCommand.Dispose()
                Exit Sub
            End If

            objReader.Close()
            objCommand.Dispose()
            ' Zero matching rows ends here. The exception carries Condition so the caller can
            ' report which lookup failed.
            Throw New CPaymentAdjustmentforApprovalNotFoundException(MyBase.Condition)
        Catch objException As CPaymentAdjustmentforApprovalNotFoundException
            Throw objException
        Catch objException As CPaymentAdjustmentforApprovalOverflowException
            Throw objException
        Catch objException As System.Exception
            Throw objException
        Finally
            ' Releases the reader and command when an exception escaped before the inline cleanup
            ' ran.
            If objReader IsNot Nothing AndAlso Not objReader.IsClosed Then
                objReader.Close()
            End If
            If objCommand IsNot Nothing Then
                objCommand.Dispose()
            End If
        End Try
    End Sub

#End Region

End Class
