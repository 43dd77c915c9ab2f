<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaNet.TestASB" %>
<%@ Register Assembly="ASB" Namespace="ASB" TagPrefix="asb" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Test ASB</title>
<link id="style" runat="server" rel="stylesheet" type="text/css" />
<link id="style1" runat="server" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<asb:AutoSuggestBox ID="ASBDivision" runat="server" />
<input type="hidden" id="hdnSupplierCode" runat="server" />
<input type="hidden" id="hdnDivisionCode" runat="server" />
</form>
</body>
</html>
