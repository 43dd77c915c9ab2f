' Decides whether a stored bill may be modified or cancelled, and computes excise duty amounts
' from a cached rate table. Check4ValidBill opens its own connection and loads the sale record by
' series, date and number. It then runs a chain of gates: export status, cashier settlement,
' allowed day window, pick list, pending credit payment, processed DC and prior cancellation. It
' shows a message box and returns False at the first gate that fails, and along the way it refills
' Globe.CreditDebitNumber with the note numbers tied to the bill. ComputeExciseDutyfromMaster
' reads rates from Util1.DSEDTax, which must be filled before it is called.
Imports System.IO
Imports System.Math
Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren.Win.WsExceptions
Imports Microsoft.VisualBasic
Imports Fennoren.Win.DShopaid
Imports Fennoren.Win.ShopaidExceptions
Imports System.Web.HttpUtility
Imports System.Web
Imports Microsoft.Win32.Registry
Imports FarPoint.Excel
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports Fennoren.Win.DShopaid.InwardCopies
Imports DevExpress.XtraEditors
Imports Fennoren.Win.DShopaid.BillCopies
Imports System.Web.Mail
Imports Fennoren.Win.DShopaid.Helper.Util
Imports DevExpress.XtraBars
Imports Microsoft.Office.Interop
Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data4Sql

