<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmanetStockAndSale.PendingApproval" %>
<%@ Register Assembly="ASB" Namespace="ASB" TagPrefix="asb" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxGridView" TagPrefix="dxwgv" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Pending Approval</title>
<link id="style" runat="server" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<dxwgv:ASPxGridView ID="ASPxGridView1" runat="server" />
<asp:Label ID="lblName" runat="server" />
<asp:TextBox ID="txtName" runat="server" />
<asp:Label ID="lblCompany" runat="server" />
<asp:TextBox ID="txtCompany" runat="server" />
<asp:Label ID="lblDivision" runat="server" />
<asp:TextBox ID="txtDivision" runat="server" />
<asp:Label ID="lblDesignation" runat="server" />
<asp:TextBox ID="txtDesignation" runat="server" />
<asp:Label ID="lblUserID" runat="server" />
<asp:Label ID="Label1" runat="server" />
<asb:AutoSuggestBox ID="ASBDivision" runat="server" />
<asp:Button ID="btnAdd" runat="server" Text="Add" />
<asp:Button ID="btnAccept" runat="server" Text="Accept" />
<asp:Button ID="btnReject" runat="server" Text="Reject" />
<div id="divMsg" runat="server"></div>
<dxwgv:ASPxGridView ID="grvDivisionName" runat="server" />
<input type="hidden" id="txtEID" runat="server" />
<input type="hidden" id="hdnEmployeeDetails" runat="server" />
<input type="hidden" id="hdnExid" runat="server" />
<input type="hidden" id="hdnExid1" runat="server" />
<input type="hidden" id="hdnMessage" runat="server" />
<input type="hidden" id="hdnConfirm" runat="server" />
<input type="hidden" id="hdnLastApprovedName" runat="server" />
<input type="hidden" id="hdnLastApprovedDivision" runat="server" />
<input type="hidden" id="hdnIsOldCustomer" runat="server" />
<input type="hidden" id="hdnSupplierCode" runat="server" />
</form>
</body>
</html>
