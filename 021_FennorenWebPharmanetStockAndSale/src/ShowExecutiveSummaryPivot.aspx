<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmanetStockAndSale.ShowExecutiveSummaryPivot" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxEditors" TagPrefix="dxe" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.XtraPivotGrid.Web" TagPrefix="dxpgwx" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxRoundPanel" TagPrefix="dxrp" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxPivotGrid" TagPrefix="dxwpg" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
<title>Show Executive Summary Pivot</title>
</head>
<body>
<form id="form1" runat="server">
<input type="hidden" id="hdnMessage" runat="server" />
<span id="lblErrorMsg" runat="server"></span>
<dxpgwx:ASPxPivotGridExporter ID="ASPxPivotGridExporter1" runat="server" ASPxPivotGridID="pivotGrid" />
<dxrp:ASPxRoundPanel ID="Rdnpl" runat="server"><PanelCollection><dxrp:PanelContent ID="PanelContent1" runat="server">
<dxe:ASPxComboBox ID="listExportFormat" runat="server"><asp:ListItem Text="PDF" Value="pdf" /><asp:ListItem Text="XLS" Value="xls" /><asp:ListItem Text="MHT" Value="mht" /><asp:ListItem Text="RTF" Value="rtf" /><asp:ListItem Text="TXT" Value="txt" /><asp:ListItem Text="HTML" Value="html" /></dxe:ASPxComboBox>
<dxe:ASPxButton ID="btnSave" runat="server" Text="Save" />
<dxe:ASPxButton ID="btnOpen" runat="server" Text="Open" />
<dxe:ASPxButton ID="btnSaveSettings" runat="server" Text="Save Settings" />
<dxe:ASPxButton ID="btnClear" runat="server" Text="Clear" />
<asp:Label ID="lblTitle" runat="server" />
</dxrp:PanelContent></PanelCollection></dxrp:ASPxRoundPanel>
<dxwpg:ASPxPivotGrid ID="pivotGrid" runat="server"><Fields><dxwpg:PivotGridField ID="field1" FieldName="PackageInformation" Caption="Pack" Area="RowArea" AreaIndex="1" /><dxwpg:PivotGridField ID="field2" FieldName="OpeningStock" Caption="Opening Stock" Area="DataArea" AreaIndex="0" /><dxwpg:PivotGridField ID="field3" FieldName="PurchaseQuantity" Caption="Purchase Qty" Area="DataArea" AreaIndex="1" /><dxwpg:PivotGridField ID="field4" FieldName="SaleQuantity" Caption="Sale Qty" Area="DataArea" AreaIndex="2" /><dxwpg:PivotGridField ID="field5" FieldName="StockInHand" Caption="Closing Stock" Area="DataArea" AreaIndex="3" /><dxwpg:PivotGridField ID="field6" FieldName="SaleValue" Caption="Sale Value" Area="DataArea" AreaIndex="4" /><dxwpg:PivotGridField ID="field7" FieldName="StockValue" Caption="Stock Value" Area="DataArea" AreaIndex="5" /><dxwpg:PivotGridField ID="FldProduct" FieldName="ProductName" Caption="Product" Area="RowArea" AreaIndex="0" /></Fields></dxwpg:ASPxPivotGrid>
</form>
</body>
</html>
