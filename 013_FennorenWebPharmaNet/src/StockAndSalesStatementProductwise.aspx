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
<asb:AutoSuggestBox ID="ASBProduct" runat="server" DataType="ProductList4SS" />
<input type="button" id="btnShow" value="Show" onclick="ShowStatement();" />
<script type="text/javascript">
// The month-by-month statement of the product picked in the suggestion box.
function ShowStatement() {
  var code = document.getElementById('ASBProduct_value').value, name = document.getElementById('ASBProduct').value;
  if (code == '') { alert('Please select a product'); return; }
  window.location.href = 'ShowStockAndSalesStatementReportProductwise.aspx?ProductCode=' + encodeURIComponent(code) + '&ProductName=' + encodeURIComponent(name);
}
</script>
</form>
</body>
</html>
