<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaNetEnquiry.ProductEnquiryDetailed" %>
<%@ Register Assembly="ASB" Namespace="ASB" TagPrefix="asb" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxEditors" TagPrefix="dxe" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxRoundPanel" TagPrefix="dxrp" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxGridView" TagPrefix="dxwgv" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
<title>Product Enquiry Detailed</title>
</head>
<body>
<form id="form1" runat="server">
<input type="hidden" id="hdnMessage" runat="server" />
<dxrp:ASPxRoundPanel ID="ASPxRoundPanel1" runat="server" HeaderText="Product" />
<asb:AutoSuggestBox ID="ASBProduct" runat="server" DataType="UniversalProducts" IncludeMoreMenuItem="true" />
<dxrp:ASPxRoundPanel ID="ASPxRoundPanel2" runat="server" HeaderText="Details" />
<dxwgv:ASPxGridView ID="ASPxGridView1" runat="server" />
<dxwgv:ASPxGridView ID="ASPxGridView2" runat="server" />
<dxrp:ASPxRoundPanel ID="ASPxRoundPanel3" runat="server" HeaderText="Drugs" />
<dxwgv:ASPxGridView ID="ASPxGridView3" runat="server" />
<dxrp:ASPxRoundPanel ID="ASPxRoundPanel4" runat="server" HeaderText="Suppliers" />
<select id="selSupplierType"><option>All</option><option>My Prefered Suppliers</option><option value="District">My District</option></select>
<dxe:ASPxButton ID="btnShow" runat="server" Text="Show" OnClientClick="showSuppliers(); return false;" />
<iframe id="frmSuppliers" style="width:100%;height:240px;border:0"></iframe>
</form>
<script type="text/javascript">
// A grid callback without leaving the page: the form is posted in the background to raise the grid's
// CustomCallback, and the grid's new rows replace its old ones.
function gridCallback(id, arg) {
  var f = document.forms[0], d = new FormData(f), x = new XMLHttpRequest();
  d.set('__EVENTTARGET', id); d.set('__EVENTARGUMENT', arg);
  x.open('POST', f.action, true);
  x.onload = function () {
    var t = document.createElement('div'); t.innerHTML = x.responseText;
    var n = t.querySelector('#' + id); if (n) document.getElementById(id).innerHTML = n.innerHTML;
  };
  x.send(d);
}
// A picked product fills the product, manufacturer and drug grids.
var asbPick = asb.pick;
asb.pick = function (id, el) {
  asbPick(id, el);
  var code = el.getAttribute('data-value');
  gridCallback('ASPxGridView1', code); gridCallback('ASPxGridView2', code); gridCallback('ASPxGridView3', code);
};
// The suppliers of the picked product, of the chosen kind (the page's Flag goes along).
function showSuppliers() {
  var code = document.getElementById('ASBProduct_value').value;
  if (code == '') { alert('Select a product'); return; }
  document.getElementById('frmSuppliers').src = 'ShowProductEnquiryDetailed.aspx?ProductCode=' + encodeURIComponent(code) +
    '&SupplierType=' + encodeURIComponent(document.getElementById('selSupplierType').value) +
    '&Flag=' + encodeURIComponent(document.getElementById('hdnMessage').value);
}
</script>
</body>
</html>
