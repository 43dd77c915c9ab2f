Imports System.Data.Common
Imports System.Xml
Imports System.Net.Mail
Imports System.Web.UI

Imports Fennoren.PNet
Imports Fennoren.PNet.Data4Sql
Imports Fennoren.Web.PharmaNet

''' <summary>
''' Code-behind page that answers one request per load, choosing by the integer query-string value
''' flag: 1 and 2 return product XML, and 3 stores a retailer's order and notifies the supplier. The
''' fields carry state from Page_Load into CreateTextFileAndSendMail, so that method must run only
''' after Page_Load has filled ProductNodes.
''' </summary>
Public Class GetOrderList
    Inherits System.Web.UI.Page
    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm
    ''' <summary>
    ''' Con and Trans are set in Page_Load. CreateTextFileAndSendMail reuses them after the commit.
    ''' </summary>
    Dim Con As DbConnection
    Dim Trans As DbTransaction
    Dim WL As PNetWishListProduct
    Dim POH As PNetOrderHeader
    Dim POD As PNetOrderDetail
    Dim PM As PNetMember
    Dim PC As PNetCity
    Dim ProductXML As XmlDocument
    Dim ReturnHeaderNode As XmlNode
    Dim ProductNode As XmlNode
    ''' <summary>
    ''' The Product nodes of the posted order. They are read again by CreateTextFileAndSendMail to
    ''' build the text file and the mail table.
    ''' </summary>
    Dim ProductNodes As XMLNodeList
    Dim Result As String
    ''' <summary>
    ''' TxtWriter writes into htBody, and the finished HTML becomes the mail body.
    ''' </summary>
    Dim TxtWriter As HtmlTextWriter
    Dim htBody As IO.StringWriter

    Dim Mailmsg As MailMessage
    Dim SmtpMail As SmtpClient
    Dim fromadd As MailAddress
    Dim toadd As MailAddress
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim RetailerCode As String
        Dim SupplierCode As String
        Dim flag As Integer
        Try
            RetailerCode = Session("UniversalCustomerCode")
            SupplierCode = Request.QueryString("SupplierCode")
            ' A missing flag converts to 0, so no branch runs and the response is empty. A
            ' non-numeric flag throws into the general catch.
            flag = Request.QueryString("flag")
            'it checks for the flag variable and calss the appropriate functionality
            Con = Helper.GetConnectionFromSession
            WL = New PNetWishListProduct(Con)
            If flag = 1 Then
                Result = WL.GetOrderListXML(RetailerCode)
            ElseIf flag = 2 Then
                Result = WL.GetProductListXML(RetailerCode, SupplierCode)
            ElseIf flag = 3 Then
                '===============================================================================
                '       New logic for Ordering - all ordering is Retailer initiated 
                '===============================================================================
                Dim orderdate As Date
                Dim sreader As IO.StreamReader
                Dim requeststring As String
                Dim lastordernumber As Integer

                ' The order arrives as raw XML in the request body, not as form fields.
                sreader = New IO.StreamReader(Request.InputStream)
                requeststring = sreader.ReadToEnd()
                sreader.Close()
                ProductXML = New XmlDocument
                ProductXML.LoadXml(requeststring)
                Dim txddate As Date = Helper.GetDateTime
                ' Only the date part is stored on the detail and header rows.
                orderdate = txddate.Date


                Dim dteorder As Date = Helper.GetDateTime

                ' Validated before the transaction starts, so a bad supplier code fails before
                ' anything is written.
                CheckFolderName(SupplierCode)

                Trans = Con.BeginTransaction()
                PM = New PNetMember("UserCode= '" & Replace(SupplierCode, "'", "''") & "'", Con, Trans, True)
                ' The new order number is this value plus one. It is used for every detail row,
                ' the header and the member's counter.
                lastordernumber = PM.LastOrderNumber


                Dim adress, Cityname, Email, ShopName As String
                Dim ApprovedValue As Double
                Email = PM.Email
                ShopName = PM.UserName
                Try
                    PC = New PNetCity("CityCode=" & PM.CityCode, Con, Trans)
                    Cityname = PC.CityName()
                Catch ee As PNetCityNotFoundException


                    ' A missing city leaves only the street part, so the address reads like
                    ' "Street,". Any other lookup failure is swallowed and also leaves the city
                    ' blank.
                    Cityname = ""
                Catch ex As Exception


                End Try

                adress = PM.Address1 & "," & Cityname
                ' The XPath "//" matches ProductList/Product at any depth in the posted document.
                ProductNodes = ProductXML.DocumentElement.SelectNodes("//ProductList/Product")
                For Each ProductNode In ProductNodes
                    POD = New PNetOrderDetail(Con, Trans)
                    With POD
                        .SupplierCode = SupplierCode
                        .OrderNumber = lastordernumber + 1
                        .OrderDate = CDate(orderdate)
                        ' Each attribute used below must be present on every node. A missing one
                        ' throws a NullReferenceException, which leads to the rollback path.
                        .ProductName = ProductNode.Attributes("ProductName").Value
                        .ProductCode = ProductNode.Attributes("ProductCode").Value
                        ' Empty attribute values leave the detail's property at its default. Val
                        ' parses the leading number, so "12.5kg" gives 12.5.
                        If ProductNode.Attributes("MRP").Value <> "" Then
                            .ProductMRP = Val(ProductNode.Attributes("MRP").Value)
                        End If
                        If ProductNode.Attributes("Quantity").Value <> "" Then
                            .Quantity = Val(ProductNode.Attributes("Quantity").Value)
                        End If

                        If ProductNode.Attributes("RetailerPrice").Value <> "" Then
                            .PriceToRetailer = Val(ProductNode.Attributes("RetailerPrice").Value)
                        End If
                        If ProductNode.Attributes("ApproxValue").Value <> "" Then
                            .ApproxValue = Val(ProductNode.Attributes("ApproxValue").Value)
                        End If
                        .Update()

                    End With
                    ' The header total is the sum of ApproxValue across the nodes, where an empty
                    ' value counts as 0. For example, "100" and "50.5" give 150.5.
                    ApprovedValue += Val(ProductNode.Attributes("ApproxValue").Value)
                Next

                POH = New PNetOrderHeader(Con, Trans)
                With POH
                    .SupplierCode = SupplierCode
                    .OrderNumber = lastordernumber + 1
                    .OrderDate = CDate(orderdate)
                    .RetailerCode = RetailerCode
                    ' The item count is the number of product nodes, not the sum of their
                    ' quantities.
                    .NoOfItems = ProductNodes.Count
                    .TotalValue = ApprovedValue
                    .Update()
                End With

                ' The member is reloaded inside the same transaction before the counter is
                ' advanced, so the order rows and the new last number commit together.
                PM = New PNetMember("UserCode= '" & Replace(SupplierCode, "'", "''") & "'", Con, Trans, True)
                PM.LastOrderNumber = lastordernumber + 1
                PM.Update()
                Trans.Commit()
                Result = "Product Ordered Succesfully. Your Order No is : PO" & CType(lastordernumber + 1, String)

                ' This runs after the commit and receives the old number; the method adds one
                ' itself. A failure here replaces the success message with an error, but the order
                ' stays saved.
                CreateTextFileAndSendMail(lastordernumber, SupplierCode, ShopName, Email, adress)
            End If

        Catch ex As Fennoren.UpdationFailedException


            ' This branch formats the error without touching the transaction.
            Result = Helper.FormatErrorMessage(ex, ErrorMsgFormat.Xml)

        Catch ex As Exception
            ' Rollback is attempted only for ordering requests that started a transaction whose
            ' Connection is still set.
            If flag = 3 AndAlso Trans IsNot Nothing AndAlso Trans.Connection IsNot Nothing Then
                Trans.Rollback()
            End If
            Result = Helper.FormatErrorMessage(ex, ErrorMsgFormat.Xml)

        End Try
        Response.Write(Result)
        ' The page sends only Result as its response, with no page markup.
        Response.End()
    End Sub
    ''' <summary>
    ''' Builds an HTML order summary and a fixed-width text file for the supplier, then mails the
    ''' summary. The customer details are looked up again from the session's customer code.
    ''' </summary>
    Sub CreateTextFileAndSendMail(ByVal LastOrderNo As Integer, ByVal SupplierCode As String, ByVal SupplierName As String, ByVal SupEmail As String, ByVal SupAddress As String)
        'writing message body ( whole table)

        Dim namecity As String
        Dim ShopName As String
        Dim adress As String
        Con = Helper.GetConnectionFromSession
        PM = New PNetMember("UserCode='" & Session("UniversalCustomerCode") & "'", Con, Trans)
        ShopName = PM.UserName
        Try
            PC = New PNetCity("CityCode=" & PM.CityCode, Con, Trans)
            namecity = PC.CityName()
        Catch ee As PNetCityNotFoundException
            namecity = ""
        Catch ex As Exception
        End Try
        adress = PM.Address1 & "," & namecity
        htBody = New IO.StringWriter
        TxtWriter = New HtmlTextWriter(htBody)
        TxtWriter.RenderBeginTag("html")
        TxtWriter.RenderBeginTag("head")
        TxtWriter.RenderEndTag()
        TxtWriter.RenderBeginTag("body")
        TxtWriter.Write("OrderFrom : " & ShopName)
        TxtWriter.RenderBeginTag("br")
        TxtWriter.Write("Address : " & adress)
        TxtWriter.RenderBeginTag("br")
        TxtWriter.Write("OrderTo : " & SupplierName)
        TxtWriter.RenderBeginTag("br")
        TxtWriter.Write("Address : " & SupAddress)
        TxtWriter.RenderBeginTag("br")
        TxtWriter.Write("OrderNumber : " & "PO_" + CType(LastOrderNo + 1, String))
        TxtWriter.RenderBeginTag("br")
        TxtWriter.RenderBeginTag("br")
        ' WriteBeginTag leaves the tag open, so the border attribute can be added before
        ' TagRightChar closes it. WriteEndTag at the end of the loop closes the table.
        TxtWriter.WriteBeginTag("table")
        TxtWriter.WriteAttribute("border", "1")
        TxtWriter.Write(HtmlTextWriter.TagRightChar)
        TxtWriter.RenderBeginTag("tr")
        TxtWriter.RenderBeginTag("th")
        TxtWriter.Write("ProductName")
        TxtWriter.RenderEndTag()
        TxtWriter.RenderBeginTag("th")
        TxtWriter.Write("Quantity")
        TxtWriter.RenderEndTag()
        TxtWriter.RenderBeginTag("th")
        TxtWriter.Write("MRP")
        TxtWriter.RenderEndTag()
        TxtWriter.RenderBeginTag("th")
        TxtWriter.Write("ApproxValue")
        TxtWriter.RenderEndTag()
        TxtWriter.RenderEndTag()
        Dim monthLetter As String
        ' namemonth has no declared return type and returns Object, so it is converted here.
        monthLetter = CType(namemonth(), String)
        CheckFolderName(SupplierCode)
        ' The file name is customer code, two-digit day, month letter, a dot, then the three
        ' rightmost digits of the order number. For example, customer R1 on 5 March with order 42
        ' gives R105C.042.txt, and order 1234 gives .234.
        Dim path As String = Helper.GetDataPath() & "/" & SupplierCode & "/Recv/Orders/" & Session("UniversalCustomerCode") & Right("00" & Helper.GetDateTime.Day, 2) & monthLetter & "." & Right("000" & CType(LastOrderNo + 1, String), 3) & ".txt"
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(path))
        ' CreateNew throws if a file with the same name already exists, so no earlier order file
        ' is overwritten.
        Dim fs As New IO.FileStream(path, IO.FileMode.CreateNew, IO.FileAccess.Write)
        Dim sw As New IO.StreamWriter(fs)
        sw.WriteLine(Session("UniversalCustomerCode"))
        sw.WriteLine(SupplierCode)
        Dim string_row As String
        For Each ProductNode In ProductNodes
            ' Each line has three fields, each followed by "|". The product code is zero-padded
            ' and keeps its rightmost six characters, so "123" becomes "000123".
            string_row = Right("000000" & ProductNode.Attributes("ProductCode").Value, 6).PadLeft(6) & "|"
            ' The name is cut or space-padded to exactly 25 characters.
            string_row &= Left(ProductNode.Attributes("ProductName").Value, 25).PadRight(25) & "|"
            ' The quantity keeps only its text before the first dot, right-aligned in five
            ' characters, so "12.50" becomes "   12".
            string_row &= ProductNode.Attributes("Quantity").Value.Split("."c)(0).PadLeft(5) & "|"
            sw.WriteLine(string_row)

            TxtWriter.RenderBeginTag("tr")
            TxtWriter.RenderBeginTag("td")
            TxtWriter.Write(ProductNode.Attributes("ProductName").Value)
            TxtWriter.RenderEndTag()
            TxtWriter.RenderBeginTag("td")
            TxtWriter.Write(ProductNode.Attributes("Quantity").Value)
            TxtWriter.RenderEndTag()
            TxtWriter.RenderBeginTag("td")
            TxtWriter.Write(ProductNode.Attributes("MRP").Value)
            TxtWriter.RenderEndTag()
            TxtWriter.RenderBeginTag("td")
            TxtWriter.Write(ProductNode.Attributes("ApproxValue").Value)
            TxtWriter.RenderEndTag()
            TxtWriter.RenderEndTag()
        Next
        TxtWriter.WriteEndTag("table")
        sw.Close()
        fs.Close()


        'sending mail

        Mailmsg = New MailMessage
        SmtpMail = New SmtpClient
        SmtpMail.Host = "127.0.0.1"
        fromadd = New MailAddress("orders@mail.example")
        Mailmsg.From = fromadd
        Mailmsg.Subject = "from Fennoren PharmaNetwork"
        Mailmsg.IsBodyHtml = True
        Mailmsg.Body = htBody.ToString
        ' The text file is written even when the supplier has no e-mail. Only the mail is skipped.
        If SupEmail <> "" Then
            Mailmsg.To.Add(SupEmail)
            SmtpMail.Send(Mailmsg)

        End If

    End Sub
    Private Shared Sub CheckFolderName(ByVal name As String)
        ' Rejects "." and "..", plus any character invalid in a file name, including path
        ' separators, so the code stays a single folder name in the data path. An empty or null
        ' name passes through.
        If Not String.IsNullOrEmpty(name) AndAlso (name = "." OrElse name = ".." OrElse name.IndexOfAny(IO.Path.GetInvalidFileNameChars()) >= 0) Then
            Throw New ArgumentException("Invalid supplier code.")
        End If
    End Sub
    Function namemonth()
        Dim month As String
        ' Maps January to A through November to K. Case Else gives L, which in practice means
        ' December.
        Select Case Helper.GetDateTime.Month
            Case 1
                month = "A"
            Case 2
                month = "B"
            Case 3
                month = "C"
            Case 4
                month = "D"
            Case 5
                month = "E"
            Case 6
                month = "F"
            Case 7
                month = "G"
            Case 8
                month = "H"
            Case 9
                month = "I"
            Case 10
                month = "J"
            Case 11
                month = "K"
            Case Else
                month = "L"
        End Select
        namemonth = month
    End Function

End Class
