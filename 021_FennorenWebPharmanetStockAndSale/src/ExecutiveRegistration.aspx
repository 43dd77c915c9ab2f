<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmanetStockAndSale.ExecutiveRegistration" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxGridView" TagPrefix="dxwgv" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Executive Registration</title>
</head>
<body>
<form id="form1" runat="server">
<input type="image" id="btnBackImg" runat="server" />
<asp:Label ID="Label1" runat="server" />
<asp:TextBox ID="txtName" runat="server" />
<asp:Label ID="Label2" runat="server" />
<asp:TextBox ID="txtCName" runat="server" />
<asp:Label ID="Label3" runat="server" />
<asp:TextBox ID="txtAddress1" runat="server" />
<asp:Label ID="Label4" runat="server" />
<asp:TextBox ID="txtAddress2" runat="server" />
<asp:Label ID="Label5" runat="server" />
<asp:TextBox ID="txtAddress3" runat="server" />
<asp:Label ID="Label6" runat="server" />
<asp:TextBox ID="txtCity" runat="server" />
<asp:Label ID="Label13" runat="server" />
<asp:TextBox ID="txtPincode" runat="server" />
<asp:Label ID="Label7" runat="server" />
<asp:TextBox ID="txtEmail" runat="server" />
<asp:Label ID="Label8" runat="server" />
<asp:TextBox ID="txtPNo" runat="server" />
<asp:Label ID="Label9" runat="server" />
<asp:TextBox ID="txtDivision" runat="server" />
<asp:Label ID="Label10" runat="server" />
<asp:TextBox ID="txtDesignation" runat="server" />
<asp:Label ID="Label11" runat="server" />
<asp:TextBox ID="txtUserID" runat="server" />
<asp:Label ID="lblUserId" runat="server" />
<asp:Label ID="Label12" runat="server" />
<asp:TextBox ID="txtPassword" runat="server" TextMode="Password" />
<asp:Button ID="btnSubmit" runat="server" Text="Submit" />
<asp:Button ID="btnCancel" runat="server" Text="Cancel" />
<dxwgv:ASPxGridView ID="ASPxGridView1" runat="server" KeyFieldName="DistributorCode">
<Columns>
<dxwgv:GridViewCommandColumn ShowSelectButton="True" />
<dxwgv:GridViewDataTextColumn FieldName="DistributorCode" Caption="Code" />
<dxwgv:GridViewDataTextColumn FieldName="DistributorName" Caption="Wholesaler" />
<dxwgv:GridViewDataTextColumn FieldName="City" Caption="City" />
<dxwgv:GridViewDataTextColumn FieldName="PhoneNo" Caption="Phone" />
<dxwgv:GridViewDataTextColumn FieldName="EmailId" Caption="E-mail" />
</Columns>
</dxwgv:ASPxGridView>
<input type="hidden" id="hdnMessage" runat="server" />
<input type="hidden" id="hdnDisctCode" runat="server" />
</form>
</body>
</html>
