Imports System.Xml
Imports System.Web.UI
Imports System.IO
Imports System.Net.Mail
Imports Fennoren.Web.PharmaNet
Imports Fennoren.PNet
Imports System.Data.Common

Partial Public Class GetOrderFromPOFile
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Shared by every data object on the page; Page_Load and CreateTextFileAndSendMail each take
    ''' it from the session before use.
    ''' </summary>
    Dim Con As DbConnection
    ''' <summary>
    ''' Set only in the flag 3 branches, one transaction per supplier order; the outer Catch rolls
    ''' back whichever transaction it holds last, and CreateTextFileAndSendMail passes it to its
    ''' lookups.
    ''' </summary>
    Dim Trans As DbTransaction
    Dim UP As Fennoren.PNet.Data4Sql.UniversalProduct
    Dim PD As Fennoren.PNet.Data4Sql.PNetDivision
    ''' <summary>
    ''' Reassigned several times per order, first to the supplier, then to the retailer, then to the
    ''' supplier again before its order number is saved, so read its fields before the next
    ''' reassignment.
    ''' </summary>
    Dim PM As Fennoren.PNet.Data4Sql.PNetMember
    Dim PC As PNet.Data4Sql.PNetCity
    Dim POD As Fennoren.PNet.Data4Sql.PNetOrderDetail
    Dim POH As Fennoren.PNet.Data4Sql.PNetOrderHeader
    ''' <summary>
    ''' Written to the response at the end of Page_Load; holds product XML, supplier XML, a success
    ''' message or an exception message.
    ''' </summary>
    Dim Result As String
    ''' <summary>
    ''' Answers three kinds of request chosen by the "flag" query value. With 1 it reads an uploaded
    ''' pipe-delimited stock file and returns product XML with each product's preferred supplier.
    ''' With 2 it returns preferred and all suppliers for one product. With 3 it turns posted
    ''' product XML into order details, order headers, supplier text files and mail. Whatever
    ''' happens, the outer Catch turns any exception into the response text, and the response is
    ''' ended at the bottom.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim Ds As New DataSet()
        Dim SupDs As New DataSet()
        Dim strmSRFile As StreamReader = Nothing
        Try
            ' A flag that cannot convert to Integer throws here, and the outer Catch makes the
            ' exception message the whole response.
            Dim flag As Integer = CType(Request.QueryString("flag"), Integer)
            Dim FileName As String = Request.QueryString("FileName")
            Dim UnivProdCode As Integer = CType(Request.QueryString("UnivProdCode"), Integer)
            Dim SupplierCode As String = Request.QueryString("SupplierCode")
            Dim AllSuppliers As String = Request.QueryString("AllSuppliers")
            Dim OrderSupCodeList As String = Request.QueryString("OrderSupCodeList")
            Dim POFileName As String = Request.QueryString("OrderFileName")
            Dim POFrom As String
            Dim strFilePath As String
            Con = Helper.GetConnectionFromSession
            If flag = 1 Then 'Display Data of TextFile
                Dim XmlDocOfProductList As XmlDocument = New XmlDocument
                XmlDocOfProductList.LoadXml("<ProductList></ProductList>")
                Dim strLine, DivisionName, ProductName, SupName As String
                Dim strproductDetails() As String
                Dim MRP, RetPrice As Double
                Dim SupCode, Offer As String
                Dim PCode As Integer
                ' The uploaded file lives in the page's Data folder, prefixed with the customer
                ' code; for customer "R12" and FileName "stock.txt" this is Data\R12_stock.txt.
                strFilePath = Server.MapPath("") & "\Data\" & Session("UniversalCustomerCode") & "_" & FileName
                ' A FileName that resolves outside the Data folder, for example through "..\", or
                ' a missing file, gives an empty ProductList document instead of an error.
                If IsInsideFolder(Server.MapPath("") & "\Data\", strFilePath) AndAlso File.Exists(strFilePath) Then
                    strmSRFile = New StreamReader(strFilePath)
                    Dim OrderElement As XmlElement
                    While strmSRFile.Peek <> -1
                        strLine = strmSRFile.ReadLine
                        ' Fields by position: 0 product code, 1 quantity, 2 stock, 3 minimum, 4
                        ' purchase unit; a line with a valid code but fewer than five fields
                        ' throws at the attribute assignments below and fails the whole request.
                        strproductDetails = strLine.Split("|")
                        ' A non-numeric code or a failed product lookup skips only that line; UP
                        ' keeps the product for the division and supplier lookups below.
                        Try
                            PCode = CInt(strproductDetails(0))
                            UP = New Fennoren.PNet.Data4Sql.UniversalProduct("ProductCode=" & PCode, Con)
                            ProductName = UP.ProductName
                        Catch cp As Exception
                            Continue While
                        End Try
                        ' Any division lookup failure, not only the not-found case, leaves the
                        ' division name empty rather than dropping the product.
                        Try
                            PD = New Fennoren.PNet.Data4Sql.PNetDivision("DivisionCode='" & UP.DivisionCode & "'", Con)
                            DivisionName = PD.DivisionName
                        Catch pno As Fennoren.PNet.PNetDivisionNotFoundException
                            DivisionName = ""
                        Catch ex As Exception
                            DivisionName = ""
                        End Try
                        'Get Suppliers
                        Dim GetPriorityPrefSupplier4Order As String
                        Dim XmlDocOfSupplier As XmlDocument
                        Dim SuppChildNode As XmlNode
                        GetPriorityPrefSupplier4Order = UP.GetPriorityPrefSupplier4Order(PCode, Session("UniversalCustomerCode"))
                        ' The lookup returns either supplier XML or other text; characters 1 to 9
                        ' of "<Suppliers>..." equal "Suppliers", so only that shape is parsed, and
                        ' a result shorter than ten characters throws here.
                        If GetPriorityPrefSupplier4Order.Substring(1, 9) = "Suppliers" Then
                            XmlDocOfSupplier = New XmlDocument
                            XmlDocOfSupplier.LoadXml(GetPriorityPrefSupplier4Order)
                            ' Only the first Supplier element is used as the preferred supplier;
                            ' if there is none, SelectSingleNode returns Nothing and reading its
                            ' attributes throws.
                            SuppChildNode = XmlDocOfSupplier.SelectSingleNode("/Suppliers/Supplier")
                            SupName = SuppChildNode.Attributes("SupplierName").InnerText
                            SupCode = SuppChildNode.Attributes("SupplierCode").InnerText
                            Offer = SuppChildNode.Attributes("Offer").InnerText
                            ' Val reads the leading number and gives 0 for text that does not
                            ' start with one, so a bad price becomes 0 rather than an error.
                            MRP = Val(SuppChildNode.Attributes("MRP").InnerText)
                            RetPrice = Val(SuppChildNode.Attributes("RetailerPrice").InnerText)
                        Else
                            ' With no preferred supplier the product is still listed, with blank
                            ' supplier fields and zero prices, so ApproxValue comes out 0.
                            SupName = ""
                            SupCode = ""
                            Offer = ""
                            MRP = 0.0
                            RetPrice = 0.0
                        End If
                        'Get Suppliers
                        OrderElement = XmlDocOfProductList.CreateElement("Product")
                        OrderElement.SetAttribute("DivisionName", DivisionName)
                        OrderElement.SetAttribute("ProductName", ProductName)
                        OrderElement.SetAttribute("ProductCode", CStr(PCode))
                        OrderElement.SetAttribute("Stock", strproductDetails(2))
                        OrderElement.SetAttribute("Minimum", strproductDetails(3))
                        OrderElement.SetAttribute("PurchaseUnit", strproductDetails(4))
                        OrderElement.SetAttribute("Quantity", strproductDetails(1))
                        OrderElement.SetAttribute("SupplierName", SupName)
                        OrderElement.SetAttribute("SupplierCode", SupCode)
                        OrderElement.SetAttribute("Offer", Offer)
                        OrderElement.SetAttribute("MRP", CStr(MRP))
                        OrderElement.SetAttribute("RetailerPrice", CStr(RetPrice))
                        ' Approximate value is MRP times the file's quantity; MRP 12.5 with
                        ' quantity "4" gives 50, and a non-numeric quantity counts as 0.
                        OrderElement.SetAttribute("ApproxValue", CStr(MRP * Val(strproductDetails(1))))
                        XmlDocOfProductList.DocumentElement.AppendChild(OrderElement)
                    End While
                    ' Closed here only on the normal path; on error the outer Catch closes it
                    ' through strmSRFile.
                    strmSRFile.Close()
                End If
                Result = XmlDocOfProductList.OuterXml
            ElseIf flag = 2 Then
                UP = New Fennoren.PNet.Data4Sql.UniversalProduct(Con)
                Dim XmlOrder, XmlSup As String
                SupDs = UP.GetPrefSupplier4Order(UnivProdCode, Session("UniversalCustomerCode"))
                Dim OrderElement, SupElement As XmlElement
                Dim XmlDocOfOrder, XmlDocOfSupplier As XmlDocument
                XmlDocOfSupplier = New XmlDocument
                XmlDocOfSupplier.LoadXml("<SupplierList></SupplierList>")
                ' Only the first table is read; NULL columns become empty attributes so every
                ' Supplier element carries all three attributes.
                For Each MemRow As DataRow In SupDs.Tables(0).Rows
                    SupElement = XmlDocOfSupplier.CreateElement("Supplier")
                    If Not IsDBNull(MemRow("SupplierName")) Then
                        SupElement.SetAttribute("SupplierName", MemRow("SupplierName"))
                    Else
                        SupElement.SetAttribute("SupplierName", "")
                    End If
                    If Not IsDBNull(MemRow("SupplierCode")) Then
                        SupElement.SetAttribute("SupplierCode", MemRow("SupplierCode"))
                    Else
                        SupElement.SetAttribute("SupplierCode", "")
                    End If
                    If Not IsDBNull(MemRow("Offer")) Then
                        SupElement.SetAttribute("Offer", MemRow("Offer"))
                    Else
                        SupElement.SetAttribute("Offer", "")
                    End If
                    XmlDocOfSupplier.DocumentElement.AppendChild(SupElement)
                Next
                XmlSup = XmlDocOfSupplier.OuterXml
                Ds = UP.GetSupplier4Order(UnivProdCode)
                XmlDocOfOrder = New XmlDocument
                XmlDocOfOrder.LoadXml("<SupplierList></SupplierList>")
                For Each MemRow As DataRow In Ds.Tables(0).Rows
                    OrderElement = XmlDocOfOrder.CreateElement("Supplier")
                    If Not IsDBNull(MemRow("SupplierName")) Then
                        OrderElement.SetAttribute("SupplierName", MemRow("SupplierName"))
                    Else
                        OrderElement.SetAttribute("SupplierName", "")
                    End If
                    If Not IsDBNull(MemRow("SupplierCode")) Then
                        OrderElement.SetAttribute("SupplierCode", MemRow("SupplierCode"))
                    Else
                        OrderElement.SetAttribute("SupplierCode", "")
                    End If
                    If Not IsDBNull(MemRow("Offer")) Then
                        OrderElement.SetAttribute("Offer", MemRow("Offer"))
                    Else
                        OrderElement.SetAttribute("Offer", "")
                    End If
                    XmlDocOfOrder.DocumentElement.AppendChild(OrderElement)
                Next
                XmlOrder = XmlDocOfOrder.OuterXml
                ' The two lists are joined with "|||", preferred list first, so a reader can split
                ' them apart.
                Result = XmlSup + "|||" + XmlOrder
            ElseIf flag = 3 Then

                ' The request body is the product XML, in the shape flag 1 produces, with the
                ' user's edits.
                Dim sr As StreamReader = New StreamReader(Request.InputStream)
                Dim posted As String = sr.ReadToEnd()
                sr.Close()
                Dim xmlDoc1 As XmlDocument = New XmlDocument
                ' With no resolver the parser does not fetch external resources that the posted
                ' XML refers to.
                xmlDoc1.XmlResolver = Nothing
                xmlDoc1.LoadXml(posted)
                ' Every Product under any ProductList is taken, and each must carry SupplierCode,
                ' ProductCode, ProductName, Quantity, MRP, RetailerPrice, ApproxValue and Offer; a
                ' missing attribute throws when read.
                Dim OrderNodes As XmlNodeList = xmlDoc1.DocumentElement.SelectNodes("//ProductList/Product")
                Dim OrderDate, DateTime As Date
                ' Order records store only the date part of the helper's current time.
                OrderDate = Helper.GetDateTime.Date
                DateTime = Helper.GetDateTime
                If AllSuppliers = "checked" Then
                    Dim arSupCode() As String
                    ' The loop starts at index 1, so element 0 is skipped: "|S1|S2" splits into
                    ' "", "S1", "S2" and orders go to S1 and S2.
                    arSupCode = OrderSupCodeList.Split("|")
                    Dim OrderFile As FileStream
                    Dim OrderFileWriter As StreamWriter
                    Dim OrderString As String
                    For i As Integer = 1 To arSupCode.Length - 1
                        Dim LastOrderNo As Integer
                        Dim SumApproxValue As Double = 0.0
                        Dim Sno As Integer = 0
                        ' Each supplier gets its own transaction, committed inside the loop, so
                        ' suppliers already processed stay committed if a later one fails; only
                        ' the current one is rolled back.
                        Trans = Con.BeginTransaction
                        ' Single quotes in the code are doubled before it goes into the filter
                        ' text.
                        PM = New Fennoren.PNet.Data4Sql.PNetMember("UserCode= '" + arSupCode(i).Replace("'", "''") + "'", Con, Trans, True)
                        ' The new order number is one past the supplier's stored last number; it
                        ' is written back to the supplier record in the same transaction below.
                        LastOrderNo = PM.LastOrderNumber + 1
                        Dim SupEmail, DestAddress, Retailer, Supplier, MemAddress, RetMemAddress As String
                        SupEmail = PM.Email
                        Supplier = PM.UserName
                        ' A missing city leaves the supplier's city empty; any other lookup error
                        ' is rethrown and rolls back this supplier's transaction.
                        Try
                            PC = New PNet.Data4Sql.PNetCity("CityCode=" & PM.CityCode, Con, Trans)
                            MemAddress = PC.CityName
                        Catch pno As PNet.PNetCityNotFoundException
                            MemAddress = ""

                        Catch ex As Exception
                            Throw
                        End Try
                        DestAddress = PM.Address1 + "," + MemAddress
                        ' PM now holds the retailer, whose name and address head the order mail;
                        ' the supplier record is fetched again before its order number is updated.
                        PM = New Fennoren.PNet.Data4Sql.PNetMember("UserCode='" & Session("UniversalCustomerCode") & "'", Con, Trans)
                        Retailer = PM.UserName
                        Try
                            PC = New PNet.Data4Sql.PNetCity("CityCode=" & PM.CityCode, Con, Trans)
                            RetMemAddress = PC.CityName
                        Catch pno As PNet.PNetCityNotFoundException
                            RetMemAddress = ""

                        Catch ex As Exception

                        End Try
                        POFrom = PM.Address1 + "," + RetMemAddress
                        ' A supplier code that resolves outside the data path, for example one
                        ' containing "..", stops the order before any file is written.
                        If Not IsInsideFolder(Helper.GetDataPath, Helper.GetDataPath & "/" & arSupCode(i) & "/Recv/Orders") Then
                            Throw New ArgumentException("Invalid supplier code")
                        End If
                        If Not My.Computer.FileSystem.DirectoryExists(Helper.GetDataPath & "/" & arSupCode(i) & "/Recv/Orders") Then
                            My.Computer.FileSystem.CreateDirectory(Helper.GetDataPath & "/" & arSupCode(i) & "/Recv/Orders")
                        End If
                        Dim NameOfMonth As String = namemonth()
                        ' The name is customer code, two-digit day, month letter, ".", last three
                        ' digits of the order number and ".txt"; customer R12 on 5 March with
                        ' order 1234 gives R1205C.234.txt, and FileMode.Create overwrites an
                        ' existing file of that name.
                        Dim FilePath As String = Helper.GetDataPath & "/" & arSupCode(i) & "/Recv/Orders/" & Session("UniversalCustomerCode") & Microsoft.VisualBasic.Right("00" & CStr(Helper.GetDateTime.Day), 2) & NameOfMonth & "." & Microsoft.VisualBasic.Right("000" & CStr(LastOrderNo), 3) & ".txt"
                        OrderFile = New FileStream(FilePath, FileMode.Create, FileAccess.Write)
                        OrderFileWriter = New StreamWriter(OrderFile)
                        ' The file starts with the retailer code and the supplier code, then one
                        ' fixed-width line per product.
                        OrderFileWriter.WriteLine(Session("UniversalCustomerCode"))
                        OrderFileWriter.WriteLine(arSupCode(i))

                        Dim mailBody As StringWriter
                        Dim mailWriter As HtmlTextWriter
                        mailBody = New StringWriter()
                        mailWriter = New HtmlTextWriter(mailBody)
                        ' Covers the mail body, file lines, order rows and commit; on any failure
                        ' the half-written file is closed and deleted, and the rethrow reaches the
                        ' outer Catch, which rolls back.
                        Try
                        mailWriter.RenderBeginTag("html")

                        mailWriter.RenderBeginTag("head")
                        mailWriter.RenderEndTag()
                        mailWriter.RenderBeginTag("body")
                        ' Header values are written as they are, while the product cells below go
                        ' through WriteEncodedText.
                        mailWriter.Write("OrderFrom : " + Retailer)
                        mailWriter.RenderBeginTag("br")
                        mailWriter.Write("Address : " + POFrom)
                        mailWriter.RenderBeginTag("br")
                        mailWriter.Write("OrderTo : " + Supplier)
                        mailWriter.RenderBeginTag("br")
                        mailWriter.Write("Address : " + DestAddress)
                        mailWriter.RenderBeginTag("br")
                        mailWriter.Write("OrderNumber : PO_" & LastOrderNo)
                        mailWriter.RenderBeginTag("br")
                        mailWriter.RenderBeginTag("br")
                        ' The table is opened with WriteBeginTag and the tag-right character
                        ' instead of RenderBeginTag, so it is closed with WriteEndTag after the
                        ' product rows.
                        mailWriter.WriteBeginTag("table")
                        mailWriter.WriteAttribute("border", "1")
                        mailWriter.Write(HtmlTextWriter.TagRightChar)
                        mailWriter.RenderBeginTag("tr")
                        mailWriter.RenderBeginTag("th")
                        mailWriter.Write("ProductName")
                        mailWriter.RenderEndTag()
                        mailWriter.RenderBeginTag("th")
                        mailWriter.Write("Quantity")
                        mailWriter.RenderEndTag()
                        mailWriter.RenderBeginTag("th")
                        mailWriter.Write("MRP")
                        mailWriter.RenderEndTag()
                        mailWriter.RenderBeginTag("th")
                        mailWriter.Write("ApproxValue")
                        mailWriter.RenderEndTag()
                        mailWriter.RenderEndTag()

                        For Each OrderNode As XmlNode In OrderNodes
                            ' Only products assigned to the current supplier go into this order;
                            ' products with other codes wait for their own iteration.
                            If arSupCode(i) = OrderNode.Attributes("SupplierCode").Value Then
                                POD = New Fennoren.PNet.Data4Sql.PNetOrderDetail(Con, Trans)

                                POD.SupplierCode = OrderNode.Attributes("SupplierCode").Value
                                POD.OrderNumber = LastOrderNo
                                POD.OrderDate = OrderDate
                                POD.ProductName = OrderNode.Attributes("ProductName").Value
                                POD.ProductCode = CInt(OrderNode.Attributes("ProductCode").Value)
                                ' An empty attribute leaves the detail property at whatever the
                                ' new PNetOrderDetail holds.
                                If Not OrderNode.Attributes("MRP").Value = "" Then
                                    POD.ProductMRP = Val(OrderNode.Attributes("MRP").Value)
                                End If
                                If Not OrderNode.Attributes("Quantity").Value = "" Then
                                    POD.Quantity = Val(OrderNode.Attributes("Quantity").Value)
                                End If
                                If Not OrderNode.Attributes("RetailerPrice").Value = "" Then
                                    POD.PriceToRetailer = Val(OrderNode.Attributes("RetailerPrice").Value)
                                End If
                                If Not OrderNode.Attributes("ApproxValue").Value = "" Then
                                    POD.ApproxValue = Val(OrderNode.Attributes("ApproxValue").Value)
                                End If
                                POD.Update()
                                ' Val makes an empty or non-numeric ApproxValue add 0 to the
                                ' header total.
                                SumApproxValue = SumApproxValue + Val(OrderNode.Attributes("ApproxValue").Value)
                                Sno = Sno + 1
                                ' Fixed-width line: code zero-padded to six, name cut or padded to
                                ' 25, quantity left-padded to 5, offer cut or padded to 15; code
                                ' "42", name "Paracetamol", quantity "10" gives
                                ' "000042|Paracetamol" plus 14 spaces, then "|   10|" and the
                                ' offer.
                                OrderString = Microsoft.VisualBasic.Right("000000" & OrderNode.Attributes("ProductCode").Value, 6).PadLeft(6) & "|"
                                OrderString = OrderString & Microsoft.VisualBasic.Left(OrderNode.Attributes("ProductName").Value, 25).PadRight(25) & "|"
                                OrderString = OrderString & OrderNode.Attributes("Quantity").Value.PadLeft(5) & "|"
                                OrderString = OrderString & Microsoft.VisualBasic.Left(OrderNode.Attributes("Offer").Value, 15).PadRight(15)
                                OrderFileWriter.WriteLine(OrderString)
                                mailWriter.RenderBeginTag("tr")
                                mailWriter.RenderBeginTag("td")
                                mailWriter.WriteEncodedText(OrderNode.Attributes("ProductName").Value)
                                mailWriter.RenderEndTag()
                                mailWriter.RenderBeginTag("td")
                                mailWriter.WriteEncodedText(OrderNode.Attributes("Quantity").Value)
                                mailWriter.RenderEndTag()
                                mailWriter.RenderBeginTag("td")
                                mailWriter.WriteEncodedText(OrderNode.Attributes("MRP").Value)
                                mailWriter.RenderEndTag()
                                mailWriter.RenderBeginTag("td")
                                mailWriter.WriteEncodedText(OrderNode.Attributes("ApproxValue").Value)
                                mailWriter.RenderEndTag()
                                mailWriter.RenderEndTag()

                            End If
                        Next
                        mailWriter.WriteEndTag("table")
                        ' The header is written after the details because it needs the item count
                        ' and the summed approximate value.
                        POH = New Fennoren.PNet.Data4Sql.PNetOrderHeader(Con, Trans)
                        POH.SupplierCode = arSupCode(i)
                        POH.OrderNumber = LastOrderNo
                        POH.OrderDate = OrderDate
                        POH.RetailerCode = Session("UniversalCustomerCode")
                        POH.NoOfItems = Sno
                        POH.TotalValue = SumApproxValue
                        POH.Update()
                        ' Reloaded because PM was switched to the retailer above; storing
                        ' LastOrderNo makes the next order for this supplier use the number after
                        ' it.
                        PM = New Fennoren.PNet.Data4Sql.PNetMember("UserCode= '" + arSupCode(i).Replace("'", "''") + "'", Con, Trans, True)
                        PM.LastOrderNumber = LastOrderNo
                        PM.Update()
                        ' The file is closed before commit so its contents are complete by the
                        ' time the order is committed.
                        OrderFileWriter.Close()
                        OrderFile.Close()
                        Trans.Commit()
                        Catch
                            OrderFile.Close()
                            File.Delete(FilePath)
                            Throw
                        End Try
                        ' Mail is sent only after the commit, so a send failure does not undo this
                        ' supplier's order, but it ends the loop and the remaining suppliers are
                        ' not ordered.
                        Dim mymessage As MailMessage = New MailMessage
                        Dim mysmptClient As SmtpClient = New SmtpClient
                        ' Mail goes through an SMTP server on the local machine.
                        mysmptClient.Host = "127.0.0.1"
                        Dim mailAddress As MailAddress = New MailAddress("info@pharmanet.example")
                        mymessage.From = mailAddress
                        mymessage.Subject = "from Fennoren PharmaNetwork"
                        mymessage.IsBodyHtml = True
                        mymessage.Body = mailBody.ToString
                        ' A supplier without an email address still gets the order file and
                        ' records, just no mail.
                        If Not SupEmail = "" Then
                            mymessage.To.Add(SupEmail)
                            mysmptClient.Send(mymessage)
                        End If


                    Next
                    ' Set before the unassigned-products file is written; if that write fails, the
                    ' outer Catch replaces this message with the error.
                    Result = "All Product Ordered Succesfully"
                    ' Only the text before the first dot is kept: "weekly.po.txt" gives "weekly";
                    ' a missing OrderFileName throws here after all orders are committed.
                    Dim ar As String() = POFileName.Split(".")
                    Dim POTextFileName As String = ar(0)
                    If Not My.Computer.FileSystem.DirectoryExists(Helper.GetDataPath() & "/" & Session("UniversalCustomerCode") & "/Recv/Orders") Then
                        My.Computer.FileSystem.CreateDirectory(Helper.GetDataPath() & "/" & Session("UniversalCustomerCode") & "/Recv/Orders")
                    End If
                    Dim NameoftheMonth As String = namemonth()
                    ' Written to the customer's own folder; the day is not zero-padded, so day 5
                    ' in March with "weekly" gives 5CUN_weekly.txt, and an existing file of that
                    ' name is overwritten.
                    FileName = Helper.GetDataPath() & "/" & Session("UniversalCustomerCode") & "/Recv/Orders/" & Helper.GetDateTime.Day & NameoftheMonth & "UN_" & POTextFileName & ".txt"

                    OrderFile = New FileStream(FileName, FileMode.Create, FileAccess.Write)

                    OrderFileWriter = New StreamWriter(OrderFile)
                    OrderFileWriter.WriteLine(Session("UniversalCustomerCode"))
                    OrderString = ""
                    ' Lists only products left with an empty SupplierCode, in the same fixed-width
                    ' layout but without the offer field and with no supplier code line.
                    For Each OrderNode As XmlNode In OrderNodes
                        If OrderNode.Attributes("SupplierCode").Value = "" Then
                            OrderString = Microsoft.VisualBasic.Right("000000" & OrderNode.Attributes("ProductCode").Value, 6).PadLeft(6) & "|"
                            OrderString = OrderString & Microsoft.VisualBasic.Left(OrderNode.Attributes("ProductName").Value, 25).PadRight(25) & "|"
                            OrderString = OrderString & OrderNode.Attributes("Quantity").Value.PadLeft(5)
                            OrderFileWriter.WriteLine(OrderString)
                        End If
                    Next
                    OrderFileWriter.Close()
                    OrderFile.Close()

                Else
                    ' Single-supplier order: every posted product whose SupplierCode equals the
                    ' query's SupplierCode goes into one order, and the file and mail are produced
                    ' after commit.
                    Dim LastOrderNo As Integer
                    Dim SumApproxValue As Double = 0
                    Dim Sno As Integer = 0
                    Trans = Con.BeginTransaction
                    ' Checked after the transaction begins, so an invalid code is rolled back by
                    ' the outer Catch before any record is written.
                    If Not IsInsideFolder(Helper.GetDataPath, Helper.GetDataPath & "/" & SupplierCode & "/Recv/Orders") Then
                        Throw New ArgumentException("Invalid supplier code")
                    End If
                    PM = New Fennoren.PNet.Data4Sql.PNetMember("UserCode= '" + SupplierCode.Replace("'", "''") + "'", Con, Trans, True)
                    LastOrderNo = PM.LastOrderNumber + 1
                    Dim SupEmail, DestAddress, Retailer, Supplier, MemAddress As String
                    SupEmail = PM.Email
                    Supplier = PM.UserName
                    ' A missing city, or any other lookup error, leaves the supplier's city part
                    ' empty instead of failing the order.
                    Try
                        PC = New PNet.Data4Sql.PNetCity("CityCode=" & PM.CityCode, Con, Trans)
                        MemAddress = PC.CityName
                    Catch pno As PNet.PNetCityNotFoundException
                        MemAddress = ""

                    Catch ex As Exception

                    End Try
                    DestAddress = PM.Address1 + "," + MemAddress
                    For Each OrderNode As XmlNode In OrderNodes
                        If SupplierCode = OrderNode.Attributes("SupplierCode").Value Then
                            POD = New Fennoren.PNet.Data4Sql.PNetOrderDetail(Con, Trans)

                            POD.SupplierCode = OrderNode.Attributes("SupplierCode").Value
                            POD.OrderNumber = LastOrderNo
                            POD.OrderDate = OrderDate
                            POD.ProductName = OrderNode.Attributes("ProductName").Value
                            POD.ProductCode = CInt(OrderNode.Attributes("ProductCode").Value)
                            If Not OrderNode.Attributes("MRP").Value = "" Then
                                POD.ProductMRP = Val(OrderNode.Attributes("MRP").Value)
                            End If
                            If Not OrderNode.Attributes("Quantity").Value = "" Then
                                POD.Quantity = Val(OrderNode.Attributes("Quantity").Value)
                            End If
                            If Not OrderNode.Attributes("RetailerPrice").Value = "" Then
                                POD.PriceToRetailer = Val(OrderNode.Attributes("RetailerPrice").Value)
                            End If
                            If Not OrderNode.Attributes("ApproxValue").Value = "" Then
                                POD.ApproxValue = Val(OrderNode.Attributes("ApproxValue").Value)
                            End If
                            POD.Update()
                            ' As in the all-suppliers branch, Val makes empty values add 0 to the
                            ' total written on the header.
                            SumApproxValue = SumApproxValue + Val(OrderNode.Attributes("ApproxValue").Value)
                            Sno = Sno + 1
                        End If
                    Next
                    POH = New Fennoren.PNet.Data4Sql.PNetOrderHeader(Con, Trans)
                    POH.SupplierCode = SupplierCode
                    POH.OrderNumber = LastOrderNo
                    POH.OrderDate = OrderDate
                    POH.RetailerCode = Session("UniversalCustomerCode")
                    POH.NoOfItems = Sno
                    POH.TotalValue = SumApproxValue
                    POH.Update()
                    PM = New Fennoren.PNet.Data4Sql.PNetMember("UserCode= '" + SupplierCode.Replace("'", "''") + "'", Con, Trans, True)
                    PM.LastOrderNumber = LastOrderNo
                    PM.Update()
                    ' Committed before the file and mail are produced; if
                    ' CreateTextFileAndSendMail throws, the order stays saved but the response
                    ' shows the error instead of the order number.
                    Trans.Commit()
                    Result = "Product Ordered Succesfully. Your Order No is : PO" & LastOrderNo
                    ' Supplier name, email and address come from the lookup above, so the helper
                    ' only needs to look up the retailer.
                    CreateTextFileAndSendMail(xmlDoc1, OrderNodes, LastOrderNo, SupplierCode, Supplier, SupEmail, DestAddress)
                End If

            End If
        Catch ex As Exception
            If Not (strmSRFile Is Nothing) Then
                strmSRFile.Close()
            End If
            If Not Trans Is Nothing AndAlso Not Trans.Connection Is Nothing Then
                Trans.Rollback()
            End If
            Result = ex.Message
        End Try
        Response.Write(Result)
        Response.End()
    End Sub
    ''' <summary>
    ''' Writes one supplier's order file and mails the same products as an HTML table. It is called
    ''' from the single-supplier branch after the commit and repeats the all-suppliers branch's file
    ''' layout and mail body. It takes the connection from the session again and passes the page's
    ''' Trans to its retailer lookups.
    ''' </summary>
    Sub CreateTextFileAndSendMail(ByVal OrderXml As XmlDocument, ByVal OrderNodes As XmlNodeList, ByVal LastOrderNo As Integer, ByVal SupplierCode As String, ByVal SupplierName As String, ByVal SupEmail As String, ByVal SupAddress As String)
        Con = Helper.GetConnectionFromSession
        Dim Retailer, DestAddress, MemAddress As String
        ' Here DestAddress is the retailer's address and is shown as the sender's address; the
        ' supplier's address arrives as SupAddress.
        PM = New Fennoren.PNet.Data4Sql.PNetMember("UserCode='" & Session("UniversalCustomerCode") & "'", Con, Trans)
        Retailer = PM.UserName
        ' A missing city, or any other lookup error, leaves the retailer's city part empty.
        Try
            PC = New PNet.Data4Sql.PNetCity("CityCode=" & PM.CityCode, Con, Trans)
            MemAddress = PC.CityName
        Catch pno As PNet.PNetCityNotFoundException
            MemAddress = ""

        Catch ex As Exception

        End Try
        DestAddress = PM.Address1 + "," + MemAddress
        Dim OrderFile As FileStream
        Dim OrderFileWriter As StreamWriter
        Dim OrderString As String
        Dim mailBody As StringWriter
        Dim mailWriter As HtmlTextWriter
        mailBody = New StringWriter()
        mailWriter = New HtmlTextWriter(mailBody)
        mailWriter.RenderBeginTag("html")

        mailWriter.RenderBeginTag("head")
        mailWriter.RenderEndTag()
        mailWriter.RenderBeginTag("body")
        mailWriter.Write("OrderFrom : " + Retailer)
        mailWriter.RenderBeginTag("br")
        mailWriter.Write("Address : " + DestAddress)
        mailWriter.RenderBeginTag("br")
        mailWriter.Write("OrderTo : " + SupplierName)
        mailWriter.RenderBeginTag("br")
        mailWriter.Write("Address : " + SupAddress)
        mailWriter.RenderBeginTag("br")
        mailWriter.Write("OrderNumber : PO_" & LastOrderNo)
        mailWriter.RenderBeginTag("br")
        mailWriter.RenderBeginTag("br")
        mailWriter.WriteBeginTag("table")
        mailWriter.WriteAttribute("border", "1")
        mailWriter.Write(HtmlTextWriter.TagRightChar)
        mailWriter.RenderBeginTag("tr")
        mailWriter.RenderBeginTag("th")
        mailWriter.Write("ProductName")
        mailWriter.RenderEndTag()
        mailWriter.RenderBeginTag("th")
        mailWriter.Write("Quantity")
        mailWriter.RenderEndTag()
        mailWriter.RenderBeginTag("th")
        mailWriter.Write("MRP")
        mailWriter.RenderEndTag()
        mailWriter.RenderBeginTag("th")
        mailWriter.Write("ApproxValue")
        mailWriter.RenderEndTag()
        mailWriter.RenderEndTag()

        ' Same containment check as in Page_Load, so a file is never created outside the data path
        ' for a bad code.
        If Not IsInsideFolder(Helper.GetDataPath, Helper.GetDataPath & "/" & SupplierCode & "/Recv/Orders") Then
            Throw New ArgumentException("Invalid supplier code")
        End If
        If Not My.Computer.FileSystem.DirectoryExists(Helper.GetDataPath & "/" & SupplierCode & "/Recv/Orders") Then
            My.Computer.FileSystem.CreateDirectory(Helper.GetDataPath & "/" & SupplierCode & "/Recv/Orders")
        End If
        Dim NameOfMonth As String = namemonth()
        ' Same naming as the all-suppliers branch: customer code, two-digit day, month letter and
        ' last three order digits.
        Dim FilePath As String = Helper.GetDataPath & "/" & SupplierCode & "/Recv/Orders/" & Session("UniversalCustomerCode") & Microsoft.VisualBasic.Right("00" & CStr(Helper.GetDateTime.Day), 2) & NameOfMonth & "." & Microsoft.VisualBasic.Right("000" & CStr(LastOrderNo), 3) & ".txt"
        ' CreateNew throws IOException when the name already exists, for example the same
        ' customer, day, month letter and last three order digits; the order is already committed
        ' by then.
        OrderFile = New FileStream(FilePath, FileMode.CreateNew, FileAccess.Write)
        ' On failure the file is closed and the exception rethrown, but the partly written file is
        ' left on disk.
        Try
        OrderFileWriter = New StreamWriter(OrderFile)
        OrderFileWriter.WriteLine(Session("UniversalCustomerCode"))
        OrderFileWriter.WriteLine(SupplierCode)
        For Each OrderNode As XmlNode In OrderNodes
            ' Only products for this supplier are written, mirroring the rows saved as order
            ' details.
            If SupplierCode = OrderNode.Attributes("SupplierCode").Value Then
                OrderString = Microsoft.VisualBasic.Right("000000" & OrderNode.Attributes("ProductCode").Value, 6).PadLeft(6) & "|"
                OrderString = OrderString & Microsoft.VisualBasic.Left(OrderNode.Attributes("ProductName").Value, 25).PadRight(25) & "|"
                OrderString = OrderString & OrderNode.Attributes("Quantity").Value.PadLeft(5) & "|"
                OrderString = OrderString & Microsoft.VisualBasic.Left(OrderNode.Attributes("Offer").Value, 15).PadRight(15)
                OrderFileWriter.WriteLine(OrderString)
                mailWriter.RenderBeginTag("tr")
                mailWriter.RenderBeginTag("td")
                mailWriter.WriteEncodedText(OrderNode.Attributes("ProductName").Value)
                mailWriter.RenderEndTag()
                mailWriter.RenderBeginTag("td")
                mailWriter.WriteEncodedText(OrderNode.Attributes("Quantity").Value)
                mailWriter.RenderEndTag()
                mailWriter.RenderBeginTag("td")
                mailWriter.WriteEncodedText(OrderNode.Attributes("MRP").Value)
                mailWriter.RenderEndTag()
                mailWriter.RenderBeginTag("td")
                mailWriter.WriteEncodedText(OrderNode.Attributes("ApproxValue").Value)
                mailWriter.RenderEndTag()
                mailWriter.RenderEndTag()
            End If
        Next
        mailWriter.WriteEndTag("table")
        Catch
            OrderFile.Close()
            Throw
        End Try
        ' Closing the writer flushes the product lines into the file before the mail is built and
        ' sent.
        OrderFileWriter.Close()
        OrderFile.Close()
        Dim mymessage As MailMessage = New MailMessage
        Dim mysmptClient As SmtpClient = New SmtpClient
        mysmptClient.Host = "127.0.0.1"
        Dim mailAddress As MailAddress = New MailAddress("info@pharmanet.example")
        mymessage.From = mailAddress
        mymessage.Subject = "from Fennoren PharmaNetwork"
        mymessage.IsBodyHtml = True
        mymessage.Body = mailBody.ToString
        ' No address means no mail; the order file is still written.
        If Not SupEmail = "" Then
            mymessage.To.Add(SupEmail)
            mysmptClient.Send(mymessage)
        End If
    End Sub
    ''' <summary>
    ''' Tells whether candidate resolves to a location under baseFolder. Both paths are made
    ''' absolute, so ".." segments are resolved before comparing: with base C:\app\Data, candidate
    ''' C:\app\Data\..\web.config becomes C:\app\web.config and returns False.
    ''' </summary>
    Private Function IsInsideFolder(ByVal baseFolder As String, ByVal candidate As String) As Boolean
        ' Appending "/" and then ensuring a trailing separator makes the prefix a whole folder, so
        ' base C:\x\Data does not match C:\x\Data2\f.
        Dim basePath As String = Path.GetFullPath(baseFolder & "/")
        If Not basePath.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
            basePath = basePath & Path.DirectorySeparatorChar
        End If
        ' The comparison ignores case; the base folder itself, without anything after it, counts
        ' as inside only when the candidate also ends with a separator.
        Return Path.GetFullPath(candidate).StartsWith(basePath, StringComparison.OrdinalIgnoreCase)
    End Function
    ''' <summary>
    ''' Gives a one-letter month code for file names, taken from the helper's current time: January
    ''' gives "A", March gives "C", and Case Else covers December with "L". No return type is
    ''' declared, so callers receive an Object holding the string.
    ''' </summary>
    Function namemonth()
        Dim NameOfMonth As String
        Select Case Helper.GetDateTime.Month()
            Case 1
                NameOfMonth = "A"
            Case 2
                NameOfMonth = "B"
            Case 3
                NameOfMonth = "C"
            Case 4
                NameOfMonth = "D"
            Case 5
                NameOfMonth = "E"
            Case 6
                NameOfMonth = "F"
            Case 7
                NameOfMonth = "G"
            Case 8
                NameOfMonth = "H"
            Case 9
                NameOfMonth = "I"
            Case 10
                NameOfMonth = "J"
            Case 11
                NameOfMonth = "K"
            Case Else
                NameOfMonth = "L"
        End Select
        Return NameOfMonth
    End Function
End Class
