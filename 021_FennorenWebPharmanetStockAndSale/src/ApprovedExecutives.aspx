<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmanetStockAndSale.ApprovedExecutives" %>
<%@ Register Assembly="ASB" Namespace="ASB" TagPrefix="asb" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxEditors" TagPrefix="dxe" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxRoundPanel" TagPrefix="dxrp" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxGridView" TagPrefix="dxwgv" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxGridView.Export" TagPrefix="dxwgve" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Approved Executives</title>
<link id="style" runat="server" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<dxwgve:ASPxGridViewExporter ID="ASPxGridViewExporter1" runat="server" GridViewID="ASPxGridView1" />
<dxrp:ASPxRoundPanel ID="rndExport" runat="server"><PanelCollection><dxrp:PanelContent ID="PanelContent1" runat="server">
<dxe:ASPxComboBox ID="ddlExportFormat" runat="server"><asp:ListItem Text="PDF" Value="pdf" /><asp:ListItem Text="XLS" Value="xls" /><asp:ListItem Text="MHT" Value="mht" /><asp:ListItem Text="RTF" Value="rtf" /><asp:ListItem Text="TXT" Value="txt" /><asp:ListItem Text="HTML" Value="html" /></dxe:ASPxComboBox>
<dxe:ASPxButton ID="btnSave" runat="server" Text="Save" />
<dxe:ASPxButton ID="btnOpen" runat="server" Text="Open" />
</dxrp:PanelContent></PanelCollection></dxrp:ASPxRoundPanel>
<dxwgv:ASPxGridView ID="ASPxGridView1" runat="server" KeyFieldName="ExecutiveID">
<Columns>
<dxwgv:GridViewDataTextColumn FieldName="Name" Caption="Name" />
<dxwgv:GridViewDataTextColumn FieldName="CompanyName" Caption="Company" />
<dxwgv:GridViewDataTextColumn FieldName="DivisionName" Caption="Division" />
<dxwgv:GridViewDataTextColumn FieldName="Designation" Caption="Designation" />
<dxwgv:GridViewDataTextColumn FieldName="UserID" Caption="User ID" />
<dxwgv:GridViewCommandColumn HeaderText="Active"><CustomButtons><dxwgv:GridViewCommandColumnCustomButton ID="IsActive" Text="Active / Inactive" /></CustomButtons></dxwgv:GridViewCommandColumn>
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
<asp:Label ID="lblWDivision" runat="server" />
<asb:AutoSuggestBox ID="ASBDivision" runat="server" DataType="Division4WholeSaler" />
<asp:Button ID="btnAdd" runat="server" Text="Add" />
<asp:Button ID="btnUpdate" runat="server" Text="Update" />
<asp:Button ID="btnDelete" runat="server" Text="Delete" />
<div id="divMsg" runat="server"></div>
<dxwgv:ASPxGridView ID="grvDivisionName" runat="server" KeyFieldName="DivisionCode" ClientInstanceName="grvDivisionName">
<Columns>
<dxwgv:GridViewDataTextColumn FieldName="DivisionCode" Caption="Division Code" />
<dxwgv:GridViewDataTextColumn FieldName="DivisionName" Caption="Division" />
<dxwgv:GridViewCommandColumn ShowDeleteButton="true" />
</Columns>
</dxwgv:ASPxGridView>
<input type="hidden" id="txtEID" runat="server" />
<input type="hidden" id="hdnEmployeeDetails" runat="server" />
<input type="hidden" id="hdnMessage" runat="server" />
<input type="hidden" id="hdnSupplierCode" runat="server" />
<input type="hidden" id="hdnIsOldCustomer" runat="server" />
<input type="hidden" id="hdnDivisionCode" runat="server" />
<script type="text/javascript">
// A click on an approved executive's row puts it in the boxes below and lists its divisions; a click
// on its IsActive image switches the executive on or off through the syraVan module
// (ApprovedExecutives.UpdateIsActive), and the image follows when the module answers Success.
document.addEventListener('click', function (e) {
  var el = e.target, row = el;
  while (row && row.tagName != 'TR') row = row.parentNode;
  var img = row ? row.querySelector('img[data-button=IsActive]') : null;
  if (!img || !row.parentNode || !document.getElementById('ASPxGridView1').contains(row)) return;
  var id = img.getAttribute('data-key');
  if (el == img) {
    var x = new XMLHttpRequest();
    x.open('GET', 'syraVan?ApprovedExecutives?UpdateIsActive?' + encodeURIComponent(JSON.stringify({ ExecutiveId: id })), true);
    x.onreadystatechange = function () {
      if (x.readyState == 4 && x.status == 200 && x.responseText.indexOf('Success') == 0)
        img.src = img.src.indexOf('Uncheck.png') >= 0 ? '../images/Check.png' : '../images/Uncheck.png';
    };
    x.send();
  } else {
    var cells = row.cells, text = function (i) { return (cells[i].textContent || '').replace(/^\s+|\s+$/g, ''); };
    document.getElementById('hdnEmployeeDetails').value = [id, text(0), text(1), text(2), text(3), text(4)].join('|');
    document.getElementById('txtEID').value = id;
    document.getElementById('txtName').value = text(0);
    document.getElementById('txtCompany').value = text(1);
    document.getElementById('txtDivision').value = text(2);
    document.getElementById('txtDesignation').value = text(3);
    window['grvDivisionName'].PerformCallback(id);
  }
});
</script>
</form>
</body>
</html>
