<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmanetStockAndSale.PendingApproval" %>
<%@ Register Assembly="ASB" Namespace="ASB" TagPrefix="asb" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxGridView" TagPrefix="dxwgv" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Pending Approval</title>
<link id="style" runat="server" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<dxwgv:ASPxGridView ID="ASPxGridView1" runat="server" KeyFieldName="ExecutiveID">
<Columns>
<dxwgv:GridViewDataTextColumn FieldName="Name" Caption="Name" />
<dxwgv:GridViewDataTextColumn FieldName="CompanyName" Caption="Company" />
<dxwgv:GridViewDataTextColumn FieldName="Division" Caption="Division" />
<dxwgv:GridViewDataTextColumn FieldName="Designation" Caption="Designation" />
<dxwgv:GridViewDataTextColumn FieldName="UserID" Caption="User ID" />
<dxwgv:GridViewDataTextColumn FieldName="RequestedOn" Caption="Requested On" />
<dxwgv:GridViewCommandColumn><CustomButtons><dxwgv:GridViewCommandColumnCustomButton ID="Select" Text="Select" /></CustomButtons></dxwgv:GridViewCommandColumn>
</Columns>
</dxwgv:ASPxGridView>
<asp:Label ID="lblName" runat="server" />
<asp:TextBox ID="txtName" runat="server" />
<asp:Label ID="lblCompany" runat="server" />
<asp:TextBox ID="txtCompany" runat="server" />
<asp:Label ID="lblDivision" runat="server" />
<asp:TextBox ID="txtDivision" runat="server" />
<asp:Label ID="lblDesignation" runat="server" />
<asp:TextBox ID="txtDesignation" runat="server" />
<asp:Label ID="lblUserID" runat="server" />
<asp:Label ID="Label1" runat="server" />
<asb:AutoSuggestBox ID="ASBDivision" runat="server" DataType="Division4WholeSaler" />
<asp:Button ID="btnAdd" runat="server" Text="Add" />
<asp:Button ID="btnAccept" runat="server" Text="Accept" />
<asp:Button ID="btnReject" runat="server" Text="Reject" />
<div id="divMsg" runat="server"></div>
<dxwgv:ASPxGridView ID="grvDivisionName" runat="server" KeyFieldName="DivisionCode">
<Columns>
<dxwgv:GridViewDataTextColumn FieldName="DivisionCode" Caption="Division Code" />
<dxwgv:GridViewDataTextColumn FieldName="DivisionName" Caption="Division" />
<dxwgv:GridViewCommandColumn ShowDeleteButton="true" />
</Columns>
</dxwgv:ASPxGridView>
<input type="hidden" id="txtEID" runat="server" />
<input type="hidden" id="hdnEmployeeDetails" runat="server" />
<input type="hidden" id="hdnExid" runat="server" />
<input type="hidden" id="hdnExid1" runat="server" />
<input type="hidden" id="hdnMessage" runat="server" />
<input type="hidden" id="hdnConfirm" runat="server" />
<input type="hidden" id="hdnLastApprovedName" runat="server" />
<input type="hidden" id="hdnLastApprovedDivision" runat="server" />
<input type="hidden" id="hdnIsOldCustomer" runat="server" />
<input type="hidden" id="hdnSupplierCode" runat="server" />
<script type="text/javascript">
// A waiting executive's Select image puts it in the boxes below, ready for its divisions and Accept.
document.addEventListener('click', function (e) {
  var img = e.target;
  if (!img.getAttribute || img.getAttribute('data-button') != 'Select' || !img.getAttribute('data-key')) return;
  var cells = img.parentNode.parentNode.cells, text = function (i) { return (cells[i].textContent || '').replace(/^\s+|\s+$/g, ''); };
  document.getElementById('txtEID').value = img.getAttribute('data-key');
  document.getElementById('hdnEmployeeDetails').value = [text(0), text(1), text(2), text(3), text(4)].join('|');
  document.getElementById('txtName').value = text(0);
  document.getElementById('txtCompany').value = text(1);
  document.getElementById('txtDivision').value = text(2);
  document.getElementById('txtDesignation').value = text(3);
  document.getElementById('lblUserID').innerHTML = text(4);
});
</script>
</form>
</body>
</html>
