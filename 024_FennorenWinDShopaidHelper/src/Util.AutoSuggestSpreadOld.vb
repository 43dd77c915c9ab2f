' Shows a suggestion list for a spread-grid cell as the user types into it. It turns the cell text
' into a search pattern and takes the search mode from a row or column tag. It then calls the
' stored procedure chosen by the master kind, narrows the rows through a DataView, sizes the
' columns from fixed or stored width tables and places the shared SpreadList form beside the
' active form. It shares state with other code through MyForms, IsShowing, SpreadRowIndex,
' SearchMode, SearchColumn and AcSpCtrl. With no matches it trims the text and retries, or closes
' the list and refocuses the cell.
Imports Fennoren.Win.Shopaid4Sql
Imports System.Data.OleDb

Imports System.Security.Cryptography
Imports Fennoren.Win.DShopaid.Maintainence

Imports Fennoren.Win.DShopaid.Billcopies
Imports Fennoren.Win.DShopaid.InwardCopies
Imports Fennoren.Win.DShopaid.PrintSettings
Imports Fennoren.Win.DShopaid
Imports System.Net.Mail


Imports Fennoren.DShopaid
Imports NZipLib
Imports Fennoren.Win.Dshopaid.FacPack
Imports Fennoren.Win.DShopaid.ReportDesigner
Imports System.Drawing.Printing

Imports DevExpress.XtraEditors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Repository
Imports System.Data.SqlClient
Imports FarPoint.Win, DevExpress.Utils

