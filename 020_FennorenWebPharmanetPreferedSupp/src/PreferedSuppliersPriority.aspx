<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmanetPreferedSuppliersPriority.PreferedSuppliersPriority" %>
<%@ Register Assembly="ASB" Namespace="ASB" TagPrefix="asb" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Prefered Suppliers Priority</title>
<link id="style" runat="server" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<asb:AutoSuggestBox ID="ASBSupplier" runat="server" />
<asp:Button ID="btnPriority" runat="server" Text="Priority" />
<div id="divpriority" runat="server"></div>
<select id="ddlSupplier" runat="server"></select>
<asp:Button ID="btnUpdate" runat="server" Text="Update" />
<asp:Label ID="lblUpdate" runat="server" />
</form>
</body>
</html>
