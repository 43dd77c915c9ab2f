' Runs the month-end close for the shop database or databases in CommonDb, inside one transaction
' per pass, and shows progress in the caller's form title. When the option "Division Based
' MonthEnd" is 0, or PackageId is not 6, it closes a single month for every ledger. Otherwise it
' catches up customer-side months to the current month and then closes each division up to that
' division's own operating month. Both paths first mark the login process so another session
' cannot start a month end. They back up each database before writing, and clear the mark on every
' exit after it is set. They shrink the databases after the commit.
Imports System.Security.Cryptography
Imports FarPoint.Win.Spread.CellType
Imports System.Data.SqlClient

Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports System.Runtime.InteropServices
Imports Fennoren.DShopaid.Data4Sql
Imports Fennoren.DShopaid
Imports System.Data.SqlTypes
Imports Fennoren.DShopaid.ReportDesigner
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports Fennoren.DShopaid.Billcopies
Imports System.Web
Imports Fennoren.DShopaid.InwardCopies
Imports System.Globalization.CultureInfo


Partial Public Class Util

    '*********************************************************
    'Procedure : MonthEndProcedure4FormNew
    'Purpose   : Processing Month End 
    'Arguments : 
    'Return    : Returns Bool value If Month End Processed.
    '*********************************************************
    Public Shared Function MonthEndProcedure4FormNew(ByVal frm As Form, ByVal bSelYearEndDB As Boolean, Optional ByVal GrpDbInfo As Control = Nothing) As Boolean
        Dim bSuccess As Boolean = False
        ' Caption used by every message box below: PackageId 1 or 6 selects the first string, any
        ' other value selects the second.
        Dim strUpVersion As String = IIf(PackageId = 1 Or PackageId = 6, "Shopaid.Net-DE", "Shopaid.Net-RE")
        ' cn and Trans are declared outside the Try so the Catch can roll back and close whatever
        ' is open when an exception escapes.
        Dim cn As IDbConnection = Nothing
        Dim Trans As IDbTransaction = Nothing
        ' True only while this call holds the login-process mark, so the Catch clears the mark
        ' only if this call set it and it has not yet been cleared.
        Dim bMarked As Boolean = False
        Try
            ' cnn (UserCon) handles the existence checks, backups and shrinks outside the
            ' transaction; the ledger writes go through the separate connection cn opened below.
            Dim cnn As IDbConnection = UserCon
            Dim IdDate As Date
            Dim LastMonthDate As String
            Dim MonthEndDate As Date
            ' Defaults the refresh target to the form itself, so each progress update can call
            ' Refresh without a null check.
            If GrpDbInfo Is Nothing Then
                GrpDbInfo = frm
            End If
            ' The whole-database path runs when the option is 0 or PackageId is not 6; only
            ' PackageId 6 with a non-zero option reaches the division path further down.
            If Val(GetOptionParameter(1, "Division Based MonthEnd", False, False, Nothing, Nothing, Nothing)) = 0 Or PackageId <> 6 Then
                ' When bSelYearEndDB is True, or no products exist, or the current month already
                ' has product transactions, nothing is processed and the code falls through to the
                ' hide-and-return-True step.
                If Not bSelYearEndDB Then
                    If Product.IsProductExists(cnn) Then
                        If Not ProductTrans.IsMonthTransExists(FirstOfMonth(GetDate(Nothing, Nothing, "")), cnn) Then
                            ' A product transaction for an earlier month blocks this path. The
                            ' Else branch reports it and returns False before the login mark is
                            ' taken.
                            If Not (Fennoren.DShopaid.Data4Sql.ProductTrans.IsPreviousMonthTrans(FirstOfMonth(GetDate(Nothing, Nothing, "")), cnn)) Then
                                ' Month number compared with Month(MonthEndDate) to decide whether
                                ' this close is also a year end.
                                Dim YearEndMnt As Integer = Val(GetOptionParameter(1, "YearEnd", True, False, cnn, Nothing, Nothing))
                                Dim loopUpper As Short
                                ' When CommonDb has an upper bound above 0, the loop runs to one
                                ' less than that bound; for example, an upper bound of 3 gives
                                ' indexes 0 to 2. Otherwise a single pass uses the current
                                ' Database without switching.
                                If UBound(CommonDb) > 0 Then
                                    loopUpper = UBound(CommonDb) - 1
                                Else
                                    loopUpper = 0
                                End If
                                ' If another session already holds the month-end login mark, this
                                ' call stops here. Otherwise it takes the mark and records that
                                ' ownership in bMarked.
                                If Util.LoginUnderProcessNew(UserCon) = True Then 'To resolve Multiple User Login problem
                                    Return False
                                Else
                                    Util.UpdateLoginProcessNew(3, UserName)
                                    bMarked = True
                                End If
                                Dim lrG As Integer
                                cn = GetConnection()
                                cn.Open()
                                ' One ReadCommitted transaction on cn covers every ledger update
                                ' for every database in the loop below, so they commit together or
                                ' roll back together.
                                Trans = cn.BeginTransaction(IsolationLevel.ReadCommitted)
                                IdDate = FirstOfMonth(GetDate(Nothing, Nothing, ""))
                                ' The last closed month is read inside the transaction, so the
                                ' month chosen here agrees with the rows written below.
                                LastMonthDate = ProductTrans.GetLastMonthTrans(cn, Trans, False)
                                ' A value that is not a date, or one equal to the 01/01/2000
                                ' literal, counts as no previous close, and the current month is
                                ' closed. Otherwise the month after the last close is used; for
                                ' example, a last close of March gives April.
                                If Not IsDate(LastMonthDate) OrElse CDate(LastMonthDate) = CDate("01/01/2000") Then
                                    MonthEndDate = IdDate
                                Else
                                    MonthEndDate = DateAdd(DateInterval.Month, 1, CDate(LastMonthDate))
                                End If
                                ' A computed month later than the first of the current month means
                                ' the current month is already closed. The transaction is dropped
                                ' unused and the login mark is released before returning.
                                If MonthEndDate > IdDate Then
                                    XtraMessageBox.Show("Month End is not Possible for Back Date", strUpVersion, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Trans.Dispose()
                                    cn.Close()
                                    CommitLoginProcessNew()
                                    Return False
                                End If

                                'Taking DB Backup
                                For lrG = 0 To loopUpper
                                    If loopUpper > 0 Then
                                        frm.ResetText()
                                        frm.Text = " Taking Backup ..." & CommonDb(lrG)
                                        GrpDbInfo.Refresh()
                                        cnn.ChangeDatabase(CommonDb(lrG))
                                    Else
                                        frm.ResetText()
                                        frm.Text = " Taking Backup ..." & Database
                                        GrpDbInfo.Refresh()
                                    End If

                                    ' A failed backup is reported and the loop moves on to the
                                    ' next database. bSuccess becomes True if at least one backup
                                    ' succeeds, and the close continues even if every backup
                                    ' fails.
                                    Try
                                        Util.BackupDatabase(cnn, Nothing, 1)
                                        bSuccess = True
                                    Catch x As Exception
                                        XtraMessageBox.Show(FormatErrorMessage(x, ErrorMsgFormat.NewLine), strUpVersion, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    End Try


                                Next
                                ' Returns cnn to the main database, because the backup loop leaves
                                ' it on the last CommonDb entry.
                                cnn.ChangeDatabase(Database)

                                ' Each pass moves cn, and with it the shared transaction, to the
                                ' next database and closes the single month MonthEndDate there.
                                ' Only one month is closed per call on this path.
                                For i = 0 To loopUpper
                                    If loopUpper > 0 Then
                                        cn.ChangeDatabase(CommonDb(i))
                                    End If

                                    frm.ResetText()
                                    frm.Text = " Processing MonthEnd " & Format(MonthEndDate, "MMMyyyy") & " ..."
                                    GrpDbInfo.Refresh()

                                    frm.ResetText()
                                    frm.Text = " Updating " & Format(MonthEndDate, "MMMyyyy") & " ... Batches"
                                    GrpDbInfo.Refresh()
                                    ' Batch tables are closed first, then expiry batches, then
                                    ' product transactions and opening stock. Each ledger's create
                                    ' call runs before its opening-balance or update call for the
                                    ' same month.
                                    Batch.CreateMonthEndBatch(MonthEndDate, cn, Trans, Nothing)
                                    frm.ResetText()
                                    frm.Text = " Updating " & Format(MonthEndDate, "MMMyyyy") & " ... BGBatches"
                                    GrpDbInfo.Refresh()
                                    BGBatch.CreateMonthEndBatch(MonthEndDate, cn, Trans, Nothing)

                                    frm.ResetText()
                                    frm.Text = " Updating " & Format(MonthEndDate, "MMMyyyy") & " ... Expiry Batches"
                                    GrpDbInfo.Refresh()
                                    ExpiryBatch.CreateMonthEndExpiryBatch(MonthEndDate, cn, Trans)

                                    frm.ResetText()
                                    frm.Text = " Updating " & Format(MonthEndDate, "MMMyyyy") & " ... ProductTrans"
                                    GrpDbInfo.Refresh()




                                    Product.CreateProductTrans(MonthEndDate, cn, Trans, Nothing)
                                    ' The ItemCostPercentage option value is passed through
                                    ' unchanged to the opening-stock calculation.
                                    ProductTrans.MonthEndOpeningStock(MonthEndDate, GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing), cn, Trans)


                                    frm.ResetText()
                                    frm.Text = " Updating " & Format(MonthEndDate, "MMMyyyy") & " ... CustomerTrans"
                                    GrpDbInfo.Refresh()
                                    Customer.CreateCustomerTrans(MonthEndDate, cn, Trans)
                                    CustomerTrans.UpdateOpeningBalance(MonthEndDate, cn, Trans)

                                    frm.ResetText()
                                    frm.Text = " Updating " & Format(MonthEndDate, "MMMyyyy") & " ... SupplierTrans"
                                    GrpDbInfo.Refresh()
                                    Supplier.CreateSupplierTrans(MonthEndDate, cn, Trans)
                                    SupplierTrans.UpdateOpeningBalance(MonthEndDate, cn, Trans)

                                    frm.ResetText()
                                    frm.Text = " Updating " & Format(MonthEndDate, "MMMyyyy") & " ... DivisionTrans"
                                    GrpDbInfo.Refresh()
                                    Division.CreateDivisionTrans(MonthEndDate, cn, Trans, Nothing)
                                    DivisionTrans.UpdateinNewTrans(MonthEndDate, cn, Trans)

                                    frm.ResetText()
                                    frm.Text = " Updating " & Format(MonthEndDate, "MMMyyyy") & " ... SalesRepTrans"
                                    GrpDbInfo.Refresh()
                                    SalesRep.CreateSalesRepTrans(MonthEndDate, cn, Trans)
                                    SalesRepTrans.UpdateOpeningBalance(MonthEndDate, cn, Trans)

                                    frm.ResetText()
                                    frm.Text = " Updating " & Format(MonthEndDate, "MMMyyyy") & " ... Accounts"
                                    GrpDbInfo.Refresh()
                                    ' The customer and supplier pending-payment tables each get
                                    ' their entries for the month through the same transaction.
                                    CPendingPayment.CreateTrans(MonthEndDate, cn, Trans)
                                    SPendingPayment.CreateTrans(MonthEndDate, cn, Trans)

                                    frm.ResetText()
                                    frm.Text = " Updating " & Format(MonthEndDate, "MMMyyyy") & " ... StoreTrans"
                                    GrpDbInfo.Refresh()
                                    Store.CreateStoreTrans(MonthEndDate, cn, Trans)

                                    StoreTrans.UpdateinNewTrans(MonthEndDate, cn, Trans)

                                    frm.ResetText()
                                    ' Resets the title between database passes so the form does
                                    ' not keep the last step's text.
                                    frm.Text = "Login"
                                    GrpDbInfo.Refresh()

                                    'Year End
                                    If Month(MonthEndDate) = YearEndMnt Then
                                        ' The filter date is month-first (MM/dd/yy).
                                        Update("CustomerTrans", "YearPurcahase=0,YearlysalesValue=0,YearlysalesVat=0", cn, Trans, "MonthofStatistics='" & Format(MonthEndDate, "MM/dd/yy") & "'", Nothing)
                                        ' The CustomerTrans statement and this one run only when
                                        ' the month being closed is the configured year-end month;
                                        ' for example, a YearEndMnt of 3 with a March MonthEndDate
                                        ' zeroes the yearly purchase, sales value and sales VAT on
                                        ' that month's rows.
                                        Update("SalesRepTrans", "YearPurchase=0,YearlysalesValue=0,YearlysalesVat=0", cn, Trans, "MonthofStatistics='" & Format(MonthEndDate, "MM/dd/yy") & "'", Nothing)


                                        ' The bill-number reset is offered only when the option is
                                        ' 1 and the user answers Yes to two prompts. It can run
                                        ' once per database pass.
                                        If Val(Util.GetOptionParameter(1, "Init_No_Series_YearEnd", False, False, Nothing, Nothing, Nothing)) = 1 Then
                                            If XtraMessageBox.Show("YearEnd Occurs.Do You want to Reset the Bill Number?", "MonthEnd", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                                                If XtraMessageBox.Show("Are you sure you want to Reset the Bill Number?", "MonthEnd", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                                                    frm.Hide()
                                                    ' The dialog gets the open connection and
                                                    ' transaction, so its number-series changes commit
                                                    ' or roll back with the rest of the month end. frm
                                                    ' is hidden while the dialog is modal.
                                                    Dim objNew As New UpdateNumberseriesNew
                                                    objNew.Transcon = cn
                                                    objNew.Trans = Trans
                                                    objNew.ShowDialog()
                                                    frm.Show()
                                                End If
                                            End If
                                        End If
                                    End If
                                Next

                                ' The audit-log step runs once after all databases, and only if a
                                ' database named Database plus "_AuditLog" exists.
                                If CheckDbIsExists(Database & "_AuditLog", cnn, Nothing) Then
                                    AuditLogTableCreationNew(MonthEndDate)
                                End If

                                ' The header shows the month before the stored StartDate4MonthEnd.
                                ' StartDate4MonthEnd is then moved one month past the month just
                                ' closed, for the next run.
                                Dim strDatestatus = DateAdd(DateInterval.Month, -1, Globe.StartDate4MonthEnd)
                                FrmMonthEnd.lblHeader.Text = "Month End Process Completed For The Month " & Format(strDatestatus, "MMM/yyyy")
                                FrmMonthEnd.sprMonthEnd.ActiveSheet.Cells(0, 1).Text = MonthEndDate
                                MonthEndDate = DateAdd(DateInterval.Month, 1, MonthEndDate)
                                Globe.StartDate4MonthEnd = MonthEndDate
                                ' The commit happens only after every database pass and the UI
                                ' updates succeed. The login mark is released right after, and
                                ' bMarked is cleared so a later shrink failure does not release it
                                ' a second time.
                                Trans.Commit()
                                cn.Close()
                                CommitLoginProcessNew()
                                bMarked = False
                                ' Shrinks run on cnn after the commit, outside any transaction,
                                ' one dsp_ShrinkDb call per database. On this path they run
                                ' whether or not a backup succeeded.
                                For i = 0 To loopUpper
                                    Dim prm As New MyParameterCollection
                                    If loopUpper > 0 Then
                                        frm.ResetText()
                                        frm.Text = " Shrinking Database " & CommonDb(i) & " ..."
                                        GrpDbInfo.Refresh()
                                        prm.Add(New MyParameter("@Db", CommonDb(i)))
                                    Else
                                        frm.ResetText()
                                        frm.Text = " Shrinking Database " & Database & " ..."
                                        GrpDbInfo.Refresh()
                                        prm.Add(New MyParameter("@Db", Database))
                                    End If
                                    GetDataSet4SP("dsp_ShrinkDb", prm, cnn, Nothing)
                                Next

                                frm.ResetText()
                                frm.Text = "Login"
                                GrpDbInfo.Refresh()
                            Else
                                ' Reached when earlier-month product transactions exist. The
                                ' month-end form is flagged as terminated and hidden, and no login
                                ' mark is held at this point.
                                XtraMessageBox.Show("Month End Cannot Create for Older Date", strUpVersion, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                If FrmMonthEnd.Visible = True Then
                                    Globe.TerminateMonthEnd = True
                                    FrmMonthEnd.Hide()
                                End If

                                Return False

                            End If
                        End If
                    End If

                End If

                ' Every case on this path that does not return False ends here, whether it
                ' processed a month or skipped all processing.
                If FrmMonthEnd.Visible = True Then FrmMonthEnd.Hide()
                Return True
            End If

            ' Division path. The database count uses the same rule as loopUpper, and the login
            ' mark is taken once for all databases.
            Dim loopcount As Short
            If UBound(CommonDb) > 0 Then
                loopcount = UBound(CommonDb) - 1
            Else
                loopcount = 0
            End If
            If Util.LoginUnderProcessNew(UserCon) = True Then
                Return False
            Else
                Util.UpdateLoginProcessNew(3, UserName)
                bMarked = True
            End If
            ' Each database gets its own connection and transaction. It is committed at the end of
            ' its pass, so earlier databases stay committed if a later one fails.
            For index = 0 To loopcount
                If loopcount > 0 Then
                    cnn.ChangeDatabase(CommonDb(index))
                End If

                ' Databases without products are skipped entirely, with no transaction opened for
                ' them.
                If Product.IsProductExists(cnn) Then
                    ' The customer-side catch-up runs only when the current month has no
                    ' CustomerTrans rows. Otherwise the Else branch only opens the transaction
                    ' used for the division step.
                    If Not (CustomerTrans.IsMonthTransExists(FirstOfMonth(GetDate(Nothing, Nothing, "")), cnn, Nothing, Nothing)) Then
                        ' Backups run at most until one succeeds. If all of them fail, bSuccess
                        ' stays False and they are tried again at the next point that checks it.
                        If Not bSuccess Then
                            For lrG As Integer = 0 To loopcount
                                If loopcount > 0 Then
                                    frm.ResetText()
                                    frm.Text = " Taking Backup ..." & CommonDb(lrG)
                                    GrpDbInfo.Refresh()
                                    cnn.ChangeDatabase(CommonDb(lrG))
                                Else
                                    frm.ResetText()
                                    frm.Text = " Taking Backup ..." & Database
                                    GrpDbInfo.Refresh()
                                End If

                                Try
                                    Util.BackupDatabase(cnn, Nothing, 1)
                                    bSuccess = True
                                Catch x As Exception
                                    XtraMessageBox.Show(FormatErrorMessage(x, ErrorMsgFormat.NewLine), strUpVersion, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End Try
                            Next
                            cnn.ChangeDatabase(Database)
                        End If
                        cn = GetConnection()
                        cn.Open()
                        ' cn is opened fresh on the default database, so it must be switched to
                        ' this pass's database before the transaction begins.
                        If loopcount > 0 Then cn.ChangeDatabase(CommonDb(index))

                        Trans = cn.BeginTransaction(IsolationLevel.ReadCommitted)

                        IdDate = FirstOfMonth(GetDate(Nothing, Nothing, ""))
                        ' The starting month comes from CustomerTrans here, not from ProductTrans,
                        ' using the same missing-date and 01/01/2000 rule as the other path.
                        LastMonthDate = CustomerTrans.GetLastMonthTrans(cn, Trans, False)
                        If Not IsDate(LastMonthDate) OrElse CDate(LastMonthDate) = CDate("01/01/2000") Then
                            MonthEndDate = IdDate
                        Else
                            MonthEndDate = DateAdd(DateInterval.Month, 1, CDate(LastMonthDate))
                        End If

                        ' Closes every missing month up to the current one. For example, a last
                        ' close of January in April gives February, March and April: three passes,
                        ' with a prompt before February and March only. If the start is already
                        ' past the current month, the loop does not run.
                        While MonthEndDate <= IdDate
                            If MonthEndDate <> IdDate Then
                                ' A No answer abandons this database's transaction without
                                ' committing the months already processed in it, marks the
                                ' month-end form as terminated and releases the login mark.
                                If XtraMessageBox.Show("Do you want Create Month End Transaction for " & MonthName(Month(MonthEndDate), False) & Year(MonthEndDate) & " ?", strUpVersion, MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                                    Trans.Dispose()
                                    cn.Close()
                                    If FrmMonthEnd.Visible = True Then
                                        Globe.TerminateMonthEnd = True
                                        FrmMonthEnd.Hide()
                                    End If

                                    CommitLoginProcessNew()
                                    Return False
                                End If
                            End If
                            ' This catch-up covers customers, suppliers, sales reps, pending
                            ' payments and stores only. Products, batches and divisions are
                            ' handled per division below.
                            frm.Text = " Updating " & Format(MonthEndDate, "MMMyyyy") & " ... CustomerTrans"
                            GrpDbInfo.Refresh()
                            Customer.CreateCustomerTrans(MonthEndDate, cn, Trans)
                            CustomerTrans.UpdateOpeningBalance(MonthEndDate, cn, Trans)

                            frm.ResetText()
                            frm.Text = " Updating " & Format(MonthEndDate, "MMMyyyy") & " ... SupplierTrans"
                            GrpDbInfo.Refresh()
                            Supplier.CreateSupplierTrans(MonthEndDate, cn, Trans)
                            SupplierTrans.UpdateOpeningBalance(MonthEndDate, cn, Trans)

                            frm.ResetText()
                            frm.Text = " Updating " & Format(MonthEndDate, "MMMyyyy") & " ... SalesRepTrans"
                            GrpDbInfo.Refresh()
                            SalesRep.CreateSalesRepTrans(MonthEndDate, cn, Trans)
                            SalesRepTrans.UpdateOpeningBalance(MonthEndDate, cn, Trans)

                            frm.ResetText()
                            frm.Text = " Updating " & Format(MonthEndDate, "MMMyyyy") & " ... Accounts"
                            GrpDbInfo.Refresh()
                            CPendingPayment.CreateTrans(MonthEndDate, cn, Trans)
                            SPendingPayment.CreateTrans(MonthEndDate, cn, Trans)

                            frm.ResetText()
                            frm.Text = " Updating " & Format(MonthEndDate, "MMMyyyy") & " ... StoreTrans"
                            GrpDbInfo.Refresh()
                            Store.CreateStoreTrans(MonthEndDate, cn, Trans)
                            StoreTrans.UpdateinNewTrans(MonthEndDate, cn, Trans)

                            frm.ResetText()
                            frm.Text = "Login"
                            GrpDbInfo.Refresh()
                            ' Unlike the whole-database path, the audit-log step runs once for
                            ' each month caught up here.
                            If CheckDbIsExists(Database & "_AuditLog", cnn, Trans) Then
                                AuditLogTableCreationNew(MonthEndDate)
                            End If
                            ' The grid shows the month just processed before MonthEndDate moves to
                            ' the next one, which is also the loop's exit test.
                            FrmMonthEnd.sprMonthEnd.ActiveSheet.Cells(0, 1).Text = MonthEndDate
                            MonthEndDate = DateAdd(DateInterval.Month, 1, MonthEndDate)
                        End While
                    Else
                        cn = GetConnection()
                        cn.Open()
                        If loopcount > 0 Then cn.ChangeDatabase(CommonDb(index))
                        Trans = cn.BeginTransaction(IsolationLevel.ReadCommitted)

                    End If
                    ' The division list is read through cn inside this database's transaction. A
                    ' division whose month already has a DivisionTrans row is skipped.
                    Dim ds As DataSet = Util.GetDataSet4SP("dsp_GetDivisions4MonthEnd", Nothing, cn, Trans)
                    For Each row As DataRow In ds.Tables(0).Rows
                        If Not bSuccess Then
                            For lrG As Integer = 0 To loopcount
                                If loopcount > 0 Then
                                    frm.ResetText()
                                    frm.Text = " Taking Backup ..." & CommonDb(lrG)
                                    GrpDbInfo.Refresh()
                                    cnn.ChangeDatabase(CommonDb(lrG))
                                Else
                                    frm.ResetText()
                                    frm.Text = " Taking Backup ..." & Database
                                    GrpDbInfo.Refresh()
                                End If

                                Try
                                    Util.BackupDatabase(cnn, Nothing, 1)
                                    bSuccess = True
                                Catch x As Exception
                                    XtraMessageBox.Show(FormatErrorMessage(x, ErrorMsgFormat.NewLine), strUpVersion, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End Try
                            Next
                            cnn.ChangeDatabase(Database)
                        End If


                        ' Each division is closed up to the month of its own OperatingDate, not
                        ' the system date, so divisions can be at different months.
                        Dim OperatingDate As Date = CDate(row("OperatingDate"))
                        ' Reduces the operating date to the first of its month.
                        OperatingDate = FirstOfMonth(OperatingDate)

                        Dim DiVCode As String = row("DivisionCode")

                        ' The division code is trimmed and its single quotes are doubled before it
                        ' goes into the SQL filter text used by the existence and last-month
                        ' lookups.
                        If Not DivisionTrans.IsMonthTransExists(OperatingDate, cn, Trans, " DivisionCode='" & Replace(Trim(DiVCode), "'", "''") & "'") Then
                            IdDate = OperatingDate
                            ' The last closed month is looked up for this division only. The
                            ' next-month rule is the same, with the 01/01/2000 literal treated as
                            ' no previous close.
                            LastMonthDate = DivisionTrans.GetLastMonthTrans(cn, Trans, False, " DivisionCode='" & Replace(Trim(DiVCode), "'", "''") & "'")
                            If Not IsDate(LastMonthDate) OrElse CDate(LastMonthDate) = CDate("01/01/2000") Then
                                MonthEndDate = IdDate
                            Else
                                MonthEndDate = DateAdd(DateInterval.Month, 1, CDate(LastMonthDate))
                            End If
                            ' A start month past the division's operating month abandons the whole
                            ' database transaction. That includes divisions already processed in
                            ' this pass, and the month-end form is terminated and the login mark
                            ' released.
                            If MonthEndDate > IdDate Then
                                XtraMessageBox.Show("Month End is not Possible for Back Date", strUpVersion, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Trans.Dispose()
                                cn.Close()
                                If FrmMonthEnd.Visible = True Then
                                    Globe.TerminateMonthEnd = True
                                    FrmMonthEnd.Hide()
                                End If

                                CommitLoginProcessNew()
                                Return False
                            End If
                            ' For example, a last division close of May with an operating date in
                            ' August closes June, July and August for that division, applying the
                            ' division filter to each ledger.
                            While MonthEndDate <= IdDate
                                frm.ResetText()
                                frm.Text = " Updating " & Format(MonthEndDate, "MMMyyyy") & " ... Divisions"
                                GrpDbInfo.Refresh()
                                Division.CreateDivisionTrans(MonthEndDate, cn, Trans, " DivisionCode='" & Replace(CStr(row("DivisionCode")), "'", "''") & "'")
                                frm.ResetText()
                                frm.Text = " Updating " & Format(MonthEndDate, "MMMyyyy") & " ... Products"
                                GrpDbInfo.Refresh()
                                Product.CreateProductTrans(MonthEndDate, cn, Trans, " DivisionCode='" & Replace(CStr(row("DivisionCode")), "'", "''") & "'")
                                frm.ResetText()
                                frm.Text = " Updating " & Format(MonthEndDate, "MMMyyyy") & " ... Batches"
                                GrpDbInfo.Refresh()
                                Batch.CreateMonthEndBatch(MonthEndDate, cn, Trans, " DivisionCode='" & Replace(CStr(row("DivisionCode")), "'", "''") & "'")
                                frm.ResetText()
                                frm.Text = " Updating " & Format(MonthEndDate, "MMMyyyy") & " ... BGBatches"
                                GrpDbInfo.Refresh()
                                BGBatch.CreateMonthEndBatch(MonthEndDate, cn, Trans, " DivisionCode='" & Replace(CStr(row("DivisionCode")), "'", "''") & "'")

                                ' Creates the shared FrmMonthEnd only when none exists, so the
                                ' shown form is the one updated.
                                If FrmMonthEnd Is Nothing Then FrmMonthEnd = New MonthEnd
                                ' The grid cell records the month just closed for this division.
                                ' MonthEndDate then advances, which ends the loop once it passes
                                ' the operating month.
                                FrmMonthEnd.sprMonthEnd.ActiveSheet.Cells(0, 1).Text = MonthEndDate
                                MonthEndDate = DateAdd(DateInterval.Month, 1, MonthEndDate)
                            End While
                        End If
                    Next
                    ' One commit per database covers the customer catch-up and all of its
                    ' divisions. The connection is closed so the next pass can open its own.
                    Trans.Commit()
                    cn.Close()


                End If
            Next

            ' cnn is switched back only when the loop moved it between CommonDb entries.
            If loopcount > 0 Then cnn.ChangeDatabase(Database)
            CommitLoginProcessNew()
            bMarked = False
            ' Here shrinking happens only if at least one backup succeeded. A run where no month
            ' needed closing takes no backup and so skips the shrink.
            If bSuccess Then
                For i = 0 To loopcount
                    Dim prm As New MyParameterCollection
                    If loopcount > 0 Then
                        frm.ResetText()
                        frm.Text = " Shrinking Database " & CommonDb(i) & " ..."
                        GrpDbInfo.Refresh()
                        prm.Add(New MyParameter("@Db", CommonDb(i)))
                    Else
                        frm.ResetText()
                        frm.Text = " Shrinking Database " & Database & " ..."
                        GrpDbInfo.Refresh()
                        prm.Add(New MyParameter("@Db", Database))
                    End If
                    GetDataSet4SP("dsp_ShrinkDb", prm, cnn, Nothing)
                Next

            End If
            ' The title goes back to "Login" and the month-end form is hidden before the True
            ' result.
            frm.ResetText()
            frm.Text = "Login"
            GrpDbInfo.Refresh()

            If FrmMonthEnd.Visible = True Then FrmMonthEnd.Hide()
            Return True

        Catch ex As Exception
            ' Rollback is skipped when Trans is missing or no longer reports a connection. The
            ' login mark is released only if this call still holds it. The original exception is
            ' then rethrown to the caller.
            If Trans IsNot Nothing AndAlso Trans.Connection IsNot Nothing Then Trans.Rollback()
            If cn IsNot Nothing Then cn.Close()
            If bMarked Then CommitLoginProcessNew()
            Throw ex
        End Try
    End Function

End Class
