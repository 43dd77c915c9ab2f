<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmanetWishList.WishListSent" %>
<%@ Register Assembly="ASB" Namespace="ASB" TagPrefix="asb" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxEditors" TagPrefix="dxe" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxRoundPanel" TagPrefix="dxrp" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxGridView" TagPrefix="dxwgv" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Wish List Sent</title>
<link id="style" runat="server" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<dxwgv:ASPxGridView ID="ASPxGridView1" runat="server" />
<dxwgv:ASPxGridView ID="ASPxGridView2" runat="server" />
<dxrp:ASPxRoundPanel ID="ASPxRoundPanel2" runat="server" />
<asb:AutoSuggestBox ID="ASBWLProduct" runat="server" />
<dxe:ASPxButton ID="btnAddToList" runat="server" Text="Add To List" />
<input type="hidden" id="hdnSupplierCode" runat="server" />
<input type="hidden" id="hdnSupplierName" runat="server" />
</form>
</body>
</html>
