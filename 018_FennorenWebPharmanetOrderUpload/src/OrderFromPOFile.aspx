<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmanetOrderUpload.OrderFromPOFile" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Order From POFile</title>
<link id="style" runat="server" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server" enctype="multipart/form-data">
<select id="ddlSuppliers" runat="server"></select>
<asp:FileUpload ID="filebrowser" runat="server" />
<asp:Button ID="btnUpload" runat="server" Text="Upload" />
<asp:Label ID="lblUploadErr" runat="server" />
<asp:HiddenField ID="hdnFileName" runat="server" />
</form>
</body>
</html>
