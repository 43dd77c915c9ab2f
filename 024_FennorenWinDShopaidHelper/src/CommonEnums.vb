' Shared numeric codes and plain data records used across the application. The enums name
' documents, transaction kinds, master lists, ledger and voucher categories, and option parameter
' types. The structures carry tax, stock, margin, customer, batch and card payment values between
' routines. Many enums mix explicit and implicit values, and a member with no initializer takes
' the previous value plus one, so inserting or reordering a member renumbers every implicit member
' after it. Several enums give two names the same number. Option Strict Off lets an Integer be
' assigned to these enum types without CType.
Option Strict Off
Imports System

#Region "Enums"
''' <summary>
''' REPORTS stands out of sequence at 100; the other members run 1 to 18 with no gaps.
''' </summary>
Public Enum DOCUMENTS
    BILL = 1
    SALES_RETURN = 2
    PURCHASE = 3
    PURCHASE_RETURN = 4
    CUSTOMER_DC = 5
    SUPPLIER_DC = 6
    TRANSFER_OUT = 7
    TRANSFER_IN = 8
    REPORTS = 100
    PICK_LIST = 9
    CUSTOMER_CLAIM = 10
    CUSTOMER_CLAIM_ADJUSTMENT = 11
    PURCHASE_ORDER = 12
    RECEIPTS = 13
    PAYMENTS = 14
    RECEIPT_ADJUSTMENT = 15
    PAYMENT_ADJUSTMENT = 16
    PROFORMA_BILL = 17
    CUSTOMER_ORDER = 18
End Enum

''' <summary>
''' Several names share a value: UNADJUSTED and SUPPLIER_UNADJUSTED are both 9, CUSTOMER_CREDIT_NOTE
''' and CUSTOMER_DEBIT_NOTE equal CREDIT_NOTE and DEBIT_NOTE (5 and 6), and
''' CUSTOMER_PRESCRIPTION_PRINTING equals CUSTOMER_ORDER (14). Comparisons cannot tell these pairs
''' apart, and converting a shared value to text yields only one of the names.
''' </summary>
Public Enum TRANSID
    BILL = 1
    SALES_RETURN = 2
    PURCHASE = 3
    PURCHASE_RETURN = 4
    CREDIT_NOTE = 5
    DEBIT_NOTE = 6
    RECEIPTS = 7
    PAYMENT_VOUCHER = 8 'Supplier Advance
    UNADJUSTED = 9 'Customer Advance
    SUPPLIER_UNADJUSTED = 9
    REFUND = 10
    TRANSFER_OUT = 11
    TRANSFER_IN = 12
    PURCHASE_ORDER = 13
    CUSTOMER_ORDER = 14
    CUSTOMER_DC = 15
    STOCK_ADJUSTMENT = 16
    TEMPORARY_STOCK = 17 'Temp
    TICKET = 18 'Ticket
    SUPPLIER_DC = 19
    STOCK_ISSUE = 20
    STOCK_RECEIPTS = 21

    INTERNAL_TRANSFER = 22
    CUSTOMER_UNADJUSTED = 25
    CUSTOMER_CREDIT_NOTE = 5
    CUSTOMER_DEBIT_NOTE = 6
    SUPPLIER_CREDIT_NOTE = 26
    SUPPLIER_DEBIT_NOTE = 27
    PICKLIST = 31
    TRANSIT = 32
    SYNC = 33

    'Report configuration
    REPORT_DESIGNER = 999999

    PAYMENTSLIP = 72

    'Prescription Printing
    CUSTOMER_PRESCRIPTION_PRINTING = 14

End Enum

''' <summary>
''' No initializers, so Text is 0 and Storedprocedure is 1.
''' </summary>
Public Enum CmdType
    Text
    Storedprocedure
End Enum
''' <summary>
''' Only the first member is set, so the rest count up from 1 and OTHER ends at 10.
''' </summary>
Public Enum EventDet
    STOCKADJUSTMENT = 1
    TEMPORARYSTOCKADJUSTMENT
    PRICECONTROL
    GRNCOLLECTION
    MASTERCORRECTIONS
    CHANGEBATCHINFO
    HOUSEKEEPING
    MAINTENANCE
    BILLCANCELLATION
    OTHER
End Enum

''' <summary>
''' NONE is 0, which is also the value of an uninitialized variable of this type.
''' </summary>
Public Enum Purchase
    NONE
    PURCHASE
    PO_BASED
