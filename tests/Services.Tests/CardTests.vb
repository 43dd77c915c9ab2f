Imports Fennoren.Win.DShopaid.Helper

' Card payments through the Plutus terminal (stand-in: stubs/WsCreditCardValidator4Plutus):
' CreditCardUtil.ProcessCreditCard reads the terminal's reply, UpdateCreditCardLog logs it.
<Collection("Shop")>
Public Class CardTests
    Public Sub New()
        Shop.Start()
    End Sub

    ' An approved payment is logged with the card's bank that the terminal named.
    <Fact>
    Public Sub ApprovedPaymentIsLoggedWithTheCardsBank()
        Dim bill = ShopDb.NewCode()
        Dim fields = Enumerable.Repeat("""""", 13).ToArray()
        fields(2) = """APPROVED""" : fields(3) = """4111XXXXXXXX1111""" : fields(6) = """VISA""" : fields(9) = """7""" : fields(12) = """State Bank"""
        ' TerminalReply is shared state that ProcessCreditCard reads, so it must be set before the
        ' call; the Finally block clears it so later tests in the collection don't pick up this
        ' reply.
        Global.WsCreditCardValidator4Plutus.CreditCardUtil.TerminalReply = String.Join(",", fields)
        Using con = ShopDb.Open()
            Try
                Dim swipe = CreditCardUtil.ProcessCreditCard(125.5, CStr(bill))
                Assert.True(swipe.PaymentApproved)
                Using tr = con.BeginTransaction()
                    ' Without the Commit, disposing the transaction at End Using would roll the
                    ' log row back and the query below would find nothing.
                    Assert.True(CreditCardUtil.UpdateCreditCardLog(con, tr, New Date(2026, 5, 6), Now, bill, "SB", 1, swipe))
                    tr.Commit()
                End Using
                Assert.Equal("State Bank", CStr(ShopDb.Scalar(con, "SELECT CardBankName FROM CreditCardLog WHERE BillNumber = @p0", bill)))
            Finally
                Global.WsCreditCardValidator4Plutus.CreditCardUtil.TerminalReply = Nothing
                ' The bill number from NewCode is unique, so this delete removes only this test's
                ' row.
                ShopDb.Run(con, "DELETE FROM CreditCardLog WHERE BillNumber = @p0", bill)
            End Try
        End Using
    End Sub
End Class
