<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmanetPreferedSuppliersPriority.PreferedSuppliersPriority" %>
<%@ Register Assembly="ASB" Namespace="ASB" TagPrefix="asb" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Prefered Suppliers Priority</title>
<link id="style" runat="server" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
Add a supplier <asb:AutoSuggestBox ID="ASBSupplier" runat="server" DataType="PNetSupplierList" IncludeMoreMenuItem="true" />
<div id="divList"></div>
<asp:Button ID="btnPriority" runat="server" Text="Priority" />
<div id="divpriority" runat="server" visible="false">
<select id="ddlSupplier" runat="server" size="8"></select>
<input type="button" value="Up" onclick="moveSupplier(-1)" /> <input type="button" value="Down" onclick="moveSupplier(1)" />
<asp:Button ID="btnUpdate" runat="server" Text="Update" OnClientClick="selectAllSuppliers()" />
</div>
<asp:Label ID="lblUpdate" runat="server" />
</form>
<script type="text/javascript">
function ask(url, done) {
  var x = new XMLHttpRequest();
  x.open('GET', url + '&t=' + new Date().getTime(), true);
  x.onload = function () { done(x.responseText); };
  x.send();
}
function esc(s) { return String(s == null ? '' : s).replace(/&/g, '&amp;').replace(/</g, '&lt;').replace(/"/g, '&quot;'); }
// The retailer's prefered suppliers in their order, each with a link that takes it out.
function listSuppliers() {
  ask('GetPreferedSuppliers.aspx?flag=1', function (t) {
    var doc = new DOMParser().parseFromString(t, 'text/xml');
    if (doc.getElementsByTagName('parsererror').length) { document.getElementById('divList').innerHTML = esc(t); return; }
    var s = doc.getElementsByTagName('Supplier'), h = '<table border="1"><tr><th>Priority</th><th>Supplier</th><th>City</th><th>District</th><th>State</th><th></th></tr>';
    for (var i = 0; i < s.length; i++) {
      h += '<tr><td>' + esc(s[i].getAttribute('OrderPriority')) + '</td><td>' + esc(s[i].getAttribute('SupplierName')) + '</td><td>' +
        esc(s[i].getAttribute('City')) + '</td><td>' + esc(s[i].getAttribute('District')) + '</td><td>' + esc(s[i].getAttribute('State')) +
        '</td><td><a href="#" onclick="removeSupplier(\'' + esc(s[i].getAttribute('SupplierCode')) + '\'); return false;">Delete</a></td></tr>';
    }
    document.getElementById('divList').innerHTML = h + '</table>';
  });
}
function removeSupplier(code) {
  ask('GetPreferedSuppliers.aspx?flag=3&DelSupplierCode=' + encodeURIComponent(code), function (t) { alert(t); listSuppliers(); });
}
// A picked supplier (its value is "code|city|district|state") joins the list at the end.
var asbPick = asb.pick;
asb.pick = function (id, el) {
  asbPick(id, el);
  ask('GetPreferedSuppliers.aspx?flag=2&SupplierCode=' + encodeURIComponent(el.getAttribute('data-value').split('|')[0]),
    function (t) { alert(t); listSuppliers(); });
};
// The order of the list is the priority: all its suppliers are posted, in that order.
function moveSupplier(step) {
  var s = document.getElementById('ddlSupplier'), i = s.selectedIndex, j = i + step;
  if (i < 0 || j < 0 || j >= s.options.length) return;
  var o = s.options[i];
  s.remove(i);
  s.add(o, j);
  s.selectedIndex = j;
}
function selectAllSuppliers() {
  var s = document.getElementById('ddlSupplier');
  for (var i = 0; i < s.options.length; i++) s.options[i].selected = true;
}
listSuppliers();
</script>
</body>
</html>
