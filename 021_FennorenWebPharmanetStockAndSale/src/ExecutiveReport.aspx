<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmanetStockAndSale.ExecutiveReport" %>
<%@ Register Assembly="ASB" Namespace="ASB" TagPrefix="asb" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxTabControl" TagPrefix="dxtc" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxClasses" TagPrefix="dxw" %>
<%@ Register Assembly="DevExpressWeb" Namespace="DevExpress.Web.ASPxGridView" TagPrefix="dxwgv" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
<title>Executive Report</title>
<link id="style" runat="server" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<div id="divMsg" runat="server"></div>
<dxwgv:ASPxGridView ID="ExecutiveGrid" runat="server" />
<div id="divDistributor" runat="server"></div>
<dxtc:ASPxPageControl ID="ASPxPageControl1" runat="server"><TabPages><dxtc:TabPage Text="Tab 1"><ContentCollection><dxw:ContentControl ID="ContentControl1" runat="server">
<select id="ddlMonth" runat="server"></select>
<input type="button" value="Statement" onclick="ShowReport('ShowExecutiveReport.aspx', 'Month', 'ddlMonth');" />
<input type="button" value="Statement Grid" onclick="ShowReport('ShowExecutiveGrid.aspx', 'Month', 'ddlMonth');" />
</dxw:ContentControl></ContentCollection></dxtc:TabPage><dxtc:TabPage Text="Tab 2"><ContentCollection><dxw:ContentControl ID="ContentControl2" runat="server">
<select id="SumMonth" runat="server"></select>
<input type="button" value="Summary" onclick="ShowReport('ShowExecutiveSummary.aspx', 'SMonth', 'SumMonth');" />
<input type="button" value="Summary Pivot" onclick="ShowReport('ShowExecutiveSummaryPivot.aspx', 'SMonth', 'SumMonth');" />
</dxw:ContentControl></ContentCollection></dxtc:TabPage><dxtc:TabPage Text="Tab 3"><ContentCollection><dxw:ContentControl ID="ContentControl3" runat="server">
<select id="Years" runat="server"></select>
<input type="button" value="Yearly" onclick="ShowReport('ShowYearly.aspx', 'Year', 'Years');" />
<input type="button" value="Yearly Pivot" onclick="ShowReport('ShowYearlyPivot.aspx', 'Year', 'Years');" />
</dxw:ContentControl></ContentCollection></dxtc:TabPage><dxtc:TabPage Text="Tab 4"><ContentCollection><dxw:ContentControl ID="ContentControl4" runat="server">
<asb:AutoSuggestBox ID="AutoSuggestBox1" runat="server" DataType="ProductList4Wholesalers" />
<input type="radio" id="radDivision" runat="server" />
<input type="radio" id="radProduct" runat="server" />
<input type="button" id="btnChartLoad" runat="server" value="Chart Load" onclick="ShowChart();" />
</dxw:ContentControl></ContentCollection></dxtc:TabPage></TabPages></dxtc:ASPxPageControl>
<input type="hidden" id="hdnDivisionCode" runat="server" />
<input type="hidden" id="hdnDivName" runat="server" />
<input type="hidden" id="hdnSupplierCode" runat="server" />
<input type="hidden" id="hdnPopUpMessage" runat="server" />
<script type="text/javascript">
// The executive picks one of its divisions in the grid (DistributorCode, DistributorName,
// DivisionCode, DivisionName), then a report of a month, a summary month or a year, or a chart.
var division = null;
function CellText(c) { return (c.textContent || '').replace(/^\s+|\s+$/g, ''); }
document.addEventListener('click', function (e) {
  var row = e.target;
  while (row && row.tagName != 'TR') row = row.parentNode;
  if (!row || !document.getElementById('ExecutiveGrid').contains(row) || row.cells.length < 4 || row.cells[0].tagName == 'TH') return;
  division = { DCode: CellText(row.cells[0]), DivCode: CellText(row.cells[2]), DName: CellText(row.cells[3]) };
  document.getElementById('hdnDivisionCode').value = division.DivCode;
  document.getElementById('hdnDivName').value = division.DName;
  document.getElementById('divDistributor').innerHTML = '';
  document.getElementById('divDistributor').appendChild(document.createTextNode(CellText(row.cells[1]) + ' : ' + division.DName));
});
function ShowReport(page, key, list) {
  if (!division) { alert('Please select a division'); return; }
  window.open(page + '?DCode=' + encodeURIComponent(division.DCode) + '&DName=' + encodeURIComponent(division.DName) + '&DivCode=' + encodeURIComponent(division.DivCode) +
    '&' + key + '=' + encodeURIComponent(document.getElementById(list).value) + '&Mode=Executive', 'report');
}
function ShowChart() {
  if (!division) { alert('Please select a division'); return; }
  var url = 'BarChart.aspx?WCode=' + encodeURIComponent(division.DCode);
  if (document.getElementById('radProduct').checked) {
    var code = document.getElementById('AutoSuggestBox1_value').value;
    if (code == '') { alert('Please select a product'); return; }
    url += '&Type=1&PCode=' + encodeURIComponent(code) + '&PName=' + encodeURIComponent(document.getElementById('AutoSuggestBox1').value);
  } else url += '&Type=0&DivCode=' + encodeURIComponent(division.DivCode) + '&DivName=' + encodeURIComponent(division.DName);
  window.open(url, 'report');
}
</script>
</form>
</body>
</html>
