<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmanetStockAndSale.PendingRequests" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxGridView" TagPrefix="dxwgv" %>
<%@ Register Assembly="ASB" Namespace="Fennoren.ASB" TagPrefix="fasb" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Pending Requests</title>
<link id="style" runat="server" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<div id="divMsg" runat="server"></div>
<dxwgv:ASPxGridView ID="ASPxGridView1" runat="server" />
<asp:Button ID="Button1" runat="server" Text="Button1" />
<fasb:AutoSuggestBox ID="AutoSuggestBox1" runat="server" />
<span id="lblShowMessage" runat="server"></span>
</form>
</body>
</html>
