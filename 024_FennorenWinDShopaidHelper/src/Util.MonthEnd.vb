' Closes accounting months by rolling the transaction tables forward from the last closed month up
' to the current month. It works either across the whole data set or division by division, chosen
' by the "Division Based MonthEnd" option and PackageId. Both paths take a month-end login lock
' and back up each database through the shared UserCon connection. They then write everything on a
' second connection inside a ReadCommitted transaction, committed once per run in the plain path
' and once per database in the division path. Progress shows in frm's caption and the shared
' FrmMonthEnd form, and user prompts or date checks can stop the run early. After commit the lock
' is released and the databases are shrunk; on any exception the transaction connection is closed,
' the lock released and the error rethrown.
Imports System.Data.SqlClient
Imports Fennoren.DShopaid.Data4Sql
Imports Fennoren.Win.Shopaid4Sql
Imports Fennoren.Win.DShopaid
Imports Fennoren.Win.DShopaid.Maintainence
Imports Fennoren.Win.DShopaid.Helper.Util
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Localization
Imports DevExpress.XtraEditors
Partial Public Class Util

#Region " Month End"

    ''' <summary>
    ''' Returns True when the close finished or there was nothing to do, and False when the run was
    ''' refused or stopped, including the lock-busy jump to Skip, where the Boolean result keeps its
    ''' default False. frm carries the status caption and is hidden while the number-series dialog
    ''' is open. GrpDbInfo is the control refreshed after each caption change and defaults to frm.
    ''' bSelYearEndDB is read only by the non-division path.
    ''' </summary>
    Public Shared Function MonthEndProcedure4Form(ByVal frm As Form, ByVal bSelYearEndDB As Boolean, Optional ByVal GrpDbInfo As Control = Nothing) As Boolean
        Dim bBackupTaken As Boolean = False
        ' The caption for every message box comes from PackageId: 1 or 6 give the "-DE" title, any
        ' other value the "-RE" title.
        Dim PrgTitle As String = IIf(PackageId = 1 Or PackageId = 6, "Shopaid.Net-DE", "Shopaid.Net-RE")
        Dim sSql As String = ""
        ' Set only while this call holds the month-end login lock, so the Catch block releases the
        ' lock only when it was actually taken here.
        Dim bMonthEndLocked As Boolean = False
        ' Holds the most recently opened transaction connection so the Catch block can close it,
        ' leaving its pending work uncommitted.
        Dim MonthEndTranscon As IDbConnection = Nothing
        Try
            ' Backups, product checks, audit-log checks and shrinking run on this shared
            ' connection. Its current database is switched per CommonDb entry and switched back to
            ' Database afterwards.
            Dim Con As IDbConnection = UserCon
            If GrpDbInfo Is Nothing Then GrpDbInfo = frm
            ' Because Or does not short-circuit, the option is read on every call. The
            ' whole-data-set path runs when the option is 0 or the package is not 6; only package
            ' 6 with the option set takes the division path in the Else branch.
            If Val(GetOptionParameter(1, "Division Based MonthEnd")) = 0 Or PackageId <> 6 Then
                ' With bSelYearEndDB set, nothing is processed and the method falls through to
                ' hide FrmMonthEnd and return True.
                If Not bSelYearEndDB Then
                    If Product.IsProductExists(Con) Then
                        ' A current month that already has ProductTrans rows counts as closed, so
                        ' the method just returns True.
                        If Not ProductTrans.IsMonthTransExists(FirstOfMonth(GetDate), Con) Then
                            ' When IsPreviousMonthTrans reports true, the Else branch refuses with
                            ' the "Older Date" message and returns False before any lock is taken.
                            If Not ProductTrans.IsPreviousMonthTrans(FirstOfMonth(GetDate), Con) Then
                                ' YearEnd is a month number (1 to 12) compared later with Month()
                                ' of each processed month to trigger the yearly resets.
                                Dim YearEnd As Integer = Val(GetOptionParameter(1, "YearEnd", True, False, Con))
                                Dim nDatabases As Int16 = 0
                                ' nDatabases is the last CommonDb index visited by the
                                ' per-database loops. A CommonDb with UBound 3 gives nDatabases 2,
                                ' so indices 0, 1 and 2 are visited. A UBound of 0 or 1 gives 0,
                                ' meaning a single pass on Database without switching.
                                If UBound(CommonDb) > 0 Then nDatabases = UBound(CommonDb) - 1
                                ' The lock is taken only when LoginUnderProcessNew reports no
                                ' process running. Code 3 marks it as a month-end lock held by
                                ' UserName, and CommitLoginProcessNew releases it on every exit
                                ' path below.
                                If Not LoginUnderProcessNew(UserCon) = True Then 'for dm
                                    UpdateLoginProcessNew(3, UserName) 'Lock for month End
                                    bMonthEndLocked = True
                                Else
                                    ' Another process holds the lock, so control leaves the Try
                                    ' block and the function ends returning False without touching
                                    ' any data.
                                    GoTo Skip
                                End If
                                ' All month-end writes share this separate connection and its
                                ' single transaction, so every month and every database processed
                                ' below is committed or abandoned together.
                                Dim Transcon As IDbConnection = GetConnection()
                                Transcon.Open()
                                MonthEndTranscon = Transcon
                                Dim trans As IDbTransaction
                                trans = Transcon.BeginTransaction(IsolationLevel.ReadCommitted)
                                Dim MonthToEnd As Date = FirstOfMonth(GetDate)
                                ' The string comes back as read and is tested with IsDate below,
                                ' so an empty or non-date value is treated as "never closed".
                                Dim LastMonthTrans As String = ProductTrans.GetLastMonthTrans(Transcon, trans)
                                Dim ActualMonthtoEnd As Date
                                ' No last month, or one of 01/01/2000, means no month was closed yet, so
                                ' only the current month is processed. Otherwise the run starts
                                ' one month after the last closed one: last 01/03 with current
                                ' 01/06 gives three passes, for April, May and June.
                                If Not IsDate(LastMonthTrans) OrElse CDate(LastMonthTrans) = "01/01/2000" Then
                                    ActualMonthtoEnd = MonthToEnd
                                Else
                                    ActualMonthtoEnd = DateAdd(DateInterval.Month, 1, CDate(LastMonthTrans))
                                End If
                                ' The start month is later than the current month only when the
                                ' last closed month is already the current month or later. The
                                ' transaction is discarded uncommitted and the lock released.
                                If ActualMonthtoEnd > MonthToEnd Then
                                    XtraMessageBox.Show("Month End is not Possible for Back Date", PrgTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    trans.Dispose()
                                    Transcon.Close()
                                    CommitLoginProcessNew()
                                    Return False
                                End If
                                Dim j As Integer = 0
                                ' One backup per database before any write. A failed backup is
                                ' only reported, the run continues, and bBackupTaken becomes True
                                ' when any attempt succeeds.
                                For j = 0 To nDatabases
                                    If nDatabases > 0 Then 'for dm
                                        frm.ResetText()
                                        frm.Text = " Taking Backup ..." & CommonDb(j)
                                        GrpDbInfo.Refresh()
                                        Con.ChangeDatabase(CommonDb(j))
                                    Else
                                        frm.ResetText()
                                        frm.Text = " Taking Backup ..." & Database
                                        GrpDbInfo.Refresh()
                                    End If
                                    Try
                                        BackupDatabase(Con, , 1)
                                        bBackupTaken = True
                                    Catch EXP As Exception
                                        XtraMessageBox.Show(FormatErrorMessage(EXP, ErrorMsgFormat.Short), PrgTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    End Try
                                Next
                                ' Restores the shared connection to the main database after the
                                ' backup loop may have moved it to a CommonDb entry.
                                Con.ChangeDatabase(Database)

                                ' Catch-up loop, one pass per month from ActualMonthtoEnd to the
                                ' current month inclusive. After the last closed month 01/03 and
                                ' current 01/06, it runs for 01/04, 01/05 and 01/06.
                                While ActualMonthtoEnd <= MonthToEnd
                                    ' The header names only catch-up months; the pass for the
                                    ' current month leaves it unchanged.
                                    If Not ActualMonthtoEnd = MonthToEnd Then
                                        FrmMonthEnd.lblHeader.Text = ""
                                        FrmMonthEnd.lblHeader.Text = "Month End Transaction For The Month " & MonthName(Month(ActualMonthtoEnd)) & Year(ActualMonthtoEnd)
                                    End If

                                    ' Each pass switches the transaction connection to the next
                                    ' CommonDb entry and repeats the full sequence there inside
                                    ' the same transaction.
                                    For i As Integer = 0 To nDatabases 'for dm
                                        If nDatabases > 0 Then 'for dm
                                            Transcon.ChangeDatabase(CommonDb(i))
                                        End If
                                        frm.ResetText()
                                        frm.Text = " Processing MonthEnd " & Format(ActualMonthtoEnd, "MMMyyyy") & " ..."
                                        GrpDbInfo.Refresh()

                                        frm.ResetText()
                                        frm.Text = " Updating " & Format(ActualMonthtoEnd, "MMMyyyy") & " ... Batches"
                                        GrpDbInfo.Refresh()
                                        ' When IsTransExists reports a positive count, only
                                        ' ProductTrans is created. The jump to Prod leaves both
                                        ' loops and skips the remaining databases, the remaining
                                        ' months, the pending-PO reset and the export-log cleanup,
                                        ' but still commits, releases the lock and shrinks.
                                        If Val(IsTransExists(ActualMonthtoEnd, Transcon, trans)) > 0 Then
                                            Product.CreateProductTrans(ActualMonthtoEnd, Transcon, trans)
                                            GoTo Prod
                                        End If
                                        ' The creation steps run in a fixed order: batches, BG
                                        ' batches, expiry batches, product transactions with
                                        ' opening stock, then customer, supplier, division,
                                        ' sales-rep, pending-payment and store records. In each
                                        ' pair the second call works on the records the first call
                                        ' has just created.
                                        Batch.CreateMonthEndBatch(ActualMonthtoEnd, Transcon, trans)

                                        frm.ResetText()
                                        frm.Text = " Updating " & Format(ActualMonthtoEnd, "MMMyyyy") & " ... BGBatches"
                                        GrpDbInfo.Refresh()
                                        BGBatch.CreateMonthEndBatch(ActualMonthtoEnd, Transcon, trans)

                                        frm.ResetText()
                                        frm.Text = " Updating " & Format(ActualMonthtoEnd, "MMMyyyy") & " ... Expiry Batches"
                                        GrpDbInfo.Refresh()
                                        ExpiryBatch.CreateMonthEndExpiryBatch(ActualMonthtoEnd, Transcon, trans)

                                        frm.ResetText()
                                        frm.Text = " Updating " & Format(ActualMonthtoEnd, "MMMyyyy") & " ... ProductTrans"
                                        GrpDbInfo.Refresh()
                                        Product.CreateProductTrans(ActualMonthtoEnd, Transcon, trans)
                                        ' Opening stock for the month is valued using the
                                        ' ItemCostPercentage option, converted with CDbl, so a
                                        ' non-numeric option value raises and abandons the whole
                                        ' transaction.
                                        ProductTrans.MonthEndOpeningStock(ActualMonthtoEnd, CDbl(GetOptionParameter(1, "ItemCostPercentage")), Transcon, trans)

                                        frm.ResetText()
                                        frm.Text = " Updating " & Format(ActualMonthtoEnd, "MMMyyyy") & " ... CustomerTrans"
                                        GrpDbInfo.Refresh()
                                        Customer.CreateCustomerTrans(ActualMonthtoEnd, Transcon, trans)
                                        CustomerTrans.UpdateOpeningBalance(ActualMonthtoEnd, Transcon, trans)

                                        frm.ResetText()
                                        frm.Text = " Updating " & Format(ActualMonthtoEnd, "MMMyyyy") & " ... SupplierTrans"
                                        GrpDbInfo.Refresh()
                                        Supplier.CreateSupplierTrans(ActualMonthtoEnd, Transcon, trans)
                                        SupplierTrans.UpdateOpeningBalance(ActualMonthtoEnd, Transcon, trans)

                                        frm.ResetText()
                                        frm.Text = " Updating " & Format(ActualMonthtoEnd, "MMMyyyy") & " ... DivisionTrans"
                                        GrpDbInfo.Refresh()
                                        Division.CreateDivisionTrans(ActualMonthtoEnd, Transcon, trans)
                                        DivisionTrans.UpdateinNewTrans(ActualMonthtoEnd, Transcon, trans)

                                        frm.ResetText()
                                        frm.Text = " Updating " & Format(ActualMonthtoEnd, "MMMyyyy") & " ... SalesRepTrans"
                                        GrpDbInfo.Refresh()
                                        SalesRep.CreateSalesRepTrans(ActualMonthtoEnd, Transcon, trans)
                                        SalesRepTrans.UpdateOpeningBalance(ActualMonthtoEnd, Transcon, trans)

                                        frm.ResetText()
                                        frm.Text = " Updating " & Format(ActualMonthtoEnd, "MMMyyyy") & " ... Accounts"
                                        GrpDbInfo.Refresh()
                                        CPendingPayment.CreateTrans(ActualMonthtoEnd, Transcon, trans)
                                        SPendingPayment.CreateTrans(ActualMonthtoEnd, Transcon, trans)

                                        frm.ResetText()
                                        frm.Text = " Updating " & Format(ActualMonthtoEnd, "MMMyyyy") & " ... StoreTrans"
                                        GrpDbInfo.Refresh()
                                        Store.CreateStoreTrans(ActualMonthtoEnd, Transcon, trans)
                                        StoreTrans.UpdateinNewTrans(ActualMonthtoEnd, Transcon, trans)

                                        frm.ResetText()
                                        frm.Text = "Login"
                                        GrpDbInfo.Refresh()

                                        ' On the configured year-end month, the yearly purchase
                                        ' and sales totals are zeroed in that month's
                                        ' CustomerTrans and SalesRepTrans rows. Column names are
                                        ' used exactly as the tables define them.
                                        If Month(ActualMonthtoEnd) = YearEnd Then
                                            Update("CustomerTrans", "YearPurcahase=0,YearlysalesValue=0,YearlysalesVat=0", Transcon, trans, "MonthofStatistics='" & Format(ActualMonthtoEnd, "MM/dd/yy") & "'")
                                            Update("SalesRepTrans", "YearPurchase=0,YearlysalesValue=0,YearlysalesVat=0", Transcon, trans, "MonthofStatistics='" & Format(ActualMonthtoEnd, "MM/dd/yy") & "'")
                                            ' Resetting the bill numbers needs the
                                            ' Init_No_Series_YearEnd option set to 1 and two Yes
                                            ' answers.
                                            If Val(GetOptionParameter(1, "Init_No_Series_YearEnd", False)) = 1 Then
                                                If XtraMessageBox.Show("YearEnd Occurs.Do You want to Reset the Bill Number?", "MonthEnd", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                                                    If XtraMessageBox.Show("Are you sure you want to Reset the Bill Number?", "MonthEnd", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then

                                                        frm.Hide()
                                                        Dim FrmUpdateNumberseriesNew As New UpdateNumberseriesNew
                                                        FrmUpdateNumberseriesNew.UpdForTempSave = 0
                                                        ' The number-series form receives the open
                                                        ' connection and transaction, so its changes commit
                                                        ' or roll back together with the month-end work.
                                                        FrmUpdateNumberseriesNew.Transcon = Transcon
                                                        FrmUpdateNumberseriesNew.Trans = trans
                                                        FrmUpdateNumberseriesNew.ShowDialog()
                                                        FrmUpdateNumberseriesNew.Dispose()
                                                        frm.Show()

                                                    End If
                                                End If
                                            End If
                                        End If

                                        sSql = ""
                                        'Creating Producttrans
                                        sSql = sSql & " if not exists(select * from Producttrans where MonthOfStatistics='" & Format(ActualMonthtoEnd, "MM/dd/yy") & "')"
                                        sSql = sSql & " Begin "
                                        sSql = sSql & "   Insert into ProductTrans (MonthofStatistics,ProductCode)"
                                        sSql = sSql & "   select '" & Format(ActualMonthtoEnd, "MM/dd/yy") & "',min(productCode) from Products "
                                        sSql = sSql & " End"
                                        ExecuteQryNSP(Transcon, CmdType.Text, ExecuteMode.ExecuteNonQuery, trans, sSql)

                                        'creating Monthendbatches
                                        Dim PTransMonthBefn As Date = DateAdd(DateInterval.Month, -1, ActualMonthtoEnd)
                                        sSql = ""
                                        ' The same guard for MonthEndBatches, applied to the month
                                        ' before the processed one. Processing 1 May checks
                                        ' '04/01/yy' and, if that month is missing, copies the
                                        ' batch row with the lowest batchCode under that month.
                                        sSql = sSql & " If not exists(select * from monthendbatches where monthofstatistics='" & Format(PTransMonthBefn, "MM/dd/yy") & "')"
                                        sSql = sSql & " Begin "
                                        sSql = sSql & "   insert into MonthEndBatches"
                                        sSql = sSql & "   select '" & Format(PTransMonthBefn, "MM/dd/yy") & "' as MonthofStatistics,Dvw_Batches.* from"
                                        sSql = sSql & "   (select * from batches where batchCode =(select min(batchCode) from batches)) Dvw_Batches"
                                        sSql = sSql & " End"
                                        ExecuteQryNSP(Transcon, CmdType.Text, ExecuteMode.ExecuteNonQuery, trans, sSql)

                                    Next

                                    ' The audit-log table for the month is created only when a
                                    ' companion database named Database plus "_AuditLog" exists.
                                    If CheckDbIsExists(Database & "_AuditLog", Con) Then AuditLogTableCreationNew(ActualMonthtoEnd)

                                    ' The completion message names the month before the processed
                                    ' one, so the pass for 1 June reports May as completed.
                                    Dim MonthEnded As Date = DateAdd(DateInterval.Month, -1, ActualMonthtoEnd)
                                    XtraMessageBox.Show("Month End Process Completed For The Month " & Format(MonthEnded, "MMM/yyyy"), PrgTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    FrmMonthEnd.lblHeader.Text = ""
                                    FrmMonthEnd.lblHeader.Text = "Month End Process Completed For The Month " & Format(MonthEnded, "MMM/yyyy")
                                    ' The first row, second column of the MonthEnd sheet always
                                    ' shows the latest processed month.
                                    FrmMonthEnd.sprMonthEnd.ActiveSheet.Cells(0, 1).Text = ActualMonthtoEnd

                                    ActualMonthtoEnd = DateAdd(DateInterval.Month, 1, ActualMonthtoEnd)
                                End While

                                'Processing The MonthEnd Codes For The Process Which Take More time

                                If Not Val(GetOptionParameter(8, "Pending_PO_Qty_MonEnd")) = 1 Then GoTo ExportLog

                                ' Runs only when option 8 "Pending_PO_Qty_MonEnd" is 1. The
                                ' "MM/01/yy" format pins the filter to the first of the current
                                ' month, then every Pendingpoheader row gets
                                ' Transactionvalidity=1.
                                Update("Producttrans", "pendingpoquantity=0", Transcon, trans, " MonthofStatistics='" & Format(GetDate, "MM/01/yy") & "'")
                                Update("Pendingpoheader", "Transactionvalidity=1", Transcon, trans)

ExportLog:
                                ' Export/import log entries are cleared relative to the date one
                                ' month before today, inside the same transaction.
                                ClearExportImportLog(DateAdd(DateInterval.Month, -1, GetDate), Transcon, trans)
Prod:
                                ' The single commit point for this path, reached normally or
                                ' through the Prod jump. Any exception before it goes to the Catch
                                ' block, so nothing is committed.
                                trans.Commit()
                                Transcon.Close()
                                CommitLoginProcessNew()
                                ' Cleared right after release so a failure during shrinking does
                                ' not release the lock a second time.
                                bMonthEndLocked = False
                                'shrink the database

                                For k As Integer = 0 To nDatabases
                                    ' Shrinking runs after the commit on the shared connection
                                    ' through dsp_ShrinkDb, once per database. In this path it
                                    ' runs even when no backup succeeded.
                                    Dim MyParams As New MyParameterCollection
                                    If nDatabases > 0 Then 'for dm
                                        frm.ResetText()
                                        frm.Text = " Shrinking Database " & CommonDb(k) & " ..."
                                        GrpDbInfo.Refresh()
                                        MyParams.Add(New MyParameter("@Db", CommonDb(k)))
                                    Else
                                        frm.ResetText()
                                        frm.Text = " Shrinking Database " & Database & " ..."
                                        GrpDbInfo.Refresh()
                                        MyParams.Add(New MyParameter("@Db", Database))
                                    End If

                                    GetDataSet4SP("dsp_ShrinkDb", MyParams, Con)
                                Next

                                frm.ResetText()
                                frm.Text = "Login"
                                GrpDbInfo.Refresh()

                            Else
                                ' The lock is not yet taken here, so only the form is hidden.
                                ' TerminateMonthEnd tells the month-end form's owner the run was
                                ' stopped.
                                XtraMessageBox.Show("Month End Cannot Create for Older Date", PrgTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                If FrmMonthEnd.Visible = True Then
                                    Globe.TerminateMonthEnd = True
                                    FrmMonthEnd.Hide()
                                End If
                                Return False
                            End If
                        End If
                    Else
                        ' Without products there is nothing to close, and current-month product
                        ' transactions are created directly on the shared connection, outside any
                        ' transaction.
                        Product.CreateProductTrans(FirstOfMonth(GetDate), Con)
                    End If
                End If
                If FrmMonthEnd.Visible = True Then FrmMonthEnd.Hide()
                Return True
            Else
                ' Division path: nDatabases is computed and the lock taken exactly as in the other
                ' path, but each database gets its own transaction and commit.
                Dim nDatabases As Int16 = 0
                If UBound(CommonDb) > 0 Then nDatabases = UBound(CommonDb) - 1

                If Not LoginUnderProcessNew(UserCon) = True Then 'for dm
                    UpdateLoginProcessNew(3, UserName) 'Lock for month End
                    bMonthEndLocked = True
                Else
                    ' Same lock-busy exit as above: the function ends returning False.
                    GoTo Skip
                End If
                Dim Transcon As IDbConnection
                Dim trans As IDbTransaction
                ' Every database in turn: a customer-level catch-up when needed, then per-division
                ' processing, then that database's commit before the next one starts.
                For i As Integer = 0 To nDatabases
                    If nDatabases > 0 Then 'for dm
                        Con.ChangeDatabase(CommonDb(i))
                    End If
                    ' A database without products is skipped entirely and gets no transaction.
                    If Product.IsProductExists(Con) Then
                        'check if transaction creation is done
                        If Not CustomerTrans.IsMonthTransExists(FirstOfMonth(GetDate), Con) Then

                            'perform backup incase no backup is taken
                            If Not bBackupTaken Then
                                For j As Integer = 0 To nDatabases
                                    If nDatabases > 0 Then 'For DM
                                        frm.ResetText()
                                        frm.Text = " Taking Backup ..." & CommonDb(j)
                                        GrpDbInfo.Refresh()
                                        Con.ChangeDatabase(CommonDb(j))
                                    Else
                                        frm.ResetText()
                                        frm.Text = " Taking Backup ..." & Database
                                        GrpDbInfo.Refresh()
                                    End If
                                    Try
                                        BackupDatabase(Con, , 1)
                                        bBackupTaken = True
                                    Catch EXP As Exception
                                        XtraMessageBox.Show(FormatErrorMessage(EXP, ErrorMsgFormat.Short), PrgTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    End Try
                                Next
                                ' After backups the shared connection points at Database again;
                                ' the next outer pass switches it to its own entry.
                                Con.ChangeDatabase(Database)
                            End If

                            Transcon = GetConnection()
                            Transcon.Open()
                            MonthEndTranscon = Transcon
                            ' The new connection opens on the default database and must be moved
                            ' to this pass's CommonDb entry before the transaction begins.
                            If nDatabases > 0 Then Transcon.ChangeDatabase(CommonDb(i))
                            trans = Transcon.BeginTransaction(IsolationLevel.ReadCommitted)
                            Dim MonthToEnd As Date = FirstOfMonth(GetDate)
                            Dim LastMonthTrans As String = CustomerTrans.GetLastMonthTrans(Transcon, trans)
                            Dim ActualMonthtoEnd As Date
                            If Not IsDate(LastMonthTrans) OrElse CDate(LastMonthTrans) = "01/01/2000" Then
                                ActualMonthtoEnd = MonthToEnd
                            Else
                                ActualMonthtoEnd = DateAdd(DateInterval.Month, 1, CDate(LastMonthTrans))
                            End If
                            While ActualMonthtoEnd <= MonthToEnd
                                If Not ActualMonthtoEnd = MonthToEnd Then
                                    ' Each catch-up month before the current one needs
                                    ' confirmation, with No as the default button. Declining
                                    ' discards this database's transaction, restores the shared
                                    ' connection, releases the lock and returns False. Databases
                                    ' committed in earlier passes stay committed.
                                    If XtraMessageBox.Show("Do you want Create Month End Transaction for " & MonthName(Month(ActualMonthtoEnd)) & Year(ActualMonthtoEnd) & " ?", PrgTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                                        trans.Dispose()
                                        Transcon.Close()
                                        If nDatabases > 0 Then Con.ChangeDatabase(Database)
                                        CommitLoginProcessNew()
                                        If FrmMonthEnd.Visible = True Then
                                            Globe.TerminateMonthEnd = True
                                            FrmMonthEnd.Hide()
                                        End If
                                        Return False
                                    End If
                                End If
                                ' A positive IsTransExists count creates ProductTrans only, then
                                ' jumps to PTrans to commit this database. Division processing,
                                ' the pending-PO reset and the export-log cleanup are skipped for
                                ' it.
                                If Val(IsTransExists(ActualMonthtoEnd, Transcon, trans)) > 0 Then
                                    Product.CreateProductTrans(ActualMonthtoEnd, Transcon, trans)
                                    GoTo PTrans
                                End If

                                ' Only customer, supplier, sales-rep, pending-payment and store
                                ' records are rolled forward here; batches, product stock and
                                ' divisions are handled per division below.
                                frm.Text = " Updating " & Format(ActualMonthtoEnd, "MMMyyyy") & " ... CustomerTrans"
                                GrpDbInfo.Refresh()
                                Customer.CreateCustomerTrans(ActualMonthtoEnd, Transcon, trans)
                                CustomerTrans.UpdateOpeningBalance(ActualMonthtoEnd, Transcon, trans)

                                frm.ResetText()
                                frm.Text = " Updating " & Format(ActualMonthtoEnd, "MMMyyyy") & " ... SupplierTrans"
                                GrpDbInfo.Refresh()
                                Supplier.CreateSupplierTrans(ActualMonthtoEnd, Transcon, trans)
                                SupplierTrans.UpdateOpeningBalance(ActualMonthtoEnd, Transcon, trans)

                                frm.ResetText()
                                frm.Text = " Updating " & Format(ActualMonthtoEnd, "MMMyyyy") & " ... SalesRepTrans"
                                GrpDbInfo.Refresh()
                                SalesRep.CreateSalesRepTrans(ActualMonthtoEnd, Transcon, trans)
                                SalesRepTrans.UpdateOpeningBalance(ActualMonthtoEnd, Transcon, trans)


                                frm.ResetText()
                                frm.Text = " Updating " & Format(ActualMonthtoEnd, "MMMyyyy") & " ... Accounts"
                                GrpDbInfo.Refresh()
                                CPendingPayment.CreateTrans(ActualMonthtoEnd, Transcon, trans)
                                SPendingPayment.CreateTrans(ActualMonthtoEnd, Transcon, trans)

                                frm.ResetText()
                                frm.Text = " Updating " & Format(ActualMonthtoEnd, "MMMyyyy") & " ... StoreTrans"
                                GrpDbInfo.Refresh()
                                Store.CreateStoreTrans(ActualMonthtoEnd, Transcon, trans)
                                StoreTrans.UpdateinNewTrans(ActualMonthtoEnd, Transcon, trans)

                                frm.ResetText()
                                frm.Text = "Login"
                                GrpDbInfo.Refresh()
                                If CheckDbIsExists(Database & "_AuditLog", Con) Then AuditLogTableCreationNew(ActualMonthtoEnd)

                                FrmMonthEnd.sprMonthEnd.ActiveSheet.Cells(0, 1).Text = ActualMonthtoEnd

                                sSql = ""
                                'Creating Producttrans
                                sSql = sSql & " if not exists(select * from Producttrans where MonthOfStatistics='" & Format(ActualMonthtoEnd, "MM/dd/yy") & "')"
                                sSql = sSql & " Begin "
                                sSql = sSql & "   Insert into ProductTrans (MonthofStatistics,ProductCode)"
                                ' Same ProductTrans and MonthEndBatches guards as in the
                                ' whole-data-set path, applied for each catch-up month.
                                sSql = sSql & "   select '" & Format(ActualMonthtoEnd, "MM/dd/yy") & "',min(productCode) from Products "
                                sSql = sSql & " End"
                                ExecuteQryNSP(Transcon, CmdType.Text, ExecuteMode.ExecuteNonQuery, trans, sSql)

                                'creating Monthendbatches
                                Dim PTransMonthBefn As Date = DateAdd(DateInterval.Month, -1, ActualMonthtoEnd)
                                sSql = ""
                                sSql = sSql & " If not exists(select * from monthendbatches where monthofstatistics='" & Format(PTransMonthBefn, "MM/dd/yy") & "')"
                                sSql = sSql & " Begin "
                                sSql = sSql & "   insert into MonthEndBatches"
                                sSql = sSql & "   select '" & Format(PTransMonthBefn, "MM/dd/yy") & "' as MonthofStatistics,Dvw_Batches.* from"
                                sSql = sSql & "   (select * from batches where batchCode =(select min(batchCode) from batches)) Dvw_Batches"
                                sSql = sSql & " End"
                                ExecuteQryNSP(Transcon, CmdType.Text, ExecuteMode.ExecuteNonQuery, trans, sSql)
                                ActualMonthtoEnd = DateAdd(DateInterval.Month, 1, ActualMonthtoEnd)
                            End While
                        Else
                            ' The customer-level close is already done, so only a connection and
                            ' transaction are opened for the division step that follows.
                            Transcon = GetConnection()
                            Transcon.Open()
                            MonthEndTranscon = Transcon
                            If nDatabases > 0 Then Transcon.ChangeDatabase(CommonDb(i))
                            trans = Transcon.BeginTransaction(IsolationLevel.ReadCommitted)
                        End If


                        ' Each row from dsp_GetDivisions4MonthEnd is read for its OperatingDate
                        ' and DivisionCode, and each division is closed up to its own operating
                        ' month.
                        Dim DtDivisions As DataSet = GetDataSet4SP("dsp_GetDivisions4MonthEnd", Nothing, Transcon, trans)
                        For Each dr As DataRow In DtDivisions.Tables(0).Rows
                            'perform backup incase no backup is taken
                            If Not bBackupTaken Then
                                For j As Integer = 0 To nDatabases
                                    If nDatabases > 0 Then
                                        frm.ResetText()
                                        frm.Text = " Taking Backup ..." & CommonDb(j)
                                        GrpDbInfo.Refresh()
                                        Con.ChangeDatabase(CommonDb(j))
                                    Else
                                        frm.ResetText()
                                        frm.Text = " Taking Backup ..." & Database
                                        GrpDbInfo.Refresh()
                                    End If
                                    Try
                                        BackupDatabase(Con, , 1)
                                        bBackupTaken = True
                                    Catch EXP As Exception
                                        XtraMessageBox.Show(FormatErrorMessage(EXP, ErrorMsgFormat.Short), PrgTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    End Try
                                Next
                                Con.ChangeDatabase(Database)
                            End If
                            Dim MonthToEnd As Date = dr("OperatingDate")
                            ' Truncated to the first of the division's operating month: an
                            ' OperatingDate of 15 August gives 1 August.
                            MonthToEnd = FirstOfMonth(MonthToEnd)
                            Dim DivCode As String = dr("DivisionCode")
                            ' The division code is trimmed and single quotes are doubled before
                            ' being put into the filter, so a code like O'Neil becomes O''Neil
                            ' inside the quoted literal.
                            If Not DivisionTrans.IsMonthTransExists(MonthToEnd, Transcon, trans, " DivisionCode='" & Trim(DivCode).Replace("'", "''") & "'") Then
                                Dim LastMonthTrans As String = DivisionTrans.GetLastMonthTrans(Transcon, trans, False, " DivisionCode='" & Trim(DivCode).Replace("'", "''") & "'")
                                Dim ActualMonthtoEnd As Date
                                Dim MonthToEndDeclared As Date = MonthToEnd
                                ' Same start-month rule as the main path, but based on that
                                ' division's last DivisionTrans month.
                                If Not IsDate(LastMonthTrans) OrElse CDate(LastMonthTrans) = "01/01/2000" Then
                                    ActualMonthtoEnd = MonthToEnd
                                Else
                                    ActualMonthtoEnd = DateAdd(DateInterval.Month, 1, CDate(LastMonthTrans))
                                End If
                                ' A division already closed past its operating month abandons the
                                ' run. This database's uncommitted work is discarded, earlier
                                ' databases stay committed, and the method returns False.
                                If ActualMonthtoEnd > MonthToEnd Then
                                    XtraMessageBox.Show("Month End is not Possible for Back Date", PrgTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    trans.Dispose()
                                    Transcon.Close()
                                    If nDatabases > 0 Then Con.ChangeDatabase(Database)
                                    CommitLoginProcessNew()
                                    If FrmMonthEnd.Visible = True Then
                                        Globe.TerminateMonthEnd = True
                                        FrmMonthEnd.Hide()
                                    End If
                                    Return False
                                End If
                                ' Each pass creates division, product, batch and BG batch records
                                ' restricted to this division's code; the later filters use the
                                ' untrimmed code with quotes doubled.
                                While ActualMonthtoEnd <= MonthToEnd
                                    frm.ResetText()
                                    frm.Text = " Updating " & Format(ActualMonthtoEnd, "MMMyyyy") & " ... Divisions"
                                    GrpDbInfo.Refresh()
                                    Division.CreateDivisionTrans(ActualMonthtoEnd, Transcon, trans, " DivisionCode='" & CStr(dr("DivisionCode")).Replace("'", "''") & "'")

                                    frm.ResetText()
                                    frm.Text = " Updating " & Format(ActualMonthtoEnd, "MMMyyyy") & " ... Products"
                                    GrpDbInfo.Refresh()
                                    Product.CreateProductTrans(ActualMonthtoEnd, Transcon, trans, " DivisionCode='" & CStr(dr("DivisionCode")).Replace("'", "''") & "'")

                                    frm.ResetText()
                                    frm.Text = " Updating " & Format(ActualMonthtoEnd, "MMMyyyy") & " ... Batches"
                                    GrpDbInfo.Refresh()
                                    Batch.CreateMonthEndBatch(ActualMonthtoEnd, Transcon, trans, " DivisionCode='" & CStr(dr("DivisionCode")).Replace("'", "''") & "'")

                                    frm.ResetText()
                                    frm.Text = " Updating " & Format(ActualMonthtoEnd, "MMMyyyy") & " ... BGBatches"
                                    GrpDbInfo.Refresh()
                                    BGBatch.CreateMonthEndBatch(ActualMonthtoEnd, Transcon, trans, " DivisionCode='" & CStr(dr("DivisionCode")).Replace("'", "''") & "'")

                                    ' A MonthEnd form is created only when none exists, so the
                                    ' cell below and the Visible check at the end refer to the
                                    ' shown instance.
                                    If FrmMonthEnd Is Nothing Then FrmMonthEnd = New MonthEnd
                                    FrmMonthEnd.sprMonthEnd.ActiveSheet.Cells(0, 1).Text = ActualMonthtoEnd

                                    ' The ProductTrans and MonthEndBatches guards run per division
                                    ' month and are not restricted to the division, so the first
                                    ' division to reach a month supplies the placeholder rows.
                                    sSql = ""
                                    'Creating Producttrans
                                    sSql = sSql & " if not exists(select * from Producttrans where MonthOfStatistics='" & Format(ActualMonthtoEnd, "MM/dd/yy") & "')"
                                    sSql = sSql & " Begin "
                                    sSql = sSql & "   Insert into ProductTrans (MonthofStatistics,ProductCode)"
                                    sSql = sSql & "   select '" & Format(ActualMonthtoEnd, "MM/dd/yy") & "',min(productCode) from Products "
                                    sSql = sSql & " End"
                                    ExecuteQryNSP(Transcon, CmdType.Text, ExecuteMode.ExecuteNonQuery, trans, sSql)

                                    'creating Monthendbatches
                                    Dim PTransMonthBefn As Date = DateAdd(DateInterval.Month, -1, ActualMonthtoEnd)
                                    sSql = ""
                                    sSql = sSql & " If not exists(select * from monthendbatches where monthofstatistics='" & Format(PTransMonthBefn, "MM/dd/yy") & "')"
                                    sSql = sSql & " Begin "
                                    sSql = sSql & "   insert into MonthEndBatches"
                                    sSql = sSql & "   select '" & Format(PTransMonthBefn, "MM/dd/yy") & "' as MonthofStatistics,Dvw_Batches.* from"
                                    sSql = sSql & "   (select * from batches where batchCode =(select min(batchCode) from batches)) Dvw_Batches"
                                    sSql = sSql & " End"
                                    ExecuteQryNSP(Transcon, CmdType.Text, ExecuteMode.ExecuteNonQuery, trans, sSql)
                                    ActualMonthtoEnd = DateAdd(DateInterval.Month, 1, ActualMonthtoEnd)
                                End While
                            End If

                        Next
                        ' The pending-PO reset runs only when option 8 "Pending_PO_Qty_MonEnd" is
                        ' 1; otherwise control goes straight to the export-log cleanup.
                        If Not Val(GetOptionParameter(8, "Pending_PO_Qty_MonEnd")) = 1 Then GoTo Export

                        Update("Producttrans", "pendingpoquantity=0", Transcon, trans, " MonthofStatistics='" & Format(GetDate, "MM/01/yy") & "'")
                        Update("Pendingpoheader", "Transactionvalidity=1", Transcon, trans)
Export:
                        ' The export-log cleanup runs once per database, on that database's
                        ' transaction.
                        ClearExportImportLog(DateAdd(DateInterval.Month, -1, GetDate), Transcon, trans)
PTrans:
                        ' The per-database commit point, reached after the division loop or
                        ' directly from the PTrans jump.
                        trans.Commit()
                        Transcon.Close()
                    End If
                Next
                ' With several databases the shared connection was switched in the loop and is
                ' restored before the lock is released.
                If nDatabases > 0 Then Con.ChangeDatabase(Database)
                CommitLoginProcessNew()
                bMonthEndLocked = False
                'shrink the database
                If bBackupTaken Then
                    ' In this path shrinking runs only when at least one backup succeeded.
                    For i As Integer = 0 To nDatabases
                        Dim MyParams As New MyParameterCollection
                        If nDatabases > 0 Then 'for dm
                            frm.ResetText()
                            frm.Text = " Shrinking Database " & CommonDb(i) & " ..."
                            GrpDbInfo.Refresh()
                            MyParams.Add(New MyParameter("@Db", CommonDb(i)))
                        Else
                            frm.ResetText()
                            frm.Text = " Shrinking Database " & Database & " ..."
                            GrpDbInfo.Refresh()
                            MyParams.Add(New MyParameter("@Db", Database))
                        End If

                        GetDataSet4SP("dsp_ShrinkDb", MyParams, Con)
                    Next
                End If

                frm.ResetText()
                frm.Text = "Login"
                GrpDbInfo.Refresh()

                ' Hides the progress form only when it is shown, then reports success.
                If FrmMonthEnd.Visible = True Then
                    FrmMonthEnd.Hide()
                End If
                Return True
            End If
        Catch MonthEndEx As Exception
            ' The connection is closed without committing. The lock is released only when this
            ' call took it. The original exception is then rethrown to the caller.
            If MonthEndTranscon IsNot Nothing Then MonthEndTranscon.Close()
            If bMonthEndLocked Then CommitLoginProcessNew()
            Throw MonthEndEx
        End Try

Skip:
    End Function

#End Region
End Class
