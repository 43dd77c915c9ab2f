<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmanetOrderCopies.WholeSalerOrderCopies" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Whole Saler Order Copies</title>
<link id="style" runat="server" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
From <input type="text" id="txtFDate" runat="server" />
To <input type="text" id="txtTDate" runat="server" />
<select id="ddlCustType"><option>Members</option><option>NonMembers</option></select>
Customer <select id="ddlCustomers" runat="server"></select>
<label><input type="checkbox" id="chkAll" /> All customers</label>
<input type="button" value="Show" onclick="showOrders()" />
<asp:HiddenField ID="hdnUnivCustCode" runat="server" />
<div id="divOrders"></div>
<div id="divDetail"></div>
</form>
<script type="text/javascript">
// Dates are entered day/month/year; they go to the server as year-month-day.
function isoDate(s) { var p = s.split('/'); return p.length == 3 ? p[2] + '-' + p[1] + '-' + p[0] : s; }
function ask(url, done) {
  var x = new XMLHttpRequest();
  x.open('GET', url + '&t=' + new Date().getTime(), true);
  x.onload = function () { done(x.responseText); };
  x.send();
}
function esc(s) { return String(s == null ? '' : s).replace(/&/g, '&amp;').replace(/</g, '&lt;').replace(/"/g, '&quot;'); }
// The answer's elements as a table of the given attributes; any other answer (no orders, an error) as it is.
function xmlTable(text, cols, onRow) {
  var doc = new DOMParser().parseFromString(text, 'text/xml');
  if (!doc.documentElement || doc.getElementsByTagName('parsererror').length) return text;
  var h = '<table border="1"><tr>';
  for (var c = 0; c < cols.length; c++) h += '<th>' + cols[c] + '</th>';
  h += '</tr>';
  var rows = doc.documentElement.childNodes;
  for (var i = 0; i < rows.length; i++) {
    if (rows[i].nodeType != 1) continue;
    h += '<tr' + (onRow ? ' style="cursor:pointer" onclick="' + esc(onRow(rows[i])) + '"' : '') + '>';
    for (var c = 0; c < cols.length; c++) h += '<td>' + esc(rows[i].getAttribute(cols[c])) + '</td>';
    h += '</tr>';
  }
  return h + '</table>';
}
function showOrders() {
  document.getElementById('divDetail').innerHTML = '';
  ask('GetOrderCopies.aspx?flag=1&fromDate=' + encodeURIComponent(isoDate(document.getElementById('txtFDate').value)) +
      '&toDate=' + encodeURIComponent(isoDate(document.getElementById('txtTDate').value)) +
      '&chkAll=' + (document.getElementById('chkAll').checked ? 'checked' : '') +
      '&CustomerCode=' + encodeURIComponent(document.getElementById('ddlCustomers').value) +
      '&CustType=' + encodeURIComponent(document.getElementById('ddlCustType').value), function (t) {
    document.getElementById('divOrders').innerHTML = xmlTable(t, ['CustomerName', 'OrderNumber', 'OrderDate', 'NoOfItem', 'TotalValue'],
      function (o) { return 'showDetail(' + o.getAttribute('OrderNumber') + ')'; });
  });
}
function showDetail(orderNumber) {
  ask('GetOrderCopies.aspx?flag=2&OrderNumber=' + orderNumber, function (t) {
    document.getElementById('divDetail').innerHTML = xmlTable(t, ['ProductName', 'ProductCode', 'Quantity', 'MRP', 'RetailerPrice', 'ApproxValue']);
  });
}
</script>
</body>
</html>
