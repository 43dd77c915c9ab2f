<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaNet.DrugsAndStrength" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxEditors" TagPrefix="dxe" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Drugs And Strength</title>
</head>
<body>
<form id="form1" runat="server">
<asp:Button ID="btnDrugs" runat="server" Text="Drugs" />
<dxe:ASPxButton ID="ASPxButton1" runat="server" Text="ASPx Button1" />
<div id="divMsg" runat="server"></div>
</form>
</body>
</html>
