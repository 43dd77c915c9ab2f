<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaAdmin.UserAccount" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>User Account</title>
</head>
<body>
<form id="form1" runat="server">
<asp:TextBox ID="txtPassword" runat="server" TextMode="Password" />
<asp:Button ID="btnSubmit" runat="server" Text="Submit" />
<asp:TextBox ID="txtUserName" runat="server" />
<asp:Label ID="lblResult" runat="server" />
<asp:TextBox ID="txtPass" runat="server" TextMode="Password" />
<asp:CompareValidator ID="CompareValidator1" runat="server" ControlToValidate="txtPass" ErrorMessage="Pass does not match" Display="Dynamic" Text="*" ControlToCompare="txtPassword" />
<asp:RequiredFieldValidator ID="RequiredFieldValidator2" runat="server" ControlToValidate="txtPassword" ErrorMessage="Password is required" Display="Dynamic" Text="*" />
<asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtUserName" ErrorMessage="User Name is required" Display="Dynamic" Text="*" />
<asp:RequiredFieldValidator ID="RequiredFieldValidator3" runat="server" ControlToValidate="txtPass" ErrorMessage="Pass is required" Display="Dynamic" Text="*" />
</form>
</body>
</html>
