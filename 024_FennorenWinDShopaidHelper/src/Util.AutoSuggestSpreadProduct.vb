' Shows a pop-up grid of master records whose search column starts with the text typed in a
' FarPoint spread cell, and keeps that grid in step as typing goes on. The first call for a new
' list, made while IsShowing is False, rebuilds the pop-up form, stores every argument on it, runs
' the stored procedure that matches Master, and caches the result in Ds4Autolist. Later calls,
' made while IsShowing is True, filter that cached table locally and make no database round trip.
' Both paths meet at ShowList, which applies organisation and extra-parameter filters, sizes and
' places the pop-up, and shows it. When nothing matches, the cell is trimmed, cleared or left as
' it is, depending on AutoCorrect. The cached set, the active spread, the row index, the search
' mode and the showing flag are shared state that carries from one call to the next.
Option Strict Off
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports FarPoint.Win.Spread.CellType
Imports System.Data.OleDb

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win
Imports Fennoren
Imports System.Diagnostics
Imports System.Windows.Forms

Imports Fennoren.Win.DShopaid
Imports Fennoren.Win.DShopaid.CrystalVersion

Partial Public Class Util

    Public Shared Sub ShowAutoSuggestBox4SpreadProduct(ByVal Activefrm As Form, ByVal Activectrl As FpSpread, ByVal X As Short, ByVal Y As Short, _
                                        ByVal Master As AUTOLISTMASTER, ByVal RowIndex As Integer, Optional ByVal RowTag As Boolean = False, _
                                        Optional ByVal Ev As MyEvent = Nothing, Optional ByVal ExtraParam As MyParameterCollection = Nothing, _
                                        Optional ByVal Ev2 As MyEvent2 = Nothing, Optional ByVal AutoCorrect As Boolean = True, _
                                        Optional ByVal style As ORIENTATION = ORIENTATION.HORIZONTAL, Optional ByVal AssignExtraInfo As MyParameterCollection = Nothing, Optional ByVal ExtraParamWithSign As MyParameterCollection = Nothing, Optional ByVal DB As String = "", Optional ByVal MultiOrgProduct As Boolean = False)
        Dim AutoListds As DataSet
        Dim Strtext As String
        Dim con As IDbConnection
        Dim Para As MyParameterCollection
        Dim PmCOl As MyParameterCollection
        Dim AStrut As MALStruct
        Dim IsAutoListDs As Boolean = False
        Dim name As String
        Dim colCount As Integer
        Dim dscolumnExtra As String
        Try
            Ctrl = 1

            ' The cursor direction is set first, so it applies even when the call ends early
            ' because of the minimum-length check or an empty result.
            If style = ORIENTATION.VERTICAL Then
                SetCursorMovementForSpread(Activectrl, ORIENTATION.VERTICAL)
            Else
                SetCursorMovementForSpread(Activectrl, ORIENTATION.HORIZONTAL)
            End If

            ' SpreadRowIndex is shared, so the cached path, the Catch block and later calls all
            ' work on the row given in this call.
            SpreadRowIndex = RowIndex

            ' When no list is showing, the pop-up and search-index forms are disposed and created
            ' again, so each new suggestion session starts with an empty grid. The arguments are
            ' copied onto the new pop-up form. Control then falls through to the database query
            ' below, because only the cached branch jumps to ShowList.
            If IsShowing = False Then
                If MyForms.FSpreadList IsNot Nothing Then
                    MyForms.FSpreadList.Dispose()
                End If
                If MyForms.FSearchIndex IsNot Nothing Then
                    MyForms.FSearchIndex.Dispose()
                End If
                MyForms.FSpreadList = New SpreadList
                MyForms.FSearchIndex = New FrmSearchIndex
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
            ElseIf Ds4Autolist IsNot Nothing Then
                Dim col As DataColumn
                Dim dt As DataTable
                Dim dvsearch As DataView
                con = UserCon
                ' The cached branch runs only while the list is already open. Each keystroke
                ' refilters the full result that was fetched when the list opened, rather than the
                ' rows shown after the last keystroke.
                Strtext = Activectrl.ActiveSheet.Cells(SpreadRowIndex, Activectrl.ActiveSheet.ActiveColumnIndex).Text
                ' Text made only of spaces ends edit mode and becomes empty. The LIKE filter then
                ' reduces to '%', and every cached row matches.
                If Strtext.Trim.Length = 0 Then
                    Activectrl.EditMode = False
                    Activectrl.ActiveSheet.Cells(SpreadRowIndex, Activectrl.ActiveSheet.ActiveColumnIndex).Text = ""
                    Strtext = Activectrl.ActiveSheet.Cells(SpreadRowIndex, Activectrl.ActiveSheet.ActiveColumnIndex).Text
                End If
                Try
                    If RowTag Then
                        ' This reads the Tag of the sheet's active row, not the row at RowIndex. A
                        ' non-zero Tag is used as the 1-based column to search.
                        If Val(Activectrl.ActiveSheet.Rows(Activectrl.ActiveSheet.ActiveRowIndex).Tag) <> 0 Then
                            SearchMode = Val(Activectrl.ActiveSheet.Rows(Activectrl.ActiveSheet.ActiveRowIndex).Tag)
                        Else
                            ' A missing or non-numeric Tag gives Val 0, which falls back to the
                            ' configured field order. Any exception here leaves SearchMode as it
                            ' was from the previous call.
                            AStrut = GetAutoliststruct("Formid = " & Master & " and  Searchmode=1")
                            SearchMode = AStrut.CustomizeFieldOrder
                        End If
                    Else
                        If Val(Activectrl.ActiveSheet.Columns(Activectrl.ActiveSheet.ActiveColumnIndex).Tag) <> 0 Then
                            SearchMode = Val(Activectrl.ActiveSheet.Columns(Activectrl.ActiveSheet.ActiveColumnIndex).Tag)
                        Else
                            AStrut = GetAutoliststruct("Formid = " & Master & " and  Searchmode=1")
                            SearchMode = AStrut.CustomizeFieldOrder
                        End If
                    End If
                Catch ex As Exception

                End Try
                ' A copy is taken so that the computed column added next never touches the cached
                ' table in Ds4Autolist.
                dt = Ds4Autolist.Tables(0).Copy
                ' Searchcolumn is a string expression column that mirrors column SearchMode - 1 of
                ' the table. With SearchMode 2 it copies the second column, so LIKE works even
                ' when that column is numeric.
                col = New DataColumn("Searchcolumn", System.Type.GetType("System.String"), "[" & dt.Columns(SearchMode - 1).ColumnName & "]")
                dt.Columns.Add(col)
                dvsearch = dt.DefaultView
                ' The filter escapes the text for DataView syntax: quotes are doubled, and a typed
                ' * or % is bracketed so it matches literally. Then % is appended to make a prefix
                ' match. For example, 5% becomes LIKE '5[%]%'. This differs from the database
                ' path, where * becomes a wildcard.
                dvsearch.RowFilter = "[Searchcolumn]  like '" & Replace(Replace(Replace(Strtext.ToString, "'", "''"), "*", "[*]"), "%", "[%]") & "%'"
                AutoListds = New DataSet
                AutoListds.Tables.Add(dvsearch.ToTable)
                Debug.WriteLine("filtering view")
                ' PmCOl is filled here too, so the organisation filter at ShowList also applies
                ' when suggestions come from the cache.
                If Master = AUTOLISTMASTER.PRODUCT And MultiOrgProduct = False And UBound(CommonDb) > 1 Then
                    PmCOl = New MyParameterCollection
                    PmCOl.Add(New MyParameter("13", "'" & Database & "'"))
                End If
                ' The query section is skipped. AutoListds now holds only the rows that match
                ' locally, and Ds4Autolist keeps the full set.
                GoTo ShowList
            End If
            ' An upper bound above 0 means CommonDb has two or more entries. The shared connection
            ' is then moved back to the current Database before it is queried.
            If UBound(CommonDb) > 0 Then
                UserCon.ChangeDatabase(Database)
            End If
            con = UserCon
            ' A non-empty DB sends the query to that database instead. The Finally block switches
            ' the connection back to Database afterwards.
            If DB <> "" Then
                If UCase(DB) <> UCase(con.Database) Then
                    con.ChangeDatabase(DB)
                End If
            End If
            ' Product lookups need at least MinimumAutoListChar characters. With a minimum of 3
            ' and the text "ab", any open list is closed, the cell keeps focus and no query runs.
            ' Other masters query from the first character.
            If Len(Activectrl.ActiveSheet.Cells(SpreadRowIndex, Activectrl.ActiveSheet.ActiveColumnIndex).Text) < MinimumAutoListChar And Master = AUTOLISTMASTER.PRODUCT Then
                If IsShowing = True Then
                    MyForms.FSpreadList.Close()
                End If
                Activectrl.EditModeReplace = False
                Activectrl.ActiveSheet.SetActiveCell(SpreadRowIndex, Activectrl.ActiveSheet.ActiveColumnIndex)
                Activectrl.Focus()
                SetFocusIndicator(Activectrl)
                IsShowing = False
                Exit Sub
            End If

            Activectrl.EditModeReplace = True
            ' This configured entry has Searchmode=1 and supplies the default search column when
            ' the cell's row or column Tag does not give one.
            AStrut = GetAutoliststruct("Formid = " & Master & " and  Searchmode=1")
            Try
                If RowTag Then
                    If Val(Activectrl.ActiveSheet.Rows(Activectrl.ActiveSheet.ActiveRowIndex).Tag) = 0 Then
                        ' SearchColumn is set only when the configured order is used. It is still
                        ' 1-based here and becomes 0-based in the width loop further down.
                        SearchMode = AStrut.CustomizeFieldOrder
                        SearchColumn = SearchMode
                    Else
                        SearchMode = Val(Activectrl.ActiveSheet.Rows(Activectrl.ActiveSheet.ActiveRowIndex).Tag)
                    End If
                Else
                    If Val(Activectrl.ActiveSheet.Columns(Activectrl.ActiveSheet.ActiveColumnIndex).Tag) = 0 Then
                        SearchMode = AStrut.CustomizeFieldOrder
                        SearchColumn = SearchMode
                    Else
                        SearchMode = Val(Activectrl.ActiveSheet.Columns(Activectrl.ActiveSheet.ActiveColumnIndex).Tag)
                    End If
                End If

                Para = New MyParameterCollection
                SpreadRowIndex = RowIndex
                ' The text is read again after RowIndex is stored, so it comes from the same cell
                ' that the cached path reads.
                Strtext = Activectrl.ActiveSheet.Cells(SpreadRowIndex, Activectrl.ActiveSheet.ActiveColumnIndex).Text
                If Strtext.Trim.Length = 0 Then
                    Activectrl.EditMode = False
                    Activectrl.ActiveSheet.Cells(SpreadRowIndex, Activectrl.ActiveSheet.ActiveColumnIndex).Text = ""
                    Strtext = Activectrl.ActiveSheet.Cells(SpreadRowIndex, Activectrl.ActiveSheet.ActiveColumnIndex).Text
                End If
                ' Quotes are doubled, a typed * becomes the SQL wildcard %, and % is appended. For
                ' example, ab*c becomes ab%c%, and O'Ne becomes O''Ne%. An empty cell sends %
                ' alone, which lets the procedure match every row.
                Para.Add(New MyParameter("@Criteria", Replace(Replace(Strtext, "'", "''"), "*", "%") & "%"))
                Para.Add(New MyParameter("@SearchMode", SearchMode))

            Catch ex As Exception

            End Try
            If Master = AUTOLISTMASTER.PRODUCT Then
                ' Only product lookups pass PackageId, together with a few ExtraParam entries that
                ' the procedure accepts.
                Para.Add(New MyParameter("@Packageid", PackageId))
                If ExtraParam IsNot Nothing Then
                    Dim mp As MyParameter
                    For Each mp In ExtraParam
                        ' @ValidLocation is matched with its exact case, while @REPACKCODE is
                        ' matched in any case. The loop stops at the first @REPACKCODE, so a
                        ' @ValidLocation listed after it is not passed.
                        If mp.ParameterName = "@ValidLocation" Then
                            Para.Add(New MyParameter(mp.ParameterName, mp.parameterValue))
                        ElseIf UCase(mp.ParameterName) = "@REPACKCODE" Then
                            Para.Add(New MyParameter(mp.ParameterName, mp.parameterValue))

                            Exit For
                        End If
                    Next
                End If


                AutoListds = GetDataSet4SP("Dsp_FixedAutoListProduct", Para, con, Nothing)
                If MultiOrgProduct = False Then
                    If UBound(CommonDb) > 1 Then
                        ' When there are three or more common databases and the list is not
                        ' multi-organisation, the current database name is stored in quotes. At
                        ' ShowList it becomes an OrgDB row filter, so only this organisation's
                        ' products are listed. The parameter name "13" is not read there.
                        PmCOl = New MyParameterCollection
                        PmCOl.Add(New MyParameter("13", "'" & Database & "'"))

                    End If
                End If
            ElseIf Master = AUTOLISTMASTER.CUSTOMER Then
                ' Each master maps to one stored procedure, and all of them receive the same
                ' @Criteria and @SearchMode. A Master value missing from this chain leaves
                ' AutoListds as Nothing. Building the view at ShowList then throws, and control
                ' goes to the Catch block.
                AutoListds = GetDataSet4SP("AutoListCustomer", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.SUPPLIER Then
                AutoListds = GetDataSet4SP("AutoListSupplier", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.MANUFACTURER Then
                AutoListds = GetDataSet4SP("AutoListManufacturer", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.COMPANY Then
                AutoListds = GetDataSet4SP("AutoListCompany", Para, con, Nothing)

            ElseIf Master = AUTOLISTMASTER.AREA Then
                AutoListds = GetDataSet4SP("AutoListArea", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.BANK Then
                AutoListds = GetDataSet4SP("AutoListBank", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.LOCATION Then
                AutoListds = GetDataSet4SP("AutoListLocation", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.SALESMAN Then
                AutoListds = GetDataSet4SP("AutoListSalesRep", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.TAX Then
                AutoListds = GetDataSet4SP("AutoListTax", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.USER Then
                AutoListds = GetDataSet4SP("AutoListUser", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.MASTERFORM Then
                AutoListds = GetDataSet4SP("AutoListMasterForm", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.CITY Then
                AutoListds = GetDataSet4SP("AutoListCity", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.CREDITDEBITMASTER Then
                AutoListds = GetDataSet4SP("AutoListCreditDebitMaster", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.TRANSACTIONMASTER Then
                AutoListds = GetDataSet4SP("AutoListTransactionMaster", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.CARDTYPE Then
                AutoListds = GetDataSet4SP("AutoListCardType", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.DIVISION Then
                AutoListds = GetDataSet4SP("AutoListDivision", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.ROLE Then
                AutoListds = GetDataSet4SP("AutoListRole", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.RATEMASTER Then
                AutoListds = GetDataSet4SP("AutoListRateMaster", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.UNITDESC Then
                AutoListds = GetDataSet4SP("AutoListUnitDescription", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.RACK Then
                AutoListds = GetDataSet4SP("AutoListRackMaster", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.REPORTINPUTPARAMETER Then
                AutoListds = GetDataSet4SP("AutoListReportInputParameter", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.REPORTSETTING Then
                AutoListds = GetDataSet4SP("AutoListReportsSetting", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.PIVOTREPORTSETTING Then
                AutoListds = GetDataSet4SP("AutoListPivotReportSettings", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.CATEGORYMASTER Then
                AutoListds = GetDataSet4SP("AutoListCategory", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.SUBCATEGORY Then
                AutoListds = GetDataSet4SP("AutoListSubCategory", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.BRANDMASTER Then
                AutoListds = GetDataSet4SP("AutoListBrandMaster", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.STORE Then
                AutoListds = GetDataSet4SP("AutoListStore", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.TRANSPORT Then
                AutoListds = GetDataSet4SP("AutoListTransport", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.CBANK Then
                AutoListds = GetDataSet4SP("AutoListCBank", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.BATCH Then
                ' Batch lookups take only the first ExtraParam value and send it as @PCode. The
                ' rest of ExtraParam is used only for the column filters below.
                For Each mp As MyParameter In ExtraParam
                    Para.Add(New MyParameter("@PCode", mp.parameterValue))
                    Exit For
                Next
                AutoListds = GetDataSet4SP("AutoListBatch", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.EMAILBOOK Then
                AutoListds = GetDataSet4SP("AutoListEmailBook", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.ADJUSTMENTMASTER Then
                AutoListds = GetDataSet4SP("AutoListAdjustmentMaster", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.STATE Then
                AutoListds = GetDataSet4SP("AutoListState", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTGROUP Then
                AutoListds = GetDataSet4SP("AutoListProductGroup", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTSTRENGTH Then
                AutoListds = GetDataSet4SP("AutoListProductStrength", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.PACKING Then
                AutoListds = GetDataSet4SP("AutoListPacking", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.FAGROUPS Then
                AutoListds = GetDataSet4SP("AutoListFaGroup", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.FALEDGERS Then
                AutoListds = GetDataSet4SP("AutoListFaLedger", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.FAVOUCHER Then
                AutoListds = GetDataSet4SP("AutoListFaVoucherMaster", Para, con, Nothing)

            ElseIf Master = AUTOLISTMASTER.DIVISIONGROUP Then
                AutoListds = GetDataSet4SP("AutoListDivisionGroup", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.CURRENCY Then
                AutoListds = GetDataSet4SP("AutoListCurrency", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.DRUGMANUFACTURER Then
                AutoListds = GetDataSet4SP("AutoListMasterDrugManufacturer", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.DRUG Then
                AutoListds = GetDataSet4SP("AutoListDrug", Para, con, Nothing)

            ElseIf Master = AUTOLISTMASTER.PRODUCTDRUGCOMBINATION Then
                AutoListds = GetDataSet4SP("AutoListBookProduct", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.DRUGSTRENGTH Then
                AutoListds = GetDataSet4SP("AutoListMasterDrugStrength", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.CUSTOMER_ADVANCE_CHEQUELIST Then
                AutoListds = GetDataSet4SP("AutoListCustomerAdvanceChequeList", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.SUPPLIER_ADVANCE_CHEQUELIST Then
                AutoListds = GetDataSet4SP("AutoListSupplierAdvanceChequeList", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.DESIGNATION Then
                AutoListds = GetDataSet4SP("AutoListDesignation", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.EMPLOYEE Then
                AutoListds = GetDataSet4SP("AutoListEmployee", Para, con, Nothing)

            ElseIf Master = AUTOLISTMASTER.NAMEPREFIX Then
                AutoListds = GetDataSet4SP("AutoListPrefix", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.SMSEVENT Then
                AutoListds = GetDataSet4SP("AutoListSMSEvent", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.SMSEVENTINPUTPARAMETER Then
                AutoListds = GetDataSet4SP("AutoListSMSEventInputParameter", Para, con, Nothing)

            ElseIf Master = AUTOLISTMASTER.CHEQUEPRINTTEMPLATE Then
                AutoListds = GetDataSet4SP("AutoListChequePrintTemplate", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.CHEQUEBOOKMASTER Then
                AutoListds = GetDataSet4SP("AutoListChequeBookMaster", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTDRUG Then
                AutoListds = GetDataSet4SP("AutoListProductDrug", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.BATCHATTRIBUTE Then
                AutoListds = GetDataSet4SP("AutoListBatchAttribute", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.BATCHATTRIBUTEVALUE Then
                AutoListds = GetDataSet4SP("AutoListBatchAttributeValue", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.DOCTOR Then
                AutoListds = GetDataSet4SP("AutoListDoctor", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.COUPON Then
                AutoListds = GetDataSet4SP("AutoListCoupon", Para, con, Nothing)

            ElseIf Master = AUTOLISTMASTER.CUSTOMERCATEGORY Then
                AutoListds = GetDataSet4SP("AutoListCustomerCategory", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.SUPPLIERCATEGORY Then
                AutoListds = GetDataSet4SP("AutoListSupplierCategory", Para, con, Nothing)

            ElseIf Master = AUTOLISTMASTER.MARQUEEHEADER Then
                AutoListds = GetDataSet4SP("AutoListMarqueeHeader", Para, con, Nothing)

            ElseIf Master = AUTOLISTMASTER.PHYSICALINVENTORY Then
                AutoListds = GetDataSet4SP("AutoListPhysicalInventory", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTATTRIBUTEVALUE Then
                AutoListds = GetDataSet4SP("AutoListProductAttributevalue", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.BATCHPRODUCTATTRIBUTE Then
                AutoListds = GetDataSet4SP("AutoListBatchProductAttribute", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.PHYSICALINVENTORYPRODUCTS Then
                AutoListds = GetDataSet4SP("AutoListPhysicalInventoryProducts", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.REGIONALMANAGER Then
                AutoListds = GetDataSet4SP("AutoListRegionalManager", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.AREAMANAGER Then
                AutoListds = GetDataSet4SP("AutoListAreaManager", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTRATEGROUP Then
                AutoListds = GetDataSet4SP("AutoListProductrateGroup", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.CCHQMASTER Then
                AutoListds = GetDataSet4SP("AutoListcchqMaster", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.BillBusterAutolist Then
                AutoListds = GetDataSet4SP("AutoListMasterBillBuster", Para, con, Nothing)
            ElseIf Master = AUTOLISTMASTER.BILLBUSTERSCHEMES Then
                AutoListds = GetDataSet4SP("AutoListBillBusterSchemes", Para, con, Nothing)
            End If


            Debug.WriteLine("filtering Original")

            ' The unfiltered result is cached, and the next keystroke while the list is open
            ' filters it in the branch above.
            Ds4Autolist = AutoListds

            IsAutoListDs = True
ShowList:
            ' Both paths meet here. The view starts without a filter, and later steps either set
            ' its RowFilter or replace the view with a new one.
            Dim autolistview As DataView = New DataView(AutoListds.Tables(0))
            If MultiOrgProduct = False Then
                If UBound(CommonDb) > 1 And Master = AUTOLISTMASTER.PRODUCT Then
                    If Not PmCOl Is Nothing Then
                        Dim mp As MyParameter
                        For Each mp In PmCOl
                            ' For example, Database DB2 gives the filter OrgDB='DB2'. The
                            ' assignment replaces any earlier filter, so only the last entry in
                            ' PmCOl takes effect. The text is also kept in name so that it can be
                            ' combined with the ExtraParam filter below.
                            name = "OrgDB=" & mp.parameterValue & ""
                            autolistview.RowFilter = name
                        Next
                    End If
                Else
                    If Not PmCOl Is Nothing Then
                        Dim mp As MyParameter
                        For Each mp In PmCOl

                            AStrut = GetAutoliststruct("Formid = " & Master & " and  FieldId=" & mp.ParameterName)
                            name = "[" & AStrut.FieldCaption & "]=" & mp.parameterValue & ""
                            autolistview.RowFilter = name
                        Next
                    End If
                End If
            End If
            dscolumnExtra = ""
            If Not ExtraParamWithSign Is Nothing Then
                Dim mp As MyParameter
                For Each mp In ExtraParamWithSign
                    ' For these entries, ParameterName is a field id, which is resolved to the
                    ' column caption. The value carries its own operator. For example, a value of
                    ' > 0 gives [Caption] > 0. Several entries are joined with and.
                    AStrut = GetAutoliststruct("Formid = " & Master & " and  FieldId=" & mp.ParameterName)
                    If dscolumnExtra = "" Then
                        dscolumnExtra = "[" & AStrut.FieldCaption & "] " & mp.parameterValue & ""
                    Else
                        dscolumnExtra = dscolumnExtra & " and [" & AStrut.FieldCaption & "] " & mp.parameterValue & ""
                    End If
                Next
            End If
            If Not ExtraParam Is Nothing Then
                Dim mpe As MyParameter
                ' A new view is taken, so the organisation filter set above has to be added again
                ' through name. The final RowFilter is then built from the combined text.
                autolistview = New DataView(AutoListds.Tables(0))
                If Not MultiOrgProduct And name <> "" Then
                    If dscolumnExtra = "" Then
                        dscolumnExtra = name
                    Else
                        dscolumnExtra = dscolumnExtra & " and " & name
                    End If
                End If
                ' Batch lookups build no equality filter from ExtraParam, because their first
                ' value was already sent as @PCode.
                If Not ExtraParam Is Nothing And Master <> AUTOLISTMASTER.BATCH Then
                    For Each mpe In ExtraParam
                        ' These product parameters go to the stored procedure and are not result
                        ' columns, so no column filter is built from them. The OrgDB filter held
                        ' in name was added above.
                        If Master = AUTOLISTMASTER.PRODUCT And (mpe.ParameterName = "@ValidLocation" Or UCase(mpe.ParameterName) = "@VALIDCUSTOMER" Or UCase(mpe.ParameterName) = "@REPACKCODE") Then
                            Continue For
                        End If
                        ' Here too, ParameterName is a field id, and the value is inserted as it
                        ' is. A string value must therefore include its own quotes. For example,
                        ' field 3 with the value 'X' gives [caption]='X'.
                        AStrut = GetAutoliststruct("Formid = " & Master & " and  FieldId=" & mpe.ParameterName)
                        If dscolumnExtra = "" Then
                            dscolumnExtra = "[" & AStrut.FieldCaption & "]=" & mpe.parameterValue & ""
                        Else
                            dscolumnExtra = dscolumnExtra & " and [" & AStrut.FieldCaption & "]=" & mpe.parameterValue & ""
                        End If
                    Next
                End If
                autolistview.RowFilter = dscolumnExtra
            ElseIf Not ExtraParamWithSign Is Nothing Then
                ' With only signed conditions, the new view carries just those conditions and no
                ' organisation filter.
                autolistview = New DataView(AutoListds.Tables(0))
                autolistview.RowFilter = dscolumnExtra
            End If
            ' Everything below the If runs only when at least one row is left after filtering. The
            ' Else branch handles an empty result.
            If autolistview.Count > 0 Then
                MyForms.FSpreadList.FpAutoList.Visible = True
                MyForms.FSpreadList.FpAutoList.ActiveSheet.DataAutoSizeColumns = False
                MyForms.FSpreadList.FpAutoList.DataSource = autolistview
                MyForms.FMDIForm = Activefrm.MdiParent
                ' The active spread is stored in shared state so that later calls and the Catch
                ' block can refocus it, even when a call fails early.
                AcSpCtrl = Activectrl

                ' The width starts at 0 and grows as each column width is added in the loop below.
                MyForms.FSpreadList.FpAutoList.Width = 0
                MyForms.FSpreadList.FpAutoList.Height = 212

                ' This table gives fixed widths and field ids for the first six grid columns.
                ' Columns 5 and 6 swap 65 and 50 when PackageId is 2. The total is 585 either way.
                Dim dtsheet As DataTable = New DataTable 'Creating DataTable
                ' setting up individual width
                Dim colsheet As DataColumn
                colsheet = New DataColumn("width", System.Type.GetType("System.Int32"))
                dtsheet.Columns.Add(colsheet)
                colsheet = New DataColumn("Fieldid", System.Type.GetType("System.Int32"))
                dtsheet.Columns.Add(colsheet)
                Dim drsheet As DataRow

                drsheet = dtsheet.NewRow
                drsheet("Width") = 50
                drsheet("Fieldid") = 1
                dtsheet.Rows.Add(drsheet)
                drsheet = dtsheet.NewRow
                drsheet("Width") = 290
                drsheet("Fieldid") = 2
                dtsheet.Rows.Add(drsheet)
                drsheet = dtsheet.NewRow
                drsheet("Width") = 60
                drsheet("Fieldid") = 3
                dtsheet.Rows.Add(drsheet)
                drsheet = dtsheet.NewRow
                drsheet("Width") = 70
                drsheet("Fieldid") = 4
                dtsheet.Rows.Add(drsheet)
                drsheet = dtsheet.NewRow
                If PackageId = 2 Then
                    drsheet("Width") = 65
                    drsheet("Fieldid") = 5
                Else
                    drsheet("Width") = 50
                    drsheet("Fieldid") = 5
                End If
                dtsheet.Rows.Add(drsheet)
                drsheet = dtsheet.NewRow
                If PackageId = 2 Then
                    drsheet("Width") = 50
                    drsheet("Fieldid") = 6
                Else
                    drsheet("Width") = 65
                    drsheet("Fieldid") = 6
                End If
                dtsheet.Rows.Add(drsheet)
                Dim ii As Integer
                For ii = 0 To dtsheet.Rows.Count - 1
                    MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(ii).VerticalAlignment = CellVerticalAlignment.Center
                    MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(ii).Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
                    ' Each width is added to the grid width. With six columns that gives 585, plus
                    ' 2 for the border, plus 27 more when serial numbers are shown, for a total of
                    ' 614.
                    MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(ii).Width = dtsheet.Rows(ii)(0)
                    MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(ii).Tag = dtsheet.Rows(ii)(1)
                    MyForms.FSpreadList.FpAutoList.Width += dtsheet.Rows(ii)(0)

                    If RowTag Then
                        ' This changes the 1-based SearchColumn into a grid index by counting
                        ' columns with a non-zero width. For example, SearchColumn 2: at ii=0 the
                        ' count is 1, and at ii=1 the count is 2, which matches, so SearchColumn
                        ' becomes 1. After that, the count only rises and cannot match again.
                        If Val(Activectrl.ActiveSheet.Rows(Activectrl.ActiveSheet.ActiveRowIndex).Tag) = 0 Then
                            If Not MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(ii).Width = 0.0F Then
                                colCount = colCount + 1
                            End If
                            If colCount = SearchColumn Then
                                SearchColumn = colCount - 1
                            End If
                        End If
                    Else
                        If Val(Activectrl.ActiveSheet.Columns(Activectrl.ActiveSheet.ActiveColumnIndex).Tag) = 0 Then
                            If Not MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(ii).Width = 0.0F Then
                                colCount = colCount + 1
                            End If
                            If colCount = SearchColumn Then
                                SearchColumn = colCount - 1
                            End If
                        End If
                    End If

                Next
                ' This keeps the index inside the grid. For example, SearchColumn 6 with four
                ' columns becomes 3.
                If SearchColumn >= MyForms.FSpreadList.FpAutoList.ActiveSheet.ColumnCount Then
                    SearchColumn = MyForms.FSpreadList.FpAutoList.ActiveSheet.ColumnCount - 1
                End If
                MyForms.FSpreadList.FpAutoList.Width += 2
                ' The row header holds serial numbers and adds 25 to the grid width, which is
                ' where the extra 27 applied below comes from.
                If ShowSerialNumberInAutoList Then
                    MyForms.FSpreadList.FpAutoList.ActiveSheet.RowHeader.Visible = True
                    MyForms.FSpreadList.FpAutoList.ActiveSheet.RowHeader.Columns(0).Width = 25.0F
                Else
                    MyForms.FSpreadList.FpAutoList.ActiveSheet.RowHeader.Visible = False
                End If

                ' The search column is shown in red. SearchMode is 1-based, so SearchMode 2
                ' colours grid column 1.
                MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(SearchMode - 1).ForeColor = Color.Red
                Dim rowCount As Integer
                If ShowSerialNumberInAutoList Then
                    ' Serial numbers are written for up to the first nine or ten rows. A list of
                    ' exactly 10 rows is numbered 1 to 10, and a list of 11 or more rows is
                    ' numbered only 1 to 9.
                    If autolistview.Count > 10 Then
                        rowCount = 9
                    Else
                        rowCount = autolistview.Count
                    End If

                    For ii = 0 To rowCount - 1
                        MyForms.FSpreadList.FpAutoList.ActiveSheet.RowHeader.Cells(ii, 0).Text = ii + 1
                    Next
                End If


                If ShowSerialNumberInAutoList Then
                    MyForms.FSpreadList.FpAutoList.Width = MyForms.FSpreadList.FpAutoList.Width + 27
                End If

                If MyForms.FMDIForm Is Nothing Then
                    MyForms.FMDIForm = Activefrm.MdiParent
                End If
                SetFont(MyForms.FSpreadList, Activectrl.Font)
                ' The form is made 2 pixels larger than the grid in each direction, so the grid's
                ' border shows.
                MyForms.FSpreadList.Height = MyForms.FSpreadList.FpAutoList.Height + 2
                MyForms.FSpreadList.Width = MyForms.FSpreadList.FpAutoList.Width + 2

                ' All columns are frozen, so the fixed-width layout does not scroll horizontally.
                MyForms.FSpreadList.FpAutoList.ActiveSheet.FrozenColumnCount = MyForms.FSpreadList.FpAutoList.ActiveSheet.ColumnCount
                MyForms.FSpreadList.StartPosition = FormStartPosition.Manual
                ' X is added to the top edge and Y to the left edge. Below the screen top, the
                ' offset counts two caption heights plus the menu bar. At or above the top, it
                ' counts one caption height plus the menu bar.
                If Activefrm.Location.Y > 0 Then
                    MyForms.FSpreadList.StartPosition = FormStartPosition.Manual

                    MyForms.FSpreadList.Top = CInt(Activefrm.Location.Y + System.Windows.Forms.SystemInformation.CaptionHeight * 2 + MenuBarHeight + X)
                Else
                    MyForms.FSpreadList.StartPosition = FormStartPosition.Manual
                    MyForms.FSpreadList.Top = CInt(System.Windows.Forms.SystemInformation.CaptionHeight + MenuBarHeight + X)
                End If
                MyForms.FSpreadList.Left = CInt(6 + Activefrm.Location.X + Y)
                MyForms.FSpreadList.FpAutoList.ActiveSheet.DataAutoSizeColumns = False
                ' The row count follows the filtered view. The first row is selected across every
                ' column, so that row is highlighted when the list opens.
                MyForms.FSpreadList.FpAutoList.ActiveSheet.RowCount = autolistview.Count
                MyForms.FSpreadList.FpAutoList.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
                MyForms.FSpreadList.FpAutoList.ActiveSheet.AddSelection(0, 0, 1, MyForms.FSpreadList.FpAutoList.ActiveSheet.ColumnCount)

                MyForms.FSpreadList.FpAutoList.ActiveSheet.RowHeader.Cells(MyForms.FSpreadList.FpAutoList.ActiveSheet.ActiveRowIndex, 0).BackColor = MyForms.FSpreadList.FpAutoList.ActiveSheet.SelectionBackColor
                MyForms.FSpreadList.Show()

                ' From now on, each call made while the list is open takes the cached filtering
                ' branch instead of querying the database.
                IsShowing = True

                AcSpCtrl.ActiveSheet.SetActiveCell(SpreadRowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex)
                AStrut = GetAutoliststruct("Formid = " & Master & " and FieldCaption = '" & MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(SearchMode - 1).Label & "'")

                AcSpCtrl.EditModeReplace = False
                ' Permanent edit mode keeps the spread cell editable while focus moves to the
                ' pop-up, so typing can continue to refine the list.
                AcSpCtrl.EditModePermanent = True
                MyForms.FSpreadList.Focus()
                ' In both the focused map and the ancestor map, Enter is mapped to move to the
                ' next column and wrap to the next row.
                Dim CurrentMap As New InputMap
                CurrentMap = AcSpCtrl.GetInputMap(InputMapMode.WhenFocused)
                CurrentMap.Put(New Keystroke(Keys.Enter, Keys.None), FarPoint.Win.Spread.SpreadActions.MoveToNextColumnWrap)
                CurrentMap = AcSpCtrl.GetInputMap(InputMapMode.WhenAncestorOfFocused)
                CurrentMap.Put(New Keystroke(Keys.Enter, Keys.None), FarPoint.Win.Spread.SpreadActions.MoveToNextColumnWrap)
            Else
                ' With no matches and no spread ever recorded, there is nothing to refocus, so the
                ' method returns.
                If AcSpCtrl Is Nothing = True Then
                    Exit Sub
                Else
                    AcSpCtrl = Activectrl
                    ' The cell has text and the list was open, so the last keystroke turned a
                    ' match into no match.
                    If AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text <> "" And IsShowing Then
                        If AutoCorrect Then
                            If Len(AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text) > 0 Then
                                ' With AutoCorrect, the last character is removed and the search
                                ' runs again. For example, if "abz" finds nothing, the cell
                                ' becomes "ab" and the list is rebuilt for "ab". If removing the
                                ' character leaves the cell empty, the list is simply marked as
                                ' closed.
                                AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text = Mid(AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text, 1, Len(AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text) - 1)
                                If Len(AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text) > 0 Then
                                    ' The search runs again through ShowAutoSuggestBox4Spread with
                                    ' the same arguments, plus TaxType.All.
                                    ShowAutoSuggestBox4Spread(Activefrm, Activectrl, X, Y, Master, RowIndex, RowTag, Ev, ExtraParam, Ev2, AutoCorrect, style, AssignExtraInfo, ExtraParamWithSign, DB, MultiOrgProduct, TaxType.All)
                                Else
                                    IsShowing = False
                                End If
                            End If
                        Else
                            ' Without AutoCorrect, the unmatched text stays in the cell. The list
                            ' is marked closed and the cell is made active again in edit mode.
                            IsShowing = False
                            AcSpCtrl.EditModeReplace = False
                            AcSpCtrl.EditModePermanent = True
                            AcSpCtrl.ActiveSheet.SetActiveCell(SpreadRowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex, True)
                            AcSpCtrl.Focus()
                        End If
                        Exit Sub
                    Else
                        ' The cell is empty or no list was open. Without AutoCorrect, the pop-up
                        ' is hidden and the cell Tag is cleared, while the text is kept.
                        If Not AutoCorrect Then
                            If MyForms.FSpreadList.Visible Then
                                MyForms.FSpreadList.Hide()
                            End If
                            IsShowing = False
                            AcSpCtrl.EditModeReplace = False
                            AcSpCtrl.EditModePermanent = True
                            AcSpCtrl.ActiveSheet.Cells(SpreadRowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Tag = ""
                            AcSpCtrl.ActiveSheet.SetActiveCell(SpreadRowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex, True)
                            AcSpCtrl.Focus()
                            Exit Sub
                        Else
                            IsShowing = False
                            AcSpCtrl.EditModePermanent = False
                            AcSpCtrl.EditModeReplace = True

                            ' VB treats a Nothing string as equal to an empty string, so "" also
                            ' takes the lookup by field order.
                            If SearchName = Nothing Then
                                AStrut = GetAutoliststruct("Formid = " & Master & " and CustomizeFieldOrder= " & SearchMode)
                            Else
                                AStrut = GetAutoliststruct("Formid = " & Master & " and Fieldcaption = '" & SearchName & "'")
                            End If
                            AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Tag = ""
                            ' A single unmatched character is removed instead of kept.
                            ' HideSpreadList is True only while that assignment runs.
                            If Len(AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text) = 1 Then
                                HideSpreadList = True
                                AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text = ""
                                HideSpreadList = False
                            End If
                            SetFocusIndicator(AcSpCtrl)

                            If MyForms.FSpreadList.Visible Then
                                MyForms.FSpreadList.Hide()
                            End If
                        End If
                    End If

                End If
            End If

        Catch ex As Exception
            ' On any failure, if the stored row is past the last sheet row, the cell is only
            ' refocused. Otherwise its text and Tag are cleared first. The inner Try discards any
            ' second error, for example when AcSpCtrl was never set.
            Try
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

            ' AutoListds is the same object as Ds4Autolist on the database path. On the cached
            ' path it is a filtered copy.
            If AutoListds IsNot Nothing Then
                AutoListds.Dispose()
            End If


            ' This matches the switch to DB made earlier. When DB was given, the shared connection
            ' is returned to Database so that later calls start from the current organisation.
            If DB <> "" Then
                If UCase(Database) <> UCase(UserCon.Database) Then
                    UserCon.ChangeDatabase(Database)
                End If

            End If

        End Try
    End Sub

End Class
