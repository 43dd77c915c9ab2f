<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaNet.ResetPassword" %>
<%@ Register Assembly="ASB" Namespace="ASB" TagPrefix="asb" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Reset Password</title>
<link id="style1" runat="server" rel="stylesheet" type="text/css" />
<link id="style" runat="server" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<asb:AutoSuggestBox ID="ASBDivision" runat="server" DataType="Division4WholeSaler" />
<input type="checkbox" id="chkAll" runat="server" />
<asb:AutoSuggestBox ID="ASBExecutive" runat="server" />
<span id="lblMessage" runat="server"></span>
<input type="hidden" id="hdnSupplierCode" runat="server" />
<input type="button" id="btnResetbydivision" runat="server" value="Resetbydivision" />
<input type="button" id="btnResetExecutive" runat="server" value="Reset Executive" />
</form>
</body>
</html>
