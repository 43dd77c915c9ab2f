<%@ Page Language="VB" %>
<!DOCTYPE html>
<html>
<head><title>Session expired</title></head>
<body>
<p>Your session has expired. Please log in again.</p>
<p><a href="../aspxpages/IndexNew.aspx" target="_top">Member login</a> |
<a href="../DistributorPages/Login4StockNSales.aspx" target="_top">Stock and sales login</a></p>
</body>
</html>
