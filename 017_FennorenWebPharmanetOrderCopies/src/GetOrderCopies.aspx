<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmanetOrderCopies.GetOrderCopies" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Get Order Copies</title>
</head>
<body>
<form id="form1" runat="server">
</form>
</body>
</html>
