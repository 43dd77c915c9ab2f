<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaNet.DefaultIndex" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Default Index</title>
</head>
<body>
<form id="form1" runat="server">
</form>
</body>
</html>
