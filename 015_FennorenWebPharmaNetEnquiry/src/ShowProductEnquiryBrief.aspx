<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaNetEnquiry.ShowProductEnquiryBrief" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Show Product Enquiry Brief</title>
</head>
<body>
<form id="form1" runat="server">
</form>
</body>
</html>
