<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaNet.Index_Zenvelio" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Index_Zenvelio</title>
</head>
<body>
<form runat="server">
</form>
</body>
</html>
