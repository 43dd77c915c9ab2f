<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaAdmin.SignOut" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Sign Out</title>
</head>
<body>
<form id="form1" runat="server">
<asp:TextBox ID="txtPassword" runat="server" TextMode="Password" />
<asp:Button ID="btnLogin" runat="server" Text="Login" />
<asp:TextBox ID="txtUserName" runat="server" />
<asp:Label ID="lblResult" runat="server" />
<asp:Label ID="Label1" runat="server" />
<asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtUserName" ErrorMessage="User Name is required" Display="Dynamic" Text="*" />
<asp:RequiredFieldValidator ID="RequiredFieldValidator2" runat="server" ControlToValidate="txtPassword" ErrorMessage="Password is required" Display="Dynamic" Text="*" />
</form>
</body>
</html>
