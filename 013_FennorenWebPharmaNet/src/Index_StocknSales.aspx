<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaNet.Index_StockNSales" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
<title>Index_Stockn Sales</title>
</head>
<body>
<form id="form1" runat="server">
<input type="hidden" id="hdnValues" runat="server" />
<input type="hidden" id="hdnContact" runat="server" />
<input type="hidden" id="hdnNewExecutuive" runat="server" />
<asp:Label ID="lblResult" runat="server" />
<input type="hidden" id="hdnDistAbbr" runat="server" />
<input type="hidden" id="hdnPopUpMessage" runat="server" />
<input type="hidden" id="hdnDistCode" runat="server" />
<input type="hidden" id="hdnpasswordvisible" runat="server" />
</form>
<script type="text/javascript">
// On to the menu (SelectNewIndex: the left index beside the main frame) in place of the login's frames.
var n = document.getElementById('hdnNewExecutuive').value;
window.open('SelectNewIndex.aspx' + (n == 'False' ? '' : '?IsNewExecutive=' + encodeURIComponent(n.split('|')[0])), '_parent');
</script>
</body>
</html>
