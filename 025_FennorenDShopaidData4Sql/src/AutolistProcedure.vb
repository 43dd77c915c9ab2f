' Builds, from an XML field layout, the SQL for a type-ahead lookup list: a plain "Select Top"
' preview query and the text of an ALTER PROCEDURE statement named AutoList plus the form name.
' Both overloads walk the same MasterField nodes. From them they build a visible-column list, a
' full column list, left joins for lookup fields, and a sort column taken from the node flagged
' SearchMode -1. The generated procedure chooses its search column at run time by matching
' @Searchmode against the 1-based positions of the visible fields. The first overload emits
' dynamic SQL run through sp_executesql; the second emits static SQL and accepts extra parameter
' and filter text. Nothing is executed here: each call returns a Collection whose item 1 is the
' query and item 2 is the procedure text.
Imports System.Data.SqlClient
Imports Fennoren.DShopaid.Base
Imports Fennoren.DShopaid.ShopaidUnhandledException
''' <summary>
''' Has no fields, so each call depends only on its arguments and calls do not affect one another.
''' </summary>
Public Class AutolistProcedure
    ''' <summary>
    ''' Returns the "Top 10" preview query and a procedure that builds its statement as a string and
    ''' runs it with sp_executesql. Table names are compared in upper case, so "customers" takes the
    ''' Customers branch. bActiveCol only affects the procedure's WHERE clause, not the preview
    ''' query.
    ''' </summary>
    Function AlterProcedureForAutolist(ByVal DocXml As MSXML2.DOMDocument, ByVal Table As String, ByVal FrmName As String, ByVal bActiveCol As Boolean) As Collection
        Dim strtmp As String
        Dim Cols As String
        Dim Strwhere As String
        Dim SmanTbl As String
        Dim CustTbl As String
        Dim col As MSXML2.IXMLDOMElement
        Dim cols1 As MSXML2.IXMLDOMNodeList
        Dim i As Integer
        Dim strProc As String
        Dim strSQL As String
        Dim colsrch As String
        Dim col2 As Collection
        Dim srchcol As String
        Try
            col2 = New Collection
            strtmp = ""
            ' Node order fixes the column order in both outputs and the numbering that @Searchmode
            ' selects. Every node feeds srchcol, but only visible nodes feed Cols.
            cols1 = DocXml.selectNodes("//MasterXMLIsland/MasterField")
            strSQL = "Select Top 10 "
            If UCase(Table) = UCase("Products") Then
                For Each col In cols1
                    ' Only the exact string "-1" counts as visible; "1" or "True" leave the field
                    ' out of the preview query and out of the @Searchmode numbering.
                    If col.getAttribute("Visible") = "-1" Then
                        ' Products has no stock column, so STOCK becomes a correlated subquery
                        ' summing Batches.stock per product code. For example, batches holding 5
                        ' and 7 show 12. A product with no batches gets NULL, because SUM over no
                        ' rows is NULL.
                        If UCase(col.getAttribute("FieldName")) <> "STOCK" Then
                            Cols = Cols & Table & "." & col.getAttribute("FieldName") & " as [" & col.getAttribute("FieldCaption") & "]," & vbNewLine
                        Else
                            Cols = Cols & "cast((select sum(Batches.stock) from Batches with (nolock)" & " where Productcode=Products.Productcode) as int)" & " as [" & col.getAttribute("FieldCaption") & "]," & vbNewLine
                        End If
                    End If
                    ' If several nodes carry SearchMode -1, the last one in document order sets
                    ' the sort column.
                    If col.getAttribute("SearchMode") = "-1" Then Strwhere = col.getAttribute("FieldName")
                    If UCase(col.getAttribute("FieldName")) <> "STOCK" Then
                        ' The procedure's result set lists every field, visible or not, using the
                        ' same expressions as the preview.
                        srchcol = srchcol & Table & "." & col.getAttribute("FieldName") & " as [" & col.getAttribute("FieldCaption") & "]," & vbNewLine
                    Else
                        srchcol = srchcol & "cast((select sum(Batches.stock) from Batches with (nolock) " & "where Productcode=Products.Productcode) as int) as [" & col.getAttribute("FieldCaption") & "]," & vbNewLine
                    End If
                Next
                ' InStrRev finds the comma added after the last field, and Mid keeps only what
                ' precedes it, so the trailing newline goes too. For example, "Products.Code as
                ' [Code],\r\nProducts.Name as [Name],\r\n" becomes "Products.Code as
                ' [Code],\r\nProducts.Name as [Name]". With no visible field, InStrRev returns 0
                ' and Mid gets length -1, which raises an ArgumentException that the Catch
                ' rethrows.
                Cols = Mid$(Cols, 1, InStrRev(Cols, ",") - 1)
                Cols = Cols & " from " & Table & " with (nolock) "
                srchcol = Mid$(srchcol, 1, InStrRev(srchcol, ",") - 1)
                srchcol = srchcol & " from " & Table & " with (nolock) "
                ' Sorting on STOCK must repeat the subquery, because there is no column of that
                ' name to order by.
                If UCase(Strwhere) <> "STOCK" Then
                    strSQL = strSQL & Cols & " Order by " & Table & "." & Strwhere
                Else
                    strSQL = strSQL & Cols & " Order by cast((select sum(Batches.stock) from Batches with (nolock)" & " where Productcode=Products.Productcode) as int)"
                End If
            ElseIf UCase(Table) = UCase("Customers") Then
                For Each col In cols1
                    If col.getAttribute("Visible") = "-1" Then
                        ' SMAN, AREA and CITYNAME hold codes, so their display text comes from
                        ' joined tables. Left outer joins keep customers whose code has no match.
                        ' SmanTbl collects joins for visible fields only, which is all the preview
                        ' query needs.
                        If UCase(col.getAttribute("FieldName")) = "SMAN" Then
                            Cols = Cols & "salesrep.SalesManName as [" & col.getAttribute("FieldCaption") & "]," & vbNewLine
                            SmanTbl = SmanTbl & "left outer join salesrep with (nolock)" & " on salesrep.Salesmancode=Customers.Salesmancode" & vbNewLine
                        ElseIf UCase(col.getAttribute("FieldName")) = "AREA" Then
                            Cols = Cols & "Area.Description as [" & col.getAttribute("FieldCaption") & "]," & vbNewLine
                            SmanTbl = SmanTbl & "left outer join Area with (nolock) " & " on Area.Areacode=Customers.Areacode" & vbNewLine
                        ElseIf UCase(col.getAttribute("FieldName")) = "CITYNAME" Then
                            Cols = Cols & "City.CityName as [" & col.getAttribute("FieldCaption") & "]," & vbNewLine
                            SmanTbl = SmanTbl & "left outer join City with (nolock)" & " on City.Citycode=Customers.citycode" & vbNewLine
                        Else
                            Cols = Cols & Table & "." & col.getAttribute("FieldName") & " as [" & col.getAttribute("FieldCaption") & "]," & vbNewLine
                        End If
                    End If
                    ' CustTbl collects joins for every lookup field, since srchcol lists every
                    ' field. A field that appears in two nodes adds its join twice.
                    If UCase(col.getAttribute("FieldName")) = "SMAN" Then
                        srchcol = srchcol & "salesrep.SalesManName as [" & col.getAttribute("FieldCaption") & "]," & vbNewLine
                        CustTbl = CustTbl & "left outer join salesrep with (nolock)" & " on salesrep.Salesmancode=Customers.Salesmancode" & vbNewLine
                    ElseIf UCase(col.getAttribute("FieldName")) = "AREA" Then
                        srchcol = srchcol & "Area.Description as [" & col.getAttribute("FieldCaption") & "]," & vbNewLine
                        CustTbl = CustTbl & "left outer join Area with (nolock)" & " on Area.Areacode=Customers.Areacode" & vbNewLine
                    ElseIf UCase(col.getAttribute("FieldName")) = "CITYNAME" Then
                        srchcol = srchcol & "City.CityName as [" & col.getAttribute("FieldCaption") & "]," & vbNewLine
                        CustTbl = CustTbl & "left outer join City with (nolock)" & " on City.Citycode=Customers.citycode" & vbNewLine
                    Else
                        srchcol = srchcol & Table & "." & col.getAttribute("FieldName") & " as [" & col.getAttribute("FieldCaption") & "]," & vbNewLine
                    End If
                    If col.getAttribute("SearchMode") = "-1" Then Strwhere = col.getAttribute("FieldName")
                Next
                Cols = Mid$(Cols, 1, InStrRev(Cols, ",") - 1)
                ' The joins must follow FROM; the vbNewLine keeps them off the table hint line.
                Cols = Cols & " from " & Table & " with (nolock) " & vbNewLine & SmanTbl
                srchcol = Mid$(srchcol, 1, InStrRev(srchcol, ",") - 1)
                srchcol = srchcol & " from " & Table & " with (nolock) " & vbNewLine & CustTbl
                ' Sorting on a lookup field orders by the joined display text, not by the stored
                ' code.
                If UCase(Strwhere) = "SMAN" Then
                    strSQL = strSQL & Cols & " Order by salesrep.SalesManName"
                ElseIf UCase(Strwhere) = "AREA" Then
                    strSQL = strSQL & Cols & " Order by Area.Description"
                ElseIf UCase(Strwhere) = "CITYNAME" Then
                    strSQL = strSQL & Cols & " Order by City.CityName"
                Else
                    strSQL = strSQL & Cols & " Order by " & Table & "." & Strwhere
                End If
            ElseIf UCase(Table) = UCase("Suppliers") Then
                For Each col In cols1
                    If col.getAttribute("Visible") = "-1" Then
                        ' Suppliers has a single lookup field: CITYNAME resolves through City in
                        ' the same way as for Customers.
                        If UCase(col.getAttribute("FieldName")) = "CITYNAME" Then
                            Cols = Cols & "city.Cityname as [" & col.getAttribute("FieldCaption") & "]," & vbNewLine
                            SmanTbl = SmanTbl & "left outer join City with (nolock)" & " on City.Citycode=Suppliers.Citycode" & vbNewLine
                        Else
                            Cols = Cols & Table & "." & col.getAttribute("FieldName") & " as [" & col.getAttribute("FieldCaption") & "]," & vbNewLine
                        End If
                    End If
                    If UCase(col.getAttribute("FieldName")) = "CITYNAME" Then
                        srchcol = srchcol & "city.Cityname as [" & col.getAttribute("FieldCaption") & "]," & vbNewLine
                        CustTbl = CustTbl & "left outer join City with (nolock)" & " on City.Citycode=Suppliers.Citycode" & vbNewLine
                    Else
                        srchcol = srchcol & Table & "." & col.getAttribute("FieldName") & " as [" & col.getAttribute("FieldCaption") & "]," & vbNewLine
                    End If
                    If col.getAttribute("SearchMode") = "-1" Then Strwhere = col.getAttribute("FieldName")
                Next
                Cols = Mid$(Cols, 1, InStrRev(Cols, ",") - 1)
                Cols = Cols & " from " & Table & " with (nolock) " & vbNewLine & SmanTbl
                srchcol = Mid$(srchcol, 1, InStrRev(srchcol, ",") - 1)
                srchcol = srchcol & " from " & Table & " with (nolock) " & vbNewLine & CustTbl
                If UCase(Strwhere) = "CITYNAME" Then
                    strSQL = strSQL & Cols & " Order by City.CityName"
                Else
                    strSQL = strSQL & Cols & " Order by " & Table & "." & Strwhere
                End If
            Else
                ' Any other table is read as-is: every field is a plain column, with no joins or
                ' computed values.
                For Each col In cols1
                    If col.getAttribute("Visible") = "-1" Then
                        Cols = Cols & Table & "." & col.getAttribute("FieldName") & " as [" & col.getAttribute("FieldCaption") & "]," & vbNewLine
                    End If
                    srchcol = srchcol & Table & "." & col.getAttribute("FieldName") & " as [" & col.getAttribute("FieldCaption") & "]," & vbNewLine
                    If col.getAttribute("SearchMode") = "-1" Then Strwhere = col.getAttribute("FieldName")
                Next
                Cols = Mid$(Cols, 1, InStrRev(Cols, ",") - 1)
                Cols = Cols & " from " & Table & " with (nolock) "
                srchcol = Mid$(srchcol, 1, InStrRev(srchcol, ",") - 1)
                srchcol = srchcol & " from " & Table & " with (nolock) "
                strSQL = strSQL & Cols & " Order by " & Table & "." & Strwhere
                ' DVW_ORGPRODUCTS gets ProductName as a tie-breaker unless it is already the main
                ' sort. For example, with Strwhere "ProductCode" the query ends "Order by
                ' DVW_ORGPRODUCTS.ProductCode,DVW_ORGPRODUCTS.ProductName".
                If UCase(Table) = UCase("DVW_ORGPRODUCTS") And UCase(Strwhere) <> UCase("ProductName") Then
                    strSQL = strSQL & "," & Table & ".ProductName"
                End If
            End If
            ' ALTER only succeeds if a procedure of this name already exists in the target
            ' database.
            strProc = "Alter Procedure AutoList" & FrmName & vbNewLine
            strProc = strProc & "( " & vbNewLine & "@Criteria as Varchar(50)," & vbNewLine & "@Searchmode as smallint" & vbNewLine & vbNewLine
            strProc = strProc & ")" & vbNewLine
            strProc = strProc & " as" & vbNewLine & "set nocount on" & vbNewLine & "Begin" & vbNewLine
            ' sp_executesql requires its statement as Unicode text, hence NVARCHAR for @Qry.
            ' @Columnsearch receives the text of a column expression, not a value.
            strProc = strProc & "Declare @Qry  NVARCHAR(4000)  " & vbNewLine
            strProc = strProc & "declare @Columnsearch as varchar(4000)  " & vbNewLine
            strProc = strProc & "select  @Qry='' " & vbNewLine

            colsrch = ""
            ' The filter text is placed inside the dynamic statement later, so it must be valid
            ' SQL within the quoted string.
            If bActiveCol Then
                strtmp = " and " & Table & ".IsActive=1"
            Else
                strtmp = ""
            End If
            colsrch = "select @Columnsearch="
            ' Each CASE branch yields the column expression as a string literal, numbered over
            ' visible fields only. For example, visible Code, SMAN, Name give When 1
            ' 'Customers.Code', When 2 'salesrep.SalesManName', When 3 'Customers.Name'.
            If UCase(Table) = UCase("Customers") Then
                i = 1
                For Each col In cols1
                    If col.getAttribute("Visible") = "-1" Then
                        ' The CASE is opened on the first visible field only, so the branches
                        ' follow it directly.
                        If i = 1 Then colsrch = colsrch & " (Case @Searchmode" & vbNewLine
                        If UCase(col.getAttribute("FieldName")) = "SMAN" Then
                            colsrch = colsrch & "    When " & i & " then 'salesrep.SalesManName'" & vbNewLine
                        ElseIf UCase(col.getAttribute("FieldName")) = "AREA" Then
                            colsrch = colsrch & "    When " & i & " then 'Area.Description'" & vbNewLine
                        ElseIf UCase(col.getAttribute("FieldName")) = "CITYNAME" Then
                            colsrch = colsrch & "    When " & i & " then 'City.CityName'" & vbNewLine
                        Else
                            colsrch = colsrch & "    When " & i & " then '" & Table & "." & col.getAttribute("FieldName") & "'" & vbNewLine
                        End If
                        i = i + 1
                    End If
                Next
            Else
                i = 1
                For Each col In cols1
                    If col.getAttribute("Visible") = "-1" Then
                        If i = 1 Then colsrch = colsrch & " (Case @Searchmode" & vbNewLine
                        ' The stock subquery contains no single quotes, so it can sit inside a
                        ' string literal unchanged.
                        If UCase(Table) = UCase("Products") And UCase(col.getAttribute("FieldName")) = "STOCK" Then
                            colsrch = colsrch & "    When " & i & " then 'cast((select sum(Batches.stock) from Batches with (nolock) where Productcode=Products.Productcode) as int)'" & vbNewLine
                        ElseIf UCase(Table) = UCase("Suppliers") And UCase(col.getAttribute("FieldName")) = "CITYNAME" Then
                            colsrch = colsrch & "    When " & i & " then 'City.CityName'" & vbNewLine
                        Else
                            colsrch = colsrch & "    When " & i & " then '" & Table & "." & col.getAttribute("FieldName") & "'" & vbNewLine
                        End If
                        i = i + 1
                    End If
                Next
            End If
            ' This closes the CASE opened on the first visible field, completing the assignment to
            ' @Columnsearch.
            colsrch = colsrch & " End)" & vbNewLine
            strProc = strProc & colsrch
            ' This opens a quoted literal that stays open across the newline. The WHERE line
            ' closes it, so the Select list and the FROM with its joins all end up as text inside
            ' @Qry.
            strProc = strProc & "select  @Qry=@Qry+'Select " & srchcol & vbNewLine
            ' EmailBook ignores @Searchmode and matches the text anywhere in MailId, FirstName or
            ' LastName. Doubled quotes become '%' inside the literal. This branch has no ORDER BY
            ' and returns before the generic WHERE is written.
            If UCase(Table) = UCase("EmailBook") Then
                strProc = strProc & "where (EmailBook.MailId Like ''%''+@Criteria +''%''" & " or EmailBook.FirstName Like ''%''+@Criteria +''%''" & " or EmailBook.LastName Like ''%''+@Criteria +''%'') " & strtmp & "'" & vbNewLine
                strProc = strProc & "exec SP_EXECUTESQL @Qry, N'@Criteria varchar(50)', @Criteria  " & vbNewLine
                strProc = strProc & "End"
                col2.Add(strSQL)
                col2.Add(strProc)
                AlterProcedureForAutolist = col2
                Exit Function
            End If
            ' The quote closes the literal so the chosen column text is spliced in, then reopens
            ' it. With @Searchmode 3 from the example above, @Qry reads "...where Customers.Name
            ' Like @Criteria +'%' and Customers.IsActive=1 Order by Customers.Name". This is a
            ' prefix match.
            strProc = strProc & "where '+@ColumnSearch+' Like @Criteria +''%''" & strtmp & vbNewLine
            strProc = strProc & "Order by '+@ColumnSearch" & vbNewLine
            ' @Criteria is passed as a declared parameter of sp_executesql, so the search text is
            ' bound as a value, not pasted into @Qry.
            strProc = strProc & "exec SP_EXECUTESQL @Qry, N'@Criteria varchar(50)', @Criteria  " & vbNewLine
            strProc = strProc & "End"
            ' Collection is 1-based: item 1 is the preview query and item 2 is the procedure text,
            ' which callers read by position.
            col2.Add(strSQL)
            col2.Add(strProc)
            AlterProcedureForAutolist = col2
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns the "Top 9" preview query and a procedure with static SQL. Paramcollection is added
    ''' to the parameter list and Criteriacollection is ANDed into the WHERE clause, both verbatim.
    ''' The preview-query part matches the other overload apart from the row count.
    ''' </summary>
    Function AlterProcedureForAutolist(ByVal DocXml As MSXML2.DOMDocument, ByVal Table As String, ByVal FrmName As String, ByVal bActiveCol As Boolean, ByVal Paramcollection As String, ByVal Criteriacollection As String) As Collection
        Dim strtmp As String
        Dim Cols As String
        Dim Strwhere As String
        Dim SmanTbl As String
        Dim CustTbl As String
        Dim col As MSXML2.IXMLDOMElement
        Dim cols1 As MSXML2.IXMLDOMNodeList
        Dim i As Integer
        Dim strProc As String
        Dim strSQL As String
        Dim colsrch As String
        Dim col2 As Collection
        Dim srchcol As String
        Try
            col2 = New Collection
            strtmp = ""
            cols1 = DocXml.selectNodes("//MasterXMLIsland/MasterField")
            ' This overload previews nine rows, one fewer than the other.
            strSQL = "Select Top 9 "
            If UCase(Table) = UCase("Products") Then
                For Each col In cols1
                    If col.getAttribute("Visible") = "-1" Then
                        If UCase(col.getAttribute("FieldName")) <> "STOCK" Then
                            Cols = Cols & Table & "." & col.getAttribute("FieldName") & " as [" & col.getAttribute("FieldCaption") & "]," & vbNewLine
                        Else
                            Cols = Cols & "cast((select sum(Batches.stock) from Batches with (nolock)" & " where Productcode=Products.Productcode) as int)" & " as [" & col.getAttribute("FieldCaption") & "]," & vbNewLine
                        End If
                    End If
                    If col.getAttribute("SearchMode") = "-1" Then Strwhere = col.getAttribute("FieldName")
                    If UCase(col.getAttribute("FieldName")) <> "STOCK" Then
                        srchcol = srchcol & Table & "." & col.getAttribute("FieldName") & " as [" & col.getAttribute("FieldCaption") & "]," & vbNewLine
                    Else
                        srchcol = srchcol & "cast((select sum(Batches.stock) from Batches with (nolock)" & " where Productcode=Products.Productcode) as int)" & " as [" & col.getAttribute("FieldCaption") & "]," & vbNewLine
                    End If
                Next
                Cols = Mid$(Cols, 1, InStrRev(Cols, ",") - 1)
                Cols = Cols & " from " & Table & " with (nolock) "
                srchcol = Mid$(srchcol, 1, InStrRev(srchcol, ",") - 1)
                srchcol = srchcol & " from " & Table & " with (nolock) "
                If UCase(Strwhere) <> "STOCK" Then
                    strSQL = strSQL & Cols & " Order by " & Table & "." & Strwhere
                Else
                    strSQL = strSQL & Cols & " Order by cast((select sum(Batches.stock) from Batches with (nolock)" & " where Productcode=Products.Productcode) as int)"
                End If
            ElseIf UCase(Table) = UCase("Customers") Then
                For Each col In cols1
                    If col.getAttribute("Visible") = "-1" Then
                        If UCase(col.getAttribute("FieldName")) = "SMAN" Then
                            Cols = Cols & "salesrep.SalesManName as [" & col.getAttribute("FieldCaption") & "]," & vbNewLine
                            SmanTbl = SmanTbl & "left outer join salesrep with (nolock)" & " on salesrep.Salesmancode=Customers.Salesmancode" & vbNewLine
                        ElseIf UCase(col.getAttribute("FieldName")) = "AREA" Then
                            Cols = Cols & "Area.Description as [" & col.getAttribute("FieldCaption") & "]," & vbNewLine
                            SmanTbl = SmanTbl & "left outer join Area with (nolock) " & " on Area.Areacode=Customers.Areacode" & vbNewLine
                        ElseIf UCase(col.getAttribute("FieldName")) = "CITYNAME" Then
                            Cols = Cols & "City.CityName as [" & col.getAttribute("FieldCaption") & "]," & vbNewLine
                            SmanTbl = SmanTbl & "left outer join City with (nolock)" & " on City.Citycode=Customers.citycode" & vbNewLine
                        Else
                            Cols = Cols & Table & "." & col.getAttribute("FieldName") & " as [" & col.getAttribute("FieldCaption") & "]," & vbNewLine
                        End If
                    End If
                    If UCase(col.getAttribute("FieldName")) = "SMAN" Then
                        srchcol = srchcol & "salesrep.SalesManName as [" & col.getAttribute("FieldCaption") & "]," & vbNewLine
                        CustTbl = CustTbl & "left outer join salesrep with (nolock)" & " on salesrep.Salesmancode=Customers.Salesmancode" & vbNewLine
                    ElseIf UCase(col.getAttribute("FieldName")) = "AREA" Then
                        srchcol = srchcol & "Area.Description as [" & col.getAttribute("FieldCaption") & "]," & vbNewLine
                        CustTbl = CustTbl & "left outer join Area with (nolock)" & " on Area.Areacode=Customers.Areacode" & vbNewLine
                    ElseIf UCase(col.getAttribute("FieldName")) = "CITYNAME" Then
                        srchcol = srchcol & "City.CityName as [" & col.getAttribute("FieldCaption") & "]," & vbNewLine
                        CustTbl = CustTbl & "left outer join City with (nolock)" & " on City.Citycode=Customers.citycode" & vbNewLine
                    Else
                        srchcol = srchcol & Table & "." & col.getAttribute("FieldName") & " as [" & col.getAttribute("FieldCaption") & "]," & vbNewLine
                    End If
                    If col.getAttribute("SearchMode") = "-1" Then Strwhere = col.getAttribute("FieldName")
                Next
                Cols = Mid$(Cols, 1, InStrRev(Cols, ",") - 1)
                Cols = Cols & " from " & Table & " with (nolock) " & vbNewLine & SmanTbl
                srchcol = Mid$(srchcol, 1, InStrRev(srchcol, ",") - 1)
                srchcol = srchcol & " from " & Table & " with (nolock) " & vbNewLine & CustTbl
                If UCase(Strwhere) = "SMAN" Then
                    strSQL = strSQL & Cols & " Order by salesrep.SalesManName"
                ElseIf UCase(Strwhere) = "AREA" Then
                    strSQL = strSQL & Cols & " Order by Area.Description"
                ElseIf UCase(Strwhere) = "CITYNAME" Then
                    strSQL = strSQL & Cols & " Order by City.CityName"
                Else
                    strSQL = strSQL & Cols & " Order by " & Table & "." & Strwhere
                End If
            ElseIf UCase(Table) = UCase("Suppliers") Then
                For Each col In cols1
                    If col.getAttribute("Visible") = "-1" Then
                        If UCase(col.getAttribute("FieldName")) = "CITYNAME" Then
                            Cols = Cols & "city.Cityname as [" & col.getAttribute("FieldCaption") & "]," & vbNewLine
                            SmanTbl = SmanTbl & "left outer join City with (nolock)" & " on City.Citycode=Suppliers.Citycode" & vbNewLine
                        Else
                            Cols = Cols & Table & "." & col.getAttribute("FieldName") & " as [" & col.getAttribute("FieldCaption") & "]," & vbNewLine
                        End If
                    End If
                    If UCase(col.getAttribute("FieldName")) = "CITYNAME" Then
                        srchcol = srchcol & "city.Cityname as [" & col.getAttribute("FieldCaption") & "]," & vbNewLine
                        CustTbl = CustTbl & "left outer join City with (nolock)" & " on City.Citycode=Suppliers.Citycode" & vbNewLine
                    Else
                        srchcol = srchcol & Table & "." & col.getAttribute("FieldName") & " as [" & col.getAttribute("FieldCaption") & "]," & vbNewLine
                    End If
                    If col.getAttribute("SearchMode") = "-1" Then Strwhere = col.getAttribute("FieldName")
                Next
                Cols = Mid$(Cols, 1, InStrRev(Cols, ",") - 1)
                Cols = Cols & " from " & Table & " with (nolock) " & vbNewLine & SmanTbl
                srchcol = Mid$(srchcol, 1, InStrRev(srchcol, ",") - 1)
                srchcol = srchcol & " from " & Table & " with (nolock) " & vbNewLine & CustTbl
                If UCase(Strwhere) = "CITYNAME" Then
                    strSQL = strSQL & Cols & " Order by City.CityName"
                Else
                    strSQL = strSQL & Cols & " Order by " & Table & "." & Strwhere
                End If
            Else
                For Each col In cols1
                    If col.getAttribute("Visible") = "-1" Then
                        Cols = Cols & Table & "." & col.getAttribute("FieldName") & " as [" & col.getAttribute("FieldCaption") & "]," & vbNewLine
                    End If
                    srchcol = srchcol & Table & "." & col.getAttribute("FieldName") & " as [" & col.getAttribute("FieldCaption") & "]," & vbNewLine
                    If col.getAttribute("SearchMode") = "-1" Then Strwhere = col.getAttribute("FieldName")
                Next
                Cols = Mid$(Cols, 1, InStrRev(Cols, ",") - 1)
                Cols = Cols & " from " & Table & " with (nolock) "
                srchcol = Mid$(srchcol, 1, InStrRev(srchcol, ",") - 1)
                srchcol = srchcol & " from " & Table & " with (nolock) "
                strSQL = strSQL & Cols & " Order by " & Table & "." & Strwhere
                If UCase(Table) = UCase("DVW_ORGPRODUCTS") And UCase(Strwhere) <> UCase("ProductName") Then
                    strSQL = strSQL & "," & Table & ".ProductName"
                End If
            End If
            strProc = "Alter Procedure AutoList" & FrmName & vbNewLine
            strProc = strProc & "( " & vbNewLine & "@Criteria as Varchar(50)," & vbNewLine & "@Searchmode as smallint" & vbNewLine
            ' The text gets a leading comma after @Searchmode. For example, "@Branch int" yields
            ' "@Searchmode as smallint" then ",@Branch int". A blank or whitespace-only value adds
            ' nothing.
            If Trim(Paramcollection) <> vbNullString Then strProc = strProc & "," & Paramcollection & vbNewLine
            strProc = strProc & ")" & vbNewLine
            ' No @Qry or @Columnsearch is declared here, because the statement is written directly
            ' into the procedure body.
            strProc = strProc & " as" & vbNewLine & "set nocount on" & vbNewLine & "Begin" & vbNewLine
            colsrch = ""
            If bActiveCol Then
                strtmp = " and " & Table & ".IsActive=1"
            Else
                strtmp = ""
            End If
            ' Here the CASE returns values, not column names. Each branch is cast to varchar(50)
            ' because a CASE takes the type with the highest precedence among its branches. If one
            ' branch were int, text values from other branches would be converted to int and fail.
            If UCase(Table) = UCase("Products") Then
                i = 1
                For Each col In cols1
                    If col.getAttribute("Visible") = "-1" Then
                        If i = 1 Then colsrch = colsrch & " (Case @Searchmode" & vbNewLine
                        If UCase(col.getAttribute("FieldName")) <> "STOCK" Then
                            colsrch = colsrch & "    When " & i & " then cast(" & Table & "." & col.getAttribute("FieldName") & " as varchar(50))" & vbNewLine
                        Else
                            ' The inner cast keeps the summed stock an int, as in the result set,
                            ' before the outer cast to text for matching. For example, a total of
                            ' 12 is compared as "12".
                            colsrch = colsrch & "    When " & i & " then cast(cast((select sum(Batches.stock) from Batches with (nolock)" & " where Productcode=Products.Productcode) as int) as varchar(50))" & vbNewLine
                        End If
                        i = i + 1
                    End If
                Next
                ' No newline is added after End), so the same CASE text can be reused in both
                ' WHERE and ORDER BY.
                colsrch = colsrch & " End)"
                strProc = strProc & "Select " & srchcol & vbNewLine
                ' For example, with @Searchmode 2 and @Criteria 'ab', rows match when the second
                ' visible field's text starts with "ab". A @Searchmode with no branch makes the
                ' CASE NULL, the LIKE unknown, and no rows are returned.
                strProc = strProc & "where " & colsrch & " like @Criteria +'%'" & strtmp & vbNewLine
                ' Extra criteria follow the IsActive filter and are joined by AND to everything
                ' before them.
                If Trim(Criteriacollection) <> vbNullString Then strProc = strProc & " and " & Criteriacollection & vbNewLine
                ' Ordering by the same CASE sorts results by the text of the column being
                ' searched. A number column therefore sorts as text; for example, "10" comes
                ' before "9".
                strProc = strProc & "Order by " & colsrch & vbNewLine
            ElseIf UCase(Table) = UCase("Customers") Then
                i = 1
                For Each col In cols1
                    If col.getAttribute("Visible") = "-1" Then
                        If i = 1 Then colsrch = colsrch & " (Case @Searchmode" & vbNewLine
                        If UCase(col.getAttribute("FieldName")) = "SMAN" Then
                            colsrch = colsrch & "    When " & i & " then cast(salesrep.SalesManName as varchar(50))" & vbNewLine
                        ElseIf UCase(col.getAttribute("FieldName")) = "AREA" Then
                            colsrch = colsrch & "    When " & i & " then cast(Area.Description as varchar(50))" & vbNewLine
                        ElseIf UCase(col.getAttribute("FieldName")) = "CITYNAME" Then
                            colsrch = colsrch & "    When " & i & " then cast(City.CityName as varchar(50))" & vbNewLine
                        Else
                            colsrch = colsrch & "    When " & i & " then cast(" & Table & "." & col.getAttribute("FieldName") & " as varchar(50))" & vbNewLine
                        End If
                        i = i + 1
                    End If
                Next
                colsrch = colsrch & " End)"
                ' The CASE refers to salesrep, Area and City, which are available only because
                ' srchcol carries the CustTbl joins for every lookup field.
                strProc = strProc & "Select " & srchcol & vbNewLine
                strProc = strProc & "where " & colsrch & " like @Criteria +'%'" & strtmp & vbNewLine
                If Trim(Criteriacollection) <> vbNullString Then strProc = strProc & " and " & Criteriacollection & vbNewLine
                strProc = strProc & "Order by " & colsrch & vbNewLine
            Else
                i = 1
                For Each col In cols1
                    If col.getAttribute("Visible") = "-1" Then
                        If i = 1 Then colsrch = colsrch & " (Case @Searchmode" & vbNewLine
                        ' Suppliers shares this generic branch; only its CITYNAME field is
                        ' redirected to the joined City table.
                        If UCase(Table) = UCase("Suppliers") And UCase(col.getAttribute("FieldName")) = "CITYNAME" Then
                            colsrch = colsrch & "    When " & i & " then cast(City.CityName as varchar(50))" & vbNewLine
                        Else
                            colsrch = colsrch & "    When " & i & " then cast(" & Table & "." & col.getAttribute("FieldName") & " as varchar(50))" & vbNewLine
                        End If
                        i = i + 1
                    End If
                Next
                colsrch = colsrch & " End)"
                strProc = strProc & "Select " & srchcol & vbNewLine
                strProc = strProc & "where " & colsrch & " like @Criteria +'%'" & strtmp & vbNewLine
                If Trim(Criteriacollection) <> vbNullString Then strProc = strProc & " and " & Criteriacollection & vbNewLine
                strProc = strProc & "Order by " & colsrch & vbNewLine
                ' The ProductName tie-breaker is added after the CASE, even when ProductName is
                ' itself the searched column.
                If UCase(Table) = UCase("DVW_ORGPRODUCTS") Then strProc = strProc & "," & Table & ".ProductName "
            End If
            ' End closes the Begin written after "set nocount on", ending the procedure body.
            strProc = strProc & "End"
            col2.Add(strSQL)
            col2.Add(strProc)
            AlterProcedureForAutolist = col2
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
