<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaNetEnquiry.ProductEnquiryDetailed" %>
<%@ Register Assembly="ASB" Namespace="ASB" TagPrefix="asb" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxEditors" TagPrefix="dxe" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxRoundPanel" TagPrefix="dxrp" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxGridView" TagPrefix="dxwgv" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
<title>Product Enquiry Detailed</title>
</head>
<body>
<form id="form1" runat="server">
<input type="hidden" id="hdnMessage" runat="server" />
<dxrp:ASPxRoundPanel ID="ASPxRoundPanel1" runat="server" />
<asb:AutoSuggestBox ID="ASBProduct" runat="server" />
<dxrp:ASPxRoundPanel ID="ASPxRoundPanel2" runat="server" />
<dxwgv:ASPxGridView ID="ASPxGridView1" runat="server" />
<dxwgv:ASPxGridView ID="ASPxGridView2" runat="server" />
<dxrp:ASPxRoundPanel ID="ASPxRoundPanel3" runat="server" />
<dxwgv:ASPxGridView ID="ASPxGridView3" runat="server" />
<dxrp:ASPxRoundPanel ID="ASPxRoundPanel4" runat="server" />
<dxe:ASPxButton ID="btnShow" runat="server" Text="Show" />
</form>
</body>
</html>
