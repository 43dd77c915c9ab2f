<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaNet.UpdateData" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Update Data</title>
<link id="style" runat="server" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server" enctype="multipart/form-data">
<asp:FileUpload ID="fileBrowser" runat="server" />
<asp:Button ID="btnMfr" runat="server" Text="Mfr" />
<asp:Button ID="btnReport" runat="server" Text="Report" />
<asp:Label ID="lblMsg" runat="server" />
</form>
</body>
</html>
