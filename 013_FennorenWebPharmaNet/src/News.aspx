<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaNet.News" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>News</title>
</head>
<body>
<form runat="server">
<marquee id="MarqueeNews" runat="server"></marquee>
</form>
</body>
</html>
