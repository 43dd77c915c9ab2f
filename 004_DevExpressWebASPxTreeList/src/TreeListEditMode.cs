/*
 * Node editing modes: inline, edit form, or edit form with the node.
 */
namespace DevExpress.Web.ASPxTreeList {
	public enum TreeListEditMode {
		Inline,
		EditForm,
		EditFormAndDisplayNode
	}
}
