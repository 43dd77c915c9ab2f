Imports Fennoren.DShopaid
Imports System.Data.SqlClient
Namespace Global.Fennoren
''' <summary>
''' Shared helpers that build SQL text by joining the caller's strings and run it on a
''' SqlConnection. Each helper casts the IDbConnection and optional IDbTransaction to their
''' SqlClient types, so callers must pass SqlClient objects and must open any transaction on the
''' same connection.
''' </summary>
Public Class Util1

    ''' <summary>
    ''' Copies rows from SrcTbl into DestTbl in one INSERT ... SELECT. The stored procedure
    ''' dsp_GetTblColNames supplies the column list, and the code takes it from the first field of
    ''' the first row. The same text is used as both the insert list and the select list. If the
    ''' procedure returns no row, nothing is inserted and no error is raised. ExtraSrcCol names one
    ''' more destination column, and ExtraSrcColWithValue is its select expression; that expression
    ''' is appended only when ExtraSrcCol is set.
    ''' </summary>
    Public Shared Sub InsertTable(ByVal TempCon As System.Data.IDbConnection, ByVal TempTrans As IDbTransaction, ByVal SrcTbl As String, ByVal DestTbl As String _
          , Optional ByVal Criteria As String = Nothing, _
          Optional ByVal ExtraSrcCol As String = Nothing, _
          Optional ByVal ExtraSrcColWithValue As String = Nothing, _
          Optional ByVal OrderByCol As String = Nothing, _
          Optional ByVal OtherJoins As String = Nothing)
        Dim cmd, Sqlcmd As SqlCommand
        Dim ColNames, Str As String
        Dim MyParam As SqlParameter
        Dim RxReader As SqlDataReader

        Try
            cmd = New SqlCommand
            cmd.Connection = CType(TempCon, SqlClient.SqlConnection)
            If TempTrans Is Nothing = False Then
                cmd.Transaction = CType(TempTrans, SqlClient.SqlTransaction)
            End If
            cmd.CommandType = CommandType.StoredProcedure
            ' A timeout of 0 tells SqlClient to wait without limit, both for the lookup and for
            ' the copy.
            cmd.CommandTimeout = 0
            cmd.CommandText = "dsp_GetTblColNames"

            MyParam = cmd.CreateParameter
            MyParam.ParameterName = "@SourceTbl"
            ' The check ignores case, and the prefix must be at the very start. For example,
            ' "dvw_Orders" sends "Orders", while "Orders" and "XDVW_A" are sent unchanged. The
            ' FROM clause below still uses the full SrcTbl.
            MyParam.Value = IIf(InStr(UCase(SrcTbl), "DVW_") = 1, Mid(SrcTbl, 5), SrcTbl)
            cmd.Parameters.Add(MyParam)

            MyParam = cmd.CreateParameter
            MyParam.ParameterName = "@DestTbl"
            MyParam.Value = DestTbl
            cmd.Parameters.Add(MyParam)

            RxReader = cmd.ExecuteReader

            If RxReader.Read = True Then
                ColNames = CStr(RxReader(0))

                ' The reader must be closed before the insert command runs on the same connection.
                ' A SqlConnection allows only one open reader at a time unless multiple active
                ' result sets are enabled.
                RxReader.Close()
                cmd.Dispose()

                ' Worked example: ColNames "A,B", ExtraSrcCol "C", ExtraSrcColWithValue "1" and
                ' Criteria "X=1" give "Insert into Dest (A,B,C ) select A,B,1 From Src Where X=1".
                Str = "Insert into " & DestTbl & " (" & ColNames
                If ExtraSrcCol Is Nothing = False Then
                    Str &= "," & ExtraSrcCol
                End If
                Str &= " )"
                Str &= " select " & ColNames
                If ExtraSrcCol Is Nothing = False Then
                    Str &= "," & ExtraSrcColWithValue
                End If
                Str &= " From " & SrcTbl
                ' OtherJoins goes straight after the FROM table and before WHERE, so Criteria and
                ' OrderByCol can refer to the joined tables.
                If OtherJoins Is Nothing = False Then
                    Str &= " " & OtherJoins
                End If

                If Criteria Is Nothing = False Then
                    Str &= " Where " & Criteria
                End If
                If OrderByCol Is Nothing = False Then
                    Str &= " Order by " & OrderByCol
                End If
                Sqlcmd = New SqlCommand
                Sqlcmd.Connection = CType(TempCon, SqlClient.SqlConnection)
                If TempTrans Is Nothing = False Then
                    Sqlcmd.Transaction = CType(TempTrans, SqlClient.SqlTransaction)
                End If
                Sqlcmd.CommandType = CommandType.Text
                Sqlcmd.CommandText = Str
                Sqlcmd.CommandTimeout = 0

                Sqlcmd.ExecuteNonQuery()
            End If

        Catch ex As Exception
            Throw ex
        Finally
            ' Cleanup runs whether or not the insert happened. cmd may already have been disposed
            ' above, and calling Dispose again is allowed under the IDisposable pattern.
            If cmd Is Nothing = False Then
                cmd.Dispose()
            End If
            If Sqlcmd Is Nothing = False Then
                Sqlcmd.Dispose()
            End If
            If RxReader Is Nothing = False Then
                RxReader.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Builds "Update TableName Set SetValues", adds "Where Condition" only when a condition is
    ''' given, and executes it. With no Condition, every row of the table is updated. No value is
    ''' returned, so callers get Nothing.
    ''' </summary>
    Public Shared Function Update(ByVal TableName As String, ByVal SetValues As String, ByVal TempCon As IDbConnection,
   Optional ByVal Trans As IDbTransaction = Nothing, Optional ByVal Condition As String = Nothing)
        Dim Str As String
        Dim Sqlcmd As SqlCommand
        Try
            Str = " Update " & TableName & " Set " & SetValues
            If Condition Is Nothing = False Then
                Str = Str & " Where " & Condition
            End If
            Sqlcmd = New SqlCommand
            With Sqlcmd
                .Connection = CType(TempCon, SqlClient.SqlConnection)

                If Trans Is Nothing = False Then
                    .Transaction = CType(Trans, SqlClient.SqlTransaction)
                End If

                .CommandText = Str
                Sqlcmd.CommandType = CommandType.Text
                .CommandTimeout = 0
            End With

            Sqlcmd.ExecuteNonQuery()

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Loads the rows of an XML file into a newly created table called TableName. The existing
    ''' table is dropped, and the new one takes its column types from SourceTable wherever the names
    ''' match. It then receives every row read from the file.
    ''' </summary>
    Public Shared Sub CreateXmlTable(ByVal FileName As String, ByVal TableName As String, ByVal SourceTable As String, ByVal TempCon As IDbConnection,
    Optional ByVal TempTrans As IDbTransaction = Nothing)
        Dim Sqlcmd As SqlCommand
        Dim ColNameList As String
        Dim SqlDa As SqlDataAdapter
        Dim DataSet As DataSet
        Dim i As Integer
        Dim SqlStr As String
        Dim TargetDs As DataSet
        Try
            Sqlcmd = New SqlCommand
            Sqlcmd.Connection = CType(TempCon, SqlClient.SqlConnection)
            If TempTrans Is Nothing = False Then
                Sqlcmd.Transaction = CType(TempTrans, SqlClient.SqlTransaction)
            End If
            Sqlcmd.CommandTimeout = 0
            Sqlcmd.CommandType = CommandType.Text
            ' type='U' limits the check to user tables. Because of the exists test, a missing
            ' table is not an error.
            Sqlcmd.CommandText = "if exists(Select * from sysobjects where type='U' and id=object_id('" & TableName & "')) drop table " & TableName
            Sqlcmd.ExecuteNonQuery()

            TargetDs = New DataSet

            If TempTrans Is Nothing = False Then
                ' This query is run only so its result has SourceTable's column names, but the
                ' whole table is fetched to get them.
                TargetDs = GetDataSet4Query("Select * from " & SourceTable, TempCon, TempTrans)
            Else
                TargetDs = GetDataSet4Query("Select * from " & SourceTable, TempCon)
            End If

            If DataSet Is Nothing = False Then
                DataSet.Dispose()
            End If

            DataSet = New DataSet
            DataSet.ReadXml(FileName)

            ' Builds the select list from the XML columns. For example, XML columns Code, Qty and
            ' Note against a source that has only Code and Qty give "Code,Qty,null as Note,". The
            ' trailing comma is cut off by Mid on the next statement.
            For i = 0 To DataSet.Tables(0).Columns.Count - 1
                If TargetDs.Tables(0).Columns.Contains(DataSet.Tables(0).Columns(i).ColumnName) = True Then
                    ColNameList &= DataSet.Tables(0).Columns(i).ColumnName & ","
                Else
                    ColNameList &= "null as " & DataSet.Tables(0).Columns(i).ColumnName & ","
                End If

            Next
            ' SELECT INTO with "where 1=0" creates the table with the chosen columns but copies no
            ' rows. The extra ChkColumn is filled with 0.
            SqlStr = "Select " & Mid(ColNameList, 1, Len(ColNameList) - 1) & ",0 as ChkColumn into " & TableName & " from " & SourceTable & " where 1=0"
            Sqlcmd.CommandText = SqlStr
            Sqlcmd.ExecuteNonQuery()

            If TargetDs Is Nothing = False Then
                TargetDs.Dispose()
            End If

            ' "where 1=2" returns no rows, so Fill only loads the new table's schema into the
            ' DataSet.
            Sqlcmd.CommandText = "Select * from " & TableName & " where 1=2"

            If DataSet Is Nothing = False Then
                DataSet.Dispose()
            End If

            DataSet = New DataSet(TableName)


            SqlDa = New SqlDataAdapter
            SqlDa.SelectCommand = Sqlcmd

            SqlDa.Fill(DataSet)

            ' Rows read from the XML are added as new rows. Update therefore sends them as
            ' INSERTs, using the commands that SqlCommandBuilder derives from the select query.
            DataSet.ReadXml(FileName)


            Dim SqlCb = New SqlCommandBuilder(SqlDa)

            SqlDa.Update(DataSet)


        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Drops a user table if it exists, so calling it for a missing table is a no-op. Throw
    ''' rethrows the original exception unchanged.
    ''' </summary>
    Public Shared Sub DropTable(ByVal TableName As String, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing)
        Dim Sqlcmd As SqlCommand
        Try
            Sqlcmd = New SqlCommand
            Sqlcmd.Connection = CType(TempCon, SqlClient.SqlConnection)
            If TempTrans Is Nothing = False Then
                Sqlcmd.Transaction = CType(TempTrans, SqlClient.SqlTransaction)
            End If
            Sqlcmd.CommandTimeout = 0
            Sqlcmd.CommandType = CommandType.Text
            Sqlcmd.CommandText = "if exists(Select * from sysobjects where type='U' and id=object_id('" & TableName & "')) drop table " & TableName
            Sqlcmd.ExecuteNonQuery()
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Drops a column only if the table has it. Both sides are compared in upper case, so the match
    ''' ignores case. A missing column or table is a no-op.
    ''' </summary>
    Public Shared Sub DropColumn(ByVal TableName As String, ByVal ColumnName As String, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing)
        Dim Sqlcmd As SqlCommand
        Try
            Sqlcmd = New SqlCommand
            Sqlcmd.Connection = CType(TempCon, SqlClient.SqlConnection)
            If TempTrans Is Nothing = False Then
                Sqlcmd.Transaction = CType(TempTrans, SqlClient.SqlTransaction)
            End If
            Sqlcmd.CommandTimeout = 0
            Sqlcmd.CommandType = CommandType.Text
            Sqlcmd.CommandText = "if exists(Select name from sysColumns where id=object_id('" & TableName & "') and upper(name)='" & UCase(ColumnName) & "') alter Table " & TableName & " drop column " & ColumnName
            Sqlcmd.ExecuteNonQuery()
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Runs any query text and returns a new DataSet. Each result set becomes its own table, named
    ''' "Table", "Table1" and so on. Fill opens a closed connection and closes it again afterwards,
    ''' but leaves an already open connection open.
    ''' </summary>
    Public Shared Function GetDataSet4Query(ByVal QueryString As String, ByVal TempCon As IDbConnection, _
    Optional ByVal TempTrans As IDbTransaction = Nothing) As DataSet
        'If Error Raises, an exception is thrown to the calling object
        Dim Sqlcmd As SqlCommand
        Dim Da As SqlDataAdapter
        Dim DestDs As DataSet
        Try
            Sqlcmd = New SqlCommand

            Sqlcmd.Connection = CType(TempCon, SqlClient.SqlConnection)
            If TempTrans Is Nothing = False Then
                Sqlcmd.Transaction = CType(TempTrans, SqlClient.SqlTransaction)
            End If
            Sqlcmd.CommandText = QueryString
            Sqlcmd.CommandType = CommandType.Text
            Sqlcmd.CommandTimeout = 0
            Da = New SqlDataAdapter

            Da.SelectCommand = Sqlcmd
            DestDs = New DataSet

            Da.Fill(DestDs)

        Catch ex As Exception
            Throw ex
        Finally
            ' Only the command is disposed here. The DataSet goes back to the caller, who is
            ' responsible for disposing it.
            Sqlcmd.Dispose()
        End Try
        Return DestDs
    End Function
    ''' <summary>
    ''' Runs a stored procedure and returns its result sets as a DataSet. Each MyParameter becomes a
    ''' SqlParameter with the same name and value. No type or direction is set, so SqlClient infers
    ''' the type from the value and treats every parameter as input.
    ''' </summary>
    Public Shared Function GetDataSet4SP(ByVal StoredProcedureName As String, ByVal MyParameters As MyParameterCollection, ByVal con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As DataSet
        'If Error Raises, an exception is thrown to the calling object
        Dim Sqlcmd As SqlCommand
        Dim MyParameter As MyParameter
        Dim Param As SqlParameter
        Dim Da As SqlDataAdapter
        Dim DestDs As DataSet
        Try
            Sqlcmd = New SqlCommand
            With Sqlcmd
                .Connection = CType(con, SqlClient.SqlConnection)
                .CommandText = StoredProcedureName
                .CommandType = CommandType.StoredProcedure
                .CommandTimeout = 0
                If Trans Is Nothing = False Then
                    .Transaction = CType(Trans, SqlClient.SqlTransaction)
                End If
                ' When no parameter collection is passed, the procedure is called with no
                ' arguments.
                If MyParameters Is Nothing = False Then
                    For Each MyParameter In CType(MyParameters, MyParameterCollection)
                        Param = New SqlParameter
                        Param.ParameterName = MyParameter.ParameterName
                        Param.Value = MyParameter.parameterValue
                        .Parameters.Add(Param)
                    Next
                End If
            End With

            Da = New SqlDataAdapter
            Da.SelectCommand = Sqlcmd
            DestDs = New DataSet

            Da.Fill(DestDs)

        Catch ex As Exception
            ' Any failure is rewrapped as an ApplicationException that keeps only the message, so
            ' callers must catch ApplicationException rather than SqlException.
            Throw New ApplicationException(ex.Message)
        Finally
            If Sqlcmd Is Nothing = False Then
                Sqlcmd.Dispose()
            End If
        End Try
        Return DestDs
    End Function

End Class
End Namespace
