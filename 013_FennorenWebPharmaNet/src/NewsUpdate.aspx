<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaNet.NewsUpdate" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>News Update</title>
</head>
<body>
<form runat="server">
<textarea id="txtNews2" runat="server"></textarea>
<textarea id="txtNews3" runat="server"></textarea>
<textarea id="txtNews4" runat="server"></textarea>
<textarea id="txtNews5" runat="server"></textarea>
<textarea id="txtNews1" runat="server"></textarea>
<asp:Button ID="btnNews1" runat="server" Text="News1" />
<asp:Button ID="btnNews2" runat="server" Text="News2" />
<asp:Button ID="btnNews3" runat="server" Text="News3" />
<asp:Button ID="btnNews4" runat="server" Text="News4" />
<asp:Button ID="btnNews5" runat="server" Text="News5" />
<asp:Button ID="btnSubmit" runat="server" Text="Submit" />
<input type="checkbox" id="chkFlash1" runat="server" />
<asp:Label ID="lblResult" runat="server" />
</form>
</body>
</html>
