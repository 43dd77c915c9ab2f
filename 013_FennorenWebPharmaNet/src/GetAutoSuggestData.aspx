<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaNet.GetAutoSuggestData" %>
