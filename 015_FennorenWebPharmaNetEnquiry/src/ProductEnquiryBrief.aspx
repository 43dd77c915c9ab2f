<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaNetEnquiry.ProductEnquiryBrief" %>
<%@ Register Assembly="ASB" Namespace="ASB" TagPrefix="asb" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxRoundPanel" TagPrefix="dxrp" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxGridView" TagPrefix="dxwgv" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Product Enquiry Brief</title>
</head>
<body>
<form id="form1" runat="server">
<dxrp:ASPxRoundPanel ID="ASPxRoundPanel1" runat="server" />
<asb:AutoSuggestBox ID="ASBProduct" runat="server" />
<dxrp:ASPxRoundPanel ID="ASPxRoundPanel2" runat="server" />
<dxwgv:ASPxGridView ID="ASPxGridView1" runat="server" />
<dxrp:ASPxRoundPanel ID="ASPxRoundPanel3" runat="server" />
<dxwgv:ASPxGridView ID="ASPxGridView2" runat="server" />
</form>
</body>
</html>