Partial Public Class CalcUtil

    ''' <summary>
    ''' Returns True only when every gate passes; BillModification selects between the modify and
    ''' cancel wording and their option names. Database errors are rethrown to the caller, while
    ''' business refusals are shown to the user and returned as False.
    ''' </summary>
    Public Shared Function Check4ValidBill(ByVal BillDate As Date, ByVal BNumber As String, ByVal BillMode As Integer, ByVal SpreadCtrl As FarPoint.Win.Spread.FpSpread, Optional ByVal BillModification As Boolean = False) As Boolean
        Dim rstr As Boolean
        Dim p_dbcon As IDbConnection
        ' Cleared on every call, so the list only ever holds the notes found for the bill checked
        ' last, even when the check fails early.
        Globe.CreditDebitNumber = New Collection
        Try
            ' The connection is owned by this method, is shared by every record loaded below, and
            ' is closed in the Finally block.
            p_dbcon = GetConnection()
            p_dbcon.Open()
            Dim custype, BillNumber As Integer
            Dim CondVariable, SeriesName As String
            Dim BP As BillPayment
            Dim SI As SaleInformation
            Dim Cust As Customer
            Dim ExpCacode As String
            Dim cpp As CPendingPayment
            Dim i As Integer
            Dim myparam As MyParameterCollection
            Dim ds As DataSet
            ' Single quotes in BNumber are doubled, so A'1 becomes 'A''1'; the date is written as
            ' MM/dd/yy, and the same filter selects both the sale and its payment rows.
            CondVariable = "SeriesTransid = " & BillMode & " and BillDate = '" & Format(BillDate, "MM/dd/yy") & "' and BNumber = '" & Replace(BNumber, "'", "''") & "'"
            Try
                ' If the option cannot be read, defsrepcode falls back to 0, which turns off the
                ' export check below because it requires a non-zero code.
                defsrepcode = Val(Util.GetOptionParameter(1, "Def_Srepcode_ExpInv", True, False, Nothing, Nothing, Nothing))
            Catch sle As Exception
                defsrepcode = 0
            End Try
            If BillModification = True Then
                If BillMode = 1 Then
                    SI = New SaleInformation(CondVariable, p_dbcon, Nothing, False, True)
                    ' The export check applies only to bills whose salesman is the configured
                    ' default rep code, and a HallCode of empty or "0" counts as not exported.
                    If defsrepcode <> 0 And SI.Salesmancode = defsrepcode Then
                        If Convert.ToString(SI.HallCode) <> "" And Not IsDBNull(SI.HallCode) And Convert.ToString(SI.HallCode) <> "0" Then
                            XtraMessageBox.Show("File Already Exported, Unable to Modify", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Return False
                        End If
                    End If
                    If Convert.ToString(SI.Cashier) <> "" Then
                        ' A bill with a cashier recorded is blocked only when the cashier module
                        ' is enabled and the matching Allow option is 0.
                        If Val(GetOptionParameter(2, "Enable Cashier Module", False, False, Nothing, Nothing, Nothing)) = 1 Then
                            If Val(GetOptionParameter(2, "AllowModifySettledBills", False, False, Nothing, Nothing, Nothing)) = 0 Then
                                XtraMessageBox.Show("Bill Processed Through Cashier,Unable to Modify", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Return False
                            End If
                        End If
                    End If
                    ' The day-window check receives the bill time for mode 1 only; the other modes
                    ' pass Date.MinValue.
                    rstr = CheckTransactionDays(BillDate, 2, "Bill Modification Days", SI.Billtime, "")
                ElseIf BillMode = 15 Then    'DC Modification
                    rstr = CheckTransactionDays(BillDate, 2, "DCBill Modification Days", Date.MinValue, "")
                ElseIf BillMode = 2 Then     'Sales Return Modification
                    rstr = CheckTransactionDays(BillDate, 2, "RETURNBill Modification Days", Date.MinValue, "")
                ElseIf BillMode = 11 Then     'Transfer Out Modification
                    rstr = CheckTransactionDays(BillDate, 2, "Transferout Modification Days", Date.MinValue, "")
                End If
            Else
                If BillMode = 1 Then
                    SI = New SaleInformation(CondVariable, p_dbcon, Nothing, False, True)
                    If defsrepcode <> 0 And SI.Salesmancode = defsrepcode Then
                        If Convert.ToString(SI.HallCode) <> "" And Not IsDBNull(SI.HallCode) And Convert.ToString(SI.HallCode) <> "0" Then
                            XtraMessageBox.Show("File Already Exported, Unable to Cancel", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Return False
                        End If
                    End If
                    If Convert.ToString(SI.Cashier) <> "" Then
                        If Val(GetOptionParameter(2, "Enable Cashier Module", False, False, Nothing, Nothing, Nothing)) = 1 Then
                            If Val(GetOptionParameter(2, "AllowCancelSettledBills", False, False, Nothing, Nothing, Nothing)) = 0 Then
                                XtraMessageBox.Show("Bill Processed Through Cashier,Unable to Cancel", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Return False
                            End If
                        End If
                    End If
                    rstr = CheckTransactionDays(BillDate, 2, "Bill Cancellation Days", SI.Billtime, "")
                ElseIf BillMode = 15 Then    'DC Cancellation
                    rstr = CheckTransactionDays(BillDate, 2, "DCBill Cancellation Days", Date.MinValue, "")
                ElseIf BillMode = 2 Then     'Sales Return Cancellation
                    rstr = CheckTransactionDays(BillDate, 2, "RETURNBill Cancellation Days", Date.MinValue, "")
                ElseIf BillMode = 11 Then     'Transfer Out Cancellation
                    rstr = CheckTransactionDays(BillDate, 2, "Transferout Cancellation Days", Date.MinValue, "")
                End If
            End If
            ' Modes other than 1, 2, 11 and 15 never assign rstr, so it keeps its default of False
            ' and the method returns False here.
            If rstr = False Then
                Return False
            End If
            ' Reloaded for every mode, because the earlier load happens only for mode 1 and the
            ' checks below need the record in all cases.
            SI = New SaleInformation(CondVariable, p_dbcon, Nothing, False, True)
            ' A record that is already cancelled skips the payment checks entirely and is reported
            ' at the cancellation check further down.
            If SI.Transactionvalidity <> 0 Then
            Else
                If SI.SeriesTransID = 1 Or SI.SeriesTransID = 2 Then
                    Try
                        ' A missing payment row is ignored here; the loaded object is replaced
                        ' later if a return bill needs checking.
                        BP = New BillPayment(CondVariable, p_dbcon, Nothing, False, True)
                    Catch ex As Exception
                    End Try
                End If
                Try
                    Cust = New Customer("CustomerCode = " & SI.Customercode, p_dbcon, Nothing, False)
                    custype = Cust.Customertype
                Catch sle As Exception
                End Try
                SeriesName = SI.SeriesName
                BillNumber = SI.BillNumber

                'Collect the Debit/Credit Notes created for the Bill
                If SI.DebitNoteAmount <> 0 Or SI.CreditNoteAmount <> 0 Then
                    myparam = New MyParameterCollection
                    myparam.Add(New MyParameter("@ReferenceDate", Format(BillDate, "MM/dd/yy")))
                    myparam.Add(New MyParameter("@ReferenceNumber", BNumber))
                    ' Each row's fourth column (index 3) is taken as a note number and added to
                    ' the shared collection for later use.
                    ds = GetDataSet4SP("dsp_CreditiDebitNote4Modification", myparam, p_dbcon, Nothing)
                    For i = 0 To ds.Tables(0).Rows.Count - 1
                        Globe.CreditDebitNumber.Add(ds.Tables(0).Rows(i)(3))
                    Next
                End If

                'Check Whether pick list is genereated for the Bill.. If yes for modify avoid update
                If BillModification = True Then
                    ' Pick-list blocking applies only to modification; cancellation ignores the
                    ' ModifyPicklistBills option.
                    If Val(Util.GetOptionParameter(2, "ModifyPicklistBills", True, False, Nothing, Nothing, Nothing)) = 0 Then
                        If SI.IsPickListGen = True Then
                            If BillMode = 1 Then
                                XtraMessageBox.Show("PickList already generated, Cannot Modify Bill", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Return False
                            ElseIf BillMode = 15 Then
                                XtraMessageBox.Show("PickList already generated, Cannot Modify DC", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Return False
                            End If
                        End If
                    End If
                End If
                ' A bill is treated as credit when part of it was split to credit or its amount is
                ' zero; DC (15) and transfer out (11) are never checked here.
                If (SI.Splitcreditamt <> 0 Or SI.Billamount = 0) And SI.SeriesTransID <> 15 And SI.SeriesTransID <> 11 Then  'Check Credit Bill
                    ' The pending payment is looked up against the sales rep's customer code when
                    ' one is set, otherwise against the bill's own customer.
                    If SI.SalesRepCustomerCode = 0 Then
                        ExpCacode = "SeriesTransid = " & BillMode & " and TransactionDate = '" & Format(BillDate, "MM/dd/yy") & "' and TransNo = '" & Replace(BNumber, "'", "''") & "' and CustomerCode = " & SI.Customercode
                    Else
                        ExpCacode = "SeriesTransid = " & BillMode & " and TransactionDate = '" & Format(BillDate, "MM/dd/yy") & "' and TransNo = '" & Replace(BNumber, "'", "''") & "' and CustomerCode = " & SI.SalesRepCustomerCode
                    End If
                    Try
                        cpp = New CPendingPayment(ExpCacode, p_dbcon, Nothing, False)
                        ' Any amount paid against the pending entry blocks the action; for modes
                        ' other than 1 and 2 no message is shown, but False is still returned.
                        If cpp.AmountPaid > 0 Then
                            If BillMode = 1 Then
                                If BillModification = True Then
                                    XtraMessageBox.Show("Partially Paid Bill Cannot Be Modified", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Else
                                    XtraMessageBox.Show("Partially Paid Bill Cannot Be Cancelled", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                            ElseIf BillMode = 2 Then
                                If BillModification = True Then
                                    XtraMessageBox.Show("Partially Paid Return Bill Cannot Be Moidified", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Else
                                    XtraMessageBox.Show("Partially Paid Return Bill Cannot Be Cancelled", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                            End If
                            Return False
                        End If
                    Catch sle As CPendingPaymentNotFoundException
                        ' No pending entry for a non-zero bill means the credit was cleared in
                        ' full; with a zero bill amount, execution falls through to the checks
                        ' after the label.
                        If SI.Billamount <> 0 Then  'Bill completely paid
                            If BillMode = 1 Then
                                If BillModification = True Then
                                    XtraMessageBox.Show("Amount Already Paid, Cannot Modify Bill", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Else
                                    XtraMessageBox.Show("Amount Already Paid, Cannot Cancel Bill", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                                Return False
                            ElseIf BillMode = 2 Then  'Check Cash Bill in case of Return Bill
                                Try
                                    ' For a return bill, the credit payment row decides the
                                    ' outcome; if it is not adjusted and the delivery type is 1,
                                    ' control jumps straight to the post-payment checks.
                                    BP = New BillPayment(CondVariable & " and PaymentMode = 'Credit'", p_dbcon, Nothing, False, True)
                                    If Not BP.ReturnAdjusted And SI.Deliverytype = 1 Then
                                        If SI.Deliverytype <> 0 Then
                                            GoTo PaymentChecksPassed
                                        End If
                                        If BillModification = True Then
                                            XtraMessageBox.Show("Amount Already Paid, Cannot Modify Return Bill", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        Else
                                            XtraMessageBox.Show("Amount Already Paid, Cannot Cancel Return Bill", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        End If
                                        Return False
                                    Else
                                        If BillModification = True Then
                                            XtraMessageBox.Show("Amount Already Paid, Cannot Modify Return Bill", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        Else
                                            XtraMessageBox.Show("Amount Already Paid, Cannot Cancel Return Bill", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        End If
                                        Return False
                                    End If
                                Catch ex As Exception
                                End Try
                                ' Reached when loading the credit payment row throws; in that case
                                ' the method returns True without running the DC and cancellation
                                ' checks.
                                Return True
                            Else
                                Return False
                            End If
                        End If
                    Catch sle As Exception
                        ' Any other failure while reading the pending payment is shown with its
                        ' formatted message and refuses the action.
                        XtraMessageBox.Show(FormatErrorMessage(sle, ErrorMsgFormat.Message), "DShoapid", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return False
                    End Try
                End If
            End If
' Reached by falling through the payment block or by the jump from the return-bill check; the DC
' and cancellation checks still apply.
PaymentChecksPassed:

            If BillMode = 15 Then
                ' A DC that has already been processed cannot be modified or cancelled, whatever
                ' the payment state.
                If SI.DCProcessedTag = True Then
                    XtraMessageBox.Show("DC Already Processed", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
            End If

            ' For a cancelled record, any mode outside the four listed shows no text but still
            ' returns False.
            If SI.Transactionvalidity <> 0 Then
                If BillMode = 1 Then
                    XtraMessageBox.Show("Bill Already Cancelled", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf BillMode = 2 Then
                    XtraMessageBox.Show("Return Bill Already Cancelled", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf BillMode = 15 Then
                    XtraMessageBox.Show("Dc Bill Already Cancelled", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf BillMode = 11 Then
                    XtraMessageBox.Show("Transfer Out Already Cancelled", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                Return False
            End If
            Return True

        Catch SEL As Exception
            Throw SEL
        Finally
            ' Guards against an open failure, where the connection may be Nothing or never opened.
            If Not p_dbcon Is Nothing Then
                If p_dbcon.State = ConnectionState.Open Then
                    p_dbcon.Close()
                End If
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns a structure holding the three duty parts, their total and the code; any lookup
    ''' failure surfaces as an exception.
    ''' </summary>
    Public Shared Function ComputeExciseDutyfromMaster(ByVal MRP As Double, ByVal ExciseDutyCode As Integer) As ExciseDutyDetails
        Try
            Dim CENVAT, EDU_CESS, SH_EDU_CESS As Double
            Dim EDStr As EDStruct
            Dim wk_rows() As DataRow
            Dim AssessableValue As Double
            Dim EDVal As ExciseDutyDetails
            ' Util1.DSEDTax is a shared dataset that must already hold the rate table, since an
            ' unloaded or empty set raises the same not-found error.
            If Util1.DSEDTax Is Nothing Then
                Throw New Exception("Excise Duty not Found")
            Else
                If Util1.DSEDTax.Tables.Count <= 0 Then
                    Throw New Exception("Excise Duty not Found")
                End If
            End If
            ' Only the first row matching the code is used.
            wk_rows = Util1.DSEDTax.Tables(0).Select("ExciseDutyCode=" & ExciseDutyCode)
            If wk_rows.Length = 0 Then
                Throw New Exception("Excise Duty not Found")
            Else
                EDStr.ExciseDutyCode = CInt(wk_rows(0)("ExciseDutyCode"))
                EDStr.Abatement = CDbl(wk_rows(0)("Abatement"))
                EDStr.CenVat = CDbl(wk_rows(0)("CenVat"))
                EDStr.EduCess = CDbl(wk_rows(0)("EduCess"))
                EDStr.SheduCess = CDbl(wk_rows(0)("SheduCess"))
                EDStr.IsActive = CBool(wk_rows(0)("IsActive"))
            End If
            ' With an abatement of 0 or less, the full MRP is the assessable value.
            AssessableValue = MRP

            If EDStr.Abatement > 0 Then
                ' The abatement is the percentage of MRP that remains assessable: MRP 100 with
                ' abatement 40 gives 40.
                AssessableValue = MRP * (EDStr.Abatement / 100)
            End If
            If EDStr.CenVat > 0 Then
                ' Continuing the example, a CenVat rate of 10 gives 4; any non-positive rate
                ' leaves the component at 0.
                CENVAT = AssessableValue * (EDStr.CenVat / 100)
            End If
            If EDStr.EduCess > 0 Then
                ' Both cesses are percentages of CENVAT, not of the assessable value: at 2% and 1%
                ' they give 0.08 and 0.04.
                EDU_CESS = CENVAT * (EDStr.EduCess / 100)
            End If
            If EDStr.SheduCess > 0 Then
                SH_EDU_CESS = CENVAT * (EDStr.SheduCess / 100)
            End If
            EDVal.CENVAT = CENVAT
            EDVal.EDU_CESS = EDU_CESS
            EDVal.SH_EDU_CESS = SH_EDU_CESS
            ' The total in the example is 4 + 0.08 + 0.04 = 4.12.
            EDVal.TotalExciseDuty = CENVAT + EDU_CESS + SH_EDU_CESS
            EDVal.ExciseDutyCode = EDStr.ExciseDutyCode
            Return EDVal
        Catch sle As Exception
            Throw sle
        End Try
    End Function


End Class
