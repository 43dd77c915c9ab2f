<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaAdmin.ViewMembers" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>View Members</title>
</head>
<body>
<form id="form1" runat="server">
<asp:GridView ID="GrdMembers" runat="server" OnRowDataBound="GrdMembers_RowDataBound" />
</form>
</body>
</html>
