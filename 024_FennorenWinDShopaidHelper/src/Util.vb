' Shared, process-wide state for the application, plus three groups of helpers that use it:
' monthly audit-log table creation, a login-process record held inside an open transaction, and
' saving and restoring spread column layouts. UpdateLoginProcessNew leaves LoginCon and LoginTrans
' open, and CommitLoginProcessNew later finishes them, so the two must run in that order.
' TempSaveSpreadSettings fills a Hashtable that RestoreSpreadSettingsFromTempSave reads back,
' keyed the same way, by column Tag or by column label. Every helper catches its own exceptions
' and shows them in a message box under MsgHeader instead of rethrowing, so callers do not see
' failures.
Imports System
Imports System.Drawing
Imports System.Collections
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Data
Imports System.Threading
Imports DevExpress.XtraEditors
Imports System.Management
Imports System.IO
Imports Fennoren.Win.DShopaid.Helper.AddOnModules

Imports FarPoint.Win.Spread
Imports DevExpress.XtraBars
Imports DevExpress.XtraLayout
Imports DevExpress.Utils
Imports Fennoren.Win.Shopaid4Sql
Imports Fennoren.Win.ShopaidExceptions
Imports Fennoren.win.DShopaid.PrintSettings
Imports System.Drawing.Printing
Imports Fennoren.Win.Shopaid
Imports System.Data.Common
Imports System.Runtime.InteropServices.Marshal
Imports System.Web
Imports DSMaintainance = Fennoren.DShopaid.Data4Sql
Imports System.Runtime.InteropServices

