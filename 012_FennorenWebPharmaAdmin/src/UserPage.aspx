<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaAdmin.UserPage" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>User Page</title>
</head>
<body>
<form id="form1" runat="server">
<asp:Label ID="lblUser" runat="server" />
</form>
</body>
</html>
