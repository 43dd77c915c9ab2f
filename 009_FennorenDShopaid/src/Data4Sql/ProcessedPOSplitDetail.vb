Namespace Data4Sql
    <Serializable()> Public Class ProcessedPOSplitDetail
        Inherits GenericProcessedPOSplitDetail

        Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            ActionCommand = New SqlClient.SqlCommand
            ConnectionType = DBConnectionType.Shared
        End Sub

        ''' <summary>
        ''' Constructing with a Condition reads the matching row immediately and forwards
        ''' IsLockRequired to the base.
        ''' </summary>
        Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            ActionCommand = New SqlClient.SqlCommand
            ConnectionType = DBConnectionType.Shared
            Try
                ' The override ignores Reader and queries with Condition itself; its not-found and
                ' overflow exceptions surface to the caller.
                Me.SetFieldValuesToFieldMembers(Nothing)
            Catch ex As ProcessedPOSplitDetailNotFoundException
                Throw ex
            Catch ex As ProcessedPOSplitDetailOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Requires Condition to match exactly one row of Table. The text is inserted verbatim
        ''' after WHERE, so it must be a valid SQL predicate.
        ''' </summary>
        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
            Try
                Dim Cmd As SqlClient.SqlCommand
                Dim Sql As String = "SELECT * FROM " & Table & " WHERE " & Condition
                Cmd = CType(New SqlClient.SqlCommand(Sql, Connection), SqlClient.SqlCommand)
                Cmd.Transaction = CType(Transaction, SqlClient.SqlTransaction)
                Dim RdGeneric As SqlClient.SqlDataReader
                ' An open reader holds the connection, which is why every path below closes it
                ' before returning or throwing.
                RdGeneric = CType(Cmd.ExecuteReader, SqlClient.SqlDataReader)
                If RdGeneric.HasRows Then
                    RdGeneric.Read()
                    ' The base copies the current row into the fields. The following Read then
                    ' detects a second match, which raises ProcessedPOSplitDetailOverflowException
                    ' even though the fields were already filled.
                    MyBase.SetFieldValuesToFieldMembers(RdGeneric)
                    If RdGeneric.Read Then
                        RdGeneric.Close()
                        Cmd.Dispose()
                        Throw New ProcessedPOSplitDetailOverflowException(Me.Condition)
                    End If
                    RdGeneric.Close()
                    Cmd.Dispose()
                Else
                    RdGeneric.Close()
                    Cmd.Dispose()
                    Throw New ProcessedPOSplitDetailNotFoundException(Me.Condition)
                End If
            Catch ex As ProcessedPOSplitDetailNotFoundException
                Throw ex
            Catch ex As ProcessedPOSplitDetailOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' A Criteria of Nothing truncates ProcessedPOSplitDetail entirely. Otherwise only the rows
        ''' matching Criteria are deleted and their count is returned; Criteria matching 4 rows
        ''' returns 4.
        ''' </summary>
        Public Shared Function DeleteAll(ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing, Optional ByVal Criteria As String = Nothing) As Integer
            Dim Cmd As SqlClient.SqlCommand
            Try
                Cmd = New SqlClient.SqlCommand
                With Cmd
                    ' The connection must be a SqlConnection and any transaction a SqlTransaction,
                    ' or these casts throw InvalidCastException.
                    .Connection = CType(TempCon, SqlClient.SqlConnection)
                    .Transaction = CType(TempTrans, SqlClient.SqlTransaction)
                    .CommandTimeout = 0
                    .CommandType = CommandType.Text
                    'if criteria is null, truncate the table
                    If Criteria Is Nothing Then
                        .CommandText = "Truncate Table ProcessedPOSplitDetail"
                    Else
                        .CommandText = "delete from ProcessedPOSplitDetail where " & Criteria
                    End If
                    ' Returning inside With triggers Finally, so the command is disposed whether
                    ' the statement succeeds or throws.
                    Return .ExecuteNonQuery
                End With
            Catch ex As Exception
                Throw ex
            Finally
                ' Cmd is still Nothing if creating the SqlCommand failed.
                If Not Cmd Is Nothing Then
                    Cmd.Dispose()
                End If
            End Try
        End Function

    End Class

End Namespace
