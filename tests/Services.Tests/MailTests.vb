Imports Util = Fennoren.Win.DShopaid.Helper.Util

' Reports sent by e-mail (Util.SendEmailMessage*) through the mail server the options name
' (ServerHostName, Port, mailid), here a sink on 127.0.0.1.
<Collection("Shop")>
Public Class MailTests
    Public Sub New()
        Shop.Start()
    End Sub

    Private Shared Sub PointAt(con As IDbConnection, port As Integer)
        Shop.SetOption(con, 1, "ServerHostName", "127.0.0.1")
        Shop.SetOption(con, 1, "Port", CStr(port))
        Shop.SetOption(con, 1, "mailid", "shop@pharmacy.test")
        Shop.SetOption(con, 1, "UserPassword", "secret")
        Shop.SetOption(con, 1, "enablessl", "0")
    End Sub

    ' A report file goes out from the shop's mail account to the recipients and copies, with
    ' the file attached.
    <Fact>
    Public Sub ReportIsMailedWithItsFile()
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "StockReport" & ShopDb.NewCode() & ".csv")
        IO.File.WriteAllText(file, "Product,Stock" & vbCrLf & "Paracetamol,40" & vbCrLf)
        Using sink As New SmtpSink(), con = ShopDb.Open()
            Try
                PointAt(con, sink.Port)
                Assert.True(Util.SendEmailMessage("ignored@x.test", "owner@pharmacy.test", "Stock report", "Attached.", file, "a@pharmacy.test,b@pharmacy.test"))
                Assert.True(Util.MailSent)
                Dim msg As String = Nothing
                Assert.True(sink.Messages.TryTake(msg, 10000))
                Assert.Contains("From: shop@pharmacy.test", msg)
                Assert.Contains("Subject: Stock report", msg)
                Assert.Contains(IO.Path.GetFileName(file), msg)
                Assert.Equal({"<owner@pharmacy.test>", "<a@pharmacy.test>", "<b@pharmacy.test>"}, sink.Recipients.ToArray())
            Finally
                IO.File.Delete(file)
            End Try
        End Using
    End Sub

    ' Every file of a folder goes as an attachment of one mail.
    <Fact>
    Public Sub FolderOfSheetsIsMailedTogether()
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "sheets" & ShopDb.NewCode())
        IO.Directory.CreateDirectory(dir)
        IO.File.WriteAllText(IO.Path.Combine(dir, "Sales.csv"), "x")
        IO.File.WriteAllText(IO.Path.Combine(dir, "Purchase.csv"), "y")
        Using sink As New SmtpSink(), con = ShopDb.Open()
            Try
                PointAt(con, sink.Port)
                Assert.True(Util.SendEmailMessage4MultiSheet("", "owner@pharmacy.test", "Month sheets", "Two sheets.", dir))
                Dim msg As String = Nothing
                Assert.True(sink.Messages.TryTake(msg, 10000))
                Assert.Contains("Sales.csv", msg)
                Assert.Contains("Purchase.csv", msg)
            Finally
                IO.Directory.Delete(dir, True)
            End Try
        End Using
    End Sub

    ' No file to attach: the mail goes without one. No server at the address: the send
    ' reports False.
    <Fact>
    Public Sub MailGoesWithoutFileAndFailsWithoutServer()
        Dim file = IO.Path.GetTempFileName()
        Using con = ShopDb.Open()
            Try
                Dim port As Integer
                Using sink As New SmtpSink()
                    port = sink.Port
                    PointAt(con, port)
                    Assert.True(Util.SendEmailMessage("", "owner@pharmacy.test", "s", "m"))
                    Dim msg As String = Nothing
                    Assert.True(sink.Messages.TryTake(msg, 10000))
                End Using
                Assert.False(Util.SendEmailMessage("", "owner@pharmacy.test", "s", "m", file))
                Assert.False(Util.MailSent)
            Finally
                IO.File.Delete(file)
            End Try
        End Using
    End Sub
End Class
