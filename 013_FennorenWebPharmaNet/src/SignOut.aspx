<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaNet.SignOut" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Sign Out</title>
</head>
<body>
<form id="form1" runat="server">
</form>
</body>
</html>
