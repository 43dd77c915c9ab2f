' Keeps numbering and bookkeeping tables in step with transaction data, using SQL text assembled
' from caller-supplied table, column and filter names. UpdateNumberSeries reads the highest number
' used for each series (and terminal) and writes it into the series, per-terminal and
' series-setting records, creating any that are missing. UpdateFree walks the detail rows of
' updated headers and links runs of consecutive Ids to the row just before them through
' free-product columns. GetDataSet4Query is the shared read helper the other routines use, and the
' two insert routines copy columns between tables with one INSERT ... SELECT. Every routine runs
' on the caller's connection and, when one is given, the caller's transaction, so their writes
' commit or roll back with the caller's other work.
#Region " Namespace Imports "

Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports Fennoren.DShopaid.Data4Sql.NewRecords
Imports Fennoren.DShopaid.Data4Sql
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Management


#End Region


Partial Public Class Util
#Region "Class level Declarations"
#End Region

    ''' <summary>
    ''' For each distinct series (and terminal) found in TableName, records the highest value of
    ''' MaxColName as the terminal's last bill number and makes sure a series, a terminal-series and
    ''' a series-setting record exist. Criteria, when given, is placed unquoted after WHERE, so it
    ''' must be valid SQL for TableName.
    ''' </summary>
    Public Shared Sub UpdateNumberSeries(ByVal TempCon As SqlConnection, ByVal TableName As String, ByVal SeriesColName As String, ByVal MaxColName As String, Optional ByVal TerminalColName As String = Nothing, Optional ByVal TempTrans As SqlTransaction = Nothing, Optional ByVal Criteria As String = Nothing)
        Dim Ds As New DataSet
        Dim index As Int16
        ' True only when the caller passed a transaction. It is handed to the terminal-series and
        ' series-setting loaders, while the series loader at the top of the loop is always given
        ' False.
        Dim SameTrans As Boolean = False
        Try
            If Not TempTrans Is Nothing Then
                SameTrans = True
            End If


            ' With SeriesColName BillSeries, MaxColName BillNo, table T and no terminal or
            ' criteria, the text becomes Select SeriesTransId,BillSeries,Max(BillNo) From T Group
            ' By SeriesTransId,BillSeries. The terminal column must be both selected and grouped,
            ' which is why it is appended in two places.
            Dim strquery As String
            strquery = "Select SeriesTransId," & SeriesColName & ","
            strquery += "Max(" & MaxColName & ") "
            If Not TerminalColName Is Nothing Then
                strquery += "," & TerminalColName

            End If
            strquery += " From " & TableName & " "
            If Not Criteria Is Nothing Then
                strquery += " where " & Criteria
            End If
            strquery += " Group By "
            strquery += "SeriesTransId," & SeriesColName
            If Not TerminalColName Is Nothing Then
                strquery += "," & TerminalColName
            End If
            ' Result columns are read by position below: 0 is SeriesTransId, 1 the series name, 2
            ' the maximum, and 3 the terminal when TerminalColName is set.
            Dim DsSeriesName As DataSet = Util.GetDataSet4Query(strquery, TempCon, TempTrans)
            Dim term As Int16
            For index = 0 To DsSeriesName.Tables(0).Rows.Count - 1
                Try
                    ' Series names are trimmed and have single quotes doubled before going into
                    ' the filter. Loading the series decides the path: if it raises
                    ' NumberSeriesNotFoundException, control passes to the outer handler, which
                    ' creates the series and then its terminal and setting records.
                    Dim objGenericSeries As New Fennoren.DShopaid.Data4Sql.NumberSeries("SeriesName='" & Replace(Trim(DsSeriesName.Tables(0).Rows(index)(1)), "'", "''") & "'", TempCon, TempTrans, False)
                    ' Without a terminal column, every series is booked against terminal 1.
                    If TerminalColName Is Nothing Then
                        term = 1
                    Else
                        term = Val(DsSeriesName.Tables(0).Rows(index)(3))
                    End If
                    Try
                        ' An existing terminal record has LastBillNo overwritten with the group
                        ' maximum, whether that value is higher or lower than the stored one.
                        Dim objTerminalSeries As New Fennoren.DShopaid.Data4Sql.NumberSeries4Terminal("SeriesName='" & Replace(Trim(DsSeriesName.Tables(0).Rows(index)(1)), "'", "''") & "' and TerminalNo=" & term, TempCon, TempTrans, SameTrans)
                        objTerminalSeries.LastBillNo = Val(DsSeriesName.Tables(0).Rows(index)(2))
                        objTerminalSeries.Update()
                    Catch exp As Fennoren.DShopaid.NumberSeries4TerminalNotFoundException
                        ' No record exists yet for this series and terminal, so one is created
                        ' with the same terminal number and with the maximum as its starting
                        ' LastBillNo.
                        Dim objTerminalSeries As New Fennoren.DShopaid.Data4Sql.NumberSeries4Terminal(TempCon, TempTrans)
                        If TerminalColName Is Nothing Then
                            objTerminalSeries.TerminalNo = 1
                        Else
                            objTerminalSeries.TerminalNo = Val(DsSeriesName.Tables(0).Rows(index)(3))
                        End If
                        objTerminalSeries.SeriesName = Trim(DsSeriesName.Tables(0).Rows(index)(1))
                        objTerminalSeries.LastBillNo = Val(DsSeriesName.Tables(0).Rows(index)(2))
                        objTerminalSeries.Update()
                    End Try
                    Try
                        ' On an existing setting, only the print and report flags are forced on.
                        ' isCreditAllowed is left as stored, unlike the new-setting branch and the
                        ' matching block further down, which also set it.
                        Dim objSeriesSetting As New Fennoren.DShopaid.Data4Sql.SeriesSetting("SeriesName='" & Replace(Trim(DsSeriesName.Tables(0).Rows(index)(1)), "'", "''") & "' ", TempCon, TempTrans, SameTrans)
                        objSeriesSetting.isPrintAllowed = True
                        objSeriesSetting.IncludeInReports = True
                        objSeriesSetting.Update()
                    Catch exp As Fennoren.DShopaid.SeriesSettingNotFoundException
                        ' A new setting takes its TransID from the group's SeriesTransId.
                        Dim objSeriesSetting As New Fennoren.DShopaid.Data4Sql.SeriesSetting(TempCon, TempTrans)
                        objSeriesSetting.TransID = Val(DsSeriesName.Tables(0).Rows(index)(0))
                        objSeriesSetting.SeriesName = Trim(DsSeriesName.Tables(0).Rows(index)(1))
                        objSeriesSetting.isCreditAllowed = True
                        objSeriesSetting.isPrintAllowed = True
                        objSeriesSetting.IncludeInReports = True
                        objSeriesSetting.Update()
                    End Try
                Catch exp As Fennoren.DShopaid.NumberSeriesNotFoundException
                    ' The series was not found by name, so it is created here, followed by its
                    ' terminal record and then its setting.
                    Dim objGenericSeries As Fennoren.DShopaid.Data4Sql.NumberSeries
                    objGenericSeries = New Fennoren.DShopaid.Data4Sql.NumberSeries(TempCon, TempTrans)
                    Ds = New DataSet
                    ' The next SeriesID is one above the current maximum; for example, a maximum
                    ' of 7 gives 8. On an empty table Max returns a single NULL row, which falls
                    ' to the Else and starts numbering at 1.
                    Ds = Util.GetDataSet4Query("Select Max(SeriesId) from NumberSeries", TempCon, TempTrans)
                    If Ds.Tables(0).Rows.Count = 1 AndAlso Not IsDBNull(Ds.Tables(0).Rows(0)(0)) Then
                        objGenericSeries.SeriesID = Val(Ds.Tables(0).Rows(0)(0)) + 1
                    Else
                        objGenericSeries.SeriesID = 1
                    End If
                    objGenericSeries.TransID = DsSeriesName.Tables(0).Rows(index)(0)
                    objGenericSeries.SeriesName = Trim(DsSeriesName.Tables(0).Rows(index)(1))
                    ' Only the listed short names get a description. Any other name is saved with
                    ' SeriesDescription left at whatever the new object starts with.
                    If objGenericSeries.SeriesName = "C" Then
                        objGenericSeries.SeriesDescription = "CASH BILL"
                    ElseIf objGenericSeries.SeriesName = "O" Or objGenericSeries.SeriesName = "D" Then
                        objGenericSeries.SeriesDescription = "CREDIT BILL"
                    ElseIf objGenericSeries.SeriesName = "H" Then
                        objGenericSeries.SeriesDescription = "DELIVERY CHALAN"
                    ElseIf objGenericSeries.SeriesName = "TO" Then
                        objGenericSeries.SeriesDescription = "STOCK TRANSFER"
                    ElseIf objGenericSeries.SeriesName = "R" Then
                        objGenericSeries.SeriesDescription = "SALES RETURN"
                    ElseIf objGenericSeries.SeriesName = "PC" Then
                        objGenericSeries.SeriesDescription = "CREDIT PURCHASE"
                    ElseIf objGenericSeries.SeriesName = "PR" Then
                        objGenericSeries.SeriesDescription = "PURCHASE RETURN"
                    End If

                    objGenericSeries.IsActive = True

                    ' The series is written before its terminal record and setting are created.
                    objGenericSeries.Update()
                    ' Here the terminal record is created outright, with no lookup first, using
                    ' the same terminal-number rule as above.
                    Dim objTerminalSeries As New Fennoren.DShopaid.Data4Sql.NumberSeries4Terminal(TempCon, TempTrans)
                    If TerminalColName Is Nothing Then
                        objTerminalSeries.TerminalNo = 1
                    Else
                        objTerminalSeries.TerminalNo = Val(DsSeriesName.Tables(0).Rows(index)(3))
                    End If
                    objTerminalSeries.SeriesName = Trim(DsSeriesName.Tables(0).Rows(index)(1))
                    objTerminalSeries.LastBillNo = Val(DsSeriesName.Tables(0).Rows(index)(2))
                    objTerminalSeries.Update()
                    Try
                        ' The setting may already exist even though the series did not, so it is
                        ' loaded first and created in the handler only when missing. Both paths
                        ' set all three flags.
                        Dim objSeriesSetting As New Fennoren.DShopaid.Data4Sql.SeriesSetting("SeriesName='" & Replace(Trim(DsSeriesName.Tables(0).Rows(index)(1)), "'", "''") & "' ", TempCon, TempTrans, SameTrans)
                        objSeriesSetting.isCreditAllowed = True
                        objSeriesSetting.isPrintAllowed = True
                        objSeriesSetting.IncludeInReports = True
                        objSeriesSetting.Update()
                    Catch exp1 As Fennoren.DShopaid.SeriesSettingNotFoundException
                        Dim objSeriesSetting As New Fennoren.DShopaid.Data4Sql.SeriesSetting(TempCon, TempTrans)
                        objSeriesSetting.TransID = Val(DsSeriesName.Tables(0).Rows(index)(0))
                        objSeriesSetting.SeriesName = Trim(DsSeriesName.Tables(0).Rows(index)(1))
                        objSeriesSetting.isCreditAllowed = True
                        objSeriesSetting.isPrintAllowed = True
                        objSeriesSetting.IncludeInReports = True
                        objSeriesSetting.Update()
                    End Try
                End Try
            Next
        Catch exp As Exception
            Throw exp
        End Try

    End Sub
    ''' <summary>
    ''' Runs a query on the given connection, attached to the transaction when one is passed, and
    ''' returns the filled DataSet; callers read Tables(0). TempCon is typed Object and assigned as
    ''' the command's connection, so it must be a connection type the command accepts.
    ''' </summary>
    Public Shared Function GetDataSet4Query(ByVal QueryString As String, ByVal TempCon As Object, Optional ByVal TempTrans As SqlTransaction = Nothing) As DataSet
        Dim objCommand As IDbCommand
        Dim objAdapter As IDbDataAdapter
        Dim Ds As DataSet

        Try
            objCommand = GetCommand()
            objCommand.Connection = TempCon
            If Not TempTrans Is Nothing Then
                objCommand.Transaction = TempTrans
            End If
            objCommand.CommandText = QueryString
            objCommand.CommandType = CommandType.Text
            ' A timeout of 0 lets the query run with no time limit.
            objCommand.CommandTimeout = 0
            objAdapter = GetDataAdapter()
            objAdapter.SelectCommand = objCommand
            Ds = New DataSet
            objAdapter.Fill(Ds)
        Catch exp As Exception
            Throw exp
        Finally
            ' The command is disposed after both success and failure. The connection is not closed
            ' here and remains the caller's.
            objCommand.Dispose()
        End Try
        Return Ds
    End Function

    ''' <summary>
    ''' Links free-item detail rows to the main row that precedes them by Id. TransNoCol and DateCol
    ''' each take the form headerColumn|detailColumn: part 0 names the column in srcHdrTable, and
    ''' part 1 the column shared by SrcDetTable and TableDetail. Both strings therefore need a '|',
    ''' or reading part 1 fails. Only rows whose header has IsUpdated=1 are considered.
    ''' </summary>
    Public Shared Sub UpdateFree(ByVal TempCon As IDbConnection, ByVal srcHdrTable As String, ByVal SrcDetTable As String, ByVal TableDetail As String, ByVal TransNoCol As String, ByVal DateCol As String, ByVal QtyCol As String, ByVal FreeqtyCol As String, Optional ByVal TempTrans As IDbTransaction = Nothing)
        Try
            Dim Tag As Int32

            Dim ds As New DataSet
            Dim index As Int32
            Dim tempid As Int64
            Dim productcode As Int64
            Dim TempRowCnt As Int64
            Dim tempid1 As Int64
            Dim tempid2 As Int64
            Dim splitTransNo() As String
            Dim splitTransDate() As String
            Dim index1 As Int32
            Dim j As Int32
            Dim ds1 As New DataSet

            splitTransNo = Split(TransNoCol, "|")
            splitTransDate = Split(DateCol, "|")
            Dim sql As New StringBuilder

            sql.Append(" Select ")
            sql.Append(TableDetail & ".Id," & TableDetail & ".Productcode,")
            sql.Append(TableDetail & ".FreeProductGroupID")
            sql.Append(" from " & TableDetail)
            sql.Append(" Inner Join " & SrcDetTable)
            sql.Append(" on " & TableDetail & "." & splitTransNo(1) & "=" & SrcDetTable & "." & splitTransNo(1) & vbCrLf)
            sql.Append(" and " & TableDetail & "." & splitTransDate(1) & "=" & SrcDetTable & "." & splitTransDate(1) & vbCrLf)
            sql.Append(" inner join " & srcHdrTable & vbCrLf)
            sql.Append(" on " & srcHdrTable & "." & splitTransNo(0) & "=" & SrcDetTable & "." & splitTransNo(1) & vbCrLf)
            sql.Append(" and " & srcHdrTable & "." & splitTransDate(0) & "=" & SrcDetTable & "." & splitTransDate(1) & vbCrLf)
            sql.Append(" where " & srcHdrTable & ".IsUpdated=1")
            ds = Util.GetDataSet4Query(sql.ToString(), TempCon, TempTrans)
            index = 0
            TempRowCnt = ds.Tables(0).Rows.Count
            ' index advances over whole runs rather than one row at a time; see the step at the
            ' end of the loop.
            While (index < TempRowCnt)
                tempid2 = ds.Tables(0).Rows(index)(0)
                tempid = tempid2 - 1
                index1 = 0
                'Added to get even free qty for the freeproducts
                ds1 = New DataSet
                ' The row whose Id is one less than the current row is taken as the main item. If
                ' no such row exists, the current row is skipped.
                ds1 = Util.GetDataSet4Query("Select ProductCode from " & TableDetail & " where Id=" & tempid2 - 1, TempCon, TempTrans)
                If ds1.Tables(0).Rows.Count >= 1 Then
                    productcode = ds1.Tables(0).Rows(0)(0)

                    ' index1 counts how many times a row's Id is followed by the next Id in the
                    ' result set, stopping at the first gap, and the last row of the set always
                    ' adds one. Starting at 11, the Ids 11,12,13,20 give 12=11+1 and 13=12+1, then
                    ' 20 breaks, so index1 is 2. The Ids 11,20 give 0, and neither branch below
                    ' runs.
                    For j = index To ds.Tables(0).Rows.Count - 1
                        tempid1 = ds.Tables(0).Rows(j)(0)
                        If j <> ds.Tables(0).Rows.Count - 1 Then
                            Dim freeid As Int64
                            freeid = ds.Tables(0).Rows(j + 1)(0)
                            If freeid = tempid1 + 1 Then
                                index1 = index1 + 1
                            Else
                                Exit For
                            End If
                        Else
                            index1 = index1 + 1
                        End If
                    Next
                    ' One link: row tempid2 is flagged free, both it and the main row tempid2-1
                    ' get group Id tempid2, and the main row records the free row's product code.
                    ' MainProductCode and SchemeTag are written only when TableDetail is
                    ' PurchaseTrans, in any letter case.
                    If index1 = 1 Then
                        If UCase(TableDetail) = "PURCHASETRANS" Then
                            Update(TableDetail, "MainProductCode=" & productcode, TempCon, TempTrans, "Id =" & tempid2, Nothing)
                            Update(TableDetail, "SchemeTag=1", TempCon, TempTrans, "Id =" & tempid2 - 1, Nothing)
                        End If
                        Update(TableDetail, "FreeTag=1", TempCon, TempTrans, "Id =" & tempid2, Nothing)
                        Update(TableDetail, "FreeproductGroupId=" & tempid2, TempCon, TempTrans, "Id =" & tempid2, Nothing)
                        Update(TableDetail, "FreeProductCode=" & ds.Tables(0).Rows(index)(1), TempCon, TempTrans, "Id =" & tempid2 - 1, Nothing)
                        Update(TableDetail, "FreeProductGroupId=" & tempid2, TempCon, TempTrans, "Id =" & tempid2 - 1, Nothing)
                    ElseIf index1 > 1 Then
                        Update(TableDetail, "FreeProductCode=" & ds.Tables(0).Rows(index)(1), TempCon, TempTrans, "Id =" & tempid2 - 1, Nothing)
                        If UCase(TableDetail) = "PURCHASETRANS" Then
                            Update(TableDetail, "MainProductCode=" & 0, TempCon, TempTrans, "Id =" & tempid2 - 1, Nothing)
                            Update(TableDetail, "SchemeTag=1", TempCon, TempTrans, "Id =" & tempid2 - 1, Nothing)
                        End If
                        Update(TableDetail, "FreeProductGroupId=" & tempid, TempCon, TempTrans, "Id =" & tempid2 - 1, Nothing)

                        ' Tag runs from 0 to index1, capped at the offset of the last row. With
                        ' the Ids 11,12,13,20 and index1 of 2, Ids 11, 12 and 13 are marked free
                        ' with FreeProductCode 0 and group 10. The updates address rows by Id
                        ' arithmetic, so they rely on the consecutive Ids found above.
                        For Tag = 0 To Math.Min(index1, ds.Tables(0).Rows.Count - 1 - index)
                            If UCase(TableDetail) = "PURCHASETRANS" Then
                                Update(TableDetail, "MainProductCode=" & productcode, TempCon, TempTrans, "Id =" & tempid2 + Tag, Nothing)
                            End If
                            Update(TableDetail, "FreeProductCode=" & 0, TempCon, TempTrans, "Id =" & tempid2 + Tag, Nothing)
                            Update(TableDetail, "FreeTag=1", TempCon, TempTrans, "Id =" & tempid2 + Tag, Nothing)
                            Update(TableDetail, "FreeproductGroupId=" & tempid, TempCon, TempTrans, "Id =" & tempid2 + Tag, Nothing)
                        Next
                    End If


                    ' Skips the current row plus index1 more. In the example, 0+1+2 gives 3, which
                    ' is the row with Id 20.
                    index = index + 1 + index1
                Else
                    ' No main row exists at Id-1, so only this row is passed over.
                    index = index + 1
                End If
            End While

        Catch exp As Exception
            Throw exp
        End Try

    End Sub

    ''' <summary>
    ''' Copies rows with one INSERT ... SELECT. SQL pairs DestTableColumns with SourceTableColumns
    ''' by position, so both lists must have the same count in matching order. Without Criteria,
    ''' every source row is copied, and the whole copy runs on the server without reading rows into
    ''' the client.
    ''' </summary>
    Public Shared Sub InsertSelectiveColumn(ByVal TempCon As SqlConnection, ByVal SourceTableColumns As String, ByVal DestTableColumns As String, ByVal SourceTable As String, ByVal Desttable As String, Optional ByVal Criteria As String = Nothing, Optional ByVal tempTrans As SqlTransaction = Nothing)
        Dim cmd As SqlCommand
        Dim strQuery As String
        Try
            strQuery = "Insert into  " & Desttable & "(" & DestTableColumns & ")"
            strQuery = strQuery & "select " & SourceTableColumns & " from " & SourceTable
            If Not Criteria Is Nothing Then
                strQuery = strQuery & " where " & Criteria
            End If

            cmd = New SqlCommand
            cmd = New SqlCommand
            cmd.Connection = TempCon
            If Not tempTrans Is Nothing Then
                cmd.Transaction = tempTrans
            End If
            cmd.CommandType = CommandType.Text
            cmd.CommandTimeout = 0
            cmd.CommandText = strQuery
            cmd.ExecuteNonQuery()
        Catch exp As Exception
            Throw exp
        End Try
    End Sub


    ''' <summary>
    ''' Works like InsertSelectiveColumn, but JoinCriteria is placed verbatim between the source
    ''' table and the WHERE clause. It must therefore be complete join text, such as an INNER JOIN
    ''' with its ON condition, and the column lists may then refer to the joined tables.
    ''' </summary>
    Public Shared Sub InsertSelectiveColumnNew(ByVal TempCon As SqlConnection, ByVal SourceTableColumns As String, ByVal DestTableColumns As String, ByVal SourceTable As String, ByVal Desttable As String, Optional ByVal Criteria As String = Nothing, Optional ByVal tempTrans As SqlTransaction = Nothing, Optional ByVal JoinCriteria As String = Nothing)
        Dim cmd As SqlCommand
        Dim strQuery As String
        Try
            strQuery = "Insert into  " & Desttable & "(" & DestTableColumns & ")"
            strQuery = strQuery & "select " & SourceTableColumns & " from " & SourceTable
            If Not JoinCriteria Is Nothing Then
                strQuery = strQuery & " " & JoinCriteria
            End If
            If Not Criteria Is Nothing Then
                strQuery = strQuery & " where " & Criteria
            End If

            cmd = New SqlCommand
            cmd = New SqlCommand
            cmd.Connection = TempCon
            If Not tempTrans Is Nothing Then
                cmd.Transaction = tempTrans
            End If
            cmd.CommandType = CommandType.Text
            cmd.CommandTimeout = 0
            cmd.CommandText = strQuery
            cmd.ExecuteNonQuery()
        Catch exp As Exception
            Throw exp
        End Try
    End Sub
End Class
