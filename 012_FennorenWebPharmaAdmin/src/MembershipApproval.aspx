<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaAdmin.MembershipApproval" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Membership Approval</title>
</head>
<body>
<form id="form1" runat="server">
<asp:GridView ID="GrdMembers" runat="server" OnPageIndexChanging="GrdMembers_PageIndexChanging" OnRowDeleting="GrdMembers_RowDeleting" />
<iframe id="frame" runat="server" name="frame" width="700" height="300"></iframe>
<asp:Label ID="lblResult" runat="server" />
</form>
</body>
</html>
