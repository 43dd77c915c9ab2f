' Removes and validates stored sales-return bills. ModifySalesreturnEntry copies the bill's series
' name, bill number, number text and time into shared state and sets the modification flag. It
' then deletes the bill's product-sale, sale-information and payment rows inside the caller's
' connection and transaction, so the bill can be written again. Check4ValidSalesReturnEntry opens
' and closes its own connection, applies the day limit for mode 48, and rejects a bill whose sale
' record has a non-zero Transactionvalidity. Both methods build the same filter from series
' transaction id, bill date and bill number.
Imports Fennoren.DShopaid.Data4Sql
Imports Fennoren.DShopaid.Data4XML
Imports System.Data.SqlClient
Imports Fennoren.Win.Dshopaid.FacPack
Imports System.Windows.Forms
Imports Fennoren.Win.DShopaid.PrintSettings
Imports Fennoren.Win.DShopaid.uxName
Imports System.Data.OleDb
Imports FarPoint.Win

Partial Public Class CalcUtil


    Public Shared Function ModifySalesreturnEntry(ByVal BillDate As Date, ByVal Billtime As Date, ByVal BNumber As String, ByVal BillMode As Integer, ByVal Con As IDbConnection, ByVal Trans As IDbTransaction, Optional ByVal SeriesName As String = Nothing, Optional ByVal BillNumber As Integer = Nothing, Optional ByVal Reason As String = Nothing) As Boolean
        Dim Cid As Integer
        Dim objBillPayments As MBillPayments
        Dim W As String
        Dim WD As String
        Dim GdsBillProducts As DataSet
        Dim dtBillProducts As DataTable
        Dim cntControls As Integer
        Dim nIndex As Integer
        Dim Flag As Boolean
        Dim objProductSaleInformation As MProductSaleInformation
        Dim objSaleInformation As MSaleInformation
        Try
            ' Filter used by all three deletes. Single quotes in the bill number are doubled so
            ' the value stays inside the SQL literal: O'K becomes 'O''K'. The date is written as a
            ' two-digit month, day and year.
            W = "SeriesTransid = " & BillMode & " and BillDate = '" & Format(BillDate, "MM/dd/yy") & "' and BNumber = '" & Replace(BNumber, "'", "''") & "'"
            WD = "BillDate = '" & Format(BillDate, "MM/dd/yy") & "' and BNumber = '" & Replace(BNumber, "'", "''") & "'"
            BillSeriesName = SeriesName
            ' The shared Globe and class fields are assigned before any delete runs, so they keep
            ' the new values even if a later delete fails.
            Globe.BillNumber = BillNumber
            Globe.BNumber = BNumber
            Globe.BillTime = Billtime
            ModificationCount = Cid
            Globe.BillModification = True
            ' Product-sale rows store the date as TransactionDate, so that column name is swapped
            ' into the filter. The series and bill-number terms stay unchanged.
            MProductSaleInformation.DeleteAll(Con, Trans, Replace(W, "BillDate", "TransactionDate"))
            ' The sale-information rows are deleted only when PackageId is neither 1 nor 6 and
            ' BillMode is not 11. In every other case those rows are left in place.
            If PackageId <> 1 And PackageId <> 6 Then
                If BillMode <> 11 Then
                    MSaleInformation.DeleteAll(Con, Trans, W)
                End If
            End If
            MBillPayments.DeleteAll(Con, Trans, W)
            Return True
        Catch ex As Exception
            ' Any failure is shown to the user and reported as False. Nothing is rolled back here,
            ' so undoing earlier deletes is left to whoever owns Trans.
            DevExpress.XtraEditors.XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try
    End Function
    Public Shared Function Check4ValidSalesReturnEntry(ByVal BillDate As Date, ByVal BNumber As String, ByVal BillMode As Integer, ByVal SpreadCtrl As FarPoint.Win.Spread.FpSpread, Optional ByVal BillModification As Boolean = False) As Boolean
        Dim W As String
        Dim Billnumber As Integer
        Dim objBillPayments As MBillPayments
        Dim objCust As Customer
        Dim blnDays As Boolean
        Dim OSQL As String
        Dim Con As IDbConnection
        Dim Payd As CPendingPayment
        Dim CustomerType As Integer
        Dim blnCredit As Boolean
        Dim CPD As DateTime
        Dim txtType As Integer
        Dim Total As Decimal
        Dim CheckAmt As Decimal
        Dim blnQty As Boolean
        Dim CrAmt As Double
        Dim DBAmt As Double
        Dim SeriesName As String
        Dim objsaleinfo As MSaleInformation
        Try
            ' The shared CreditDebitNumber collection is reset on every call, whatever the result.
            CreditDebitNumber = New Collection
            Con = GetConnection()
            Con.Open()
            W = "SeriesTransid = " & BillMode & " and BillDate = '" & Format(BillDate, "MM/dd/yy") & "' and BNumber = '" & Replace(BNumber, "'", "''") & "'"
            ' The day check runs only for BillMode 48, and BillModification chooses whether the
            ' modification or the cancellation option name is used. For any other mode blnDays
            ' stays False, so the next line returns False.
            If BillModification Then
                If BillMode = 48 Then blnDays = CheckTransactionDays(BillDate, 2, "RETURNBill Modification Days", DateTime.MinValue, "")
            Else
                If BillMode = 48 Then blnDays = CheckTransactionDays(BillDate, 2, "RETURNBill Cancellation Days", DateTime.MinValue, "")
            End If
            If Not blnDays Then Return False
            objsaleinfo = New MSaleInformation(W, Con, Nothing, False)
            If objsaleinfo.Transactionvalidity <> 0 Then
            Else
                ' The payment and customer loads sit inside empty handlers, so a missing row does
                ' not stop the validation.
                If objsaleinfo.SeriesTransID = 48 Then
                    Try
                        objBillPayments = New MBillPayments(W, Con, Nothing, False)
                    Catch
                    End Try
                End If

                Try
                    objCust = New Customer("CustomerCode = " & objsaleinfo.Customercode, Con, Nothing, False)
                    CustomerType = objCust.Customertype
                Catch
                End Try
                SeriesName = objsaleinfo.SeriesName
                Billnumber = objsaleinfo.Billnumber
            End If
            ' A non-zero Transactionvalidity means the bill is already cancelled. That always
            ' returns False, and the message appears for BillMode 48.
            If objsaleinfo.Transactionvalidity <> 0 Then
                If BillMode = 48 Then DevExpress.XtraEditors.XtraMessageBox.Show("Return Bill Already Cancelled", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            Return True
        Catch ex As Exception
            ' Errors are rethrown to the caller. The Finally block still closes the connection
            ' opened above.
            Throw ex
        Finally
            If Not Con Is Nothing Then If Con.State = ConnectionState.Open Then Con.Close()
        End Try
    End Function

    ''' <summary>
    ''' An ApplicationException subclass with the two standard constructors. It gives message errors
    ''' a distinct type that can be caught on its own.
    ''' </summary>
    Public Class WsMessageException
        Inherits System.ApplicationException

        Public Sub New(ByVal Message As String)
            MyBase.New(Message)
        End Sub
        Public Sub New(ByVal Message As String, ByVal Inner As Exception)
            MyBase.New(Message, Inner)
        End Sub
    End Class
    ''' <summary>
    ''' Has the same shape as WsMessageException and gives rollback cases their own catchable type.
    ''' </summary>
    Public Class WsRollbackException
        Inherits System.ApplicationException
        Public Sub New(ByVal Message As String)
            MyBase.New(Message)
        End Sub
        Public Sub New(ByVal Message As String, ByVal Inner As Exception)
            MyBase.New(Message, Inner)
        End Sub
    End Class
End Class
