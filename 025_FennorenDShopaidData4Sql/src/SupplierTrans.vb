''' <summary>
''' Maps a SupplierTrans row, which holds a supplier's figures for one statistics month, into the
''' inherited field members. It also offers two shared routines that keep the monthly figures in
''' step. The conditional constructor reads exactly one row by a caller-supplied condition,
''' optionally under update locks. UpdateOpeningBalance carries each supplier's previous-month
''' figures into the given month with one set-based statement. UpdateClosingBalance walks month rows
''' from a bill's month to a target month: it loads each through the conditional constructor,
''' adjusts it and saves it with Update, then clears the last-bill markers that still name that
''' bill.
''' </summary>
<Serializable()>
Public Class SupplierTrans
    Inherits GenericSupplierTrans

    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub

    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            ' The override opens its own reader from Condition, so the Reader argument is not
            ' needed.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As SupplierTransNotFoundException
            Throw ex
        Catch ex As SupplierTransOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim cmd As SqlClient.SqlCommand
        Dim strSQL As String
        Dim SR As SqlClient.SqlDataReader
        Try
            If IsLockRequired Then
                ' UPDLOCK holds update locks on the matched rows until the caller's transaction
                ' ends.
                strSQL = "SELECT * FROM " & Me.Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                strSQL = "SELECT * FROM " & Me.Table & " WHERE " & Condition
            End If
            cmd = New SqlClient.SqlCommand(strSQL, Connection)
            cmd.Transaction = Transaction
            SR = cmd.ExecuteReader
            If SR.HasRows Then
                SR.Read()
                MyBase.SetFieldValuesToFieldMembers(SR)
                ' A second row means the condition was not unique. The first row has already been
                ' mapped when the overflow exception is raised.
                If SR.Read() Then
                    SR.Close()
                    cmd.Dispose()
                    Throw New SupplierTransOverflowException(Condition)
                Else
                    SR.Close()
                    cmd.Dispose()
                End If
            Else
                SR.Close()
                cmd.Dispose()
                Throw New SupplierTransNotFoundException(Condition)
            End If
        Catch ex As SupplierTransNotFoundException
            Throw ex
        Catch ex As SupplierTransOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Closes a reader and disposes a command that an exception left behind; this also runs
            ' after the normal close above.
            If SR IsNot Nothing AndAlso Not SR.IsClosed Then
                SR.Close()
            End If
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Copies each supplier's previous-month row into its row for MonthofStatistics with one UPDATE
    ''' joined on SupplierCode. The old closing balance becomes both the new opening and closing
    ''' balance. Purchase value and tax paid are folded into the up-to-previous-month totals by
    ''' adding the today and up-to-previous-day figures. Missing counts and values become 0 through
    ''' isnull. Last bill, GRN date, PO number and PO date are copied as they are, nulls included.
    ''' Suppliers without a previous-month row keep their current values.
    ''' </summary>
    Public Shared Sub UpdateOpeningBalance(ByVal MonthofStatistics As Date, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing)
        Dim cmd As New SqlClient.SqlCommand
        Dim strSQL As String
        Try
            strSQL = "Update SupplierTrans " & vbCrLf
            strSQL = strSQL & " set SupplierTrans.OpeningBalance=isnull(A.ClosingBalance,0)," & vbCrLf
            strSQL = strSQL & " SupplierTrans.DCQty=isnull(A.DCQty,0)," & vbCrLf
            strSQL = strSQL & " SupplierTrans.ClosingBalance=isnull(A.ClosingBalance,0)," & vbCrLf
            strSQL = strSQL & " SupplierTrans.Purchasevalueuptopreviousmonth=isnull(A.Purchasevaluetoday,0)+isnull(A.Purchasevalueuptopreviousday,0)," & vbCrLf
            strSQL = strSQL & " SupplierTrans.Taxpaiduptopreviousmonth=isnull(A.Taxpaidtoday,0)+isnull(A.Taxpaiduptopreviousday,0)," & vbCrLf
            strSQL = strSQL & " SupplierTrans.Lastbill=A.Lastbill," & vbCrLf
            strSQL = strSQL & " SupplierTrans.LastGRNDate=A.LastGRNDate," & vbCrLf
            strSQL = strSQL & " SupplierTrans.UnAdjustedReturnCount=isnull(A.UnAdjustedReturnCount,0)," & vbCrLf
            strSQL = strSQL & " SupplierTrans.SupplierDCCount=isnull(A.SupplierDCCount,0)," & vbCrLf
            strSQL = strSQL & " SupplierTrans.NoOfPendingCreditDebitNote=isnull(A.NoOfPendingCreditDebitNote,0)," & vbCrLf
            strSQL = strSQL & " SupplierTrans.PendingCreditDebitNoteValue=isnull(A.PendingCreditDebitNoteValue,0)," & vbCrLf
            strSQL = strSQL & " SupplierTrans.NoOfPendingCheques=isnull(A.NoOfPendingCheques,0)," & vbCrLf
            strSQL = strSQL & " SupplierTrans.NoOfPendingInvoices=isnull(A.NoOfPendingInvoices,0)," & vbCrLf
            strSQL = strSQL & " SupplierTrans.PendingAcknowledgementQty=isnull(A.PendingAcknowledgementQty,0)," & vbCrLf
            strSQL = strSQL & " SupplierTrans.PendingAcknowledgementValue=isnull(A.PendingAcknowledgementValue,0)," & vbCrLf
            strSQL = strSQL & " SupplierTrans.LastPONumber=A.LastPONumber," & vbCrLf
            strSQL = strSQL & " SupplierTrans.LastPODate=A.LastPODate," & vbCrLf
            strSQL = strSQL & " SupplierTrans.LastPOValue=isnull(A.LastPOValue,0)," & vbCrLf
            strSQL = strSQL & " SupplierTrans.PendingPOCount = isnull(A.PendingPOCount, 0)" & vbCrLf
            ' dateadd picks the prior month on the server. For MonthofStatistics on the first of
            ' March, table A holds rows dated the first of February. The date goes in as MM/dd/yy
            ' text, so the time part is dropped and the server must read it month first.
            strSQL = strSQL & " from (Select * from SupplierTrans where SupplierTrans.MonthofStatistics=dateadd(m,-1,'" & Format(MonthofStatistics, "MM/dd/yy") & "'))A" & vbCrLf
            strSQL = strSQL & " Where A.SupplierCode = SupplierTrans.Suppliercode " & vbCrLf
            ' This is an equality test, so MonthofStatistics must carry the same day as the stored
            ' rows.
            strSQL = strSQL & " and SupplierTrans.MonthofStatistics='" & Format(MonthofStatistics, "MM/dd/yy") & "'"
            With cmd
                .Connection = TempCon
                If TempTrans IsNot Nothing Then
                    .Transaction = TempTrans
                End If
                .CommandText = strSQL
                .CommandType = CommandType.Text
                ' A timeout of 0 removes the client-side limit, since the statement touches every
                ' supplier row for the month.
                .CommandTimeout = 0
            End With
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Pushes the effect of one bill through a supplier's month rows, from the bill's month up to
    ''' MonthOfStatistics inclusive. Value is added to the opening balance of each visited month
    ''' after the bill's month. It is also added to the closing balance of each visited month other
    ''' than MonthOfStatistics. Pendings is added to the pending invoice count of every visited
    ''' month. Each month row must already exist, or the constructor raises not-found. A failure
    ''' midway leaves earlier months updated unless Trans is rolled back.
    ''' </summary>
    Public Shared Sub UpdateClosingBalance(ByVal SupplierCode As String, ByVal BillNumber As String, ByVal BillDate As Date, ByVal MonthOfStatistics As Date, ByVal Value As Double, ByVal Pendings As Integer, ByVal TransCon As IDbConnection, ByVal Trans As IDbTransaction)
        Dim InvCmd As SqlClient.SqlCommand
        Dim StatisticsMonth As Date
        Dim cond As String
        Dim objAging As SupplierTrans
        Dim strGRN As String
        Try
            ' The first of the bill's month, built from its year and month parts so the current
            ' culture does not affect it.
            StatisticsMonth = New Date(BillDate.Year, BillDate.Month, 1)
            ' Example: a January bill with MonthOfStatistics on the first of March visits three
            ' months. January gets only its closing balance raised, February both balances, and
            ' March only its opening balance; all three get Pendings. If MonthOfStatistics is not
            ' a first of month, the last visited month never equals it, so its closing balance is
            ' raised too. A bill month later than MonthOfStatistics skips the loop.
            Do While StatisticsMonth <= MonthOfStatistics
                ' Doubling single quotes lets the code sit inside the quoted literal of the
                ' condition.
                cond = "SupplierCode='" & Replace(SupplierCode, "'", "''") & "' and MonthOfStatistics='" & Format(StatisticsMonth, "MM/dd/yy") & "'"
                ' No lock flag is passed, so each row is read without UPDLOCK before it is changed
                ' and saved.
                objAging = New SupplierTrans(cond, TransCon, Trans)
                If StatisticsMonth <> New Date(BillDate.Year, BillDate.Month, 1) Then
                    objAging.Openingbalance = objAging.Openingbalance + Value
                End If
                If StatisticsMonth <> MonthOfStatistics Then
                    objAging.Closingbalance = objAging.Closingbalance + Value
                End If
                objAging.NoOfPendingInvoices += Pendings
                objAging.Update()
                ' Adding one month to a first of month gives the next first of month, so the
                ' comparisons above stay exact.
                StatisticsMonth = DateAdd(DateInterval.Month, 1, StatisticsMonth)
            Loop
            ' Clears the last-bill markers in the bill's month only while they still point to
            ' this bill and to its date.
            strGRN = "Update SupplierTrans set LastGRNDate=null,LastBill=null"
            ' The 01 in the pattern is copied literally, so the text names the first of the bill's
            ' month whatever the bill's day.
            strGRN = strGRN & " where SupplierCode=@SupplierCode and MonthOfStatistics='" & Format(BillDate, "MM/01/yy") & "'"
            ' The markers are cleared only while they still point to this bill on this bill date.
            strGRN = strGRN & " and LastGRNDate='" & Format(BillDate, "MM/dd/yy") & "' and LastBill=@BillNumber"
            InvCmd = New SqlClient.SqlCommand
            InvCmd.Connection = TransCon
            InvCmd.Transaction = Trans
            InvCmd.CommandType = CommandType.Text
            InvCmd.CommandTimeout = 0
            InvCmd.CommandText = strGRN
            ' A Nothing code or bill number is sent as an empty string rather than as DBNull.
            InvCmd.Parameters.AddWithValue("@SupplierCode", If(SupplierCode, ""))
            InvCmd.Parameters.AddWithValue("@BillNumber", If(BillNumber, ""))
            InvCmd.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
