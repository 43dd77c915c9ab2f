Imports System
Imports System.Data
Imports System.Data.SqlClient

Namespace Data4Sql
    ''' <summary>
    ''' SQL Server form of GenericPendingSalesOrderDetails. It adds the single-row load and a shared
    ''' routine that fills the table from SalesOrderDetail totals.
    ''' </summary>
    <Serializable()> _
    Public Class PendingSalesOrderDetails
        Inherits GenericPendingSalesOrderDetails

        ''' <summary>
        ''' Ties a new, unloaded instance to the connection and optional transaction.
        ''' </summary>
        Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            ActionCommand = New SqlCommand
            ConnectionType = DBConnectionType.SQLServerConnection
        End Sub

        ''' <summary>
        ''' Reads the one row matching Condition during construction. No match or several matches
        ''' end in the class's not-found or overflow exception.
        ''' </summary>
        Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            ActionCommand = New SqlCommand
            ConnectionType = DBConnectionType.SQLServerConnection
            Try
                ' Nothing is fine here because the override never uses its Reader argument.
                SetFieldValuesToFieldMembers(Nothing)
            Catch FNFEx As PendingSalesOrderDetailsNotFoundException
                Throw FNFEx
            Catch FOEx As PendingSalesOrderDetailsOverflowException
                Throw (FOEx)
            Catch sysEx As Exception
                Throw (sysEx)
            End Try
        End Sub

        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
            Try
                ' Table from the base class and Condition form the query, with Condition used as a
                ' raw predicate.
                Dim SQLStatement As String = "SELECT * FROM " _
                                & Table & " WHERE " & Condition
                Dim SelectCommand As New SqlCommand(SQLStatement, CType(Connection, SqlConnection))
                ' The select joins the caller's transaction when one is supplied.
                SelectCommand.Transaction = CType(Transaction, SqlTransaction)
                Dim Reader1 As SqlDataReader
                Reader1 = SelectCommand.ExecuteReader()

                If Reader1.HasRows Then
                    ' Needed to move onto the first row before the base class reads its columns.
                    Reader1.Read()
                    MyBase.SetFieldValuesToFieldMembers(Reader1)
                    ' A successful second Read signals a non-unique match, and the overflow
                    ' exception follows after the reader is closed.
                    If Reader1.Read Then
                        Reader1.Close()
                        SelectCommand.Dispose()
                        Throw (New PendingSalesOrderDetailsOverflowException(Condition))
                    Else
                        Reader1.Close()
                        SelectCommand.Dispose()
                        Exit Sub
                    End If
                Else
                    ' The reader is closed before raising not-found so the connection is free for
                    ' the caller's next command.
                    Reader1.Close()
                    SelectCommand.Dispose()
                    Throw (New PendingSalesOrderDetailsNotFoundException(Condition))
                End If
            Catch FNFEx As PendingSalesOrderDetailsNotFoundException
                Throw (FNFEx)
            Catch FOEx As PendingSalesOrderDetailsOverflowException
                Throw (FOEx)
            Catch sysEx As Exception
                Throw (sysEx)
            End Try
        End Sub
        'To Update PendingSalesOrderDetails
        Public Shared Function UpdatePSOTabel(ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing, Optional ByVal Criteria As String = Nothing) As Integer
            ' Adds one PendingSalesOrderDetails row per order number, order date and product code
            ' found in SalesOrderDetail, and returns the number of rows inserted.
            Dim ActionCommand As SqlCommand
            Try
                ActionCommand = New SqlCommand
                ActionCommand.Connection = CType(TempCon, SqlConnection)
                ActionCommand.Transaction = CType(TempTrans, SqlTransaction)
                ' Zero means the insert is never timed out by the client.
                ActionCommand.CommandTimeout = 0
                ActionCommand.CommandType = CommandType.Text
                ' Rows are inserted by position, so the target's columns must line up with these
                ' six values: the two SUM(Qty) columns and a literal 0. Criteria filters detail
                ' rows before grouping, and Nothing or empty adds no WHERE. Example: order 10,
                ' product P with detail quantities 3 and 4 inserts one row holding 7, 7, 0.
                ActionCommand.CommandText = "insert into PendingSalesOrderDetails SELECT OrderNumber,OrderDate,ProductCode,SUM(Qty),SUM(Qty),0 FROM SalesOrderDetail" & If(String.IsNullOrEmpty(Criteria), "", " WHERE " & Criteria) & " GROUP BY OrderNumber, OrderDate, ProductCode"
                UpdatePSOTabel = ActionCommand.ExecuteNonQuery()
            Catch sysEx As Exception
                Throw (sysEx)
            Finally
                ' Disposes the command after success or failure, provided it was created.
                If ActionCommand Is Nothing = False Then
                    ActionCommand.Dispose()
                End If
            End Try
        End Function
    End Class
End Namespace
