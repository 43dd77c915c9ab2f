<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaNet.Message" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Message</title>
</head>
<body>
<form id="form1" runat="server">
</form>
</body>
</html>
