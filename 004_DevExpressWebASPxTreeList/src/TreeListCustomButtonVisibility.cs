/*
 * Which nodes show a custom button: hidden, browsable, editable, or all.
 */
namespace DevExpress.Web.ASPxTreeList {
	public enum TreeListCustomButtonVisibility {
		Hidden,
		BrowsableNode,
		EditableNode,
		AllNodes
	}
}
