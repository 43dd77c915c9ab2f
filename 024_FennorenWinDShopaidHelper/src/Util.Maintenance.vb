' Shared maintenance routines on the partial Util class that build T-SQL text and run it on a
' caller-supplied SqlConnection, joining the caller's SqlTransaction when one is passed. The
' schema helpers check sysobjects or syscolumns before acting, so dropping a missing object or
' adding an existing column does nothing instead of failing. BulkInsertSandP copies header and
' detail rows between table pairs, after optionally recomputing header totals from detail rows.
' InsertMissedBatch and BulkInsertBatch share the DummyBatches4Import table: one adds batch keys
' to it, and the other writes batch codes back from it by matching those keys. Every routine lets
' errors propagate to the caller.
Imports System.Data.SqlClient
Imports Fennoren.Win.UI
Imports System.Management
Imports Fennoren.Win.Shopaid
Imports Fennoren.Win.Shopaid4Sql
Imports FarPoint.Excel
Imports Fennoren.Win.ShopaidExceptions
Imports System.Security.Cryptography

Partial Public Class Util

#Region "Maintainance Routines."

    ''' <summary>
    ''' The pipe arguments are "headerColumn|detailColumn" pairs. For example, HdrDetJoinColumn1 =
    ''' "InvNo|DetInvNo" gives Hdr1Arr(0) = "InvNo" on the header and Hdr1Arr(1) = "DetInvNo" on the
    ''' detail. ValidateArr(1) is a detail column that is summed. InsItem1Arr(0) and InsItem2Arr(0)
    ''' are detail columns that are counted and summed, and their index 1 entries are the header
    ''' columns that receive those results.
    ''' </summary>
    Public Shared Sub BulkInsertSandP(ByVal TempCon As SqlConnection, ByVal SrcHdrTable As String, ByVal DstHdrTable As String, ByVal SrcDetTable As String, ByVal DstDetTable As String, ByVal HdrDetJoinColumn1 As String, ByVal HdrDetJoinColumn2 As String, ByVal ValidateCol As String, Optional ByVal Criteria As String = Nothing, Optional ByVal SpecCriteria As String = Nothing, Optional ByVal TempTrans As SqlTransaction = Nothing, Optional ByVal InsItemCol1 As String = Nothing, Optional ByVal InsItemCol2 As String = Nothing)

        Dim SrcDs As DataSet
        Dim DstDs As DataSet
        Try
            Dim i As Integer, HdrColList As String, SrcHdrColList As String, DetColList As String, SrcDetColList As String
            Dim cmd As SqlCommand, ColCountArr() As String, Hdr1Arr() As String, Hdr2Arr() As String, ValidateArr() As String
            Dim InsItem1Arr() As String, InsItem2Arr() As String

            ' The split arrays are indexed only inside the InsItemCol1 block, where each argument
            ' it uses must contain a "|" so that index 1 exists.
            Hdr1Arr = Split(HdrDetJoinColumn1, "|")
            Hdr2Arr = Split(HdrDetJoinColumn2, "|")
            ValidateArr = Split(ValidateCol, "|")
            InsItem1Arr = Split(InsItemCol1, "|")
            InsItem2Arr = Split(InsItemCol2, "|")
            Dim StrCriteria As New System.Text.StringBuilder
            cmd = New SqlCommand()
            cmd.Connection = TempCon
            If TempTrans IsNot Nothing Then cmd.Transaction = TempTrans
            ' A timeout of 0 lets long bulk statements run without ADO.NET cancelling them.
            cmd.CommandTimeout = 0
            cmd.CommandType = CommandType.Text
            If SrcDs IsNot Nothing Then SrcDs.Dispose()
            If DstDs IsNot Nothing Then DstDs.Dispose()
            SrcDs = New DataSet
            DstDs = New DataSet

            ' The "where 1=2" filter returns no rows, so each DataSet carries only the column
            ' schema needed to compare the two tables.
            SrcDs = Util1.GetDataSet4Query("Select * from " + SrcHdrTable + " where 1=2", TempCon, TempTrans)
            DstDs = Util1.GetDataSet4Query("Select * from " + DstHdrTable + " where 1=2", TempCon, TempTrans)
            HdrColList = ""
            SrcHdrColList = ""
            ' Keeps only source columns that also exist in the destination and skips ID in any
            ' case. For example, source (ID, Code, Qty) and destination (ID, Code) give HdrColList
            ' = "Code" and SrcHdrColList = "SrcHdr.Code".
            For i = 0 To SrcDs.Tables(0).Columns.Count - 1
                If DstDs.Tables(0).Columns.Contains(SrcDs.Tables(0).Columns(i).ColumnName) Then
                    If UCase(SrcDs.Tables(0).Columns(i).ColumnName) <> "ID" Then
                        HdrColList = HdrColList + SrcDs.Tables(0).Columns(i).ColumnName + ","
                        SrcHdrColList = SrcHdrColList + SrcHdrTable & "." & SrcDs.Tables(0).Columns(i).ColumnName + ","
                    End If
                End If
            Next
            ' Strips the trailing comma. The Len guard stops Mid from being asked for a negative
            ' length when no columns matched.
            If Len(HdrColList) > 0 Then HdrColList = Mid(HdrColList, 1, Len(HdrColList) - 1)
            If Len(SrcHdrColList) > 0 Then SrcHdrColList = Mid(SrcHdrColList, 1, Len(SrcHdrColList) - 1)
            If SrcDs IsNot Nothing Then SrcDs.Dispose()
            If DstDs IsNot Nothing Then DstDs.Dispose()
            SrcDs = New DataSet
            DstDs = New DataSet
            ' Repeats the shared-column scan for the detail table pair.
            SrcDs = Util1.GetDataSet4Query("Select * from " + SrcDetTable + " where 1=2", TempCon, TempTrans)
            DstDs = Util1.GetDataSet4Query("Select * from " + DstDetTable + " where 1=2", TempCon, TempTrans)

            DetColList = ""
            SrcDetColList = ""
            For i = 0 To SrcDs.Tables(0).Columns.Count - 1
                If DstDs.Tables(0).Columns.Contains(SrcDs.Tables(0).Columns(i).ColumnName) Then
                    If UCase(SrcDs.Tables(0).Columns(i).ColumnName) <> "ID" Then
                        DetColList = DetColList + SrcDs.Tables(0).Columns(i).ColumnName + ","
                        SrcDetColList = SrcDetColList + SrcDetTable & "." & SrcDs.Tables(0).Columns(i).ColumnName + ","
                    End If
                End If
            Next
            If Len(DetColList) > 0 Then DetColList = Mid(DetColList, 1, Len(DetColList) - 1)
            If Len(SrcDetColList) > 0 Then SrcDetColList = Mid(SrcDetColList, 1, Len(SrcDetColList) - 1)
            If SrcDs IsNot Nothing Then SrcDs.Dispose()
            If DstDs IsNot Nothing Then DstDs.Dispose()
            ' The header is refreshed from the detail rows only when InsItemCol1 is given. The
            ' derived table groups the detail rows by the two detail join columns, and the
            ' correlated subquery picks the group whose keys equal the header's. A header with no
            ' matching detail group gets NULL.
            If InsItemCol1 IsNot Nothing Then
                StrCriteria.Append(" Update " + SrcHdrTable + " set " & vbCrLf)
                StrCriteria.Append(SrcHdrTable & "." & InsItem1Arr(1) & "=")
                StrCriteria.Append(" (select " & vbCrLf)
                StrCriteria.Append("DDetailItems" & vbCrLf)
                ' Worked example: detail rows for invoice 5 on date D with quantities 2 and 3 give
                ' DDetailItems = 2 and DDetailQty = 5. The header row for invoice 5 on date D then
                ' receives 2 here.
                StrCriteria.Append(" from (select " & Hdr1Arr(1) & " as DDetailNumber," & Hdr2Arr(1) & " as DDetailDate,count(" & InsItem1Arr(0) & ") as DDetailItems," & _
                "sum(" & InsItem2Arr(0) & ") as DDetailQty,cast(sum(" & ValidateArr(1) & ") as numeric(9,2)) as DDetailValue" & vbCrLf)
                StrCriteria.Append(" from " & SrcDetTable & vbCrLf)
                StrCriteria.Append(" group by " & Hdr1Arr(1) & "," & Hdr2Arr(1) & ")DummyDetail" & vbCrLf)
                StrCriteria.Append(" where " & SrcHdrTable & "." & Hdr1Arr(0) & "=DummyDetail.DDetailNumber" & vbCrLf)
                StrCriteria.Append(" and " & SrcHdrTable & "." & Hdr2Arr(0) & "=DummyDetail.DDetailDate)" & vbCrLf)
                ' This statement runs inside TempTrans when one was supplied, so a later failure
                ' can roll it back together with the copy.
                cmd.CommandText = StrCriteria.ToString
                cmd.ExecuteNonQuery()
                ' The builder is cleared so that the second UPDATE does not carry the first one's
                ' text. The second statement reuses the same grouping but writes DDetailQty into
                ' the header column named by InsItem2Arr(1).
                StrCriteria.Remove(0, StrCriteria.Length)
                StrCriteria.Append(" Update " + SrcHdrTable + " set " & vbCrLf)
                StrCriteria.Append(SrcHdrTable & "." & InsItem2Arr(1) & "=")
                StrCriteria.Append(" (select " & vbCrLf)
                StrCriteria.Append("DDetailQty" & vbCrLf)
                StrCriteria.Append(" from (select " & Hdr1Arr(1) & " as DDetailNumber," & Hdr2Arr(1) & " as DDetailDate,count(" & InsItem1Arr(0) & ") as DDetailItems," & _
                "sum(" & InsItem2Arr(0) & ") as DDetailQty,cast(sum(" & ValidateArr(1) & ") as numeric(9,2)) as DDetailValue" & vbCrLf)
                StrCriteria.Append(" from " & SrcDetTable & vbCrLf)
                StrCriteria.Append(" group by " & Hdr1Arr(1) & "," & Hdr2Arr(1) & ")DummyDetail" & vbCrLf)
                StrCriteria.Append(" where " & SrcHdrTable & "." & Hdr1Arr(0) & "=DummyDetail.DDetailNumber" & vbCrLf)
                StrCriteria.Append(" and " & SrcHdrTable & "." & Hdr2Arr(0) & "=DummyDetail.DDetailDate)" & vbCrLf)
                cmd.CommandText = StrCriteria.ToString
                cmd.ExecuteNonQuery()
            End If
            ' Headers are passed to Util1.InsertTable before details, and each call gets the
            ' criteria text "Isupdated=0".
            Util1.InsertTable(TempCon, TempTrans, SrcHdrTable, DstHdrTable, "Isupdated=0", Nothing, Nothing, Nothing, Nothing)
            Util1.InsertTable(TempCon, TempTrans, SrcDetTable, DstDetTable, "Isupdated=0", Nothing, Nothing, Nothing, Nothing)
        Catch Exp As Exception
            Throw Exp
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' The type 'U' test limits the check to user tables. A missing table is skipped silently, and
    ''' TableName goes into the SQL text as written, so it must be a valid identifier.
    ''' </summary>
    Public Shared Sub DropTable(ByVal TableName As String, ByVal TempCon As SqlConnection, Optional ByVal TempTrans As SqlTransaction = Nothing)
        Dim cmd As SqlCommand
        Try
            cmd = New SqlCommand()
            cmd.Connection = TempCon
            If TempTrans IsNot Nothing Then cmd.Transaction = TempTrans
            cmd.CommandTimeout = 0
            cmd.CommandType = CommandType.Text
            ' object_id resolves the name the same way the DROP statement does, so the existence
            ' check and the drop refer to the same object.
            cmd.CommandText = "if exists(Select * from sysobjects where type='U' and id=object_id('" & TableName & "')) drop table " & TableName
            cmd.ExecuteNonQuery()
        Catch exp As Exception
            Throw exp
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' The xtype 'TR' test makes the drop run only when the name resolves to a trigger, so a
    ''' missing trigger causes no error.
    ''' </summary>
    Public Shared Sub DropTrigger(ByVal TriggerName As String, ByVal TempCon As SqlConnection, Optional ByVal TempTrans As SqlTransaction = Nothing)
        Dim cmd As SqlCommand
        Try
            cmd = New SqlCommand()
            cmd.Connection = TempCon
            If TempTrans IsNot Nothing Then cmd.Transaction = TempTrans
            cmd.CommandTimeout = 0
            cmd.CommandType = CommandType.Text
            cmd.CommandText = "if exists(Select * from sysobjects where xtype='TR' and id=object_id('" & TriggerName & "')) drop trigger " & TriggerName
            cmd.ExecuteNonQuery()
        Catch exp As Exception
            Throw exp
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Both sides are upper-cased, so ColumnName matches an existing column regardless of letter
    ''' case. ALTER TABLE runs only when the column is found.
    ''' </summary>
    Public Shared Sub DropColumn(ByVal TableName As String, ByVal ColumnName As String, ByVal TempCon As SqlConnection, Optional ByVal TempTrans As SqlTransaction = Nothing)
        Dim cmd As SqlCommand
        Try
            cmd = New SqlCommand()
            cmd.Connection = TempCon
            If TempTrans IsNot Nothing Then cmd.Transaction = TempTrans
            cmd.CommandTimeout = 0
            cmd.CommandType = CommandType.Text
            cmd.CommandText = "if exists(Select name from sysColumns where id=object_id('" & TableName & "') and upper(name)='" & UCase(ColumnName) & "') alter Table " & TableName & " drop column " & ColumnName
            cmd.ExecuteNonQuery()
        Catch exp As Exception
            Throw exp
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Datatype is appended verbatim after the column name. For example, AddColumn("Sales", "Qty",
    ''' "int", ...) issues "alter Table Sales add Qty int" only when no column named QTY exists.
    ''' </summary>
    Public Shared Sub AddColumn(ByVal TableName As String, ByVal ColumnName As String, ByVal Datatype As String, ByVal TempCon As SqlConnection, Optional ByVal TempTrans As SqlTransaction = Nothing)
        Dim cmd As SqlCommand
        Try
            cmd = New SqlCommand()
            cmd.Connection = TempCon
            If TempTrans IsNot Nothing Then cmd.Transaction = TempTrans
            cmd.CommandTimeout = 0
            cmd.CommandType = CommandType.Text
            cmd.CommandText = "if not exists(Select name from sysColumns where id=object_id('" & TableName & "') and upper(name)='" & UCase(ColumnName) & "') alter Table " & TableName & " add " & ColumnName & " " & Datatype
            cmd.ExecuteNonQuery()
        Catch exp As Exception
            Throw exp
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Fills UpdateColumn from the grouped DummyBatches4Import rows. X exposes only
    ''' BatchDescription, ProductCode, BatchCode, MRP and ItemCost, so UpdateColumn must name one of
    ''' these. Table also needs MRP, ItemCost and ProductCode columns.
    ''' </summary>
    Public Shared Sub BulkInsertBatch(ByVal Table As String, ByVal JoinCol1 As String, ByVal JoinCol2 As String, ByVal UpdateColumn As String, ByVal TempCon As SqlClient.SqlConnection, Optional ByVal TempTrans As SqlClient.SqlTransaction = Nothing, Optional ByVal IsMonthEndBatches As Boolean = False, Optional ByVal MonthofStatistics As DateTime = #12:00:00 AM#, Optional ByVal Criteria As String = Nothing)
        Dim cmd As SqlCommand
        Dim StrCriteria As String
        Dim DumProdName As String = "ZDUMMYPRODUCTS"
        Try
            StrCriteria = "Update " + Table + " set " + Table + "." + UpdateColumn + " =x." + UpdateColumn
            StrCriteria = StrCriteria + " from (Select ltrim(Rtrim(isnull(BatchDescription,''))) as BatchDescription,"
            ' Grouping by trimmed description, product, MRP and cost with max(Batchcode) collapses
            ' duplicate keys to the highest code. For example, codes 4 and 7 for product P with
            ' description " B1 ", MRP 10 and cost 8 give 7, which then goes to the Table row
            ' P/"B1"/10/8.
            StrCriteria = StrCriteria + "ProductCode,max(Batchcode) as BatchCode,MRP,ItemCost from Dummybatches4Import "
            StrCriteria = StrCriteria + "  group by ltrim(Rtrim(isnull(BatchDescription,''))),ProductCode,MRP,ItemCost)X"
            StrCriteria = StrCriteria + " where x.ProductCode=" + Table + "." + JoinCol1 + " and x.MRP=" + Table + ".MRP and x.ItemCost = " + Table + ".ItemCost and "
            ' Descriptions are trimmed and NULL is treated as an empty string on both sides, so
            ' NULL and blank descriptions match each other.
            StrCriteria = StrCriteria + "ltrim(rtrim(isnull(x.BatchDescription,'')))=ltrim(rtrim(isnull(" + Table + "." + JoinCol2 + ",''))) "
            ' The parentheses keep an optional Criteria inside this OR group, so it can widen
            ' which rows are eligible without bypassing the product, MRP, cost and description
            ' match.
            StrCriteria = StrCriteria + " and (" + Table + "." + UpdateColumn + "=0"
            If Criteria IsNot Nothing Then
                StrCriteria = StrCriteria + "  or " + Criteria
            End If
            StrCriteria = StrCriteria + " )"


            ' Rows whose product name begins with ZDUMMYPRODUCTS, in any letter case, are excluded
            ' from the update.
            StrCriteria = StrCriteria + " and " + Table + ".ProductCode not in  (select ProductCode From Products where Upper(productName) Like '" + DumProdName + "%')"

            cmd = New SqlCommand()
            cmd.Connection = TempCon
            If TempTrans IsNot Nothing Then cmd.Transaction = TempTrans
            cmd.CommandTimeout = 0
            cmd.CommandType = CommandType.Text
            cmd.CommandText = StrCriteria
            cmd.ExecuteNonQuery()

        Catch exp As Exception
            Throw exp
        End Try
    End Sub

    ''' <summary>
    ''' Adds one DummyBatches4Import row with IsLocked = 0 for each distinct product, trimmed
    ''' description, MRP and cost among the Table rows whose BatchCode is NULL or 0. These are the
    ''' same keys that BulkInsertBatch matches on.
    ''' </summary>
    Public Shared Sub InsertMissedBatch(ByVal Table As String, ByVal TransColumnList As String, ByVal isMonthEndBatches As Boolean, ByVal MonthofStatistics As DateTime, ByVal TempCon As SqlClient.SqlConnection, Optional ByVal TempTrans As SqlTransaction = Nothing)

        Try

            Dim cmd As SqlCommand
            Dim strCriteria As New System.Text.StringBuilder
            strCriteria.Append("Insert into DummyBatches4Import(BatchDescription,ProductCode,MRP,")
            strCriteria.Append("ItemCost,IsLocked) ")
            strCriteria.Append("select ltrim(rtrim(isnull(BatchDescription,''))) as BatchDescription,ProductCode,MRP,ItemCost,0 as IsLocked")
            ' The WHERE covers both NULL and 0, so rows never assigned a batch and rows holding a
            ' zero placeholder are both collected.
            strCriteria.Append(" from " + Table + " where BatchCode Is Null or BatchCode=0")
            strCriteria.Append(" Group By ProductCode,ltrim(rtrim(isnull(BatchDescription,''))),MRP,ItemCost")

            cmd = New SqlCommand()
            cmd.Connection = TempCon
            If TempTrans IsNot Nothing Then cmd.Transaction = TempTrans
            cmd.CommandTimeout = 0
            cmd.CommandType = CommandType.Text
            cmd.CommandText = strCriteria.ToString
            cmd.ExecuteNonQuery()

            ' The insert above supplies no stock values. Any row whose Stock is NULL therefore
            ' gets 0 in Stock, FreeStock and DisStock through the shared Update helper, which runs
            ' in the same transaction.
            Update("DummyBatches4Import", "stock=0,FreeStock=0,DisStock=0", TempCon, TempTrans, "Stock is null", Nothing)
        Catch exp As Exception
            Throw exp
        End Try
    End Sub

#End Region

End Class
