<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaNet.Home" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxGridView" TagPrefix="dxwgv" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Home</title>
<link id="style" runat="server" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<dxwgv:ASPxGridView ID="ASPxGridView1" runat="server" />
</form>
</body>
</html>
