Imports System.Data.Common
Imports Fennoren.PNet.Data4Sql
Imports Fennoren.PNet
Imports System.Xml
Imports Fennoren.Web.PharmaNet
Imports System.Data
Partial Public Class GetPreferedSuppliers
    Inherits System.Web.UI.Page
    Private Con As DbConnection
    Private M As PNetMember
    Private PS As PNetPreferedSupplier
    Private XmlDoc As XmlDocument
    Private Node As XmlElement
    Private Result As String
    ''' <summary>
    ''' Page_Load answers a script call rather than rendering a page. The query-string flag picks
    ''' the action: 1 lists the customer's preferred suppliers, 2 adds SupplierCode, and 3 removes
    ''' DelSupplierCode. A missing flag converts to 0, so nothing is written.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim DS As New DataSet
        Dim DR As DataRow
        Dim Count As Integer
        Dim SupplierCode As String
        Dim DelSupplierCode As String
        Try
        ' A non-numeric flag fails this conversion, and the outer handler sends back the exception
        ' message.
        Dim flag As Integer = CType(Request.QueryString("flag"), Integer)
        SupplierCode = Request.QueryString("SupplierCode")
        DelSupplierCode = Request.QueryString("DelSupplierCode")
        If flag = 1 Then
        Con = PharmaNet.Helper.GetConnectionFromSession
            PS = New PNetPreferedSupplier(Con)
            DS = PS.GetPrefSup4PNetPrefer(Session("UniversalCustomerCode"))

            ' Only the first table of the returned DataSet is read.
            If DS.Tables(0).Rows.Count <> 0 Then
                XmlDoc = New XmlDocument
                ' Each supplier row becomes one Supplier child of this root element.
                XmlDoc.LoadXml("<SupplierList></SupplierList>")
                For Each DR In DS.Tables(0).Rows
                    Node = XmlDoc.CreateElement("Supplier")
                    Node.SetAttribute("SupplierName", CType(DR("SupplierName"), String))
                    Node.SetAttribute("SupplierCode", CType(DR("SupplierCode"), String))
                    ' Nullable columns become empty attributes, so every Supplier element carries
                    ' the same six attributes.
                    If Not IsDBNull(DR("City")) Then
                        Node.SetAttribute("City", CType(DR("City"), String))
                    Else
                        Node.SetAttribute("City", "")
                    End If
                    If Not IsDBNull(DR("District")) Then
                        Node.SetAttribute("District", CType(DR("District"), String))
                    Else
                        Node.SetAttribute("District", "")
                    End If
                    If Not IsDBNull(DR("State")) Then
                        Node.SetAttribute("State", CType(DR("State"), String))
                    Else
                        Node.SetAttribute("State", "")
                    End If
                    If Not IsDBNull(DR("OrderPriority")) Then
                        Node.SetAttribute("OrderPriority", CType(DR("OrderPriority"), String))
                    Else
                        Node.SetAttribute("OrderPriority", "")
                    End If
                    XmlDoc.DocumentElement.AppendChild(Node)
                Next DR
                ' For example, one row gives <SupplierList><Supplier SupplierName="..."
                ' SupplierCode="..." City="" .../></SupplierList>.
                Result = XmlDoc.OuterXml
            Else
                ' An empty list returns plain text instead of XML, so the caller must tell the two
                ' apart.
                Result = "You didnt select any prefered supplier"
            End If
        ElseIf flag = 2 Then
            Try
                Con = PharmaNet.Helper.GetConnectionFromSession
                ' Single quotes in SupplierCode are doubled to fit the quoted filter. If a
                ' matching row loads, the supplier is left unchanged.
                PS = New PNetPreferedSupplier("CustomerCode='" & Session("UniversalCustomerCode") & "' and SupplierCode='" & Replace(SupplierCode, "'", "''") & "'", Con)
                Result = "This Supplier allready in your list"
            Catch ex As PNetPreferedSupplierNotFoundException
                PS = New PNetPreferedSupplier(Con)
                Count = PS.GetCount(Session("UniversalCustomerCode"))
                PS.CustomerCode = Session("UniversalCustomerCode")
                PS.SupplierCode = SupplierCode
                ' New suppliers go to the end of the order: with 3 existing rows, OrderPriority
                ' becomes 4.
                PS.OrderPriority = Count + 1
                PS.Update()
                Result = "Added Successfully"
            Catch ex As Exception
                Throw
            End Try

        ElseIf flag = 3 Then
            Con = PharmaNet.Helper.GetConnectionFromSession
            PS = New PNetPreferedSupplier(Con)
            PS.DeletePreferedSuppliers(Session("UniversalCustomerCode"), DelSupplierCode)
            Result = "Deleted Successfully"
        End If
        Catch ex As Exception
            ' The HTML-encoded message becomes the whole response body.
            Result = Server.HtmlEncode(ex.Message)
        End Try
        Response.Write(Result)
        ' Ending the response here keeps page markup out of the output, so the caller receives
        ' only Result.
        Response.End()
    End Sub

End Class
