<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmanetOrderUpload.OrderFromPOFile" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Order From POFile</title>
<link id="style" runat="server" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server" enctype="multipart/form-data">
<asp:FileUpload ID="filebrowser" runat="server" />
<asp:Button ID="btnUpload" runat="server" Text="Upload" />
<asp:Label ID="lblUploadErr" runat="server" />
<asp:HiddenField ID="hdnFileName" runat="server" />
<div id="divProducts"></div>
Order to <select id="ddlSuppliers" runat="server"></select>
<input type="button" value="Order" onclick="placeOrder()" />
<div id="divResult"></div>
</form>
<script type="text/javascript">
// The uploaded purchase-order file, one product a line (code|quantity|stock|minimum|purchase unit),
// comes back as the products found, each with the retailer's first preferred supplier that has it.
var products = [];
function ask(method, url, body, done) {
  var x = new XMLHttpRequest();
  x.open(method, url + '&t=' + new Date().getTime(), true);
  x.onload = function () { done(x.responseText); };
  x.send(body);
}
function esc(s) { return String(s == null ? '' : s).replace(/&/g, '&amp;').replace(/</g, '&lt;').replace(/"/g, '&quot;'); }
function loadFile() {
  var fileName = document.getElementById('hdnFileName').value;
  if (fileName == '') return;
  ask('GET', 'GetOrderFromPoFile.aspx?flag=1&FileName=' + encodeURIComponent(fileName), null, function (t) {
    var doc = new DOMParser().parseFromString(t, 'text/xml');
    if (doc.getElementsByTagName('parsererror').length) { document.getElementById('divProducts').innerHTML = t; return; }
    var nodes = doc.getElementsByTagName('Product'), h = '<table border="1"><tr><th>Division</th><th>Product</th><th>Stock</th>' +
      '<th>Minimum</th><th>Quantity</th><th>Supplier</th><th>Offer</th><th>MRP</th><th>Approx. Value</th></tr>';
    products = [];
    for (var i = 0; i < nodes.length; i++) {
      var p = {}, a = nodes[i].attributes;
      for (var j = 0; j < a.length; j++) p[a[j].name] = a[j].value;
      products.push(p);
      h += '<tr><td>' + esc(p.DivisionName) + '</td><td>' + esc(p.ProductName) + '</td><td>' + esc(p.Stock) + '</td><td>' + esc(p.Minimum) +
        '</td><td><input size="5" value="' + esc(p.Quantity) + '" onchange="setQuantity(' + i + ',this.value)" /></td>' +
        '<td><select onfocus="loadSuppliers(' + i + ',this)" onchange="setSupplier(' + i + ',this)"><option value="' + esc(p.SupplierCode) + '">' +
        (p.SupplierCode == '' ? '(none)' : esc(p.SupplierName)) + '</option></select></td><td>' + esc(p.Offer) + '</td><td>' + esc(p.MRP) +
        '</td><td id="value' + i + '">' + esc(p.ApproxValue) + '</td></tr>';
    }
    document.getElementById('divProducts').innerHTML = h + '</table>';
    fillOrderTo();
  });
}
function setQuantity(i, q) {
  products[i].Quantity = q;
  products[i].ApproxValue = String((parseFloat(products[i].MRP) || 0) * (parseFloat(q) || 0));
  document.getElementById('value' + i).innerHTML = products[i].ApproxValue;
}
// A line's other suppliers: the preferred ones, then all that have the product.
function loadSuppliers(i, sel) {
  if (sel.loaded) return;
  sel.loaded = true;
  ask('GET', 'GetOrderFromPoFile.aspx?flag=2&UnivProdCode=' + products[i].ProductCode, null, function (t) {
    var seen = {}, lists = t.split('|||');
    seen[products[i].SupplierCode] = true;
    for (var l = 0; l < lists.length; l++) {
      var doc = new DOMParser().parseFromString(lists[l], 'text/xml'), s = doc.getElementsByTagName('Supplier');
      for (var j = 0; j < s.length; j++) {
        var code = s[j].getAttribute('SupplierCode');
        if (seen[code]) continue;
        seen[code] = true;
        var o = new Option(s[j].getAttribute('SupplierName'), code);
        o.offer = s[j].getAttribute('Offer');
        sel.options.add(o);
      }
    }
    if (sel.options[0].value != '' && !seen['']) sel.options.add(new Option('(none)', ''));
  });
}
function setSupplier(i, sel) {
  var o = sel.options[sel.selectedIndex];
  products[i].SupplierCode = o.value;
  products[i].SupplierName = o.value == '' ? '' : o.text;
  if (o.offer != null) products[i].Offer = o.offer;
  fillOrderTo();
}
// "Order to" lists the suppliers of the lines, and all of them at once.
function fillOrderTo() {
  var sel = document.getElementById('ddlSuppliers'), seen = {};
  sel.options.length = 0;
  sel.options.add(new Option('All suppliers', ''));
  for (var i = 0; i < products.length; i++) {
    var c = products[i].SupplierCode;
    if (c != '' && !seen[c]) { seen[c] = true; sel.options.add(new Option(products[i].SupplierName, c)); }
  }
}
// The lines go as <ProductList><Product .../></ProductList>: to one supplier, or to every supplier of the
// lines (each its own order), the lines with no supplier then written to the retailer's own order file.
function placeOrder() {
  if (products.length == 0) { alert('Upload a purchase-order file'); return; }
  var xml = '<ProductList>', codes = '', seen = {};
  for (var i = 0; i < products.length; i++) {
    var p = products[i];
    xml += '<Product';
    for (var k in p) xml += ' ' + k + '="' + esc(p[k]) + '"';
    xml += ' />';
    if (p.SupplierCode != '' && !seen[p.SupplierCode]) { seen[p.SupplierCode] = true; codes += '|' + p.SupplierCode; }
  }
  xml += '</ProductList>';
  var to = document.getElementById('ddlSuppliers').value, url = 'GetOrderFromPoFile.aspx?flag=3';
  if (to == '') url += '&AllSuppliers=checked&OrderSupCodeList=' + encodeURIComponent(codes) +
    '&OrderFileName=' + encodeURIComponent(document.getElementById('hdnFileName').value);
  else url += '&SupplierCode=' + encodeURIComponent(to);
  ask('POST', url, xml, function (t) { document.getElementById('divResult').innerHTML = esc(t); });
}
loadFile();
</script>
</body>
</html>
