Option Strict Off
Option Explicit On

Imports System.Data.Common
Imports System.Runtime.InteropServices.Marshal

Imports MSXML2
Imports FarPoint
Imports System.Data.SqlClient
Imports System.Management
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors
Imports System.Security.Cryptography
Imports System.DateTime

Partial Public Class Util

    ''' <summary>
    ''' Fetches the rows of Master that match the text in the active grid cell, filters and sizes
    ''' them, and shows them in the shared list form beside the cell. When nothing matches, it
    ''' closes the list or, with AutoCorrect, retries with one character fewer. Shared state
    ''' (IsShowing, FSpreadList, AcSpCtrl, SpreadRowIndex, SearchMode, SearchColumn) carries over
    ''' between calls.
    ''' </summary>
    Public Shared Sub ShowAutoSuggestBox4Spread(ByVal Activefrm As Form, ByVal Activectrl As FarPoint.Win.Spread.FpSpread, ByVal X As Short, ByVal Y As Short, _
                                                ByVal Master As AUTOLISTMASTER, _
                                                ByVal RowIndex As Integer, Optional ByVal RowTag As Boolean = False, Optional ByVal Ev As MyEvent = Nothing, Optional ByVal ExtraParam As MyParameterCollection = Nothing, Optional ByVal Ev2 As MyEvent2 = Nothing, Optional ByVal AutoCorrect As Boolean = True, Optional ByVal style As ORIENTATION = ORIENTATION.HORIZONTAL, Optional ByVal AssignExtraInfo As MyParameterCollection = Nothing, Optional ByVal ExtraParamWithSign As MyParameterCollection = Nothing, Optional ByVal DB As String = "", Optional ByVal MultiOrgProduct As Boolean = False, Optional ByVal ttype As TaxType = TaxType.All)
        Dim dsWidth As DataSet
        ' dsmaster starts as Nothing so the Finally block can test it even when the method leaves
        ' before any fetch, as the product hand-off and the short-text exit both do.
        Dim dsmaster As DataSet = Nothing
        Dim dt As DataTable
        Dim Conn As IDbConnection
        Dim CriteriaText As String
        Dim AutoClosing As Boolean = False
        Dim AutoListMso As Boolean
        Dim ALS As MALStruct
        Dim myParam As MyParameter
        ' i walks the width-table rows and later the row-number cells. j counts the visible list
        ' columns for the SearchColumn adjustment.
        Dim i, j As Integer
        Dim HeaderInfo As Hashtable
        ' Declared here so both Catch clauses can name it without As. Whatever exception is caught
        ' is stored in this one local.
        Dim ex As Exception
        ' z is used only for batch lists, as the cell type of the ExpiryDate column.
        Dim z As FarPoint.Win.Spread.CellType.DateTimeCellType
        ' Each width table below is built with its own pair of row and column variables. After the
        ' table is filled, they hold only the last row or column added.
        Dim dtrow2 As DataRow
        Dim myc2 As DataColumn
        Dim dtrow3 As DataRow
        Dim myc3 As DataColumn
        Dim dtrow4 As DataRow
        Dim myc4 As DataColumn
        Dim dtrow5 As DataRow
        Dim myc5 As DataColumn
        Dim dtrow6 As DataRow
        Dim myc6 As DataColumn
        Dim dtrow As DataRow
        Dim myc As DataColumn
        ' msg2 keeps the last condition built in the myParams2 loop. When no condition is built it
        ' stays Nothing, and Visual Basic's string comparison treats Nothing as "", so the msg2 <>
        ' "" test further down is then False and nothing is joined.
        Dim msg2 As String
        ' Filter is first used as scratch while product parameters are built, then reset to "" and
        ' used to build the view's RowFilter.
        Dim Filter As String
        ' joiner is assigned only for the salesman master and read only in the salesman step near
        ' the end, so it stays Nothing for every other master.
        Dim joiner As String
        ' str holds the pieces passed to String.Concat when a filter condition is assembled.
        Dim str() As String
        ' parameters first carries the list procedure's arguments. In the final branch of the
        ' width step it is replaced by a fresh collection holding only @FormID.
        Dim parameters As MyParameterCollection
        ' myParams2 stays Nothing unless the product branch builds it, and the view-filter step
        ' tests for that.
        Dim myParams2 As MyParameterCollection
        ' Any exception not handled inside reaches the outer Catch, which clears or reactivates
        ' the cell. The Finally block runs on every exit, including each Exit Sub.
        Try

            ' Product lookups with FixedProductAutoListOnly9 go wholly through
            ' ShowAutoSuggestBox4SpreadProduct2, which is always given TaxType.All.
            If Master = AUTOLISTMASTER.PRODUCT Then
                If FixedProductAutoListOnly9 Then
                    ShowAutoSuggestBox4SpreadProduct2(Activefrm, Activectrl, X, Y, AUTOLISTMASTER.PRODUCT, RowIndex, RowTag, Ev, ExtraParam, Ev2, AutoCorrect, style, AssignExtraInfo, ExtraParamWithSign, DB, MultiOrgProduct, TaxType.All, 1)
                    ' Leaving here still runs Finally. dsmaster is still Nothing, and the
                    ' connection is switched back to Database only if DB was given and differs
                    ' from it.
                    Exit Sub
                End If
            End If

            ' Ctrl is shared state, set to 1 on every call that gets past the product hand-off.
            Ctrl = 1
            ' Cursor movement is set before any early exit, so it takes effect even when the
            ' lookup stops for short text.
            If style = ORIENTATION.VERTICAL Then
                SetCursorMovementForSpread(Activectrl, ORIENTATION.VERTICAL)
            Else
                SetCursorMovementForSpread(Activectrl, ORIENTATION.HORIZONTAL)
            End If

            ' SpreadRowIndex is shared and set before the length check, because the early-exit
            ' branch, the no-match branch and the outer Catch all read it.
            SpreadRowIndex = RowIndex

            ' A new list form is created only when none is showing, and it keeps the arguments of
            ' the call that created it. Calls made while the list is visible reuse that form and
            ' its stored arguments.
            If Not IsShowing Then
                ' The old list and search forms are disposed before new ones are assigned. The
                ' shared fields therefore point only at the pair created here.
                If Not FSpreadList Is Nothing Then
                    ' Dispose is called only when a form exists. On the first call FSpreadList is
                    ' Nothing and this is skipped.
                    FSpreadList.Dispose()
                End If
                If Not FSearchIndex Is Nothing Then
                    FSearchIndex.Dispose()
                End If
                ' Both forms are new instances each time no list is showing. Settings made on the
                ' previous list form do not carry over.
                FSpreadList = New SpreadList
                FSearchIndex = New FrmSearchIndex
                ' The M_ fields keep this call's arguments on the form, while SearchMode,
                ' SearchColumn and SpreadRowIndex are kept in shared fields instead. ttype is not
                ' among the values stored on the form.
                FSpreadList.Ev = Ev
                FSpreadList.Ev2 = Ev2
                ' M_Activectrl keeps the grid of the call that created the form. AcSpCtrl,
                ' assigned later, follows the grid of whichever call shows the list.
                FSpreadList.M_Activectrl = Activectrl
                FSpreadList.M_Activefrm = Activefrm
                FSpreadList.M_Ev = Ev
                FSpreadList.M_Ev2 = Ev2


                FSpreadList.M_ExtraParam = ExtraParam
                FSpreadList.M_ExtraParamWithSign = ExtraParamWithSign
                FSpreadList.M_Master = Master
                FSpreadList.M_RowIndex = RowIndex
                FSpreadList.M_X = X
                FSpreadList.M_Y = Y
                FSpreadList.M_RowTag = RowTag
                FSpreadList.M_AutoCorrect = AutoCorrect
                FSpreadList.M_AssignExtraInfo = AssignExtraInfo
                FSpreadList.M_DB = DB
                FSpreadList.M_MultiOrgProduct = MultiOrgProduct
                ' The stored style is the same orientation just applied to the grid's cursor
                ' movement at the start of this call.
                FSpreadList.M_Style = style
            End If

            ' With more than one CommonDb entry, the shared connection is first reset to Database,
            ' so a DB override from an earlier lookup does not carry over.
            If UBound(CommonDb) > 0 Then
                UserCon.ChangeDatabase(Database)
            End If
            ' Conn is the same object as UserCon. ChangeDatabase on Conn below therefore switches
            ' the shared connection, and that is why the Finally block checks and restores
            ' UserCon.
            Conn = UserCon

            ' DB switches the shared connection for this lookup only, and the Finally block
            ' switches back to Database. The comparison ignores case so no needless switch is
            ' made.
            If Not DB = "" Then
                If UCase(DB) <> UCase(Conn.Database) Then
                    Conn.ChangeDatabase(DB)
                End If
            End If

            ' The minimum length applies only to product lookups. Below it, the list is closed,
            ' the grid cell is reactivated with focus, and nothing is fetched.
            If Len(Activectrl.ActiveSheet.Cells(SpreadRowIndex, Activectrl.ActiveSheet.ActiveColumnIndex).Text) < MinimumAutoListChar And Master = AUTOLISTMASTER.PRODUCT Then
                ' FSpreadList can still be a form left from an earlier call, so it is closed only
                ' when a list is recorded as showing.
                If IsShowing Then
                    FSpreadList.Close()
                End If
                ' Replace mode is turned off here, while the fetch path below turns it on.
                Activectrl.EditModeReplace = False
                Activectrl.ActiveSheet.SetActiveCell(SpreadRowIndex, Activectrl.ActiveSheet.ActiveColumnIndex)
                Activectrl.Focus()
                SetFocusIndicator((Activectrl))
                ' IsShowing is cleared even when no list was showing, so the next call builds a
                ' fresh list form.
                IsShowing = False

                Exit Sub
            End If

            ' Replace mode stays on while the lookup runs. The success path turns it off once the
            ' list is shown, and the path for an empty, unmatched cell leaves it on.
            Activectrl.EditModeReplace = True
            ' ALS reads the form's Searchmode 1 entry, whose CustomizeFieldOrder is the default
            ' search mode below. ALS is reassigned several times later, so this value is used only
            ' inside the next block.
            ALS = GetAutoliststruct("Formid = " & Master & " and  Searchmode=1")

            ' An exception in this block is discarded, and the method goes on to fetch with
            ' whatever parameters were built.
            Try
                ' RowTag selects whether the row's or the column's Tag holds the search mode. A
                ' tag of 0, or one Val cannot read as a number, falls back to the configured
                ' default field order, and only then is SearchColumn set as well.
                If RowTag Then
                    If Val(Activectrl.ActiveSheet.Rows(Activectrl.ActiveSheet.ActiveRowIndex).Tag) = 0 Then
                        SearchMode = ALS.CustomizeFieldOrder
                        SearchColumn = SearchMode
                    Else
                        ' A non-zero tag sets only SearchMode, so SearchColumn keeps the value
                        ' left by the previous call.
                        SearchMode = Val(Activectrl.ActiveSheet.Rows(Activectrl.ActiveSheet.ActiveRowIndex).Tag)
                    End If
                Else
                    If Val(Activectrl.ActiveSheet.Columns(Activectrl.ActiveSheet.ActiveColumnIndex).Tag) = 0 Then
                        SearchMode = ALS.CustomizeFieldOrder
                        SearchColumn = SearchMode
                    Else
                        SearchMode = Val(Activectrl.ActiveSheet.Columns(Activectrl.ActiveSheet.ActiveColumnIndex).Tag)
                    End If
                End If

                ' A fresh collection on each call, so parameters from earlier lookups are never
                ' resent.
                parameters = New MyParameterCollection
                SpreadRowIndex = RowIndex

                ' The text comes from RowIndex in the active column, while the search mode above
                ' comes from the tag of the grid's active row. The two agree only when RowIndex is
                ' the active row.
                CriteriaText = Activectrl.ActiveSheet.Cells(SpreadRowIndex, Activectrl.ActiveSheet.ActiveColumnIndex).Text
                ' UserEnter_Product is a shared field that receives the raw text, before quoting
                ' and wildcards, for every master, not only products.
                UserEnter_Product = CriteriaText
                ' Whitespace-only text is cleared in the cell and edit mode ends, so the criterion
                ' below is built from an empty string.
                If CriteriaText.Trim.Length = 0 Then
                    Activectrl.EditMode = False
                    Activectrl.ActiveSheet.Cells(SpreadRowIndex, Activectrl.ActiveSheet.ActiveColumnIndex).Text = ""
                    CriteriaText = Activectrl.ActiveSheet.Cells(SpreadRowIndex, Activectrl.ActiveSheet.ActiveColumnIndex).Text
                End If

                ' Single quotes are doubled, "*" becomes the "%" wildcard, and a trailing "%"
                ' makes a prefix match: ab'c*d becomes ab''c%d%. Empty text becomes "%", which
                ' matches every row.
                parameters.Add(New MyParameter("@Criteria", Replace(Replace(CriteriaText, "'", "''"), "*", "%") & "%"))
                ' The fixed customer list always searches in mode 2 except for packages 1 and 6.
                ' The table master sends mode 2 to its procedure but leaves SearchColumn as it
                ' was.
                If Master = AUTOLISTMASTER.CUSTOMER And FixedCustomerAutoList And (PackageId <> 1 And PackageId <> 6) Then
                    SearchMode = 2
                    SearchColumn = 2
                End If
                If Master = AUTOLISTMASTER.TABLEMASTER Then
                    SearchMode = 2
                End If
                ' @Criteria and @SearchMode are added first, so every procedure receives them
                ' ahead of any extra parameter. An exception earlier in this block leaves
                ' @SearchMode out, and the fetch still runs.
                parameters.Add(New MyParameter("@SearchMode", SearchMode))

            Catch ex
            End Try
            ' Product lookups add extra parameters and choose among several procedures by the
            ' fixed-list setting, the form name and the package. Every other master maps to a
            ' single procedure by its enum value.
            If Master = AUTOLISTMASTER.PRODUCT Then

                ' FixedProductAutoList selects the Dsp_ procedures. Without it, products use
                ' AutoListProduct or, for RBILL with location-based sales returns, the
                ' sales-return procedure.
                If FixedProductAutoList Then
                    If Not ExtraParam Is Nothing Then
                        ' Only the listed parameter names are copied to the procedure.
                        ' "@ValidLocation" is compared case-sensitively, the others after
                        ' upper-casing. The loop stops at the first "@REPACKCODE", so entries
                        ' after it are not copied.
                        For Each myParam In ExtraParam

                            If myParam.ParameterName = "@ValidLocation" Then
                                parameters.Add(New MyParameter(myParam.ParameterName, myParam.parameterValue))
                            ElseIf UCase(myParam.ParameterName) = "@VALIDCUSTOMER" Then
                                parameters.Add(New MyParameter(myParam.ParameterName, myParam.parameterValue))
                            ElseIf UCase(myParam.ParameterName) = "@INVALIDDIVISIONS" Then
                                parameters.Add(New MyParameter(myParam.ParameterName, myParam.parameterValue))
                            ElseIf UCase(myParam.ParameterName) = "@REPACKCODE" Then
                                parameters.Add(New MyParameter(myParam.ParameterName, myParam.parameterValue))
                                Exit For
                            End If
                        Next
                    End If

                    ' The MasterRepack form sends the current LocationId and package 2 in place of
                    ' the user's package.
                    If Not Activefrm.Name = "MasterRepack" Then
                        ' The form name is compared case-sensitively here, unlike the upper-cased
                        ' comparisons used to pick the procedure below.
                        parameters.Add(New MyParameter("@Packageid", PackageId))
                    Else
                        ' The @ValidLocation value here is the shared LocationId, not a value from
                        ' the caller.
                        parameters.Add(New MyParameter("@ValidLocation", LocationId))
                        parameters.Add(New MyParameter("@Packageid", 2))
                    End If

                    ' Numeric keys in ExtraParam map to named procedure filters. Single quotes are
                    ' stripped here, while the same entries are used unchanged in the view filter
                    ' further down.
                    If Not ExtraParam Is Nothing And (Master <> AUTOLISTMASTER.BATCH) Then
                        ' Master is PRODUCT throughout this branch, so keys 7 and 35 are mapped as
                        ' well as 25, 8, 10, 26 and 27. Any other key adds no procedure parameter.
                        For Each myParam In ExtraParam

                            If Master = AUTOLISTMASTER.PRODUCT And myParam.ParameterName = "7" Then
                                ' Example: a value of 'S01','S02' is sent as S01,S02, because
                                ' every single quote is removed.
                                Filter = Replace(myParam.parameterValue, "'", "")
                                parameters.Add(New MyParameter("@validsupplier", Filter))
                                ' Filter is only scratch here. It is reset again before the view
                                ' filter is built.
                                Filter = ""
                            ElseIf myParam.ParameterName = "25" Then
                                Filter = Replace(myParam.parameterValue, "'", "")
                                parameters.Add(New MyParameter("@validDep", Filter))
                                Filter = ""
                            ElseIf myParam.ParameterName = "8" Then
                                Filter = Replace(myParam.parameterValue, "'", "")
                                parameters.Add(New MyParameter("@validmfr", Filter))
                                Filter = ""
                            ElseIf myParam.ParameterName = "10" Then
                                Filter = Replace(myParam.parameterValue, "'", "")
                                parameters.Add(New MyParameter("@validDiv", Filter))
                                Filter = ""
                            ElseIf myParam.ParameterName = "26" Then
                                Filter = Replace(myParam.parameterValue, "'", "")
                                parameters.Add(New MyParameter("@validcls", Filter))
                                Filter = ""
                            ElseIf myParam.ParameterName = "27" Then
                                Filter = Replace(myParam.parameterValue, "'", "")
                                parameters.Add(New MyParameter("@validscls", Filter))
                                Filter = ""
                            ElseIf Master = AUTOLISTMASTER.PRODUCT And myParam.ParameterName = "35" Then
                                Filter = Replace(myParam.parameterValue, "'", "")
                                parameters.Add(New MyParameter("@IndentProductGroupCode", Filter))
                                Filter = ""
                            End If
                        Next

                    End If
                    ' With ProductionbasedProduct, the upper-cased form name picks among the
                    ' purchase, billing, indent and general procedures.
                    If ProductionbasedProduct Then
                        If UCase(Activefrm.Name) = "DIRECTINWARD" Then
                            dsmaster = GetDataSet4SP("Dsp_FixedAutoListProduct4purchase", parameters, Conn, Nothing)
                        Else
                            ' RBILL, CUSTOMERORDERMINI and CUSTOMERORDER share the billing
                            ' procedure.
                            If UCase(Activefrm.Name) = "RBILL" Or UCase(Activefrm.Name) = "CUSTOMERORDERMINI" Or UCase(Activefrm.Name) = "CUSTOMERORDER" Then
                                dsmaster = GetDataSet4SP("Dsp_FixedAutoListProduct4Billing", parameters, Conn, Nothing)
                            Else
                                If UCase(Activefrm.Name) = "AUTOINDENT" Then
                                    dsmaster = GetDataSet4SP("dsp_FixedAutoListProduct4Indent", parameters, Conn, Nothing)
                                Else
                                    ' Any other form name falls through to the general fixed
                                    ' procedure.
                                    dsmaster = GetDataSet4SP("Dsp_FixedAutoListProduct", parameters, Conn, Nothing)
                                End If
                            End If
                        End If
                    Else
                        ' Without production-based products, AUTOINDENT uses the multi-column
                        ' procedure when it is enabled and the indent procedure otherwise.
                        If UCase(Activefrm.Name) = "AUTOINDENT" Then
                            If MultiColumSearchInProductAutolist Then
                                dsmaster = GetDataSet4SP("Dsp_FixedAutoListProduct_multiColSearch", parameters, Conn, Nothing)
                            Else
                                dsmaster = GetDataSet4SP("dsp_FixedAutoListProduct4Indent", parameters, Conn, Nothing)
                            End If
                        Else
                            ' Packages 1 and 6 on a laptop use the laptop procedure. If neither
                            ' ShowOfferProduct nor NewItem is set, neither extra parameter is
                            ' sent.
                            If PackageId = 1 Or PackageId = 6 Then
                                ' Packages 1 and 6 never consult MultiColumSearchInProductAutolist
                                ' or SRAutolistLocationBased. Those settings apply only in the
                                ' branch for other packages.
                                If IsLaptop Then
                                    ' ShowOfferProduct takes priority, so NewItem is checked only
                                    ' when it is off.
                                    If ShowOfferProduct Then
                                        parameters.Add(New MyParameter("@ShowOfferItemsOnly", 1))
                                    Else
                                        If NewItem Then
                                            parameters.Add(New MyParameter("@ShowOfferItemsOnly", 0))
                                            parameters.Add(New MyParameter("@NewItemDays", 1))
                                        End If
                                    End If
                                    dsmaster = GetDataSet4SP("Dsp_FixedAutoListProduct4laptop", parameters, Conn, Nothing)
                                Else
                                    dsmaster = GetDataSet4SP("Dsp_FixedAutoListProduct", parameters, Conn, Nothing)
                                End If

                            Else
                                ' For other packages, multi-column search takes priority over the
                                ' RBILL sales-return choice.
                                If MultiColumSearchInProductAutolist Then
                                    dsmaster = GetDataSet4SP("Dsp_FixedAutoListProduct_multiColSearch", parameters, Conn, Nothing)
                                Else
                                    If UCase(Activefrm.Name) = "RBILL" And SRAutolistLocationBased Then
                                        dsmaster = GetDataSet4SP("Dsp_FixedAutoListProduct4SalesReturn", parameters, Conn, Nothing)
                                    Else
                                        dsmaster = GetDataSet4SP("Dsp_FixedAutoListProduct", parameters, Conn, Nothing)
                                    End If
                                End If
                            End If
                        End If
                    End If
                Else
                    ' Without the fixed list, RBILL with SRAutolistLocationBased still copies the
                    ' named @ parameters, as the fixed branch does. Every other form sends only
                    ' @Criteria and @SearchMode to AutoListProduct.
                    If UCase(Activefrm.Name) = "RBILL" And SRAutolistLocationBased Then
                        If Not ExtraParam Is Nothing Then
                            For Each myParam In ExtraParam

                                If myParam.ParameterName = "@ValidLocation" Then
                                    parameters.Add(New MyParameter(myParam.ParameterName, myParam.parameterValue))
                                ElseIf UCase(myParam.ParameterName) = "@VALIDCUSTOMER" Then
                                    parameters.Add(New MyParameter(myParam.ParameterName, myParam.parameterValue))
                                ElseIf UCase(myParam.ParameterName) = "@INVALIDDIVISIONS" Then
                                    parameters.Add(New MyParameter(myParam.ParameterName, myParam.parameterValue))
                                ElseIf UCase(myParam.ParameterName) = "@REPACKCODE" Then
                                    parameters.Add(New MyParameter(myParam.ParameterName, myParam.parameterValue))
                                    Exit For
                                End If
                            Next
                        End If
                        ' Unlike the fixed branch, this path adds no @Packageid and no parameters
                        ' from numeric keys.
                        dsmaster = GetDataSet4SP("Dsp_FixedAutoListProduct4SalesReturn", parameters, Conn, Nothing)
                    Else
                        dsmaster = GetDataSet4SP("AutoListProduct", parameters, Conn, Nothing)
                    End If

                End If

                ' myParams2 is built only for a single-organisation product lookup with more than
                ' two CommonDb entries. Its one entry later limits the rows to those whose OrgDB
                ' equals the current Database.
                If Not MultiOrgProduct Then
                    If UBound(CommonDb) > 1 Then
                        myParams2 = New MyParameterCollection
                        ' The database name is wrapped in single quotes so that the RowFilter
                        ' built from this value compares OrgDB as a string.
                        myParams2.Add(New MyParameter("13", "'" & Database & "'"))
                    End If
                End If

            ElseIf Master = AUTOLISTMASTER.CUSTOMER Then
                ' This is the same condition as the SearchMode override above, so the fixed
                ' customer procedure always receives mode 2.
                If FixedCustomerAutoList And (PackageId <> 1 And PackageId <> 6) Then
                    dsmaster = GetDataSet4SP("dsp_FixedAutoListCustomer", parameters, Conn, Nothing)
                Else
                    ' A failure here is discarded, leaving dsmaster Nothing for the view below.
                    Try
                        dsmaster = GetDataSet4SP("AutoListCustomer", parameters, Conn, Nothing)
                    Catch ex
                        'frm_Autolist_Custumor this is for Item Code FieldCaption ampty error...No solution before
                    End Try

                End If
            ElseIf Master = AUTOLISTMASTER.SUPPLIER Then
                ' From here on, each master calls one procedure with only @Criteria and
                ' @SearchMode. The exceptions are BATCH, BILLINFO, PENDINGCCN and SCHEMEGROUP,
                ' which add ExtraParam values.
                dsmaster = GetDataSet4SP("AutoListSupplier", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.SUPPLIER4ACCOUNTS Then
                dsmaster = GetDataSet4SP("AutoListSupplier4Accounts", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.CUSTOMERDELIVERYADDRESS Then
                dsmaster = GetDataSet4SP("AutoListCustomerDeliveryAddress", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.MANUFACTURER Then
                dsmaster = GetDataSet4SP("AutoListManufacturer", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.COMPANY Then
                dsmaster = GetDataSet4SP("AutoListCompany", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.AREA Then
                dsmaster = GetDataSet4SP("AutoListArea", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.BANK Then
                dsmaster = GetDataSet4SP("AutoListBank", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.LOCATION Then
                dsmaster = GetDataSet4SP("AutoListLocation", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.SALESMAN Then
                dsmaster = GetDataSet4SP("AutoListSalesRep", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.TAX Then
                ' The tax list is fetched without regard to ttype. The type filter is applied
                ' afterwards, on the view.
                dsmaster = GetDataSet4SP("AutoListTax", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.USER Then
                dsmaster = GetDataSet4SP("AutoListUser", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.MASTERFORM Then
                dsmaster = GetDataSet4SP("AutoListMasterForm", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.CITY Then
                dsmaster = GetDataSet4SP("AutoListCity", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.CREDITDEBITMASTER Then
                dsmaster = GetDataSet4SP("AutoListCreditDebitMaster", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.TRANSACTIONMASTER Then
                dsmaster = GetDataSet4SP("AutoListTransactionMaster", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.CARDTYPE Then
                dsmaster = GetDataSet4SP("AutoListCardType", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.DIVISION Then
                dsmaster = GetDataSet4SP("AutoListDivision", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.ROLE Then
                dsmaster = GetDataSet4SP("AutoListRole", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.RATEMASTER Then
                dsmaster = GetDataSet4SP("AutoListRateMaster", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.UNITDESC Then
                dsmaster = GetDataSet4SP("AutoListUnitDescription", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.RACK Then
                dsmaster = GetDataSet4SP("AutoListRackMaster", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.REPORTINPUTPARAMETER Then

                dsmaster = GetDataSet4SP("AutoListReportInputParameter", parameters, Conn, Nothing)

            ElseIf Master = AUTOLISTMASTER.REPORTSETTING Then
                dsmaster = GetDataSet4SP("AutoListReportsSetting", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.PIVOTREPORTSETTING Then
                dsmaster = GetDataSet4SP("AutoListPivotReportSettings", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.CATEGORYMASTER Then
                dsmaster = GetDataSet4SP("AutoListCategory", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.SUBCATEGORY Then
                dsmaster = GetDataSet4SP("AutoListSubCategory", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.BRANDMASTER Then
                dsmaster = GetDataSet4SP("AutoListBrandMaster", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.STORE Then
                dsmaster = GetDataSet4SP("AutoListStore", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.TRANSPORT Then
                dsmaster = GetDataSet4SP("AutoListTransport", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.CBANK Then
                dsmaster = GetDataSet4SP("AutoListCBank", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.BATCH Then
                ' Only the first ExtraParam value is sent, as @PCode. This branch needs ExtraParam
                ' to be non-Nothing, since For Each over Nothing throws.
                For Each myParam In ExtraParam
                    ' @PCode follows @Criteria and @SearchMode in the parameter list.
                    parameters.Add(New MyParameter("@PCode", myParam.parameterValue))
                    Exit For
                Next
                dsmaster = GetDataSet4SP("AutoListBatch", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.EMAILBOOK Then
                dsmaster = GetDataSet4SP("AutoListEmailBook", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.ADJUSTMENTMASTER Then
                dsmaster = GetDataSet4SP("AutoListAdjustmentMaster", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.STATE Then
                dsmaster = GetDataSet4SP("AutoListState", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTGROUP Then
                dsmaster = GetDataSet4SP("AutoListProductGroup", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTSTRENGTH Then
                dsmaster = GetDataSet4SP("AutoListProductStrength", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.PACKING Then
                dsmaster = GetDataSet4SP("AutoListPacking", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.FAGROUPS Then
                dsmaster = GetDataSet4SP("AutoListFaGroup", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.FACOSTCATEGORY Then
                dsmaster = GetDataSet4SP("AutoListFACostCategory", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.FACOSTCENTRE Then
                dsmaster = GetDataSet4SP("AutoListFACostCentre", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.FACOSTCENTRE4PERIOD Then
                dsmaster = GetDataSet4SP("AutoListFACostCentre4Period", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.FACOSTCATEGORY4PERIOD Then
                dsmaster = GetDataSet4SP("AutoListFACostCategory4Period", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.FALEDGERS Then
                dsmaster = GetDataSet4SP("AutoListFaLedger", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.FAVOUCHER Then
                dsmaster = GetDataSet4SP("AutoListFaVoucherMaster", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.DIVISIONGROUP Then
                dsmaster = GetDataSet4SP("AutoListDivisionGroup", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.CURRENCY Then
                dsmaster = GetDataSet4SP("AutoListCurrency", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.DRUGMANUFACTURER Then
                dsmaster = GetDataSet4SP("AutoListMasterDrugManufacturer", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.DRUG Then
                dsmaster = GetDataSet4SP("AutoListMasterDrug", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTDRUGCOMBINATION Then
                dsmaster = GetDataSet4SP("AutoListProductDrugCombination", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.DRUGSTRENGTH Then
                dsmaster = GetDataSet4SP("AutoListMasterDrugStrength", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.CUSTOMER_ADVANCE_CHEQUELIST Then
                dsmaster = GetDataSet4SP("AutoListCustomerAdvanceChequeList", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.SUPPLIER_ADVANCE_CHEQUELIST Then
                dsmaster = GetDataSet4SP("AutoListSupplierAdvanceChequeList", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.DESIGNATION Then
                dsmaster = GetDataSet4SP("AutoListDesignation", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.EMPLOYEE Then
                dsmaster = GetDataSet4SP("AutoListEmployee", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.NAMEPREFIX Then
                dsmaster = GetDataSet4SP("AutoListPrefix", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.SMSEVENT Then
                dsmaster = GetDataSet4SP("AutoListSMSEvent", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.SMSEVENTINPUTPARAMETER Then
                dsmaster = GetDataSet4SP("AutoListSMSEventInputParameter", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.CHEQUEPRINTTEMPLATE Then
                dsmaster = GetDataSet4SP("AutoListChequePrintTemplate", parameters, Conn, Nothing)

            ElseIf Master = AUTOLISTMASTER.CHEQUEBOOKMASTER Then
                dsmaster = GetDataSet4SP("AutoListChequeBookMaster", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTDRUG Then

                dsmaster = GetDataSet4SP("AutoListProductDrug", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.BATCHATTRIBUTE Then
                dsmaster = GetDataSet4SP("AutoListBatchAttribute", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.BATCHATTRIBUTEVALUE Then
                dsmaster = GetDataSet4SP("AutoListBatchAttributeValue", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.DOCTOR Then
                dsmaster = GetDataSet4SP("AutoListDoctor", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.COUPON Then
                dsmaster = GetDataSet4SP("AutoListCoupon", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.CUSTOMERCATEGORY Then
                dsmaster = GetDataSet4SP("AutoListCustomerCategory", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.SUPPLIERCATEGORY Then
                dsmaster = GetDataSet4SP("AutoListSupplierCategory", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.MARQUEEHEADER Then
                dsmaster = GetDataSet4SP("AutoListMarqueeHeader", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.PHYSICALINVENTORY Then
                dsmaster = GetDataSet4SP("AutoListPhysicalInventory", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTATTRIBUTEVALUE Then
                dsmaster = GetDataSet4SP("AutoListProductAttributevalue", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.BATCHPRODUCTATTRIBUTE Then
                dsmaster = GetDataSet4SP("AutoListBatchProductAttribute", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.PHYSICALINVENTORYPRODUCTS Then
                dsmaster = GetDataSet4SP("AutoListPhysicalInventoryProducts", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.REGIONALMANAGER Then
                dsmaster = GetDataSet4SP("AutoListRegionalManager", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.AREAMANAGER Then
                dsmaster = GetDataSet4SP("AutoListAreaManager", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTRATEGROUP Then
                dsmaster = GetDataSet4SP("AutoListProductrateGroup", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.CCHQMASTER Then

                dsmaster = GetDataSet4SP("AutoListcchqMaster", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.CARDTYPE Then
                dsmaster = GetDataSet4SP("AutoListCardTypeMaster", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.SCHEDULETYPE Then
                dsmaster = GetDataSet4SP("AutoListScheduleType", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.SHORTCUT Then
                dsmaster = GetDataSet4SP("AutoListShortcut", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.FALEDGER4PERIOD Then
                dsmaster = GetDataSet4SP("AutoListFALegers4Period", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTORDERATTRIBUTEMASTER Then
                dsmaster = GetDataSet4SP("AutoListProductOrderAttributeMaster", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTORDERATTRIBUTEVALUE Then
                dsmaster = GetDataSet4SP("AutoListProductOrderAttributeValue", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTORDERATTRIBUTE Then
                dsmaster = GetDataSet4SP("AutoListProductOrderAttribute", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTORDERATTRIBUTEVALUE4CO Then
                dsmaster = GetDataSet4SP("AutoListProductOrderAttributeValue4CO", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.SUBCLASS Then
                dsmaster = GetDataSet4SP("AutoListSubClass", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.STRENGTH Then
                dsmaster = GetDataSet4SP("AutolistMasterStrength", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.FALEDGERS4VOUCHERS Then
                dsmaster = GetDataSet4SP("AutoListFALedgers4Vouchers", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.FALEDGERS4VOUCHERSALL Then
                dsmaster = GetDataSet4SP("AutoListFALedgers4VouchersAll", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.DELIVERYTYPE Then
                dsmaster = GetDataSet4SP("AutoListDeliveryType", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.TABLEMASTER Then
                ' The table master arrives here with SearchMode already forced to 2 in the
                ' parameter block.
                dsmaster = GetDataSet4SP("AutoListTableMaster", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.TABLEMASTER4AUTOLIST Then
                dsmaster = GetDataSet4SP("AutoListTableMaster4Autolist", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.BUNDLEPRODUCT Then
                dsmaster = GetDataSet4SP("AutoListBundleProduct", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.PendingKOTTable Then
                dsmaster = GetDataSet4SP("AutoListPendingKOTTable", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.HallMaster Then
                dsmaster = GetDataSet4SP("AutoListHallMaster", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.MASTERGIFTVOUCHERTYPE Then
                dsmaster = GetDataSet4SP("AutoListGiftVoucherType", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.GIFTVOUCHERDENOMINATION Then
                dsmaster = GetDataSet4SP("AutoListGiftVoucherDenomination", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.REASONMASTER Then
                dsmaster = GetDataSet4SP("AutoListMasterReason", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.ProductBriefAutolist Then
                dsmaster = GetDataSet4SP("AutoListProductBrief", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.BillBusterAutolist Then
                dsmaster = GetDataSet4SP("AutoListMasterBillBuster", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.ProductionCentre Then
                dsmaster = GetDataSet4SP("AutoListMasterProductionCentre", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.BILLBUSTERSCHEMES Then
                dsmaster = GetDataSet4SP("AutoListBillBusterSchemes", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.PLANMASTER Then
                dsmaster = GetDataSet4SP("AutoListMasterPlan", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.RECIPEMASTER Then
                dsmaster = GetDataSet4SP("AutoListMasterRecipe", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTIONPRODUCT Then
                dsmaster = GetDataSet4SP("AutoListProductionProduct", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.REPACKMASTER Then
                dsmaster = GetDataSet4SP("AutoListRepackMaster", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRICELEVELMASTER Then
                dsmaster = GetDataSet4SP("AutoListMasterPriceLevel", parameters, Conn, Nothing)

            ElseIf Master = AUTOLISTMASTER.BARCODEPRINTSETTING Then
                dsmaster = GetDataSet4SP("AutoListBarcodePrintSetting", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.SERVICEPACKAGE Then
                dsmaster = GetDataSet4SP("AutoListMasterServicePackage", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.SHIFTMASTER Then
                dsmaster = GetDataSet4SP("AutoListMasterShift", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.VEHICLEMASTER Then
                dsmaster = GetDataSet4SP("AutoListVehicleMaster", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.VEHICLETYPE Then
                dsmaster = GetDataSet4SP("AutoListVehicleType", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.COLOR Then
                dsmaster = GetDataSet4SP("AutoListColour", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.GENDER Then
                dsmaster = GetDataSet4SP("AutoListGender", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.SIZE Then
                dsmaster = GetDataSet4SP("AutoListSizeMaster", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.GIFTCARD Then
                dsmaster = GetDataSet4SP("AutoListGiftCard", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.GIFTCARDTYPE Then
                dsmaster = GetDataSet4SP("AutoListGiftCardTYPE", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.FACBLEDGERS4VOUCHERS Then
                dsmaster = GetDataSet4SP("AutoListFACBLedgers4Vouchers", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.TOONLABEL Then
                dsmaster = GetDataSet4SP("AutoListMasterToonLabel", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.SEASON Then
                dsmaster = GetDataSet4SP("AutoListMasterSeason", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.AGEGROUP Then
                dsmaster = GetDataSet4SP("AutoListMasterAgeGroup", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.GARMENTTYPE Then
                dsmaster = GetDataSet4SP("AutoListMasterGarmentType", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.MENU Then
                dsmaster = GetDataSet4SP("AutoListMenuMaster", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.PETTYCASH Then
                dsmaster = GetDataSet4SP("AutoListPettyCashMaster", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.KITCHENMASTER Then
                dsmaster = GetDataSet4SP("AutoListKitchenMaster", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.MODIFIERACTIONTYPEMASTER Then
                dsmaster = GetDataSet4SP("AutoListModifierActionTypeMaster", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.DISCOUNTMASTER Then
                dsmaster = GetDataSet4SP("AutolistDiscountMaster", parameters, Conn, Nothing)

            ElseIf Master = AUTOLISTMASTER.EXCISEDUTY Then
                dsmaster = GetDataSet4SP("AutoListExciseDuty", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.INDENTPRODUCTGROUP Then
                dsmaster = GetDataSet4SP("AutolistIndentProductGroup", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRICEREVISION Then
                dsmaster = GetDataSet4SP("Autolistpricerevision", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.INSURANCECOMPANY Then
                dsmaster = GetDataSet4SP("AutolistInsuranceCompany", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.BEATMASTER Then
                dsmaster = GetDataSet4SP("AutoListBeatMaster", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRINTDOCUMENTS Then
                dsmaster = GetDataSet4SP("AutoListPrintDocuments", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.COUNTRY Then
                dsmaster = GetDataSet4SP("AutoListCountry", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.TENDER Then
                dsmaster = GetDataSet4SP("AutoListTender", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRINTGROUPSETTINGS Then
                dsmaster = GetDataSet4SP("AutoListPrintGroupSettings", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.MANUALRECEIPTBOOK Then
                dsmaster = GetDataSet4SP("AutoListManualReceiptBook", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.SCHEMECATEGORY Then
                dsmaster = GetDataSet4SP("AutoListSchemeCategory", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.CLPCARDTYPE Then

                dsmaster = GetDataSet4SP("AutoListClpCardTypes", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.TPA Then
                dsmaster = GetDataSet4SP("AutoListInsuranceTPA", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.TREATMENT Then
                dsmaster = GetDataSet4SP("AutoListInsuranceTreatment", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.CoverageGroup Then
                dsmaster = GetDataSet4SP("AutoListInsuranceCoverageGroup", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.NETWORK Then
                dsmaster = GetDataSet4SP("AutoListInsuranceNetwork", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.PLAN Then
                dsmaster = GetDataSet4SP("AutoListInsurancePlan", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.DIAGNOSIS Then
                dsmaster = GetDataSet4SP("AutoListInsuranceDiagnosis", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.MARGINMATRIX Then
                dsmaster = GetDataSet4SP("AutoListMarginMatrix", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.TIERMASTER Then
                dsmaster = GetDataSet4SP("AutoListTierMaster", parameters, Conn, Nothing)

            ElseIf Master = AUTOLISTMASTER.BILLINFO Then
                ' Every ExtraParam entry is passed to the procedure under its own name.
                If Not ExtraParam Is Nothing Then
                    For Each myParam In ExtraParam
                        ' Names and values are copied as given, so the caller must use the
                        ' procedure's own parameter names.
                        parameters.Add(New MyParameter(myParam.ParameterName, myParam.parameterValue))
                    Next
                End If
                dsmaster = GetDataSet4SP("FixedAutolistBillinfo", parameters, Conn, Nothing)
            ElseIf Master = AUTOLISTMASTER.PENDINGCCN Then
                If Not ExtraParam Is Nothing Then
                    For Each myParam In ExtraParam
                        parameters.Add(New MyParameter(myParam.ParameterName, myParam.parameterValue))
                    Next
                End If
                dsmaster = GetDataSet4SP("FixedAutolistPendingCCNinfo", parameters, Conn, Nothing)

            ElseIf Master = AUTOLISTMASTER.SCHEMEGROUP Then
                If Not ExtraParam Is Nothing Then
                    For Each myParam In ExtraParam
                        parameters.Add(New MyParameter(myParam.ParameterName, myParam.parameterValue))

                    Next
                End If
                dsmaster = GetDataSet4SP("AutolistSchemeGroup", parameters, Conn, Nothing)
            End If

            ' The list comes from the first table of the procedure's result. If no branch matched
            ' or the fetch failed, dsmaster is Nothing and this line throws into the outer
            ' handler, which clears the cell.
            Dim dtview As New DataView(dsmaster.Tables(0))

            ' ttype is compared by its numeric value against the "Tax For" column; TaxType.All
            ' leaves every row.
            If Master = AUTOLISTMASTER.TAX Then
                ' Example: a ttype whose numeric value is 2 gives the filter [Tax For]=2.
                If Not ttype = TaxType.All Then
                    dtview.RowFilter = "[Tax For]=" & ttype
                End If
            End If


            ' RowFilter is replaced on each pass, so only the last entry of myParams2 takes
            ' effect; the product branch puts exactly one there. Example: Database X gives
            ' OrgDB='X'.
            If Not MultiOrgProduct Then
                ' When this branch runs with myParams2 still Nothing, no OrgDB condition is set
                ' and msg2 stays Nothing.
                If UBound(CommonDb) > 1 And Master = AUTOLISTMASTER.PRODUCT Then 'other than All master
                    If Not myParams2 Is Nothing Then
                        For Each myParam In myParams2
                            msg2 = "OrgDB=" & myParam.parameterValue & ""
                            dtview.RowFilter = msg2
                        Next

                    End If
                Else
                    If Not myParams2 Is Nothing Then
                        For Each myParam In myParams2
                            ALS = GetAutoliststruct("Formid = " & Master & " and  FieldId=" & myParam.ParameterName)
                            str = {"[", ALS.FieldCaption, "]=", myParam.parameterValue, ""}
                            msg2 = String.Concat(str)
                            dtview.RowFilter = msg2
                        Next
                    End If
                End If
            End If

            ' From the BillStatusTracking form only rows with IsInternalSalesrep 1 are listed;
            ' from any other form only rows with 0.
            If Master = AUTOLISTMASTER.SALESMAN Then
                If UCase(Activefrm.Name) = "BILLSTATUSTRACKING" Then
                    ' The test upper-cases the form name, so any casing of BillStatusTracking
                    ' selects the internal salesmen.
                    joiner = "[IsInternalSalesrep]=1"
                Else
                    joiner = "[IsInternalSalesrep]=0"
                End If
            End If

            ' ExtraParamWithSign values carry their own operator: a value of "> 0" for a field
            ' captioned Stock yields "[Stock] > 0". Entries are joined with "and".
            Filter = ""
            If Not ExtraParamWithSign Is Nothing Then
                For Each myParam In ExtraParamWithSign
                    ' The entry's name is used as a FieldId in the lookup, so ParameterName must
                    ' be that numeric field id. The FieldCaption found becomes the bracketed
                    ' column name.
                    ALS = GetAutoliststruct("Formid = " & Master & " and  FieldId=" & myParam.ParameterName)

                    ' A second entry is appended with "and". Example: Stock with > 0 and Rate with
                    ' <= 100 give [Stock] > 0 and [Rate] <= 100.
                    If Filter = "" Then
                        str = {"[", ALS.FieldCaption, "] ", myParam.parameterValue, ""}
                        Filter = String.Concat(str)
                    Else
                        str = {Filter, " and [", ALS.FieldCaption, "] ", myParam.parameterValue, ""}
                        Filter = String.Concat(str)
                    End If
                Next
            End If

            ' When ExtraParam is given, the view is rebuilt from the raw table, so the tax filter
            ' set above no longer applies; only the Filter string built here reaches RowFilter.
            ' Conditions from ExtraParamWithSign stay at the front of Filter, a non-empty msg2
            ' (the OrgDB condition) is joined to them, and ExtraParam conditions are appended
            ' with "and".
            If Not ExtraParam Is Nothing Then
                dtview = New DataView(dsmaster.Tables(0))
                ' Example: Filter [Stock] > 0 with msg2 OrgDB='X' gives [Stock] > 0 and OrgDB='X'.
                ' With an empty Filter the result is just OrgDB='X'.
                If Not MultiOrgProduct And msg2 <> "" Then
                    If Filter = "" Then
                        Filter = msg2
                    Else
                        Filter = Filter & " and " & msg2
                    End If
                End If
                ' ExtraParam is already known to be set here, so this test only excludes BATCH,
                ' whose first ExtraParam value went to the procedure as @PCode. For BATCH, Filter
                ' keeps only the ExtraParamWithSign and OrgDB conditions.
                If Not ExtraParam Is Nothing And (Master <> AUTOLISTMASTER.BATCH) Then
                    For Each myParam In ExtraParam
                        ' The named "@" product parameters were already sent to the procedure, so
                        ' they add no view condition.
                        If Master = AUTOLISTMASTER.PRODUCT And (myParam.ParameterName = "@ValidLocation" Or UCase(myParam.ParameterName) = "@VALIDCUSTOMER" Or UCase(myParam.ParameterName) = "@REPACKCODE" Or UCase(myParam.ParameterName) = "@INVALIDDIVISIONS") Then
                        Else
                            ' These three masters already passed every ExtraParam entry to their
                            ' procedure, so Filter is reset and no view condition is built for
                            ' them.
                            If Master = AUTOLISTMASTER.BILLINFO Then
                                ' Filter is cleared on each entry, which also drops any
                                ' ExtraParamWithSign conditions built above. When ExtraParam has
                                ' at least one entry, these three masters end with an empty
                                ' RowFilter.
                                Filter = ""
                            ElseIf Master = AUTOLISTMASTER.PENDINGCCN Then
                                Filter = ""
                            ElseIf Master = AUTOLISTMASTER.SCHEMEGROUP Then
                                Filter = ""
                            Else

                                ' Each remaining entry is a FieldId whose caption names the view
                                ' column, and its value is inserted as written, so string values
                                ' must carry their own quotes. Example: a field captioned Code
                                ' with value 'A1' gives [Code]='A1'.
                                ALS = GetAutoliststruct("Formid = " & Master & " and  FieldId=" & myParam.ParameterName)

                                If Filter = "" Then
                                    str = {"[", ALS.FieldCaption, "]=", myParam.parameterValue, ""}
                                    Filter = String.Concat(str)
                                Else
                                    str = {Filter, " and [", ALS.FieldCaption, "]=", myParam.parameterValue, ""}
                                    Filter = String.Concat(str)
                                End If
                            End If
                        End If
                    Next

                End If
                ' An empty Filter clears RowFilter, and then every fetched row is listed.
                dtview.RowFilter = Filter
            Else
                ' With only ExtraParamWithSign the view is likewise rebuilt, so the tax and OrgDB
                ' filters give way to Filter.
                If Not ExtraParamWithSign Is Nothing Then
                    dtview = New DataView(dsmaster.Tables(0))
                    dtview.RowFilter = Filter
                End If
            End If
            ' For salesmen this overwrites any filter set above, adding Filter when it is not
            ' empty, e.g. "[IsInternalSalesrep]=0 and [Area] ='X'".
            If AUTOLISTMASTER.SALESMAN = Master Then
                dtview.RowFilter = joiner & IIf(Filter <> "", " and " & Filter, "")

            End If


            ' dtview.Table is the first table of the fetched result, so its row changes are
            ' committed before the list is bound.
            dtview.Table.AcceptChanges()

            ' Count reflects the RowFilter. Rows that were fetched but filtered out count as no
            ' match and lead to the Else branch.
            If dtview.Count > 0 Then ' Populate only if the matching record found
                ' The list grid is made visible before binding. The form itself is shown only
                ' after sizing and placement.
                FSpreadList.FpAutoList.Visible = True

                ' Auto sizing is off before binding, so the data source does not set the widths
                ' that the code below assigns.
                FSpreadList.FpAutoList.ActiveSheet.DataAutoSizeColumns = False
                ' Binding to the view means the list shows only the filtered rows.
                FSpreadList.FpAutoList.DataSource = dtview

                ' Batch lists show ExpiryDate with a date-only user format. The bound table must
                ' have a column headed "ExpiryDate" for GetHeaderIndex to find.
                If Master = AUTOLISTMASTER.BATCH Then
                    ' A new cell type is built on each call, so the date format follows the
                    ' current BatchExpiryDateFormat.
                    z = New FarPoint.Win.Spread.CellType.DateTimeCellType()
                    z.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.UserDefined
                    z.TimeDefault = #3/26/2008 11:38:10 AM#
                    ' Any value other than exactly MM/yy falls back to dd/MM/yy.
                    If BatchExpiryDateFormat = "MM/yy" Then
                        z.UserDefinedFormat = "MM/yy"
                    Else
                        z.UserDefinedFormat = "dd/MM/yy"
                    End If
                    HeaderInfo = New Hashtable
                    ' HeaderInfo is rebuilt from the bound list on each call, so it reflects the
                    ' columns of this result.
                    LoadHeaderDetailsinHashTable(HeaderInfo, FSpreadList.FpAutoList) 'one for only expiry date
                    FSpreadList.FpAutoList.ActiveSheet.Columns(GetHeaderIndex("ExpiryDate", HeaderInfo)).CellType = z
                ElseIf Master = AUTOLISTMASTER.PRODUCT Then
                    ' The Stock column is found through the caption configured for field name
                    ' Stock, then right-aligned.
                    HeaderInfo = New Hashtable
                    LoadHeaderDetailsinHashTable(HeaderInfo, FSpreadList.FpAutoList)
                    ALS = GetAutoliststruct("Formid = " & Master & " and FieldName = 'Stock'")
                    FSpreadList.FpAutoList.ActiveSheet.Columns(GetHeaderIndex(ALS.FieldCaption, HeaderInfo)).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right

                End If

                ' FMDIForm is the active form's MDI parent, which is Nothing for a form that is
                ' not an MDI child. Both FMDIForm and AcSpCtrl are shared fields.
                FMDIForm = Activefrm.MdiParent
                AcSpCtrl = Activectrl

                '' Calculate the Width of Spread control
                FSpreadList.FpAutoList.Width = 0

                '' Calculate the height of Spread control
                FSpreadList.FpAutoList.Height = 212

                ' Fixed product lists use hard-coded widths: one row per list column, in column
                ' order, where a width of 0 hides the column. Field ids end up in the column Tag.
                If Master = AUTOLISTMASTER.PRODUCT And FixedProductAutoList Then

                    ' On the multi-column path only five width rows are added. List columns from
                    ' the sixth on keep their existing widths and add nothing to the form width.
                    If MultiColumSearchInProductAutolist Then
                        dt = New DataTable
                        ' The columns are created as "width" and "Fieldid". The "Width" lookups
                        ' below still resolve because DataTable column names match
                        ' case-insensitively.
                        myc = New DataColumn("width", Type.GetType("System.Int32"))
                        dt.Columns.Add(myc)
                        myc = New DataColumn("Fieldid", Type.GetType("System.Int32"))
                        dt.Columns.Add(myc)


                        ' Example: on this path columns 0 to 4 get 50, 290, 100, 70 and 65, a
                        ' total of 575 before the border allowance.
                        dtrow = dt.NewRow()
                        dtrow.Item("Width") = 50
                        dtrow.Item("Fieldid") = 1
                        dt.Rows.Add(dtrow)

                        dtrow = dt.NewRow()
                        dtrow.Item("Width") = 290
                        dtrow.Item("Fieldid") = 2
                        dt.Rows.Add(dtrow)

                        dtrow = dt.NewRow()
                        dtrow.Item("Width") = 100
                        dtrow.Item("Fieldid") = 3
                        dt.Rows.Add(dtrow)

                        dtrow = dt.NewRow()
                        dtrow.Item("Width") = 70
                        dtrow.Item("Fieldid") = 4
                        dt.Rows.Add(dtrow)

                        dtrow = dt.NewRow()
                        dtrow.Item("Width") = 65
                        dtrow.Item("Fieldid") = 5
                        dt.Rows.Add(dtrow)

                        dtrow = dt.NewRow()


                    ElseIf IsLaptop Then

                        ' Stock_Product 0 gives 15 column rows, the last at 130. Otherwise there
                        ' are 16 rows, with field 15 hidden and field 16 at 90.
                        If Stock_Product = 0 Then
                            ' Example: with PackageId 2 the visible widths are 77, 260, 83, 83,
                            ' 65, 50 and 130, a total of 748. Other packages get 77, 260, 83, 83,
                            ' 0, 65 and 130, a total of 698.
                            dt = New DataTable
                            myc2 = New DataColumn("width", Type.GetType("System.Int32"))
                            dt.Columns.Add(myc2)

                            myc2 = New DataColumn("Fieldid", Type.GetType("System.Int32"))
                            dt.Columns.Add(myc2)

                            dtrow2 = dt.NewRow()
                            dtrow2.Item("Width") = 77
                            dtrow2.Item("Fieldid") = 1
                            dt.Rows.Add(dtrow2)

                            dtrow2 = dt.NewRow()
                            dtrow2.Item("Width") = 260
                            dtrow2.Item("Fieldid") = 2
                            dt.Rows.Add(dtrow2)

                            dtrow2 = dt.NewRow()
                            dtrow2.Item("Width") = 83
                            dtrow2.Item("Fieldid") = 3
                            dt.Rows.Add(dtrow2)

                            dtrow2 = dt.NewRow()
                            dtrow2.Item("Width") = 83
                            dtrow2.Item("Fieldid") = 4
                            dt.Rows.Add(dtrow2)

                            dtrow2 = dt.NewRow()
                            ' Field 5 is shown only for package 2. For other packages it is hidden
                            ' and field 6 is 65 wide.
                            If PackageId = 2 Then
                                dtrow2.Item("Width") = 65
                                dtrow2.Item("Fieldid") = 5
                            Else
                                dtrow2.Item("Width") = 0
                                dtrow2.Item("Fieldid") = 5
                            End If
                            dt.Rows.Add(dtrow2)

                            dtrow2 = dt.NewRow()
                            If PackageId = 2 Then
                                dtrow2.Item("Width") = 50
                                dtrow2.Item("Fieldid") = 6
                            Else
                                dtrow2.Item("Width") = 65
                                dtrow2.Item("Fieldid") = 6
                            End If
                            dt.Rows.Add(dtrow2)

                            dtrow2 = dt.NewRow()
                            dtrow2.Item("Width") = 0
                            dtrow2.Item("Fieldid") = 7
                            dt.Rows.Add(dtrow2)

                            dtrow2 = dt.NewRow()
                            dtrow2.Item("Width") = 0
                            dtrow2.Item("Fieldid") = 8
                            dt.Rows.Add(dtrow2)

                            dtrow2 = dt.NewRow()
                            dtrow2.Item("Width") = 0
                            dtrow2.Item("Fieldid") = 9
                            dt.Rows.Add(dtrow2)

                            dtrow2 = dt.NewRow()
                            dtrow2.Item("Width") = 0
                            dtrow2.Item("Fieldid") = 10
                            dt.Rows.Add(dtrow2)

                            dtrow2 = dt.NewRow()
                            dtrow2.Item("Width") = 0
                            dtrow2.Item("Fieldid") = 11
                            dt.Rows.Add(dtrow2)

                            dtrow2 = dt.NewRow()
                            dtrow2.Item("Width") = 0
                            dtrow2.Item("Fieldid") = 12
                            dt.Rows.Add(dtrow2)

                            dtrow2 = dt.NewRow()
                            dtrow2.Item("Width") = 0
                            dtrow2.Item("Fieldid") = 13
                            dt.Rows.Add(dtrow2)

                            dtrow2 = dt.NewRow()
                            dtrow2.Item("Width") = 0
                            dtrow2.Item("Fieldid") = 14
                            dt.Rows.Add(dtrow2)

                            dtrow2 = dt.NewRow()
                            dtrow2.Item("Width") = 130
                            dtrow2.Item("Fieldid") = 15
                            dt.Rows.Add(dtrow2)
                        Else
                            ' Both package cases give 65 for fields 5 and 6, so the total is 77 +
                            ' 260 + 83 + 83 + 65 + 65 + 90 = 723.
                            dt = New DataTable
                            myc2 = New DataColumn("width", Type.GetType("System.Int32"))
                            dt.Columns.Add(myc2)

                            myc2 = New DataColumn("Fieldid", Type.GetType("System.Int32"))
                            dt.Columns.Add(myc2)

                            dtrow2 = dt.NewRow()
                            dtrow2.Item("Width") = 77
                            dtrow2.Item("Fieldid") = 1
                            dt.Rows.Add(dtrow2)

                            dtrow2 = dt.NewRow()
                            dtrow2.Item("Width") = 260
                            dtrow2.Item("Fieldid") = 2
                            dt.Rows.Add(dtrow2)

                            dtrow2 = dt.NewRow()
                            dtrow2.Item("Width") = 83
                            dtrow2.Item("Fieldid") = 3
                            dt.Rows.Add(dtrow2)

                            dtrow2 = dt.NewRow()
                            dtrow2.Item("Width") = 83
                            dtrow2.Item("Fieldid") = 4
                            dt.Rows.Add(dtrow2)

                            dtrow2 = dt.NewRow()
                            If PackageId = 2 Then
                                dtrow2.Item("Width") = 65
                                dtrow2.Item("Fieldid") = 5
                            Else
                                dtrow2.Item("Width") = 65
                                dtrow2.Item("Fieldid") = 5
                            End If
                            dt.Rows.Add(dtrow2)

                            dtrow2 = dt.NewRow()
                            If PackageId = 2 Then
                                dtrow2.Item("Width") = 65
                                dtrow2.Item("Fieldid") = 6
                            Else
                                dtrow2.Item("Width") = 65
                                dtrow2.Item("Fieldid") = 6
                            End If
                            dt.Rows.Add(dtrow2)

                            dtrow2 = dt.NewRow()
                            dtrow2.Item("Width") = 0
                            dtrow2.Item("Fieldid") = 7
                            dt.Rows.Add(dtrow2)

                            dtrow2 = dt.NewRow()
                            dtrow2.Item("Width") = 0
                            dtrow2.Item("Fieldid") = 8
                            dt.Rows.Add(dtrow2)

                            dtrow2 = dt.NewRow()
                            dtrow2.Item("Width") = 0
                            dtrow2.Item("Fieldid") = 9
                            dt.Rows.Add(dtrow2)

                            dtrow2 = dt.NewRow()
                            dtrow2.Item("Width") = 0
                            dtrow2.Item("Fieldid") = 10
                            dt.Rows.Add(dtrow2)

                            dtrow2 = dt.NewRow()
                            dtrow2.Item("Width") = 0
                            dtrow2.Item("Fieldid") = 11
                            dt.Rows.Add(dtrow2)

                            dtrow2 = dt.NewRow()
                            dtrow2.Item("Width") = 0
                            dtrow2.Item("Fieldid") = 12
                            dt.Rows.Add(dtrow2)

                            dtrow2 = dt.NewRow()
                            dtrow2.Item("Width") = 0
                            dtrow2.Item("Fieldid") = 13
                            dt.Rows.Add(dtrow2)

                            dtrow2 = dt.NewRow()
                            dtrow2.Item("Width") = 0
                            dtrow2.Item("Fieldid") = 14
                            dt.Rows.Add(dtrow2)

                            dtrow2 = dt.NewRow()
                            dtrow2.Item("Width") = 0
                            dtrow2.Item("Fieldid") = 15
                            dt.Rows.Add(dtrow2)

                            dtrow2 = dt.NewRow()
                            dtrow2.Item("Width") = 90
                            dtrow2.Item("Fieldid") = 16
                            dt.Rows.Add(dtrow2)
                        End If
                    Else
                        ' This table has six rows. With PackageId 2 the total is 50 + 290 + 60 +
                        ' 70 + 65 + 65 = 600; otherwise it is 50 + 290 + 60 + 70 + 50 + 50 = 570.
                        dt = New DataTable
                        myc2 = New DataColumn("width", Type.GetType("System.Int32"))
                        dt.Columns.Add(myc2)

                        myc2 = New DataColumn("Fieldid", Type.GetType("System.Int32"))
                        dt.Columns.Add(myc2)

                        dtrow2 = dt.NewRow()
                        dtrow2.Item("Width") = 50
                        dtrow2.Item("Fieldid") = 1
                        dt.Rows.Add(dtrow2)

                        dtrow2 = dt.NewRow()
                        dtrow2.Item("Width") = 290
                        dtrow2.Item("Fieldid") = 2
                        dt.Rows.Add(dtrow2)

                        dtrow2 = dt.NewRow()
                        dtrow2.Item("Width") = 60
                        dtrow2.Item("Fieldid") = 3
                        dt.Rows.Add(dtrow2)

                        dtrow2 = dt.NewRow()
                        dtrow2.Item("Width") = 70
                        dtrow2.Item("Fieldid") = 4
                        dt.Rows.Add(dtrow2)

                        dtrow2 = dt.NewRow()
                        If PackageId = 2 Then
                            dtrow2.Item("Width") = 65
                            dtrow2.Item("Fieldid") = 5
                        Else
                            dtrow2.Item("Width") = 50
                            dtrow2.Item("Fieldid") = 5
                        End If
                        dt.Rows.Add(dtrow2)

                        dtrow2 = dt.NewRow()
                        If PackageId = 2 Then
                            dtrow2.Item("Width") = 65
                            dtrow2.Item("Fieldid") = 6
                        Else
                            dtrow2.Item("Width") = 50
                            dtrow2.Item("Fieldid") = 6
                        End If
                        dt.Rows.Add(dtrow2)

                    End If
                ElseIf Master = AUTOLISTMASTER.CUSTOMER And FixedCustomerAutoList And (PackageId <> 1 And PackageId <> 6) Then
                    ' Row order puts Fieldid 3 after Fieldid 8, so list column 2 gets Tag 4 and
                    ' width 50, while column 7 gets Tag 3 and width 0. The visible total is 55 +
                    ' 180 + 50 + 80 + 400 + 60 = 825.
                    dt = New DataTable
                    myc3 = New DataColumn("width", Type.GetType("System.Int32"))
                    dt.Columns.Add(myc3)
                    myc3 = New DataColumn("Fieldid", Type.GetType("System.Int32"))
                    dt.Columns.Add(myc3)

                    dtrow3 = dt.NewRow()
                    dtrow3.Item("Width") = 55
                    dtrow3.Item("Fieldid") = 1
                    dt.Rows.Add(dtrow3)

                    dtrow3 = dt.NewRow()
                    dtrow3.Item("Width") = 180
                    dtrow3.Item("Fieldid") = 2
                    dt.Rows.Add(dtrow3)

                    dtrow3 = dt.NewRow()
                    dtrow3.Item("Width") = 50
                    dtrow3.Item("Fieldid") = 4
                    dt.Rows.Add(dtrow3)

                    dtrow3 = dt.NewRow()
                    dtrow3.Item("Width") = 80
                    dtrow3.Item("Fieldid") = 5
                    dt.Rows.Add(dtrow3)

                    dtrow3 = dt.NewRow()
                    dtrow3.Item("Width") = 400
                    dtrow3.Item("Fieldid") = 6
                    dt.Rows.Add(dtrow3)

                    dtrow3 = dt.NewRow()
                    dtrow3.Item("Width") = 0
                    dtrow3.Item("Fieldid") = 7
                    dt.Rows.Add(dtrow3)

                    dtrow3 = dt.NewRow()
                    dtrow3.Item("Width") = 0
                    dtrow3.Item("Fieldid") = 8
                    dt.Rows.Add(dtrow3)

                    dtrow3 = dt.NewRow()
                    dtrow3.Item("Width") = 0
                    dtrow3.Item("Fieldid") = 3
                    dt.Rows.Add(dtrow3)

                    dtrow3 = dt.NewRow()
                    dtrow3.Item("Width") = 0
                    dtrow3.Item("Fieldid") = 9
                    dt.Rows.Add(dtrow3)

                    dtrow3 = dt.NewRow()
                    dtrow3.Item("Width") = 0
                    dtrow3.Item("Fieldid") = 10
                    dt.Rows.Add(dtrow3)

                    dtrow3 = dt.NewRow()
                    dtrow3.Item("Width") = 0
                    dtrow3.Item("Fieldid") = 11
                    dt.Rows.Add(dtrow3)

                    dtrow3 = dt.NewRow()
                    dtrow3.Item("Width") = 0
                    dtrow3.Item("Fieldid") = 12
                    dt.Rows.Add(dtrow3)

                    dtrow3 = dt.NewRow()
                    dtrow3.Item("Width") = 60
                    dtrow3.Item("Fieldid") = 13
                    dt.Rows.Add(dtrow3)

                ElseIf Master = AUTOLISTMASTER.BILLINFO Then
                    ' Four rows give 60 + 110 + 70 + 50 = 290 before the border allowance.
                    dt = New DataTable
                    myc4 = New DataColumn("width", Type.GetType("System.Int32"))
                    dt.Columns.Add(myc4)
                    myc4 = New DataColumn("Fieldid", Type.GetType("System.Int32"))
                    dt.Columns.Add(myc4)

                    dtrow4 = dt.NewRow()
                    dtrow4.Item("Width") = 60
                    dtrow4.Item("Fieldid") = 1
                    dt.Rows.Add(dtrow4)

                    dtrow4 = dt.NewRow()
                    dtrow4.Item("Width") = 110
                    dtrow4.Item("Fieldid") = 2
                    dt.Rows.Add(dtrow4)

                    dtrow4 = dt.NewRow()
                    dtrow4.Item("Width") = 70
                    dtrow4.Item("Fieldid") = 3
                    dt.Rows.Add(dtrow4)

                    dtrow4 = dt.NewRow()
                    dtrow4.Item("Width") = 50
                    dtrow4.Item("Fieldid") = 4
                    dt.Rows.Add(dtrow4)
                ElseIf Master = AUTOLISTMASTER.PENDINGCCN Then
                    ' Same widths as the bill info list, a total of 290.
                    dt = New DataTable
                    myc5 = New DataColumn("width", Type.GetType("System.Int32"))
                    dt.Columns.Add(myc5)
                    myc5 = New DataColumn("Fieldid", Type.GetType("System.Int32"))
                    dt.Columns.Add(myc5)

                    dtrow5 = dt.NewRow()
                    dtrow5.Item("Width") = 60
                    dtrow5.Item("Fieldid") = 1
                    dt.Rows.Add(dtrow5)

                    dtrow5 = dt.NewRow()
                    dtrow5.Item("Width") = 110
                    dtrow5.Item("Fieldid") = 2
                    dt.Rows.Add(dtrow5)

                    dtrow5 = dt.NewRow()
                    dtrow5.Item("Width") = 70
                    dtrow5.Item("Fieldid") = 3
                    dt.Rows.Add(dtrow5)

                    dtrow5 = dt.NewRow()
                    dtrow5.Item("Width") = 50
                    dtrow5.Item("Fieldid") = 4
                    dt.Rows.Add(dtrow5)

                ElseIf Master = AUTOLISTMASTER.SCHEMEGROUP Then
                    ' Two rows give 80 + 180 = 260. Any further list columns keep their existing
                    ' widths.
                    dt = New DataTable
                    myc6 = New DataColumn("width", Type.GetType("System.Int32"))
                    dt.Columns.Add(myc6)
                    myc6 = New DataColumn("Fieldid", Type.GetType("System.Int32"))
                    dt.Columns.Add(myc6)
                    dtrow6 = dt.NewRow()
                    dtrow6.Item("Width") = 80
                    dtrow6.Item("Fieldid") = 1
                    dt.Rows.Add(dtrow6)

                    dtrow6 = dt.NewRow()
                    dtrow6.Item("Width") = 180
                    dtrow6.Item("Fieldid") = 2
                    dt.Rows.Add(dtrow6)
                Else
                    ' Any other master takes its widths from AutolistWidth for the form id. That
                    ' result must hold the width in its first column and the field id in its
                    ' second.
                    parameters = New MyParameterCollection
                    ' The list parameters are no longer needed, so the collection is replaced.
                    ' @FormID takes Master's enum value.
                    parameters.Add(New MyParameter("@FormID", Master))
                    ' This runs on Conn, which may still be switched to DB, so the widths come
                    ' from that database.
                    dsWidth = GetDataSet4SP("AutolistWidth", parameters, Conn, Nothing)
                    ' Table 0 of the width result becomes dt. If it has no rows, no column is
                    ' styled and the list width stays at 0 plus the border and row-number
                    ' allowances.
                    dt = dsWidth.Tables(0)

                End If

                ReSetFocusIndicator(FSpreadList.FpAutoList)
                ' Row i of the width table drives column i of the list: its first field becomes
                ' the width and its second the column Tag, so row order, not Fieldid, decides
                ' placement. Rows beyond the list's column count are skipped. Columns without a
                ' row keep their current width and are not added to the total width.
                For i = 0 To dt.Rows.Count - 1

                    If i <= FSpreadList.FpAutoList.ActiveSheet.Columns.Count - 1 Then
                        FSpreadList.FpAutoList.ActiveSheet.Columns(i).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
                        ' Each sized column gets bold 8-point Microsoft Sans Serif. Columns
                        ' without a width row keep their existing font.
                        FSpreadList.FpAutoList.ActiveSheet.Columns(i).Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
                        FSpreadList.FpAutoList.ActiveSheet.Columns(i).Width = dt.Rows(i)(0)
                        FSpreadList.FpAutoList.ActiveSheet.Columns(i).Tag = dt.Rows(i)(1)
                        ' A zero-width column adds nothing, so hidden fields do not widen the
                        ' form.
                        FSpreadList.FpAutoList.Width += dt.Rows(i)(0)
                        ' Only when the row or column tag is 0 (default field order), j counts the
                        ' visible, non-zero-width columns. Once j reaches SearchColumn,
                        ' SearchColumn becomes j - 1. Example: SearchColumn 2 with widths 50, 0,
                        ' 290 gives j = 1, 1, 2, so SearchColumn ends as 1. j starts at 0 on every
                        ' call because it is local.
                        If RowTag Then
                            If Val(Activectrl.ActiveSheet.Rows(Activectrl.ActiveSheet.ActiveRowIndex).Tag) = 0 Then
                                If Not FSpreadList.FpAutoList.ActiveSheet.Columns(i).Width = 0 Then
                                    j += 1
                                End If
                                ' j never decreases, and after the change SearchColumn is j - 1,
                                ' below j. So SearchColumn is adjusted at most once per call.
                                If j = SearchColumn Then
                                    SearchColumn = j - 1
                                End If
                            End If
                        Else
                            If Val(Activectrl.ActiveSheet.Columns(Activectrl.ActiveSheet.ActiveColumnIndex).Tag) = 0 Then
                                If Not FSpreadList.FpAutoList.ActiveSheet.Columns(i).Width = 0 Then
                                    j += 1
                                End If
                                If j = SearchColumn Then
                                    SearchColumn = j - 1
                                End If
                            End If
                        End If
                    End If
                Next

                ' Keeps SearchColumn inside the list: 8 with 6 columns becomes 5.
                If SearchColumn >= FSpreadList.FpAutoList.ActiveSheet.ColumnCount Then
                    SearchColumn = FSpreadList.FpAutoList.ActiveSheet.ColumnCount - 1
                End If
                ' The 2 pixels allow for the list border; the form itself is made 2 larger again
                ' below.
                FSpreadList.FpAutoList.Width = FSpreadList.FpAutoList.Width + 2
                If ShowSerialNumberInAutoList Then
                    ' The row header provides the column where the row numbers below are written.
                    FSpreadList.FpAutoList.ActiveSheet.RowHeader.Visible = True
                    FSpreadList.FpAutoList.ActiveSheet.RowHeader.Columns(0).Width = 25
                Else
                    FSpreadList.FpAutoList.ActiveSheet.RowHeader.Visible = False
                End If
                If (FixedCustomerAutoList And Master = AUTOLISTMASTER.CUSTOMER) And (PackageId <> 1 And PackageId <> 6) Then
                Else
                    ' SearchMode is one-based, so mode 3 colours list column index 2 red. The
                    ' fixed customer list, whose mode is forced to 2, is left uncoloured.
                    FSpreadList.FpAutoList.ActiveSheet.Columns(SearchMode - 1).ForeColor = Color.Red
                End If

                If ShowSerialNumberInAutoList Then
                    Dim rowcount As Integer
                    ' Row numbers are written for at most ten rows. Ten or fewer rows are all
                    ' numbered; eleven or more get only the first nine.
                    If dtview.Count > 10 Then
                        rowcount = 9
                    Else
                        rowcount = dtview.Count
                    End If
                    For i = 0 To rowcount - 1
                        FSpreadList.FpAutoList.ActiveSheet.RowHeader.Cells(i, 0).Text = i + 1
                    Next
                End If

                If ShowSerialNumberInAutoList Then
                    ' Widens the list for the 25-pixel row-number column plus 2.
                    FSpreadList.FpAutoList.Width = FSpreadList.FpAutoList.Width + 27
                End If
                If FMDIForm Is Nothing Then
                    FMDIForm = Activefrm.MdiParent
                End If
                SetFont4AutoList(FSpreadList, Activectrl.Font)
                ' Example: a list 577 wide and 212 high gives a form 579 wide and 214 high.
                FSpreadList.Height = FSpreadList.FpAutoList.Height + 2
                FSpreadList.Width = FSpreadList.FpAutoList.Width + 2
                ' Every list column is frozen.
                FSpreadList.FpAutoList.ActiveSheet.FrozenColumnCount = FSpreadList.FpAutoList.ActiveSheet.ColumnCount
                FSpreadList.StartPosition = FormStartPosition.Manual
                ' X is added to Top and Y to Left, so the X argument carries the vertical offset
                ' and Y the horizontal one. When the form sits below the top of the screen, two
                ' caption heights plus the menu bar height are added; otherwise only one caption
                ' height is added.
                If Activefrm.Location.Y > 0 Then
                    FSpreadList.StartPosition = FormStartPosition.Manual
                    ' Example: with the form at Y 100, caption height 23, MenuBarHeight 20 and X
                    ' 150, Top becomes 100 + 46 + 20 + 150 = 316.
                    FSpreadList.Top = Activefrm.Location.Y + (SystemInformation.CaptionHeight * 2) + MenuBarHeight + X
                Else
                    FSpreadList.StartPosition = FormStartPosition.Manual
                    FSpreadList.Top = SystemInformation.CaptionHeight + MenuBarHeight + X

                End If
                ' Left adds a fixed 6 to the form's left edge, plus Y. Example: a form at 10 with
                ' Y 200 gives 216.
                FSpreadList.Left = 6 + Activefrm.Location.X + Y
                FSpreadList.FpAutoList.ActiveSheet.DataAutoSizeColumns = False
                FSpreadList.FpAutoList.ActiveSheet.RowCount = dtview.Count
                ' Single selection lets only one list row be selected at a time.
                FSpreadList.FpAutoList.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
                ' The first row is selected across all columns and scrolled into view at the top.
                FSpreadList.FpAutoList.ActiveSheet.AddSelection(0, 0, 1, FSpreadList.FpAutoList.ActiveSheet.ColumnCount)
                FSpreadList.FpAutoList.ShowCell(0, 0, 0, 0, FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Nearest)
                ' The active row's header cell gets the selection colour too.
                FSpreadList.FpAutoList.ActiveSheet.RowHeader.Cells(FSpreadList.FpAutoList.ActiveSheet.ActiveRowIndex, 0).BackColor = FSpreadList.FpAutoList.ActiveSheet.SelectionBackColor

                ' Show is modeless, so the method goes on to set up the grid while the list is
                ' displayed.
                FSpreadList.Show()
                ' Later calls see IsShowing and reuse this form.
                IsShowing = True
                ' The grid's cell at SpreadRowIndex in the active column is made active again
                ' after the list appears.
                AcSpCtrl.ActiveSheet.SetActiveCell(SpreadRowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex)
                ALS = GetAutoliststruct("Formid = " & Master & " and FieldCaption = '" & FSpreadList.FpAutoList.ActiveSheet.Columns(SearchMode - 1).Label & "'")
                AcSpCtrl.EditModeReplace = False
                ' The grid stays in edit mode. Enter is mapped to moving to the next column with
                ' wrap, both when the grid has focus and when a child of it does.
                AcSpCtrl.EditModePermanent = True
                ' Focus moves to the list form while the grid remains in permanent edit mode.
                FSpreadList.Focus()
                Dim im As New FarPoint.Win.Spread.InputMap
                ' im now refers to the grid's own map for the focused state, and Put rebinds Enter
                ' in that map.
                im = AcSpCtrl.GetInputMap(FarPoint.Win.Spread.InputMapMode.WhenFocused)
                im.Put(New FarPoint.Win.Spread.Keystroke(Keys.Enter, Keys.None), FarPoint.Win.Spread.SpreadActions.MoveToNextColumnWrap)

                im = AcSpCtrl.GetInputMap(FarPoint.Win.Spread.InputMapMode.WhenAncestorOfFocused)
                im.Put(New FarPoint.Win.Spread.Keystroke(Keys.Enter, Keys.None), FarPoint.Win.Spread.SpreadActions.MoveToNextColumnWrap)

            Else
                ' AcSpCtrl is set only once a list has been shown, so without it there is no list
                ' state to reset.
                If AcSpCtrl Is Nothing Then
                    Exit Sub
                End If
                ' AcSpCtrl is pointed at the grid that made this call before that grid's cell is
                ' inspected.
                AcSpCtrl = Activectrl
                ' With no matching rows and AutoCorrect on, the last typed character is dropped
                ' and the whole lookup runs again by recursion. For example, "abcx" with no match
                ' retries as "abc", then "ab", until rows match or the text is empty. Each retry
                ' repeats the database call and passes ttype on.
                If Not AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text = "" And IsShowing Then
                    If AutoCorrect Then
                        If Len(AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text) > 0 Then
                            ' Writing the shortened text back into the cell is what gives the
                            ' recursive call its new criterion.
                            AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text = Mid(AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text, 1, Len(AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text) - 1)
                            ' When shortening empties the cell, no retry is made and the list
                            ' stays as it was, still marked as showing.
                            If Len(AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text) > 0 Then
                                ' The retry reuses the stored list form because IsShowing is still
                                ' true. Each level of recursion runs its own Finally, disposing
                                ' its own result and restoring the database.
                                ShowAutoSuggestBox4Spread(Activefrm, Activectrl, X, Y, Master, RowIndex, RowTag, Ev, ExtraParam, Ev2, AutoCorrect, style, AssignExtraInfo, ExtraParamWithSign, DB, MultiOrgProduct, ttype)
                            End If
                        End If
                    Else
                        ' Without AutoCorrect a non-matching entry stays in the cell. The list is
                        ' dropped and the cell reactivated; product lookups hide the form, other
                        ' masters give focus back to the grid.
                        IsShowing = False
                        AcSpCtrl.EditModeReplace = False
                        AcSpCtrl.EditModePermanent = True
                        AcSpCtrl.ActiveSheet.SetActiveCell(SpreadRowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex, True)
                        If Master = AUTOLISTMASTER.PRODUCT Then
                            ' Hide keeps the form in FSpreadList. Because IsShowing is now false,
                            ' the next call disposes it and creates a new one.
                            FSpreadList.Hide()
                        Else
                            AcSpCtrl.Focus()
                        End If
                    End If
                ElseIf Not AutoCorrect Then
                    ' This branch is reached with AutoCorrect off when the cell is empty or no
                    ' list is showing.
                    If FSpreadList.Visible Then
                        FSpreadList.Hide()
                    End If
                    IsShowing = False
                    AcSpCtrl.EditModeReplace = False
                    AcSpCtrl.EditModePermanent = True
                    ' Unlike the branch above, this one also clears the cell's Tag.
                    AcSpCtrl.ActiveSheet.Cells(SpreadRowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Tag = ""
                    AcSpCtrl.ActiveSheet.SetActiveCell(SpreadRowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex, True)
                    If Master = AUTOLISTMASTER.PRODUCT Then
                        FSpreadList.Hide()
                    Else
                        AcSpCtrl.Focus()
                    End If
                Else
                    ' Empty cell with AutoCorrect, or text with no list showing: the grid goes
                    ' back to replace mode and the cell tag is cleared.
                    IsShowing = False
                    ' This path releases permanent edit mode, the opposite of the two
                    ' AutoCorrect-off branches.
                    AcSpCtrl.EditModePermanent = False
                    AcSpCtrl.EditModeReplace = True
                    ' A SearchName that is Nothing or empty takes the first lookup, since Visual
                    ' Basic's = treats the two as equal. Otherwise ALS is found by caption.
                    If SearchName = vbNullString Then
                        ALS = GetAutoliststruct("Formid = " & Master & " and CustomizeFieldOrder= " & SearchMode)
                    Else
                        ALS = GetAutoliststruct("Formid = " & Master & " and Fieldcaption = '" & SearchName & "'")
                    End If
                    AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Tag = ""
                    ' A single remaining character is cleared. HideSpreadList is true only for the
                    ' duration of that write.
                    If Len(AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text) = 1 Then
                        HideSpreadList = True
                        AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text = ""
                        HideSpreadList = False
                    End If
                    SetFocusIndicator(AcSpCtrl)
                    ' The form is hidden, not disposed. The next call, seeing IsShowing false,
                    ' disposes it.
                    If FSpreadList.Visible Then
                        FSpreadList.Hide()
                    End If
                End If
                ' This Exit Sub, like the one after it, still runs Finally, which disposes
                ' dsmaster and restores the connection's database.
                Exit Sub
            End If
            Exit Sub
        Catch ex
            ' The nested Try keeps a failure in this cleanup from escaping, including the case
            ' where AcSpCtrl is still Nothing because no list has ever been shown.
            Try
                ' A SpreadRowIndex beyond the grid's last row only reactivates the cell. Within
                ' range, the cell's text and Tag are cleared first.
                If SpreadRowIndex > AcSpCtrl.ActiveSheet.RowCount - 1 Then
                    AcSpCtrl.ActiveSheet.SetActiveCell(SpreadRowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex)
                    AcSpCtrl.Focus()
                    SetFocusIndicator(AcSpCtrl)
                Else
                    ' Permanent edit mode is released and the cell is wiped, so the cell does not
                    ' keep the text that led to the failure.
                    AcSpCtrl.EditModePermanent = False
                    AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text = ""
                    AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Tag = ""
                    AcSpCtrl.ActiveSheet.SetActiveCell(SpreadRowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex)
                    AcSpCtrl.Focus()
                    SetFocusIndicator(AcSpCtrl)
                End If
            Catch ex
            End Try
        Finally

            ' Runs after every exit, including the early ones, so a DB switch is always undone.
            ' The switch to Database made from CommonDb at the start is not reversed.
            If Not dsmaster Is Nothing Then dsmaster.Dispose()
            ' The check depends on DB alone, not on whether a switch happened. Example: DB Sales
            ' with Database Main switches back to Main, while an empty DB leaves the connection
            ' where it is.
            If Not DB = "" Then
                If UCase(Database) <> UCase(UserCon.Database) Then
                    UserCon.ChangeDatabase(Database)
                End If
            End If
        End Try
    End Sub
End Class
