<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaNet.IndexLeftNewN" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxNavBar" TagPrefix="dxnb" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxRoundPanel" TagPrefix="dxrp" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
<title>Index Left New N</title>
</head>
<body>
<form id="form1" runat="server">
<table id="tblLink" runat="server"><tr><td></td></tr></table>
<dxrp:ASPxRoundPanel ID="ASPxRoundPanel1" runat="server" />
<dxnb:ASPxNavBar ID="ASPxNavBar" runat="server" Target="main"><Groups><dxnb:NavBarGroup Text="Services"><Items><dxnb:NavBarItem Text="Product Enquiry Brief" NavigateUrl="../aspxpages/ProductEnquiryBrief.aspx" /><dxnb:NavBarItem Text="Product Enquiry Detailed" NavigateUrl="../aspxpages/ProductEnquiryDetailed.aspx" /><dxnb:NavBarItem Text="Product Equivalence" NavigateUrl="../aspxpages/ShowProductEquivalence.aspx" /><dxnb:NavBarItem Text="View Members" NavigateUrl="../adminpages/ViewMembers.aspx" /><dxnb:NavBarItem Text="Send / Receive" NavigateUrl="" /></Items></dxnb:NavBarGroup><dxnb:NavBarGroup Text="Order"><Items><dxnb:NavBarItem Text="Order From Non Members" NavigateUrl="../aspxpages/Order4NonMembers.aspx" /><dxnb:NavBarItem Text="Order List" NavigateUrl="" /><dxnb:NavBarItem Text="Order From PO File" NavigateUrl="../aspxpages/OrderFromPOFile.aspx" /><dxnb:NavBarItem Text="Order Copies" NavigateUrl="../aspxpages/RetailerOrderCopies.aspx" /></Items></dxnb:NavBarGroup><dxnb:NavBarGroup Text="Update Info"><Items><dxnb:NavBarItem Text="View Profile" NavigateUrl="../aspxpages/Register.aspx" /><dxnb:NavBarItem Text="Create WishList" NavigateUrl="../aspxpages/ProcessWishList.aspx" /><dxnb:NavBarItem Text="WishList" NavigateUrl="../aspxpages/WishListSent.aspx" /><dxnb:NavBarItem Text="Prefered Suppliers" NavigateUrl="../aspxpages/PreferedSuppliers.aspx" /><dxnb:NavBarItem Text="Offer Update" NavigateUrl="../aspxpages/OfferUpdation.aspx" /><dxnb:NavBarItem Text="Approved Executives" NavigateUrl="../DistributorPages/ApprovedExecutives.aspx" /><dxnb:NavBarItem Text="PendingApproval" NavigateUrl="../DistributorPages/PendingApproval.aspx" /><dxnb:NavBarItem Text="Pending Requests" NavigateUrl="../DistributorPages/PendingRequests.aspx" /><dxnb:NavBarItem Text="Report" NavigateUrl="../DistributorPages/ExecutiveReport.aspx" /><dxnb:NavBarItem Text="Executive Log" NavigateUrl="../DistributorPages/ExecutiveLogDetails.aspx" /><dxnb:NavBarItem Text="Distributor Report" NavigateUrl="../DistributorPages/DistributorReport.aspx" /><dxnb:NavBarItem Text="Reset Password" NavigateUrl="../DistributorPages/ResetPassword.aspx" /></Items></dxnb:NavBarGroup></Groups></dxnb:ASPxNavBar>
<asp:HiddenField ID="hdnMessage" runat="server" />
</form>
</body>
</html>
