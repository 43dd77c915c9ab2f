<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaNet.Index_Ixtavia" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Index_Ixtavia</title>
</head>
<body>
<form runat="server">
</form>
</body>
</html>
