<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.OrderFromNonMembers.Order4NonMembers" %>
<%@ Register Assembly="ASB" Namespace="ASB" TagPrefix="asb" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxEditors" TagPrefix="dxe" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxRoundPanel" TagPrefix="dxrp" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxGridView" TagPrefix="dxwgv" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Order4Non Members</title>
<link id="style" runat="server" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<input type="hidden" id="hdnMsg" runat="server" />
<dxrp:ASPxRoundPanel ID="ASPxRoundPanel1" runat="server" />
<dxe:ASPxComboBox ID="cmbSupplier" runat="server" />
<dxrp:ASPxRoundPanel ID="ASPxRoundPanel2" runat="server" />
<dxwgv:ASPxGridView ID="ASPxGridView1" runat="server" />
<dxrp:ASPxRoundPanel ID="ASPxRoundPanel3" runat="server" />
<asb:AutoSuggestBox ID="ASBProduct" runat="server" />
<dxe:ASPxButton ID="btnAddToList" runat="server" Text="Add To List" />
<dxe:ASPxButton ID="btnProcess" runat="server" Text="Process" />
</form>
</body>
</html>
