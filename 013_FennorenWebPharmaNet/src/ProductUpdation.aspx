<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaNet.ProductUpdation" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Product Updation</title>
<link id="style" runat="server" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server" enctype="multipart/form-data">
<asp:FileUpload ID="fileBrowser" runat="server" />
<asp:Button ID="btnProduct" runat="server" Text="Product" />
<asp:Label ID="lblMsg" runat="server" />
<asp:TextBox ID="txtUserCode" runat="server" />
</form>
</body>
</html>
