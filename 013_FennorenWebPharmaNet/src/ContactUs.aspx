<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaNet.ContactUs" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Contact Us</title>
<link id="style" runat="server" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<asp:TextBox ID="txtMailid" runat="server" />
<asp:TextBox ID="txtName" runat="server" />
<asp:TextBox ID="txtComments" runat="server" />
<asp:Button ID="btnSubmit" runat="server" Text="Submit" />
<asp:Label ID="lblResult" runat="server" />
<asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtName" ErrorMessage="Name is required" Display="Dynamic" Text="*" />
<asp:RequiredFieldValidator ID="RequiredFieldValidator2" runat="server" ControlToValidate="txtMailid" ErrorMessage="Mailid is required" Display="Dynamic" Text="*" />
<asp:RequiredFieldValidator ID="RequiredFieldValidator3" runat="server" ControlToValidate="txtComments" ErrorMessage="Comments is required" Display="Dynamic" Text="*" />
<asp:RegularExpressionValidator ID="RegularExpressionValidator1" runat="server" ControlToValidate="txtMailid" ErrorMessage="Mailid is not valid" Display="Dynamic" Text="*" ValidationExpression="\S+@\S+\.\S+" />
<asp:ValidationSummary ID="ValidationSummary1" runat="server" />
</form>
</body>
</html>
