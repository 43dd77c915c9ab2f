<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaNet.WelcomeUser" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Welcome User</title>
</head>
<body>
<form id="form1" runat="server">
<input type="hidden" id="hdnDistributor" runat="server" />
<input type="hidden" id="hdnMessage" runat="server" />
</form>
</body>
</html>
