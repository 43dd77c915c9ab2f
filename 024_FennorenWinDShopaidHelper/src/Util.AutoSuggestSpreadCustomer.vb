' Shows a pop-up suggestion grid for a FarPoint spreadsheet cell while the user types, filling it
' from a stored procedure chosen per master and keeping the customer result in a shared cache that
' later keystrokes filter in memory. ShowAutoSuggestBox4SpreadCustomer reads the active cell's
' text, picks a search mode from row or column tags or the autolist settings, and fetches or
' filters rows. It then narrows them with DataView filters built from the extra parameter
' collections. When rows remain it sizes, places and shows the shared SpreadList form and rebinds
' Enter on the source grid; when none remain it trims the last character and searches again, or
' hides the list. Shared Util state such as IsShowing, SpreadRowIndex, SearchMode, SearchColumn,
' AcSpCtrl and Ds4FixedAutolistCustomer carries over between calls, so each keystroke's call
' depends on what the previous one left behind.
#Region "Imports"
Imports System
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Management
Imports System.Net.Mail
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Excel
Imports vb = Microsoft.VisualBasic
Imports System.Diagnostics
Imports Fennoren.Win.ShopAid4Sql
Imports Fennoren.Win.Shopaid
Imports System.Math
Imports Fennoren.Win.ShopaidExceptions
Imports Fennoren.Win.DShopaid.PrintSettings


