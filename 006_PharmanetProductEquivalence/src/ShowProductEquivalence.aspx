<%@ Page Language="VB" AutoEventWireup="false" Inherits="PharmanetProductEquivalence.ShowProductEquivalence" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxGridView" TagPrefix="dxwgv" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Show Product Equivalence</title>
</head>
<body>
<form id="form1" runat="server">
<dxwgv:ASPxGridView ID="grdProducts" runat="server" />
<asp:Label ID="lblProducts" runat="server" />
</form>
</body>
</html>
