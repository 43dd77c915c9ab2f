<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmanetStockAndSale.DivisionPopUpMessage" %>
<%@ Register Assembly="ASB" Namespace="ASB" TagPrefix="asb" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxGridView" TagPrefix="dxwgv" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Division Pop Up Message</title>
</head>
<body>
<form id="form1" runat="server">
<dxwgv:ASPxGridView ID="ASPxGridView1" runat="server" />
<asp:Label ID="lblTo" runat="server" />
<asp:TextBox ID="txtTo" runat="server" />
<asb:AutoSuggestBox ID="ASBDivision" runat="server" DataType="Division4WholeSaler" />
<div id="AllDivision" runat="server"></div>
<input type="checkbox" id="chkAlldivision" runat="server" />
<asp:Label ID="lblIsActive" runat="server" />
<input type="checkbox" id="chkIsActive" runat="server" />
<div id="AllExecutive" runat="server"></div>
<asp:Label ID="lblSubject" runat="server" />
<asp:TextBox ID="txtSubject" runat="server" />
<asp:TextBox ID="txtMessage" runat="server" />
<asp:Button ID="btnSend" runat="server" Text="Send" />
<asp:Button ID="btnReplySend" runat="server" Text="Reply Send" />
<asp:Button ID="btnAdd" runat="server" Text="Add" />
<asp:Button ID="btnClear" runat="server" Text="Clear" />
<asp:Button ID="btnReset" runat="server" Text="Reset" />
<input type="hidden" id="hdnErrorMessage" runat="server" />
<input type="hidden" id="hdnMessage" runat="server" />
<input type="hidden" id="hdnUserType" runat="server" />
<input type="hidden" id="hdnIsActive" runat="server" />
<input type="hidden" id="hdnSupplierCode" runat="server" />
</form>
</body>
</html>
