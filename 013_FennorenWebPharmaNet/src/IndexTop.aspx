<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaNet.IndexTop" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Index Top</title>
</head>
<body>
<form id="form1" runat="server">
</form>
</body>
</html>
