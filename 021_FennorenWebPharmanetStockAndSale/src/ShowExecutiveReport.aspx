<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmanetStockAndSale.ShowExecutiveReport" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.XtraReports.Web" TagPrefix="dxxr" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Show Executive Report</title>
</head>
<body>
<form id="form1" runat="server">
<span id="lblErr" runat="server"></span>
<dxxr:ReportToolbar ID="rptToolbar" runat="server" />
<dxxr:ReportViewer ID="rptViewer" runat="server" />
<dxxr:ReportViewer ID="ReportViewer1" runat="server" />
<dxxr:ReportToolbar ID="Reporttoolbar1" runat="server" />
</form>
</body>
</html>
