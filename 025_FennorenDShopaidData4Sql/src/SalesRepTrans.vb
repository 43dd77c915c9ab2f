Imports Fennoren.DShopaid.Data
Imports Fennoren.DShopaid
Imports System.Data.SqlClient

<Serializable()> Public Class SalesRepTrans
    Inherits GenericSalesRepTrans
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        ' Builds an unloaded record on the caller's connection and optional transaction without
        ' querying the table.
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Constructing with a Condition loads the record at once. UpdateClosingBalance depends on
        ' this, using the constructor to fetch each month's row and to fail when that month's row
        ' is missing or duplicated.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch NotFoundEx As SalesRepTransNotFoundException
            Throw NotFoundEx
        Catch OverflowEx As SalesRepTransOverflowException
            Throw OverflowEx
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' The method runs its own SELECT instead of reading the Reader argument. It copies the first
    ''' matching row via the base class and throws when zero or several rows match.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim SqlCmnd As SqlCommand
        Dim Query As String
        Dim SQLReader As SqlDataReader
        Try
            If IsLockRequired Then
                ' With IsLockRequired, UPDLOCK keeps the row locked for update until the caller's
                ' transaction ends.
                Query = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                Query = "SELECT * FROM " & Table & " WHERE " & Condition
            End If
            SqlCmnd = New SqlCommand(Query, Connection)
            SqlCmnd.Transaction = Transaction
            SQLReader = SqlCmnd.ExecuteReader()
            If SQLReader.HasRows Then
                SQLReader.Read()
                MyBase.SetFieldValuesToFieldMembers(SQLReader)
                ' A second row means Condition was not unique. The first row's values are already
                ' loaded when the overflow exception is raised.
                If SQLReader.Read() Then
                    SQLReader.Close()
                    SqlCmnd.Dispose()
                    Throw New SalesRepTransOverflowException(Me.Condition)
                End If
                SQLReader.Close()
                SqlCmnd.Dispose()
            Else
                SQLReader.Close()
                SqlCmnd.Dispose()
                Throw New SalesRepTransNotFoundException(Me.Condition)
            End If
        Catch NotFoundEx As SalesRepTransNotFoundException
            Throw NotFoundEx
        Catch OverflowEx As SalesRepTransOverflowException
            Throw OverflowEx
        Catch ex As Exception
            Throw ex
        Finally
            If SQLReader IsNot Nothing AndAlso Not SQLReader.IsClosed Then SQLReader.Close()
            SqlCmnd.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Copies each salesman's figures from the previous month's row into the same salesman's row
    ''' for MonthofStatistics. Only rows that already exist for both months are changed, for example
    ''' rows added by SalesRep.CreateSalesRepTrans.
    ''' </summary>
    Public Shared Sub UpdateOpeningBalance(ByVal MonthofStatistics As Date, ByVal TempCon As System.Data.IDbConnection, Optional ByVal TempTrans As System.Data.IDbTransaction = Nothing)
        Dim CMD As New SqlCommand
        Dim SQLUpdateSalesRepTrans As String
        Try

            ' Update ClosingBalance of Previous Month as OpeningBalance of Current Month
            SQLUpdateSalesRepTrans = "Update SalesRepTrans" & vbCrLf
            ' isnull turns a missing previous value into 0, so a null prior balance still yields a
            ' numeric opening balance.
            SQLUpdateSalesRepTrans &= " set SalesRepTrans.OpeningBalance=isnull(A.ClosingBalance,0)," & vbCrLf
            SQLUpdateSalesRepTrans &= " SalesRepTrans.NoofPendingCheques=isnull(A.NoofPendingCheques,0)," & vbCrLf
            SQLUpdateSalesRepTrans &= " SalesRepTrans.PendingChequeValues=isnull(A.PendingChequeValues,0)," & vbCrLf
            SQLUpdateSalesRepTrans &= " SalesRepTrans.NoofPendingBill=isnull(A.NoofPendingBill,0)," & vbCrLf
            ' ClosingBalance starts equal to the carried-over opening balance, so the new month
            ' begins with no movement of its own.
            SQLUpdateSalesRepTrans &= " SalesRepTrans.ClosingBalance=isnull(A.ClosingBalance,0)," & vbCrLf
            SQLUpdateSalesRepTrans &= " SalesRepTrans.YearPurchase=isnull(A.YearPurchase,0)," & vbCrLf
            ' LastBillDate and LastBillNumber are copied without isnull, so a null in the previous
            ' month stays null.
            SQLUpdateSalesRepTrans &= " SalesRepTrans.LastBillDate=A.LastBillDate," & vbCrLf
            SQLUpdateSalesRepTrans &= " SalesRepTrans.LastBillNumber=A.LastBillNumber," & vbCrLf
            SQLUpdateSalesRepTrans &= " SalesRepTrans.LastBillAmount=isnull(A.LastBillAmount,0)," & vbCrLf
            SQLUpdateSalesRepTrans &= " SalesRepTrans.YearlySalesValue=isnull(A.YearlySalesValue,0)," & vbCrLf
            SQLUpdateSalesRepTrans &= " SalesRepTrans.YearlySalesVAT = isnull(A.YearlySalesVAT, 0)" & vbCrLf
            ' Derived table A is last month's rows, found by subtracting one month in SQL from the
            ' same date text that the outer WHERE matches.
            SQLUpdateSalesRepTrans &= " from (select * from SalesRepTrans where SalesRepTrans.MonthofStatistics=dateadd(m,-1,'" & Format(MonthofStatistics, "MM/dd/yy") & "'))A" & vbCrLf
            ' The join on SalesmanCode pairs each current-month row with that salesman's
            ' previous-month row. A salesman with no earlier row is skipped, not zeroed.
            SQLUpdateSalesRepTrans &= " where A.SalesmanCode = SalesRepTrans.Salesmancode" & vbCrLf
            SQLUpdateSalesRepTrans &= " and SalesRepTrans.MonthofStatistics='" & Format(MonthofStatistics, "MM/dd/yy") & "'"
            With CMD
                .Connection = TempCon
                If TempTrans IsNot Nothing Then .Transaction = TempTrans
                .CommandText = SQLUpdateSalesRepTrans : .CommandType = CommandType.Text : .CommandTimeout = 0
            End With
            CMD.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Deletes SalesRepTrans rows inside the caller's transaction. When Criteria is Nothing, every
    ''' row in the table is removed; otherwise Criteria is used as the raw WHERE clause.
    ''' </summary>
    Public Shared Sub DeleteAll(ByVal Tempcon As System.Data.IDbConnection, ByVal TempTrans As System.Data.IDbTransaction, Optional ByVal Criteria As String = Nothing)
        Dim Cmd As SqlCommand
        Dim SQLDelSalesRepTrans As String
        Try
            Cmd = New SqlCommand()
            With Cmd
                .Connection = Tempcon
                ' The transaction is assigned unconditionally, unlike the other shared methods, so
                ' passing Nothing runs the delete outside any transaction.
                .Transaction = TempTrans
                .CommandType = CommandType.Text
                .CommandTimeout = 0
                If Criteria IsNot Nothing Then
                    SQLDelSalesRepTrans = "Delete From SalesRepTrans where " & Criteria
                Else
                    SQLDelSalesRepTrans = "Delete From SalesRepTrans"
                End If
                .CommandText = SQLDelSalesRepTrans
            End With
            Cmd.ExecuteNonQuery()
            Cmd.Dispose()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ' Updating SalesRepTrans
    Public Shared Sub UpdateClosingBalance(ByVal SalesRepCode As Integer, ByVal BillNumber As String, ByVal BillDate As Date, _
     ByVal MonthOfStatistics As Date, ByVal Value As Double, ByVal Pendings As Integer, _
     ByVal TransCon As IDbConnection, ByVal Trans As IDbTransaction)
        ' Applies a bill change of Value and Pendings to the salesman's monthly rows from the
        ' bill's month through MonthOfStatistics, then clears that bill's last-bill marker if it
        ' matches. Every month in the range needs exactly one row, because each row is loaded
        ' through the Condition constructor.
        Dim CmdUpdLastBillNDate As SqlCommand
        Dim SQLCriteria, SQLUpdLastBillNDate As String
        Dim CurtMonth As Date
        Dim SaleRepTrans As SalesRepTrans
        Try
            'recalculate closing balance for those bills changed in a previous month/year
            CurtMonth = CDate(Format(BillDate, "01/MM/yy"))
            ' For Value 100 and a bill two months before MonthOfStatistics, the loop runs three
            ' times. The first month gets closing +100, the middle month opening +100 and closing
            ' +100, and the last month opening +100. If the bill falls in MonthOfStatistics
            ' itself, only NoofPendingBill changes.
            Do While CurtMonth <= MonthOfStatistics
                SQLCriteria = "SalesManCode=" & SalesRepCode & " and MonthOfStatistics='" & Format(CurtMonth, "MM/dd/yy") & "'"
                SaleRepTrans = New SalesRepTrans(SQLCriteria, TransCon, Trans, False)
                ' The bill's own month keeps its opening balance, because the bill affects only
                ' balances carried in from that month onward.
                If CurtMonth <> CDate(Format(BillDate, "01/MM/yy")) Then
                    SaleRepTrans.OpeningBalance += Value
                End If
                ' The current month's closing balance is left alone, and only earlier months that
                ' are already carried forward are corrected.
                If CurtMonth <> MonthOfStatistics Then
                    SaleRepTrans.ClosingBalance += Value
                End If
                ' Pendings is added in every month of the range, including both ends.
                SaleRepTrans.NoofPendingBill += Pendings
                SaleRepTrans.Update()
                ' Each step advances one calendar month. The loop ends once CurtMonth passes
                ' MonthOfStatistics.
                CurtMonth = DateAdd(DateInterval.Month, 1, CurtMonth)
            Loop
            'If the bill modified/deleted is the last bill of  the customer,set LastBillDate and LastBillNumber as NULL.
            'so that batch process will update this field
            SQLUpdLastBillNDate = "Update SalesRepTrans set LastBillDate=null,LastBillNumber=null"
            ' Only the row for the bill's own month is considered, and only when its LastBillDate
            ' equals this bill's date.
            SQLUpdLastBillNDate = SQLUpdLastBillNDate & " where SalesManCode=" & SalesRepCode & " and MonthOfStatistics='" & Format(BillDate, "MM/01/yy") & "'"
            ' The bill number is matched through a parameter, so this bill's marker is cleared
            ' only when both its date and its number agree.
            SQLUpdLastBillNDate = SQLUpdLastBillNDate & " and LastBillDate='" & Format(BillDate, "MM/dd/yy") & "' and LastBillNumber=@LastBillNumber"
            CmdUpdLastBillNDate = New SqlCommand
            With CmdUpdLastBillNDate
                .Connection = TransCon : .Transaction = Trans : .CommandType = CommandType.Text : .CommandTimeout = 0 : .CommandText = SQLUpdLastBillNDate
                ' A Nothing BillNumber is sent as an empty string, so it only matches rows whose
                ' LastBillNumber is an empty string.
                .Parameters.AddWithValue("@LastBillNumber", If(BillNumber, String.Empty))
            End With
            CmdUpdLastBillNDate.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        End Try


    End Sub


End Class
