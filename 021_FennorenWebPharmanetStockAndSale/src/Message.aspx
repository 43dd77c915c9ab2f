<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmanetStockAndSale.Message" %>
<%@ Register Assembly="ASB" Namespace="ASB" TagPrefix="asb" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxGridView" TagPrefix="dxwgv" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Message</title>
<link id="style" runat="server" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<dxwgv:ASPxGridView ID="ASPxGridView1" runat="server" KeyFieldName="MessageID">
<Columns>
<dxwgv:GridViewDataTextColumn FieldName="From" Caption="From" />
<dxwgv:GridViewDataTextColumn FieldName="To" Caption="To" />
<dxwgv:GridViewDataTextColumn FieldName="Subject" Caption="Subject" />
<dxwgv:GridViewDataTextColumn FieldName="Message" Caption="Message" />
<dxwgv:GridViewDataTextColumn FieldName="Date" Caption="Date" />
<dxwgv:GridViewDataTextColumn FieldName="DivisionName" Caption="Division" />
<dxwgv:GridViewCommandColumn><CustomButtons><dxwgv:GridViewCommandColumnCustomButton ID="Open" Text="Open" /></CustomButtons></dxwgv:GridViewCommandColumn>
</Columns>
</dxwgv:ASPxGridView>
<asp:Label ID="lblFrom" runat="server" />
<asp:TextBox ID="txtFrom" runat="server" />
<asp:Label ID="lblTo" runat="server" />
<asp:TextBox ID="txtTo" runat="server" />
<asb:AutoSuggestBox ID="ASBDivision" runat="server" DataType="Division4WholeSaler" />
<div id="AllDivision" runat="server"></div>
<input type="checkbox" id="chkAlldivision" runat="server" />
<asp:Label ID="lblExecutive" runat="server" />
<asb:AutoSuggestBox ID="ASBToUserID" runat="server" />
<div id="AllExecutive" runat="server"></div>
<input type="checkbox" id="chkAllExecutive" runat="server" />
<asp:Label ID="lblSubject" runat="server" />
<asp:TextBox ID="txtSubject" runat="server" />
<asp:TextBox ID="txtMessage" runat="server" />
<asp:Button ID="btnSend" runat="server" Text="Send" />
<asp:Button ID="btnReplySend" runat="server" Text="Reply Send" />
<asp:Button ID="btnReply" runat="server" Text="Reply" />
<asp:Button ID="btnClear" runat="server" Text="Clear" />
<asp:Button ID="btnReset" runat="server" Text="Reset" />
<input type="hidden" id="hdnMessage" runat="server" />
<input type="hidden" id="hdnUserType" runat="server" />
<input type="hidden" id="hdnMessageId" runat="server" />
<input type="hidden" id="hdnSupplierCode" runat="server" />
<script type="text/javascript">
// A message's Open image shows it below, keeps its id for a reply and marks it read (grid callback).
document.addEventListener('click', function (e) {
  var img = e.target;
  if (!img.getAttribute || img.getAttribute('data-button') != 'Open' || !img.getAttribute('data-key')) return;
  var cells = img.parentNode.parentNode.cells, text = function (i) { return (cells[i].textContent || '').replace(/^\s+|\s+$/g, ''); };
  document.getElementById('txtFrom').value = text(0);
  document.getElementById('txtTo').value = text(1);
  document.getElementById('txtSubject').value = text(2);
  document.getElementById('txtMessage').value = text(3);
  document.getElementById('hdnMessageId').value = img.getAttribute('data-key');
  window['ASPxGridView1'].PerformCallback(img.getAttribute('data-key'));
});
</script>
</form>
</body>
</html>
