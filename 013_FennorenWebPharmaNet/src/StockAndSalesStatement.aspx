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
<input type="button" id="btnShow" value="Show" onclick="ShowStatement();" />
<script type="text/javascript">
// The statement of the chosen month and year (the report page reads Month as yyyy-mm-dd).
function ShowStatement() {
  var m = document.getElementById('ddlMonth').value, y = document.getElementById('ddlYear').value;
  window.location.href = 'ShowStockAndSalesStatementReport.aspx?Month=' + y + '-' + (m.length == 1 ? '0' + m : m) + '-01';
}
</script>
</form>
</body>
</html>
