<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaNet.StockAndSalesStatement" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Stock And Sales Statement</title>
</head>
<body>
<form id="form1" runat="server">
<div id="divTitle" runat="server"></div>
<input type="hidden" id="hdnMessage" runat="server" />
<select id="ddlMonth" runat="server"></select>
<select id="ddlYear" runat="server"></select>
<input type="hidden" id="hdnUserName" runat="server" />
</form>
</body>
</html>
