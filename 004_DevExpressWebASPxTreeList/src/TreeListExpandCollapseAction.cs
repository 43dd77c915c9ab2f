/*
 * What expands or collapses a node: button, node click, double click.
 */
namespace DevExpress.Web.ASPxTreeList {
	public enum TreeListExpandCollapseAction {
		Button,
		NodeClick,
		NodeDblClick
	}
}
