<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaNet.IndexLeft" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
<title>Index Left</title>
</head>
<body>
<form id="form1" runat="server">
<table id="tblLink" runat="server"><tr><td></td></tr></table>
<table><tr id="rowLogin" runat="server"><td><input type="text" id="txtUserName" runat="server" />
<input type="password" id="txtPassword" runat="server" />
<select id="ddlOptType" runat="server"><option value="0">Member</option><option value="1">Executive</option></select>
<input type="button" id="btnLogin" runat="server" value="Login" />
<asp:HyperLink ID="hlinkNewUser" runat="server" Text="New User" NavigateUrl="../aspxpages/Register.aspx" Target="main" />
<asp:HyperLink ID="hlinkNewExecutive" runat="server" Text="New Executive" NavigateUrl="../DistributorPages/ExecutiveRegistration.aspx" Target="main" /></td></tr></table>
<table><tr id="rowResult" runat="server"><td><asp:Label ID="lblResult" runat="server" />
<asp:HyperLink ID="hlinkSignout" runat="server" Text="Signout" NavigateUrl="../aspxpages/SignOut.aspx" Target="main" />
<asp:HyperLink ID="hlinkChangePassword" runat="server" Text="Change Password" NavigateUrl="../DistributorPages/ResetPassword.aspx" Target="main" /></td></tr></table>
<table><tr id="rowService" runat="server"><td></td></tr></table>
<table><tr id="rowProdEnqBreif" runat="server"><td><asp:HyperLink ID="hlinkProdEnqBreif" runat="server" Text="Prod Enq Breif" NavigateUrl="../aspxpages/ProductEnquiryBrief.aspx" Target="main" /></td></tr></table>
<table><tr id="rowProdEnqDetail" runat="server"><td><asp:HyperLink ID="hlinkProdEnqDetail" runat="server" Text="Prod Enq Detail" NavigateUrl="../aspxpages/ProductEnquiryDetailed.aspx" Target="main" /></td></tr></table>
<table><tr id="rowProdEquivalence" runat="server"><td><asp:HyperLink ID="hlinkProdEquivalence" runat="server" Text="Prod Equivalence" NavigateUrl="../aspxpages/ShowProductEquivalence.aspx" Target="main" /></td></tr></table>
<table><tr id="rowViewMembers" runat="server"><td><asp:HyperLink ID="hlinkViewMembers" runat="server" Text="View Members" NavigateUrl="../adminpages/ViewMembers.aspx" Target="main" /></td></tr></table>
<table><tr id="rowSendReceive" runat="server"><td><asp:HyperLink ID="hlinkSendReceive" runat="server" Text="Send Receive" /></td></tr></table>
<table><tr id="rowOrder" runat="server"><td></td></tr></table>
<table><tr id="rowOrderFromNonMembers" runat="server"><td><asp:HyperLink ID="hlinkOrderFromNonMembers" runat="server" Text="Order From Non Members" NavigateUrl="../aspxpages/Order4NonMembers.aspx" Target="main" /></td></tr></table>
<table><tr id="rowOrderList" runat="server"><td><asp:HyperLink ID="hlinkOrderList" runat="server" Text="Order List" /></td></tr></table>
<table><tr id="rowOrder4POFile" runat="server"><td><asp:HyperLink ID="hlinkOrder4POFile" runat="server" Text="Order4POFile" NavigateUrl="../aspxpages/OrderFromPOFile.aspx" Target="main" /></td></tr></table>
<table><tr id="rowOrderCopies" runat="server"><td><asp:HyperLink ID="hlinkOrderCopies" runat="server" Text="Order Copies" NavigateUrl="../aspxpages/RetailerOrderCopies.aspx" Target="main" /></td></tr></table>
<table><tr id="rowUpdateInfo" runat="server"><td></td></tr></table>
<table><tr id="rowViewprofile" runat="server"><td><asp:HyperLink ID="hlinkViewprofile" runat="server" Text="Viewprofile" NavigateUrl="../aspxpages/Register.aspx" Target="main" /></td></tr></table>
<table><tr id="rowCreateWishList" runat="server"><td><asp:HyperLink ID="hlinkCreateWishList" runat="server" Text="Create Wish List" NavigateUrl="../aspxpages/ProcessWishList.aspx" Target="main" /></td></tr></table>
<table><tr id="rowWishList" runat="server"><td><asp:HyperLink ID="hlinkWishList" runat="server" Text="Wish List" NavigateUrl="../aspxpages/WishListSent.aspx" Target="main" /></td></tr></table>
<table><tr id="rowPreferedSuppliers" runat="server"><td><asp:HyperLink ID="hlinkPreferedSuppliers" runat="server" Text="Prefered Suppliers" NavigateUrl="../aspxpages/PreferedSuppliers.aspx" Target="main" /></td></tr></table>
<table><tr id="rowOfferUpdate" runat="server"><td><asp:HyperLink ID="hlinkOfferUpdate" runat="server" Text="Offer Update" NavigateUrl="../aspxpages/OfferUpdation.aspx" Target="main" /></td></tr></table>
<table><tr id="rowApprovedExecutives" runat="server"><td><asp:HyperLink ID="hlinkApprovedExecutives" runat="server" Text="Approved Executives" NavigateUrl="../DistributorPages/ApprovedExecutives.aspx" Target="main" /></td></tr></table>
<table><tr id="rowPendingApproval" runat="server"><td><asp:HyperLink ID="hlinkPendingApproval" runat="server" Text="Pending Approval" NavigateUrl="../DistributorPages/PendingApproval.aspx" Target="main" /></td></tr></table>
<table><tr id="rowPendingRequest" runat="server"><td><asp:HyperLink ID="hlinkPendingRequest" runat="server" Text="Pending Request" NavigateUrl="../DistributorPages/PendingRequests.aspx" Target="main" /></td></tr></table>
<table><tr id="rowReport" runat="server"><td><asp:HyperLink ID="HyperLink1" runat="server" Text="Report" NavigateUrl="../DistributorPages/ExecutiveReport.aspx" Target="main" /></td></tr></table>
<table><tr id="rowExecutiveLog" runat="server"><td><asp:HyperLink ID="HyperLink2" runat="server" Text="Executive Log" NavigateUrl="../DistributorPages/ExecutiveLogDetails.aspx" Target="main" /></td></tr></table>
<table><tr id="rowDistributorReport" runat="server"><td><asp:HyperLink ID="HyperLink3" runat="server" Text="Distributor Report" NavigateUrl="../DistributorPages/DistributorReport.aspx" Target="main" /></td></tr></table>
<table><tr id="rowResetPassword" runat="server"><td><asp:HyperLink ID="HyperLink4" runat="server" Text="Reset Password" NavigateUrl="../DistributorPages/ResetPassword.aspx" Target="main" /></td></tr></table>
<table><tr id="rowPNH" runat="server"><td></td></tr></table>
<table><tr id="rowPN" runat="server"><td></td></tr></table>
<table><tr id="rowWSNH" runat="server"><td></td></tr></table>
<table><tr id="rowWSN" runat="server"><td></td></tr></table>
<asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtUserName" ErrorMessage="User Name is required" Display="Dynamic" Text="*" />
<asp:RequiredFieldValidator ID="RequiredFieldValidator2" runat="server" ControlToValidate="txtPassword" ErrorMessage="Password is required" Display="Dynamic" Text="*" />
<asp:ValidationSummary ID="ValidationSummary1" runat="server" />
<asp:HiddenField ID="HiddenField1" runat="server" />
</form>
</body>
</html>
