<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaNet.StockAndSalesStatementProductwise" %>
<%@ Register Assembly="ASB" Namespace="ASB" TagPrefix="asb" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Stock And Sales Statement Productwise</title>
</head>
<body>
<form id="form1" runat="server">
<div id="divTitle" runat="server"></div>
<input type="hidden" id="hdnMessage" runat="server" />
<input type="hidden" id="hdnUserName" runat="server" />
<asb:AutoSuggestBox ID="ASBProduct" runat="server" />
</form>
</body>
</html>
