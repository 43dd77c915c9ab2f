<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmanetStockAndSale.DistributorReport" %>
<%@ Register Assembly="ASB" Namespace="ASB" TagPrefix="asb" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxTabControl" TagPrefix="dxtc" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Distributor Report</title>
<link id="style" runat="server" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<div id="divLastBillDate" runat="server"></div>
<asb:AutoSuggestBox ID="ASBDivision" runat="server" />
<div id="divDistributor" runat="server"></div>
<dxtc:ASPxPageControl ID="ASPxPageControl1" runat="server"><TabPages></TabPages></dxtc:ASPxPageControl>
<select id="ddlMonth" runat="server"></select>
<select id="SumMonth" runat="server"></select>
<select id="Years" runat="server"></select>
<asb:AutoSuggestBox ID="ASBProduct" runat="server" />
<input type="radio" id="radDivision" runat="server" />
<input type="radio" id="radProduct" runat="server" />
<input type="button" id="btnChartLoad" runat="server" value="Chart Load" />
<input type="hidden" id="hdnSupplierCode" runat="server" />
<input type="hidden" id="hdnMessage" runat="server" />
</form>
</body>
</html>
