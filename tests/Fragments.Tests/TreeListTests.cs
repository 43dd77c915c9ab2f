/*
 * Tests the tree list template helper. Container ids should join a fixed prefix with the column
 * index and the node key. FindControl should find a control by id inside a template container that
 * sits in a cell of the tree list's data table.
 */
using System.Web.UI;
using System.Web.UI.WebControls;
using DevExpress.Web.ASPxTreeList;
using DevExpress.Web.ASPxTreeList.Internal;
using Xunit;

namespace Fragments.Tests {
	// Tree list template helper (004).
	public class TreeListTests {
		/// <summary>
		/// Being an INamingContainer, this container is the scope in which the label's id "lbl" is
		/// looked up.
		/// </summary>
		class TemplateContainer : Control, INamingContainer { }

		[Fact]
		public void ContainerIdsJoinColumnIndexAndNodeKey() {
			ASPxTreeList treeList = new ASPxTreeList();
			treeList.Columns.Add(new TreeListColumn());
			treeList.Columns.Add(new TreeListColumn());
			TreeListColumn column = treeList.Columns[1];
			// The column is the second one added, so its Index is 1. With key "7" this gives
			// "tDC1_7", and the preview and edit form ids leave the index out.
			Assert.Equal("tDC1_7", TreeListTemplateHelper.GetDataCellContainerId(column, "7"));
			Assert.Equal("tHC1", TreeListTemplateHelper.GetHeaderCaptionContainerId(column, "7"));
			Assert.Equal("tP7", TreeListTemplateHelper.GetPreviewContainerId(column, "7"));
			Assert.Equal("tEF_7", TreeListTemplateHelper.GetEditFormContainerId(column, "7"));
		}

		[Fact]
		public void FindControlScansVisibleColumnsForTheTemplateContainer() {
			ASPxTreeList treeList = new ASPxTreeList();
			treeList.Columns.Add(new TreeListColumn());
			treeList.Columns.Add(new TreeListColumn());
			// Before binding, the child controls and the data table have not been built yet, and
			// the lookup is expected to give null.
			Assert.Null(TreeListTemplateHelper.FindControl(treeList, TreeListTemplateHelper.GetDataCellContainerId, true, null, "7", "lbl"));
			// CompositeControl's DataBind ensures the child controls, which creates the data table
			// that GetDataTable returns.
			treeList.DataBind();
			// The container belongs to the second column, so a match needs the search to look past
			// the first visible column.
			TemplateContainer container = new TemplateContainer { ID = TreeListTemplateHelper.GetDataCellContainerId(treeList.Columns[1], "7") };
			Label label = new Label { ID = "lbl" };
			container.Controls.Add(label);
			TableCell cell = new TableCell();
			cell.Controls.Add(container);
			TableRow row = new TableRow();
			row.Cells.Add(cell);
			((Table)treeList.GetDataTable()).Rows.Add(row);
			Assert.Same(label, TreeListTemplateHelper.FindControl(treeList, TreeListTemplateHelper.GetDataCellContainerId, true, null, "7", "lbl"));
		}
	}
}
