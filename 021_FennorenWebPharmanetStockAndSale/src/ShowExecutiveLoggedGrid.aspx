<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmanetStockAndSale.ShowExecutiveLoggedGrid" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxEditors" TagPrefix="dxe" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxRoundPanel" TagPrefix="dxrp" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxGridView" TagPrefix="dxwgv" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxGridView.Export" TagPrefix="dxwgve" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
<title>Show Executive Logged Grid</title>
</head>
<body>
<form id="form1" runat="server">
<dxwgve:ASPxGridViewExporter ID="ASPxGridViewExporter1" runat="server" GridViewID="grvExecutiveLogged" />
<div id="divNo" runat="server"></div>
<dxrp:ASPxRoundPanel ID="ASPxRoundPanel2" runat="server"><PanelCollection><dxrp:PanelContent ID="PanelContent1" runat="server">
<dxe:ASPxComboBox ID="listExportFormat" runat="server"><asp:ListItem Text="PDF" Value="pdf" /><asp:ListItem Text="XLS" Value="xls" /><asp:ListItem Text="MHT" Value="mht" /><asp:ListItem Text="RTF" Value="rtf" /><asp:ListItem Text="TXT" Value="txt" /><asp:ListItem Text="HTML" Value="html" /></dxe:ASPxComboBox>
<dxe:ASPxButton ID="buttonSaveAs" runat="server" OnClick="buttonSaveAs_Click" Text="Save As" />
<dxe:ASPxButton ID="buttonOpen" runat="server" OnClick="buttonOpen_Click" Text="Open" />
<dxe:ASPxButton ID="btnSaveSettings" runat="server" Text="Save Settings" />
<dxe:ASPxButton ID="btnClear" runat="server" Text="Clear" />
<dxe:ASPxButton ID="btnShowField" runat="server" Text="Show Field" />
</dxrp:PanelContent></PanelCollection></dxrp:ASPxRoundPanel>
<dxwgv:ASPxGridView ID="grvExecutiveLogged" runat="server" />
</form>
</body>
</html>
