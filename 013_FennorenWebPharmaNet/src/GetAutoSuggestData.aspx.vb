Imports System
Imports System.Data
Imports System.Collections
Imports Fennoren.PNet
Imports System.Web
Imports System.Web.UI

''' <summary>
''' Each request returns an HTML fragment of suggestion menu items, not a full page. Page_Load fills
''' the fields below from the query string. LoadMenuItems then picks a loader by DataType, the
''' loader turns the rows of one result set into ASB.ASBMenuItem objects, and
''' ASB.AutoSuggestBox.GenMenuItemsHtml renders them. The fields are set once per request in
''' Page_Load and only read by the loaders, so a loader used before Page_Load runs sees default
''' values.
''' </summary>
Public Class GetAutoSuggestData
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Id of the client text box the suggestions belong to; it is passed unchanged to
    ''' GenMenuItemsHtml.
    ''' </summary>
    Dim msTextBoxID As String
    Dim msMenuDivID As String
    ''' <summary>
    ''' Chooses the loader in LoadMenuItems; a value not listed there ends in an
    ''' ApplicationException whose message is written back to the client.
    ''' </summary>
    Dim msDataType As String
    ''' <summary>
    ''' Convert.ToInt32 gives 0 when NumMenuItems is absent. Besides going to GenMenuItemsHtml, it
    ''' sets the row limit of the text query in LoadPNetWProductsOLD as n + 1.
    ''' </summary>
    Dim mnNumMenuItems As Integer
    ''' <summary>
    ''' Convert.ToBoolean accepts "True" or "False" in any letter case and gives False when the
    ''' parameter is absent; any other text raises FormatException.
    ''' </summary>
    Dim mbIncludeMoreMenuItem As Boolean
    ''' <summary>
    ''' Carries more than a label. Several loaders read it as their filter, either whole (a supplier
    ''' or wholesaler code) or split on "|" into two codes, e.g. "D3|W9". Its text therefore has to
    ''' match the format the chosen DataType expects.
    ''' </summary>
    Dim msMoreMenuItemLabel As String
    Dim msMenuItemCSSClass As String
    ''' <summary>
    ''' The prefix typed by the user; every loader doubles its single quotes before passing it on.
    ''' </summary>
    Dim msKeyword As String
    ''' <summary>
    ''' One-based page number forwarded to the paged loaders; it falls back to 1 when the client
    ''' sends nothing usable.
    ''' </summary>
    Dim mnPageNo As Integer
#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Fills the per-request fields, builds the menu items and writes the rendered HTML straight to
    ''' the response. The query-string conversions run before the Try, so a malformed NumMenuItems,
    ''' IncludeMoreMenuItem or PageNo value is not handled by the Catch below.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Marks the response as not cacheable, so each repeated request for the same keyword and
        ' page reaches the server instead of being answered from a cache.
        Response.Cache.SetCacheability(HttpCacheability.NoCache)
        msTextBoxID = Request.QueryString("TextBoxID")
        msMenuDivID = Request.QueryString("MenuDivID")
        msDataType = Request.QueryString("DataType")
        mnNumMenuItems = Convert.ToInt32(Request.QueryString("NumMenuItems"))
        mbIncludeMoreMenuItem = Convert.ToBoolean(Request.QueryString("IncludeMoreMenuItem"))
        msMoreMenuItemLabel = Request.QueryString("MoreMenuItemLabel")
        msMenuItemCSSClass = Request.QueryString("MenuItemCSSClass")
        ' The client may send the literal text "undefined" for the page, and removing it makes
        ' that case look empty. Example: "undefined" becomes "" and gives page 1, while "3" goes
        ' to the Else branch.
        If Request.QueryString("PageNo").Replace("undefined", "") = "" Then
            mnPageNo = 1
        Else
            ' Visual Basic's implicit conversion turns the string into an Integer, so "3" becomes
            ' 3, while non-numeric text raises InvalidCastException outside the Try.
            mnPageNo = Request.QueryString("PageNo")
        End If
        msKeyword = Request.QueryString("Keyword")
        Try
            ' A failure inside a loader arrives here as an ApplicationException that carries only
            ' the original message.
            Dim MenuItemColl As ArrayList = LoadMenuItems()
            ' The list goes to GenMenuItemsHtml together with the text box id, the item count, the
            ' "more" flag and label, and the CSS class. The string it returns is what the client
            ' receives.
            Dim strHtml As String = ASB.AutoSuggestBox.GenMenuItemsHtml(MenuItemColl, msTextBoxID, mnNumMenuItems, mbIncludeMoreMenuItem, msMoreMenuItemLabel, msMenuItemCSSClass)
            Response.Write(strHtml)
        Catch exp As Exception
            ' On failure the body is the HTML-encoded error message instead of menu markup, so any
            ' markup characters in the message are shown as text.
            Response.Write(HttpUtility.HtmlEncode(exp.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Maps the DataType string to one loader and passes the keyword field to it. Some keys share a
    ''' loader: PNetWLProductsOLD uses the loader of PNetWProductsOLD, PNetWLProducts that of
    ''' PNetWProducts, and PNetOrdProd4NonMembers that of PNetOrderProducts. Each of those pairs
    ''' gives identical results for identical input.
    ''' </summary>
    Function LoadMenuItems() As ArrayList
        Select Case msDataType
            Case "Manufacturers"
                Return LoadManufacturers(msKeyword)
            Case "Suppliers"
                Return LoadSuppliers(msKeyword)
            Case "Distributors"
                Return LoadDistributors(msKeyword)
            Case "UniversalProductsOLD"
                Return LoadUniversalProductsOLD(msKeyword)
            Case "UniversalProducts"
                Return LoadUniversalProducts(msKeyword)
            Case "ProductList4SS"
                Return LoadProductList4SS(msKeyword)
            Case "PNetWProductsOLD"
                Return LoadPNetWProductsOLD(msKeyword)
            Case "PNetWProducts"
                Return LoadPNetWProducts(msKeyword)
            Case "PNetWLProductsOLD"
                Return LoadPNetWProductsOLD(msKeyword)
            Case "PNetWLProducts"
                Return LoadPNetWProducts(msKeyword)
            Case "PNetOrderProducts"
                Return LoadPNetOrderProducts(msKeyword)
            Case "PNetOrdProd4NonMembers"
                Return LoadPNetOrderProducts(msKeyword)
            Case "PNetSupplierList"
                Return LoadPNetSupplierList(msKeyword)
            Case "Drugs"
                Return LoadDrugs(msKeyword)
            Case "DrugStrength"
                Return LoadDrugStrength(msKeyword)
            Case "ProductList4Wholesalers"
                Return LoadProductList4Wholesalers(msKeyword)
            Case "Division4WholeSaler"
                Return LoadDivision4Wholesalers(msKeyword)
            Case "DistributorwiseExecutive"
                Return LoadDistributorwiseExecutive(msKeyword)
            Case "DistributorwiseExecutive4Message"
                Return LoadDistributorwiseExecutive4Messge(msKeyword)
            Case "DivisionwiseExecutive"
                Return LoadDivisionwiseExecutive(msKeyword)
            Case "DivisionwiseExecutiveById"
                Return LoadDivisionwiseExecutiveById(msKeyword)
            Case "DistributorwiseExecutiveById"
                Return LoadDistributorwiseExecutiveById(msKeyword)
            ' An absent DataType compares as an empty string in Visual Basic, matches no case and
            ' also ends here.
            Case Else
                ' The message names the rejected type; Page_Load writes it back to the client
                ' HTML-encoded.
                Dim ae As New ApplicationException("GetAutoSuggestData  Type '" & msDataType & "' is not supported.")
                Throw ae
        End Select
    End Function


    ''' <summary>
    ''' Suggests drug strengths. The DrugStrength column gives both the shown text and the value, so
    ''' the value equals the displayed text without the trailing comma added to the label.
    ''' </summary>
    Function LoadDrugStrength(ByVal Keyword As String) As ArrayList
        ' Drives the alternating row colours: odd counts get Gainsboro and even counts WhiteSmoke,
        ' so items 1, 2 and 3 are Gainsboro, WhiteSmoke and Gainsboro.
        Dim nCount As Integer = 1
        Dim sUnivProductLabel As String
        Dim sUnivProductCode As String
        Dim sRowHtml As String
        Try
            ' Single quotes in the keyword are doubled before it is handed over, e.g. O'Neil
            ' becomes O''Neil. A missing Keyword throws at this call, inside the Try, and reaches
            ' the client as a wrapped message.
            Dim dsUniversalProducts As DataSet = Helper.GetDataSet4StoredProcedure("ssp_AList4DrugStrength", Keyword.Replace("'", "''"))
            ' Only a Nothing result counts as failure; a DataSet whose first table has no rows
            ' gives an empty list.
            If Not dsUniversalProducts Is Nothing Then
                Dim arOptions As New ArrayList
                Dim drUniversalProducts As DataRow
                For Each drUniversalProducts In dsUniversalProducts.Tables(0).Rows
                    sUnivProductLabel = drUniversalProducts("DrugStrength")
                    ' Value gets the plain strength text, not HTML-encoded; only the Label text is
                    ' encoded.
                    sUnivProductCode = drUniversalProducts("DrugStrength")

                    ' Each item gets its own one-row table because every Label is a separate
                    ' markup fragment.
                    sRowHtml = "<table border=0 width=225px style='FONT-SIZE: xx-small; FONT-FAMILY: ms sans serif'>"
                    sRowHtml = sRowHtml & IIf(nCount Mod 2 <> 0, "<tr align='justify' bgcolor=Gainsboro>", "<tr align='justify' bgcolor=WhiteSmoke>")
                    sRowHtml = sRowHtml & "<td width=100% nowrap=true align=left><font color=black>" & HttpUtility.HtmlEncode(sUnivProductLabel) & ",</font></td>"
                    sRowHtml = sRowHtml & "</tr></table>"
                    Dim amiProduct As New ASB.ASBMenuItem
                    amiProduct.Label = sRowHtml
                    amiProduct.Value = sUnivProductCode
                    arOptions.Add(amiProduct)
                    nCount = nCount + 1
                Next
                ' The list may be empty, and GenMenuItemsHtml then receives an empty ArrayList.
                Return arOptions
            Else
                ' This throw is inside the Try, so the Catch below catches it and wraps it again
                ' with the same message.
                Throw New ApplicationException("Nothing is returned for given query")
            End If
        Catch exp As Exception
            ' Wrapping keeps only the message, so the stack trace and the original exception type
            ' do not reach Page_Load.
            Throw New ApplicationException(exp.Message)
        End Try
    End Function
    ''' <summary>
    ''' Suggests drugs from the first table returned for the quote-doubled keyword: DrugName is
    ''' displayed and DrugCode becomes the value.
    ''' </summary>
    Function LoadDrugs(ByVal Keyword As String) As ArrayList
        Dim nCount As Integer = 1
        Dim sUnivProductLabel As String
        Dim sUnivProductCode As String
        Dim sRowHtml As String
        Try
            Dim dsUniversalProducts As DataSet = Helper.GetDataSet4StoredProcedure("ssp_AList4Drugs", Keyword.Replace("'", "''"))
            If Not dsUniversalProducts Is Nothing Then
                Dim arOptions As New ArrayList
                Dim drUniversalProducts As DataRow
                For Each drUniversalProducts In dsUniversalProducts.Tables(0).Rows
                    ' A DBNull in DrugName or DrugCode fails the conversion to String and ends the
                    ' whole list with an error instead of skipping the row.
                    sUnivProductLabel = drUniversalProducts("DrugName")
                    sUnivProductCode = drUniversalProducts("DrugCode")

                    sRowHtml = "<table border=0 width=225px style='FONT-SIZE: xx-small; FONT-FAMILY: ms sans serif'>"
                    sRowHtml = sRowHtml & IIf(nCount Mod 2 <> 0, "<tr align='justify' bgcolor=Gainsboro>", "<tr align='justify' bgcolor=WhiteSmoke>")
                    sRowHtml = sRowHtml & "<td width=100% nowrap=true align=left><font color=black>" & HttpUtility.HtmlEncode(sUnivProductLabel) & ",</font></td>"
                    sRowHtml = sRowHtml & "</tr></table>"
                    Dim amiProduct As New ASB.ASBMenuItem
                    amiProduct.Label = sRowHtml
                    amiProduct.Value = sUnivProductCode
                    arOptions.Add(amiProduct)
                    nCount = nCount + 1
                Next
                Return arOptions
            Else
                Throw New ApplicationException("Nothing is returned for given query")
            End If
        Catch exp As Exception
            Throw New ApplicationException(exp.Message)
        End Try
    End Function

    ''' <summary>
    ''' Suggests manufacturers by name. The label shows name and code in an 80/20 split, and the
    ''' code is the value.
    ''' </summary>
    Function LoadManufacturers(ByVal Keyword As String) As ArrayList
        Dim nCount As Integer = 1
        Dim sProdLabel As String
        Dim sProdCode As String
        Dim sRowHtml As String
        Try
            ' Only the keyword is passed, so unlike the paged loaders no page number reaches this
            ' procedure.
            Dim dsProducts As DataSet = Helper.GetDataSet4StoredProcedure("ssp_AList4Manufacturers_Namewise", Keyword.Replace("'", "''"))
            If Not dsProducts Is Nothing Then
                Dim arOptions As New ArrayList
                Dim drProducts As DataRow
                For Each drProducts In dsProducts.Tables(0).Rows
                    sProdLabel = drProducts("MfrName")
                    sProdCode = drProducts("MfrCode")
                    sRowHtml = "<table border=0 width=300px style='FONT-SIZE: xx-small; FONT-FAMILY: ms sans serif'>"
                    sRowHtml = sRowHtml & IIf(nCount Mod 2 <> 0, "<tr align='justify' bgcolor=Gainsboro>", "<tr align='justify' bgcolor=WhiteSmoke>")
                    sRowHtml = sRowHtml & "<td width=80% nowrap=true align=left>" & HttpUtility.HtmlEncode(sProdLabel) & ",</td>"
                    sRowHtml = sRowHtml & "<td width=20% nowrap=true>" & HttpUtility.HtmlEncode(sProdCode) & "</td>"
                    sRowHtml = sRowHtml & "</tr></table>"
                    Dim amiProduct As New ASB.ASBMenuItem
                    ' Label holds markup with encoded text, while Value holds the raw code.
                    amiProduct.Label = sRowHtml
                    amiProduct.Value = sProdCode
                    arOptions.Add(amiProduct)
                    nCount = nCount + 1
                Next
                Return arOptions
            Else
                Throw New ApplicationException("Nothing is returned for given query")
            End If
        Catch exp As Exception
            Throw New ApplicationException(exp.Message)
        End Try
    End Function

    ''' <summary>
    ''' Suggests distributors: SubscriberName is shown beside UniversalCustomerCode, and the
    ''' customer code is the value. The row layout matches LoadManufacturers; only the procedure and
    ''' the columns differ.
    ''' </summary>
    Function LoadDistributors(ByVal Keyword As String) As ArrayList
        Dim nCount As Integer = 1
        Dim sDistLabel As String
        Dim sDistCode As String
        Dim sRowHtml As String
        Try
            ' Keyword only, with no page number, as in LoadManufacturers.
            Dim dsProducts As DataSet = Helper.GetDataSet4StoredProcedure("PnSp_AList4Distributors", Keyword.Replace("'", "''"))
            If Not dsProducts Is Nothing Then
                Dim arOptions As New ArrayList
                Dim drProducts As DataRow
                For Each drProducts In dsProducts.Tables(0).Rows
                    sDistLabel = drProducts("SubscriberName")
                    sDistCode = drProducts("UniversalCustomerCode")
                    sRowHtml = "<table border=0 width=300px style='FONT-SIZE: xx-small; FONT-FAMILY: ms sans serif'>"
                    sRowHtml = sRowHtml & IIf(nCount Mod 2 <> 0, "<tr align='justify' bgcolor=Gainsboro>", "<tr align='justify' bgcolor=WhiteSmoke>")
                    sRowHtml = sRowHtml & "<td width=80% nowrap=true align=left>" & HttpUtility.HtmlEncode(sDistLabel) & ",</td>"
                    sRowHtml = sRowHtml & "<td width=20% nowrap=true>" & HttpUtility.HtmlEncode(sDistCode) & "</td>"
                    sRowHtml = sRowHtml & "</tr></table>"
                    Dim amiProduct As New ASB.ASBMenuItem
                    amiProduct.Label = sRowHtml
                    amiProduct.Value = sDistCode
                    arOptions.Add(amiProduct)
                    nCount = nCount + 1
                Next
                Return arOptions
            Else
                Throw New ApplicationException("Nothing is returned for given query")
            End If
        Catch exp As Exception
            Throw New ApplicationException(exp.Message)
        End Try
    End Function

    ''' <summary>
    ''' Suggests suppliers by name, shown with their SupCode; the code becomes the value.
    ''' </summary>
    Function LoadSuppliers(ByVal Keyword As String) As ArrayList
        Dim nCount As Integer = 1
        Dim sProdLabel As String
        Dim sProdCode As String
        Dim sRowHtml As String
        Try
            Dim dsProducts As DataSet = Helper.GetDataSet4StoredProcedure("ssp_AList4Suppliers_Namewise", Keyword.Replace("'", "''"))
            If Not dsProducts Is Nothing Then
                Dim arOptions As New ArrayList
                Dim drProducts As DataRow
                For Each drProducts In dsProducts.Tables(0).Rows
                    sProdLabel = drProducts("SupName")
                    sProdCode = drProducts("SupCode")
                    sRowHtml = "<table border=0 width=300px style='FONT-SIZE: xx-small; FONT-FAMILY: ms sans serif'>"
                    sRowHtml = sRowHtml & IIf(nCount Mod 2 <> 0, "<tr align='justify' bgcolor=Gainsboro>", "<tr align='justify' bgcolor=WhiteSmoke>")
                    sRowHtml = sRowHtml & "<td width=80% nowrap=true align=left>" & HttpUtility.HtmlEncode(sProdLabel) & ",</td>"
                    sRowHtml = sRowHtml & "<td width=20% nowrap=true>" & HttpUtility.HtmlEncode(sProdCode) & "</td>"
                    sRowHtml = sRowHtml & "</tr></table>"
                    Dim amiProduct As New ASB.ASBMenuItem
                    amiProduct.Label = sRowHtml
                    amiProduct.Value = sProdCode
                    arOptions.Add(amiProduct)
                    nCount = nCount + 1
                Next
                Return arOptions
            Else
                Throw New ApplicationException("Nothing is returned for given query")
            End If
        Catch exp As Exception
            Throw New ApplicationException(exp.Message)
        End Try
    End Function
    ''' <summary>
    ''' Unpaged product lookup that calls the same procedure as LoadUniversalProducts with the
    ''' keyword alone. It shows ProductName with UnitDescription, while ProductCode is the value and
    ''' is not displayed.
    ''' </summary>
    Function LoadUniversalProductsOLD(ByVal Keyword As String) As ArrayList
        Dim nCount As Integer = 1
        Dim sUnivProductLabel As String
        Dim sUnivProductCode As String
        Dim sRowHtml As String
        Dim sUnitDescription As String

        Try
            Dim dsUniversalProducts As DataSet = Helper.GetDataSet4StoredProcedure("ssp_AList4UniversalProducts", Keyword.Replace("'", "''"))
            If Not dsUniversalProducts Is Nothing Then
                Dim arOptions As New ArrayList
                Dim drUniversalProducts As DataRow
                For Each drUniversalProducts In dsUniversalProducts.Tables(0).Rows
                    sUnivProductLabel = drUniversalProducts("ProductName")
                    sUnivProductCode = drUniversalProducts("ProductCode")
                    ' UnitDescription is read only for display; a DBNull in it, as in the other
                    ' two columns, stops the whole list.
                    sUnitDescription = drUniversalProducts("UnitDescription")

                    sRowHtml = "<table border=0 width=300px style='FONT-SIZE: xx-small; FONT-FAMILY: ms sans serif'>"
                    sRowHtml = sRowHtml & IIf(nCount Mod 2 <> 0, "<tr align='justify' bgcolor=Gainsboro>", "<tr align='justify' bgcolor=WhiteSmoke>")
                    sRowHtml = sRowHtml & "<td width=80% nowrap=true align=left><font color=black>" & HttpUtility.HtmlEncode(sUnivProductLabel) & ",</font></td>"
                    sRowHtml = sRowHtml & "<td width=20% nowrap=true><font color=black>" & HttpUtility.HtmlEncode(sUnitDescription) & "</font></td>"
                    sRowHtml = sRowHtml & "</tr></table>"
                    Dim amiProduct As New ASB.ASBMenuItem
                    amiProduct.Label = sRowHtml
                    amiProduct.Value = sUnivProductCode
                    arOptions.Add(amiProduct)
                    nCount = nCount + 1
                Next
                Return arOptions
            Else
                Throw New ApplicationException("Nothing is returned for given query")
            End If
        Catch exp As Exception
            Throw New ApplicationException(exp.Message)
        End Try
    End Function
    ''' <summary>
    ''' Paged product lookup: mnPageNo is passed after the keyword, so the client's page number
    ''' reaches the procedure. Display and value are the same as in LoadUniversalProductsOLD.
    ''' </summary>
    Function LoadUniversalProducts(ByVal Keyword As String) As ArrayList
        Dim nCount As Integer = 1
        Dim sUnivProductLabel As String
        Dim sUnivProductCode As String
        Dim sRowHtml As String
        Dim sUnitDescription As String

        Try
            Dim dsUniversalProducts As DataSet = Helper.GetDataSet4StoredProcedure("ssp_AList4UniversalProducts", Keyword.Replace("'", "''"), mnPageNo)
            If Not dsUniversalProducts Is Nothing Then
                Dim arOptions As New ArrayList
                Dim drUniversalProducts As DataRow
                For Each drUniversalProducts In dsUniversalProducts.Tables(0).Rows
                    sUnivProductLabel = drUniversalProducts("ProductName")
                    sUnivProductCode = drUniversalProducts("ProductCode")
                    sUnitDescription = drUniversalProducts("UnitDescription")

                    sRowHtml = "<table border=0 width=300px style='FONT-SIZE: xx-small; FONT-FAMILY: ms sans serif'>"
                    sRowHtml = sRowHtml & IIf(nCount Mod 2 <> 0, "<tr align='justify' bgcolor=Gainsboro>", "<tr align='justify' bgcolor=WhiteSmoke>")
                    sRowHtml = sRowHtml & "<td width=80% nowrap=true align=left><font color=black>" & HttpUtility.HtmlEncode(sUnivProductLabel) & ",</font></td>"
                    sRowHtml = sRowHtml & "<td width=20% nowrap=true><font color=black>" & HttpUtility.HtmlEncode(sUnitDescription) & "</font></td>"
                    sRowHtml = sRowHtml & "</tr></table>"
                    Dim amiProduct As New ASB.ASBMenuItem
                    amiProduct.Label = sRowHtml
                    amiProduct.Value = sUnivProductCode
                    arOptions.Add(amiProduct)
                    nCount = nCount + 1
                Next
                Return arOptions
            Else
                Throw New ApplicationException("Nothing is returned for given query")
            End If
        Catch exp As Exception
            Throw New ApplicationException(exp.Message)
        End Try
    End Function

    ''' <summary>
    ''' Suggests products in a single-column layout: only ProductName is displayed and ProductCode
    ''' is the value.
    ''' </summary>
    Function LoadProductList4SS(ByVal Keyword As String) As ArrayList
        Dim nCount As Integer = 1
        Dim sSSProdLabel As String
        Dim sSSProdCode As String
        Dim sRowHtml As String
        Try
            ' Keyword only, with no page number.
            Dim dsProdList4SS As DataSet = Helper.GetDataSet4StoredProcedure("ssp_AlList4ProductList4SS", Keyword.Replace("'", "''"))
            If Not dsProdList4SS Is Nothing Then
                Dim arOptions As New ArrayList
                Dim drProdList4SS As DataRow
                For Each drProdList4SS In dsProdList4SS.Tables(0).Rows
                    sSSProdLabel = drProdList4SS("ProductName")
                    sSSProdCode = drProdList4SS("ProductCode")
                    sRowHtml = "<table border=0 width=300px style='FONT-SIZE: xx-small; FONT-FAMILY: ms sans serif'>"
                    sRowHtml = sRowHtml & IIf(nCount Mod 2 <> 0, "<tr align='justify' bgcolor=Gainsboro>", "<tr align='justify' bgcolor=WhiteSmoke>")
                    sRowHtml = sRowHtml & "<td width=80% nowrap=true align=left><font color=black>" & HttpUtility.HtmlEncode(sSSProdLabel) & ",</font></td>"
                    sRowHtml = sRowHtml & "</tr></table>"
                    Dim amiProduct As New ASB.ASBMenuItem
                    amiProduct.Label = sRowHtml
                    amiProduct.Value = sSSProdCode
                    arOptions.Add(amiProduct)
                    nCount = nCount + 1
                Next
                Return arOptions
            Else
                Throw New ApplicationException("Nothing is returned for given query")
            End If
        Catch exp As Exception
            Throw New ApplicationException(exp.Message)
        End Try
    End Function

    ''' <summary>
    ''' Builds SQL text instead of calling a procedure. The row count is mnNumMenuItems + 1, the
    ''' name must start with the keyword, and the supplier code comes from msMoreMenuItemLabel.
    ''' Example: NumMenuItems 10, Keyword "Par" and label "S01" give SELECT TOP 11 ... WHERE
    ''' (ProductName LIKE 'Par%') AND (SupplierCode='S01').
    ''' </summary>
    Function LoadPNetWProductsOLD(ByVal Keyword As String) As ArrayList
        Dim nCount As Integer = 1
        Dim sProdLabel As String
        Dim sProdCode As String
        Dim sSupCode As String
        Dim sRowHtml As String
        Try
            ' + binds tighter than &, so the count is added before concatenation. Both values
            ' placed inside quotes have their single quotes doubled first.
            Dim sQuery As String = "SELECT TOP " & mnNumMenuItems + 1 & " ProductName as ProductName, ProductCode as ProductCode" & _
            " FROM PNetWProducts" & _
            " WHERE (ProductName LIKE '" & Keyword.Replace("'", "''") & "%')" & _
            " AND (SupplierCode='" & msMoreMenuItemLabel.Replace("'", "''") & "')"
            ' If NumMenuItems was absent it is 0 here and the query asks for TOP 1.
            Dim dsProducts As DataSet = Helper.GetDataSet4Query(sQuery)
            If Not dsProducts Is Nothing Then
                Dim arOptions As New ArrayList
                Dim drProducts As DataRow
                For Each drProducts In dsProducts.Tables(0).Rows
                    sProdLabel = drProducts("ProductName")
                    sProdCode = drProducts("ProductCode")

                    ' These rows show only the name, without the trailing comma the other product
                    ' loaders add.
                    sRowHtml = "<table border=0 width=250px style='FONT-SIZE: xx-small; FONT-FAMILY: ms sans serif'>"
                    sRowHtml = sRowHtml & IIf(nCount Mod 2 <> 0, "<tr align='justify' bgcolor=Gainsboro>", "<tr align='justify' bgcolor=WhiteSmoke>")
                    sRowHtml = sRowHtml & "<td width=80% nowrap=true align=left><font color=black>" & HttpUtility.HtmlEncode(sProdLabel) & "</font></td>"
                    sRowHtml = sRowHtml & "</tr></table>"
                    Dim amiProduct As New ASB.ASBMenuItem
                    amiProduct.Label = sRowHtml
                    amiProduct.Value = sProdCode
                    arOptions.Add(amiProduct)
                    nCount = nCount + 1
                Next
                Return arOptions
            Else
                Throw New ApplicationException("Nothing is returned for given query")
            End If
        Catch exp As Exception
            Throw New ApplicationException(exp.Message)
        End Try
    End Function
    ''' <summary>
    ''' Paged products for one supplier; the keyword, mnPageNo and the supplier code from
    ''' msMoreMenuItemLabel are passed in that order. It shares the display and value of
    ''' LoadPNetWProductsOLD and serves both PNetWProducts and PNetWLProducts.
    ''' </summary>
    Function LoadPNetWProducts(ByVal Keyword As String) As ArrayList
        Dim nCount As Integer = 1
        Dim sProdLabel As String
        Dim sProdCode As String
        Dim sSupCode As String
        Dim sRowHtml As String
        Try
            Dim dsProducts As DataSet = Helper.GetDataSet4StoredProcedure("ssp_AList4PNetWProductsInSupCodeWise", Keyword.Replace("'", "''"), mnPageNo, msMoreMenuItemLabel)
            If Not dsProducts Is Nothing Then
                Dim arOptions As New ArrayList
                Dim drProducts As DataRow
                For Each drProducts In dsProducts.Tables(0).Rows
                    sProdLabel = drProducts("ProductName")
                    sProdCode = drProducts("ProductCode")

                    sRowHtml = "<table border=0 width=250px style='FONT-SIZE: xx-small; FONT-FAMILY: ms sans serif'>"
                    sRowHtml = sRowHtml & IIf(nCount Mod 2 <> 0, "<tr align='justify' bgcolor=Gainsboro>", "<tr align='justify' bgcolor=WhiteSmoke>")
                    sRowHtml = sRowHtml & "<td width=80% nowrap=true align=left><font color=black>" & HttpUtility.HtmlEncode(sProdLabel) & "</font></td>"
                    sRowHtml = sRowHtml & "</tr></table>"
                    Dim amiProduct As New ASB.ASBMenuItem
                    amiProduct.Label = sRowHtml
                    amiProduct.Value = sProdCode
                    arOptions.Add(amiProduct)
                    nCount = nCount + 1
                Next
                Return arOptions
            Else
                Throw New ApplicationException("Nothing is returned for given query")
            End If
        Catch exp As Exception
            Throw New ApplicationException(exp.Message)
        End Try
    End Function
    ''' <summary>
    ''' Paged order-entry product lookup for one supplier, serving PNetOrderProducts and
    ''' PNetOrdProd4NonMembers. The value packs the code and the MRP into one string, so a single
    ''' pick delivers both.
    ''' </summary>
    Function LoadPNetOrderProducts(ByVal Keyword As String) As ArrayList
        Dim nCount As Integer = 1
        Dim sProdLabel As String
        Dim sProdCode As String
        Dim sSupCode As String
        Dim sRowHtml As String
        Dim nMrp As Double
        Try
            Dim dsProducts As DataSet = Helper.GetDataSet4StoredProcedure("ssp_AList4PNetOrdProd4SupCodeWise", Keyword.Replace("'", "''"), mnPageNo, msMoreMenuItemLabel)
            If Not dsProducts Is Nothing Then
                Dim arOptions As New ArrayList
                Dim drProducts As DataRow
                For Each drProducts In dsProducts.Tables(0).Rows
                    sProdLabel = drProducts("ProductName")
                    ' A null code becomes an empty string instead of failing the String
                    ' conversion, so the product still appears.
                    If Not IsDBNull(drProducts("ProductCode")) Then
                        sProdCode = drProducts("ProductCode")
                    Else
                        sProdCode = ""
                    End If
                    ' A null MRP becomes 0, for the same reason.
                    If Not IsDBNull(drProducts("MRP")) Then
                        nMrp = drProducts("MRP")
                    Else
                        nMrp = 0
                    End If

                    sRowHtml = "<table border=0 width=200px style='FONT-SIZE: xx-small; FONT-FAMILY: ms sans serif'>"
                    sRowHtml = sRowHtml & IIf(nCount Mod 2 <> 0, "<tr align='justify' bgcolor=Gainsboro>", "<tr align='justify' bgcolor=WhiteSmoke>")
                    sRowHtml = sRowHtml & "<td width=100% nowrap=true align=left><font color=black>" & HttpUtility.HtmlEncode(sProdLabel) & "</font></td>"
                    sRowHtml = sRowHtml & "</tr></table>"
                    Dim amiProduct As New ASB.ASBMenuItem
                    amiProduct.Label = sRowHtml
                    ' Example: code A12 with MRP 45.5 gives "A12|45.5", a null MRP gives "A12|0"
                    ' and a null code gives "|45.5". Splitting on "|" recovers both parts.
                    amiProduct.Value = sProdCode & "|" & nMrp
                    arOptions.Add(amiProduct)
                    nCount = nCount + 1
                Next
                Return arOptions
            Else
                Throw New ApplicationException("Nothing is returned for given query")
            End If
        Catch exp As Exception
            Throw New ApplicationException(exp.Message)
        End Try
    End Function
    ''' <summary>
    ''' Paged supplier lookup that shows only the name but packs code, city, district and state into
    ''' the value.
    ''' </summary>
    Function LoadPNetSupplierList(ByVal Keyword As String) As ArrayList
        Dim nCount As Integer = 1
        Dim sCity As String
        Dim sDistrict As String
        Dim sState As String
        Dim sRowHtml As String
        Dim sSupplierName As String
        Dim sSupplierCode As String
        Try
            ' Only keyword and page are passed, so the result is not limited to one supplier code.
            Dim dsSupplierList As DataSet = Helper.GetDataSet4StoredProcedure("ssp_AList4Suppliers", Keyword.Replace("'", "''"), mnPageNo)
            If Not dsSupplierList Is Nothing Then
                Dim arOptions As New ArrayList
                Dim drSuppliers As DataRow
                For Each drSuppliers In dsSupplierList.Tables(0).Rows
                    ' SupplierName and SupplierCode are read without a null check, so a null in
                    ' either stops the list; the three location columns below are checked.
                    sSupplierName = drSuppliers("SupplierName")
                    sSupplierCode = drSuppliers("SupplierCode")
                    If Not IsDBNull(drSuppliers("City")) Then
                        sCity = drSuppliers("City")
                    Else
                        sCity = ""
                    End If
                    If Not IsDBNull(drSuppliers("District")) Then
                        sDistrict = drSuppliers("District")
                    Else
                        sDistrict = ""
                    End If
                    If Not IsDBNull(drSuppliers("State")) Then
                        sState = drSuppliers("State")
                    Else
                        sState = ""
                    End If

                    sRowHtml = "<table border=0 width=200px style='FONT-SIZE: xx-small; FONT-FAMILY: ms sans serif'>"
                    sRowHtml = sRowHtml & IIf(nCount Mod 2 <> 0, "<tr align='justify' bgcolor=Gainsboro>", "<tr align='justify' bgcolor=WhiteSmoke>")
                    sRowHtml = sRowHtml & "<td width=100% nowrap=true align=left><font color=black>" & HttpUtility.HtmlEncode(sSupplierName) & "</font></td>"
                    sRowHtml = sRowHtml & "</tr></table>"
                    Dim amiProduct As New ASB.ASBMenuItem
                    amiProduct.Label = sRowHtml
                    ' Four fields are joined by "|", with empty strings for null parts. Example:
                    ' code S7 with no district gives "S7|CityA||StateB". The field count stays
                    ' four, so each part keeps its position.
                    amiProduct.Value = sSupplierCode & "|" & sCity & "|" & sDistrict & "|" & sState
                    arOptions.Add(amiProduct)
                    nCount = nCount + 1
                Next
                Return arOptions
            Else
                Throw New ApplicationException("Nothing is returned for given query")
            End If
        Catch exp As Exception
            Throw New ApplicationException(exp.Message)
        End Try
    End Function

    ''' <summary>
    ''' Lists a wholesaler's products within one division over a DbConnection built from the
    ''' session's ConnectionKey, not through the Helper dataset calls. msMoreMenuItemLabel must hold
    ''' two "|"-separated parts, and the second is the division code. Once assigned, the connection
    ''' is closed in Finally on every path.
    ''' </summary>
    Function LoadProductList4Wholesalers(ByVal Keyword As String) As ArrayList
        ' Declared outside the Try so Finally can reach it. It stays Nothing until
        ' GetWSalConnection returns, so a failure there skips the Close.
        Dim cn As Data.Common.DbConnection
        Try
            Dim sKBProdLabel As String
            Dim sKBProdCode As String
            Dim sRowHtml As String
            Dim nCount As Integer = 1
            Dim sMsg As String = ""
            Dim sDivision As String = msMoreMenuItemLabel.Split("|")(0)

            ' Which connection is used depends on the value stored under ConnectionKey in the
            ' current session.
            cn = Helper.GetWSalConnection(Session("ConnectionKey"))
            cn.Open()

            Dim adapter As Data.Common.DbDataAdapter
            Dim command As Data.Common.DbCommand
            Dim dsKBProdList As DataSet

            command = Helper.GetCommand()
            With command
                .Connection = cn
                .CommandText = "PnSp_GetProduct4Wholesaler"
                .CommandType = CommandType.StoredProcedure
            End With

            Dim parameter As Data.Common.DbParameter
            parameter = Helper.GetParameter
            parameter.ParameterName = Helper.GetParamChar & "DivCode"
            ' Index 1 of the split label is the division code, e.g. "X|D7" gives D7. A label
            ' without "|" has only index 0 and raises IndexOutOfRangeException, reported like any
            ' other error.
            parameter.Value = msMoreMenuItemLabel.Split("|")(1)
            command.Parameters.Add(parameter)

            parameter = Helper.GetParameter
            parameter.ParameterName = Helper.GetParamChar & "DB"
            ' The database name comes from a second GetWSalConnection call for the same key; only
            ' its Database property is read, and that connection is not opened here.
            parameter.Value = Helper.GetWSalConnection(Session("ConnectionKey")).Database
            command.Parameters.Add(parameter)

            parameter = Helper.GetParameter
            parameter.ParameterName = Helper.GetParamChar & "Keyword"
            parameter.Value = Keyword.Replace("'", "''")
            command.Parameters.Add(parameter)

            parameter = Helper.GetParameter
            parameter.ParameterName = Helper.GetParamChar & "PageNo"
            ' Unlike in the executive loaders, PageNo is built through the same GetParameter steps
            ' as the other parameters.
            parameter.Value = mnPageNo
            command.Parameters.Add(parameter)

            adapter = Helper.GetDataAdapter
            dsKBProdList = New Data.DataSet

            adapter.SelectCommand = command
            ' The connection was opened before Fill, so Fill leaves it open and Finally closes it.
            adapter.Fill(dsKBProdList)

            If Not dsKBProdList Is Nothing Then
                Dim arOptions As New ArrayList
                Dim drKBProdList As Data.DataRow
                For Each drKBProdList In dsKBProdList.Tables(0).Rows
                    ' Both columns are displayed, each followed by a comma, and only the code
                    ' becomes the value.
                    sKBProdLabel = drKBProdList("ProductName")
                    sKBProdCode = drKBProdList("ProductCode")
                    sRowHtml = "<table border=0 width=200px style='FONT-SIZE: xx-small; FONT-FAMILY: ms sans serif'>"
                    sRowHtml = sRowHtml & IIf(nCount Mod 2 <> 0, "<tr align='justify' bgcolor=Gainsboro>", "<tr align='justify' bgcolor=WhiteSmoke>")
                    sRowHtml = sRowHtml & "<td width=80% nowrap=true align=left><font color=black>" & HttpUtility.HtmlEncode(sKBProdLabel) & ",</font></td>"
                    sRowHtml = sRowHtml & "<td width=20% nowrap=true align=left><font color=black>" & HttpUtility.HtmlEncode(sKBProdCode) & ",</font></td>"
                    sRowHtml = sRowHtml & "</tr></table>"
                    Dim amiProduct As New ASB.ASBMenuItem
                    amiProduct.Label = sRowHtml
                    amiProduct.Value = sKBProdCode
                    arOptions.Add(amiProduct)
                    nCount = nCount + 1
                Next
                Return arOptions
            Else
                Throw New ApplicationException("Nothing is returned for given query")
            End If
        Catch exp As Exception
            Throw New ApplicationException(exp.Message)
        Finally
            ' This also runs after the Return inside the Try, so the list is complete before the
            ' connection closes.
            If Not cn Is Nothing Then cn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Lists the divisions of the wholesaler behind the session's ConnectionKey, paged, with
    ''' DivisionName shown beside DivisionCode and the code as value. Only DB, Keyword and PageNo
    ''' are sent, so no part of msMoreMenuItemLabel reaches the procedure.
    ''' </summary>
    Function LoadDivision4Wholesalers(ByVal Keyword As String) As ArrayList
        Dim cn As Data.Common.DbConnection
        Try

            Dim sKBProdLabel As String
            Dim sKBProdCode As String
            Dim sRowHtml As String
            Dim nCount As Integer = 1
            Dim sMsg As String = ""
            Dim sDivision As String = msMoreMenuItemLabel
            cn = Helper.GetWSalConnection(Session("ConnectionKey"))
            cn.Open()

            Dim adapter As Data.Common.DbDataAdapter
            Dim command As Data.Common.DbCommand
            Dim dsKBProdList As DataSet

            command = Helper.GetCommand()
            With command
                .Connection = cn
                .CommandText = "PnSp_GetDivision4Wholesaler"
                .CommandType = CommandType.StoredProcedure
            End With

            Dim parameter As Data.Common.DbParameter
            parameter = Helper.GetParameter
            parameter.ParameterName = Helper.GetParamChar & "DB"
            ' As in LoadProductList4Wholesalers, the database name comes from a separate, unopened
            ' connection for the same key.
            parameter.Value = Helper.GetWSalConnection(Session("ConnectionKey")).Database
            command.Parameters.Add(parameter)

            parameter = Helper.GetParameter
            parameter.ParameterName = Helper.GetParamChar & "Keyword"
            parameter.Value = Keyword.Replace("'", "''")
            command.Parameters.Add(parameter)

            parameter = Helper.GetParameter
            parameter.ParameterName = Helper.GetParamChar & "PageNo"
            parameter.Value = mnPageNo
            command.Parameters.Add(parameter)

            adapter = Helper.GetDataAdapter
            dsKBProdList = New Data.DataSet

            adapter.SelectCommand = command
            adapter.Fill(dsKBProdList)


            If Not dsKBProdList Is Nothing Then
                Dim arOptions As New ArrayList
                Dim drKBProdList As Data.DataRow
                For Each drKBProdList In dsKBProdList.Tables(0).Rows
                    sKBProdLabel = drKBProdList("DivisionName")
                    sKBProdCode = drKBProdList("DivisionCode")
                    sRowHtml = "<table border=0 width=355px style='FONT-SIZE: xx-small; FONT-FAMILY: ms sans serif'>"
                    sRowHtml = sRowHtml & IIf(nCount Mod 2 <> 0, "<tr align='justify' bgcolor=Gainsboro>", "<tr align='justify' bgcolor=WhiteSmoke>")
                    sRowHtml = sRowHtml & "<td width=80% nowrap=true align=left><font color=black>" & HttpUtility.HtmlEncode(sKBProdLabel) & ",</font></td>"
                    sRowHtml = sRowHtml & "<td width=20% nowrap=true align=left><font color=black>" & HttpUtility.HtmlEncode(sKBProdCode) & ",</font></td>"
                    sRowHtml = sRowHtml & "</tr></table>"
                    Dim amiProduct As New ASB.ASBMenuItem
                    amiProduct.Label = sRowHtml
                    amiProduct.Value = sKBProdCode
                    arOptions.Add(amiProduct)
                    nCount = nCount + 1
                Next
                Return arOptions
            Else
                Throw New ApplicationException("Nothing is returned for given query")
            End If
        Catch exp As Exception
            Throw New ApplicationException(exp.Message)
        Finally
            ' The connection is closed whether the list was returned or an error was wrapped.
            If Not cn Is Nothing Then cn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Lists executives for one wholesaler code, taken as the whole of msMoreMenuItemLabel, over
    ''' the connection string in the ConnectionString4SS app setting. Rows show name, user id,
    ''' division name and executive id, and the executive id is the value.
    ''' </summary>
    Function LoadDistributorwiseExecutive(ByVal Keyword As String) As ArrayList
        Dim cn As Data.Common.DbConnection
        Try
            Dim sExeName As String
            Dim sExeCode As String
            Dim sDivCode As String
            Dim sRowHtml As String
            Dim nCount As Integer = 1
            Dim sMsg As String = ""

            ' Helper.GetConnection supplies the connection object, and its connection string is
            ' set from the app setting before Open.
            cn = Helper.GetConnection()
            cn.ConnectionString = System.Configuration.ConfigurationManager.AppSettings("ConnectionString4SS")

            cn.Open()

            Dim adapter As Data.Common.DbDataAdapter
            Dim command As Data.Common.DbCommand
            Dim dsExeList As DataSet

            command = Helper.GetCommand()
            With command
                .Connection = cn
                .CommandText = "PnSp_DistributorwiseExecutive"
                .CommandType = CommandType.StoredProcedure
            End With

            Dim parameter As Data.Common.DbParameter
            parameter = Helper.GetParameter
            parameter.ParameterName = Helper.GetParamChar & "WCode"
            parameter.Value = msMoreMenuItemLabel

            command.Parameters.Add(parameter)

            parameter = Helper.GetParameter
            parameter.ParameterName = Helper.GetParamChar & "Keyword"
            parameter.Value = Keyword.Replace("'", "''")
            command.Parameters.Add(parameter)

            ' PageNo is built by Factory.CreateParameter from the open connection, not through the
            ' Helper.GetParameter steps used for the other two parameters.
            command.Parameters.Add(Factory.CreateParameter(cn, "PageNo", mnPageNo))

            adapter = Helper.GetDataAdapter
            dsExeList = New Data.DataSet

            adapter.SelectCommand = command
            adapter.Fill(dsExeList)

            If Not dsExeList Is Nothing Then
                Dim arOptions As New ArrayList
                Dim drExeList As Data.DataRow
                ' Each row becomes one menu item; a DBNull in Name, ExecutiveID, DivisionName or
                ' UserID stops the whole list.
                For Each drExeList In dsExeList.Tables(0).Rows
                    sExeName = drExeList("Name")
                    sExeCode = drExeList("ExecutiveID")
                    sDivCode = drExeList("DivisionName")
                    Dim sUserID As String = drExeList("UserID")
                    ' The table is 600px wide to fit four columns.
                    sRowHtml = "<table border=0  width=600px; style='FONT-SIZE: xx-small; z-index:-500px; FONT-FAMILY: ms sans serif'>"
                    sRowHtml = sRowHtml & IIf(nCount Mod 2 <> 0, "<tr align='justify' bgcolor=Gainsboro>", "<tr align='justify' bgcolor=WhiteSmoke>")
                    sRowHtml = sRowHtml & "<td width=30% nowrap=true align=left><font color=black>" & HttpUtility.HtmlEncode(sExeName) & ",</font></td>"
                    sRowHtml = sRowHtml & "<td width=25% nowrap=true align=left><font color=black>" & HttpUtility.HtmlEncode(sUserID) & ",</font></td>"
                    sRowHtml = sRowHtml & "<td width=35% nowrap=true align=left><font color=black>" & HttpUtility.HtmlEncode(sDivCode) & "</font></td>"

                    sRowHtml = sRowHtml & "<td width=10% nowrap=true align=left><font color=black>" & HttpUtility.HtmlEncode(sExeCode) & "</font></td>"
                    sRowHtml = sRowHtml & "</tr></table>"
                    Dim amiProduct As New ASB.ASBMenuItem
                    amiProduct.Label = sRowHtml
                    amiProduct.Value = sExeCode
                    arOptions.Add(amiProduct)
                    nCount = nCount + 1
                Next
                Return arOptions
            Else
                Throw New ApplicationException("Nothing is returned for given query")
            End If
        Catch exp As Exception
            Throw New ApplicationException(exp.Message)
        Finally
            If Not cn Is Nothing Then cn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Executives for messages. msMoreMenuItemLabel holds "wholesaler|distributor", e.g. "W9|" when
    ''' there is no distributor. Unlike the other executive loaders, the value is
    ''' "UserID,ExecutiveID".
    ''' </summary>
    Function LoadDistributorwiseExecutive4Messge(ByVal Keyword As String) As ArrayList
        Dim cn As Data.Common.DbConnection
        Try
            Dim sExeName As String
            Dim sExeCode As String
            Dim sDivCode As String
            Dim sRowHtml As String
            Dim nCount As Integer = 1
            Dim sMsg As String = ""

            Dim sMoreMenu() As String = msMoreMenuItemLabel.Split("|")
            Dim sWholeSalerCode As String = sMoreMenu(0)
            ' Index 1 must exist, so the label needs a "|" even when the distributor part is
            ' empty; "W9" alone raises IndexOutOfRangeException.
            Dim sDistributorCode As String = sMoreMenu(1)

            cn = Helper.GetConnection()
            cn.ConnectionString = System.Configuration.ConfigurationManager.AppSettings("ConnectionString4SS")

            cn.Open()

            Dim adapter As Data.Common.DbDataAdapter
            Dim command As Data.Common.DbCommand
            Dim dsExeList As DataSet

            command = Helper.GetCommand()
            With command
                .Connection = cn
                .CommandText = "PnSp_DistributorwiseExecutive4Messages"
                .CommandType = CommandType.StoredProcedure
            End With

            Dim parameter As Data.Common.DbParameter
            parameter = Helper.GetParameter
            parameter.ParameterName = Helper.GetParamChar & "WCode"
            parameter.Value = sWholeSalerCode

            command.Parameters.Add(parameter)

            parameter = Helper.GetParameter
            parameter.ParameterName = Helper.GetParamChar & "DCode"
            ' An empty distributor part is sent as DBNull.Value, not as an empty string, so the
            ' procedure gets a null for that parameter.
            If sDistributorCode <> "" Then
                parameter.Value = sDistributorCode
            Else
                parameter.Value = DBNull.Value
            End If

            command.Parameters.Add(parameter)

            parameter = Helper.GetParameter
            parameter.ParameterName = Helper.GetParamChar & "Keyword"
            parameter.Value = Keyword.Replace("'", "''")
            command.Parameters.Add(parameter)

            command.Parameters.Add(Factory.CreateParameter(cn, "PageNo", mnPageNo))

            adapter = Helper.GetDataAdapter
            dsExeList = New Data.DataSet

            adapter.SelectCommand = command
            adapter.Fill(dsExeList)

            If Not dsExeList Is Nothing Then
                Dim arOptions As New ArrayList
                Dim drExeList As Data.DataRow
                For Each drExeList In dsExeList.Tables(0).Rows
                    sExeName = drExeList("Name")
                    sExeCode = drExeList("ExecutiveID")
                    sDivCode = drExeList("DivisionName")
                    Dim sUserID As String = drExeList("UserID")
                    ' The column order differs from the other executive menus: user id, executive
                    ' id, name, then division.
                    sRowHtml = "<table border=0 width=450px style='FONT-SIZE: xx-small; FONT-FAMILY: ms sans serif'>"
                    sRowHtml = sRowHtml & IIf(nCount Mod 2 <> 0, "<tr align='justify' bgcolor=Gainsboro>", "<tr align='justify' bgcolor=WhiteSmoke>")
                    sRowHtml = sRowHtml & "<td width=20% nowrap=true align=left><font color=black>" & HttpUtility.HtmlEncode(sUserID) & ",</font></td>"
                    sRowHtml = sRowHtml & "<td width=10% nowrap=true align=left><font color=black>" & HttpUtility.HtmlEncode(sExeCode) & ",</font></td>"
                    sRowHtml = sRowHtml & "<td width=45% nowrap=true align=left><font color=black>" & HttpUtility.HtmlEncode(sExeName) & "</font></td>"
                    sRowHtml = sRowHtml & "<td width=25% nowrap=true align=left><font color=black>" & HttpUtility.HtmlEncode(sDivCode) & "</font></td>"

                    sRowHtml = sRowHtml & "</tr></table>"
                    Dim amiProduct As New ASB.ASBMenuItem
                    amiProduct.Label = sRowHtml
                    ' Joined with a comma, not the "|" used elsewhere in this page, e.g. user u42
                    ' and executive 17 give "u42,17".
                    amiProduct.Value = sUserID & "," & sExeCode
                    arOptions.Add(amiProduct)
                    nCount = nCount + 1
                Next
                Return arOptions
            Else
                Throw New ApplicationException("Nothing is returned for given query")
            End If
        Catch exp As Exception
            Throw New ApplicationException(exp.Message)
        Finally
            If Not cn Is Nothing Then cn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Executives of one division for one wholesaler. The label is split into DCode from the first
    ''' part and WCode from the second, e.g. "D3|W9" gives D3 and W9, and the executive id is the
    ''' value.
    ''' </summary>
    Function LoadDivisionwiseExecutive(ByVal Keyword As String) As ArrayList
        Dim cn As Data.Common.DbConnection
        Try
            Dim sExeName As String
            Dim sExeCode As String
            Dim sDivCode As String
            Dim sRowHtml As String
            Dim nCount As Integer = 1
            Dim sMsg As String = ""

            cn = Helper.GetConnection()
            cn.ConnectionString = System.Configuration.ConfigurationManager.AppSettings("ConnectionString4SS")

            cn.Open()

            Dim adapter As Data.Common.DbDataAdapter
            Dim command As Data.Common.DbCommand
            Dim dsExeList As DataSet

            command = Helper.GetCommand()
            With command
                .Connection = cn
                .CommandText = "PnSp_DivisionwiseExecutive"
                .CommandType = CommandType.StoredProcedure
            End With

            Dim parameter As Data.Common.DbParameter
            parameter = Helper.GetParameter
            parameter.ParameterName = Helper.GetParamChar & "DCode"
            ' Split runs separately for each part. The division code comes first here, while in
            ' LoadDistributorwiseExecutive4Messge the wholesaler code is first.
            parameter.Value = msMoreMenuItemLabel.Split("|")(0)
            command.Parameters.Add(parameter)

            parameter = Helper.GetParameter
            parameter.ParameterName = Helper.GetParamChar & "WCode"
            parameter.Value = msMoreMenuItemLabel.Split("|")(1)
            command.Parameters.Add(parameter)

            parameter = Helper.GetParameter
            parameter.ParameterName = Helper.GetParamChar & "Keyword"
            parameter.Value = Keyword.Replace("'", "''")
            command.Parameters.Add(parameter)

            command.Parameters.Add(Factory.CreateParameter(cn, "PageNo", mnPageNo))

            adapter = Helper.GetDataAdapter
            dsExeList = New Data.DataSet

            adapter.SelectCommand = command
            adapter.Fill(dsExeList)
            If Not dsExeList Is Nothing Then
                Dim arOptions As New ArrayList
                Dim drExeList As Data.DataRow
                For Each drExeList In dsExeList.Tables(0).Rows
                    sExeName = drExeList("Name")
                    sExeCode = drExeList("ExecutiveID")
                    sDivCode = drExeList("DivisionName")
                    Dim sUserID As String = drExeList("UserID")
                    ' Same four columns as LoadDistributorwiseExecutive, in a 700px table.
                    sRowHtml = "<table border=0 width=700px style='FONT-SIZE: xx-small; FONT-FAMILY: ms sans serif'>"
                    sRowHtml = sRowHtml & IIf(nCount Mod 2 <> 0, "<tr align='justify' bgcolor=Gainsboro>", "<tr align='justify' bgcolor=WhiteSmoke>")
                    sRowHtml = sRowHtml & "<td width=30% nowrap=true align=left><font color=black>" & HttpUtility.HtmlEncode(sExeName) & ",</font></td>"
                    sRowHtml = sRowHtml & "<td width=25% nowrap=true align=left><font color=black>" & HttpUtility.HtmlEncode(sUserID) & ",</font></td>"
                    sRowHtml = sRowHtml & "<td width=35% nowrap=true align=left><font color=black>" & HttpUtility.HtmlEncode(sDivCode) & "</font></td>"

                    sRowHtml = sRowHtml & "<td width=10% nowrap=true align=left><font color=black>" & HttpUtility.HtmlEncode(sExeCode) & "</font></td>"
                    sRowHtml = sRowHtml & "</tr></table>"
                    Dim amiProduct As New ASB.ASBMenuItem
                    amiProduct.Label = sRowHtml
                    amiProduct.Value = sExeCode
                    arOptions.Add(amiProduct)
                    nCount = nCount + 1
                Next
                Return arOptions
            Else
                Throw New ApplicationException("Nothing is returned for given query")
            End If
        Catch exp As Exception
            Throw New ApplicationException(exp.Message)
        Finally
            If Not cn Is Nothing Then cn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Same parameters, columns and value as LoadDivisionwiseExecutive, differing only in calling
    ''' PnSp_DivisionwiseExecutiveById, so the same "division|wholesaler" label format applies.
    ''' </summary>
    Function LoadDivisionwiseExecutiveById(ByVal Keyword As String) As ArrayList
        Dim cn As Data.Common.DbConnection
        Try
            Dim sExeName As String
            Dim sExeCode As String
            Dim sDivCode As String
            Dim sRowHtml As String
            Dim nCount As Integer = 1
            Dim sMsg As String = ""

            cn = Helper.GetConnection()
            cn.ConnectionString = System.Configuration.ConfigurationManager.AppSettings("ConnectionString4SS")

            cn.Open()

            Dim adapter As Data.Common.DbDataAdapter
            Dim command As Data.Common.DbCommand
            Dim dsExeList As DataSet

            command = Helper.GetCommand()
            With command
                .Connection = cn
                .CommandText = "PnSp_DivisionwiseExecutiveById"
                .CommandType = CommandType.StoredProcedure
            End With

            Dim parameter As Data.Common.DbParameter
            parameter = Helper.GetParameter
            parameter.ParameterName = Helper.GetParamChar & "DCode"
            ' A label without "|" fails at index 1 on the next parameter, and the error is wrapped
            ' like any other.
            parameter.Value = msMoreMenuItemLabel.Split("|")(0)
            command.Parameters.Add(parameter)

            parameter = Helper.GetParameter
            parameter.ParameterName = Helper.GetParamChar & "WCode"
            parameter.Value = msMoreMenuItemLabel.Split("|")(1)
            command.Parameters.Add(parameter)

            parameter = Helper.GetParameter
            parameter.ParameterName = Helper.GetParamChar & "Keyword"
            parameter.Value = Keyword.Replace("'", "''")
            command.Parameters.Add(parameter)

            command.Parameters.Add(Factory.CreateParameter(cn, "PageNo", mnPageNo))

            adapter = Helper.GetDataAdapter
            dsExeList = New Data.DataSet

            adapter.SelectCommand = command
            adapter.Fill(dsExeList)
            If Not dsExeList Is Nothing Then
                Dim arOptions As New ArrayList
                Dim drExeList As Data.DataRow
                For Each drExeList In dsExeList.Tables(0).Rows
                    sExeName = drExeList("Name")
                    sExeCode = drExeList("ExecutiveID")
                    sDivCode = drExeList("DivisionName")
                    Dim sUserID As String = drExeList("UserID")
                    sRowHtml = "<table border=0 width=700px style='FONT-SIZE: xx-small; FONT-FAMILY: ms sans serif'>"
                    sRowHtml = sRowHtml & IIf(nCount Mod 2 <> 0, "<tr align='justify' bgcolor=Gainsboro>", "<tr align='justify' bgcolor=WhiteSmoke>")
                    sRowHtml = sRowHtml & "<td width=30% nowrap=true align=left><font color=black>" & HttpUtility.HtmlEncode(sExeName) & ",</font></td>"
                    sRowHtml = sRowHtml & "<td width=25% nowrap=true align=left><font color=black>" & HttpUtility.HtmlEncode(sUserID) & ",</font></td>"
                    sRowHtml = sRowHtml & "<td width=35% nowrap=true align=left><font color=black>" & HttpUtility.HtmlEncode(sDivCode) & "</font></td>"

                    sRowHtml = sRowHtml & "<td width=10% nowrap=true align=left><font color=black>" & HttpUtility.HtmlEncode(sExeCode) & "</font></td>"
                    sRowHtml = sRowHtml & "</tr></table>"
                    Dim amiProduct As New ASB.ASBMenuItem
                    amiProduct.Label = sRowHtml
                    amiProduct.Value = sExeCode
                    arOptions.Add(amiProduct)
                    nCount = nCount + 1
                Next
                Return arOptions
            Else
                Throw New ApplicationException("Nothing is returned for given query")
            End If
        Catch exp As Exception
            Throw New ApplicationException(exp.Message)
        Finally
            If Not cn Is Nothing Then cn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Mirrors LoadDistributorwiseExecutive but calls PnSp_DistributorwiseExecutiveById; the whole
    ''' label is the wholesaler code and the executive id is the value.
    ''' </summary>
    Function LoadDistributorwiseExecutiveById(ByVal Keyword As String) As ArrayList
        Dim cn As Data.Common.DbConnection
        Try
            Dim sExeName As String
            Dim sExeCode As String
            Dim sDivCode As String
            Dim sRowHtml As String
            Dim nCount As Integer = 1
            Dim sMsg As String = ""

            cn = Helper.GetConnection()
            cn.ConnectionString = System.Configuration.ConfigurationManager.AppSettings("ConnectionString4SS")

            cn.Open()

            Dim adapter As Data.Common.DbDataAdapter
            Dim command As Data.Common.DbCommand
            Dim dsExeList As DataSet

            command = Helper.GetCommand()
            With command
                .Connection = cn
                .CommandText = "PnSp_DistributorwiseExecutiveById"
                .CommandType = CommandType.StoredProcedure
            End With

            Dim parameter As Data.Common.DbParameter
            parameter = Helper.GetParameter
            parameter.ParameterName = Helper.GetParamChar & "WCode"
            parameter.Value = msMoreMenuItemLabel

            command.Parameters.Add(parameter)

            parameter = Helper.GetParameter
            parameter.ParameterName = Helper.GetParamChar & "Keyword"
            parameter.Value = Keyword.Replace("'", "''")
            command.Parameters.Add(parameter)

            ' As in the other executive loaders, only PageNo is created through
            ' Factory.CreateParameter.
            command.Parameters.Add(Factory.CreateParameter(cn, "PageNo", mnPageNo))

            adapter = Helper.GetDataAdapter
            dsExeList = New Data.DataSet

            adapter.SelectCommand = command
            adapter.Fill(dsExeList)

            If Not dsExeList Is Nothing Then
                Dim arOptions As New ArrayList
                Dim drExeList As Data.DataRow
                For Each drExeList In dsExeList.Tables(0).Rows
                    sExeName = drExeList("Name")
                    sExeCode = drExeList("ExecutiveID")
                    sDivCode = drExeList("DivisionName")
                    Dim sUserID As String = drExeList("UserID")
                    sRowHtml = "<table border=0 width=700px style='FONT-SIZE: xx-small; FONT-FAMILY: ms sans serif'>"
                    sRowHtml = sRowHtml & IIf(nCount Mod 2 <> 0, "<tr align='justify' bgcolor=Gainsboro>", "<tr align='justify' bgcolor=WhiteSmoke>")
                    sRowHtml = sRowHtml & "<td width=30% nowrap=true align=left><font color=black>" & HttpUtility.HtmlEncode(sExeName) & ",</font></td>"
                    sRowHtml = sRowHtml & "<td width=25% nowrap=true align=left><font color=black>" & HttpUtility.HtmlEncode(sUserID) & ",</font></td>"
                    sRowHtml = sRowHtml & "<td width=35% nowrap=true align=left><font color=black>" & HttpUtility.HtmlEncode(sDivCode) & "</font></td>"

                    sRowHtml = sRowHtml & "<td width=10% nowrap=true align=left><font color=black>" & HttpUtility.HtmlEncode(sExeCode) & "</font></td>"
                    sRowHtml = sRowHtml & "</tr></table>"
                    Dim amiProduct As New ASB.ASBMenuItem
                    amiProduct.Label = sRowHtml
                    amiProduct.Value = sExeCode
                    arOptions.Add(amiProduct)
                    nCount = nCount + 1
                Next
                Return arOptions
            Else
                Throw New ApplicationException("Nothing is returned for given query")
            End If
        Catch exp As Exception
            Throw New ApplicationException(exp.Message)
        Finally
            ' Closes the connection on success and on error alike; the list already returned is
            ' not affected.
            If Not cn Is Nothing Then cn.Close()
        End Try
    End Function
End Class
