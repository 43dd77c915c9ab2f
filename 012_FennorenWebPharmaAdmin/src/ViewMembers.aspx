<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaAdmin.ViewMembers" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>View Members</title>
</head>
<body>
<form id="form1" runat="server">
<asp:GridView ID="GrdMembers" runat="server" AutoGenerateColumns="false" AllowPaging="true" OnRowDataBound="GrdMembers_RowDataBound">
<Columns>
<asp:BoundField DataField="UniversalCustomerCode" HeaderText="Customer Code" />
<asp:BoundField DataField="ApplicationDate" HeaderText="Date" />
<asp:BoundField DataField="UserName" HeaderText="User Name" />
<asp:BoundField DataField="SubscriberName" HeaderText="Subscriber" />
<asp:BoundField DataField="PlanType" HeaderText="Plan" />
<asp:BoundField DataField="OperatingSystem" HeaderText="OS" />
<asp:BoundField DataField="CustomerType" HeaderText="Type" />
<asp:BoundField DataField="EmailId" HeaderText="E-mail" />
</Columns>
</asp:GridView>
</form>
</body>
</html>
