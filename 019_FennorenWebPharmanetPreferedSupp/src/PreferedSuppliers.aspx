<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmanetPreferedSuppliers.PreferedSuppliers" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxEditors" TagPrefix="dxe" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxGridView" TagPrefix="dxwgv" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Prefered Suppliers</title>
<link id="style" runat="server" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<dxe:ASPxListBox ID="ASPxListBox1" runat="server" />
<dxwgv:ASPxGridView ID="grdSuppliers" runat="server" />
<asp:Button ID="btnUpdate" runat="server" Text="Update" />
<asp:Label ID="Label1" runat="server" />
</form>
</body>
</html>
