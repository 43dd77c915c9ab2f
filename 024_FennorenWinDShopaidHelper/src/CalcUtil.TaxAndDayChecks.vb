' Holds two shared checks used before saving or changing transactions. The first asks whether an
' active Tax row matches a given set of rate values. The second decides whether a transaction date
' still falls within a configured day limit, or a same-day minute limit for bills, before
' cancelling or modifying. Limits come from Util option parameters, and "now" comes from Util's
' date functions.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports Fennoren.Win.Shopaid
Partial Public Class CalcUtil

    ''' <summary>
    ''' Returns True when at least one row with inActive=0 matches all five values exactly, and
    ''' False when none does.
    ''' </summary>
    Public Shared Function isTaxAvailable(ByVal Cst As Double, ByVal Lst As Double, ByVal SC As Double, ByVal TMRP As Double, ByVal InMRP As Double, Optional ByVal Con As IDbConnection = Nothing, Optional ByVal Trans As IDbTransaction = Nothing) As Boolean
        Dim ds As DataSet
        Dim dt As DataTable
        Try
            ds = New DataSet
            ' Without a connection, the default Util call runs the query; otherwise it runs on Con
            ' and Trans, so it joins the caller's transaction.
            If Con Is Nothing Then
                ds = Util.GetDataSet4Query("Select * from Tax where Centralsalestax=" & Cst & " and Localsalestax=" & Lst & " and Surcharge=" & SC & " and Taxonmrp=" & TMRP & " and inActive=0 and Mrpinclusive=" & InMRP & "", Nothing)
            Else
                ds = Util.GetDataSet4Query("Select * from Tax where Centralsalestax=" & Cst & " and Localsalestax=" & Lst & " and Surcharge=" & SC & " and Taxonmrp=" & TMRP & " and inActive=0 and Mrpinclusive=" & InMRP & "", Con, Trans)
            End If
            dt = ds.Tables(0)
            If dt.Rows.Count > 0 Then
                Return True
            End If
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Shared Function CheckTransactionDays(ByVal TransactionDate As Date, ByVal OptGrpId As Short, ByVal Key As String, Optional ByVal BTime As Date = Nothing, Optional ByVal sMsg As String = "") As Boolean
        Dim i, days As Short, TimeDifference As Integer, m As Integer

        Try
            ' Takes the day gap between Util's current date and TransactionDate, dropping its sign
            ' so past and future dates count alike; a date three days back gives -3, stored as 3.
            If Val(DateDiff(DateInterval.Day, Util.GetDate(Nothing, Nothing, ""), TransactionDate)) < 0 Then
                i = Val(DateDiff(DateInterval.Day, Util.GetDate(Nothing, Nothing, ""), TransactionDate)) * -1
            Else
                i = Val(DateDiff(DateInterval.Day, Util.GetDate(Nothing, Nothing, ""), TransactionDate))
            End If

            ' Val turns a missing or non-numeric option into 0.
            days = Val(Util.GetOptionParameter(OptGrpId, Key, False, False, Nothing, Nothing, Nothing))
            If sMsg = "" Then sMsg = "Transaction"
            ' For example, with days=2 and i=3, a message is shown and the check fails. A key
            ' naming neither Cancellation nor Modification fails with no message.
            If i > days Then
                If InStr(Key, "Cancellation") <> 0 Then
                    XtraMessageBox.Show("Only " & sMsg & ", Which Was Made With in  " & days & " days, will be Allowed to Cancelled", "Cancellation", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ElseIf InStr(Key, "Modification") <> 0 Then
                    XtraMessageBox.Show("Only Transaction, Which Was Made With in  " & days & " days, will be Allowed to Modified", "Modification", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                Return False
            ElseIf days = 0 And (Key = "Bill Cancellation Days" Or Key = "Bill Modification Days") Then
                ' With no bill time given, the day check alone decides.
                If IsNothing(BTime) OrElse BTime = Nothing Then
                    Return True
                Else
                    If InStr(Key, "Cancellation") <> 0 Then
                        ' The minute limits are read from option group 1 regardless of OptGrpId.
                        m = Val(Util.GetOptionParameter(1, "BillCancellationinMinutes", False, False, Nothing, Nothing, Nothing))
                    ElseIf InStr(Key, "Modification") <> 0 Then
                        m = Val(Util.GetOptionParameter(1, "BillModificationTimeinMinutes", False, False, Nothing, Nothing, Nothing))
                    End If
                End If
                ' A minute limit of 0 means there is no limit. Otherwise, with m=30, a bill made
                ' at 10:00 and checked at 10:45 gives 45 > 30 and fails.
                If m = 0 Then
                    Return True
                Else
                    TimeDifference = (Val(DateDiff(DateInterval.Minute, BTime, Util.GetDateTime(Util.UserCon, Nothing))))
                    If TimeDifference > m Then
                        If InStr(Key, "Cancellation") <> 0 Then
                            XtraMessageBox.Show("Only Transaction, Which Was Made With in  " & m & " Minutes, will be Allowed to Cancelled", "Cancellation", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ElseIf InStr(Key, "Modification") <> 0 Then
                            XtraMessageBox.Show("Only Transaction, Which Was Made With in  " & m & " Minutes, will be Allowed to Modified", "Modification", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                        Return False
                    End If
                    Return True
                End If
            Else
                Return True
            End If
        Catch ex As Exception
            ' Errors are shown to the user in a detailed message rather than passed back to the
            ' caller.
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Function

End Class
