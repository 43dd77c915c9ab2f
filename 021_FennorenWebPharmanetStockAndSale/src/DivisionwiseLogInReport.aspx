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
<asb:AutoSuggestBox ID="ASBDivision" runat="server" DataType="Division4WholeSaler" />
<input type="checkbox" id="chkAlldivision" runat="server" />
<dxtc:ASPxPageControl ID="ASPxPageControl1" runat="server"><TabPages><dxtc:TabPage Text="Tab 1"><ContentCollection><dxw:ContentControl ID="ContentControl1" runat="server">
From <input type="text" id="txtAbstractFrom" /> To <input type="text" id="txtAbstractTo" /> (dd/mm/yyyy)
<input type="button" value="Abstract" onclick="ShowLog('Abstract', 'txtAbstractFrom', 'txtAbstractTo');" />

</dxw:ContentControl></ContentCollection></dxtc:TabPage><dxtc:TabPage Text="Tab 2"><ContentCollection><dxw:ContentControl ID="ContentControl3" runat="server">
From <input type="text" id="txtDetailFrom" /> To <input type="text" id="txtDetailTo" /> (dd/mm/yyyy)
<input type="button" value="Details" onclick="ShowLog('Details', 'txtDetailFrom', 'txtDetailTo');" />

</dxw:ContentControl></ContentCollection></dxtc:TabPage><dxtc:TabPage Text="Tab 3"><ContentCollection><dxw:ContentControl ID="ContentControl2" runat="server">
<select id="SumMonth" runat="server"></select>
<input type="button" value="Summary" onclick="ShowLog('Summary');" />
</dxw:ContentControl></ContentCollection></dxtc:TabPage></TabPages></dxtc:ASPxPageControl>
<input type="hidden" id="hdnSupplierCode" runat="server" />
<input type="hidden" id="hdnMessage" runat="server" />
<script type="text/javascript">
// The executives' log-ins of the division picked in the suggestion box (or of all divisions): an
// abstract or the details of a period, or a month's summary.
function ShowLog(mode, from, to) {
  var all = document.getElementById('chkAlldivision').checked, code = document.getElementById('ASBDivision_value').value;
  if (!all && code == '') { alert('Please select a division'); return; }
  var url = 'ShowExecutiveLoggedGrid.aspx?Mode=' + mode + '&AllDivision=' + (all ? 'True' : 'False') + '&DivCode=' + encodeURIComponent(code) +
    '&DName=' + encodeURIComponent(document.getElementById('ASBDivision').value);
  if (mode == 'Summary') url += '&SMonth=' + encodeURIComponent(document.getElementById('SumMonth').value);
  else url += '&FromDate=' + encodeURIComponent(document.getElementById(from).value) + '&ToDate=' + encodeURIComponent(document.getElementById(to).value);
  window.open(url, 'report');
}
</script>
</form>
</body>
</html>