End Enum

''' <summary>
''' Starts at 1 (View is 4), so a variable left at 0 matches no member.
''' </summary>
Public Enum UpdationType
    Add = 1
    Modify
    Delete
    View
End Enum

Public Enum ADJUSTMENTTYPE
    MASTER = 1
    STOCK_ADJUSTMENT = 2
    PURCHASE = 3
End Enum

Public Enum STOCKADJUSTID
    LOSS = 1
    DAMAGED = 2
    EXPIRED = 3
    ERRON_IN_ENTRY = 4
    FREE_ISSUE = 5
    OTHERS = 6
    OPENING_STOCK = 7
    MERGE_PRODUCT = 8
End Enum

Public Enum ORIENTATION
    VERTICAL = 1
    HORIZONTAL = 2
End Enum

Public Enum ExportType
    ExcelFileExport = 1
    XmlFileExport = 2
    TextFielExport = 3
End Enum

''' <summary>
''' Values follow three times the first state plus the second, with NORMAL as 0, WARN as 1 and LMT
''' as 2; e.g. STATE_WARN_LMT is 3 × 1 + 2 = 5.
''' </summary>
Public Enum SpaceAlertID
    STATE_NORMAL_NORMAL = 0
    STATE_NORMAL_WARN = 1
    STATE_NORMAL_LMT = 2
    STATE_WARN_NORMAL = 3
    STATE_WARN_WARN = 4
    STATE_WARN_LMT = 5
    STATE_LMT_NORMAL = 6
    STATE_LMT_WARN = 7
    STATE_LMT_LMT = 8
End Enum

Public Enum DrugViewMode
    OnlyDrug = 0
    DrugCombination = 1
    DrugStrength = 2
    ProductDrug = 3
End Enum

''' <summary>
''' Age is 0, so an unset variable of this type means ordering by Age.
''' </summary>
Public Enum DrugViewProductOrder
    Age = 0
    ExpiryDate = 1
    MarginOnCost = 2
    MarginOnSale = 3
    Stock = 4
End Enum

