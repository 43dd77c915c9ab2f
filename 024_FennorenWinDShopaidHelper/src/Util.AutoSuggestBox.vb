' Shows a drop-down suggestion list under a DevExpress text box. It reads the autolist settings
' for the chosen master and turns the typed text into criteria and search-mode parameters. It then
' runs the stored procedure mapped to that master and filters the rows it returns. Column widths
' come from a hard-coded table or from the AutolistWidth procedure, and the popup is placed on
' screen relative to the control. The shared fields IsShowing, FSpreadList, FSearchIndex,
' SearchMode, FMDIForm and ACctrl carry the popup's state between calls. IsShowing decides whether
' the popup forms are rebuilt or reused.
Imports System.Data.SqlClient
Imports Shopaid4Sql
Imports Fennoren.DShopaid
Imports System.IO.Ports
Imports Fennoren.Win.DShopaid.PrintSettings
Imports Fennoren.Win.DShopaid
Imports System.Management
Imports System.Security.Cryptography.X509Certificates
Imports Fennoren.DShopaid.Data4Sql
Imports FarPoint.Win.Spread
Imports WindowsApplication1
Imports System.Web
Imports DevExpress.XtraEditors
Imports Fennoren.Win.DShopaid.ReportDesigner
Imports FarPoint.Win.Spread.CellType
Imports System.Windows.Forms.VisualStyles
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports FarPoint.Win.Spread.Model
Imports Fennoren.DShopaid.DataModel
Imports Fennoren.Win.Dshopaid.FacPack

