<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaNet.QA" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>QA</title>
</head>
<body>
<form id="form1" runat="server">
<div id="Div1" runat="server"></div>
<asp:Label ID="Label1" runat="server" />
<asp:Label ID="Label2" runat="server" />
<div id="divLogin" runat="server"></div>
<asp:TextBox ID="txtUsername" runat="server" />
<asp:TextBox ID="txtPassword" runat="server" TextMode="Password" />
<asp:Button ID="btnLogin" runat="server" Text="Login" />
<asp:Label ID="lblLoginMessage" runat="server" />
<div id="divQuery" runat="server"></div>
<asp:RadioButton ID="rbtSelect" runat="server" />
<asp:RadioButton ID="rbtAction" runat="server" />
<asp:TextBox ID="txtQueryBox" runat="server" />
<asp:Button ID="btnExecute" runat="server" Text="Execute" />
<asp:Button ID="btnReset" runat="server" Text="Reset" />
<asp:Label ID="lblQueryMessage" runat="server" />
<asp:GridView ID="grvQueryResult" runat="server" />
</form>
</body>
</html>
