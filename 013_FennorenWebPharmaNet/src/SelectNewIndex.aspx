<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaNet.NewIndex" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Select New Index</title>
</head>
<body>
<form id="Form1" runat="server">
<asp:Label ID="lblResult" runat="server" />
<iframe id="leftFrm" runat="server" name="left" src="IndexLeftNew.aspx" width="200" height="600"></iframe>
<iframe id="fContent" runat="server" name="main" src="WelcomeUser.aspx" width="780" height="600"></iframe>
<input type="hidden" id="hdnValues" runat="server" />
<input type="hidden" id="hdnNewExecutuive" runat="server" />
</form>
</body>
</html>
