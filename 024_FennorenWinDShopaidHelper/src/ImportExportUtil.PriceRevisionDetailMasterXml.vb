' Imports price revision detail rows into the database and exports master data to a compressed
' file, with helpers for logging, encoding, compression and XML parsing. PriceRevisionDetailImport
' gives each row its own transaction. It writes new detail records, fills in old rate, cost and
' MRP values from batch or earlier revision data, and reports missing source columns through
' WriteErrorDescription and UpdateErrorDescInSyncErrorLog. WriteMasterXml turns a multi-table
' stored procedure result into XML, encodes two product columns, deflates the text and writes it
' to the configured export folder. CreateFolder reads the exported files back through
' MasterImportStatus, moves them aside and passes the first and last file names on.
Imports System.Text
Imports System.IO
Imports System.Xml
Imports Fennoren.Win.Shopaid
Imports Fennoren.DShopaid
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.Management
Imports NZlib.Streams
Imports DevExpress.XtraEditors


Partial Public Class ImportExportUtil


#Region " Import Pricerevisiondetail "


    ''' <summary>
    ''' Returns True only when every row of dt is processed. The trans argument is replaced by a new
    ''' transaction for each row, so the value passed in is not used. Each committed row stays
    ''' committed if a later row fails. For example, with two rows where the second throws, row one
    ''' is kept, row two is rolled back, and the result is False.
    ''' </summary>
    Private Function PriceRevisionDetailImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, _
                                               ByVal trans As IDbTransaction, _
                                               Optional ByVal TransDateTime As Date = #12:00:00 AM#) As Boolean

        Dim Rows As Integer
        ' Collects the names of source columns missing from dt as a comma-separated list; names
        ' are added only while handling row 0, so each missing column is listed once.
        Dim columns As New System.Text.StringBuilder()
        Dim bret As Boolean
        Dim Table As String = "PriceRevisionDetail"
        bret = False

        Try
            Dim PriceRevisionDetail As Fennoren.DShopaid.Data4Sql.PriceRevisionDetail
            Dim Costprice As Double
            Dim trial As DataSet
            Dim ex As PriceRevisionDetailNotFoundException
            Dim itemcost As Double
            Dim PCode, PricerevisionCode As Long
            Dim sqlselect As String
            Dim params As MyParameterCollection

            For Rows = 0 To dt.Rows.Count - 1
                ' A fresh transaction per row keeps a failure confined to the row being processed;
                ' the Commit at the end of the loop closes it.
                trans = con.BeginTransaction
                Try
                    ' Loading by PriceRevisionCode and ProductCode throws
                    ' PriceRevisionDetailNotFoundException when no record matches, and only that
                    ' Catch branch fills and saves a record. When the record already exists,
                    ' nothing from the row is written and the transaction is just committed.
                    PriceRevisionDetail = New Fennoren.DShopaid.Data4Sql.PriceRevisionDetail("PriceRevisionCode=" & _
                                                                        Val(dt.Rows(Rows)("PriceRevisionCode")) & " And " & _
                                                                         "ProductCode=" & Val(dt.Rows(Rows)("ProductCode")), con, trans, True)
                Catch ex
                    'New record
                    PriceRevisionDetail = New Fennoren.DShopaid.Data4Sql.PriceRevisionDetail(con, trans)

                    ' Each column is copied only when present and not DBNull, so absent or null
                    ' values leave the new object's defaults in place.
                    If dt.Columns.Contains("PriceRevisionCode") Then
                        If Not IsDBNull(dt.Rows(Rows)("PriceRevisionCode")) Then

                            PriceRevisionDetail.PriceRevisionCode = dt.Rows(Rows)("PriceRevisionCode")
                        End If

                    Else
                        If Rows = 0 Then
                            columns.Append("PriceRevisionCode,")
                        End If

                    End If
                    If dt.Columns.Contains("Productcode") Then
                        If Not IsDBNull(dt.Rows(Rows)("Productcode")) Then
                            PriceRevisionDetail.Productcode = dt.Rows(Rows)("Productcode")
                        End If

                    Else
                        If Rows = 0 Then
                            columns.Append("Productcode,")
                        End If

                    End If
                    If dt.Columns.Contains("Rate") Then
                        If Not IsDBNull(dt.Rows(Rows)("Rate")) Then
                            PriceRevisionDetail.Rate = dt.Rows(Rows)("Rate")
                        End If

                    Else
                        If Rows = 0 Then
                            columns.Append("Rate,")
                        End If

                    End If

                    If dt.Columns.Contains("IsActive") Then
                        If Not IsDBNull(dt.Rows(Rows)("IsActive")) Then
                            PriceRevisionDetail.IsActive = dt.Rows(Rows)("IsActive")


                        End If

                    Else
                        If Rows = 0 Then
                            columns.Append("IsActive,")
                        End If

                    End If

                    If dt.Columns.Contains("DiscountType") Then
                        If Not IsDBNull(dt.Rows(Rows)("DiscountType")) Then
                            PriceRevisionDetail.DiscountType = dt.Rows(Rows)("DiscountType")


                        End If

                    Else
                        If Rows = 0 Then
                            columns.Append("DiscountType,")
                        End If

                    End If

                    If dt.Columns.Contains("CreatedBy") Then
                        If Not IsDBNull(dt.Rows(Rows)("CreatedBy")) Then
                            PriceRevisionDetail.CreatedBy = dt.Rows(Rows)("CreatedBy")


                        End If

                    Else
                        If Rows = 0 Then
                            columns.Append("CreatedBy,")
                        End If

                    End If

                    If dt.Columns.Contains("DiscountValue") Then
                        If Not IsDBNull(dt.Rows(Rows)("DiscountValue")) Then
                            PriceRevisionDetail.DiscountValue = dt.Rows(Rows)("DiscountValue")

                        End If

                    Else
                        If Rows = 0 Then
                            columns.Append("DiscountValue,")
                        End If

                    End If

                    If dt.Columns.Contains("CreatedBy") Then
                        If Not IsDBNull(dt.Rows(Rows)("CreatedBy")) Then
                            PriceRevisionDetail.CreatedBy = dt.Rows(Rows)("CreatedBy")

                        End If

                    Else
                        If Rows = 0 Then
                            columns.Append("CreatedBy,")
                        End If

                    End If

                    If dt.Columns.Contains("CreationDate") Then
                        If Not IsDBNull(dt.Rows(Rows)("CreationDate")) Then
                            PriceRevisionDetail.CreationDate = dt.Rows(Rows)("CreationDate")

                        End If

                    Else
                        If Rows = 0 Then
                            columns.Append("CreationDate,")
                        End If

                    End If


                    If dt.Columns.Contains("ModifiedBy") Then
                        If Not IsDBNull(dt.Rows(Rows)("ModifiedBy")) Then
                            PriceRevisionDetail.ModifiedBy = dt.Rows(Rows)("ModifiedBy")

                        End If

                    Else
                        If Rows = 0 Then
                            columns.Append("ModifiedBy,")
                        End If

                    End If

                    If dt.Columns.Contains("ModifiedDate") Then
                        If Not IsDBNull(dt.Rows(Rows)("ModifiedDate")) Then
                            PriceRevisionDetail.ModifiedDate = dt.Rows(Rows)("ModifiedDate")

                        End If

                    Else
                        If Rows = 0 Then
                            columns.Append("ModifiedDate,")
                        End If

                    End If

                    ' The row's MRP value is kept in Costprice and written later as the new MRP;
                    ' it stays 0 when the column is missing or null.
                    Costprice = 0
                    If dt.Columns.Contains("MRP") Then
                        If Not IsDBNull(dt.Rows(Rows)("MRP")) Then
                            Costprice = dt.Rows(Rows)("MRP")
                        End If
                    Else
                        If Rows = 0 Then
                            columns.Append("MRP,")
                        End If
                    End If

                    ' The missing-column report is written only on the first row, and only if that
                    ' row reaches this new-record branch.
                    If Rows = 0 Then
                        WriteErrorDescription(columns, Table, con, trans, TransDateTime)
                    End If
                    PriceRevisionDetail.Update()

                    ' Cost, Productcode and PriceRevisionCode are read straight from the row; they
                    ' identify the saved record for the follow-up updates.
                    itemcost = dt.Rows(Rows)("Cost")
                    PCode = dt.Rows(Rows)("Productcode")
                    PricerevisionCode = dt.Rows(Rows)("PriceRevisionCode")
                    ' Takes the newest batch (highest Batchcode) of the product that has no price
                    ' revision; its sale price, cost and MRP become the old values.
                    sqlselect = "Select SalePrice, Itemcost,MRP from dvw_batches with (nolock) where Productcode=" & PCode & " And isnull(PriceRevisionCode,0)=0  Order by Batchcode desc"

                    trial = Util.GetDataSet4Query(sqlselect, con, trans)
                    If trial.Tables.Count > 0 AndAlso trial.Tables(0).Rows.Count > 0 Then
                        ' OldRate here comes from the batch SalePrice, while the other branch
                        ' takes it from the Rate of an earlier revision detail.
                        Util.Update("PriceRevisionDetail", "ItemCost=" & itemcost & ",OldRate=" & trial.Tables(0).Rows(0)("SalePrice") & ", OldItemCost=" & trial.Tables(0).Rows(0)("ItemCost"), con, trans, _
                                            "ProductCode=" & PCode & " And PriceRevisionCode=" & PricerevisionCode)
                        Util.Update("PriceRevisionDetail", "MRP=" & Costprice & ",OldMRP=" & trial.Tables(0).Rows(0)("MRP"), con, trans, _
                                           "ProductCode=" & PCode & " And PriceRevisionCode=" & PricerevisionCode)

                        params = New MyParameterCollection
                        params.Add(New MyParameter("@PCode", PCode))
                        ' Stock value is recalculated only on this branch, where the old values
                        ' came from an unrevised batch.
                        Util.GetDataSet4SP("dsp_UpdStockValue4Product", params, con, trans)
                    Else

                        ' When every batch already carries a revision, the newest batch's revision
                        ' code is used to find the earlier detail row, which supplies the old
                        ' values.
                        sqlselect = "Select isnull(PriceRevisioncode,0) as Pricerevisioncode from dvw_batches with (nolock) where Productcode=" & PCode & " Order by Batchcode desc"

                        trial = Util.GetDataSet4Query(sqlselect, con, trans)
                        If trial.Tables.Count > 0 AndAlso trial.Tables(0).Rows.Count > 0 Then
                            ' Skipped when the newest batch already belongs to this revision; then
                            ' no OldRate, OldItemCost or OldMRP is written.
                            If trial.Tables(0).Rows(0)("Pricerevisioncode") <> PricerevisionCode Then
                                sqlselect = "Select Rate, Itemcost, MRP from Pricerevisiondetail with (nolock) where Productcode=" & PCode & _
                                                        " And isnull(PriceRevisionCode,0)=" & trial.Tables(0).Rows(0)("Pricerevisioncode") & ""
                                trial = Util.GetDataSet4Query(sqlselect, con, trans)
                                If trial.Tables.Count > 0 AndAlso trial.Tables(0).Rows.Count > 0 Then
                                    Util.Update("PriceRevisionDetail", "ItemCost=" & itemcost & ",OldRate=" & trial.Tables(0).Rows(0)("Rate") & ", OldItemCost=" & trial.Tables(0).Rows(0)("ItemCost"), con, trans, _
                                                        "ProductCode=" & PCode & " And PriceRevisionCode=" & PricerevisionCode)
                                    Util.Update("PriceRevisionDetail", "MRP=" & Costprice & ",OldMRP=" & trial.Tables(0).Rows(0)("MRP"), con, trans, _
                                                       "ProductCode=" & PCode & " And PriceRevisionCode=" & PricerevisionCode)
                                End If
                            End If
                        End If
                    End If
                End Try

                trans.Commit()
                trans = Nothing

            Next
            bret = True
        Catch ex As Exception
            ' Logging is passed no transaction and uses its own connection, so the log entry
            ' survives the rollback that follows.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, Table, Util.FormatErrorMessage(ex), TransDateTime)
            If trans IsNot Nothing Then
                trans.Rollback()
            End If
            XtraMessageBox.Show(Util.FormatErrorMessage(ex), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            bret = False
        End Try
        Return bret

    End Function

#End Region

    ''' <summary>
    ''' Turns the collected column list into text by replacing its final character, the trailing
    ''' comma, with a space; "Rate,MRP," becomes "Rate,MRP ". The builder passed in is changed as
    ''' well, and an empty builder makes Replace throw, which is why callers check its length first.
    ''' </summary>
    Private Function StrBuilderToStr(ByVal columns As StringBuilder) As String
        Try
            Return columns.Replace(",", " ", columns.Length - 1, 1).ToString()
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Writes nothing when no column was missed; otherwise logs the comma-separated names as a
    ''' master error for the given table.
    ''' </summary>
    Private Sub WriteErrorDescription(ByVal missedCols As StringBuilder, ByVal Table As String, ByVal con As IDbConnection, _
                                      ByVal trans As IDbTransaction, _
                                      Optional ByVal TransDateTime As Date = #12:00:00 AM#)
        Dim strCols As String
        If missedCols.Length <> 0 Then
            strCols = StrBuilderToStr(missedCols)
            If Trim(strCols).Length <> 0 Then
                Try
                    UpdateErrorDescInSyncErrorLog(con, trans, ErrorType.Master, Table, strCols, TransDateTime)
                Catch ex As Exception
                    Throw ex
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' The con and trans arguments are not used. The entry is saved on Util.UserCon with no
    ''' transaction, so it does not depend on the caller's transaction. Any failure is swallowed, so
    ''' logging never interrupts the import or its rollback.
    ''' </summary>
    Private Sub UpdateErrorDescInSyncErrorLog(ByVal con As IDbConnection, ByVal trans As IDbTransaction, ByVal ErrType As ErrorType, _
                                              ByVal TransMaster As String, ByVal ErrorDesc As String, _
                                              Optional ByVal TransDateTime As Date = #12:00:00 AM#)
        Try
            Dim SyncLog As New Fennoren.DShopaid.Data4Sql.SyncErrorLog(Util.UserCon, Nothing)
            SyncLog.ErrorType = ErrType
            SyncLog.TransactionMaster = TransMaster
            SyncLog.ErrorDescription = ErrorDesc
            ' The error date is TransDateTime when it differs from the midnight default; otherwise
            ' it is the current time.
            If TransDateTime <> "#12:00:00 AM#" And IsDate(TransDateTime) Then
                SyncLog.ErrDate = TransDateTime
            Else
                SyncLog.ErrDate = DateTime.Now
            End If
            SyncLog.Update()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns True without exporting when no export path is configured, False after showing a
    ''' message if the export throws, and True once the file is written. SrcPath, param, ds,
    ''' FileName, SrcPath1 and crunchedData are class fields that this method overwrites.
    ''' </summary>
    Public Function WriteMasterXml(ByVal con As IDbConnection, ByVal TransDate As Date, Optional ByVal isfiledelete As Short = 0) As Boolean

        SrcPath = Util.GetOptionParameter(3, "MasterExportPath", True, False)

        If SrcPath = "" Then
            Return True
        End If

        ' Adds a trailing backslash so the file name can be appended directly.
        If Right(SrcPath, 1) <> "\" Then
            SrcPath = SrcPath & "\"
        End If

        param = New MyParameterCollection
        param.Add(New MyParameter("@LastUpdatedTime", TransDate))


        Try

            ' The procedure must return at least 25 result sets in this fixed order. A shorter
            ' result makes the renaming below throw, which ends in the message and False.
            ds = Util.GetDataSet4SP("dsp_SyncMasterExport", param, Util.UserCon)

            ds.Tables(0).TableName = "Products"
            ds.Tables(1).TableName = "Manufacturers"
            ds.Tables(2).TableName = "FreeSchemes"
            ds.Tables(3).TableName = "Suppliers"
            ds.Tables(4).TableName = "Tax"
            ds.Tables(5).TableName = "SchemeHeader"
            ds.Tables(6).TableName = "SchemeDetail"
            ds.Tables(7).TableName = "Bank"
            ds.Tables(8).TableName = "CategoryMaster"
            ds.Tables(9).TableName = "Location"
            ds.Tables(10).TableName = "CBank"
            ds.Tables(11).TableName = "ProductOrderAttributeLink"
            ds.Tables(12).TableName = "ProductOrderAttributeMaster"
            ds.Tables(13).TableName = "ProductOrderAttributeValue"
            ds.Tables(14).TableName = "Stores"
            ds.Tables(15).TableName = "[SubCategory]"
            ds.Tables(16).TableName = "SubClass"
            ds.Tables(17).TableName = "Color"
            ds.Tables(18).TableName = "Gender"
            ds.Tables(19).TableName = "Size"
            ds.Tables(20).TableName = "DeliveryTypes"
            ds.Tables(21).TableName = "VehicleType"
            ds.Tables(22).TableName = "Barcodes"
            ds.Tables(23).TableName = "Divisions"
            ds.Tables(24).TableName = "UnitDescription"


            ' By default the file is named after the current date and any earlier file of that
            ' name is deleted. With isfiledelete = 1 it is named after TransDate instead. The name
            ' is "MS", then the day, month and four-digit year, then ".xml".
            If isfiledelete <> 1 Then
                FileName = "MS" & Format(Util.GetDate(), "ddMMyyyy") & ".xml"
                SrcPath1 = SrcPath & FileName
                If File.Exists(SrcPath & FileName) = True Then
                    File.Delete(SrcPath & FileName)
                End If
            Else
                FileName = "MS" & Format(TransDate, "ddMMyyyy") & ".xml"
                SrcPath1 = SrcPath & FileName
            End If


            Try
                ' Replaces the product name and package information with digit codes from
                ' EncryptASCII. Any error here, such as a missing column, is ignored and the
                ' export goes on with the values unchanged.
                For i = 0 To ds.Tables(0).Rows.Count - 1
                    If Not IsDBNull(ds.Tables(0).Rows(i)("Lpname")) Then
                        ds.Tables(0).Rows(i)("Lpname") = EncryptASCII(ds.Tables(0).Rows(i)("Lpname"))
                    End If
                    If Not IsDBNull(ds.Tables(0).Rows(i)("lppackageinformation")) Then
                        ds.Tables(0).Rows(i)("lppackageinformation") = EncryptASCII(ds.Tables(0).Rows(i)("lppackageinformation"))
                    End If

                Next

            Catch ex As Exception

            End Try

            ' GetXml gives the data without a schema, using the table names set above as element
            ' names.
            Dim xmlString As String = ConvertDataSetToXml(ds)

            Dim xml As String = xmlString

            ' The file holds deflated bytes despite its .xml extension, so readers must use
            ' DeCompress before parsing.
            crunchedData = Compress(xmlString)
            File.WriteAllBytes(SrcPath1, crunchedData)
            Dim decompress = Encoding.ASCII.GetString(crunchedData)

            Return True

        Catch ex As Exception
            XtraMessageBox.Show(Util.FormatErrorMessage(ex), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Replaces each character with its character code padded to three digits; "AB" becomes
    ''' "065066". The output has three digits per input character. An empty string skips the loop
    ''' and returns Nothing.
    ''' </summary>
    Function EncryptASCII(ByVal Str As String) As String

        Try

            Dim i As Integer
            Dim str_Result As String

            For i = 1 To Len(Str)
                str_Result = str_Result & Format$(Asc(Mid$(Str, i, 1)), "000")
            Next i

            Return str_Result

        Catch ex As Exception

            XtraMessageBox.Show(Util.FormatErrorMessage(ex), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Return Nothing


        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing on failure; Compress then also returns Nothing and WriteAllBytes fails, so
    ''' WriteMasterXml reports the error.
    ''' </summary>
    Function ConvertDataSetToXml(ByVal DS As DataSet) As String
        Try


            Return DS.GetXml

        Catch ex As Exception

            Return Nothing


        End Try


    End Function

    ' Compress Text
    Function Compress(ByVal strInput As String) As Byte()

        Try
            ' Encodes the text as UTF-8 and deflates it through the NZlib stream into memory.
            ' Close must come before ToArray so the final compressed block is flushed into the
            ' MemoryStream. It returns Nothing on any failure, including Nothing input.
            Dim arrData() As Byte = System.Text.Encoding.UTF8.GetBytes(strInput)
            Dim ms As New MemoryStream

            Dim s As Stream = New DeflaterOutputStream(ms)

            s.Write(arrData, 0, arrData.Length)
            s.Close()

            Return ms.ToArray()

        Catch ex As Exception

            Return Nothing

        End Try

    End Function

    ' DeCompress Text
    Function DeCompress(ByVal bytInput As Byte()) As String

        Dim strRet As String = ""
        Dim nLen As Integer = 0
        Dim bytData(4095) As Byte
        Dim chrData(4096) As Char
        ' A single Decoder is kept across reads so that a UTF-8 character split between two
        ' 4096-byte chunks is still decoded correctly. chrData is large enough because one chunk
        ' never decodes to more characters than its byte count.
        Dim utf8 As Decoder = Encoding.UTF8.GetDecoder()

        ' The stream is created outside the Try, so failures when building it reach the caller,
        ' while read or inflate errors return Nothing.
        Dim s As Stream = New InflaterInputStream(New MemoryStream(bytInput))

        Try
            While (True)
                Dim Size As Integer = s.Read(bytData, 0, bytData.Length)
                If (Size > 0) Then
                    nLen += Size
                    strRet += New String(chrData, 0, utf8.GetChars(bytData, 0, Size, chrData, 0))

                Else
                    Exit While
                End If
            End While
            s.Close()

            Return strRet
        Catch ex As Exception

            Return Nothing


        End Try



    End Function

    ''' <summary>
    ''' Parses XML text into the class field ds10. It returns Nothing for empty input or XML that
    ''' cannot be read.
    ''' </summary>
    Private Function XmlString2DataSet(ByVal strInput As String) As DataSet

        ds10 = Nothing
        'Immediate exit if string input is wrong
        If String.IsNullOrEmpty(strInput) Then
            Return ds10
        End If
        Try
            Using sr As New StringReader(strInput)
                ds10 = New DataSet
                Dim settings As New XmlReaderSettings()
                ' Prohibiting DTDs and clearing the resolver stops the reader from processing
                ' document type definitions or fetching external resources.
                settings.DtdProcessing = DtdProcessing.Prohibit
                settings.XmlResolver = Nothing
                Using xr As XmlReader = XmlReader.Create(sr, settings)
                    ds10.ReadXml(xr)
                End Using

            End Using
        Catch
            ds10 = Nothing
        End Try
        Return ds10
    End Function

    ''' <summary>
    ''' Processes each MS*.xml file in DestPath and then calls the date-based import step. It
    ''' declares no return type and returns Nothing, and any exception is swallowed.
    ''' </summary>
    Public Function CreateFolder()

        Try

            Dim Eimport As New ImportDailyUpdates
            Dim Ecount As New MasterImportStatus

            Dim dri As New System.IO.DirectoryInfo(DestPath)
            Dim fi As System.IO.FileInfo
            Dim files As System.IO.FileInfo()
            files = dri.GetFiles("MS*.xml")

            ' With no files, it shows the configured import path, not DestPath, and stops.
            If files.Length = 0 Then
                Dim Iimport As String
                Iimport = Util.GetOptionParameter(3, "MasterImportPath", False, False)

                XtraMessageBox.Show("No Files To Process In" & vbCrLf & Iimport, msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Exit Function
            End If
            i = 0
            For Each fi In files

                ' The first file's name up to its first dot is kept as FirstName; "MS01012020.xml"
                ' would give "MS01012020".
                If i = 0 Then
                    Dim file As String = fi.ToString
                    Dim splitfile As String() = file.Split(".")
                    file = splitfile(0)
                    FirstName = file
                End If
                ' Each file is read into the database before it is moved, so a file is only moved
                ' after ReadMasterXml returns.
                Dim ret As String = Ecount.ReadMasterXml(Util.UserCon, Util.GetDate, fi.FullName.ToString)

                ' File.Move fails when the target already exists, so a same-named file in the di
                ' folder is deleted first.
                If File.Exists(di.FullName.ToString & "\" & fi.ToString) = True Then

                    File.Delete(di.FullName.ToString & "\" & fi.ToString)
                    File.Move(fi.FullName.ToString, di.FullName.ToString & "\" & fi.ToString)

                Else

                    File.Move(fi.FullName.ToString, di.FullName.ToString & "\" & fi.ToString)

                End If
                i = i + 1


            Next

            ' After the loop, fi holds the last file returned by GetFiles; its name up to the
            ' first dot becomes LastName.
            Dim lname As String = fi.ToString
            Dim splitlname As String() = lname.Split(".")
            lname = splitlname(0)
            LastName = lname

            ' A single file, or first and last names that are equal, imports one date; otherwise
            ' the range from FirstName to LastName is used.
            If FirstName = LastName Then
                Eimport.XmlCurrentDate(FirstName)
            Else
                Eimport.XmlFromDateAndToDate(FirstName, LastName)
            End If

        Catch ex As Exception

        End Try

    End Function

End Class
