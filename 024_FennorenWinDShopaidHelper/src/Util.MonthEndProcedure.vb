' Runs month-end processing. It works out which months are missing between the last recorded month
' and the current month, backs up the databases, writes each missing month's transaction rows
' inside a database transaction, and afterwards shrinks the databases. One of two paths runs,
' chosen by an option value and PackageId. The first path processes every table for all databases
' in one shared transaction. The second path commits once per database and also rolls products,
' batches and divisions forward, one division at a time, up to each division's own operating
' month. Both paths bracket the work with LoginUnderProcessNew, UpdateLoginProcessNew and
' CommitLoginProcessNew, move the shared UserCon connection between the CommonDb entries and back
' to Database, and show progress in the form's title.
Imports DevExpress.XtraEditors
Imports FarPoint.Win.Spread
Imports System.Data
Imports System.Data.SqlClient
Imports System.Management
Imports System.Security.Cryptography
Imports Fennoren.Win.Shopaid
Imports System.Drawing.Printing

Imports Fennoren.Win.DShopaid.Billcopies
Imports Fennoren.DShopaid.Win
Imports Fennoren.DShopaid.Data4SQL

Partial Public Class Util

#Region "Member Variables"
#End Region

    ''' <summary>
    ''' Returns True when processing finished or there was nothing to do, and False when the user
    ''' declines, a back-dated run is refused, or the run is already under way. frm's Text is used
    ''' as the progress display. bSelYearEndDB is tested only on the first path, where True skips
    ''' all work; the second path ignores it. GrpDbInfo is the control repainted after each progress
    ''' change.
    ''' </summary>
    Public Shared Function MonthEndProcedure(ByVal frm As Form, ByVal bSelYearEndDB As Boolean, Optional ByVal GrpDbInfo As Control = Nothing) As Boolean

        Dim Con As IDbConnection, Trans As IDbTransaction
        Dim i As Integer, ds As DataSet, dr As DataRow
        Dim dFrom As Date, dTo As Date, dCur As Date, Code As String
        Dim myCon As IDbConnection
        Dim j As Int32
        Dim DivisionBasedMonthEnd As Boolean, PackageVersion As String
        ' isBackupTaken2 becomes True once any backup call succeeds. It is shared by every backup
        ' loop below, so the databases are backed up at most once per run, and on the second path
        ' it also decides whether the databases are shrunk at the end.
        Dim isBackupTaken2 As Boolean, FromDbTo As Int16, bLocked As Boolean

        isBackupTaken2 = False
        ' The chosen string is used only as the caption of the message boxes.
        PackageVersion = IIf(PackageId = 1 Or PackageId = 6, "Shopaid.Net-DE", "Shopaid.Net-RE")
        Try

            ' Con is the shared user connection. It runs the existence checks, backups and shrinks
            ' outside any transaction, and every time it is switched to a CommonDb entry it has to
            ' be set back to Database.
            Con = UserCon

            ' When no separate control is given, the form itself is repainted for progress.
            If GrpDbInfo Is Nothing Then
                GrpDbInfo = frm
            End If


            ' Comparison binds tighter than Or, so this is True when the option value is 0 or
            ' PackageId is anything other than 6. The per-division path after the If block runs
            ' only when the option is non-zero and PackageId is 6.
            DivisionBasedMonthEnd = Val(GetOptionParameter(1, "Division Based MonthEnd", False, False, Nothing, Nothing, Nothing)) = 0 Or PackageId <> 6

            If DivisionBasedMonthEnd Then

                Dim ConDiv As IDbConnection
                If Not bSelYearEndDB Then
                    ' Work starts only when products exist and there is no ProductTrans row for
                    ' the first day of the current month, for example 1 April 2024 when today is
                    ' 17 April 2024.
                    If Product.IsProductExists(Con) AndAlso _
                            Not ProductTrans.IsMonthTransExists(FirstOfMonth(GetDate(Nothing, Nothing, "")), Con) Then
                        If XtraMessageBox.Show("Transaction Data for the Current Running Month is not Found" & vbCrLf & _
                                                "Do you want Create it Now?", PackageVersion, MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                            ' If IsPreviousMonthTrans reports True for the current month, the run
                            ' is refused in the Else branch below.
                            If Not ProductTrans.IsPreviousMonthTrans(FirstOfMonth(GetDate(Nothing, Nothing, "")), Con) Then

                                ' Val returns 0 for text that is not numeric, so an unset option
                                ' matches no month (1 to 12), and the year-end resets below never
                                ' run.
                                Dim YearEndMonth As Integer = Val(GetOptionParameter(1, "YearEnd", True, False, Con, Nothing, Nothing))

                                ' Example: if CommonDb has three entries (UBound 2), FromDbTo is 1
                                ' and the loops visit CommonDb(0) and CommonDb(1). If UBound is 0
                                ' or 1, FromDbTo is 0 and each loop runs once against Database
                                ' instead of a CommonDb entry.
                                If UBound(CommonDb) > 0 Then
                                    FromDbTo = UBound(CommonDb) - 1
                                Else
                                    FromDbTo = 0
                                End If


                                ' If another process is already running, control jumps to the
                                ' label at the end, and the function returns its default value,
                                ' False, without setting the lock.
                                If LoginUnderProcessNew(UserCon) = True Then GoTo Exceptionhandler
                                ' bLocked records that UpdateLoginProcessNew has been called, so
                                ' the Catch block knows it must call CommitLoginProcessNew.
                                UpdateLoginProcessNew(3, UserName) : bLocked = True

                                ' A second connection is opened so that every month-end write goes
                                ' through ConDiv and Trans, while Con stays free for backups
                                ' outside the transaction.
                                ConDiv = GetConnection()
                                ConDiv.Open()

                                Trans = ConDiv.BeginTransaction(IsolationLevel.ReadCommitted)
                                dTo = FirstOfMonth(GetDate(Nothing, Nothing, ""))


                                Dim LastMonthTrans As String
                                LastMonthTrans = ProductTrans.GetLastMonthTrans(ConDiv, Trans, False)

                                ' A value that is not a date, or the date 01/01/2000, is treated
                                ' as "no previous month", and only the current month is processed.
                                ' Example: if the last month is 1 January 2024 and today is in
                                ' April 2024, then dFrom is 1 February and dTo is 1 April.
                                If Not IsDate(LastMonthTrans) OrElse CDate(LastMonthTrans) = CDate("01/01/2000") Then
                                    dFrom = dTo
                                Else
                                    dFrom = DateAdd(DateInterval.Month, 1, CDate(LastMonthTrans))
                                End If

                                ' This happens when the last recorded month is the current month
                                ' or later. The lock is released before the early return.
                                If (dFrom > dTo) Then
                                    XtraMessageBox.Show("Month End is not Possible for Back Date", PackageVersion, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Trans.Dispose()
                                    ConDiv.Close()
                                    CommitLoginProcessNew()
                                    Return False
                                End If

                                ' A failed backup only shows its error and the loop carries on.
                                ' The month end still runs even if every backup failed.
                                For i = 0 To FromDbTo
                                    If FromDbTo > 0 Then
                                        ' Refresh repaints straight away, so the new title is
                                        ' visible while this long-running code holds the UI
                                        ' thread.
                                        frm.ResetText()
                                        frm.Text = " Taking Backup ..." & CommonDb(i)
                                        GrpDbInfo.Refresh()
                                        Con.ChangeDatabase(CommonDb(i))
                                    Else
                                        frm.ResetText()
                                        frm.Text = " Taking Backup ..." & Database
                                        GrpDbInfo.Refresh()
                                    End If
                                    Try

                                        BackupDatabase(Con, Nothing, 1)
                                        isBackupTaken2 = True
                                    Catch ex As Exception
                                        XtraMessageBox.Show(FormatErrorMessage(ex), PackageVersion, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    End Try
                                Next
                                ' Con is returned to the main database, because the checks below
                                ' use it.
                                Con.ChangeDatabase(Database)


                                ' The loop takes one month per pass, from dFrom through the
                                ' current month. In the example above that is February, March and
                                ' April.
                                While dFrom <= dTo

                                    ' Every month before the current one needs confirmation.
                                    ' Answering No disposes the transaction without committing it,
                                    ' so months already written in this run are discarded.
                                    If Not dFrom = dTo Then
                                        If XtraMessageBox.Show("Do you want Create Month End Transaction for " & MonthName(Month(dFrom)) & Year(dFrom) & " ?", PackageVersion, MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                                            Trans.Dispose()
                                            ConDiv.Close()
                                            CommitLoginProcessNew()
                                            Return False

                                        End If
                                    End If
                                    ' All databases share the single ConDiv transaction.
                                    ' ChangeDatabase only redirects the following statements, and
                                    ' the commit after the loop covers every database together.
                                    For i = 0 To FromDbTo
                                        If FromDbTo > 0 Then
                                            ConDiv.ChangeDatabase(CommonDb(i))
                                        End If

                                        frm.ResetText()
                                        frm.Text = " Processing MonthEnd " & Strings.Format(dFrom, "MMMyyyy") & " ..."
                                        GrpDbInfo.Refresh()

                                        frm.ResetText()
                                        frm.Text = " Updating " & Strings.Format(dFrom, "MMMyyyy") & " ... Batches"
                                        GrpDbInfo.Refresh()
                                        ' The steps run in a fixed order for each month. Each one
                                        ' receives the same dFrom, ConDiv and Trans, so nothing is
                                        ' visible outside until the commit.
                                        Batch.CreateMonthEndBatch(dFrom, ConDiv, Trans, Nothing)

                                        frm.ResetText()
                                        frm.Text = " Updating " & Strings.Format(dFrom, "MMMyyyy") & " ... BGBatches"
                                        GrpDbInfo.Refresh()
                                        BGBatch.CreateMonthEndBatch(dFrom, ConDiv, Trans, Nothing)

                                        frm.ResetText()
                                        frm.Text = " Updating " & Strings.Format(dFrom, "MMMyyyy") & " ... Expiry Batches"
                                        GrpDbInfo.Refresh()
                                        ExpiryBatch.CreateMonthEndExpiryBatch(dFrom, ConDiv, Trans)

                                        frm.ResetText()
                                        frm.Text = " Updating " & Strings.Format(dFrom, "MMMyyyy") & " ... ProductTrans"
                                        GrpDbInfo.Refresh()
                                        Product.CreateProductTrans(dFrom, ConDiv, Trans, Nothing)

                                        ' CDbl throws on an ItemCostPercentage value that is not
                                        ' numeric. The Catch block then disposes the transaction
                                        ' and rethrows.
                                        ProductTrans.MonthEndOpeningStock(dFrom, CDbl(GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing)), ConDiv, Trans)

                                        frm.ResetText()
                                        frm.Text = " Updating " & Strings.Format(dFrom, "MMMyyyy") & " ... CustomerTrans"
                                        GrpDbInfo.Refresh()

                                        Customer.CreateCustomerTrans(dFrom, ConDiv, Trans)
                                        CustomerTrans.UpdateOpeningBalance(dFrom, ConDiv, Trans)

                                        frm.ResetText()
                                        frm.Text = " Updating " & Strings.Format(dFrom, "MMMyyyy") & " ... SupplierTrans"
                                        GrpDbInfo.Refresh()
                                        Supplier.CreateSupplierTrans(dFrom, ConDiv, Trans)
                                        SupplierTrans.UpdateOpeningBalance(dFrom, ConDiv, Trans)

                                        frm.ResetText()
                                        frm.Text = " Updating " & Strings.Format(dFrom, "MMMyyyy") & " ... DivisionTrans"
                                        GrpDbInfo.Refresh()
                                        Division.CreateDivisionTrans(dFrom, ConDiv, Trans, Nothing)
                                        DivisionTrans.UpdateinNewTrans(dFrom, ConDiv, Trans)

                                        frm.ResetText()
                                        frm.Text = " Updating " & Strings.Format(dFrom, "MMMyyyy") & " ... SalesRepTrans"
                                        GrpDbInfo.Refresh()
                                        SalesRep.CreateSalesRepTrans(dFrom, ConDiv, Trans)
                                        SalesRepTrans.UpdateOpeningBalance(dFrom, ConDiv, Trans)

                                        frm.ResetText()
                                        frm.Text = " Updating " & Strings.Format(dFrom, "MMMyyyy") & " ... Accounts"
                                        GrpDbInfo.Refresh()
                                        CPendingPayment.CreateTrans(dFrom, ConDiv, Trans)
                                        SPendingPayment.CreateTrans(dFrom, ConDiv, Trans)

                                        frm.ResetText()
                                        frm.Text = " Updating " & Strings.Format(dFrom, "MMMyyyy") & " ... StoreTrans"
                                        GrpDbInfo.Refresh()
                                        Store.CreateStoreTrans(dFrom, ConDiv, Trans)
                                        StoreTrans.UpdateinNewTrans(dFrom, ConDiv, Trans)

                                        frm.ResetText()
                                        frm.Text = "Login"
                                        GrpDbInfo.Refresh()


                                        ' In the configured year-end month, the yearly totals are
                                        ' zeroed on that month's rows. The filter uses MM/dd/yy,
                                        ' so 1 March 2024 becomes '03/01/24'. The column names are
                                        ' kept exactly as the table defines them.
                                        If Month(dFrom) = YearEndMonth Then

                                            Update("CustomerTrans", "YearPurcahase=0,YearlysalesValue=0,YearlysalesVat=0", ConDiv, Trans, "MonthofStatistics='" & Format(dFrom, "MM/dd/yy") & "'", Nothing)
                                            Update("SalesRepTrans", "YearPurchase=0,YearlysalesValue=0,YearlysalesVat=0", ConDiv, Trans, "MonthofStatistics='" & Format(dFrom, "MM/dd/yy") & "'", Nothing)

                                            ' The number reset is offered only when the option
                                            ' equals 1 and both confirmations are accepted.
                                            ' Because it sits inside the database loop, it can be
                                            ' offered once for each database.
                                            If Val(GetOptionParameter(1, "Init_No_Series_YearEnd", False, False, Nothing, Nothing, Nothing)) = 1 Then
                                                If XtraMessageBox.Show("YearEnd Occurs.Do You want to Reset the Bill Number?", "MonthEnd", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                                                    If XtraMessageBox.Show("Are you sure you want to Reset the Bill Number  ?", "MonthEnd", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                                                        frm.Hide()
                                                        ' The dialog is given ConDiv and Trans, so its
                                                        ' number-series changes commit or roll back together
                                                        ' with the month end. The form is hidden while the
                                                        ' dialog is open and shown again afterwards.
                                                        Dim Obj As New UpdateNumberseriesNew()
                                                        Obj.UpdForTempSave = 0
                                                        Obj.Transcon = ConDiv : Obj.Trans = Trans
                                                        Obj.ShowDialog() : frm.Show()
                                                    End If
                                                End If

                                            End If

                                        End If

                                    Next

                                    ' The audit-log step runs once per month, outside the database
                                    ' loop. It is checked through Con, which is on the main
                                    ' database again at this point.
                                    If CheckDbIsExists(Database & "_AuditLog", Con, Nothing) Then
                                        AuditLogTableCreationNew(dFrom)
                                    End If

                                    dFrom = DateAdd(DateInterval.Month, 1, dFrom)
                                End While
                                ' The commit makes every processed month in every database
                                ' permanent at once. The lock is released next, before the
                                ' shrinks.
                                Trans.Commit() : ConDiv.Close()

                                CommitLoginProcessNew() : bLocked = False

                                ' On this path the databases are shrunk even when no backup
                                ' succeeded, unlike the per-division path.
                                For i = 0 To FromDbTo
                                    Dim dicSP5 As New MyParameterCollection()
                                    If FromDbTo > 0 Then
                                        frm.ResetText()
                                        frm.Text = " Shrinking Database " & CommonDb(i) & " ..."
                                        GrpDbInfo.Refresh()
                                        dicSP5.Add(New MyParameter("@Db", CommonDb(i)))
                                    Else
                                        frm.ResetText()
                                        frm.Text = " Shrinking Database " & Database & " ..."
                                        GrpDbInfo.Refresh()
                                        dicSP5.Add(New MyParameter("@Db", Database))
                                    End If
                                    ' dsp_ShrinkDb receives the database name as @Db and runs on
                                    ' Con outside any transaction.
                                    GetDataSet4SP("dsp_ShrinkDb", dicSP5, Con, Nothing)
                                Next
                                frm.ResetText()
                                frm.Text = "Login"
                                GrpDbInfo.Refresh()

                            Else
                                XtraMessageBox.Show("Month End Cannot Create for Older Date", PackageVersion, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Return False

                            End If
                        Else
                            Return False

                        End If
                    End If

                End If
                ' This point is also reached when bSelYearEndDB is True, when there are no
                ' products, or when the current month already exists. In those cases the function
                ' returns True having done nothing.
                Return True

            End If
            ' Per-division path. It uses the same FromDbTo rule as above, but each database gets
            ' its own connection and transaction.
            If UBound(CommonDb) > 0 Then
                FromDbTo = UBound(CommonDb) - 1
            Else
                FromDbTo = 0
            End If


            If LoginUnderProcessNew(UserCon) = True Then GoTo Exceptionhandler
            UpdateLoginProcessNew(3, UserName) : bLocked = True

            ' Each database is handled and committed separately. A later failure or refusal does
            ' not undo databases that were already committed.
            For i = 0 To FromDbTo

                If FromDbTo > 0 Then Con.ChangeDatabase(CommonDb(i))

                If Product.IsProductExists(Con) Then

                    ' Customer-level months are created only when the current month is missing
                    ' from CustomerTrans in this database.
                    If Not CustomerTrans.IsMonthTransExists(FirstOfMonth(GetDate(Nothing, Nothing, "")), Con, Nothing, Nothing) Then

                        ' The isBackupTaken2 guard means the backups run only for the first
                        ' database that needs work. The loop uses j so that the outer index i is
                        ' left untouched.
                        If Not isBackupTaken2 Then

                            For j = 0 To FromDbTo

                                If FromDbTo > 0 Then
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

                                    BackupDatabase(Con, Nothing, 1)
                                    isBackupTaken2 = True
                                Catch ex As Exception
                                    XtraMessageBox.Show(FormatErrorMessage(ex), PackageVersion, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End Try
                            Next
                            ' Con is set back to Database here, which is why the outer loop
                            ' switches it to CommonDb(i) again on its next pass.
                            Con.ChangeDatabase(Database)

                        End If

                        myCon = GetConnection()

                        myCon.Open()
                        ' The new connection is pointed at the current database before the
                        ' transaction starts, so the transaction is bound to that database.
                        If FromDbTo > 0 Then myCon.ChangeDatabase(CommonDb(i))
                        Trans = myCon.BeginTransaction(IsolationLevel.ReadCommitted)

                        dTo = FirstOfMonth(GetDate(Nothing, Nothing, ""))


                        Dim LastMonthTrans As String
                        LastMonthTrans = CustomerTrans.GetLastMonthTrans(myCon, Trans, False)

                        ' The range is worked out as in the first path, but from CustomerTrans.
                        ' There is no back-date check here: if dFrom is after dTo, the loop does
                        ' not run at all.
                        If Not IsDate(LastMonthTrans) OrElse CDate(LastMonthTrans) = CDate("01/01/2000") Then
                            dFrom = dTo
                        Else
                            dFrom = DateAdd(DateInterval.Month, 1, CDate(LastMonthTrans))
                        End If


                        While dFrom <= dTo

                            If Not dFrom = dTo Then
                                If XtraMessageBox.Show("Do you want Create Month End Transaction for " & MonthName(Month(dFrom)) & Year(dFrom) & " ?", PackageVersion, MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                                    ' Declining discards this database's uncommitted months, but
                                    ' databases committed on earlier passes stay as they are.
                                    Trans.Dispose()
                                    myCon.Close()
                                    If FromDbTo > 0 Then Con.ChangeDatabase(Database)
                                    CommitLoginProcessNew()
                                    Return False

                                End If
                            End If

                            ' Only the customer, supplier, sales-rep, account and store steps run
                            ' per month here. Product, batch and division rows are handled per
                            ' division below.
                            frm.Text = " Updating " & Strings.Format(dFrom, "MMMyyyy") & " ... CustomerTrans"
                            GrpDbInfo.Refresh()
                            Customer.CreateCustomerTrans(dFrom, myCon, Trans)
                            CustomerTrans.UpdateOpeningBalance(dFrom, myCon, Trans)

                            frm.ResetText()
                            frm.Text = " Updating " & Strings.Format(dFrom, "MMMyyyy") & " ... SupplierTrans"
                            GrpDbInfo.Refresh()
                            Supplier.CreateSupplierTrans(dFrom, myCon, Trans)
                            SupplierTrans.UpdateOpeningBalance(dFrom, myCon, Trans)

                            frm.ResetText()
                            frm.Text = " Updating " & Strings.Format(dFrom, "MMMyyyy") & " ... SalesRepTrans"
                            GrpDbInfo.Refresh()
                            SalesRep.CreateSalesRepTrans(dFrom, myCon, Trans)
                            Fennoren.DShopaid.Data4SQL.SalesRepTrans.UpdateOpeningBalance(dFrom, myCon, Trans)

                            frm.ResetText()
                            frm.Text = " Updating " & Strings.Format(dFrom, "MMMyyyy") & " ... Accounts"
                            GrpDbInfo.Refresh()
                            CPendingPayment.CreateTrans(dFrom, myCon, Trans)
                            SPendingPayment.CreateTrans(dFrom, myCon, Trans)

                            frm.ResetText()
                            frm.Text = " Updating " & Strings.Format(dFrom, "MMMyyyy") & " ... StoreTrans"
                            GrpDbInfo.Refresh()
                            Store.CreateStoreTrans(dFrom, myCon, Trans)
                            StoreTrans.UpdateinNewTrans(dFrom, myCon, Trans)

                            frm.ResetText()
                            frm.Text = "Login"
                            GrpDbInfo.Refresh()

                            If CheckDbIsExists(Database & "_AuditLog", Con, Trans) Then
                                AuditLogTableCreationNew(dFrom)
                            End If
                            dFrom = DateAdd(DateInterval.Month, 1, dFrom)

                        End While

                    Else
                        ' Even when the current customer month exists, a connection and
                        ' transaction are still opened, because the division loop below always
                        ' uses myCon and Trans.
                        myCon = GetConnection()
                        myCon.Open()
                        If FromDbTo > 0 Then myCon.ChangeDatabase(CommonDb(i))
                        Trans = myCon.BeginTransaction(IsolationLevel.ReadCommitted)

                    End If

                    ' Each row supplies an OperatingDate and a DivisionCode. Each division is
                    ' brought up to its own operating month rather than the calendar month.
                    ds = GetDataSet4SP("dsp_GetDivisions4MonthEnd", Nothing, myCon, Trans)
                    For Each dr In ds.Tables(0).Rows

                        ' If the customer step was skipped, the first division row triggers the
                        ' one-time backup. It runs on Con while Trans on myCon is still open.
                        If Not isBackupTaken2 Then

                            For j = 0 To FromDbTo

                                If FromDbTo > 0 Then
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

                                    BackupDatabase(Con, Nothing, 1)
                                    isBackupTaken2 = True
                                Catch ex As Exception
                                    XtraMessageBox.Show(FormatErrorMessage(ex), PackageVersion, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End Try
                            Next
                            Con.ChangeDatabase(Database)

                        End If

                        dCur = CDate(dr("OperatingDate"))
                        ' The operating date is normalised to the first of its month, e.g. 17
                        ' March 2024 gives 1 March 2024.
                        dCur = FirstOfMonth(dCur)

                        ' The code is quoted for the SQL filters by doubling single quotes, so A'B
                        ' becomes 'A''B'. This check trims the code, while the filters in the loop
                        ' below do not.
                        Code = dr("DivisionCode")

                        If Not DivisionTrans.IsMonthTransExists(dCur, myCon, Trans, " DivisionCode='" & Replace(Trim(Code), "'", "''") & "'") Then
                            ' Example: if the division's last month is 1 January and its operating
                            ' date is 17 March, then dTo is 1 March, dFrom is 1 February, and the
                            ' loop runs twice with no prompts.
                            dTo = dCur
                            Dim LastMonthTrans As String
                            LastMonthTrans = DivisionTrans.GetLastMonthTrans(myCon, Trans, False, " DivisionCode='" & Replace(Trim(Code), "'", "''") & "'")

                            If Not IsDate(LastMonthTrans) OrElse CDate(LastMonthTrans) = CDate("01/01/2000") Then
                                dFrom = dTo
                            Else
                                dFrom = DateAdd(DateInterval.Month, 1, CDate(LastMonthTrans))
                            End If

                            ' Refusing here discards the work already done for earlier divisions
                            ' in this database's transaction. Databases committed on earlier
                            ' passes are kept.
                            If (dFrom > dTo) Then
                                XtraMessageBox.Show("Month End is not Possible for Back Date", PackageVersion, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Trans.Dispose()
                                myCon.Close()
                                If FromDbTo > 0 Then Con.ChangeDatabase(Database)
                                CommitLoginProcessNew()
                                Return False
                            End If

                            ' For each month the steps run in the order division, products,
                            ' batches, BG batches, each limited to this division's rows.
                            While dFrom <= dTo
                                frm.ResetText()
                                frm.Text = " Updating " & Strings.Format(dFrom, "MMMyyyy") & " ... Divisions"
                                GrpDbInfo.Refresh()
                                Division.CreateDivisionTrans(dFrom, myCon, Trans, " DivisionCode='" & Replace(Code, "'", "''") & "'")

                                frm.ResetText()
                                frm.Text = " Updating " & Strings.Format(dFrom, "MMMyyyy") & " ... Products"
                                GrpDbInfo.Refresh()
                                Product.CreateProductTrans(dFrom, myCon, Trans, " DivisionCode='" & Replace(Code, "'", "''") & "'")

                                frm.ResetText()
                                frm.Text = " Updating " & Strings.Format(dFrom, "MMMyyyy") & " ... Batches"
                                GrpDbInfo.Refresh()
                                Batch.CreateMonthEndBatch(dFrom, myCon, Trans, " DivisionCode='" & Replace(Code, "'", "''") & "'")

                                frm.ResetText()
                                frm.Text = " Updating " & Strings.Format(dFrom, "MMMyyyy") & " ... BGBatches"
                                GrpDbInfo.Refresh()
                                BGBatch.CreateMonthEndBatch(dFrom, myCon, Trans, " DivisionCode='" & Replace(Code, "'", "''") & "'")
                                dFrom = DateAdd(DateInterval.Month, 1, dFrom)

                            End While

                        End If

                    Next
                    ' Commits every division of the current database, then closes its connection
                    ' before moving on to the next database.
                    Trans.Commit() : myCon.Close()

                End If

            Next
            ' Con is set back to the main database and the lock is released before the optional
            ' shrinks.
            If FromDbTo > 0 Then Con.ChangeDatabase(Database)
            CommitLoginProcessNew() : bLocked = False

            ' On this path the databases are shrunk only if at least one backup succeeded.
            If isBackupTaken2 Then
                For i = 0 To FromDbTo
                    Dim dicSP5 As New MyParameterCollection()
                    If FromDbTo > 0 Then
                        frm.ResetText()
                        frm.Text = " Shrinking Database " & CommonDb(i) & " ..."
                        GrpDbInfo.Refresh()
                        dicSP5.Add(New MyParameter("@Db", CommonDb(i)))
                    Else
                        frm.ResetText()
                        frm.Text = " Shrinking Database " & Database & " ..."
                        GrpDbInfo.Refresh()
                        dicSP5.Add(New MyParameter("@Db", Database))
                    End If
                    GetDataSet4SP("dsp_ShrinkDb", dicSP5, Con, Nothing)
                Next
            End If
            frm.ResetText()
            frm.Text = "Login"
            GrpDbInfo.Refresh()

            Return True

        Catch ex As Exception
            ' Trans may still refer to the last transaction opened, whichever path was taken. Its
            ' connection is read before Dispose so that it can still be closed afterwards.
            If Trans IsNot Nothing Then
                Dim TransCon As IDbConnection = Trans.Connection
                Trans.Dispose()
                If TransCon IsNot Nothing Then TransCon.Close()
            End If
            ' The lock is released only if this run set it, and then the error is passed on to the
            ' caller.
            If bLocked Then CommitLoginProcessNew()
            Throw ex
        End Try
' Reached only through the GoTo when another process is running. No return value has been
' assigned, so the Boolean function returns False.
Exceptionhandler:
    End Function

End Class
