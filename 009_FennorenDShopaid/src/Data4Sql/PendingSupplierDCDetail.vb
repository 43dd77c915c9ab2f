Imports System
Imports System.Data
Imports System.Data.SqlClient

Namespace Data4Sql
    ''' <summary>
    ''' SQL Server form of GenericPendingSupplierDCDetail. Besides the single-row load, it has
    ''' shared helpers that delete and summarise all rows for one DcNumber.
    ''' </summary>
    <Serializable()> _
    Public Class PendingSupplierDCDetail
        Inherits GenericPendingSupplierDCDetail

        ''' <summary>
        ''' Creates an instance bound to the connection with no row read.
        ''' </summary>
        Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            ActionCommand = New SqlCommand
            ConnectionType = DBConnectionType.SQLServerConnection
        End Sub

        ''' <summary>
        ''' Loads the row matching Condition immediately. Zero or several matches raise
        ''' PendingSupplierDCDetailNotFoundException or PendingSupplierDCDetailOverflowException.
        ''' </summary>
        Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            ActionCommand = New SqlCommand
            ConnectionType = DBConnectionType.SQLServerConnection
            Try
                ' The override opens its own reader, so no reader is passed in.
                SetFieldValuesToFieldMembers(Nothing)
            Catch FNFEx As PendingSupplierDCDetailNotFoundException
                Throw FNFEx
            Catch FOEx As PendingSupplierDCDetailOverflowException
                Throw (FOEx)
            Catch sysEx As Exception
                Throw (sysEx)
            End Try
        End Sub

        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
            Try
                ' Condition is placed after WHERE exactly as given.
                Dim SQLStatement As String = "SELECT * FROM " _
                                & Table & " WHERE " & Condition
                Dim SelectCommand As New SqlCommand(SQLStatement, CType(Connection, SqlConnection))
                ' A Nothing transaction stays Nothing through the cast, and the query then runs
                ' outside a transaction.
                SelectCommand.Transaction = CType(Transaction, SqlTransaction)
                Dim Reader1 As SqlDataReader
                Reader1 = SelectCommand.ExecuteReader()

                If Reader1.HasRows Then
                    ' Moves to the first row so the base class has a current row to map.
                    Reader1.Read()
                    MyBase.SetFieldValuesToFieldMembers(Reader1)
                    ' More than one row matched, and the first row's values are already in the
                    ' fields when the overflow exception is thrown.
                    If Reader1.Read Then
                        Reader1.Close()
                        SelectCommand.Dispose()
                        Throw (New PendingSupplierDCDetailOverflowException(Condition))
                    Else
                        Reader1.Close()
                        SelectCommand.Dispose()
                        Exit Sub
                    End If
                Else
                    ' The reader is released before not-found is raised, because a SqlConnection
                    ' normally allows one open reader.
                    Reader1.Close()
                    SelectCommand.Dispose()
                    Throw (New PendingSupplierDCDetailNotFoundException(Condition))
                End If
            Catch FNFEx As PendingSupplierDCDetailNotFoundException
                Throw (FNFEx)
            Catch FOEx As PendingSupplierDCDetailOverflowException
                Throw (FOEx)
            Catch sysEx As Exception
                Throw (sysEx)
            End Try
        End Sub

        'Delete For Update
        Public Shared Sub DeleteAll(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, ByVal GrnNo As Long)
            ' Removes every row whose DcNumber equals GrnNo. Matching no rows is not an error, and
            ' the deleted count is discarded.
            Try
                Dim ActionCommand As SqlCommand = New SqlCommand

                With ActionCommand
                    .Connection = CType(Tempcon, SqlConnection)
                    .Transaction = CType(TempTrans, SqlTransaction)
                    ' GrnNo is a Long, so concatenation gives plain digits, e.g. 42 yields "where
                    ' DcNumber=42".
                    .CommandText = "Delete From PendingSupplierDCDetail where DcNumber=" & GrnNo
                    .CommandType = CommandType.Text
                    .CommandTimeout = 0
                End With
                ' Runs in the supplied transaction, so a rollback restores the deleted rows.
                ActionCommand.ExecuteNonQuery()
                ActionCommand.Dispose()
            Catch ex As Exception
                Throw ex
            End Try
        End Sub
        'GetData for Update
        Public Shared Function GetData(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, ByVal GrnNo As Long) As DataTable
            ' Returns a one-row table with two unnamed columns for the row count and total
            ' Quantity of DcNumber GrnNo. Read them by position.
            Try
                Dim ActionCommand As New SqlCommand

                With ActionCommand
                    .Connection = CType(Tempcon, SqlConnection)
                    .Transaction = CType(TempTrans, SqlTransaction)
                    ' Aggregates without GROUP BY always return one row. For rows with quantities
                    ' 5 and 3 the result is 2 and 8; with no rows it is 0 and DBNull.
                    .CommandText = "Select Count(*),Sum(Quantity) From PendingSupplierDCDetail where DcNumber=" & GrnNo
                    .CommandType = CommandType.Text
                    .CommandTimeout = 0
                End With

                Dim ret As New DataTable

                Dim adpt As New SqlDataAdapter(ActionCommand)
                ' Fill runs the select and loads its single result row into ret.
                adpt.Fill(ret)
                Return ret
            Catch ex As Exception
                Throw ex
            End Try
        End Function


    End Class
End Namespace
