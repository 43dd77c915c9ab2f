<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaNet.OfferUpdation" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Offer Updation</title>
<link id="style" runat="server" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server" enctype="multipart/form-data">
<asp:FileUpload ID="fileBrowser" runat="server" />
<asp:Button ID="btnUpdateProduct" runat="server" Text="Update Product" />
<asp:Label ID="lblMsg" runat="server" />
</form>
</body>
</html>
