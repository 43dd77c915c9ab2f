<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmanetOrderCopies.WholeSalerOrderCopies" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Whole Saler Order Copies</title>
<link id="style" runat="server" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<input type="text" id="txtFDate" runat="server" />
<input type="text" id="txtTDate" runat="server" />
<select id="ddlCustomers" runat="server"></select>
<asp:HiddenField ID="hdnUnivCustCode" runat="server" />
</form>
</body>
</html>
