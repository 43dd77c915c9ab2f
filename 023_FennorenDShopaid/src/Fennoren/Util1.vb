Imports Fennoren.DShopaid
Imports Fennoren.Win.ShopaidExceptions
Imports System.Data.SqlClient
Imports System.Data
Imports System.Math
Namespace Global.Fennoren
''' <summary>
''' Shared helpers that build SQL text or provider commands and run them on a caller's connection
''' and optional transaction. There is no instance state; the only shared state is the three tax
''' DataSets.
''' </summary>
Public Class Util1
    ''' <summary>
    ''' Filled only by GetTaxInDataset. It is shared by every caller, and each load replaces the
    ''' previous reference.
    ''' </summary>
    Public Shared DSTax As DataSet
    Public Shared DSInvalidTax As DataSet
    Public Shared DSEDTax As DataSet
    ''' <summary>
    ''' Asks dsp_GetTblColNames for a column list, then runs one "Insert into Dest (cols) select
    ''' cols From Src" statement with the optional pieces appended. Criteria, joins and ordering are
    ''' pasted in raw, so each must be a valid SQL fragment.
    ''' </summary>
    Public Shared Sub InsertTable(ByVal TempCon As IDbConnection, ByVal TempTrans As IDbTransaction, ByVal SrcTbl As String, ByVal DestTbl As String, Optional ByVal Criteria As String = Nothing, Optional ByVal ExtraSrcCol As String = Nothing, Optional ByVal ExtraSrcColWithValue As String = Nothing, Optional ByVal OrderByCol As String = Nothing, Optional ByVal OtherJoins As String = Nothing)
        Dim Qcmd As SqlCommand
        Dim cmdInsert As SqlCommand
        Dim ColHavingValue As String
        Dim param As SqlParameter
        Dim SelectQuery As String
        Dim dr As SqlDataReader
        Try
            Qcmd = New SqlCommand
            Qcmd.Connection = TempCon
            ' A command on a connection with a pending transaction must carry that transaction, or
            ' SqlClient refuses to execute it.
            If TempTrans Is Nothing = False Then Qcmd.Transaction = TempTrans
            ' Assigning to SqlCommand.Connection needs TempCon to really be a SqlConnection; other
            ' IDbConnection types fail the cast.
            Qcmd.CommandType = CommandType.StoredProcedure
            ' A timeout of 0 lets the command run with no time limit.
            Qcmd.CommandTimeout = 0
            Qcmd.CommandText = "dsp_GetTblColNames"
            param = Qcmd.CreateParameter
            param.ParameterName = "@SourceTbl"
            ' Strips a leading "DVW_" prefix, in any case, for the column lookup only. For
            ' example, "dvw_Items" is sent as "Items", while the FROM clause below still uses
            ' "dvw_Items".
            param.Value = IIf(InStr(UCase(SrcTbl), "DVW_") = 1, Mid(SrcTbl, 5), SrcTbl)
            Qcmd.Parameters.Add(param)
            param = Qcmd.CreateParameter
            param.ParameterName = "@DestTbl"
            param.Value = DestTbl
            Qcmd.Parameters.Add(param)
            dr = Qcmd.ExecuteReader()
            ' If the procedure returns no row, nothing is inserted and no error is raised.
            If dr.Read() Then
                ' The first column of the first row is taken as a comma separated list. It is
                ' reused for both the insert and the select lists, so their columns line up in
                ' order.
                ColHavingValue = dr.Item(0)
                ' The reader must be closed before another command runs on the same connection.
                dr.Close()
                Qcmd.Dispose()
                SelectQuery = "Insert into " & DestTbl & " (" & ColHavingValue
                ' With ExtraSrcCol "BranchId" and ExtraSrcColWithValue "5", the query becomes
                ' "Insert into T (a,b,BranchId ) select a,b,5 From S".
                If ExtraSrcCol Is Nothing = False Then
                    SelectQuery = SelectQuery & "," & ExtraSrcCol
                End If
                SelectQuery = SelectQuery & " )"
                SelectQuery = SelectQuery & " select " & ColHavingValue
                ' The value list is gated by ExtraSrcCol, not by its own argument, so both must be
                ' supplied together.
                If ExtraSrcCol Is Nothing = False Then
                    SelectQuery = SelectQuery & "," & ExtraSrcColWithValue
                End If
                SelectQuery = SelectQuery & " From " & SrcTbl
                If OtherJoins Is Nothing = False Then
                    SelectQuery = SelectQuery & " " & OtherJoins
                End If
                If Criteria Is Nothing = False Then
                    SelectQuery = SelectQuery & " Where " & Criteria
                End If
                If OrderByCol Is Nothing = False Then
                    SelectQuery = SelectQuery & " Order by " & OrderByCol
                End If
                cmdInsert = New SqlCommand
                cmdInsert.Connection = TempCon
                If TempTrans Is Nothing = False Then cmdInsert.Transaction = TempTrans
                cmdInsert.CommandType = CommandType.Text
                cmdInsert.CommandText = SelectQuery
                cmdInsert.CommandTimeout = 0
                cmdInsert.ExecuteNonQuery()
            End If
        Catch ex As Exception
            Throw ex
        Finally
            ' cmdInsert is still Nothing when no row came back. The reader is closed here as well,
            ' for that same path.
            If Qcmd Is Nothing = False Then Qcmd.Dispose()
            If cmdInsert Is Nothing = False Then cmdInsert.Dispose()
            If dr Is Nothing = False Then dr.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Runs "Update TableName Set SetValues", adding a Where clause only when Condition is given.
    ''' Without one, every row of the table is updated.
    ''' </summary>
    Public Shared Function Update(ByVal TableName As String, ByVal SetValues As String, ByVal TempCon As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing, Optional ByVal Condition As String = Nothing)
        Dim sql As String
        Dim Updatecmd As SqlCommand
        Try
            sql = " Update " & TableName & " Set " & SetValues
            If Condition Is Nothing = False Then
                sql = sql & " Where " & Condition
            End If
            Updatecmd = New SqlCommand
            With Updatecmd
                .Connection = TempCon
                If Trans Is Nothing = False Then
                    .Transaction = Trans
                End If
                .CommandText = sql
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            Updatecmd.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        Finally
            If Updatecmd Is Nothing = False Then Updatecmd.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds TableName from an XML file. It drops any existing table, creates an empty one whose
    ''' columns follow the XML, and inserts the XML rows through a command builder. Columns that are
    ''' also in SourceTable take their SQL type from it. The rest come from "null as", and ChkColumn
    ''' is added as the constant 0.
    ''' </summary>
    Public Shared Sub CreateXmlTable(ByVal FileName As String, ByVal TableName As String, ByVal SourceTable As String, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing)
        Dim Qcmd As SqlCommand
        Dim Adp As SqlDataAdapter
        Dim cmdBuld As SqlCommandBuilder
        Dim ColName As String
        Dim Ds As DataSet, i As Integer, strSql As String
        Dim DsDest As DataSet
        Try
            Qcmd = New SqlCommand
            Qcmd.Connection = TempCon
            If TempTrans Is Nothing = False Then Qcmd.Transaction = TempTrans
            Qcmd.CommandTimeout = 0
            Qcmd.CommandType = CommandType.Text
            ' Type 'U' limits the check to user tables, so a missing table is skipped instead of
            ' raising an error.
            Qcmd.CommandText = "if exists(Select * from sysobjects where type='U' and id=object_id('" & TableName & "')) drop table " & TableName
            Qcmd.ExecuteNonQuery()
            DsDest = New DataSet
            If TempTrans Is Nothing = False Then
                ' Only the column names of the first result table are read from this result.
                DsDest = GetDataSet4Query("Select * from " & SourceTable, TempCon, TempTrans)
            Else
                DsDest = GetDataSet4Query("Select * from " & SourceTable, TempCon)
            End If
            If Ds Is Nothing = False Then
                Ds.Dispose()
            End If
            Ds = New DataSet
            Ds.ReadXml(FileName)
            ' Assume the XML has columns Code, Qty and Note, and the source has Code and Qty. The
            ' list becomes "[Code],[Qty],null as [Note],".
            For i = 0 To Ds.Tables(0).Columns.Count - 1
                If DsDest.Tables(0).Columns.Contains(Ds.Tables(0).Columns(i).ColumnName) = True Then
                    ColName = ColName & QuoteColumnName(Ds.Tables(0).Columns(i).ColumnName) & ","
                Else
                    ColName = ColName & "null as " & QuoteColumnName(Ds.Tables(0).Columns(i).ColumnName) & ","
                End If
            Next
            ' Mid drops the trailing comma. "where 1=0" makes SELECT INTO create the structure
            ' with no rows. If the XML has no columns, the length is -1 and Mid raises
            ' ArgumentException.
            strSql = "Select " & Mid(ColName, 1, Len(ColName) - 1) & ",0 as ChkColumn into " & TableName & " from " & SourceTable & " where 1=0"
            Qcmd.CommandText = strSql
            Qcmd.ExecuteNonQuery()
            If DsDest Is Nothing = False Then
                DsDest.Dispose()
            End If
            ' "where 1=2" returns no rows, so Fill loads only the new table's schema. The command
            ' builder then derives its INSERT from that schema.
            Qcmd.CommandText = "Select * from " & TableName & " where 1=2"
            If Ds Is Nothing = False Then Ds.Dispose()
            Ds = New DataSet(TableName)
            Adp = New SqlDataAdapter
            Adp.SelectCommand = Qcmd
            Adp.Fill(Ds)
            ' The XML is read a second time, now into the schema-bearing DataSet, so its rows
            ' count as added rows that Update sends as inserts.
            Ds.ReadXml(FileName)
            cmdBuld = New SqlCommandBuilder(Adp)
            Adp.Update(Ds)
        Catch ex As Exception
            Throw ex
        Finally
            If cmdBuld Is Nothing = False Then cmdBuld.Dispose()
            If Adp Is Nothing = False Then Adp.Dispose()
            If Qcmd Is Nothing = False Then Qcmd.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Wraps a name in brackets and doubles any "]". For example, "a]b" becomes "[a]]b]", so names
    ''' with spaces or brackets stay valid.
    ''' </summary>
    Private Shared Function QuoteColumnName(ByVal Name As String) As String
        Return "[" & Replace(Name, "]", "]]") & "]"
    End Function
    ''' <summary>
    ''' Drops a user table only if it exists, so calling it for an absent table does nothing.
    ''' </summary>
    Public Shared Sub DropTable(ByVal TableName As String, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing)
        Try
            Dim Qcmd As New SqlCommand
            Qcmd.Connection = TempCon
            If TempTrans Is Nothing = False Then Qcmd.Transaction = TempTrans
            Qcmd.CommandTimeout = 0
            Qcmd.CommandType = CommandType.Text
            Qcmd.CommandText = "if exists(Select * from sysobjects where type='U' and id=object_id('" & TableName & "')) drop table " & TableName
            Qcmd.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Compares names upper-cased, so "qty" matches a column named "Qty". The drop itself uses
    ''' ColumnName as given.
    ''' </summary>
    Public Shared Sub DropColumn(ByVal TableName As String, ByVal ColumnName As String, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing)
        Dim Qcmd As SqlCommand
        Try
            Qcmd = New SqlCommand
            Qcmd.Connection = TempCon
            If TempTrans Is Nothing = False Then
                Qcmd.Transaction = TempTrans
            End If
            Qcmd.CommandTimeout = 0
            Qcmd.CommandType = CommandType.Text
            Qcmd.CommandText = "if exists(Select name from sysColumns where id=object_id('" & TableName & "') and upper(name)='" & UCase(ColumnName) & "') alter Table " & TableName & " drop column " & ColumnName
            Qcmd.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Builds the command and adapter for whichever provider TempCon belongs to, and fills a new
    ''' DataSet. Each result set becomes its own table, Tables(0) first. For a connection type the
    ''' factories don't know, they return Nothing and the first member access throws.
    ''' </summary>
    Public Shared Function GetDataSet4Query(ByVal QueryString As String, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing) As DataSet
        Dim Qcmd As IDbCommand
        Dim Adp As IDbDataAdapter
        Dim Ds As DataSet
        Try
            Qcmd = CreateCommand(TempCon)
            Qcmd.Connection = TempCon
            If TempTrans Is Nothing = False Then
                Qcmd.Transaction = TempTrans
            End If
            Qcmd.CommandText = QueryString
            Qcmd.CommandType = CommandType.Text
            Qcmd.CommandTimeout = 0
            Adp = CreateDataAdapter(TempCon)
            Adp.SelectCommand = Qcmd
            Ds = New DataSet
            Adp.Fill(Ds)
        Catch ex As Exception
            Throw ex
        Finally
            Qcmd.Dispose()
        End Try
        Return Ds
    End Function
    ''' <summary>
    ''' Calls a stored procedure and returns all its result sets. Each MyParameter becomes a
    ''' provider parameter with the same name and value, and a Nothing collection means no
    ''' parameters.
    ''' </summary>
    Public Shared Function GetDataSet4SP(ByVal StoredProcedureName As String, ByVal MyParameters As MyParameterCollection, ByVal con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As DataSet
        Dim Qcmd As IDbCommand
        Dim Adp As IDbDataAdapter
        Try
            Qcmd = CreateCommand(con)
            With Qcmd
                .Connection = con
                .CommandText = StoredProcedureName
                .CommandType = CommandType.StoredProcedure
                .CommandTimeout = 0
                If Trans Is Nothing = False Then
                    .Transaction = Trans
                End If
                Dim P As IDbDataParameter
                If MyParameters Is Nothing = False Then
                    For Each ParamObject As MyParameter In MyParameters
                        P = CreateParameter(con)
                        P.ParameterName = ParamObject.ParameterName
                        P.Value = ParamObject.parameterValue
                        .Parameters.Add(P)
                    Next
                End If
            End With
            Adp = CreateDataAdapter(con)
            Adp.SelectCommand = Qcmd
            Dim ds As New DataSet
            Adp.Fill(ds)
            Return ds
        Catch ex As Exception
            ' Any failure reaches the caller as ApplicationException carrying only the message.
            ' The original exception type and stack are not kept.
            Throw New ApplicationException(ex.Message)
        Finally
            If Qcmd Is Nothing = False Then
                Qcmd.Dispose()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Loads the three shared tax DataSets in order, using one empty parameter collection and no
    ''' transaction. If a later call fails, the earlier DataSets have already been replaced.
    ''' </summary>
    Public Shared Sub GetTaxInDataset(ByVal Tempcon As IDbConnection)
        Try
            Dim MyParams As MyParameterCollection
            MyParams = New MyParameterCollection
            Util1.DSTax = GetDataSet4SP("dsp_GetDSTax", MyParams, Tempcon)
            Util1.DSInvalidTax = GetDataSet4SP("dsp_GetDSInvalidTax", MyParams, Tempcon)
            Util1.DSEDTax = GetDataSet4SP("dsp_GetDSEDTax", MyParams, Tempcon)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Picks the provider by the connection's runtime type. Any other type, or Nothing, falls
    ''' through and returns Nothing.
    ''' </summary>
    Public Shared Function CreateCommand(ByVal TempCon As IDbConnection) As IDbCommand
        If TypeOf (TempCon) Is SqlConnection Then
            Return New SqlCommand
        ElseIf TypeOf (TempCon) Is System.Data.OleDb.OleDbConnection Then
            Return New Data.OleDb.OleDbCommand
        ElseIf TypeOf (TempCon) Is System.Data.Odbc.OdbcConnection Then
            Return New System.Data.Odbc.OdbcCommand
        End If
    End Function
    ''' <summary>
    ''' Uses the same three-way test as CreateCommand, so the adapter and command always come from
    ''' one provider.
    ''' </summary>
    Public Shared Function CreateDataAdapter(ByVal TempCon As IDbConnection) As IDbDataAdapter
        If TypeOf (TempCon) Is SqlConnection Then
            Return New SqlDataAdapter
        ElseIf TypeOf (TempCon) Is System.Data.OleDb.OleDbConnection Then
            Return New Data.OleDb.OleDbDataAdapter
        ElseIf TypeOf (TempCon) Is System.Data.Odbc.OdbcConnection Then
            Return New System.Data.Odbc.OdbcDataAdapter
        End If
    End Function
    ''' <summary>
    ''' Matches CreateCommand's provider choice, so each parameter fits the command it is added to.
    ''' Unknown connection types give Nothing.
    ''' </summary>
    Public Shared Function CreateParameter(ByVal TempCon As IDbConnection) As IDbDataParameter
        If TypeOf (TempCon) Is SqlConnection Then
            Return New SqlParameter
        ElseIf TypeOf (TempCon) Is System.Data.OleDb.OleDbConnection Then
            Return New Data.OleDb.OleDbParameter
        ElseIf TypeOf (TempCon) Is System.Data.Odbc.OdbcConnection Then
            Return New System.Data.Odbc.OdbcParameter
        End If
    End Function

End Class
End Namespace
