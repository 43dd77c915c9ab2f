Namespace Data4Sql
''' <summary>
''' Binds GenericStockSalePO to SQL Server: SqlClient-based loading of one row per Condition, plus a
''' shared bulk delete on StocksalePO.
''' </summary>
<Serializable()>Public Class StockSalePO
	Inherits GenericStockSalePO

#Region "Constructors"

	''' <summary>
	''' Prepares a SqlClient instance without querying.
	''' </summary>
	Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
        ActionCommand = New System.Data.SqlClient.SqlCommand
        ConnectionType = DBConnectionType.SqlClient
	End Sub 'New

    ''' <summary>
    ''' Loads the row for Condition on construction, so the object exists only when exactly one row
    ''' matched.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New System.Data.SqlClient.SqlCommand
        ConnectionType = DBConnectionType.SqlClient
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As StockSalePONotFoundException
            Throw ex
        Catch ex As StockSalePOOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub 'New

#End Region

#Region "Methods"
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            Dim Comm As System.Data.SqlClient.SqlCommand
            ' Condition is used unchanged as the WHERE clause of a SELECT * against Table.
            Dim StrSql As String = "SELECT * FROM " & Table & " WHERE " & Condition
            Comm = New System.Data.SqlClient.SqlCommand(StrSql, CType(Connection, System.Data.SqlClient.SqlConnection))
            Comm.Transaction = CType(Transaction, System.Data.SqlClient.SqlTransaction)
            Dim Rdr As System.Data.SqlClient.SqlDataReader = Comm.ExecuteReader()
            If Rdr.HasRows Then
                Rdr.Read()
                ' If the base mapping fails, the reader and command are released before the
                ' exception is passed on, so the connection can run later commands.
                Try
                    MyBase.SetFieldValuesToFieldMembers(Rdr)
                Catch
                    Rdr.Close()
                    Comm.Dispose()
                    Throw
                End Try
                ' Reading a second row means the Condition was not unique, which raises
                ' StockSalePOOverflowException.
                If Rdr.Read() Then
                    Rdr.Close()
                    Comm.Dispose()
                    Throw New StockSalePOOverflowException(Condition)
                End If
                Rdr.Close()
                Comm.Dispose()
                Exit Sub
            End If
            Rdr.Close()
            Comm.Dispose()
            Throw New StockSalePONotFoundException(Condition)
        Catch ex As StockSalePONotFoundException
            Throw ex
        Catch ex As StockSalePOOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Clears StocksalePO, either wholly or by Criteria, and returns what ExecuteNonQuery reports.
    ''' </summary>
    Public Shared Function DeleteAll(ByVal TempCon As Data.IDbConnection, _
                                   Optional ByVal TempTrans As Data.IDbTransaction = Nothing, Optional ByVal Criteria As String = Nothing) As Integer

        Dim Comm As Data.SqlClient.SqlCommand
        Dim StrSql As String
        Try

            Comm = New Data.SqlClient.SqlCommand
            Comm.Connection = TempCon
            ' TempTrans may be Nothing, in which case the statement is not enlisted in a
            ' transaction.
            Comm.Transaction = TempTrans
            ' A timeout of 0 removes the time limit for large deletes.
            Comm.CommandTimeout = 0
            Comm.CommandType = CommandType.Text

            ' With no Criteria, TRUNCATE TABLE empties the table without logging each row; SQL
            ' Server refuses it when a foreign key references the table, and ExecuteNonQuery then
            ' returns -1 instead of a row count.
            If Criteria Is Nothing Then
                StrSql = "Truncate Table StocksalePO"
            Else
                ' With Criteria, a DELETE runs, and the return value is the number of rows it
                ' removed.
                StrSql = "delete from StocksalePO where " & Criteria
            End If

            Comm.CommandText = StrSql
            Return Comm.ExecuteNonQuery

        Catch ex As Exception
            Throw ex
        Finally
            If Comm IsNot Nothing Then Comm.Dispose()
        End Try

    End Function
#End Region

End Class 'StockSalePO
End Namespace
