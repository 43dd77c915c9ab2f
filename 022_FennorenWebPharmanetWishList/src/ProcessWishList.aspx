<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmanetWishList.ProcessWishList" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxGridView" TagPrefix="dxwgv" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Process Wish List</title>
</head>
<body>
<form id="form1" runat="server">
<dxwgv:ASPxGridView ID="ASPxGridView1" runat="server" />
<input type="hidden" id="hdnMsg" runat="server" />
</form>
</body>
</html>
