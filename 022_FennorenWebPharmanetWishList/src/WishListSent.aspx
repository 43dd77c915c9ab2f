<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmanetWishList.WishListSent" %>
<%@ Register Assembly="ASB" Namespace="ASB" TagPrefix="asb" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxEditors" TagPrefix="dxe" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxRoundPanel" TagPrefix="dxrp" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxGridView" TagPrefix="dxwgv" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Wish List Sent</title>
<link id="style" runat="server" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<dxwgv:ASPxGridView ID="ASPxGridView1" runat="server" />
<dxwgv:ASPxGridView ID="ASPxGridView2" runat="server" KeyFieldName="ProductCode">
<Columns>
<dxwgv:GridViewCommandColumn ShowDeleteButton="true" />
<dxwgv:GridViewDataTextColumn FieldName="ProductName" Caption="Product" />
<dxwgv:GridViewDataTextColumn FieldName="ProductCode" Caption="Code" />
<dxwgv:GridViewDataTextColumn FieldName="LastPurchasedDate" Caption="Last Purchased" />
<dxwgv:GridViewDataTextColumn FieldName="LastPurchasedQuantity" Caption="Last Quantity" />
</Columns>
</dxwgv:ASPxGridView>
<dxrp:ASPxRoundPanel ID="ASPxRoundPanel2" runat="server" HeaderText="Add a product of this supplier" />
<asb:AutoSuggestBox ID="ASBWLProduct" runat="server" DataType="PNetWLProducts" IncludeMoreMenuItem="true" />
<dxe:ASPxButton ID="btnAddToList" runat="server" Text="Add To List" OnClientClick="addToList(); return false;" />
<input type="hidden" id="hdnSupplierCode" runat="server" />
<input type="hidden" id="hdnSupplierName" runat="server" />
</form>
<script type="text/javascript">
// A click on a supplier of the prepared wish lists (code, name are its first columns) shows its list.
(function () {
  var g = document.getElementById('ASPxGridView1_grid');
  if (!g) return;
  for (var i = 1; i < g.rows.length; i++) {
    if (g.rows[i].cells.length < 2) continue;
    g.rows[i].style.cursor = 'pointer';
    g.rows[i].onclick = function () {
      document.getElementById('hdnSupplierCode').value = this.cells[0].innerText;
      document.getElementById('hdnSupplierName').value = this.cells[1].innerText;
      ASPxGridView2.PerformCallback(this.cells[1].innerText + '|' + this.cells[0].innerText);
    };
  }
})();
// The products suggested are those the shown supplier offers.
var asbLoad = asb.load;
asb.load = function (id, page) {
  if (id == 'ASBWLProduct') asb.s[id].moreLabel = document.getElementById('hdnSupplierCode').value;
  asbLoad(id, page);
};
// The picked product joins the supplier's wish list: product name|code|supplier code|supplier name.
function addToList() {
  var code = document.getElementById('ASBWLProduct_value').value, sup = document.getElementById('hdnSupplierCode').value;
  if (sup == '') { alert('Select a supplier'); return; }
  if (code == '') { alert('Select a product'); return; }
  ASPxGridView2.PerformCallback(document.getElementById('ASBWLProduct').value + '|' + code + '|' + sup + '|' +
    document.getElementById('hdnSupplierName').value);
}
</script>
</body>
</html>
