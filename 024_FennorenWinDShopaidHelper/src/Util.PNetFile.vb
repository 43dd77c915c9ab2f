' Part of the shared Util class: it writes a bill's sale data to semicolon-separated text files
' and turns product names into digit strings. CreatePNetFile reads the bill header and product
' lines from stored procedures, and may sort the lines by the "Bill" print setting's order
' columns. It writes one header line and then one line per product, keyed by the bill number's
' last three characters, into the folder named by the Pnetpath option. Many fields go through
' Secure with that key. DecryptName stands apart: it shifts a name's character codes by the digits
' of a three-character key.
Option Explicit On

Imports Fennoren
Imports Fennoren.Win.Shopaid
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports System.Text
Imports DevExpress.XtraEditors
Imports Fennoren.Win.Shopaid.ServerConnection
Imports Fennoren.Win.DShopaid.PrintSettings
Imports Fennoren.Win.DShopaid.ReportDesigner
Imports DevExpress.XtraPrinting
Partial Public Class Util



    ''' <summary>
    ''' Returns Nothing on every path, because the result is never assigned, so callers learn
    ''' nothing from it. BillNo needs at least four characters, since its last four name the output
    ''' file. Each exit before the loop leaves no file written. With zero product rows the loop
    ''' never runs, so no file is made, yet the success log is still written.
    ''' </summary>
    Public Shared Function CreatePNetFile(ByVal BillNo As String, ByVal BillDate As Date, ByVal SeriesName As String, Optional ByVal ReCreate As Boolean = False, Optional ByVal TCon As System.Data.IDbConnection = Nothing) As Object
        Dim i As Integer
        Dim FPath As String
        Dim Con As IDbConnection
        Dim streamw As System.IO.StreamWriter
        Dim str As New System.Text.StringBuilder
        Dim sb As StringBuilder
        Dim ds, ds2 As System.Data.DataSet
        Dim colname As String
        Dim EncryptKey As String
        Dim SS() As Char
        Dim FileSno As Short
        Dim FileCharacter As Short
        Dim myp As MyParameterCollection
        Dim LogStr As New System.Text.StringBuilder
        Dim se As Secure
        Dim BillFieldDataset, formatdataset As DataSet
        Dim dv As DataView
        Dim filterstring, headNo As String
        LogStr.Append(" In CreatePNetFile " + vbNewLine)

        ' An explicit connection lets the caller run every query inside its own open connection;
        ' otherwise UserCon is used.
        If TCon Is Nothing Then Con = UserCon Else Con = TCon
        ' Also updates the global Globe.CreatePnetFile, so this call refreshes that flag for other
        ' code as a side effect.
        Globe.CreatePnetFile = Val(GetOptionParameter(2, "createpnetfile", , , Con)) <> 0
        LogStr.Append(" Globe.CreatePnetFile : " & Globe.CreatePnetFile & vbNewLine)
        If Globe.CreatePnetFile = False Then Exit Function
        ' The key is the bill number's last three characters reversed, e.g. "INV0123" gives "321".
        SS = BillNo.Substring(BillNo.Length - 3, 3).ToCharArray
        Array.Reverse(SS)
        EncryptKey = New String(SS)

        myp = New MyParameterCollection
        myp.Add(New MyParameter("@BNumber", BillNo))
        myp.Add(New MyParameter("@BillDate", BillDate))
        LogStr.Append("BillNo-" & BillNo & " / BillDate-" & BillDate & vbNewLine)
        Try
            LogStr.Append("Line 1: Start" & vbNewLine)
            FileSno = 0
            ' Rows(0) is read without a count check, so an empty result raises an error. The Catch
            ' below turns that error into a message box.
            ds = GetDataSet4SP("dsp_PNetSaleInformation", myp, Con)
            If TypeOf ds.Tables(0).Rows(0).Item("CustomerUniversalCode") Is DBNull Then Exit Function
            LogStr.Append("Line 2: CustomerUniversalCode-" & ds.Tables(0).Rows(0).Item("CustomerUniversalCode") & vbNewLine)
            Dim p As String
            Dim PNetPath As New DataSet
            ' If the option row is missing, p stays Nothing, and VB treats Nothing = "" as True,
            ' so the check below catches both the missing and the blank path.
            PNetPath = GetDataSet4Query("Select Parametervalue from Optionparameter where Parameterkey='Pnetpath'", Con)
            If PNetPath.Tables(0).Rows.Count > 0 Then p = PNetPath.Tables(0).Rows(0)(0)

            If p = "" Then
                XtraMessageBox.Show("Check Pnet File Path in Server Setup", MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Function
            End If
            If Not (Directory.Exists(p)) Then
                Directory.CreateDirectory(p)
            End If
            LogStr.Append("Line 3: Current path-" & p & vbNewLine)
            ' These are added to the same collection, so the product procedure receives @BNumber,
            ' @BillDate, @SName and @SysName.
            myp.Add(New MyParameter("@SName", SeriesName))
            myp.Add(New MyParameter("@SysName", System.Environment.MachineName))
            ds2 = GetDataSet4SP("dsp_PNetProductSaleInfo", myp, Con)
            LogStr.Append("Line 4: SystemName-" & System.Environment.MachineName & vbNewLine)
            dv = New DataView(ds2.Tables(0))
            filterstring = ""
            ' The base sort always applies. Up to three print-setting columns and FreeTag are
            ' appended only when a format name is found.
            filterstring = "TransOrder, AdjustedDCDate, AdjustedDCNumber"
            ' A fresh collection, because dsp_FindSettingName takes only these three parameters.
            myp = New MyParameterCollection
            myp.Add(New MyParameter("@SName", SeriesName))
            myp.Add(New MyParameter("@SysName", System.Environment.MachineName))
            myp.Add(New MyParameter("@Docid", 1))
            formatdataset = New DataSet
            formatdataset = GetDataSet4SP("dsp_FindSettingName", myp, Con)
            LogStr.Append("Line 5: Docid-1" & vbNewLine)
            If formatdataset.Tables.Count > 0 Then
                If formatdataset.Tables(0).Rows.Count > 0 Then
                    If formatdataset.Tables(0).Rows(0)("FormatName") <> "" Then
                        BillFieldDataset = New DataSet
                        ' Single quotes in the format name are doubled so the name stays inside
                        ' the SQL string literal.
                        BillFieldDataset = GetDataSet4Query("Select * from printsettings where modulename='Bill' and settingname='" & formatdataset.Tables(0).Rows(0)("FormatName").ToString().Replace("'", "''") & "'", Con)
                        ' The order columns chain: OrderBy2 is read only if OrderBy mapped to a
                        ' column, and OrderBy3 only if OrderBy2 did.
                        headNo = GetOrderColumn4Pnet(Val(BillFieldDataset.Tables(0).Rows(0)("OrderBy")))
                        If headNo <> "" Then
                            If filterstring <> "" Then filterstring = filterstring & ", "
                            filterstring = filterstring & headNo
                            headNo = GetOrderColumn4Pnet(Val(BillFieldDataset.Tables(0).Rows(0)("OrderBy2")))
                            If headNo <> "" Then
                                filterstring = filterstring & ", " & headNo
                                headNo = GetOrderColumn4Pnet(Val(BillFieldDataset.Tables(0).Rows(0)("OrderBy3")))
                                If headNo <> "" Then filterstring = filterstring & ", " & headNo
                            End If
                        End If
                        ' FreeTag is always the last sort key, e.g. "TransOrder, AdjustedDCDate,
                        ' AdjustedDCNumber, FreeTag" when no order column maps.
                        filterstring = filterstring & ", " & "FreeTag"
                        If filterstring <> "" Then dv.Sort = filterstring
                    End If
                End If
            End If
            ds2 = New DataSet

            ' ToTable copies the rows in the view's sort order, so index i in the loop below
            ' follows that order. Without a format name, the view's rows stay in the procedure's
            ' order.
            ds2.Tables.Add(dv.ToTable)
            For i = 0 To ds2.Tables(0).Columns.Count - 1
                Console.WriteLine(ds2.Tables(0).Columns(i).ColumnName)
            Next i
            LogStr.Append("Line 6: UniversalShopCode:" & Trim(GetOptionParameter(1, "UniversalShopCode", , , Con)) & vbNewLine)

            ' Each header field is padded to a minimum width, with a negative width meaning
            ' left-aligned. Longer values are not truncated, so only the semicolons reliably
            ' delimit fields.
            str.AppendFormat("{0,-5};", GetOptionParameter(1, "UniversalShopCode"))
            str.AppendFormat("{0,-5};", ds.Tables(0).Rows(0).Item("CustomerUniversalCode"))
            str.AppendFormat("{0,-25};", ds.Tables(0).Rows(0).Item("BNumber"))
            ' A null date is written as the fixed text "00-00-0000" so the field keeps its ten
            ' characters.
            If Not IsDBNull(ds.Tables(0).Rows(0).Item("BillDate")) Then
                str.AppendFormat("{0,-10};", CDate(ds.Tables(0).Rows(0).Item("BillDate")).ToString("dd-MM-yyyy"))
            Else
                str.AppendFormat("{0,-10};", "00-00-0000")
            End If
            If Not IsDBNull(ds.Tables(0).Rows(0).Item("dueDate")) Then
                str.AppendFormat("{0,-10};", CDate(ds.Tables(0).Rows(0).Item("dueDate")).ToString("dd-MM-yyyy"))
            Else
                str.AppendFormat("{0,-10};", "00-00-0000")
            End If

            ' VB's "Fixed" format prints at least one integer digit and exactly two decimals, e.g.
            ' 1234.5 becomes "1234.50", right-aligned in 11 characters.
            str.AppendFormat("{0,11};", Format(ds.Tables(0).Rows(0).Item("Billamount"), "Fixed"))
            str.AppendFormat("{0,11};", Format(ds.Tables(0).Rows(0).Item("GrossAmount"), "Fixed"))
            str.AppendFormat("{0,11};", Format(ds.Tables(0).Rows(0).Item("TaxAmount"), "Fixed"))
            str.AppendFormat("{0,11};", Format(ds.Tables(0).Rows(0).Item("OtherCredit"), "Fixed"))
            str.AppendFormat("{0,11};", Format(ds.Tables(0).Rows(0).Item("OtherDebit"), "Fixed"))
            str.AppendFormat("{0,6};", Format(ds.Tables(0).Rows(0).Item("Discountpercentage"), "Fixed"))
            str.AppendFormat("{0,11};", Format(ds.Tables(0).Rows(0).Item("DiscountAmount"), "Fixed"))
            str.AppendFormat("{0,8};", ds.Tables(0).Rows(0).Item("Totalitems"))
            str.AppendFormat("{0,8};", ds.Tables(0).Rows(0).Item("Totalquantity"))
            str.AppendFormat("{0,8};", ds.Tables(0).Rows(0).Item("TotalFreeQty"))
            str.AppendFormat("{0,8};", ds.Tables(0).Rows(0).Item("ROD"))
            str.AppendFormat("{0,1};", 2)
            str.AppendFormat("{0,1};", 2)
            str.AppendFormat("{0,25};", "")
            str.AppendFormat("{0,100};", "")
            LogStr.Append("Line 7: No of Products:" & ds2.Tables(0).Rows.Count & vbNewLine)
            For i = 0 To ds2.Tables(0).Rows.Count - 1
                ' PType comes from the bill header, not the product row, so one mode applies to
                ' all lines. Zero means files of at most 90 product lines each, and any other
                ' value means a single file.
                If Val(ds.Tables(0).Rows(0).Item("PType")) = 0 Then
                    ' At i = 0, 90, 180, … a new file is opened, and each file repeats the same
                    ' header line.
                    If i Mod 90 = 0 Then

                        If FileSno = 0 Then
                            ' With shop code "AB12" and bill "S01234", the first file is
                            ' "AB121D1.234" and later ones "AB121D1.23A", "AB121D1.23B", and so
                            ' on. FileCharacter starts at 65, the code for "A", and is used before
                            ' it is incremented.
                            FPath = String.Format("{0}\{1}{2}{3}.{4}", p, Trim(GetOptionParameter(1, "UniversalShopCode", , , Con)), "1D", BillNo.Substring(BillNo.Length - 4, 1), BillNo.Substring(BillNo.Length - 3, 3))
                            FileCharacter = 65
                        Else
                            FPath = String.Format("{0}\{1}{2}{3}.{4}", p, Trim(GetOptionParameter(1, "UniversalShopCode", , , Con)), "1D", BillNo.Substring(BillNo.Length - 4, 1), BillNo.Substring(BillNo.Length - 3, 2) & Chr(FileCharacter))
                            FileCharacter += 1
                        End If

                        ' The previous part is closed before the next is opened, so each file is
                        ' flushed once its 90 lines are written.
                        If streamw IsNot Nothing Then streamw.Close()
                        streamw = New StreamWriter(FPath)
                        Console.WriteLine(str)
                        streamw.WriteLine(str)
                        FileSno = FileSno + 1
                    End If
                ElseIf i = 0 Then
                    ' Same name as the first part file in the split mode, but it is opened only
                    ' once, so every line goes into it.
                    FPath = String.Format("{0}\{1}{2}{3}.{4}", p, Trim(GetOptionParameter(1, "UniversalShopCode", , , Con)), "1D", BillNo.Substring(BillNo.Length - 4, 1), BillNo.Substring(BillNo.Length - 3, 3))
                    streamw = New StreamWriter(FPath)
                    Console.WriteLine(str)
                    streamw.WriteLine(str)
                End If

                sb = New StringBuilder
                ' The serial number continues across part files, so the second file's first line
                ' is numbered 91.
                sb.AppendFormat("{0,8};", i + 1)
                sb.AppendFormat("{0,-25};", ds2.Tables(0).Rows(i).Item("AlternateProductCode"))

                ' Option value 0 sends UniversalProductCode and anything else sends ProductCode.
                ' Either is zero-padded to six digits before encoding with the bill key.
                If Val(GetOptionParameter(1, "PharmaNet File Transfer Based On", True, , Con)) = 0 Then
                    If Not IsDBNull(ds2.Tables(0).Rows(i).Item("UniversalProductCode")) Then
                        sb.AppendFormat("{0,-10};", Format(Secure.PNETEcryptCode(Format(ds2.Tables(0).Rows(i).Item("UniversalProductCode"), "000000"), EncryptKey), "000000"))
                    Else
                        sb.AppendFormat("{0,-10};", "")
                    End If
                Else
                    If Not IsDBNull(ds2.Tables(0).Rows(i).Item("ProductCode")) Then
                        sb.AppendFormat("{0,-10};", Format(Secure.PNETEcryptCode(Format(ds2.Tables(0).Rows(i).Item("ProductCode"), "000000"), EncryptKey), "000000"))
                    Else
                        sb.AppendFormat("{0,-10};", "")
                    End If
                End If
                LogStr.Append("Line 7." & i & ": ProductName:" & ds2.Tables(0).Rows(i).Item("ProductName") & vbNewLine)

                ' The name is padded or kept to at least 40 characters before encoding, and the
                ' result fills a 120-character field.
                sb.AppendFormat("{0,-120};", Secure.PNETEcryptName(String.Format("{0,-40}", ds2.Tables(0).Rows(i).Item("ProductName")), EncryptKey))
                sb.AppendFormat("{0,-25};", ds2.Tables(0).Rows(i).Item("Batchdescription"))
                sb.AppendFormat("{0,1};", ds2.Tables(0).Rows(i).Item("OfferType"))
                sb.AppendFormat("{0,8};", ds2.Tables(0).Rows(i).Item("Quantity"))
                sb.AppendFormat("{0,11};", Format(ds2.Tables(0).Rows(i).Item("NetAmount"), "Fixed"))
                sb.AppendFormat("{0,11};", Format(ds2.Tables(0).Rows(i).Item("Taxamount"), "Fixed"))
                If Not IsDBNull(ds2.Tables(0).Rows(i).Item("ExpiryDate")) Then
                    sb.AppendFormat("{0,-10};", CDate(ds2.Tables(0).Rows(i).Item("Expirydate")).ToString("dd-MM-yyyy"))
                Else
                    sb.AppendFormat("{0,-10};", "          ")
                End If
                ' Sale unit, rate, the "0" flag and the four tax columns are written here and
                ' again below, giving the same values twice in a row.
                sb.AppendFormat("{0,8};", ds2.Tables(0).Rows(i).Item("Saleunit"))
                ' No semicolon follows the rate, so the rate and the following "0" end up in one
                ' semicolon-terminated field.
                sb.AppendFormat("{0,11}", Format(ds2.Tables(0).Rows(i).Item("Rate"), "Fixed"))
                sb.AppendFormat("{0,1};", "0")
                sb.AppendFormat("{0,11};", Format(ds2.Tables(0).Rows(i).Item("Sales_CST"), "Fixed"))
                sb.AppendFormat("{0,11};", Format(ds2.Tables(0).Rows(i).Item("Sales_LST"), "Fixed"))
                sb.AppendFormat("{0,11};", Format(ds2.Tables(0).Rows(i).Item("Sales_SC"), "Fixed"))
                sb.AppendFormat("{0,11};", Format(ds2.Tables(0).Rows(i).Item("SalesTaxOnMRP"), "Fixed"))
                sb.AppendFormat("{0,8};", ds2.Tables(0).Rows(i).Item("saleunit"))
                sb.AppendFormat("{0,11}", Format(ds2.Tables(0).Rows(i).Item("Rate"), "Fixed"))
                sb.AppendFormat("{0,1};", "0")
                sb.AppendFormat("{0,11};", Format(ds2.Tables(0).Rows(i).Item("Sales_CST"), "Fixed"))
                sb.AppendFormat("{0,11};", Format(ds2.Tables(0).Rows(i).Item("Sales_LST"), "Fixed"))
                sb.AppendFormat("{0,11};", Format(ds2.Tables(0).Rows(i).Item("Sales_SC"), "Fixed"))
                sb.AppendFormat("{0,11};", Format(ds2.Tables(0).Rows(i).Item("SalesTaxOnMRP"), "Fixed"))
                sb.AppendFormat("{0,11};", Format(ds2.Tables(0).Rows(i).Item("MRP"), "Fixed"))
                sb.AppendFormat("{0,11};", Format(ds2.Tables(0).Rows(i).Item("GrossAmount"), "Fixed"))
                sb.AppendFormat("{0,11};", Format(ds2.Tables(0).Rows(i).Item("CST"), "Fixed"))
                sb.AppendFormat("{0,11};", Format(ds2.Tables(0).Rows(i).Item("TaxonMRP"), "Fixed"))
                sb.AppendFormat("{0,8};", ds2.Tables(0).Rows(i).Item("Freequantity"))
                sb.AppendFormat("{0,1};", "2")
                sb.AppendFormat("{0,5};", Format(ds2.Tables(0).Rows(i).Item("DiscountPercentage"), "Fixed"))
                ' Unlike the other amounts, DiscountAmount goes through Val before formatting.
                sb.AppendFormat("{0,11};", Format(Val(ds2.Tables(0).Rows(i).Item("Discountamount")), "Fixed"))
                sb.AppendFormat("{0,11};", Format(ds2.Tables(0).Rows(i).Item("Surchargebeforetax"), "Fixed"))
                sb.AppendFormat("{0,11};", Format(ds2.Tables(0).Rows(i).Item("Surchargeaftertax"), "Fixed"))
                sb.AppendFormat("{0,11};", Format(ds2.Tables(0).Rows(i).Item("ExciseDuty"), "Fixed"))
                sb.AppendFormat("{0,11};", Format(ds2.Tables(0).Rows(i).Item("Itemcost"), "Fixed"))
                sb.AppendFormat("{0,11};", Format(ds2.Tables(0).Rows(i).Item("RetailerPrice"), "Fixed"))
                sb.AppendFormat("{0,11};", Format(ds2.Tables(0).Rows(i).Item("Cashdiscount"), "Fixed"))
                If Not IsDBNull(ds2.Tables(0).Rows(i).Item("ManufacturingDate")) Then
                    sb.AppendFormat("{0,-10};", CDate(ds2.Tables(0).Rows(i).Item("ManufacturingDate")).ToString("dd-MM-yyyy"))
                Else
                    sb.AppendFormat("{0,-10};", "          ")
                End If
                sb.AppendFormat("{0,10};", ds2.Tables(0).Rows(i).Item("UnitDescription"))
                sb.AppendFormat("{0,10};", ds2.Tables(0).Rows(i).Item("BulkDescription"))
                sb.AppendFormat("{0,10};", ds2.Tables(0).Rows(i).Item("FreeProductCode"))
                sb.AppendFormat("{0,11};", Format(ds2.Tables(0).Rows(i).Item("MarginPercentage"), "Fixed"))

                sb.AppendFormat("{0,11};", Format(ds2.Tables(0).Rows(i).Item("ConversionFactor"), "Fixed"))
                ' A line is written only after all its fields are built, and streamw is always
                ' open by now because i = 0 opens a file in both modes.
                streamw.WriteLine(sb)

                Console.WriteLine(sb)
            Next i
            ' The log is saved only on the success path. The Catch below shows the error but does
            ' not write LogStr.
            LogStr.Append("Line 8:File Created Successfully")
            CreateLogforPNetFile(LogStr)
            If ReCreate = True Then
                XtraMessageBox.Show("File Created Successfully", MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            XtraMessageBox.Show(FormatErrorMessage(ex), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        ' Runs after both success and a caught error, so the last open part file is closed either
        ' way.
        If streamw IsNot Nothing Then streamw.Close()
    End Function
    Public Shared Function CreatePNetFile4Orders(ByVal BillNo As String, ByVal BillDate As Date, ByVal SeriesName As String, Optional ByVal ReCreate As Boolean = False, Optional ByVal TCon As System.Data.IDbConnection = Nothing) As Object
        Try

        Catch ex As Exception
            XtraMessageBox.Show(FormatErrorMessage(ex), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Function


    ''' <summary>
    ''' Works on the first 40 characters, padding shorter names with spaces. It converts each
    ''' character to a three-digit code, regroups the codes into 60 two-digit pairs, and adds to
    ''' each pair the digit value of Grn's characters in turn. For example, name "A" with Grn "321"
    ''' gives "065032…", and the first pairs 06, 50, 32, 03 become "09", "52", "33", "06". A sum of
    ''' 100 or more prints as three digits, so the output length can vary.
    ''' </summary>
    Public Shared Function DecryptName(ByVal ProductName As String, ByVal Grn As String) As String
        Dim sDecrypt4Num As String
        Dim sDecryptName As String
        Dim Decrypt4Name As String
        Dim i As Integer
        Try
            For i = 0 To 39
                If (i > ProductName.Length - 1) Then
                    ' Positions past the end of the name are filled with 32, the space code, so
                    ' the digit string is always 120 characters long.
                    sDecrypt4Num = String.Format("{0}{1:000}", sDecrypt4Num, 32)
                    Continue For
                End If
                sDecrypt4Num = String.Format("{0}{1:000}", sDecrypt4Num, Asc((ProductName.Chars(i))))
            Next
            Console.WriteLine(sDecrypt4Num)
            For i = 0 To ((sDecrypt4Num.Length / 2) - 1)
                ' Formatting a Char with "00" yields the character itself, so CInt needs Grn to
                ' hold digits. Grn also needs at least three characters because of i Mod 3.
                ' Otherwise the Catch shows an error and Nothing is returned.
                sDecryptName = String.Format("{0}{1:00}", sDecryptName, CInt(sDecrypt4Num.Substring(i * 2, 2)) + CInt(String.Format("{0:00}", Grn.Chars(i Mod 3))))
            Next
            Decrypt4Name = sDecryptName
        Catch ex As Exception
            XtraMessageBox.Show(FormatErrorMessage(ex), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        Return Decrypt4Name
    End Function


End Class
