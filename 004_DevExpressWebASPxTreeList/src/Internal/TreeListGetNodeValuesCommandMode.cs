/*
 * Scope of a node-values request: one key, visible nodes, all selected, or selected visible.
 */
namespace DevExpress.Web.ASPxTreeList.Internal {
	public enum TreeListGetNodeValuesCommandMode {
		ByKey,
		Visible,
		SelectedAll,
		SelectedVisible
	};
}
