/*
 * Handler signature taking a sender and TreeListColumnEditorEventArgs.
 */
using DevExpress.Data;

namespace DevExpress.Web.ASPxTreeList {
	public delegate void TreeListColumnEditorEventHandler(object sender, TreeListColumnEditorEventArgs e);
}
