<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmanetStockAndSale.ShowYearlyPivot" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxEditors" TagPrefix="dxe" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.XtraPivotGrid.Web" TagPrefix="dxpgwx" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxRoundPanel" TagPrefix="dxrp" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxPivotGrid" TagPrefix="dxwpg" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
<title>Show Yearly Pivot</title>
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
<dxwpg:ASPxPivotGrid ID="pivotGrid" runat="server"><Fields><dxwpg:PivotGridField ID="field7" FieldName="Month" Caption="Month" Area="ColumnArea" AreaIndex="0" /><dxwpg:PivotGridField ID="field3" FieldName="SaleQuantity" Caption="Sale Qty" Area="DataArea" AreaIndex="0" /><dxwpg:PivotGridField ID="field4" FieldName="SaleValue" Caption="Sale Value" Area="DataArea" AreaIndex="1" /><dxwpg:PivotGridField ID="FldProduct" FieldName="ProductName" Caption="Product" Area="RowArea" AreaIndex="0" /></Fields></dxwpg:ASPxPivotGrid>
</form>
</body>
</html>
