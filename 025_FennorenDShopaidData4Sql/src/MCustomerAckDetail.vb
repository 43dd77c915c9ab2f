
''' <summary>
''' Loads one MCustomerAckDetail row from SQL Server into the inherited field members, and offers
''' shared helpers for bulk deletion and single-value queries. The condition constructor loads at
''' once through SetFieldValuesToFieldMembers, which requires exactly one matching row. It throws
''' MCustomerAckDetailNotFoundException for none and MCustomerAckDetailOverflowException for
''' several. The connection-only constructor loads nothing. DeleteAll and GetResult are shared: they
''' need no instance and work on whatever SqlConnection and optional SqlTransaction the caller
''' passes.
''' </summary>
<Serializable()> _
Public Class MCustomerAckDetail
    Inherits GenericMCustomerAckDetail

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
            ' Nothing is passed because the override reads through its own command rather than a
            ' supplied reader.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As MCustomerAckDetailNotFoundException
            Throw ex
        Catch ex As MCustomerAckDetailOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal DataReader As System.Data.IDataReader)
        Dim com As SqlClient.SqlCommand
        Dim strSQL As String
        Dim reader As SqlClient.SqlDataReader

        Try
            ' With IsLockRequired, the UPDLOCK hint keeps the read row update-locked until the
            ' enclosing transaction ends, so other sessions cannot take an update or exclusive
            ' lock on it meanwhile.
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
            ' A Nothing transaction casts to Nothing, and the query then runs outside any
            ' transaction. SqlClient rejects that when the connection has a pending local
            ' transaction.
            com.Transaction = CType(Me.Transaction, SqlClient.SqlTransaction)
            reader = com.ExecuteReader

            If reader.HasRows() Then
                reader.Read()
                MyBase.SetFieldValuesToFieldMembers(reader)

                ' True here means a second row matched, so the condition did not identify a single
                ' record.
                If reader.Read Then
                    reader.Close()
                    com.Dispose()
                    Throw New MCustomerAckDetailOverflowException(Me.Condition)
                End If

                reader.Close()
                com.Dispose()

            Else
                reader.Close()
                com.Dispose()
                Throw New MCustomerAckDetailNotFoundException(Me.Condition)

            End If
        Catch ex As MCustomerAckDetailNotFoundException
            Throw ex
        Catch ex As MCustomerAckDetailOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            If reader IsNot Nothing AndAlso Not reader.IsClosed Then
                reader.Close()
            End If
            If com IsNot Nothing Then com.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the affected-row count from ExecuteNonQuery. A Nothing Criteria empties the whole
    ''' table with TRUNCATE TABLE, for which ExecuteNonQuery reports -1 rather than a count.
    ''' Otherwise rows matching the raw Criteria predicate are deleted; for example, Criteria "Id
    ''' &gt; 10" matching 4 rows returns 4.
    ''' </summary>
    Public Overloads Shared Function DeleteAll(ByVal TempCon As IDbConnection, _
                                               Optional ByVal TempTrans As IDbTransaction = Nothing, _
                                               Optional ByVal Criteria As String = Nothing) As Integer

        Dim com As SqlClient.SqlCommand
        DeleteAll = 0
        Try
            com = New SqlClient.SqlCommand()
            With com
                .Connection = CType(TempCon, SqlClient.SqlConnection)
                .Transaction = CType(TempTrans, SqlClient.SqlTransaction)
                .CommandTimeout = 0
                .CommandType = CommandType.Text
                If Criteria Is Nothing Then
                    .CommandText = "Truncate Table " & _
                    "MCustomerAckDetail"
                Else
                    .CommandText = "delete from " & _
                    "MCustomerAckDetail" & " where " & Criteria
                End If
                DeleteAll = .ExecuteNonQuery
            End With


        Catch ex As Exception
            Throw ex
        Finally
            If Not com Is Nothing Then com.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Runs Criteria as the complete SQL statement, not as a filter, and returns the first column
    ''' of the first row as an Integer. A DBNull result gives 0, and so does an empty result,
    ''' because ExecuteScalar then yields Nothing and CInt(Nothing) is 0. For example, SELECT
    ''' COUNT(*) over 7 rows returns 7.
    ''' </summary>
    Public Overloads Shared Function GetResult(ByVal TempCon As IDbConnection, _
                                               Optional ByVal TempTrans As IDbTransaction = Nothing, _
                                               Optional ByVal Criteria As String = Nothing) As Integer

        Dim com As SqlClient.SqlCommand
        GetResult = 0
        Try
            com = New SqlClient.SqlCommand()
            With com
                .Connection = CType(TempCon, SqlClient.SqlConnection)
                .Transaction = CType(TempTrans, SqlClient.SqlTransaction)
                .CommandTimeout = 0
                .CommandType = CommandType.Text
                .CommandText = Criteria
                Dim scalarResult As Object = .ExecuteScalar()
                If Not IsDBNull(scalarResult) Then GetResult = CInt(scalarResult)
            End With

        Catch ex As Exception
            Throw ex
        Finally
            If Not com Is Nothing Then com.Dispose()
        End Try
    End Function

End Class
