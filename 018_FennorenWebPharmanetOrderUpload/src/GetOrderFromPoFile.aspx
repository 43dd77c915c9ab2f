<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmanetOrderUpload.GetOrderFromPOFile" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Get Order From Po File</title>
</head>
<body>
<form id="form1" runat="server">
</form>
</body>
</html>
