' Finds products related to a given product for billing, builds the ordering SQL those lookups
' share, exports purchase-order data to a file, and loads the master autolist. DrugView4Billing
' and DrugView4Billingold find related product codes from DTrans, TTrans or STrans and decode
' scrambled columns with Secure.UnScrambleOne. They then append the text from Drugvieworderstr,
' which reads the batch variables @order and @skipnilstock, so each caller declares and sets those
' first. The whole batch runs through GetDataSet4Query. XMLFile and GetMasterAutolistInDataset
' stand apart: one writes a compressed file under the configured network path, and the other
' refills the shared DsMasterautolist.
Imports System.Management
Imports System.IO
Imports System.Data.Common
Imports DevExpress.XtraEditors
Imports Fennoren.Win.Shopaid
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Web
Imports System.Text
Imports System.Math
Imports System.Security.Cryptography
Imports FarPoint.Win.Spread
Imports System.Security.Cryptography.X509Certificates
Imports Fennoren.Win.ShopaidExceptions

Partial Public Class Util

    ''' <summary>
    ''' Returns four tables for product Pcode: other products with the same exact Column4, other
    ''' products with the same second drug code, other products with the same exact Column5, and
    ''' Pcode's own drug names with strengths. The product lists follow DvOrder (0–4, see
    ''' Drugvieworderstr). skipnilstock = 1 keeps products that have no in-stock batch.
    ''' </summary>
    Public Shared Function DrugView4Billing(ByVal Pcode As Integer, ByVal DvOrder As Integer, ByVal con As IDbConnection, Optional ByVal skipnilstock As Integer = 1) As DataSet
        Dim d As DataSet
        Dim StrTempval As String
        Dim newrow As DataRow
        Dim temprefarr As Array
        Dim ds, tempds As DataSet
        Dim Tbl, Tbl2, Tbl3, Tbl4 As DataTable
        Dim DrugCode As String = ""
        Dim TempParams As MyParameterCollection
        Dim sqlcmd As String
        Dim Strength As String = ""
        Dim Strtemp As String = ""
        Dim tempstrarr As Array
        Dim QueryStr As String
        Try
            TempParams = New MyParameterCollection
            ds = New DataSet
            Tbl = New DataTable
            tempds = New DataSet
            ' Only the first matching row's Column4 is used as the key. If there is no row, Tbl
            ' stays the empty, unnamed table created above.
            tempds = GetDataSet4Query("select Column4 from Dtrans where Column1='" & Pcode & "'", con, Nothing)
            sqlcmd = ""
            If tempds.Tables(0).Rows.Count > 0 Then
                ' Drugvieworderstr reads @order and @skipnilstock but does not declare them, so
                ' these lines must come before its text in the same batch.
                sqlcmd = sqlcmd & "Declare @order int" & vbNewLine
                sqlcmd = sqlcmd & "Declare @skipnilstock int" & vbNewLine
                sqlcmd = sqlcmd & "set @order=" & DvOrder & vbNewLine
                sqlcmd = sqlcmd & "set @skipnilstock=" & skipnilstock & vbNewLine
                StrTempval = CStr(tempds.Tables(0).Rows(0)("Column4"))
                d = New DataSet
                ' Casting both sides to varbinary makes the match byte-exact, so letter case and
                ' trailing spaces count. Quotes are doubled so the literal stays intact, and Pcode
                ' itself is excluded.
                d = GetDataSet4Query("select Column1 from dtrans where Cast(Column4 as Varbinary(2000))=Cast('" & Replace(StrTempval, "'", "''") & "' as Varbinary(2000)) and Column1<>'" & Pcode & "'", Nothing)
                If d.Tables(0).Rows.Count > 0 Then
                    QueryStr = ""
                    For i = 0 To d.Tables(0).Rows.Count - 1
                        QueryStr = QueryStr & d.Tables(0).Rows(i)(0) & ","
                    Next
                    QueryStr = QueryStr.Substring(0, Len(QueryStr) - 1)
                    sqlcmd = sqlcmd & Drugvieworderstr(DvOrder, QueryStr, skipnilstock)
                    ' Tables(0) holds the result set of whichever @order branch ran. If @order is
                    ' outside 0–4, no branch runs and this index throws.
                    ds = GetDataSet4Query(sqlcmd, Nothing)
                    Tbl = ds.Tables(0)
                    Tbl.TableName = "Only Drug"
                End If
            End If
            sqlcmd = ""
            ds = New DataSet
            tempds = New DataSet
            d = New DataSet
            Tbl2 = New DataTable
            ' Second group: products that share Pcode's second drug code. Column2 is stored
            ' scrambled, so the match is made on the client.
            tempds = GetDataSet4Query("Select column2 from DTrans where  Column1   = '" & Pcode & "'", Nothing)
            If tempds.Tables(0).Rows.Count > 0 Then
                sqlcmd = sqlcmd & "Declare @order int" & vbNewLine
                sqlcmd = sqlcmd & "Declare @skipnilstock int" & vbNewLine
                sqlcmd = sqlcmd & "set @order=" & DvOrder & vbNewLine
                sqlcmd = sqlcmd & "set @skipnilstock=" & skipnilstock & vbNewLine
                StrTempval = Secure.UnScrambleOne(CStr(tempds.Tables(0).Rows(0)("column2")))
                temprefarr = StrTempval.Split(CChar("|"))
                ' Example: if the unscrambled value is "4|9|2", the pattern is "|9|". The value
                ' must contain at least one "|", or temprefarr(1) throws.
                StrTempval = "" & "|" & temprefarr(1) & "|"
                QueryStr = ""
                ' Every other DTrans row is loaded, because the comparison needs unscrambled text,
                ' which only this code can produce.
                d = GetDataSet4Query("Select column1,column2 from DTrans where Column1<>'" & Pcode & "'", Nothing)
                If d.Tables(0).Rows.Count > 0 Then
                    QueryStr = ""
                    For i = 0 To d.Tables(0).Rows.Count - 1
                        ' A row matches only where the code is bounded by pipes on both sides.
                        ' "7|9|3" matches "|9|", but "9|3" does not, since its first part has no
                        ' leading pipe.
                        If Secure.UnScrambleOne(CStr(d.Tables(0).Rows(i)("column2"))).Contains(StrTempval) Then
                            QueryStr = QueryStr & d.Tables(0).Rows(i)(0) & ","
                        End If
                    Next
                End If
                ' An empty QueryStr means nothing matched. Tbl2 stays empty and no ordering query
                ' runs.
                If QueryStr <> "" Then
                    QueryStr = QueryStr.Substring(0, Len(QueryStr) - 1)
                    sqlcmd = sqlcmd & Drugvieworderstr(DvOrder, QueryStr, skipnilstock)
                    ds = GetDataSet4Query(sqlcmd, Nothing)
                    Tbl2 = ds.Tables(0)
                    Tbl2.TableName = "Drug Combination"
                End If
            End If
            ds = New DataSet
            Tbl3 = New DataTable
            tempds = New DataSet
            ' Third group, built the same way as the first but keyed on Column5.
            tempds = GetDataSet4Query("select Column5 from Dtrans where Column1='" & Pcode & "'", con, Nothing)
            sqlcmd = ""
            If tempds.Tables(0).Rows.Count > 0 Then
                sqlcmd = sqlcmd & "Declare @order int" & vbNewLine
                sqlcmd = sqlcmd & "Declare @skipnilstock int" & vbNewLine
                sqlcmd = sqlcmd & "set @order=" & DvOrder & vbNewLine
                sqlcmd = sqlcmd & "set @skipnilstock=" & skipnilstock & vbNewLine
                StrTempval = CStr(tempds.Tables(0).Rows(0)("Column5"))
                d = New DataSet
                d = GetDataSet4Query("select Column1 from dtrans where Cast(Column5 as Varbinary(2000))=Cast('" & Replace(StrTempval, "'", "''") & "' as Varbinary(2000)) and Column1<>'" & Pcode & "'", Nothing)
                If d.Tables(0).Rows.Count > 0 Then
                    QueryStr = ""
                    For i = 0 To d.Tables(0).Rows.Count - 1
                        QueryStr = QueryStr & d.Tables(0).Rows(i)(0) & ","
                    Next
                    QueryStr = QueryStr.Substring(0, Len(QueryStr) - 1)
                    sqlcmd = sqlcmd & Drugvieworderstr(DvOrder, QueryStr, skipnilstock)
                    ds = GetDataSet4Query(sqlcmd, Nothing)
                    Tbl3 = ds.Tables(0)
                    Tbl3.TableName = "Drug Strength"
                End If
            End If
            DrugCode = ""
            Strength = ""
            Strtemp = ""
            Tbl4 = New DataTable
            Tbl4.Columns.Add("Drug Name", GetType(System.String))
            Tbl4.Columns.Add("Strength", GetType(System.String))
            ds = New DataSet
            ' Fourth group: Pcode's own drugs. It reads Column2 (drug codes) and Column3
            ' (strengths), both scrambled and separated by "|".
            ds = GetDataSet4Query("Select * from DTrans where Column1='" & Pcode & "'", con, Nothing)
            If ds.Tables(0).Rows.Count > 0 Then
                StrTempval = Secure.UnScrambleOne(CStr(ds.Tables(0).Rows(0)("Column2")))
                Strtemp = Secure.UnScrambleOne(CStr(ds.Tables(0).Rows(0)("Column3")))
                temprefarr = StrTempval.Split(CChar("|"))
                ' The two arrays pair up by position. Column3 needs at least as many parts as
                ' Column2, or tempstrarr(i) throws.
                tempstrarr = Strtemp.Split(CChar("|"))
                For i = 0 To UBound(temprefarr)
                    ' An empty part becomes the drug code "0" (IIf returns 0, which is stored as
                    ' text). Example: "|7" looks up DrugCode '0', then '7'.
                    DrugCode = IIf(CStr(temprefarr(i)) = "", 0, temprefarr(i))
                    Strength = tempstrarr(i)
                    tempds = New DataSet
                    tempds = GetDataSet4Query("Select * from Drug where DrugCode='" & Replace(DrugCode, "'", "''") & "'", con, Nothing)
                    d = New DataSet
                    d = GetDataSet4Query("select * from strength where Strength='" & Replace(Strength, "'", "''") & "'", con, Nothing)
                    ' A drug code with no Drug row adds nothing. A strength with no Strength row
                    ' leaves that cell DBNull.
                    If tempds.Tables(0).Rows.Count >= 1 Then
                        newrow = Tbl4.NewRow
                        Tbl4.Rows.Add(newrow)
                        Tbl4.Rows(Tbl4.Rows.Count - 1)("Drug Name") = tempds.Tables(0).Rows(0)("DrugName")
                        If d.Tables(0).Rows.Count > 0 Then
                            Tbl4.Rows(Tbl4.Rows.Count - 1)("Strength") = d.Tables(0).Rows(0)("Strength")
                        End If
                    End If
                Next
                Tbl4.TableName = "Product Drug"
            End If
            ' Copies are needed because a DataTable can belong to only one DataSet. Tbl, Tbl2 and
            ' Tbl3 still belong to their query DataSets, and adding them directly would throw
            ' ArgumentException.
            Dim allds As DataSet = New DataSet
            ' The add order fixes the positions: 0 Only Drug, 1 Drug Combination, 2 Drug Strength,
            ' 3 Product Drug. An empty group still takes its place.
            allds.Tables.Add(Tbl.Copy)
            allds.Tables.Add(Tbl2.Copy)
            allds.Tables.Add(Tbl3.Copy)
            allds.Tables.Add(Tbl4.Copy)
            ' Four tables have just been added, so this check passes whenever execution gets here.
            If allds.Tables.Count > 0 Then
                Return allds
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Runs one lookup chosen by DMode. Modes 0 and 2 match products by exact Ref1 or Ref2, mode 1
    ''' matches products whose Ref1 contains the drug code, and mode 3 lists the drug names and
    ''' strengths. Returns the result DataSet, or Nothing when the lookup or the result has no rows.
    ''' </summary>
    Public Shared Function DrugView4Billingold(ByVal Pcode As Integer, ByVal DMode As Integer, ByVal DvOrder As Integer, ByVal con As IDbConnection, Optional ByVal skipnilstock As Integer = 0) As DataSet
        Dim Tbl As DataSet
        Dim SqliteCmd As String
        Dim TValue As String
        Dim ds, tempds As DataSet
        Dim TempParams As MyParameterCollection
        Dim s3, tempstr As String
        Dim s2 As String
        Try
            TempParams = New MyParameterCollection
            If DMode = 0 Then
                ds = New DataSet
                tempds = New DataSet
                ' Val turns Pcode into a plain number for the unquoted comparison with
                ' BproductCode.
                ds = GetDataSet4Query("Select Ref1 from TTrans where BproductCode=" & Val(Pcode), con, Nothing)
                If ds.Tables(0).Rows.Count >= 1 Then
                    TValue = Trim(CStr(ds.Tables(0).Rows(0)(0)))
                    ' SqliteCmd has not been assigned yet; VB's & treats Nothing as an empty
                    ' string, so the text starts cleanly.
                    SqliteCmd = SqliteCmd & "Declare @order int" & vbNewLine
                    SqliteCmd = SqliteCmd & "Declare @skipnilstock int" & vbNewLine
                    SqliteCmd = SqliteCmd & "set @order=" & DvOrder & vbNewLine
                    SqliteCmd = SqliteCmd & "set @skipnilstock=" & skipnilstock & vbNewLine
                    ' Only Pcode and Product Name get filled. The table variable exists only to
                    ' supply the product codes for the IN subquery below.
                    SqliteCmd = SqliteCmd & "Declare @tempTable Table (Pcode Int,[Product Name] Varchar(250),[Expiry Date] Datetime, Rate float,Stock int,[Margin On Cost] float,[Margin On Sale] float)" & vbNewLine
                    SqliteCmd = SqliteCmd & "Insert Into @Temptable(Pcode,[Product Name])" & vbNewLine
                    SqliteCmd = SqliteCmd & "select TTrans.BProductCode as Pcode, " & " "
                    SqliteCmd = SqliteCmd & "TTrans.BProductName as [Product Name] " & vbNewLine
                    SqliteCmd = SqliteCmd & "from TTrans Left Outer join DrugManufacturers " & vbNewLine
                    SqliteCmd = SqliteCmd & "on TTrans.ManufacturerCode=DrugManufacturers.ManufacturerCode " & vbNewLine
                    ' Products whose Ref1 is byte-identical to the trimmed Ref1 of Pcode. Pcode's
                    ' own product also qualifies, since it is not excluded.
                    SqliteCmd = SqliteCmd & "where Cast(Ref1 As VarBinary(4000)) =Cast('" & Replace(TValue, "'", "''") & "'As VarBinary(4000))" & vbNewLine
                    SqliteCmd = SqliteCmd & "group by TTrans.BProductcode,Ttrans.Bproductname " & vbNewLine
                    ' prcodes here is a subquery, so it becomes IN (select Pcode from @tempTable).
                    ' The 0 passed as skipnilstock does not change the text; the batch's
                    ' @skipnilstock controls filtering.
                    SqliteCmd = SqliteCmd & Drugvieworderstr(DvOrder, "select Pcode from @tempTable", 0)
                    tempds = GetDataSet4Query(SqliteCmd, Nothing)
                End If
            ElseIf DMode = 1 Then
                TValue = ""
                SqliteCmd = ""
                tempds = New DataSet
                ds = New DataSet
                ' Column1 is stored scrambled, so Pcode is scrambled and compared byte-wise
                ' instead of unscrambling every row.
                ds = GetDataSet4Query("Select column2 as [Drug Code],Column4 as [Drug Name],Column3 as [Strength] from STrans where Cast(Column1 As VarBinary(50)) = Cast('" & Secure.ScrambleOne(CStr(Pcode)) & "' As VarBinary(50))", Nothing)
                If ds.Tables(0).Rows.Count > 0 Then
                    TValue = Secure.UnScrambleOne(CStr(ds.Tables(0).Rows(0)("Drug Code")))
                    SqliteCmd = SqliteCmd & "Declare @order int" & vbNewLine
                    SqliteCmd = SqliteCmd & "Declare @skipnilstock int" & vbNewLine
                    SqliteCmd = SqliteCmd & "set @order=" & DvOrder & vbNewLine
                    SqliteCmd = SqliteCmd & "set @skipnilstock=" & skipnilstock & vbNewLine
                    SqliteCmd = SqliteCmd & "Declare @tempTable Table (Pcode Int,[Product Name] Varchar(250),[Expiry Date] Datetime, Rate float,Stock int,[Margin On Cost] float,[Margin On Sale] float)" & vbNewLine
                    SqliteCmd = SqliteCmd & "Insert Into @Temptable(Pcode,[Product Name])"
                    SqliteCmd = SqliteCmd & "select TTrans.BProductCode as Pcode, " & " " & vbNewLine
                    SqliteCmd = SqliteCmd & "TTrans.BProductName as [Product Name] " & vbNewLine
                    SqliteCmd = SqliteCmd & "from TTrans Left Outer join DrugManufacturers " & vbNewLine
                    SqliteCmd = SqliteCmd & "on TTrans.ManufacturerCode=DrugManufacturers.ManufacturerCode " & vbNewLine
                    ' The unscrambled drug code is padded to five digits and then scrambled. For
                    ' example, "12" becomes "00012", and text that is not a number gives Val = 0,
                    ' so "00000". Ref1 matches if it contains that scrambled text anywhere.
                    SqliteCmd = SqliteCmd & "where Cast(Ref1 As VarBinary(4000)) like '%" & Secure.ScrambleOne(Format(Val(TValue), "00000")) & "%'" & vbNewLine
                    SqliteCmd = SqliteCmd & "group by TTrans.BProductcode,Ttrans.Bproductname " & vbNewLine
                    SqliteCmd = SqliteCmd & Drugvieworderstr(DvOrder, "select Pcode from @tempTable", 0)
                    tempds = GetDataSet4Query(SqliteCmd, Nothing)
                End If

            ElseIf DMode = 2 Then
                TValue = ""
                SqliteCmd = ""
                ds = New DataSet
                tempds = New DataSet
                ' Same as mode 0, but keyed on Ref2.
                ds = GetDataSet4Query("Select Ref2 from TTrans where BproductCode=" & Val(Pcode), con, Nothing)
                If ds.Tables(0).Rows.Count > 0 Then
                    TValue = Trim(CStr(ds.Tables(0).Rows(0)(0)))
                    SqliteCmd = SqliteCmd & "Declare @order int" & vbNewLine
                    SqliteCmd = SqliteCmd & "Declare @skipnilstock int" & vbNewLine
                    SqliteCmd = SqliteCmd & "set @order=" & DvOrder & vbNewLine
                    SqliteCmd = SqliteCmd & "set @skipnilstock=" & skipnilstock & vbNewLine
                    SqliteCmd = SqliteCmd & "Declare @tempTable Table (Pcode Int,[Product Name] Varchar(250),[Expiry Date] Datetime, Rate float,Stock int,[Margin On Cost] float,[Margin On Sale] float)" & vbNewLine
                    SqliteCmd = SqliteCmd & "Insert Into @Temptable(Pcode,[Product Name])" & vbNewLine
                    SqliteCmd = SqliteCmd & "select TTrans.BProductCode as Pcode, " & " "
                    SqliteCmd = SqliteCmd & "TTrans.BProductName as [Product Name] " & vbNewLine
                    SqliteCmd = SqliteCmd & "from TTrans Left Outer join DrugManufacturers " & vbNewLine
                    SqliteCmd = SqliteCmd & "on TTrans.ManufacturerCode=DrugManufacturers.ManufacturerCode " & vbNewLine
                    SqliteCmd = SqliteCmd & "where Cast(Ref2 As VarBinary(4000))=Cast('" & Replace(TValue, "'", "''") & "'As VarBinary(4000))" & vbNewLine
                    SqliteCmd = SqliteCmd & "group by TTrans.BProductcode,Ttrans.Bproductname " & vbNewLine
                    SqliteCmd = SqliteCmd & Drugvieworderstr(DvOrder, "select Pcode from @tempTable", 0)
                    tempds = GetDataSet4Query(SqliteCmd, Nothing)
                End If
            ElseIf DMode = 3 Then
                ds = New DataSet
                tempds = New DataSet
                TValue = ""
                SqliteCmd = ""
                s2 = "Declare @temptable table([Drug Name] varchar(1000),[Strength] varchar(100))" & vbNewLine

                ds = GetDataSet4Query("Select Column4 as [Drug Name],Column3 as [Strength] from STrans where Cast(Column1 As VarBinary(50)) = Cast('" & Secure.ScrambleOne(CStr(Pcode)) & "' As VarBinary(50))", Nothing)
                If ds.Tables(0).Rows.Count > 0 Then
                    ' Each STrans row becomes its own INSERT ... SELECT of literal values with
                    ' quotes doubled. Two rows give two inserts, then one final SELECT.
                    For i = 0 To ds.Tables(0).Rows.Count - 1
                        TValue = Secure.UnScrambleOne(CStr(ds.Tables(0).Rows(i)("Drug Name")))
                        s3 = Secure.UnScrambleOne(CStr(ds.Tables(0).Rows(i)("Strength")))
                        SqliteCmd = SqliteCmd & "Insert into @temptable" & vbNewLine
                        SqliteCmd = SqliteCmd & " Select '" & Replace(TValue, "'", "''") & "' as [Drug Name],'" & Replace(s3, "'", "''") & "' as [Strength]" & vbNewLine
                    Next
                    SqliteCmd = SqliteCmd & "Select * from @temptable"
                    tempstr = s2 + SqliteCmd
                    tempds = GetDataSet4Query(tempstr, Nothing)
                End If

            End If
            ' With no rows, the function falls through and returns Nothing. A DMode outside 0–3
            ' leaves tempds as Nothing, so this line raises NullReferenceException, which the
            ' Catch rethrows.
            If tempds.Tables.Count > 0 AndAlso tempds.Tables(0).Rows.Count > 0 Then
                Tbl = tempds
                Return Tbl
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Shared Function Drugvieworderstr(ByVal order As Integer, ByVal prcodes As String, Optional ByVal skipnilstock As Integer = 0) As String
        Dim strTmp As String
        Try
            strTmp = strTmp & "if @order=0 " & vbNewLine
            strTmp = strTmp & "begin " & vbNewLine
            strTmp = strTmp & "Select Products.ProductCode as Pcode ,ProductName as [PName], " & vbNewLine
            strTmp = strTmp & "Expiry, Rate,Stock,[Margin(C)],[Margin(S)] " & vbNewLine
            strTmp = strTmp & "from Products " & vbNewLine
            ' Derived table x summarises only batches with stock above zero, per product. It takes
            ' the earliest expiry and GRN date, and the highest Mrp, single-batch stock and
            ' margins. Stock is the largest batch, not a total.
            strTmp = strTmp & "left outer Join (select ProductCode,Min(Batches.ExpiryDate) as Expiry," & vbNewLine
            strTmp = strTmp & "Max(Batches.Mrp) as Rate, " & vbNewLine
            strTmp = strTmp & "Max(Batches.stock) as Stock, " & vbNewLine
            strTmp = strTmp & "Max(Batches.Marginoncost)as [Margin(C)], " & vbNewLine
            strTmp = strTmp & "Max(Batches.Marginonsale)as [Margin(S)], " & vbNewLine
            strTmp = strTmp & "Min(Batches.grndate)as [Grn Date]" & vbTab & vbNewLine
            strTmp = strTmp & "from Batches where isnull(stock,0)>0 Group by ProductCode)x  " & vbNewLine
            strTmp = strTmp & "On Products.Productcode=x.Productcode " & vbNewLine
            ' The left join keeps products without in-stock batches, with NULL aggregates.
            ' @SkipNilStock = 1 keeps them; any other value keeps only products with x.stock above
            ' zero.
            strTmp = strTmp & "where Products.productcode in (" & prcodes & ") and (@SkipNilStock = 1 or isnull(x.stock,0)>0 ) " & vbNewLine
            ' Order 0 sorts by the earliest GRN date of in-stock batches. That column is not
            ' selected, and SQL Server still allows it in ORDER BY.
            strTmp = strTmp & "Order by [Grn Date] asc " & vbNewLine
            strTmp = strTmp & "End" & vbNewLine
            strTmp = strTmp & "else if @order=1 " & vbNewLine
            strTmp = strTmp & "begin " & vbNewLine
            strTmp = strTmp & "Select Products.ProductCode as Pcode ,ProductName as [PName], " & vbNewLine
            strTmp = strTmp & "Expiry, Rate,Stock,[Margin(C)],[Margin(S)] " & vbNewLine
            strTmp = strTmp & "from Products " & vbNewLine
            strTmp = strTmp & "left outer Join (select ProductCode,Min(Batches.ExpiryDate) as Expiry," & vbNewLine
            strTmp = strTmp & "Max(Batches.Mrp) as Rate, " & vbNewLine
            strTmp = strTmp & "Max(Batches.stock) as Stock, " & vbNewLine
            strTmp = strTmp & "Max(Batches.Marginoncost)as [Margin(C)], " & vbNewLine
            strTmp = strTmp & "Max(Batches.Marginonsale)as [Margin(S)], " & vbNewLine
            strTmp = strTmp & "Min(Batches.grndate)as [Grn Date]" & vbTab & vbNewLine
            strTmp = strTmp & "from Batches where isnull(stock,0)>0 Group by ProductCode)x  " & vbNewLine
            strTmp = strTmp & "On Products.Productcode=x.Productcode " & vbNewLine
            strTmp = strTmp & "where Products.productcode in (" & prcodes & ") and (@SkipNilStock = 1 or isnull(x.stock,0)>0 ) " & vbNewLine
            ' Order 1 puts the soonest expiry first. With nil-stock products kept, their NULL
            ' Expiry sorts ahead of all dates.
            strTmp = strTmp & "Order by Expiry asc " & vbNewLine
            strTmp = strTmp & "End" & vbNewLine
            strTmp = strTmp & "else if @order=2 " & vbNewLine
            strTmp = strTmp & "begin " & vbNewLine
            strTmp = strTmp & "Select Products.ProductCode as Pcode ,ProductName as [PName], " & vbNewLine
            strTmp = strTmp & "Expiry, Rate,Stock,[Margin(C)],[Margin(S)] " & vbNewLine
            strTmp = strTmp & "from Products " & vbNewLine
            strTmp = strTmp & "left outer Join (select ProductCode,Min(Batches.ExpiryDate) as Expiry," & vbNewLine
            strTmp = strTmp & "Max(Batches.Mrp) as Rate, " & vbNewLine
            strTmp = strTmp & "Max(Batches.stock) as Stock, " & vbNewLine
            strTmp = strTmp & "Max(Batches.Marginoncost)as [Margin(C)], " & vbNewLine
            strTmp = strTmp & "Max(Batches.Marginonsale)as [Margin(S)], " & vbNewLine
            strTmp = strTmp & "Min(Batches.grndate)as [Grn Date]" & vbTab & vbNewLine
            strTmp = strTmp & "from Batches where isnull(stock,0)>0 Group by ProductCode)x  " & vbNewLine
            strTmp = strTmp & "On Products.Productcode=x.Productcode " & vbNewLine
            strTmp = strTmp & "where Products.productcode in (" & prcodes & ") and (@SkipNilStock = 1 or isnull(x.stock,0)>0 ) " & vbNewLine
            ' Order 2 puts the highest margin on cost first. NULL margins sort last in descending
            ' order.
            strTmp = strTmp & "Order by [Margin(C)] desc " & vbNewLine
            strTmp = strTmp & "End" & vbNewLine
            strTmp = strTmp & "else if @order=3 " & vbNewLine
            strTmp = strTmp & "begin " & vbNewLine
            strTmp = strTmp & "Select Products.ProductCode as Pcode ,ProductName as [PName], " & vbNewLine
            strTmp = strTmp & "Expiry, Rate,Stock,[Margin(C)],[Margin(S)] " & vbNewLine
            strTmp = strTmp & "from Products " & vbNewLine
            strTmp = strTmp & "left outer Join (select ProductCode,Min(Batches.ExpiryDate) as Expiry," & vbNewLine
            strTmp = strTmp & "Max(Batches.Mrp) as Rate, " & vbNewLine
            strTmp = strTmp & "Max(Batches.stock) as Stock, " & vbNewLine
            strTmp = strTmp & "Max(Batches.Marginoncost)as [Margin(C)], " & vbNewLine
            strTmp = strTmp & "Max(Batches.Marginonsale)as [Margin(S)], " & vbNewLine
            strTmp = strTmp & "Min(Batches.grndate)as [Grn Date]" & vbTab & vbNewLine
            strTmp = strTmp & "from Batches where isnull(stock,0)>0 Group by ProductCode)x  " & vbNewLine
            strTmp = strTmp & "On Products.Productcode=x.Productcode " & vbNewLine
            strTmp = strTmp & "where Products.productcode in (" & prcodes & ") and (@SkipNilStock = 1 or isnull(x.stock,0)>0 ) " & vbNewLine
            ' Order 3 puts the highest margin on sale first.
            strTmp = strTmp & "Order by [Margin(S)] desc" & vbNewLine
            strTmp = strTmp & "End" & vbNewLine
            strTmp = strTmp & "else if @order=4 " & vbNewLine
            strTmp = strTmp & "begin " & vbNewLine
            strTmp = strTmp & "Select Products.ProductCode as Pcode ,ProductName as [PName], " & vbNewLine
            strTmp = strTmp & "Expiry, Rate,Stock,[Margin(C)],[Margin(S)] " & vbNewLine
            strTmp = strTmp & "from Products " & vbNewLine
            strTmp = strTmp & "left outer Join (select ProductCode,Min(Batches.ExpiryDate) as Expiry," & vbNewLine
            strTmp = strTmp & "Max(Batches.Mrp) as Rate, " & vbNewLine
            strTmp = strTmp & "Max(Batches.stock) as Stock, " & vbNewLine
            strTmp = strTmp & "Max(Batches.Marginoncost)as [Margin(C)], " & vbNewLine
            strTmp = strTmp & "Max(Batches.Marginonsale)as [Margin(S)], " & vbNewLine
            strTmp = strTmp & "Min(Batches.grndate)as [Grn Date]" & vbTab & vbNewLine
            strTmp = strTmp & "from Batches where isnull(stock,0)>0 Group by ProductCode)x  " & vbNewLine
            strTmp = strTmp & "On Products.Productcode=x.Productcode " & vbNewLine
            strTmp = strTmp & "where Products.productcode in (" & prcodes & ") and (@SkipNilStock = 1 or isnull(x.stock,0)>0 ) " & vbNewLine
            ' Order 4 puts the product with the largest single in-stock batch first.
            strTmp = strTmp & "Order by [stock] desc" & vbNewLine
            strTmp = strTmp & "End"
            Return strTmp

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Runs the purchase-order stored procedure for ponumber and writes its output, compressed, as
    ''' a file under the "Order" folder of the Pnetpath option. Returns True when no exception
    ''' occurs, including when nothing is written. Returns False after rolling back on any error.
    ''' </summary>
    Public Shared Function XMLFile(ByVal ponumber As String, ByVal podate As Date, ByVal transmode As Integer, ByVal supcode As String) As Boolean
        Dim ds As DataSet
        Dim oForder As DirectoryInfo
        Dim TempParams As MyParameterCollection
        Dim name As String = ""
        Dim OValue As String
        Dim result As Boolean
        Dim PdfDesc As String
        Dim outb As Byte()
        Dim ex As Exception
        Dim tempConn As System.Data.IDbConnection
        Dim tempTran As IDbTransaction
        Try

            tempConn = GetConnection()
            tempConn.Open()
            ' The transaction spans only the stored-procedure call. It is committed after the file
            ' is written, so a file error rolls it back.
            tempTran = tempConn.BeginTransaction
            TempParams = New MyParameterCollection
            TempParams.Add(New MyParameter("@TransNo", ponumber))
            ' The procedure receives the date as text in month/day/two-digit-year form.
            TempParams.Add(New MyParameter("@TransDate", Format(podate, "MM/dd/yy")))
            TempParams.Add(New MyParameter("@Transmode", transmode))
            TempParams.Add(New MyParameter("@supcode", supcode))

            ds = New DataSet
            ds = GetDataSet4SP("dsp_Print_PO_DetailGenerate_Xml", TempParams, tempConn, tempTran)
            If ds.Tables.Count > 0 Then
                ' When any table comes back, at least two are expected: header data first, then
                ' order lines. With only one, Tables(1) throws and the call returns False.
                ds.Tables(0).TableName = "UniversalInfo"
                ds.Tables(1).TableName = "PoInfo"
            End If
            name = GetOptionParameter(13, "Pnetpath", False, False, Nothing, Nothing, Nothing)
            If name <> "" Then
                ' Avoids a doubled backslash whether or not the configured path already ends in
                ' one.
                If name.EndsWith("\") Then
                    name = name & "Order"
                Else
                    name = name & "\Order"
                End If
                ' Create makes the folder, including any missing parent folders.
                oForder = New DirectoryInfo(name)
                If oForder.Exists = False Then
                    oForder.Create()
                End If
                If ds.Tables(0).Rows.Count > 0 Then
                    ' And evaluates both sides, so ds.Tables(1) is read even when the shop code is
                    ' DBNull.
                    If Not IsDBNull(ds.Tables(0).Rows(0)("universalshopcode")) And ds.Tables(1).Rows.Count > 0 Then
                        ' A DBNull supplier code fails the string conversion. The exception is
                        ' caught and the call returns False.
                        If Trim(ds.Tables(0).Rows(0)("Universalsuppliercode")) <> "" Then
                            ' File name: shop code, then "1PO.", then the last three characters of
                            ' ponumber. For example, shop "S7" and "PO1042" give "S71PO.042". A
                            ' ponumber shorter than three characters makes Substring throw.
                            PdfDesc = ds.Tables(0).Rows(0)("universalshopcode") & "1PO." & ponumber.Substring(ponumber.Length - 3)
                            ds.WriteXml(name & "\" & PdfDesc)
                            outb = Crypt.Compress(Crypt.ConvertDataSetToXml(ds))
                            ' WriteAllBytes replaces the file that WriteXml just wrote, so the
                            ' file left on disk holds Crypt.Compress output.
                            File.WriteAllBytes(name & "\" & PdfDesc, outb)
                            OValue = System.Text.Encoding.ASCII.GetString(outb)
                        End If
                    End If
                End If
            End If
            tempTran.Commit()
            result = True
        Catch ex
            ' Rollback errors are swallowed so the failure still comes back as False instead of an
            ' exception.
            result = False
            If tempTran IsNot Nothing Then
                Try
                    tempTran.Rollback()
                Catch
                End Try
            End If
        Finally
            ' The connection is closed on both paths; callers get no open connection back.
            If tempConn IsNot Nothing Then
                If tempConn.State = ConnectionState.Open Then
                    tempConn.Close()
                End If
            End If
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Refills the shared DsMasterautolist with the autolist entries of forms in module 0. Each
    ''' call replaces the earlier set for all code that reads that field.
    ''' </summary>
    Public Shared Sub GetMasterAutolistInDataset(ByVal Tempcon As IDbConnection)
        Try
            DsMasterautolist = GetDataSet4Query("select masterautolist.* from masterautolist inner join masterforms on masterautolist.formid=masterforms.formid where moduleid=0", Nothing)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
