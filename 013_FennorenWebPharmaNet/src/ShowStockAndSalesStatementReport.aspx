<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaNet.ShowStockAndSalesStatementReport" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.XtraReports.Web" TagPrefix="dxxr" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Show Stock And Sales Statement Report</title>
</head>
<body>
<form id="form1" runat="server">
<table id="Table1" runat="server"><tr><td></td></tr></table>
<dxxr:ReportToolbar ID="ReportToolbar1" runat="server" />
<dxxr:ReportViewer ID="rptViewer" runat="server" />
<dxxr:ReportToolbar ID="ReportToolbar2" runat="server" />
<span id="lblErrorMsg" runat="server"></span>
</form>
</body>
</html>