Imports System.Web.Services.Protocols
Imports System.Net.Sockets
#End Region
Partial Public Class Util
#Region "Members"

    ''' <summary>
    ''' Called on each edit of a grid cell. X is added to the list's top and Y to its left when
    ''' placing it. RowIndex is the edited row, and RowTag chooses whether the row's Tag or the
    ''' column's Tag drives the search mode. AutoCorrect decides whether a no-match entry is trimmed
    ''' and retried. DB, when not empty, switches the shared connection to that database, and
    ''' MultiOrgProduct turns off the OrgDB filtering applied to products.
    ''' </summary>
    Public Shared Sub ShowAutoSuggestBox4SpreadCustomer(ByVal Activefrm As Form, ByVal Activectrl As FarPoint.Win.Spread.FpSpread, ByVal X As Int16, ByVal Y As Int16, ByVal Master As AUTOLISTMASTER, ByVal RowIndex As Integer, Optional ByVal RowTag As Boolean = False, Optional ByVal Ev As MyEvent = Nothing, Optional ByVal ExtraParam As MyParameterCollection = Nothing, Optional ByVal Ev2 As MyEvent2 = Nothing, Optional ByVal AutoCorrect As Boolean = True, Optional ByVal style As ORIENTATION = ORIENTATION.HORIZONTAL, Optional ByVal AssignExtraInfo As MyParameterCollection = Nothing, Optional ByVal ExtraParamWithSign As MyParameterCollection = Nothing, Optional ByVal DB As String = "", Optional ByVal MultiOrgProduct As Boolean = False)
        ' Holds the rows that reach the display code, and the Finally block disposes it. On the
        ' customer path oDs is replaced by the filtered copy before display, so the copy is
        ' disposed rather than the cached set.
        Dim oDs As DataSet = Nothing
        Dim Param As MyParameterCollection = Nothing
        ' Filled only for products when several databases are configured; it later becomes an
        ' OrgDB row filter.
        Dim P1 As MyParameterCollection = Nothing
        Try

            Ctrl = 1
            ' Cursor movement on the source grid follows the requested orientation before any
            ' lookup or display happens.
            If style = ORIENTATION.VERTICAL Then
                SetCursorMovementForSpread(Activectrl, ORIENTATION.VERTICAL)
            Else
                SetCursorMovementForSpread(Activectrl, ORIENTATION.HORIZONTAL)

            End If
            ' SpreadRowIndex is shared state that the rest of this call and later calls read, so
            ' it is set before any branch reads the cell.
            SpreadRowIndex = RowIndex
            ' When no list is on screen, the previous list and search-index forms are disposed and
            ' replaced with new ones, and the arguments are copied onto the new SpreadList's M_
            ' fields. When a list is already showing, the existing form is reused and only its
            ' data changes.
            If IsShowing = False Then
                If Not MyForms.FSpreadList Is Nothing Then
                    MyForms.FSpreadList.Dispose()
                End If
                If Not MyForms.FSearchIndex Is Nothing Then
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

            Else
                ' While the list is showing and a customer result set is cached, the typed text is
                ' filtered against that cache in memory and no procedure is called. This check
                ' does not test Master.
                If Not Ds4FixedAutolistCustomer Is Nothing Then
' The customer fetch further down jumps back to this label after storing its result, so the first
' fetch is filtered by the same code as later keystrokes.
TryAgain:
                    Dim con As IDbConnection = UserCon
                    ' The trimmed text of the edited row in the active column is the search term
                    ' for the in-memory filter.
                    Dim aFieldValue As String = Trim(Activectrl.ActiveSheet.Cells(SpreadRowIndex, Activectrl.ActiveSheet.ActiveColumnIndex).Text)
                    ' Errors while reading the row tag are ignored, which leaves SearchMode at its
                    ' previous shared value.
                    Try
                        If RowTag Then
                            SearchMode = Val(Activectrl.ActiveSheet.Rows(Activectrl.ActiveSheet.ActiveRowIndex).Tag)
                        Else
                            SearchMode = 2
                        End If
                    Catch ex As Exception
                    End Try
                    ' The cached table is copied so the helper columns added here never build up
                    ' on Ds4FixedAutolistCustomer across keystrokes.
                    Dim dt As DataTable = Ds4FixedAutolistCustomer.Tables(0).Copy
                    ' SearchColumn is an expression column that mirrors CustomerCode, giving the
                    ' filter and the sort key a fixed name to refer to.
                    Dim searchCol As New DataColumn("SearchColumn", Type.GetType("System.String"), "[CustomerCode]")
                    dt.Columns.Add(searchCol)
                    ' Escaping turns LIKE wildcards and quotes in the typed text into literals
                    ' before they are spliced into the filter strings.
                    Dim likeText As String = EscapeAutoListLikeText(aFieldValue)
                    ' Rows whose code starts with the typed text sort first.
                    dt.Columns.Add(New DataColumn("SortKey", Type.GetType("System.Int32"), "IIF(ISNULL([SearchColumn], '') like '" & likeText & "%', 0, 1)"))

                    Dim dv As DataView = dt.DefaultView
                    ' A row passes when its code, name, phone or pincode starts with the typed
                    ' text. For example, typing 98 keeps a customer whose phone begins with 98
                    ' even if the code does not. An empty cell reduces the pattern to %.
                    dv.RowFilter = "[SearchColumn] like '" & likeText & "%' or " & " CustomerName like '" & likeText & "%' or Phone like '" & likeText & "%' or Pincode like '" & likeText & "%'"
                    ' Sorting by SortKey first puts prefix matches on the code at the top. With
                    ' input AB, code AB12 (key 0) comes before code ZZ01 that matched only through
                    ' a name starting with AB (key 1). Ties are then ordered by CustomerCode.
                    dv.Sort = "SortKey, CustomerCode"
                    Dim oDs1 As New DataSet
                    Dim filteredDt As DataTable = dv.ToTable
                    ' SortKey is removed from the materialised table so it does not reach the
                    ' bound list; SearchColumn stays.
                    filteredDt.Columns.Remove("SortKey")
                    oDs1.Tables.Add(filteredDt)
                    Debug.WriteLine("filtering view")
                    oDs = oDs1
                    ' Skips the stored-procedure lookup and goes straight to the extra filters and
                    ' display, with the filtered copy as oDs.
                    GoTo TryNext
                End If


            End If

            ' With more than one entry in CommonDb, the shared connection is first switched back
            ' to Database, so a database chosen by an earlier call's DB argument does not carry
            ' over.
            If UBound(CommonDb) > 0 Then
                UserCon.ChangeDatabase(Database)
            End If
            ' TempCon refers to the same connection object as UserCon, so the ChangeDatabase below
            ' also changes the shared connection.
            Dim TempCon As IDbConnection = UserCon



            If DB <> "" Then
                ' The comparison ignores case, so a DB argument that differs from the current
                ' database only in letter case causes no switch.
                If UCase(DB) <> UCase(TempCon.Database) Then
                    TempCon.ChangeDatabase(DB)
                End If
            End If
            ' Only products have a minimum length. With MinimumAutoListChar at 3 and two
            ' characters typed, any open list is closed, the cell is re-activated without replace
            ' mode, and the call ends before any query.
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
            Activectrl.EditModeReplace = True

            ' The autolist settings row with Searchmode=1 for this master supplies
            ' CustomizeFieldOrder, which is the default search mode when the driving tag is zero.
            Dim ComInfo As MALStruct = GetAutoliststruct("Formid = " & CStr(Master) & " and  Searchmode=1")


            ' Exceptions in this block are ignored, so the queries below still run with whatever
            ' SearchMode and Param were set before the failure.
            Try

                ' A non-zero Tag on the active row (when RowTag is set) or on the active column
                ' picks the search mode. A zero or non-numeric Tag, which Val reads as 0, falls
                ' back to the configured order, and that order also becomes SearchColumn for the
                ' later column remapping.
                If RowTag Then
                    If (Val(Activectrl.ActiveSheet.Rows(Activectrl.ActiveSheet.ActiveRowIndex).Tag)) = 0 Then
                        SearchMode = ComInfo.CustomizeFieldOrder
                        SearchColumn = SearchMode
                    Else
                        SearchMode = Val(Activectrl.ActiveSheet.Rows(Activectrl.ActiveSheet.ActiveRowIndex).Tag)
                    End If
                Else
                    If Val(Activectrl.ActiveSheet.Columns(Activectrl.ActiveSheet.ActiveColumnIndex).Tag) = 0 Then
                        SearchMode = ComInfo.CustomizeFieldOrder
                        SearchColumn = SearchMode
                    Else
                        SearchMode = Val(Activectrl.ActiveSheet.Columns(Activectrl.ActiveSheet.ActiveColumnIndex).Tag)
                    End If
                End If


                Param = New MyParameterCollection
                SpreadRowIndex = RowIndex
                Dim aFieldValue As String = Trim(Activectrl.ActiveSheet.Cells(SpreadRowIndex, Activectrl.ActiveSheet.ActiveColumnIndex).Text)
                ' The criteria doubles single quotes, turns * into % and appends %, so typing
                ' o'k*x is sent as o''k%x%.
                Param.Add(New MyParameter("@Criteria", Replace(Replace(aFieldValue, "'", "''"), "*", "%") + "%"))

                ' With the fixed customer list enabled and a package other than 1 or 6, customers
                ' always search in mode 2, whatever the tags say.
                If Master = AUTOLISTMASTER.CUSTOMER And FixedCustomerAutoList And PackageId <> 1 And PackageId <> 6 Then
                    SearchMode = 2
                    SearchColumn = 2
                End If
                Param.Add(New MyParameter("@SearchMode", SearchMode))
            Catch ex As Exception
            End Try

            ' Each master maps to its own stored procedure on TempCon, and all of them receive the
            ' same @Criteria and @SearchMode. A master matching none of these branches leaves oDs
            ' as Nothing; building the view below then throws, and the outer Catch handles it.
            If Master = AUTOLISTMASTER.PRODUCT Then
                ' Products also receive the package id as @Packageid.
                Param.Add(New MyParameter("@Packageid", PackageId))
                oDs = GetDataSet4SP("Dsp_FixedAutoListProduct", Param, TempCon, Nothing)
                ' For a product that is not multi-organisation, with more than one database
                ' configured, P1 carries the current database name under the name 13, already
                ' quoted for use in a row filter.
                If Not MultiOrgProduct Then
                    If UBound(CommonDb) > 1 Then
                        P1 = New MyParameterCollection
                        P1.Add(New MyParameter("13", "'" & Database & "'"))
                    End If
                End If

            ElseIf Master = AUTOLISTMASTER.CUSTOMER Then
                ' The customer result is cached in shared state before jumping back to TryAgain.
                ' Later keystrokes while the list is showing then filter this set and do not call
                ' the procedure again.
                oDs = GetDataSet4SP("Dsp_FixedAutoListCustomer", Param, TempCon, Nothing)
                Ds4FixedAutolistCustomer = oDs
                GoTo TryAgain
            ElseIf Master = AUTOLISTMASTER.SUPPLIER Then
                oDs = GetDataSet4SP("AutoListSupplier", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.MANUFACTURER Then
                oDs = GetDataSet4SP("AutoListManufacturer", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.COMPANY Then
                oDs = GetDataSet4SP("AutoListCompany", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.AREA Then
                oDs = GetDataSet4SP("AutoListArea", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.BANK Then
                oDs = GetDataSet4SP("AutoListBank", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.LOCATION Then
                oDs = GetDataSet4SP("AutoListLocation", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.SALESMAN Then
                oDs = GetDataSet4SP("AutoListSalesRep", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.TAX Then
                oDs = GetDataSet4SP("AutoListTax", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.USER Then
                oDs = GetDataSet4SP("AutoListUser", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.MASTERFORM Then
                oDs = GetDataSet4SP("AutoListMasterForm", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.CITY Then
                oDs = GetDataSet4SP("AutoListCity", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.CREDITDEBITMASTER Then
                oDs = GetDataSet4SP("AutoListCreditDebitMaster", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.TRANSACTIONMASTER Then
                oDs = GetDataSet4SP("AutoListTransactionMaster", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.CARDTYPE Then
                oDs = GetDataSet4SP("AutoListCardType", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.DIVISION Then
                oDs = GetDataSet4SP("AutoListDivision", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.ROLE Then
                oDs = GetDataSet4SP("AutoListRole", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.RATEMASTER Then
                oDs = GetDataSet4SP("AutoListRateMaster", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.UNITDESC Then
                oDs = GetDataSet4SP("AutoListUnitDescription", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.RACK Then
                oDs = GetDataSet4SP("AutoListRackMaster", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.REPORTINPUTPARAMETER Then
                oDs = GetDataSet4SP("AutoListReportInputParameter", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.REPORTSETTING Then
                oDs = GetDataSet4SP("AutoListReportsSetting", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PIVOTREPORTSETTING Then
                oDs = GetDataSet4SP("AutoListPivotReportSettings", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.CATEGORYMASTER Then
                oDs = GetDataSet4SP("AutoListCategory", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.SUBCATEGORY Then
                oDs = GetDataSet4SP("AutoListSubCategory", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.BRANDMASTER Then
                oDs = GetDataSet4SP("AutoListBrandMaster", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.STORE Then
                oDs = GetDataSet4SP("AutoListStore", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.TRANSPORT Then
                oDs = GetDataSet4SP("AutoListTransport", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.CBANK Then
                oDs = GetDataSet4SP("AutoListCBank", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.BATCH Then
                ' Only the first ExtraParam value is passed, as @PCode. ExtraParam must be
                ' supplied for batches because the loop reads it directly.
                For Each p As MyParameter In ExtraParam
                    Param.Add(New MyParameter("@PCode", p.parameterValue))
                    Exit For
                Next
                oDs = GetDataSet4SP("AutoListBatch", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.EMAILBOOK Then
                oDs = GetDataSet4SP("AutoListEmailBook", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.ADJUSTMENTMASTER Then
                oDs = GetDataSet4SP("AutoListAdjustmentMaster", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.STATE Then
                oDs = GetDataSet4SP("AutoListState", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTGROUP Then
                oDs = GetDataSet4SP("AutoListProductGroup", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTSTRENGTH Then
                oDs = GetDataSet4SP("AutoListProductStrength", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PACKING Then
                oDs = GetDataSet4SP("AutoListPacking", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.FAGROUPS Then
                oDs = GetDataSet4SP("AutoListFaGroup", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.FALEDGERS Then
                oDs = GetDataSet4SP("AutoListFaLedger", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.FAVOUCHER Then
                oDs = GetDataSet4SP("AutoListFaVoucherMaster", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.DIVISIONGROUP Then
                oDs = GetDataSet4SP("AutoListDivisionGroup", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.CURRENCY Then
                oDs = GetDataSet4SP("AutoListCurrency", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.DRUGMANUFACTURER Then
                oDs = GetDataSet4SP("AutoListMasterDrugManufacturer", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.DRUG Then
                oDs = GetDataSet4SP("AutoListDrug", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTDRUGCOMBINATION Then
                oDs = GetDataSet4SP("AutoListBookProduct", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.DRUGSTRENGTH Then
                oDs = GetDataSet4SP("AutoListMasterDrugStrength", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.CUSTOMER_ADVANCE_CHEQUELIST Then
                oDs = GetDataSet4SP("AutoListCustomerAdvanceChequeList", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.SUPPLIER_ADVANCE_CHEQUELIST Then
                oDs = GetDataSet4SP("AutoListSupplierAdvanceChequeList", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.DESIGNATION Then
                oDs = GetDataSet4SP("AutoListDesignation", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.EMPLOYEE Then
                oDs = GetDataSet4SP("AutoListEmployee", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.NAMEPREFIX Then
                oDs = GetDataSet4SP("AutoListPrefix", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.SMSEVENT Then
                oDs = GetDataSet4SP("AutoListSMSEvent", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.SMSEVENTINPUTPARAMETER Then
                oDs = GetDataSet4SP("AutoListSMSEventInputParameter", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.CHEQUEPRINTTEMPLATE Then
                oDs = GetDataSet4SP("AutoListChequePrintTemplate", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.CHEQUEBOOKMASTER Then
                oDs = GetDataSet4SP("AutoListChequeBookMaster", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTDRUG Then
                oDs = GetDataSet4SP("AutoListProductDrug", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.BATCHATTRIBUTE Then
                oDs = GetDataSet4SP("AutoListBatchAttribute", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.BATCHATTRIBUTEVALUE Then
                oDs = GetDataSet4SP("AutoListBatchAttributeValue", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.DOCTOR Then
                oDs = GetDataSet4SP("AutoListDoctor", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.COUPON Then
                oDs = GetDataSet4SP("AutoListCoupon", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.CUSTOMERCATEGORY Then
                oDs = GetDataSet4SP("AutoListCustomerCategory", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.SUPPLIERCATEGORY Then
                oDs = GetDataSet4SP("AutoListSupplierCategory", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.MARQUEEHEADER Then
                oDs = GetDataSet4SP("AutoListMarqueeHeader", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PHYSICALINVENTORY Then
                oDs = GetDataSet4SP("AutoListPhysicalInventory", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTATTRIBUTEVALUE Then
                oDs = GetDataSet4SP("AutoListProductAttributevalue", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.BATCHPRODUCTATTRIBUTE Then
                oDs = GetDataSet4SP("AutoListBatchProductAttribute", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PHYSICALINVENTORYPRODUCTS Then
                oDs = GetDataSet4SP("AutoListPhysicalInventoryProducts", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.REGIONALMANAGER Then
                oDs = GetDataSet4SP("AutoListRegionalManager", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.AREAMANAGER Then
                oDs = GetDataSet4SP("AutoListAreaManager", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTRATEGROUP Then
                oDs = GetDataSet4SP("AutoListProductrateGroup", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.CCHQMASTER Then
                oDs = GetDataSet4SP("AutoListcchqMaster", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.BillBusterAutolist Then
                oDs = GetDataSet4SP("AutoListMasterBillBuster", Param, TempCon, Nothing)
            ElseIf Master = AUTOLISTMASTER.BILLBUSTERSCHEMES Then
                oDs = GetDataSet4SP("AutoListBillBusterSchemes", Param, TempCon, Nothing)
            End If

            Debug.WriteLine("filtering Original")
            Dim IsFiltered As Boolean = True
' The database path and the cached-customer path meet here, with oDs holding the rows to show.
TryNext:
            Dim dv1 As New DataView(oDs.Tables(0))
            Dim prm As MyParameter
            Dim filterStr As String
            Dim ms As MALStruct
            ' For a non-multi-organisation product with several databases, each P1 entry replaces
            ' the row filter. The view ends up limited to rows whose OrgDB equals the current
            ' database.
            If Not MultiOrgProduct Then
                If UBound(CommonDb) > 1 And Master = AUTOLISTMASTER.PRODUCT Then
                    If Not P1 Is Nothing Then
                        For Each prm In P1
                            filterStr = "OrgDB=" & prm.parameterValue & ""
                            dv1.RowFilter = filterStr
                        Next
                    End If
                Else
                    ' Otherwise, each P1 entry's name is looked up as a FieldId for this master,
                    ' and its caption names the filtered column.
                    If Not P1 Is Nothing Then
                        For Each prm In P1
                            ms = GetAutoliststruct("Formid = " & CStr(Master) & " and  FieldId=" & CStr(prm.ParameterName))
                            filterStr = "[" & ms.FieldCaption & "]=" & prm.parameterValue & ""
                            dv1.RowFilter = filterStr
                        Next
                    End If

                End If
            End If

            ' ExtraParamWithSign values carry their own operator, so an entry with FieldId 4 and
            ' value > 10 becomes the caption of field 4 in brackets followed by > 10. Entries are
            ' joined with and.
            Dim sign As String = ""
            If Not ExtraParamWithSign Is Nothing Then
                For Each prm In ExtraParamWithSign
                    ms = GetAutoliststruct("Formid = " & CStr(Master) & " and  FieldId=" & CStr(prm.ParameterName))

                    If sign = "" Then
                        sign = "[" & ms.FieldCaption & "] " & prm.parameterValue & ""
                    Else
                        sign = sign & " and [" & ms.FieldCaption & "] " & prm.parameterValue & ""
                    End If


                Next
            End If
            ' The view is rebuilt here, which drops the OrgDB filter set above; for products it is
            ' joined to the conditions built so far.
            If Not ExtraParam Is Nothing Then
                dv1 = New DataView(oDs.Tables(0))
                ' filterStr is Nothing when the P1 loops did not run, and VB compares Nothing as
                ' equal to an empty string, so no OrgDB condition is added then. Otherwise the
                ' OrgDB condition is appended after the signed conditions.
                If Not MultiOrgProduct And filterStr <> "" Then
                    If sign = "" Then
                        sign = filterStr
                    Else
                        sign = sign & " and " & filterStr
                    End If
                End If
                ' Batches are skipped because their ExtraParam already went to the procedure as
                ' @PCode. For products, @ValidLocation (matched with case) and @VALIDCUSTOMER and
                ' @REPACKCODE (matched ignoring case) are also left out of the filter.
                If Not ExtraParam Is Nothing And Master <> AUTOLISTMASTER.BATCH Then
                    For Each prm In ExtraParam
                        If Master = AUTOLISTMASTER.PRODUCT And (prm.ParameterName = "@ValidLocation" Or UCase(prm.ParameterName) = "@VALIDCUSTOMER" Or UCase(prm.ParameterName) = "@REPACKCODE") Then

                        Else

                            ' Every other entry becomes an equality test on the caption of the
                            ' field whose FieldId equals the parameter name, ANDed onto the
                            ' conditions so far. The value is spliced in as it stands, so a text
                            ' value must already carry its quotes.
                            ms = GetAutoliststruct("Formid = " & CStr(Master) & " and  FieldId=" & CStr(prm.ParameterName))
                            If sign = "" Then
                                sign = "[" & ms.FieldCaption & "]" & "=" & prm.parameterValue & ""
                            Else
                                sign = sign & " and [" & ms.FieldCaption & "]" & "=" & prm.parameterValue & ""
                            End If

                        End If
                    Next
                End If
                dv1.RowFilter = sign
            ElseIf Not ExtraParamWithSign Is Nothing Then
                dv1 = New DataView(oDs.Tables(0))
                dv1.RowFilter = sign
            End If
            ' Any remaining row shows the list; with no rows left, the Else branch decides between
            ' retrying, hiding or clearing.
            If dv1.Count > 0 Then

                MyForms.FSpreadList.FpAutoList.Visible = True
                MyForms.FSpreadList.FpAutoList.ActiveSheet.DataAutoSizeColumns = False
                MyForms.FSpreadList.FpAutoList.DataSource = dv1
                MyForms.FMDIForm = Activefrm.MdiParent
                AcSpCtrl = Activectrl
                ' The grid width starts at 0 and grows by each column width in the loop below.
                MyForms.FSpreadList.FpAutoList.Width = 0
                MyForms.FSpreadList.FpAutoList.Height = 212
                ' SearchDt lists widths and Fieldid tags in display order, because list column i
                ' takes row i. The widths are 55, 180, 50, 80 and 400, then seven hidden
                ' zero-width columns, then 50, which totals 815 pixels.
                Dim SearchDt As DataTable = New DataTable
                Dim searchColumn1 As New DataColumn("width", Type.GetType("System.Int32"))
                SearchDt.Columns.Add(searchColumn1)
                searchColumn1 = New DataColumn("Fieldid", Type.GetType("System.Int32"))
                SearchDt.Columns.Add(searchColumn1)
                Dim dr1 As DataRow
                '************************************************************************
                'This section controls the width 
                dr1 = SearchDt.NewRow()
                dr1("Width") = 55
                dr1("Fieldid") = 1
                SearchDt.Rows.Add(dr1)

                dr1 = SearchDt.NewRow
                dr1("Width") = 180
                dr1("Fieldid") = 2
                SearchDt.Rows.Add(dr1)
                dr1 = SearchDt.NewRow
                dr1("Width") = 50
                dr1("Fieldid") = 4
                SearchDt.Rows.Add(dr1)
                dr1 = SearchDt.NewRow
                dr1("Width") = 80
                dr1("Fieldid") = 5
                SearchDt.Rows.Add(dr1)
                dr1 = SearchDt.NewRow
                dr1("Width") = 400
                dr1("Fieldid") = 6
                SearchDt.Rows.Add(dr1)
                dr1 = SearchDt.NewRow
                dr1("Width") = 0
                dr1("Fieldid") = 7
                SearchDt.Rows.Add(dr1)
                dr1 = SearchDt.NewRow
                dr1("Width") = 0
                dr1("Fieldid") = 8
                SearchDt.Rows.Add(dr1)
                dr1 = SearchDt.NewRow
                dr1("Width") = 0
                dr1("Fieldid") = 3
                SearchDt.Rows.Add(dr1)

                dr1 = SearchDt.NewRow
                dr1("Width") = 0
                dr1("Fieldid") = 9
                SearchDt.Rows.Add(dr1)
                dr1 = SearchDt.NewRow
                dr1("Width") = 0
                dr1("Fieldid") = 10
                SearchDt.Rows.Add(dr1)

                dr1 = SearchDt.NewRow
                dr1("Width") = 0
                dr1("Fieldid") = 11
                SearchDt.Rows.Add(dr1)

                dr1 = SearchDt.NewRow
                dr1("Width") = 0
                dr1("Fieldid") = 12
                SearchDt.Rows.Add(dr1)

                dr1 = SearchDt.NewRow
                dr1("Width") = 50
                dr1("Fieldid") = 13
                SearchDt.Rows.Add(dr1)

                '##################################################################
                Dim Cnt As Integer
                ' Only as many list columns as SearchDt has rows are styled. When the driving Tag
                ' is zero, the loop also converts SearchColumn from a one-based count of visible
                ' columns to a zero-based index.
                For i As Integer = 0 To SearchDt.Rows.Count - 1
                    MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(i).VerticalAlignment = CellVerticalAlignment.Center
                    MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(i).Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
                    MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(i).Width = SearchDt.Rows(i).Item(0)
                    MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(i).Tag = SearchDt.Rows(i).Item(1)
                    MyForms.FSpreadList.FpAutoList.Width += SearchDt.Rows(i).Item(0)

                    If RowTag Then
                        If (Val(Activectrl.ActiveSheet.Rows(Activectrl.ActiveSheet.ActiveRowIndex).Tag)) = 0 Then

                            If (MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(i).Width <> 0) Then
                                Cnt += 1
                            End If

                            ' Example: a SearchColumn of 2 is matched when the second visible
                            ' column is counted at i = 1, and it becomes 1. Zero-width columns do
                            ' not advance Cnt.
                            If Cnt = SearchColumn Then
                                SearchColumn = Cnt - 1
                            End If
                        End If
                    Else

                        ' The same remapping applies when the column Tag drives the search mode.
                        If Val(Activectrl.ActiveSheet.Columns(Activectrl.ActiveSheet.ActiveColumnIndex).Tag) = 0 Then
                            If (MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(i).Width <> 0) Then
                                Cnt += 1
                            End If

                            If Cnt = SearchColumn Then
                                SearchColumn = Cnt - 1
                            End If
                        End If
                    End If
                Next
                ' A SearchColumn beyond the bound columns is clamped to the last one.
                If SearchColumn >= MyForms.FSpreadList.FpAutoList.ActiveSheet.ColumnCount Then
                    SearchColumn = MyForms.FSpreadList.FpAutoList.ActiveSheet.ColumnCount - 1
                End If
                ' The width is 815 from the columns plus 2, with 27 more added below when serial
                ' numbers are shown, giving 844.
                MyForms.FSpreadList.FpAutoList.Width = MyForms.FSpreadList.FpAutoList.Width + 2
                'Display Serial Number
                If Globe.ShowSerialNumberInAutoList Then
                    MyForms.FSpreadList.FpAutoList.ActiveSheet.RowHeader.Visible = True
                    MyForms.FSpreadList.FpAutoList.ActiveSheet.RowHeader.Columns(0).Width = 25
                Else
                    MyForms.FSpreadList.FpAutoList.ActiveSheet.RowHeader.Visible = False
                End If
                Dim cnt1 As Integer
                If Globe.ShowSerialNumberInAutoList Then
                    Dim i As Integer
                    ' Serial numbers fill the row header. Ten or fewer rows are all numbered,
                    ' while more than ten rows number only the first nine.
                    If dv1.Count > 10 Then
                        cnt1 = 9
                    Else
                        cnt1 = dv1.Count
                    End If

                    For i = 0 To cnt1 - 1
                        MyForms.FSpreadList.FpAutoList.ActiveSheet.RowHeader.Cells(i, 0).Text = i + 1
                    Next
                End If
                If Globe.ShowSerialNumberInAutoList Then
                    MyForms.FSpreadList.FpAutoList.Width = MyForms.FSpreadList.FpAutoList.Width + 27
                End If

                If MyForms.FMDIForm Is Nothing Then
                    MyForms.FMDIForm = Activefrm.MdiParent
                End If
                SetFont4AutoList(MyForms.FSpreadList, Activectrl.Font)
                ' After the font is applied, the form is sized 2 pixels larger than the grid in
                ' each direction.
                MyForms.FSpreadList.Height = MyForms.FSpreadList.FpAutoList.Height + 2
                MyForms.FSpreadList.Width = MyForms.FSpreadList.FpAutoList.Width + 2
                ' All columns are frozen, so none of them scroll sideways.
                MyForms.FSpreadList.FpAutoList.ActiveSheet.FrozenColumnCount = MyForms.FSpreadList.FpAutoList.ActiveSheet.ColumnCount
                MyForms.FSpreadList.StartPosition = FormStartPosition.Manual

                ' The position is offset from the owning form. With the form at Y=100, a caption
                ' height of 23, MenuBarHeight 20 and X=50, the top is 100+46+20+50 = 216. A form
                ' at or above the screen's top counts the caption height only once.
                If Activefrm.Location.Y > 0 Then
                    MyForms.FSpreadList.StartPosition = FormStartPosition.Manual

                    MyForms.FSpreadList.Top = Activefrm.Location.Y + SystemInformation.CaptionHeight * 2 + Globe.MenuBarHeight + X
                Else
                    MyForms.FSpreadList.StartPosition = FormStartPosition.Manual

                    MyForms.FSpreadList.Top = SystemInformation.CaptionHeight + Globe.MenuBarHeight + X
                End If
                ' The left edge is the form's X plus 6 plus the Y argument.
                MyForms.FSpreadList.Left = 6 + Activefrm.Location.X + Y
                MyForms.FSpreadList.FpAutoList.ActiveSheet.DataAutoSizeColumns = False
                ' The row count is set from the view so the list shows exactly the filtered rows,
                ' and the first row is selected across every column.
                MyForms.FSpreadList.FpAutoList.ActiveSheet.RowCount = dv1.Count
                MyForms.FSpreadList.FpAutoList.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
                MyForms.FSpreadList.FpAutoList.ActiveSheet.AddSelection(0, 0, 1, MyForms.FSpreadList.FpAutoList.ActiveSheet.ColumnCount)
                ' The active row's header cell takes the selection colour, so the highlight also
                ' covers the serial number.
                MyForms.FSpreadList.FpAutoList.ActiveSheet.RowHeader.Cells(MyForms.FSpreadList.FpAutoList.ActiveSheet.ActiveRowIndex, 0).BackColor = MyForms.FSpreadList.FpAutoList.ActiveSheet.SelectionBackColor
                MyForms.FSpreadList.Show()
                ' IsShowing makes the next keystroke reuse this form and, for customers, filter
                ' the cache instead of querying.
                IsShowing = True

                AcSpCtrl.ActiveSheet.SetActiveCell(SpreadRowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex)

                ' The label of column SearchMode - 1 is read here, so SearchMode is treated as
                ' one-based at this point.
                Dim gt As MALStruct = GetAutoliststruct("Formid = " & CStr(Master) & " and FieldCaption = '" & MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(SearchMode - 1).Label & "'")
                ' The source grid stays in permanent edit mode without replace, and the list form
                ' then takes focus.
                AcSpCtrl.EditModeReplace = False


                AcSpCtrl.EditModePermanent = True

                MyForms.FSpreadList.Focus()
                ' Enter on the source grid now moves to the next column with wrap, both when the
                ' grid has focus and when a child of it has focus.
                Dim MyInputMap As New FarPoint.Win.Spread.InputMap
                MyInputMap = AcSpCtrl.GetInputMap(FarPoint.Win.Spread.InputMapMode.WhenFocused)
                MyInputMap.Put(New FarPoint.Win.Spread.Keystroke(Keys.Enter, Keys.None), FarPoint.Win.Spread.SpreadActions.MoveToNextColumnWrap)
                MyInputMap = AcSpCtrl.GetInputMap(FarPoint.Win.Spread.InputMapMode.WhenAncestorOfFocused)
                MyInputMap.Put(New FarPoint.Win.Spread.Keystroke(Keys.Enter, Keys.None), FarPoint.Win.Spread.SpreadActions.MoveToNextColumnWrap)
            Else
                ' If AcSpCtrl is still Nothing, a no-match call ends without touching any grid.
                If AcSpCtrl Is Nothing Then
                    Exit Sub
                End If
                AcSpCtrl = Activectrl
                ' No match while a list is showing. With AutoCorrect on, the last character is
                ' removed and, if text remains, ShowAutoSuggestBox4Spread runs again with
                ' TaxType.All, so ABX with no match is retried as AB. With AutoCorrect off, the
                ' list state is cleared and the cell stays in edit.
                If AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text <> "" And IsShowing Then
                    If AutoCorrect Then
                        If Len(AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text) > 0 Then

                            AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text = Mid(AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text, 1, Len(AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text) - 1)
                            If Len(AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text) > 0 Then
                                ShowAutoSuggestBox4Spread(Activefrm, Activectrl, X, Y, Master, RowIndex, RowTag, Ev, ExtraParam, Ev2, AutoCorrect, style, AssignExtraInfo, ExtraParamWithSign, DB, MultiOrgProduct, TaxType.All)
                            End If
                        End If

                    Else
                        IsShowing = False
                        AcSpCtrl.EditModeReplace = False

                        AcSpCtrl.EditModePermanent = True
                        AcSpCtrl.ActiveSheet.SetActiveCell(SpreadRowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex, True)
                        AcSpCtrl.Focus()
                    End If
                    Exit Sub
                ElseIf Not AutoCorrect Then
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
                Else
                    IsShowing = False
                    AcSpCtrl.EditModePermanent = False
                    AcSpCtrl.EditModeReplace = True
                    If SearchName = Nothing Then
                        Dim gt As MALStruct = GetAutoliststruct("Formid = " & CStr(Master) & " and CustomizeFieldOrder= " & CStr(SearchMode))
                    Else
                        Dim gt As MALStruct = GetAutoliststruct("Formid = " & CStr(Master) & " and Fieldcaption = '" & SearchName & "'")
                    End If
                    AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Tag = ""
                    If Len(AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text) = 1 Then
                        ' HideSpreadList is True only while the one-character text is being
                        ' cleared.
                        HideSpreadList = True
                        AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text = ""
                        HideSpreadList = False
                    End If

                    SetFocusIndicator(AcSpCtrl)
                    If MyForms.FSpreadList.Visible = True Then
                        MyForms.FSpreadList.Hide()
                    End If

                End If
            End If

        Catch apx As Exception

            Try
                ' Any failure above lands here. When SpreadRowIndex is past the last row, the cell
                ' is only re-activated; otherwise its text and Tag are cleared first. Errors in
                ' this handler, such as AcSpCtrl still being Nothing, are ignored.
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

            Catch ex As Exception

            End Try
        Finally
            ' Finally also runs on the Exit Sub paths, so oDs is disposed on every exit.
            If Not oDs Is Nothing Then
                oDs.Dispose()
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Escapes text for a DataView LIKE pattern. The characters [, ], * and % are wrapped in
    ''' brackets so they match literally, and a single quote is doubled for the string literal, so
    ''' 50%'s becomes 50[%]''s. An empty string returns an empty string.
    ''' </summary>
    Private Shared Function EscapeAutoListLikeText(ByVal value As String) As String
        Dim sb As New System.Text.StringBuilder
        For Each c As Char In value
            If c = "["c OrElse c = "]"c OrElse c = "*"c OrElse c = "%"c Then
                sb.Append("[").Append(c).Append("]")
            ElseIf c = "'"c Then
                sb.Append("''")
            Else
                sb.Append(c)
            End If
        Next
        Return sb.ToString
    End Function


#End Region

End Class
