/*
 * Placement of a column caption in editing: near, top, or none.
 */
namespace DevExpress.Web.ASPxTreeList {
	public enum TreeListColumnEditCaptionLocation {
		Near,
		Top,
		None
	}
}