Partial Public Class Util

    ''' <summary>
    ''' Shows the auto suggest box4 spread old.
    ''' </summary>
    ''' <param name="Activefrm">The activefrm.</param>
    ''' <param name="Activectrl">The activectrl.</param>
    ''' <param name="X">The top location</param>
    ''' <param name="Y">The left location</param>
    ''' <param name="Master">The master.</param>
    ''' RowTag- if false the columntag shall be checked else the rowtag checked (0: shows list box)
    ''' ExtraParam- a mycollection of parameter which shall be paased to the stored procedure (and the stored procedure contains as many parameters with the same names)
    ''' rowindex -assigns rowindex of the spread ( which is used further to set the focus in spread)
    ''' ExtraParamWithSign-Extra criterias of auto list sign and value pairs
    ''' Style - The cursor movement in the underlying spread
    ''' DB- In which database autolist display info has to be collected (default is the activedatabase)
    Public Shared Sub ShowAutoSuggestBox4Spreadold(ByVal Activefrm As Form, ByVal Activectrl As FpSpread, ByVal X As Short, ByVal Y As Short, ByVal Master As AUTOLISTMASTER, ByVal RowIndex As Integer, Optional ByVal RowTag As Boolean = False, Optional ByVal Ev As MyEvent = Nothing, Optional ByVal ExtraParam As MyParameterCollection = Nothing, Optional ByVal Ev2 As MyEvent2 = Nothing, Optional ByVal AutoCorrect As Boolean = True, Optional ByVal style As ORIENTATION = ORIENTATION.HORIZONTAL, Optional ByVal AssignExtraInfo As MyParameterCollection = Nothing, Optional ByVal ExtraParamWithSign As MyParameterCollection = Nothing, Optional ByVal DB As String = "", Optional ByVal MultiOrgProduct As Boolean = False, Optional ByVal ttype As TaxType = TaxType.All)
        ' objUpdate is reused for every master-autolist lookup below: the default search mode, the
        ' field captions used in filters and the caption check after the list opens. Locals left
        ' unassigned start as Nothing or zero, and the later tests on filterstring,
        ' myparamcolLocation and VisibleColumns depend on those starting values.
        Dim objUpdate As Data4Sql.MasterAutolist
        Dim criteria As String
        Dim ds As DataSet
        Dim i, VisibleColumns As Integer
        Dim masterparam As MyParameter
        Dim myparamcol, myparamcolLocation As MyParameterCollection
        Dim exe As System.Exception
        Dim AutoListFilter, filterstring As String
        Dim dvwDs As DataView
        Dim SerialRows As Integer
        Dim im As FarPoint.Win.Spread.InputMap

        Try
            ' For products with FixedProductAutoListOnly9 set, the whole job is handed to
            ' ShowAutoSuggestBox4SpreadProduct2. It gets the same arguments, TaxType.All in place
            ' of ttype and a final argument of 1. Nothing else here runs, though the Finally block
            ' still executes.
            If Master = AUTOLISTMASTER.PRODUCT Then
                If FixedProductAutoListOnly9 Then
                    ShowAutoSuggestBox4SpreadProduct2(Activefrm, Activectrl, X, Y, AUTOLISTMASTER.PRODUCT, RowIndex, RowTag, Ev, ExtraParam, Ev2, AutoCorrect, style, AssignExtraInfo, ExtraParamWithSign, DB, MultiOrgProduct, TaxType.All, 1)
                    Exit Sub
                End If
            End If

            Ctrl = 1 'To prevent query when CTRL is pressed along with shift (+ from shift)

            ' Sets how the underlying grid moves its cursor. It is vertical only when style is
            ' VERTICAL, and any other value is treated as horizontal.
            If style = ORIENTATION.VERTICAL Then
                Util.SetCursorMovementForSpread(Activectrl, ORIENTATION.VERTICAL)
            Else
                Util.SetCursorMovementForSpread(Activectrl, ORIENTATION.HORIZONTAL)
            End If
            ' SpreadRowIndex is shared, so the error handler and the later focus resets use the
            ' row of the most recent call rather than a local copy.
            SpreadRowIndex = RowIndex
            ' Only when no list is open are the previous list and search-index forms disposed and
            ' replaced. Every call argument is then copied into the new list form's m_ fields, so
            ' that form holds the full context of this call. While a list is showing, the existing
            ' form and its stored arguments are kept and only its grid is rebound below.
            If Not IsShowing Then
                If Not MyForms.FSpreadList Is Nothing Then
                    MyForms.FSpreadList.Dispose()
                End If
                If Not MyForms.FSearchIndex Is Nothing Then
                    MyForms.FSearchIndex.Dispose()
                End If
                MyForms.FSpreadList = New SpreadList
                MyForms.FSearchIndex = New FrmSearchIndex
                ' The events are stored twice, in ev/ev2 and in m_Ev/m_Ev2, both taken from the
                ' same arguments.
                MyForms.FSpreadList.ev = Ev
                MyForms.FSpreadList.ev2 = Ev2

                MyForms.FSpreadList.m_Activectrl = Activectrl
                MyForms.FSpreadList.m_Activefrm = Activefrm
                MyForms.FSpreadList.m_Ev = Ev
                MyForms.FSpreadList.m_Ev2 = Ev2
                MyForms.FSpreadList.m_ExtraParam = ExtraParam
                MyForms.FSpreadList.m_ExtraParamWithSign = ExtraParamWithSign
                MyForms.FSpreadList.m_Master = Master
                MyForms.FSpreadList.m_RowIndex = RowIndex
                MyForms.FSpreadList.m_X = X
                MyForms.FSpreadList.m_Y = Y
                MyForms.FSpreadList.m_RowTag = RowTag
                MyForms.FSpreadList.m_AutoCorrect = AutoCorrect
                MyForms.FSpreadList.m_AssignExtraInfo = AssignExtraInfo
                MyForms.FSpreadList.m_DB = DB
                MyForms.FSpreadList.m_MultiOrgProduct = MultiOrgProduct
                MyForms.FSpreadList.m_Style = style
            End If


            ' When CommonDb holds more than one entry, the user connection is first switched back
            ' to Database, which undoes any DB switch made by an earlier call.
            If UBound(CommonDb) > 0 Then
                UserCon.ChangeDatabase(Database)
            End If
            Dim udtcon As System.Data.IDbConnection = UserCon
            ' A non-empty DB selects the database for this query. The names are compared without
            ' regard to case, so the connection is switched only when the name really differs.
            If Not DB = "" Then
                If Not UCase(DB) = UCase(udtcon.Database) Then
                    udtcon.ChangeDatabase(DB)
                End If
            End If
            ' Product lists need at least Globe.MinimumAutoListChar typed characters. With a
            ' minimum of 3 and the text "ab", any open list is closed, the cell goes back to
            ' normal editing at the same row and column, and the method returns without querying.
            ' Other masters query even on empty text.
            If Len(Activectrl.ActiveSheet.Cells(SpreadRowIndex, Activectrl.ActiveSheet.ActiveColumnIndex).Text) < Globe.MinimumAutoListChar And Master = AUTOLISTMASTER.PRODUCT Then
                If IsShowing Then
                    MyForms.FSpreadList.Close()
                End If
                Activectrl.EditModeReplace = False
                Activectrl.ActiveSheet.SetActiveCell(SpreadRowIndex, Activectrl.ActiveSheet.ActiveColumnIndex)
                Activectrl.Focus()
                SetFocusIndicator(Activectrl)
                IsShowing = False
                Exit Sub
            End If
            ' Replace mode stays on during the lookup. The success path and the no-match paths
            ' below set it again according to the outcome.
            Activectrl.EditModeReplace = True
            ' Loads the master-autolist entry for this master with Searchmode=1. Its
            ' CustomizeFieldOrder supplies the default search mode when the grid tag gives none.
            ' The filter text is built from the numeric value of the enum.
            objUpdate = New Data4Sql.MasterAutolist("Formid = " & Master & " and  Searchmode=1", udtcon, Nothing, False)
            ' Exceptions inside this block are caught and ignored, so the procedure call below
            ' still runs with whatever parameters were added before the failure.
            Try
                ' RowTag decides whether the active row's tag or the active column's tag selects
                ' the search mode. A tag that is 0, empty or not numeric gives Val 0, so the
                ' default field order is used and SearchColumn is set to match. A tag of "3" makes
                ' SearchMode 3 and leaves SearchColumn as it was, which also turns off the
                ' visible-column adjustment in the width loop.
                If RowTag Then
                    If Val(Activectrl.ActiveSheet.Rows(Activectrl.ActiveSheet.ActiveRowIndex).Tag) = 0 Then
                        SearchMode = objUpdate.CustomizeFieldOrder
                        SearchColumn = SearchMode
                    Else
                        SearchMode = CInt(Val(Activectrl.ActiveSheet.Rows(Activectrl.ActiveSheet.ActiveRowIndex).Tag))
                    End If
                Else
                    If Val(Activectrl.ActiveSheet.Columns(Activectrl.ActiveSheet.ActiveColumnIndex).Tag) = 0 Then
                        SearchMode = objUpdate.CustomizeFieldOrder
                        SearchColumn = SearchMode
                    Else
                        SearchMode = CInt(Val(Activectrl.ActiveSheet.Columns(Activectrl.ActiveSheet.ActiveColumnIndex).Tag))
                    End If
                End If
                myparamcol = New MyParameterCollection
                SpreadRowIndex = RowIndex
                Dim cr As String = Activectrl.ActiveSheet.Cells(SpreadRowIndex, Activectrl.ActiveSheet.ActiveColumnIndex).Text
                If cr.Trim.Length = 0 Then 'Handling Empty value after clicking  the autolist button
                    ' Text made only of spaces is cleared after leaving edit mode. cr is then read
                    ' again from the cell, so the pattern uses what the cell now holds.
                    Activectrl.EditMode = False
                    Activectrl.ActiveSheet.Cells(SpreadRowIndex, Activectrl.ActiveSheet.ActiveColumnIndex).Text = ""
                    cr = Activectrl.ActiveSheet.Cells(SpreadRowIndex, Activectrl.ActiveSheet.ActiveColumnIndex).Text
                End If
                ' @Criteria doubles single quotes, turns each * into the SQL wildcard % and
                ' appends a trailing %. The typed text therefore acts as a prefix, with * matching
                ' anything: o'ne*x becomes o''ne%x%, and empty text becomes % alone.
                myparamcol.Add(New MyParameter("@Criteria", Replace(Replace(cr, "'", "''"), "*", "%") & "%"))
                ' For customers with FixedCustomerAutoList and a PackageId other than 1 and 6,
                ' search mode and search column are forced to 2, whatever the grid tag said. The
                ' same condition later selects the fixed customer procedure and width table and
                ' skips the red search-column highlight.
                If Master = AUTOLISTMASTER.CUSTOMER And FixedCustomerAutoList And PackageId <> 1 And PackageId <> 6 Then
                    SearchMode = 2
                    SearchColumn = 2
                End If
                ' @SearchMode is added after any override, so the procedure receives the final
                ' value.
                myparamcol.Add(New MyParameter("@SearchMode", SearchMode))
            Catch exe
            End Try

            ' Products choose among several procedures and may pass extra filters. The end of this
            ' branch is the only place where myparamcolLocation is created.
            If Master = AUTOLISTMASTER.PRODUCT Then
                If FixedProductAutoList Then
                    ' The first loop passes three named ExtraParam entries straight through.
                    ' @ValidLocation must match in case, while @VALIDCUSTOMER and @REPACKCODE
                    ' match in any case. The loop stops at @REPACKCODE, so this loop never
                    ' examines entries after it.
                    If Not (ExtraParam Is Nothing) Then
                        For Each masterparam In ExtraParam
                            If masterparam.ParameterName = "@ValidLocation" Then
                                myparamcol.Add(New MyParameter(masterparam.ParameterName, masterparam.parameterValue))
                            ElseIf UCase(masterparam.ParameterName) = "@VALIDCUSTOMER" Then
                                myparamcol.Add(New MyParameter(masterparam.ParameterName, masterparam.parameterValue))
                            ElseIf UCase(masterparam.ParameterName) = "@REPACKCODE" Then
                                myparamcol.Add(New MyParameter(masterparam.ParameterName, masterparam.parameterValue))
                                Exit For
                            End If
                        Next
                    End If
                    ' @Packageid goes to whichever fixed product procedure is chosen below.
                    myparamcol.Add(New MyParameter("@Packageid", PackageId))
                    ' ExtraParam entries named by a field number become named procedure parameters
                    ' with every single quote removed: 7 to @validsupplier, 25 to @validDep, 8 to
                    ' @validmfr, 10 to @validDiv, 26 to @validcls, 27 to @validscls and 35 to
                    ' @IndentProductGroupCode. A value 'S01' arrives as S01. These entries, and
                    ' any others apart from the three passed above, are also turned into view
                    ' filters further down.
                    If Not (ExtraParam Is Nothing) And Not Master = AUTOLISTMASTER.BATCH Then
                        For Each masterparam In ExtraParam
                            If Master = AUTOLISTMASTER.PRODUCT And masterparam.ParameterName = "7" Then
                                criteria = Replace(masterparam.parameterValue, "'", "")
                                myparamcol.Add(New MyParameter("@validsupplier", criteria))
                                criteria = ""
                            ElseIf masterparam.ParameterName = "25" Then
                                criteria = Replace(masterparam.parameterValue, "'", "")
                                myparamcol.Add(New MyParameter("@validDep", criteria))
                                criteria = ""
                            ElseIf masterparam.ParameterName = "8" Then
                                criteria = Replace(masterparam.parameterValue, "'", "")
                                myparamcol.Add(New MyParameter("@validmfr", criteria))
                                criteria = ""
                            ElseIf masterparam.ParameterName = "10" Then
                                criteria = Replace(masterparam.parameterValue, "'", "")
                                myparamcol.Add(New MyParameter("@validDiv", criteria))
                                criteria = ""
                            ElseIf masterparam.ParameterName = "26" Then
                                criteria = Replace(masterparam.parameterValue, "'", "")
                                myparamcol.Add(New MyParameter("@validcls", criteria))
                                criteria = ""
                            ElseIf masterparam.ParameterName = "27" Then
                                criteria = Replace(masterparam.parameterValue, "'", "")
                                myparamcol.Add(New MyParameter("@validscls", criteria))
                                criteria = ""
                            ElseIf Master = AUTOLISTMASTER.PRODUCT And masterparam.ParameterName = "35" Then
                                criteria = Replace(masterparam.parameterValue, "'", "")
                                myparamcol.Add(New MyParameter("@IndentProductGroupCode", criteria))
                                criteria = ""
                            End If
                        Next
                    End If
                    ' With ProductionbasedProduct, the procedure depends on the calling form's
                    ' name, compared in upper case. DIRECTINWARD gets the purchase variant, RBILL,
                    ' CUSTOMERORDERMINI and CUSTOMERORDER get the billing variant, and any other
                    ' form gets the plain fixed list.
                    If ProductionbasedProduct Then
                        If UCase(Activefrm.Name) = "DIRECTINWARD" Then
                            ds = GetDataSet4SP("Dsp_FixedAutoListProduct4purchase", myparamcol, udtcon, Nothing)
                        ElseIf UCase(Activefrm.Name) = "RBILL" Or UCase(Activefrm.Name) = "CUSTOMERORDERMINI" Or UCase(Activefrm.Name) = "CUSTOMERORDER" Then
                            ds = GetDataSet4SP("Dsp_FixedAutoListProduct4Billing", myparamcol, udtcon, Nothing)
                        Else
                            ds = GetDataSet4SP("Dsp_FixedAutoListProduct", myparamcol, udtcon, Nothing)
                        End If
                    Else
                        ' Without it, PackageId 1 or 6 uses the plain fixed list. Other packages
                        ' use the multi-column variant only when MultiColumSearchInProductAutolist
                        ' is set, and that flag also selects the five-column width table below.
                        If PackageId = 1 Or PackageId = 6 Then
                            ds = GetDataSet4SP("Dsp_FixedAutoListProduct", myparamcol, udtcon, Nothing)
                        Else
                            If MultiColumSearchInProductAutolist Then
                                ds = GetDataSet4SP("Dsp_FixedAutoListProduct_multiColSearch", myparamcol, udtcon, Nothing)
                            Else
                                ds = GetDataSet4SP("Dsp_FixedAutoListProduct", myparamcol, udtcon, Nothing)
                            End If
                        End If
                    End If
                Else
                    ' Without FixedProductAutoList, the generic product procedure gets only
                    ' @Criteria and @SearchMode. ExtraParam is still applied afterwards as view
                    ' filters.
                    ds = GetDataSet4SP("AutoListProduct", myparamcol, udtcon, Nothing)
                End If
                ' When MultiOrgProduct is False and CommonDb has more than two entries (UBound
                ' above 1), one location entry named "13" is prepared holding Database in single
                ' quotes. For a database named Main the value is 'Main'. After the query it
                ' becomes an OrgDB row filter rather than a procedure parameter.
                If Not MultiOrgProduct Then
                    If UBound(CommonDb) > 1 Then
                        myparamcolLocation = New MyParameterCollection
                        myparamcolLocation.Add(New MyParameter("13", "'" & Database & "'"))
                    End If
                End If


            ElseIf Master = AUTOLISTMASTER.CUSTOMER Then
                ' Customers use the fixed procedure under the same FixedCustomerAutoList and
                ' PackageId condition that forced search mode 2 above.
                If FixedCustomerAutoList And Not PackageId = 1 And Not PackageId = 6 Then
                    ds = GetDataSet4SP("dsp_FixedAutoListCustomer", myparamcol, udtcon, Nothing)
                Else
                    ds = GetDataSet4SP("AutoListCustomer", myparamcol, udtcon, Nothing)
                End If
            ElseIf Master = AUTOLISTMASTER.SUPPLIER Then
                ' From here each master maps to its own procedure and receives only @Criteria and
                ' @SearchMode. The branches that add parameters are BATCH, BILLINFO and
                ' PENDINGCCN.
                ds = GetDataSet4SP("AutoListSupplier", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.SUPPLIER4ACCOUNTS Then
                ds = GetDataSet4SP("AutoListSupplier4Accounts", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.CUSTOMERDELIVERYADDRESS Then
                ds = GetDataSet4SP("AutoListCustomerDeliveryAddress", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.MANUFACTURER Then
                ds = GetDataSet4SP("AutoListManufacturer", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.COMPANY Then
                ds = GetDataSet4SP("AutoListCompany", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.AREA Then
                ds = GetDataSet4SP("AutoListArea", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.BANK Then
                ds = GetDataSet4SP("AutoListBank", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.LOCATION Then
                ds = GetDataSet4SP("AutoListLocation", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.SALESMAN Then
                ds = GetDataSet4SP("AutoListSalesRep", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.TAX Then
                ds = GetDataSet4SP("AutoListTax", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.USER Then
                ds = GetDataSet4SP("AutoListUser", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.MASTERFORM Then
                ds = GetDataSet4SP("AutoListMasterForm", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.CITY Then
                ds = GetDataSet4SP("AutoListCity", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.CREDITDEBITMASTER Then
                ds = GetDataSet4SP("AutoListCreditDebitMaster", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.TRANSACTIONMASTER Then
                ds = GetDataSet4SP("AutoListTransactionMaster", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.CARDTYPE Then
                ds = GetDataSet4SP("AutoListCardType", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.DIVISION Then
                ds = GetDataSet4SP("AutoListDivision", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.ROLE Then
                ds = GetDataSet4SP("AutoListRole", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.RATEMASTER Then
                ds = GetDataSet4SP("AutoListRateMaster", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.UNITDESC Then
                ds = GetDataSet4SP("AutoListUnitDescription", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.RACK Then
                ds = GetDataSet4SP("AutoListRackMaster", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.REPORTINPUTPARAMETER Then
                ds = GetDataSet4SP("AutoListReportInputParameter", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.REPORTSETTING Then
                ds = GetDataSet4SP("AutoListReportsSetting", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PIVOTREPORTSETTING Then
                ds = GetDataSet4SP("AutoListPivotReportSettings", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.CATEGORYMASTER Then
                ds = GetDataSet4SP("AutoListCategory", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.SUBCATEGORY Then
                ds = GetDataSet4SP("AutoListSubCategory", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.BRANDMASTER Then
                ds = GetDataSet4SP("AutoListBrandMaster", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.STORE Then
                ds = GetDataSet4SP("AutoListStore", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.TRANSPORT Then
                ds = GetDataSet4SP("AutoListTransport", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.CBANK Then
                ds = GetDataSet4SP("AutoListCBank", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.BATCH Then
                ' BATCH adds the value of the first ExtraParam entry as @PCode and ignores the
                ' rest. ExtraParam must be supplied here, since looping over Nothing throws and
                ' the outer handler then clears the cell.
                For Each masterparam In ExtraParam
                    myparamcol.Add(New MyParameter("@PCode", masterparam.parameterValue))
                    Exit For
                Next
                ds = GetDataSet4SP("AutoListBatch", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.EMAILBOOK Then
                ds = GetDataSet4SP("AutoListEmailBook", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.ADJUSTMENTMASTER Then
                ds = GetDataSet4SP("AutoListAdjustmentMaster", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.STATE Then
                ds = GetDataSet4SP("AutoListState", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTGROUP Then
                ds = GetDataSet4SP("AutoListProductGroup", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTSTRENGTH Then
                ds = GetDataSet4SP("AutoListProductStrength", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PACKING Then
                ds = GetDataSet4SP("AutoListPacking", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.FAGROUPS Then
                ds = GetDataSet4SP("AutoListFaGroup", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.FALEDGERS Then
                ds = GetDataSet4SP("AutoListFaLedger", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.FAVOUCHER Then
                ds = GetDataSet4SP("AutoListFaVoucherMaster", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.DIVISIONGROUP Then
                ds = GetDataSet4SP("AutoListDivisionGroup", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.CURRENCY Then
                ds = GetDataSet4SP("AutoListCurrency", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.DRUGMANUFACTURER Then
                ds = GetDataSet4SP("AutoListMasterDrugManufacturer", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.DRUG Then
                ds = GetDataSet4SP("AutoListMasterDrug", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTDRUGCOMBINATION Then
                ds = GetDataSet4SP("AutoListProductDrugCombination", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.DRUGSTRENGTH Then
                ds = GetDataSet4SP("AutoListMasterDrugStrength", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.CUSTOMER_ADVANCE_CHEQUELIST Then
                ds = GetDataSet4SP("AutoListCustomerAdvanceChequeList", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.SUPPLIER_ADVANCE_CHEQUELIST Then
                ds = GetDataSet4SP("AutoListSupplierAdvanceChequeList", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.DESIGNATION Then
                ds = GetDataSet4SP("AutoListDesignation", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.EMPLOYEE Then
                ds = GetDataSet4SP("AutoListEmployee", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.NAMEPREFIX Then
                ds = GetDataSet4SP("AutoListPrefix", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.SMSEVENT Then
                ds = GetDataSet4SP("AutoListSMSEvent", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.SMSEVENTINPUTPARAMETER Then
                ds = GetDataSet4SP("AutoListSMSEventInputParameter", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.CHEQUEPRINTTEMPLATE Then
                ds = GetDataSet4SP("AutoListChequePrintTemplate", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.CHEQUEBOOKMASTER Then
                ds = GetDataSet4SP("AutoListChequeBookMaster", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTDRUG Then
                ds = GetDataSet4SP("AutoListProductDrug", myparamcol, udtcon, Nothing)

            ElseIf Master = AUTOLISTMASTER.BATCHATTRIBUTE Then
                ds = GetDataSet4SP("AutoListBatchAttribute", myparamcol, udtcon, Nothing)

            ElseIf Master = AUTOLISTMASTER.BATCHATTRIBUTEVALUE Then
                ds = GetDataSet4SP("AutoListBatchAttributeValue", myparamcol, udtcon, Nothing)

            ElseIf Master = AUTOLISTMASTER.DOCTOR Then
                ds = GetDataSet4SP("AutoListDoctor", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.COUPON Then
                ds = GetDataSet4SP("AutoListCoupon", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.CUSTOMERCATEGORY Then
                ds = GetDataSet4SP("AutoListCustomerCategory", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.SUPPLIERCATEGORY Then
                ds = GetDataSet4SP("AutoListSupplierCategory", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.MARQUEEHEADER Then
                ds = GetDataSet4SP("AutoListMarqueeHeader", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PHYSICALINVENTORY Then
                ds = GetDataSet4SP("AutoListPhysicalInventory", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTATTRIBUTEVALUE Then
                ds = GetDataSet4SP("AutoListProductAttributevalue", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.BATCHPRODUCTATTRIBUTE Then
                ds = GetDataSet4SP("AutoListBatchProductAttribute", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PHYSICALINVENTORYPRODUCTS Then
                ds = GetDataSet4SP("AutoListPhysicalInventoryProducts", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.REGIONALMANAGER Then
                ds = GetDataSet4SP("AutoListRegionalManager", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.AREAMANAGER Then
                ds = GetDataSet4SP("AutoListAreaManager", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTRATEGROUP Then
                ds = GetDataSet4SP("AutoListProductrateGroup", myparamcol, udtcon, Nothing)


            ElseIf Master = AUTOLISTMASTER.CCHQMASTER Then
                ds = GetDataSet4SP("AutoListcchqMaster", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.CARDTYPE Then
                ds = GetDataSet4SP("AutoListCardTypeMaster", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.SCHEDULETYPE Then
                ds = GetDataSet4SP("AutoListScheduleType", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.SHORTCUT Then
                ds = GetDataSet4SP("AutoListShortcut", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.FALEDGER4PERIOD Then
                ds = GetDataSet4SP("AutoListFALegers4Period", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTORDERATTRIBUTEMASTER Then
                ds = GetDataSet4SP("AutoListProductOrderAttributeMaster", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTORDERATTRIBUTEVALUE Then
                ds = GetDataSet4SP("AutoListProductOrderAttributeValue", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTORDERATTRIBUTE Then
                ds = GetDataSet4SP("AutoListProductOrderAttribute", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTORDERATTRIBUTEVALUE4CO Then
                ds = GetDataSet4SP("AutoListProductOrderAttributeValue4CO", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.SUBCLASS Then
                ds = GetDataSet4SP("AutoListSubClass", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.STRENGTH Then
                ds = GetDataSet4SP("AutoListStrength", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.FALEDGERS4VOUCHERS Then
                ds = GetDataSet4SP("AutoListFALedgers4Vouchers", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.FALEDGERS4VOUCHERSALL Then
                ds = GetDataSet4SP("AutoListFALedgers4VouchersAll", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.DELIVERYTYPE Then
                ds = GetDataSet4SP("AutoListDeliveryType", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.TABLEMASTER Then
                ds = GetDataSet4SP("AutoListTableMaster", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.TABLEMASTER4AUTOLIST Then
                ds = GetDataSet4SP("AutoListTableMaster4Autolist", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.BUNDLEPRODUCT Then
                ds = GetDataSet4SP("AutoListBundleProduct", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PendingKOTTable Then
                ds = GetDataSet4SP("AutoListPendingKOTTable", myparamcol, udtcon, Nothing)

            ElseIf Master = AUTOLISTMASTER.HallMaster Then
                ds = GetDataSet4SP("AutoListHallMaster", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.MASTERGIFTVOUCHERTYPE Then
                ds = GetDataSet4SP("AutoListGiftVoucherType", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.GIFTVOUCHERDENOMINATION Then
                ds = GetDataSet4SP("AutoListGiftVoucherDenomination", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.REASONMASTER Then
                ds = GetDataSet4SP("AutoListMasterReason", myparamcol, udtcon, Nothing)

            ElseIf Master = AUTOLISTMASTER.ProductBriefAutolist Then
                ds = GetDataSet4SP("AutoListProductBrief", myparamcol, udtcon, Nothing)

            ElseIf Master = AUTOLISTMASTER.BillBusterAutolist Then
                ds = GetDataSet4SP("AutoListMasterBillBuster", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.ProductionCentre Then
                ds = GetDataSet4SP("AutoListMasterProductionCentre", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.BILLBUSTERSCHEMES Then
                ds = GetDataSet4SP("AutoListBillBusterSchemes", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PLANMASTER Then
                ds = GetDataSet4SP("AutoListMasterPlan", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.RECIPEMASTER Then
                ds = GetDataSet4SP("AutoListMasterRecipe", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTIONPRODUCT Then
                ds = GetDataSet4SP("AutoListProductionProduct", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.REPACKMASTER Then
                ds = GetDataSet4SP("AutoListRepackMaster", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRICELEVELMASTER Then
                ds = GetDataSet4SP("AutoListMasterPriceLevel", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.BARCODEPRINTSETTING Then
                ds = GetDataSet4SP("AutoListBarcodePrintSetting", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.SERVICEPACKAGE Then
                ds = GetDataSet4SP("AutoListMasterServicePackage", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.SHIFTMASTER Then
                ds = GetDataSet4SP("AutoListMasterShift", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.VEHICLEMASTER Then
                ds = GetDataSet4SP("AutoListVehicleMaster", myparamcol, udtcon, Nothing)

            ElseIf Master = AUTOLISTMASTER.VEHICLETYPE Then
                ds = GetDataSet4SP("AutoListVehicleType", myparamcol, udtcon, Nothing)

            ElseIf Master = AUTOLISTMASTER.COLOR Then
                ds = GetDataSet4SP("AutoListColour", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.GENDER Then
                ds = GetDataSet4SP("AutoListGender", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.SIZE Then
                ds = GetDataSet4SP("AutoListSizeMaster", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.GIFTCARD Then
                ds = GetDataSet4SP("AutoListGiftCard", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.GIFTCARDTYPE Then
                ds = GetDataSet4SP("AutoListGiftCardTYPE", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.FACBLEDGERS4VOUCHERS Then
                ds = GetDataSet4SP("AutoListFACBLedgers4Vouchers", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.TOONLABEL Then
                ds = GetDataSet4SP("AutoListMasterToonLabel", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.SEASON Then
                ds = GetDataSet4SP("AutoListMasterSeason", myparamcol, udtcon, Nothing)

            ElseIf Master = AUTOLISTMASTER.AGEGROUP Then
                ds = GetDataSet4SP("AutoListMasterAgeGroup", myparamcol, udtcon, Nothing)


            ElseIf Master = AUTOLISTMASTER.GARMENTTYPE Then
                ds = GetDataSet4SP("AutoListMasterGarmentType", myparamcol, udtcon, Nothing)

            ElseIf Master = AUTOLISTMASTER.MENU Then
                ds = GetDataSet4SP("AutoListMenuMaster", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PETTYCASH Then
                ds = GetDataSet4SP("AutoListPettyCashMaster", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.KITCHENMASTER Then
                ds = GetDataSet4SP("AutoListKitchenMaster", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.MODIFIERACTIONTYPEMASTER Then
                ds = GetDataSet4SP("AutoListModifierActionTypeMaster", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.DISCOUNTMASTER Then
                ds = GetDataSet4SP("AutolistDiscountMaster", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.EXCISEDUTY Then
                ds = GetDataSet4SP("AutoListExciseDuty", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.INDENTPRODUCTGROUP Then
                ds = GetDataSet4SP("AutolistIndentProductGroup", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRICEREVISION Then
                ds = GetDataSet4SP("Autolistpricerevision", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.INSURANCECOMPANY Then
                ds = GetDataSet4SP("AutolistInsuranceCompany", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.BEATMASTER Then
                ds = GetDataSet4SP("AutoListBeatMaster", myparamcol, udtcon, Nothing)

            ElseIf Master = AUTOLISTMASTER.PRINTDOCUMENTS Then
                ds = GetDataSet4SP("AutoListPrintDocuments", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.COUNTRY Then
                ds = GetDataSet4SP("AutoListCountry", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.TENDER Then
                ds = GetDataSet4SP("AutoListTender", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRINTGROUPSETTINGS Then
                ds = GetDataSet4SP("AutoListPrintGroupSettings", myparamcol, udtcon, Nothing)

            ElseIf Master = AUTOLISTMASTER.MANUALRECEIPTBOOK Then
                ds = GetDataSet4SP("AutoListManualReceiptBook", myparamcol, udtcon, Nothing)

            ElseIf Master = AUTOLISTMASTER.SCHEMECATEGORY Then
                ds = GetDataSet4SP("AutoListSchemeCategory", myparamcol, udtcon, Nothing)

            ElseIf Master = AUTOLISTMASTER.BILLINFO Then
                ' BILLINFO passes every ExtraParam entry to the procedure under its own name, so
                ' the names must match the procedure's parameters. These entries also go through
                ' the view-filter step below.
                If Not (ExtraParam Is Nothing) Then
                    For Each masterparam In ExtraParam
                        myparamcol.Add(New MyParameter(masterparam.ParameterName, masterparam.parameterValue))
                    Next
                End If
                ds = GetDataSet4SP("AutolistBillinfo", myparamcol, udtcon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PENDINGCCN Then
                ' PENDINGCCN passes ExtraParam the same way to its own procedure.
                If Not (ExtraParam Is Nothing) Then
                    For Each masterparam In ExtraParam
                        myparamcol.Add(New MyParameter(masterparam.ParameterName, masterparam.parameterValue))
                    Next
                End If
                ds = GetDataSet4SP("FixedAutolistPendingCCNinfo", myparamcol, udtcon, Nothing)

            End If
            ' The first table of the result feeds the list. A master that matched no branch leaves
            ' ds as Nothing, and the exception raised here goes to the outer Catch, which clears
            ' the cell.
            dvwDs = New DataView(ds.Tables(0))
            ' Unless ttype is All, tax lists are narrowed by comparing the [Tax For] column with
            ' the numeric value of ttype. An ExtraParam or sign filter below rebuilds the view and
            ' so drops this filter.
            If Master = AUTOLISTMASTER.TAX Then

                If Not ttype = TaxType.All Then
                    dvwDs.RowFilter = "[Tax For]=" & ttype
                End If

            End If
            ' The location entry prepared for products becomes an OrgDB filter: with Database Main
            ' the filter reads OrgDB='Main'. Each entry overwrites RowFilter, so with several
            ' entries only the last would count. The text is also kept in filterstring so that a
            ' rebuilt view can apply it again.
            If Not MultiOrgProduct Then
                If UBound(CommonDb) > 1 And Master = AUTOLISTMASTER.PRODUCT Then
                    If Not (myparamcolLocation Is Nothing) Then
                        For Each masterparam In myparamcolLocation
                            filterstring = "OrgDB=" & masterparam.parameterValue & ""
                            dvwDs.RowFilter = filterstring
                        Next
                    End If
                Else
                    ' Otherwise each location entry's name is taken as a FieldId and its caption
                    ' is looked up. That column is then filtered by equality with the entry's
                    ' value.
                    If Not (myparamcolLocation Is Nothing) Then
                        For Each masterparam In myparamcolLocation
                            objUpdate = New Data4Sql.MasterAutolist("Formid = " & Master & " and  FieldId=" & masterparam.ParameterName, udtcon, Nothing, False)
                            filterstring = "[" & objUpdate.FieldCaption & "]=" & masterparam.parameterValue & ""
                            dvwDs.RowFilter = filterstring
                        Next
                    End If
                End If
            End If
            ' Salesmen are split by [IsInternalSalesrep]: the BILLSTATUSTRACKING form lists rows
            ' with 1, and every other form lists rows with 0. The filter is applied after all
            ' other filtering and replaces whatever RowFilter was set before.
            If Master = AUTOLISTMASTER.SALESMAN Then
                If UCase(Activefrm.Name) = "BILLSTATUSTRACKING" Then
                    AutoListFilter = "[IsInternalSalesrep]=1"
                Else
                    AutoListFilter = "[IsInternalSalesrep]=0"
                End If
            End If

            ' criteria was scratch space above and is reset here to collect the sign filters. Each
            ' ExtraParamWithSign value carries its own operator. For fields captioned Qty and
            ' Name, the values "> 10" and "LIKE 'A%'" give "[Qty] > 10 and [Name] LIKE 'A%'".
            criteria = ""
            If Not ExtraParamWithSign Is Nothing Then
                For Each masterparam In ExtraParamWithSign
                    objUpdate = New Data4Sql.MasterAutolist("Formid = " & Master & " and  FieldId=" & masterparam.ParameterName, udtcon, Nothing, False)
                    If criteria = "" Then
                        criteria = "[" & objUpdate.FieldCaption & "] " & masterparam.parameterValue & ""
                    Else
                        criteria = criteria & " and [" & objUpdate.FieldCaption & "] " & masterparam.parameterValue & ""
                    End If
                Next
            End If
            ' Any ExtraParam rebuilds the view from the first table. This drops the Tax filter
            ' set above, so from here on only the criteria string built below, joined with the
            ' OrgDB filter, applies. Each entry name is a master autolist FieldId whose caption
            ' becomes the column compared with "=". Sign criteria collected above are joined in
            ' front with "and".
            If Not (ExtraParam Is Nothing) Then
                dvwDs = New DataView(ds.Tables(0))
                ' The OrgDB location filter kept in filterstring is added to the combined
                ' criteria, since the fresh view has lost it. With no location filter,
                ' filterstring is Nothing, which compares equal to "" in Visual Basic.
                If Not MultiOrgProduct And Not filterstring = "" Then
                    If criteria = "" Then
                        criteria = filterstring
                    Else
                        criteria = criteria & " and " & filterstring
                    End If
                End If
                ' BATCH entries were already used as @PCode and add no column filters. For other
                ' masters, an entry with the value 'X' whose field caption is Area adds
                ' [Area]='X'. Values are inserted as written, so text values need their own
                ' quotes.
                If Not (ExtraParam Is Nothing) And Not Master = AUTOLISTMASTER.BATCH Then
                    For Each masterparam In ExtraParam
                        ' For products, the three procedure-only parameters add no column
                        ' filter.
                        If Master = AUTOLISTMASTER.PRODUCT And (masterparam.ParameterName = "@ValidLocation" Or UCase(masterparam.ParameterName) = "@VALIDCUSTOMER" Or UCase(masterparam.ParameterName) = "@REPACKCODE") Then
                        Else
                            objUpdate = New Data4Sql.MasterAutolist("Formid = " & Master & " and  FieldId=" & masterparam.ParameterName, udtcon, Nothing, False)
                            If criteria = "" Then
                                criteria = "[" & objUpdate.FieldCaption & "]=" & masterparam.parameterValue & ""
                            Else
                                criteria = criteria & " and [" & objUpdate.FieldCaption & "]=" & masterparam.parameterValue & ""
                            End If
                        End If
                    Next
                End If
                ' An empty criteria string removes all filtering, so the rebuilt view then shows
                ' every row of the table.
                dvwDs.RowFilter = criteria
            ElseIf Not (ExtraParamWithSign Is Nothing) Then
                ' With only sign filters the view is also rebuilt, so the tax and location filters
                ' set earlier do not apply to it.
                dvwDs = New DataView(ds.Tables(0))
                dvwDs.RowFilter = criteria
            End If
            If AUTOLISTMASTER.SALESMAN = Master Then
                dvwDs.RowFilter = AutoListFilter
            End If

            ' At least one row left after filtering opens the list. Zero rows go to the trimming
            ' and closing logic in the Else branch.
            If dvwDs.Count > 0 Then
                MyForms.FSpreadList.FpAutoList.Visible = True
                ' Automatic sizing is turned off so that the widths assigned from dtWidth below
                ' are kept after binding.
                MyForms.FSpreadList.FpAutoList.ActiveSheet.DataAutoSizeColumns = False
                MyForms.FSpreadList.FpAutoList.DataSource = dvwDs

                ' Batch lists give the ExpiryDate column a date cell type. The format is MM/yy
                ' only when BatchExpiryDateFormat is exactly that value, and dd/MM/yy for anything
                ' else. The column is found through the header texts loaded into a hashtable, so
                ' the batch procedure must return a column with that header.
                If Master = AUTOLISTMASTER.BATCH Then
                    'To display the expiry date in the batch list
                    Dim dtmn As New FarPoint.Win.Spread.CellType.DateTimeCellType

                    dtmn.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.UserDefined
                    dtmn.TimeDefault = New DateTime(2008, 3, 26, 11, 38, 10, 0)

                    If BatchExpiryDateFormat = "MM/yy" Then
                        dtmn.UserDefinedFormat = "MM/yy"
                    Else
                        dtmn.UserDefinedFormat = "dd/MM/yy"
                    End If

                    Dim HeadTable4 As New Hashtable
                    LoadHeaderDetailsinHashTable(HeadTable4, MyForms.FSpreadList.FpAutoList)
                    MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(GetHeaderIndex("ExpiryDate", HeadTable4)).CellType = dtmn

                End If
                ' AcSpCtrl is the grid that the later focus resets and the error handler of this
                ' method work on.
                MyForms.FMDIForm = Activefrm.MdiParent
                AcSpCtrl = Activectrl
                ' The width starts at zero and grows by each column width assigned in the loop
                ' below. The height is fixed at 212 for every master.
                MyForms.FSpreadList.FpAutoList.Width = 0
                MyForms.FSpreadList.FpAutoList.Height = 212
                Dim dtWidth As DataTable
                ' Width tables hold one row per list column, width first and Fieldid second, and
                ' are applied by position: row i sets column i, whatever its Fieldid. The
                ' multi-column product layout has five visible columns totalling 575.
                If Master = AUTOLISTMASTER.PRODUCT And FixedProductAutoList Then
                    If MultiColumSearchInProductAutolist Then
                        dtWidth = New DataTable
                        Dim Width2 As DataColumn = New DataColumn("width", System.Type.GetType("System.Int32"))
                        dtWidth.Columns.Add(Width2)
                        Width2 = New DataColumn("Fieldid", System.Type.GetType("System.Int32"))
                        dtWidth.Columns.Add(Width2)
                        Dim dr1 As DataRow
                        dr1 = dtWidth.NewRow
                        dr1("Width") = 50
                        dr1("Fieldid") = 1
                        dtWidth.Rows.Add(dr1)
                        dr1 = dtWidth.NewRow
                        dr1("Width") = 290
                        dr1("Fieldid") = 2
                        dtWidth.Rows.Add(dr1)
                        dr1 = dtWidth.NewRow
                        dr1("Width") = 100
                        dr1("Fieldid") = 3
                        dtWidth.Rows.Add(dr1)
                        dr1 = dtWidth.NewRow
                        dr1("Width") = 70
                        dr1("Fieldid") = 4
                        dtWidth.Rows.Add(dr1)
                        dr1 = dtWidth.NewRow
                        dr1("Width") = 65
                        dr1("Fieldid") = 5
                        dtWidth.Rows.Add(dr1)
                        dr1 = dtWidth.NewRow
                    Else
                        ' The laptop layout with Stock_Product 0 lists fifteen columns. Fields 7
                        ' to 14 get width 0 and stay hidden, and field 5 shows only for PackageId
                        ' 2. The totals are 77+260+83+83+65+50+130 = 748 for PackageId 2, and
                        ' 77+260+83+83+0+65+130 = 698 otherwise.
                        If IsLaptop Then
                            If Stock_Product = 0 Then
                                dtWidth = New DataTable
                                Dim Width3 As DataColumn = New DataColumn("width", System.Type.GetType("System.Int32"))
                                dtWidth.Columns.Add(Width3)
                                Width3 = New DataColumn("Fieldid", System.Type.GetType("System.Int32"))
                                dtWidth.Columns.Add(Width3)
                                Dim dr1 As DataRow
                                dr1 = dtWidth.NewRow
                                dr1("Width") = 77
                                dr1("Fieldid") = 1
                                dtWidth.Rows.Add(dr1)
                                dr1 = dtWidth.NewRow
                                dr1("Width") = 260
                                dr1("Fieldid") = 2
                                dtWidth.Rows.Add(dr1)
                                dr1 = dtWidth.NewRow
                                dr1("Width") = 83
                                dr1("Fieldid") = 3
                                dtWidth.Rows.Add(dr1)
                                dr1 = dtWidth.NewRow
                                dr1("Width") = 83
                                dr1("Fieldid") = 4
                                dtWidth.Rows.Add(dr1)
                                dr1 = dtWidth.NewRow
                                If PackageId = 2 Then
                                    dr1("Width") = 65
                                    dr1("Fieldid") = 5
                                Else
                                    dr1("Width") = 0
                                    dr1("Fieldid") = 5
                                End If
                                dtWidth.Rows.Add(dr1)
                                dr1 = dtWidth.NewRow
                                If PackageId = 2 Then
                                    dr1("Width") = 50
                                    dr1("Fieldid") = 6
                                Else
                                    dr1("Width") = 65
                                    dr1("Fieldid") = 6
                                End If
                                dtWidth.Rows.Add(dr1)
                                dr1 = dtWidth.NewRow
                                dr1("Width") = 0
                                dr1("Fieldid") = 7
                                dtWidth.Rows.Add(dr1)
                                dr1 = dtWidth.NewRow
                                dr1("Width") = 0
                                dr1("Fieldid") = 8
                                dtWidth.Rows.Add(dr1)
                                dr1 = dtWidth.NewRow
                                dr1("Width") = 0
                                dr1("Fieldid") = 9
                                dtWidth.Rows.Add(dr1)
                                dr1 = dtWidth.NewRow
                                dr1("Width") = 0
                                dr1("Fieldid") = 10
                                dtWidth.Rows.Add(dr1)
                                dr1 = dtWidth.NewRow
                                dr1("Width") = 0
                                dr1("Fieldid") = 11
                                dtWidth.Rows.Add(dr1)
                                dr1 = dtWidth.NewRow
                                dr1("Width") = 0
                                dr1("Fieldid") = 12
                                dtWidth.Rows.Add(dr1)
                                dr1 = dtWidth.NewRow
                                dr1("Width") = 0
                                dr1("Fieldid") = 13
                                dtWidth.Rows.Add(dr1)
                                dr1 = dtWidth.NewRow
                                dr1("Width") = 0
                                dr1("Fieldid") = 14
                                dtWidth.Rows.Add(dr1)
                                dr1 = dtWidth.NewRow
                                dr1("Width") = 130
                                dr1("Fieldid") = 15
                                dtWidth.Rows.Add(dr1)
                            Else
                                ' The other laptop layout has nine rows, with fields 7 to 9
                                ' hidden. Both PackageId branches give the same widths, totalling
                                ' 633.
                                dtWidth = New DataTable
                                Dim Width3 As DataColumn = New DataColumn("width", System.Type.GetType("System.Int32"))
                                dtWidth.Columns.Add(Width3)
                                Width3 = New DataColumn("Fieldid", System.Type.GetType("System.Int32"))
                                dtWidth.Columns.Add(Width3)
                                Dim dr1 As DataRow
                                dr1 = dtWidth.NewRow
                                dr1("Width") = 77
                                dr1("Fieldid") = 1
                                dtWidth.Rows.Add(dr1)
                                dr1 = dtWidth.NewRow
                                dr1("Width") = 260
                                dr1("Fieldid") = 2
                                dtWidth.Rows.Add(dr1)
                                dr1 = dtWidth.NewRow
                                dr1("Width") = 83
                                dr1("Fieldid") = 3
                                dtWidth.Rows.Add(dr1)
                                dr1 = dtWidth.NewRow
                                dr1("Width") = 83
                                dr1("Fieldid") = 4
                                dtWidth.Rows.Add(dr1)
                                dr1 = dtWidth.NewRow
                                If PackageId = 2 Then
                                    dr1("Width") = 65
                                    dr1("Fieldid") = 5
                                Else
                                    'Stock is shown in all packages in the autolist
                                    dr1("Width") = 65
                                    dr1("Fieldid") = 5
                                End If
                                dtWidth.Rows.Add(dr1)
                                dr1 = dtWidth.NewRow
                                If PackageId = 2 Then
                                    dr1("Width") = 65
                                    dr1("Fieldid") = 6
                                Else
                                    dr1("Width") = 65
                                    dr1("Fieldid") = 6
                                End If
                                dtWidth.Rows.Add(dr1)
                                dr1 = dtWidth.NewRow
                                dr1("Width") = 0
                                dr1("Fieldid") = 7
                                dtWidth.Rows.Add(dr1)
                                dr1 = dtWidth.NewRow
                                dr1("Width") = 0
                                dr1("Fieldid") = 8
                                dtWidth.Rows.Add(dr1)
                                dr1 = dtWidth.NewRow
                                dr1("Width") = 0
                                dr1("Fieldid") = 9
                                dtWidth.Rows.Add(dr1)
                            End If
                        Else
                            ' The default fixed product layout has six visible columns: 50, 290,
                            ' 60 and 70, then either 65 and 65 for PackageId 2 (total 600) or 50
                            ' and 50 otherwise (total 570).
                            dtWidth = New DataTable
                            Dim Width3 As DataColumn = New DataColumn("width", System.Type.GetType("System.Int32"))
                            dtWidth.Columns.Add(Width3)
                            Width3 = New DataColumn("Fieldid", System.Type.GetType("System.Int32"))
                            dtWidth.Columns.Add(Width3)
                            Dim dr1 As DataRow
                            dr1 = dtWidth.NewRow
                            dr1("Width") = 50
                            dr1("Fieldid") = 1
                            dtWidth.Rows.Add(dr1)
                            dr1 = dtWidth.NewRow
                            dr1("Width") = 290
                            dr1("Fieldid") = 2
                            dtWidth.Rows.Add(dr1)
                            dr1 = dtWidth.NewRow
                            dr1("Width") = 60
                            dr1("Fieldid") = 3
                            dtWidth.Rows.Add(dr1)
                            dr1 = dtWidth.NewRow
                            dr1("Width") = 70
                            dr1("Fieldid") = 4
                            dtWidth.Rows.Add(dr1)
                            dr1 = dtWidth.NewRow
                            If PackageId = 2 Then
                                dr1("Width") = 65
                                dr1("Fieldid") = 5
                            Else
                                dr1("Width") = 50
                                dr1("Fieldid") = 5
                            End If
                            dtWidth.Rows.Add(dr1)
                            dr1 = dtWidth.NewRow
                            If PackageId = 2 Then
                                dr1("Width") = 65
                                dr1("Fieldid") = 6
                            Else
                                dr1("Width") = 50
                                dr1("Fieldid") = 6
                            End If
                            dtWidth.Rows.Add(dr1)
                        End If
                    End If
                ElseIf Master = AUTOLISTMASTER.CUSTOMER And FixedCustomerAutoList And Not PackageId = 1 And Not PackageId = 6 Then
                    ' The fixed customer table is not in Fieldid order. Its third row carries
                    ' Fieldid 4, so column 2 gets width 50 and tag 4, and the row for Fieldid 3
                    ' sits eighth with width 0. Field 6 gets 180+120+100 = 400 and field 13 gets
                    ' 120/2 = 60, for a total of 825.
                    dtWidth = New DataTable
                    Dim Width3 As DataColumn = New DataColumn("width", System.Type.GetType("System.Int32"))
                    dtWidth.Columns.Add(Width3)
                    Width3 = New DataColumn("Fieldid", System.Type.GetType("System.Int32"))
                    dtWidth.Columns.Add(Width3)
                    Dim dr1 As DataRow
                    dr1 = dtWidth.NewRow
                    dr1("Width") = 55.0
                    dr1("Fieldid") = 1
                    dtWidth.Rows.Add(dr1)
                    dr1 = dtWidth.NewRow
                    dr1("Width") = 180.0
                    dr1("Fieldid") = 2
                    dtWidth.Rows.Add(dr1)

                    dr1 = dtWidth.NewRow
                    dr1("Width") = 50.0
                    dr1("Fieldid") = 4
                    dtWidth.Rows.Add(dr1)
                    dr1 = dtWidth.NewRow
                    dr1("Width") = 80.0
                    dr1("Fieldid") = 5
                    dtWidth.Rows.Add(dr1)

                    dr1 = dtWidth.NewRow
                    dr1("Width") = 180.0 + 120 + 100
                    dr1("Fieldid") = 6
                    dtWidth.Rows.Add(dr1)

                    dr1 = dtWidth.NewRow
                    dr1("Width") = 0.0
                    dr1("Fieldid") = 7
                    dtWidth.Rows.Add(dr1)

                    dr1 = dtWidth.NewRow
                    dr1("Width") = 0.0
                    dr1("Fieldid") = 8
                    dtWidth.Rows.Add(dr1)

                    dr1 = dtWidth.NewRow
                    dr1("Width") = 0.0
                    dr1("Fieldid") = 3
                    dtWidth.Rows.Add(dr1)

                    dr1 = dtWidth.NewRow
                    dr1("Width") = 0.0
                    dr1("Fieldid") = 9
                    dtWidth.Rows.Add(dr1)

                    dr1 = dtWidth.NewRow
                    dr1("Width") = 0.0
                    dr1("Fieldid") = 10
                    dtWidth.Rows.Add(dr1)

                    dr1 = dtWidth.NewRow
                    dr1("Width") = 0.0
                    dr1("Fieldid") = 11
                    dtWidth.Rows.Add(dr1)

                    dr1 = dtWidth.NewRow
                    dr1("Width") = 0.0
                    dr1("Fieldid") = 12
                    dtWidth.Rows.Add(dr1)

                    dr1 = dtWidth.NewRow
                    dr1("Width") = 120 / 2
                    dr1("Fieldid") = 13
                    dtWidth.Rows.Add(dr1)


                Else

                    ' Every other master reads its widths from AutolistWidth by @FormID. By
                    ' position, the first column of the first table is taken as the width and the
                    ' second as the tag. myparamcol is replaced here because the search parameters
                    ' have already been used.
                    myparamcol = New MyParameterCollection
                    myparamcol.Add(New MyParameter("@FormID", Master))
                    Dim udsWidth As DataSet = GetDataSet4SP("AutolistWidth", myparamcol, udtcon, Nothing)
                    dtWidth = udsWidth.Tables(0)

                End If

                Call ReSetFocusIndicator(MyForms.FSpreadList.FpAutoList)

                ' Each width row styles one list column: centred alignment, a bold 8-point font,
                ' its width, and its Fieldid as the column tag. Columns beyond the table keep
                ' their defaults and add nothing to the list width.
                For i = 0 To dtWidth.Rows.Count - 1
                    MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(i).VerticalAlignment = CellVerticalAlignment.Center
                    MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(i).Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
                    MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(i).Width = dtWidth.Rows(i)(0)
                    MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(i).Tag = dtWidth.Rows(i)(1)
                    MyForms.FSpreadList.FpAutoList.Width = MyForms.FSpreadList.FpAutoList.Width + dtWidth.Rows(i)(0)
                    ' When the search mode came from the default field order (tag 0), SearchColumn
                    ' is converted by counting visible columns. With SearchColumn 3 and widths 50,
                    ' 0, 70, 60, the count reaches 3 at the fourth column and SearchColumn becomes
                    ' 2. After that the count only grows, so no later column changes it again.
                    If RowTag Then
                        If Val(Activectrl.ActiveSheet.Rows(Activectrl.ActiveSheet.ActiveRowIndex).Tag) = 0 Then
                            If Not MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(i).Width = 0 Then VisibleColumns = VisibleColumns + 1
                            If VisibleColumns = SearchColumn Then SearchColumn = VisibleColumns - 1
                        End If
                    Else
                        If Val(Activectrl.ActiveSheet.Columns(Activectrl.ActiveSheet.ActiveColumnIndex).Tag) = 0 Then
                            If Not MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(i).Width = 0 Then VisibleColumns = VisibleColumns + 1
                            If VisibleColumns = SearchColumn Then SearchColumn = VisibleColumns - 1
                        End If
                    End If
                Next
                ' SearchColumn is capped at the last column index, so with 6 columns a value of 7
                ' becomes 5.
                If SearchColumn >= MyForms.FSpreadList.FpAutoList.ActiveSheet.ColumnCount Then SearchColumn = MyForms.FSpreadList.FpAutoList.ActiveSheet.ColumnCount - 1
                ' Two extra units are added to the summed column widths, and the form later adds
                ' two more around the grid.
                MyForms.FSpreadList.FpAutoList.Width = MyForms.FSpreadList.FpAutoList.Width + 2
                ' With ShowSerialNumberInAutoList the row header is shown at width 25, and 27 is
                ' added to the list width further down to make room for it.
                If Globe.ShowSerialNumberInAutoList Then
                    MyForms.FSpreadList.FpAutoList.ActiveSheet.RowHeader.Visible = True
                    MyForms.FSpreadList.FpAutoList.ActiveSheet.RowHeader.Columns(0).Width = 25
                Else
                    MyForms.FSpreadList.FpAutoList.ActiveSheet.RowHeader.Visible = False
                End If
                ' The search column is painted red, with SearchMode counted from 1: SearchMode 2
                ' marks column index 1. The fixed customer list under the PackageId condition is
                ' left unmarked.
                If Not (FixedCustomerAutoList And Master = AUTOLISTMASTER.CUSTOMER And Not PackageId = 1 And Not PackageId = 6) Then
                    MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(SearchMode - 1).ForeColor = Color.Red
                End If
                ' Serial labels are written on the first rows. Up to 10 rows are all numbered,
                ' while 11 or more rows get only the labels 1 to 9.
                If Globe.ShowSerialNumberInAutoList Then
                    If dvwDs.Count > 10 Then
                        SerialRows = 9
                    Else
                        SerialRows = dvwDs.Count
                    End If
                    For i = 0 To SerialRows - 1
                        MyForms.FSpreadList.FpAutoList.ActiveSheet.RowHeader.Cells(i, 0).Text = CStr(i + 1)
                    Next
                End If
                If Globe.ShowSerialNumberInAutoList Then MyForms.FSpreadList.FpAutoList.Width = MyForms.FSpreadList.FpAutoList.Width + 27
                If MyForms.FMDIForm Is Nothing Then MyForms.FMDIForm = Activefrm.MdiParent
                ' The list font is taken from the calling grid's font before the form is sized
                ' around the grid.
                SetFont4AutoList(MyForms.FSpreadList, Activectrl.Font)
                MyForms.FSpreadList.Height = MyForms.FSpreadList.FpAutoList.Height + 2
                MyForms.FSpreadList.Width = MyForms.FSpreadList.FpAutoList.Width + 2
                ' Every column is frozen, so the list does not scroll sideways.
                MyForms.FSpreadList.FpAutoList.ActiveSheet.FrozenColumnCount = MyForms.FSpreadList.FpAutoList.ActiveSheet.ColumnCount
                MyForms.FSpreadList.StartPosition = FormStartPosition.Manual
                ' X feeds Top and Y feeds Left, as the parameter notes say. For a form at (100,
                ' 50) with X 120 and Y 200, Top is 50+84+120 = 254 and Left is 6+100+200 = 306.
                MyForms.FSpreadList.Top = Activefrm.Location.Y + 84 + X
                MyForms.FSpreadList.Left = 6 + Activefrm.Location.X + Y
                MyForms.FSpreadList.FpAutoList.ActiveSheet.DataAutoSizeColumns = False
                ' RowCount is set to the filtered row count. The first row is selected across
                ' every column and scrolled to the top, so the list opens on its first match.
                MyForms.FSpreadList.FpAutoList.ActiveSheet.RowCount = dvwDs.Count
                MyForms.FSpreadList.FpAutoList.ActiveSheet.OperationMode = OperationMode.SingleSelect
                MyForms.FSpreadList.FpAutoList.ActiveSheet.AddSelection(0, 0, 1, MyForms.FSpreadList.FpAutoList.ActiveSheet.ColumnCount)
                MyForms.FSpreadList.FpAutoList.ShowCell(0, 0, 0, 0, VerticalPosition.Top, HorizontalPosition.Nearest)
                MyForms.FSpreadList.Show()
                ' Once IsShowing is set, the next call keeps this form and its stored arguments
                ' instead of recreating them. The no-match path also uses it to choose between
                ' retrying and closing.
                IsShowing = True
                ' The calling grid's active cell is put back on the edited row before the list
                ' takes focus.
                AcSpCtrl.ActiveSheet.SetActiveCell(SpreadRowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex)
                ' Looks up the master-autolist entry whose caption equals the header label of the
                ' red search column, with quotes doubled for the SQL text.
                objUpdate = New Data4Sql.MasterAutolist("Formid = " & Master & " and FieldCaption = '" & Replace(MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(SearchMode - 1).Label, "'", "''") & "'", udtcon, Nothing, False)
                ' The grid is left in permanent edit mode without replace, so further keystrokes
                ' extend the cell text instead of replacing it.
                AcSpCtrl.EditModeReplace = False
                AcSpCtrl.EditModePermanent = True
                MyForms.FSpreadList.Focus()
                ' Enter in the calling grid is remapped, both when the grid itself has focus and
                ' when a child of it has focus, to move to the next column with wrapping.
                im = New FarPoint.Win.Spread.InputMap
                im = AcSpCtrl.GetInputMap(InputMapMode.WhenFocused)
                im.Put(New Keystroke(Keys.Return, Keys.None), SpreadActions.MoveToNextColumnWrap)
                im = AcSpCtrl.GetInputMap(InputMapMode.WhenAncestorOfFocused)
                im.Put(New Keystroke(Keys.Return, Keys.None), SpreadActions.MoveToNextColumnWrap)
            Else
                ' No rows matched. If AcSpCtrl has never been set, the method returns without
                ' touching anything; otherwise the calling grid is recorded now.
                If AcSpCtrl Is Nothing Then
                    Exit Sub
                End If
                AcSpCtrl = Activectrl
                ' Text is in the cell and a list is already open. Under AutoCorrect the last
                ' character is dropped and, if any text remains, the search runs again through
                ' ShowAutoSuggestBox4Spread with the same arguments, so typing abcx with no match
                ' retries abc. Without AutoCorrect the list is hidden and focus returns to the
                ' grid. Both cases return.
                If Not AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text = "" And IsShowing Then
                    If AutoCorrect Then
                        If Len(AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text) > 0 Then
                            AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text = Mid(AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text, 1, Len(AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text) - 1)
                            If Len(AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text) > 0 Then
                                ShowAutoSuggestBox4Spread(Activefrm, Activectrl, X, Y, Master, RowIndex, RowTag, Ev, ExtraParam, Ev2, AutoCorrect, style, AssignExtraInfo, ExtraParamWithSign, DB, MultiOrgProduct, ttype)
                            End If
                        End If
                    Else
                        If MyForms.FSpreadList.Visible Then MyForms.FSpreadList.Hide()
                        IsShowing = False
                        AcSpCtrl.EditModeReplace = False
                        AcSpCtrl.EditModePermanent = True
                        AcSpCtrl.ActiveSheet.SetActiveCell(SpreadRowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex, True)
                        AcSpCtrl.Focus()
                    End If
                    Exit Sub
                End If
                ' Reached when the cell is empty or no list was open. Without AutoCorrect the list
                ' is hidden, the cell tag is cleared and the grid is refocused at the edited cell.
                If Not AutoCorrect Then
                    If MyForms.FSpreadList.Visible Then MyForms.FSpreadList.Hide()
                    IsShowing = False
                    AcSpCtrl.EditModeReplace = False
                    AcSpCtrl.EditModePermanent = True
                    AcSpCtrl.ActiveSheet.Cells(SpreadRowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Tag = ""
                    AcSpCtrl.ActiveSheet.SetActiveCell(SpreadRowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex, True)
                    AcSpCtrl.Focus()
                    Exit Sub
                End If
                ' With AutoCorrect the list is closed and the grid goes back to replace editing.
                ' The entry lookup uses the caption in SearchName when it holds text, and the
                ' search mode otherwise; a SearchName of "" counts as Nothing in this comparison.
                IsShowing = False
                AcSpCtrl.EditModePermanent = False
                AcSpCtrl.EditModeReplace = True
                If SearchName = Nothing Then
                    objUpdate = New Data4Sql.MasterAutolist("Formid = " & Master & " and CustomizeFieldOrder= " & SearchMode, udtcon, Nothing, False)
                Else
                    objUpdate = New Data4Sql.MasterAutolist("Formid = " & Master & " and Fieldcaption = '" & Replace(SearchName, "'", "''") & "'", udtcon, Nothing, False)
                End If
                ' The cell tag is cleared, and a single remaining character is removed as well.
                ' HideSpreadList is True only while that assignment runs.
                AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Tag = ""
                If Len(AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text) = 1 Then
                    HideSpreadList = True
                    AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text = ""
                    HideSpreadList = False
                End If
                SetFocusIndicator(AcSpCtrl)
                If MyForms.FSpreadList.Visible Then MyForms.FSpreadList.Hide()
            End If
        Catch ex As Exception
            ' Any failure above lands here. If the shared row index lies past the grid's last row,
            ' only the active cell and focus are reset. Otherwise permanent edit is turned off and
            ' the cell text and tag are cleared before refocusing. AcSpCtrl may still hold the
            ' grid of an earlier call if the failure came before it was set here, and any error in
            ' this recovery is ignored.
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
            Catch ex2 As Exception
            End Try
        Finally
            ' ds is disposed on every exit, including the early Exit Sub paths, which still run
            ' Finally in Visual Basic.
            If Not (ds Is Nothing) Then
                ds.Dispose()
            End If
        End Try
    End Sub


End Class
