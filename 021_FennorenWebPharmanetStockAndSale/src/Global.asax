<%@ Application Inherits="Fennoren.Web.PharmanetStockAndSale.Global_asax" Language="VB" %>
