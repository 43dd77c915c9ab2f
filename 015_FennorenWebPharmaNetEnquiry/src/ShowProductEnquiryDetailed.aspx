<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaNetEnquiry.ShowProductEnquiryDetailed" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxGridView" TagPrefix="dxwgv" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Show Product Enquiry Detailed</title>
</head>
<body>
<form id="form1" runat="server">
<dxwgv:ASPxGridView ID="grdSuppliers" runat="server" />
</form>
</body>
</html>
