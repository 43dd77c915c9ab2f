<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmanetStockAndSale.BarChart" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.XtraCharts.Web" TagPrefix="dxchartsui" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.XtraCharts" TagPrefix="dxcharts" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Bar Chart</title>
</head>
<body>
<form id="form1" runat="server">
<dxchartsui:WebChartControl ID="WebChartControl1" runat="server"><Series><dxcharts:Series Name="SaleQty" /><dxcharts:Series Name="PurchaseQty" /><dxcharts:Series Name="Stock" /></Series></dxchartsui:WebChartControl>
</form>
</body>
</html>
