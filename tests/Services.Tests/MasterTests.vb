Imports Fennoren.Win.DShopaid.Helper
Imports Util = Fennoren.Win.DShopaid.Helper.Util

' Masters sent from the central office: the export writes the masters changed since a time
' to a deflated MSddMMyyyy.xml (ImportExportUtil.WriteMasterXml, dsp_SyncMasterExport) and the
' shop's import reads such a file back into its masters (MasterImportStatus.ReadMasterXml).
<Collection("Shop")>
Public Class MasterTests
    ''' <summary>
    ''' xUnit builds a new instance of the class for every test, so Shop.Start runs before each
    ''' test. The Collection attribute puts these tests in the "Shop" collection, and xUnit does not
    ''' run tests of one collection in parallel.
    ''' </summary>
    Public Sub New()
        Shop.Start()
    End Sub

    <Fact>
    Public Sub ExportedMastersAreReadBack()
        ' The manufacturer code is the new code with an "M" in front. The test's Tax and
        ' Manufacturers rows therefore share one number, and the cleanup can find both.
        Dim code = ShopDb.NewCode(), mfr = "M" & code
        ' Adding code Mod 500000 minutes (at most about 347 days) keeps since inside 2029 while
        ' giving each run its own time. For code 1234567 the remainder is 234567 minutes, which is
        ' 162 days and 21:27. So since is 12 June 2029 21:27, and the file becomes MS12062029.xml.
        Dim since = New Date(2029, 1, 1).AddMinutes(code Mod 500000)
        ' Each run gets a folder of its own, named by the code, so exports of other runs land
        ' elsewhere. The folder is removed with its contents in Finally.
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "masters" & code)
        IO.Directory.CreateDirectory(dir)
        ' This time is taken two seconds early, so that SyncErrorLog rows stamped just before this
        ' moment still fall inside the cleanup's ErrDate window.
        Dim started = Now.AddSeconds(-2)
        ' The option MasterExportPath is set to the temporary folder, which is where the asserts
        ' below look for the file. The options object sits in the Using, so it is disposed
        ' together with the connection at the end of the test.
        Using con = ShopDb.Open(), opts = New Shop.Options(con).Set(3, "MasterExportPath", dir)
            Try
                ' CreationDate and ModifiedDate are both since, so the tax counts as changed at
                ' the export's start time. Localsalestax 12 and Mrpinclusive 1 are the values
                ' checked after the import.
                ShopDb.Run(con, "INSERT INTO Tax (Taxcode, Description, Centralsalestax, Localsalestax, Surcharge, Taxonmrp, InActive, Mrpinclusive, Taxmode, TaxApplicable, CESS, FAValueAt, SurchargeOnTCS, ServiceTax, EffectiveTaxPercentage, CreationDate, ModifiedDate, CreatedbyUser, ModifiedbyUser, OldCode, CommodityCode) " &
                           "VALUES (@p0, 'GST 12', 0, 12, 0, 0, 0, 1, 0, 1, 0, 0, 0, 0, 0, @p1, @p1, 'ho', 'ho', 'T12', 'C1')", code, since)
                ' The accented name checks that non-ASCII text comes through the compressed file
                ' unchanged; it is asserted after the import.
                ShopDb.Run(con, "INSERT INTO Manufacturers (Manufacturercode, Manufacturername, Abbreviation, Address1, Address2, Address3, Pincode, Citycode, State, Email, Contactperson1, Contactperson2, isActive, CreationDate, ModifiedDate) " &
                           "VALUES (@p0, 'Laboratoires Sérvier', 'ACM', 'Plot 4', 'Road 2', 'Area 9', '600001', 3, 'TN', 'acme@x.test', 'Ravi', 'Anu', 1, @p1, @p1)", mfr, since)
                ' WriteMasterXml must report True before any check on the file runs.
                Assert.True(New ImportExportUtil().WriteMasterXml(con, since, 1))
                ' The expected name is built from the day of since only, not its time.
                Dim file = IO.Path.Combine(dir, "MS" & since.ToString("ddMMyyyy") & ".xml")
                Assert.True(IO.File.Exists(file), file)
                ' A plain XML file would start with "<". A different first byte shows the written
                ' file is the deflated form, not raw XML.
                Assert.NotEqual(CByte(AscW("<"c)), IO.File.ReadAllBytes(file)(0))

                ' The originals are deleted first, so the checks below pass only if the import
                ' recreates the rows from the file.
                ShopDb.Run(con, "DELETE FROM Tax WHERE Taxcode = @p0", code)
                ShopDb.Run(con, "DELETE FROM Manufacturers WHERE Manufacturercode = @p0", mfr)
                ' ReadMasterXml returns text naming the masters it took in. The two Contains
                ' checks need both table names in it.
                Dim told = New ImportExportUtil.MasterImportStatus().ReadMasterXml(con, since, file)
                Assert.Contains("Manufacturers", told)
                Assert.Contains("Tax", told)
                ' The tax is loaded back through a where clause on the numeric Taxcode, written
                ' without quotes.
                Dim tax As New Fennoren.DShopaid.Data4Sql.Tax("Taxcode = " & code, con)
                Assert.Equal("GST 12", tax.Description)
                Assert.Equal(12.0, tax.Localsalestax)
                Assert.True(tax.Mrpinclusive)
                Dim m As New Fennoren.DShopaid.Data4Sql.Manufacturer("Manufacturercode = '" & mfr & "'", con)
                Assert.Equal("Laboratoires Sérvier", m.Manufacturername)
                Assert.Equal("ACM", m.Abbreviation)
                Assert.Equal("Plot 4", m.Address1)
                Assert.Equal("600001", m.Pincode)
                ' Each manufacturer is also a division, with its month's statistics row.
                Assert.Equal("Laboratoires Sérvier", CStr(ShopDb.Scalar(con, "SELECT DivisionName FROM Divisions WHERE DivisionCode = @p0", mfr)))
                ' The statistics row is dated to the first day of since's month. For 12 June 2029
                ' 21:27 that is 1 June 2029 at midnight.
                Assert.Equal(New Date(since.Year, since.Month, 1), CDate(ShopDb.Scalar(con, "SELECT MonthOfStatistics FROM DivisionTrans WHERE DivisionCode = @p0", mfr)))
            Finally
                ' Cleanup runs even when an assert fails. The Divisions and DivisionTrans rows it
                ' removes are the ones the import created for the manufacturer.
                ShopDb.Run(con, "DELETE FROM Tax WHERE Taxcode = @p0", code)
                ShopDb.Run(con, "DELETE FROM Manufacturers WHERE Manufacturercode = @p0", mfr)
                ShopDb.Run(con, "DELETE FROM Divisions WHERE DivisionCode = @p0", mfr)
                ShopDb.Run(con, "DELETE FROM DivisionTrans WHERE DivisionCode = @p0", mfr)
                ' Only error log rows for these three masters, written from started on, are
                ' removed; older entries stay.
                ShopDb.Run(con, "DELETE FROM SyncErrorLog WHERE TransactionMaster IN ('Manufacture', 'Division', 'Tax') AND ErrDate >= @p0", started)
                ' The delete is recursive, so the exported file goes with the folder.
                IO.Directory.Delete(dir, True)
            End Try
        End Using
    End Sub

    ' Read back from an exported file: an active tax stays active, a tax with empty cells (no
    ' applicability, CESS or effective percentage) is still taken in, and a vehicle type keeps
    ' its text abbreviation.
    <Fact>
    Public Sub ExportedTaxFlagsEmptyCellsAndAbbreviationsAreReadBack()
        ' This test repeats the first test's setup, but uses 2030 as the year for since. Its
        ' export time and file name therefore differ from the other tests'.
        Dim code = ShopDb.NewCode()
        Dim since = New Date(2030, 1, 1).AddMinutes(code Mod 500000)
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "masters" & code)
        IO.Directory.CreateDirectory(dir)
        Dim started = Now.AddSeconds(-2)
        ' The Dialogs object is checked empty after the import, so any message the import shows
        ' fails the test.
        Using con = ShopDb.Open(), opts = New Shop.Options(con).Set(3, "MasterExportPath", dir), dlg As New Dialogs()
            Try
                ' Two taxes are inserted. Tax code is active with its cells filled. Tax code + 1
                ' is inactive, with TaxApplicable, CESS and EffectiveTaxPercentage left NULL,
                ' which is the empty-cell case read back below.
                ShopDb.Run(con, "INSERT INTO Tax (Taxcode, Description, Localsalestax, InActive, Mrpinclusive, Taxmode, TaxApplicable, CESS, EffectiveTaxPercentage, CreationDate, ModifiedDate, CreatedbyUser, ModifiedbyUser, OldCode, CommodityCode) " &
                           "VALUES (@p0, 'GST 5', 5, 0, 1, 0, 1, 0, 5, @p2, @p2, 'ho', 'ho', 'T5', 'C5'), (@p1, 'Old VAT', 4, 1, 0, 0, NULL, NULL, NULL, @p2, @p2, 'ho', 'ho', 'V4', 'C4')", code, code + 1, since)
                ' The abbreviation "VN" is text, and it is read back to see that it is kept as
                ' written.
                ShopDb.Run(con, "INSERT INTO VehicleType (VehicleTypeCode, VehicleTypeName, Abbreviation, CreationDate, ModifiedDate, CreatedbyUser, ModifiedbyUser, IsActive) " &
                           "VALUES (@p0, 'Van', 'VN', @p1, @p1, 'ho', 'ho', 1)", code, since)
                Assert.True(New ImportExportUtil().WriteMasterXml(con, since, 1))
                ' All three rows are removed, so only the import can bring them back.
                ShopDb.Run(con, "DELETE FROM Tax WHERE Taxcode IN (@p0, @p1)", code, code + 1)
                ShopDb.Run(con, "DELETE FROM VehicleType WHERE VehicleTypeCode = @p0", code)

                Dim told = New ImportExportUtil.MasterImportStatus().ReadMasterXml(con, since, IO.Path.Combine(dir, "MS" & since.ToString("ddMMyyyy") & ".xml"))
                Assert.Empty(dlg.Seen)
                Assert.Contains("Tax", told)
                ' The active tax must come back with InActive False, and the old one with InActive
                ' True and its 4, so the flag is carried both ways.
                Assert.False(New Fennoren.DShopaid.Data4Sql.Tax("Taxcode = " & code, con).InActive)
                Dim old As New Fennoren.DShopaid.Data4Sql.Tax("Taxcode = " & (code + 1), con)
                Assert.True(old.InActive)
                Assert.Equal(4.0, old.Localsalestax)
                Assert.Equal("VN", CStr(ShopDb.Scalar(con, "SELECT Abbreviation FROM VehicleType WHERE VehicleTypeCode = @p0", code)))
            Finally
                ShopDb.Run(con, "DELETE FROM Tax WHERE Taxcode IN (@p0, @p1)", code, code + 1)
                ShopDb.Run(con, "DELETE FROM VehicleType WHERE VehicleTypeCode = @p0", code)
                ShopDb.Run(con, "DELETE FROM SyncErrorLog WHERE TransactionMaster IN ('Tax', 'VehicleType') AND ErrDate >= @p0", started)
                IO.Directory.Delete(dir, True)
            End Try
        End Using
    End Sub

    ' A location read back from an exported file is taken in although its creation date is empty.
    <Fact>
    Public Sub ExportedLocationWithoutCreationDateIsReadBack()
        Dim code = ShopDb.NewCode()
        ' The year 2031 keeps this test's since apart from the other tests'.
        Dim since = New Date(2031, 1, 1).AddMinutes(code Mod 500000)
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "masters" & code)
        IO.Directory.CreateDirectory(dir)
        Dim started = Now.AddSeconds(-2)
        Using con = ShopDb.Open(), opts = New Shop.Options(con).Set(3, "MasterExportPath", dir), dlg As New Dialogs()
            Try
                ' Shelf B has a NULL CreationDate while Shelf A has both dates. Only Shelf B, the
                ' empty-date row, is read back.
                ShopDb.Run(con, "INSERT INTO Location (Locationid, Description, CreationDate, ModifiedDate, isActive) " &
                           "VALUES (@p0, 'Shelf A', @p2, @p2, 1), (@p1, 'Shelf B', NULL, @p2, 1)", code, code + 1, since)
                Assert.True(New ImportExportUtil().WriteMasterXml(con, since, 1))
                ' Both locations are deleted before the import, so Shelf B can afterwards come
                ' only from the file.
                ShopDb.Run(con, "DELETE FROM Location WHERE Locationid IN (@p0, @p1)", code, code + 1)

                Dim told = New ImportExportUtil.MasterImportStatus().ReadMasterXml(con, since, IO.Path.Combine(dir, "MS" & since.ToString("ddMMyyyy") & ".xml"))
                Assert.Empty(dlg.Seen)
                Assert.Contains("Location", told)
                Assert.Equal("Shelf B", CStr(ShopDb.Scalar(con, "SELECT Description FROM Location WHERE Locationid = @p0", code + 1)))
            Finally
                ShopDb.Run(con, "DELETE FROM Location WHERE Locationid IN (@p0, @p1)", code, code + 1)
                ShopDb.Run(con, "DELETE FROM SyncErrorLog WHERE TransactionMaster = 'Location' AND ErrDate >= @p0", started)
                IO.Directory.Delete(dir, True)
            End Try
        End Using
    End Sub

    ' A product read back from an exported file as a new product keeps its treatment codes.
    <Fact>
    Public Sub ExportedNewProductKeepsItsTreatmentCodes()
        Dim code = ShopDb.NewCode()
        Dim since = New Date(2032, 1, 1).AddMinutes(code Mod 500000)
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "masters" & code)
        IO.Directory.CreateDirectory(dir)
        Dim started = Now.AddSeconds(-2)
        Using con = ShopDb.Open(), opts = New Shop.Options(con).Set(3, "MasterExportPath", dir), dlg As New Dialogs()
            Try
                ' TreatmentCodes holds two codes joined by a comma, and the read-back compares the
                ' whole string.
                ShopDb.Run(con, "INSERT INTO Products (ProductCode, ProductName, TreatmentCodes, isActive, CreationDate, ModifiedDate) VALUES (@p0, 'Insulin pen', 'T4,T9', 1, @p1, @p1)", code, since)
                Assert.True(New ImportExportUtil().WriteMasterXml(con, since, 1))
                ' Deleting the product first makes the import meet it as a new product, which is
                ' the case under test.
                ShopDb.Run(con, "DELETE FROM Products WHERE ProductCode = @p0", code)

                Dim told = New ImportExportUtil.MasterImportStatus().ReadMasterXml(con, since, IO.Path.Combine(dir, "MS" & since.ToString("ddMMyyyy") & ".xml"))
                Assert.Empty(dlg.Seen)
                Assert.Contains("Products", told)
                Assert.Equal("T4,T9", CStr(ShopDb.Scalar(con, "SELECT TreatmentCodes FROM Products WHERE ProductCode = @p0", code)))
            Finally
                ' Besides the product row, the cleanup clears any Batches and ProductTrans rows
                ' with the code that the import may have added.
                For Each t In {"Products", "Batches", "ProductTrans"}
                    ShopDb.Run(con, "DELETE FROM " & t & " WHERE ProductCode = @p0", code)
                Next
                ' This cleanup removes every error log row from started on, not just one master's.
                ShopDb.Run(con, "DELETE FROM SyncErrorLog WHERE ErrDate >= @p0", started)
                IO.Directory.Delete(dir, True)
            End Try
        End Using
    End Sub

    ' A scheme and an order attribute read back from an exported file are taken in although
    ' some of their cells are empty (a detail line's value off, the attribute's creation date).
    <Fact>
    Public Sub ExportedSchemeAndAttributeWithEmptyCellsAreReadBack()
        Dim code = ShopDb.NewCode()
        Dim since = New Date(2033, 1, 1).AddMinutes(code Mod 500000)
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "masters" & code)
        IO.Directory.CreateDirectory(dir)
        Dim started = Now.AddSeconds(-2)
        Using con = ShopDb.Open(), opts = New Shop.Options(con).Set(3, "MasterExportPath", dir), dlg As New Dialogs()
            Try
                ShopDb.Run(con, "INSERT INTO SchemeHeader (SchemeCode, SchemeType, SchemeMessage, CreationDate, ModifiedDate) VALUES (@p0, 1, 'Buy 2', @p1, @p1)", code, since)
                ShopDb.Run(con, "INSERT INTO SchemeDetail (Id, SchemeCode, ProductCode, Quantity, PercentageOff, ValueOff) VALUES (1, @p0, @p0, 2, 10, NULL), (2, @p0, @p0, 5, 0, 3)", code)
                ' Attribute code has a NULL CreationDate and attribute code + 1 has both dates.
                ' Only the first, the empty-date one, is checked after the import.
                ShopDb.Run(con, "INSERT INTO ProductOrderAttributeMaster (OrderAttributeId, OrderAttributeName, IsActive, CreationDate, ModifiedDate) VALUES (@p0, 'Strength', 1, NULL, @p2), (@p1, 'Flavour', 1, @p2, @p2)", code, code + 1, since)
                Assert.True(New ImportExportUtil().WriteMasterXml(con, since, 1))
                ShopDb.Run(con, "DELETE FROM SchemeHeader WHERE SchemeCode = @p0", code)
                ShopDb.Run(con, "DELETE FROM SchemeDetail WHERE SchemeCode = @p0", code)
                ShopDb.Run(con, "DELETE FROM ProductOrderAttributeMaster WHERE OrderAttributeId IN (@p0, @p1)", code, code + 1)

                Dim told = New ImportExportUtil.MasterImportStatus().ReadMasterXml(con, since, IO.Path.Combine(dir, "MS" & since.ToString("ddMMyyyy") & ".xml"))
                Assert.Empty(dlg.Seen)
                Assert.Contains("SchemeDetail", told)
                Assert.Contains("ProductOrderAttributeMaster", told)
                ' A count of 2 shows that the line with the NULL value off was taken in alongside
                ' the other line.
                Assert.Equal(2L, CLng(ShopDb.Scalar(con, "SELECT COUNT(*) FROM SchemeDetail WHERE SchemeCode = @p0", code)))
                Assert.Equal("Strength", CStr(ShopDb.Scalar(con, "SELECT OrderAttributeName FROM ProductOrderAttributeMaster WHERE OrderAttributeId = @p0", code)))
            Finally
                ShopDb.Run(con, "DELETE FROM SchemeHeader WHERE SchemeCode = @p0", code)
                ShopDb.Run(con, "DELETE FROM SchemeDetail WHERE SchemeCode = @p0", code)
                ShopDb.Run(con, "DELETE FROM ProductOrderAttributeMaster WHERE OrderAttributeId IN (@p0, @p1)", code, code + 1)
                ShopDb.Run(con, "DELETE FROM SyncErrorLog WHERE ErrDate >= @p0", started)
                IO.Directory.Delete(dir, True)
            End Try
        End Using
    End Sub

    ' A file that is no master file is refused by name; an unset export folder writes nothing.
    <Fact>
    Public Sub ImportRefusesAForeignFileAndExportNeedsAFolder()
        ' GetTempFileName gives a name that does not follow the MSddMMyyyy.xml pattern, although
        ' the XML written into it looks like a master table.
        Dim file = IO.Path.GetTempFileName()
        IO.File.WriteAllText(file, "<Products><ProductCode>1</ProductCode></Products>")
        ' MasterExportPath is set to Nothing here, and the export must still answer True for this
        ' unset case.
        Using con = ShopDb.Open(), opts = New Shop.Options(con).Set(3, "MasterExportPath", Nothing)
            Try
                ' The refusal comes back as returned text ending with ": not a master file", not
                ' as an exception.
                Assert.EndsWith(": not a master file", New ImportExportUtil.MasterImportStatus().ReadMasterXml(con, Date.Today, file))
                Assert.True(New ImportExportUtil().WriteMasterXml(con, Date.Today, 1))
            Finally
                ' The temporary file is deleted in Finally, so it does not stay behind when an
                ' assert fails.
                IO.File.Delete(file)
            End Try
        End Using
    End Sub
    ' A master exported to Excel (ExportDataToExcel, saved by the grid as the export screen does)
    ' is read back from the workbook (GetDataset4Excel) and imported (ImportDataFromExcel).
    <Fact>
    Public Sub ManufacturerSheetIsExportedAndImported()
        ' The manufacturer code is the new code with an "X" in front. The .xls workbook path is
        ' also named by the code.
        Dim code = ShopDb.NewCode(), mfr = "X" & code, file = IO.Path.Combine(IO.Path.GetTempPath(), "mfr" & code & ".xls")
        Using con = ShopDb.Open(), dlg As New Dialogs()
            Try
                ' The row's CreationDate of 3 February 2026 is asserted after the import, so the
                ' date must survive the trip through the sheet.
                ShopDb.Run(con, "INSERT INTO Manufacturers (Manufacturercode, Manufacturername, Abbreviation, Pincode, State, isActive, CreationDate, ModifiedDate) " &
                           "VALUES (@p0, 'Zen Labs', 'ZEN', '560001', 'KA', 1, '2026-02-03', '2026-02-04')", mfr)
                ' ExportDataToExcel returns a DataSet. Its first table is bound to a new grid, and
                ' saving that grid produces the workbook the import side reads; SaveExcel must
                ' return True.
                Dim exported = Util.ExportDataToExcel("Manufacturer")
                Dim grid As New FarPoint.Win.Spread.FpSpread()
                grid.Sheets.Add(New FarPoint.Win.Spread.SheetView())
                grid.DataSource = exported.Tables(0)
                Assert.True(grid.SaveExcel(file, FarPoint.Excel.ExcelSaveFlags.SaveAsFiltered))
                ' Deleting the row before reading the workbook makes the import recreate it.
                ShopDb.Run(con, "DELETE FROM Manufacturers WHERE Manufacturercode = @p0", mfr)

                ' The saved sheet is queried as Sheet1$. Its first column must be headed
                ' "Manufacturer Code" and its last "IsUpdated".
                Dim read = Util.GetDataset4Excel("Select * from [Sheet1$]", file)
                Dim sheet = read.Tables(0)
                Assert.Equal("Manufacturer Code", sheet.Columns(0).ColumnName)
                Assert.Equal("IsUpdated", sheet.Columns(sheet.Columns.Count - 1).ColumnName)
                ' The export holds every manufacturer, so a view filtered on the test's own code
                ' keeps the import to one row. Exactly one row must match.
                Dim only As New DataView(sheet, "[Manufacturer Code] = '" & mfr & "'", "", DataViewRowState.CurrentRows)
                Assert.Equal(1, only.Count)
                ' The one-row view is copied into a table of its own, and that table's default
                ' view is imported under the master key "Manufact".
                Util.ImportDataFromExcel("Manufact", only.ToTable().DefaultView, 0, False, New Windows.Forms.ProgressBar())
                Assert.Empty(dlg.Seen)
                Dim m As New Fennoren.DShopaid.Data4Sql.Manufacturer("Manufacturercode = '" & mfr & "'", con)
                Assert.Equal("Zen Labs", m.Manufacturername)
                Assert.Equal("ZEN", m.Abbreviation)
                Assert.Equal("560001", m.Pincode)
                ' The creation date comes back as 3 February 2026, the value written in the
                ' original row.
                Assert.Equal(New Date(2026, 2, 3), m.CreationDate)
            Finally
                ShopDb.Run(con, "DELETE FROM Manufacturers WHERE Manufacturercode = @p0", mfr)
                If IO.File.Exists(file) Then IO.File.Delete(file)
            End Try
        End Using
    End Sub

    ' A sheet whose heading carries punctuation as the screen shows it ("E-Mail") is imported.
    <Fact>
    Public Sub SheetHeadingWithPunctuationIsImported()
        Dim mfr = "X" & ShopDb.NewCode()
        Dim sheet As New DataTable()
        ' The headings are built by hand. "E-Mail" carries a hyphen, and IsUpdated is the last
        ' column, as in an exported sheet.
        For Each c In {"Manufacturer Code", "Manufacturer Name", "E-Mail", "IsUpdated"}
            sheet.Columns.Add(c)
        Next
        sheet.Rows.Add(mfr, "Zen Labs", "zen@x.test", DBNull.Value)
        Using con = ShopDb.Open(), dlg As New Dialogs()
            Try
                Util.ImportDataFromExcel("Manufact", sheet.DefaultView, 0, False, New Windows.Forms.ProgressBar())
                Assert.Empty(dlg.Seen)
                ' The hyphenated heading must still land in the Email field.
                Assert.Equal("zen@x.test", New Fennoren.DShopaid.Data4Sql.Manufacturer("Manufacturercode = '" & mfr & "'", con).Email)
            Finally
                ShopDb.Run(con, "DELETE FROM Manufacturers WHERE Manufacturercode = @p0", mfr)
            End Try
        End Using
    End Sub

    ' A unit whose code is not yet in the master is added (numbered after the last unit).
    <Fact>
    Public Sub NewUnitIsImported()
        Dim code = ShopDb.NewCode()
        Dim sheet As New DataTable()
        For Each c In {"Unit Code", "Unit Name", "IsUpdated"}
            sheet.Columns.Add(c)
        Next
        sheet.Rows.Add(code, "Strip of 10", DBNull.Value)
        Using con = ShopDb.Open(), dlg As New Dialogs()
            Try
                ' These form 28 setting rows tie the captions "Unit Code" and "Unit Name" to the
                ' fields Unitcode and Unitdescription. The sheet's headings match these captions,
                ' and both rows are removed again in Finally.
                ShopDb.Run(con, "INSERT INTO MasterSettings (FormID, FieldID, FieldCaption, DefaultCaption, FieldName, FieldType, IsVisible) " &
                           "VALUES (28, 901, 'Unit Code', 'Unit Code', 'Unitcode', 1, 1), (28, 902, 'Unit Name', 'Unit Name', 'Unitdescription', 1, 1)")
                Util.ImportDataFromExcel("UnitDescription", sheet.DefaultView, 0, False, New Windows.Forms.ProgressBar())
                ' The sheet's unit code is stored as text in OldCode, so the lookup passes
                ' CStr(code).
                Assert.Equal("Strip of 10", ShopDb.Scalar(con, "SELECT Unitdescription FROM UnitDescription WHERE OldCode = @p0", CStr(code)))
                ' The import writes 1 into the sheet row's IsUpdated once the unit is added.
                Assert.Equal(1, CInt(sheet.Rows(0)("IsUpdated")))
            Finally
                ShopDb.Run(con, "DELETE FROM UnitDescription WHERE OldCode = @p0", CStr(code))
                ShopDb.Run(con, "DELETE FROM MasterSettings WHERE FormID = 28 AND FieldID IN (901, 902)")
            End Try
        End Using
    End Sub

    ' Batches from a sheet laid out in the import grid: a month-and-year expiry ("0328") ends
    ' that month, and a row whose expiry is neither that nor a date is refused, not given the
    ' expiry of the row before.
    <Fact>
    Public Sub ImportedBatchesTakeTheirOwnExpiry()
        Dim code = ShopDb.NewCode()
        ' The grid's column headings carry these field names. The sheet has the same columns plus
        ' IsUpdated.
        Dim fields = {"ProductCode", "Stock", "ExpiryDate", "SalesTaxCode", "PurchaseTaxCode"}
        Dim sheet As New DataTable()
        For Each c In fields
            sheet.Columns.Add(c)
        Next
        sheet.Columns.Add("IsUpdated")
        ' ProductCode holds "O" plus the code, matching the product's OldCode inserted below. The
        ' expiry "0328" stands for month 03 of 2028.
        sheet.Rows.Add("O" & code, "5", "0328", code, code, DBNull.Value)
        ' The expiry "12345" is neither a four-digit month and year nor a date, so this row must
        ' be refused.
        sheet.Rows.Add("O" & (code + 1), "4", "12345", code, code, DBNull.Value)
        Dim grid As New FarPoint.Win.Spread.FpSpread()
        grid.Sheets.Add(New FarPoint.Win.Spread.SheetView())
        ' The grid gets one column per field, and only its header texts are set. It is passed to
        ' the import as the last argument.
        grid.ActiveSheet.ColumnCount = fields.Length
        For i = 0 To fields.Length - 1
            grid.ActiveSheet.ColumnHeader.Cells(0, i).Text = fields(i)
        Next
        Using con = ShopDb.Open(), dlg As New Dialogs()
            Try
                ' This creates a tax under the code, which both sheet rows name as their sales and
                ' purchase tax.
                Shop.NewTax(con, code, 5)
                ' The products get ProductCode code and code + 1, each with OldCode "O" plus that
                ' number. The sheet's product codes resolve through OldCode.
                ShopDb.Run(con, "INSERT INTO Products (ProductCode, ProductName, OldCode) VALUES (@p0, 'Syrup', @p1), (@p2, 'Drops', @p3)", code, "O" & code, code + 1, "O" & (code + 1))
                Util.ImportDataFromExcel("Batches", sheet.DefaultView, 0, False, New Windows.Forms.ProgressBar(), grid)
                ' "0328" becomes the last day of March 2028, 31 March. It is stored under the real
                ' ProductCode, code.
                Assert.Equal(New Date(2028, 3, 31), CDate(ShopDb.Scalar(con, "SELECT ExpiryDate FROM Batches WHERE ProductCode = @p0", code)))
                ' The second product gets no batch at all, so its bad expiry was not replaced by
                ' the previous row's 31 March 2028.
                Assert.Equal(0L, CLng(ShopDb.Scalar(con, "SELECT COUNT(*) FROM Batches WHERE ProductCode = @p0", code + 1)))
                ' The refused row's IsUpdated is set to 0, unlike the 1 an added row gets.
                Assert.Equal(0, CInt(sheet.Rows(1)("IsUpdated")))
            Finally
                For Each t In {"Batches", "Products"}
                    ShopDb.Run(con, "DELETE FROM " & t & " WHERE ProductCode IN (@p0, @p1)", code, code + 1)
                Next
                ShopDb.Run(con, "DELETE FROM Tax WHERE Taxcode = @p0", code)
            End Try
        End Using
    End Sub

    ' A sheet with no rows left to import still ends the run and writes its import log.
    <Fact>
    Public Sub EmptySheetImportIsLogged()
        Dim sheet As New DataTable()
        For Each c In {"Manufacturer Code", "Manufacturer Name", "IsUpdated"}
            sheet.Columns.Add(c)
        Next
        Using con = ShopDb.Open(), dlg As New Dialogs()
            ' The number of ImportInformation rows for "Manufact" is taken before the import, for
            ' comparison afterwards.
            Dim before = CLng(ShopDb.Scalar(con, "SELECT COUNT(*) FROM ImportInformation WHERE Master = 'Manufact'"))
            ' The sheet has headings but no data rows.
            Util.ImportDataFromExcel("Manufact", sheet.DefaultView, 0, False, New Windows.Forms.ProgressBar())
            Assert.Empty(dlg.Seen)
            ' Exactly one log row is added for the empty run.
            Assert.Equal(before + 1, CLng(ShopDb.Scalar(con, "SELECT COUNT(*) FROM ImportInformation WHERE Master = 'Manufact'")))
        End Using
    End Sub

    ' A workbook without the sheet the query names is refused (the message box tells it).
    <Fact>
    Public Sub MissingSheetIsTold()
        Dim file = IO.Path.GetTempFileName()
        Dim grid As New FarPoint.Win.Spread.FpSpread()
        grid.Sheets.Add(New FarPoint.Win.Spread.SheetView())
        ' The workbook is saved from a grid with one added sheet and no sheet name set, so the
        ' query's Products$ finds no sheet.
        grid.SaveExcel(file, FarPoint.Excel.ExcelSaveFlags.SaveAsFiltered)
        Using dlg As New Dialogs()
            ' GetDataset4Excel returns Nothing, and one of the shown messages must contain "no
            ' sheet Products".
            Assert.Null(Util.GetDataset4Excel("Select * from [Products$]", file))
            Assert.Contains(dlg.Seen, Function(m) m.Contains("no sheet Products"))
        End Using
        IO.File.Delete(file)
    End Sub
    ' A user's .xlsx workbook: the named sheet, header row as column names, numbers kept as numbers.
    <Fact>
    Public Sub UsersWorkbookSheetIsRead()
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "book" & ShopDb.NewCode() & ".xlsx")
        ' Dialogs is created outside a Using and disposed in Finally, so its messages can be put
        ' into the failure text of the first assert.
        Dim dlg As New Dialogs()
        Try
            ' The workbook gets a header row and two data rows, with 101, 102, 12.5 and 40 written
            ' as numbers.
            Xlsx.Write(file, "Products", {New Object() {"Product Code", "Product Name", "MRP"},
                                          New Object() {101, "Aspirin", 12.5},
                                          New Object() {102, "Zinc", 40}})
            Dim ds = Util.GetDataset4Excel("Select * from [Products$]", file)
            ' If reading fails, the shown messages are joined with " | " into the failure text.
            Assert.True(ds IsNot Nothing, String.Join(" | ", dlg.Seen))
            Dim t = ds.Tables(0)
            ' The header row's texts become the column names, in order.
            Assert.Equal({"Product Code", "Product Name", "MRP"}, t.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName).ToArray())
            Assert.Equal(2, t.Rows.Count)
            Assert.Equal("Zinc", t.Rows(1)("Product Name"))
            Assert.Equal(12.5, CDbl(t.Rows(0)("MRP")))
            ' Product Code holds the whole numbers 101 and 102, yet the column comes back typed
            ' Double.
            Assert.Equal(GetType(Double), t.Columns("Product Code").DataType)
        Finally
            dlg.Dispose()
            If IO.File.Exists(file) Then IO.File.Delete(file)
        End Try
    End Sub
End Class
