<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaNet.RepresentativeLogin" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Representative Login</title>
</head>
<body>
<form id="form1" runat="server">
<input type="text" id="txtUserName" runat="server" />
<input type="password" id="txtPassword" runat="server" />
<asp:Button ID="btnLogin" runat="server" Text="Login" />
<span id="lblErrorMsg" runat="server"></span>
<asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtUserName" ErrorMessage="User Name is required" Display="Dynamic" Text="*" />
<asp:RequiredFieldValidator ID="RequiredFieldValidator2" runat="server" ControlToValidate="txtPassword" ErrorMessage="Password is required" Display="Dynamic" Text="*" />
</form>
</body>
</html>