Partial Public Class Util


    ''' <summary>
    ''' Looks up rows of the master given by Master that match the text of Activectrl and shows them
    ''' in the shared FSpreadList popup. ExtraParam either adds stored procedure parameters or
    ''' becomes column filters, depending on the master. X1 and Y1 shift the popup position when the
    ''' control sits inside a container. MultiOrgProduct set to True skips the organisation-database
    ''' filter for products. Errors are shown in a message box rather than thrown to the caller.
    ''' </summary>
    Public Shared Sub ShowAutoSuggestBox(ByVal Activefrm As System.Windows.Forms.Form, _
                     ByVal Activectrl As DevExpress.XtraEditors.TextEdit, ByVal Master As AUTOLISTMASTER, Optional ByVal ExtraParam As MyParameterCollection = Nothing, Optional ByVal Ev As MyEvent = Nothing, _
                     Optional ByVal X1 As Int16 = 0, Optional ByVal Y1 As Int16 = 0, Optional ByVal AssignExtraInfo As MyParameterCollection = Nothing, Optional ByVal ExtraParamWithSign As MyParameterCollection = Nothing, Optional ByVal DB As String = "", Optional ByVal MultiOrgProduct As Boolean = False)
        ' Declared outside the Try so that the Finally block can close it on every exit path.
        Dim cnn As IDbConnection
        Try
            ' The shared Ctrl value is set back to zero at the start of every lookup.
            Ctrl = 0
            ' The popup forms are rebuilt only while no list is showing. Any previous SpreadList
            ' and FrmSearchIndex are disposed first, so only one pair exists at a time. When
            ' IsShowing is already True, the existing list is reused and Ev is not reassigned to
            ' it.
            If IsShowing = False Then
                If Not FSpreadList Is Nothing Then
                    FSpreadList.Dispose()
                End If
                If Not FSearchIndex Is Nothing Then
                    FSearchIndex.Dispose()
                End If
                FSpreadList = New SpreadList
                ' The event object is handed to the list only when the list is newly created.
                FSpreadList.Ev = Ev
                FSearchIndex = New FrmSearchIndex
            End If


            ' The connection is opened before the HideSpreadList check, so the early exit below
            ' still goes through the Finally that closes it.
            cnn = GetConnection()
            cnn.Open()
            ' With HideSpreadList set, the method stops after opening the connection and any popup
            ' rebuild, and runs no query.
            If HideSpreadList = True Then
                Exit Sub
            End If
            ' Loads the autolist row whose Formid is the integer value of Master and whose
            ' Searchmode is 1. Its FieldId supplies the default search column.
            Dim act As New Fennoren.DShopaid.Data4Sql.MasterAutolist("Formid = " & CInt(Master) & " and  Searchmode=1", cnn, Nothing, False)
            Dim PrmCol As MyParameterCollection
            Try
                ' SearchMode is a 1-based field number. It is used later as SearchMode - 1 to pick
                ' the grid column that is coloured red.
                SearchMode = act.FieldId
                ' A non-zero Tag on the text box's parent overrides the default, so one master can
                ' be searched on different fields from different containers. Example: Tag "3"
                ' makes SearchMode 3, which highlights grid column 2. A Tag of Nothing converts to
                ' 0 and keeps the default. A non-numeric Tag raises an error that the inner Catch
                ' reports.
                If Convert.ToInt32(Activectrl.Parent.Tag) <> 0 Then
                    SearchMode = Convert.ToInt32(Activectrl.Parent.Tag)
                End If
                PrmCol = New MyParameterCollection
                ' Surrounding spaces are trimmed, so " ab " searches the same as "ab".
                Dim Mytext As String = Trim(Activectrl.Text)
                ' The criteria value doubles single quotes, turns each asterisk into % and appends
                ' a trailing %. Example: "O'Ne*l" becomes "O''Ne%l%". Empty text becomes just "%".
                PrmCol.Add(New MyParameter("@Criteria", Replace(Replace(Mytext, "'", "''"), "*", "%") & "%"))
                PrmCol.Add(New MyParameter("@SearchMode", SearchMode))
            Catch EX As Exception
                ' The error is shown and the lookup is abandoned.
                DevExpress.XtraEditors.XtraMessageBox.Show(FormatErrorMessage(EX, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End Try
            Dim ds As DataSet
            Dim myPrmCol As MyParameterCollection
            ' OrgDB starts as Nothing and is set only when the organisation-database filter is
            ' built below.
            Dim OrgDB As String
            Dim FilterCriteria As String
            ' Products take extra steps. The procedure depends on FixedProductAutoList and
            ' IsLaptop, and a multi-database setup prepares an OrgDB filter for the result.
            If Master = AUTOLISTMASTER.PRODUCT Then
                If FixedProductAutoList = True Then
                    ' Only entries named @ValidLocation or @REPACKCODE are copied as procedure
                    ' parameters here; the @REPACKCODE match ignores case. The loop stops at the
                    ' first @REPACKCODE entry, so entries after it are not examined.
                    If Not ExtraParam Is Nothing Then
                        For Each Para As MyParameter In ExtraParam
                            If Para.ParameterName = "@ValidLocation" Then
                                PrmCol.Add(New MyParameter(Para.ParameterName, Para.parameterValue))
                            ElseIf UCase(Para.ParameterName) = "@REPACKCODE" Then
                                PrmCol.Add(New MyParameter(Para.ParameterName, Para.parameterValue))
                                Exit For
                            End If
                        Next
                    End If
                    ' The fixed product procedures always receive the current PackageId.
                    PrmCol.Add(New MyParameter("@Packageid", PackageId))
                    If Not ExtraParam Is Nothing And Not (Master = AUTOLISTMASTER.BATCH) Then
                        ' An entry named "7" is passed as @validsupplier with every single quote
                        ' removed. Example: "'S01'" becomes "S01".
                        For Each Para As MyParameter In ExtraParam
                            If Master = AUTOLISTMASTER.PRODUCT And Para.ParameterName = "7" Then
                                FilterCriteria = Replace(Para.parameterValue, "'", "")
                                PrmCol.Add(New MyParameter("@validsupplier", FilterCriteria))
                                ' FilterCriteria serves only as a scratch variable here; it is
                                ' emptied again before the filter is built.
                                FilterCriteria = ""
                            End If
                        Next
                    End If

                    ' On a laptop, ShowOfferProduct takes precedence over NewItem. When neither is
                    ' set, no offer or new-item parameter is added.
                    If IsLaptop = True Then
                        If ShowOfferProduct = True Then
                            PrmCol.Add(New MyParameter("@ShowOfferItemsOnly", 1))
                        ElseIf NewItem = True Then
                            PrmCol.Add(New MyParameter("@ShowOfferItemsOnly", 0))
                            PrmCol.Add(New MyParameter("@NewItemDays", 1))
                        End If
                        ds = GetDataSet4SP("Dsp_FixedAutoListProduct4laptop", PrmCol, cnn, Nothing)
                    Else
                        ds = GetDataSet4SP("Dsp_FixedAutoListProduct", PrmCol, cnn, Nothing)
                    End If

                Else
                    ' Without the fixed list, products use only the criteria and search-mode
                    ' parameters.
                    ds = GetDataSet4SP("AutoListProduct", PrmCol, cnn, Nothing)
                End If
                ' When products are not multi-org and the upper bound of CommonDb is above 1, one
                ' entry keyed "13" holds the current Database name in single quotes. Example:
                ' Database "Shop2" gives "'Shop2'". It is turned into a row filter once the data
                ' set has been loaded.
                If MultiOrgProduct = False Then
                    If UBound(CommonDb) > 1 Then
                        myPrmCol = New MyParameterCollection
                        myPrmCol.Add(New MyParameter("13", "'" & Database & "'"))
                    End If
                End If
            ElseIf Master = AUTOLISTMASTER.CUSTOMER Then
                ' Every master from here on calls its own procedure with the same two parameters,
                ' @Criteria and @SearchMode. A Master that matches no branch leaves ds as Nothing,
                ' so building the view below raises an error that the outer Catch shows.
                ds = GetDataSet4SP("AutoListCustomer", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.SUPPLIER Then
                ds = GetDataSet4SP("AutoListSupplier", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.MANUFACTURER Then
                ds = GetDataSet4SP("AutoListManufacturer", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.COMPANY Then
                ds = GetDataSet4SP("AutoListCompany", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.AREA Then
                ds = GetDataSet4SP("AutoListArea", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.BANK Then
                ds = GetDataSet4SP("AutoListBank", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.LOCATION Then
                ds = GetDataSet4SP("AutoListLocation", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.SALESMAN Then
                ds = GetDataSet4SP("AutoListSalesRep", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.USER Then
                ds = GetDataSet4SP("AutoListUser", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.TAX Then
                ds = GetDataSet4SP("AutoListTax", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.MASTERFORM Then
                ds = GetDataSet4SP("AutoListMasterForm", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.CITY Then
                ds = GetDataSet4SP("AutoListCity", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.CREDITDEBITMASTER Then
                ds = GetDataSet4SP("AutoListCreditDebitMaster", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.TRANSACTIONMASTER Then
                ds = GetDataSet4SP("AutoListTransactionMaster", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.CARDTYPE Then
                ds = GetDataSet4SP("AutoListCardType", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.OPTIONGROUP Then
                ds = GetDataSet4SP("AutoListOptionGroup", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.OPTIONHEADER Then
                ds = GetDataSet4SP("AutoListOptionHeader", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.OPTIONPARAMETER Then
                ds = GetDataSet4SP("AutoListOptionParameter", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.DIVISION Then
                ds = GetDataSet4SP("AutoListDivision", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.ROLE Then
                ds = GetDataSet4SP("AutoListRole", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.RATEMASTER Then
                ds = GetDataSet4SP("AutoListRateMaster", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.UNITDESC Then
                ds = GetDataSet4SP("AutoListUnitDescription", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.RACK Then
                ds = GetDataSet4SP("AutoListRackMaster", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.REPORTINPUTPARAMETER Then
                ds = GetDataSet4SP("AutoListReportInputParameter", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.REPORTSETTING Then
                ds = GetDataSet4SP("AutoListReportsSetting", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.PIVOTREPORTSETTING Then
                ds = GetDataSet4SP("AutoListPivotReportSettings", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.CATEGORYMASTER Then
                ds = GetDataSet4SP("AutoListCategory", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.SUBCATEGORY Then
                ds = GetDataSet4SP("AutoListSubCategory", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.BRANDMASTER Then
                ds = GetDataSet4SP("AutoListBrandMaster", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.STORE Then
                ds = GetDataSet4SP("AutoListStore", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.TRANSPORT Then
                ds = GetDataSet4SP("AutoListTransport", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.CBANK Then
                ds = GetDataSet4SP("AutoListCBank", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.BATCH Then
                ' Only the first ExtraParam value is sent, as @PCode. For this master ExtraParam
                ' must be given; with Nothing the loop raises an error that the outer Catch
                ' reports.
                For Each Para As MyParameter In ExtraParam
                    PrmCol.Add(New MyParameter("@PCode", Para.parameterValue))
                    Exit For
                Next
                ds = GetDataSet4SP("AutoListBatch", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.ADJUSTMENTMASTER Then
                ds = GetDataSet4SP("AutoListAdjustmentMaster", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.DRUGMANUFACTURER Then
                ds = GetDataSet4SP("AutoListDrugManufacturer", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.DRUG Then
                ds = GetDataSet4SP("AutoListMasterDrug", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTDRUGCOMBINATION Then
                ds = GetDataSet4SP("AutoListProductDrugCombination", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.DRUGSTRENGTH Then
                ds = GetDataSet4SP("AutoListMasterDrugStrength", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.CUSTOMER_ADVANCE_CHEQUELIST Then
                ds = GetDataSet4SP("AutoListCustomerAdvanceChequeList", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.SUPPLIER_ADVANCE_CHEQUELIST Then
                ds = GetDataSet4SP("AutoListSupplierAdvanceChequeList", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.DESIGNATION Then
                ds = GetDataSet4SP("AutoListDesignation", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.EMPLOYEE Then
                ds = GetDataSet4SP("AutoListEmployee", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.NAMEPREFIX Then
                ds = GetDataSet4SP("AutoListPrefix", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.SMSEVENT Then
                ds = GetDataSet4SP("AutoListSMSEvent", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.SMSEVENTINPUTPARAMETER Then
                ds = GetDataSet4SP("AutoListSMSEventInputParameter", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.CHEQUEPRINTTEMPLATE Then
                ds = GetDataSet4SP("AutoListChequePrintTemplate", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.CHEQUEBOOKMASTER Then
                ds = GetDataSet4SP("AutoListChequeBookMaster", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTDRUG Then
                ds = GetDataSet4SP("AutoListProductDrug", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.BATCHATTRIBUTE Then
                ds = GetDataSet4SP("AutoListBatchAttribute", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.BATCHATTRIBUTEVALUE Then
                ds = GetDataSet4SP("AutoListBatchAttributeValue", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.DOCTOR Then
                ds = GetDataSet4SP("AutoListDoctor", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.COUPON Then
                ds = GetDataSet4SP("AutoListCoupon", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.CUSTOMERCATEGORY Then
                ds = GetDataSet4SP("AutoListCustomerCategory", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.SUPPLIERCATEGORY Then
                ds = GetDataSet4SP("AutoListSupplierCategory", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.MARQUEEHEADER Then
                ds = GetDataSet4SP("AutoListMarqueeHeader", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.PHYSICALINVENTORY Then
                ds = GetDataSet4SP("AutoListPhysicalInventory", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTATTRIBUTEVALUE Then
                ' This master is served by the same procedure as BATCHATTRIBUTEVALUE.
                ds = GetDataSet4SP("AutoListBatchAttributeValue", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.BATCHPRODUCTATTRIBUTE Then
                ds = GetDataSet4SP("AutoListBatchProductAttribute", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.PHYSICALINVENTORYPRODUCTS Then
                ds = GetDataSet4SP("AutoListPhysicalInventoryProducts", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.REGIONALMANAGER Then
                ds = GetDataSet4SP("AutoListRegionalManager", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.AREAMANAGER Then
                ds = GetDataSet4SP("AutoListAreaManager", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTRATEGROUP Then
                ds = GetDataSet4SP("AutoListProductrateGroup", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.CCHQMASTER Then
                ds = GetDataSet4SP("AutoListcchqMaster", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.CARDTYPE Then
                ds = GetDataSet4SP("AutoListCardTypeMaster", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.SCHEDULETYPE Then
                ds = GetDataSet4SP("AutoListScheduleType", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.SHORTCUT Then
                ds = GetDataSet4SP("AutoListShortcut", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.FALEDGER4PERIOD Then
                ds = GetDataSet4SP("AutoListFALegers4Period", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTORDERATTRIBUTEMASTER Then
                ds = GetDataSet4SP("AutoListProductOrderAttributeMaster", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTORDERATTRIBUTEVALUE Then
                ds = GetDataSet4SP("AutoListProductOrderAttributeValue", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTORDERATTRIBUTE Then
                ds = GetDataSet4SP("AutoListProductOrderAttribute", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTORDERATTRIBUTEVALUE4CO Then
                ds = GetDataSet4SP("AutoListProductOrderAttributeValue4CO", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.SUBCLASS Then
                ds = GetDataSet4SP("AutoListSubClass", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.STRENGTH Then
                ds = GetDataSet4SP("AutolistMasterStrength", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.FALEDGERS4VOUCHERS Then
                ds = GetDataSet4SP("AutoListFALedgers4Vouchers", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.FALEDGERS4VOUCHERSALL Then
                ds = GetDataSet4SP("AutoListFALedgers4VouchersAll", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.DELIVERYTYPE Then
                ds = GetDataSet4SP("AutoListDeliveryType", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.TABLEMASTER Then
                ds = GetDataSet4SP("AutoListTableMaster", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.TABLEMASTER4AUTOLIST Then
                ds = GetDataSet4SP("AutoListTableMaster4Autolist", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.BUNDLEPRODUCT Then
                ds = GetDataSet4SP("AutoListBundleProduct", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.PendingKOTTable Then
                ds = GetDataSet4SP("AutoListPendingKOTTable", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.HallMaster Then
                ds = GetDataSet4SP("AutoListHallMaster", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.MASTERGIFTVOUCHERTYPE Then
                ds = GetDataSet4SP("AutoListGiftVoucherType", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.GIFTVOUCHERDENOMINATION Then
                ds = GetDataSet4SP("AutoListGiftVoucherDenomination", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.REASONMASTER Then
                ds = GetDataSet4SP("AutoListMasterReason", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.ProductBriefAutolist Then
                ds = GetDataSet4SP("AutoListProductBrief", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.ProductionCentre Then
                ds = GetDataSet4SP("AutoListMasterProductionCentre", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.BILLBUSTERSCHEMES Then
                ds = GetDataSet4SP("AutoListBillBusterSchemes", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.PLANMASTER Then
                ds = GetDataSet4SP("AutoListMasterPlan", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.RECIPEMASTER Then
                ds = GetDataSet4SP("AutoListMasterRecipe", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRODUCTIONPRODUCT Then
                ds = GetDataSet4SP("AutoListProductionProduct", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.REPACKMASTER Then
                ds = GetDataSet4SP("AutoListRepackMaster", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRICELEVELMASTER Then
                ds = GetDataSet4SP("AutoListMasterPriceLevel", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.BARCODEPRINTSETTING Then
                ds = GetDataSet4SP("AutoListBarcodePrintSetting", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.SERVICEPACKAGE Then
                ds = GetDataSet4SP("AutoListMasterServicePackage", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.SHIFTMASTER Then
                ds = GetDataSet4SP("AutoListMasterShift", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.VEHICLEMASTER Then
                ds = GetDataSet4SP("AutoListVehicleMaster", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.VEHICLETYPE Then
                ds = GetDataSet4SP("AutoListVehicleType", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.COLOR Then
                ds = GetDataSet4SP("AutoListMasterColor", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.GENDER Then
                ds = GetDataSet4SP("AutoListMasterGender", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.SIZE Then
                ds = GetDataSet4SP("AutoListMasterSize", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.GIFTCARD Then
                ds = GetDataSet4SP("AutoListGiftCard", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.GIFTCARDTYPE Then
                ds = GetDataSet4SP("AutoListGiftCardTYPE", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.FACBLEDGERS4VOUCHERS Then
                ds = GetDataSet4SP("AutoListFACBLedgers4Vouchers", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.TOONLABEL Then
                ds = GetDataSet4SP("AutoListMasterToonLabel", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.SEASON Then
                ds = GetDataSet4SP("AutoListMasterSeason", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.AGEGROUP Then
                ds = GetDataSet4SP("AutoListMasterAgeGroup", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.GARMENTTYPE Then
                ds = GetDataSet4SP("AutoListMasterGarmentType", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.MENU Then
                ds = GetDataSet4SP("AutoListMenuMaster", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.PETTYCASH Then
                ds = GetDataSet4SP("AutoListPettyCashMaster", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.KITCHENMASTER Then
                ds = GetDataSet4SP("AutoListKitchenMaster", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.MODIFIERACTIONTYPEMASTER Then
                ds = GetDataSet4SP("AutoListModifierActionTypeMaster", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.DISCOUNTMASTER Then
                ds = GetDataSet4SP("AutolistDiscountMaster", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.EXCISEDUTY Then
                ds = GetDataSet4SP("AutolistExciseDuty", PrmCol, cnn, Nothing)

            ElseIf Master = AUTOLISTMASTER.INDENTPRODUCTGROUP Then
                ds = GetDataSet4SP("AutolistIndentProductGroup", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRICEREVISION Then
                ds = GetDataSet4SP("Autolistpricerevision", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.INSURANCECOMPANY Then
                ds = GetDataSet4SP("AutolistInsuranceCompany", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.BEATMASTER Then
                ds = GetDataSet4SP("AutoListBeatMaster", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRINTDOCUMENTS Then
                ds = GetDataSet4SP("AutoListPrintDocuments", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.COUNTRY Then
                ds = GetDataSet4SP("AutoListCountry", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.TENDER Then
                ds = GetDataSet4SP("AutoListTender", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.CUSTOMERDELIVERYADDRESS Then
                ds = GetDataSet4SP("AutoListCustomerDeliveryAddress", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.PRINTGROUPSETTINGS Then
                ds = GetDataSet4SP("AutoListPrintGroupSettings", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.MANUALRECEIPTBOOK Then
                ds = GetDataSet4SP("AutoListManualReceiptBook", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.SUPPLIER4ACCOUNTS Then
                ds = GetDataSet4SP("AutoListSupplier4Accounts", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.SCHEMECATEGORY Then
                ds = GetDataSet4SP("AutoListMasterSchemeCategory", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.FACOSTCATEGORY Then
                ds = GetDataSet4SP("AutoListFACostCategory", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.FACOSTCENTRE Then
                ds = GetDataSet4SP("AutoListFACostCentre", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.FACOSTCENTRE4PERIOD Then
                ds = GetDataSet4SP("AutoListFACostCentre4Period", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.FACOSTCATEGORY4PERIOD Then
                ds = GetDataSet4SP("AutoListFACostCategory4Period", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.BILLINFO Then
                ' For bill information, every ExtraParam entry is passed to the procedure under
                ' its own name and value.
                If Not ExtraParam Is Nothing Then
                    For Each Para As MyParameter In ExtraParam
                        PrmCol.Add(New MyParameter(Para.ParameterName, Para.parameterValue))
                    Next
                End If
                ds = GetDataSet4SP("AutolistBillinfo", PrmCol, cnn, Nothing)
            ElseIf Master = AUTOLISTMASTER.SCHEMEGROUP Then
                ds = GetDataSet4SP("AutolistSchemeGroup", PrmCol, cnn, Nothing)
            End If
            ' Only the first table of the result is listed; the view starts unfiltered.
            Dim dv As New DataView(ds.Tables(0))
            If MultiOrgProduct = False Then
                ' Products in a multi-database setup are narrowed to rows whose OrgDB column
                ' equals the quoted database name, for example "OrgDB='Shop2'". Each pass of the
                ' loop replaces RowFilter, so the last entry's filter is the one kept.
                If UBound(CommonDb) > 1 And Master = AUTOLISTMASTER.PRODUCT Then
                    If Not myPrmCol Is Nothing Then
                        For Each Para As MyParameter In myPrmCol
                            OrgDB = "OrgDB=" & Para.parameterValue & ""
                            dv.RowFilter = OrgDB
                        Next
                    End If
                ElseIf Not myPrmCol Is Nothing Then
                    For Each Para As MyParameter In myPrmCol
                        act = New Fennoren.DShopaid.Data4Sql.MasterAutolist("Formid = " & CInt(Master) & " and  FieldId=" & Para.ParameterName, cnn, Nothing, False)
                        OrgDB = "[" & act.FieldCaption & "]=" & Para.parameterValue & ""
                        dv.RowFilter = OrgDB
                    Next
                End If
            End If

            ' FilterCriteria is emptied here so that no text from the product branch reaches the
            ' row filter.
            FilterCriteria = ""

            ' When ExtraParam is given, the view is rebuilt from the unfiltered result, which
            ' drops any OrgDB filter set above. For a product list, that filter is restored as the
            ' starting criteria. Each other entry is ANDed in as
            ' "[FieldCaption]=value". FieldCaption is looked up by treating ParameterName as a
            ' FieldId of this form. The value is appended as given, so string values must arrive
            ' already quoted. Example: entries "3"→"'A1'" and "5"→"10", with captions Code and
            ' Qty, give "[Code]='A1' and [Qty]=10".
            If Not ExtraParam Is Nothing Then      ' Set RowFilter by multiple parameters
                dv = New DataView(ds.Tables(0))
                ' VB treats a Nothing string as equal to "", so an OrgDB that was never set adds
                ' no starting criterion.
                If MultiOrgProduct = False And Not OrgDB = "" Then
                    FilterCriteria = OrgDB
                End If
                ' For BATCH, ExtraParam has already been sent as @PCode, so it adds no column
                ' filter. FilterCriteria then stays at its starting value, either empty or the
                ' OrgDB filter.
                If Not ExtraParam Is Nothing And Not (Master = AUTOLISTMASTER.BATCH) Then
                    For Each Para As MyParameter In ExtraParam
                        ' Each entry's ParameterName is looked up as a FieldId of this master to
                        ' find the column caption to filter on.
                        act = New Fennoren.DShopaid.Data4Sql.MasterAutolist("Formid = " & CInt(Master) & " and  FieldId=" & Para.ParameterName, cnn, Nothing, False)

                        ' For a product, the server-side names @ValidLocation, @VALIDCUSTOMER and
                        ' @REPACKCODE are not turned into column filters; the OrgDB filter already
                        ' starts the criteria.
                        If Master = AUTOLISTMASTER.PRODUCT And (Para.ParameterName = "@ValidLocation" Or UCase(Para.ParameterName) = "@VALIDCUSTOMER" Or UCase(Para.ParameterName) = "@REPACKCODE") Then
                        Else
                            If FilterCriteria = "" Then
                                FilterCriteria = "[" & act.FieldCaption & "]=" & Para.parameterValue & ""
                            Else
                                FilterCriteria = FilterCriteria & " and [" & act.FieldCaption & "]=" & Para.parameterValue & ""
                            End If
                        End If
                    Next
                End If
                ' An empty RowFilter shows every row of the rebuilt view.
                dv.RowFilter = FilterCriteria
            ElseIf Not ExtraParamWithSign Is Nothing Then
                dv = New DataView(ds.Tables(0))
                dv.RowFilter = FilterCriteria
            End If

            Dim dt As DataTable
            ' The popup appears only when at least one row survives the filters. Otherwise the
            ' last typed character is removed.
            If dv.Count > 0 Then
                FSpreadList.FpAutoList.Visible = True
                FSpreadList.FpAutoList.DataSource = dv
                ' The popup's position is computed from the MDI parent of the calling form, which
                ' is kept in the shared FMDIForm.
                FMDIForm = Activefrm.MdiParent
                ' The shared ACctrl keeps the text box that opened the list.
                ACctrl = Activectrl
                ' The grid width starts at 0 because the column loop below adds each column's
                ' width to it.
                FSpreadList.FpAutoList.Width = 0
                FSpreadList.FpAutoList.Height = 213
                ' The popup's Tag records which master it is listing.
                FSpreadList.Tag = Master
                ' When serial numbers are shown, the row header column is 25 wide.
                If ShowSerialNumberInAutoList = True Then
                    FSpreadList.FpAutoList.ActiveSheet.RowHeader.Visible = True
                    FSpreadList.FpAutoList.ActiveSheet.RowHeader.Columns(0).Width = 25
                Else
                    FSpreadList.FpAutoList.ActiveSheet.RowHeader.Visible = False
                End If

                'Common Code Starts Here
                If Master = AUTOLISTMASTER.PRODUCT And FixedProductAutoList = True Then
                    If IsLaptop = True Then
                        ' Stock_Product is converted to a number and compared with zero. The two
                        ' laptop layouts differ only in fields 5 and 15. With zero stock and a
                        ' PackageId other than 2, the widths sum to 42+165+35+43+0+40+35+58 = 418,
                        ' and the grid becomes 421 wide after the +3 below.
                        If CDbl(Stock_Product) = 0 Then
                            dt = New DataTable
                            Dim col As DataColumn
                            ' The width column must come first and Fieldid second, because the
                            ' loop below reads the rows by position. RW("Width") still finds the
                            ' "width" column, because DataTable column names match without regard
                            ' to case when there is no exact match.
                            col = New DataColumn("width", Type.GetType("System.Int32"))
                            dt.Columns.Add(col)
                            col = New DataColumn("Fieldid", Type.GetType("System.Int32"))
                            dt.Columns.Add(col)
                            Dim RW As DataRow
                            RW = dt.NewRow

                            RW("Width") = 42
                            RW("Fieldid") = 1
                            dt.Rows.Add(RW)
                            RW = dt.NewRow

                            RW("Width") = 165
                            RW("Fieldid") = 2
                            dt.Rows.Add(RW)
                            RW = dt.NewRow

                            RW("Width") = 35
                            RW("Fieldid") = 3
                            dt.Rows.Add(RW)
                            RW = dt.NewRow

                            RW("Width") = 43
                            RW("Fieldid") = 4
                            dt.Rows.Add(RW)
                            RW = dt.NewRow
                            ' With PackageId 2, field 5 is 40 wide and field 6 is 45 wide.
                            ' Otherwise field 5 is 0 wide and field 6 is 40 wide.
                            If PackageId = 2 Then

                                RW("Width") = 40
                                RW("Fieldid") = 5
                            Else
                                RW("Width") = 0
                                RW("Fieldid") = 5
                            End If
                            dt.Rows.Add(RW)
                            RW = dt.NewRow
                            If PackageId = 2 Then
                                RW("Width") = 45
                                RW("Fieldid") = 6
                            Else
                                RW("Width") = 40
                                RW("Fieldid") = 6
                            End If
                            dt.Rows.Add(RW)
                            RW = dt.NewRow

                            RW("Width") = 0
                            RW("Fieldid") = 7
                            dt.Rows.Add(RW)
                            RW = dt.NewRow


                            RW("Width") = 0
                            RW("Fieldid") = 8
                            dt.Rows.Add(RW)
                            RW = dt.NewRow

                            RW("Width") = 0
                            RW("Fieldid") = 9
                            dt.Rows.Add(RW)
                            RW = dt.NewRow

                            RW("Width") = 0
                            RW("Fieldid") = 10
                            dt.Rows.Add(RW)
                            RW = dt.NewRow

                            RW("Width") = 0
                            RW("Fieldid") = 11
                            dt.Rows.Add(RW)
                            RW = dt.NewRow

                            RW("Width") = 0
                            RW("Fieldid") = 12
                            dt.Rows.Add(RW)
                            RW = dt.NewRow

                            RW("Width") = 0
                            RW("Fieldid") = 13
                            dt.Rows.Add(RW)
                            RW = dt.NewRow

                            RW("Width") = 0
                            RW("Fieldid") = 14
                            dt.Rows.Add(RW)
                            RW = dt.NewRow

                            ' Fields 15 and 16 are the only columns after field 6 that keep a
                            ' width in this layout.
                            RW("Width") = 35
                            RW("Fieldid") = 15
                            dt.Rows.Add(RW)
                            RW = dt.NewRow

                            RW("Width") = 58
                            RW("Fieldid") = 16
                            dt.Rows.Add(RW)

                        Else
                            dt = New DataTable
                            Dim col As DataColumn
                            col = New DataColumn("width", Type.GetType("System.Int32"))
                            dt.Columns.Add(col)
                            col = New DataColumn("Fieldid", Type.GetType("System.Int32"))
                            dt.Columns.Add(col)
                            Dim RW As DataRow
                            RW = dt.NewRow

                            RW("Width") = 42
                            RW("Fieldid") = 1
                            dt.Rows.Add(RW)
                            RW = dt.NewRow

                            RW("Width") = 165
                            RW("Fieldid") = 2
                            dt.Rows.Add(RW)
                            RW = dt.NewRow

                            RW("Width") = 35
                            RW("Fieldid") = 3
                            dt.Rows.Add(RW)
                            RW = dt.NewRow

                            RW("Width") = 43
                            RW("Fieldid") = 4
                            dt.Rows.Add(RW)
                            RW = dt.NewRow
                            ' Both arms give field 5 a width of 35. With a PackageId other than 2,
                            ' the total is again 418.
                            If PackageId = 2 Then
                                RW("Width") = 35
                                RW("Fieldid") = 5
                            Else
                                RW("Width") = 35
                                RW("Fieldid") = 5
                            End If
                            dt.Rows.Add(RW)
                            RW = dt.NewRow
                            If PackageId = 2 Then
                                RW("Width") = 45
                                RW("Fieldid") = 6
                            Else
                                RW("Width") = 40
                                RW("Fieldid") = 6
                            End If
                            dt.Rows.Add(RW)
                            RW = dt.NewRow

                            RW("Width") = 0
                            RW("Fieldid") = 7
                            dt.Rows.Add(RW)
                            RW = dt.NewRow


                            RW("Width") = 0
                            RW("Fieldid") = 8
                            dt.Rows.Add(RW)
                            RW = dt.NewRow

                            RW("Width") = 0
                            RW("Fieldid") = 9
                            dt.Rows.Add(RW)
                            RW = dt.NewRow

                            RW("Width") = 0
                            RW("Fieldid") = 10
                            dt.Rows.Add(RW)
                            RW = dt.NewRow

                            RW("Width") = 0
                            RW("Fieldid") = 11
                            dt.Rows.Add(RW)
                            RW = dt.NewRow

                            RW("Width") = 0
                            RW("Fieldid") = 12
                            dt.Rows.Add(RW)
                            RW = dt.NewRow

                            RW("Width") = 0
                            RW("Fieldid") = 13
                            dt.Rows.Add(RW)
                            RW = dt.NewRow

                            RW("Width") = 0
                            RW("Fieldid") = 14
                            dt.Rows.Add(RW)
                            RW = dt.NewRow

                            ' In this layout field 15 is 0 wide and field 16 keeps its 58.
                            RW("Width") = 0
                            RW("Fieldid") = 15
                            dt.Rows.Add(RW)
                            RW = dt.NewRow

                            RW("Width") = 58
                            RW("Fieldid") = 16
                            dt.Rows.Add(RW)
                        End If

                    Else
                        ' The non-laptop layout defines only six columns. Fields 5 and 6 swap
                        ' widths of 65 and 50 depending on PackageId, so the total stays 585
                        ' either way and the grid becomes 588 wide.
                        dt = New DataTable
                        Dim col As DataColumn
                        col = New DataColumn("width", Type.GetType("System.Int32"))
                        dt.Columns.Add(col)
                        col = New DataColumn("Fieldid", Type.GetType("System.Int32"))
                        dt.Columns.Add(col)
                        Dim RW As DataRow
                        RW = dt.NewRow

                        RW("Width") = 50
                        RW("Fieldid") = 1
                        dt.Rows.Add(RW)
                        RW = dt.NewRow

                        RW("Width") = 290
                        RW("Fieldid") = 2
                        dt.Rows.Add(RW)
                        RW = dt.NewRow

                        RW("Width") = 60
                        RW("Fieldid") = 3
                        dt.Rows.Add(RW)
                        RW = dt.NewRow

                        RW("Width") = 70
                        RW("Fieldid") = 4
                        dt.Rows.Add(RW)
                        RW = dt.NewRow
                        If PackageId = 2 Then
                            RW("Width") = 65
                            RW("Fieldid") = 5
                        Else
                            RW("Width") = 50
                            RW("Fieldid") = 5
                        End If
                        dt.Rows.Add(RW)
                        RW = dt.NewRow
                        If PackageId = 2 Then
                            RW("Width") = 50
                            RW("Fieldid") = 6
                        Else
                            RW("Width") = 65
                            RW("Fieldid") = 6
                        End If
                        dt.Rows.Add(RW)
                    End If
                Else
                    ' Every other master gets its widths from the AutolistWidth procedure for its
                    ' form id. The first table it returns must hold the width first and the field
                    ' id second.
                    PrmCol = New MyParameterCollection
                    PrmCol.Add(New MyParameter("@FormID", Master))
                    Dim ds1 As DataSet = GetDataSet4SP("AutolistWidth", PrmCol, cnn, Nothing)
                    dt = ds1.Tables(0)
                End If
                'Common Code Ends Here

                Dim Trav As Int32
                ' Each listed row's cell in the search column is coloured red. SearchMode must be
                ' at least 1, or the column index becomes negative and the outer Catch reports the
                ' error.
                For Trav = 0 To dv.Count - 1
                    FSpreadList.FpAutoList.ActiveSheet.Cells(Trav, SearchMode - 1).ForeColor = Color.Red
                Next

                ' Row n of dt sizes grid column n and stores the field number in that column's
                ' Tag. Each width is added to the running grid width.
                For Trav = 0 To dt.Rows.Count - 1
                    FSpreadList.FpAutoList.ActiveSheet.Columns(Trav).Width = CSng(dt.Rows(Trav)(0))
                    FSpreadList.FpAutoList.ActiveSheet.Columns(Trav).Tag = dt.Rows(Trav)(1)
                    FSpreadList.FpAutoList.ActiveSheet.Columns(Trav).VerticalAlignment = CellVerticalAlignment.Center
                    FSpreadList.FpAutoList.Width += dt.Rows(Trav)(0)
                Next
                ' The grid gets 3 extra pixels beyond the sum of its column widths, and the form
                ' below gets 2 more than the grid.
                FSpreadList.FpAutoList.Width = FSpreadList.FpAutoList.Width + 3

                FSpreadList.FpAutoList.ActiveSheet.Columns(SearchMode - 1).ForeColor = Color.Red
                FSpreadList.Height = FSpreadList.FpAutoList.Height + 2
                FSpreadList.Width = FSpreadList.FpAutoList.Width + 2
                ' A manual start position is needed so that the Top and Left values set below take
                ' effect.
                FSpreadList.StartPosition = FormStartPosition.Manual
                ' A text box placed directly on the form is positioned from the MDI, form and
                ' control offsets plus fixed pixel amounts. Example: MDI Y 0, form Y 10 and
                ' control Y 100 give 0+10+84+100+25+10 = 229. Inside a container, the parent's Y
                ' and Y1 are added as well.
                If Activectrl.Parent.Name = Activefrm.Name Then
                    FSpreadList.Top = FMDIForm.Location.Y + Activefrm.Location.Y + 84 + Activectrl.Location.Y + 25 + 10
                Else
                    FSpreadList.Top = FMDIForm.Location.Y + Activefrm.Location.Y + 84 + Activectrl.Location.Y + Activectrl.Parent.Location.Y + 25 + Y1 + 10
                End If
                ' Left follows the same pattern, adding 5 pixels, plus the parent's X and X1 when
                ' the control is inside a container.
                If Activectrl.Parent.Name = Activefrm.Name Then
                    FSpreadList.Left = FMDIForm.Location.X + 5 + Activefrm.Location.X + Activectrl.Location.X
                Else
                    FSpreadList.Left = FMDIForm.Location.X + 5 + Activefrm.Location.X + Activectrl.Location.X + Activectrl.Parent.Location.X + X1
                End If
                ' For this one control and form pair, Left is taken entirely from X1 and the
                ' computed value is discarded.
                If UCase(Activectrl.Name) = "TXTIMPORTPRODUCT" And UCase(Activefrm.Name) = "DIRECTINWARD" Then
                    FSpreadList.Left = X1
                End If
                ' The popup becomes a child of the MDI parent of FMDIForm.
                FSpreadList.MdiParent = FMDIForm.MdiParent
                FSpreadList.BringToFront()
                FSpreadList.FpAutoList.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
                ' In single-select mode, the first row is selected across every column.
                FSpreadList.FpAutoList.ActiveSheet.AddSelection(0, 0, 1, FSpreadList.FpAutoList.ActiveSheet.ColumnCount)
                ' The list uses the same font as the text box it serves.
                SetFont4AutoList(FSpreadList, Activectrl.Font)
                ' Freezing every column keeps all of them in view together.
                FSpreadList.FpAutoList.ActiveSheet.FrozenColumnCount = FSpreadList.FpAutoList.ActiveSheet.ColumnCount
                ' The header cell of the active row takes the selection colour, so the row header
                ' matches the highlighted row.
                FSpreadList.FpAutoList.ActiveSheet.RowHeader.Cells(FSpreadList.FpAutoList.ActiveSheet.ActiveRowIndex, 0).BackColor = FSpreadList.FpAutoList.ActiveSheet.SelectionBackColor
                FSpreadList.Show()
                ' Row 0 is made active and the popup takes focus before an Up-arrow keystroke is
                ' sent to the focused window.
                FSpreadList.FpAutoList.ActiveSheet.SetActiveCell(0, 0)
                FSpreadList.Focus()
                SendKeys.Send("{UP}")
                ' Setting this flag makes the next call reuse the open popup instead of disposing
                ' and recreating it.
                IsShowing = True
            Else
                'When no record is found, remove the last character typed
                If Len(Activectrl.Text) > 0 Then
                    ' Example: "abc" becomes "ab". Empty text is left alone, and the popup state
                    ' is not changed.
                    Activectrl.Text = Activectrl.Text.Substring(0, Len(Activectrl.Text) - 1)
                End If
            End If
        Catch ex As Exception
            ' Any error after the parameter setup, including query, filter and layout errors, is
            ' shown in detail here and not rethrown.
            DevExpress.XtraEditors.XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            ' The connection is closed on every path, including the early exit and errors
            ' reported by the Catch.
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

End Class
