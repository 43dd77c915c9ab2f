<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmanetPreferedSuppliers.PreferedSuppliers" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxEditors" TagPrefix="dxe" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxGridView" TagPrefix="dxwgv" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Prefered Suppliers</title>
<link id="style" runat="server" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<dxwgv:ASPxGridView ID="grdSuppliers" runat="server" />
My prefered suppliers (double-click one to take it out):
<dxe:ASPxListBox ID="ASPxListBox1" runat="server" DataTextField="UserName" DataValueField="UserCode" ondblclick="removeSupplier()" />
<asp:Button ID="btnUpdate" runat="server" Text="Update" />
<asp:Label ID="Label1" runat="server" />
</form>
<script type="text/javascript">
// A click on a supplier of the grid (its code and name are the first two columns) adds it to the list.
(function () {
  var g = document.getElementById('grdSuppliers_grid');
  if (!g) return;
  for (var i = 1; i < g.rows.length; i++) {
    if (g.rows[i].cells.length < 2) continue;
    g.rows[i].style.cursor = 'pointer';
    g.rows[i].onclick = function () {
      var code = this.cells[0].innerText, name = this.cells[1].innerText, list = window['ASPxListBox1'];
      for (var j = 0; j < list.GetItemCount(); j++) if (list.GetItem(j).value == code) return;
      list.AddItem(name, code);
    };
  }
})();
function removeSupplier() {
  var s = document.getElementById('ASPxListBox1');
  if (s.selectedIndex >= 0) window['ASPxListBox1'].RemoveItem(s.selectedIndex);
}
</script>
</body>
</html>
