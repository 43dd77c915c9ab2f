Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports FarPoint.Win.Spread
Imports Fennoren
Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data4Sql
Imports Fennoren.Win.ShopaidExceptions

Partial Public Class Util

    ''' <summary>
    ''' Imports every row of Result into the master or link table chosen by ModuleName and returns
    ''' Result with each row's status cell updated. Rows are read from the grid through GetSpValue
    ''' or LoadExcelDataNew when SpData is given, and straight from Result otherwise. CodeGeneration
    ''' 0 makes several modules number new records as last code + 1; any other value keeps the code
    ''' from the sheet. Ctrl must be supplied, because it is used before the row loop with no check.
    ''' For the modules that jump to RowCheckEnd, choosing Cancel at a prompt ends the import,
    ''' writes no import log and returns Nothing.
    ''' </summary>
    Public Shared Function ImportDataFromExcel(ByVal ModuleName As String, ByVal Result As DataView, Optional ByVal CodeGeneration As Short = 0, Optional ByVal IsXML As Boolean = False, Optional ByVal Ctrl As System.Windows.Forms.ProgressBar = Nothing, Optional ByVal SpData As FpSpread = Nothing, Optional ByVal lbl As Label = Nothing) As DataView

        ' Next code for a new Batch record. It is set once during setup from the highest existing
        ' code. In the Batches rows it goes up by one after each batch that is written, so the
        ' codes written in one run are consecutive.
        Dim BatchCode As Long
        ' One variable holds, in turn, the setup connection, each row's own connection and the
        ' import-log connection. The outer Finally closes only the one it holds last, so each
        ' earlier use closes or disposes its own connection before moving on.
        Dim con As IDbConnection
        ' Last day of the expiry month, worked out in the Batches branch before it is formatted as
        ' text.
        Dim dt As Date
        ' Form id read from MasterForms during setup. It goes once to LoadImportHeaderinHastable
        ' and then to every LoadExcelData or LoadExcelDataNew call, so all rows of a run are
        ' mapped with the same id. It stays 0 for the modules that skip the MasterForms lookup:
        ' IndentInformation, CBalance, Schem, FREESCHM, ProductRack, LocLink, DivisionComm,
        ' Batches and ExpiryBatches.
        Dim FormHeaderName As Short
        ' Set by a branch once it has written a new record or link. RowEnd reads it to count the
        ' row as inserted and then clears it.
        Dim blnUpdateSuccess As Boolean
        ' Set when an existing record was modified after a Yes answer, or after the all-rows Yes.
        ' RowEnd counts it only when no insert was flagged for the same row, then clears it.
        Dim IsItemExisted As Boolean
        ' Index of the column captioned LocationId for ProductRack imports. It is -1 when the
        ' sheet has no such column, and every link then goes to the default pick-list location.
        Dim RackCol As Integer
        ' In LocLink runs this is the one rack created during setup, and every division and
        ' product link written in the run shares it. In ProductRack runs each row replaces it with
        ' the rack found or created for that row's description.
        Dim NewRackCode As Integer
        ' Location used for the current row's links. For LocLink rows, that row's batches are also
        ' moved to it.
        Dim NewLocationCode As Integer
        ' Sales reps loaded once for DivisionComm. Each division row writes one commission record
        ' for every rep in this set.
        Dim dsSalesRep As DataSet
        ' Holds the one-cell MAX query result that seeds BatchCode.
        Dim dsBatches As DataSet
        ' The module's MasterForms row: column 0 is the form id and column 1 is the name of the
        ' target table.
        Dim dsForm As DataSet
        ' Contents of the target table, read only to learn whether it was empty before the run.
        Dim dsTemp As DataSet
        ' Existing link rows, read only to decide whether the delete prompt is offered.
        Dim dsTemp1 As DataSet
        ' Product codes that belong to the division of the current LocLink row.
        Dim dsMatchingProduct As DataSet
        ' The current row's transaction. Only Batches, CBalance, Customer, Product, Supplier,
        ' Sman/Salesman, Division and LocLink begin one, and they begin a new one for each row.
        ' For every other module it stays Nothing for the whole run, so RowEnd commits nothing and
        ' the error handlers roll nothing back.
        Dim trn As IDbTransaction
        ' The initial True matters only until setup runs. Every module that passes this flag to
        ' LoadExcelDataNew goes through the MasterForms branch, which sets it from the target
        ' table's row count. The value is then fixed for the whole run, even after the first rows
        ' have filled the table.
        Dim FirstTimeImport As Boolean = True
        ' Shared loop index, used by the column search, the sales rep loop and the
        ' matching-product loop. None of those loops is nested inside another, so the reuse is
        ' harmless.
        Dim I As Integer
        ' Answer used for the current row's modify decision. When ShowUpdateInfo is already 6, it
        ' is forced to 6 and no prompt is shown.
        Dim iMessageResult As Short
        ' Key of the existing record, taken before SetProperties runs so it can be written back
        ' afterwards. This keeps the update on the same record even if the sheet's code column
        ' differs.
        Dim Vercode As String
        Dim MsgCode As String
        ' Division code of the current LocLink row, used to select that division's products.
        Dim DLCode As String
        ' Raw expiry text from the grid, before it is split or parsed.
        Dim dtValue As String
        ' CreationDate value of a new product, tested for blank before any parsing.
        Dim Strdt As String
        ' Product code of the current batch, handed to ProductTrans.UpdateStockValue at the end of
        ' the Batches branch.
        Dim ChechProdEndWithotUpdate As Integer
        ' The New* values copy the batch's prices, tax codes and units so the product master can
        ' be updated from them. Only positive values are applied there, so zeros never overwrite
        ' the product's own figures.
        Dim NewMRP As Double
        Dim NewSalePrice As Double
        Dim NewMPrice As Double
        Dim NewCost As Double
        Dim NewSTaxCode As Integer
        Dim NewPTaxCode As Integer
        Dim NewPUnit As Integer
        Dim NewSaleUnit As Integer
        ' True when the sheet row has a barcode column, found by a case-insensitive search over
        ' the row hashtable's keys.
        Dim blnIsBarcodeUpdated As Boolean
        ' Entry variable used to walk the row hashtable during the barcode search.
        Dim hde As DictionaryEntry
        ' Batch rows for a scheme's free product. Only the first row, and only its columns 0 and
        ' 9, are read.
        Dim dTable As DataTable

        ' One variable per kind of target record. Each branch builds a fresh instance for every
        ' row it handles, so no record object carries values from one row into the next.
        Dim SelectedArea As Area
        Dim SelectedBank As Bank
        ' Barcode row written for a new product when the sheet supplies a non-blank barcode.
        Dim objBarcode As Barcode
        ' New batch record. Its code comes from BatchCode, not from the sheet.
        Dim batches As Batch
        Dim SelectedCustomer As Customer
        Dim SelectedCardType As CardType
        Dim SelectedCategoryMaster As CategoryMaster
        Dim CrDbtMaster As CreditDebitMaster
        Dim SelectedCompany As Company
        Dim SelectedCoupon As Coupon
        ' Monthly statistics row written ahead of each new customer, in the same transaction.
        Dim objTrans As CustomerTrans
        Dim SelectedCity As City
        Dim SelectedDivision As Division
        ' Link between the row's division and location. It always points at the rack made during
        ' setup.
        Dim DLLink As DivisionLocationLink
        ' One commission record for a single division and sales rep pair.
        Dim DivCommission As DivisionWiseSalesRepCommission
        Dim DRef As Doctor
        ' Monthly statistics row written ahead of each new division, carrying the division's
        ' manufacturer.
        Dim DTranObj As DivisionTrans
        ' Scheme record inserted for every scheme row that has a non-zero quantity or discount.
        Dim Result1 As FreeScheme
        ' The single summary record written after all rows, holding the run's totals.
        Dim ImpObj As ImportInformation
        Dim SelectedLocation As Location
        Dim SelectedManufacturer As Manufacturer
        Dim SelectedProduct As Product
        Dim SelectedPacking As Packing
        ' Product-to-location link, written by both the ProductRack and the LocLink imports.
        Dim PLLink As ProductLocationLink
        Dim SelectedProductGroup As ProductGroup
        Dim SelectedProductStrength As ProductStrength
        ' Monthly statistics row written for each new product before the product itself.
        Dim PtransObject As ProductTrans
        Dim SelectedRack As RackMaster
        Dim SelectedSupplier As Supplier
        Dim SelectedSalesRep As SalesRep
        ' Monthly statistics row written ahead of each new sales rep.
        Dim SRtranObj As SalesRepTrans
        ' Monthly statistics row written ahead of each new supplier.
        Dim SupTransObject As SupplierTrans
        Dim SelectedState As State
        Dim SelectedStore As Store
        Dim SelectedSubCategory As SubCategory
        Dim TaxInfo As Tax
        Dim UserInfo As User
        Dim SelectedUnitDescription As UnitDescription
        ' Product master reloaded by code in the Batches branch, so that the batch's positive
        ' prices and tax codes can overwrite the product's own.
        Dim prod As Product

        ' Setup is grouped by module before any row is read. Link imports prepare their tables,
        ' batch imports fix the first code, and master imports find their form id and whether the
        ' target table is empty. A failure anywhere in setup skips every row and reaches the outer
        ' Catch.
        Try
            ' IndentInformation has no Case in the row loop either. Each of its unmarked rows
            ' opens a connection, reaches RowEnd and is marked 1 without anything being written.
            If ModuleName = "IndentInformation" Then 'Nothing to do
            ElseIf ModuleName = "CBalance" Then
                ' The customer balance import creates its number series once, before any rows are
                ' read.
                CreateNumberSeries(ModuleName)
            ElseIf Not (ModuleName = "Schem" Or ModuleName = "FREESCHM") Then


                ' ProductRack needs two things before any row runs: the position of the location
                ' column and an optional clear-out of the existing product/location links.
                If ModuleName = "ProductRack" Then

                    'All Product Rack link should be deleted Updated rirstly
                    'After that we can Start Update

                    'First - Found the Location Columnn in Result Table
                    'Else Put -1 It favvour to Default Location
                    RackCol = -1
                    ' Columns are matched on Caption, not ColumnName, and the first match ends the
                    ' search.
                    For I = 0 To Result.Table.Columns.Count - 1
                        If Result.Table.Columns(I).Caption = "LocationId" Then
                            RackCol = I
                            Exit For
                        End If
                    Next
                    ' Setup uses its own connection, which is disposed before the rows begin.
                    con = GetConnection()

                    con.Open()

                    ' The whole link table is read only to see whether any row exists.
                    dsTemp1 = GetDataSet4Query("Select * From ProductLocationLink", CType(con, SqlConnection), Nothing)
                    ' The prompt appears only when at least one link exists. With an empty table,
                    ' the import goes straight on to the rows.
                    If dsTemp1.Tables(0).Rows.Count > 0 Then
                        ' Declining keeps the existing product/location links. The rows then add
                        ' links only for product and location pairs that are not already linked.
                        If DevExpress.XtraEditors.XtraMessageBox.Show("This Table Already Contains Some Records! Do You Want To Delete It?", "Import", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                            ' Delete runs on the setup connection. The clear-out is therefore
                            ' finished before the row loop starts and is kept apart from every
                            ' row's transaction.
                            Delete("ProductLocationLink", con, Nothing, Nothing)
                        End If
                    End If
                    ' Dispose ends the setup connection, and each later row opens its own.
                    con.Dispose()
                ElseIf ModuleName = "LocLink" Then

                    'All Division LOcation link should be delted firstly
                    'Second all Product Location link should be deleted

                    'First - create the Rack master

                    'Second - then create the Division Location Link with New Rack Master
                    'Third Create the Product LocOtion Linlk New Rack master
                    con = GetConnection()

                    ' Opened before the count query and before the deletes that may follow it.
                    con.Open()
                    ' Only the division link table decides whether the prompt is shown. Product
                    ' links are cleared together with it, but they are not counted.
                    dsTemp1 = GetDataSet4Query("Select * From DivisionLocationLink", CType(con, SqlConnection), Nothing)
                    ' Division links and product links are deleted together, because every row
                    ' rebuilds the product links for its division. Declining ends the whole import
                    ' through RowCheckEnd.
                    If dsTemp1.Tables(0).Rows.Count > 0 Then
                        ' Yes is the default button, so pressing Enter clears both link tables.
                        If DevExpress.XtraEditors.XtraMessageBox.Show("This Table Already Contains Some Records! Do You Want To Delete It?", "Import", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                            Delete("DivisionLocationLink", con, Nothing, Nothing)
                            ' Product links are deleted after the division links in the same Yes
                            ' branch, so a Yes empties both tables before the first row is read.
                            Delete("ProductLocationLink", con, Nothing, Nothing)
                        Else
                            GoTo RowCheckEnd
                        End If
                    End If

                    ' The rack insert is the last setup step for LocLink. An
                    ' UpdationFailedException from it is swallowed, and the rows still link to
                    ' NewRackCode as it was computed before the Update call.
                    Try
                        'Add Rack master Firstly 
                        SelectedRack = New RackMaster(con, Nothing)
                        ' Val turns the last code into a number before the increment, so with last
                        ' rack code 7 the shared rack gets 8. Each LocLink run that gets past the
                        ' delete prompt creates a new rack like this, so each run's links point at
                        ' a rack of their own.
                        SelectedRack.RackCode = Val(GetLastCode("RackMaster", "RackCode", Nothing, con, Nothing)) + 1
                        NewRackCode = SelectedRack.RackCode
                        ' Every rack made by LocLink setup gets the same one-letter description.
                        SelectedRack.RackDescription = "A"
                        SelectedRack.CreatedByUser = UserName
                        ' GetDate's value is stored directly here. The racks made by ProductRack
                        ' rows store it formatted as dd/MM/yy instead.
                        SelectedRack.CreationDate = GetDate(Nothing, Nothing, "")
                        SelectedRack.Update()
                    Catch ue As UpdationFailedException
                    End Try
                    ' The setup connection is disposed here. If the import stopped at the GoTo
                    ' above, the outer Finally closes it instead.
                    con.Dispose()
                ElseIf ModuleName = "DivisionComm" Then
                    dsSalesRep = New DataSet
                    ' Loaded once before the loop, so sales reps added while the rows run are not
                    ' picked up by later rows.
                    dsSalesRep = GetDataSet4Query("Select * from SalesRep", Nothing)
                ElseIf ModuleName = "Batches" Then
                    dsBatches = New DataSet
                    ' One query gives the highest code. The rows then number forward from it in
                    ' memory instead of querying again for each batch.
                    dsBatches = GetDataSet4Query("Select max(BatchCode) from Batches", Nothing)
                    ' MAX returns DBNull only when the table has no rows. Otherwise it is the
                    ' highest code in use.
                    If Not IsDBNull(dsBatches.Tables(0).Rows(0).Item(0)) Then
                        ' The next batch code continues from the highest existing one. MAX over an
                        ' empty table returns NULL, and that case starts the numbering at 1.
                        BatchCode = dsBatches.Tables(0).Rows(0).Item(0) + 1
                    Else
                        ' An empty Batches table starts the numbering at 1.
                        BatchCode = 1
                    End If
                ElseIf ModuleName = "ExpiryBatches" Then
                    dsBatches = New DataSet
                    ' ExpiryBatches numbers from the highest GenBatchCode in the same way,
                    ' starting at 1 when the table is empty.
                    dsBatches = GetDataSet4Query("Select max(GenBatchCode) from ExpiryBatches", Nothing)
                    If Not IsDBNull(dsBatches.Tables(0).Rows(0).Item(0)) Then
                        BatchCode = dsBatches.Tables(0).Rows(0).Item(0) + 1
                    Else
                        BatchCode = 1
                    End If
                Else
                    dsForm = New DataSet
                    Select Case ModuleName
                        Case "Manufact"
                            ' Short module names are mapped to the FormName under which
                            ' MasterForms lists them. Any other module name is looked up as it
                            ' stands.
                            dsForm = GetDataSet4Query("Select Formid,TableName from MasterForms where FormName ='Manufacturer'", Nothing)
                        ' Both short salesman module names read the SalesRep form.
                        Case "Sman", "Salesman"
                            dsForm = GetDataSet4Query("Select Formid,TableName from MasterForms where FormName ='SalesRep'", Nothing)
                        Case "Rack"
                            dsForm = GetDataSet4Query("Select Formid,TableName from MasterForms where FormName ='RackMaster'", Nothing)
                        Case "Products"
                            dsForm = GetDataSet4Query("Select Formid,TableName from MasterForms where FormName ='Product'", Nothing)
                        Case "Card"
                            dsForm = GetDataSet4Query("Select Formid,TableName from MasterForms where FormName ='CardType'", Nothing)
                        Case "Category"
                            dsForm = GetDataSet4Query("Select Formid,TableName from MasterForms where FormName ='CategoryMaster'", Nothing)
                        Case Else
                            ' Single quotes in the module name are doubled so that it stays one
                            ' string literal in the query.
                            dsForm = GetDataSet4Query("Select Formid,TableName from MasterForms where FormName ='" & Replace(ModuleName, "'", "''") & "'", Nothing)
                    End Select
                    ' MasterForms must hold a row for the module. Without one this index throws,
                    ' and the outer handler reports the error and returns Result with no rows
                    ' imported.
                    FormHeaderName = Val(dsForm.Tables(0).Rows(0).Item(0))
                    ' Called once with the form id, before any row is mapped and before any of the
                    ' LoadExcelData calls in the loop.
                    LoadImportHeaderinHastable(FormHeaderName)

                    dsTemp = New DataSet
                    ' FirstTimeImport records whether the target table, named by MasterForms, was
                    ' empty before this run. It is passed to LoadExcelDataNew for every row.
                    dsTemp = GetDataSet4Query("Select * from " & dsForm.Tables(0).Rows(0).Item(1), Nothing)
                    ' Only the row count of the target table is used, to set FirstTimeImport.
                    If dsTemp.Tables(0).Rows.Count = 0 Then
                        FirstTimeImport = True
                    Else
                        FirstTimeImport = False
                    End If
                End If
            End If

            ' The totals are reset for each call, so the import log and the final message cover
            ' this run only.
            NoofRowsInserted = 0
            NoofRowsModified = 0

            ' Index of the status column. It is chosen once below and stays fixed for the whole
            ' run.
            Dim col As Short
            ' Rows are read through Result.Table, so every row of the underlying table is
            ' processed in table order, whatever filter or sort the DataView carries.
            Dim Row As Integer
            ' ShowUpdateInfo tracks the "Can I Modify All Rows?" answer. It starts at 7, so the
            ' first existing record asks the per-row question. After the first modification the
            ' all-rows question is asked. Yes (6) stops all later per-row prompts for this call.
            ' No (7) keeps asking for each record and asks the all-rows question again after each
            ' change.
            Dim ShowUpdateInfo As Short = 7
            ' The progress bar is shown and reset before the first row, so a bar reused from an
            ' earlier run starts again from 0.
            Ctrl.Visible = True
            ' A minimum of 0 matches the first row index, which is also the first value the loop
            ' writes.
            Ctrl.Minimum = 0
            ' The progress bar's maximum is the last row index, matching the Ctrl.Value = Row
            ' update at the end of each row.
            Ctrl.Maximum = Math.Max(0, Result.Table.Rows.Count - 1)
            ' For spreadsheets the status flag is the last column. For XML it is the column named
            ' IsUpdated, found by position here and then used as col for the rest of the loop.
            If Not IsXML Then
                col = Result.Table.Columns.Count() - 1
            Else
                ' If no column is named IsUpdated, the loop ends with col equal to the column
                ' count. When there is at least one row, the first status read then throws outside
                ' the row handler, so the outer Catch reports it and returns Result with no rows
                ' imported.
                For col = 0 To Result.Table.Columns.Count() - 1
                    ' ColumnName is compared here, while the ProductRack setup above compares
                    ' Caption.
                    If Result.Table.Columns(col).ColumnName = "IsUpdated" Then
                        Exit For
                    End If
                Next
            End If

            Dim IsCellEmpty As Boolean
            ' Rows are handled one at a time in table order. Each unmarked row runs in its own
            ' Try, with its own connection.
            For Row = 0 To Result.Table.Rows.Count - 1

                ' The status cell decides whether a row is imported. DBNull, 0 and any text that
                ' Val reads as 0 are all treated as "not yet imported". A successful row is set to
                ' 1, and a failed row is set back to 0 by the handlers below, so rerunning the
                ' same sheet retries only rows that have not succeeded.
                If IsDBNull(Result.Table.Rows(Row).Item(col)) Then
                    IsCellEmpty = True
                ElseIf Val(Result.Table.Rows(Row).Item(col)) = 0 Then
                    ' Val reads leading digits, so "1" and "1.0" mark a row as done, while "abc"
                    ' and "0" do not.
                    IsCellEmpty = True
                Else
                    IsCellEmpty = False
                End If
                ' Marked rows skip all work, including opening a connection, and only move the
                ' progress bar on.
                If IsCellEmpty Then

                    If lbl Is Nothing = False Then
                        ' The label is rewritten for each unmarked row. lbl is optional and is
                        ' left alone when it is Nothing.
                        lbl.Text = "Importing " & ModuleName & ".xml ...................."
                    End If

                    Try

                        ' A new connection for each row keeps one row's transaction apart from the
                        ' next row's.
                        con = GetConnection()
                        ' Opened before the module branch, so every branch can use it, including
                        ' those that only build a record.
                        con.Open()

                        ' A new Hashtable is built for each row, so values loaded for one row
                        ' never carry over to the next.
                        Dim hs As New Hashtable
                        Dim hstable As New Hashtable
                        ' The module name picks one branch. Names with no Case, such as
                        ' IndentInformation, go straight on to RowEnd.
                        Select Case ModuleName
                            Case "ProductRack"

                                ' ProductRack rows are read only from the grid. With no SpData the
                                ' branch writes nothing, yet the row still reaches RowEnd and is
                                ' marked 1.
                                If SpData Is Nothing Then
                                Else
                                    ' This Try catches only ProductNotFoundException. Any other
                                    ' failure in the branch goes on to the row handler, which
                                    ' marks the row 0.
                                    Try
                                        ' Products are looked up by the numeric value of the sheet
                                        ' code. A code missing from the product master raises
                                        ' ProductNotFoundException, which is handled at the end of
                                        ' this branch.
                                        SelectedProduct = New Product("ProductCode=" & Val(GetSpValue(Result, SpData, "ProductCode", Row)), con, Nothing, False)
                                        ' The RackCode column holds the rack description, not its
                                        ' code. A blank description is logged and the row is
                                        ' skipped, though it is still marked as done.
                                        If Trim(GetSpValue(Result, SpData, "RackCode", Row)) = "" Then
                                            ' & binds more loosely than +, so Row + 2 is added
                                            ' before the text is joined. Row index 3 is therefore
                                            ' logged as row 5.
                                            StoreLogInformation(ModuleName, 0, 0, "Rack Description is Empty in Row No -" & Row + 2)
                                            ' NextRowForPrint sits at the end of this Case. The
                                            ' jump skips the rack, location and link steps, but
                                            ' control still reaches RowEnd.
                                            GoTo NextRowForPrint
                                        End If
                                        ' This inner Try handles only an unknown rack description.
                                        ' Any other failure passes outward.
                                        Try
                                            ' Racks are matched by description. An unknown
                                            ' description creates a new rack numbered last rack
                                            ' code + 1, which later rows with the same description
                                            ' will then find.
                                            SelectedRack = New RackMaster("RackDescription='" & Replace(GetSpValue(Result, SpData, "RackCode", Row), "'", "''") & "'", con, Nothing, False)
                                            ' A matched rack's code is used as it is, and its
                                            ' description is not changed.
                                            NewRackCode = SelectedRack.RackCode
                                        Catch ere As RackMasterNotFoundException
                                            ' The new rack is bound to the row connection, with no
                                            ' transaction.
                                            SelectedRack = New RackMaster(con, Nothing)
                                            ' With last rack code 14 the new rack gets 15. Later
                                            ' rows with the same description then find rack 15
                                            ' instead of adding another one.
                                            NewRackCode = Val(GetLastCode("RackMaster", "RackCode", Nothing, Nothing, Nothing)) + 1
                                            SelectedRack.RackCode = NewRackCode
                                            SelectedRack.RackDescription = GetSpValue(Result, SpData, "RackCode", Row)
                                            SelectedRack.CreatedByUser = UserName
                                            SelectedRack.CreationDate = Format(GetDate(Nothing, Nothing, ""), "dd/MM/yy")
                                            ' The rack is written at once, so later rows in the
                                            ' same run can find it by its description.
                                            SelectedRack.Update()
                                        End Try

                                        If RackCol = -1 Then
                                            ' The option is read again for each row, and Val turns
                                            ' a blank option value into location 0.
                                            NewLocationCode = Val(GetOptionParameter(2, "Default PickList Location", False, False, Nothing, Nothing, Nothing))
                                        Else
                                            SelectedLocation = New Location("Locationid=" & Val(GetSpValue(Result, SpData, "LocationId", Row)), con, Nothing, False)
                                            ' The link uses the Locationid read back from the
                                            ' location record, not the raw sheet text.
                                            NewLocationCode = SelectedLocation.Locationid
                                        End If
                                        Try
                                            ' A product already linked to this location is only
                                            ' logged. The existing link and its rack are left
                                            ' unchanged.
                                            PLLink = New ProductLocationLink("ProductCode=" & Val(GetSpValue(Result, SpData, "ProductCode", Row)) & " and LocationId=" & NewLocationCode, con, Nothing, False)
                                            ' A repeated product and location pair is only logged
                                            ' and leaves blnUpdateSuccess unchanged, so the row
                                            ' counts toward neither total.
                                            StoreLogInformation(ModuleName, 0, 0, "This Product is Already Associate with This Location in Row No -" & Row + 2)
                                        Catch ae As ProductLocationLinkNotFoundException
                                            ' A new link is built only when the lookup finds none
                                            ' for this product and location.
                                            PLLink = New ProductLocationLink(con, Nothing)
                                            PLLink.ProductCode = Val(GetSpValue(Result, SpData, "ProductCode", Row))
                                            ' The new link points at the rack matched or created
                                            ' for this row.
                                            PLLink.RackCode = NewRackCode
                                            PLLink.LocationId = NewLocationCode
                                            ' New links are always written as active.
                                            PLLink.IsActive = True
                                            PLLink.Update()
                                            ' Only a newly written link counts the row as
                                            ' inserted.
                                            blnUpdateSuccess = True
                                        End Try
                                    Catch pnfe As ProductNotFoundException
                                        ' A product code missing from the product master is logged
                                        ' and the row writes nothing.
                                        StoreLogInformation(ModuleName, 0, 0, "Product Code Not Found in Product Master  in Row No -" & Row + 2)
                                    End Try
' Label for the blank-rack skip. Control falls through from here to RowEnd.
NextRowForPrint:
                                End If
                            ' DivisionComm rows use the sales rep list loaded during setup.
                            Case "DivisionComm"

                                ' Grid only. With no SpData nothing is written, but the row is
                                ' still marked 1.
                                If SpData Is Nothing Then
                                Else
                                    ' Each division row creates one commission record for every
                                    ' sales rep in the SalesRep table, all with the same rates. If
                                    ' that table is empty, nothing is written for the row.
                                    For I = 0 To dsSalesRep.Tables(0).Rows.Count - 1
                                        ' A new record for each rep, bound to the row connection
                                        ' with no transaction.
                                        DivCommission = New DivisionWiseSalesRepCommission(con, Nothing)
                                        ' The division code is taken from the grid as text, with
                                        ' no lookup against the Division table.
                                        DivCommission.Divisioncode = GetSpValue(Result, SpData, "DivisionCode", Row)
                                        ' The rep code comes from the list loaded during setup,
                                        ' not from the sheet.
                                        DivCommission.Salesmancode = Val(dsSalesRep.Tables(0).Rows(I).Item("salesmancode"))
                                        ' The sheet gives commissions as percentages, which are
                                        ' stored as fractions. For example, 2.5 becomes 0.025.
                                        DivCommission.Ordercommission = Val(GetSpValue(Result, SpData, "Ordercommission", Row)) / 100
                                        ' Each rate passes through Val before the division, so a
                                        ' blank cell stores 0.
                                        DivCommission.Deliverycommission = Val(GetSpValue(Result, SpData, "Deliverycommission", Row)) / 100
                                        DivCommission.Delayedcommission = Val(GetSpValue(Result, SpData, "Delayedcommission", Row)) / 100
                                        DivCommission.Paymentcommission = Val(GetSpValue(Result, SpData, "Paymentcommission", Row)) / 100
                                        ' Each rep's record is written as soon as it is built, one
                                        ' after another.
                                        DivCommission.Update()
                                        ' The flag is set once per rep, but RowEnd counts the row
                                        ' only once.
                                        blnUpdateSuccess = True
                                    Next
                                End If

                            ' Every LocLink row uses the NewRackCode from setup.
                            Case "LocLink"
                                ' Grid only. With no SpData nothing is written, but the row is
                                ' still marked 1.
                                If SpData Is Nothing Then
                                Else
                                    Try
                                        ' Each LocLink row runs as one transaction. It writes the
                                        ' division's link, then a link for every product of that
                                        ' division, and moves all of their Batches and
                                        ' MonthEndBatches rows to the same location.
                                        trn = con.BeginTransaction(IsolationLevel.ReadCommitted)
                                        ' The sheet's location id is used as given, with no lookup
                                        ' against the Location table.
                                        NewLocationCode = Val(GetSpValue(Result, SpData, "LocationId", Row))
                                        DLLink = New DivisionLocationLink(con, trn)
                                        DLLink.DivisionCode = GetSpValue(Result, SpData, "DivisionCode", Row)
                                        ' The same division code is kept for the product query
                                        ' below.
                                        DLCode = GetSpValue(Result, SpData, "DivisionCode", Row)
                                        DLLink.LocationId = NewLocationCode
                                        ' All division links in the run share the rack made during
                                        ' setup.
                                        DLLink.RackCode = NewRackCode
                                        DLLink.IsActive = True
                                        ' The division link is written first, inside the row's
                                        ' transaction.
                                        DLLink.Update()

                                        dsMatchingProduct = New DataSet
                                        ' The product query runs on the row's connection and
                                        ' transaction, so it sees the same state as the writes
                                        ' around it.
                                        dsMatchingProduct = GetDataSet4Query("Select ProductCode from Products where DivisionCode='" & Replace(DLCode, "'", "''") & "'", CType(con, SqlConnection), CType(trn, SqlTransaction))
                                        ' When the division has no products, only the division
                                        ' link is written.
                                        For I = 0 To dsMatchingProduct.Tables(0).Rows.Count - 1
                                            ' An UpdationFailedException for one product skips
                                            ' that product's remaining steps and the loop moves
                                            ' on. The row can still commit.
                                            Try
                                                PLLink = New ProductLocationLink(con, trn)
                                                ' Val turns the product code column into a number
                                                ' for the link.
                                                PLLink.ProductCode = Val(dsMatchingProduct.Tables(0).Rows(I).Item(0))
                                                ' Product links share the rack made during setup,
                                                ' the same one the division link uses.
                                                PLLink.RackCode = NewRackCode
                                                PLLink.LocationId = NewLocationCode
                                                PLLink.IsActive = True
                                                PLLink.Update()
                                                ' The product's batches are moved first, then its
                                                ' MonthEndBatches rows, each selected by product
                                                ' code.
                                                Update("Batches", "LocationId=" & NewLocationCode, con, trn, " ProductCode=" & Val(dsMatchingProduct.Tables(0).Rows(I).Item(0)), Nothing)
                                                Update("MonthEndBatches", "LocationId=" & NewLocationCode, con, trn, "ProductCode=" & Val(dsMatchingProduct.Tables(0).Rows(I).Item(0)), Nothing)

                                            Catch ue As UpdationFailedException
                                            End Try
                                        Next
                                        ' Set once every product has been tried, whatever happened
                                        ' to each one.
                                        blnUpdateSuccess = True
                                    Catch ex As Exception
                                        ' Rethrown as it is. The row handler then rolls back the
                                        ' division link and every product change made for this
                                        ' row.
                                        Throw
                                    End Try
                                End If

                            ' Batches rows begin a transaction first, before it is known whether
                            ' the row will be abandoned.
                            Case "Batches"
                                trn = con.BeginTransaction(IsolationLevel.ReadCommitted)
                                ' The batch takes the current BatchCode. The counter itself moves
                                ' on only after the row is written.
                                batches = New Batch(con, trn)
                                batches.BatchCode = BatchCode
                                ' The DataView path comes first, and the grid path follows in the
                                ' Else.
                                If SpData Is Nothing Then
                                    Try
                                        ' For a DataView row, any failure in this lookup lands in
                                        ' the Catch and shows the same message. That includes a
                                        ' DBNull cell and a missing ProductCode column.
                                        SelectedProduct = New Product("OldCode='" & Replace(Trim(Result.Table.Rows(Row).Item("ProductCode")), "'", "''") & "'", con, trn, False)
                                        batches.ProductCode = SelectedProduct.ProductCode
                                    Catch ex As Exception
                                        ' The product is looked up by its OldCode from the sheet.
                                        ' When none matches, the row is abandoned through RowEnd:
                                        ' the open transaction is committed with nothing in it,
                                        ' and the row is marked as done.
                                        DevExpress.XtraEditors.XtraMessageBox.Show("Invalid OldCode!", "Import", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        ' The jump skips the batch, product and stock-value writes
                                        ' for this row.
                                        GoTo RowEnd
                                    End Try

                                    ' The DataView path copies cells straight onto the batch,
                                    ' while the grid path below passes each value through Val.
                                    batches.Stock = Result.Table.Rows(Row).Item("Stock")
                                    batches.FreeStock = Result.Table.Rows(Row).Item("FreeStock")
                                    batches.DisStock = Result.Table.Rows(Row).Item("DisStock")
                                    ' Trim is applied only to the description. The other cells are
                                    ' copied as they are.
                                    batches.BatchDescription = Trim(Result.Table.Rows(Row).Item("BatchDescription"))
                                    If Not IsDBNull(Result.Table.Rows(Row).Item("ExpiryDate")) AndAlso Trim(Result.Table.Rows(Row).Item("ExpiryDate")) <> "00/00" Then
                                        ' An expiry given as month/year becomes the last day of
                                        ' that month: the text is turned into the 1st, one month
                                        ' is added and one day is taken away. For example, "03/24"
                                        ' gives 31/03/24. CDate reads the text with the current
                                        ' culture, so the result relies on a day-first date
                                        ' format. "00/00" means no expiry.
                                        dt = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Month, 1, CDate("01/" & Result.Table.Rows(Row).Item("ExpiryDate"))))
                                        ' Stored as dd/MM/yy text, the format used for every date
                                        ' written in this method.
                                        batches.ExpiryDate = Format(dt, "dd/MM/yy")
                                    End If
                                    batches.PurchaseTaxCode = Result.Table.Rows(Row).Item("PurchaseTaxCode")
                                    batches.PurchasePrice = Result.Table.Rows(Row).Item("PurchasePrice")
                                    batches.PurchaseUnit = Result.Table.Rows(Row).Item("PurchaseUnit")
                                    batches.SalesTaxCode = Result.Table.Rows(Row).Item("SalesTaxCode")
                                    batches.SalePrice = Result.Table.Rows(Row).Item("SalePrice")
                                    batches.SaleUnit = Result.Table.Rows(Row).Item("SaleUnit")
                                    batches.MRP = Result.Table.Rows(Row).Item("MRP")
                                    batches.SurchargeBeforeTax = Result.Table.Rows(Row).Item("SurchargeBeforeTax")
                                    batches.SurchargeAfterTax = Result.Table.Rows(Row).Item("SurchargeAfterTax")
                                    batches.ItemCost = Result.Table.Rows(Row).Item("ItemCost")
                                    batches.Margin = Result.Table.Rows(Row).Item("Margin")
                                    batches.MarginWithoutFreeOnCost = Result.Table.Rows(Row).Item("MarginWithoutFreeOnCost")
                                    batches.SupplierCode = Result.Table.Rows(Row).Item("SupplierCode")
                                    batches.GrnNumber = Result.Table.Rows(Row).Item("GrnNumber")
                                    batches.Rate1 = Result.Table.Rows(Row).Item("Rate1")
                                    batches.Rate2 = Result.Table.Rows(Row).Item("Rate2")
                                    batches.ConsumerOffer = Result.Table.Rows(Row).Item("ConsumerOffer")
                                    ' "00/00/0000" means there is no last received date, and the
                                    ' property is then left as the new Batch has it.
                                    If Not IsDBNull(Result.Table.Rows(Row).Item("LastReceivedDate")) AndAlso Trim(Result.Table.Rows(Row).Item("LastReceivedDate")) <> "00/00/0000" Then
                                        batches.LastReceivedDate = Format(CDate(Result.Table.Rows(Row).Item("LastReceivedDate")), "dd/MM/yy")
                                    End If
                                    ' The same rule applies to the last sale date.
                                    If Not IsDBNull(Result.Table.Rows(Row).Item("LastSaleDate")) AndAlso Trim(Result.Table.Rows(Row).Item("LastSaleDate")) <> "00/00/0000" Then
                                        batches.LastSaleDate = Format(CDate(Result.Table.Rows(Row).Item("LastSaleDate")), "dd/MM/yy")
                                    End If
                                    batches.ExciseDuty = Result.Table.Rows(Row).Item("ExciseDuty")
                                    batches.RetailPrice = Result.Table.Rows(Row).Item("RetailPrice")
                                    ' Imported batches are always placed in location 1, whatever
                                    ' the sheet holds.
                                    batches.LocationId = 1
                                    ' Imported batches start unlocked.
                                    batches.IsLocked = False
                                    NewMRP = batches.MRP
                                    NewSalePrice = batches.SalePrice
                                    NewMPrice = batches.PurchasePrice
                                    NewCost = batches.ItemCost
                                    NewSTaxCode = batches.SalesTaxCode
                                    NewPTaxCode = batches.PurchaseTaxCode
                                    NewPUnit = batches.PurchaseUnit
                                    NewSaleUnit = batches.SaleUnit
                                Else
                                    Try
                                        ' The grid path matches the same OldCode column, read
                                        ' through GetSpValue.
                                        SelectedProduct = New Product("OldCode='" & Replace(Trim(GetSpValue(Result, SpData, "ProductCode", Row)), "'", "''") & "'", con, trn, False)
                                        batches.ProductCode = SelectedProduct.ProductCode
                                    Catch ex As Exception
                                        ' A grid row with an unknown OldCode shows the same
                                        ' message and is abandoned in the same way.
                                        DevExpress.XtraEditors.XtraMessageBox.Show("Invalid OldCode!", "Import", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        GoTo RowEnd
                                    End Try
                                    ' Val reads leading digits and gives 0 for blank or
                                    ' non-numeric text. "12abc" stores 12 and "" stores 0.
                                    batches.Stock = Val(GetSpValue(Result, SpData, "Stock", Row))
                                    batches.FreeStock = Val(GetSpValue(Result, SpData, "FreeStock", Row))
                                    batches.DisStock = Val(GetSpValue(Result, SpData, "DisStock", Row))
                                    batches.BatchDescription = Trim(GetSpValue(Result, SpData, "BatchDescription", Row))
                                    ' And evaluates both Trim calls. A blank cell or "00/00"
                                    ' leaves ExpiryDate unset.
                                    If Trim(GetSpValue(Result, SpData, "ExpiryDate", Row)) <> "" And Trim(GetSpValue(Result, SpData, "ExpiryDate", Row)) <> "00/00" Then
                                        Try
                                            ' The grid value is fetched again here, without Trim.
                                            dtValue = GetSpValue(Result, SpData, "ExpiryDate", Row)
                                            If dtValue.GetType().Name = "String" Then
                                                ' Grid expiry values without a slash are packed
                                                ' month and year, where a single-digit month may
                                                ' have lost its leading zero. "0324" is split into
                                                ' "01/03/24", and "324" is padded to the same
                                                ' "01/03/24", before taking the month's last day.
                                                ' Values that contain a slash are parsed as full
                                                ' dates.
                                                If dtValue.LastIndexOf("/") = -1 Then
                                                    If dtValue.Length = 4 Then
                                                        ' Mid(dtValue, 1, 2) is the month and Mid(dtValue,
                                                        ' 3) is the year, so "1224" becomes "01/12/24".
                                                        ' Adding a month and taking away a day then gives
                                                        ' the 31st of that December.
                                                        dt = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Month, 1, CDate("01/" & Mid(dtValue, 1, 2) & "/" & Mid(dtValue, 3))))
                                                    ElseIf dtValue.Length = 3 Then
                                                        ' For "924" the month becomes "09" and the year
                                                        ' "24", which gives the 30th of that September.
                                                        dt = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Month, 1, CDate("01/0" & Mid(dtValue, 1, 1) & "/" & Mid(dtValue, 2))))
                                                    Else
                                                        ' Any other length without a slash, such as "12024",
                                                        ' throws. The Catch rethrows it, and the row handler
                                                        ' logs the message and marks the row 0.
                                                        Throw New FormatException("Invalid Expiry Date " & dtValue)
                                                    End If
                                                    ' Both packed forms end up stored as dd/MM/yy text.
                                                    batches.ExpiryDate = Format(dt, "dd/MM/yy")
                                                Else
                                                    ' Values with a slash are parsed whole by CDate,
                                                    ' using the current culture.
                                                    batches.ExpiryDate = Format(CDate(dtValue), "dd/MM/yy")
                                                End If
                                            End If
                                        Catch ex As Exception
                                            ' Rethrown unchanged, so the row handler rolls back
                                            ' the row's transaction.
                                            Throw
                                        End Try
                                    End If
                                    ' Tax codes and prices pass through Val, so blank cells become
                                    ' 0. A 0 price or tax code then leaves the product's own
                                    ' figure unchanged in the product update below.
                                    batches.PurchaseTaxCode = Val(GetSpValue(Result, SpData, "PurchaseTaxCode", Row))
                                    batches.PurchasePrice = Val(GetSpValue(Result, SpData, "PurchasePrice", Row))
                                    ' A unit of 0, including a blank cell, is stored as 1.
                                    If Val(GetSpValue(Result, SpData, "PurchaseUnit", Row)) = 0 Then
                                        batches.PurchaseUnit = 1
                                    Else
                                        ' Units above 0 are copied as read.
                                        batches.PurchaseUnit = Val(GetSpValue(Result, SpData, "PurchaseUnit", Row))
                                    End If
                                    batches.SalesTaxCode = Val(GetSpValue(Result, SpData, "SalesTaxCode", Row))
                                    batches.SalePrice = Val(GetSpValue(Result, SpData, "SalePrice", Row))
                                    If Val(GetSpValue(Result, SpData, "SaleUnit", Row)) = 0 Then
                                        batches.SaleUnit = 1
                                    Else
                                        batches.SaleUnit = Val(GetSpValue(Result, SpData, "SaleUnit", Row))
                                    End If
                                    batches.MRP = Val(GetSpValue(Result, SpData, "MRP", Row))
                                    batches.SurchargeBeforeTax = Val(GetSpValue(Result, SpData, "SurchargeBeforeTax", Row))
                                    batches.SurchargeAfterTax = Val(GetSpValue(Result, SpData, "SurchargeAfterTax", Row))
                                    batches.ItemCost = Val(GetSpValue(Result, SpData, "ItemCost", Row))
                                    batches.Margin = Val(GetSpValue(Result, SpData, "Margin", Row))
                                    batches.MarginWithoutFreeOnCost = Val(GetSpValue(Result, SpData, "MarginWithoutFreeOnCost", Row))
                                    ' SupplierCode is copied without Val, so the grid text is kept
                                    ' as it is.
                                    batches.SupplierCode = GetSpValue(Result, SpData, "SupplierCode", Row)
                                    ' GrnNumber passes through Val, so a blank cell stores 0.
                                    batches.GrnNumber = Val(GetSpValue(Result, SpData, "GrnNumber", Row))
                                    batches.Rate1 = Val(GetSpValue(Result, SpData, "Rate1", Row))
                                    batches.Rate2 = Val(GetSpValue(Result, SpData, "Rate2", Row))
                                    ' The nested checks do the same job as the And test below: a
                                    ' blank value and "00/00/0000" both leave the date unset.
                                    If Trim(GetSpValue(Result, SpData, "LastReceivedDate", Row)) <> "" Then
                                        If Trim(GetSpValue(Result, SpData, "LastReceivedDate", Row)) <> "00/00/0000" Then
                                            batches.LastReceivedDate = Format(CDate(GetSpValue(Result, SpData, "LastReceivedDate", Row)), "dd/MM/yy")
                                        End If
                                    End If
                                    If Trim(GetSpValue(Result, SpData, "LastSaleDate", Row)) <> "" And Trim(GetSpValue(Result, SpData, "LastSaleDate", Row)) <> "00/00/0000" Then
                                        batches.LastSaleDate = Format(CDate(GetSpValue(Result, SpData, "LastSaleDate", Row)), "dd/MM/yy")
                                    End If
                                    ' ExciseDuty and RetailPrice pass through Val like the other
                                    ' numeric cells.
                                    batches.ExciseDuty = Val(GetSpValue(Result, SpData, "ExciseDuty", Row))
                                    batches.RetailPrice = Val(GetSpValue(Result, SpData, "RetailPrice", Row))
                                    ' Grid rows also go to location 1, as on the DataView path.
                                    batches.LocationId = 1
                                    batches.IsLocked = False
                                End If
                                ' Kept before the product update, so the stock value step at the
                                ' end uses this same code.
                                ChechProdEndWithotUpdate = batches.ProductCode
                                ' These copies are taken after both paths, so they hold the values
                                ' from whichever source the row came from.
                                NewMRP = batches.MRP
                                NewSalePrice = batches.SalePrice
                                NewMPrice = batches.PurchasePrice
                                NewCost = batches.ItemCost
                                NewSTaxCode = batches.SalesTaxCode
                                NewPTaxCode = batches.PurchaseTaxCode
                                NewPUnit = batches.PurchaseUnit
                                NewSaleUnit = batches.SaleUnit
                                ' The product's master prices and tax codes are overwritten only
                                ' by positive batch values, so a 0 or blank cell keeps the
                                ' existing figure. ItemCost is assigned to PurchasePrice after the
                                ' purchase price, so when both are positive the cost is what
                                ' stays.
                                Try
                                    ' The product is reloaded by the code found through OldCode,
                                    ' inside the batch's transaction.
                                    prod = New Product("ProductCode='" & batches.ProductCode & "'", con, trn, False)
                                    If NewMRP > 0 Then prod.MRP = NewMRP
                                    If NewSalePrice > 0 Then prod.SalePrice = NewSalePrice
                                    If NewMPrice > 0 Then prod.PurchasePrice = NewMPrice
                                    ' For example, PurchasePrice 10 with ItemCost 12 leaves the
                                    ' product's purchase price at 12. With ItemCost 0 it stays at
                                    ' 10.
                                    If NewCost > 0 Then prod.PurchasePrice = NewCost
                                    ' Tax codes of 0 from blank cells leave the product's codes as
                                    ' they were.
                                    If NewSTaxCode > 0 Then prod.SalesTaxCode = NewSTaxCode
                                    If NewPTaxCode > 0 Then prod.PurchaseTaxCode = NewPTaxCode
                                    If NewPUnit > 0 Then batches.PurchaseUnit = NewPUnit
                                    If NewSaleUnit > 0 Then batches.SaleUnit = NewSaleUnit
                                    ' If reloading or updating the product fails, the empty Catch
                                    ' lets the batch insert go ahead.
                                    prod.Update()
                                Catch ex As Exception
                                End Try
                                ' The batch row is written after the product, on the same
                                ' transaction.
                                batches.Update()
                                If SpData Is Nothing Then
                                    ' The batch's stock value uses ItemCost, read from the same
                                    ' source as the rest of the row.
                                    Batch.UpdateStockValue(BatchCode, Val(Result.Table.Rows(Row).Item("ItemCost")), con, trn)
                                Else
                                    ' The grid path reads ItemCost through GetSpValue.
                                    Batch.UpdateStockValue(BatchCode, Val(GetSpValue(Result, SpData, "ItemCost", Row)), con, trn)
                                End If
                                ' The product's stock value is refreshed for the month that starts
                                ' on the 1st of the current month. On 17 March 2024 the key is
                                ' "01/03/24".
                                ProductTrans.UpdateStockValue(Format(GetDate(Nothing, Nothing, ""), "01/MM/yy"), ChechProdEndWithotUpdate, con, trn)
                                ' Set only after the batch and both stock-value updates have run
                                ' without throwing.
                                blnUpdateSuccess = True
                                ' BatchCode advances only after a batch row reaches this line. A
                                ' failed row leaves the number for the next row to use.
                                BatchCode = BatchCode + 1
                            ' ExpiryBatches rows do nothing here. Each is marked 1 and counted in
                            ' neither total.
                            Case "ExpiryBatches"
                            ' The customer balance work is handed over whole to
                            ' UpdateCustomerBalance, together with the row's connection and
                            ' transaction.
                            Case "CBalance"
                                trn = con.BeginTransaction(IsolationLevel.ReadCommitted)
                                ' Its Boolean result becomes the insert flag. False leaves the row
                                ' marked but not counted.
                                blnUpdateSuccess = UpdateCustomerBalance(Result, SpData, Row, con, trn)
                            Case "Customer"

                                ' The customer and its statistics row are written in one
                                ' transaction, so a failure in either one undoes both.
                                trn = con.BeginTransaction(IsolationLevel.ReadCommitted)

                                If SpData Is Nothing Then
                                    ' LoadExcelData maps the DataView row using the form id.
                                    ' LoadExcelDataNew reads the grid and also receives
                                    ' FirstTimeImport.
                                    hs = LoadExcelData(Result.Table, Row, FormHeaderName, IsXML)
                                Else
                                    hs = LoadExcelDataNew(SpData, Result.Table, Row, FormHeaderName, IsXML, FirstTimeImport)
                                End If

                                ' The lookup runs inside the row's transaction. A missing customer
                                ' raises CustomerNotFoundException, which leads to the insert
                                ' path.
                                Try
                                    ' Customers are matched on the numeric value of the sheet
                                    ' code.
                                    SelectedCustomer = New Customer("CustomerCode=" & Val(hs("Customercode")), con, trn, False)

                                    If ShowUpdateInfo = 6 Then
                                        iMessageResult = 6
                                    Else
                                        ' The per-row prompt returns 6 for Yes (modify), 7 for No
                                        ' (leave the record and still mark the row as done) or 2
                                        ' for Cancel. For customers, Cancel rolls this row's
                                        ' transaction back and returns Result at once. The Finally
                                        ' block still closes the connection, but later rows and
                                        ' the import log are skipped.
                                        iMessageResult = DevExpress.XtraEditors.XtraMessageBox.Show("This Customer Code Already Exists! Do You Want To Modify?", "Import", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                                    End If

                                    If iMessageResult = 6 Then
                                        ' SetProperties loads the sheet row first, so the fields
                                        ' assigned after it override what it set.
                                        SelectedCustomer.SetProperties(hs)

                                        ' CDate parses the sheet text using the current culture.
                                        ' Text it cannot read throws, and the row handler then
                                        ' rolls back and marks the row 0.
                                        SelectedCustomer.Creationdate = Format(CDate(hs("Creationdate")), "dd/MM/yy")
                                        SelectedCustomer.ModifiedDate = Format(CDate(hs("ModifiedDate")), "dd/MM/yy")
                                        ' Oldcode keeps the customer code as it appears in the
                                        ' sheet, even when a new code is generated.
                                        SelectedCustomer.Oldcode = Val(hs("Customercode"))
                                        ' CSTType and CustomerMode pass through Val, so blank
                                        ' values store 0.
                                        SelectedCustomer.CSTType = Val(hs("Csttype"))
                                        SelectedCustomer.CustomerMode = Val(hs("Customermode"))

                                        Dim billtype As Double = Val(hs("BillType"))

                                        ' BillType selects the bill series the customer may use: 0
                                        ' is "C|", 1 is "D|", 2 is "O|" and 3 allows all three.
                                        ' Any other value leaves ValidSeries as SetProperties set
                                        ' it.
                                        If billtype = 0 Then
                                            SelectedCustomer.ValidSeries = "C|"
                                        ElseIf billtype = 1 Then
                                            SelectedCustomer.ValidSeries = "D|"
                                        ElseIf billtype = 2 Then
                                            SelectedCustomer.ValidSeries = "O|"
                                        ElseIf billtype = 3 Then
                                            SelectedCustomer.ValidSeries = "C|D|O|"
                                        End If

                                        ' When the "Billed,Delivery and Receipt- Salesman" option
                                        ' is 0, the sheet's salesman becomes the billing,
                                        ' collection and delivery salesman alike. A row with no
                                        ' salesman leaves all three unchanged.
                                        If Not hs("Salesmancode") Is Nothing Then
                                            If GetOptionParameter(3, "Billed,Delivery and Receipt- Salesman", True, False, Nothing, Nothing, Nothing) = 0 Then
                                                ' The same sheet salesman fills all three salesman
                                                ' fields.
                                                SelectedCustomer.CollectionSalesman = hs("Salesmancode")
                                                SelectedCustomer.Salesmancode = hs("Salesmancode")
                                                SelectedCustomer.DeliverySalesman = hs("Salesmancode")
                                            End If
                                        End If

                                        ' The update runs inside the row's transaction and is
                                        ' committed at RowEnd.
                                        SelectedCustomer.Update()

                                        ' Flags the row as modified for the totals.
                                        IsItemExisted = True

                                        If ShowUpdateInfo = 7 Then
                                            ' The all-rows question is shown only while the stored
                                            ' answer is still 7.
                                            ShowUpdateInfo = DevExpress.XtraEditors.XtraMessageBox.Show("Can I Modify All Rows?", "Import", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                                        End If
                                    ElseIf iMessageResult = 2 Then
                                        ' Rolls back this row's customer change before leaving.
                                        trn.Rollback()
                                        Return Result
                                    End If
                                Catch custnotfnd As CustomerNotFoundException
                                    ' A missing customer is inserted, with its statistics row
                                    ' written first in the same transaction.
                                    SelectedCustomer = New Customer(con, trn)
                                    ' The statistics row is bound to the same connection and
                                    ' transaction as the customer.
                                    objTrans = New CustomerTrans(con, trn)
                                    ' SetProperties copies the sheet row onto the new customer
                                    ' before the fixed fields below.
                                    SelectedCustomer.SetProperties(hs)
                                    SelectedCustomer.Creationdate = Format(CDate(hs("Creationdate")), "dd/MM/yy")
                                    SelectedCustomer.ModifiedDate = Format(CDate(hs("ModifiedDate")), "dd/MM/yy")
                                    SelectedCustomer.Oldcode = Val(hs("Customercode"))
                                    SelectedCustomer.CSTType = Val(hs("Csttype"))
                                    SelectedCustomer.CustomerMode = Val(hs("Customermode"))

                                    ' The bill series rule is the same as for an existing
                                    ' customer.
                                    Dim Bill_type As Double = Val(hs("BillType"))

                                    If Bill_type = 0 Then
                                        SelectedCustomer.ValidSeries = "C|"
                                    ElseIf Bill_type = 1 Then
                                        SelectedCustomer.ValidSeries = "D|"
                                    ElseIf Bill_type = 2 Then
                                        SelectedCustomer.ValidSeries = "O|"
                                    ElseIf Bill_type = 3 Then
                                        SelectedCustomer.ValidSeries = "C|D|O|"
                                    End If

                                    ' The salesman rule is the same as for an existing customer.
                                    If hs("Salesmancode") Is Nothing = False Then
                                        If GetOptionParameter(3, "Billed,Delivery and Receipt- Salesman", True, False, Nothing, Nothing, Nothing) = 0 Then
                                            SelectedCustomer.CollectionSalesman = hs("Salesmancode")
                                            SelectedCustomer.Salesmancode = hs("Salesmancode")
                                            SelectedCustomer.DeliverySalesman = hs("Salesmancode")
                                        End If
                                    End If

                                    ' With CodeGeneration 0, both codes are last customer code +
                                    ' 1, computed before either record is written. The
                                    ' CustomerTrans insert goes to a different table, so it does
                                    ' not move the customer's last code. Otherwise CustomerTrans
                                    ' takes the sheet's code.
                                    If CodeGeneration = 0 Then
                                        ' With last customer code 250, the statistics row and the
                                        ' customer both get 251.
                                        objTrans.Customercode = Val(GetLastCode("Customers", "CustomerCode", Nothing, Nothing, Nothing)) + 1
                                        SelectedCustomer.Customercode = Val(GetLastCode("Customers", "CustomerCode", Nothing, Nothing, Nothing)) + 1
                                    Else
                                        ' Here the customer's own code is left as SetProperties
                                        ' loaded it from the sheet.
                                        objTrans.Customercode = hs("Customercode")
                                    End If

                                    ' Every new customer gets a statistics row for the current
                                    ' month, keyed on the 1st of that month.
                                    objTrans.MonthOfStatistics = Format(GetDate(Nothing, Nothing, ""), "01/MM/yy")
                                    ' The statistics row is written before the customer.
                                    objTrans.Update()
                                    SelectedCustomer.Update()
                                    ' Counts the row as inserted.
                                    blnUpdateSuccess = True
                                End Try
                            ' CSeries rows do nothing in this loop and are marked 1 without being
                            ' counted.
                            Case "CSeries"
                            ' Both spellings of the product module share this branch.
                            Case "Product", "Products"
                                MsgCode = "Start"
                                ' One transaction covers the statistics row, the barcode and the
                                ' product of each new product, and also the update of an existing
                                ' one.
                                trn = con.BeginTransaction(IsolationLevel.ReadCommitted)
                                'Create an Hashtable to Load Excel Information 
                                'pass Result to LoadExceData Procedure to Get Hashtable 
                                If SpData Is Nothing Then
                                    MsgCode = "LoadExcelData For Row " & Row
                                    hs = LoadExcelData(Result.Table, Row, FormHeaderName, IsXML)
                                Else
                                    MsgCode = "LoadExcelDataNew For Row " & Row
                                    hs = LoadExcelDataNew(SpData, Result.Table, Row, FormHeaderName, IsXML, FirstTimeImport)
                                End If
                                ' Rows with a blank ProductName write nothing, and they are still
                                ' marked as done.
                                If Not Trim(hs("ProductName")) = Trim("") Then
                                    Try
                                        MsgCode = "ProductCheck For Row " & Row
                                        ' Existing products are matched on ProductCode as quoted
                                        ' text, so the sheet value is compared as text.
                                        SelectedProduct = New Product("ProductCode='" & Replace(hs("ProductCode"), "'", "''") & "'", con, trn, False)
                                        If Result.Table.Columns.Count > 5 Then MsgCode = "Before Assign To Code For Row " & Result.Table.Rows(Row).Item(4).ToString
                                        Vercode = SelectedProduct.ProductCode

                                        If ShowUpdateInfo = 6 Then
                                            iMessageResult = 6
                                        Else
                                            iMessageResult = DevExpress.XtraEditors.XtraMessageBox.Show("This Product Code Already Exists! Do You Want To Modify?", "Import", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                                        End If

                                        If iMessageResult = 6 Then
                                            MsgCode = "Before Set Property  For Row " & Row.ToString
                                            ' SetProperties applies the sheet values to the loaded
                                            ' product before the fields set below.
                                            SelectedProduct.SetProperties(hs)
                                            ' For DataView imports, the product's DivisionCode is
                                            ' set from its ManufacturerCode after the sheet values
                                            ' are applied.
                                            If SpData Is Nothing Then SelectedProduct.DivisionCode = SelectedProduct.ManufacturerCode
                                            ' Parsed with CDate using the current culture. An
                                            ' unreadable date makes the row fail and roll back.
                                            SelectedProduct.CreationDate = Format(CDate(hs("CreationDate")), "dd/MM/yy")
                                            SelectedProduct.ModifiedDate = Format(CDate(hs("ModifiedDate")), "dd/MM/yy")
                                            ' OldCode keeps the sheet's numeric product code. A
                                            ' non-numeric code is stored as 0.
                                            SelectedProduct.OldCode = CInt(Val(hs("ProductCode")))
                                            ' Stores the modified product inside the row's
                                            ' transaction.
                                            SelectedProduct.Update()
                                            ' Flags the row as modified for the totals.
                                            IsItemExisted = True
                                            If ShowUpdateInfo = 7 Then
                                                ShowUpdateInfo = DevExpress.XtraEditors.XtraMessageBox.Show("Can I Modify All Rows?", "Import", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                                            End If
                                        ElseIf iMessageResult = 2 Then
                                            ' Cancel here ends the whole import through
                                            ' RowCheckEnd, while the Customer branch returns
                                            ' Result instead.
                                            GoTo RowCheckEnd
                                        End If
                                    Catch pnfe As ProductNotFoundException
                                        ' A missing product is inserted together with a statistics
                                        ' row and, when the sheet has one, a barcode.
                                        SelectedProduct = New Product(con, trn)
                                        ' The statistics row is bound to the same transaction as
                                        ' the product.
                                        PtransObject = New ProductTrans(con, trn)
                                        MsgCode = "Before upd Pt " & Row.ToString
                                        'Add a Record to ProductTrans Table to Update No record is available First Time

                                        If CodeGeneration = 0 Then
                                            ' A new product always gets a ProductTrans row for the
                                            ' current month before the product itself, as the
                                            ' comment above says: the product needs a statistics
                                            ' record from its first import.
                                            PtransObject.ProductCode = Val(Product.GetLastProductCode(con, trn)) + 1
                                        Else
                                            ' Without code generation, the statistics row takes
                                            ' the numeric sheet code.
                                            PtransObject.ProductCode = Val(hs("ProductCode"))
                                        End If

                                        ' Keyed on the 1st of the current month, like every
                                        ' statistics row written in this method.
                                        PtransObject.MonthOfStatistics = Format(GetDate(Nothing, Nothing, ""), "01/MM/yy")
                                        ' Written before the barcode and the product.
                                        PtransObject.Update()
                                        If Result.Table.Columns.Count > 5 Then MsgCode = "Before setproperties " & Row.ToString & Result.Table.Rows(Row).Item(4)
                                        ' SetProperties loads the sheet row onto the new product
                                        ' before the barcode check and the code assignment.
                                        SelectedProduct.SetProperties(hs)
                                        ' Reset for each new product, so a barcode flag never
                                        ' carries over from an earlier row.
                                        blnIsBarcodeUpdated = False
                                        ' The barcode column is matched whatever its case. A
                                        ' barcode row is written only when the column is present
                                        ' and non-blank.
                                        For Each hde In hs
                                            ' Comparing the upper-case forms matches the key
                                            ' whatever its case.
                                            If hde.Key.ToString.ToUpper = "BarCodeDescription".ToUpper Then
                                                ' Any matching key sets the flag. The loop still
                                                ' goes on through the remaining keys.
                                                blnIsBarcodeUpdated = True
                                            End If
                                        Next
                                        MsgCode = "Before upd BarCode " & Row.ToString
                                        ' A barcode row needs both the flag and a non-blank value.
                                        If blnIsBarcodeUpdated Then
                                            If hs("BarCodeDescription").ToString.Trim <> "" Then
                                                ' The barcode is written within the product's
                                                ' transaction.
                                                objBarcode = New Barcode(con, trn)
                                                If CodeGeneration = 0 Then
                                                    objBarcode.Productcode = Val(Product.GetLastProductCode(con, trn)) + 1
                                                Else
                                                    ' Without code generation, the barcode takes the
                                                    ' numeric sheet code.
                                                    objBarcode.Productcode = Val(hs("ProductCode"))
                                                End If
                                                objBarcode.Barcode = hs("BarCodeDescription")
                                                ' UserName is stored as the barcode's creator.
                                                objBarcode.CreatedUser = UserName
                                                ' The barcode's creation date is today, not the
                                                ' sheet's date.
                                                objBarcode.CreatedDate = GetDate(Nothing, Nothing, "")
                                                objBarcode.Update()
                                            End If
                                        End If
                                        ' With CodeGeneration 0, ProductTrans, Barcode and Product
                                        ' each take GetLastProductCode + 1 inside the same
                                        ' transaction. They agree only because the Product row is
                                        ' written last. If Product.Update moved above the
                                        ' ProductTrans or Barcode steps, their later lookup would
                                        ' return one higher. For example, with last code 120, all
                                        ' three get 121 only in this order.
                                        If CodeGeneration = 0 Then
                                            SelectedProduct.ProductCode = Val(Product.GetLastProductCode(con, trn)) + 1
                                        Else
                                            ' Without code generation, the product keeps the
                                            ' numeric sheet code.
                                            SelectedProduct.ProductCode = Val(hs("ProductCode"))
                                        End If
                                        If Result.Table.Columns.Count > 5 Then MsgCode = "Before assign Old Code " & Row.ToString & Result.Table.Rows(Row).Item(4)
                                        SelectedProduct.OldCode = CInt(Val(hs("ProductCode")))
                                        ' The sheet's DivisionCode is stored as ManufacturerCode.
                                        ' For DataView imports, the sheet's ManufacturerCode is
                                        ' stored as DivisionCode.
                                        If hs.Contains("DivisionCode") Then SelectedProduct.ManufacturerCode = hs("DivisionCode")
                                        ' Only DataView imports copy ManufacturerCode into
                                        ' DivisionCode.
                                        If SpData Is Nothing Then
                                            If hs.Contains("ManufacturerCode") Then SelectedProduct.DivisionCode = hs("ManufacturerCode")
                                        End If
                                        ' A missing key leaves Strdt as Nothing, which VB's =
                                        ' treats as equal to "". Such products therefore also take
                                        ' today's date.
                                        Strdt = hs("CreationDate")
                                        ' A product without a CreationDate gets today's date for
                                        ' both its creation and modified dates.
                                        If Not Strdt = "" Then
                                            SelectedProduct.CreationDate = Format(CDate(hs("CreationDate")), "dd/MM/yy")
                                            SelectedProduct.ModifiedDate = Format(CDate(hs("ModifiedDate")), "dd/MM/yy")
                                        Else
                                            ' Today's date, formatted as dd/MM/yy like the sheet
                                            ' dates.
                                            SelectedProduct.CreationDate = Format(GetDate(Nothing, Nothing, ""), "dd/MM/yy")
                                            SelectedProduct.ModifiedDate = Format(GetDate(Nothing, Nothing, ""), "dd/MM/yy")
                                        End If
                                        ' The product row is written last, after the statistics
                                        ' row and the barcode.
                                        SelectedProduct.Update()
                                        ' Counts the row as inserted.
                                        blnUpdateSuccess = True
                                    End Try
                                End If

                            Case "Supplier"

                                ' The supplier and its statistics row share one transaction.
                                trn = con.BeginTransaction(IsolationLevel.ReadCommitted)

                                If SpData Is Nothing Then
                                    hs = LoadExcelData(Result.Table, Row, FormHeaderName, IsXML)
                                Else
                                    hs = LoadExcelDataNew(SpData, Result.Table, Row, FormHeaderName, IsXML, FirstTimeImport)
                                End If
                                Try
                                    ' Suppliers are matched on SupplierCode as quoted text, inside
                                    ' the row's transaction.
                                    SelectedSupplier = New Supplier("SupplierCode='" & Replace(hs("Suppliercode"), "'", "''") & "'", con, trn, False)
                                    ' Holds the existing supplier's code for the restore after
                                    ' SetProperties.
                                    Vercode = SelectedSupplier.Suppliercode

                                    If ShowUpdateInfo = 6 Then
                                        iMessageResult = 6
                                    Else
                                        iMessageResult = DevExpress.XtraEditors.XtraMessageBox.Show("This Supplier Code Already Exists! Do You Want To Modify?", "Import", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                                    End If

                                    If iMessageResult = 6 Then
                                        ' SetProperties copies every sheet column onto the record,
                                        ' so the key is restored from Vercode afterwards and the
                                        ' row cannot move to another code. The sheet code is kept
                                        ' in OldCode.
                                        SelectedSupplier.SetProperties(hs)
                                        SelectedSupplier.Suppliercode = Vercode
                                        SelectedSupplier.Creationdate = Format(CDate(hs("Creationdate")), "dd/MM/yy")
                                        SelectedSupplier.ModifiedDate = Format(CDate(hs("ModifiedDate")), "dd/MM/yy")
                                        SelectedSupplier.OldCode = hs("Suppliercode")
                                        SelectedSupplier.Update()
                                        IsItemExisted = True

                                        If ShowUpdateInfo = 7 Then
                                            ShowUpdateInfo = DevExpress.XtraEditors.XtraMessageBox.Show("Can I Modify All Rows?", "Import", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                                        End If
                                    ElseIf iMessageResult = 2 Then
                                        GoTo RowCheckEnd
                                    End If
                                Catch SupNotFnd As SupplierNotFoundException
                                    ' A missing supplier is inserted after its statistics row.
                                    SelectedSupplier = New Supplier(con, trn)
                                    ' The statistics row is bound to the same transaction as the
                                    ' supplier.
                                    SupTransObject = New SupplierTrans(con, trn)
                                    ' A new supplier keeps the sheet's code and gets a
                                    ' SupplierTrans row for the current month. No code is
                                    ' generated for suppliers.
                                    SupTransObject.Suppliercode = hs("Suppliercode")
                                    ' OldCode is assigned before SetProperties runs on the new
                                    ' supplier.
                                    SelectedSupplier.OldCode = hs("Suppliercode")
                                    SupTransObject.MonthOfStatistics = Format(GetDate(Nothing, Nothing, ""), "01/MM/yy")
                                    SupTransObject.Update()
                                    ' The new supplier's own code is whatever SetProperties loads
                                    ' from the sheet.
                                    SelectedSupplier.SetProperties(hs)
                                    SelectedSupplier.Creationdate = Format(CDate(hs("Creationdate")), "dd/MM/yy")
                                    SelectedSupplier.ModifiedDate = Format(CDate(hs("ModifiedDate")), "dd/MM/yy")
                                    ' The supplier and its statistics row are committed together
                                    ' at RowEnd.
                                    SelectedSupplier.Update()
                                    blnUpdateSuccess = True
                                End Try
                            ' Area rows open no transaction. trn stays Nothing for this module, so
                            ' RowEnd has nothing to commit.
                            Case "Area"
                                If SpData Is Nothing Then
                                    hs = LoadExcelData(Result.Table, Row, FormHeaderName, IsXML)
                                Else
                                    hs = LoadExcelDataNew(SpData, Result.Table, Row, FormHeaderName, IsXML, FirstTimeImport)
                                End If

                                Try
                                    ' Areas are matched on the numeric sheet code.
                                    SelectedArea = New Area("AreaCode=" & Val(hs("Areacode")), con, Nothing, False)
                                    Vercode = SelectedArea.Areacode

                                    If ShowUpdateInfo = 6 Then
                                        iMessageResult = 6
                                    Else
                                        iMessageResult = DevExpress.XtraEditors.XtraMessageBox.Show("This Area Code Already Exists! Do You Want To Modify?", "Import", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                                    End If

                                    If iMessageResult = 6 Then
                                        ' SetProperties runs first, so the code, OldCode and dates
                                        ' set after it take precedence.
                                        SelectedArea.SetProperties(hs)
                                        SelectedArea.Areacode = Val(Vercode)
                                        SelectedArea.OldCode = hs("Areacode")
                                        SelectedArea.CreationDate = Format(CDate(hs("CreationDate")), "dd/MM/yy")
                                        SelectedArea.ModifiedDate = Format(CDate(hs("ModifiedDate")), "dd/MM/yy")
                                        SelectedArea.Update()
                                        IsItemExisted = True
                                        If ShowUpdateInfo = 7 Then
                                            ShowUpdateInfo = DevExpress.XtraEditors.XtraMessageBox.Show("Can I Modify All Rows?", "Import", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                                        End If
                                    ElseIf iMessageResult = 2 Then
                                        GoTo RowCheckEnd
                                    End If
                                Catch ArNotFnd As AreaNotFoundException
                                    ' Built with trn, which is Nothing for Area imports.
                                    SelectedArea = New Area(con, trn)
                                    SelectedArea.SetProperties(hs)
                                    ' New areas follow CodeGeneration: last area code + 1 when it
                                    ' is 0, the sheet code otherwise. The sheet code always goes
                                    ' to OldCode.
                                    If CodeGeneration = 0 Then
                                        ' With last area code 40, the new area becomes 41.
                                        SelectedArea.Areacode = GetLastCode("Area", "AreaCode", Nothing, Nothing, Nothing) + 1
                                    Else
                                        SelectedArea.Areacode = hs("Areacode")
                                    End If
                                    ' For example, sheet code 7 imported with CodeGeneration 0 and
                                    ' last code 40 is stored as area 41 with OldCode 7.
                                    SelectedArea.OldCode = hs("Areacode")
                                    SelectedArea.CreationDate = Format(CDate(hs("CreationDate")), "dd/MM/yy")
                                    SelectedArea.ModifiedDate = Format(CDate(hs("ModifiedDate")), "dd/MM/yy")
                                    SelectedArea.Update()
                                    blnUpdateSuccess = True
                                End Try
                            ' Store rows open no transaction.
                            Case "Store"
                                If SpData Is Nothing Then
                                    hs = LoadExcelData(Result.Table, Row, FormHeaderName, IsXML)
                                Else
                                    hs = LoadExcelDataNew(SpData, Result.Table, Row, FormHeaderName, IsXML, FirstTimeImport)
                                End If
                                Try
                                    ' Stores are keyed on the sheet's customercode column, which
                                    ' also supplies OldCode and, when CodeGeneration is not 0, the
                                    ' new store's code.
                                    SelectedStore = New Store("storecode=" & Val(hs("customercode")), con, Nothing, False)
                                    ' The existing store's key, kept to be written back below.
                                    Vercode = SelectedStore.StoreCode

                                    If ShowUpdateInfo = 6 Then
                                        iMessageResult = 6
                                    Else
                                        iMessageResult = DevExpress.XtraEditors.XtraMessageBox.Show("This Store Code Already Exists! Do You Want To Modify?", "Import", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                                    End If

                                    If iMessageResult = 6 Then
                                        ' Store updates assign only the fields listed here, not
                                        ' the whole sheet row through SetProperties.
                                        SelectedStore.StoreCode = Val(Vercode)
                                        SelectedStore.OldCode = hs("customercode")
                                        ' The text fields pass through Convert.ToString, so a
                                        ' missing value is stored as an empty string.
                                        SelectedStore.StoreName = Convert.ToString(hs("StoreName"))
                                        SelectedStore.Address1 = Convert.ToString(hs("Address1"))
                                        SelectedStore.Address2 = Convert.ToString(hs("Address2"))
                                        SelectedStore.Address3 = Convert.ToString(hs("Address3"))
                                        SelectedStore.Phone = Convert.ToString(hs("Phone"))
                                        SelectedStore.TINNumber = Convert.ToString(hs("Tinnumber"))
                                        SelectedStore.DLNumber = Convert.ToString(hs("DLNumber"))
                                        SelectedStore.CreationDate = Format(CDate(hs("CreationDate")), "dd/MM/yy")
                                        SelectedStore.ModifiedDate = Format(CDate(hs("ModifiedDate")), "dd/MM/yy")
                                        SelectedStore.Update()
                                        IsItemExisted = True
                                        If ShowUpdateInfo = 7 Then
                                            ShowUpdateInfo = DevExpress.XtraEditors.XtraMessageBox.Show("Can I Modify All Rows?", "Import", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                                        End If
                                    ElseIf iMessageResult = 2 Then
                                        GoTo RowCheckEnd
                                    End If
                                Catch ArNotFnd As StoreNotFoundException
                                    SelectedStore = New Store(con, trn)
                                    ' With CodeGeneration 0 and last store code 12, the new store
                                    ' becomes 13.
                                    If CodeGeneration = 0 Then
                                        SelectedStore.StoreCode = GetLastCode("Stores", "Storecode", Nothing, Nothing, Nothing) + 1
                                    Else
                                        SelectedStore.StoreCode = hs("Customercode")
                                    End If
                                    ' As in the update path, Convert.ToString turns a missing
                                    ' value into an empty string rather than failing.
                                    SelectedStore.StoreName = Convert.ToString(hs("StoreName"))
                                    SelectedStore.Address1 = Convert.ToString(hs("Address1"))
                                    SelectedStore.Address2 = Convert.ToString(hs("Address2"))
                                    SelectedStore.Address3 = Convert.ToString(hs("Address3"))
                                    SelectedStore.Phone = Convert.ToString(hs("Phone"))
                                    SelectedStore.TINNumber = Convert.ToString(hs("Tinnumber"))
                                    SelectedStore.DLNumber = Convert.ToString(hs("DLNumber"))
                                    SelectedStore.CreationDate = Format(CDate(hs("CreationDate")), "dd/MM/yy")
                                    SelectedStore.ModifiedDate = Format(CDate(hs("ModifiedDate")), "dd/MM/yy")
                                    SelectedStore.Update()
                                    blnUpdateSuccess = True
                                End Try

                            ' Bank rows open no transaction.
                            Case "Bank"
                                If SpData Is Nothing Then
                                    hs = LoadExcelData(Result.Table, Row, FormHeaderName, IsXML)
                                Else
                                    hs = LoadExcelDataNew(SpData, Result.Table, Row, FormHeaderName, IsXML, FirstTimeImport)
                                End If
                                Try
                                    ' Banks are matched on the numeric sheet code.
                                    SelectedBank = New Bank("BankCode=" & Val(hs("Bankcode")), con, Nothing, False)
                                    Vercode = SelectedBank.Bankcode

                                    If ShowUpdateInfo = 6 Then
                                        iMessageResult = 6
                                    Else
                                        iMessageResult = DevExpress.XtraEditors.XtraMessageBox.Show("This Bank Code Already Exists! Do You Want To Modify?", "Import", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                                    End If

                                    If iMessageResult = 6 Then
                                        SelectedBank.SetProperties(hs)
                                        SelectedBank.OldCode = hs("Bankcode")
                                        SelectedBank.CreationDate = Format(CDate(hs("CreationDate")), "dd/MM/yy")
                                        SelectedBank.ModifiedDate = Format(CDate(hs("ModifiedDate")), "dd/MM/yy")
                                        ' Restores the existing key after SetProperties, so the
                                        ' update stays on the same bank.
                                        SelectedBank.Bankcode = Val(Vercode)
                                        SelectedBank.Update()
                                        IsItemExisted = True
                                        If ShowUpdateInfo = 7 Then
                                            ShowUpdateInfo = DevExpress.XtraEditors.XtraMessageBox.Show("Can I Modify All Rows?", "Import", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                                        End If
                                    ElseIf iMessageResult = 2 Then
                                        GoTo RowCheckEnd
                                    End If
                                Catch ArNotFnd As BankNotFoundException
                                    SelectedBank = New Bank(con, trn)
                                    SelectedBank.SetProperties(hs)
                                    ' New banks are always numbered last bank code + 1, whatever
                                    ' CodeGeneration is. The sheet's code is kept only as OldCode.
                                    SelectedBank.Bankcode = GetLastCode("Bank", "Bankcode", Nothing, Nothing, Nothing) + 1
                                    ' For example, sheet code 5 with last bank code 18 is stored
                                    ' as bank 19 with OldCode 5.
                                    SelectedBank.OldCode = hs("Bankcode")
                                    SelectedBank.CreationDate = Format(CDate(hs("CreationDate")), "dd/MM/yy")
                                    SelectedBank.ModifiedDate = Format(CDate(hs("ModifiedDate")), "dd/MM/yy")
                                    SelectedBank.Update()
                                    blnUpdateSuccess = True
                                End Try

                            ' Company rows open no transaction.
                            Case "Company"
                                If SpData Is Nothing Then
                                    hs = LoadExcelData(Result.Table, Row, FormHeaderName, IsXML)
                                Else
                                    hs = LoadExcelDataNew(SpData, Result.Table, Row, FormHeaderName, IsXML, FirstTimeImport)
                                End If
                                Try
                                    ' Companies are matched on the numeric sheet code.
                                    SelectedCompany = New Company("CompanyCode=" & Val(hs("companycode")), con, Nothing, False)
                                    Vercode = SelectedCompany.Companycode

                                    If ShowUpdateInfo = 6 Then
                                        iMessageResult = 6
                                    Else
                                        iMessageResult = DevExpress.XtraEditors.XtraMessageBox.Show("This Company Code Already Exists! Do You Want To Modify?", "Import", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                                    End If

                                    If iMessageResult = 6 Then
                                        SelectedCompany.SetProperties(hs)
                                        ' Restores the existing key after SetProperties.
                                        SelectedCompany.Companycode = Val(Vercode)
                                        SelectedCompany.OldCode = hs("Companycode")
                                        SelectedCompany.CreationDate = Format(CDate(hs("CreationDate")), "dd/MM/yy")
                                        SelectedCompany.ModifiedDate = Format(CDate(hs("ModifiedDate")), "dd/MM/yy")
                                        SelectedCompany.Update()
                                        IsItemExisted = True
                                        If ShowUpdateInfo = 7 Then
                                            ShowUpdateInfo = DevExpress.XtraEditors.XtraMessageBox.Show("Can I Modify All Rows?", "Import", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                                        End If
                                    ElseIf iMessageResult = 2 Then
                                        GoTo RowCheckEnd
                                    End If
                                Catch CompanyNotFnd As CompanyNotFoundException
                                    SelectedCompany = New Company(con, trn)
                                    SelectedCompany.SetProperties(hs)
                                    ' New companies are always numbered last company code + 1,
                                    ' whatever CodeGeneration is. The sheet's code is kept in
                                    ' OldCode.
                                    SelectedCompany.Companycode = GetLastCode("Company", "Companycode", Nothing, Nothing, Nothing) + 1
                                    ' For example, with last company code 3 the new company
                                    ' becomes 4, and the sheet code is kept as OldCode.
                                    SelectedCompany.OldCode = hs("Companycode")
                                    SelectedCompany.CreationDate = Format(CDate(hs("CreationDate")), "dd/MM/yy")
                                    SelectedCompany.ModifiedDate = Format(CDate(hs("ModifiedDate")), "dd/MM/yy")
                                    SelectedCompany.Update()
                                    blnUpdateSuccess = True
                                End Try
                            ' Manufacturer rows open no transaction.
                            Case "Manufact"
                                If SpData Is Nothing Then
                                    hs = LoadExcelData(Result.Table, Row, FormHeaderName, IsXML)
                                Else
                                    hs = LoadExcelDataNew(SpData, Result.Table, Row, FormHeaderName, IsXML, FirstTimeImport)
                                End If
                                Try
                                    ' Matched on ManufacturerCode as quoted text. Convert.ToString
                                    ' turns a missing code into an empty string before the quotes
                                    ' are doubled.
                                    SelectedManufacturer = New Manufacturer("ManufacturerCode='" & Replace(Convert.ToString(hs("Manufacturercode")), "'", "''") & "'", con, Nothing, False)
                                    Vercode = SelectedManufacturer.Manufacturercode

                                    If ShowUpdateInfo = 6 Then
                                        iMessageResult = 6
                                    Else
                                        iMessageResult = DevExpress.XtraEditors.XtraMessageBox.Show("This Manufacturer Code Already Exists! Do You Want To Modify?", "Import", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                                    End If

                                    If iMessageResult = 6 Then
                                        SelectedManufacturer.SetProperties(hs)
                                        ' Restored as text, since manufacturer codes are compared
                                        ' as text.
                                        SelectedManufacturer.Manufacturercode = Vercode
                                        SelectedManufacturer.OldCode = hs("Manufacturercode")
                                        SelectedManufacturer.CreationDate = Format(CDate(hs("CreationDate")), "dd/MM/yy")
                                        SelectedManufacturer.ModifiedDate = Format(CDate(hs("ModifiedDate")), "dd/MM/yy")
                                        SelectedManufacturer.Update()
                                        IsItemExisted = True
                                        If ShowUpdateInfo = 7 Then
                                            ShowUpdateInfo = DevExpress.XtraEditors.XtraMessageBox.Show("Can I Modify All Rows?", "Import", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                                        End If
                                    ElseIf iMessageResult = 2 Then
                                        GoTo RowCheckEnd
                                    End If
                                Catch NotFnd As ManufacturerNotFoundException
                                    ' A new manufacturer takes whatever code SetProperties loads
                                    ' from the sheet. None is generated here.
                                    SelectedManufacturer = New Manufacturer(con, trn)
                                    SelectedManufacturer.SetProperties(hs)
                                    SelectedManufacturer.OldCode = hs("Manufacturercode")
                                    SelectedManufacturer.CreationDate = Format(CDate(hs("CreationDate")), "dd/MM/yy")
                                    SelectedManufacturer.ModifiedDate = Format(CDate(hs("ModifiedDate")), "dd/MM/yy")
                                    SelectedManufacturer.Update()
                                    blnUpdateSuccess = True
                                End Try
                            ' Both salesman module names share this branch.
                            Case "Sman", "Salesman"
                                ' The sales rep and its statistics row share one transaction.
                                trn = con.BeginTransaction(IsolationLevel.ReadCommitted)

                                If SpData Is Nothing Then
                                    hs = LoadExcelData(Result.Table, Row, FormHeaderName, IsXML)
                                Else
                                    hs = LoadExcelDataNew(SpData, Result.Table, Row, FormHeaderName, IsXML, FirstTimeImport)
                                End If
                                Try
                                    ' Matched on the numeric sales rep code, inside the row's
                                    ' transaction.
                                    SelectedSalesRep = New SalesRep("Salesmancode=" & Val(hs("Salesmancode")), con, trn, False)
                                    Vercode = SelectedSalesRep.Salesmancode

                                    If ShowUpdateInfo = 6 Then
                                        iMessageResult = 6
                                    Else
                                        iMessageResult = DevExpress.XtraEditors.XtraMessageBox.Show("This Salesman Code Already Exists! Do You Want To Modify?", "Import", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                                    End If

                                    If iMessageResult = 6 Then
                                        SelectedSalesRep.SetProperties(hs)
                                        SelectedSalesRep.OldCode = hs("Salesmancode")
                                        ' Restores the existing key after SetProperties.
                                        SelectedSalesRep.Salesmancode = Vercode
                                        SelectedSalesRep.CreationDate = Format(CDate(hs("CreationDate")), "dd/MM/yy")
                                        SelectedSalesRep.ModifiedDate = Format(CDate(hs("ModifiedDate")), "dd/MM/yy")
                                        SelectedSalesRep.Update()
                                        IsItemExisted = True
                                        If ShowUpdateInfo = 7 Then
                                            ShowUpdateInfo = DevExpress.XtraEditors.XtraMessageBox.Show("Can I Modify All Rows?", "Import", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                                        End If
                                    ElseIf iMessageResult = 2 Then
                                        GoTo RowCheckEnd
                                    End If
                                Catch sman As SalesRepNotFoundException
                                    SelectedSalesRep = New SalesRep(con, trn)
                                    SRtranObj = New SalesRepTrans(con, trn)
                                    ' With CodeGeneration 0, both codes are last SalesRep code +
                                    ' 1, computed before either record is written. The
                                    ' SalesRepTrans insert goes to a different table and does not
                                    ' change that value.
                                    If CodeGeneration = 0 Then
                                        SRtranObj.Salesmancode = GetLastCode("SalesRep", "Salesmancode", Nothing, Nothing, Nothing) + 1
                                        SelectedSalesRep.Salesmancode = GetLastCode("SalesRep", "Salesmancode", Nothing, Nothing, Nothing) + 1
                                    Else
                                        ' Without code generation, both records take the sheet
                                        ' code.
                                        SRtranObj.Salesmancode = hs("Salesmancode")
                                        SelectedSalesRep.Salesmancode = hs("Salesmancode")
                                    End If
                                    ' The statistics row is keyed on the 1st of the current month.
                                    SRtranObj.MonthOfStatistics = Format(GetDate(Nothing, Nothing, ""), "01/MM/yy")
                                    ' Written before the sales rep row, on the same transaction.
                                    SRtranObj.Update()
                                    SelectedSalesRep.SetProperties(hs)
                                    SelectedSalesRep.OldCode = hs("Salesmancode")
                                    SelectedSalesRep.CreationDate = Format(CDate(hs("CreationDate")), "dd/MM/yy")
                                    SelectedSalesRep.ModifiedDate = Format(CDate(hs("ModifiedDate")), "dd/MM/yy")
                                    SelectedSalesRep.Update()
                                    blnUpdateSuccess = True

                                End Try
                            ' Tax, User, Location and CreditDebitMaster rows only build an empty
                            ' record. Nothing is written, and each row is marked 1 without being
                            ' counted.
                            Case "Tax"
                                TaxInfo = New Tax(con, Nothing)
                            Case "User"
                                UserInfo = New User(con, Nothing)
                            Case "Location"
                                SelectedLocation = New Location(con, Nothing)
                            ' Both scheme module names share this branch. FormHeaderName is still
                            ' 0 here, because setup skips the MasterForms lookup for these
                            ' modules.
                            Case "Schem", "FREESCHM"

                                If SpData Is Nothing Then
                                    ' Scheme rows use their own loaders, which take no
                                    ' FirstTimeImport flag.
                                    hs = LoadExcelDataFreeSchem(Result.Table, Row, FormHeaderName, IsXML)
                                Else
                                    hs = LoadExcelDataFreeSchemNew(SpData, Result.Table, Row, FormHeaderName, IsXML)
                                End If

                                Try
                                    ' Schemes open no transaction.
                                    Result1 = New FreeScheme(con, Nothing)
                                    ' Schemes are always inserted as new records; no existing
                                    ' scheme is looked up and no prompt is shown.
                                    iMessageResult = 6
                                    If iMessageResult = 6 Then

                                        ' SetProperties loads the row before the zero check, so
                                        ' even the rows that are skipped are mapped first.
                                        Result1.SetProperties(hs)
                                        ' A scheme row with zero order quantity, free quantity and
                                        ' discount is skipped entirely. The jump to NextRow
                                        ' bypasses the commit, the status mark and the progress
                                        ' update, so the row stays unmarked and is read again on
                                        ' the next run.
                                        If Val(hs("Orderquantity")) = 0 And Val(hs("Freequantity")) = 0 And Val(hs("Discountvalue")) = 0 Then
                                            GoTo NextRow
                                        End If
                                        ' FSF is the ratio of ordered to free quantity. For
                                        ' example, 12 ordered with 2 free gives 6.
                                        If Val(hs("Freequantity")) <> 0 Then Result1.FSF = Val(hs("Orderquantity") / hs("Freequantity"))
                                        ' The scheme's batch is the first row returned for the
                                        ' free product's free-stock batches, or else its last
                                        ' batch. Columns 0 and 9 of that row supply the code and
                                        ' description. If both queries return no rows, the batch
                                        ' fields are left as SetProperties set them.
                                        dTable = GetFreeStockBatchInformation(Val(hs("Freeproductcode")))
                                        ' A free-stock batch is tried first, and the product's
                                        ' last batch is the fallback.
                                        If Not dTable.Rows.Count = 0 Then
                                            Result1.BatchCode = Val(dTable.Rows(0).Item(0))
                                            Result1.BatchDescription = CType(dTable.Rows(0).Item(9), String)
                                        Else
                                            dTable = GetLastBatchInformation(Val(hs("Freeproductcode")))
                                            If Not dTable.Rows.Count = 0 Then
                                                Result1.BatchCode = Val(dTable.Rows(0).Item(0))
                                                Result1.BatchDescription = CType(dTable.Rows(0).Item(9), String)
                                            End If
                                        End If
                                        ' A scheme is valid while today is on or before its
                                        ' Todate. One that has already ended is still imported,
                                        ' with IsValid set to 0.
                                        If GetDate(Nothing, Nothing, "") <= hs("Todate") Then
                                            Result1.IsValid = 1
                                        Else
                                            Result1.IsValid = 0
                                        End If
                                        ' Every scheme written here is flagged as imported, with
                                        ' its creation and import dates set to today.
                                        Result1.IsImported = True
                                        Result1.Creationdate = GetDate(Nothing, Nothing, "")
                                        Result1.Importeddate = GetDate(Nothing, Nothing, "")
                                        ' Written with no transaction.
                                        Result1.Update()
                                        blnUpdateSuccess = True
                                    ElseIf iMessageResult = 2 Then
                                        GoTo RowCheckEnd
                                    End If
                                Catch Exp As Exception
                                    ' Rethrowing sends the error to the row-level handler, which
                                    ' logs it and marks the row 0 instead of ending the import.
                                    Throw Exp
                                End Try

                            ' City rows open no transaction.
                            Case "City"

                                If SpData Is Nothing Then
                                    hs = LoadExcelData(Result.Table, Row, FormHeaderName, IsXML)
                                Else
                                    hs = LoadExcelDataNew(SpData, Result.Table, Row, FormHeaderName, IsXML, FirstTimeImport)
                                End If
                                Try
                                    ' Cities are matched on the numeric sheet code.
                                    SelectedCity = New City("CityCode=" & Val(hs("Citycode")), con, Nothing, False)
                                    Vercode = SelectedCity.CityCode

                                    If ShowUpdateInfo = 6 Then
                                        iMessageResult = 6
                                    Else
                                        iMessageResult = DevExpress.XtraEditors.XtraMessageBox.Show("This City Code Already Exists! Do You Want To Modify?", "Import", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                                    End If

                                    If iMessageResult = 6 Then
                                        SelectedCity.SetProperties(hs)
                                        ' Restores the existing key after SetProperties.
                                        SelectedCity.CityCode = Val(Vercode)
                                        SelectedCity.OldCode = hs("CityCode")
                                        SelectedCity.CreationDate = Format(CDate(hs("CreationDate")), "dd/MM/yy")
                                        SelectedCity.ModifiedDate = Format(CDate(hs("ModifiedDate")), "dd/MM/yy")
                                        SelectedCity.Update()
                                        IsItemExisted = True
                                        If ShowUpdateInfo = 7 Then
                                            ShowUpdateInfo = DevExpress.XtraEditors.XtraMessageBox.Show("Can I Modify All Rows?", "Import", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                                        End If
                                    ElseIf iMessageResult = 2 Then
                                        GoTo RowCheckEnd
                                    End If
                                Catch CityNotFnd As CityNotFoundException
                                    SelectedCity = New City(con, trn)
                                    SelectedCity.SetProperties(hs)
                                    ' New cities are always numbered last city code + 1, whatever
                                    ' CodeGeneration is. The sheet's code survives only as
                                    ' OldCode.
                                    SelectedCity.CityCode = GetLastCode("City", "CityCode", Nothing, Nothing, Nothing) + 1
                                    SelectedCity.OldCode = hs("CityCode")
                                    SelectedCity.CreationDate = Format(CDate(hs("CreationDate")), "dd/MM/yy")
                                    SelectedCity.ModifiedDate = Format(CDate(hs("ModifiedDate")), "dd/MM/yy")
                                    SelectedCity.Update()
                                    blnUpdateSuccess = True
                                End Try

                            ' State rows open no transaction.
                            Case "State"
                                If SpData Is Nothing Then
                                    hs = LoadExcelData(Result.Table, Row, FormHeaderName, IsXML)
                                Else
                                    hs = LoadExcelDataNew(SpData, Result.Table, Row, FormHeaderName, IsXML, FirstTimeImport)
                                End If
                                Try
                                    ' States are matched on the numeric sheet code.
                                    SelectedState = New State("StateCode=" & Val(hs("Statecode")), con, Nothing, False)
                                    Vercode = SelectedState.StateCode

                                    If ShowUpdateInfo = 6 Then
                                        iMessageResult = 6
                                    Else
                                        iMessageResult = DevExpress.XtraEditors.XtraMessageBox.Show("This State Code Already Exists! Do You Want To Modify?", "Import", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                                    End If

                                    If iMessageResult = 6 Then
                                        SelectedState.SetProperties(hs)
                                        ' Restores the existing key after SetProperties.
                                        SelectedState.StateCode = Val(Vercode)
                                        SelectedState.OldCode = hs("StateCode")
                                        SelectedState.CreationDate = Format(CDate(hs("CreationDate")), "dd/MM/yy")
                                        SelectedState.ModifiedDate = Format(CDate(hs("ModifiedDate")), "dd/MM/yy")
                                        SelectedState.Update()
                                        IsItemExisted = True
                                        If ShowUpdateInfo = 7 Then
                                            ShowUpdateInfo = DevExpress.XtraEditors.XtraMessageBox.Show("Can I Modify All Rows?", "Import", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                                        End If
                                    ElseIf iMessageResult = 2 Then
                                        GoTo RowCheckEnd
                                    End If
                                Catch StateNotFnd As StateNotFoundException
                                    SelectedState = New State(con, trn)
                                    SelectedState.SetProperties(hs)
                                    ' New states are always numbered last state code + 1, whatever
                                    ' CodeGeneration is. The sheet's code survives only as
                                    ' OldCode.
                                    SelectedState.StateCode = GetLastCode("State", "StateCode", Nothing, Nothing, Nothing) + 1
                                    SelectedState.OldCode = hs("StateCode")
                                    SelectedState.CreationDate = Format(CDate(hs("CreationDate")), "dd/MM/yy")
                                    SelectedState.ModifiedDate = Format(CDate(hs("ModifiedDate")), "dd/MM/yy")
                                    SelectedState.Update()
                                    blnUpdateSuccess = True
                                End Try

                            ' Product strength rows open no transaction.
                            Case "ProductStrength"
                                If SpData Is Nothing Then
                                    hs = LoadExcelData(Result.Table, Row, FormHeaderName, IsXML)
                                Else
                                    hs = LoadExcelDataNew(SpData, Result.Table, Row, FormHeaderName, IsXML, FirstTimeImport)
                                End If
                                Try
                                    ' Matched on the numeric strength code.
                                    SelectedProductStrength = New ProductStrength("ProductStrengthCode=" & Val(hs("ProductStrengthcode")), con, Nothing, False)
                                    Vercode = SelectedProductStrength.ProductStrengthCode

                                    If ShowUpdateInfo = 6 Then
                                        iMessageResult = 6
                                    Else
                                        iMessageResult = DevExpress.XtraEditors.XtraMessageBox.Show("This ProductStrength Code Already Exists! Do You Want To Modify?", "Import", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                                    End If

                                    If iMessageResult = 6 Then
                                        SelectedProductStrength.SetProperties(hs)
                                        ' Restores the existing key. This update writes no OldCode
                                        ' either.
                                        SelectedProductStrength.ProductStrengthCode = Val(Vercode)
                                        SelectedProductStrength.CreationDate = Format(CDate(hs("CreationDate")), "dd/MM/yy")
                                        SelectedProductStrength.ModifiedDate = Format(CDate(hs("ModifiedDate")), "dd/MM/yy")
                                        SelectedProductStrength.Update()
                                        IsItemExisted = True
                                        If ShowUpdateInfo = 7 Then
                                            ShowUpdateInfo = DevExpress.XtraEditors.XtraMessageBox.Show("Can I Modify All Rows?", "Import", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                                        End If
                                    ElseIf iMessageResult = 2 Then
                                        GoTo RowCheckEnd
                                    End If
                                Catch ProductStrengthNotFnd As ProductStrengthNotFoundException
                                    SelectedProductStrength = New ProductStrength(con, trn)
                                    SelectedProductStrength.SetProperties(hs)
                                    ' New strengths are always numbered last strength code + 1,
                                    ' whatever CodeGeneration is. No OldCode is kept for them.
                                    SelectedProductStrength.ProductStrengthCode = (GetLastCode("ProductStrength", "ProductStrengthCode", Nothing, Nothing, Nothing) + 1)
                                    SelectedProductStrength.CreationDate = Format(CDate(hs("CreationDate")), "dd/MM/yy")
                                    SelectedProductStrength.ModifiedDate = Format(CDate(hs("ModifiedDate")), "dd/MM/yy")
                                    SelectedProductStrength.Update()
                                    blnUpdateSuccess = True
                                End Try
                            ' Product group rows open no transaction.
                            Case "ProductGroup"
                                If SpData Is Nothing Then
                                    hs = LoadExcelData(Result.Table, Row, FormHeaderName, IsXML)
                                Else
                                    hs = LoadExcelDataNew(SpData, Result.Table, Row, FormHeaderName, IsXML, FirstTimeImport)
                                End If
                                Try
                                    ' Matched on the numeric group code.
                                    SelectedProductGroup = New ProductGroup("ProductGroupCode=" & Val(hs("ProductGroupcode")), con, Nothing, False)
                                    Vercode = SelectedProductGroup.ProductGroupCode

                                    If ShowUpdateInfo = 6 Then
                                        iMessageResult = 6
                                    Else
                                        iMessageResult = DevExpress.XtraEditors.XtraMessageBox.Show("This ProductGroup Code Already Exists! Do You Want To Modify?", "Import", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                                    End If

                                    If iMessageResult = 6 Then
                                        SelectedProductGroup.SetProperties(hs)
                                        ' Restores the existing key. This update writes no OldCode
                                        ' either.
                                        SelectedProductGroup.ProductGroupCode = Val(Vercode)
                                        SelectedProductGroup.CreationDate = Format(CDate(hs("CreationDate")), "dd/MM/yy")
                                        SelectedProductGroup.ModifiedDate = Format(CDate(hs("ModifiedDate")), "dd/MM/yy")
                                        SelectedProductGroup.Update()
                                        IsItemExisted = True
                                        If ShowUpdateInfo = 7 Then
                                            ShowUpdateInfo = DevExpress.XtraEditors.XtraMessageBox.Show("Can I Modify All Rows?", "Import", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                                        End If
                                    ElseIf iMessageResult = 2 Then
                                        GoTo RowCheckEnd
                                    End If
                                Catch ProductGroupNotFnd As ProductGroupNotFoundException
                                    SelectedProductGroup = New ProductGroup(con, trn)
                                    SelectedProductGroup.SetProperties(hs)
                                    ' New product groups are always numbered last group code + 1,
                                    ' whatever CodeGeneration is. No OldCode is kept for them.
                                    SelectedProductGroup.ProductGroupCode = (GetLastCode("ProductGroup", "ProductGroupCode", Nothing, Nothing, Nothing) + 1)
                                    SelectedProductGroup.CreationDate = Format(CDate(hs("CreationDate")), "dd/MM/yy")
                                    SelectedProductGroup.ModifiedDate = Format(CDate(hs("ModifiedDate")), "dd/MM/yy")
                                    SelectedProductGroup.Update()
                                    blnUpdateSuccess = True
                                End Try
                            ' Packing rows open no transaction.
                            Case "Packing"
                                If SpData Is Nothing Then
                                    hs = LoadExcelData(Result.Table, Row, FormHeaderName, IsXML)
                                Else
                                    hs = LoadExcelDataNew(SpData, Result.Table, Row, FormHeaderName, IsXML, FirstTimeImport)
                                End If
                                Try
                                    ' Matched on the numeric packing code.
                                    SelectedPacking = New Packing("PackingCode=" & Val(hs("Packingcode")), con, Nothing, False)
                                    Vercode = SelectedPacking.PackingCode

                                    If ShowUpdateInfo = 6 Then
                                        iMessageResult = 6
                                    Else
                                        iMessageResult = DevExpress.XtraEditors.XtraMessageBox.Show("This Packing Code Already Exists! Do You Want To Modify?", "Import", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                                    End If

                                    If iMessageResult = 6 Then
                                        SelectedPacking.SetProperties(hs)
                                        ' Restores the existing key. This update writes no OldCode
                                        ' either.
                                        SelectedPacking.PackingCode = Val(Vercode)
                                        SelectedPacking.CreationDate = Format(CDate(hs("CreationDate")), "dd/MM/yy")
                                        SelectedPacking.ModifiedDate = Format(CDate(hs("ModifiedDate")), "dd/MM/yy")
                                        SelectedPacking.Update()
                                        IsItemExisted = True
                                        If ShowUpdateInfo = 7 Then
                                            ShowUpdateInfo = DevExpress.XtraEditors.XtraMessageBox.Show("Can I Modify All Rows?", "Import", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                                        End If
                                    ElseIf iMessageResult = 2 Then
                                        GoTo RowCheckEnd
                                    End If
                                Catch PackingNotFnd As PackingNotFoundException
                                    SelectedPacking = New Packing(con, trn)
                                    SelectedPacking.SetProperties(hs)
                                    ' New packings are always numbered last packing code + 1,
                                    ' whatever CodeGeneration is. No OldCode is kept for them.
                                    SelectedPacking.PackingCode = (GetLastCode("Packing", "PackingCode", Nothing, Nothing, Nothing) + 1)
                                    SelectedPacking.CreationDate = Format(CDate(hs("CreationDate")), "dd/MM/yy")
                                    SelectedPacking.ModifiedDate = Format(CDate(hs("ModifiedDate")), "dd/MM/yy")
                                    SelectedPacking.Update()
                                    blnUpdateSuccess = True
                                End Try
                            Case "CreditDebitMaster"
                                CrDbtMaster = New CreditDebitMaster(con, Nothing)
                            Case "Division"
                                ' The division and its statistics row share one transaction.
                                trn = con.BeginTransaction(IsolationLevel.ReadCommitted)
                                If SpData Is Nothing Then
                                    hs = LoadExcelData(Result.Table, Row, FormHeaderName, IsXML)
                                Else
                                    hs = LoadExcelDataNew(SpData, Result.Table, Row, FormHeaderName, IsXML, FirstTimeImport)
                                End If
                                Try
                                    ' Matched on DivisionCode as quoted text, inside the row's
                                    ' transaction.
                                    SelectedDivision = New Division("DivisionCode='" & Replace(hs("DivisionCode"), "'", "''") & "'", con, trn, False)
                                    Vercode = SelectedDivision.DivisionCode

                                    If ShowUpdateInfo = 6 Then
                                        iMessageResult = 6
                                    Else
                                        iMessageResult = DevExpress.XtraEditors.XtraMessageBox.Show("This Division Code Already Exists! Do You Want To Modify?", "Import", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                                    End If

                                    If iMessageResult = 6 Then
                                        SelectedDivision.SetProperties(hs)
                                        ' Restored as text, since division codes are compared as
                                        ' text.
                                        SelectedDivision.DivisionCode = Vercode
                                        ' The manufacturer of an existing division is replaced
                                        ' only when the sheet supplies one, so the current link is
                                        ' not blanked.
                                        If hs("Manufacturercode") <> Nothing Then SelectedDivision.Manufacturercode = hs("Manufacturercode")
                                        SelectedDivision.OldCode = hs("DivisionCode")
                                        SelectedDivision.CreationDate = Format(CDate(hs("CreationDate")), "dd/MM/yy")
                                        SelectedDivision.ModifiedDate = Format(CDate(hs("ModifiedDate")), "dd/MM/yy")
                                        SelectedDivision.Update()

                                        IsItemExisted = True
                                        If ShowUpdateInfo = 7 Then
                                            ShowUpdateInfo = DevExpress.XtraEditors.XtraMessageBox.Show("Can I Modify All Rows?", "Import", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                                        End If
                                    ElseIf iMessageResult = 2 Then
                                        GoTo RowCheckEnd
                                    End If
                                Catch CCNotFnd As DivisionNotFoundException
                                    ' A missing division is inserted after its statistics row.
                                    SelectedDivision = New Division(con, trn)
                                    DTranObj = New DivisionTrans(con, trn)
                                    ' A new division keeps the sheet's code and gets a
                                    ' DivisionTrans row for the current month, carrying its
                                    ' manufacturer.
                                    DTranObj.DivisionCode = hs("DivisionCode")
                                    SelectedDivision.OldCode = hs("DivisionCode")
                                    ' The statistics row carries the sheet's manufacturer.
                                    DTranObj.Manufacturercode = hs("Manufacturercode")
                                    DTranObj.MonthOfStatistics = (Format(GetDate(Nothing, Nothing, ""), "01/MM/yy"))
                                    DTranObj.Update()
                                    ' The new division's own code comes from SetProperties.
                                    SelectedDivision.SetProperties(hs)
                                    SelectedDivision.CreationDate = Format(CDate(hs("CreationDate")), "dd/MM/yy")
                                    SelectedDivision.ModifiedDate = Format(CDate(hs("ModifiedDate")), "dd/MM/yy")
                                    SelectedDivision.Update()
                                    blnUpdateSuccess = True
                                End Try
                            ' Unit rows open no transaction.
                            Case "UnitDescription"
                                If SpData Is Nothing Then
                                    hs = LoadExcelData(Result.Table, Row, FormHeaderName, IsXML)
                                Else
                                    hs = LoadExcelDataNew(SpData, Result.Table, Row, FormHeaderName, IsXML, FirstTimeImport)
                                End If
                                Try
                                    ' Units are matched on the numeric sheet code.
                                    SelectedUnitDescription = New UnitDescription("Unitcode=" & Val(hs("Unitcode")), con, Nothing, False)
                                    Vercode = SelectedUnitDescription.Unitcode

                                    If ShowUpdateInfo = 6 Then
                                        iMessageResult = 6
                                    Else
                                        iMessageResult = DevExpress.XtraEditors.XtraMessageBox.Show("This Unit Code Already Exists! Do You Want To Modify?", "Import", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                                    End If

                                    If iMessageResult = 6 Then
                                        SelectedUnitDescription.SetProperties(hs)
                                        ' Restores the existing key after SetProperties.
                                        SelectedUnitDescription.Unitcode = Val(Vercode)
                                        SelectedUnitDescription.OldCode = hs("Unitcode")
                                        SelectedUnitDescription.CreationDate = Format(CDate(hs("CreationDate")), "dd/MM/yy")
                                        SelectedUnitDescription.ModifiedDate = Format(CDate(hs("ModifiedDate")), "dd/MM/yy")
                                        SelectedUnitDescription.Update()
                                        IsItemExisted = True
                                        If ShowUpdateInfo = 7 Then
                                            ShowUpdateInfo = DevExpress.XtraEditors.XtraMessageBox.Show("Can I Modify All Rows?", "Import", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                                        End If
                                    ElseIf iMessageResult = 2 Then
                                        GoTo RowCheckEnd
                                    End If
                                Catch UnitDescriptionNotFnd As UnitDescriptionNotFoundException
                                    SelectedUnitDescription = New UnitDescription(con, trn)
                                    SelectedUnitDescription.SetProperties(hs)
                                    ' New units are always numbered last unit code + 1, whatever
                                    ' CodeGeneration is. The sheet's code is kept as OldCode.
                                    SelectedUnitDescription.Unitcode = GetLastCode("UnitDescription", "Unitcode", Nothing, Nothing, Nothing) + 1
                                    SelectedUnitDescription.OldCode = hs("Unitcode")
                                    SelectedUnitDescription.CreationDate = Format(CDate(hs("CreationDate")), "dd/MM/yy")
                                    SelectedUnitDescription.ModifiedDate = Format(CDate(hs("ModifiedDate")), "dd/MM/yy")
                                    SelectedUnitDescription.Update()
                                    blnUpdateSuccess = True
                                End Try
                            ' Rack rows open no transaction.
                            Case "Rack"
                                If SpData Is Nothing Then
                                    hs = LoadExcelData(Result.Table, Row, FormHeaderName, IsXML)
                                Else
                                    hs = LoadExcelDataNew(SpData, Result.Table, Row, FormHeaderName, IsXML, FirstTimeImport)
                                End If
                                Try
                                    ' Racks are matched on the numeric sheet code, not on the
                                    ' description that ProductRack uses.
                                    SelectedRack = New RackMaster("RackCode=" & Val(hs("RackCode")), con, Nothing, False)
                                    Vercode = SelectedRack.RackCode

                                    If ShowUpdateInfo = 6 Then
                                        iMessageResult = 6
                                    Else
                                        iMessageResult = DevExpress.XtraEditors.XtraMessageBox.Show("This Rack Code Already Exists! Do You Want To Modify?", "Import", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                                    End If

                                    If iMessageResult = 6 Then
                                        SelectedRack.SetProperties(hs)
                                        ' Restores the existing key after SetProperties.
                                        SelectedRack.RackCode = Val(Vercode)
                                        SelectedRack.OldCode = hs("RackCode")
                                        SelectedRack.CreationDate = Format(CDate(hs("CreationDate")), "dd/MM/yy")
                                        SelectedRack.ModifiedDate = Format(CDate(hs("ModifiedDate")), "dd/MM/yy")
                                        ' Rack records from the import are always stored as
                                        ' active, whether they are updated or inserted.
                                        SelectedRack.isActive = True
                                        SelectedRack.Update()
                                        IsItemExisted = True
                                        If ShowUpdateInfo = 7 Then
                                            ShowUpdateInfo = DevExpress.XtraEditors.XtraMessageBox.Show("Can I Modify All Rows?", "Import", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                                        End If
                                    ElseIf iMessageResult = 2 Then
                                        GoTo RowCheckEnd
                                    End If
                                Catch RackNotFnd As RackMasterNotFoundException
                                    SelectedRack = New RackMaster(con, trn)
                                    SelectedRack.SetProperties(hs)
                                    SelectedRack.OldCode = hs("RackCode")
                                    ' New racks are always numbered last rack code + 1. The
                                    ' sheet's code survives only as OldCode.
                                    SelectedRack.RackCode = GetLastCode("RackMaster", "RackCode", Nothing, Nothing, Nothing) + 1
                                    SelectedRack.CreationDate = Format(CDate(hs("CreationDate")), "dd/MM/yy")
                                    SelectedRack.ModifiedDate = Format(CDate(hs("ModifiedDate")), "dd/MM/yy")
                                    SelectedRack.isActive = True
                                    SelectedRack.Update()
                                    blnUpdateSuccess = True
                                End Try
                            ' Both category module names share this branch, and category rows open
                            ' no transaction.
                            Case "CategoryMaster", "Category"
                                If SpData Is Nothing Then
                                    hs = LoadExcelData(Result.Table, Row, FormHeaderName, IsXML)
                                Else
                                    hs = LoadExcelDataNew(SpData, Result.Table, Row, FormHeaderName, IsXML, FirstTimeImport)
                                End If
                                Try
                                    ' Matched on CategoryCode as quoted text. Convert.ToString
                                    ' turns a missing code into an empty string.
                                    SelectedCategoryMaster = New CategoryMaster("CategoryCode='" & Replace(Convert.ToString(hs("CategoryCode")), "'", "''") & "'", con, Nothing, False)
                                    Vercode = SelectedCategoryMaster.CategoryCode

                                    If ShowUpdateInfo = 6 Then
                                        iMessageResult = 6
                                    Else
                                        iMessageResult = DevExpress.XtraEditors.XtraMessageBox.Show("This Category Code Already Exists! Do You Want To Modify?", "Import", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                                    End If

                                    If iMessageResult = 6 Then
                                        SelectedCategoryMaster.SetProperties(hs)
                                        ' Restored as text, since category codes are compared as
                                        ' text.
                                        SelectedCategoryMaster.CategoryCode = Vercode
                                        SelectedCategoryMaster.OldCode = hs("CategoryCode")
                                        SelectedCategoryMaster.CreationDate = Format(CDate(hs("CreationDate")), "dd/MM/yy")
                                        SelectedCategoryMaster.ModifiedDate = Format(CDate(hs("ModifiedDate")), "dd/MM/yy")
                                        SelectedCategoryMaster.Update()
                                        IsItemExisted = True
                                        If ShowUpdateInfo = 7 Then
                                            ShowUpdateInfo = DevExpress.XtraEditors.XtraMessageBox.Show("Can I Modify All Rows?", "Import", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                                        End If
                                    ElseIf iMessageResult = 2 Then
                                        GoTo RowCheckEnd
                                    End If

                                Catch CCNotFnd As CategoryMasterNotFoundException
                                    SelectedCategoryMaster = New CategoryMaster(con, trn)
                                    SelectedCategoryMaster.SetProperties(hs)
                                    ' Categories keep their sheet code as both key and OldCode.
                                    ' The lookup quotes the code, so it is compared as text.
                                    SelectedCategoryMaster.CategoryCode = hs("CategoryCode")
                                    SelectedCategoryMaster.OldCode = hs("CategoryCode")
                                    SelectedCategoryMaster.CreationDate = Format(CDate(hs("CreationDate")), "dd/MM/yy")
                                    SelectedCategoryMaster.ModifiedDate = Format(CDate(hs("ModifiedDate")), "dd/MM/yy")
                                    SelectedCategoryMaster.Update()
                                    blnUpdateSuccess = True
                                End Try
                            ' Sub category rows open no transaction.
                            Case "SubCategory"
                                If SpData Is Nothing Then
                                    hs = LoadExcelData(Result.Table, Row, FormHeaderName, IsXML)
                                Else
                                    hs = LoadExcelDataNew(SpData, Result.Table, Row, FormHeaderName, IsXML, FirstTimeImport)
                                End If
                                Try
                                    ' Matched on SubCategoryCode as quoted text.
                                    SelectedSubCategory = New SubCategory("SubCategoryCode='" & Replace(Convert.ToString(hs("SubCategoryCode")), "'", "''") & "'", con, Nothing, False)
                                    Vercode = SelectedSubCategory.SubCategoryCode

                                    If ShowUpdateInfo = 6 Then
                                        iMessageResult = 6
                                    Else
                                        iMessageResult = DevExpress.XtraEditors.XtraMessageBox.Show("This Sub Category Code Already Exists! Do You Want To Modify?", "Import", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                                    End If

                                    If iMessageResult = 6 Then
                                        SelectedSubCategory.SetProperties(hs)
                                        ' Restores the existing key after SetProperties.
                                        SelectedSubCategory.SubCategoryCode = Vercode
                                        SelectedSubCategory.OldCode = hs("SubCategoryCode")
                                        SelectedSubCategory.CreationDate = Format(CDate(hs("CreationDate")), "dd/MM/yy")
                                        SelectedSubCategory.ModifiedDate = Format(CDate(hs("ModifiedDate")), "dd/MM/yy")
                                        SelectedSubCategory.Update()
                                        IsItemExisted = True
                                        If ShowUpdateInfo = 7 Then
                                            ShowUpdateInfo = DevExpress.XtraEditors.XtraMessageBox.Show("Can I Modify All Rows?", "Import", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                                        End If
                                    ElseIf iMessageResult = 2 Then
                                        GoTo RowCheckEnd
                                    End If

                                Catch SubCCNotFnd As SubCategoryNotFoundException
                                    SelectedSubCategory = New SubCategory(con, trn)
                                    SelectedSubCategory.SetProperties(hs)
                                    ' Sub categories keep their sheet code as both key and
                                    ' OldCode.
                                    SelectedSubCategory.SubCategoryCode = hs("SubCategoryCode")
                                    SelectedSubCategory.OldCode = hs("SubCategoryCode")
                                    SelectedSubCategory.CreationDate = Format(CDate(hs("CreationDate")), "dd/MM/yy")
                                    SelectedSubCategory.ModifiedDate = Format(CDate(hs("ModifiedDate")), "dd/MM/yy")
                                    SelectedSubCategory.Update()
                                    blnUpdateSuccess = True
                                End Try
                            ' Doctor rows open no transaction.
                            Case "Doctor"
                                If SpData Is Nothing Then
                                    hs = LoadExcelData(Result.Table, Row, FormHeaderName, IsXML)
                                Else
                                    hs = LoadExcelDataNew(SpData, Result.Table, Row, FormHeaderName, IsXML, FirstTimeImport)
                                End If
                                ' Doctors from XML with CodeGeneration 0 are always added as new
                                ' records numbered last doctor code + 1, with no lookup. Importing
                                ' the same file twice adds each doctor again. Address and phone
                                ' fields are set only when the file has those columns.
                                If CodeGeneration = 0 And IsXML Then
                                    DRef = New Doctor(con, trn)
                                    ' With last doctor code 30, the new doctor becomes 31.
                                    DRef.DoctorCode = Val(GetLastCode("Doctor", "DoctorCode", Nothing, Nothing, Nothing)) + 1
                                    DRef.DoctorName = hs("DoctorName")
                                    If Not hs("CAddress1") Is Nothing Then DRef.CAddress1 = hs("CAddress1")
                                    If Not hs("CAddress2") Is Nothing Then DRef.CAddress2 = hs("CAddress2")
                                    If Not hs("CAddress3") Is Nothing Then DRef.CAddress3 = hs("CAddress3")
                                    If Not hs("CLandlineNumber") Is Nothing Then DRef.CLandlineNumber = hs("CLandlineNumber")
                                    If Not hs("CPincode") Is Nothing Then DRef.CPincode = hs("CPincode")
                                    ' The dates still come from the sheet, even though the code is
                                    ' generated.
                                    DRef.CreationDate = Format(CDate(hs("CreationDate")), "dd/MM/yy")
                                    DRef.ModifiedDate = Format(CDate(hs("ModifiedDate")), "dd/MM/yy")
                                    DRef.Update()
                                    blnUpdateSuccess = True
                                Else
                                    Try
                                        ' Outside that XML case, doctors are matched on the
                                        ' numeric sheet code.
                                        DRef = New Doctor("doctorcode=" & Val(hs("DoctorCode")), con, Nothing, False)
                                        Vercode = DRef.DoctorCode

                                        If ShowUpdateInfo = 6 Then
                                            iMessageResult = 6
                                        Else
                                            iMessageResult = DevExpress.XtraEditors.XtraMessageBox.Show("This Doctor Code Already Exists! Do You Want To Modify?", "Import", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                                        End If

                                        If iMessageResult = 6 Then
                                            DRef.SetProperties(hs)
                                            ' Restores the existing key after SetProperties.
                                            DRef.DoctorCode = Vercode
                                            DRef.CreationDate = Format(CDate(hs("CreationDate")), "dd/MM/yy")
                                            DRef.ModifiedDate = Format(CDate(hs("ModifiedDate")), "dd/MM/yy")
                                            DRef.Update()
                                            IsItemExisted = True
                                            If ShowUpdateInfo = 7 Then
                                                ShowUpdateInfo = DevExpress.XtraEditors.XtraMessageBox.Show("Can I Modify All Rows?", "Import", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                                            End If
                                        ElseIf iMessageResult = 2 Then
                                            GoTo RowCheckEnd
                                        End If
                                    Catch DrNFnd As DoctorNotFoundException
                                        ' New doctors in this branch take whatever code
                                        ' SetProperties loads from the sheet, and are always
                                        ' stored as active.
                                        DRef = New Doctor(con, trn)
                                        DRef.SetProperties(hs)
                                        DRef.CreationDate = Format(CDate(hs("CreationDate")), "dd/MM/yy")
                                        DRef.ModifiedDate = Format(CDate(hs("ModifiedDate")), "dd/MM/yy")
                                        DRef.IsActive = True
                                        DRef.Update()
                                        blnUpdateSuccess = True
                                    End Try
                                End If


                            ' Card rows open no transaction.
                            Case "Card"
                                If SpData Is Nothing Then
                                    hs = LoadExcelData(Result.Table, Row, FormHeaderName, IsXML)
                                Else
                                    hs = LoadExcelDataNew(SpData, Result.Table, Row, FormHeaderName, IsXML, FirstTimeImport)
                                End If
                                Try
                                    ' Card types are matched on their numeric sheet value.
                                    SelectedCardType = New CardType("CardType=" & Val(hs("CardType")), con, Nothing, False)
                                    Vercode = SelectedCardType.CardType

                                    If ShowUpdateInfo = 6 Then
                                        iMessageResult = 6
                                    Else
                                        iMessageResult = DevExpress.XtraEditors.XtraMessageBox.Show("This Card Code Already Exists! Do You Want To Modify?", "Import", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                                    End If

                                    If iMessageResult = 6 Then
                                        SelectedCardType.SetProperties(hs)
                                        ' Restores the existing key after SetProperties.
                                        SelectedCardType.CardType = Vercode
                                        SelectedCardType.CreationDate = Format(CDate(hs("CreationDate")), "dd/MM/yy")
                                        SelectedCardType.ModifiedDate = Format(CDate(hs("ModifiedDate")), "dd/MM/yy")
                                        SelectedCardType.Update()
                                        IsItemExisted = True
                                        If ShowUpdateInfo = 7 Then
                                            ShowUpdateInfo = DevExpress.XtraEditors.XtraMessageBox.Show("Can I Modify All Rows?", "Import", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                                        End If
                                    ElseIf iMessageResult = 2 Then
                                        GoTo RowCheckEnd
                                    End If

                                Catch CRTNotFnd As CardTypeNotFoundException
                                    SelectedCardType = New CardType(con, trn)
                                    SelectedCardType.SetProperties(hs)
                                    ' Card types keep their sheet code as the key of the new
                                    ' record.
                                    SelectedCardType.CardType = hs("CardType")
                                    SelectedCardType.CreationDate = Format(CDate(hs("CreationDate")), "dd/MM/yy")
                                    SelectedCardType.ModifiedDate = Format(CDate(hs("ModifiedDate")), "dd/MM/yy")
                                    SelectedCardType.Update()
                                    blnUpdateSuccess = True
                                End Try
                            ' Coupon rows open no transaction.
                            Case "Coupon"
                                If SpData Is Nothing Then
                                    hs = LoadExcelData(Result.Table, Row, FormHeaderName, IsXML)
                                Else
                                    hs = LoadExcelDataNew(SpData, Result.Table, Row, FormHeaderName, IsXML, FirstTimeImport)
                                End If
                                Try
                                    ' Coupons are matched on their numeric coupon type.
                                    SelectedCoupon = New Coupon("couponType=" & Val(hs("CouponType")), con, Nothing, False)
                                    Vercode = SelectedCoupon.CouponType

                                    If ShowUpdateInfo = 6 Then
                                        iMessageResult = 6
                                    Else
                                        iMessageResult = DevExpress.XtraEditors.XtraMessageBox.Show("This Coupon Code Already Exists! Do You Want To Modify?", "Import", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                                    End If

                                    If iMessageResult = 6 Then
                                        SelectedCoupon.SetProperties(hs)
                                        ' Restores the existing key after SetProperties.
                                        SelectedCoupon.CouponType = Vercode
                                        SelectedCoupon.CreationDate = Format(CDate(hs("CreationDate")), "dd/MM/yy")
                                        SelectedCoupon.ModifiedDate = Format(CDate(hs("ModifiedDate")), "dd/MM/yy")
                                        SelectedCoupon.Update()
                                        IsItemExisted = True
                                        If ShowUpdateInfo = 7 Then
                                            ShowUpdateInfo = DevExpress.XtraEditors.XtraMessageBox.Show("Can I Modify All Rows?", "Import", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                                        End If
                                    ElseIf iMessageResult = 2 Then
                                        GoTo RowCheckEnd
                                    End If

                                Catch CRTNotFnd As CouponNotFoundException
                                    SelectedCoupon = New Coupon(con, trn)
                                    SelectedCoupon.SetProperties(hs)
                                    ' Coupons keep their sheet coupon type as the key of the new
                                    ' record.
                                    SelectedCoupon.CouponType = hs("CouponType")
                                    SelectedCoupon.CreationDate = Format(CDate(hs("CreationDate")), "dd/MM/yy")
                                    SelectedCoupon.ModifiedDate = Format(CDate(hs("ModifiedDate")), "dd/MM/yy")
                                    SelectedCoupon.Update()
                                    blnUpdateSuccess = True
                                End Try
                        End Select
RowEnd:
                        ' trn is begun only by the modules that open a transaction. It is
                        ' committed only at this point, after the module's work and just before
                        ' the row is marked. The commit also covers the goto from the Batches
                        ' OldCode check.
                        If Not trn Is Nothing Then
                            ' The commit comes before the row is marked, so a commit that throws
                            ' is handled below like any other row failure.
                            trn.Commit()
                        End If
                        ' A row reaches this point whenever no exception escaped, so it is marked
                        ' 1 in several cases that wrote nothing: a modify prompt answered No, a
                        ' Batches row with an unknown OldCode, a ProductRack row with a blank rack
                        ' and a Product row with a blank name. Such rows count toward neither
                        ' total and are skipped on a rerun.
                        Result.Table.Rows(Row).Item(col) = 1
                        ' A row counts as inserted or modified, never both. An insert flag wins,
                        ' and each flag is cleared here so that it does not carry into the next
                        ' row.
                        If blnUpdateSuccess = True Then
                            NoofRowsInserted = NoofRowsInserted + 1
                            blnUpdateSuccess = False
                        ElseIf IsItemExisted = True Then
                            NoofRowsModified = NoofRowsModified + 1
                            IsItemExisted = False
                        End If
                    Catch ue As UpdationFailedException
                        ' Any failure in a row rolls back that row's transaction when one exists,
                        ' logs the message with the sheet row number and lets the loop go on with
                        ' the next row. A bad row therefore never stops the whole import.
                        If trn Is Nothing = False Then trn.Rollback()
                        ' Row + 2 turns the zero-based DataTable index into the sheet's row
                        ' number, allowing for the header row and 1-based numbering. Row 0 is
                        ' logged as "Row No -2".
                        StoreLogInformation(ModuleName, 0, 0, ue.InnerExceptionMessage & " in Row No -" & Row + 2)
                        ' Failures write 0 into col, the same status column that is read at the
                        ' top of the loop.
                        Result.Table.Rows(Row).Item(col) = 0
                    Catch Exp As Exception
                        ' Any other exception gets the same treatment, but its plain Message is
                        ' logged.
                        If trn Is Nothing = False Then trn.Rollback()
                        StoreLogInformation(ModuleName, 0, 0, Exp.Message & " in Row No -" & Row + 2)
                        Result.Table.Rows(Row).Item(col) = 0
                    Finally
                        ' Each row opens its own connection, which is closed here whether the row
                        ' succeeded, failed or left through a GoTo or Return.
                        If Not con Is Nothing Then
                            If con.State = ConnectionState.Open Then con.Close()
                        End If
                    End Try
                End If
                ' Rows skipped by the status check still advance the progress bar. Only the
                ' FreeScheme skip bypasses this line.
                Ctrl.Value = Row
' Target of the FreeScheme skip. By the time control lands here, the row's Finally has already
' closed that row's connection.
NextRow:
            Next

            ' The import log is written once, after all rows, on its own connection with the run's
            ' totals. A failure here goes to the outer handler, while the rows already committed
            ' stay in place.
            con = GetConnection()
            ' A new connection for the log, closed by the outer Finally.
            con.Open()
            ImpObj = New ImportInformation(con, Nothing)
            ' LoginName, not UserName, is stored as the user who ran the import.
            ImpObj.UserName = LoginName
            ' The date is kept as dd/MM/yy text and the time as a separate full timestamp.
            ImpObj.DateofImport = Format(GetDate(Nothing, Nothing, ""), "dd/MM/yy")
            ImpObj.TimeofImport = GetDateTime(Nothing, Nothing)
            ' The machine name records where the import ran.
            ImpObj.SystemName = Environment.MachineName
            ' The module name is stored as the master that was imported.
            ImpObj.Master = ModuleName
            ImpObj.NoOfRowsInserted = NoofRowsInserted
            ImpObj.NoOfRowsModified = NoofRowsModified
            ' Written with no transaction, after every row has finished.
            ImpObj.Update()
            ' Passing Nothing as the message records the totals as the summary entry.
            StoreLogInformation(ModuleName, NoofRowsInserted, NoofRowsModified, Nothing)
            ' Setting both bounds to 0 empties the progress bar for the next run.
            Ctrl.Minimum = 0
            Ctrl.Maximum = 0
            ' Normal exit: Result carries each row's status flag.
            Return Result
        Catch Exp As Exception
            ' Errors that escape the row handlers, such as those in the setup queries or the
            ' import log, are shown and logged. Result is still returned with the flags set so
            ' far.
            DevExpress.XtraEditors.XtraMessageBox.Show(FormatErrorMessage(Exp, ErrorMsgFormat.ErrorMessage), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            StoreLogInformation(ModuleName, 0, 0, Exp.Message)
            Return Result
        Finally
            ' Closes whichever connection con holds last. This also runs when a GoTo leaves for
            ' RowCheckEnd.
            If Not con Is Nothing Then
                If con.State = ConnectionState.Open Then
                    con.Close()
                End If
            End If
        End Try
' This label is reached only by GoTo on a Cancel answer, or when the LocLink delete prompt is
' declined. Because the function name is never assigned, the caller then receives Nothing instead
' of Result. The remaining rows and the ImportInformation record are skipped.
RowCheckEnd:
    End Function

End Class
