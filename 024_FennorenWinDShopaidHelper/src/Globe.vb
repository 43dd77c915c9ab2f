' Holds application-wide state as public shared fields only: bill and purchase modification flags,
' credit and debit note type codes, and sync, backup, offline and print settings. There are no
' methods, so nothing here validates values or controls the order of writes. Any code that
' references the class reads and assigns the same single copy of each field, which lasts for the
' application domain's lifetime. Fields without an initializer start at their type default: False,
' 0, Nothing for strings and objects, and Date.MinValue for dates.
Imports Fennoren.Win.Shopaid4Sql.BL
Imports Fennoren.Win.Shopaid4Sql.VO
Imports FarPoint.Win.Spread
Imports Fennoren.Win.DShopaid.PrintSettings
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Drawing
Imports DevExpress.XtraBars
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid
Imports System.Data.SqlClient
Imports Fennoren.Win.Shopaid
Imports FarPoint.Win.Spread.CellType
Imports System.Management
''' <summary>
''' Every member is Shared, so an instance of Globe carries no state of its own, and fields are
''' reached through the class name, as in Globe.StoreCode.
''' </summary>
Public Class Globe
    Public Shared BillModification As Boolean '' for handling Direct Inward modification
    Public Shared BillSeriesName As String '' for handling Direct Inward modification
    Public Shared ModificationCount As Integer '' for counting modificationcount
    Public Shared ReturnBillModification As Boolean '' for validating a particular retutnbill# is backdated or not
    Public Shared BillNumber As Int32   ' for BillCopies' BillNumber
    Public Shared BillTime As DateTime  ' for BillCopies' BillTime
    Public Shared BNumber As String
    ''' <summary>
    ''' Until assigned, GrnDate holds Date.MinValue rather than Nothing, so an unset value can only
    ''' be detected by comparing against that default.
    ''' </summary>
    Public Shared GrnDate As Date
    Public Shared GrnNo As Long
    Public Shared SeriesName As String
    Public Shared InvoiceModified As Boolean
    Public Shared ModNumber As Short
    Public Shared StoreCode As Short
    ''' <summary>
    ''' These operation flags start False and are independent Boolean fields, so more than one can
    ''' be True at once, because nothing here makes them mutually exclusive.
    ''' </summary>
    Public Shared DirectInward As Boolean = False
    Public Shared PurchaseReturn As Boolean = False
    Public Shared PoBasedInward As Boolean = False
    Public Shared BillCopies As Boolean = False
    Public Shared PurchaseCopies As Boolean = False
    Public Shared PurchaseCancel As Boolean = False
    Public Shared PurchaseReturnCancel As Boolean = False
    Public Shared SupplierDcCancel As Boolean = False
    Public Shared PurchaseModify As Boolean = False
    Public Shared PurchaseReturnModify As Boolean = False
    Public Shared SupplierDCModify As Boolean = False
    Public Shared ShowSerialNumberInAutoList As Boolean = False
    ''' <summary>
    ''' Unlike the flags around it, SaveBillLoaded starts True.
    ''' </summary>
    Public Shared SaveBillLoaded As Boolean = True
    ''' <summary>
    ''' These note and voucher type codes are Shared variables rather than Const, so any code can
    ''' reassign them at runtime, and every later reader sees the new value.
    ''' </summary>
    Public Shared CUSTOMER_CREDITNOTE As String = "CCN"
    Public Shared CUSTOMER_DEBITNOTE As String = "CDN"
    Public Shared SUPPLIER_CREDITNOTE As String = "SCN"
    Public Shared SUPPLIER_DEBITNOTE As String = "SDN"
    Public Shared PAYMENT As String = "PY"
    Public Shared RECEIPT As String = "RC"
    Public Shared NoTaxCode As Int32
    Public Shared NoTaxDescription As String
    ''' <summary>
    ''' Both collections are left Nothing, so they must be created before Add is called on them.
    ''' Microsoft.VisualBasic.Collection numbers its items from 1, not 0.
    ''' </summary>
    Public Shared CreditDebitNumber As Microsoft.VisualBasic.Collection
    Public Shared SCreditDebitNoteCollection As Microsoft.VisualBasic.Collection
    Public Shared NormalLastSyncDateTime As Date
    Public Shared DivisionCode As String
    Public Shared DivisionName As String
    Public Shared SyncTransMaster As String
    Public Shared SyncErrDesc As String
    Public Shared StartDate4MonthEnd As Date
    Public Shared TransDateTime As Date
    Public Shared CoSyncMachine As String
    Public Shared ShowMessageBox As Boolean = True
    Public Shared TextAsSpeech As Boolean = False
    Public Shared CreatePnetFile As Boolean = True
    ''' <summary>
    ''' Both autolist thresholds start at 0 and are plain Integer fields, so a negative value can be
    ''' stored, because no range is enforced here.
    ''' </summary>
    Public Shared MinimumAutoListChar As Integer = 0
    Public Shared Clearautolist4InvalidCharacter As Integer = 0
    Public Shared Backupmode As String
    Public Shared bakuppath As String
    Public Shared Bkupfrequency As String
    Public Shared Destpathinmdi As String
    Public Shared Dbname As String
    Public Shared backupstartdate As Date
    Public Shared backupenddate As Date
    Public Shared fullbackuptime As Date
    Public Shared sval As Boolean

    Public Shared systemname As String
    Public Shared updtagclose As String
    Public Shared OnLineServerName As String
    Public Shared OnLineDataBaseName As String
    Public Shared OfflineServerName As String
    Public Shared OfflineDataBaseName As String
    Public Shared IsOffLineEnabled As Boolean
    Public Shared InOfflineBill As Boolean
    Public Shared RoundToDecimal As String
    Public Shared RegionalPrecision As Integer

    Public Shared OfflineTableName As String
    Public Shared IsOfflineClose As Boolean
    Public Shared OffLineLogin As Boolean
    Public Shared SyncPendingOfflineBills As Boolean
    Public Shared StopMDITimer As Boolean
    ''' <summary>
    ''' Holds a DevExpress BarManager reference that stays Nothing until assigned. Because the field
    ''' holds a reference, changes made through it act on that same manager object.
    ''' </summary>
    Public Shared MenuManager4Offline As BarManager
    Public Shared NoOfItems As Integer
    Public Shared BillTypeRowNo As String
    Public Shared PrevDeliType As Integer
    Public Shared OnLineBillTypeEntry As Boolean
    Public Shared DeliveryTypeRowNo As String
    Public Shared TransactionMode4Offline As Integer
    Public Shared ValidSeries4EntryOffline As String
    Public Shared MasterImportNames As String
    Public Shared MasterImportRecords As Integer
    Public Shared RetailBillProductALSearchmode As String
    Public Shared PrintManagerBasedon As String
    Public Shared TokenID4Bill As String
    Public Shared RtfFormat4Preview As String
    Public Shared PrintPrv4Bill As Boolean
    Public Shared SettingName4Preview As String
    Public Shared IsValidPnetService As Int32
    Public Shared MdiLoadFromTouchBill As Boolean
    Public Shared WindowsPrintFromXML As String
    Public Shared POPrintCompleted As Boolean
    Public Shared IsRBillInvoked As Boolean
    Public Shared CCOPrintCompleted As Boolean
    Public Shared DueDays4Pnet As Integer
    Public Shared PnetSyncInProgress As Boolean
    Public Shared PickListBillPrintCompleted As Boolean
    Public Shared IsTillOpenInTouchPos As Boolean
    Public Shared IsBackUpOpenInTouchPos As Boolean
    Public Shared ContinuosBillPrintCompleted As Boolean
    Public Shared IntegratedFackpack As Boolean = False
#Region "Global"
    ''' <summary>
    ''' Fields in this region have explicit initializers, so the URL and path strings start as
    ''' non-Nothing values and the numeric settings start at 0, rather than relying on type
    ''' defaults.
    ''' </summary>
    Public Shared BriefPCode As Integer = 0
    Public Shared BillHeaderModification As Boolean = False
    Public Shared DrugProductCode As Integer = 0
    Public Shared DownLoadUrl4Sync As String = ""
    Public Shared UploadUrl4Sync As String = ""
    Public Shared StoreCode4Sync As Integer = 0
    Public Shared RegionCode4Sync As Integer = 0
    Public Shared ImportServerName4Sync As String = ""
    Public Shared ImpTimeInterval4Sync As Integer = 0
    Public Shared ImmediateModeInSync As Boolean = False
    Public Shared SyncInProgress As Boolean = False
    Public Shared BackUpPath As String = ""
    Public Shared TerminateMonthEnd As Boolean = False
    Public Shared EnabledAutoCoSync As Boolean = False
    Public Shared CoSyncInterval As Int32 = 0

#End Region
    Public Shared BillDetailModification As Boolean = False

    Public Shared startthrprint As Boolean = False
    Public Shared startprintutil As Boolean = False

    ''' <summary>
    ''' Starts at 51, and since it is a shared field rather than a constant, it can be changed at
    ''' runtime with every reader seeing the new value.
    ''' </summary>
    Public Shared MenuBarHeight As Int32 = 51
End Class
