/*
 * Renders a color picker as an outer one-cell table that wraps a grid of colour cells.
 * CreateControlHierarchy builds the tables and sets the fields. PrepareControlHierarchy reads
 * those fields to apply attributes, style, paddings and the click handler, so it must run after
 * creation. ClearControlFields drops the references again. One onclick on the grid table serves
 * every cell.
 */
namespace DevExpress.Web.ASPxHtmlEditor.Internal {
	using System.Web;
	using System.Web.UI;
	using System.Web.UI.WebControls;
	using DevExpress.Web.ASPxEditors;
	using DevExpress.Web.ASPxClasses;
	using DevExpress.Web.ASPxClasses.Internal;
	using DevExpress.Web.ASPxClasses.Localization;

	public class ColorPickerControl : ASPxInternalWebControl {
		ColorPicker colorPicker;
		Table mainTable;
		TableCell mainCell;
		Table colorsTable;
		public ColorPickerControl(ColorPicker colorPicker) {
			this.colorPicker = colorPicker;
		}
		protected ColorPicker ColorPicker { get { return colorPicker; } }
		protected TableCell MainCell { get { return mainCell; } }
		protected Table MainTable { get { return mainTable; } }
		protected Table ColorsTable { get { return colorsTable; } }
		protected override void ClearControlFields() {
			mainTable = null;
			mainCell = null;
			colorsTable = null;
		}
		protected override void CreateControlHierarchy() {
			mainTable = RenderUtils.CreateTable();
			Controls.Add(MainTable);
			TableRow row = RenderUtils.CreateTableRow();
			MainTable.Rows.Add(row);
			mainCell = RenderUtils.CreateTableCell();
			row.Cells.Add(MainCell);
			CreateColorsTable(MainCell);
		}
		protected override void PrepareControlHierarchy() {
			RenderUtils.AssignAttributes(ColorPicker, MainTable);
			ColorPicker.GetColorPickerStyle().AssignToControl(MainTable);
			// The handler is set on the grid table as a whole, not on each cell.
			RenderUtils.SetStringAttribute(ColorsTable, "onclick", ColorPicker.GetControlOnClick());
			RenderUtils.SetPaddings(MainCell, ColorPicker.ColorsTablePaddings);
			RenderUtils.AppendDefaultDXClassName(MainCell, "dx");
		}
		void CreateColorsTable(WebControl parent) {
			colorsTable = RenderUtils.CreateTable(true);
			parent.Controls.Add(ColorsTable);
			// The ID comes from the picker, so it stays in step with what GetColorsTableID
			// returns.
			ColorsTable.ID = ColorPicker.GetColorsTableID();
			// 5 rows of 8 cells give 40 cells. Each cell gets one empty div, and nothing here sets
			// its colour.
			for(int i = 0; i < 5; i++) {
				TableRow row = RenderUtils.CreateTableRow();
				ColorsTable.Rows.Add(row);
				for(int j = 0; j < 8; j++) {
					TableCell cell = RenderUtils.CreateTableCell();
					row.Cells.Add(cell);
					WebControl img = RenderUtils.CreateWebControl(HtmlTextWriterTag.Div);
					cell.Controls.Add(img);
				}
			}
		}
	}
}
