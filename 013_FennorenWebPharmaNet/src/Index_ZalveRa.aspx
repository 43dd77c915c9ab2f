<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaNet.Index_ZalveRa" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Index_Zalve Ra</title>
</head>
<body>
<form runat="server">
</form>
</body>
</html>
