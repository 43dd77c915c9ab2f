<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaAdmin.MembershipApproval" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Membership Approval</title>
</head>
<body>
<form id="form1" runat="server">
<script type="text/javascript">
function Check(name) { document.getElementById('frame').src = '../aspxpages/Register.aspx?AName=' + encodeURIComponent(name); }
function display(message) { alert(message); }
</script>
<asp:ScriptManager ID="ScriptManager1" runat="server" />
<asp:UpdatePanel ID="UpdatePanel1" runat="server"><ContentTemplate>
<asp:GridView ID="GrdMembers" runat="server" AutoGenerateColumns="false" AllowPaging="true" OnPageIndexChanging="GrdMembers_PageIndexChanging" OnRowDeleting="GrdMembers_RowDeleting">
<Columns>
<asp:TemplateField HeaderText="Approve"><ItemTemplate><asp:LinkButton ID="LinkButton1" runat="server" CommandName="Select" CommandArgument='<%# Container.DisplayIndex %>' Text="Approve" /></ItemTemplate></asp:TemplateField>
<asp:BoundField DataField="ApplicationDate" HeaderText="Date" />
<asp:BoundField DataField="UserName" HeaderText="User Name" />
<asp:BoundField DataField="SubscriberName" HeaderText="Subscriber" />
<asp:BoundField DataField="PlanType" HeaderText="Plan" />
<asp:BoundField DataField="OperatingSystem" HeaderText="OS" />
<asp:BoundField DataField="CustomerType" HeaderText="Type" />
<asp:BoundField DataField="UniversalCustomerCode" HeaderText="Customer Code" />
<asp:ButtonField CommandName="Select1" Text="Mark" />
<asp:CommandField ShowDeleteButton="true" />
</Columns>
</asp:GridView>
</ContentTemplate></asp:UpdatePanel>
<iframe id="frame" runat="server" name="frame" width="700" height="300"></iframe>
<asp:Label ID="lblResult" runat="server" />
</form>
</body>
</html>
