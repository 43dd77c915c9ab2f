<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmanetStockAndSale.DivisionwiseLogInReport" %>
<%@ Register Assembly="ASB" Namespace="ASB" TagPrefix="asb" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxTabControl" TagPrefix="dxtc" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxClasses" TagPrefix="dxw" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
<title>Divisionwise Log In Report</title>
<link id="style" runat="server" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<asb:AutoSuggestBox ID="ASBDivision" runat="server" />
<input type="checkbox" id="chkAlldivision" runat="server" />
<dxtc:ASPxPageControl ID="ASPxPageControl1" runat="server"><TabPages><dxtc:TabPage Text="Tab 1"><ContentCollection><dxw:ContentControl ID="ContentControl1" runat="server">

</dxw:ContentControl></ContentCollection></dxtc:TabPage><dxtc:TabPage Text="Tab 2"><ContentCollection><dxw:ContentControl ID="ContentControl3" runat="server">

</dxw:ContentControl></ContentCollection></dxtc:TabPage><dxtc:TabPage Text="Tab 3"><ContentCollection><dxw:ContentControl ID="ContentControl2" runat="server">
<select id="SumMonth" runat="server"></select>
</dxw:ContentControl></ContentCollection></dxtc:TabPage></TabPages></dxtc:ASPxPageControl>
<input type="hidden" id="hdnSupplierCode" runat="server" />
<input type="hidden" id="hdnMessage" runat="server" />
</form>
</body>
</html>
