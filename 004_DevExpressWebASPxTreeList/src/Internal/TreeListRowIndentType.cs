/*
 * Indent position of a row: none, first, last, middle or root.
 */
namespace DevExpress.Web.ASPxTreeList.Internal {
	public enum TreeListRowIndentType {
		None,
		First,
		Last,
		Middle,
		Root
	}
}
