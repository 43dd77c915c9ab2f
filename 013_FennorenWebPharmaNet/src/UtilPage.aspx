<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaNet.UtilPage" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Util Page</title>
</head>
<body>
<form id="form1" runat="server">
</form>
</body>
</html>
