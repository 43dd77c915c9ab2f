<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaNet.Login4StockNSales" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
<title>Login</title>
</head>
<body>
<form id="form1" runat="server">
<asp:TextBox ID="txtUserName" runat="server" />
<asp:TextBox ID="txtPassword" runat="server" TextMode="Password" />
<asp:DropDownList ID="ddlOptType" runat="server"><asp:ListItem Text="Member" Value="0" /><asp:ListItem Text="Executive" Value="1" /></asp:DropDownList>
<asp:ImageButton ID="btnOK" runat="server" />
<asp:HiddenField ID="hdnDistributorCode" runat="server" />
<asp:HiddenField ID="hdnMessage" runat="server" />
<asp:RequiredFieldValidator ID="ReqFieldUserName" runat="server" ControlToValidate="txtUserName" ErrorMessage="User Name is required" Display="Dynamic" Text="*" />
<asp:RequiredFieldValidator ID="ReqFieldPassword" runat="server" ControlToValidate="txtPassword" ErrorMessage="Password is required" Display="Dynamic" Text="*" />
<asp:ValidationSummary ID="UPSummary" runat="server" />
<input type="hidden" id="hdnIndexName" runat="server" />
<input type="hidden" id="hdnShowHomePageURL" runat="server" />
<input type="hidden" id="hdnHomePageURL" runat="server" />
</form>
</body>
</html>
