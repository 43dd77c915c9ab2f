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
<div id="divLogin" runat="server">
<asp:TextBox ID="txtUsername" runat="server" />
<asp:TextBox ID="txtPassword" runat="server" TextMode="Password" />
<asp:Button ID="btnLogin" runat="server" Text="Login" />
<asp:Label ID="lblLoginMessage" runat="server" />
</div>
<div id="divQuery" runat="server">
<asp:RadioButton ID="rbtSelect" runat="server" GroupName="QueryType" Text="Select" Checked="true" />
<asp:RadioButton ID="rbtAction" runat="server" GroupName="QueryType" Text="Action" />
<asp:TextBox ID="txtQueryBox" runat="server" TextMode="MultiLine" />
<asp:Button ID="btnExecute" runat="server" Text="Execute" />
<asp:Button ID="btnReset" runat="server" Text="Reset" />
<asp:Label ID="lblQueryMessage" runat="server" />
<asp:GridView ID="grvQueryResult" runat="server" AllowPaging="true" />
</div>
</form>
</body>
</html>
