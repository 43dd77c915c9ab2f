Option Explicit On 
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren.CommonTypes
Namespace Data4Sql
''' <summary>
''' Holds one customer's monthly statistics row from CustomerTrans, keyed in the queries below by
''' CustomerCode and MonthofStatistics, and provides shared helpers that carry balances from one
''' month to the next.
''' </summary>
<Serializable()> Public Class CustomerTrans
    Inherits GenericCustomerTrans
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.SQLNewClient
    End Sub
    ''' <summary>
    ''' Used by UpdateClosingBalance with a CustomerCode and MonthOfStatistics condition, so each
    ''' month's row must already exist or the not-found exception stops that update.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.SQLNewClient
        Try
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch ex As CustomerTransNotFoundException
            Throw ex
        Catch ex As CustomerTransOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Runs its own query on Table filtered by Condition and fails unless exactly one row matches:
    ''' zero rows give the not-found exception, two or more the overflow exception.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            Dim Query As String
            Dim Command As SqlCommand
            Dim reader_obj As SqlDataReader
            Query = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            Command = New SqlCommand(Query, CType(Me.Connection, SqlConnection))
            Command.Transaction = CType(Me.Transaction, SqlTransaction)
            reader_obj = Command.ExecuteReader()
            If reader_obj.HasRows Then
                ' The first row is made current so the base method can copy its columns into the
                ' members.
                reader_obj.Read()
                MyBase.SetFieldValuesToFieldMembers(reader_obj)
                ' Finding another row means the condition matched more than one month or customer,
                ' so the overflow exception is raised.
                If reader_obj.Read Then
                    reader_obj.Close()
                    Command.Dispose()
                    Throw New CustomerTransOverflowException(Me.Condition)
                End If
                reader_obj.Close()
                Command.Dispose()
            Else
                ' No matching row: the reader and command are released and the not-found exception
                ' carries the condition.
                reader_obj.Close()
                Command.Dispose()
                Throw New CustomerTransNotFoundException(Me.Condition)
            End If
        Catch ex As CustomerTransNotFoundException
            Throw ex
        Catch ex As CustomerTransOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Fills each customer's row for MonthofStatistics from the same customer's row one month
    ''' earlier: opening and closing balance both take the earlier closing balance, and counts,
    ''' pending values and last-document details are copied, with NULL numbers turned into 0.
    ''' </summary>
    Public Shared Sub UpdateOpeningBalance(ByVal MonthofStatistics As Date, ByVal TempCon As System.Data.IDbConnection, Optional ByVal TempTrans As System.Data.IDbTransaction = Nothing)
        Dim Command As New SqlCommand
        Dim sSql As String
        Try
            sSql = "update CustomerTrans " & vbCrLf
            sSql += " set CustomerTrans.OpeningBalance=isnull(A.ClosingBalance,0)," & vbCrLf
            sSql += " CustomerTrans.NoofPendingCheques=isnull(A.NoofPendingCheques,0)," & vbCrLf
            sSql += " CustomerTrans.PendingChequeValues=isnull(A.PendingChequeValues,0)," & vbCrLf
            sSql += " CustomerTrans.NoofPendingBill =isnull(A.NoofPendingBill ,0)," & vbCrLf
            sSql += " CustomerTrans.ClosingBalance=isnull(A.ClosingBalance,0)," & vbCrLf
            ' The yearly totals carry over only while both months fall in the same calendar year;
            ' for a January month the earlier month belongs to the previous year, so the yearly
            ' purchase, sales and VAT values restart at 0.
            sSql += " CustomerTrans.YearPurcahase=(Case when year(dateadd(m,-1,'" & Format(MonthofStatistics, "MM/dd/yy") & "'))=year('" & Format(MonthofStatistics, "MM/dd/yy") & "') " & vbCrLf
            sSql += " " & vbTab & vbTab & vbTab & vbTab & vbTab & "then isnull(A.YearPurcahase,0) else 0 end)," & vbCrLf
            sSql += " CustomerTrans.LastBillDate=A.LastBillDate," & vbCrLf
            sSql += " CustomerTrans.LastBillNumber=A.LastBillNumber," & vbCrLf
            sSql += " CustomerTrans.LastBillAmount=isnull(A.LastBillAmount,0)," & vbCrLf
            sSql += " CustomerTrans.NoofPendingDC=isnull(A.NoofPendingDC,0)," & vbCrLf
            sSql += " CustomerTrans.PendingDCValue=isnull(A.PendingDCValue,0)," & vbCrLf
            sSql += " CustomerTrans.NoOfunAdjustedReturn=isnull(A.NoOfunAdjustedReturn,0)," & vbCrLf
            sSql += " CustomerTrans.UnAdjustedReturnValue=isnull(A.UnAdjustedReturnValue,0)," & vbCrLf
            sSql += " CustomerTrans.NoOfPendingCreditDebitNote=isnull(A.NoOfPendingCreditDebitNote,0)," & vbCrLf
            sSql += " CustomerTrans.PendingCreditDebitNoteValue=isnull(A.PendingCreditDebitNoteValue,0)," & vbCrLf
            sSql += " CustomerTrans.YearlySalesValue=(Case when year(dateadd(m,-1,'" & Format(MonthofStatistics, "MM/dd/yy") & "'))=year('" & Format(MonthofStatistics, "MM/dd/yy") & "') " & vbCrLf
            sSql += " " & vbTab & vbTab & vbTab & vbTab & vbTab & "then isnull(A.YearlySalesValue,0) else 0 end)," & vbCrLf
            sSql += " CustomerTrans.YearlySalesVAT=(Case when year(dateadd(m,-1,'" & Format(MonthofStatistics, "MM/dd/yy") & "'))=year('" & Format(MonthofStatistics, "MM/dd/yy") & "') " & vbCrLf
            sSql += " " & vbTab & vbTab & vbTab & vbTab & vbTab & "then isnull(A.YearlySalesVAT,0) else 0 end)," & vbCrLf
            sSql += " CustomerTrans.PendingAcknowledgementQty=isnull(A.PendingAcknowledgementQty,0)," & vbCrLf
            sSql += " CustomerTrans.PendingAcknowledgementValue=isnull(A.PendingAcknowledgementValue,0)," & vbCrLf
            sSql += " CustomerTrans.LastAckDate=A.LastAckDate," & vbCrLf
            sSql += " CustomerTrans.LastAckNumber=A.LastAckNumber," & vbCrLf
            sSql += " CustomerTrans.LastAckValue=isnull(A.LastAckValue,0)," & vbCrLf
            sSql += " CustomerTrans.LastCusAdjDate=A.LastCusAdjDate," & vbCrLf
            sSql += " CustomerTrans.LastCusAdjNumber=A.LastCusAdjNumber," & vbCrLf
            sSql += " CustomerTrans.LastCusAdjValue = isnull(A.LastCusAdjValue, 0)"
            ' A holds the earlier month's rows; the where clause below pairs them with the current
            ' month's rows by customer code.
            sSql += " From (select * from CustomerTrans  where CustomerTrans.MonthofStatistics=dateadd(m,-1,'" & Format(MonthofStatistics, "MM/dd/yy") & "'))A"
            ' A customer without an earlier-month row finds no match in A, so that customer's
            ' current row is left unchanged.
            sSql += " where A.CustomerCode = CustomerTrans.Customercode"
            sSql += " and CustomerTrans.MonthofStatistics='" & Format(MonthofStatistics, "MM/dd/yy") & "'"
            With Command
                .Connection = CType(TempCon, SqlConnection)
                ' The transaction is attached only when one is given, so the update can also run
                ' on its own.
                If TempTrans Is Nothing = False Then .Transaction = CType(TempTrans, SqlTransaction)
                .CommandText = sSql
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            Command.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Reports whether any CustomerTrans row exists for the month, optionally narrowed by Criteria,
    ''' and returns False when nothing is found.
    ''' </summary>
    Public Shared Function IsMonthTransExists(ByVal MonthOfStatistics As Date, ByVal Con As System.Data.IDbConnection, Optional ByVal TempTrans As System.Data.IDbTransaction = Nothing, Optional ByVal Criteria As String = Nothing) As Boolean
        Dim Command As SqlCommand
        Dim Status As Boolean
        Dim Reader As SqlDataReader
        Try
            Dim sSql As String
            Try
                ' The SQL answers with exactly one row holding 1 or 0, so the reader needs only
                ' one Read.
                sSql = "if exists(select top 1 CustomerCode "
                sSql += " from CustomerTrans"
                sSql += " where MonthOfStatistics='" & Format(MonthOfStatistics, "MM/dd/yy") & "'"
                ' Criteria is joined with "and" as raw SQL text, so it must be a complete
                ' condition.
                If Criteria Is Nothing = False Then
                    sSql += " and " & Criteria
                End If
                sSql += ")"
                sSql += " select 1 as status "
                sSql += " else "
                sSql += " select 0 as status"
                Command = New SqlCommand()
                With Command
                    .Connection = CType(Con, SqlConnection)
                    If TempTrans Is Nothing = False Then .Transaction = CType(TempTrans, SqlTransaction)
                    .CommandText = sSql
                    .CommandType = CommandType.Text
                    .CommandTimeout = 0
                End With
                Reader = Command.ExecuteReader()
                If Reader.Read Then
                    If IsDBNull(Reader(0)) = False Then
                        ' The 1 or 0 in the status column becomes True or False; Status keeps its
                        ' default of False if no value is read.
                        Status = Reader(0)
                    End If
                End If
                Return Status
            Catch ex As Exception
                Throw ex
            End Try
        Finally
            ' The Finally block runs after Return as well; the null checks cover a failure before
            ' the command or the reader was created.
            If Command IsNot Nothing Then Command.Dispose()
            If Reader IsNot Nothing Then Reader.Close()
        End Try
    End Function
    ''' <summary>
    ''' Returns the latest month in CustomerTrans as text, or the earliest when bStartDate is True.
    ''' </summary>
    Public Shared Function GetLastMonthTrans(ByVal con As System.Data.IDbConnection, Optional ByVal Trans As System.Data.IDbTransaction = Nothing, Optional ByVal bStartDate As Boolean = False) As String
        Dim DefaultDate As String
        Dim sSql As String
        Dim Command As SqlCommand
        Try
            If bStartDate = True Then
                sSql = "select min(MonthofStatistics) from CustomerTrans"
            Else
                sSql = "select max(MonthofStatistics) from CustomerTrans"
            End If

            Command = New SqlCommand()
            Command.Connection = CType(con, SqlConnection)
            Command.CommandType = CommandType.Text
            Command.CommandTimeout = 0
            Command.CommandText = sSql
            If Trans Is Nothing = False Then
                Command.Transaction = CType(Trans, SqlTransaction)
            End If
            Dim Result As Object = Command.ExecuteScalar
            ' MIN and MAX give NULL on an empty table, which ExecuteScalar returns as DBNull, so
            ' an empty string tells the caller that no month exists yet.
            If Result Is Nothing OrElse IsDBNull(Result) Then
                DefaultDate = ""
            Else
                DefaultDate = Result
            End If
            Return DefaultDate
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Adds a bill's Value and Pendings to every monthly row from the bill's month up to
    ''' MonthOfStatistics, then clears the bill's month's last-bill details if they still point to
    ''' this bill.
    ''' </summary>
    Public Shared Sub UpdateClosingBalance(ByVal CustomerCode As Integer, ByVal BillNumber As String, ByVal BillDate As Date, ByVal MonthOfStatistics As Date, ByVal Value As Double, ByVal Pendings As Integer, ByVal TransCon As System.Data.IDbConnection, ByVal Trans As System.Data.IDbTransaction)
        Dim Command As IDbCommand
        Dim Criteria As String
        Dim obj_Trans As CustomerTrans
        Dim Month As Date
        Dim sSql As String
        Try
            ' Month starts at a first-of-month date built from BillDate's month, and each pass
            ' adds one month until it passes MonthOfStatistics.
            Month = CDate(Format(BillDate, "01/MM/yy"))
            Do While Month <= MonthOfStatistics
                Criteria = "CustomerCode=" & CustomerCode & " and MonthOfStatistics='" & Format(Month, "MM/dd/yy") & "'"
                ' Each month's row is loaded through the constructor, so a month with no row for
                ' the customer stops the loop with the not-found exception.
                obj_Trans = New CustomerTrans(Criteria, TransCon, Trans, False)
                ' Trace for a bill in March with MonthOfStatistics in May: March gets only
                ' ClosingBalance plus Value, April gets OpeningBalance and ClosingBalance plus
                ' Value, and May gets only OpeningBalance plus Value.
                If Month <> CDate(Format(BillDate, "01/MM/yy")) Then
                    obj_Trans.OpeningBalance += Value
                End If
                If Month <> MonthOfStatistics Then
                    obj_Trans.ClosingBalance += Value
                End If
                ' NoofPendingBill changes in every month of the range, including the first and
                ' last.
                obj_Trans.NoofPendingBill += Pendings
                obj_Trans.Update()
                Month = DateAdd(DateInterval.Month, 1, Month)
            Loop

            ' Update the last bill date only
            sSql = "Update CustomerTrans set LastBillDate=null,LastBillNumber=null"
            ' Only the bill month's row is matched, and only while its LastBillDate and
            ' LastBillNumber still equal this bill's date and number.
            sSql += " where CustomerCode=" & CustomerCode & " and MonthOfStatistics='" & Format(BillDate, "MM/01/yy") & "'"
            sSql += " and LastBillDate='" & Format(BillDate, "MM/dd/yy") & "' and LastBillNumber=@LastBillNumber"
            Command = New SqlCommand()
            Command.Connection = TransCon
            Command.Transaction = Trans
            Command.CommandType = CommandType.Text
            Command.CommandTimeout = 0
            Command.CommandText = sSql
            Dim BillNumberParameter As IDbDataParameter = Command.CreateParameter()
            BillNumberParameter.ParameterName = "@LastBillNumber"
            ' A Nothing BillNumber is sent as an empty string, so the parameter always has a
            ' value.
            BillNumberParameter.Value = If(BillNumber, "")
            Command.Parameters.Add(BillNumberParameter)
            Command.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
End Namespace
