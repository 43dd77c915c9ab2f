' Wraps the supplier-by-month statistics table for SQL Server and adds two shared routines that
' update it. The Condition constructor loads one row at once through the overridden loader, which
' demands exactly one match. UpdateOpeningBalance rolls every supplier's row for a month forward
' from the row one month earlier in a single SQL update. UpdateClosingBalance loads and updates
' month rows one at a time in the caller's transaction, then clears the bill month's last-bill
' fields with a parameterised update.
Imports System.Data.SqlClient
Imports Fennoren
Namespace Data4Sql
<System.Serializable()> _
Public Class SupplierTrans
    Inherits GenericSupplierTrans
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New System.Data.SqlClient.SqlCommand
        ConnectionType = DBConnectionType.SqlServer
    End Sub
    ''' <summary>
    ''' Loads the matching row during construction, so the caller gets either a populated record or
    ''' a not-found or overflow exception.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New System.Data.SqlClient.SqlCommand
        ConnectionType = DBConnectionType.SqlServer
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex1 As SupplierTransNotFoundException
            Throw ex1
        Catch ex2 As SupplierTransOverflowException
            Throw ex2
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' The Reader argument is ignored and a fresh select on Table with Condition is run; zero rows
    ''' raise the not-found exception, and two or more raise the overflow exception after the first
    ''' row's values are already copied into the fields.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            Dim ActionStatement As String = "SELECT * FROM " & Table & " WHERE " & Condition
            ' This local command is separate from the ActionCommand field set in the constructors,
            ' and it joins the caller's transaction.
            Dim ActionCommand As New System.Data.SqlClient.SqlCommand(ActionStatement, Connection)
            ActionCommand.Transaction = Transaction
            Dim Reader1 As System.Data.SqlClient.SqlDataReader = ActionCommand.ExecuteReader
            If Reader1.HasRows Then
                Reader1.Read()
                Try
                    MyBase.SetFieldValuesToFieldMembers(Reader1)
                Catch
                    ' The reader and command are closed before each exit, so the connection is not
                    ' left holding an open reader.
                    Reader1.Close()
                    ActionCommand.Dispose()
                    Throw
                End Try
                If Reader1.Read Then
                    Reader1.Close()
                    ActionCommand.Dispose()
                    Throw New SupplierTransOverflowException(Condition)
                End If
                Reader1.Close()
                ActionCommand.Dispose()
            Else
                Reader1.Close()
                ActionCommand.Dispose()
                Throw New SupplierTransNotFoundException(Condition)
            End If
        Catch ex1 As SupplierTransNotFoundException
            Throw ex1
        Catch ex2 As SupplierTransOverflowException
            Throw ex2
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    'Zone:Screen:FRMTRANS_SUPPLIERTRANS:Process:Loading
    Shared Sub UpdateOpeningBalance(ByVal MonthofStatistics As Date, ByVal TempCon As System.Data.IDbConnection, Optional ByVal TempTrans As System.Data.IDbTransaction = Nothing)

        Dim Command As New SqlClient.SqlCommand
        Dim CommandText As String

        ' For each supplier, both balances become the earlier month's closing balance, and its
        ' counters, pending values and last bill and PO fields are copied over.
        Try

            'Update Current Closing Balance
            CommandText = "Update SupplierTrans " & vbCrLf
            CommandText &= " set SupplierTrans.OpeningBalance=isnull(A.ClosingBalance,0)," & vbCrLf
            CommandText &= " SupplierTrans.DCQty=isnull(A.DCQty,0)," & vbCrLf
            CommandText &= " SupplierTrans.ClosingBalance=isnull(A.ClosingBalance,0)," & vbCrLf
            ' The two earlier figures are summed: 500 today plus 12,000 up to the previous day
            ' gives 12,500. Tax is summed the same way.
            CommandText &= " SupplierTrans.Purchasevalueuptopreviousmonth=isnull(A.Purchasevaluetoday,0)+isnull(A.Purchasevalueuptopreviousday,0)," & vbCrLf
            CommandText &= " SupplierTrans.Taxpaiduptopreviousmonth=isnull(A.Taxpaidtoday,0)+isnull(A.Taxpaiduptopreviousday,0)," & vbCrLf
            CommandText &= " SupplierTrans.Lastbill=A.Lastbill," & vbCrLf
            CommandText &= " SupplierTrans.LastGRNDate=A.LastGRNDate," & vbCrLf
            CommandText &= " SupplierTrans.UnAdjustedReturnCount=isnull(A.UnAdjustedReturnCount,0)," & vbCrLf
            CommandText &= " SupplierTrans.SupplierDCCount=isnull(A.SupplierDCCount,0)," & vbCrLf
            CommandText &= " SupplierTrans.NoOfPendingCreditDebitNote=isnull(A.NoOfPendingCreditDebitNote,0)," & vbCrLf
            CommandText &= " SupplierTrans.PendingCreditDebitNoteValue=isnull(A.PendingCreditDebitNoteValue,0)," & vbCrLf
            CommandText &= " SupplierTrans.NoOfPendingCheques=isnull(A.NoOfPendingCheques,0)," & vbCrLf
            CommandText &= " SupplierTrans.NoOfPendingInvoices=isnull(A.NoOfPendingInvoices,0)," & vbCrLf
            CommandText &= " SupplierTrans.PendingAcknowledgementQty=isnull(A.PendingAcknowledgementQty,0)," & vbCrLf
            CommandText &= " SupplierTrans.PendingAcknowledgementValue=isnull(A.PendingAcknowledgementValue,0)," & vbCrLf
            CommandText &= " SupplierTrans.LastPONumber=A.LastPONumber," & vbCrLf
            CommandText &= " SupplierTrans.LastPODate=A.LastPODate," & vbCrLf
            CommandText &= " SupplierTrans.LastPOValue=isnull(A.LastPOValue,0)," & vbCrLf
            CommandText &= " SupplierTrans.PendingPOCount = isnull(A.PendingPOCount, 0)" & vbCrLf
            ' Only suppliers that have a row in both months are touched: for a June month, the May
            ' rows feed the June rows.
            CommandText &= " from (Select * from SupplierTrans where SupplierTrans.MonthofStatistics=dateadd(m,-1,'" & Format(MonthofStatistics, "MM/dd/yy") & "'))A" & vbCrLf
            CommandText &= " Where A.SupplierCode = SupplierTrans.Suppliercode " & vbCrLf
            CommandText &= " and SupplierTrans.MonthofStatistics='" & Format(MonthofStatistics, "MM/dd/yy") & "'"


            With Command
                .Connection = TempCon
                If Not TempTrans Is Nothing Then .Transaction = TempTrans
                .CommandText = CommandText
                .CommandType = CommandType.Text
                ' A timeout of 0 lets the command run with no time limit.
                .CommandTimeout = 0
            End With

            Command.ExecuteNonQuery()

        Catch ex As Exception

            Throw ex

        End Try


    End Sub
    ''' <summary>
    ''' Posts one bill's value across the month rows from the bill's month through
    ''' MonthOfStatistics. For a March bill of 100 with a May MonthOfStatistics, March closing gains
    ''' 100, April opening and closing each gain 100, and May opening gains 100. A bill month after
    ''' MonthOfStatistics skips the loop.
    ''' </summary>
    Shared Sub UpdateClosingBalance(ByVal SupplierCode As String, ByVal BillNumber As String, ByVal BillDate As Date, ByVal MonthOfStatistics As Date, ByVal Value As Double, ByVal Pendings As Integer, ByVal TransCon As IDbConnection, ByVal Trans As IDbTransaction)
        Try

            Dim BookMonth As Date
            Dim Condition As String
            Dim SupplierTrans As SupplierTrans
            Dim Query As String

            BookMonth = CDate(Format(BillDate, "01/MM/yy"))
            Do While BookMonth <= MonthOfStatistics
                Condition = "SupplierCode='" & Replace(SupplierCode, "'", "''") & "' and MonthOfStatistics='" & Format(BookMonth, "MM/dd/yy") & "'"
                ' Each month row must exist exactly once; otherwise the constructor throws and the
                ' later months stay unchanged.
                SupplierTrans = New SupplierTrans(Condition, TransCon, Trans, False)
                ' The bill's own month keeps its opening balance, and MonthOfStatistics keeps its
                ' closing balance.
                If BookMonth <> CDate(Format(BillDate, "01/MM/yy")) Then
                    SupplierTrans.Openingbalance = SupplierTrans.Openingbalance + Value
                End If
                If BookMonth <> MonthOfStatistics Then
                    SupplierTrans.Closingbalance = SupplierTrans.Closingbalance + Value
                End If
                ' Pendings is added to every month in the range, including both ends.
                SupplierTrans.NoOfPendingInvoices = SupplierTrans.NoOfPendingInvoices + Pendings
                SupplierTrans.Update()
                BookMonth = DateAdd(DateInterval.Month, 1, BookMonth)
            Loop
            'Justification for Getiing last GRN date from the Billdatemonth
            Query = "Update SupplierTrans set LastGRNDate=null,LastBill=null"
            ' Only the row for the bill's month changes, and only when LastBill equals BillNumber
            ' and LastGRNDate is the bill's date.
            Query = Query & " where SupplierCode=@SupplierCode and MonthOfStatistics='" & Format(BillDate, "MM/01/yy") & "'"
            Query = Query & " and LastGRNDate='" & Format(BillDate, "MM/dd/yy") & "' and LastBill=@LastBill"

            Dim Command As New System.Data.SqlClient.SqlCommand
            Command.Connection = TransCon
            Command.Transaction = Trans
            Command.CommandType = CommandType.Text
            Command.CommandTimeout = 0
            Command.CommandText = Query
            ' A Nothing code or bill number is replaced by an empty string so each parameter has a
            ' value.
            Command.Parameters.AddWithValue("@SupplierCode", If(SupplierCode, String.Empty))
            Command.Parameters.AddWithValue("@LastBill", If(BillNumber, String.Empty))
            Command.ExecuteNonQuery()

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
End Namespace
