<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmanetStockAndSale.ExecutiveReport" %>
<%@ Register Assembly="ASB" Namespace="ASB" TagPrefix="asb" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxTabControl" TagPrefix="dxtc" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxClasses" TagPrefix="dxw" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxGridView" TagPrefix="dxwgv" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
<title>Executive Report</title>
<link id="style" runat="server" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<div id="divMsg" runat="server"></div>
<dxwgv:ASPxGridView ID="ExecutiveGrid" runat="server" />
<div id="divDistributor" runat="server"></div>
<dxtc:ASPxPageControl ID="ASPxPageControl1" runat="server"><TabPages><dxtc:TabPage Text="Tab 1"><ContentCollection><dxw:ContentControl ID="ContentControl1" runat="server">
<select id="ddlMonth" runat="server"></select>
</dxw:ContentControl></ContentCollection></dxtc:TabPage><dxtc:TabPage Text="Tab 2"><ContentCollection><dxw:ContentControl ID="ContentControl2" runat="server">
<select id="SumMonth" runat="server"></select>
</dxw:ContentControl></ContentCollection></dxtc:TabPage><dxtc:TabPage Text="Tab 3"><ContentCollection><dxw:ContentControl ID="ContentControl3" runat="server">
<select id="Years" runat="server"></select>
</dxw:ContentControl></ContentCollection></dxtc:TabPage><dxtc:TabPage Text="Tab 4"><ContentCollection><dxw:ContentControl ID="ContentControl4" runat="server">
<asb:AutoSuggestBox ID="AutoSuggestBox1" runat="server" />
<input type="radio" id="radDivision" runat="server" />
<input type="radio" id="radProduct" runat="server" />
<input type="button" id="btnChartLoad" runat="server" value="Chart Load" />
</dxw:ContentControl></ContentCollection></dxtc:TabPage></TabPages></dxtc:ASPxPageControl>
<input type="hidden" id="hdnDivisionCode" runat="server" />
<input type="hidden" id="hdnDivName" runat="server" />
<input type="hidden" id="hdnSupplierCode" runat="server" />
<input type="hidden" id="hdnPopUpMessage" runat="server" />
</form>
</body>
</html>
