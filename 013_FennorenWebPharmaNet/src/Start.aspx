<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaNet.Start" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
<title>Start</title>
</head>
<body>
<form id="form1" runat="server">
</form>
</body>
</html>
