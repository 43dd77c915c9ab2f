<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmanetStockAndSale.DistributorReport" %>
<%@ Register Assembly="ASB" Namespace="ASB" TagPrefix="asb" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxTabControl" TagPrefix="dxtc" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Distributor Report</title>
<link id="style" runat="server" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<div id="divLastBillDate" runat="server"></div>
<asb:AutoSuggestBox ID="ASBDivision" runat="server" DataType="Division4WholeSaler" />
<div id="divDistributor" runat="server"></div>
<dxtc:ASPxPageControl ID="ASPxPageControl1" runat="server"><TabPages></TabPages></dxtc:ASPxPageControl>
<select id="ddlMonth" runat="server"></select>
<input type="button" value="Statement" onclick="ShowReport('ShowExecutiveReport.aspx', 'Month', 'ddlMonth');" />
<input type="button" value="Statement Grid" onclick="ShowReport('ShowExecutiveGrid.aspx', 'Month', 'ddlMonth');" />
<select id="SumMonth" runat="server"></select>
<input type="button" value="Summary" onclick="ShowReport('ShowExecutiveSummary.aspx', 'SMonth', 'SumMonth');" />
<input type="button" value="Summary Pivot" onclick="ShowReport('ShowExecutiveSummaryPivot.aspx', 'SMonth', 'SumMonth');" />
<select id="Years" runat="server"></select>
<input type="button" value="Yearly" onclick="ShowReport('ShowYearly.aspx', 'Year', 'Years');" />
<input type="button" value="Yearly Pivot" onclick="ShowReport('ShowYearlyPivot.aspx', 'Year', 'Years');" />
<asb:AutoSuggestBox ID="ASBProduct" runat="server" DataType="ProductList4Wholesalers" />
<input type="radio" id="radDivision" runat="server" />
<input type="radio" id="radProduct" runat="server" />
<input type="button" id="btnChartLoad" runat="server" value="Chart Load" onclick="ShowChart();" />
<input type="hidden" id="hdnSupplierCode" runat="server" />
<input type="hidden" id="hdnMessage" runat="server" />
<script type="text/javascript">
// The wholesaler (hdnSupplierCode) picks a division in the suggestion box, then a report of a month,
// a summary month or a year, or a chart of the division or of a product.
function Division() {
  var code = document.getElementById('ASBDivision_value').value;
  if (code == '') { alert('Please select a division'); return null; }
  return { DCode: document.getElementById('hdnSupplierCode').value, DivCode: code, DName: document.getElementById('ASBDivision').value };
}
function ShowReport(page, key, list) {
  var d = Division();
  if (!d) return;
  window.open(page + '?DCode=' + encodeURIComponent(d.DCode) + '&DName=' + encodeURIComponent(d.DName) + '&DivCode=' + encodeURIComponent(d.DivCode) +
    '&' + key + '=' + encodeURIComponent(document.getElementById(list).value), 'report');
}
function ShowChart() {
  var url = 'BarChart.aspx?WCode=' + encodeURIComponent(document.getElementById('hdnSupplierCode').value);
  if (document.getElementById('radProduct').checked) {
    var code = document.getElementById('ASBProduct_value').value;
    if (code == '') { alert('Please select a product'); return; }
    url += '&Type=1&PCode=' + encodeURIComponent(code) + '&PName=' + encodeURIComponent(document.getElementById('ASBProduct').value);
  } else {
    var d = Division();
    if (!d) return;
    url += '&Type=0&DivCode=' + encodeURIComponent(d.DivCode) + '&DivName=' + encodeURIComponent(d.DName);
  }
  window.open(url, 'report');
}
</script>
</form>
</body>
</html>
