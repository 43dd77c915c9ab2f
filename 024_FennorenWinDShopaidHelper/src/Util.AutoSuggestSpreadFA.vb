' Shows a suggestion list under the active cell of a Spread grid while the user types, fetching
' rows through a stored procedure chosen by the AUTOLISTMASTER value, the calling form's name and
' global flags. The typed text becomes a wildcard @Criteria and the search field becomes
' @SearchMode; ExtraParam entries go to the procedure, become DataView row filters, or both. Rows
' are bound to the shared MyForms.FSpreadList grid, sized from fixed width tables or the
' AutolistWidth procedure, and placed using X and Y. Shared fields such as IsShowing,
' SpreadRowIndex, SearchMode, SearchColumn and AcSpCtrl carry state between calls, and a call that
' finds no match trims or resets the cell.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Partial Public Class Util

#Region "show autosuggestbox"

    'when enter any string in any cells
    Public Shared Sub ShowAutoSuggestBox4SpreadFA(ByVal Activefrm As Form, ByVal Activectrl As FpSpread, ByVal X As Short, ByVal Y As Short, ByVal Master As AUTOLISTMASTER, _
                                                 ByVal RowIndex As Integer, Optional ByVal RowTag As Boolean = False, Optional ByVal Ev As MyEvent = Nothing, Optional ByVal ExtraParam As MyParameterCollection = Nothing, Optional ByVal Ev2 As MyEvent2 = Nothing, _
                                                 Optional ByVal AutoCorrect As Boolean = True, Optional ByVal style As ORIENTATION = ORIENTATION.HORIZONTAL, Optional ByVal AssignExtraInfo As MyParameterCollection = Nothing, Optional ByVal ExtraParamWithSign As MyParameterCollection = Nothing, Optional ByVal DB As String = "", Optional ByVal MultiOrgProduct As Boolean = False, Optional ByVal ttype As TaxType = TaxType.All, Optional ByVal AddlParam As String = "")

        ' ds holds the result of whichever procedure branch ran and is disposed in Finally. Fil
        ' keeps the last org filter so it can be merged into Criteria1 when the view is rebuilt. j
        ' counts nonzero-width list columns while SearchColumn is remapped. RowTag chooses whether
        ' the search field comes from the row Tag or the column Tag. DB names a database to query
        ' instead of the current one, ttype narrows the TAX list, and AddlParam is joined onto the
        ' row filter with or.
        Dim ds As DataSet
        Dim Myparam As MyParameterCollection
        Dim MyOrgParameter As MyParameterCollection
        Dim Fil As String
        Dim Criteria As String
        Dim dt As DataTable
        Dim j As Integer
        Try
            ' With FixedProductAutoListOnly9 set, product lookups are handed to
            ' ShowAutoSuggestBox4SpreadProduct2 and nothing below runs. That call passes
            ' TaxType.All and 1 in its last two places, so the caller's ttype and AddlParam do not
            ' reach it.
            If Master = AUTOLISTMASTER.PRODUCT Then
                If FixedProductAutoListOnly9 Then
                    ShowAutoSuggestBox4SpreadProduct2(Activefrm, Activectrl, X, Y, AUTOLISTMASTER.PRODUCT, RowIndex, RowTag, Ev, ExtraParam, Ev2, AutoCorrect, style, AssignExtraInfo, ExtraParamWithSign, DB, MultiOrgProduct, TaxType.All, 1)
                    Exit Sub
                End If
            End If

            Ctrl = 1
            ' Cursor movement in the edited grid follows the requested orientation. Any value
            ' other than VERTICAL is treated as HORIZONTAL.
            If style = ORIENTATION.VERTICAL Then
                SetCursorMovementForSpread(Activectrl, ORIENTATION.VERTICAL)
            Else
                SetCursorMovementForSpread(Activectrl, ORIENTATION.HORIZONTAL)
            End If

            SpreadRowIndex = RowIndex ' when new line is added then second time SelectIndex is -ve value

            ' The list and search forms are recreated only while no list is showing, and the
            ' caller's arguments are copied into the M_ fields of the new list form. While
            ' IsShowing is True, later keystroke calls reuse the existing form, so its M_ values
            ' stay those of the call that created it. The old forms are disposed before the new
            ' ones are assigned.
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
            End If
            ' When CommonDb has an upper bound above 0, the shared connection is first put back on
            ' Database, so every call starts from the same database. A nonempty DB then switches
            ' the connection again, using a comparison that ignores case. Finally switches it back
            ' after the lookup.
            If UBound(CommonDb) > 0 Then UserCon.ChangeDatabase(Database)
            Dim mycon As IDbConnection = UserCon
            If Not DB = "" Then ' used for invoice defect list
                If Not UCase(DB) = UCase(mycon.Database) Then mycon.ChangeDatabase(DB)
            End If

            ' Product lookups wait for Globe.MinimumAutoListChar characters. Example: with a
            ' minimum of 3, typing "pa" closes any open list, leaves the cell in non-replacing
            ' edit mode with the cursor in it, and returns without querying. The length is taken
            ' from the raw cell text, so spaces count. Other masters are searched from the first
            ' character.
            If Len(Activectrl.ActiveSheet.Cells(SpreadRowIndex, Activectrl.ActiveSheet.ActiveColumnIndex).Text) < Globe.MinimumAutoListChar And Master = AUTOLISTMASTER.PRODUCT Then
                If IsShowing Then MyForms.FSpreadList.Close()
                Activectrl.EditModeReplace = False
                Activectrl.ActiveSheet.SetActiveCell(SpreadRowIndex, Activectrl.ActiveSheet.ActiveColumnIndex)
                Activectrl.Focus()
                SetFocusIndicator(Activectrl)
                IsShowing = False
                Exit Sub
            Else
                Activectrl.EditModeReplace = True
            End If

            Dim MyStruct As MALStruct
            ' This autolist definition row for the master, with Searchmode=1, supplies
            ' CustomizeFieldOrder. That is the default search field used when the grid gives no
            ' Tag.
            MyStruct = GetAutoliststruct("Formid = " & Master & " and  Searchmode=1")
            Try
                ' The search field comes from the Tag of the active row when RowTag is set, and
                ' from the Tag of the active column otherwise. A Tag that is empty or reads as 0
                ' falls back to CustomizeFieldOrder and also resets SearchColumn. A nonzero Tag
                ' such as "3" sets SearchMode to 3 and leaves SearchColumn as an earlier call left
                ' it.
                If RowTag Then
                    If Val(Activectrl.ActiveSheet.Rows(Activectrl.ActiveSheet.ActiveRowIndex).Tag) = 0 Then
                        SearchMode = MyStruct.CustomizeFieldOrder : SearchColumn = SearchMode
                    Else
                        SearchMode = Val(Activectrl.ActiveSheet.Rows(Activectrl.ActiveSheet.ActiveRowIndex).Tag)
                    End If
                Else
                    If Val(Activectrl.ActiveSheet.Columns(Activectrl.ActiveSheet.ActiveColumnIndex).Tag) = 0 Then
                        SearchMode = MyStruct.CustomizeFieldOrder : SearchColumn = SearchMode
                    Else
                        SearchMode = Val(Activectrl.ActiveSheet.Columns(Activectrl.ActiveSheet.ActiveColumnIndex).Tag)
                    End If
                End If
                Myparam = New MyParameterCollection
                SpreadRowIndex = RowIndex
                Dim MyCriteria As String = Activectrl.ActiveSheet.Cells(SpreadRowIndex, Activectrl.ActiveSheet.ActiveColumnIndex).Text
                UserEnter_Product = MyCriteria
                ' Input made only of spaces is cleared out of the cell and edit mode is ended. The
                ' criteria is then built from the text read back after clearing.
                If MyCriteria.Trim.Length = 0 Then
                    Activectrl.EditMode = False
                    Activectrl.ActiveSheet.Cells(SpreadRowIndex, Activectrl.ActiveSheet.ActiveColumnIndex).Text = ""
                    MyCriteria = Activectrl.ActiveSheet.Cells(SpreadRowIndex, Activectrl.ActiveSheet.ActiveColumnIndex).Text
                End If
                ' The pattern doubles single quotes, turns each * into %, and appends %. Example:
                ' o'ne*tab becomes o''ne%tab%.
                Myparam.Add(New MyParameter("@Criteria", Replace(Replace(MyCriteria, "'", "''"), "*", "%") & "%"))

                ' For the fixed customer list, outside PackageId 1 and 6, the search field is
                ' forced to 2 whatever the Tag said, and SearchColumn follows it. The same
                ' PackageId test later picks the fixed customer procedure and the fixed customer
                ' widths, so the three tests must stay in step.
                If Master = AUTOLISTMASTER.CUSTOMER And FixedCustomerAutoList _
                        And Not PackageId = 1 _
                        And Not PackageId = 6 Then
                    SearchMode = 2
                    SearchColumn = 2
                End If

                ' The table master always searches field 2. SearchColumn keeps the value set
                ' above.
                If Master = AUTOLISTMASTER.TABLEMASTER Then ' to show the table number in autolist
                    SearchMode = 2
                End If

                ' @SearchMode is added after the overrides, so the procedure sees the final value.
                ' If anything in this block throws, the error is ignored and the method continues
                ' with whatever parameters were already added.
                Myparam.Add(New MyParameter("@SearchMode", SearchMode))
            Catch ex As Exception

            End Try

            If Master = AUTOLISTMASTER.PRODUCT Then
                ' Fixed product lists receive the caller's location, customer, division and repack
                ' filters as named procedure parameters, copied by name from ExtraParam. The scan
                ' stops at @RepackCode, so entries placed after it in ExtraParam are not
                ' forwarded. Names other than @ValidLocation are compared in upper case;
                ' @ValidLocation must match exactly.
                If FixedProductAutoList Then 'code added by sending the formname aswell
                    If Not ExtraParam Is Nothing Then
                        Dim ms As MyParameter
                        For Each ms In ExtraParam
                            'when one or more paramters are enabled for validproductintaxgroup in product master
                            If ms.ParameterName = "@ValidLocation" Then
                                Myparam.Add(New MyParameter(ms.ParameterName, ms.parameterValue))
                            ElseIf UCase(ms.ParameterName) = "@VALIDCUSTOMER" Then
                                Myparam.Add(New MyParameter(ms.ParameterName, ms.parameterValue))
                            ElseIf UCase(ms.ParameterName) = "@INVALIDDIVISIONS" Then
                                Myparam.Add(New MyParameter(ms.ParameterName, ms.parameterValue))
                            ElseIf UCase(ms.ParameterName) = "@REPACKCODE" Then
                                Myparam.Add(New MyParameter(ms.ParameterName, ms.parameterValue))
                                Exit For
                            End If
                        Next
                    End If
                    ' For the MasterRepack form, the procedure gets the session LocationId as
                    ' @ValidLocation and a fixed @Packageid of 2 instead of the global PackageId.
                    If Not Activefrm.Name = "MasterRepack" Then
                        Myparam.Add(New MyParameter("@Packageid", PackageId))
                    Else
                        Myparam.Add(New MyParameter("@ValidLocation", LocationId))
                        Myparam.Add(New MyParameter("@Packageid", 2))
                    End If

                    'code added for taking validsupplier, validdep based on exraparam instead of @criteria @searchmode'
                    If Not ExtraParam Is Nothing And Not Master = AUTOLISTMASTER.BATCH Then
                        Dim prm As MyParameter
                        Dim MyCriteria2 As String = ""
                        ' ExtraParam entries named by field ids become named filter parameters,
                        ' with every single quote stripped from the value. Example: an entry named
                        ' "25" with value 'D1','D2' is sent as @validDep = D1,D2. Entries with
                        ' names not listed here are not sent to the procedure, but they still
                        ' reach the row filter built further down.
                        For Each prm In ExtraParam
                            If Master = AUTOLISTMASTER.PRODUCT And prm.ParameterName = "7" Then 'validsupplier
                                MyCriteria2 = Replace(prm.parameterValue, "'", "") : Myparam.Add(New MyParameter("@validsupplier", MyCriteria2)) : MyCriteria2 = ""
                            ElseIf prm.ParameterName = "25" Then 'validdepartment
                                MyCriteria2 = Replace(prm.parameterValue, "'", "") : Myparam.Add(New MyParameter("@validDep", MyCriteria2)) : MyCriteria2 = ""
                            ElseIf prm.ParameterName = "8" Then 'validmfr
                                MyCriteria2 = Replace(prm.parameterValue, "'", "") : Myparam.Add(New MyParameter("@validmfr", MyCriteria2)) : MyCriteria2 = ""
                            ElseIf prm.ParameterName = "10" Then 'validdivision
                                MyCriteria2 = Replace(prm.parameterValue, "'", "") : Myparam.Add(New MyParameter("@validDiv", MyCriteria2)) : MyCriteria2 = ""
                            ElseIf prm.ParameterName = "26" Then 'validclass
                                MyCriteria2 = Replace(prm.parameterValue, "'", "") : Myparam.Add(New MyParameter("@validcls", MyCriteria2)) : MyCriteria2 = ""
                            ElseIf prm.ParameterName = "27" Then 'validsubclass
                                MyCriteria2 = Replace(prm.parameterValue, "'", "") : Myparam.Add(New MyParameter("@validscls", MyCriteria2)) : MyCriteria2 = ""
                            ElseIf Master = AUTOLISTMASTER.PRODUCT And prm.ParameterName = "35" Then 'indentproductgroup
                                MyCriteria2 = Replace(prm.parameterValue, "'", "") : Myparam.Add(New MyParameter("@IndentProductGroupCode", MyCriteria2)) : MyCriteria2 = ""
                            End If
                        Next
                    End If

                    'code added if new position or production based product autolist is enabled.
                    If ProductionbasedProduct Then
                        If UCase(Activefrm.Name) = "DIRECTINWARD" Then
                            ds = GetDataSet4SP("Dsp_FixedAutoListProduct4purchase", Myparam, mycon, Nothing)
                        ElseIf UCase(Activefrm.Name) = "RBILL" Or UCase(Activefrm.Name) = "CUSTOMERORDERMINI" Or UCase(Activefrm.Name) = "CUSTOMERORDER" Then
                            ds = GetDataSet4SP("Dsp_FixedAutoListProduct4Billing", Myparam, mycon, Nothing)
                        ElseIf UCase(Activefrm.Name) = "AUTOINDENT" Then
                            ds = GetDataSet4SP("dsp_FixedAutoListProduct4Indent", Myparam, mycon, Nothing)
                        Else
                            ds = GetDataSet4SP("Dsp_FixedAutoListProduct", Myparam, mycon, Nothing)
                        End If
                    Else
                        'AUTOINDENT this autolist is for the low qty when required qty is more than free stock
                        If UCase(Activefrm.Name) = "AUTOINDENT" Then
                            If MultiColumSearchInProductAutolist Then
                                ds = GetDataSet4SP("Dsp_FixedAutoListProduct_multiColSearch", Myparam, mycon, Nothing)
                            Else
                                ds = GetDataSet4SP("dsp_FixedAutoListProduct4Indent", Myparam, mycon, Nothing)
                            End If
                        Else
                            ' For PackageId 1 and 6 with IsLaptop set, the laptop procedure runs.
                            ' It may also receive @ShowOfferItemsOnly and @NewItemDays from the
                            ' ShowOfferProduct and NewItem flags; ShowOfferProduct wins when both
                            ' are set, and neither parameter is added when both are off. Without
                            ' IsLaptop, the plain fixed procedure runs.
                            If PackageId = 1 Or PackageId = 6 Then
                                If IsLaptop Then
                                    If ShowOfferProduct Then
                                        Myparam.Add(New MyParameter("@ShowOfferItemsOnly", 1))
                                    ElseIf NewItem Then
                                        Myparam.Add(New MyParameter("@ShowOfferItemsOnly", 0))
                                        Myparam.Add(New MyParameter("@NewItemDays", 1))
                                    End If
                                    ds = GetDataSet4SP("Dsp_FixedAutoListProduct4laptop", Myparam, mycon, Nothing)
                                Else
                                    ds = GetDataSet4SP("Dsp_FixedAutoListProduct", Myparam, mycon, Nothing)
                                End If
                            Else
                                ' Other packages use the multi-column procedure when it is
                                ' enabled. Otherwise they use the sales-return procedure for RBILL
                                ' when SRAutolistLocationBased is set, and the plain fixed
                                ' procedure in all remaining cases.
                                If MultiColumSearchInProductAutolist Then
                                    ds = GetDataSet4SP("Dsp_FixedAutoListProduct_multiColSearch", Myparam, mycon, Nothing)
                                Else
                                    'sending validlocation to dsp_FixedAutoListProduct4SalesReturn
                                    If UCase(Activefrm.Name) = "RBILL" And SRAutolistLocationBased Then
                                        'sending validlocation to dsp_FixedAutoListProduct4SalesReturn
                                        ds = GetDataSet4SP("Dsp_FixedAutoListProduct4SalesReturn", Myparam, mycon, Nothing)
                                    Else
                                        ds = GetDataSet4SP("Dsp_FixedAutoListProduct", Myparam, mycon, Nothing)
                                    End If
                                End If
                            End If
                        End If
                    End If
                Else

                    'sending validlocation to dsp_FixedAutoListProduct4SalesReturn
                    If UCase(Activefrm.Name) = "RBILL" And SRAutolistLocationBased Then
                        If Not ExtraParam Is Nothing Then
                            Dim ms As MyParameter
                            For Each ms In ExtraParam
                                'when one or more paramters are enabled for validproductintaxgroup in product master
                                If ms.ParameterName = "@ValidLocation" Then
                                    Myparam.Add(New MyParameter(ms.ParameterName, ms.parameterValue))
                                ElseIf UCase(ms.ParameterName) = "@VALIDCUSTOMER" Then
                                    Myparam.Add(New MyParameter(ms.ParameterName, ms.parameterValue))
                                ElseIf UCase(ms.ParameterName) = "@INVALIDDIVISIONS" Then
                                    Myparam.Add(New MyParameter(ms.ParameterName, ms.parameterValue))
                                ElseIf UCase(ms.ParameterName) = "@REPACKCODE" Then
                                    Myparam.Add(New MyParameter(ms.ParameterName, ms.parameterValue))
                                    Exit For
                                End If
                            Next
                        End If
                        ds = GetDataSet4SP("Dsp_FixedAutoListProduct4SalesReturn", Myparam, mycon, Nothing)
                    Else
                        ds = GetDataSet4SP("AutoListProduct", Myparam, mycon, Nothing)
                    End If
                End If
                ' When CommonDb has an upper bound above 1 and MultiOrgProduct is False, an entry
                ' holding the current Database name wrapped in single quotes is kept. It is used
                ' later to limit product rows through the OrgDB column.
                If Not MultiOrgProduct Then
                    If UBound(CommonDb) > 1 Then
                        MyOrgParameter = New MyParameterCollection
                        MyOrgParameter.Add(New MyParameter("13", "'" & Database & "'"))
                    End If
                End If
            ElseIf Master = AUTOLISTMASTER.CUSTOMER Then
                ' The fixed customer procedure is chosen under the same PackageId test that forced
                ' SearchMode 2 above.
                If FixedCustomerAutoList And Not PackageId = 1 And Not PackageId = 6 Then
                    ds = GetDataSet4SP("dsp_FixedAutoListCustomer", Myparam, mycon, Nothing)
                Else
                    ds = GetDataSet4SP("AutoListCustomer", Myparam, mycon, Nothing)
                End If
            ElseIf Master = AUTOLISTMASTER.SUPPLIER Then
                ds = GetDataSet4SP("AutoListSupplier", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.SUPPLIER4ACCOUNTS Then
                ds = GetDataSet4SP("AutoListSupplier4Accounts", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.CUSTOMERDELIVERYADDRESS Then
                ds = GetDataSet4SP("AutoListCustomerDeliveryAddress", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.MANUFACTURER Then
                ds = GetDataSet4SP("AutoListManufacturer", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.COMPANY Then
                ds = GetDataSet4SP("AutoListCompany", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.AREA Then
                ds = GetDataSet4SP("AutoListArea", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.BANK Then
                ds = GetDataSet4SP("AutoListBank", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.LOCATION Then
                ds = GetDataSet4SP("AutoListLocation", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.SALESMAN Then
                ds = GetDataSet4SP("AutoListSalesRep", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.TAX Then
                ds = GetDataSet4SP("AutoListTax", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.USER Then
                ds = GetDataSet4SP("AutoListUser", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.MASTERFORM Then
                ds = GetDataSet4SP("AutoListMasterForm", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.CITY Then
                ds = GetDataSet4SP("AutoListCity", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.CREDITDEBITMASTER Then
                ds = GetDataSet4SP("AutoListCreditDebitMaster", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.TRANSACTIONMASTER Then
                ds = GetDataSet4SP("AutoListTransactionMaster", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.CARDTYPE Then
                ds = GetDataSet4SP("AutoListCardType", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.DIVISION Then
                ds = GetDataSet4SP("AutoListDivision", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.ROLE Then
                ds = GetDataSet4SP("AutoListRole", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.RATEMASTER Then
                ds = GetDataSet4SP("AutoListRateMaster", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.UNITDESC Then
                ds = GetDataSet4SP("AutoListUnitDescription", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.RACK Then
                ds = GetDataSet4SP("AutoListRackMaster", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.REPORTINPUTPARAMETER Then
                ds = GetDataSet4SP("AutoListReportInputParameter", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.REPORTSETTING Then
                ds = GetDataSet4SP("AutoListReportsSetting", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PIVOTREPORTSETTING Then
                ds = GetDataSet4SP("AutoListPivotReportSettings", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.CATEGORYMASTER Then
                ds = GetDataSet4SP("AutoListCategory", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.SUBCATEGORY Then
                ds = GetDataSet4SP("AutoListSubCategory", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.BRANDMASTER Then
                ds = GetDataSet4SP("AutoListBrandMaster", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.STORE Then
                ds = GetDataSet4SP("AutoListStore", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.TRANSPORT Then
                ds = GetDataSet4SP("AutoListTransport", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.CBANK Then
                ds = GetDataSet4SP("AutoListCBank", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.BATCH Then
                ' BATCH sends the value of the first ExtraParam entry as @PCode and ignores the
                ' rest. ExtraParam must be supplied here: with Nothing, the loop throws, and the
                ' outer Catch clears the cell.
                For Each msp As MyParameter In ExtraParam
                    Myparam.Add(New MyParameter("@PCode", msp.parameterValue))
                    Exit For
                Next
                ds = GetDataSet4SP("AutoListBatch", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.EMAILBOOK Then
                ds = GetDataSet4SP("AutoListEmailBook", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.ADJUSTMENTMASTER Then
                ds = GetDataSet4SP("AutoListAdjustmentMaster", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.STATE Then
                ds = GetDataSet4SP("AutoListState", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTGROUP Then
                ds = GetDataSet4SP("AutoListProductGroup", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTSTRENGTH Then
                ds = GetDataSet4SP("AutoListProductStrength", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PACKING Then
                ds = GetDataSet4SP("AutoListPacking", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.FAGROUPS Then
                ds = GetDataSet4SP("AutoListFaGroup", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.FACOSTCATEGORY Then
                ds = GetDataSet4SP("AutoListFACostCategory", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.FACOSTCENTRE Then
                ds = GetDataSet4SP("AutoListFACostCentre", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.FACOSTCENTRE4PERIOD Then
                ds = GetDataSet4SP("AutoListFACostCentre4Period", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.FACOSTCATEGORY4PERIOD Then
                ds = GetDataSet4SP("AutoListFACostCategory4Period", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.FALEDGERS Then
                ds = GetDataSet4SP("AutoListFaLedger", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.FAVOUCHER Then
                ds = GetDataSet4SP("AutoListFaVoucherMaster", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.DIVISIONGROUP Then
                ds = GetDataSet4SP("AutoListDivisionGroup", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.CURRENCY Then
                ds = GetDataSet4SP("AutoListCurrency", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.DRUGMANUFACTURER Then
                ds = GetDataSet4SP("AutoListMasterDrugManufacturer", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.DRUG Then
                ds = GetDataSet4SP("AutoListMasterDrug", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTDRUGCOMBINATION Then
                ds = GetDataSet4SP("AutoListProductDrugCombination", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.DRUGSTRENGTH Then
                ds = GetDataSet4SP("AutoListMasterDrugStrength", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.CUSTOMER_ADVANCE_CHEQUELIST Then
                ds = GetDataSet4SP("AutoListCustomerAdvanceChequeList", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.SUPPLIER_ADVANCE_CHEQUELIST Then
                ds = GetDataSet4SP("AutoListSupplierAdvanceChequeList", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.DESIGNATION Then
                ds = GetDataSet4SP("AutoListDesignation", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.EMPLOYEE Then
                ds = GetDataSet4SP("AutoListEmployee", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.NAMEPREFIX Then
                ds = GetDataSet4SP("AutoListPrefix", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.SMSEVENT Then
                ds = GetDataSet4SP("AutoListSMSEvent", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.SMSEVENTINPUTPARAMETER Then
                ds = GetDataSet4SP("AutoListSMSEventInputParameter", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.CHEQUEPRINTTEMPLATE Then
                ds = GetDataSet4SP("AutoListChequePrintTemplate", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.CHEQUEBOOKMASTER Then
                ds = GetDataSet4SP("AutoListChequeBookMaster", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTDRUG Then
                ds = GetDataSet4SP("AutoListProductDrug", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.BATCHATTRIBUTE Then
                ds = GetDataSet4SP("AutoListBatchAttribute", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.BATCHATTRIBUTEVALUE Then
                ds = GetDataSet4SP("AutoListBatchAttributeValue", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.DOCTOR Then
                ds = GetDataSet4SP("AutoListDoctor", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.COUPON Then
                ds = GetDataSet4SP("AutoListCoupon", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.CUSTOMERCATEGORY Then
                ds = GetDataSet4SP("AutoListCustomerCategory", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.SUPPLIERCATEGORY Then
                ds = GetDataSet4SP("AutoListSupplierCategory", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.MARQUEEHEADER Then
                ds = GetDataSet4SP("AutoListMarqueeHeader", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PHYSICALINVENTORY Then
                ds = GetDataSet4SP("AutoListPhysicalInventory", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTATTRIBUTEVALUE Then
                ds = GetDataSet4SP("AutoListProductAttributevalue", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.BATCHPRODUCTATTRIBUTE Then
                ds = GetDataSet4SP("AutoListBatchProductAttribute", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PHYSICALINVENTORYPRODUCTS Then
                ds = GetDataSet4SP("AutoListPhysicalInventoryProducts", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.REGIONALMANAGER Then
                ds = GetDataSet4SP("AutoListRegionalManager", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.AREAMANAGER Then
                ds = GetDataSet4SP("AutoListAreaManager", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTRATEGROUP Then
                ds = GetDataSet4SP("AutoListProductrateGroup", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.CCHQMASTER Then
                ds = GetDataSet4SP("AutoListcchqMaster", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.CARDTYPE Then
                ds = GetDataSet4SP("AutoListCardTypeMaster", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.SCHEDULETYPE Then
                ds = GetDataSet4SP("AutoListScheduleType", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.SHORTCUT Then
                ds = GetDataSet4SP("AutoListShortcut", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.FALEDGER4PERIOD Then
                ds = GetDataSet4SP("AutoListFALegers4Period", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTORDERATTRIBUTEMASTER Then
                ds = GetDataSet4SP("AutoListProductOrderAttributeMaster", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTORDERATTRIBUTEVALUE Then
                ds = GetDataSet4SP("AutoListProductOrderAttributeValue", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTORDERATTRIBUTE Then
                ds = GetDataSet4SP("AutoListProductOrderAttribute", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTORDERATTRIBUTEVALUE4CO Then
                ds = GetDataSet4SP("AutoListProductOrderAttributeValue4CO", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.SUBCLASS Then
                ds = GetDataSet4SP("AutoListSubClass", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.STRENGTH Then
                ds = GetDataSet4SP("AutolistMasterStrength", Myparam, mycon, Nothing)
                'For New Ledgers List in Partyposting
            ElseIf Master = AUTOLISTMASTER.FALEDGERS4VOUCHERS Then
                ds = GetDataSet4SP("AutoListFALedgers4Vouchers", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.FALEDGERS4VOUCHERSALL Then
                ds = GetDataSet4SP("AutoListFALedgers4VouchersAll", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.DELIVERYTYPE Then
                ds = GetDataSet4SP("AutoListDeliveryType", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.TABLEMASTER Then
                ds = GetDataSet4SP("AutoListTableMaster", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.TABLEMASTER4AUTOLIST Then
                ds = GetDataSet4SP("AutoListTableMaster4Autolist", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.BUNDLEPRODUCT Then
                ds = GetDataSet4SP("AutoListBundleProduct", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PendingKOTTable Then
                ds = GetDataSet4SP("AutoListPendingKOTTable", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.HallMaster Then
                ds = GetDataSet4SP("AutoListHallMaster", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.MASTERGIFTVOUCHERTYPE Then
                ds = GetDataSet4SP("AutoListGiftVoucherType", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.GIFTVOUCHERDENOMINATION Then
                ds = GetDataSet4SP("AutoListGiftVoucherDenomination", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.REASONMASTER Then
                ds = GetDataSet4SP("AutoListMasterReason", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.ProductBriefAutolist Then
                ds = GetDataSet4SP("AutoListProductBrief", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.BillBusterAutolist Then
                ds = GetDataSet4SP("AutoListMasterBillBuster", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.ProductionCentre Then
                ds = GetDataSet4SP("AutoListMasterProductionCentre", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.BILLBUSTERSCHEMES Then
                ds = GetDataSet4SP("AutoListBillBusterSchemes", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PLANMASTER Then
                ds = GetDataSet4SP("AutoListMasterPlan", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.RECIPEMASTER Then
                ds = GetDataSet4SP("AutoListMasterRecipe", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTIONPRODUCT Then
                ds = GetDataSet4SP("AutoListProductionProduct", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.REPACKMASTER Then
                ds = GetDataSet4SP("AutoListRepackMaster", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRICELEVELMASTER Then
                ds = GetDataSet4SP("AutoListMasterPriceLevel", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.BARCODEPRINTSETTING Then
                ds = GetDataSet4SP("AutoListBarcodePrintSetting", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.SERVICEPACKAGE Then
                ds = GetDataSet4SP("AutoListMasterServicePackage", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.SHIFTMASTER Then
                ds = GetDataSet4SP("AutoListMasterShift", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.VEHICLEMASTER Then
                ds = GetDataSet4SP("AutoListVehicleMaster", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.VEHICLETYPE Then
                ds = GetDataSet4SP("AutoListVehicleType", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.COLOR Then
                ds = GetDataSet4SP("AutoListColour", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.GENDER Then
                ds = GetDataSet4SP("AutoListGender", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.SIZE Then
                ds = GetDataSet4SP("AutoListSizeMaster", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.GIFTCARD Then
                ds = GetDataSet4SP("AutoListGiftCard", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.GIFTCARDTYPE Then
                ds = GetDataSet4SP("AutoListGiftCardTYPE", Myparam, mycon, Nothing)

            ElseIf Master = AUTOLISTMASTER.FACBLEDGERS4VOUCHERS Then
                ds = GetDataSet4SP("AutoListFACBLedgers4Vouchers", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.TOONLABEL Then
                ds = GetDataSet4SP("AutoListMasterToonLabel", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.SEASON Then
                ds = GetDataSet4SP("AutoListMasterSeason", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.AGEGROUP Then
                ds = GetDataSet4SP("AutoListMasterAgeGroup", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.GARMENTTYPE Then
                ds = GetDataSet4SP("AutoListMasterGarmentType", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.MENU Then
                ds = GetDataSet4SP("AutoListMenuMaster", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PETTYCASH Then
                ds = GetDataSet4SP("AutoListPettyCashMaster", Myparam, mycon, Nothing)

            ElseIf Master = AUTOLISTMASTER.KITCHENMASTER Then
                ds = GetDataSet4SP("AutoListKitchenMaster", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.MODIFIERACTIONTYPEMASTER Then
                ds = GetDataSet4SP("AutoListModifierActionTypeMaster", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.DISCOUNTMASTER Then
                ds = GetDataSet4SP("AutolistDiscountMaster", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.EXCISEDUTY Then
                ds = GetDataSet4SP("AutoListExciseDuty", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.INDENTPRODUCTGROUP Then
                ds = GetDataSet4SP("AutolistIndentProductGroup", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRICEREVISION Then
                ds = GetDataSet4SP("Autolistpricerevision", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.INSURANCECOMPANY Then
                ds = GetDataSet4SP("AutolistInsuranceCompany", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.BEATMASTER Then
                ds = GetDataSet4SP("AutoListBeatMaster", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRINTDOCUMENTS Then
                ds = GetDataSet4SP("AutoListPrintDocuments", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.COUNTRY Then
                ds = GetDataSet4SP("AutoListCountry", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.TENDER Then
                ds = GetDataSet4SP("AutoListTender", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRINTGROUPSETTINGS Then
                ds = GetDataSet4SP("AutoListPrintGroupSettings", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.MANUALRECEIPTBOOK Then
                ds = GetDataSet4SP("AutoListManualReceiptBook", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.SCHEMECATEGORY Then
                ds = GetDataSet4SP("AutoListSchemeCategory", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.CLPCARDTYPE Then
                ds = GetDataSet4SP("AutoListClpCardTypes", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.TPA Then
                ds = GetDataSet4SP("AutoListInsuranceTPA", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.TREATMENT Then
                ds = GetDataSet4SP("AutoListInsuranceTreatment", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.CoverageGroup Then
                ds = GetDataSet4SP("AutoListInsuranceCoverageGroup", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.NETWORK Then
                ds = GetDataSet4SP("AutoListInsuranceNetwork", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PLAN Then
                ds = GetDataSet4SP("AutoListInsurancePlan", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.DIAGNOSIS Then
                ds = GetDataSet4SP("AutoListInsuranceDiagnosis", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.MARGINMATRIX Then
                ds = GetDataSet4SP("autolistMarginMatrix", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.BILLINFO Then
                ' These three masters forward every ExtraParam entry to their procedure unchanged.
                ' The row-filter step later leaves them with no filter, so the same entries do not
                ' also narrow the rows.
                If Not ExtraParam Is Nothing Then
                    Dim ms As MyParameter
                    For Each ms In ExtraParam
                        Myparam.Add(New MyParameter(ms.ParameterName, ms.parameterValue))
                    Next
                End If
                ds = GetDataSet4SP("FixedAutolistBillinfo", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.PENDINGCCN Then
                If Not ExtraParam Is Nothing Then
                    Dim ms As MyParameter
                    For Each ms In ExtraParam
                        Myparam.Add(New MyParameter(ms.ParameterName, ms.parameterValue))
                    Next
                End If
                ds = GetDataSet4SP("FixedAutolistPendingCCNinfo", Myparam, mycon, Nothing)
            ElseIf Master = AUTOLISTMASTER.SCHEMEGROUP Then
                If Not ExtraParam Is Nothing Then
                    Dim ms As MyParameter
                    For Each ms In ExtraParam
                        Myparam.Add(New MyParameter(ms.ParameterName, ms.parameterValue))
                    Next
                End If
                ds = GetDataSet4SP("AutolistSchemeGroup", Myparam, mycon, Nothing)
            End If

            ' All filtering happens in a DataView over the first result table, so the procedure's
            ' rows themselves are never removed. If no branch above assigned ds, this line throws
            ' and the outer Catch clears the cell.
            Dim mydv As New DataView(ds.Tables(0))
            ' TAX rows are narrowed to the requested type through the [Tax For] column unless
            ' ttype is TaxType.All. This filter is replaced whenever the view is rebuilt or
            ' refiltered below.
            If Master = AUTOLISTMASTER.TAX Then
                If Not ttype = TaxType.All Then
                    mydv.RowFilter = "[Tax For]=" & ttype
                End If
            End If

            ' Product rows are kept only where OrgDB equals the quoted Database name, so a
            ' database named Main gives the filter OrgDB='Main'. Each loop pass replaces the
            ' filter rather than adding to it. Fil keeps the text so it can be applied again after
            ' the view is rebuilt.
            If Not MultiOrgProduct Then
                If UBound(CommonDb) > 1 And Master = AUTOLISTMASTER.PRODUCT Then
                    If Not MyOrgParameter Is Nothing Then
                        Dim ms As MyParameter
                        For Each ms In MyOrgParameter
                            Fil = "OrgDB=" & ms.parameterValue & ""
                            mydv.RowFilter = Fil
                        Next
                    End If
                Else
                    If Not MyOrgParameter Is Nothing Then
                        Dim ms As MyParameter
                        For Each ms In MyOrgParameter
                            MyStruct = GetAutoliststruct("Formid = " & Master & " and  FieldId=" & ms.ParameterName)
                            Fil = "[" & MyStruct.FieldCaption & "]=" & ms.parameterValue & ""
                            mydv.RowFilter = Fil
                        Next
                    End If
                End If
            End If

            ' Salesman lists are split on IsInternalSalesrep. Only the BILLSTATUSTRACKING form
            ' sees reps with 1; every other form sees reps with 0. The condition is applied last,
            ' after all other filters are built.
            If Master = AUTOLISTMASTER.SALESMAN Then
                If UCase(Activefrm.Name) = "BILLSTATUSTRACKING" Then
                    Criteria = "[IsInternalSalesrep]=1"
                Else
                    Criteria = "[IsInternalSalesrep]=0"
                End If
            End If

            ' Each ExtraParamWithSign entry carries its own operator in the value, and its
            ' ParameterName is a field id looked up in the autolist definition to get the column
            ' caption. Example: entries ("4", "> 10") and ("5", "<> 'X'") with captions Qty and
            ' Code give [Qty] > 10 and [Code] <> 'X'.
            Dim Criteria1 As String = ""
            If Not ExtraParamWithSign Is Nothing Then
                Dim ms As MyParameter
                For Each ms In ExtraParamWithSign
                    MyStruct = GetAutoliststruct("Formid = " & Master & " and  FieldId=" & ms.ParameterName)
                    If Criteria1 = "" Then
                        Criteria1 = "[" & MyStruct.FieldCaption & "] " & ms.parameterValue & ""
                    Else
                        Criteria1 = Criteria1 & " and [" & MyStruct.FieldCaption & "] " & ms.parameterValue & ""
                    End If
                Next
            End If

            ' AddlParam is joined with or, and DataView expressions bind and more tightly than or.
            ' Example: [A]=1 and [B]=2 plus [C]=3 matches rows where both A and B hold, or where C
            ' holds.
            If Not Trim(AddlParam) = "" Then
                Criteria1 = Criteria1 & " or " & AddlParam
            End If

            ' Rebuilding the view clears any RowFilter set above, including the tax and org
            ' filters. The org condition is kept only by merging Fil into Criteria1 here, and only
            ' when MultiOrgProduct is False.
            If Not ExtraParam Is Nothing Then 'used for Location wise multiprice level is enabled.
                mydv = New DataView(ds.Tables(0))
                If Not MultiOrgProduct And Not Fil = "" Then
                    If Criteria1 = "" Then
                        Criteria1 = Fil
                    Else
                        Criteria1 = Criteria1 & " and " & Fil
                    End If
                End If
                If Not ExtraParam Is Nothing And Not Master = AUTOLISTMASTER.BATCH Then
                    If Not ExtraParam Is Nothing Then
                        Dim ms As MyParameter
                        For Each ms In ExtraParam
                            ' For a product, the four named parameters went to the procedure, so
                            ' they add no row filter. They only join the org filter Fil to
                            ' Criteria1 with "and".
                            If Master = AUTOLISTMASTER.PRODUCT And (ms.ParameterName = "@ValidLocation" Or UCase(ms.ParameterName) = "@VALIDCUSTOMER" Or UCase(ms.ParameterName) = "@REPACKCODE" Or UCase(ms.ParameterName) = "@INVALIDDIVISIONS") Then
                            ElseIf Master = AUTOLISTMASTER.BILLINFO Then
                                ' For BILLINFO, PENDINGCCN and SCHEMEGROUP, every pass empties
                                ' Criteria1. Their views therefore end unfiltered, even if
                                ' ExtraParamWithSign, AddlParam or Fil had added conditions.
                                Criteria1 = ""
                            ElseIf Master = AUTOLISTMASTER.PENDINGCCN Then
                                Criteria1 = ""
                            ElseIf Master = AUTOLISTMASTER.SCHEMEGROUP Then
                                Criteria1 = ""
                            Else
                                ' Every other entry becomes an equality test on the column whose
                                ' caption matches that field id, including numeric ids already
                                ' sent to a product procedure. The value is inserted as it stands,
                                ' so text values must already carry quotes. Example: ("7",
                                ' "'S01'") with caption Supplier adds [Supplier]='S01'.
                                MyStruct = GetAutoliststruct("Formid = " & Master & " and  FieldId=" & ms.ParameterName)
                                If Criteria1 = "" Then
                                    Criteria1 = "[" & MyStruct.FieldCaption & "]=" & ms.parameterValue & ""
                                Else
                                    Criteria1 = Criteria1 & " and [" & MyStruct.FieldCaption & "]=" & ms.parameterValue & ""
                                End If
                            End If
                        Next
                    End If
                End If
                mydv.RowFilter = Criteria1
            ElseIf Not ExtraParamWithSign Is Nothing Then
                mydv = New DataView(ds.Tables(0))
                mydv.RowFilter = Criteria1
            End If

            ' The salesman condition is placed in front of whatever Criteria1 holds and replaces
            ' the current filter. Example: on BILLSTATUSTRACKING with Criteria1 [Area]='N', the
            ' filter becomes [IsInternalSalesrep]=1 and [Area]='N'.
            If AUTOLISTMASTER.SALESMAN = Master Then mydv.RowFilter = Criteria & IIf(Criteria1 <> "", " and " & Criteria1, "")

            mydv.Table.AcceptChanges()
            ' If at least one row passes the filter, it is bound and the list is shown. If none
            ' pass, the final Else branch shortens or resets the cell text instead.
            If mydv.Count > 0 Then

                MyForms.FSpreadList.FpAutoList.Visible = True

                ' to display batch as it was truncated
                MyForms.FSpreadList.FpAutoList.ActiveSheet.DataAutoSizeColumns = False
                MyForms.FSpreadList.FpAutoList.DataSource = mydv
                ' Batch expiry dates are shown as MM/yy when BatchExpiryDateFormat says so; any
                ' other setting uses dd/MM/yy. The ExpiryDate column is found by its header text
                ' through LoadHeaderDetailsinHashTable and GetHeaderIndex.
                If Master = AUTOLISTMASTER.BATCH Then
                    Dim MyCellType As New DateTimeCellType With {.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.UserDefined, .TimeDefault = #3/26/2008 11:38:10 AM#}
                    If BatchExpiryDateFormat = "MM/yy" Then
                        MyCellType.UserDefinedFormat = "MM/yy"
                    Else
                        MyCellType.UserDefinedFormat = "dd/MM/yy"
                    End If
                    Dim ht As New Hashtable
                    LoadHeaderDetailsinHashTable(ht, MyForms.FSpreadList.FpAutoList)
                    MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(GetHeaderIndex("ExpiryDate", ht)).CellType = MyCellType
                End If

                ' AcSpCtrl keeps the grid being edited in a shared field. The no-match branch and
                ' the Catch block work through it, so it must be set before the list is shown.
                MyForms.FMDIForm = Activefrm.MdiParent
                AcSpCtrl = Activectrl
                ' The list width starts at 0 and grows by each applied column width below. The
                ' height is fixed at 212.
                MyForms.FSpreadList.FpAutoList.Width = 0
                MyForms.FSpreadList.FpAutoList.Height = 212

                'column widths for FixedProductAutoList || FixedCustomerAutoList

                If Master = AUTOLISTMASTER.PRODUCT And FixedProductAutoList Then
                    ' Multi-column search shows five columns at widths 50, 290, 100, 70 and 65,
                    ' which total 575 before padding.
                    If MultiColumSearchInProductAutolist Then
                        dt = New DataTable
                        Dim Col As New DataColumn("width", Type.GetType("System.Int32"))
                        dt.Columns.Add(Col)
                        Col = New DataColumn("Fieldid", Type.GetType("System.Int32"))
                        dt.Columns.Add(Col)
                        Dim dr As DataRow
                        dr = dt.NewRow
                        'to display multicolumn search autolist.
                        dr("Width") = 50
                        dr("Fieldid") = 1
                        dt.Rows.Add(dr)
                        dr = dt.NewRow
                        dr("Width") = 290
                        dr("Fieldid") = 2
                        dt.Rows.Add(dr)
                        dr = dt.NewRow
                        dr("Width") = 100
                        dr("Fieldid") = 3
                        dt.Rows.Add(dr)
                        dr = dt.NewRow
                        dr("Width") = 70
                        dr("Fieldid") = 4
                        dt.Rows.Add(dr)
                        dr = dt.NewRow
                        dr("Width") = 65
                        dr("Fieldid") = 5
                        dt.Rows.Add(dr)
                        dr = dt.NewRow

                    Else 'to show the laptop columns in autolist
                        If IsLaptop Then
                            ' Both IsLaptop tables hide fields 7 to 14 with width 0. The
                            ' stock-based table then shows field 15 at 130 wide, while the other
                            ' table hides 15 and shows field 16 at 90.
                            If Stock_Product = 0 Then 'stock_product 0 for stock based product 1 for non stock based product
                                'pcode, pname, class,CP,MRP,Tstock(qty),price0(value)
                                dt = New DataTable
                                Dim Col As New DataColumn("width", Type.GetType("System.Int32"))
                                dt.Columns.Add(Col)
                                Col = New DataColumn("Fieldid", Type.GetType("System.Int32"))
                                dt.Columns.Add(Col)
                                Dim dr As DataRow
                                dr = dt.NewRow
                                dr("Width") = 77
                                dr("Fieldid") = 1
                                dt.Rows.Add(dr)
                                dr = dt.NewRow
                                dr("Width") = 260
                                dr("Fieldid") = 2
                                dt.Rows.Add(dr)
                                dr = dt.NewRow
                                dr("Width") = 83
                                dr("Fieldid") = 3
                                dt.Rows.Add(dr)
                                dr = dt.NewRow
                                dr("Width") = 83
                                dr("Fieldid") = 4
                                dt.Rows.Add(dr)
                                dr = dt.NewRow
                                ' Under PackageId 2, the fifth column is 65 wide and the sixth is
                                ' 50. Other packages hide the fifth column and widen the sixth to
                                ' 65.
                                If PackageId = 2 Then 'retail
                                    dr("Width") = 65
                                    dr("Fieldid") = 5
                                Else
                                    dr("Width") = 0
                                    dr("Fieldid") = 5
                                End If
                                dt.Rows.Add(dr)
                                dr = dt.NewRow
                                If PackageId = 2 Then 'retail
                                    dr("Width") = 50
                                    dr("Fieldid") = 6
                                Else
                                    dr("Width") = 65
                                    dr("Fieldid") = 6
                                End If
                                dt.Rows.Add(dr)
                                dr = dt.NewRow
                                dr("Width") = 0
                                dr("Fieldid") = 7
                                dt.Rows.Add(dr)
                                dr = dt.NewRow
                                dr("Width") = 0
                                dr("Fieldid") = 8
                                dt.Rows.Add(dr)
                                dr = dt.NewRow
                                dr("Width") = 0
                                dr("Fieldid") = 9
                                dt.Rows.Add(dr)
                                dr = dt.NewRow
                                dr("Width") = 0
                                dr("Fieldid") = 10
                                dt.Rows.Add(dr)
                                dr = dt.NewRow
                                dr("Width") = 0
                                dr("Fieldid") = 11
                                dt.Rows.Add(dr)
                                dr = dt.NewRow
                                dr("Width") = 0
                                dr("Fieldid") = 12
                                dt.Rows.Add(dr)
                                dr = dt.NewRow
                                dr("Width") = 0
                                dr("Fieldid") = 13
                                dt.Rows.Add(dr)
                                dr = dt.NewRow
                                dr("Width") = 0
                                dr("Fieldid") = 14 'Sellingcase
                                dt.Rows.Add(dr)
                                dr = dt.NewRow
                                dr("Width") = 130
                                dr("Fieldid") = 15
                                dt.Rows.Add(dr)
                            Else
                                'pcode, pname, class,CP,MRP,Tstock(qty),price0(value)
                                dt = New DataTable
                                Dim Col As New DataColumn("width", Type.GetType("System.Int32"))
                                dt.Columns.Add(Col)
                                Col = New DataColumn("Fieldid", Type.GetType("System.Int32"))
                                dt.Columns.Add(Col)
                                Dim dr As DataRow
                                dr = dt.NewRow
                                dr("Width") = 77
                                dr("Fieldid") = 1
                                dt.Rows.Add(dr)
                                dr = dt.NewRow
                                dr("Width") = 260
                                dr("Fieldid") = 2
                                dt.Rows.Add(dr)
                                dr = dt.NewRow
                                dr("Width") = 83
                                dr("Fieldid") = 3
                                dt.Rows.Add(dr)
                                dr = dt.NewRow
                                dr("Width") = 83
                                dr("Fieldid") = 4
                                dt.Rows.Add(dr)
                                dr = dt.NewRow
                                If PackageId = 2 Then 'retail
                                    dr("Width") = 65
                                    dr("Fieldid") = 5
                                Else
                                    dr("Width") = 65
                                    dr("Fieldid") = 5
                                End If
                                dt.Rows.Add(dr)
                                dr = dt.NewRow
                                If PackageId = 2 Then 'retail
                                    dr("Width") = 65
                                    dr("Fieldid") = 6
                                Else
                                    dr("Width") = 65
                                    dr("Fieldid") = 6
                                End If
                                dt.Rows.Add(dr)
                                dr = dt.NewRow
                                dr("Width") = 0
                                dr("Fieldid") = 7
                                dt.Rows.Add(dr)
                                dr = dt.NewRow
                                dr("Width") = 0
                                dr("Fieldid") = 8
                                dt.Rows.Add(dr)
                                dr = dt.NewRow
                                dr("Width") = 0
                                dr("Fieldid") = 9
                                dt.Rows.Add(dr)
                                dr = dt.NewRow
                                dr("Width") = 0
                                dr("Fieldid") = 10
                                dt.Rows.Add(dr)
                                dr = dt.NewRow
                                dr("Width") = 0
                                dr("Fieldid") = 11
                                dt.Rows.Add(dr)
                                dr = dt.NewRow
                                dr("Width") = 0
                                dr("Fieldid") = 12
                                dt.Rows.Add(dr)
                                dr = dt.NewRow
                                dr("Width") = 0
                                dr("Fieldid") = 13
                                dt.Rows.Add(dr)
                                dr = dt.NewRow
                                dr("Width") = 0
                                dr("Fieldid") = 14 'Sellingcase
                                dt.Rows.Add(dr)
                                dr = dt.NewRow
                                dr("Width") = 0
                                dr("Fieldid") = 15 'cl/reg
                                dt.Rows.Add(dr)
                                dr = dt.NewRow
                                dr("Width") = 90 'Modification field
                                dr("Fieldid") = 16 'Modification field
                                dt.Rows.Add(dr)
                            End If
                        Else
                            ' The standard fixed product layout is 50, 290, 60 and 70, then 65 and
                            ' 65 under PackageId 2, or 50 and 50 otherwise. Example: PackageId 2
                            ' totals 600 and other packages total 570.
                            dt = New DataTable
                            Dim Col As New DataColumn("width", Type.GetType("System.Int32"))
                            dt.Columns.Add(Col)
                            Col = New DataColumn("Fieldid", Type.GetType("System.Int32"))
                            dt.Columns.Add(Col)
                            Dim dr As DataRow
                            dr = dt.NewRow

                            dr("Width") = 50
                            dr("Fieldid") = 1
                            dt.Rows.Add(dr)
                            dr = dt.NewRow
                            dr("Width") = 290
                            dr("Fieldid") = 2
                            dt.Rows.Add(dr)
                            'to display multicolumn search autolist.
                            dr = dt.NewRow
                            dr("Width") = 60
                            dr("Fieldid") = 3
                            dt.Rows.Add(dr)
                            'to display multicolumn search autolist.
                            dr = dt.NewRow
                            dr("Width") = 70
                            dr("Fieldid") = 4
                            dt.Rows.Add(dr)
                            dr = dt.NewRow
                            If PackageId = 2 Then 'retail
                                dr("Width") = 65
                                dr("Fieldid") = 5
                            Else
                                dr("Width") = 50
                                dr("Fieldid") = 5
                            End If
                            dt.Rows.Add(dr)
                            dr = dt.NewRow
                            If PackageId = 2 Then 'retail
                                dr("Width") = 65
                                dr("Fieldid") = 6
                            Else
                                dr("Width") = 50
                                dr("Fieldid") = 6
                            End If
                            dt.Rows.Add(dr)
                        End If
                    End If
                ElseIf Master = AUTOLISTMASTER.CUSTOMER And FixedCustomerAutoList And Not PackageId = 1 And Not PackageId = 6 Then
                    ' The customer table lists Fieldid out of order: 1, 2, 4, 5, 6, 7, 8, 3, then
                    ' 9 to 13. Because rows are applied by position, the third list column gets
                    ' width 50 and Tag 4, and the eighth is hidden with Tag 3. The visible widths
                    ' 55, 180, 50, 80, 400 and 60 total 825.
                    dt = New DataTable
                    Dim Col As New DataColumn("width", Type.GetType("System.Int32"))
                    dt.Columns.Add(Col)
                    Col = New DataColumn("Fieldid", Type.GetType("System.Int32"))
                    dt.Columns.Add(Col)
                    Dim dr As DataRow
                    dr = dt.NewRow
                    dr("Width") = 55
                    dr("Fieldid") = 1
                    dt.Rows.Add(dr)
                    dr = dt.NewRow
                    dr("Width") = 180
                    dr("Fieldid") = 2
                    dt.Rows.Add(dr)
                    dr = dt.NewRow
                    dr("Width") = 50
                    dr("Fieldid") = 4
                    dt.Rows.Add(dr)
                    dr = dt.NewRow
                    dr("Width") = 80
                    dr("Fieldid") = 5
                    dt.Rows.Add(dr)
                    dr = dt.NewRow
                    dr("Width") = 400
                    dr("Fieldid") = 6
                    dt.Rows.Add(dr)
                    dr = dt.NewRow
                    dr("Width") = 0
                    dr("Fieldid") = 7
                    dt.Rows.Add(dr)
                    dr = dt.NewRow
                    dr("Width") = 0
                    dr("Fieldid") = 8
                    dt.Rows.Add(dr)

                    dr = dt.NewRow
                    dr("Width") = 0
                    dr("Fieldid") = 3
                    dt.Rows.Add(dr)
                    dr = dt.NewRow
                    dr("Width") = 0
                    dr("Fieldid") = 9
                    dt.Rows.Add(dr)

                    dr = dt.NewRow
                    dr("Width") = 0
                    dr("Fieldid") = 10
                    dt.Rows.Add(dr)
                    dr = dt.NewRow
                    dr("Width") = 0
                    dr("Fieldid") = 11
                    dt.Rows.Add(dr)

                    dr = dt.NewRow
                    dr("Width") = 0
                    dr("Fieldid") = 12
                    dt.Rows.Add(dr)
                    dr = dt.NewRow
                    dr("Width") = 60
                    dr("Fieldid") = 13
                    dt.Rows.Add(dr)

                ElseIf Master = AUTOLISTMASTER.BILLINFO Then
                    ' BILLINFO and PENDINGCCN share the same four widths: 60, 110, 70 and 50.
                    ' SCHEMEGROUP, below, uses two widths: 80 and 180.
                    dt = New DataTable
                    Dim Col As New DataColumn("width", Type.GetType("System.Int32"))
                    dt.Columns.Add(Col)
                    Col = New DataColumn("Fieldid", Type.GetType("System.Int32"))
                    dt.Columns.Add(Col)
                    Dim dr As DataRow
                    dr = dt.NewRow
                    dr("Width") = 60
                    dr("Fieldid") = 1
                    dt.Rows.Add(dr)
                    dr = dt.NewRow
                    dr("Width") = 110
                    dr("Fieldid") = 2
                    dt.Rows.Add(dr)
                    dr = dt.NewRow
                    dr("Width") = 70
                    dr("Fieldid") = 3
                    dt.Rows.Add(dr)
                    dr = dt.NewRow
                    dr("Width") = 50
                    dr("Fieldid") = 4
                    dt.Rows.Add(dr)
                ElseIf Master = AUTOLISTMASTER.PENDINGCCN Then
                    dt = New DataTable
                    Dim Col As New DataColumn("width", Type.GetType("System.Int32"))
                    dt.Columns.Add(Col)
                    Col = New DataColumn("Fieldid", Type.GetType("System.Int32"))
                    dt.Columns.Add(Col)
                    Dim dr As DataRow
                    dr = dt.NewRow
                    dr("Width") = 60
                    dr("Fieldid") = 1
                    dt.Rows.Add(dr)
                    dr = dt.NewRow
                    dr("Width") = 110
                    dr("Fieldid") = 2
                    dt.Rows.Add(dr)
                    dr = dt.NewRow
                    dr("Width") = 70
                    dr("Fieldid") = 3
                    dt.Rows.Add(dr)
                    dr = dt.NewRow
                    dr("Width") = 50
                    dr("Fieldid") = 4
                    dt.Rows.Add(dr)
                ElseIf Master = AUTOLISTMASTER.SCHEMEGROUP Then
                    dt = New DataTable
                    Dim Col As New DataColumn("width", Type.GetType("System.Int32"))
                    dt.Columns.Add(Col)
                    Col = New DataColumn("Fieldid", Type.GetType("System.Int32"))
                    dt.Columns.Add(Col)
                    Dim dr As DataRow
                    dr = dt.NewRow
                    dr("Width") = 80
                    dr("Fieldid") = 1
                    dt.Rows.Add(dr)
                    dr = dt.NewRow
                    dr("Width") = 180
                    dr("Fieldid") = 2
                    dt.Rows.Add(dr)
                Else
                    ' Myparam is replaced here, since the search parameters are no longer needed.
                    ' For each width row, the loop below reads the width from the first column and
                    ' the field id from the second.
                    Myparam = New MyParameterCollection
                    Myparam.Add(New MyParameter("@FormID", Master))
                    Dim mds As DataSet = GetDataSet4SP("AutolistWidth", Myparam, mycon, Nothing)
                    dt = mds.Tables(0)
                End If
                ReSetFocusIndicator(MyForms.FSpreadList.FpAutoList)
                ' Width rows beyond the list's column count are skipped, so they add nothing to
                ' the total. Each applied row sets the column width, stores the Fieldid in the
                ' column Tag, and adds the width to the list width.
                For i As Integer = 0 To dt.Rows.Count - 1
                    If i <= MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns.Count - 1 Then
                        MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(i).VerticalAlignment = CellVerticalAlignment.Center
                        MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(i).Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
                        MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(i).Width = dt.Rows(i).Item(0)
                        MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(i).Tag = dt.Rows(i).Item(1)
                        MyForms.FSpreadList.FpAutoList.Width += dt.Rows(i).Item(0)
                        ' When the search field came from CustomizeFieldOrder (Tag 0),
                        ' SearchColumn is turned into a column index by counting nonzero-width
                        ' columns in j. Example: widths 50, 0, 290 and SearchColumn 2. Column 0
                        ' makes j 1, column 1 is skipped, column 2 makes j 2, so SearchColumn
                        ' becomes 1. Later columns push j past it, so it is not changed again.
                        If RowTag Then
                            If Val(Activectrl.ActiveSheet.Rows(Activectrl.ActiveSheet.ActiveRowIndex).Tag) = 0 Then
                                If Not MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(i).Width = 0 Then j += 1
                                If j = SearchColumn Then SearchColumn = j - 1
                            End If
                        Else
                            If Val(Activectrl.ActiveSheet.Columns(Activectrl.ActiveSheet.ActiveColumnIndex).Tag) = 0 Then
                                If Not MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(i).Width = 0 Then j += 1
                                If j = SearchColumn Then SearchColumn = j - 1
                            End If
                        End If
                    End If
                Next
                ' SearchColumn is clamped to the last list column. Example: 7 with five columns
                ' becomes 4.
                If SearchColumn >= MyForms.FSpreadList.FpAutoList.ActiveSheet.ColumnCount Then SearchColumn = MyForms.FSpreadList.FpAutoList.ActiveSheet.ColumnCount - 1
                ' The grid gets 2 pixels of padding, plus 27 more when serial numbers are shown,
                ' and the form adds 2 on top of that. Example: the multi-column product list gives
                ' 575 + 2 + 27 = 604 for the grid and 606 for the form.
                MyForms.FSpreadList.FpAutoList.Width += 2

                '************<<<<<<<*******************<<<<<<<*****************>>>>>>>***********>>>>>>>>
                'columnheader has two cells.one to show serial number and the other one which displayes the label 
                'BY SETTING ROWHEADER ON AND COLUMN TO 1, (IT WILL HAVE 30PIXELS WIDTH),THE SERIAL NUMBER IS  DISPLAY IN THE COLUMN HEADER.
                ' IF SHOWSERIALNUMBERINAUTOLIST IS SET TO FALSE THEN ROWHEADER IS OFF

                If Globe.ShowSerialNumberInAutoList Then
                    MyForms.FSpreadList.FpAutoList.ActiveSheet.RowHeader.Visible = True
                    MyForms.FSpreadList.FpAutoList.ActiveSheet.RowHeader.Columns(0).Width = 25
                Else
                    MyForms.FSpreadList.FpAutoList.ActiveSheet.RowHeader.Visible = False
                End If

                ' Except on the fixed customer list, the search column is painted red. This uses
                ' SearchMode, not the remapped SearchColumn, so SearchMode must lie between 1 and
                ' the column count.
                If FixedCustomerAutoList And Master = AUTOLISTMASTER.CUSTOMER And Not PackageId = 1 And Not PackageId = 6 Then
                Else
                    MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(SearchMode - 1).ForeColor = Color.Red 'SearchMode -1 because FpAutoList starts from zero
                End If

                '************<<<<<<<*******************<<<<<<<*****************>>>>>>>***********>>>>>>>>

                'displaying serial number in the first column
                If Globe.ShowSerialNumberInAutoList Then
                    ' Row header numbers are written for at most the first ten rows. More than ten
                    ' rows numbers only the first nine, while ten or fewer numbers every row.
                    ' Example: 25 rows are labelled 1 to 9, and 7 rows are labelled 1 to 7.
                    Dim RecordCount As Integer
                    If mydv.Count > 10 Then
                        RecordCount = 9
                    Else
                        RecordCount = mydv.Count
                    End If

                    For intn As Integer = 0 To RecordCount - 1
                        MyForms.FSpreadList.FpAutoList.ActiveSheet.RowHeader.Cells(intn, 0).Text = intn + 1
                    Next
                End If
                If Globe.ShowSerialNumberInAutoList Then
                    MyForms.FSpreadList.FpAutoList.Width += 27
                End If

                If MyForms.FMDIForm Is Nothing Then MyForms.FMDIForm = Activefrm.MdiParent
                ' The font follows the edited grid's font. The form is then sized 2 pixels larger
                ' than the grid in each direction, and every column is frozen so none of them
                ' scroll sideways.
                SetFont4AutoList(MyForms.FSpreadList, Activectrl.Font)
                MyForms.FSpreadList.Height = MyForms.FSpreadList.FpAutoList.Height + 2
                MyForms.FSpreadList.Width = MyForms.FSpreadList.FpAutoList.Width + 2
                MyForms.FSpreadList.FpAutoList.ActiveSheet.FrozenColumnCount = MyForms.FSpreadList.FpAutoList.ActiveSheet.ColumnCount
                MyForms.FSpreadList.StartPosition = FormStartPosition.Manual

                ' X is added to Top and Y to Left, so X is the vertical offset and Y the
                ' horizontal one. Example: a form at Y 40 with caption height 20, menu bar 24 and
                ' X 150 puts the list at Top 40 + 40 + 24 + 150 = 254. A form at Y 0 or less uses
                ' only 20 + 24 + 150 = 194.
                If Activefrm.Location.Y > 0 Then
                    MyForms.FSpreadList.StartPosition = FormStartPosition.Manual
                    MyForms.FSpreadList.Top = Activefrm.Location.Y + (SystemInformation.CaptionHeight * 2) + Globe.MenuBarHeight + X
                Else
                    MyForms.FSpreadList.StartPosition = FormStartPosition.Manual
                    MyForms.FSpreadList.Top = SystemInformation.CaptionHeight + Globe.MenuBarHeight + X
                End If
                ' Left is the form's X plus 6 plus Y. Example: form X 10 and Y 300 give 316.
                MyForms.FSpreadList.Left = 6 + Activefrm.Location.X + Y
                MyForms.FSpreadList.FpAutoList.ActiveSheet.DataAutoSizeColumns = False
                ' The row count is set to the view count, the first row is selected across every
                ' column and scrolled into view, and the active row's header takes the selection
                ' colour, so the highlight covers the serial number too.
                MyForms.FSpreadList.FpAutoList.ActiveSheet.RowCount = mydv.Count
                MyForms.FSpreadList.FpAutoList.ActiveSheet.OperationMode = OperationMode.SingleSelect
                MyForms.FSpreadList.FpAutoList.ActiveSheet.AddSelection(0, 0, 1, MyForms.FSpreadList.FpAutoList.ActiveSheet.ColumnCount)
                MyForms.FSpreadList.FpAutoList.ShowCell(0, 0, 0, 0, VerticalPosition.Top, HorizontalPosition.Nearest)
                MyForms.FSpreadList.FpAutoList.ActiveSheet.RowHeader.Cells(MyForms.FSpreadList.FpAutoList.ActiveSheet.ActiveRowIndex, 0).BackColor = MyForms.FSpreadList.FpAutoList.ActiveSheet.SelectionBackColor
                MyForms.FSpreadList.Show()
                ' IsShowing becomes True only after Show. The next keystroke's call then skips
                ' recreating the forms, and a no-match call is allowed to trim the text.
                IsShowing = True
                AcSpCtrl.ActiveSheet.SetActiveCell(SpreadRowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex)

                MyStruct = GetAutoliststruct("Formid = " & Master & " and FieldCaption = '" & MyForms.FSpreadList.FpAutoList.ActiveSheet.Columns(SearchMode - 1).Label & "'")
                ' The edited cell is made active again and left in permanent, non-replacing edit
                ' mode before focus moves to the list form.
                AcSpCtrl.EditModeReplace = False
                AcSpCtrl.EditModePermanent = True
                MyForms.FSpreadList.Focus()

                ' Enter is mapped to MoveToNextColumnWrap in the edited grid, both when the grid
                ' has focus and when a control inside it has focus.
                Dim m As New InputMap
                m = AcSpCtrl.GetInputMap(Global.FarPoint.Win.Spread.InputMapMode.WhenFocused)
                m.Put(New Keystroke(Keys.Enter, Keys.None), FarPoint.Win.Spread.SpreadActions.MoveToNextColumnWrap)
                m = AcSpCtrl.GetInputMap(Global.FarPoint.Win.Spread.InputMapMode.WhenAncestorOfFocused)
                m.Put(New Keystroke(Keys.Enter, Keys.None), FarPoint.Win.Spread.SpreadActions.MoveToNextColumnWrap)
            Else
                ' No rows matched. If AcSpCtrl was never set, the call returns; otherwise AcSpCtrl
                ' is switched to the current grid.
                If AcSpCtrl Is Nothing Then Exit Sub
                AcSpCtrl = Activectrl
                ' With text in the cell and a list already showing, AutoCorrect removes one
                ' character per call and recurses until a search matches or the text is used up,
                ' so the depth never exceeds the text length. Without AutoCorrect, the list state
                ' is reset but the typed text stays in the cell.
                If Not AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text = "" And IsShowing Then
                    ' Example: "parax" with no match becomes "para", and the search is repeated
                    ' with the same tax type and criteria. Trimming down to empty stops the search.
                    If AutoCorrect Then
                        If Len(AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text) > 0 Then
                            AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text = Mid(AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text, 1, Len(AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text) - 1)
                            If Len(AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text) > 0 Then
                                ShowAutoSuggestBox4SpreadFA(Activefrm, Activectrl, X, Y, Master, RowIndex, RowTag, Ev, ExtraParam, Ev2, AutoCorrect, style, AssignExtraInfo, ExtraParamWithSign, DB, MultiOrgProduct, ttype, AddlParam)
                            End If
                        End If
                    Else
                        IsShowing = False
                        AcSpCtrl.EditModeReplace = False
                        AcSpCtrl.EditModePermanent = True
                        AcSpCtrl.ActiveSheet.SetActiveCell(SpreadRowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex, True)
                        AcSpCtrl.Focus()
                    End If
                ElseIf Not AutoCorrect Then
                    ' Empty cell, or no list showing, without AutoCorrect: the list is hidden, the
                    ' cell Tag is emptied, and the cursor returns to the cell with its text kept.
                    If MyForms.FSpreadList.Visible Then MyForms.FSpreadList.Hide()
                    IsShowing = False
                    AcSpCtrl.EditModeReplace = False
                    AcSpCtrl.EditModePermanent = True
                    AcSpCtrl.ActiveSheet.Cells(SpreadRowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Tag = ""
                    AcSpCtrl.ActiveSheet.SetActiveCell(SpreadRowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex, True)
                    AcSpCtrl.Focus()
                Else
                    ' AutoCorrect with an empty cell or no list showing: edit mode goes back to
                    ' replace, and the autolist definition is looked up by SearchName when it is
                    ' set, or by SearchMode otherwise. The cell Tag is emptied, and a single typed
                    ' character is erased.
                    IsShowing = False
                    AcSpCtrl.EditModePermanent = False
                    AcSpCtrl.EditModeReplace = True
                    If SearchName = Nothing Then
                        MyStruct = GetAutoliststruct("Formid = " & Master & " and CustomizeFieldOrder= " & SearchMode)
                    Else
                        MyStruct = GetAutoliststruct("Formid = " & Master & " and Fieldcaption = '" & SearchName & "'")
                    End If

                    AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Tag = ""
                    If Len(AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text) = 1 Then
                        ' HideSpreadList is raised only while the cell is being cleared and is
                        ' lowered straight after.
                        HideSpreadList = True
                        AcSpCtrl.ActiveSheet.Cells(RowIndex, AcSpCtrl.ActiveSheet.ActiveColumnIndex).Text = ""
                        HideSpreadList = False
                    End If
                    SetFocusIndicator(AcSpCtrl)
                    If MyForms.FSpreadList.Visible Then MyForms.FSpreadList.Hide()
                End If
            End If

        Catch ex As Exception
            ' If SpreadRowIndex lies past the last grid row, only the active cell and focus are
            ' restored; otherwise the cell text and Tag are cleared first. Any error raised here,
            ' such as AcSpCtrl still being Nothing, is dropped.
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
            ' Finally disposes the result set. Only when DB was given does it put the shared
            ' connection back on Database; without DB, the connection stays where the start of the
            ' method left it.
            If Not ds Is Nothing Then ds.Dispose()
            If DB <> "" Then ' used for invoice defect list
                If Not UCase(Database) = UCase(UserCon.Database) Then UserCon.ChangeDatabase(Database)
            End If
        End Try
    End Sub

#End Region


End Class
