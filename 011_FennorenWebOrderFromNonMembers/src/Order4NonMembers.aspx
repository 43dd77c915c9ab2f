<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.OrderFromNonMembers.Order4NonMembers" %>
<%@ Register Assembly="ASB" Namespace="ASB" TagPrefix="asb" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxEditors" TagPrefix="dxe" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxRoundPanel" TagPrefix="dxrp" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxGridView" TagPrefix="dxwgv" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Order4Non Members</title>
<link id="style" runat="server" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<input type="hidden" id="hdnMsg" runat="server" />
<dxrp:ASPxRoundPanel ID="ASPxRoundPanel1" runat="server" HeaderText="Supplier" />
<dxe:ASPxComboBox ID="cmbSupplier" runat="server" />
<dxrp:ASPxRoundPanel ID="ASPxRoundPanel2" runat="server" HeaderText="Products" />
<dxwgv:ASPxGridView ID="ASPxGridView1" runat="server" KeyFieldName="ProductCode">
<Columns>
<dxwgv:GridViewCommandColumn ShowEditButton="true" ShowDeleteButton="true" />
<dxwgv:GridViewDataTextColumn FieldName="ProductName" Caption="Product" ReadOnly="true" />
<dxwgv:GridViewDataTextColumn FieldName="ProductCode" Caption="Code" ReadOnly="true" />
<dxwgv:GridViewDataTextColumn FieldName="Quantity" Caption="Quantity" />
<dxwgv:GridViewDataTextColumn FieldName="MRP" Caption="MRP" ReadOnly="true" />
<dxwgv:GridViewDataTextColumn FieldName="ApproxValue" Caption="Approx. Value" ReadOnly="true" />
</Columns>
</dxwgv:ASPxGridView>
<dxrp:ASPxRoundPanel ID="ASPxRoundPanel3" runat="server" HeaderText="Add a product" />
<asb:AutoSuggestBox ID="ASBProduct" runat="server" DataType="PNetOrdProd4NonMembers" IncludeMoreMenuItem="true" />
Quantity <input type="text" id="txtQty" value="1" size="5" />
<dxe:ASPxButton ID="btnAddToList" runat="server" Text="Add To List" OnClientClick="addToList(); return false;" />
<dxe:ASPxButton ID="btnProcess" runat="server" Text="Process" />
</form>
<script type="text/javascript">
// The products suggested are those of the chosen supplier.
var asbLoad = asb.load;
asb.load = function (id, page) {
  if (id == 'ASBProduct') asb.s[id].moreLabel = document.getElementById('cmbSupplier').value;
  asbLoad(id, page);
};
// The picked product (its value is "code|MRP") goes to the list with its quantity: name|code|price|quantity.
function addToList() {
  var v = document.getElementById('ASBProduct_value').value.split('|'), q = document.getElementById('txtQty').value;
  if (v[0] == '' || !(parseFloat(q) > 0)) { alert('Select a product and enter its quantity'); return; }
  ASPxGridView1.PerformCallback(document.getElementById('ASBProduct').value + '|' + v[0] + '|' + (v[1] || 0) + '|' + q);
}
</script>
</body>
</html>
