<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaNet.ServerPath" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Server Path</title>
</head>
<body>
<form id="form1" runat="server">
</form>
</body>
</html>
