<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmanetStockAndSale.GetUserName" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Get User Name</title>
</head>
<body>
<form id="form1" runat="server">
</form>
</body>
</html>
