<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaNet.Index_Pelmevel" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Index_Pelmevel</title>
</head>
<body>
<form runat="server">
</form>
</body>
</html>
