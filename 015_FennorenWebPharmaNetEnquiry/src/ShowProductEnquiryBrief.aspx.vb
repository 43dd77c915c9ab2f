' Returns one product's details as plain delimited text instead of page markup: an XML list of its
' drugs, then its unit description, then its formatted MRP, separated by "||". The product comes
' from UniversalProduct over the session's connection. Any failure sends only the HTML-encoded
' error message.
Imports System.Xml
Imports Fennoren.PNet
Imports System.Data.Common
Imports Fennoren.PNet.Data4Sql
Imports Fennoren.Web.PharmaNet
Imports System.Data

Public Class ShowProductEnquiryBrief
    Inherits System.Web.UI.Page

    Private Con As DbConnection
    Private UP As UniversalProduct
    Dim Result As String
    Dim ProdCode As Integer

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim dt As New DataTable
        Dim xmlDoc As New XmlDocument
        Dim xmlElement As XmlElement
        Dim dr As DataRow

        Try
            ProdCode = CInt(Request.QueryString("ProdCode"))
            Con = Helper.GetConnectionFromSession()
            UP = New UniversalProduct("ProductCode = " & ProdCode, Con)
            dt = UP.GetDrugs(ProdCode)

            xmlDoc.LoadXml("<Drugs></Drugs>")
            For Each dr In dt.Rows
                xmlElement = xmlDoc.CreateElement("Drug")
                xmlElement.SetAttribute("DrugName", dr("DrugName"))
                ' An empty strength is written as a single space, so the attribute never carries
                ' an empty value.
                xmlElement.SetAttribute("DrugStrength", IIf(dr("DrugStrength") = "", " ", dr("DrugStrength")))
                xmlElement.SetAttribute("DrugCode", dr("DrugCode"))
                xmlDoc.DocumentElement.AppendChild(xmlElement)
            Next
            Result = xmlDoc.OuterXml & "||"

            xmlDoc = Nothing

            Result = Result & UP.UnitDescription & "||"
            Result = Result & FormatNumber(UP.MRP)

        Catch ex As Exception
            Result = Server.HtmlEncode(ex.Message)
        End Try

        Response.Write(Result)
        ' Ending the response here keeps the page markup from being added after the delimited
        ' text.
        Response.End()

    End Sub

End Class
