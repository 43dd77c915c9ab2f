<%@ WebService Language="VB" Class="StocNSaleWebServices.StockNSale" %>
