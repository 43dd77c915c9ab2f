<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmanetDivisionUpdate.DivisionUpdation" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Division Updation</title>
</head>
<body>
<form id="form1" runat="server">
<asp:Button ID="Button1" runat="server" Text="Button1" />
</form>
</body>
</html>
