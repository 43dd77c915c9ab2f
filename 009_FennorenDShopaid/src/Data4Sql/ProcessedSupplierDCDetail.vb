Namespace Data4Sql
    <Serializable()> Public Class ProcessedSupplierDCDetail
        Inherits GenericProcessedSupplierDCDetail

        Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            ActionCommand = New SqlClient.SqlCommand
            ConnectionType = DBConnectionType.Shared
        End Sub

        ''' <summary>
        ''' Loads the one row matched by Condition while constructing; IsLockRequired is forwarded
        ''' to the base.
        ''' </summary>
        Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            ActionCommand = New SqlClient.SqlCommand
            ConnectionType = DBConnectionType.Shared
            Try
                ' Nothing is passed since the override runs its own query and never reads its
                ' Reader argument.
                Me.SetFieldValuesToFieldMembers(Nothing)
            Catch ex As ProcessedSupplierDCDetailNotFoundException
                Throw ex
            Catch ex As ProcessedSupplierDCDetailOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Selects from Table with Condition as the verbatim WHERE text and accepts exactly one
        ''' row. Zero rows raise ProcessedSupplierDCDetailNotFoundException. More rows raise
        ''' ProcessedSupplierDCDetailOverflowException, once the first row is already in the fields.
        ''' </summary>
        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
            Try
                Dim Cmd As SqlClient.SqlCommand
                Dim Sql As String = "SELECT * FROM " & Table & " WHERE " & Condition
                Cmd = CType(New SqlClient.SqlCommand(Sql, Connection), SqlClient.SqlCommand)
                Cmd.Transaction = CType(Transaction, SqlClient.SqlTransaction)
                Dim RdGeneric As SqlClient.SqlDataReader
                RdGeneric = CType(Cmd.ExecuteReader, SqlClient.SqlDataReader)
                If RdGeneric.HasRows Then
                    RdGeneric.Read()
                    MyBase.SetFieldValuesToFieldMembers(RdGeneric)
                    If RdGeneric.Read Then
                        RdGeneric.Close()
                        Cmd.Dispose()
                        Throw New ProcessedSupplierDCDetailOverflowException(Me.Condition)
                    End If
                    ' The reader is closed before leaving on every path, which frees the
                    ' connection for later commands.
                    RdGeneric.Close()
                    Cmd.Dispose()
                Else
                    RdGeneric.Close()
                    Cmd.Dispose()
                    Throw New ProcessedSupplierDCDetailNotFoundException(Me.Condition)
                End If
            Catch ex As ProcessedSupplierDCDetailNotFoundException
                Throw ex
            Catch ex As ProcessedSupplierDCDetailOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Unlike the other DeleteAll helpers, this one has no truncate branch and returns no
        ''' count. Criteria is always appended after where, so callers must pass a real condition.
        ''' The transaction argument is required but may be Nothing.
        ''' </summary>
        Public Shared Sub DeleteAll(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, ByVal Criteria As String)
            Try
                Dim deletecmd As New SqlClient.SqlCommand
                With deletecmd
                    .Connection = CType(Tempcon, SqlClient.SqlConnection)
                    .Transaction = CType(TempTrans, SqlClient.SqlTransaction)
                    .CommandText = "Delete From ProcessedSupplierDCDetail where " & Criteria
                    .CommandType = CommandType.Text
                    .CommandTimeout = 0
                End With
                ' The affected row count from ExecuteNonQuery is discarded.
                deletecmd.ExecuteNonQuery()
                deletecmd.Dispose()
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Returns a one-row summary for one DC number: how many ProcessedSupplierDCDetail rows
        ''' have DcNumber equal to GrnNo, and the total of their Quantity.
        ''' </summary>
        Public Shared Function GetData(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, ByVal GrnNo As Long) As DataTable
            Try
                Dim GetCmd As New SqlClient.SqlCommand
                With GetCmd
                    .Connection = CType(Tempcon, SqlClient.SqlConnection)
                    .Transaction = CType(TempTrans, SqlClient.SqlTransaction)
                    ' GrnNo is a Long, so it becomes a plain numeric literal. GrnNo 15 with three
                    ' rows of quantity 2, 5 and 4 yields 3 and 11.
                    .CommandText = "Select Count(*),Sum(Quantity) From ProcessedSupplierDCDetail where DcNumber=" & GrnNo
                    .CommandType = CommandType.Text
                    .CommandTimeout = 0
                End With
                ' Aggregates without GROUP BY always return one row, so the table has one row even
                ' with no match, holding 0 and a NULL sum. The two columns are unnamed in the
                ' query, so read them by position.
                Dim DcData As New DataTable
                Dim DaData As New SqlClient.SqlDataAdapter(GetCmd)
                ' Fill opens and closes the connection itself if it was closed, and leaves it open
                ' otherwise.
                DaData.Fill(DcData)
                Return DcData
            Catch ex As Exception
                Throw ex
            End Try
        End Function

    End Class
End Namespace