Partial Public Class Util
    Inherits Globe

    Public Shared OrgName As Object
    Public Shared LicenseNo As String
    Public Shared OrgBillAddress As Object
    Public Shared OrgReportAddress As Object
    Public Shared OrgNameLines As Integer
    Public Shared OrgBillAddressLines As Integer
    Public Shared OrgReportAddressLines As Integer
    Public Shared OrgNameAndBillAddress() As String
    Public Shared OrgNameAndReportAddress() As String
    Public Shared OrgNameAndBillAddressLines As Integer
    Public Shared OrgNameAndReportAddressLines As Integer
    Public Shared TotalNoOfUsers As Integer
    Public Shared NoofRowsInserted As Integer
    Public Shared NoofRowsModified As Integer
    Public Shared HideSpreadList As Boolean
    Public Shared TerminalNo As Short
    Public Shared UserName As String
    Public Shared UserID As Integer
    Public Shared RoleID As Integer
    Public Shared ThemeID As Integer
    Public Shared AutoListSelected As Boolean
    Public Shared HeaderIndex As Hashtable
    Public Shared Ctrl As Integer
    Public Shared AcSpCtrl As FpSpread
    Public Shared ACctrl As TextEdit
    Public Shared ACtr As System.Windows.Forms.Control
    Public Shared IsShowing As Boolean
    Public Shared IsShow As Boolean
    Public Shared SearchModeChanged As Boolean
    Public Shared Criteria As String
    Public Shared SearchMode As Integer
    Public Shared SearchColumn As Integer
    Public Shared SpreadRowIndex As Integer
    Public Shared LoginName As String
    Public Shared RememberUser As Boolean
    Public Shared RegKey As String

    'Default value for Multi Organization
    Public Shared bMultiOrg As Boolean = False
    Public Shared nCurOrg As Integer
    Public Shared SearchName As String
    ''' <summary>
    ''' The upper bound is 0, so this array starts with exactly one element at index 0.
    ''' </summary>
    Public Shared CommonDb(0) As String
    Public Shared Database As String
    Public Shared AccessDatabase As String
    Public Shared ServerIP As String
    Public Shared Location As String
    Public Shared AppPath As String
    Public Shared IsBackup As Boolean
    Public Shared LocationId As Short
    Public Shared LoginCount As Short = 0
    Public Shared CheckReg As Boolean = True
    Public Shared GRNNo As Integer
    Public Shared GRNDate As Date
    Public Shared InvSeries As String
    Public Shared ht_MenuEvent As Hashtable
    Public Shared ImportHeader As Hashtable
    Public Shared MarqueeText As String
    ''' <summary>
    ''' CDate parses this string with the current culture's date order, once, when the class is
    ''' first used.
    ''' </summary>
    Public Shared InstalledDate As Date = CDate("01/09/07")
    Public TB_ZoneLeft As Integer
    Public TB_ZoneTop As Integer
    Public TB_ZoneWidth As Integer
    Public TB_ZoneHeight As Integer
    Public Shared IsRoleBased As Boolean
    Private Shared MenuThems As Fennoren.DShopaid.Data4Sql.ThemeMaster
    Private Shared FormTheme As Fennoren.DShopaid.Data4Sql.ThemeSetting4Form
    Private Shared DS_ControlTheme As DataSet = New DataSet()
    Private Const mciFudge As Integer = 4
    Public Shared UserCon As IDbConnection
    Public Shared SQLCon As IDbConnection
    Public Shared SMSCon As IDbConnection
    Public Shared UserAuthenticationOverrule As Boolean
    Public Shared ReworkSalesTax As Boolean
    ''' <summary>
    ''' Shared initializers run once, when the type is first used; ServerIP has no initializer yet,
    ''' so this field starts as Nothing and does not follow later changes to ServerIP.
    ''' </summary>
    Public Shared _INSTANCE As String = ServerIP
    Public Shared _USER As String = "sa"
    Public Shared _PWD As String = "YOUR_DB_PASSWORD"
    Public Shared dbpath As String
    ''' <summary>
    ''' Like _INSTANCE, this copies Database once at type initialization, when Database is still
    ''' Nothing, and later assignments to Database do not reach it.
    ''' </summary>
    Public Shared _DATABASE As String = Database
    Public Shared srcpath As String
    Public Shared destpath As String
    Public Shared chkvalue As String
    Public Shared databasepath As String
    Public Shared destpath1 As String
    Public Shared backuppath As String
    Public Shared filename As String
    Public Shared destauditpath As String
    Public Shared i As Integer
    Public Shared v As Object
    Public Shared u As Object
    Public Shared Fsize As String
    Public Shared Fsize1 As String
    Public Shared fname As String
    Public Shared MGMT As ManagementObject
    Public Shared Searcher As ManagementObjectSearcher
    Public Shared data As String
    Public Shared finaldata As String
    Public Shared syname As String
    Public Shared bakupmode As String
    Public Shared bkpath As String
    Public Shared utag As Integer
    ''' <summary>
    ''' A declared bound of 50 gives 51 slots, indices 0 to 50; the other (50) arrays below have the
    ''' same size.
    ''' </summary>
    Public Shared bkupmode(50) As String
    Public Shared updtag(50) As String
    Public Shared fil As Integer
    Public Shared fil1 As Integer
    Public Shared flesize As Long
    Public Shared NoOfBkupCompleted As Integer
    Public Shared NoOfBkupCompletedNew As Integer
    Public Shared frmdb As System.Windows.Forms.Form
    Public Shared frmdbnew As System.Windows.Forms.Form
    Public Shared destinpath(50) As String
    Public Shared backupStartedDate(50) As Date
    Public Shared BackupEndedDate(50) As Date
    Public Shared BackupFrequency(50) As Integer
    Public Shared bkuppath(50) As String
    Public Shared svalue(50) As Boolean
    Public Shared closefrm As closeform
    Public Shared UpdateLbl As UpdateLabel
    Public Shared UpdateLbl1 As UpdateLabel1
    Public Shared updateper As Updatepercentlbl
    Public Shared updatepro As updateprogress
    Public Shared UpdateBkPath As UpdateLabel2
    Public Shared sysname(50) As String
    Public Shared filecopy(10) As Boolean
    Public Shared copyfile As Boolean
    Public Shared dontclose As Boolean = False
    Public Shared bBackupcompleted As Boolean = False
    Public Shared dontclosenew As Boolean = False
    Public Shared bBackupcompletednew As Boolean = False
    Public Shared mbkpath As String
    Public Shared mdestpath As String
    Public Shared msyname As String
    Public Shared mbakupmode As String
    Public Shared mupdtag As String
    Public Shared bshmode As Integer
    Public Shared MarqueeDataSet() As DataSet
    Public Shared LoginTime As Date
    Public Shared MarqueeRefreshTime As Date
    Public Shared MaxMarqueeCount As Short
    Public Shared MarqueeFromDate As Date
    Public Shared MarqueeToDate As Date
    Public Shared MarqueeThreadEffect() As Short
    Public Shared MarqueeTextColor() As String
    Public Shared MarqueeParamList() As String
    Public Shared MarqueeType() As Short
    Public Shared MarqueeFontSize() As Short
    Public Shared MarqueeFontStyle() As Short
    Public Shared MarqueeHeaderText() As String
    Public Shared CurrencyFormat As String
    Public Shared IsMarqueeRefreshed As Boolean = False
    Public Shared IsMarqueeSettingRefreshed As Boolean = False
    Public Shared IsSMSDayEvtUpd As Boolean
    Public Shared SMSEventTime As String
    Public Shared SMSServer As String
    Public Shared YearEnd As Boolean = False
    Public Shared YearEndDate As Date
    Public Shared PackageId As Short
    Public Shared PrintCompanyInfo As Boolean
    Public Shared Flag4Exit As Boolean = False
    Public Shared LoginCon As IDbConnection
    Public Shared LoginTrans As IDbTransaction
    ''' <summary>
    ''' Evaluated once at type initialization while PackageId still holds its default 0, so the
    ''' header is the "-RE" text and stays so even after PackageId is set to 1 or 6 later.
    ''' </summary>
    Public Shared MsgHeader As String = CStr(IIf(PackageId = 1 Or PackageId = 6, "Shopaid.Net-DE", "Shopaid.Net-RE"))
    Public Shared Ds4Autolist As DataSet
    Public Shared Ds4FixedAutolistCustomer As DataSet
    Public Shared ds4autolistsetting As DataSet
    Public Shared FixedProductAutoList As Boolean
    Public Shared FixedProductAutoListOnly9 As Boolean
    Public Shared FixedCustomerAutoList As Boolean
    Public Shared ProductionbasedProduct As Boolean
    Public Shared MultiColumSearchInProductAutolist As Boolean
    Public Shared LockDivisionBasedAutolist As Boolean = False
    Public Shared ActivePopupForm As System.Windows.Forms.Form
    Public Shared ActivePopupLocation As String
    Public Shared BatchExpiryDateFormat As String
    Public Shared LastMenuId As Integer
    Public Shared RemarksCancelled As Boolean
    Public Shared IsLaptop As Boolean
    Public Shared Stock_Product As String
    Public Shared UserEnter_Product As String = ""
    Public Shared RemeberPass As Boolean
    Public Shared SalesrepPass As String
    Public Shared ShowOfferProduct As Boolean
    Public Shared NewItem As Boolean
    Public Shared SpreadActiveRow As Integer
    Public Shared CustCategorybasedFreeSchemeCode As Integer
    Public Shared SRAutolistLocationBased As Boolean
    Public Shared OrgInfo() As Orgstruct
    Public Shared CurOrgCode As Integer
    Public Shared CurOrgName As String
    Public Shared bkupfrm As System.Windows.Forms.Form
    Public Shared TempFont As System.Drawing.Font
    Public Shared MenuFont As System.Drawing.Font
    Public Shared ThrdApplySkin As System.Threading.Thread
    Public Shared FrmActive As XtraForm
    Public Shared DevExMessageBox As XtraMessageBox
    Public Shared nPageUpDownValue As Integer = 1
    Public Shared AutheniatedUser As String
    Public Shared AutheniatedRemarks As String

    'Saves the new Productbatch fields added
    Public Shared NewProductbatch As NewProductbatchStruct

    'Saves the new customer info in sales
    Public Shared NewCustInfo As NewCustomerStruct
    Public Shared MailSent As Boolean = False
    Public Shared webSyncSuccess As Boolean = False
    Public Shared LastSyncDate As String
    Public Shared syncProcessCompleted As Boolean
    Public Shared TransType As String
    Public Shared Series As String
    Public Shared Terminal As String
    Public Shared TransMode As String
    Public Shared FromNumber As String
    Public Shared ToNumber As String
    Public Shared SelCustomer As String
    Public Shared SelSalesman As String
    Public Shared SelUser As String
    Public Shared BilNum As String
    Public Shared FromDate As Date
    Public Shared ToDate As Date
    Public Shared BilDt As Date
    Public Shared fullbackuptime(50) As String
    Public Shared FrmMonthEnd As MonthEnd
    Public Shared strlogoff As Boolean = False
    Public Shared bkupmodeinmdi As Integer
    Public Shared MYREPORT_ROOTID As Integer
    Public Shared Hash_MyReport As Hashtable
    Public Shared Drillfromcellclick As Boolean = False
    Public Shared DSMenupermission As DataSet
    Public Shared DsMasterautolist As DataSet
    Public Shared DsPrintermaster As DataSet
    Public Shared DsPrintsettings As DataSet
    Public Shared ImageListshowing As Boolean
    Public Shared WebAddOnService As AmcService = New AmcService()
    Public Shared BkIP As String
    Public Shared WithEvents BGW As BackgroundWorker = New BackgroundWorker()

#Region "Audit NEw"


    ''' <summary>
    ''' Makes sure a per-month AuditLog table exists for the month of dt and, when the table is new,
    ''' extends the Dvw_AuditLog view so it also selects from it. Creating the table and changing
    ''' the view share one transaction, so either both are kept or neither is.
    ''' </summary>
    Public Shared Sub AuditLogTableCreationNew(ByVal dt As Date)

        Dim conDb As IDbConnection = Nothing
        Dim trsSecure As IDbTransaction = Nothing
        Try

            ' Database is read at call time, so the audit database followed is whichever one is
            ' current when the method runs.
            Dim strDatabase As String = Database
            conDb = GetConnection()
            Dim strUsrCreation As String
            Dim ds As DataSet
            ' This local i hides the shared field i, so the loop below leaves the shared field
            ' alone.
            Dim i As Integer
            Dim strDL As String

            conDb.Open()
            ' The table and view live in a separate database named after the main one, e.g.
            ' Database "Shop" gives "Shop_AuditLog".
            conDb.ChangeDatabase(strDatabase + "_AuditLog")
            trsSecure = conDb.BeginTransaction(IsolationLevel.ReadCommitted)
            Dim dtDate As Date = dt
            Dim nMonth As Integer = dtDate.Month
            Dim nYear As Integer = dtDate.Year
            ' Two-digit month followed by the four-digit year, e.g. month 3 of year yyyy gives
            ' "03yyyy" and the table name "AuditLog03yyyy".
            Dim strNo As String = Format(nMonth, "00") & nYear

            strUsrCreation = "CREATE TABLE AuditLog" & strNo & "([UserName] [varchar](50) NULL,"
            strUsrCreation &= " [ModuleId] [int] NULL,"
            strUsrCreation &= " [LoginDate] [datetime] NULL,"
            strUsrCreation &= " [LogoutDate] [datetime] NULL,"
            strUsrCreation &= " [SystemName] [varchar](50) NULL,"
            strUsrCreation &= " [ClosedStatus] [int] NOT NULL DEFAULT ((0))"
            strUsrCreation &= " ) ON [PRIMARY]"

            ' The existence check runs on the same connection and transaction, so when the table
            ' already exists neither CREATE TABLE nor the view change runs, and a repeated call
            ' for the same month changes nothing.
            If Not CheckTableExist("AuditLog" & strNo, conDb, trsSecure) Then

                GetDataSet4Query(strUsrCreation, conDb, trsSecure)

                Dim Param As New MyParameterCollection
                Param.Add(New MyParameter("@objname", "Dvw_AuditLog"))
                ' sp_HelpText returns the view's definition as text split across rows, which the
                ' loop below joins back in row order.
                ds = GetDataSet4SP("sp_HelpText", Param, conDb, trsSecure)

                ' With no definition rows the view is left unchanged, but the new table is still
                ' committed below.
                If ds.Tables(0).Rows.Count > 0 Then

                    strDL = ""
                    For i = 0 To ds.Tables(0).Rows.Count - 1

                        strDL = strDL & ds.Tables(0).Rows(i).Item(0)

                    Next i

                    ' The whole definition is upper-cased before the swap, and every CREATE in it
                    ' becomes ALTER, not only the leading keyword.
                    strDL = Replace(UCase(strDL), "CREATE", "ALTER")

                    ' Each new month adds one more UNION branch to the existing definition; UNION
                    ' also removes rows that are identical across the month tables.
                    strDL = strDL + " union " & vbCrLf & " select * from AuditLog" & strNo

                    GetDataSet4Query(strDL, conDb, trsSecure)

                End If
            End If

            ' Commit comes only after both the table and the view statements succeed.
            trsSecure.Commit()
            conDb.Close()

        Catch ex As Exception
            ' Rollback errors are swallowed so the original exception is the one shown to the
            ' user.
            If Not trsSecure Is Nothing Then
                Try
                    trsSecure.Rollback()
                Catch
                End Try
                trsSecure.Dispose()
            End If
            If Not conDb Is Nothing Then conDb.Close()
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Opens a connection and a transaction that stay open in the shared LoginCon and
    ''' LoginTrans after this method succeeds. CommitLoginProcessNew must be called later to
    ''' finish them. The loginProcess write records the process id, the user name and this
    ''' machine's name.
    ''' </summary>
    Public Shared Sub UpdateLoginProcessNew(ByVal ProcessId As Integer, ByVal UsrName As String)

        Try

            LoginCon = GetConnection()
            LoginCon.Open()
            LoginTrans = LoginCon.BeginTransaction(IsolationLevel.ReadCommitted)


            ' The Delete and the new row below run inside the still-open login transaction and
            ' stay uncommitted until CommitLoginProcessNew or a rollback.
            Delete("loginProcess", LoginCon, LoginTrans, Nothing)

            Dim loginProc As New Fennoren.DShopaid.Data4Sql.LoginProcess(LoginCon, LoginTrans)
            loginProc.ProcessId = ProcessId
            loginProc.UserName = UsrName
            loginProc.SystemName = Environment.MachineName
            loginProc.Update()

        Catch ex As Exception
            ' After a failure the shared LoginCon and LoginTrans still refer to the closed
            ' connection and the rolled-back transaction, so a later CommitLoginProcessNew call
            ' ends in its own catch and shows a message.
            If Not LoginTrans Is Nothing Then
                Try
                    LoginTrans.Rollback()
                Catch
                End Try
            End If
            If Not LoginCon Is Nothing Then LoginCon.Close()
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

    ''' <summary>
    ''' Finishes the work that UpdateLoginProcessNew started on the shared LoginCon and LoginTrans.
    ''' It needs them set and open; if UpdateLoginProcessNew never ran, LoginTrans is Nothing and
    ''' the Commit call fails into the catch below.
    ''' </summary>
    Public Shared Sub CommitLoginProcessNew()
        Try

            ' This Delete runs in the same transaction as the row written by
            ' UpdateLoginProcessNew, before that transaction is committed.
            Delete("LoginProcess", LoginCon, LoginTrans, Nothing)
            LoginTrans.Commit()
            LoginCon.Close()

        Catch ex As Exception
            ' The connection is closed only on the success path, so after an error here LoginCon
            ' can stay open.
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
#End Region

#Region "SaveSpreadSettings and RestoreSpreadSettings uisng Transaction file"


    ''' <summary>
    ''' Records each column's visibility and width of the active sheet as "Visible|Width" strings,
    ''' e.g. a shown column 120 wide gives "True|120". HashTbl is ByRef and is replaced by a new
    ''' table, so any entries the caller passed in are dropped.
    ''' </summary>
    Public Shared Sub TempSaveSpreadSettings(ByVal Ctl As FpSpread, ByRef HashTbl As Hashtable)
        Dim c As Short


        Try


            'If the active Spread has ColumnHeader properties 
            'then save Header as the key of the Hash Table
            'else save Column Name of upper level spread          

            HashTbl = New Hashtable

            ' The counter is Short, so a sheet with more than 32767 columns would overflow and
            ' land in the catch.
            For c = 0 To Ctl.ActiveSheet.Columns.Count - 1

                ' The spread's Tag is compared without regard to case, so "tag" or "Tag" also
                ' selects keying by column Tag.
                If Not Ctl.Tag Is Nothing AndAlso UCase(Ctl.Tag.ToString) = "TAG" Then
                    ' A column without a Tag is skipped, and a repeated key keeps the values
                    ' of the last column that has it.
                    If Not Ctl.ActiveSheet.Columns(c).Tag Is Nothing Then HashTbl(Ctl.ActiveSheet.Columns(c).Tag) = CStr(Ctl.ActiveSheet.Columns(c).Visible) & "|" & CStr(Ctl.ActiveSheet.Columns(c).Width)


                Else
                    ' Keys are column labels here; the indexer overwrites rather than throwing, so
                    ' columns sharing a label keep only the last column's values.
                    HashTbl(Ctl.ActiveSheet.Columns(c).Label) = CStr(Ctl.ActiveSheet.Columns(c).Visible) & "|" & CStr(Ctl.ActiveSheet.Columns(c).Width)
                End If
            Next

        Catch ex As Exception
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader)
        End Try


    End Sub

    ''' <summary>
    ''' Applies a table built by TempSaveSpreadSettings to the active sheet of Ctl. It must use the
    ''' same keying mode (spread Tag "TAG" or not) as when the table was saved, or no keys match and
    ''' every column stays hidden.
    ''' </summary>
    Public Shared Sub RestoreSpreadSettingsFromTempSave(ByVal Ctl As FpSpread, ByVal HashTbl As Hashtable)
        Dim c As Short
        Dim arrProps As Array
        Try
            'Make all the columns Hidden
            For c = 0 To Ctl.ActiveSheet.Columns.Count - 1
                ' Every column is hidden and set to zero width first, so any column with no saved
                ' entry stays hidden after the second loop.
                Ctl.ActiveSheet.Columns(c).Visible = False
                Ctl.ActiveSheet.Columns(c).Width = 0
            Next


            For c = 0 To Ctl.ActiveSheet.Columns.Count - 1
                'Get the Properties from the HashTable 
                'and assign to the Column whose column label matches with the key of the hash table

                If Not Ctl.Tag Is Nothing AndAlso UCase(Ctl.Tag.ToString) = "TAG" Then
                    ' A key that is not in the table gives Nothing, which becomes "" and
                    ' splits into a single element. Such a column stays hidden and the loop
                    ' goes on with the next one.
                    If Ctl.ActiveSheet.Columns(c).Tag Is Nothing Then Continue For
                    arrProps = Split(CStr(HashTbl(Ctl.ActiveSheet.Columns(c).Tag)), "|")
                Else
                    ' As in the Tag branch, a label with no entry gives "", a single-element
                    ' split, and the column stays hidden.
                    arrProps = Split(CStr(HashTbl(Ctl.ActiveSheet.Columns(c).Label)), "|")
                End If

                ' Only entries with both parts are applied; a value without a "|" is skipped.
                If arrProps.Length > 1 Then
                    ' The string parts are converted implicitly, e.g. "True" to True and "120" to
                    ' a width of 120.
                    Ctl.ActiveSheet.Columns(c).Visible = arrProps(0)
                    Ctl.ActiveSheet.Columns(c).Width = arrProps(1)
                End If
            Next
        Catch ex As Exception
            ' An exception part way through leaves the columns not yet restored hidden with zero
            ' width, because the first loop already hid them all.
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader)
        End Try


    End Sub
#End Region

End Class
