<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmanetOrder.GetOrderList" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Get Order List</title>
</head>
<body>
<form id="form1" runat="server">
</form>
</body>
</html>
