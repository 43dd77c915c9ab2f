<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmanetPreferedSuppliersPriority.GetPreferedSuppliers" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Get Prefered Suppliers</title>
</head>
<body>
<form id="form1" runat="server">
</form>
</body>
</html>
