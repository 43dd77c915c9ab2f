<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaNet.IndexNew" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Index New</title>
</head>
<body>
<form id="form1" runat="server">
<table><tr id="trLogin" runat="server"><td></td></tr></table>
<table><tr id="rowLogin" runat="server"><td><input type="text" id="txtUserName" runat="server" />
<input type="password" id="txtPassword" runat="server" />
<select id="ddlOptType" runat="server"><option value="0">Member</option><option value="1">Executive</option></select>
<input type="submit" id="btnLogin" runat="server" value="Login" OnServerClick="btnLogin_ServerClick" />
<asp:HyperLink ID="hlinkNewUser" runat="server" Text="New User" NavigateUrl="../aspxpages/Register.aspx" Target="main" />
<asp:HyperLink ID="hlinkNewExecutive" runat="server" Text="New Executive" NavigateUrl="../DistributorPages/ExecutiveRegistration.aspx" Target="main" /></td></tr></table>
<table><tr id="rowResult" runat="server"><td><asp:Label ID="lblResult" runat="server" />
<asp:HyperLink ID="hlinkSignout" runat="server" Text="Signout" NavigateUrl="../aspxpages/SignOut.aspx" Target="main" />
<asp:HyperLink ID="hlinkChangePassword" runat="server" Text="Change Password" NavigateUrl="../DistributorPages/ResetPassword.aspx" Target="main" /></td></tr></table>
<table><tr id="rowService" runat="server"><td></td></tr></table>
<table><tr id="rowProdEnqBreif" runat="server"><td><a href="../aspxpages/ProductEnquiryBrief.aspx" target="main">Prod Enq Breif</a></td></tr></table>
<table><tr id="rowProdEnqDetail" runat="server"><td><a href="../aspxpages/ProductEnquiryDetailed.aspx" target="main">Prod Enq Detail</a></td></tr></table>
<table><tr id="rowProdEquivalence" runat="server"><td><a href="../aspxpages/ShowProductEquivalence.aspx" target="main">Prod Equivalence</a></td></tr></table>
<table><tr id="rowViewMembers" runat="server"><td><a href="../adminpages/ViewMembers.aspx" target="main">View Members</a></td></tr></table>
<table><tr id="rowSendReceive" runat="server"><td></td></tr></table>
<table><tr id="rowOrder" runat="server"><td></td></tr></table>
<table><tr id="rowOrderFromNonMembers" runat="server"><td><a href="../aspxpages/Order4NonMembers.aspx" target="main">Order From Non Members</a></td></tr></table>
<table><tr id="rowOrderList" runat="server"><td></td></tr></table>
<table><tr id="rowOrder4POFile" runat="server"><td><a href="../aspxpages/OrderFromPOFile.aspx" target="main">Order4POFile</a></td></tr></table>
<table><tr id="rowOrderCopies" runat="server"><td><asp:HyperLink ID="hlinkOrderCopies" runat="server" Text="Order Copies" NavigateUrl="../aspxpages/RetailerOrderCopies.aspx" Target="main" /></td></tr></table>
<table><tr id="rowUpdateInfo" runat="server"><td></td></tr></table>
<table><tr id="rowViewprofile" runat="server"><td><a href="../aspxpages/Register.aspx" target="main">Viewprofile</a></td></tr></table>
<table><tr id="rowCreateWishList" runat="server"><td><a href="../aspxpages/ProcessWishList.aspx" target="main">Create Wish List</a></td></tr></table>
<table><tr id="rowWishList" runat="server"><td><asp:HyperLink ID="hlinkWishList" runat="server" Text="Wish List" NavigateUrl="../aspxpages/WishListSent.aspx" Target="main" /></td></tr></table>
<table><tr id="rowPreferedSuppliers" runat="server"><td><a href="../aspxpages/PreferedSuppliers.aspx" target="main">Prefered Suppliers</a></td></tr></table>
<table><tr id="rowOfferUpdate" runat="server"><td><a href="../aspxpages/OfferUpdation.aspx" target="main">Offer Update</a></td></tr></table>
<table><tr id="rowApprovedExecutives" runat="server"><td><a href="../DistributorPages/ApprovedExecutives.aspx" target="main">Approved Executives</a></td></tr></table>
<table><tr id="rowPendingApproval" runat="server"><td><asp:HyperLink ID="hlinkPendingApproval" runat="server" Text="Pending Approval" NavigateUrl="../DistributorPages/PendingApproval.aspx" Target="main" /></td></tr></table>
<table><tr id="rowPendingRequest" runat="server"><td><a href="../DistributorPages/PendingRequests.aspx" target="main">Pending Request</a></td></tr></table>
<table><tr id="rowReport" runat="server"><td><a href="../DistributorPages/ExecutiveReport.aspx" target="main">Report</a></td></tr></table>
<asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtUserName" ErrorMessage="User Name is required" Display="Dynamic" Text="*" />
<asp:RequiredFieldValidator ID="RequiredFieldValidator2" runat="server" ControlToValidate="txtPassword" ErrorMessage="Password is required" Display="Dynamic" Text="*" />
<asp:ValidationSummary ID="ValidationSummary1" runat="server" />
<asp:HiddenField ID="HiddenField1" runat="server" />
</form>
</body>
</html>
