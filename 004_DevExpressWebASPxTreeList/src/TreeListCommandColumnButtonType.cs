/*
 * Standard command column buttons: edit, new, delete, update, cancel.
 */
namespace DevExpress.Web.ASPxTreeList {
	public enum TreeListCommandColumnButtonType {
		Edit,
		New,
		Delete,
		Update,
		Cancel
	}
}
