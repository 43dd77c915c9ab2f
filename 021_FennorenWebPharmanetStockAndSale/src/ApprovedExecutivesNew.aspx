<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmanetStockAndSale.ApprovedExecutivesNew" %>
<%@ Register Assembly="ASB" Namespace="ASB" TagPrefix="asb" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxEditors" TagPrefix="dxe" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxRoundPanel" TagPrefix="dxrp" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxGridView" TagPrefix="dxwgv" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxGridView.Export" TagPrefix="dxwgve" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Approved Executives New</title>
<link id="style" runat="server" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<dxwgve:ASPxGridViewExporter ID="ASPxGridViewExporter1" runat="server" />
<dxrp:ASPxRoundPanel ID="rndExport" runat="server"><PanelCollection><dxrp:PanelContent ID="PanelContent1" runat="server">
<dxe:ASPxComboBox ID="ddlExportFormat" runat="server"><asp:ListItem Text="PDF" Value="pdf" /><asp:ListItem Text="XLS" Value="xls" /><asp:ListItem Text="MHT" Value="mht" /><asp:ListItem Text="RTF" Value="rtf" /><asp:ListItem Text="TXT" Value="txt" /><asp:ListItem Text="HTML" Value="html" /></dxe:ASPxComboBox>
<dxe:ASPxButton ID="btnSave" runat="server" Text="Save" />
<dxe:ASPxButton ID="btnOpen" runat="server" Text="Open" />
</dxrp:PanelContent></PanelCollection></dxrp:ASPxRoundPanel>
<asp:GridView ID="ASPxGridView1" runat="server" AllowPaging="true" PageSize="8"><PagerTemplate><asp:PlaceHolder ID="ph" runat="server" /></PagerTemplate></asp:GridView>
<asp:Label ID="lblName" runat="server" />
<asp:TextBox ID="txtName" runat="server" />
<asp:Label ID="lblCompany" runat="server" />
<asp:TextBox ID="txtCompany" runat="server" />
<asp:Label ID="lblDivision" runat="server" />
<asp:TextBox ID="txtDivision" runat="server" />
<asp:Label ID="lblDesignation" runat="server" />
<asp:TextBox ID="txtDesignation" runat="server" />
<asp:Label ID="lblUserID" runat="server" />
<asp:Label ID="lblWDivision" runat="server" />
<asb:AutoSuggestBox ID="ASBDivision" runat="server" />
<asp:Button ID="btnAdd" runat="server" Text="Add" />
<asp:Button ID="btnUpdate" runat="server" Text="Update" />
<asp:Button ID="btnDelete" runat="server" Text="Delete" />
<div id="divMsg" runat="server"></div>
<dxwgv:ASPxGridView ID="grvDivisionName" runat="server" />
<input type="hidden" id="hdnDivisionCode" runat="server" />
<input type="hidden" id="hdnIsOldCustomer" runat="server" />
<input type="hidden" id="hdnMessage" runat="server" />
<input type="hidden" id="hdnSupplierCode" runat="server" />
<input type="hidden" id="txtEID" runat="server" />
</form>
</body>
</html>
