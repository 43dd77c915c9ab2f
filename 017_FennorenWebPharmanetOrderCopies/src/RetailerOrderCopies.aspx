<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmanetOrderCopies.RetailerOrderCopies" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Retailer Order Copies</title>
<link id="style" runat="server" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<input type="text" id="txtFDate" runat="server" />
<input type="text" id="txtTDate" runat="server" />
<select id="ddlSuppliers" runat="server"></select>
<asp:HiddenField ID="hdnUnivCustCode" runat="server" />
</form>
</body>
</html>
