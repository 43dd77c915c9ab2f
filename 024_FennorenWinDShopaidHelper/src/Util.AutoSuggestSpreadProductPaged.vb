' Shows a drop-down search list under a spreadsheet grid cell while the user types, filling it
' from a stored procedure chosen by the kind of master record being looked up. State lives in
' shared fields of the class and on the shared list form (IsShowing, SpreadRowIndex, SearchMode,
' SearchColumn, AcSpCtrl, MyForms.FSpreadList), so each keystroke call builds on what the last
' call left behind. The typed cell text becomes a parameter collection, goes through a procedure
' call into a DataSet, is narrowed by DataView row filters and is bound to the list grid, whose
' columns are sized from a width table. When nothing matches, the method trims, clears or closes
' instead of showing the list. Its Finally always switches the shared connection back to the
' default database.
Imports System.Reflection
Imports System.Resources
Imports FarPoint.Win.Spread
Imports DevExpress.XtraEditors
Imports System.Drawing.Printing
Imports System.Management
Imports Fennoren.Win.Shopaid
Imports Fennoren.Win.ShopaidExceptions
Imports WsCreditCardValidator4Plutus
Imports Fennoren.Win.DShopaid.Helper.My.Resources
Imports Fennoren.Win.DShopaid.PrintSettings
Imports FarPoint.Win.Spread.CellType
Partial Public Class Util
#Region "Spread module"
    ''' <summary>
    ''' X is added to the list's Top and Y to its Left. RowTag chooses whether the search field
    ''' comes from the active row's Tag or the active column's Tag. PageUpDownValue reaches only the
    ''' fixed product procedure, and ttype filters only tax rows. DB, when given, is the database
    ''' the query runs in. The method is called again on each edit of the cell, and the first call
    ''' made while IsShowing is False rebuilds the list form.
    ''' </summary>
    Public Shared Sub ShowAutoSuggestBox4SpreadProduct2(ByVal Activefrm As Form, ByVal Activectrl As FpSpread _
                                        , ByVal X As Int16 _
                                        , ByVal Y As Int16 _
                                        , ByVal Master As AUTOLISTMASTER _
                                        , ByVal RowIndex As Integer _
                                        , Optional ByVal RowTag As Boolean = False _
                                        , Optional ByVal Ev As MyEvent = Nothing _
                                        , Optional ByVal ExtraParam As MyParameterCollection = Nothing _
                                        , Optional ByVal Ev2 As MyEvent2 = Nothing _
                                        , Optional ByVal AutoCorrect As Boolean = True _
                                        , Optional ByVal style As ORIENTATION = ORIENTATION.HORIZONTAL _
                                        , Optional ByVal AssignExtraInfo As MyParameterCollection = Nothing _
                                        , Optional ByVal ExtraParamWithSign As MyParameterCollection = Nothing _
                                        , Optional ByVal DB As String = "", Optional ByVal MultiOrgProduct As Boolean = False, Optional ByVal ttype As TaxType = TaxType.All _
                                        , Optional ByVal PageUpDownValue As Integer = 1)
        ' Declared outside the Try so that Finally can dispose whatever DataSet was loaded on
        ' every exit path, including the early Exit Sub returns.
        Dim ds As DataSet = Nothing
        Try
            ' When the fixed customer list is on and the package is neither 1 nor 6, customer
            ' lookups go to the separate customer method with the same arguments. PageUpDownValue
            ' and ttype are not passed on.
            If Master = AUTOLISTMASTER.CUSTOMER AndAlso FixedCustomerAutoList = True And PackageId <> 1 And PackageId <> 6 Then
                ShowAutoSuggestBox4SpreadCustomer(Activefrm, Activectrl, X, Y, AUTOLISTMASTER.CUSTOMER, RowIndex, RowTag, Ev, ExtraParam, Ev2, AutoCorrect, style, AssignExtraInfo, ExtraParamWithSign, DB, MultiOrgProduct)
                Exit Sub
            End If
            Ctrl = 1
            ' The style argument goes to SetCursorMovementForSpread for the editing grid before
            ' any lookup is made.
            If style = ORIENTATION.VERTICAL Then
                SetCursorMovementForSpread(Activectrl, ORIENTATION.VERTICAL)
            Else
                SetCursorMovementForSpread(Activectrl, ORIENTATION.HORIZONTAL)
            End If
            ' SpreadRowIndex is shared. The rest of this call, the Catch block and later calls
            ' read the edited row from it rather than from RowIndex.
            SpreadRowIndex = RowIndex
            ' Only a call made while no list is showing discards the old list and search-index
            ' forms and builds fresh ones. Later keystroke calls reuse the open form and only
            ' query again.
            If IsShowing = False Then
                If Not MyForms.FSpreadList Is Nothing Then
                    MyForms.FSpreadList.Dispose()
                End If
                If Not MyForms.FSearchIndex Is Nothing Then
                    MyForms.FSearchIndex.Dispose()
                End If
                MyForms.FSpreadList = New SpreadList
                MyForms.FSearchIndex = New FrmSearchIndex

                ' The call's arguments are copied onto the new list form, so the form keeps the
                ' full context of this lookup (grid, row, master, filters, events) after the
                ' method returns.
                MyForms.FSpreadList.Ev = Ev
                MyForms.FSpreadList.Ev2 = Ev2
                MyForms.FSpreadList.M_Activectrl = Activectrl
                MyForms.FSpreadList.M_Activefrm = Activefrm
                MyForms.FSpreadList.M_Ev = Ev
                MyForms.FSpreadList.M_Ev2 = Ev2
                MyForms.FSpreadList.M_ExtraParam = ExtraParam
                MyForms.FSpreadList.M_ExtraParamWithSign = ExtraParamWithSign
                MyForms.FSpreadList.M_Master = Master
                MyForms.FSpreadList.M_RowIndex = RowIndex
                MyForms.FSpreadList.M_X = X
                MyForms.FSpreadList.M_Y = Y
                MyForms.FSpreadList.M_RowTag = RowTag
                MyForms.FSpreadList.M_AutoCorrect = AutoCorrect
                MyForms.FSpreadList.M_AssignExtraInfo = AssignExtraInfo
                MyForms.FSpreadList.M_DB = DB
                MyForms.FSpreadList.M_MultiOrgProduct = MultiOrgProduct
                MyForms.FSpreadList.M_Style = style
                ' The shared page counter is reset to 1 for each newly built list. The
                ' PageUpDownValue argument itself is what goes to the fixed product procedure.
                nPageUpDownValue = 1
            End If
            Dim dsWidth As DataSet
            Dim dt As DataTable
            ' With more than one CommonDb entry, the shared connection is first put back on the
            ' default Database, so a database switch left by an earlier call does not carry into
            ' this query.
            If UBound(CommonDb) > 0 Then
                UserCon.ChangeDatabase(Database)
            End If
            ' con is the same object as UserCon, so ChangeDatabase below changes the shared
            ' connection, and Finally changes it back when DB was given. The comparison ignores
            ' case, so "Stock" against "STOCK" causes no switch.
            Dim con As IDbConnection = UserCon
            If DB <> "" Then
                If UCase(DB) <> UCase(con.Database) Then
                    con.ChangeDatabase(DB)
                End If
            End If
            ' Product lookups wait for at least Globe.MinimumAutoListChar characters. With a
            ' minimum of 3, typing "pa" closes any open list, returns focus to the cell and marks
            ' the list as not showing, without querying. Other masters query from the first
            ' character.
            If Len(Activectrl.ActiveSheet.Cells(SpreadRowIndex, Activectrl.ActiveSheet.ActiveColumnIndex).Text) < Globe.MinimumAutoListChar And Master = AUTOLISTMASTER.PRODUCT Then
                If IsShowing = True Then
                    MyForms.FSpreadList.Close()
                End If
                Activectrl.EditModeReplace = False
                Activectrl.ActiveSheet.SetActiveCell(SpreadRowIndex, _
                                                     Activectrl.ActiveSheet.ActiveColumnIndex)
                Activectrl.Focus()
                SetFocusIndicator(Activectrl)
                IsShowing = False
                Exit Sub
            End If
            ' From here on, the editing grid replaces rather than appends while the lookup is
            ' active; the early return above had turned this off.
            Activectrl.EditModeReplace = True
            ' The auto-list settings row for this master with Searchmode=1 supplies
            ' CustomizeFieldOrder, the default search field used when the cell has no search-field
            ' tag.
            Dim Autoliststruct As MALStruct = GetAutoliststruct("Formid = " & Master & " and  Searchmode=1")
            Dim LocalFilter As MyParameterCollection
            Try
                ' Val turns a missing or non-numeric Tag into 0, which selects the default field.
                ' Only that default path also sets SearchColumn, which the column loop below turns
                ' into a zero-based position among visible columns.
                If RowTag = True Then
                    If Val(Activectrl.ActiveSheet.Rows(Activectrl.ActiveSheet.ActiveRowIndex).Tag) = 0 Then
                        SearchMode = Autoliststruct.CustomizeFieldOrder
                        SearchColumn = SearchMode
                    Else
                        SearchMode = Val(Activectrl.ActiveSheet.Rows(Activectrl.ActiveSheet.ActiveRowIndex).Tag)
                    End If
                Else
                    If Val(Activectrl.ActiveSheet.Columns(Activectrl.ActiveSheet.ActiveColumnIndex).Tag) = 0 Then
                        SearchMode = Autoliststruct.CustomizeFieldOrder
                        SearchColumn = SearchMode
                    Else
                        SearchMode = Val(Activectrl.ActiveSheet.Columns(Activectrl.ActiveSheet.ActiveColumnIndex).Tag)
                    End If
                End If
                LocalFilter = New MyParameterCollection
                SpreadRowIndex = RowIndex
                ' The text is read from the row in RowIndex but from the grid's currently active
                ' column.
                Dim text As String = Activectrl.ActiveSheet.Cells(SpreadRowIndex, Activectrl.ActiveSheet.ActiveColumnIndex).Text
                ' Text made only of whitespace takes the cell out of edit mode and clears it. The
                ' criteria then becomes just "%", which matches every row the procedure returns.
                If text.Trim.Length = 0 Then
                    Activectrl.EditMode = False
                    Activectrl.ActiveSheet.Cells(SpreadRowIndex, Activectrl.ActiveSheet.ActiveColumnIndex).Text = ""
                    text = Activectrl.ActiveSheet.Cells(SpreadRowIndex, Activectrl.ActiveSheet.ActiveColumnIndex).Text
                End If
                ' The criteria is built as a SQL wildcard pattern: apostrophes are doubled, *
                ' becomes %, and a trailing % is appended. For example, "o'ne*ol" becomes
                ' "o''ne%ol%".
                LocalFilter.Add(New MyParameter("@Criteria", Replace(Replace(text, "'", "''"), "*", "%") & "%"))
                LocalFilter.Add(New MyParameter("@SearchMode", SearchMode))

            Catch ex As Exception
            End Try

            ' extrafilter stays Nothing except for product lookups with MultiOrgProduct False and
            ' more than two CommonDb entries (UBound > 1). In that case it carries the current
            ' Database as a quoted value for the OrgDB row filter.
            Dim extrafilter As MyParameterCollection

            If Master = AUTOLISTMASTER.PRODUCT Then

                ' The fixed product list procedure receives the location and repack entries, the
                ' package id, the page counter and the mapped field filters. Otherwise
                ' AutoListProduct gets only the criteria and the search mode.
                If FixedProductAutoList = True Then

                    Dim parameter As MyParameter
                    If Not ExtraParam Is Nothing Then
                        ' @ValidLocation and @REPACKCODE (in any case) pass through unchanged. The
                        ' loop stops at the first @REPACKCODE, so a @ValidLocation placed after it
                        ' is not copied.
                        For Each parameter In ExtraParam
                            If parameter.ParameterName = "@ValidLocation" Then

                                LocalFilter.Add(New MyParameter(parameter.ParameterName, parameter.parameterValue))
                            ElseIf UCase(parameter.ParameterName) = "@REPACKCODE" Then
                                LocalFilter.Add(New MyParameter(parameter.ParameterName, parameter.parameterValue))
                                Exit For
                            End If
                        Next
                    End If

                    LocalFilter.Add(New MyParameter("@Packageid", PackageId))
                    LocalFilter.Add(New MyParameter("@PageUpdownCount", PageUpDownValue))

                    ' Numeric parameter names are auto-list field ids, and seven of them (7, 25,
                    ' 8, 10, 26, 27, 35) are renamed to procedure parameters. Apostrophes are
                    ' stripped because the same values are spliced into the DataView RowFilter
                    ' later, where string literals keep their quotes; for example, "'S01'" is sent
                    ' as "S01". Other names are ignored here. Inside this branch Master is
                    ' PRODUCT, so the BATCH test always passes.
                    If Not ExtraParam Is Nothing And Master <> AUTOLISTMASTER.BATCH Then
                        Dim strparam As String
                        For Each parameter In ExtraParam
                            If Master = AUTOLISTMASTER.PRODUCT And parameter.ParameterName = "7" Then
                                strparam = Replace(parameter.parameterValue, "'", "")
                                LocalFilter.Add(New MyParameter("@validsupplier", strparam))
                                strparam = ""
                            ElseIf parameter.ParameterName = "25" Then
                                strparam = Replace(parameter.parameterValue, "'", "")
                                LocalFilter.Add(New MyParameter("@validDep", strparam))
                                strparam = ""
                            ElseIf parameter.ParameterName = "8" Then
                                strparam = Replace(parameter.parameterValue, "'", "")
                                LocalFilter.Add(New MyParameter("@validmfr", strparam))
                                strparam = ""
                            ElseIf parameter.ParameterName = "10" Then
                                strparam = Replace(parameter.parameterValue, "'", "")
                                LocalFilter.Add(New MyParameter("@validDiv", strparam))
                                strparam = ""
                            ElseIf parameter.ParameterName = "26" Then
                                strparam = Replace(parameter.parameterValue, "'", "")
                                LocalFilter.Add(New MyParameter("@validcls", strparam))
                                strparam = ""
                            ElseIf parameter.ParameterName = "27" Then
                                strparam = Replace(parameter.parameterValue, "'", "")
                                LocalFilter.Add(New MyParameter("@validscls", strparam))
                                strparam = ""
                            ElseIf Master = AUTOLISTMASTER.PRODUCT And parameter.ParameterName = "35" Then
                                strparam = Replace(parameter.parameterValue, "'", "")
                                LocalFilter.Add(New MyParameter("@IndentProductGroupCode", strparam))
                                strparam = ""
                            End If
                        Next
                    End If


                    ds = GetDataSet4SP("Dsp_FixedAutoListProduct2", LocalFilter, con, Nothing)

                Else
                    ' Without the fixed product list, the page counter and ExtraParam are not
                    ' sent; ExtraParam only narrows the rows afterwards through the RowFilter.
                    ds = GetDataSet4SP("AutoListProduct", LocalFilter, con, Nothing)
                End If


                ' The value is wrapped in quotes here because it goes straight into a RowFilter
                ' string, as OrgDB='name'.
                If MultiOrgProduct = False Then
                    If UBound(CommonDb) > 1 Then
                        extrafilter = New MyParameterCollection
                        extrafilter.Add(New MyParameter("13", "'" & Database & "'"))
                    End If
                End If

            ElseIf Master = AUTOLISTMASTER.CUSTOMER Then
                ' Every other master maps one to one to its own procedure, called with only
                ' @Criteria and @SearchMode. Master must match one of these branches. Otherwise ds
                ' stays Nothing, ds.Tables(0) below throws, and the outer Catch clears the cell.
                ds = GetDataSet4SP("AutoListCustomer", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.SUPPLIER Then
                ds = GetDataSet4SP("AutoListSupplier", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.MANUFACTURER Then
                ds = GetDataSet4SP("AutoListManufacturer", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.COMPANY Then
                ds = GetDataSet4SP("AutoListCompany", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.AREA Then
                ds = GetDataSet4SP("AutoListArea", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.BANK Then
                ds = GetDataSet4SP("AutoListBank", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.LOCATION Then
                ds = GetDataSet4SP("AutoListLocation", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.SALESMAN Then
                ds = GetDataSet4SP("AutoListSalesRep", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.TAX Then
                ds = GetDataSet4SP("AutoListTax", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.USER Then
                ds = GetDataSet4SP("AutoListUser", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.MASTERFORM Then
                ds = GetDataSet4SP("AutoListMasterForm", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.CITY Then
                ds = GetDataSet4SP("AutoListCity", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.CREDITDEBITMASTER Then
                ds = GetDataSet4SP("AutoListCreditDebitMaster", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.TRANSACTIONMASTER Then
                ds = GetDataSet4SP("AutoListTransactionMaster", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.CARDTYPE Then
                ds = GetDataSet4SP("AutoListCardType", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.DIVISION Then
                ds = GetDataSet4SP("AutoListDivision", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.ROLE Then
                ds = GetDataSet4SP("AutoListRole", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.RATEMASTER Then
                ds = GetDataSet4SP("AutoListRateMaster", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.UNITDESC Then
                ds = GetDataSet4SP("AutoListUnitDescription", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.RACK Then
                ds = GetDataSet4SP("AutoListRackMaster", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.REPORTINPUTPARAMETER Then
                ds = GetDataSet4SP("AutoListReportInputParameter", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.REPORTSETTING Then
                ds = GetDataSet4SP("AutoListReportsSetting", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.PIVOTREPORTSETTING Then
                ds = GetDataSet4SP("AutoListPivotReportSettings", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.CATEGORYMASTER Then
                ds = GetDataSet4SP("AutoListCategory", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.SUBCATEGORY Then
                ds = GetDataSet4SP("AutoListSubCategory", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.BRANDMASTER Then
                ds = GetDataSet4SP("AutoListBrandMaster", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.STORE Then
                ds = GetDataSet4SP("AutoListStore", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.TRANSPORT Then
                ds = GetDataSet4SP("AutoListTransport", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.CBANK Then
                ds = GetDataSet4SP("AutoListCBank", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.BATCH Then
                ' The batch procedure takes the value of the first ExtraParam entry, whatever its
                ' name, as @PCode, and ignores the other entries. If ExtraParam is Nothing, this
                ' loop throws and the call ends in the outer Catch.
                Dim Prm As MyParameter
                For Each Prm In ExtraParam
                    LocalFilter.Add(New MyParameter("@PCode", Prm.parameterValue))
                    Exit For
                Next
                ds = GetDataSet4SP("AutoListBatch", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.EMAILBOOK Then
                ds = GetDataSet4SP("AutoListEmailBook", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.ADJUSTMENTMASTER Then
                ds = GetDataSet4SP("AutoListAdjustmentMaster", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.STATE Then
                ds = GetDataSet4SP("AutoListState", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTGROUP Then
                ds = GetDataSet4SP("AutoListProductGroup", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTSTRENGTH Then
                ds = GetDataSet4SP("AutoListProductStrength", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.PACKING Then
                ds = GetDataSet4SP("AutoListPacking", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.FAGROUPS Then
                ds = GetDataSet4SP("AutoListFaGroup", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.FALEDGERS Then
                ds = GetDataSet4SP("AutoListFaLedger", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.FAVOUCHER Then
                ds = GetDataSet4SP("AutoListFaVoucherMaster", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.DIVISIONGROUP Then
                ds = GetDataSet4SP("AutoListDivisionGroup", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.CURRENCY Then
                ds = GetDataSet4SP("AutoListCurrency", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.DRUGMANUFACTURER Then
                ds = GetDataSet4SP("AutoListMasterDrugManufacturer", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.DRUG Then
                ds = GetDataSet4SP("AutoListMasterDrug", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTDRUGCOMBINATION Then
                ds = GetDataSet4SP("AutoListProductDrugCombination", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.DRUGSTRENGTH Then
                ds = GetDataSet4SP("AutoListMasterDrugStrength", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.CUSTOMER_ADVANCE_CHEQUELIST Then
                ds = GetDataSet4SP("AutoListCustomerAdvanceChequeList", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.SUPPLIER_ADVANCE_CHEQUELIST Then
                ds = GetDataSet4SP("AutoListSupplierAdvanceChequeList", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.DESIGNATION Then
                ds = GetDataSet4SP("AutoListDesignation", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.EMPLOYEE Then
                ds = GetDataSet4SP("AutoListEmployee", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.NAMEPREFIX Then
                ds = GetDataSet4SP("AutoListPrefix", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.SMSEVENT Then
                ds = GetDataSet4SP("AutoListSMSEvent", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.SMSEVENTINPUTPARAMETER Then
                ds = GetDataSet4SP("AutoListSMSEventInputParameter", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.CHEQUEPRINTTEMPLATE Then
                ds = GetDataSet4SP("AutoListChequePrintTemplate", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.CHEQUEBOOKMASTER Then
                ds = GetDataSet4SP("AutoListChequeBookMaster", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTDRUG Then
                ds = GetDataSet4SP("AutoListProductDrug", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.BATCHATTRIBUTE Then
                ds = GetDataSet4SP("AutoListBatchAttribute", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.BATCHATTRIBUTEVALUE Then
                ds = GetDataSet4SP("AutoListBatchAttributeValue", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.DOCTOR Then
                ds = GetDataSet4SP("AutoListDoctor", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.COUPON Then
                ds = GetDataSet4SP("AutoListCoupon", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.CUSTOMERCATEGORY Then
                ds = GetDataSet4SP("AutoListCustomerCategory", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.SUPPLIERCATEGORY Then
                ds = GetDataSet4SP("AutoListSupplierCategory", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.MARQUEEHEADER Then
                ds = GetDataSet4SP("AutoListMarqueeHeader", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.PHYSICALINVENTORY Then
                ds = GetDataSet4SP("AutoListPhysicalInventory", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTATTRIBUTEVALUE Then
                ds = GetDataSet4SP("AutoListProductAttributevalue", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.BATCHPRODUCTATTRIBUTE Then
                ds = GetDataSet4SP("AutoListBatchProductAttribute", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.PHYSICALINVENTORYPRODUCTS Then
                ds = GetDataSet4SP("AutoListPhysicalInventoryProducts", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.REGIONALMANAGER Then
                ds = GetDataSet4SP("AutoListRegionalManager", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.AREAMANAGER Then
                ds = GetDataSet4SP("AutoListAreaManager", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTRATEGROUP Then
                ds = GetDataSet4SP("AutoListProductrateGroup", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.CCHQMASTER Then
                ds = GetDataSet4SP("AutoListcchqMaster", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.CARDTYPE Then
                ds = GetDataSet4SP("AutoListCardTypeMaster", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.SCHEDULETYPE Then
                ds = GetDataSet4SP("AutoListScheduleType", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.SHORTCUT Then
                ds = GetDataSet4SP("AutoListShortcut", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.FALEDGER4PERIOD Then
                ds = GetDataSet4SP("AutoListFALegers4Period", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTORDERATTRIBUTEMASTER Then
                ds = GetDataSet4SP("AutoListProductOrderAttributeMaster", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTORDERATTRIBUTEVALUE Then
                ds = GetDataSet4SP("AutoListProductOrderAttributeValue", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTORDERATTRIBUTE Then
                ds = GetDataSet4SP("AutoListProductOrderAttribute", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTORDERATTRIBUTEVALUE4CO Then
                ds = GetDataSet4SP("AutoListProductOrderAttributeValue4CO", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.SUBCLASS Then
                ds = GetDataSet4SP("AutoListSubClass", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.BillBusterAutolist Then
                ds = GetDataSet4SP("AutoListMasterBillBuster", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.BILLBUSTERSCHEMES Then
                ds = GetDataSet4SP("AutoListBillBusterSchemes", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.INDENTPRODUCTGROUP Then
                ds = GetDataSet4SP("AutoListIndentProductGroup", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRICEREVISION Then
                ds = GetDataSet4SP("Autolistpricerevision", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.INSURANCECOMPANY Then
                ds = GetDataSet4SP("AutolistInsuranceCompany", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.BEATMASTER Then
                ds = GetDataSet4SP("AutoListBeatMaster", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRINTDOCUMENTS Then
                ds = GetDataSet4SP("AutoListPrintDocuments", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.COUNTRY Then
                ds = GetDataSet4SP("AutoListCountry", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.TENDER Then
                ds = GetDataSet4SP("AutoListTender", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.CUSTOMERDELIVERYADDRESS Then
                ds = GetDataSet4SP("AutoListCustomerDeliveryAddress", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRINTGROUPSETTINGS Then
                ds = GetDataSet4SP("AutoListPrintGroupSettings", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.MANUALRECEIPTBOOK Then
                ds = GetDataSet4SP("AutoListManualReceiptBook", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.SUPPLIER4ACCOUNTS Then
                ds = GetDataSet4SP("AutoListSupplier4Accounts", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.SCHEMECATEGORY Then
                ds = GetDataSet4SP("AutoListMasterSchemeCategory", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.BILLINFO Then
                ' Bill info lookups pass every ExtraParam entry to the procedure under its own
                ' name and value. The same entries are also turned into column conditions further
                ' down.
                If Not ExtraParam Is Nothing Then
                    Dim parameter As MyParameter
                    For Each parameter In ExtraParam
                        LocalFilter.Add(New MyParameter(parameter.ParameterName, parameter.parameterValue))
                    Next
                End If

                ds = GetDataSet4SP("AutolistBillinfo", LocalFilter, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.SCHEMEGROUP Then
                ds = GetDataSet4SP("AutolistSchemeGroup", LocalFilter, con, Nothing)
            End If

            ' Post-filtering works in memory through a DataView over the first result table; the
            ' procedure result itself is not changed.
            Dim MyDataView As New DataView(ds.Tables(0))
            If Master = AUTOLISTMASTER.TAX Then
                If ttype <> TaxType.All Then
                    ' Tax rows are narrowed to those whose "Tax For" column equals the integer
                    ' value of ttype. TaxType.All applies no filter.
                    MyDataView.RowFilter = "[Tax For]=" & ttype
                End If
            End If

            Dim filterstring As String
            If MultiOrgProduct = False Then
                If UBound(CommonDb) > 1 And Master = AUTOLISTMASTER.PRODUCT Then
                    If Not extrafilter Is Nothing Then
                        Dim Prm As MyParameter
                        For Each Prm In extrafilter
                            ' RowFilter is reassigned on each pass, so only the last extrafilter
                            ' entry takes effect. filterstring keeps that last text for the
                            ' ExtraParam join below, for example OrgDB='Shop2'.
                            filterstring = "OrgDB=" & Prm.parameterValue & ""
                            MyDataView.RowFilter = filterstring
                        Next
                    End If
                ElseIf Not extrafilter Is Nothing Then
                    Dim Prm As MyParameter
                    For Each Prm In extrafilter
                        Dim Autoliststruct2 As MALStruct = GetAutoliststruct("Formid = " & Master & " and  FieldId=" & Prm.ParameterName)
                        ' Here each field id is mapped to its column caption from the auto-list
                        ' settings, and the rows are filtered on equality with the given value.
                        filterstring = "[" & Autoliststruct2.FieldCaption & "]=" & Prm.parameterValue & ""
                        MyDataView.RowFilter = filterstring
                    Next
                End If
            End If
            Dim strfilter As String = ""
            If Not ExtraParamWithSign Is Nothing Then
                Dim Prm As MyParameter
                For Each Prm In ExtraParamWithSign
                    ' ExtraParamWithSign values carry their own operator. An entry named "5" with
                    ' value "> 0" becomes "[caption of field 5] > 0", and entries are joined with
                    ' " and ".
                    Dim Autoliststruct2 As MALStruct = GetAutoliststruct("Formid = " & Master & " and  FieldId=" & Prm.ParameterName)
                    If strfilter = "" Then
                        strfilter = "[" & Autoliststruct2.FieldCaption & "] " & Prm.parameterValue & ""
                    Else
                        strfilter = strfilter & " and [" & Autoliststruct2.FieldCaption & "] " & Prm.parameterValue & ""
                    End If
                Next
            End If
            ' When ExtraParam is given, the view is rebuilt from the table, so the Tax filter set
            ' above does not carry over; only strfilter, joined with the OrgDB filter, applies.
            ' For ExtraParamWithSign alone the same rebuild happens at the ElseIf below.
            If Not ExtraParam Is Nothing Then
                MyDataView = New DataView(ds.Tables(0))
                ' When filterstring was set, the OrgDB condition is appended to strfilter. The
                ' sign conditions, the OrgDB condition and the equality conditions then all apply
                ' together, for example "[A] > 0 and OrgDB='Shop2' and [B]='S01'".
                If MultiOrgProduct = False And filterstring <> "" Then
                    If strfilter = "" Then
                        strfilter = filterstring
                    Else
                        strfilter = strfilter & " and " & filterstring
                    End If
                End If
                ' Batch lookups get no column conditions, because their ExtraParam holds only the
                ' product code. Each remaining entry becomes "[caption]=value" with the value
                ' inserted as given, so string values must arrive already quoted.
                If Not ExtraParam Is Nothing And Master <> AUTOLISTMASTER.BATCH Then
                    Dim Prm As MyParameter
                    For Each Prm In ExtraParam
                        ' For products, these names are procedure parameters rather than grid
                        ' columns, so they add no column condition.
                        If Master = AUTOLISTMASTER.PRODUCT And (Prm.ParameterName = "@ValidLocation" Or UCase(Prm.ParameterName) = "@VALIDCUSTOMER" Or UCase(Prm.ParameterName) = "@REPACKCODE") Then
                        Else
                            Dim Autoliststruct2 As MALStruct = GetAutoliststruct("Formid = " & Master & " and  FieldId=" & Prm.ParameterName)
                            If strfilter = "" Then
                                ' The first condition starts the string, and each later one is
                                ' appended after " and ".
                                strfilter = "[" & Autoliststruct2.FieldCaption & "]=" & Prm.parameterValue & ""
                            Else
                                strfilter = strfilter & " and [" & Autoliststruct2.FieldCaption & "]=" & Prm.parameterValue & ""
                            End If
                        End If
                    Next
                End If
                ' An empty strfilter removes any filter, so every returned row is listed.
                MyDataView.RowFilter = strfilter
            ElseIf Not ExtraParamWithSign Is Nothing Then
                MyDataView = New DataView(ds.Tables(0))
                MyDataView.RowFilter = strfilter
            End If
            ' When rows match, the list is filled, sized, placed and shown. The Else branch
            ' handles the case where nothing matches.
            If MyDataView.Count > 0 Then
                MyForms.FSpreadList.FpAutoList.Visible = True

                ' set it fales to avoid delay in load the record in spread autolist control.
                MyForms.FSpreadList.FpAutoList.ActiveSheet.DataAutoSizeColumns = False

                ' Binding the view sets the grid's columns and rows, so widths, tags and fonts are
                ' applied after this line.
                MyForms.FSpreadList.FpAutoList.DataSource = MyDataView
                If Master = AUTOLISTMASTER.BATCH Then

                    ' Batch expiry dates display as month/year or as day/month/year, depending on
                    ' BatchExpiryDateFormat.
                    Dim d As New DateTimeCellType
                    d.DateTimeFormat = DateTimeFormat.UserDefined
                    d.TimeDefault = #3/26/2008 11:38:10 AM#
                    If BatchExpiryDateFormat = "MM/yy" Then
                        d.UserDefinedFormat = "MM/yy"
                    Else
                        d.UserDefinedFormat = "dd/MM/yy"
                    End If

                    Dim htTable As New Hashtable
                    ' The expiry column is located by its "ExpiryDate" header through the header
                    ' hashtable, not by a fixed index.
                    LoadHeaderDetailsinHashTable(htTable, MyForms.FSpreadList.FpAutoList)

                    MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(GetHeaderIndex("ExpiryDate", htTable)).CellType = d
                End If

                ' FMDIForm and AcSpCtrl are shared. The no-match branch and the Catch block use
                ' AcSpCtrl as the grid being edited.
                MyForms.FMDIForm = Activefrm.MdiParent
                AcSpCtrl = Activectrl

                ' Width starts at 0 and grows by each column's width in the loop below, so the
                ' list is as wide as its columns plus borders.
                MyForms.FSpreadList.FpAutoList.Width = 0

                MyForms.FSpreadList.FpAutoList.Height = 212

                ' The fixed product list uses six built-in widths keyed by field ids 1 to 6, and
                ' package 2 swaps the widths of fields 5 and 6 (65/50 instead of 50/65). Either
                ' way the total is 585, so the list grid ends 587 wide, or 614 with serial
                ' numbers.
                If Master = AUTOLISTMASTER.PRODUCT And FixedProductAutoList = True Then
                    dt = New DataTable
                    Dim column As New DataColumn("width", _
                       System.Type.GetType("System.Int32"))
                    dt.Columns.Add(column)
                    column = New DataColumn("Fieldid", _
                       System.Type.GetType("System.Int32"))
                    dt.Columns.Add(column)

                    Dim row As DataRow = dt.NewRow()
                    row("Width") = 50
                    row("Fieldid") = 1
                    dt.Rows.Add(row)
                    row = dt.NewRow()
                    row("Width") = 290
                    row("Fieldid") = 2
                    dt.Rows.Add(row)
                    row = dt.NewRow()
                    row("Width") = 60
                    row("Fieldid") = 3
                    dt.Rows.Add(row)
                    row = dt.NewRow()
                    row("Width") = 70
                    row("Fieldid") = 4
                    dt.Rows.Add(row)
                    row = dt.NewRow()
                    If PackageId = 2 Then
                        row("Width") = 65
                        row("Fieldid") = 5
                    Else
                        row("Width") = 50
                        row("Fieldid") = 5
                    End If
                    dt.Rows.Add(row)

                    row = dt.NewRow()
                    If PackageId = 2 Then
                        row("Width") = 50
                        row("Fieldid") = 6
                    Else
                        row("Width") = 65
                        row("Fieldid") = 6
                    End If
                    dt.Rows.Add(row)

                Else

                    ' Other lists read their widths from AutolistWidth for the form id. Column 0
                    ' of each row is taken as the width and column 1 as the field id, one row per
                    ' grid column in order.
                    Dim lParam As New MyParameterCollection
                    lParam.Add(New MyParameter("@FormID", Master))


                    dsWidth = GetDataSet4SP("AutolistWidth", lParam, con, Nothing)

                    dt = dsWidth.Tables(0)
                End If

                Dim i As Integer
                ' Width row n is applied to grid column n, its field id is stored in that column's
                ' Tag, and its width is added to the list width.
                For intx As Integer = 0 To dt.Rows.Count - 1
                    Dim Columnwidth As Single
                    MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(intx).VerticalAlignment = CellVerticalAlignment.Center
                    MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(intx).Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
                    Columnwidth = dt.Rows(intx).Item(0)
                    MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(intx).Width = Columnwidth
                    MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(intx).Tag = dt.Rows(intx).Item(1)
                    MyForms.FSpreadList.FpAutoList.Width = MyForms.FSpreadList.FpAutoList.Width + dt.Rows(intx).Item(0)

                    ' When the default search field was used, i counts columns with non-zero
                    ' width, and once that count equals SearchColumn, SearchColumn becomes i - 1.
                    ' With widths 50, 0, 290 and SearchColumn 2: column 0 gives i=1, hidden column
                    ' 1 keeps i=1, column 2 gives i=2, so SearchColumn becomes 1.
                    If RowTag = True Then
                        If Val(Activectrl.ActiveSheet.Rows(Activectrl.ActiveSheet.ActiveRowIndex).Tag) = 0 Then
                            If MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(intx).Width <> 0 Then
                                i = i + 1
                            End If
                            If i = SearchColumn Then
                                SearchColumn = i - 1
                            End If
                        End If
                    Else
                        If Val(Activectrl.ActiveSheet.Columns(Activectrl.ActiveSheet.ActiveColumnIndex).Tag) = 0 Then
                            If MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(intx).Width <> 0 Then
                                i = i + 1
                            End If
                            If i = SearchColumn Then
                                SearchColumn = i - 1
                            End If
                        End If
                    End If
                Next
                ' This clamp keeps SearchColumn from pointing past the last grid column.
                If SearchColumn >= MyForms.FSpreadList.FpAutoList.ActiveSheet.ColumnCount Then
                    SearchColumn = MyForms.FSpreadList.FpAutoList.ActiveSheet.ColumnCount - 1
                End If
                ' Two extra units are added for the grid border.
                MyForms.FSpreadList.FpAutoList.Width = MyForms.FSpreadList.FpAutoList.Width + 2
                ' Serial numbers occupy a 25-wide row header, and a further 27 is added to the
                ' list width below to make room for it.
                If Globe.ShowSerialNumberInAutoList = True Then
                    MyForms.FSpreadList.FpAutoList.ActiveSheet.RowHeader.Visible = True
                    MyForms.FSpreadList.FpAutoList.ActiveSheet.RowHeader.Columns(0).Width = 25
                Else
                    MyForms.FSpreadList.FpAutoList.ActiveSheet.RowHeader.Visible = False
                End If
                ' SearchMode is one-based, so column SearchMode - 1 holds the searched field,
                ' which is drawn in red.
                MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(SearchMode - 1).ForeColor = Color.Red
                Dim rowcount As Integer
                ' When there are more than 10 rows, only rows 1 to 9 get labels; with 10 or fewer
                ' rows, every row is labelled. For example, 15 rows are labelled 1 to 9, and 10
                ' rows are labelled 1 to 10.
                If Globe.ShowSerialNumberInAutoList = True Then
                    If MyDataView.Count > 10 Then
                        rowcount = 9
                    Else
                        rowcount = MyDataView.Count
                    End If
                    For i = 0 To rowcount - 1
                        MyForms.FSpreadList.FpAutoList.ActiveSheet.RowHeader.Cells(i, 0).Text = i + 1
                    Next
                End If

                If Globe.ShowSerialNumberInAutoList = True Then
                    MyForms.FSpreadList.FpAutoList.Width = MyForms.FSpreadList.FpAutoList.Width + 27
                End If
                If MyForms.FMDIForm Is Nothing Then
                    MyForms.FMDIForm = Activefrm.MdiParent
                End If
                ' The font is copied from the editing grid before the form size is taken from the
                ' grid size.
                SetFont4AutoList(MyForms.FSpreadList, Activectrl.Font)
                MyForms.FSpreadList.Height = MyForms.FSpreadList.FpAutoList.Height + 2
                MyForms.FSpreadList.Width = MyForms.FSpreadList.FpAutoList.Width + 2
                ' Freezing every column keeps the list from scrolling sideways.
                MyForms.FSpreadList.FpAutoList.ActiveSheet.FrozenColumnCount = MyForms.FSpreadList.FpAutoList.ActiveSheet.ColumnCount
                MyForms.FSpreadList.StartPosition = FormStartPosition.Manual
                ' Top is the form's top plus two caption heights, the menu bar height and X. A
                ' form at Y=50 with caption 23, menu bar 20 and X=120 gives 50 + 46 + 20 + 120 =
                ' 236. A form at or above the top edge uses one caption height.
                If Activefrm.Location.Y > 0 Then
                    MyForms.FSpreadList.StartPosition = FormStartPosition.Manual
                    MyForms.FSpreadList.Top = Activefrm.Location.Y + SystemInformation.CaptionHeight * 2 _
                                             + Globe.MenuBarHeight + X
                Else
                    MyForms.FSpreadList.StartPosition = FormStartPosition.Manual
                    MyForms.FSpreadList.Top = SystemInformation.CaptionHeight _
                                            + Globe.MenuBarHeight + X
                End If
                ' Left is 6 plus the form's left plus Y, so a form at X=100 with Y=200 gives 306.
                ' X therefore acts as the vertical offset and Y as the horizontal one.
                MyForms.FSpreadList.Left = 6 + Activefrm.Location.X + Y

                MyForms.FSpreadList.FpAutoList.ActiveSheet.DataAutoSizeColumns = False

                ' RowCount equals the view's count, so the grid shows exactly the filtered rows.
                MyForms.FSpreadList.FpAutoList.ActiveSheet.RowCount = MyDataView.Count

                ' Single selection with the first row selected across all columns and the active
                ' cell at 0,0 starts the list on the top match.
                MyForms.FSpreadList.FpAutoList.ActiveSheet.OperationMode = OperationMode.SingleSelect
                MyForms.FSpreadList.FpAutoList.ActiveSheet.AddSelection(0, 0, 1, MyForms.FSpreadList.FpAutoList.ActiveSheet.ColumnCount)
                MyForms.FSpreadList.FpAutoList.ActiveSheet.SetActiveCell(0, 0)

                SetFocusIndicator(MyForms.FSpreadList.FpAutoList)
                MyForms.FSpreadList.FpAutoList.ActiveSheet.AddSelection(0, 0, 1, MyForms.FSpreadList.FpAutoList.ActiveSheet.ColumnCount)
                ' The final height of 220 for both the grid and the form overrides the 212 and the
                ' +2 set earlier.
                MyForms.FSpreadList.FpAutoList.Height = 220
                MyForms.FSpreadList.Height = 220
                ' The row header of the active row is painted in the selection colour so that it
                ' matches the highlighted row.
                MyForms.FSpreadList.FpAutoList.ActiveSheet.RowHeader.Cells(MyForms.FSpreadList.FpAutoList.ActiveSheet.ActiveRowIndex, 0).BackColor = MyForms.FSpreadList.FpAutoList.ActiveSheet.SelectionBackColor

                MyForms.FSpreadList.Show()
                ' IsShowing is set after Show, so the next keystroke call reuses this form instead
                ' of rebuilding it.
                IsShowing = True
                ' Focus moves to the list, so the editing grid's active cell is put back on the
                ' edited row.
                AcSpCtrl.ActiveSheet.SetActiveCell(SpreadRowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex)
                ' The settings row is found by matching FieldCaption to the label of the red
                ' search column.
                Autoliststruct = GetAutoliststruct("Formid = " & Master & " and FieldCaption = '" & MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(SearchMode - 1).Label & "'")
                ' The editing grid stays in permanent edit mode, without replace, while the list
                ' holds focus.
                AcSpCtrl.EditModeReplace = False
                AcSpCtrl.EditModePermanent = True
                MyForms.FSpreadList.Focus()
                ' Enter moves to the next column with wrap in both the focused and the
                ' ancestor-of-focused input maps, so the binding holds whether focus is on the
                ' grid or on one of its child editors.
                Dim im As New FarPoint.Win.Spread.InputMap
                im = AcSpCtrl.GetInputMap(FarPoint.Win.Spread.InputMapMode.WhenFocused)
                im.Put(New Keystroke(Keys.Enter, Keys.None), SpreadActions.MoveToNextColumnWrap)
                im = AcSpCtrl.GetInputMap(FarPoint.Win.Spread.InputMapMode.WhenAncestorOfFocused)
                im.Put(New Keystroke(Keys.Enter, Keys.None), SpreadActions.MoveToNextColumnWrap)

            Else
                ' If nothing matched and no list was ever shown, AcSpCtrl is still Nothing, so
                ' there is nothing to restore and the call returns.
                If AcSpCtrl Is Nothing Then
                    Exit Sub
                End If
                AcSpCtrl = Activectrl
                ' When a list is showing and the cell has text, AutoCorrect drops the last typed
                ' character and, if anything remains, runs the lookup again through
                ' ShowAutoSuggestBox4Spread with TaxType.All. For example, "parx" with no match
                ' becomes "par" and is searched again. If the text becomes empty, no query is
                ' made.
                If AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text <> "" And IsShowing = True Then
                    If AutoCorrect = True Then
                        If Len(AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text) > 0 Then
                            AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text = Mid(AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text, 1, Len(AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text) - 1)
                            If Len(AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text) > 0 Then
                                ShowAutoSuggestBox4Spread(Activefrm, Activectrl, X, Y, Master, RowIndex, RowTag, Ev, ExtraParam, Ev2, AutoCorrect, style, AssignExtraInfo, ExtraParamWithSign, DB, MultiOrgProduct, TaxType.All)
                            End If
                        End If
                    Else
                        ' Without AutoCorrect, the typed text stays, the list is marked as not
                        ' showing, and the cell is made active again.
                        IsShowing = False
                        AcSpCtrl.EditModeReplace = False
                        AcSpCtrl.EditModePermanent = True
                        AcSpCtrl.ActiveSheet.SetActiveCell(SpreadRowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex, True)
                        AcSpCtrl.Focus()
                    End If
                    Exit Sub
                End If
                ' When no list is showing and AutoCorrect is off, any visible list is hidden, the
                ' cell Tag is cleared, and the typed text stays in an active, permanently editable
                ' cell.
                If Not AutoCorrect = True Then
                    If MyForms.FSpreadList.Visible = True Then
                        MyForms.FSpreadList.Hide()
                    End If
                    IsShowing = False
                    AcSpCtrl.EditModeReplace = False
                    AcSpCtrl.EditModePermanent = True
                    AcSpCtrl.ActiveSheet.Cells(SpreadRowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Tag = ""
                    AcSpCtrl.ActiveSheet.SetActiveCell(SpreadRowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex, True)
                    AcSpCtrl.Focus()

                    Exit Sub
                End If
                ' In the remaining case, AutoCorrect is on and no list was showing or the cell was
                ' empty, so the grid leaves permanent edit mode and goes back to replace mode.
                IsShowing = False
                AcSpCtrl.EditModePermanent = False
                AcSpCtrl.EditModeReplace = True

                ' The settings row is chosen by SearchName when it is set, and otherwise by
                ' SearchMode taken as the field order.
                If SearchName = Nothing Then
                    Autoliststruct = GetAutoliststruct("Formid = " & Master & " and CustomizeFieldOrder= " & SearchMode)
                Else
                    Autoliststruct = GetAutoliststruct("Formid = " & Master & " and Fieldcaption = '" & SearchName & "'")
                End If
                AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Tag = ""
                ' A single unmatched character is erased. HideSpreadList is True only while the
                ' text is being cleared, which marks that change for any handler it triggers.
                If Len(AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text) = 1 Then
                    HideSpreadList = True
                    AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text = ""
                    HideSpreadList = False
                End If
                SetFocusIndicator(AcSpCtrl)

                ' The list is hidden, not disposed, so the next call that finds IsShowing False
                ' disposes and rebuilds it.
                If MyForms.FSpreadList.Visible = True Then
                    MyForms.FSpreadList.Hide()
                End If
            End If

        Catch ex As Exception
            Try

                ' When SpreadRowIndex is past the last row of the editing grid, only the active
                ' cell and focus are reset. Otherwise the cell's text and Tag are cleared first.
                ' Any exception raised here, including one caused by AcSpCtrl still being Nothing,
                ' is absorbed by the inner Catch.
                If SpreadRowIndex > AcSpCtrl.ActiveSheet.RowCount - 1 Then
                    AcSpCtrl.ActiveSheet.SetActiveCell(SpreadRowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex)
                    AcSpCtrl.Focus()
                    SetFocusIndicator(AcSpCtrl)
                Else
                    AcSpCtrl.EditModePermanent = False
                    AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text = ""
                    AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Tag = ""
                    AcSpCtrl.ActiveSheet.SetActiveCell(SpreadRowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex)
                    AcSpCtrl.Focus()
                    SetFocusIndicator(AcSpCtrl)
                End If
            Catch ex1 As Exception

            End Try
        Finally
            ' The DataSet is disposed on every exit, while the list grid stays bound to the view
            ' over its first table.
            If Not ds Is Nothing Then
                ds.Dispose()
            End If
            ' The connection is switched back only when DB was given, and only if the current
            ' database differs from Database (ignoring case). This also runs after each Exit Sub
            ' and after exceptions.
            If Not DB = "" Then
                If Not UCase(Database) = UCase(UserCon.Database) Then

                    UserCon.ChangeDatabase(Database)
                End If

            End If
        End Try


    End Sub

#End Region
End Class
