<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaNet.GetAutoSuggestData" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Get Auto Suggest Data</title>
</head>
<body>
<form runat="server">
</form>
</body>
</html>
