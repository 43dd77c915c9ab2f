Imports System.Xml
Imports System.IO
Imports System.Configuration
Imports System.Data.Common

Imports Fennoren.PNet
Imports Fennoren.PNet.Data4Sql

Partial Class UpdateData
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    ''' <summary>
    ''' Reads the uploaded XML of stock-and-sale records and upserts each one over a single shared
    ''' connection. Each Manufacturer element is looked up by manufacturer, product and month, then
    ''' updated if found or created if not. The first failing record ends the loop and its exception
    ''' message is shown.
    ''' </summary>
    Protected Sub btnReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnReport.Click

        Dim filepath As String
        Dim dataPath() As String
        Dim strReader As StreamReader
        Dim xmlDocument As XmlDocument
        Dim xmlProducts As XmlNodeList
        Dim xmlProduct As XmlNode

        Dim query As String

        Dim xmlContent As String
        Dim conn As DbConnection

        Try
            ' The connection string from Helper is replaced with the "ConnectionString4SS" app
            ' setting before opening. This one open connection is passed to every record object
            ' below and closed in Finally.
            conn = Helper.GetConnection()
            conn.ConnectionString = ConfigurationManager.AppSettings("ConnectionString4SS")
            conn.Open()

            ' If no file was posted, the label stays unchanged; an empty upload is reported as
            ' "Invalid File".
            If Not (Me.fileBrowser.PostedFile Is Nothing) Then

                If Me.fileBrowser.PostedFile.ContentLength <> 0 Then

                    strReader = New StreamReader(Me.fileBrowser.PostedFile.InputStream)
                    xmlContent = strReader.ReadToEnd()
                    strReader.Close()
                    xmlDocument = New XmlDocument()
                    ' Clearing XmlResolver stops LoadXml from fetching external DTDs or entities
                    ' that the upload refers to.
                    xmlDocument.XmlResolver = Nothing
                    ' NUL characters are removed because XML forbids them and LoadXml would
                    ' otherwise throw.
                    xmlDocument.LoadXml(Replace(xmlContent, Chr(0), ""))
                    xmlProducts = xmlDocument.SelectNodes("/Manufacturers/Manufacturer")

                    For Each xmlProduct In xmlProducts
                        ' Elements without children are skipped. If a record lacks a needed child,
                        ' the indexer returns Nothing and the resulting exception ends the whole
                        ' loop.
                        If xmlProduct.HasChildNodes Then

                            ' MonthOfStatics must have three "/"-separated parts with the day
                            ' first; with fewer parts, dataPath(2) throws.
                            dataPath = xmlProduct("MonthOfStatics").InnerText.Split("/"c)
                            ' Single quotes are doubled so each value stays inside its SQL
                            ' literal. ProductCode goes through CInt, so non-numeric text throws
                            ' before any lookup. The month is reduced to its first day, e.g.
                            ' "DD/MM/YYYY" becomes "MM/01/YYYY", the same form stored on insert.
                            query = "ManufacturerCode='" & Replace(xmlProduct("ManufacturerCode").InnerText, "'", "''") & "' AND ProductCode=" & CInt(xmlProduct("ProductCode").InnerText) & " AND MonthOfStatistics='" & Replace(dataPath(1) & "/01/" & dataPath(2), "'", "''") & "'"
                            Try
                                ' The query constructor loads the matching record; when none
                                ' exists it raises the NotFound exception handled below, which
                                ' turns this pass into an insert.
                                Dim msSale As New PNetManufacturerwiseStockAndSale(query, conn)

                                msSale.ProductName = xmlProduct("ProductName").InnerText
                                msSale.OpeningStock = xmlProduct("OpeningStock").InnerText
                                msSale.Receipt = xmlProduct("Receipt").InnerText
                                msSale.PrevSale = xmlProduct("PrevSale").InnerText
                                msSale.Sales = xmlProduct("Sales").InnerText
                                msSale.SalesFree = xmlProduct("SalesFree").InnerText
                                msSale.Adjustment = xmlProduct("Adjustment").InnerText
                                msSale.ClosingStock = xmlProduct("ClosingStock").InnerText
                                msSale.StockFree = xmlProduct("StockFree").InnerText
                                msSale.StockValue = xmlProduct("StockValue").InnerText

                                msSale.StockValueWithoutTax = xmlProduct("StockValueWithoutTax").InnerText
                                msSale.SaleValue = xmlProduct("SaleValue").InnerText
                                msSale.SaleValueWithoutTax = xmlProduct("SaleValueWithoutTax").InnerText


                                msSale.PendingOrder = xmlProduct("PendingOrder").InnerText
                                ' Every successful record resets the label, so it reflects only
                                ' the last record or the exception that stopped the loop.
                                msSale.Update()

                                Me.lblMsg.Text = "Stock and sale are Updated Successfully"

                            Catch ex As PNetManufacturerwiseStockAndSaleNotFoundException

                                ' On the create path the key fields ManufacturerCode, ProductCode
                                ' and MonthOfStatistics must be set explicitly. Here ProductCode
                                ' takes the raw text, unlike the CInt used in the lookup filter.
                                Dim msSale As New PNetManufacturerwiseStockAndSale(conn)

                                msSale.ManufacturerCode = xmlProduct("ManufacturerCode").InnerText
                                msSale.ProductCode = xmlProduct("ProductCode").InnerText
                                msSale.ProductName = xmlProduct("ProductName").InnerText
                                msSale.OpeningStock = xmlProduct("OpeningStock").InnerText
                                msSale.Receipt = xmlProduct("Receipt").InnerText
                                msSale.PrevSale = xmlProduct("PrevSale").InnerText
                                msSale.Sales = xmlProduct("Sales").InnerText
                                msSale.SalesFree = xmlProduct("SalesFree").InnerText
                                msSale.Adjustment = xmlProduct("Adjustment").InnerText
                                msSale.ClosingStock = xmlProduct("ClosingStock").InnerText
                                msSale.StockFree = xmlProduct("StockFree").InnerText
                                msSale.StockValue = xmlProduct("StockValue").InnerText
                                msSale.StockValueWithoutTax = xmlProduct("StockValueWithoutTax").InnerText
                                msSale.SaleValue = xmlProduct("SaleValue").InnerText
                                msSale.SaleValueWithoutTax = xmlProduct("SaleValueWithoutTax").InnerText
                                msSale.PendingOrder = xmlProduct("PendingOrder").InnerText

                                ' The month is rebuilt exactly as in the filter, so a later upload
                                ' for the same month finds this record.
                                msSale.MonthOfStatistics = dataPath(1) & "/01/" & dataPath(2)

                                ' Update is also called on the new object to persist it.
                                msSale.Update()

                                Me.lblMsg.Text = "Stock and sale are Updated Successfully"
                            End Try
                        End If
                    Next

                Else
                    lblMsg.Text = "Invalid File"
                End If

            End If

        Catch ex As Exception


            ' Any failure, database errors included, shows only its message. Records handled
            ' before the failure stay written because no transaction spans the loop.
            Me.lblMsg.Text = ex.Message

        Finally
            conn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Follows the same upload and upsert flow as btnReport_Click, but for manufacturers. Each
    ''' record is matched by code, and its name is updated if found; otherwise a new record with
    ''' code and name is created.
    ''' </summary>
    Protected Sub btnMfr_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnMfr.Click

        Dim query As String

        Dim filepath As String
        Dim strReader As StreamReader
        Dim xmlContent As String
        Dim xmlDocument As XmlDocument
        Dim xmlNodes As XmlNodeList
        Dim xmlNode As XmlNode

        Dim conn As DbConnection

        Try

            conn = Helper.GetConnection()
            conn.ConnectionString = ConfigurationManager.AppSettings("ConnectionString4SS")
            conn.Open()


            If Not (Me.fileBrowser.PostedFile Is Nothing) Then

                If Me.fileBrowser.PostedFile.ContentLength <> 0 Then

                    strReader = New StreamReader(Me.fileBrowser.PostedFile.InputStream)
                    xmlContent = strReader.ReadToEnd()
                    strReader.Close()
                    xmlDocument = New XmlDocument()
                    xmlDocument.XmlResolver = Nothing
                    xmlDocument.LoadXml(Replace(xmlContent, Chr(0), ""))
                    ' Here each plural "Manufacturers" element under DShopAid is one record,
                    ' unlike the singular Manufacturer elements of the report upload.
                    xmlNodes = xmlDocument.SelectNodes("/DShopAid/Manufacturers")


                    For Each xmlNode In xmlNodes

                        If xmlNode.HasChildNodes Then
                            ' The child names are lower-case "Manufacturercode" and
                            ' "Manufacturername". XML lookups are case-sensitive, so any other
                            ' spelling yields Nothing and aborts the loop.
                            query = "ManufacturerCode='" & Replace(xmlNode("Manufacturercode").InnerText, "'", "''") & "'"

                            Try
                                Dim pNetMfr As New PNetMfr4SS(query, conn)


                                pNetMfr.ManufacturerName = xmlNode("Manufacturername").InnerText
                                pNetMfr.Update()

                                Me.lblMsg.Text = "Manufacturer Updated Successfully"

                            Catch ex As PNetMfr4SSNotFoundException

                                ' The not-found fallback creates a new manufacturer from the
                                ' uploaded code and name.
                                Dim pNetMfr As New PNetMfr4SS(conn)


                                pNetMfr.ManufacturerCode = xmlNode("Manufacturercode").InnerText
                                pNetMfr.ManufacturerName = xmlNode("Manufacturername").InnerText
                                pNetMfr.Update()

                                Me.lblMsg.Text = "Manufacturer Updated Successfully"
                            End Try
                        End If
                    Next


                Else
                    lblMsg.Text = "Invalid File"
                End If

            End If


        Catch ex As Exception


            ' The first failure ends the loop and replaces the label with its message;
            ' manufacturers saved before it stay saved.
            Me.lblMsg.Text = ex.Message

        Finally
            conn.Close()
        End Try


    End Sub
End Class
