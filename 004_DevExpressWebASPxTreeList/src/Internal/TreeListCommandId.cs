/*
 * Command ids count up from 0, except Dummy=8, UpdateEdit=14 and GetNodeValues=20, so 7, 13 and 19
 * are left unassigned.
 */
namespace DevExpress.Web.ASPxTreeList.Internal {
	public enum TreeListCommandId {
		Empty,
		Expand,
		Collapse,
		Pager,
		CustomDataCallback,
		MoveColumn,
		Sort,
		Dummy = 8,
		ExpandAll,
		CollapseAll,
		CustomCallback,
		StartEdit,
		UpdateEdit = 14,
		CancelEdit,
		MoveNode,
		DeleteNode,
		StartEditNewNode,
		GetNodeValues = 20
	}
}