''' <summary>
''' Signatures match KeyPress, plain EventArgs and KeyDown/KeyUp handlers, so such handlers can be
''' wrapped in these delegates.
''' </summary>
Public Delegate Sub MyEvent(ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
Public Delegate Sub MyEvent1(ByVal sender As Object, ByVal e As System.EventArgs)
Public Delegate Sub MyEvent2(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

''' <summary>
''' Explicit values start new runs and leave gaps, so an implicit member's number can only be found
''' by counting from the nearest initializer above it; e.g. USER is 10 and LOCATION is 11.
''' </summary>
Public Enum AUTOLISTMASTER
    CUSTOMER = 1
    PRODUCT
    SUPPLIER
    AREA
    BANK
    COMPANY
    MANUFACTURER
    SALESMAN
    TAX
    USER
    LOCATION
    ''' <summary>
    ''' Value 12 is skipped; MASTERFORM jumps to 15, so CITY is 16 and CREDITDEBITMASTER is 17.
    ''' </summary>
    TRANSPORT = 13
    MASTERFORM = 15
    CITY
    CREDITDEBITMASTER
    TRANSACTIONMASTER = 19
    CARDTYPE
    ROLE = 22
    OPTIONGROUP
    OPTIONHEADER
    OPTIONPARAMETER
    DIVISION
    RATEMASTER
    UNITDESC
    RACK
    REPORTINPUTPARAMETER = 31
    REPORTSETTING = 33
    CATEGORYMASTER
    SUBCATEGORY
    BRANDMASTER
    STORE
    CBANK
    BATCH
    EMAILBOOK
    ADJUSTMENTMASTER
    STATE
    FAGROUPS
    FALEDGERS
    FAVOUCHER
    PRODUCTGROUP
    PRODUCTSTRENGTH
    PACKING
    DIVISIONGROUP
    CURRENCY
    DRUGMANUFACTURER
    DRUG
    PRODUCTDRUGCOMBINATION
    DRUGSTRENGTH
    CUSTOMER_ADVANCE_CHEQUELIST
    SUPPLIER_ADVANCE_CHEQUELIST
    DESIGNATION
    EMPLOYEE
    NAMEPREFIX
    SMSEVENT
    SMSEVENTINPUTPARAMETER
    CHEQUEBOOKMASTER
    CHEQUEPRINTTEMPLATE
    PRODUCTDRUG
    BATCHATTRIBUTE
    BATCHATTRIBUTEVALUE
    PRODUCTATTRIBUTEVALUE
    ''' <summary>
    ''' The run from DOCTOR at 69 ends with REASONMASTER at 99, one below ProductBriefAutolist, so
    ''' adding two members in this run would push REASONMASTER to 101 and collide.
    ''' </summary>
    DOCTOR = 69
    COUPON
    CUSTOMERCATEGORY
    SUPPLIERCATEGORY
    CCHQMASTER

    MARQUEEHEADER
    BATCHPRODUCTATTRIBUTE
    PHYSICALINVENTORY
    PHYSICALINVENTORYPRODUCTS
    REGIONALMANAGER
    AREAMANAGER
    PRODUCTRATEGROUP
    SCHEDULETYPE
    SHORTCUT
    FALEDGER4PERIOD
    PRODUCTORDERATTRIBUTEMASTER
    PRODUCTORDERATTRIBUTEVALUE
    PRODUCTORDERATTRIBUTE
    PRODUCTORDERATTRIBUTEVALUE4CO
    SUBCLASS
    STRENGTH
    FALEDGERS4VOUCHERS
    DELIVERYTYPE
    TABLEMASTER
    TABLEMASTER4AUTOLIST
    BUNDLEPRODUCT
    PendingKOTTable
    HallMaster
    MASTERGIFTVOUCHERTYPE
    GIFTVOUCHERDENOMINATION
    REASONMASTER
    ProductBriefAutolist = 101
    ''' <summary>
    ''' Listed before BillBusterAutolist (102) but valued 103; only the numbers matter here, not the
    ''' line order.
    ''' </summary>
    PIVOTREPORTSETTING = 103
    BillBusterAutolist = 102
    ''' <summary>
    ''' Starts a run that ends with PRINTDOCUMENTS at 137, two below COUNTRY at 140, so at most two
    ''' members fit in this run without a clash.
    ''' </summary>
    ProductionCentre = 105
    BILLBUSTERSCHEMES
    PLANMASTER
    RECIPEMASTER
    PRODUCTIONPRODUCT
    REPACKMASTER
    PRICELEVELMASTER
    BARCODEPRINTSETTING
    SERVICEPACKAGE
    SHIFTMASTER
    VEHICLEMASTER
    VEHICLETYPE
    COLOR
    GENDER
    SIZE
    GIFTCARD
    GIFTCARDTYPE
    FACBLEDGERS4VOUCHERS
    TOONLABEL
    SEASON
    AGEGROUP
    GARMENTTYPE
    MENU
    PETTYCASH
    KITCHENMASTER
    MODIFIERACTIONTYPEMASTER
    DISCOUNTMASTER
    EXCISEDUTY
    INDENTPRODUCTGROUP
    PRICEREVISION
    INSURANCECOMPANY
    BEATMASTER
    PRINTDOCUMENTS
    COUNTRY = 140
    CLPCARDTYPE
    TENDER = 143
    SUPPLIER4ACCOUNTS
    CUSTOMERDELIVERYADDRESS
    PRINTGROUPSETTINGS
    MANUALRECEIPTBOOK
    SCHEMECATEGORY = 150
    FACOSTCENTRE = 152
    FACOSTCATEGORY
    FACOSTCENTRE4PERIOD
    FACOSTCATEGORY4PERIOD
    BILLTRACKINGMASTER
    SLABMASTERCOMMISSIONS = 158
    BILLINFO
    PENDINGCCN 'In pending reports pendling CCN autolist
    CLPCARDS = 162
    SCHEMEGROUP
    UOM
    TPA
    CoverageGroup
    TREATMENT
    NETWORK
    PLAN
    DIAGNOSIS
    ''' <summary>
    ''' The last run gives TIERMASTER 176.
    ''' </summary>
    MARGINMATRIX=174
    FALEDGERS4VOUCHERSALL=175
    TIERMASTER
End Enum

'Notes type
Public Enum CDNoteType
    ''' <summary>
    ''' No initializer, so VALUE_NOTE is 0 and is also the default value.
    ''' </summary>
    VALUE_NOTE
    RATE_NOTE
    EXPIRY_NOTE
End Enum

Public Enum MobileMode
    Add = 1
    Modify
    Isactive
End Enum

Public Enum MobileMaster
    Area = 1
    Customer
    Product
    FreeSchemes
    ProductStrength
    ProductGroup
    Packing
    SalesRep
    AreaDetails
End Enum

Public Enum FALEDGERMASTEREnum
    TAX = 1
    CUSTOMER
    SUPPLIER
    CREDITDEBITMASTER
    BANK
    PETTYCASH
    TERMINALLEDGERS
End Enum

''' <summary>
''' CONTRA to PURCHASE count 1 to 6, so CUSTOMERCREDITDEBITNOTE equals RECEIPT (3) and
''' SUPPLIERCREDITDEBITNOTE equals PAYMENT (2).
''' </summary>
Public Enum FAVOUCHERTYPE
    CONTRA = 1 'BANK_CONTRA
    PAYMENT
    RECEIPT
    JOURNAL
    SALES
    PURCHASE

    CUSTOMERCREDITDEBITNOTE = 3
    SUPPLIERCREDITDEBITNOTE = 2
    TILLOPBALANCE = 100
End Enum

''' <summary>
''' The same numbers FAVOUCHERTYPE gives the customer and supplier credit/debit notes, 3 and 2.
''' </summary>
Public Enum FAPARTYTYPE
    CUSTOMER = 3
    SUPPLIER = 2
End Enum

Public Enum FAUPDATIONTYPE
    NEWENTRY = 1
    CANCELLATION = 2
End Enum

#End Region

#Region "Structures"

''' <summary>
''' A value type: assigning it copies every field, so changing the copy leaves the source unchanged.
''' </summary>
Public Structure CreditCardSwipeInfo

    Public PaymentApproved As Boolean
    Public ProviderName As String
    Public ResponseData As String
    Public PaymentAmount As Double
    Public CardType As String
    Public CardBankName As String
    Public ResponseXml As String
    Public TerminalId As Integer
    Public CardNo As String
End Structure

Public Structure TaxStruct
    ''' <summary>
    ''' Dim inside a Structure declares a public field, the same as Public.
    ''' </summary>
    Dim Taxcode As Integer
    Dim Description As String
    Dim Centralsalestax As Double
    Dim Localsalestax As Double
    Dim Surcharge As Double
    Dim Taxonmrp As Double
    Dim Mrpinclusive As Boolean
    Dim Taxmode As Integer
    Dim TaxApplicable As Integer
    Dim CESS As Double
    Dim Inactive As Boolean
    Dim EffectiveTaxPercentage As Double
End Structure

Public Structure StockandStockValue
    Dim Stock As Double
    Dim StockValue As Double
End Structure

Public Structure BankChallan
    Public TransNo As String
    Public TransDate As Date
    Public CustomerCode As Integer
End Structure

Public Structure Adjustment
    Dim AdjustmentType As String
    Dim AdjustmentId As Int16
End Structure

Public Structure ExciseDutyDetails
    Dim CENVAT As Double
    Dim EDU_CESS As Double
    Dim SH_EDU_CESS As Double
    Dim TotalExciseDuty As Double
    Dim ExciseDutyCode As Integer
    Dim AbatementPercentage As Double
End Structure

Public Structure MALStruct
    Dim CustomizeFieldOrder As Integer
    Dim DefaultFieldCaption As String
    Dim DefaultSearchMode As Boolean
    Dim DefaultVisibility As Boolean
    Dim DefaultWidth As Double
    Dim FieldCaption As String
    Dim FieldId As Integer
    Dim FieldName As String
    Dim FieldOrder As Integer
    Dim FormId As Integer
    Dim IsHide As Boolean
    Dim SearchMode As Boolean
    Dim UpdAutolist As Boolean
    Dim Visible As Boolean
    Dim Width As Double
End Structure

Public Structure Margin
    Dim MarginPercentage As Double
    Dim MarginValue As Double
    Dim SaleValue As Double
    Dim CostValue As Double
End Structure

Public Structure NewCustomerStruct
    Public CustomerName As String
    Public CustomerCode As Integer
    Public OfficePhone As String
    Public Address1 As String
    Public Address2 As String
    Public CityCode As Integer
    Public City As String
    Public PinCode As String
    Public Cpphone As String
    Public DateOfBirth As Date
End Structure

Public Structure NewProductbatchStruct
    'CONTEXTINFO:new batch,newproduct
    Dim BatchCode As Integer
    Dim ProductCode As Integer
    Dim BatchDescription As String 'alias name
    Dim ExpiryDate As Date
    Dim LocationId As Integer
    Dim PurchaseUnit As Integer
    Dim PurchasePrice As Double
    Dim PurchaseTax As Integer
    Dim SaleUnit As Double
    Dim SalePrice As Double
    Dim SalesTax As Integer
    Dim MRP As Double
    Dim ItemCost As Double
End Structure

''' <summary>
''' ExecuteNonQuery is 0 and ExecuteScalar is 1.
''' </summary>
Public Enum ExecuteMode
    ExecuteNonQuery
    ExecuteScalar
End Enum

Public Enum BatchLockType
    PURCHASE = 1
    PURCHASE_DUE = 2
    SALES_RETURN = 3
    PROBLEM = 4
    MANUAL = 5
    OTHERS = 6
    INTERNALTRANSFER = 7
End Enum

''' <summary>
''' Every member has an explicit value from 1 to 8, so adding or reordering members changes no
''' value.
''' </summary>
Public Enum CITransID
    CI_BILL = 1
    CI_SALESRETURN = 2
    CI_BILLCANCELLATION = 3
    CI_RETURNCANCELLATION = 4
    CI_BILLMODIFICATION = 5
    CI_BILLMODIFICATION_PROCESS = 6
    CI_RETURNMODIFICATION = 7
    CI_RETURNMODIFICATION_PROCESS = 8
End Enum

Public Enum CIMode
    AddPurchase = 1
    Redeem = 2
End Enum

Public Enum CILoyaltyType
    Catalogue = 1
    Cashback = 2
End Enum

''' <summary>
''' A new instance has every amount at 0 and TaxInclusive False.
''' </summary>
Public Structure NetAmount
    Dim GrossAmount As Double
    Dim VATAmount As Double
    Dim OverallDiscountValue As Double
    Dim TaxInclusive As Boolean
    Dim CSTAmount As Double
    Dim TaxonMRPAmount As Double
    Dim FreeVATAmout As Double
    Dim ProductDiscountValue As Double
    Dim ReworkedSalePrice As Double
    Dim OverallDiscountPercent As Double
    Dim ReworkedMRP As Double
    Dim ExciseDutyValue As Double
    Dim CESSAmt As Double
    Dim nTradeDiscAmount As Double
End Structure

''' <summary>
''' All has no initializer and so is 0, one below Sales.
''' </summary>
Public Enum TaxType
    All
    Sales = 1
    Purchase = 2
End Enum

Public Structure EDStruct
    Dim ExciseDutyCode As Integer
    Dim ExciseDutyDescription As String
    Dim ExciseDutyAbbreviation As String
    Dim Abatement As Double
    Dim CenVat As Double
    Dim EduCess As Double
    Dim SheduCess As Double
    Dim Remarks As String
    Dim IsActive As Boolean
End Structure

''' <summary>
''' Implicit values run from Text at 1 to Floatfor4dec at 22, so Datemonth = 23 continues the
''' sequence, and SingleSelectionCombo at 35 starts a new run that ends with ColorCell at 38.
''' </summary>
Public enum OptParaType
    Text = 1
    Combobox
    Number
    Floatfor2dec
    Floatfor3dec
    PosNumber
    PosFloatfor2dec
    PosFloatfor3dec
    Datetyp
    Multiselection
    Autosugestbox
    Percentage
    Currency
    MonthYear
    AlphaNumeric
    FlexibleCombo
    UpperCaseText
    CompulsoryAutolist
    Number4Password
    CheckBox
    Timecell
    Floatfor4dec
    Datemonth = 23

    SingleSelectionCombo = 35
    Image
    FlexibleNumber
    ColorCell
End Enum

#End Region
