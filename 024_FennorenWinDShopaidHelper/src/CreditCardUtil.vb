' Charges a card through the Plutus validator service and logs the result. ProcessCreditCard sends
' the bill number and the amount in hundredths, then splits the comma-separated reply. It returns
' a CreditCardSwipeInfo marked approved only when the third field is the quoted word APPROVED;
' otherwise it shows the reason and returns an unapproved object. UpdateCreditCardLog then writes
' the card details from that object into a CreditCardLog row inside the caller's transaction. The
' local x holds a progress marker that is appended to any error message.
Imports Fennoren.Win.DShopaid.WsCreditCardProcessor
Imports Fennoren.DShopaid.Data4Sql
Imports Fennoren.Win.DShopaid.PrintSettings
Imports Fennoren.Win.DShopaid.WsCreditCardValidator4Plutus
Imports System.Windows.Forms
Imports namefields4MCL

Public Class CreditCardUtil
    Public Shared DevExMessageBox As DevExpress.XtraEditors.XtraMessageBox

    Public Shared Function ProcessCreditCard(ByVal CreditCardAmount As Double, ByVal BillNumber As String) As CreditCardSwipeInfo
        Dim PaymentMode As String
        Dim ProviderName As String
        Dim RequestData As String
        Dim RequestXml As String
        Dim ResponseData As String
        Dim ResponseXml As String
        Dim TerSwipeInfo As CreditCardSwipeInfo
        Dim strpath As String
        Dim SignatureImageB64 As String
        Dim CreditCardNo As String
        Dim lTranID As Int64
        Dim sParams As String
        Dim Param() As String
        Dim strApproved As String
        Dim CreditCardUtil As WsCreditCardValidator4Plutus.CreditCardUtil
        TerSwipeInfo = New CreditCardSwipeInfo
        Dim dglCredit As DialogResult
        Dim x As String = ""
        Try
            x = ""
            ProviderName = "PLUTUS"
            Select Case ProviderName
                Case "PLUTUS"
                    lTranID = 4001
                    ' The request is the bill number, a comma, and the amount times 100. For bill
                    ' A1 and an amount of 12.5 this gives A1,1250.
                    sParams = BillNumber + ","
                    sParams = sParams & (CreditCardAmount * 100)
                    x = " Line 33"
                    CreditCardUtil = New WsCreditCardValidator4Plutus.CreditCardUtil
                    x = " Line 36"
                    ResponseData = WsCreditCardValidator4Plutus.CreditCardUtil.ProcessCreditCard_Trans_Plutus(sParams)
                    x = " Line 45"
                    ' Each reply field is wrapped in double quotes, so the comparisons below use
                    ' quoted literals. Index 2 is compared with APPROVED and index 11 is shown as
                    ' a message. Indexes 3, 6, 9 and 12 supply the card number, card type,
                    ' terminal and bank.
                    Param = Split(ResponseData, ",")
                    strApproved = """APPROVED"""
                    x = " Line 49"
                    ' A reply without a comma skips every branch, and the function returns
                    ' Nothing. A reply with fewer than 13 fields makes the index reads below
                    ' throw, and the Catch reports that.
                    If UBound(Param) > 0 Then
                        x = " Line 51"
                        If Param(2) <> strApproved Then
                            x = " Line 53"
                            ' A quoted empty string in both the status field and the message field
                            ' means no outcome came back.
                            If Param(2) = """""" And Param(11) = """""" Then
                                DevExpress.XtraEditors.XtraMessageBox.Show("Credit Processing Failed, So Process Bill Again", "Credit Card Acceptance", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                                TerSwipeInfo.PaymentApproved = False
                                Return TerSwipeInfo
                            End If
                            x = " Line 59"
                            ' Any non-empty status other than APPROVED is shown to the user as the
                            ' reason.
                            If Param(2) <> """""" Then
                                DevExpress.XtraEditors.XtraMessageBox.Show(" Process " + Param(2) + ", So Process Bill Again", "Credit Card Acceptance", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                                TerSwipeInfo.PaymentApproved = False
                                Return TerSwipeInfo
                            End If
                            ' This check is reached only when the status is empty but the message
                            ' is not.
                            If Param(11) <> """""" Then
                                DevExpress.XtraEditors.XtraMessageBox.Show(Param(11) + ", So Process Bill Again", "Credit Card Acceptance", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                                TerSwipeInfo.PaymentApproved = False
                                Return TerSwipeInfo
                            End If
                        Else
                            x = " Line 71"
                            TerSwipeInfo.PaymentApproved = True
                            TerSwipeInfo.ProviderName = "PLUTUS"
                            TerSwipeInfo.ResponseData = ResponseData
                            ' ResponseXml receives the same raw comma-separated text as
                            ' ResponseData. Quotes are stripped from each card field copied below.
                            TerSwipeInfo.ResponseXml = ResponseData
                            TerSwipeInfo.PaymentAmount = CreditCardAmount
                            TerSwipeInfo.CardType = Replace(Param(6), """", "")
                            TerSwipeInfo.CardBankName = Replace(Param(12), """", "")
                            TerSwipeInfo.TerminalId = Replace(Param(9), """", "")
                            TerSwipeInfo.CardNo = Replace(Param(3), """", "")
                            Return TerSwipeInfo
                        End If
                    End If
            End Select
        Catch ex As Exception
            ' The error is shown together with the marker in x. The function then falls through
            ' and returns Nothing, not an unapproved object.
            DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message.ToString + " Error : Afet " + x, msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Function

    ''' <summary>
    ''' Copies the bill identity and swipe details into a new CreditCardLog and saves it through
    ''' Update on the given connection and transaction. LogDate is the bill date, not the current
    ''' time. On failure the message is shown and the Boolean default, False, is returned.
    ''' </summary>
    Public Shared Function UpdateCreditCardLog(ByVal con As IDbConnection, ByVal Trans As IDbTransaction, ByVal Billdate As Date, ByVal Billtime As Date, ByVal BillNumber As Long, ByVal Billseries As String, ByVal Customercode As Long, ByVal Swipeinfo As CreditCardSwipeInfo) As Boolean
        Dim objCreditCardLog As Fennoren.DShopaid.Data4Sql.CreditCardLog
        Try
            objCreditCardLog = New Fennoren.DShopaid.Data4Sql.CreditCardLog(con, Trans)
            objCreditCardLog.BillDate = Billdate
            objCreditCardLog.BillTime = Billtime
            objCreditCardLog.BillSeries = Billseries
            objCreditCardLog.BillNumber = BillNumber
            objCreditCardLog.CardBankName = Swipeinfo.CardBankName
            objCreditCardLog.CardType = Swipeinfo.CardType
            objCreditCardLog.CustomerCode = Customercode
            objCreditCardLog.LogDate = Billdate
            objCreditCardLog.XMLData = Swipeinfo.ResponseXml
            objCreditCardLog.ResponseData = Swipeinfo.ResponseData
            objCreditCardLog.TerminalNumber = Swipeinfo.TerminalId
            objCreditCardLog.Update()
            Return True
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Function
End Class
