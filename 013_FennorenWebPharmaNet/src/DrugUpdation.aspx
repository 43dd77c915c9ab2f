<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaNet.DrugUpdation" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Drug Updation</title>
<link id="style" runat="server" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server" enctype="multipart/form-data">
<asp:FileUpload ID="fileBrowser" runat="server" />
<asp:Button ID="btnDrugs" runat="server" Text="Drugs" />
<asp:Label ID="lblMsg" runat="server" />
<asp:TextBox ID="txtUserCode" runat="server" />
</form>
</body>
</html>
