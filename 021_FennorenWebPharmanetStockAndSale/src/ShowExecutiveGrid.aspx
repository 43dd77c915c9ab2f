<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmanetStockAndSale.ShowExecutiveGrid" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxEditors" TagPrefix="dxe" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxRoundPanel" TagPrefix="dxrp" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxGridView" TagPrefix="dxwgv" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxGridView.Export" TagPrefix="dxwgve" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
<title>Show Executive Grid</title>
</head>
<body>
<form id="form1" runat="server">
<dxwgve:ASPxGridViewExporter ID="ASPxGridViewExporter1" runat="server" GridViewID="grvStockandSales" />
<div id="divNo" runat="server"></div>
<dxrp:ASPxRoundPanel ID="ASPxRoundPanel2" runat="server"><PanelCollection><dxrp:PanelContent ID="PanelContent1" runat="server">
<dxe:ASPxComboBox ID="listExportFormat" runat="server"><asp:ListItem Text="PDF" Value="pdf" /><asp:ListItem Text="XLS" Value="xls" /><asp:ListItem Text="MHT" Value="mht" /><asp:ListItem Text="RTF" Value="rtf" /><asp:ListItem Text="TXT" Value="txt" /><asp:ListItem Text="HTML" Value="html" /></dxe:ASPxComboBox>
<dxe:ASPxButton ID="buttonSaveAs" runat="server" OnClick="buttonSaveAs_Click" Text="Save As" />
<dxe:ASPxButton ID="buttonOpen" runat="server" OnClick="buttonOpen_Click" Text="Open" />
<dxe:ASPxButton ID="btnSaveSettings" runat="server" Text="Save Settings" />
<dxe:ASPxButton ID="btnClear" runat="server" Text="Clear" />
<dxe:ASPxButton ID="btnShowField" runat="server" Text="Show Field" />
</dxrp:PanelContent></PanelCollection></dxrp:ASPxRoundPanel>
<dxwgv:ASPxGridView ID="grvSupplierPending" runat="server">
<Columns>
<dxwgv:GridViewDataTextColumn FieldName="ClaimDate" Caption="Claim Date" />
<dxwgv:GridViewDataTextColumn FieldName="ClaimNo" Caption="Claim No" />
<dxwgv:GridViewDataTextColumn FieldName="ClaimAmt" Caption="Claim Amt" />
<dxwgv:GridViewDataTextColumn FieldName="AdjAmt" Caption="Adj Amt" />
<dxwgv:GridViewDataTextColumn FieldName="Balance" Caption="Balance" />
<dxwgv:GridViewDataTextColumn FieldName="Days" Caption="Days" />
<dxwgv:GridViewDataTextColumn FieldName="Reference" Caption="Reference" />
</Columns>
</dxwgv:ASPxGridView>
<dxwgv:ASPxGridView ID="grvStockandSales" runat="server">
<Columns>
<dxwgv:GridViewDataTextColumn FieldName="ProductName" Caption="Product Name" />
<dxwgv:GridViewDataTextColumn FieldName="PackageInformation" Caption="Pack" />
<dxwgv:GridViewDataTextColumn FieldName="OpeningStock" Caption="Opening Stock" />
<dxwgv:GridViewDataTextColumn FieldName="PurchaseQuantity" Caption="Purchase Qty" />
<dxwgv:GridViewDataTextColumn FieldName="PrevMonthSaleQty" Caption="Prev Month Sale Qty" />
<dxwgv:GridViewDataTextColumn FieldName="SaleQuantity" Caption="Sale Qty" />
<dxwgv:GridViewDataTextColumn FieldName="Adjustment" Caption="Adjustment" />
<dxwgv:GridViewDataTextColumn FieldName="StockInHand" Caption="Closing Stock" />
<dxwgv:GridViewDataTextColumn FieldName="SaleValue" Caption="Sale Value" />
<dxwgv:GridViewDataTextColumn FieldName="StockValueAtCostPrice" Caption="Stock Value" />
<dxwgv:GridViewDataTextColumn FieldName="OrderQuantity" Caption="Order Qty" />
</Columns>
<TotalSummary>
<dxwgv:ASPxSummaryItem FieldName="SaleValue" SummaryType="Sum" DisplayFormat="{0:0.00}" />
<dxwgv:ASPxSummaryItem FieldName="StockValueAtCostPrice" SummaryType="Sum" DisplayFormat="{0:0.00}" />
</TotalSummary>
</dxwgv:ASPxGridView>
</form>
</body>
</html>
